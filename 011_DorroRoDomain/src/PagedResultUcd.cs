/*
 * Reads one native page of Ucd results from dorroro.dll through an int handle; each property,
 * including Result, calls a native getter when read rather than holding a copy.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultUcd : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcd_getPageNumber(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcd_getPageSize(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcd_getResult(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUcd_getRowCount(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultUcd_release(int list);

    internal PagedResultUcd(int pointer) : base(pointer) { }

    /// <summary>
    /// Frees the native page at collection time unless Dispose already released it and left the
    /// handle at zero.
    /// </summary>
    ~PagedResultUcd()
    {
      if (_pointer != 0)
      {
        PagedResultUcd_release(_pointer);
      }
    }

    public void Dispose()
    {
      PagedResultUcd_release(_pointer);
      _pointer = 0;
    }

    public int PageNumber
    { 
      get { return PagedResultUcd_getPageNumber(_pointer); }
    }

    public int PageSize
    { 
      get { return PagedResultUcd_getPageSize(_pointer); }
    }

    public UcdList Result
    { 
      // Each read wraps the native result handle in a new UcdList.
      get { return new UcdList(PagedResultUcd_getResult(_pointer)); }
    }

    public int RowCount
    { 
      get { return PagedResultUcd_getRowCount(_pointer); }
    }
  }
}
