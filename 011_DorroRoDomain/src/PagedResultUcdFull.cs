/*
 * Managed view of one native page of UcdFull results, reached through an int handle into
 * dorroro.dll. Paging figures and the item list are fetched from the native object on each access,
 * and its release is done by Dispose or by the finalizer, with the zeroed handle telling the
 * finalizer that Dispose already ran.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultUcdFull : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdFull_getPageNumber(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdFull_getPageSize(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdFull_getResult(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcdFull_getRowCount(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultUcdFull_release(int list);

    internal PagedResultUcdFull(int pointer) : base(pointer) { }

    ~PagedResultUcdFull()
    {
      if (_pointer != 0)
      {
        PagedResultUcdFull_release(_pointer);
      }
    }

    public void Dispose()
    {
      PagedResultUcdFull_release(_pointer);
      _pointer = 0;
    }

    public int PageNumber
    { 
      get { return PagedResultUcdFull_getPageNumber(_pointer); }
    }

    public int PageSize
    { 
      get { return PagedResultUcdFull_getPageSize(_pointer); }
    }

    public UcdFullList Result
    { 
      // A fresh UcdFullList wraps the native result handle on every read.
      get { return new UcdFullList(PagedResultUcdFull_getResult(_pointer)); }
    }

    public int RowCount
    { 
      get { return PagedResultUcdFull_getRowCount(_pointer); }
    }
  }
}
