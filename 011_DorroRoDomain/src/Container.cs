/*
 * Wraps a native container handle and reads its 64-bit id, quantity, unit and contents from
 * dorroro.dll on each property access. The unit comes back as a handle wrapped in a PosologyUnit,
 * or null when the handle is zero. The contents come back as a list handle wrapped in an
 * ItemContentList. Dispose releases the handle and zeroes it, so the finalizer skips it.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Container : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern Int64 Container_getContainerId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Container_getContainerQuantity(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Container_getContainerUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int Container_getContents(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void Container_release(int list);

        internal Container(int pointer) : base(pointer)
        {
        }

        ~Container()
        {
            if (_pointer != 0)
            {
                Container_release(_pointer);
            }
        }

        public void Dispose()
        {
            Container_release(_pointer);
            _pointer = 0;
        }


        public Int64 ContainerId
        {
            get { return Container_getContainerId(_pointer); }
        }

        public int ContainerQuantity
        {
            get { return Container_getContainerQuantity(_pointer); }
        }

        public PosologyUnit ContainerUnit
        {
            get
            {
                var ptr = Container_getContainerUnit(_pointer);
                return ptr == 0 ? null : new PosologyUnit(ptr);
            }
        }

        public ItemContentList Contents
        {
            // Unlike ContainerUnit, the returned handle is wrapped without a zero check, so this
            // property never returns null.
            get { return new ItemContentList(Container_getContents(_pointer)); }
        }
    }
}
