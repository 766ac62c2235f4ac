/*
 * Presents a native list of compositions as a typed list. The base class gets the native item,
 * count and release functions, and GetInstance wraps each raw item handle in a new Composition.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CompositionList : AbstractDalverexList<Composition>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CompositionList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CompositionList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CompositionList_release(int list);

        internal CompositionList(int pointer) : base(pointer, CompositionList_getItem, CompositionList_getCount,
            CompositionList_release)
        {
        }

        internal override Composition GetInstance(int value)
        {
            return new Composition(value);
        }
    }
}
