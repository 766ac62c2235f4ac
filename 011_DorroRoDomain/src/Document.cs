/*
 * Wraps a native document object by its handle and exposes its URL as text read from the native
 * side. The handle is freed by Dispose or by the finalizer while it is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Document : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Document_getUrlAsString(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Document_release(int instance);

        internal Document(int pointer) : base(pointer)
        {
        }

        ~Document()
        {
            if (_pointer != 0)
            {
                Document_release(_pointer);
            }
        }

        public void Dispose()
        {
            Document_release(_pointer);
            _pointer = 0;
        }

        public string UrlAsString
        {
            get
            {
                // Copies the native ANSI text into a managed string on each read; a zero pointer
                // from the native getter gives null.
                return Marshal.PtrToStringAnsi(Document_getUrlAsString(_pointer));
            }
        }
    }
}
