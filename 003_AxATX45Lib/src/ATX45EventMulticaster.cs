/*
 * Bridges callbacks from the ATX45Lib event interface to the AxATX45 wrapper as .NET-style events.
 * Each callback builds an argument object holding a copy of its parameters, hands it to the
 * parent's matching Raise method, and then copies selected fields back into its ref parameters.
 * Any change made to those fields before the Raise call returns is therefore passed back to the
 * caller. Callbacks with no parameters send a plain EventArgs, and the mouse callbacks copy
 * nothing back. Each delegate below pairs a sender with one argument type.
 */
namespace AxATX45Lib
{
	using System;
	using System.Runtime.InteropServices;
	using System.Windows.Forms;
	using ATX45Lib;

	/// <summary>
	/// Argument holder for the change callback. All three fields are copied back into the caller's
	/// ref parameters after the event is raised.
	/// </summary>
	public class _DATX45Events_ATXChangeEvent
	{
		public int				changedMask;
		public int				param1;
		public int				param2;

		public _DATX45Events_ATXChangeEvent(int changedMask, int param1, int param2)
		{
			this.changedMask = changedMask;
			this.param1 = param1;
			this.param2 = param2;
		}
	}

	/// <summary>
	/// Error code and message for the error callback. Both fields are written back, so a changed
	/// message or code reaches the caller.
	/// </summary>
	public class _DATX45Events_ATXErrorEvent
	{
		public short			aTXErrorCode;
		public string			aTXErrorMessage;

		public _DATX45Events_ATXErrorEvent(short aTXErrorCode, string aTXErrorMessage)
		{
			this.aTXErrorCode = aTXErrorCode;
			this.aTXErrorMessage = aTXErrorMessage;
		}
	}

	/// <summary>
	/// Carries the get callback's flag and string. Both are written back after raising, the same as
	/// for the put callback below.
	/// </summary>
	public class _DATX45Events_ATXGetEvent
	{
		public short			flag;
		public string			userStr;

		public _DATX45Events_ATXGetEvent(short flag, string userStr)
		{
			this.flag = flag;
			this.userStr = userStr;
		}
	}

	/// <summary>
	/// Same shape as the get argument class. It is kept as a separate type so each event has its
	/// own handler delegate.
	/// </summary>
	public class _DATX45Events_ATXPutEvent
	{
		public short			flag;
		public string			userStr;

		public _DATX45Events_ATXPutEvent(short flag, string userStr)
		{
			this.flag = flag;
			this.userStr = userStr;
		}
	}

	public class _DATX45Events_ATXVScrollClickEvent
	{
		public int				scrollVert;

		public _DATX45Events_ATXVScrollClickEvent(int scrollVert)
		{
			this.scrollVert = scrollVert;
		}
	}

	/// <summary>
	/// Holds a drop position, name and index for one dropped file. All four fields are written back
	/// after raising.
	/// </summary>
	public class _DATX45Events_DropFileEvent
	{
		public int				x;
		public int				y;
		public string			fName;
		public short			fIndex;

		public _DATX45Events_DropFileEvent(int x, int y, string fName, short fIndex)
		{
			this.x = x;
			this.y = y;
			this.fName = fName;
			this.fIndex = fIndex;
		}
	}

	/// <summary>
	/// Start of a drop, with a position and a count. All three fields are written back.
	/// </summary>
	public class _DATX45Events_DropFileStartEvent
	{
		public int				x;
		public int				y;
		public short			fNumber;

		public _DATX45Events_DropFileStartEvent(int x, int y, short fNumber)
		{
			this.x = x;
			this.y = y;
			this.fNumber = fNumber;
		}
	}

	/// <summary>
	/// The largest argument set. All seven fields map one-to-one onto ref parameters of the
	/// callback and are all written back.
	/// </summary>
	public class _DATX45Events_ExternOleActionEvent
	{
		public short			oleAction;
		public string			oleServer;
		public int				oleCtl;
		public int				oleNumber;
		public short			intParam;
		public int				longParam;
		public string			strParam;

