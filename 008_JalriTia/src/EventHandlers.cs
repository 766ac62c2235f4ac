/*
 * Declares the delegate types that BrasaVelClass's events use, so managed code can subscribe to
 * the events of that COM object. Most take no arguments; ErrorUnknownHandler, NotifyAllHandler and
 * NotifyEndProcessingHandler carry int values. ComVisibleAttribute(false) on each keeps the
 * delegate types themselves from being exposed to COM, while the runtime wires the events they
 * type to the COM object.
 */
namespace JalriTia
{
    // The event delegates of the source interface _DBrasaVelEvents (one per event), as the
    // type library import gives them; CancelButtonClickHandler and ErrorAllHandler have their own files.
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorNotFoundHandler();
    /// <summary>
    /// Every delegate here is its own type even where signatures match. An ErrorCreateFileHandler
    /// variable cannot hold an ErrorNotFoundHandler instance, though a single method group converts
    /// to either.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorCreateFileHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorOpenFileHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorCloseFileHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorReadFileHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorMemoryHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorLiaisonHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorPrinterHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorModemHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorGalssHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorLecteurInitHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorLecteurNotFreeHandler();
    /// <summary>
    /// ErrorTapiHandler and ErrorTapiNotFreeHandler type the events that BrasaVelClass names
    /// ErrorTAPI and ErrorTAPINotFree; a delegate's name need not match its event's.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorTapiHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorTapiNotFreeHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorSessionStartHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorSessionStopHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorSuspendHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorNoActionHandler();
    /// <summary>
    /// This is the only Error delegate with a parameter. lErrCode is an int like the one
    /// BrasaVelClass.GetErrorMessage takes, so a handler can pass it there to get a message string.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorUnknownHandler(int lErrCode);
    /// <summary>
    /// It takes no arguments, like most here. A handler that needs more than the fact of the call
    /// must query the BrasaVelClass instance, for example through GetLastError or IsConnection.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void OkButtonClickHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorParamsHandler();
    /// <summary>
    /// Two untyped ints. Their values come from the COM object, and nothing in this code interprets
    /// them.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyAllHandler(int lMsg, int lParam);
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyStatusHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyFunctionsHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyTransactionHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyCancelHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyDeadHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyNoLecteurHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyPrintStartHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyPrintEndHandler();
    /// <summary>
    /// Carries a single int under the same name, lParam, that NotifyAllHandler uses for its second
    /// value.
    /// </summary>
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyEndProcessingHandler(int lParam);
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyNumberingHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyDisconnectionHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyConnectionHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyCarrierLostHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void NotifyTransferHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorTransactionHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorLecteurNotReadyHandler();
    [System.Runtime.InteropServices.ComVisibleAttribute(false)]
    public delegate void ErrorLecteurHandler();
}
