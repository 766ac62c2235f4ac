/*
 * Wraps a native handle whose one exposed value is a PosologyUnit, returned as a new wrapper on
 * each read or null when absent. The handle is freed from Dispose, or from the finalizer while it
 * is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdPosologyUnit : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int UcdPosologyUnit_getPosologyUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void UcdPosologyUnit_release(int instance);

        internal UcdPosologyUnit(int pointer) : base(pointer)
        {
        }

        ~UcdPosologyUnit()
        {
            if (_pointer != 0)
            {
                UcdPosologyUnit_release(_pointer);
            }
        }

        public void Dispose()
        {
            UcdPosologyUnit_release(_pointer);
            // Zeroing the handle stops the finalizer from releasing it again.
            _pointer = 0;
        }

        public PosologyUnit PosologyUnit
        {
            get
            {
                int value = UcdPosologyUnit_getPosologyUnit(_pointer);
                // Zero from the native getter means no unit, so null is returned instead of a
                // wrapper over zero.
                if (value != 0)
                {
                    return new PosologyUnit(value);
                }
                return null;
            }
        }
    }
}