		public _DATX45Events_ExternOleActionEvent(short oleAction, string oleServer, int oleCtl, int oleNumber, short intParam, int longParam, string strParam)
		{
			this.oleAction = oleAction;
			this.oleServer = oleServer;
			this.oleCtl = oleCtl;
			this.oleNumber = oleNumber;
			this.intParam = intParam;
			this.longParam = longParam;
			this.strParam = strParam;
		}
	}

	/// <summary>
	/// Only keyCode is written back by the callback; shift arrives by value, so changing it has no
	/// effect outside the handler.
	/// </summary>
	public class _DATX45Events_KeyDownEvent
	{
		public short			keyCode;
		public short			shift;

		public _DATX45Events_KeyDownEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}

	/// <summary>
	/// The single field is written back. For example, if keyAscii arrives as 65 and a handler sets
	/// it to 0, the caller's keyAscii is 0 after the call.
	/// </summary>
	public class _DATX45Events_KeyPressEvent
	{
		public short			keyAscii;

		public _DATX45Events_KeyPressEvent(short keyAscii)
		{
			this.keyAscii = keyAscii;
		}
	}

	public class _DATX45Events_KeyUpEvent
	{
		public short			keyCode;
		public short			shift;

		public _DATX45Events_KeyUpEvent(short keyCode, short shift)
		{
			this.keyCode = keyCode;
			this.shift = shift;
		}
	}

	/// <summary>
	/// The mouse callbacks take every parameter by value, so the fields of this and the next two
	/// classes are read-only in effect; edits are never copied back.
	/// </summary>
	public class _DATX45Events_MouseDownEvent
	{
		public short			button;
		public short			shift;
		public int				x;
		public int				y;

		public _DATX45Events_MouseDownEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}

	public class _DATX45Events_MouseMoveEvent
	{
		public short			button;
		public short			shift;
		public int				x;
		public int				y;

		public _DATX45Events_MouseMoveEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}

	public class _DATX45Events_MouseUpEvent
	{
		public short			button;
		public short			shift;
		public int				x;
		public int				y;

		public _DATX45Events_MouseUpEvent(short button, short shift, int x, int y)
		{
			this.button = button;
			this.shift = shift;
			this.x = x;
			this.y = y;
		}
	}

	/// <summary>
	/// Both page number and skip flag are copied back to the caller's ref parameters.
	/// </summary>
	public class _DATX45Events_PrintEndPageEvent
	{
		public short			pageNumber;
		public short			skipEndPageFlag;

		public _DATX45Events_PrintEndPageEvent(short pageNumber, short skipEndPageFlag)
		{
			this.pageNumber = pageNumber;
			this.skipEndPageFlag = skipEndPageFlag;
		}
	}

	public class _DATX45Events_PrintStartPageEvent
	{
		public short			pageNumber;
		public int				topIndent;
		public int				leftIndent;

		public _DATX45Events_PrintStartPageEvent(short pageNumber, int topIndent, int leftIndent)
		{
			this.pageNumber = pageNumber;
			this.topIndent = topIndent;
			this.leftIndent = leftIndent;
		}
	}

	public class _DATX45Events_PrintThisPageEvent
	{
		public short			pageNumber;
		public string			dialogString;
		public short			skipPageFlag;

		public _DATX45Events_PrintThisPageEvent(short pageNumber, string dialogString, short skipPageFlag)
		{
			this.pageNumber = pageNumber;
			this.dialogString = dialogString;
			this.skipPageFlag = skipPageFlag;
		}
	}

	public class _DATX45Events_ATXHScrollClickEvent
	{
		public int				scrollHorz;

		public _DATX45Events_ATXHScrollClickEvent(int scrollHorz)
		{
			this.scrollHorz = scrollHorz;
		}
	}

	/// <summary>
	/// Only allow is written back; operation, hTag and nTag arrive by value.
	/// </summary>
	public class _DATX45Events_TagProtectionFaultEvent
	{
		public short			operation;
		public int				hTag;
		public int				nTag;
		public bool				allow;

		public _DATX45Events_TagProtectionFaultEvent(short operation, int hTag, int nTag, bool allow)
		{
			this.operation = operation;
			this.hTag = hTag;
			this.nTag = nTag;
			this.allow = allow;
		}
	}

