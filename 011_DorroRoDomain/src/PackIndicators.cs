/*
 * Wraps a native record pairing a pack with its indicator list. Both properties query dorroro.dll
 * on every read and return new wrappers. Dispose releases the record and zeroes the handle, and
 * the finalizer releases it only if that has not happened.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class PackIndicators : DalverexBean
    {
        #region PackIndicators_ methods

        [DllImport("dorroro.dll")]
        internal static extern int PackIndicators_getIndicators(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int PackIndicators_getPack      (int instance);

        [DllImport("dorroro.dll")]
        internal static extern void PackIndicators_release     (int list);

        #endregion

        internal PackIndicators(int pointer) : base(pointer)
        {
        }

        ~PackIndicators()
        {
            if (_pointer != 0)
            {
                PackIndicators_release(_pointer);
            }
        }

        public void Dispose()
        {
            PackIndicators_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// The indicator list handle is wrapped without a zero check, unlike Pack below.
        /// </summary>
        public IndicatorList Indicators => new IndicatorList(PackIndicators_getIndicators(_pointer));

        public Pack Pack
        {
            get
            {
                int ptr = PackIndicators_getPack(_pointer);
                // A zero handle yields null instead of a Pack.
                if (ptr != 0) return new Pack(ptr);
                return null;
            }
        }
    }
}
