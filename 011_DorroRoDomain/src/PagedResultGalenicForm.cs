/*
 * Reads a native paged galenic-form result through the integer handle in _pointer; nothing is
 * cached on the managed side. Each page property calls into dorroro.dll when read. Result builds a
 * GalenicFormList from a result handle fetched anew on every access.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultGalenicForm : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultGalenicForm_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultGalenicForm_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultGalenicForm_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultGalenicForm_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultGalenicForm_release(int list);

      internal PagedResultGalenicForm(int pointer) : base(pointer) { }

      ~PagedResultGalenicForm()
      {
         // Release runs only for a handle that Dispose has not already released; Dispose leaves
         // _pointer at 0.
         if (_pointer != 0)
         {
            PagedResultGalenicForm_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultGalenicForm_release(_pointer);
         // After this, _pointer is 0, so the finalizer does nothing and property reads send 0 to
         // the native side.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultGalenicForm_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultGalenicForm_getPageSize(_pointer); }
      }

      public GalenicFormList Result
      {
         get { return new GalenicFormList(PagedResultGalenicForm_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultGalenicForm_getRowCount(_pointer); }
      }
   }
}
