/*
 * Wraps a native page of routes in dorroro.dll behind an int handle, with PageNumber, PageSize,
 * RowCount and Result each forwarding to a native getter on every read. Dispose releases and
 * zeroes the handle, and the finalizer releases only while it is still nonzero.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultRoute : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultRoute_getPageNumber(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultRoute_getPageSize(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultRoute_getResult(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultRoute_getRowCount(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultRoute_release(int list);

    internal PagedResultRoute(int pointer) : base(pointer) { }

    ~PagedResultRoute()
    {
      if (_pointer != 0)
      {
        PagedResultRoute_release(_pointer);
      }
    }

    public void Dispose()
    {
      PagedResultRoute_release(_pointer);
      _pointer = 0;
    }

    public int PageNumber
    { 
      get { return PagedResultRoute_getPageNumber(_pointer); }
    }

    public int PageSize
    { 
      get { return PagedResultRoute_getPageSize(_pointer); }
    }

    public RouteList Result
    { 
      // The returned RouteList is a new wrapper built from the native result handle each time this
      // is read.
      get { return new RouteList(PagedResultRoute_getResult(_pointer)); }
    }

    public int RowCount
    { 
      get { return PagedResultRoute_getRowCount(_pointer); }
    }
  }
}
