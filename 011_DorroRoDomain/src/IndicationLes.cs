/*
 * Wraps a native indication record held behind an int handle. Each property read calls its own
 * import, so nothing is cached on the managed side. Strings are copied from native ANSI pointers,
 * and dates arrive as a count of seconds that is turned into a UTC DateTime. The handle is
 * released either by Dispose or, if it is still nonzero, by the finalizer.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo.Common.Helpers;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class IndicationLes : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern IntPtr IndicationLes_getCode(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern IntPtr IndicationLes_getDescription(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern long IndicationLes_getEndDate(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern int IndicationLes_getId(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern IntPtr IndicationLes_getInscription(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern IntPtr IndicationLes_getName(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern long IndicationLes_getStartDate(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern void IndicationLes_release(int list);

        internal IndicationLes(int pointer) : base(pointer)
        {
        }

        /// <summary>
        /// Releases the handle only if the object is collected while it is still nonzero. Dispose
        /// zeroes the handle, so the finalizer does not release it a second time.
        /// </summary>
        ~IndicationLes()
        {
            if (_pointer != 0)
            {
                IndicationLes_release(_pointer);
            }
        }

        /// <summary>
        /// Releases the native record and zeroes the handle. Property reads after this pass 0 to
        /// the native getters.
        /// </summary>
        public void Dispose()
        {
            IndicationLes_release(this._pointer);
            this._pointer = 0;
        }

        public string Code
        {
            get
            {
                // PtrToStringAnsi copies the text into a managed string and returns null when the
                // native pointer is zero.
                return Marshal.PtrToStringAnsi(IndicationLes_getCode(this._pointer));
            }
        }

        public string Description
        {
            get
            {
                return Marshal.PtrToStringAnsi(IndicationLes_getDescription(this._pointer));
            }
        }

        public DateTime EndDate
        {
            get
            {
                // The value is seconds since the Unix epoch in UTC, and 0 yields default(DateTime)
                // instead of the epoch itself. Example: 86400 gives one day after the epoch, with
                // Kind set to Utc.
                long value = IndicationLes_getEndDate(this._pointer);
                if (value != 0)
                {
                    return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
                }
                return default(DateTime);
            }
        }

        public int Id
        {
            get
            {
                return IndicationLes_getId(this._pointer);
            }
        }

        public string Inscription
        {
            get
            {
                return Marshal.PtrToStringAnsi(IndicationLes_getInscription(this._pointer));
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(IndicationLes_getName(this._pointer));
            }
        }

        public DateTime StartDate
        {
            get
            {
                // Same conversion as EndDate. A 0 value gives default(DateTime), which callers can
                // test to tell a missing start date from a real one.
                long value = IndicationLes_getStartDate(this._pointer);
                if (value != 0)
                {
                    return new DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc) + TimeSpan.FromSeconds(value);
                }
                return default(DateTime);
            }
        }
    }
}
