/*
 * Wraps a native drug object held by an integer pointer. Id and Name read through that pointer on
 * every access. The object is released either by Dispose, which also sets the pointer to 0, or by
 * the finalizer, which only releases when the pointer is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Drug : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Drug_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr Drug_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Drug_release(int instance);

        internal Drug(int pointer) : base(pointer)
        {
        }

        /// <summary>
        /// The zero check skips the release when Dispose has already run, so the native drug is not
        /// freed twice.
        /// </summary>
        ~Drug()
        {
            if (_pointer != 0)
            {
                Drug_release(_pointer);
            }
        }

        public void Dispose()
        {
            Drug_release(_pointer);
            // Zeroing tells the finalizer the native object is already gone.
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return Drug_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                // Marshal.PtrToStringAnsi copies the native text into a managed string and returns
                // null if the native pointer is zero.
                return Marshal.PtrToStringAnsi(Drug_getName(_pointer));
            }
        }
    }
}
