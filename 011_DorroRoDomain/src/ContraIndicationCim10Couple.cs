/*
 * Wraps a native record that links a Cim10 entry, a contra-indication and a product together with
 * a contra-indication type. Each reference property fetches a handle from dorroro.dll on every
 * read and wraps it in a new object, returning null when the handle is zero. The type comes back
 * directly as a ContraIndicationType value. The record's own handle is released by Dispose or, if
 * not yet cleared, by the finalizer.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationCim10Couple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationCim10Couple_getCim10(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationCim10Couple_getContraIndication(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationCim10Couple_getProduct(int instance);

        [DllImport("dorroro.dll")]
        internal static extern ContraIndicationType ContraIndicationCim10Couple_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndicationCim10Couple_release(int list);

        internal ContraIndicationCim10Couple(int pointer) : base(pointer)
        {
        }

        ~ContraIndicationCim10Couple()
        {
            if (_pointer != 0)
            {
                ContraIndicationCim10Couple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ContraIndicationCim10Couple_release(_pointer);
            _pointer = 0;
        }


        public Cim10 Cim10
        {
            get
            {
                var ptr = ContraIndicationCim10Couple_getCim10(_pointer);
                // A zero handle yields null. Otherwise a fresh Cim10 wrapper is built on each
                // read, so repeated reads give distinct objects.
                return ptr == 0 ? null : new Cim10(ptr);
            }
        }

        public ContraIndication ContraIndication
        {
            get
            {
                var ptr = ContraIndicationCim10Couple_getContraIndication(_pointer);
                return ptr == 0 ? null : new ContraIndication(ptr);
            }
        }

        public Product Product
        {
            get
            {
                var ptr = ContraIndicationCim10Couple_getProduct(_pointer);
                return ptr == 0 ? null : new Product(ptr);
            }
        }

        public ContraIndicationType Type
        {
            get { return ContraIndicationCim10Couple_getType(_pointer); }
        }
    }
}
