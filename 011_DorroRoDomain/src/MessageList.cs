/*
 * Exposes a native message list through the generic list base, which gets the item, count and
 * release exports from the constructor. GetInstance builds a Message around each raw item handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of Message.
    /// </summary>
    public class MessageList : AbstractDalverexList<Message>
    {
        [DllImport("dorroro.dll")]
        internal static extern int MessageList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int MessageList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void MessageList_release(int list);

        internal MessageList(int pointer) : base(pointer, MessageList_getItem, MessageList_getCount, MessageList_release)
        {
        }

        internal override Message GetInstance(int value)
        {
            return new Message(value);
        }
    }
}
