/*
 * Presents a native collection of related elements as RelatedElement objects: the base list takes
 * the native handle with its item, count and release entry points, and GetInstance turns an
 * element handle into a wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// <p>Classe définissant une liste de <a href="RelatedElement.html"><code>RelatedElement</code></a></p>
    /// </summary>
    public class RelatedElementList : AbstractDalverexList<RelatedElement>
    {

        [DllImport("dorroro.dll", EntryPoint = "RelatedElementList_getItem")]
        internal static extern int RelatedElementList_getItem(int list, int index);

        [DllImport("dorroro.dll", EntryPoint = "RelatedElementList_getCount")]
        internal static extern int RelatedElementList_getCount(int list);

        [DllImport("dorroro.dll", EntryPoint = "RelatedElementList_release")]
        internal static extern void RelatedElementList_release(int list);


        internal RelatedElementList(int pointer) : base(pointer, RelatedElementList_getItem, RelatedElementList_getCount, RelatedElementList_release)
        {

        }

        internal override RelatedElement GetInstance(int value)
        {
            // The wrapper's finalizer calls RelatedElement_release on this handle when it is
            // nonzero, which ties the element's native lifetime to the new object.
            return new RelatedElement(value);
        }
    }
}
