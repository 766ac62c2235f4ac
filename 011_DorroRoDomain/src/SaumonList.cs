/*
 * Presents the native list returned by SaumonService's GetChildren, SearchByName and
 * SearchByProductId as Saumon objects. Those methods build it only from a nonzero handle, which
 * goes to the base with the item, count and release functions.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain 
{
    /// <summary>
    /// <p>Classe définissant une liste de <a href="Saumon.html"><code>Saumon</code></a></p>
    /// </summary>
    public class SaumonList : AbstractDalverexList<Saumon>
    {

        [DllImport("dorroro.dll", EntryPoint = "SaumonList_getItem")]
        internal static extern int SaumonList_getItem(int list, int index);

        [DllImport("dorroro.dll", EntryPoint = "SaumonList_getCount")]
        internal static extern int SaumonList_getCount(int list);

        [DllImport("dorroro.dll", EntryPoint = "SaumonList_release")]
        internal static extern void SaumonList_release(int list);


        internal SaumonList(int pointer) : base(pointer, SaumonList_getItem, SaumonList_getCount, SaumonList_release)
        {

        }

        /// <summary>
        /// The Saumon built here reads its Code, Id and Name through this handle.
        /// </summary>
        internal override Saumon GetInstance(int value)
        {
            return new Saumon(value);
        }
    }
}
