/*
 * Wraps a native duration range whose bounds are PosologyDuration objects, plus a list of ranges.
 * Min and Max each ask the native side for a bound handle on every read, returning null for zero
 * and a new wrapper otherwise, so a missing bound reads as null. Dispose releases and zeroes the
 * handle, which the finalizer checks before releasing.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class DurationRange: DalverexBean
    {
        ~DurationRange()
        {
            if (_pointer == 0)
                return;

            DurationRange_release(_pointer);
        }

        public void Dispose()
        {
            DurationRange_release(_pointer);
            _pointer = 0;
        }

        [DllImport("dorroro.dll")]
        internal static extern int DurationRange_getMax(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int DurationRange_getMin(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void DurationRange_release(int list);

        internal DurationRange(int pointer) : base(pointer)
        {
        }

        public PosologyDuration Max{
            get {
                // For example, a zero from DurationRange_getMax makes Max null, while any other
                // value yields a fresh PosologyDuration, distinct on each read.
                int p = DurationRange_getMax(_pointer);
                
                if(p != 0)
                    return new PosologyDuration(p);
                
                return null;
            }
        }

        public PosologyDuration Min{
            get {
                int p = DurationRange_getMin(_pointer);
                
                if(p != 0)
                    return new PosologyDuration(p);
                
                return null;
            }
        }
    }


    public class DurationRangeList : AbstractDalverexList<DurationRange>
    {
        [DllImport("dorroro.dll")]
        internal static extern int DurationRangeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        internal static extern  int DurationRangeList_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern  void DurationRangeList_release(int list);

        internal DurationRangeList(int pointer) : base(pointer,DurationRangeList_getItem,DurationRangeList_getCount,DurationRangeList_release)
        {
        }

        internal override DurationRange GetInstance(int value)
        {
            // Each item handle becomes its own DurationRange bean.
            return new DurationRange(value);
        }
    }
}
