/*
 * Wraps a native record that links a posology unit to a float ratio of that unit over the
 * dispensing unit, together with the native list of such records. PosologyUnit maps a 0 handle to
 * null and otherwise builds a new wrapper, while the ratio is returned as the raw float from
 * native code. The handle in _pointer is freed by Dispose, which zeroes it afterward, or by the
 * finalizer while it remains non-zero.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class RatioPosologyUnit : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int RatioPosologyUnit_getPosologyUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern float RatioPosologyUnit_getRatioOfPosologyUnitOverDispensingUnit(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void RatioPosologyUnit_release(int list);

        internal RatioPosologyUnit(int pointer) : base(pointer)
        {
        }

        ~RatioPosologyUnit()
        {
            // Skipped once Dispose has run, because Dispose leaves _pointer at 0.
            if (_pointer != 0)
            {
                RatioPosologyUnit_release(_pointer);
            }
        }

        public void Dispose()
        {
            RatioPosologyUnit_release(_pointer);
            _pointer = 0;
        }

        public PosologyUnit PosologyUnit
        {
            get
            {
                int p = RatioPosologyUnit_getPosologyUnit(_pointer);
                if (p != 0)
                {
                    // A new wrapper is created on every read.
                    return new PosologyUnit(p);
                }
                return null;
            }
        }
        public float RatioOfPosologyUnitOverDispensingUnit
        {
            get
            {
                // A native ratio of 0.5 comes back unchanged as 0.5f; no rounding or unit
                // conversion happens here.
                return RatioPosologyUnit_getRatioOfPosologyUnitOverDispensingUnit(_pointer);
            }
        }
    }

    public class RatioPosologyUnitList : AbstractDalverexList<RatioPosologyUnit>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RatioPosologyUnitList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int RatioPosologyUnitList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void RatioPosologyUnitList_release(int list);

        /// <summary>
        /// Supplies the native item, count and release functions to the generic list base.
        /// </summary>
        internal RatioPosologyUnitList(int pointer) : base(pointer, RatioPosologyUnitList_getItem, RatioPosologyUnitList_getCount, RatioPosologyUnitList_release)
        {
        }

        internal override RatioPosologyUnit GetInstance(int value)
        {
            return new RatioPosologyUnit(value);
        }
    }
}
