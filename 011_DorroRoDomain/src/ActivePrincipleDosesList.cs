/*
 * Exposes a native list of ActivePrincipleDoses through AbstractDalverexList by handing the base
 * class the list's native getItem, getCount and release functions.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of ActivePrincipleDoses.
    /// </summary>
    public class ActivePrincipleDosesList : AbstractDalverexList<ActivePrincipleDoses>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDosesList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ActivePrincipleDosesList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ActivePrincipleDosesList_release(int list);

        internal ActivePrincipleDosesList(int pointer) : base(pointer, ActivePrincipleDosesList_getItem, ActivePrincipleDosesList_getCount, ActivePrincipleDosesList_release)
        {
        }

        /// <summary>
        /// Wraps an item handle in a new ActivePrincipleDoses, which then owns the handle and
        /// releases it through Dispose or its finalizer.
        /// </summary>
        internal override ActivePrincipleDoses GetInstance(int value)
        {
            return new ActivePrincipleDoses(value);
        }
    }
}
