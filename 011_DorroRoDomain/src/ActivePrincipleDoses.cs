/*
 * Wraps a native ActivePrincipleDoses handle. Dispose releases the handle and sets it to zero, and
 * the finalizer releases only a nonzero handle, so a disposed object is not released again when it
 * is collected.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ActivePrincipleDoses : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void ActivePrincipleDoses_release(int instance);

        internal ActivePrincipleDoses(int pointer) : base(pointer)
        {
        }

        ~ActivePrincipleDoses()
        {
            if (_pointer != 0)
            {
                ActivePrincipleDoses_release(_pointer);
            }
        }

        public void Dispose()
        {
            ActivePrincipleDoses_release(_pointer);
            _pointer = 0;
        }
    }
}
