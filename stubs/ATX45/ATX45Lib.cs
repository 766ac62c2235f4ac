// Stand-in for the type library of the ATX45 text editor control (atx45.ocx), an ActiveX
// control that does not exist here: the interfaces that the AxATX45 wrapper (003) and
// Teltarex (001) name, with the members they use only. No class ids or dispatch ids are
// given: the control itself is absent, and on Mono an ActiveX control cannot be shown.
namespace ATX45Lib
{
	using System.Runtime.InteropServices;

	/// <summary>
	/// The control's events, as the wrapper's multicaster receives them.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DATX45Events
	{
		void ATXChange(ref int changedMask, ref int param1, ref int param2);
		void ATXError(ref short aTXErrorCode, ref string aTXErrorMessage);
		void ATXGet(ref short flag, ref string userStr);
		void ATXPut(ref short flag, ref string userStr);
		void ATXVScrollClick(ref int scrollVert);
		void Click();
		void DblClick();
		void DropFile(ref int x, ref int y, ref string fName, ref short fIndex);
		void DropFileStart(ref int x, ref int y, ref short fNumber);
		void ExternOleAction(ref short oleAction, ref string oleServer, ref int oleCtl, ref int oleNumber, ref short intParam, ref int longParam, ref string strParam);
		void KeyDown(ref short keyCode, short shift);
		void KeyPress(ref short keyAscii);
		void KeyUp(ref short keyCode, short shift);
		void MouseDown(short button, short shift, int x, int y);
		void MouseMove(short button, short shift, int x, int y);
		void MouseUp(short button, short shift, int x, int y);
		void PrintEndPage(ref short pageNumber, ref short skipEndPageFlag);
		void PrintStartPage(ref short pageNumber, ref int topIndent, ref int leftIndent);
		void PrintThisPage(ref short pageNumber, ref string dialogString, ref short skipPageFlag);
		void ATXHScrollClick(ref int scrollHorz);
		void TagProtectionFault(short operation, int hTag, int nTag, ref bool allow);
		void ATXHtmlEndParsing();
		void ATXHtmlTag(ref int iPrg, ref short iChr, ref string htmlTag);
		void ATXRtfTag(ref int iPrg, ref short iChr, ref string rtfTag);
		void ATXHtmlDeleteUnknownTag(ref bool allow, string tagName, int par, short pos);
	}

	/// <summary>
	/// The control's dispatch interface: the properties that Teltarex sets and reads.
	/// </summary>
	[InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DATX45
	{
		int CurPar { get; set; }
		short CurChar { get; set; }
		short WriteProtect { get; set; }
		string SelText { get; set; }
		int SelLength { get; set; }
		int numParagraphs { get; }
	}

	/// <summary>
	/// The control's coclass interface.
	/// </summary>
	public interface ATX45 : _DATX45
	{
	}
}
