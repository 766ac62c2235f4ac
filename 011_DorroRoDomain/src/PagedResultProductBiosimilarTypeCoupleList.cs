/*
 * Typed list over a native list of paged results: the base constructor receives the native item,
 * count and release functions bound to this type, and GetInstance turns each int item handle into
 * a PagedResultProductBiosimilarTypeCouple.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultProductBiosimilarTypeCoupleList : AbstractDalverexList<PagedResultProductBiosimilarTypeCouple>
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductBiosimilarTypeCoupleList_getItem(int list, int index);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductBiosimilarTypeCoupleList_getCount(int list);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultProductBiosimilarTypeCoupleList_release(int list);

    internal PagedResultProductBiosimilarTypeCoupleList(int pointer) : base(pointer, PagedResultProductBiosimilarTypeCoupleList_getItem, PagedResultProductBiosimilarTypeCoupleList_getCount, PagedResultProductBiosimilarTypeCoupleList_release) { }

    /// <summary>
    /// Every call wraps the handle in a new object, so repeated calls give distinct wrappers over
    /// the same native item.
    /// </summary>
    internal override PagedResultProductBiosimilarTypeCouple GetInstance(int value)
    {
      return new PagedResultProductBiosimilarTypeCouple(value);
    }
  }
}
