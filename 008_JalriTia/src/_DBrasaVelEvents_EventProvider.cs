/*
 * Connects managed delegates to the events of a COM object that publishes them through a
 * connection point. The constructor only stores the container, and the first add_ call runs Init,
 * which looks up one connection point by a fixed interface id and creates the sink list. Every
 * add_ method advises a new EventSinkHelper on that connection point, keeping the returned cookie
 * and the delegate in the helper's field for that event. Every remove_ method finds the first
 * helper whose field for its event equals the given delegate and unadvises its cookie; when that
 * was the last helper of any event, it also releases the connection point so a later add_ starts
 * over. All add_ and remove_ methods serialize on a lock taken on this instance.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;
using System.Security;
using System.Runtime.CompilerServices;
using System.Collections;
using System.Threading;
namespace JalriTia
{
	//Definition of the EventProvider class
	internal sealed partial class _DBrasaVelEvents_EventProvider : _DBrasaVelEvents_Event, IDisposable
	{
	/// <summary>
	/// Set by the constructor from the object it is given. Init asks it for the connection point
	/// each time m_ConnectionPoint has to be looked up again, so it must stay usable for the
	/// provider's whole life.
	/// </summary>
	private IConnectionPointContainer m_ConnectionPointContainer;
	/// <summary>
	/// Holds one EventSinkHelper per successful add_ call, in subscription order, whatever event it
	/// was for. It is null before the first add_ and again after the last helper is removed, which
	/// is why the remove_ methods test it for null.
	/// </summary>
	private ArrayList m_aEventSinkHelpers;
	/// <summary>
	/// Null means there is no live connection point. The add_ methods test this field to decide
	/// whether to run Init, and the last removal sets it back to null after releasing it.
	/// </summary>
	private IConnectionPoint m_ConnectionPoint;

	private void Init()
	{
		// The add_ methods call this with the instance lock held and only while m_ConnectionPoint
		// is null, so two threads can't both look up a connection point and overwrite each other's
		// list.
		IConnectionPoint tmpConnectionPoint=null;
		// The interface id of the event interface is built from a fixed 16-byte array; the
		// Guid(byte[]) constructor accepts exactly 16 bytes and throws for any other length.
		Guid tmpIID=new Guid(new byte[]{0xa4, 0x1f, 0x51, 0xed, 0x52, 0x7a, 0xd3, 0x11, 0x9f, 0x7c, 0x00, 0xa0, 0xd2, 0x16, 0x5a, 0xc9});
		// A failing HRESULT from FindConnectionPoint surfaces as an exception through this interop
		// interface. In that case m_ConnectionPoint stays null and no list is created, and the
		// calling add_ method leaves through its finally, so the next add_ call tries the lookup
		// again.
		m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
		m_ConnectionPoint=(IConnectionPoint)tmpConnectionPoint;
		// A fresh list is made each time Init runs. After a full removal this replaces the null
		// left by the last remove_ call, so helpers from before the release never mix with new
		// ones.
		m_aEventSinkHelpers=new ArrayList();
	}

	//Add an event handler for event NotifyEndProcessing
	public void add_NotifyEndProcessing(NotifyEndProcessingHandler m_delegate)
	{
		// The lock object is this instance, the same one every other add_ and remove_ method
		// locks, so the lazy Init, the Advise call and the append to the list run as one unit
		// against concurrent removals.
		Monitor.Enter(this);
		try
		{
			// Lazy setup: the first subscription to any event pays for the connection point
			// lookup, and later subscriptions reuse the same connection point and list.
			if(m_ConnectionPoint==null)
				this.Init();
			// A new helper is made for every call, even for a delegate that is already subscribed.
			// Subscribing the same handler twice gives two helpers with two cookies, and each
			// remove_ call undoes only one of them.
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			// Advise gives the helper to the connection point as a sink and returns the cookie for
			// this single registration. If Advise throws, the helper is never put in the list, so
			// nothing needs undoing.
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			// The cookie is kept on the helper because the matching remove_ call needs it for
			// Unadvise; it is the only link between this list entry and the registration on the
			// COM side.
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only this event's field is set, and the helper's other delegate fields stay null.
			// This is what lets remove_NotifyEndProcessing pick out its own helpers from a list
			// shared by all events.
			tmp_aEventSinkHelper.m_NotifyEndProcessingDelegate=m_delegate;
			// The helper is appended only after Advise has succeeded, so the list holds only
			// registered sinks, in the order they were added.
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			// Runs on both success and exception, so a failed Init or Advise doesn't leave the
			// instance locked for later subscribers.
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyEndProcessing event
	public void remove_NotifyEndProcessing(NotifyEndProcessingHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// A remove_ call made before any add_, or after the last sink is gone, finds a null
			// list and returns without doing anything.
			if(m_aEventSinkHelpers!=null)
			{
				// The count is taken before any removal. It serves both as the loop bound and in
				// the last-sink test below, and the bound staying fixed is harmless because the
				// loop stops right after its single RemoveAt.
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Helpers added for other events have a null field here, and the null test
					// skips them before Equals is called. Example: with list [A: EndProcessing=d1,
					// B: Numbering=d2, C: EndProcessing=d1], removing d1 matches A at i=0; C stays
					// until a second call.
					if(tmp_aEventSinkHelper.m_NotifyEndProcessingDelegate!=null && tmp_aEventSinkHelper.m_NotifyEndProcessingDelegate.Equals(m_delegate))
					{
						// The helper is taken out of the list first, and its stored cookie then
						// tells the connection point which one sink to disconnect.
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks counts helpers of every event as they were before
						// RemoveAt. With 1 the list has just become empty and the connection point
						// is let go; with 2 or more it stays, because other sinks still use it.
						if(numEventSinks<=1)
						{
							// ReleaseComObject drops the runtime wrapper's reference to the
							// connection point. The field is then nulled, so no later call can use
							// the released object.
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							// Nulling the list rather than clearing it puts the provider back in
							// its just-constructed state: remove_ calls see null and do nothing,
							// and the next add_ sees a null m_ConnectionPoint and runs Init again.
							m_aEventSinkHelpers=null;
						}
						// Only the first match is removed on each call, so a handler subscribed
						// twice needs two remove_NotifyEndProcessing calls.
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyNumbering
	public void add_NotifyNumbering(NotifyNumberingHandler m_delegate)
	{
		// Same lock as all other add_ and remove_ methods, so a NotifyNumbering subscription can't
		// interleave with a removal that is releasing the shared connection point.
		Monitor.Enter(this);
		try
		{
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only m_NotifyNumberingDelegate is filled in on this helper, which is how
			// remove_NotifyNumbering later tells its helpers apart from those of other events in
			// the same list.
			tmp_aEventSinkHelper.m_NotifyNumberingDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyNumbering event
	public void remove_NotifyNumbering(NotifyNumberingHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// With no list there is no NotifyNumbering sink to remove, so the call returns at
			// once.
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// A helper made by any other add_ method leaves m_NotifyNumberingDelegate
					// null, so this test skips it without calling Equals.
					if(tmp_aEventSinkHelper.m_NotifyNumberingDelegate!=null && tmp_aEventSinkHelper.m_NotifyNumberingDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// The last-sink test counts helpers of all events: removing the only
						// NotifyNumbering handler keeps the connection point open while any other
						// event still has a sink.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyDisconnection
	public void add_NotifyDisconnection(NotifyDisconnectionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// After a full removal both shared fields are null again, so this test re-runs Init,
			// and a new connection point and list replace the released ones.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			// The connection point keeps this helper as a sink until Unadvise is called with the
			// cookie returned here.
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Stored after Advise has returned; the helper joins the list only once both its
			// cookie and this delegate are set.
			tmp_aEventSinkHelper.m_NotifyDisconnectionDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyDisconnection event
	public void remove_NotifyDisconnection(NotifyDisconnectionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				// The bound is fixed at the start, which is fine here because the loop stops with
				// break right after the one RemoveAt.
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					if(tmp_aEventSinkHelper.m_NotifyDisconnectionDelegate!=null && tmp_aEventSinkHelper.m_NotifyDisconnectionDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						// Unadvise uses the cookie saved by add_NotifyDisconnection, so only this
						// helper's registration ends and the other sinks on the connection point
						// stay registered.
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyConnection
	public void add_NotifyConnection(NotifyConnectionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The first add_ of any event creates the shared state; a NotifyConnection handler
			// added later just adds one more sink to it.
			if(m_ConnectionPoint==null)
				this.Init();
			// Subscribing the same NotifyConnection handler twice creates two helpers, and each
			// later remove_NotifyConnection call undoes one of them, earliest first.
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			tmp_aEventSinkHelper.m_NotifyConnectionDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyConnection event
	public void remove_NotifyConnection(NotifyConnectionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Delegate equality compares target and method (and for multicast delegates
					// the whole invocation list), so a new delegate built from the same method on
					// the same object matches the stored one.
					if(tmp_aEventSinkHelper.m_NotifyConnectionDelegate!=null && tmp_aEventSinkHelper.m_NotifyConnectionDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						// The cookie stays valid only as long as the connection point that issued
						// it, which is why it is unadvised before any release below.
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyCarrierLost
	public void add_NotifyCarrierLost(NotifyCarrierLostHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// If FindConnectionPoint throws inside Init, the finally still releases the lock,
			// nothing is added, and the next add_ call tries the lookup again.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// This helper now carries only the NotifyCarrierLost handler; its other event fields
			// stay null.
			tmp_aEventSinkHelper.m_NotifyCarrierLostDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyCarrierLost event
	public void remove_NotifyCarrierLost(NotifyCarrierLostHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// The first helper in list order whose NotifyCarrierLost field equals the
					// argument is chosen; any later duplicates are left in place.
					if(tmp_aEventSinkHelper.m_NotifyCarrierLostDelegate!=null && tmp_aEventSinkHelper.m_NotifyCarrierLostDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Example: with one NotifyCarrierLost sink and one NotifyTransfer sink,
						// numEventSinks is 2, so removing the NotifyCarrierLost one leaves the
						// connection point and a one-item list in place.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyTransfer
	public void add_NotifyTransfer(NotifyTransferHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// A non-null connection point here means the list exists too, since in this code Init
			// sets both and the last removal clears both.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Set after Advise has returned the cookie; the helper enters the list only once both
			// values are in place.
			tmp_aEventSinkHelper.m_NotifyTransferDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyTransfer event
	public void remove_NotifyTransfer(NotifyTransferHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Calling remove_NotifyTransfer before any add_, or after every sink is gone, finds a
			// null list and returns without doing anything.
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					if(tmp_aEventSinkHelper.m_NotifyTransferDelegate!=null && tmp_aEventSinkHelper.m_NotifyTransferDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Only when the helper just removed was the last one of any event does the
						// connection point get released here.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorTransaction
	public void add_ErrorTransaction(ErrorTransactionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			// If Advise throws, the helper is never added, the exception leaves through the
			// finally, and the list stays as it was.
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			tmp_aEventSinkHelper.m_ErrorTransactionDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorTransaction event
	public void remove_ErrorTransaction(ErrorTransactionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// If no helper has an equal m_ErrorTransactionDelegate, the loop runs to the
					// end and the call changes nothing, neither the list nor the connection point.
					if(tmp_aEventSinkHelper.m_ErrorTransactionDelegate!=null && tmp_aEventSinkHelper.m_ErrorTransactionDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// A value of 1 or less here means the list has just been emptied by the
						// RemoveAt above, so the shared connection point is no longer needed.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorLecteurNotReady
	public void add_ErrorLecteurNotReady(ErrorLecteurNotReadyHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The test and Init run under the lock, so two threads subscribing at once still share
			// one connection point and one list.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			tmp_aEventSinkHelper.m_ErrorLecteurNotReadyDelegate=m_delegate;
			// Helpers are appended, so the list keeps subscription order, and removing a handler
			// subscribed more than once takes the earliest helper first.
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorLecteurNotReady event
	public void remove_ErrorLecteurNotReady(ErrorLecteurNotReadyHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Matching uses only m_ErrorLecteurNotReadyDelegate; a helper that holds the
					// same delegate under a different event's field isn't a match.
					if(tmp_aEventSinkHelper.m_ErrorLecteurNotReadyDelegate!=null && tmp_aEventSinkHelper.m_ErrorLecteurNotReadyDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// When this was the only helper of any event, releasing the connection
						// point and nulling both fields puts the provider back in its state right
						// after construction.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorLecteur
	public void add_ErrorLecteur(ErrorLecteurHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// This field is separate from m_ErrorLecteurNotReadyDelegate and
			// m_ErrorLecteurInitDelegate, and each remove_ method looks only at its own field.
			tmp_aEventSinkHelper.m_ErrorLecteurDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorLecteur event
	public void remove_ErrorLecteur(ErrorLecteurHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// One call removes at most one helper: the first in list order whose
					// m_ErrorLecteurDelegate equals the argument.
					if(tmp_aEventSinkHelper.m_ErrorLecteurDelegate!=null && tmp_aEventSinkHelper.m_ErrorLecteurDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks is the count before RemoveAt, so 1 means this removal
						// emptied the list.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorNotFound
	public void add_ErrorNotFound(ErrorNotFoundHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			// Advise overwrites the initial 0 through the out parameter with the cookie for this
			// registration.
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			tmp_aEventSinkHelper.m_ErrorNotFoundDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorNotFound event
	public void remove_ErrorNotFound(ErrorNotFoundHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Helpers for other events are skipped by the null test, so only ErrorNotFound
					// subscriptions are candidates here.
					if(tmp_aEventSinkHelper.m_ErrorNotFoundDelegate!=null && tmp_aEventSinkHelper.m_ErrorNotFoundDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						// The connection point is still held at this step; it is released below
						// only when numEventSinks was 1 or less.
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorCreateFile
	public void add_ErrorCreateFile(ErrorCreateFileHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Whichever event is subscribed first, ErrorCreateFile included, triggers the
			// connection point lookup; later subscriptions reuse it.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The handler sits in the ErrorCreateFile field, which is the only field
			// remove_ErrorCreateFile compares.
			tmp_aEventSinkHelper.m_ErrorCreateFileDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorCreateFile event
	public void remove_ErrorCreateFile(ErrorCreateFileHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Passing null never matches: a stored null is skipped by the null test, and
					// Equals(null) on a stored delegate returns false.
					if(tmp_aEventSinkHelper.m_ErrorCreateFileDelegate!=null && tmp_aEventSinkHelper.m_ErrorCreateFileDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorOpenFile
	public void add_ErrorOpenFile(ErrorOpenFileHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// A null handler is accepted: the helper is still advised and listed, but no
			// remove_ErrorOpenFile call can later match it, since a null field is skipped.
			tmp_aEventSinkHelper.m_ErrorOpenFileDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorOpenFile event
	public void remove_ErrorOpenFile(ErrorOpenFileHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// The helper is taken from the list at its current index i; the break below
					// keeps the stale loop bound from being reached.
					if(tmp_aEventSinkHelper.m_ErrorOpenFileDelegate!=null && tmp_aEventSinkHelper.m_ErrorOpenFileDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks holds the count before RemoveAt, so a value of 1 means the
						// list has just become empty.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorCloseFile
	public void add_ErrorCloseFile(ErrorCloseFileHandler m_delegate)
	{
		// The lock is taken before the try, so the Exit in finally runs only when Enter has
		// succeeded.
		Monitor.Enter(this);
		try
		{
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// This helper carries only the ErrorCloseFile handler and its cookie.
			tmp_aEventSinkHelper.m_ErrorCloseFileDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorCloseFile event
	public void remove_ErrorCloseFile(ErrorCloseFileHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Both the null test and Equals read the helper's field under the lock, so no
					// other add_ or remove_ call can change the list between them.
					if(tmp_aEventSinkHelper.m_ErrorCloseFileDelegate!=null && tmp_aEventSinkHelper.m_ErrorCloseFileDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorReadFile
	public void add_ErrorReadFile(ErrorReadFileHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Each helper gets its own cookie, so ErrorReadFile sinks can be disconnected one at a
			// time without touching any others.
			tmp_aEventSinkHelper.m_ErrorReadFileDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorReadFile event
	public void remove_ErrorReadFile(ErrorReadFileHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Only the ErrorReadFile field is compared; helpers for other events keep
					// their registrations.
					if(tmp_aEventSinkHelper.m_ErrorReadFileDelegate!=null && tmp_aEventSinkHelper.m_ErrorReadFileDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							// Setting the list to null, instead of clearing it, is what the
							// remove_ methods' null test detects; the add_ methods detect the same
							// state through m_ConnectionPoint.
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorMemory
	public void add_ErrorMemory(ErrorMemoryHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// In this code m_ConnectionPoint and m_aEventSinkHelpers are set and cleared together,
			// so once this test passes there is a list to append to.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only the ErrorMemory field is filled in, so this helper matches nothing but
			// remove_ErrorMemory.
			tmp_aEventSinkHelper.m_ErrorMemoryDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorMemory event
	public void remove_ErrorMemory(ErrorMemoryHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					if(tmp_aEventSinkHelper.m_ErrorMemoryDelegate!=null && tmp_aEventSinkHelper.m_ErrorMemoryDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Example: with three helpers, removing the ErrorMemory one at index 2
						// gives numEventSinks 3, so only that sink is unadvised and two remain.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorLiaison
	public void add_ErrorLiaison(ErrorLiaisonHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The first subscription of any event creates the connection point that this
			// ErrorLiaison sink will share.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Stored after the cookie, so the listed helper always has both values set.
			tmp_aEventSinkHelper.m_ErrorLiaisonDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorLiaison event
	public void remove_ErrorLiaison(ErrorLiaisonHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// The first helper in list order whose ErrorLiaison field equals the argument
					// is the one removed.
					if(tmp_aEventSinkHelper.m_ErrorLiaisonDelegate!=null && tmp_aEventSinkHelper.m_ErrorLiaisonDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Tearing down happens only when no helper of any event is left after this
						// removal.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorPrinter
	public void add_ErrorPrinter(ErrorPrinterHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// With the shared state already present, this goes straight to advising a new sink.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The handler is kept in the ErrorPrinter field, which remove_ErrorPrinter later
			// compares against.
			tmp_aEventSinkHelper.m_ErrorPrinterDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorPrinter event
	public void remove_ErrorPrinter(ErrorPrinterHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Helpers made for other events leave this field null and are skipped.
					if(tmp_aEventSinkHelper.m_ErrorPrinterDelegate!=null && tmp_aEventSinkHelper.m_ErrorPrinterDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// With two or more helpers before the removal, the connection point stays
						// for the ones that remain.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorModem
	public void add_ErrorModem(ErrorModemHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// If the connection point was released by an earlier last removal, Init obtains a new
			// one here.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// This helper answers only to remove_ErrorModem, because only its ErrorModem field is
			// set.
			tmp_aEventSinkHelper.m_ErrorModemDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorModem event
	public void remove_ErrorModem(ErrorModemHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// A handler that was never added, or was already removed, finds no match and
					// leaves everything unchanged.
					if(tmp_aEventSinkHelper.m_ErrorModemDelegate!=null && tmp_aEventSinkHelper.m_ErrorModemDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						// Disconnects only this helper's registration, identified by the cookie
						// saved when it was added.
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorGalss
	public void add_ErrorGalss(ErrorGalssHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The lookup runs under the lock, so concurrent subscribers can't create two
			// connection points.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The delegate goes into m_ErrorGalssDelegate; the other fields of this helper stay
			// null.
			tmp_aEventSinkHelper.m_ErrorGalssDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorGalss event
	public void remove_ErrorGalss(ErrorGalssHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Only the ErrorGalss field is compared; the first equal entry wins.
					if(tmp_aEventSinkHelper.m_ErrorGalssDelegate!=null && tmp_aEventSinkHelper.m_ErrorGalssDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// A count of 1 before RemoveAt means this ErrorGalss sink was the only
						// sink of any event.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorLecteurInit
	public void add_ErrorLecteurInit(ErrorLecteurInitHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Lazy setup happens here only if no sink exists yet for any event.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The handler is recorded in the ErrorLecteurInit field, which only
			// remove_ErrorLecteurInit compares.
			tmp_aEventSinkHelper.m_ErrorLecteurInitDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorLecteurInit event
	public void remove_ErrorLecteurInit(ErrorLecteurInitHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// A helper that holds this delegate under a different event's field is not a
					// match.
					if(tmp_aEventSinkHelper.m_ErrorLecteurInitDelegate!=null && tmp_aEventSinkHelper.m_ErrorLecteurInitDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// After the last sink of any event is removed, the connection point is
						// released and both shared fields become null.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorLecteurNotFree
	public void add_ErrorLecteurNotFree(ErrorLecteurNotFreeHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Reuses the shared connection point when one already exists.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only the ErrorLecteurNotFree field is set on this new helper.
			tmp_aEventSinkHelper.m_ErrorLecteurNotFreeDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorLecteurNotFree event
	public void remove_ErrorLecteurNotFree(ErrorLecteurNotFreeHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Each call removes at most one helper, so duplicate subscriptions need one
					// call each.
					if(tmp_aEventSinkHelper.m_ErrorLecteurNotFreeDelegate!=null && tmp_aEventSinkHelper.m_ErrorLecteurNotFreeDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks is the count before removal; 1 means the list is now
						// empty.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorTAPI
	public void add_ErrorTAPI(ErrorTapiHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Init runs here only when no connection point is held, for instance after every
			// earlier sink was removed.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The handler, of type ErrorTapiHandler, is stored in m_ErrorTAPIDelegate, the field
			// remove_ErrorTAPI compares.
			tmp_aEventSinkHelper.m_ErrorTAPIDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorTAPI event
	public void remove_ErrorTAPI(ErrorTapiHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Helpers for other events have a null ErrorTAPI field and are passed over.
					if(tmp_aEventSinkHelper.m_ErrorTAPIDelegate!=null && tmp_aEventSinkHelper.m_ErrorTAPIDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// With other sinks still listed, only this one registration ends and the
						// connection point stays.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorTAPINotFree
	public void add_ErrorTAPINotFree(ErrorTapiNotFreeHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The subscription shares the single connection point used by all events of this
			// provider.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only m_ErrorTAPINotFreeDelegate is set, so this helper is separate from any made by
			// add_ErrorTAPI.
			tmp_aEventSinkHelper.m_ErrorTAPINotFreeDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorTAPINotFree event
	public void remove_ErrorTAPINotFree(ErrorTapiNotFreeHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Matching looks only at the ErrorTAPINotFree field; an ErrorTAPI helper never
					// matches here.
					if(tmp_aEventSinkHelper.m_ErrorTAPINotFreeDelegate!=null && tmp_aEventSinkHelper.m_ErrorTAPINotFreeDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Release happens only if this removal emptied the list.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorSessionStart
	public void add_ErrorSessionStart(ErrorSessionStartHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Lazy lookup: the connection point is fetched only if no event has a live sink.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The ErrorSessionStart handler is the only delegate stored on this helper.
			tmp_aEventSinkHelper.m_ErrorSessionStartDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorSessionStart event
	public void remove_ErrorSessionStart(ErrorSessionStartHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// First match in list order is removed; later duplicates stay subscribed.
					if(tmp_aEventSinkHelper.m_ErrorSessionStartDelegate!=null && tmp_aEventSinkHelper.m_ErrorSessionStartDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Counts helpers of every event, not only ErrorSessionStart ones.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorSessionStop
	public void add_ErrorSessionStop(ErrorSessionStopHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// An existing connection point is reused; Init runs only when none is held.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Stored in m_ErrorSessionStopDelegate, which is separate from the ErrorSessionStart
			// field.
			tmp_aEventSinkHelper.m_ErrorSessionStopDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorSessionStop event
	public void remove_ErrorSessionStop(ErrorSessionStopHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// An ErrorSessionStart helper has a null field here and is skipped.
					if(tmp_aEventSinkHelper.m_ErrorSessionStopDelegate!=null && tmp_aEventSinkHelper.m_ErrorSessionStopDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Releasing here returns the provider to its just-constructed state when
						// no sinks remain.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorSuspend
	public void add_ErrorSuspend(ErrorSuspendHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The same shared connection point receives this ErrorSuspend sink.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The handler is recorded in the ErrorSuspend field only.
			tmp_aEventSinkHelper.m_ErrorSuspendDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorSuspend event
	public void remove_ErrorSuspend(ErrorSuspendHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// The null test guards Equals and filters out helpers of other events in one
					// step.
					if(tmp_aEventSinkHelper.m_ErrorSuspendDelegate!=null && tmp_aEventSinkHelper.m_ErrorSuspendDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks above 1 means other sinks remain, so the connection point
						// is kept.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorNoAction
	public void add_ErrorNoAction(ErrorNoActionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The first add_ after a full teardown runs Init again here.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only the ErrorNoAction field carries the handler.
			tmp_aEventSinkHelper.m_ErrorNoActionDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorNoAction event
	public void remove_ErrorNoAction(ErrorNoActionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// No match means the loop finishes without removing, unadvising or releasing
					// anything.
					if(tmp_aEventSinkHelper.m_ErrorNoActionDelegate!=null && tmp_aEventSinkHelper.m_ErrorNoActionDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Happens only after a match, so a failed lookup never releases the
						// connection point.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorUnknown
	public void add_ErrorUnknown(ErrorUnknownHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Reuses the connection point created by any earlier subscription.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The ErrorUnknown handler gets its own helper and cookie.
			tmp_aEventSinkHelper.m_ErrorUnknownDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorUnknown event
	public void remove_ErrorUnknown(ErrorUnknownHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Only helpers whose ErrorUnknown field equals the argument are candidates,
					// and only the first is removed.
					if(tmp_aEventSinkHelper.m_ErrorUnknownDelegate!=null && tmp_aEventSinkHelper.m_ErrorUnknownDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// A count of 1 before removal leads to release and reset of the shared
						// state.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorAll
	public void add_ErrorAll(ErrorAllHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// The lock makes the null test and Init atomic with respect to removals.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Stored in m_ErrorAllDelegate, a field of its own, separate from every other event's
			// field.
			tmp_aEventSinkHelper.m_ErrorAllDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorAll event
	public void remove_ErrorAll(ErrorAllHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Only the ErrorAll field is compared, so handlers for other events are
					// unaffected.
					if(tmp_aEventSinkHelper.m_ErrorAllDelegate!=null && tmp_aEventSinkHelper.m_ErrorAllDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Release follows only when no sink of any event is left.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event OkButtonClick
	public void add_OkButtonClick(OkButtonClickHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Shares the connection point with every other event subscription.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only the OkButtonClick field is filled in on this helper.
			tmp_aEventSinkHelper.m_OkButtonClickDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the OkButtonClick event
	public void remove_OkButtonClick(OkButtonClickHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// First helper with an equal OkButtonClick delegate is the one unadvised.
					if(tmp_aEventSinkHelper.m_OkButtonClickDelegate!=null && tmp_aEventSinkHelper.m_OkButtonClickDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// With other sinks still listed, the connection point stays open.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event CancelButtonClick
	public void add_CancelButtonClick(CancelButtonClickHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Init runs only if no connection point is currently held.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The CancelButtonClick handler is the only delegate on this helper.
			tmp_aEventSinkHelper.m_CancelButtonClickDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the CancelButtonClick event
	public void remove_CancelButtonClick(CancelButtonClickHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// A helper made by add_OkButtonClick has a null field here and is skipped.
					if(tmp_aEventSinkHelper.m_CancelButtonClickDelegate!=null && tmp_aEventSinkHelper.m_CancelButtonClickDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks is taken before removal, so 1 means the list just emptied.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event ErrorParams
	public void add_ErrorParams(ErrorParamsHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Lazy lookup under the lock, as in every add_ method.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Stored in the ErrorParams field, the only one remove_ErrorParams compares.
			tmp_aEventSinkHelper.m_ErrorParamsDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the ErrorParams event
	public void remove_ErrorParams(ErrorParamsHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// One call removes one matching helper at most.
					if(tmp_aEventSinkHelper.m_ErrorParamsDelegate!=null && tmp_aEventSinkHelper.m_ErrorParamsDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Release and reset follow only when this was the last sink.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyAll
	public void add_NotifyAll(NotifyAllHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// A connection point released by an earlier last removal is looked up again here.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Stored in m_NotifyAllDelegate, a field of its own, like every other event's handler.
			tmp_aEventSinkHelper.m_NotifyAllDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyAll event
	public void remove_NotifyAll(NotifyAllHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Only the NotifyAll field is compared; other events' helpers stay registered.
					if(tmp_aEventSinkHelper.m_NotifyAllDelegate!=null && tmp_aEventSinkHelper.m_NotifyAllDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Counts every helper in the list, whatever event it serves.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyStatus
	public void add_NotifyStatus(NotifyStatusHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Reuses the existing connection point when there is one.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The NotifyStatus handler gets its own helper and cookie.
			tmp_aEventSinkHelper.m_NotifyStatusDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyStatus event
	public void remove_NotifyStatus(NotifyStatusHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Helpers for other events have a null NotifyStatus field and are skipped.
					if(tmp_aEventSinkHelper.m_NotifyStatusDelegate!=null && tmp_aEventSinkHelper.m_NotifyStatusDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Only the final sink's removal releases the connection point.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyFunctions
	public void add_NotifyFunctions(NotifyFunctionsHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Init runs when no event currently has a sink.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only the NotifyFunctions field is set on this helper.
			tmp_aEventSinkHelper.m_NotifyFunctionsDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyFunctions event
	public void remove_NotifyFunctions(NotifyFunctionsHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// The first matching helper in subscription order is removed.
					if(tmp_aEventSinkHelper.m_NotifyFunctionsDelegate!=null && tmp_aEventSinkHelper.m_NotifyFunctionsDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks above 1 leaves the shared connection point in place.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyTransaction
	public void add_NotifyTransaction(NotifyTransactionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Shares the single connection point held by this provider.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The handler is kept in the NotifyTransaction field only.
			tmp_aEventSinkHelper.m_NotifyTransactionDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyTransaction event
	public void remove_NotifyTransaction(NotifyTransactionHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// A handler that is not found leaves the list and connection point unchanged.
					if(tmp_aEventSinkHelper.m_NotifyTransactionDelegate!=null && tmp_aEventSinkHelper.m_NotifyTransactionDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// A count of 1 before removal triggers release and reset.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyCancel
	public void add_NotifyCancel(NotifyCancelHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Lazy creation of the shared state if no sink exists.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only m_NotifyCancelDelegate carries the handler on this helper.
			tmp_aEventSinkHelper.m_NotifyCancelDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyCancel event
	public void remove_NotifyCancel(NotifyCancelHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Only the NotifyCancel field is compared when looking for a match.
					if(tmp_aEventSinkHelper.m_NotifyCancelDelegate!=null && tmp_aEventSinkHelper.m_NotifyCancelDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Release happens only once no helper remains in the list.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyDead
	public void add_NotifyDead(NotifyDeadHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Reuses the connection point when another event already subscribed.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The NotifyDead handler is the only delegate stored on this helper.
			tmp_aEventSinkHelper.m_NotifyDeadDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyDead event
	public void remove_NotifyDead(NotifyDeadHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// The first equal NotifyDead entry is removed; duplicates need more calls.
					if(tmp_aEventSinkHelper.m_NotifyDeadDelegate!=null && tmp_aEventSinkHelper.m_NotifyDeadDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// numEventSinks is the count before RemoveAt, so 1 means the list is now
						// empty.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyNoLecteur
	public void add_NotifyNoLecteur(NotifyNoLecteurHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Init runs only while no connection point is held.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only the NotifyNoLecteur field is set on the new helper.
			tmp_aEventSinkHelper.m_NotifyNoLecteurDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyNoLecteur event
	public void remove_NotifyNoLecteur(NotifyNoLecteurHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// Helpers for other events leave this field null and are skipped.
					if(tmp_aEventSinkHelper.m_NotifyNoLecteurDelegate!=null && tmp_aEventSinkHelper.m_NotifyNoLecteurDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// With other sinks still listed, only this registration ends.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyPrintStart
	public void add_NotifyPrintStart(NotifyPrintStartHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// Shares the connection point used by every other subscription.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// The NotifyPrintStart handler is kept in its own field, separate from NotifyPrintEnd.
			tmp_aEventSinkHelper.m_NotifyPrintStartDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyPrintStart event
	public void remove_NotifyPrintStart(NotifyPrintStartHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// A NotifyPrintEnd helper has a null field here and never matches.
					if(tmp_aEventSinkHelper.m_NotifyPrintStartDelegate!=null && tmp_aEventSinkHelper.m_NotifyPrintStartDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Release and reset follow only if this was the last sink of any event.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Add an event handler for event NotifyPrintEnd
	public void add_NotifyPrintEnd(NotifyPrintEndHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			// If an earlier last removal reset the provider, Init runs here again.
			if(m_ConnectionPoint==null)
				this.Init();
			EventSinkHelper tmp_aEventSinkHelper=new EventSinkHelper();
			int tmpCookie=0;
			m_ConnectionPoint.Advise(tmp_aEventSinkHelper, out tmpCookie);
			tmp_aEventSinkHelper.m_dwCookie=tmpCookie;
			// Only the NotifyPrintEnd field carries the handler on this helper.
			tmp_aEventSinkHelper.m_NotifyPrintEndDelegate=m_delegate;
			m_aEventSinkHelpers.Add(tmp_aEventSinkHelper);
		}
		finally
		{
			Monitor.Exit(this);
		}
	}


	//Remove an event handler for the NotifyPrintEnd event
	public void remove_NotifyPrintEnd(NotifyPrintEndHandler m_delegate)
	{
		Monitor.Enter(this);
		try
		{
			if(m_aEventSinkHelpers!=null)
			{
				int numEventSinks=m_aEventSinkHelpers.Count;
				for(int i=0;i<numEventSinks;i++)
				{
					EventSinkHelper tmp_aEventSinkHelper=(EventSinkHelper)m_aEventSinkHelpers[i];
					// The first helper in list order whose NotifyPrintEnd field equals the
					// argument is removed.
					if(tmp_aEventSinkHelper.m_NotifyPrintEndDelegate!=null && tmp_aEventSinkHelper.m_NotifyPrintEndDelegate.Equals(m_delegate))
					{
						m_aEventSinkHelpers.RemoveAt(i);
						m_ConnectionPoint.Unadvise(tmp_aEventSinkHelper.m_dwCookie);
						// Counts all helpers, so the connection point survives while any event
						// still has a sink.
						if(numEventSinks<=1)
						{
							Marshal.ReleaseComObject(m_ConnectionPoint);
							m_ConnectionPoint=null;
							m_aEventSinkHelpers=null;
						}
						break;
					}
				}
			}
		}
		finally
		{
			Monitor.Exit(this);
		}
	}
    /// <summary>
    /// Only the container is stored; no connection point is looked up until the first add_ call, so
    /// a missing connection point surfaces from that add_ rather than from construction.
    /// </summary>
    public _DBrasaVelEvents_EventProvider(object pContainer)
    {
        // The cast throws InvalidCastException when the object does not implement
        // IConnectionPointContainer.
        m_ConnectionPointContainer = (IConnectionPointContainer)pContainer;
    }


    public void Dispose()
    {
        // Runs the finalizer's cleanup directly. SuppressFinalize then keeps the garbage collector
        // from running the finalizer a second time for this object.
        Cleanup();
        System.GC.SuppressFinalize(this);
    }
}
}
