/*
 * Completes the event provider by implementing each event of _DBrasaVelEvents_Event explicitly and
 * passing handler subscription and removal to the class's add_ and remove_ methods. Cleanup tears
 * down the COM connection. Cleanup and the finalizer share two fields, m_ConnectionPoint and
 * m_aEventSinkHelpers, and Cleanup touches them only while it holds the monitor on the provider
 * object itself. Teardown runs in a fixed order: each sink's cookie is unadvised on the connection
 * point, then the sink list is dropped, then the connection point's runtime callable wrapper is
 * released. After Cleanup completes, both fields are null, so a later call does nothing.
 */
using System.Runtime.InteropServices;

namespace JalriTia
{
    // The other half of the event provider: the events of _DBrasaVelEvents_Event, carried by
    // the add_/remove_ methods, and the cleanup run by Dispose and the finalizer.
    internal sealed partial class _DBrasaVelEvents_EventProvider
    {
        /// <summary>
        /// Explicit implementation makes these events reachable only through the
        /// _DBrasaVelEvents_Event interface. The add accessor hands the delegate to
        /// add_ErrorNotFound and the remove accessor hands it to remove_ErrorNotFound, and every
        /// event below follows the same pattern.
        /// </summary>
        event ErrorNotFoundHandler _DBrasaVelEvents_Event.ErrorNotFound { add { add_ErrorNotFound(value); } remove { remove_ErrorNotFound(value); } }
        event ErrorCreateFileHandler _DBrasaVelEvents_Event.ErrorCreateFile { add { add_ErrorCreateFile(value); } remove { remove_ErrorCreateFile(value); } }
        event ErrorOpenFileHandler _DBrasaVelEvents_Event.ErrorOpenFile { add { add_ErrorOpenFile(value); } remove { remove_ErrorOpenFile(value); } }
        event ErrorCloseFileHandler _DBrasaVelEvents_Event.ErrorCloseFile { add { add_ErrorCloseFile(value); } remove { remove_ErrorCloseFile(value); } }
        event ErrorReadFileHandler _DBrasaVelEvents_Event.ErrorReadFile { add { add_ErrorReadFile(value); } remove { remove_ErrorReadFile(value); } }
        event ErrorMemoryHandler _DBrasaVelEvents_Event.ErrorMemory { add { add_ErrorMemory(value); } remove { remove_ErrorMemory(value); } }
        event ErrorLiaisonHandler _DBrasaVelEvents_Event.ErrorLiaison { add { add_ErrorLiaison(value); } remove { remove_ErrorLiaison(value); } }
        event ErrorPrinterHandler _DBrasaVelEvents_Event.ErrorPrinter { add { add_ErrorPrinter(value); } remove { remove_ErrorPrinter(value); } }
        event ErrorModemHandler _DBrasaVelEvents_Event.ErrorModem { add { add_ErrorModem(value); } remove { remove_ErrorModem(value); } }
        event ErrorGalssHandler _DBrasaVelEvents_Event.ErrorGalss { add { add_ErrorGalss(value); } remove { remove_ErrorGalss(value); } }
        event ErrorLecteurInitHandler _DBrasaVelEvents_Event.ErrorLecteurInit { add { add_ErrorLecteurInit(value); } remove { remove_ErrorLecteurInit(value); } }
        event ErrorLecteurNotFreeHandler _DBrasaVelEvents_Event.ErrorLecteurNotFree { add { add_ErrorLecteurNotFree(value); } remove { remove_ErrorLecteurNotFree(value); } }
        event ErrorTapiHandler _DBrasaVelEvents_Event.ErrorTAPI { add { add_ErrorTAPI(value); } remove { remove_ErrorTAPI(value); } }
        event ErrorTapiNotFreeHandler _DBrasaVelEvents_Event.ErrorTAPINotFree { add { add_ErrorTAPINotFree(value); } remove { remove_ErrorTAPINotFree(value); } }
        event ErrorSessionStartHandler _DBrasaVelEvents_Event.ErrorSessionStart { add { add_ErrorSessionStart(value); } remove { remove_ErrorSessionStart(value); } }
        event ErrorSessionStopHandler _DBrasaVelEvents_Event.ErrorSessionStop { add { add_ErrorSessionStop(value); } remove { remove_ErrorSessionStop(value); } }
        event ErrorSuspendHandler _DBrasaVelEvents_Event.ErrorSuspend { add { add_ErrorSuspend(value); } remove { remove_ErrorSuspend(value); } }
        event ErrorNoActionHandler _DBrasaVelEvents_Event.ErrorNoAction { add { add_ErrorNoAction(value); } remove { remove_ErrorNoAction(value); } }
        event ErrorUnknownHandler _DBrasaVelEvents_Event.ErrorUnknown { add { add_ErrorUnknown(value); } remove { remove_ErrorUnknown(value); } }
        event ErrorAllHandler _DBrasaVelEvents_Event.ErrorAll { add { add_ErrorAll(value); } remove { remove_ErrorAll(value); } }
        event OkButtonClickHandler _DBrasaVelEvents_Event.OkButtonClick { add { add_OkButtonClick(value); } remove { remove_OkButtonClick(value); } }
        event CancelButtonClickHandler _DBrasaVelEvents_Event.CancelButtonClick { add { add_CancelButtonClick(value); } remove { remove_CancelButtonClick(value); } }
        event ErrorParamsHandler _DBrasaVelEvents_Event.ErrorParams { add { add_ErrorParams(value); } remove { remove_ErrorParams(value); } }
        event NotifyAllHandler _DBrasaVelEvents_Event.NotifyAll { add { add_NotifyAll(value); } remove { remove_NotifyAll(value); } }
        event NotifyStatusHandler _DBrasaVelEvents_Event.NotifyStatus { add { add_NotifyStatus(value); } remove { remove_NotifyStatus(value); } }
        event NotifyFunctionsHandler _DBrasaVelEvents_Event.NotifyFunctions { add { add_NotifyFunctions(value); } remove { remove_NotifyFunctions(value); } }
        event NotifyTransactionHandler _DBrasaVelEvents_Event.NotifyTransaction { add { add_NotifyTransaction(value); } remove { remove_NotifyTransaction(value); } }
        event NotifyCancelHandler _DBrasaVelEvents_Event.NotifyCancel { add { add_NotifyCancel(value); } remove { remove_NotifyCancel(value); } }
        event NotifyDeadHandler _DBrasaVelEvents_Event.NotifyDead { add { add_NotifyDead(value); } remove { remove_NotifyDead(value); } }
        event NotifyNoLecteurHandler _DBrasaVelEvents_Event.NotifyNoLecteur { add { add_NotifyNoLecteur(value); } remove { remove_NotifyNoLecteur(value); } }
        event NotifyPrintStartHandler _DBrasaVelEvents_Event.NotifyPrintStart { add { add_NotifyPrintStart(value); } remove { remove_NotifyPrintStart(value); } }
        event NotifyPrintEndHandler _DBrasaVelEvents_Event.NotifyPrintEnd { add { add_NotifyPrintEnd(value); } remove { remove_NotifyPrintEnd(value); } }
        event NotifyEndProcessingHandler _DBrasaVelEvents_Event.NotifyEndProcessing { add { add_NotifyEndProcessing(value); } remove { remove_NotifyEndProcessing(value); } }
        event NotifyNumberingHandler _DBrasaVelEvents_Event.NotifyNumbering { add { add_NotifyNumbering(value); } remove { remove_NotifyNumbering(value); } }
        event NotifyDisconnectionHandler _DBrasaVelEvents_Event.NotifyDisconnection { add { add_NotifyDisconnection(value); } remove { remove_NotifyDisconnection(value); } }
        event NotifyConnectionHandler _DBrasaVelEvents_Event.NotifyConnection { add { add_NotifyConnection(value); } remove { remove_NotifyConnection(value); } }
        event NotifyCarrierLostHandler _DBrasaVelEvents_Event.NotifyCarrierLost { add { add_NotifyCarrierLost(value); } remove { remove_NotifyCarrierLost(value); } }
        event NotifyTransferHandler _DBrasaVelEvents_Event.NotifyTransfer { add { add_NotifyTransfer(value); } remove { remove_NotifyTransfer(value); } }
        event ErrorTransactionHandler _DBrasaVelEvents_Event.ErrorTransaction { add { add_ErrorTransaction(value); } remove { remove_ErrorTransaction(value); } }
        event ErrorLecteurNotReadyHandler _DBrasaVelEvents_Event.ErrorLecteurNotReady { add { add_ErrorLecteurNotReady(value); } remove { remove_ErrorLecteurNotReady(value); } }
        event ErrorLecteurHandler _DBrasaVelEvents_Event.ErrorLecteur { add { add_ErrorLecteur(value); } remove { remove_ErrorLecteur(value); } }

