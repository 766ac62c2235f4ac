/*
 * Exposes a native list of AsmrDegree values via the shared base. The constructor supplies the
 * handle and the native item, count and release functions, and GetInstance casts each integer item
 * to AsmrDegree.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class AsmrDegreeList : AbstractDalverexList<AsmrDegree>
    {
        [DllImport("dorroro.dll")]
        private static extern int AsmrDegreeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int AsmrDegreeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void AsmrDegreeList_release(int list);

        internal AsmrDegreeList(int pointer) : base(pointer, AsmrDegreeList_getItem, AsmrDegreeList_getCount, AsmrDegreeList_release)
        {
        }

        internal override AsmrDegree GetInstance(int value)
        {
            return (AsmrDegree)value;
        }
    }
}
