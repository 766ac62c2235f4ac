/*
 * Enumerable over a native CommonNameGroupContraIndicationEpp list. Count and items come from the
 * native side on each access rather than from a copy, and GetInstance builds a bean around each
 * item handle. An enumeration reads Count once: for example, a count of 3 gives reads of indexes
 * 0, 1 and 2.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupContraIndicationEpp.
    /// </summary>
    public class CommonNameGroupContraIndicationEppList : AbstractDalverexList<CommonNameGroupContraIndicationEpp>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupContraIndicationEppList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupContraIndicationEppList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupContraIndicationEppList_release(int list);

        internal CommonNameGroupContraIndicationEppList(int pointer) : base(pointer, CommonNameGroupContraIndicationEppList_getItem, CommonNameGroupContraIndicationEppList_getCount, CommonNameGroupContraIndicationEppList_release)
        {
        }

        internal override CommonNameGroupContraIndicationEpp GetInstance(int value)
        {
            return new CommonNameGroupContraIndicationEpp(value);
        }
    }
}
