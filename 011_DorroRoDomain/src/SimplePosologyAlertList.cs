/*
 * Presents a native list of SimplePosologyAlert by giving the base list this type's native item,
 * count and release calls and wrapping each raw item value.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of SimplePosologyAlert.
    /// </summary>
    public class SimplePosologyAlertList : AbstractDalverexList<SimplePosologyAlert>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SimplePosologyAlertList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int SimplePosologyAlertList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void SimplePosologyAlertList_release(int list);

        /// <summary>
        /// The three DllImport methods become the base constructor's delegates, and the list handle
        /// is passed as received.
        /// </summary>
        internal SimplePosologyAlertList(int pointer) : base(pointer, SimplePosologyAlertList_getItem, SimplePosologyAlertList_getCount, SimplePosologyAlertList_release)
        {
        }

        /// <summary>
        /// Each call returns a new SimplePosologyAlert around the raw value.
        /// </summary>
        internal override SimplePosologyAlert GetInstance(int value)
        {
            return new SimplePosologyAlert(value);
        }
    }
}
