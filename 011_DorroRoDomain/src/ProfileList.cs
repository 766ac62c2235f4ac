/*
 * Exposes a native list of Profile values through the shared base, handing it the list handle and
 * the native item, count and release functions, and casting each integer item to Profile.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{    
    public class ProfileList : AbstractDalverexList<Profile>
    {
        [DllImport("dorroro.dll")]
        private static extern int ProfileList_getItem(int list,int index);
        [DllImport("dorroro.dll")]
        private static extern int ProfileList_getCount(int list);
        [DllImport("dorroro.dll")]
        private static extern void ProfileList_release(int list);

        internal ProfileList(int pointer) : base(pointer, ProfileList_getItem, ProfileList_getCount, ProfileList_release)
        {
        }

        internal override Profile GetInstance(int value)
        {
            return (Profile)value;
        }
    }
}
