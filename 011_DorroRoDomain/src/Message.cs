/*
 * Holds a native message handle; no fields are read here. Dispose releases the handle and sets it
 * to zero, so the finalizer, which skips a zero handle, does not release it a second time.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Message : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern void Message_release(int instance);

        internal Message(int pointer) : base(pointer)
        {
        }

        ~Message()
        {
            if (_pointer != 0)
            {
                Message_release(_pointer);
            }
        }

        public void Dispose()
        {
            Message_release(_pointer);
            _pointer = 0;
        }
    }
}
