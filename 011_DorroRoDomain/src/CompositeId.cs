/*
 * Wraps a native composite identifier handle, reading its type and numeric id through calls into
 * dorroro.dll that take the handle held in _pointer. The handle is released by Dispose or, if
 * still nonzero, by the finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CompositeId : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern CompositeType CompositeId_getCompositeType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int CompositeId_getId(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void CompositeId_release(int list);

        internal CompositeId(int pointer) : base(pointer)
        {
        }

        ~CompositeId()
        {
            // Dispose sets _pointer to zero, so this check keeps the finalizer from releasing a
            // handle that Dispose already freed.
            if (_pointer != 0)
            {
                CompositeId_release(_pointer);
            }
        }

        public void Dispose()
        {
            CompositeId_release(_pointer);
            _pointer = 0;
        }


        public CompositeType CompositeType
        {
            get { return CompositeId_getCompositeType(_pointer); }
        }

        public int Id
        {
            get { return CompositeId_getId(_pointer); }
        }
    }
}
