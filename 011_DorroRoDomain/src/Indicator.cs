/*
 * Wraps a native indicator behind an int handle and exposes its id and its value as text, both
 * read from the native side on each access. Dispose releases the handle and zeroes it, and the
 * finalizer releases it only if it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Common.Helpers;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class Indicator : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int Indicator_getId(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern IntPtr Indicator_getIndicatorValue(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern void Indicator_release(int list);

        internal Indicator(int pointer) : base(pointer)
        {
        }

        ~Indicator()
        {
            if (_pointer != 0)
            {
                Indicator_release(_pointer);
            }
        }

        public void Dispose()
        {
            Indicator_release(this._pointer);
            this._pointer = 0;
        }

        public int Id
        {
            get
            {
                return Indicator_getId(this._pointer);
            }
        }

        public string IndicatorValue
        {
            get
            {
                // The value is copied from an ANSI pointer, and a zero pointer gives null.
                return Marshal.PtrToStringAnsi(Indicator_getIndicatorValue(this._pointer));
            }
        }
    }
}
