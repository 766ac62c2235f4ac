/*
 * Turns calls from the component into events on one wrapper control. The component calls an
 * interface method here, and that method wraps any arguments in an event object. It then hands
 * that object to the matching RaiseOn method of the stored AxBrasaVel, which is passed as the
 * sender. Most callbacks carry no data and pass a new EventArgs. Four carry integers and wrap them
 * in typed event classes: NotifyEndProcessing, ErrorUnknown, ErrorAll and NotifyAll. The only
 * state is the parent reference fixed at construction, so that control must exist before the first
 * callback arrives.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using JalriTia;
using AxJalriTia;

namespace AxJalriTia
{
	/// <summary>
	/// Receives the component's callbacks through the _DBrasaVelEvents interface and re-raises each
	/// one on the parent control. With ClassInterfaceType.None, COM callers see only the
	/// implemented interfaces. Method names and parameters must keep matching that interface, or
	/// the class no longer implements it. No callback catches exceptions, so one thrown by a
	/// handler propagates back out to the component that called in.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxBrasaVelEventMulticaster : _DBrasaVelEvents
	{
		/// <summary>
		/// Every callback dereferences this field with no null check, so a null here makes each
		/// incoming call throw a NullReferenceException back to the component.
		/// </summary>
		private AxBrasaVel parent;

		/// <summary>
		/// The parent is stored as given and never replaced, so one instance forwards to exactly
		/// one control for its whole lifetime.
		/// </summary>
		public AxBrasaVelEventMulticaster(AxBrasaVel parent)
		{
			this.parent = parent;
		}

		/// <summary>
		/// The methods are virtual, so a subclass can override one callback; calls made through the
		/// interface then run the override instead of forwarding directly.
		/// </summary>
		public virtual void NotifyEndProcessing(int lParam)
		{
			// The integer from the component is carried unchanged inside the typed event object,
			// so a handler reads the same value the component sent.
			_DBrasaVelEvents_NotifyEndProcessingEvent e = new _DBrasaVelEvents_NotifyEndProcessingEvent(lParam);
			// The sender argument is the parent control rather than this object, so handlers see
			// the control they subscribed to as the event source.
			this.parent.RaiseOnNotifyEndProcessing(parent, e);
		}

		public virtual void NotifyNumbering()
		{
			// A fresh EventArgs is built on every call, even though it carries no data; the same
			// pattern repeats in each parameterless callback below.
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyNumbering(parent, e);
		}

		public virtual void NotifyDisconnection()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyDisconnection(parent, e);
		}

		public virtual void NotifyConnection()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyConnection(parent, e);
		}

		public virtual void NotifyCarrierLost()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyCarrierLost(parent, e);
		}

		public virtual void NotifyTransfer()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyTransfer(parent, e);
		}

		public virtual void ErrorTransaction()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorTransaction(parent, e);
		}

		public virtual void ErrorLecteurNotReady()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorLecteurNotReady(parent, e);
		}

		public virtual void ErrorLecteur()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorLecteur(parent, e);
		}

		public virtual void ErrorNotFound()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorNotFound(parent, e);
		}

		public virtual void ErrorCreateFile()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorCreateFile(parent, e);
		}

		public virtual void ErrorOpenFile()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorOpenFile(parent, e);
		}

		public virtual void ErrorCloseFile()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorCloseFile(parent, e);
		}

		public virtual void ErrorReadFile()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorReadFile(parent, e);
		}

		public virtual void ErrorMemory()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorMemory(parent, e);
		}

		public virtual void ErrorLiaison()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorLiaison(parent, e);
		}

		public virtual void ErrorPrinter()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorPrinter(parent, e);
		}

		public virtual void ErrorModem()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorModem(parent, e);
		}

		public virtual void ErrorGalss()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorGalss(parent, e);
		}

		public virtual void ErrorLecteurInit()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorLecteurInit(parent, e);
		}

		public virtual void ErrorLecteurNotFree()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorLecteurNotFree(parent, e);
		}

		public virtual void ErrorTAPI()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorTAPI(parent, e);
		}

		public virtual void ErrorTAPINotFree()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorTAPINotFree(parent, e);
		}

		public virtual void ErrorSessionStart()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorSessionStart(parent, e);
		}

		public virtual void ErrorSessionStop()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorSessionStop(parent, e);
		}

		public virtual void ErrorSuspend()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorSuspend(parent, e);
		}

		public virtual void ErrorNoAction()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorNoAction(parent, e);
		}

		/// <summary>
		/// ErrorUnknown and ErrorAll each forward a single error code. Each reaches its own parent
		/// event, so a handler on one does not receive the other's calls.
		/// </summary>
		public virtual void ErrorUnknown(int lErrCode)
		{
			_DBrasaVelEvents_ErrorUnknownEvent e = new _DBrasaVelEvents_ErrorUnknownEvent(lErrCode);
			this.parent.RaiseOnErrorUnknown(parent, e);
		}

		public virtual void ErrorAll(int lErrCode)
		{
			_DBrasaVelEvents_ErrorAllEvent e = new _DBrasaVelEvents_ErrorAllEvent(lErrCode);
			this.parent.RaiseOnErrorAll(parent, e);
		}

		/// <summary>
		/// Button-click callbacks from the component go through the same path as the notifications
		/// and errors, with no extra data attached.
		/// </summary>
		public virtual void OkButtonClick()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnOkButtonClick(parent, e);
		}

		public virtual void CancelButtonClick()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnCancelButtonClick(parent, e);
		}

		public virtual void ErrorParams()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnErrorParams(parent, e);
		}

		/// <summary>
		/// This is the only callback with two values. The message and the parameter are passed to
		/// the event constructor in the order received, so swapping them here would swap them for
		/// every handler.
		/// </summary>
		public virtual void NotifyAll(int lMsg, int lParam)
		{
			_DBrasaVelEvents_NotifyAllEvent e = new _DBrasaVelEvents_NotifyAllEvent(lMsg, lParam);
			this.parent.RaiseOnNotifyAll(parent, e);
		}

		public virtual void NotifyStatus()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyStatus(parent, e);
		}

		public virtual void NotifyFunctions()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyFunctions(parent, e);
		}

		public virtual void NotifyTransaction()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyTransaction(parent, e);
		}

		public virtual void NotifyCancel()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyCancel(parent, e);
		}

		public virtual void NotifyDead()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyDead(parent, e);
		}

		public virtual void NotifyNoLecteur()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyNoLecteur(parent, e);
		}

		public virtual void NotifyPrintStart()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyPrintStart(parent, e);
		}

		/// <summary>
		/// The last callback follows the same pattern. Adding a callback means adding a matching
		/// method with the interface's exact signature, plus a RaiseOn method on the parent for it
		/// to call.
		/// </summary>
		public virtual void NotifyPrintEnd()
		{
			System.EventArgs e = new System.EventArgs();
			this.parent.RaiseOnNotifyPrintEnd(parent, e);
		}
	}
}
