/*
 * Wraps a native record that pairs a contra-indication with a product and a contra-indication
 * type. Both references are fetched from dorroro.dll as handles on every read and wrapped in new
 * objects, with a zero handle giving null. The type is returned directly. Dispose releases the
 * record's handle and zeroes it, so the finalizer only releases handles that were never disposed.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ContraIndicationProductCouple : DalverexBean
    {
        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationProductCouple_getContraIndication(int instance);

        [DllImport("dorroro.dll")]
        internal static extern int ContraIndicationProductCouple_getProduct(int instance);

        [DllImport("dorroro.dll")]
        internal static extern ContraIndicationType ContraIndicationProductCouple_getType(int instance);

        [DllImport("dorroro.dll")]
        internal static extern void ContraIndicationProductCouple_release(int list);

        internal ContraIndicationProductCouple(int pointer) : base(pointer)
        {
        }

        ~ContraIndicationProductCouple()
        {
            if (_pointer != 0)
            {
                ContraIndicationProductCouple_release(_pointer);
            }
        }

        public void Dispose()
        {
            ContraIndicationProductCouple_release(_pointer);
            _pointer = 0;
        }


        public ContraIndication ContraIndication
        {
            get
            {
                var ptr = ContraIndicationProductCouple_getContraIndication(_pointer);
                return ptr == 0 ? null : new ContraIndication(ptr);
            }
        }

        public Product Product
        {
            get
            {
                var ptr = ContraIndicationProductCouple_getProduct(_pointer);
                // Repeated reads of Product make repeated native calls and give distinct Product
                // wrappers around whatever handle comes back.
                return ptr == 0 ? null : new Product(ptr);
            }
        }

        public ContraIndicationType Type
        {
            get { return ContraIndicationProductCouple_getType(_pointer); }
        }
    }
}
