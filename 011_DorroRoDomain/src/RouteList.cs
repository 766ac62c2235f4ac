/*
 * Exposes a native list of administration routes as Route objects by passing the handle and the
 * RouteList getItem, getCount and release functions to the generic base.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain 
{
    /// <summary>
    /// <p>Classe définissant une liste de <a href="Route.html"><code>Route</code></a></p>
    /// </summary>
    public class RouteList : AbstractDalverexList<Route>
    {

        [DllImport("dorroro.dll", EntryPoint = "RouteList_getItem")]
        internal static extern int RouteList_getItem(int list, int index);

        [DllImport("dorroro.dll", EntryPoint = "RouteList_getCount")]
        internal static extern int RouteList_getCount(int list);

        [DllImport("dorroro.dll", EntryPoint = "RouteList_release")]
        internal static extern void RouteList_release(int list);


        internal RouteList(int pointer) : base(pointer, RouteList_getItem, RouteList_getCount, RouteList_release)
        {

        }

        /// <summary>
        /// A Route built here reports OutOfSPC as true whenever the native char is above '\0'.
        /// </summary>
        internal override Route GetInstance(int value)
        {
            return new Route(value);
        }
    }
}
