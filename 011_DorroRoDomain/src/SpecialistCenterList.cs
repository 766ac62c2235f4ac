/*
 * Presents a native list of SpecialistCenter by giving the base list this type's native item,
 * count and release calls and wrapping each raw item value.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of SpecialistCenter.
    /// </summary>
    public class SpecialistCenterList : AbstractDalverexList<SpecialistCenter>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SpecialistCenterList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int SpecialistCenterList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void SpecialistCenterList_release(int list);

        /// <summary>
        /// The list handle and the three calls reach the base constructor as received.
        /// </summary>
        internal SpecialistCenterList(int pointer) : base(pointer, SpecialistCenterList_getItem, SpecialistCenterList_getCount, SpecialistCenterList_release)
        {
        }

        /// <summary>
        /// Every call builds a new SpecialistCenter around the raw value.
        /// </summary>
        internal override SpecialistCenter GetInstance(int value)
        {
            return new SpecialistCenter(value);
        }
    }
}