        /// <summary>
        /// Ends every connection still open and releases the connection point.
        /// </summary>
        private void Cleanup()
        {
            // Locks on the provider instance, so Cleanup is serialized with any other code that
            // locks the same object. Enter sits before the try so that the Exit in the finally
            // runs only once the lock has been taken.
            System.Threading.Monitor.Enter(this);
            // Any exception from Unadvise or ReleaseComObject is caught and ignored, so Cleanup
            // never propagates an error, which matters most when the finalizer calls it.
            try
            {
                // A null connection point means there is nothing connected or Cleanup has already
                // run, so the whole teardown is skipped.
                if (m_ConnectionPoint != null)
                {
                    if (m_aEventSinkHelpers != null)
                    {
                        // Each sink helper carries its connection cookie in m_dwCookie, and
                        // Unadvise with that cookie ends that sink's connection. If an Unadvise
                        // throws, the catch ends Cleanup at that point, so the remaining sinks
                        // stay advised and both fields keep their values.
                        foreach (EventSinkHelper sink in m_aEventSinkHelpers)
                            m_ConnectionPoint.Unadvise(sink.m_dwCookie);
                        // The list is dropped only after every sink in it has been unadvised.
                        m_aEventSinkHelpers = null;
                    }
                    // ReleaseComObject decrements the wrapper's reference count, and the field is
                    // cleared next so that no later call uses a released wrapper.
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                    m_ConnectionPoint = null;
                }
            }
            catch (System.Exception)
            {
            }
            finally
            {
                // Releases the lock on every path, including after an exception has been caught.
                System.Threading.Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Runs on the finalizer thread when the provider is collected. Cleanup swallows exceptions
        /// and skips a null connection point, so here it neither throws nor repeats teardown that
        /// has already been done.
        /// </summary>
        ~_DBrasaVelEvents_EventProvider()
        {
            Cleanup();
        }
    }
}
