/*
 * Wraps a native list of recommendation sources: the handle and the DLL's getItem, getCount and
 * release functions go to the generic base list, and GetInstance converts an element handle into a
 * RelatedRecoSource whose Id and Type are read through that handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// <p>Classe définissant une liste de <a href="RelatedRecoSource.html"><code>RelatedRecoSource</code></a></p>
    /// </summary>
    public class RelatedRecoSourceList : AbstractDalverexList<RelatedRecoSource>
    {

        [DllImport("dorroro.dll", EntryPoint = "RelatedRecoSourceList_getItem")]
        internal static extern int RelatedRecoSourceList_getItem(int list, int index);

        [DllImport("dorroro.dll", EntryPoint = "RelatedRecoSourceList_getCount")]
        internal static extern int RelatedRecoSourceList_getCount(int list);

        [DllImport("dorroro.dll", EntryPoint = "RelatedRecoSourceList_release")]
        internal static extern void RelatedRecoSourceList_release(int list);


        internal RelatedRecoSourceList(int pointer) : base(pointer, RelatedRecoSourceList_getItem, RelatedRecoSourceList_getCount, RelatedRecoSourceList_release)
        {

        }

        /// <summary>
        /// The handle is passed through unchanged, including zero, which is the only value for
        /// which the RelatedRecoSource finalizer skips release.
        /// </summary>
        internal override RelatedRecoSource GetInstance(int value)
        {
            return new RelatedRecoSource(value);
        }
    }
}
