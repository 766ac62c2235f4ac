/*
 * Wraps a native paged allergy result, identified by an integer handle, in a managed object whose
 * properties call into dorroro.dll on every read, so nothing is cached on the managed side. The
 * handle is released either by Dispose, which then sets it to zero, or by the finalizer, which
 * skips a zero handle. PagedResultAllergyList adapts a native list of these results by handing its
 * item, count and release entry points to its base class and turning each item handle into a
 * PagedResultAllergy.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PagedResultAllergy : DalverexBean
    {
        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergy_getPageNumber")]
        internal static extern int PagedResultAllergy_getPageNumber(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergy_getPageSize")]
        internal static extern int PagedResultAllergy_getPageSize(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergy_getResult")]
        internal static extern int PagedResultAllergy_getResult(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergy_getRowCount")]
        internal static extern int PagedResultAllergy_getRowCount(int instance);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergy_release")]
        internal static extern void PagedResultAllergy_release(int list);

        /// <summary>
        /// The handle goes to the base constructor, and every member below reads it back from
        /// _pointer.
        /// </summary>
        internal PagedResultAllergy(int pointer) : base(pointer) {}
        ~PagedResultAllergy()
        {
            // A zero handle means Dispose has already released the native object, so the finalizer
            // must not release it again.
            if (_pointer != 0)
                PagedResultAllergy_release(_pointer);
        }

        public void Dispose()
        {
            PagedResultAllergy_release(_pointer);
            _pointer = 0;
        }

        public int PageNumber
        {
            get { return PagedResultAllergy_getPageNumber(_pointer); }
        }

        public int PageSize
        {
            get { return PagedResultAllergy_getPageSize(_pointer); }
        }

        public AllergyList Result
        {
            // Each read asks the native side for the page's items and wraps the returned handle in
            // a new AllergyList.
            get {return new AllergyList(PagedResultAllergy_getResult(_pointer));}
        }

        public int RowCount
        {
            get { return PagedResultAllergy_getRowCount(_pointer); }
        }
    }

    public class PagedResultAllergyList : AbstractDalverexList<PagedResultAllergy>
    {
        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergyList_getItem")]
        internal static extern int PagedResultAllergyList_getItem(int list, int index);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergyList_getCount")]
        internal static extern int PagedResultAllergyList_getCount(int list);

        [DllImportAttribute("dorroro.dll", EntryPoint = "PagedResultAllergyList_release")]
        internal static extern void PagedResultAllergyList_release(int list);

        internal PagedResultAllergyList(int pointer) : base(pointer, new GetItemDelegate(PagedResultAllergyList_getItem), new GetCountDelegate(PagedResultAllergyList_getCount), new ReleaseDelegate(PagedResultAllergyList_release)) {}

        internal override PagedResultAllergy GetInstance(int value)
        {
            return new PagedResultAllergy(value);
        }
    }
}