	public class _DATX45Events_ATXHtmlTagEvent
	{
		public int				iPrg;
		public short			iChr;
		public string			htmlTag;

		public _DATX45Events_ATXHtmlTagEvent(int iPrg, short iChr, string htmlTag)
		{
			this.iPrg = iPrg;
			this.iChr = iChr;
			this.htmlTag = htmlTag;
		}
	}

	public class _DATX45Events_ATXRtfTagEvent
	{
		public int				iPrg;
		public short			iChr;
		public string			rtfTag;

		public _DATX45Events_ATXRtfTagEvent(int iPrg, short iChr, string rtfTag)
		{
			this.iPrg = iPrg;
			this.iChr = iChr;
			this.rtfTag = rtfTag;
		}
	}

	/// <summary>
	/// Only allow is written back; tagName, par and pos arrive by value. Field order follows the
	/// callback signature, where allow comes first.
	/// </summary>
	public class _DATX45Events_ATXHtmlDeleteUnknownTagEvent
	{
		public bool				allow;
		public string			tagName;
		public int				par;
		public short			pos;

		public _DATX45Events_ATXHtmlDeleteUnknownTagEvent(bool allow, string tagName, int par, short pos)
		{
			this.allow = allow;
			this.tagName = tagName;
			this.par = par;
			this.pos = pos;
		}
	}

	/// <summary>
	/// One delegate per argument class. Each takes the sender and the mutable argument object that
	/// the multicaster reads back from after raising.
	/// </summary>
	public delegate void _DATX45Events_ATXChangeEventHandler(object sender, _DATX45Events_ATXChangeEvent e);
	public delegate void _DATX45Events_ATXErrorEventHandler(object sender, _DATX45Events_ATXErrorEvent e);
	public delegate void _DATX45Events_ATXGetEventHandler(object sender, _DATX45Events_ATXGetEvent e);
	public delegate void _DATX45Events_ATXHScrollClickEventHandler(object sender, _DATX45Events_ATXHScrollClickEvent e);
	public delegate void _DATX45Events_ATXHtmlDeleteUnknownTagEventHandler(object sender, _DATX45Events_ATXHtmlDeleteUnknownTagEvent e);
	public delegate void _DATX45Events_ATXHtmlTagEventHandler(object sender, _DATX45Events_ATXHtmlTagEvent e);
	public delegate void _DATX45Events_ATXPutEventHandler(object sender, _DATX45Events_ATXPutEvent e);
	public delegate void _DATX45Events_ATXRtfTagEventHandler(object sender, _DATX45Events_ATXRtfTagEvent e);
	public delegate void _DATX45Events_ATXVScrollClickEventHandler(object sender, _DATX45Events_ATXVScrollClickEvent e);
	public delegate void _DATX45Events_DropFileEventHandler(object sender, _DATX45Events_DropFileEvent e);
	public delegate void _DATX45Events_DropFileStartEventHandler(object sender, _DATX45Events_DropFileStartEvent e);
	public delegate void _DATX45Events_ExternOleActionEventHandler(object sender, _DATX45Events_ExternOleActionEvent e);
	public delegate void _DATX45Events_KeyDownEventHandler(object sender, _DATX45Events_KeyDownEvent e);
	public delegate void _DATX45Events_KeyPressEventHandler(object sender, _DATX45Events_KeyPressEvent e);
	public delegate void _DATX45Events_KeyUpEventHandler(object sender, _DATX45Events_KeyUpEvent e);
	public delegate void _DATX45Events_MouseDownEventHandler(object sender, _DATX45Events_MouseDownEvent e);
	public delegate void _DATX45Events_MouseMoveEventHandler(object sender, _DATX45Events_MouseMoveEvent e);
	public delegate void _DATX45Events_MouseUpEventHandler(object sender, _DATX45Events_MouseUpEvent e);
	public delegate void _DATX45Events_PrintEndPageEventHandler(object sender, _DATX45Events_PrintEndPageEvent e);
	public delegate void _DATX45Events_PrintStartPageEventHandler(object sender, _DATX45Events_PrintStartPageEvent e);
	public delegate void _DATX45Events_PrintThisPageEventHandler(object sender, _DATX45Events_PrintThisPageEvent e);
	public delegate void _DATX45Events_TagProtectionFaultEventHandler(object sender, _DATX45Events_TagProtectionFaultEvent e);

