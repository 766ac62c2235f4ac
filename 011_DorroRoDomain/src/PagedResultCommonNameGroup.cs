/*
 * Wraps a native paged common-name-group result, identified by an integer handle, and reads its
 * page number, page size, row count and items from dorroro.dll on every access. The handle is
 * released once, by Dispose, which zeroes it, or else by the finalizer, which skips a zero handle.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PagedResultCommonNameGroup : DalverexBean
    {
        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCommonNameGroup_getPageNumber")]
        internal static extern int PagedResultCommonNameGroup_getPageNumber(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCommonNameGroup_getPageSize")]
        internal static extern int PagedResultCommonNameGroup_getPageSize(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCommonNameGroup_getResult")]
        internal static extern int PagedResultCommonNameGroup_getResult(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCommonNameGroup_getRowCount")]
        internal static extern int PagedResultCommonNameGroup_getRowCount(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCommonNameGroup_release")]
        internal static extern void PagedResultCommonNameGroup_release(int list);

        internal PagedResultCommonNameGroup(int pointer) : base(pointer) {}
        ~PagedResultCommonNameGroup()
        {
            // A zero handle means Dispose already ran, so the finalizer skips the release.
            if (_pointer != 0)
                PagedResultCommonNameGroup_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultCommonNameGroup_release(_pointer);
            // Clearing the handle prevents the finalizer from releasing the native object a second
            // time.
            _pointer = 0;
        }

        public int PageNumber
        {
            get { return PagedResultCommonNameGroup_getPageNumber(_pointer); }
        }

        public int PageSize
        {
            get { return PagedResultCommonNameGroup_getPageSize(_pointer); }
        }

        public CommonNameGroupList Result
        {
            // Each read wraps the handle from the native getter in a new CommonNameGroupList.
            get {return new CommonNameGroupList(PagedResultCommonNameGroup_getResult(_pointer));}
        }

        public int RowCount
        {
            get { return PagedResultCommonNameGroup_getRowCount(_pointer); }
        }
    }
}
