/*
 * Wraps a native interaction result for common name groups. It exposes three sub-lists, one of
 * interaction couples and two of common name groups, each fetched from the native side when its
 * property is read. Dispose releases and zeroes the handle, and the finalizer does so only for a
 * nonzero handle.
 */
using System.Runtime.InteropServices;
using DorroRo.Common.Helpers;
using DorroRo.Core;
using DorroRo.Services;

namespace DorroRo.Domain
{
    public class InteractionCommonNameGroupResult : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResult_getInteractionCommonNameGroupCoupleList(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResult_getNoHomogeneousByInteractionsCommonNameGroupList(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern int InteractionCommonNameGroupResult_getUnkownCommonNameGroupInteractionList(int instance);
        
        [DllImport("dorroro.dll")]
        internal static extern void InteractionCommonNameGroupResult_release(int list);

        internal InteractionCommonNameGroupResult(int pointer) : base(pointer)
        {
        }

        ~InteractionCommonNameGroupResult()
        {
            if (_pointer != 0)
            {
                InteractionCommonNameGroupResult_release(_pointer);
            }
        }

        public void Dispose()
        {
            InteractionCommonNameGroupResult_release(this._pointer);
            this._pointer = 0;
        }

        /// <summary>
        /// Wraps the returned handle directly, whatever its value, and builds a new list object on
        /// each read. Keep the result in a variable rather than re-reading the property inside a
        /// loop.
        /// </summary>
        public InteractionCoupleCommonNameGroupList InteractionCommonNameGroupCoupleList
        {
            get
            {
                return new InteractionCoupleCommonNameGroupList(InteractionCommonNameGroupResult_getInteractionCommonNameGroupCoupleList(this._pointer));
            }
        }

        public CommonNameGroupList NoHomogeneousByInteractionsCommonNameGroupList
        {
            get
            {
                return new CommonNameGroupList(InteractionCommonNameGroupResult_getNoHomogeneousByInteractionsCommonNameGroupList(this._pointer));
            }
        }

        /// <summary>
        /// Like the other two lists, this one is fetched anew from the native side and wrapped
        /// afresh on every read.
        /// </summary>
        public CommonNameGroupList UnkownCommonNameGroupInteractionList
        {
            get
            {
                return new CommonNameGroupList(InteractionCommonNameGroupResult_getUnkownCommonNameGroupInteractionList(this._pointer));
            }
        }
    }
}
