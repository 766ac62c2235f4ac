using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroup.
    /// </summary>
    public class CommonNameGroupList : AbstractDalverexList<CommonNameGroup>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupList_release(int list);

        internal CommonNameGroupList(int pointer) : base(pointer, CommonNameGroupList_getItem, CommonNameGroupList_getCount, CommonNameGroupList_release)
        {
        }

        internal CommonNameGroupList(CommonNameGroup commonNameGroup) : base(new[] { commonNameGroup })
        {
        }

        internal override CommonNameGroup GetInstance(int value)
        {
            return new CommonNameGroup(value);
        }

        /// <summary>
        /// A product has one common name group (CommonNameGroupService.SearchByProductId); a
        /// caller that keeps it as a list gets a list of that one group.
        /// </summary>
        public static implicit operator CommonNameGroupList(CommonNameGroup commonNameGroup)
        {
            if (commonNameGroup == null)
            {
                return null;
            }
            return new CommonNameGroupList(commonNameGroup);
        }
    }
}
