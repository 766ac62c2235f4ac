/*
 * Wraps a native paged Cim10 result, held as an integer handle, so managed code can read its page
 * number, page size, row count and items, each taken from dorroro.dll at the time of the call. The
 * native object is released once, either explicitly through Dispose, which clears the handle, or
 * by the finalizer, which checks for a cleared handle first. PagedResultCim10List binds the native
 * list functions for such results and wraps each item handle as a PagedResultCim10.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PagedResultCim10 : DalverexBean
    {
        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10_getPageNumber")]
        internal static extern int PagedResultCim10_getPageNumber(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10_getPageSize")]
        internal static extern int PagedResultCim10_getPageSize(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10_getResult")]
        internal static extern int PagedResultCim10_getResult(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10_getRowCount")]
        internal static extern int PagedResultCim10_getRowCount(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10_release")]
        internal static extern void PagedResultCim10_release(int list);

        /// <summary>
        /// The base constructor receives the handle; every accessor here passes _pointer to the
        /// native side.
        /// </summary>
        internal PagedResultCim10(int pointer) : base(pointer) {}
        ~PagedResultCim10()
        {
            // Skipped when Dispose has run, because Dispose leaves _pointer at 0.
            if (_pointer != 0)
                PagedResultCim10_release(_pointer);
        }

        /// <summary>
        /// After this call every property passes a zero handle to its native getter, so the object
        /// should not be read again.
        /// </summary>
        public void Dispose()
        {
            PagedResultCim10_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber
        {
            get { return PagedResultCim10_getPageNumber(_pointer); }
        }

        public int PageSize
        {
            get { return PagedResultCim10_getPageSize(_pointer); }
        }

        public Cim10List Result
        {
            // Nothing is cached here: each access wraps the native result handle in a fresh
            // Cim10List.
            get {return new Cim10List(PagedResultCim10_getResult(_pointer));}
        }

        public int RowCount
        {
            // Read from the native object on every access, like the page number and page size.
            get { return PagedResultCim10_getRowCount(_pointer); }
        }
    }

    public class PagedResultCim10List : AbstractDalverexList<PagedResultCim10>
    {
        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10List_getItem")]
        internal static extern int PagedResultCim10List_getItem(int list, int index);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10List_getCount")]
        internal static extern int PagedResultCim10List_getCount(int list);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultCim10List_release")]
        internal static extern void PagedResultCim10List_release(int list);

        /// <summary>
        /// The item, count and release imports are wrapped in delegates so the base list can work
        /// on this native list type.
        /// </summary>
        internal PagedResultCim10List(int pointer) : base(pointer, new GetItemDelegate(PagedResultCim10List_getItem), new GetCountDelegate(PagedResultCim10List_getCount), new ReleaseDelegate(PagedResultCim10List_release)) {}

        /// <summary>
        /// Turns one native item handle into a PagedResultCim10 that takes over that handle.
        /// </summary>
        internal override PagedResultCim10 GetInstance(int value)
        {
            return new PagedResultCim10(value);
        }
    }
}
