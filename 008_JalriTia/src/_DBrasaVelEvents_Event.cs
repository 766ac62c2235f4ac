/*
 * Declares the managed view of the control's COM event source and the interface through which the
 * control is created. _DBrasaVelEvents_Event lists 41 events, each typed by its own delegate.
 * ComEventInterfaceAttribute names both the source interface and the provider type, so the runtime
 * passes subscriptions to _DBrasaVelEvents_EventProvider, which hooks them to the COM connection
 * point. BrasaVel joins the dispatch interface _DBrasaVel with these events. Because BrasaVel is a
 * ComImport interface carrying CoClassAttribute, writing new BrasaVel() creates a BrasaVelClass
 * and returns it through this interface.
 */
namespace JalriTia
{
    /// <summary>
    /// The events of the source interface _DBrasaVelEvents; _DBrasaVelEvents_EventProvider
    /// connects them to the control.
    /// </summary>
    [System.Runtime.InteropServices.ComEventInterfaceAttribute(typeof(_DBrasaVelEvents), typeof(_DBrasaVelEvents_EventProvider))]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(16)))]
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public interface _DBrasaVelEvents_Event
    {
        /// <summary>
        /// Adding an event here also requires the provider to give it an explicit implementation
        /// with matching add_ and remove_ methods, because the provider implements this interface
        /// and will not compile without one.
        /// </summary>
        event ErrorNotFoundHandler ErrorNotFound;
        event ErrorCreateFileHandler ErrorCreateFile;
        event ErrorOpenFileHandler ErrorOpenFile;
        event ErrorCloseFileHandler ErrorCloseFile;
        event ErrorReadFileHandler ErrorReadFile;
        event ErrorMemoryHandler ErrorMemory;
        event ErrorLiaisonHandler ErrorLiaison;
        event ErrorPrinterHandler ErrorPrinter;
        event ErrorModemHandler ErrorModem;
        event ErrorGalssHandler ErrorGalss;
        event ErrorLecteurInitHandler ErrorLecteurInit;
        event ErrorLecteurNotFreeHandler ErrorLecteurNotFree;
        /// <summary>
        /// The event is named ErrorTAPI while its delegate type is ErrorTapiHandler, and the
        /// provider's add_ and remove_ methods follow the event name.
        /// </summary>
        event ErrorTapiHandler ErrorTAPI;
        event ErrorTapiNotFreeHandler ErrorTAPINotFree;
        event ErrorSessionStartHandler ErrorSessionStart;
        event ErrorSessionStopHandler ErrorSessionStop;
        event ErrorSuspendHandler ErrorSuspend;
        event ErrorNoActionHandler ErrorNoAction;
        event ErrorUnknownHandler ErrorUnknown;
        event ErrorAllHandler ErrorAll;
        event OkButtonClickHandler OkButtonClick;
        event CancelButtonClickHandler CancelButtonClick;
        event ErrorParamsHandler ErrorParams;
        event NotifyAllHandler NotifyAll;
        event NotifyStatusHandler NotifyStatus;
        event NotifyFunctionsHandler NotifyFunctions;
        event NotifyTransactionHandler NotifyTransaction;
        event NotifyCancelHandler NotifyCancel;
        event NotifyDeadHandler NotifyDead;
        event NotifyNoLecteurHandler NotifyNoLecteur;
        event NotifyPrintStartHandler NotifyPrintStart;
        event NotifyPrintEndHandler NotifyPrintEnd;
        event NotifyEndProcessingHandler NotifyEndProcessing;
        event NotifyNumberingHandler NotifyNumbering;
        event NotifyDisconnectionHandler NotifyDisconnection;
        event NotifyConnectionHandler NotifyConnection;
        event NotifyCarrierLostHandler NotifyCarrierLost;
        event NotifyTransferHandler NotifyTransfer;
        event ErrorTransactionHandler ErrorTransaction;
        event ErrorLecteurNotReadyHandler ErrorLecteurNotReady;
        event ErrorLecteurHandler ErrorLecteur;
    }

    /// <summary>
    /// The coclass interface of BrasaVel.
    /// </summary>
    [System.Runtime.InteropServices.ComImportAttribute()]
    [System.Runtime.InteropServices.GuidAttribute("ED511FA3-7A52-11D3-9F7C-00A0D2165AC9")]
    [System.Runtime.InteropServices.CoClassAttribute(typeof(BrasaVelClass))]
    public interface BrasaVel : _DBrasaVel, _DBrasaVelEvents_Event
    {
    }
}
