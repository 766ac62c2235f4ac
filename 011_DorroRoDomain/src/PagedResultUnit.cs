/*
 * Wraps one native page of posology units from dorroro.dll behind an int handle. PageNumber,
 * PageSize and RowCount forward to native getters on each read, and Result wraps the page's items
 * in a PosologyUnitList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
  public class PagedResultUnit : DalverexBean
  {
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUnit_getPageNumber(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUnit_getPageSize(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUnit_getResult(int instance);
    [DllImport("dorroro.dll")]
    internal static extern int PagedResultUnit_getRowCount(int instance);
    [DllImport("dorroro.dll")]
    internal static extern void PagedResultUnit_release(int list);

    internal PagedResultUnit(int pointer) : base(pointer) { }

    ~PagedResultUnit()
    {
      if (_pointer != 0)
      {
        PagedResultUnit_release(_pointer);
      }
    }

    /// <summary>
    /// Releases the native page now and zeroes the handle so a later finalizer run skips its own
    /// release.
    /// </summary>
    public void Dispose()
    {
      PagedResultUnit_release(_pointer);
      _pointer = 0;
    }

    public int PageNumber
    { 
      get { return PagedResultUnit_getPageNumber(_pointer); }
    }

    public int PageSize
    { 
      get { return PagedResultUnit_getPageSize(_pointer); }
    }

    public PosologyUnitList Result
    { 
      // A new list wrapper is made from the native handle each time.
      get { return new PosologyUnitList(PagedResultUnit_getResult(_pointer)); }
    }

    public int RowCount
    { 
      get { return PagedResultUnit_getRowCount(_pointer); }
    }
  }
}
