/*
 * Derives from DalverexBean rather than the list base class. It wraps a single native handle,
 * frees it on Dispose or finalization, and exposes the posology units through a property that
 * queries the native side on each read.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommonNameGroupPosologyUnitList : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupPosologyUnitList_getPosologyUnits(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupPosologyUnitList_release(int instance);

        internal CommonNameGroupPosologyUnitList(int pointer) : base(pointer)
        {
        }

        ~CommonNameGroupPosologyUnitList()
        {
            if (_pointer != 0)
            {
                CommonNameGroupPosologyUnitList_release(_pointer);
            }
        }

        public void Dispose()
        {
            CommonNameGroupPosologyUnitList_release(_pointer);
            _pointer = 0;
        }

        public PosologyUnitList PosologyUnits
        {
            get
            {
                // Each read calls the native getter again and wraps the returned handle in a new
                // PosologyUnitList, so read it before Dispose zeroes _pointer.
                return new PosologyUnitList(CommonNameGroupPosologyUnitList_getPosologyUnits(_pointer));
            }
        }
    }
}
