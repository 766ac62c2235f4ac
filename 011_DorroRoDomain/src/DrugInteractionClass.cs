/*
 * Wraps a native drug interaction class from dorroro.dll behind an int handle, and reads its id
 * and name through exported functions each time a property is accessed. Dispose, or the finalizer
 * if Dispose was never called, hands the handle back through the release export.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DrugInteractionClass : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int DrugInteractionClass_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr DrugInteractionClass_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void DrugInteractionClass_release(int instance);

        internal DrugInteractionClass(int pointer) : base(pointer)
        {
        }

        ~DrugInteractionClass()
        {
            // Dispose sets the handle to zero, so this check stops the finalizer from releasing an
            // object that has already been released.
            if (_pointer != 0)
            {
                DrugInteractionClass_release(_pointer);
            }
        }

        public void Dispose()
        {
            DrugInteractionClass_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return DrugInteractionClass_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(DrugInteractionClass_getName(_pointer));
            }
        }
    }
}
