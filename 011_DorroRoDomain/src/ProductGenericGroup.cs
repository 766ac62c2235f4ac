/*
 * Wraps a native handle and exposes the GenericGroup it refers to. The handle is released by
 * Dispose, or by the finalizer if Dispose was skipped.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductGenericGroup : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductGenericGroup_getGenericGroup(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ProductGenericGroup_release(int instance);

        internal ProductGenericGroup(int pointer) : base(pointer)
        {
        }

        ~ProductGenericGroup()
        {
            if (_pointer != 0)
            {
                ProductGenericGroup_release(_pointer);
            }
        }

        public void Dispose()
        {
            // After the release, _pointer is set to 0 so the finalizer does not free the handle
            // again.
            ProductGenericGroup_release(_pointer);
            _pointer = 0;
        }

        public GenericGroup GenericGroup
        {
            get
            {
                // Each read calls native code again and builds a new GenericGroup. A zero handle
                // means no group, and the property returns null.
                int value = ProductGenericGroup_getGenericGroup(_pointer);
                if (value != 0)
                {
                    return new GenericGroup(value);
                }
                return null;
            }
        }
    }
}
