/*
 * Exposes a native list of CompositeType values through the shared base, which gets the handle and
 * the native item, count and release functions.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class CompositeTypeList : AbstractDalverexList<CompositeType>
    {
        [DllImport("dorroro.dll")]
        private static extern int CompositeTypeList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int CompositeTypeList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void CompositeTypeList_release(int list);

        internal CompositeTypeList(int pointer) : base(pointer, CompositeTypeList_getItem, CompositeTypeList_getCount, CompositeTypeList_release)
        {
        }

        /// <summary>
        /// The raw integer item becomes a CompositeType by a cast alone.
        /// </summary>
        internal override CompositeType GetInstance(int value)
        {
            return (CompositeType)value;
        }
    }
}