	/// <summary>
	/// With ClassInterfaceType.None no class interface is generated, so COM clients reach this
	/// object only through the implemented event interface.
	/// </summary>
	[ClassInterface(ClassInterfaceType.None)]
	public class AxATX45EventMulticaster: ATX45Lib._DATX45Events
	{
		/// <summary>
		/// The wrapper that receives every raised event and is also passed as sender. It is set
		/// once in the constructor and never null-checked before use.
		/// </summary>
		AxATX45 parent;

		/// <summary>
		/// The parent must be non-null before any callback arrives, because every method
		/// dereferences it without a check.
		/// </summary>
		public AxATX45EventMulticaster(AxATX45 parent)
		{
			this.parent = parent;
		}

		/// <summary>
		/// Builds the argument object first so handlers work on a copy. The values left in it after
		/// raising replace the caller's ref values.
		/// </summary>
		public virtual void ATXChange (ref int changedMask, ref int param1, ref int param2)
		{
			_DATX45Events_ATXChangeEvent e = new _DATX45Events_ATXChangeEvent(changedMask, param1, param2);
			// The parent is passed as sender rather than this multicaster, so handlers see the
			// wrapper control.
			parent.RaiseOnATXChange(parent, e);
			// Write-back must follow the Raise call; done earlier, handler changes would be lost.
			changedMask = e.changedMask;
			param1 = e.param1;
			param2 = e.param2;
		}

		/// <summary>
		/// Same copy-in, raise, copy-out sequence. If a handler sets aTXErrorMessage to null, null
		/// is what the caller's ref string receives.
		/// </summary>
		public virtual void ATXError (ref short aTXErrorCode, ref string aTXErrorMessage)
		{
			_DATX45Events_ATXErrorEvent e = new _DATX45Events_ATXErrorEvent(aTXErrorCode, aTXErrorMessage);
			parent.RaiseOnATXError(parent, e);
			aTXErrorCode = e.aTXErrorCode;
			aTXErrorMessage = e.aTXErrorMessage;
		}

		/// <summary>
		/// Both flag and userStr go back to the caller.
		/// </summary>
		public virtual void ATXGet (ref short flag, ref string userStr)
		{
			_DATX45Events_ATXGetEvent e = new _DATX45Events_ATXGetEvent(flag, userStr);
			parent.RaiseOnATXGet(parent, e);
			flag = e.flag;
			userStr = e.userStr;
		}

		/// <summary>
		/// Mirrors the get callback, field for field.
		/// </summary>
		public virtual void ATXPut (ref short flag, ref string userStr)
		{
			_DATX45Events_ATXPutEvent e = new _DATX45Events_ATXPutEvent(flag, userStr);
			parent.RaiseOnATXPut(parent, e);
			flag = e.flag;
			userStr = e.userStr;
		}

		/// <summary>
		/// Single-value round trip: the scroll value after raising replaces the one passed in.
		/// </summary>
		public virtual void ATXVScrollClick (ref int scrollVert)
		{
			_DATX45Events_ATXVScrollClickEvent e = new _DATX45Events_ATXVScrollClickEvent(scrollVert);
			parent.RaiseOnATXVScrollClick(parent, e);
			scrollVert = e.scrollVert;
		}

		/// <summary>
		/// No parameters to carry, so a fresh EventArgs is created for each call and nothing is
		/// written back.
		/// </summary>
		public virtual void Click ()
		{
			EventArgs e = new EventArgs();
			parent.RaiseOnClickEvent(parent, e);
		}

		/// <summary>
		/// Same as Click but raised through the double-click path.
		/// </summary>
		public virtual void DblClick ()
		{
			EventArgs e = new EventArgs();
			parent.RaiseOnDblClick(parent, e);
		}

