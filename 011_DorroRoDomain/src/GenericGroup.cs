/*
 * Gives access to a native generic group's id and name through an int handle, calling the matching
 * dorroro.dll export each time a property is read. Nothing is cached, so the values reflect the
 * native object at the moment of the call. Dispose releases the handle and sets it to zero; the
 * finalizer releases it only while it is still nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class GenericGroup : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int GenericGroup_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern IntPtr GenericGroup_getName(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void GenericGroup_release(int instance);

        internal GenericGroup(int pointer) : base(pointer)
        {
        }

        ~GenericGroup()
        {
            if (_pointer != 0)
            {
                GenericGroup_release(_pointer);
            }
        }

        public void Dispose()
        {
            GenericGroup_release(_pointer);
            _pointer = 0;
        }

        public int Id
        {
            get
            {
                return GenericGroup_getId(_pointer);
            }
        }

        public string Name
        {
            get
            {
                return Marshal.PtrToStringAnsi(GenericGroup_getName(_pointer));
            }
        }
    }
}
