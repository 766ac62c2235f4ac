/*
 * Adds to BrasaVelClass, the managed class for the BrasaVel COM object, the AlertDlg property and
 * the events of _DBrasaVelEvents; the methods and the COM attributes sit in the partial
 * declaration beside it. No member has a managed body: each is extern, and the runtime forwards
 * calls, property accesses and event subscriptions to the COM object.
 */
namespace JalriTia
{
    // The other half of the coclass BrasaVel: the AlertDlg property and the events of the
    // source interface.
    public partial class BrasaVelClass
    {
        /// <summary>
        /// Dispatch id 1 is what a late-bound IDispatch call uses for this property. The methods in
        /// the other part continue from 2, with AboutBox at -552.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern bool AlertDlg
        {
            // InternalCall marks the accessor as supplied by the runtime rather than by a managed
            // body, which is how a ComImport class's extern members reach the COM object.
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            get;
            [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
            set;
        }

        /// <summary>
        /// Attaching a handler to any of these events makes the runtime hook a sink into the COM
        /// object's connection point for _DBrasaVelEvents, the source interface named by the
        /// class's ComSourceInterfaces attribute. Handlers then run when the object fires the
        /// event.
        /// </summary>
        public virtual extern event ErrorNotFoundHandler ErrorNotFound;
        public virtual extern event ErrorCreateFileHandler ErrorCreateFile;
        public virtual extern event ErrorOpenFileHandler ErrorOpenFile;
        public virtual extern event ErrorCloseFileHandler ErrorCloseFile;
        public virtual extern event ErrorReadFileHandler ErrorReadFile;
        public virtual extern event ErrorMemoryHandler ErrorMemory;
        public virtual extern event ErrorLiaisonHandler ErrorLiaison;
        public virtual extern event ErrorPrinterHandler ErrorPrinter;
        public virtual extern event ErrorModemHandler ErrorModem;
        public virtual extern event ErrorGalssHandler ErrorGalss;
        public virtual extern event ErrorLecteurInitHandler ErrorLecteurInit;
        public virtual extern event ErrorLecteurNotFreeHandler ErrorLecteurNotFree;
        /// <summary>
        /// The event is named ErrorTAPI while its delegate type is ErrorTapiHandler; subscribers
        /// use the event name.
        /// </summary>
        public virtual extern event ErrorTapiHandler ErrorTAPI;
        public virtual extern event ErrorTapiNotFreeHandler ErrorTAPINotFree;
        public virtual extern event ErrorSessionStartHandler ErrorSessionStart;
        public virtual extern event ErrorSessionStopHandler ErrorSessionStop;
        public virtual extern event ErrorSuspendHandler ErrorSuspend;
        public virtual extern event ErrorNoActionHandler ErrorNoAction;
        public virtual extern event ErrorUnknownHandler ErrorUnknown;
        public virtual extern event ErrorAllHandler ErrorAll;
        public virtual extern event OkButtonClickHandler OkButtonClick;
        public virtual extern event CancelButtonClickHandler CancelButtonClick;
        public virtual extern event ErrorParamsHandler ErrorParams;
        public virtual extern event NotifyAllHandler NotifyAll;
        public virtual extern event NotifyStatusHandler NotifyStatus;
        public virtual extern event NotifyFunctionsHandler NotifyFunctions;
        public virtual extern event NotifyTransactionHandler NotifyTransaction;
        public virtual extern event NotifyCancelHandler NotifyCancel;
        public virtual extern event NotifyDeadHandler NotifyDead;
        public virtual extern event NotifyNoLecteurHandler NotifyNoLecteur;
        public virtual extern event NotifyPrintStartHandler NotifyPrintStart;
        public virtual extern event NotifyPrintEndHandler NotifyPrintEnd;
        public virtual extern event NotifyEndProcessingHandler NotifyEndProcessing;
        public virtual extern event NotifyNumberingHandler NotifyNumbering;
        public virtual extern event NotifyDisconnectionHandler NotifyDisconnection;
        public virtual extern event NotifyConnectionHandler NotifyConnection;
        public virtual extern event NotifyCarrierLostHandler NotifyCarrierLost;
        public virtual extern event NotifyTransferHandler NotifyTransfer;
        public virtual extern event ErrorTransactionHandler ErrorTransaction;
        public virtual extern event ErrorLecteurNotReadyHandler ErrorLecteurNotReady;
        public virtual extern event ErrorLecteurHandler ErrorLecteur;
    }
}
