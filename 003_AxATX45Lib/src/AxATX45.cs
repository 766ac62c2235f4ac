/*
 * Wraps a hosted editor control in a Windows Forms AxHost. AttachInterfaces stores the control's
 * dispatch interface in ocx. Every property forwards to ocx and throws when ocx is null.
 * CreateSink connects AxATX45EventMulticaster to the control's _DATX45Events source, so the
 * control's notifications return through the internal RaiseOn methods as .NET events. CreateSink
 * reads ocx, so it depends on AttachInterfaces having run first, and DetachSink undoes it. All
 * three overrides swallow every exception, so a failure shows up later as null fields rather than
 * at creation.
 */
namespace AxATX45Lib
{
	using System.Windows.Forms;

	/// <summary>
	/// The ActiveX wrapper of the ATX45 editor control: the properties Teltarex uses and the
	/// control's events, raised through AxATX45EventMulticaster. The control's class id is not
	/// known here and no OCX exists on this platform: every property throws
	/// InvalidActiveXStateException until a control is attached, and on Mono an AxHost cannot
	/// be shown at all.
	/// </summary>
	[System.ComponentModel.DesignTimeVisibleAttribute(true)]
	[AxHost.ClsidAttribute("{00000000-0000-0000-0000-000000000000}")]
	public class AxATX45 : AxHost
	{
		/// <summary>
		/// The control's dispatch interface, null until AttachInterfaces succeeds. Every property
		/// checks it first and throws InvalidActiveXStateException instead of a
		/// NullReferenceException.
		/// </summary>
		private ATX45Lib._DATX45 ocx;
		/// <summary>
		/// The sink object handed to the connection point. It is built with this instance so that
		/// it can reach the RaiseOn methods.
		/// </summary>
		private AxATX45EventMulticaster eventMulticaster;
		/// <summary>
		/// The connection to the control's event source. DetachSink disconnects it, and it stays
		/// null if CreateSink failed before assigning it.
		/// </summary>
		private ConnectionPointCookie cookie;

		/// <summary>
		/// AxHost creates the COM object from this class id string. Until that succeeds and
		/// AttachInterfaces runs, ocx stays null and every property below throws.
		/// </summary>
		public AxATX45() : base("00000000-0000-0000-0000-000000000000")
		{
		}

		/// <summary>
		/// Hidden keeps the designer from writing this property into generated form code, so
		/// loading a form does not try to set it before a control exists and hit the null check;
		/// the same holds for each property below.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int CurPar
		{
			get
			{
				// The exception names the property and whether the access was a get or a set,
				// which shows which access ran before the control was attached.
				if (this.ocx == null) throw new InvalidActiveXStateException("CurPar", ActiveXInvokeKind.PropertyGet);
				return this.ocx.CurPar;
			}
			set
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("CurPar", ActiveXInvokeKind.PropertySet);
				this.ocx.CurPar = value;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual short CurChar
		{
			get
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("CurChar", ActiveXInvokeKind.PropertyGet);
				return this.ocx.CurChar;
			}
			set
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("CurChar", ActiveXInvokeKind.PropertySet);
				this.ocx.CurChar = value;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual short WriteProtect
		{
			get
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("WriteProtect", ActiveXInvokeKind.PropertyGet);
				return this.ocx.WriteProtect;
			}
			set
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("WriteProtect", ActiveXInvokeKind.PropertySet);
				this.ocx.WriteProtect = value;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual string SelText
		{
			get
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("SelText", ActiveXInvokeKind.PropertyGet);
				return this.ocx.SelText;
			}
			set
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("SelText", ActiveXInvokeKind.PropertySet);
				this.ocx.SelText = value;
			}
		}

