#pragma warning disable 1591

namespace JalriTia
{
    using System = global::System;



    /// <summary>
    /// Implements _DBrasaVelEvents and forwards each incoming event to the matching public delegate
    /// field. A field left null makes that event a silent no-op, so callers subscribe only to what
    /// they need. ClassInterfaceType.None keeps COM from seeing a generated class interface, so the
    /// object is reached only through the events interface.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterface(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.TypeLibType(global::System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public sealed class EventSinkHelper : global::JalriTia._DBrasaVelEvents
    {
        /// <summary>
        /// The handler fields are plain public fields, not C# events, so any code holding the
        /// instance can read, replace or clear them. Plain assignment drops every earlier
        /// subscriber, while += chains another delegate onto the same field.
        /// </summary>
        public global::JalriTia.NotifyEndProcessingHandler m_NotifyEndProcessingDelegate;

        /// <summary>
        /// Each field is read by exactly one interface method of the same name, and no method reads
        /// more than one field.
        /// </summary>
        public global::JalriTia.NotifyNumberingHandler m_NotifyNumberingDelegate;

        public global::JalriTia.NotifyDisconnectionHandler m_NotifyDisconnectionDelegate;

        public global::JalriTia.NotifyConnectionHandler m_NotifyConnectionDelegate;

        public global::JalriTia.NotifyCarrierLostHandler m_NotifyCarrierLostDelegate;

        public global::JalriTia.NotifyTransferHandler m_NotifyTransferDelegate;

        public global::JalriTia.ErrorTransactionHandler m_ErrorTransactionDelegate;

        public global::JalriTia.ErrorLecteurNotReadyHandler m_ErrorLecteurNotReadyDelegate;

        public global::JalriTia.ErrorLecteurHandler m_ErrorLecteurDelegate;

        public global::JalriTia.ErrorNotFoundHandler m_ErrorNotFoundDelegate;

        public global::JalriTia.ErrorCreateFileHandler m_ErrorCreateFileDelegate;

        public global::JalriTia.ErrorOpenFileHandler m_ErrorOpenFileDelegate;

        public global::JalriTia.ErrorCloseFileHandler m_ErrorCloseFileDelegate;

        public global::JalriTia.ErrorReadFileHandler m_ErrorReadFileDelegate;

        public global::JalriTia.ErrorMemoryHandler m_ErrorMemoryDelegate;

        public global::JalriTia.ErrorLiaisonHandler m_ErrorLiaisonDelegate;

        public global::JalriTia.ErrorPrinterHandler m_ErrorPrinterDelegate;

        public global::JalriTia.ErrorModemHandler m_ErrorModemDelegate;

        public global::JalriTia.ErrorGalssHandler m_ErrorGalssDelegate;

        public global::JalriTia.ErrorLecteurInitHandler m_ErrorLecteurInitDelegate;

        public global::JalriTia.ErrorLecteurNotFreeHandler m_ErrorLecteurNotFreeDelegate;

        /// <summary>
        /// The field is spelled TAPI while its handler type is spelled Tapi. The interface methods
        /// ErrorTAPI and ErrorTAPINotFree use this field spelling.
        /// </summary>
        public global::JalriTia.ErrorTapiHandler m_ErrorTAPIDelegate;

        public global::JalriTia.ErrorTapiNotFreeHandler m_ErrorTAPINotFreeDelegate;

        public global::JalriTia.ErrorSessionStartHandler m_ErrorSessionStartDelegate;

        public global::JalriTia.ErrorSessionStopHandler m_ErrorSessionStopDelegate;

        public global::JalriTia.ErrorSuspendHandler m_ErrorSuspendDelegate;

        public global::JalriTia.ErrorNoActionHandler m_ErrorNoActionDelegate;

        public global::JalriTia.ErrorUnknownHandler m_ErrorUnknownDelegate;

        /// <summary>
        /// ErrorAll has its own field like every other event. None of the other interface methods
        /// forward to it, so a handler set here only runs when ErrorAll itself is called.
        /// </summary>
        public global::JalriTia.ErrorAllHandler m_ErrorAllDelegate;

        public global::JalriTia.OkButtonClickHandler m_OkButtonClickDelegate;

        public global::JalriTia.CancelButtonClickHandler m_CancelButtonClickDelegate;

        public global::JalriTia.ErrorParamsHandler m_ErrorParamsDelegate;

        /// <summary>
        /// NotifyAll is the only event that carries two values. As with ErrorAll, no other method
        /// in this class routes its events through this field.
        /// </summary>
        public global::JalriTia.NotifyAllHandler m_NotifyAllDelegate;

        public global::JalriTia.NotifyStatusHandler m_NotifyStatusDelegate;

        public global::JalriTia.NotifyFunctionsHandler m_NotifyFunctionsDelegate;

        public global::JalriTia.NotifyTransactionHandler m_NotifyTransactionDelegate;

        public global::JalriTia.NotifyCancelHandler m_NotifyCancelDelegate;

        public global::JalriTia.NotifyDeadHandler m_NotifyDeadDelegate;

        public global::JalriTia.NotifyNoLecteurHandler m_NotifyNoLecteurDelegate;

        public global::JalriTia.NotifyPrintStartHandler m_NotifyPrintStartDelegate;

        public global::JalriTia.NotifyPrintEndHandler m_NotifyPrintEndDelegate;

        /// <summary>
        /// This class sets this field to zero in its constructor and never reads it, so any other
        /// value must be written by code outside the class.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The int argument is passed to the handler as is. The method does not inspect it, check
        /// its range or keep it.
        /// </summary>
        public void NotifyEndProcessing(int a)
        {
            // The null check turns an unsubscribed event into a no-op instead of a
            // NullReferenceException. The method returns void either way, so the caller cannot
            // tell whether any handler ran.
            if (m_NotifyEndProcessingDelegate != null)
            {
                // If the field holds a multicast delegate, the targets run one after another in
                // the order they were combined. An exception from one of them skips the rest and
                // propagates out of this method to whoever raised the event.
                m_NotifyEndProcessingDelegate(a);
            }
        }

        /// <summary>
        /// Parameterless events follow the same check-then-invoke pattern. Only
        /// NotifyEndProcessing, ErrorUnknown, ErrorAll and NotifyAll pass values through.
        /// </summary>
        public void NotifyNumbering()
        {
            if (m_NotifyNumberingDelegate != null)
            {
                m_NotifyNumberingDelegate();
            }
        }

        public void NotifyDisconnection()
        {
            if (m_NotifyDisconnectionDelegate != null)
            {
                m_NotifyDisconnectionDelegate();
            }
        }

        public void NotifyConnection()
        {
            if (m_NotifyConnectionDelegate != null)
            {
                m_NotifyConnectionDelegate();
            }
        }

        public void NotifyCarrierLost()
        {
            if (m_NotifyCarrierLostDelegate != null)
            {
                m_NotifyCarrierLostDelegate();
            }
        }

        public void NotifyTransfer()
        {
            if (m_NotifyTransferDelegate != null)
            {
                m_NotifyTransferDelegate();
            }
        }

        /// <summary>
        /// The handler runs synchronously on the thread that called the interface method, so a slow
        /// handler delays the return to the event source.
        /// </summary>
        public void ErrorTransaction()
        {
            if (m_ErrorTransactionDelegate != null)
            {
                m_ErrorTransactionDelegate();
            }
        }

        public void ErrorLecteurNotReady()
        {
            if (m_ErrorLecteurNotReadyDelegate != null)
            {
                m_ErrorLecteurNotReadyDelegate();
            }
        }

        public void ErrorLecteur()
        {
            if (m_ErrorLecteurDelegate != null)
            {
                m_ErrorLecteurDelegate();
            }
        }

        public void ErrorNotFound()
        {
            if (m_ErrorNotFoundDelegate != null)
            {
                m_ErrorNotFoundDelegate();
            }
        }

        public void ErrorCreateFile()
        {
            if (m_ErrorCreateFileDelegate != null)
            {
                m_ErrorCreateFileDelegate();
            }
        }

        public void ErrorOpenFile()
        {
            if (m_ErrorOpenFileDelegate != null)
            {
                m_ErrorOpenFileDelegate();
            }
        }

        public void ErrorCloseFile()
        {
            if (m_ErrorCloseFileDelegate != null)
            {
                m_ErrorCloseFileDelegate();
            }
        }

        public void ErrorReadFile()
        {
            if (m_ErrorReadFileDelegate != null)
            {
                m_ErrorReadFileDelegate();
            }
        }

        public void ErrorMemory()
        {
            if (m_ErrorMemoryDelegate != null)
            {
                m_ErrorMemoryDelegate();
            }
        }

        public void ErrorLiaison()
        {
            if (m_ErrorLiaisonDelegate != null)
            {
                m_ErrorLiaisonDelegate();
            }
        }

        public void ErrorPrinter()
        {
            if (m_ErrorPrinterDelegate != null)
            {
                m_ErrorPrinterDelegate();
            }
        }

        public void ErrorModem()
        {
            if (m_ErrorModemDelegate != null)
            {
                m_ErrorModemDelegate();
            }
        }

        public void ErrorGalss()
        {
            if (m_ErrorGalssDelegate != null)
            {
                m_ErrorGalssDelegate();
            }
        }

        public void ErrorLecteurInit()
        {
            if (m_ErrorLecteurInitDelegate != null)
            {
                m_ErrorLecteurInitDelegate();
            }
        }

        public void ErrorLecteurNotFree()
        {
            if (m_ErrorLecteurNotFreeDelegate != null)
            {
                m_ErrorLecteurNotFreeDelegate();
            }
        }

        public void ErrorTAPI()
        {
            if (m_ErrorTAPIDelegate != null)
            {
                m_ErrorTAPIDelegate();
            }
        }

        public void ErrorTAPINotFree()
        {
            if (m_ErrorTAPINotFreeDelegate != null)
            {
                m_ErrorTAPINotFreeDelegate();
            }
        }

        public void ErrorSessionStart()
        {
            if (m_ErrorSessionStartDelegate != null)
            {
                m_ErrorSessionStartDelegate();
            }
        }

        public void ErrorSessionStop()
        {
            if (m_ErrorSessionStopDelegate != null)
            {
                m_ErrorSessionStopDelegate();
            }
        }

        public void ErrorSuspend()
        {
            if (m_ErrorSuspendDelegate != null)
            {
                m_ErrorSuspendDelegate();
            }
        }

        public void ErrorNoAction()
        {
            if (m_ErrorNoActionDelegate != null)
            {
                m_ErrorNoActionDelegate();
            }
        }

        /// <summary>
        /// The int argument goes to the handler without being changed or checked. No mapping to any
        /// of the named error events happens here.
        /// </summary>
        public void ErrorUnknown(int a)
        {
            if (m_ErrorUnknownDelegate != null)
            {
                m_ErrorUnknownDelegate(a);
            }
        }

        /// <summary>
        /// The same single-int pass-through as ErrorUnknown. The two methods use separate fields,
        /// so setting one does not cover the other.
        /// </summary>
        public void ErrorAll(int a)
        {
            if (m_ErrorAllDelegate != null)
            {
                m_ErrorAllDelegate(a);
            }
        }

        /// <summary>
        /// OkButtonClick and CancelButtonClick arrive through the same interface as the Notify and
        /// Error events and are dispatched the same way, one field each.
        /// </summary>
        public void OkButtonClick()
        {
            if (m_OkButtonClickDelegate != null)
            {
                m_OkButtonClickDelegate();
            }
        }

        public void CancelButtonClick()
        {
            if (m_CancelButtonClickDelegate != null)
            {
                m_CancelButtonClickDelegate();
            }
        }

        public void ErrorParams()
        {
            if (m_ErrorParamsDelegate != null)
            {
                m_ErrorParamsDelegate();
            }
        }

        /// <summary>
        /// Both ints reach the handler in the order received, with a first and b second. Swapping
        /// them here would silently change meaning for every subscriber.
        /// </summary>
        public void NotifyAll(int a, int b)
        {
            if (m_NotifyAllDelegate != null)
            {
                m_NotifyAllDelegate(a, b);
            }
        }

        public void NotifyStatus()
        {
            if (m_NotifyStatusDelegate != null)
            {
                m_NotifyStatusDelegate();
            }
        }

        public void NotifyFunctions()
        {
            if (m_NotifyFunctionsDelegate != null)
            {
                m_NotifyFunctionsDelegate();
            }
        }

        public void NotifyTransaction()
        {
            if (m_NotifyTransactionDelegate != null)
            {
                m_NotifyTransactionDelegate();
            }
        }

        public void NotifyCancel()
        {
            if (m_NotifyCancelDelegate != null)
            {
                m_NotifyCancelDelegate();
            }
        }

        public void NotifyDead()
        {
            if (m_NotifyDeadDelegate != null)
            {
                m_NotifyDeadDelegate();
            }
        }

        public void NotifyNoLecteur()
        {
            if (m_NotifyNoLecteurDelegate != null)
            {
                m_NotifyNoLecteurDelegate();
            }
        }

        public void NotifyPrintStart()
        {
            if (m_NotifyPrintStartDelegate != null)
            {
                m_NotifyPrintStartDelegate();
            }
        }

        /// <summary>
        /// As with every method above, the null case returns at once and leaves no trace.
        /// </summary>
        public void NotifyPrintEnd()
        {
            if (m_NotifyPrintEndDelegate != null)
            {
                m_NotifyPrintEndDelegate();
            }
        }

        /// <summary>
        /// Internal visibility keeps code outside this assembly from creating sinks, while the
        /// public fields still let it attach handlers to an instance it has been given.
        /// </summary>
        internal EventSinkHelper()
        {
            // Zero is the starting value of the cookie, and nothing else in this class ever writes
            // it.
            m_dwCookie = 0;
            // These null assignments give the same values the runtime already gives fields by
            // default, so a delegate field added later without an entry here still starts null.
            // Until a field is set, its event is ignored.
            m_NotifyEndProcessingDelegate = null;
            m_NotifyNumberingDelegate = null;
            m_NotifyDisconnectionDelegate = null;
            m_NotifyConnectionDelegate = null;
            m_NotifyCarrierLostDelegate = null;
            m_NotifyTransferDelegate = null;
            m_ErrorTransactionDelegate = null;
            m_ErrorLecteurNotReadyDelegate = null;
            m_ErrorLecteurDelegate = null;
            m_ErrorNotFoundDelegate = null;
            m_ErrorCreateFileDelegate = null;
            m_ErrorOpenFileDelegate = null;
            m_ErrorCloseFileDelegate = null;
            m_ErrorReadFileDelegate = null;
            m_ErrorMemoryDelegate = null;
            m_ErrorLiaisonDelegate = null;
            m_ErrorPrinterDelegate = null;
            m_ErrorModemDelegate = null;
            m_ErrorGalssDelegate = null;
            m_ErrorLecteurInitDelegate = null;
            m_ErrorLecteurNotFreeDelegate = null;
            m_ErrorTAPIDelegate = null;
            m_ErrorTAPINotFreeDelegate = null;
            m_ErrorSessionStartDelegate = null;
            m_ErrorSessionStopDelegate = null;
            m_ErrorSuspendDelegate = null;
            m_ErrorNoActionDelegate = null;
            m_ErrorUnknownDelegate = null;
            m_ErrorAllDelegate = null;
            m_OkButtonClickDelegate = null;
            m_CancelButtonClickDelegate = null;
            m_ErrorParamsDelegate = null;
            m_NotifyAllDelegate = null;
            m_NotifyStatusDelegate = null;
            m_NotifyFunctionsDelegate = null;
            m_NotifyTransactionDelegate = null;
            m_NotifyCancelDelegate = null;
            m_NotifyDeadDelegate = null;
            m_NotifyNoLecteurDelegate = null;
            m_NotifyPrintStartDelegate = null;
            // When the constructor returns, the sink does nothing until at least one field is
            // assigned.
            m_NotifyPrintEndDelegate = null;
        }
    }
}
#pragma warning restore 1591