		/// <summary>
		/// All four ref parameters are refreshed from the argument object in the order x, y, fName,
		/// fIndex.
		/// </summary>
		public virtual void DropFile (ref int x, ref int y, ref string fName, ref short fIndex)
		{
			_DATX45Events_DropFileEvent e = new _DATX45Events_DropFileEvent(x, y, fName, fIndex);
			parent.RaiseOnDropFile(parent, e);
			x = e.x;
			y = e.y;
			fName = e.fName;
			fIndex = e.fIndex;
		}

		/// <summary>
		/// Three ref parameters are refreshed after raising.
		/// </summary>
		public virtual void DropFileStart (ref int x, ref int y, ref short fNumber)
		{
			_DATX45Events_DropFileStartEvent e = new _DATX45Events_DropFileStartEvent(x, y, fNumber);
			parent.RaiseOnDropFileStart(parent, e);
			x = e.x;
			y = e.y;
			fNumber = e.fNumber;
		}

		/// <summary>
		/// Every one of the seven ref parameters is copied back, including both strings.
		/// </summary>
		public virtual void ExternOleAction (ref short oleAction, ref string oleServer, ref int oleCtl, ref int oleNumber, ref short intParam, ref int longParam, ref string strParam)
		{
			_DATX45Events_ExternOleActionEvent e = new _DATX45Events_ExternOleActionEvent(oleAction, oleServer, oleCtl, oleNumber, intParam, longParam, strParam);
			parent.RaiseOnExternOleActionEvent(parent, e);
			oleAction = e.oleAction;
			oleServer = e.oleServer;
			oleCtl = e.oleCtl;
			oleNumber = e.oleNumber;
			intParam = e.intParam;
			longParam = e.longParam;
			strParam = e.strParam;
		}

		/// <summary>
		/// shift is a value parameter here, so only keyCode is written back.
		/// </summary>
		public virtual void KeyDown (ref short keyCode, short shift)
		{
			_DATX45Events_KeyDownEvent e = new _DATX45Events_KeyDownEvent(keyCode, shift);
			parent.RaiseOnKeyDownEvent(parent, e);
			keyCode = e.keyCode;
		}

		/// <summary>
		/// One-field round trip through the key-press argument object.
		/// </summary>
		public virtual void KeyPress (ref short keyAscii)
		{
			_DATX45Events_KeyPressEvent e = new _DATX45Events_KeyPressEvent(keyAscii);
			parent.RaiseOnKeyPressEvent(parent, e);
			keyAscii = e.keyAscii;
		}

		/// <summary>
		/// Matches KeyDown: keyCode is written back, shift is not.
		/// </summary>
		public virtual void KeyUp (ref short keyCode, short shift)
		{
			_DATX45Events_KeyUpEvent e = new _DATX45Events_KeyUpEvent(keyCode, shift);
			parent.RaiseOnKeyUpEvent(parent, e);
			keyCode = e.keyCode;
		}

		/// <summary>
		/// No ref parameters, so nothing is written back; handlers can only observe the values.
		/// </summary>
		public virtual void MouseDown (short button, short shift, int x, int y)
		{
			_DATX45Events_MouseDownEvent e = new _DATX45Events_MouseDownEvent(button, shift, x, y);
			parent.RaiseOnMouseDownEvent(parent, e);
		}

		/// <summary>
		/// Called for each move the source reports. It allocates a new argument object every time.
		/// </summary>
		public virtual void MouseMove (short button, short shift, int x, int y)
		{
			_DATX45Events_MouseMoveEvent e = new _DATX45Events_MouseMoveEvent(button, shift, x, y);
			parent.RaiseOnMouseMoveEvent(parent, e);
		}

		/// <summary>
		/// Same one-way pattern as MouseDown.
		/// </summary>
		public virtual void MouseUp (short button, short shift, int x, int y)
		{
			_DATX45Events_MouseUpEvent e = new _DATX45Events_MouseUpEvent(button, shift, x, y);
			parent.RaiseOnMouseUpEvent(parent, e);
		}

		/// <summary>
		/// Both values are written back after raising.
		/// </summary>
		public virtual void PrintEndPage (ref short pageNumber, ref short skipEndPageFlag)
		{
			_DATX45Events_PrintEndPageEvent e = new _DATX45Events_PrintEndPageEvent(pageNumber, skipEndPageFlag);
			parent.RaiseOnPrintEndPage(parent, e);
			pageNumber = e.pageNumber;
			skipEndPageFlag = e.skipEndPageFlag;
		}

