/*
 * Presents a native list of UpdateState values through the shared base, which gets the list handle
 * and the native item, count and release functions, while each raw integer item is cast to
 * UpdateState.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class UpdateStateList : AbstractDalverexList<UpdateState>
    {
        [DllImport("dorroro.dll")]
        private static extern int UpdateStateList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int UpdateStateList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void UpdateStateList_release(int list);

        internal UpdateStateList(int pointer) : base(pointer,UpdateStateList_getItem,UpdateStateList_getCount,UpdateStateList_release)
        {
        }

        internal override UpdateState GetInstance(int value)
        {
            return (UpdateState)value;
        }
    }
}
