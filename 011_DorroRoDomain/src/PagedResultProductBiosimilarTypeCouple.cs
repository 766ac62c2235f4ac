/*
 * Exposes one page of a native paged query result from dorroro.dll through an int handle: page
 * number, page size, row count and the page's items as a ProductBiosimilarTypeCoupleList. Each
 * property calls into the native library on every read, so nothing is cached on the managed side.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultProductBiosimilarTypeCouple : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductBiosimilarTypeCouple_getPageNumber(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductBiosimilarTypeCouple_getPageSize(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductBiosimilarTypeCouple_getResult(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductBiosimilarTypeCouple_getRowCount(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultProductBiosimilarTypeCouple_release(int list);

    internal PagedResultProductBiosimilarTypeCouple(int pointer) : base(pointer) { }

    /// <summary>
    /// Runs at garbage collection; the nonzero test skips the release when Dispose has already
    /// freed the native object and zeroed the handle.
    /// </summary>
    ~PagedResultProductBiosimilarTypeCouple()
    {
      if (_pointer != 0)
      {
        PagedResultProductBiosimilarTypeCouple_release(_pointer);
      }
    }

    public void Dispose()
    {
      PagedResultProductBiosimilarTypeCouple_release(_pointer);
      _pointer = 0;
    }

    public int PageNumber
    { 
      get { return PagedResultProductBiosimilarTypeCouple_getPageNumber(_pointer); }
    }

    public int PageSize
    { 
      get { return PagedResultProductBiosimilarTypeCouple_getPageSize(_pointer); }
    }

    public ProductBiosimilarTypeCoupleList Result
    { 
      // Builds a new list wrapper around the native result handle on every read.
      get { return new ProductBiosimilarTypeCoupleList(PagedResultProductBiosimilarTypeCouple_getResult(_pointer)); }
    }

    public int RowCount
    { 
      get { return PagedResultProductBiosimilarTypeCouple_getRowCount(_pointer); }
    }
  }
}
