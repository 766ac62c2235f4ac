/*
 * Wraps a native combined pack record that gives access to its Pack and to its container,
 * IndicationsAtu and IndicationsLes lists. Every property asks the native library again and builds
 * a new wrapper. The record itself is released by Dispose, which zeroes the handle, or else by the
 * finalizer.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackFull : DalverexBean
    {
        #region PackFull_ methods

        [DllImport("dorroro.dll")]
        internal static extern int PackFull_getContainers    (int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackFull_getIndicationsAtu(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackFull_getIndicationsLes(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackFull_getPack          (int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PackFull_release         (int list);

        #endregion

        internal PackFull(int pointer) : base(pointer)
        {
        }

        /// <summary>
        /// Skipped once Dispose has zeroed _pointer, so the finalizer does not release the same
        /// native object a second time.
        /// </summary>
        ~PackFull()
        {
            if (_pointer != 0)
            {
                PackFull_release(_pointer);
            }
        }

        public void Dispose()
        {
            PackFull_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// The list properties wrap whatever handle comes back, zero included, while Pack below
        /// turns a zero handle into null.
        /// </summary>
        public ContainerList Containers => new ContainerList(PackFull_getContainers(_pointer));

        public OtherIndicationList IndicationsAtu => new OtherIndicationList(PackFull_getIndicationsAtu(_pointer));

        public IndicationLesList IndicationsLes => new IndicationLesList(PackFull_getIndicationsLes(_pointer));

        public Pack Pack
        {
            get
            {
                int ptr = PackFull_getPack(_pointer);
                // A zero handle means no pack, so callers must handle null.
                if (ptr != 0) return new Pack(ptr);
                return null;
            }
        }
    }
}
