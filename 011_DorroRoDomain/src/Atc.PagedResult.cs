/*
 * Gives managed access to a native paged Atc result identified by an integer handle: its page
 * number, page size, row count and the items of the page, each fetched from dorroro.dll at the
 * moment it is read. Dispose releases the native object and zeroes the handle, and the finalizer
 * releases it only while the handle is still non-zero. PagedResultAtcList adapts a native list of
 * these results to AbstractDalverexList.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PagedResultAtc : DalverexBean
    {
        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtc_getPageNumber")]
        internal static extern int PagedResultAtc_getPageNumber(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtc_getPageSize")]
        internal static extern int PagedResultAtc_getPageSize(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtc_getResult")]
        internal static extern int PagedResultAtc_getResult(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtc_getRowCount")]
        internal static extern int PagedResultAtc_getRowCount(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtc_release")]
        internal static extern void PagedResultAtc_release(int list);

        internal PagedResultAtc(int pointer) : base(pointer) {}
        ~PagedResultAtc()
        {
            // Guards against a second release after Dispose has set the handle to zero.
            if (_pointer != 0)
                PagedResultAtc_release(_pointer);
        }

        /// <summary>
        /// Releases the native object without waiting for garbage collection; any property read
        /// afterwards passes 0 to its native getter, because _pointer is zeroed here.
        /// </summary>
        public void Dispose()
        {
            PagedResultAtc_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber
        {
            get { return PagedResultAtc_getPageNumber(_pointer); }
        }

        public int PageSize
        {
            get { return PagedResultAtc_getPageSize(_pointer); }
        }

        public AtcList Result
        {
            // Each read builds a new AtcList around the handle the native getter returns.
            get {return new AtcList(PagedResultAtc_getResult(_pointer));}
        }

        public int RowCount
        {
            get { return PagedResultAtc_getRowCount(_pointer); }
        }
    }

    public class PagedResultAtcList : AbstractDalverexList<PagedResultAtc>
    {
        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtcList_getItem")]
        internal static extern int PagedResultAtcList_getItem(int list, int index);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtcList_getCount")]
        internal static extern int PagedResultAtcList_getCount(int list);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAtcList_release")]
        internal static extern void PagedResultAtcList_release(int list);

        /// <summary>
        /// The three delegates bind this list type's native item, count and release functions for
        /// the base class.
        /// </summary>
        internal PagedResultAtcList(int pointer) : base(pointer, new GetItemDelegate(PagedResultAtcList_getItem), new GetCountDelegate(PagedResultAtcList_getCount), new ReleaseDelegate(PagedResultAtcList_release)) {}

        /// <summary>
        /// Wraps one raw item handle as a PagedResultAtc.
        /// </summary>
        internal override PagedResultAtc GetInstance(int value)
        {
            return new PagedResultAtc(value);
        }
    }
}
