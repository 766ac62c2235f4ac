/*
 * Derives from DalverexBean rather than the list base: it is one native object holding two native
 * lists, the contraindication couples and a list of messages. Each list is wrapped in a new
 * managed list object on every read. Dispose releases the native object and zeroes the handle,
 * after which the finalizer skips release.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
    public class ProductContraIndicationEppList : DalverexBean
    {
        [DllImport("dorroro.dll")]
		internal static extern int ProductContraIndicationEppList_getContraIndicationEPPCoupleList(int instance);

        [DllImport("dorroro.dll")]
		internal static extern int ProductContraIndicationEppList_getMessages(int instance);

        [DllImport("dorroro.dll")]
		internal static extern void ProductContraIndicationEppList_release(int list);

        internal ProductContraIndicationEppList(int pointer) : base(pointer)
        {

        }

        ~ProductContraIndicationEppList()
        {
            if (_pointer != 0)
            {
                ProductContraIndicationEppList_release(_pointer);
            }
        }

        public void Dispose()
        {
            ProductContraIndicationEppList_release(_pointer);
            _pointer = 0;
        }

        /// <summary>
        /// Wraps the returned handle without a zero check, as Messages below does, so a list object
        /// is built even for a zero handle.
        /// </summary>
        public ContraIndicationEPPCoupleList ContraIndicationEPPCoupleList
        {
            get
            {
                return new ContraIndicationEPPCoupleList(ProductContraIndicationEppList_getContraIndicationEPPCoupleList(_pointer));
            }
        }

        public MessageList Messages
        {
            get
            {
                return new MessageList(ProductContraIndicationEppList_getMessages(_pointer));
            }
        }
    }
}
