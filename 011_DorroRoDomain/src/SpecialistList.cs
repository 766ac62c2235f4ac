/*
 * Presents a native list of Specialist: this type's native item, count and release calls go to the
 * base list, and raw item values become Specialist wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Specialist.
    /// </summary>
    public class SpecialistList : AbstractDalverexList<Specialist>
    {
        [DllImport("dorroro.dll")]
        internal static extern int SpecialistList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int SpecialistList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void SpecialistList_release(int list);

        /// <summary>
        /// The handle and the native calls pass to the base unchanged.
        /// </summary>
        internal SpecialistList(int pointer) : base(pointer, SpecialistList_getItem, SpecialistList_getCount, SpecialistList_release)
        {
        }

        /// <summary>
        /// Makes a new Specialist on each call.
        /// </summary>
        internal override Specialist GetInstance(int value)
        {
            return new Specialist(value);
        }
    }
}
