/*
 * Presents a native list of CommentType values. The internal constructor passes the handle and
 * this list's item, count and release functions to the shared base, and each integer item is cast
 * to CommentType.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CommentTypeList : AbstractDalverexList<CommentType>
    {
        [DllImport("dorroro.dll")]
        private static extern int CommentTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int CommentTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void CommentTypeList_release(int list);

        internal CommentTypeList(int pointer) : base(pointer, CommentTypeList_getItem, CommentTypeList_getCount, CommentTypeList_release)
        {
        }

        internal override CommentType GetInstance(int value)
        {
            return (CommentType)value;
        }
    }
}
