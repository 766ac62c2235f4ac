/*
 * Exposes a native list of PosologyAlert handles as a managed list. The base class gets the
 * dorroro.dll functions for item, count and release.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of PosologyAlert.
    /// </summary>
    public class PosologyAlertList : AbstractDalverexList<PosologyAlert>
    {
        [DllImport("dorroro.dll")]
        internal static extern int PosologyAlertList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int PosologyAlertList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void PosologyAlertList_release(int list);

        internal PosologyAlertList(int pointer) : base(pointer, PosologyAlertList_getItem, PosologyAlertList_getCount, PosologyAlertList_release)
        {
        }

        /// <summary>
        /// Each item handle is wrapped in a new PosologyAlert without a zero check. That
        /// PosologyAlert then owns the release of the handle.
        /// </summary>
        internal override PosologyAlert GetInstance(int value)
        {
            return new PosologyAlert(value);
        }
    }
}
