/*
 * Reads a galenic form's numeric id and short name from dorroro.dll through an int handle passed
 * to the base class, asking the library again on every property access. The handle is released
 * either by Dispose, which then sets it to zero, or by the finalizer when Dispose was not called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class GalenicForm : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int GalenicForm_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr GalenicForm_getShortName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void GalenicForm_release(int instance);

        internal GalenicForm(int pointer) : base(pointer)
        {
        }

        ~GalenicForm()
        {
            if (_pointer != 0)
            {
                GalenicForm_release(_pointer);
            }
        }

        public void Dispose()
        {
            GalenicForm_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return GalenicForm_getId(_pointer);
            }
        }

        public string ShortName
        {
            get
            {
                return Marshal.PtrToStringAnsi(GalenicForm_getShortName(_pointer));
            }
        }
    }
}
