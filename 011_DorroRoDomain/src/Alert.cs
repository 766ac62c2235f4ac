/*
 * Wraps a native alert handle and reads each field on demand through a dorroro.dll export. Text
 * fields come back as ANSI strings, severity as a SeverityLevel, acknowledgment as a char, and
 * related collections as list handles wrapped in list objects. Nothing is cached, so every
 * property read crosses into native code again. Dispose releases the handle and zeroes it so the
 * finalizer does not release it a second time.
 */
namespace DorroRo.Domain
{

    using System.Runtime.InteropServices;

    public class Alert : DalverexBean
    {
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Alert_getComment(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Alert_getDetail(int instance);
        [DllImport("dorroro.dll")] internal static extern int Alert_getRawAlertDataList(int instance);
        [DllImport("dorroro.dll")] internal static extern int Alert_getReferenceList(int instance);
        [DllImport("dorroro.dll")] internal static extern int Alert_getRelatedElementList(int instance);
        /// <summary>
        /// SeverityLevel is used directly as the return type, so the native integer result is read
        /// straight into the enum by value.
        /// </summary>
        [DllImport("dorroro.dll")] internal static extern SeverityLevel Alert_getSeverity(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Alert_getSubType(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Alert_getSubTypeLabel(int instance);
        [DllImport("dorroro.dll")] internal static extern int Alert_getTagList(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Alert_getTitle(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Alert_getType(int instance);
        [DllImport("dorroro.dll")] internal static extern System.IntPtr Alert_getTypeLabel(int instance);
        /// <summary>
        /// The flag arrives as a single char, and the Acknowledgment property treats any nonzero
        /// value as true.
        /// </summary>
        [DllImport("dorroro.dll")] internal static extern char Alert_isAcknowledgment(int instance);
        
        [DllImport("dorroro.dll")] internal static extern void Alert_release(int list);

        internal Alert(int pointer) : base(pointer)
        {

        }

        ~Alert()
        {
            if(_pointer!=0)
            {
                Alert_release(_pointer);
            }
        }
        public void Dispose()
        {
            Alert_release(_pointer);
            _pointer = 0;
        }
        public string Comment
        {
            get {
                // Marshal.PtrToStringAnsi copies the native text into a managed string and returns
                // null when the native pointer is zero. Comment and every other string property
                // here can therefore be null.
                return Marshal.PtrToStringAnsi(Alert_getComment(_pointer));
            }
        }
        public string Detail
        {
            get {
                return Marshal.PtrToStringAnsi(Alert_getDetail(_pointer));
            }
        }
        public DorroRo.Domain.RawAlertDataList RawAlertDataList
        {
            get {
                // The list handle is wrapped without a zero check, unlike the single-object
                // getters elsewhere, so this always returns a RawAlertDataList object.
                // ReferenceList, RelatedElementList and TagList follow the same pattern.
                return new DorroRo.Domain.RawAlertDataList(Alert_getRawAlertDataList(_pointer));
            }
        }
        public DorroRo.Domain.ReferenceList ReferenceList
        {
            get {
                return new DorroRo.Domain.ReferenceList(Alert_getReferenceList(_pointer));
            }
        }
        public DorroRo.Domain.RelatedElementList RelatedElementList
        {
            get {
                return new DorroRo.Domain.RelatedElementList(Alert_getRelatedElementList(_pointer));
            }
        }
        public DorroRo.Domain.SeverityLevel Severity
        {
            get {
                return Alert_getSeverity(_pointer);
            }
        }
        public string SubType
        {
            get {
                return Marshal.PtrToStringAnsi(Alert_getSubType(_pointer));
            }
        }
        public string SubTypeLabel
        {
            get {
                return Marshal.PtrToStringAnsi(Alert_getSubTypeLabel(_pointer));
            }
        }
        public DorroRo.Domain.TagList TagList
        {
            get {
                return new DorroRo.Domain.TagList(Alert_getTagList(_pointer));
            }
        }
        public string Title
        {
            get {
                return Marshal.PtrToStringAnsi(Alert_getTitle(_pointer));
            }
        }
        public string Type
        {
            get {
                return Marshal.PtrToStringAnsi(Alert_getType(_pointer));
            }
        }
        public string TypeLabel
        {
            get {
                return Marshal.PtrToStringAnsi(Alert_getTypeLabel(_pointer));
            }
        }
        public bool Acknowledgment
        {
            get {
                // Comparing against '\0' gives true for a native 1 and false for a native 0. Any
                // other nonzero char value also gives true.
                return Alert_isAcknowledgment(_pointer)>'\0';
            }
        }
    }
}
