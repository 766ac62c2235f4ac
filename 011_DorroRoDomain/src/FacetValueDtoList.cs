/*
 * Adapts a native list of facet values to the generic list base by passing it the item, count and
 * release exports. Each item handle read from the list becomes a new FacetValueDto, which releases
 * its own handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of FacetValueDto.
    /// </summary>
    public class FacetValueDtoList : AbstractDalverexList<FacetValueDto>
    {
        [DllImport("dorroro.dll")]
        internal static extern int FacetValueDtoList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int FacetValueDtoList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void FacetValueDtoList_release(int list);

        internal FacetValueDtoList(int pointer) : base(pointer, FacetValueDtoList_getItem, FacetValueDtoList_getCount, FacetValueDtoList_release)
        {
        }

        internal override FacetValueDto GetInstance(int value)
        {
            return new FacetValueDto(value);
        }
    }
}
