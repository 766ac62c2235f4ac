/*
 * Presents a native list of TypedIndication by giving the base list this type's native item, count
 * and release calls and wrapping each raw item value.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    /// <summary>
    /// Native list of TypedIndication.
    /// </summary>
    public class TypedIndicationList : AbstractDalverexList<TypedIndication>
    {
        [DllImport("dorroro.dll")]
        internal static extern int TypedIndicationList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int TypedIndicationList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void TypedIndicationList_release(int list);

        /// <summary>
        /// The list handle and the three calls reach the base constructor as received.
        /// </summary>
        internal TypedIndicationList(int pointer) : base(pointer, TypedIndicationList_getItem, TypedIndicationList_getCount, TypedIndicationList_release)
        {
        }

        /// <summary>
        /// Every call builds a new TypedIndication around the raw value.
        /// </summary>
        internal override TypedIndication GetInstance(int value)
        {
            return new TypedIndication(value);
        }
    }
}
