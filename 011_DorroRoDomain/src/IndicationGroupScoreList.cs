/*
 * Exposes a native list of indication group scores through the generic list base, which the
 * constructor supplies with the list's item, count and release exports. GetInstance is the one
 * type-specific step in this class, building an IndicationGroupScore around each item handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of IndicationGroupScore.
    /// </summary>
    public class IndicationGroupScoreList : AbstractDalverexList<IndicationGroupScore>
    {
        [DllImport("dorroro.dll")]
        internal static extern int IndicationGroupScoreList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int IndicationGroupScoreList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void IndicationGroupScoreList_release(int list);

        internal IndicationGroupScoreList(int pointer) : base(pointer, IndicationGroupScoreList_getItem, IndicationGroupScoreList_getCount, IndicationGroupScoreList_release)
        {
        }

        internal override IndicationGroupScore GetInstance(int value)
        {
            return new IndicationGroupScore(value);
        }
    }
}