		[System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int SelLength
		{
			get
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("SelLength", ActiveXInvokeKind.PropertyGet);
				return this.ocx.SelLength;
			}
			set
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("SelLength", ActiveXInvokeKind.PropertySet);
				this.ocx.SelLength = value;
			}
		}

		/// <summary>
		/// Only a getter forwards to the control, so the property is read-only and assigning it
		/// does not compile.
		/// </summary>
		[System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
		public virtual int numParagraphs
		{
			get
			{
				if (this.ocx == null) throw new InvalidActiveXStateException("numParagraphs", ActiveXInvokeKind.PropertyGet);
				return this.ocx.numParagraphs;
			}
		}

		/// <summary>
		/// Each event here is invoked only by its matching internal RaiseOn method below.
		/// </summary>
		public event _DATX45Events_ATXChangeEventHandler ATXChange;
		public event _DATX45Events_ATXErrorEventHandler ATXError;
		public event _DATX45Events_ATXGetEventHandler ATXGet;
		public event _DATX45Events_ATXPutEventHandler ATXPut;
		public event _DATX45Events_ATXVScrollClickEventHandler ATXVScrollClick;
		/// <summary>
		/// Click, KeyDown, KeyPress, KeyUp, MouseDown, MouseMove and MouseUp already exist as
		/// events on Control, from which AxHost derives, so these carry an Event suffix instead of
		/// hiding them; DblClick does not clash with Control.DoubleClick.
		/// </summary>
		public event System.EventHandler ClickEvent;
		public event System.EventHandler DblClick;
		public event _DATX45Events_DropFileEventHandler DropFile;
		public event _DATX45Events_DropFileStartEventHandler DropFileStart;
		public event _DATX45Events_ExternOleActionEventHandler ExternOleActionEvent;
		public event _DATX45Events_KeyDownEventHandler KeyDownEvent;
		public event _DATX45Events_KeyPressEventHandler KeyPressEvent;
		public event _DATX45Events_KeyUpEventHandler KeyUpEvent;
		public event _DATX45Events_MouseDownEventHandler MouseDownEvent;
		public event _DATX45Events_MouseMoveEventHandler MouseMoveEvent;
		public event _DATX45Events_MouseUpEventHandler MouseUpEvent;
		public event _DATX45Events_PrintEndPageEventHandler PrintEndPage;
		public event _DATX45Events_PrintStartPageEventHandler PrintStartPage;
		public event _DATX45Events_PrintThisPageEventHandler PrintThisPage;
		public event _DATX45Events_ATXHScrollClickEventHandler ATXHScrollClick;
		public event _DATX45Events_TagProtectionFaultEventHandler TagProtectionFault;
		public event System.EventHandler ATXHtmlEndParsing;
		public event _DATX45Events_ATXHtmlTagEventHandler ATXHtmlTag;
		public event _DATX45Events_ATXRtfTagEventHandler ATXRtfTag;
		public event _DATX45Events_ATXHtmlDeleteUnknownTagEventHandler ATXHtmlDeleteUnknownTag;

		/// <summary>
		/// Builds the sink and connects it to the control's _DATX45Events source. If connecting
		/// fails, the exception is swallowed, cookie stays null and no control event reaches the
		/// handlers.
		/// </summary>
		protected override void CreateSink()
		{
			try
			{
				// The sink must exist before the cookie, which registers it with the control.
				this.eventMulticaster = new AxATX45EventMulticaster(this);
				this.cookie = new ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(ATX45Lib._DATX45Events));
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// Disconnects the sink so the control stops calling into it. If CreateSink failed, cookie
		/// is null and the resulting exception is swallowed like any other.
		/// </summary>
		protected override void DetachSink()
		{
			try
			{
				this.cookie.Disconnect();
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// Fetches the control's object from AxHost and casts it to _DATX45. If the fetch or cast
		/// throws, ocx keeps its earlier value, which is null on the first attach, and the
		/// properties keep throwing.
		/// </summary>
		protected override void AttachInterfaces()
		{
			try
			{
				this.ocx = (ATX45Lib._DATX45)this.GetOcx();
			}
			catch (System.Exception)
			{
			}
		}

		/// <summary>
		/// Passes on the sender and arguments exactly as received, not this. With no subscribers it
		/// does nothing, and every RaiseOn method below follows the same pattern for its own event.
		/// </summary>
		internal void RaiseOnATXChange(object sender, _DATX45Events_ATXChangeEvent e)
		{
			if (this.ATXChange != null) this.ATXChange(sender, e);
		}

		internal void RaiseOnATXError(object sender, _DATX45Events_ATXErrorEvent e)
		{
			if (this.ATXError != null) this.ATXError(sender, e);
		}

		internal void RaiseOnATXGet(object sender, _DATX45Events_ATXGetEvent e)
		{
			if (this.ATXGet != null) this.ATXGet(sender, e);
		}

		internal void RaiseOnATXPut(object sender, _DATX45Events_ATXPutEvent e)
		{
			if (this.ATXPut != null) this.ATXPut(sender, e);
		}

		internal void RaiseOnATXVScrollClick(object sender, _DATX45Events_ATXVScrollClickEvent e)
		{
			if (this.ATXVScrollClick != null) this.ATXVScrollClick(sender, e);
		}

		/// <summary>
		/// ClickEvent, DblClick and ATXHtmlEndParsing carry plain EventArgs, so their handlers get
		/// no data from the control beyond the call itself.
		/// </summary>
		internal void RaiseOnClickEvent(object sender, System.EventArgs e)
		{
			if (this.ClickEvent != null) this.ClickEvent(sender, e);
		}

		internal void RaiseOnDblClick(object sender, System.EventArgs e)
		{
			if (this.DblClick != null) this.DblClick(sender, e);
		}

		internal void RaiseOnDropFile(object sender, _DATX45Events_DropFileEvent e)
		{
			if (this.DropFile != null) this.DropFile(sender, e);
		}

		internal void RaiseOnDropFileStart(object sender, _DATX45Events_DropFileStartEvent e)
		{
			if (this.DropFileStart != null) this.DropFileStart(sender, e);
		}

		internal void RaiseOnExternOleActionEvent(object sender, _DATX45Events_ExternOleActionEvent e)
		{
			if (this.ExternOleActionEvent != null) this.ExternOleActionEvent(sender, e);
		}

		internal void RaiseOnKeyDownEvent(object sender, _DATX45Events_KeyDownEvent e)
		{
			if (this.KeyDownEvent != null) this.KeyDownEvent(sender, e);
		}

		internal void RaiseOnKeyPressEvent(object sender, _DATX45Events_KeyPressEvent e)
		{
			if (this.KeyPressEvent != null) this.KeyPressEvent(sender, e);
		}

		internal void RaiseOnKeyUpEvent(object sender, _DATX45Events_KeyUpEvent e)
		{
			if (this.KeyUpEvent != null) this.KeyUpEvent(sender, e);
		}

		internal void RaiseOnMouseDownEvent(object sender, _DATX45Events_MouseDownEvent e)
		{
			if (this.MouseDownEvent != null) this.MouseDownEvent(sender, e);
		}

		internal void RaiseOnMouseMoveEvent(object sender, _DATX45Events_MouseMoveEvent e)
		{
			if (this.MouseMoveEvent != null) this.MouseMoveEvent(sender, e);
		}

		internal void RaiseOnMouseUpEvent(object sender, _DATX45Events_MouseUpEvent e)
		{
			if (this.MouseUpEvent != null) this.MouseUpEvent(sender, e);
		}

		internal void RaiseOnPrintEndPage(object sender, _DATX45Events_PrintEndPageEvent e)
		{
			if (this.PrintEndPage != null) this.PrintEndPage(sender, e);
		}

		internal void RaiseOnPrintStartPage(object sender, _DATX45Events_PrintStartPageEvent e)
		{
			if (this.PrintStartPage != null) this.PrintStartPage(sender, e);
		}

		internal void RaiseOnPrintThisPage(object sender, _DATX45Events_PrintThisPageEvent e)
		{
			if (this.PrintThisPage != null) this.PrintThisPage(sender, e);
		}

		internal void RaiseOnATXHScrollClick(object sender, _DATX45Events_ATXHScrollClickEvent e)
		{
			if (this.ATXHScrollClick != null) this.ATXHScrollClick(sender, e);
		}

		internal void RaiseOnTagProtectionFault(object sender, _DATX45Events_TagProtectionFaultEvent e)
		{
			if (this.TagProtectionFault != null) this.TagProtectionFault(sender, e);
		}

		internal void RaiseOnATXHtmlEndParsing(object sender, System.EventArgs e)
		{
			if (this.ATXHtmlEndParsing != null) this.ATXHtmlEndParsing(sender, e);
		}

		internal void RaiseOnATXHtmlTag(object sender, _DATX45Events_ATXHtmlTagEvent e)
		{
			if (this.ATXHtmlTag != null) this.ATXHtmlTag(sender, e);
		}

		internal void RaiseOnATXRtfTag(object sender, _DATX45Events_ATXRtfTagEvent e)
		{
			if (this.ATXRtfTag != null) this.ATXRtfTag(sender, e);
		}

		internal void RaiseOnATXHtmlDeleteUnknownTag(object sender, _DATX45Events_ATXHtmlDeleteUnknownTagEvent e)
		{
			if (this.ATXHtmlDeleteUnknownTag != null) this.ATXHtmlDeleteUnknownTag(sender, e);
		}
	}
}
