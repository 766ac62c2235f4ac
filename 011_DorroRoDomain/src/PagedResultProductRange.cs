/*
 * Gives managed access to one page of a native ProductRange query held in dorroro.dll, addressed
 * by an int handle. The three counters and the Result list are fetched from the native side on
 * each property read, and the native object is freed by Dispose or, failing that, by the
 * finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultProductRange : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductRange_getPageNumber(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductRange_getPageSize(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductRange_getResult(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultProductRange_getRowCount(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultProductRange_release(int list);

    internal PagedResultProductRange(int pointer) : base(pointer) { }

    ~PagedResultProductRange()
    {
      if (_pointer != 0)
      {
        PagedResultProductRange_release(_pointer);
      }
    }

    public void Dispose()
    {
      PagedResultProductRange_release(_pointer);
      // Setting the handle to zero lets the finalizer see that the release already happened.
      _pointer = 0;
    }

    public int PageNumber
    { 
      get { return PagedResultProductRange_getPageNumber(_pointer); }
    }

    public int PageSize
    { 
      get { return PagedResultProductRange_getPageSize(_pointer); }
    }

    public ProductRangeList Result
    { 
      get { return new ProductRangeList(PagedResultProductRange_getResult(_pointer)); }
    }

    public int RowCount
    { 
      get { return PagedResultProductRange_getRowCount(_pointer); }
    }
  }
}
