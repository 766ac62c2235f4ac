/*
 * Wraps a native record that ties a contra-indication and a product to an Epp value and a
 * contra-indication type. The contra-indication and product come back from dorroro.dll as handles;
 * each read wraps them in new objects, or returns null when a handle is zero. The Epp and type
 * values are returned directly from the native call. Dispose releases the handle and zeroes it, so
 * the finalizer does not release it twice.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationEPPCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationEPPCouple_getContraIndication(int instance);

        [DllImport("dorroro.dll")]
        internal static extern Epp ContraIndicationEPPCouple_getEpp(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationEPPCouple_getProduct(int instance);

        [DllImport("dorroro.dll")]
        internal static extern ContraIndicationType ContraIndicationEPPCouple_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndicationEPPCouple_release(int list);

        internal ContraIndicationEPPCouple(int pointer) : base(pointer)
        {
        }

        ~ContraIndicationEPPCouple()
        {
            if (_pointer != 0)
            {
                ContraIndicationEPPCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ContraIndicationEPPCouple_release(_pointer);
            _pointer = 0;
        }


        public ContraIndication ContraIndication
        {
            get
            {
                var ptr = ContraIndicationEPPCouple_getContraIndication(_pointer);
                return ptr == 0 ? null : new ContraIndication(ptr);
            }
        }

        public Epp Epp
        {
            // Unlike the handle-based properties, Epp is marshalled straight from the native
            // return value, so there is no zero check and no wrapper object.
            get { return ContraIndicationEPPCouple_getEpp(_pointer); }
        }

        public Product Product
        {
            get
            {
                var ptr = ContraIndicationEPPCouple_getProduct(_pointer);
                return ptr == 0 ? null : new Product(ptr);
            }
        }

        public ContraIndicationType Type
        {
            get { return ContraIndicationEPPCouple_getType(_pointer); }
        }
    }
}
