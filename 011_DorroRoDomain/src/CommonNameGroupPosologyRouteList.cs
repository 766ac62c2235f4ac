/*
 * Lets callers iterate a native posology-route list. The base class keeps the handle together with
 * these three imported functions, reads the count and item handles on demand, and releases the
 * list when it is disposed or collected with a nonzero handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupPosologyRoute.
    /// </summary>
    public class CommonNameGroupPosologyRouteList : AbstractDalverexList<CommonNameGroupPosologyRoute>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupPosologyRouteList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupPosologyRouteList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupPosologyRouteList_release(int list);

        internal CommonNameGroupPosologyRouteList(int pointer) : base(pointer, CommonNameGroupPosologyRouteList_getItem, CommonNameGroupPosologyRouteList_getCount, CommonNameGroupPosologyRouteList_release)
        {
        }

        internal override CommonNameGroupPosologyRoute GetInstance(int value)
        {
            // Wraps the handle that getItem returned for one index.
            return new CommonNameGroupPosologyRoute(value);
        }
    }
}
