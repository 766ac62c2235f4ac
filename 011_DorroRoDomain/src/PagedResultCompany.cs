/*
 * Gives managed access to a native paged company result through the integer handle in _pointer.
 * PageNumber, PageSize and RowCount call into dorroro.dll on each read, and Result wraps the
 * native result handle in a CompanyList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultCompany : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultCompany_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCompany_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCompany_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultCompany_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultCompany_release(int list);

      internal PagedResultCompany(int pointer) : base(pointer) { }

      ~PagedResultCompany()
      {
         // A value of 0 means Dispose has already released the handle, so the finalizer skips it.
         if (_pointer != 0)
         {
            PagedResultCompany_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultCompany_release(_pointer);
         // Setting 0 here keeps the finalizer from releasing the same handle a second time. Read
         // the properties before this call, since afterwards they pass 0 to the native functions.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultCompany_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultCompany_getPageSize(_pointer); }
      }

      public CompanyList Result
      {
         get { return new CompanyList(PagedResultCompany_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultCompany_getRowCount(_pointer); }
      }
   }
}
