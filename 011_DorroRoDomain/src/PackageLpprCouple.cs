/*
 * Wraps a native handle from dorroro.dll and exposes the Pack it refers to. The handle is released
 * by Dispose, or by the finalizer when Dispose was never called.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackageLpprCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int PackageLpprCouple_getPack(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PackageLpprCouple_release(int instance);

        internal PackageLpprCouple(int pointer) : base(pointer)
        {
        }

        /// <summary>
        /// Runs on the garbage collector's finalizer thread and releases only a handle that Dispose
        /// has not already cleared.
        /// </summary>
        ~PackageLpprCouple()
        {
            if (_pointer != 0)
            {
                PackageLpprCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            // After the release, zeroing _pointer makes the finalizer's check skip a second
            // release.
            PackageLpprCouple_release(_pointer);
            _pointer = 0;
        }

        public Pack Pack
        {
            get
            {
                // Each read calls native code again and builds a new Pack, so two reads give two
                // separate wrapper objects.
                int value = PackageLpprCouple_getPack(_pointer);
                if (value != 0)
                {
                    return new Pack(value);
                }
                // A zero handle from the native side means there is no Pack, and the property
                // returns null.
                return null;
            }
        }
    }
}
