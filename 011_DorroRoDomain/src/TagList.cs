/*
 * Presents a native list of Tag: the base list gets this type's native item, count and release
 * calls, and raw item values become Tag wrappers.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Tag.
    /// </summary>
    public class TagList : AbstractDalverexList<Tag>
    {
        [DllImport("dorroro.dll")]
        internal static extern int TagList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int TagList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void TagList_release(int list);

        /// <summary>
        /// The handle and the native calls pass to the base unchanged.
        /// </summary>
        internal TagList(int pointer) : base(pointer, TagList_getItem, TagList_getCount, TagList_release)
        {
        }

        /// <summary>
        /// Makes a new Tag per call.
        /// </summary>
        internal override Tag GetInstance(int value)
        {
            return new Tag(value);
        }
    }
}
