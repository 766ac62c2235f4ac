/*
 * Lets callers enumerate a native CommonNameGroupContraIndicationCim10 list. The base class's
 * enumerator reads the count once, then fetches each index through the imported getItem and wraps
 * the result via GetInstance.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of CommonNameGroupContraIndicationCim10.
    /// </summary>
    public class CommonNameGroupContraIndicationCim10List : AbstractDalverexList<CommonNameGroupContraIndicationCim10>
    {
        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupContraIndicationCim10List_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int CommonNameGroupContraIndicationCim10List_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void CommonNameGroupContraIndicationCim10List_release(int list);

        internal CommonNameGroupContraIndicationCim10List(int pointer) : base(pointer, CommonNameGroupContraIndicationCim10List_getItem, CommonNameGroupContraIndicationCim10List_getCount, CommonNameGroupContraIndicationCim10List_release)
        {
        }

        internal override CommonNameGroupContraIndicationCim10 GetInstance(int value)
        {
            // Each call makes a fresh wrapper, so repeated reads of one index give distinct
            // objects over the returned handle.
            return new CommonNameGroupContraIndicationCim10(value);
        }
    }
}
