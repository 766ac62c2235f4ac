/*
 * Wraps a native CommonNameGroup handle and exposes an integer Id and three strings, each fetched
 * by a separate native call whenever the property is read. Dispose releases the handle and then
 * zeroes it. The finalizer skips a zero handle, so disposing first keeps collection from releasing
 * the handle again.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroup : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroup_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr CommonNameGroup_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr CommonNameGroup_getPublicName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr CommonNameGroup_getMedicaBaseCode(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroup_release(int instance);

        internal CommonNameGroup(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroup()
        {
            if (_pointer != 0)
            {
                CommonNameGroup_release(_pointer);
            }
        }

        public void Dispose()
        {
            // The release comes before zeroing because the native call needs the live handle.
            CommonNameGroup_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return CommonNameGroup_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                // Each string getter copies ANSI text from a native pointer into a new managed
                // string, and a null pointer gives null.
                return Marshal.PtrToStringAnsi(CommonNameGroup_getName(_pointer));
            }
        }

        public string PublicName
        {
            get
            {
                return Marshal.PtrToStringAnsi(CommonNameGroup_getPublicName(_pointer));
            }
        }

        public string MedicaBaseCode
        {
            get
            {
                return Marshal.PtrToStringAnsi(CommonNameGroup_getMedicaBaseCode(_pointer));
            }
        }
    }
}
