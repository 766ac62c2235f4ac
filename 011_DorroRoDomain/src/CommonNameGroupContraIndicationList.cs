/*
 * Presents the native contraindication list through the base class. The base class forwards Count
 * and indexer reads to these imported functions and frees the list handle on Dispose or
 * finalization when it is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupContraIndication.
    /// </summary>
    public class CommonNameGroupContraIndicationList : AbstractDalverexList<CommonNameGroupContraIndication>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupContraIndicationList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupContraIndicationList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupContraIndicationList_release(int list);

        internal CommonNameGroupContraIndicationList(int pointer) : base(pointer, CommonNameGroupContraIndicationList_getItem, CommonNameGroupContraIndicationList_getCount, CommonNameGroupContraIndicationList_release)
        {
        }

        internal override CommonNameGroupContraIndication GetInstance(int value)
        {
            // Each indexer read builds a new bean from the handle that the native getItem
            // returned.
            return new CommonNameGroupContraIndication(value);
        }
    }
}