		/// <summary>
		/// Page number and both indents are refreshed from the argument object.
		/// </summary>
		public virtual void PrintStartPage (ref short pageNumber, ref int topIndent, ref int leftIndent)
		{
			_DATX45Events_PrintStartPageEvent e = new _DATX45Events_PrintStartPageEvent(pageNumber, topIndent, leftIndent);
			parent.RaiseOnPrintStartPage(parent, e);
			pageNumber = e.pageNumber;
			topIndent = e.topIndent;
			leftIndent = e.leftIndent;
		}

		/// <summary>
		/// Three-way round trip, including the dialog string.
		/// </summary>
		public virtual void PrintThisPage (ref short pageNumber, ref string dialogString, ref short skipPageFlag)
		{
			_DATX45Events_PrintThisPageEvent e = new _DATX45Events_PrintThisPageEvent(pageNumber, dialogString, skipPageFlag);
			parent.RaiseOnPrintThisPage(parent, e);
			pageNumber = e.pageNumber;
			dialogString = e.dialogString;
			skipPageFlag = e.skipPageFlag;
		}

		/// <summary>
		/// Horizontal counterpart of ATXVScrollClick, with the same single-value write-back.
		/// </summary>
		public virtual void ATXHScrollClick (ref int scrollHorz)
		{
			_DATX45Events_ATXHScrollClickEvent e = new _DATX45Events_ATXHScrollClickEvent(scrollHorz);
			parent.RaiseOnATXHScrollClick(parent, e);
			scrollHorz = e.scrollHorz;
		}

		/// <summary>
		/// Only allow is a ref parameter, so it is the only value a handler can change for the
		/// caller.
		/// </summary>
		public virtual void TagProtectionFault (short operation, int hTag, int nTag, ref bool allow)
		{
			_DATX45Events_TagProtectionFaultEvent e = new _DATX45Events_TagProtectionFaultEvent(operation, hTag, nTag, allow);
			parent.RaiseOnTagProtectionFault(parent, e);
			allow = e.allow;
		}

		/// <summary>
		/// A parameterless notification, so a plain EventArgs is sent and nothing is returned.
		/// </summary>
		public virtual void ATXHtmlEndParsing ()
		{
			EventArgs e = new EventArgs();
			parent.RaiseOnATXHtmlEndParsing(parent, e);
		}

		/// <summary>
		/// All three values, including the tag string, are written back after raising.
		/// </summary>
		public virtual void ATXHtmlTag (ref int iPrg, ref short iChr, ref string htmlTag)
		{
			_DATX45Events_ATXHtmlTagEvent e = new _DATX45Events_ATXHtmlTagEvent(iPrg, iChr, htmlTag);
			parent.RaiseOnATXHtmlTag(parent, e);
			iPrg = e.iPrg;
			iChr = e.iChr;
			htmlTag = e.htmlTag;
		}

		/// <summary>
		/// Same structure as ATXHtmlTag, using the rtf argument class.
		/// </summary>
		public virtual void ATXRtfTag (ref int iPrg, ref short iChr, ref string rtfTag)
		{
			_DATX45Events_ATXRtfTagEvent e = new _DATX45Events_ATXRtfTagEvent(iPrg, iChr, rtfTag);
			parent.RaiseOnATXRtfTag(parent, e);
			iPrg = e.iPrg;
			iChr = e.iChr;
			rtfTag = e.rtfTag;
		}

		/// <summary>
		/// allow is the first parameter and the only ref one; the tag details are passed by value.
		/// </summary>
		public virtual void ATXHtmlDeleteUnknownTag (ref bool allow, string tagName, int par, short pos)
		{
			_DATX45Events_ATXHtmlDeleteUnknownTagEvent e = new _DATX45Events_ATXHtmlDeleteUnknownTagEvent(allow, tagName, par, pos);
			parent.RaiseOnATXHtmlDeleteUnknownTag(parent, e);
			// Copies the handler's decision back. If no handler changes it, the caller keeps its
			// original allow value.
			allow = e.allow;
		}
	}
}
