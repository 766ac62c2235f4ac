/*
 * Exposes a native list of drug interaction classes. The constructor passes the list's item, count
 * and release exports to the generic base, and GetInstance turns each raw item handle into a
 * DrugInteractionClass wrapper.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of DrugInteractionClass.
    /// </summary>
    public class DrugInteractionClassList : AbstractDalverexList<DrugInteractionClass>
    {
        [DllImport("dorroro.dll")]
        internal static extern int DrugInteractionClassList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int DrugInteractionClassList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void DrugInteractionClassList_release(int list);

        internal DrugInteractionClassList(int pointer) : base(pointer, DrugInteractionClassList_getItem, DrugInteractionClassList_getCount, DrugInteractionClassList_release)
        {
        }

        /// <summary>
        /// The handle is wrapped exactly as received, and each call builds a fresh wrapper.
        /// </summary>
        internal override DrugInteractionClass GetInstance(int value)
        {
            return new DrugInteractionClass(value);
        }
    }
}
