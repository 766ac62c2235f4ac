/*
 * Wraps a native handle and exposes its posology-unit list as a new UcdPosologyUnitList on each
 * read. The handle is freed from Dispose, or from the finalizer while it is nonzero.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class UcdPosologyUnitsAndItemsConcentrations : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int UcdPosologyUnitsAndItemsConcentrations_getUcdPosologyUnits(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void UcdPosologyUnitsAndItemsConcentrations_release(int instance);

        internal UcdPosologyUnitsAndItemsConcentrations(int pointer) : base(pointer)
        {
        }

        ~UcdPosologyUnitsAndItemsConcentrations()
        {
            if (_pointer != 0)
            {
                UcdPosologyUnitsAndItemsConcentrations_release(_pointer);
            }
        }

        public void Dispose()
        {
            UcdPosologyUnitsAndItemsConcentrations_release(_pointer);
            // Zeroing the handle stops the finalizer from releasing it again.
            _pointer = 0;
        }

        public UcdPosologyUnitList UcdPosologyUnits
        {
            get
            {
                // The returned list handle goes to the new list without a zero check, so this
                // getter never returns null and builds a new list wrapper on every access.
                return new UcdPosologyUnitList(UcdPosologyUnitsAndItemsConcentrations_getUcdPosologyUnits(_pointer));
            }
        }
    }
}
