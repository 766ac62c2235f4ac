/*
 * Wraps a native paged molecule result held behind the integer handle in _pointer. The page
 * properties call into dorroro.dll on each read, and Result wraps the native result handle in a
 * MoleculeList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
   public class PagedResultMolecule : DalverexBean
   {
      [DllImport("dorroro.dll")] internal static extern int PagedResultMolecule_getPageNumber(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultMolecule_getPageSize(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultMolecule_getResult(int instance);
      [DllImport("dorroro.dll")] internal static extern int PagedResultMolecule_getRowCount(int instance);
      [DllImport("dorroro.dll")] internal static extern void PagedResultMolecule_release(int list);

      internal PagedResultMolecule(int pointer) : base(pointer) { }

      ~PagedResultMolecule()
      {
         // A value of 0 marks a handle that Dispose has already released.
         if (_pointer != 0)
         {
            PagedResultMolecule_release(_pointer);
         }
      }

      public void Dispose()
      {
         PagedResultMolecule_release(_pointer);
         // Resetting to 0 is what stops the finalizer from releasing the handle again. Properties
         // read after this pass 0 to the native functions.
         _pointer = 0;
      }

      public int PageNumber
      {
         get { return PagedResultMolecule_getPageNumber(_pointer); }
      }

      public int PageSize
      {
         get { return PagedResultMolecule_getPageSize(_pointer); }
      }

      public MoleculeList Result
      {
         // Each read fetches the handle again and builds a new MoleculeList.
         get { return new MoleculeList(PagedResultMolecule_getResult(_pointer)); }
      }

      public int RowCount
      {
         get { return PagedResultMolecule_getRowCount(_pointer); }
      }
   }
}
