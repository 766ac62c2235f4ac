/*
 * Wraps a native record of a redundant interaction between two products, A and B, together with
 * the native list of such records. The record exposes both products, one redundant molecule, and a
 * molecule for drug A and for drug B. Each object getter turns a 0 handle into null and any other
 * handle into a fresh wrapper. The handle in _pointer is released by Dispose, which then zeroes
 * it, or by the finalizer while it is still non-zero.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class RedundantInteractionCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCouple_getProductA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCouple_getProductB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCouple_getRedundantMolecule(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCouple_getRedundantMoleculeDrugA(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCouple_getRedundantMoleculeDrugB(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void RedundantInteractionCouple_release(int list);

        internal RedundantInteractionCouple(int pointer) : base(pointer)
        {
        }

        ~RedundantInteractionCouple()
        {
            // Skipped once Dispose has zeroed the handle, which avoids a second release.
            if (_pointer != 0)
            {
                RedundantInteractionCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            RedundantInteractionCouple_release(_pointer);
            // The finalizer depends on this reset to know that the handle is gone.
            _pointer = 0;
        }

        public Product ProductA
        {
            get
            {
                // A 0 handle means no product A, and the getter returns null.
                int p = RedundantInteractionCouple_getProductA(_pointer);
                if (p != 0)
                {
                    return new Product(p);
                }
                return null;
            }
        }
        public Product ProductB
        {
            get
            {
                // Handled the same way as ProductA, but for side B.
                int p = RedundantInteractionCouple_getProductB(_pointer);
                if (p != 0)
                {
                    return new Product(p);
                }
                return null;
            }
        }
        public Molecule RedundantMolecule
        {
            get
            {
                // Returns the molecule found redundant between the two products, or null when the
                // native handle is 0.
                int p = RedundantInteractionCouple_getRedundantMolecule(_pointer);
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
                // Returns the molecule reported for drug A. Each read builds a new Molecule
                // wrapper.
                int p = RedundantInteractionCouple_getRedundantMoleculeDrugA(_pointer);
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
                int p = RedundantInteractionCouple_getRedundantMoleculeDrugB(_pointer);
                if (p != 0)
                {
                    return new Molecule(p);
                }
                return null;
            }
        }
    }

    public class RedundantInteractionCoupleList : AbstractDalverexList<RedundantInteractionCouple>
    {
        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCoupleList_getItem(int list, int index);

        [DllImport("dorroro.dll")]
        internal static extern int RedundantInteractionCoupleList_getCount(int list);

        [DllImport("dorroro.dll")]
        internal static extern void RedundantInteractionCoupleList_release(int list);

        /// <summary>
        /// Hands the native item, count and release functions to the generic list base.
        /// </summary>
        internal RedundantInteractionCoupleList(int pointer) : base(pointer, RedundantInteractionCoupleList_getItem, RedundantInteractionCoupleList_getCount, RedundantInteractionCoupleList_release)
        {
        }

        /// <summary>
        /// Turns a raw item handle into a RedundantInteractionCouple wrapper.
        /// </summary>
        internal override RedundantInteractionCouple GetInstance(int value)
        {
            return new RedundantInteractionCouple(value);
        }
    }
}
