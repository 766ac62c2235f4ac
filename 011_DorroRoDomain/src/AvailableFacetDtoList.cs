/*
 * Presents a native list of AvailableFacetDto records. The list handle and the native getItem,
 * getCount and release entry points go to the generic base, and GetInstance turns each item handle
 * into its own AvailableFacetDto wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class AvailableFacetDtoList : AbstractDalverexList<AvailableFacetDto>
    {
        [DllImport("dorroro.dll")]
        internal static extern int AvailableFacetDtoList_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int AvailableFacetDtoList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void AvailableFacetDtoList_release(int list);

        internal AvailableFacetDtoList(int pointer)
            : base(pointer, AvailableFacetDtoList_getItem, AvailableFacetDtoList_getCount, AvailableFacetDtoList_release) { }

        override internal AvailableFacetDto GetInstance(int value)
        {
            return new AvailableFacetDto(value);
        }
    }
}
