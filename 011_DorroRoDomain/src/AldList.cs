/*
 * Adapts a native Ald list to AbstractDalverexList by passing the base class the native getItem,
 * getCount and release functions. GetInstance wraps each item handle it is given in a new Ald that
 * owns that handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Ald.
    /// </summary>
    public class AldList : AbstractDalverexList<Ald>
    {
        [DllImport("dorroro.dll")]
        internal static extern int AldList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int AldList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void AldList_release(int list);

        internal AldList(int pointer) : base(pointer, AldList_getItem, AldList_getCount, AldList_release)
        {
        }

        internal override Ald GetInstance(int value)
        {
            return new Ald(value);
        }
    }
}
