/*
 * Adapts a native molecule list to the generic list base by giving it the item, count and release
 * exports. GetInstance turns each raw item handle into a new Molecule that releases its own
 * handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Molecule.
    /// </summary>
    public class MoleculeList : AbstractDalverexList<Molecule>
    {
        [DllImport("dorroro.dll")]
        internal static extern int MoleculeList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int MoleculeList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void MoleculeList_release(int list);

        internal MoleculeList(int pointer) : base(pointer, MoleculeList_getItem, MoleculeList_getCount, MoleculeList_release)
        {
        }

        internal override Molecule GetInstance(int value)
        {
            return new Molecule(value);
        }
    }
}
