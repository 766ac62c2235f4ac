/*
 * Wraps a native paged result that dorroro.dll holds behind the integer handle in the inherited
 * _pointer field. Each property forwards to the native side on every read, so no value is kept in
 * managed memory. Dispose releases the handle and sets _pointer to 0, and the finalizer checks for
 * that 0 so it does not release the handle again.
 */
using System.Runtime.InteropServices;


namespace DorroRo.Domain
{
   public class PagedResultCommonNameGroupFull : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupFull_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupFull_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupFull_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCommonNameGroupFull_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultCommonNameGroupFull_release(int list);

      internal PagedResultCommonNameGroupFull(int pointer)
         : base(pointer)
      {
      }

      ~PagedResultCommonNameGroupFull()
      {
         if (_pointer != 0)
         {
            PagedResultCommonNameGroupFull_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultCommonNameGroupFull_release(_pointer);
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultCommonNameGroupFull_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultCommonNameGroupFull_getPageSize(_pointer); }
      }

      public CommonNameGroupFullList Result
      {
         // Each read asks the native side for the result handle again and wraps it in a new
         // CommonNameGroupFullList, so two reads give two separate wrapper objects.
         get { return new CommonNameGroupFullList(PagedResultCommonNameGroupFull_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultCommonNameGroupFull_getRowCount(_pointer); }
      }
   }
}
