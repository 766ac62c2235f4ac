/*
 * Native posology-alert list viewed as an enumerable. Count and the indexer are forwarded to the
 * imported getCount and getItem on every access, and GetInstance wraps each item handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupPosologyAlert.
    /// </summary>
    public class CommonNameGroupPosologyAlertList : AbstractDalverexList<CommonNameGroupPosologyAlert>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupPosologyAlertList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupPosologyAlertList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupPosologyAlertList_release(int list);

        internal CommonNameGroupPosologyAlertList(int pointer) : base(pointer, CommonNameGroupPosologyAlertList_getItem, CommonNameGroupPosologyAlertList_getCount, CommonNameGroupPosologyAlertList_release)
        {
        }

        internal override CommonNameGroupPosologyAlert GetInstance(int value)
        {
            // Two reads of one index give two distinct beans, each with its own finalizer.
            return new CommonNameGroupPosologyAlert(value);
        }
    }
}
