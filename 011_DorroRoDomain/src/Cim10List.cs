/*
 * Presents a native list of Cim10 records. The handle and the native item, count and release calls
 * go to the generic base, and GetInstance wraps each item handle as a Cim10.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class Cim10List : AbstractDalverexList<Cim10>
    {
        [DllImport("dorroro.dll")]
        internal static extern int Cim10List_getItem(int list, int index);
        [DllImport("dorroro.dll")]
        internal static extern int Cim10List_getCount(int list);
        [DllImport("dorroro.dll")]
        internal static extern void Cim10List_release(int list);

        internal Cim10List(int pointer)
            : base(pointer, Cim10List_getItem, Cim10List_getCount, Cim10List_release) { }

        override internal Cim10 GetInstance(int value)
        {
            return new Cim10(value);
        }
    }
}
