/*
 * Feeds the native analysis list's item, count and release exports into the shared list base as
 * delegates. GetInstance wraps each item handle as an AllergyUnknownMoleculeAnalysis.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class AllergyUnknownMoleculeAnalysisList : AbstractDalverexList<AllergyUnknownMoleculeAnalysis>
    {
        [DllImport("dorroro.dll")] internal static extern int AllergyUnknownMoleculeAnalysisList_getItem(int list, int index);
        [DllImport("dorroro.dll")] internal static extern int AllergyUnknownMoleculeAnalysisList_getCount(int list);
        [DllImport("dorroro.dll")] internal static extern void AllergyUnknownMoleculeAnalysisList_release(int list);

        /// <summary>
        /// The delegates are built from the extern methods so that the generic base class can call
        /// into this specific native list through them.
        /// </summary>
        internal AllergyUnknownMoleculeAnalysisList(int pointer) : base(pointer, new GetItemDelegate(AllergyUnknownMoleculeAnalysisList_getItem), new GetCountDelegate(AllergyUnknownMoleculeAnalysisList_getCount), new ReleaseDelegate(AllergyUnknownMoleculeAnalysisList_release))
        {

        }
        internal override AllergyUnknownMoleculeAnalysis GetInstance(int value)
        {
            return new AllergyUnknownMoleculeAnalysis(value);
        }
    }
}
