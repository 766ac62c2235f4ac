/*
 * Fronts a native paged indication result held in dorroro.dll under the integer handle in
 * _pointer. The three page properties return native values fresh on each read. Result wraps a
 * freshly fetched result handle in an IndicationList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultIndication : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndication_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndication_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndication_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultIndication_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultIndication_release(int list);

      internal PagedResultIndication(int pointer) : base(pointer) { }

      ~PagedResultIndication()
      {
         // Skipping 0 keeps the finalizer from releasing a handle that Dispose has already
         // released.
         if (_pointer != 0)
         {
            PagedResultIndication_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultIndication_release(_pointer);
         // Zeroing _pointer ties Dispose to the finalizer's 0 check; later property reads would
         // pass 0 to the native calls.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultIndication_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultIndication_getPageSize(_pointer); }
      }

      public IndicationList Result
      {
         // Each read makes a new IndicationList object.
         get { return new IndicationList(PagedResultIndication_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultIndication_getRowCount(_pointer); }
      }
   }
}
