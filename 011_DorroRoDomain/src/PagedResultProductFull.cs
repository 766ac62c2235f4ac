/*
 * Wraps one native page of ProductFull results, read from dorroro.dll through an int handle:
 * PageNumber, PageSize and RowCount come straight from native getters on each access, and Result
 * wraps the page's items in a ProductFullList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultProductFull : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductFull_getPageNumber(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductFull_getPageSize(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductFull_getResult(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductFull_getRowCount(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultProductFull_release(int list);

    internal PagedResultProductFull(int pointer) : base(pointer) { }

    /// <summary>
    /// The finalizer releases only a nonzero handle, which is how an object already disposed avoids
    /// a second release.
    /// </summary>
    ~PagedResultProductFull()
    {
      if (_pointer != 0)
      {
        PagedResultProductFull_release(_pointer);
      }
    }

    public void Dispose()
    {
      PagedResultProductFull_release(_pointer);
      // Zeroing after the release marks the object as freed for the finalizer's check.
      _pointer = 0;
    }

    public int PageNumber
    { 
      get { return PagedResultProductFull_getPageNumber(_pointer); }
    }

    public int PageSize
    { 
      get { return PagedResultProductFull_getPageSize(_pointer); }
    }

    public ProductFullList Result
    { 
      get { return new ProductFullList(PagedResultProductFull_getResult(_pointer)); }
    }

    public int RowCount
    { 
      get { return PagedResultProductFull_getRowCount(_pointer); }
    }
  }
}
