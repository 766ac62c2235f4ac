/*
 * Adapts a native list of conservation cautions to the generic list base, which receives the
 * native item, count and release functions. GetInstance turns each raw item handle into a
 * ConservationCaution wrapper.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ConservationCautionList : AbstractDalverexList<ConservationCaution>
    {
        [DllImport("dorroro.dll")]
        internal static extern int ConservationCautionList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int ConservationCautionList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void ConservationCautionList_release(int list);

        internal ConservationCautionList(int pointer) : base(pointer, ConservationCautionList_getItem,
            ConservationCautionList_getCount, ConservationCautionList_release)
        {
        }

        /// <summary>
        /// Wraps any handle it is given, including zero.
        /// </summary>
        internal override ConservationCaution GetInstance(int value)
        {
            return new ConservationCaution(value);
        }
    }
}
