/*
 * Plugs the native allergy list's item, count and release exports into the shared list base as
 * delegates. GetInstance turns each item handle into an Allergy wrapper, creating a new one on
 * every call.
 */
namespace DorroRo.Domain
{
    using System.Runtime.InteropServices;

    public class AllergyList : AbstractDalverexList<Allergy>
    {
        [DllImport("dorroro.dll")] internal static extern int AllergyList_getItem(int list, int index);
        [DllImport("dorroro.dll")] internal static extern int AllergyList_getCount(int list);
        [DllImport("dorroro.dll")] internal static extern void AllergyList_release(int list);

        internal AllergyList(int pointer) : base(pointer, new GetItemDelegate(AllergyList_getItem), new GetCountDelegate(AllergyList_getCount), new ReleaseDelegate(AllergyList_release))
        {

        }
        internal override Allergy GetInstance(int value)
        {
            return new Allergy(value);
        }
    }
}
