/*
 * Wraps a native record of a redundant interaction between two common name groups, A and B,
 * together with the native list of such records. The record exposes both groups, one redundant
 * molecule, and a molecule for drug A and for drug B. Every object getter follows the same rule: a
 * handle of 0 becomes null, and any other value becomes a new wrapper built on each read. The
 * handle in _pointer is released either by Dispose, which zeroes it afterward, or by the finalizer
 * if it is still non-zero.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class RedundantInteractionCommonNameGroupCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCommonNameGroupCouple_getCommonNameGroupA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCommonNameGroupCouple_getCommonNameGroupB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCommonNameGroupCouple_getRedundantMolecule(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void RedundantInteractionCommonNameGroupCouple_release(int list);

        internal RedundantInteractionCommonNameGroupCouple(int pointer) : base(pointer)
        {
        }

        ~RedundantInteractionCommonNameGroupCouple()
        {
            // Skipped after Dispose, which leaves _pointer at 0, so the handle is released at most
            // once along this path.
            if (_pointer != 0)
            {
                RedundantInteractionCommonNameGroupCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            RedundantInteractionCommonNameGroupCouple_release(_pointer);
            // Reset so that the finalizer's check sees the handle as already freed.
            _pointer = 0;
        }

        public CommonNameGroup CommonNameGroupA
        {
            get
            {
                // A 0 handle means no group A, and the getter returns null.
                int p = RedundantInteractionCommonNameGroupCouple_getCommonNameGroupA(_pointer);
                if (p != 0)
                {
                    return new CommonNameGroup(p);
                }
                return null;
            }
        }
        public CommonNameGroup CommonNameGroupB
        {
            get
            {
                // Handled the same way as CommonNameGroupA, but for side B.
                int p = RedundantInteractionCommonNameGroupCouple_getCommonNameGroupB(_pointer);
                if (p != 0)
                {
                    return new CommonNameGroup(p);
                }
                return null;
            }
        }
        public Molecule RedundantMolecule
        {
            get
            {
                // Returns the molecule found redundant across the couple, or null when the native
                // handle is 0.
                int p = RedundantInteractionCommonNameGroupCouple_getRedundantMolecule(_pointer);
                if (p != 0)
                {
                    return new Molecule(p);
                }
                return null;
            }
        }
        public Molecule RedundantMoleculeDrugA
        {
            get
            {
                // Returns the molecule reported for drug A. Reading it twice yields two separate
                // Molecule wrappers.
                int p = RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugA(_pointer);
                if (p != 0)
                {
                    return new Molecule(p);
                }
                return null;
            }
        }
        public Molecule RedundantMoleculeDrugB
        {
            get
            {
                // The side-B counterpart of RedundantMoleculeDrugA, with the same null rule.
                int p = RedundantInteractionCommonNameGroupCouple_getRedundantMoleculeDrugB(_pointer);
                if (p != 0)
                {
                    return new Molecule(p);
                }
                return null;
            }
        }
    }

    public class RedundantInteractionCommonNameGroupCoupleList : AbstractDalverexList<RedundantInteractionCommonNameGroupCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCommonNameGroupCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCommonNameGroupCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void RedundantInteractionCommonNameGroupCoupleList_release(int list);

        /// <summary>
        /// Hands the native item, count and release functions to the generic list base.
        /// </summary>
        internal RedundantInteractionCommonNameGroupCoupleList(int pointer) : base(pointer, RedundantInteractionCommonNameGroupCoupleList_getItem, RedundantInteractionCommonNameGroupCoupleList_getCount, RedundantInteractionCommonNameGroupCoupleList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a RedundantInteractionCommonNameGroupCouple wrapper.
        /// </summary>
        internal override RedundantInteractionCommonNameGroupCouple GetInstance(int value)
        {
            return new RedundantInteractionCommonNameGroupCouple(value);
        }
    }
}
