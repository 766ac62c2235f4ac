/*
 * Gives managed access to a native paged other-indication result through the integer handle in
 * _pointer. PageNumber, PageSize and RowCount are not stored; each read asks dorroro.dll again.
 * Result hands back an OtherIndicationList around a result handle fetched per access.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultOtherIndication : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultOtherIndication_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultOtherIndication_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultOtherIndication_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultOtherIndication_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultOtherIndication_release(int list);

      internal PagedResultOtherIndication(int pointer) : base(pointer) { }

      ~PagedResultOtherIndication()
      {
         // Release is skipped once Dispose has set _pointer to 0, so the native release runs at
         // most once through this pair of paths.
         if (_pointer != 0)
         {
            PagedResultOtherIndication_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultOtherIndication_release(_pointer);
         // From here on _pointer is 0, which makes later reads pass 0 to the native getters.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultOtherIndication_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultOtherIndication_getPageSize(_pointer); }
      }

      public OtherIndicationList Result
      {
         // Two reads produce two separate OtherIndicationList objects.
         get { return new OtherIndicationList(PagedResultOtherIndication_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultOtherIndication_getRowCount(_pointer); }
      }
   }
}
