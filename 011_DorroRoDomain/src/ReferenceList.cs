/*
 * Exposes a native list of bibliography entries as typed Reference objects: the constructor gives
 * the native handle and three DLL entry points to the base list, and GetInstance wraps an element
 * handle in a Reference.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// <p>Classe définissant une liste de <a href="Reference.html"><code>Reference</code></a></p>
    /// </summary>
    public class ReferenceList : AbstractDalverexList<Reference>
    {

        [DllImport("dorroro.dll", EntryPoint = "ReferenceList_getItem")]
        internal static extern int ReferenceList_getItem(int list, int index);

        [DllImport("dorroro.dll", EntryPoint = "ReferenceList_getCount")]
        internal static extern int ReferenceList_getCount(int list);

        [DllImport("dorroro.dll", EntryPoint = "ReferenceList_release")]
        internal static extern void ReferenceList_release(int list);


        /// <summary>
        /// The arguments go to the base constructor in this order: item lookup, count, then
        /// release.
        /// </summary>
        internal ReferenceList(int pointer) : base(pointer, ReferenceList_getItem, ReferenceList_getCount, ReferenceList_release)
        {

        }

        internal override Reference GetInstance(int value)
        {
            return new Reference(value);
        }
    }
}
