/*
 * Wraps a single native object rather than a list base class. Its one property asks dorroro.dll
 * for the precaution couples and wraps the returned handle in a PrecautionEppCoupleList. The
 * object's own handle is freed by Dispose, or by the finalizer if Dispose was skipped.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductPrecautionEppList : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ProductPrecautionEppList_getPrecautionEppCouples(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ProductPrecautionEppList_release(int instance);

        internal ProductPrecautionEppList(int pointer) : base(pointer)
        {
        }

        ~ProductPrecautionEppList()
        {
            if (_pointer != 0)
            {
                ProductPrecautionEppList_release(_pointer);
            }
        }

        public void Dispose()
        {
            // Zeroing _pointer after the release makes the finalizer's check skip the handle.
            ProductPrecautionEppList_release(_pointer);
            _pointer = 0;
        }

        public PrecautionEppCoupleList PrecautionEppCouples
        {
            get
            {
                // A new list wrapper is built on every read with no zero check, so the property
                // never returns null. Each returned list releases its own handle.
                return new PrecautionEppCoupleList(ProductPrecautionEppList_getPrecautionEppCouples(_pointer));
            }
        }
    }
}
