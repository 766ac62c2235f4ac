using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of UcdPosologyUnitsAndItemsConcentrations.
    /// </summary>
    public class UcdPosologyUnitsAndItemsConcentrationsList : AbstractDalverexList<UcdPosologyUnitsAndItemsConcentrations>
    {
        [DllImport("dorroro.dll")]
        internal static extern int UcdPosologyUnitsAndItemsConcentrationsList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int UcdPosologyUnitsAndItemsConcentrationsList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void UcdPosologyUnitsAndItemsConcentrationsList_release(int list);

        internal UcdPosologyUnitsAndItemsConcentrationsList(int pointer) : base(pointer, UcdPosologyUnitsAndItemsConcentrationsList_getItem, UcdPosologyUnitsAndItemsConcentrationsList_getCount, UcdPosologyUnitsAndItemsConcentrationsList_release)
        {
        }

        internal override UcdPosologyUnitsAndItemsConcentrations GetInstance(int value)
        {
            return new UcdPosologyUnitsAndItemsConcentrations(value);
        }
    }
}
