''' <summary>
''' Binds a VB.NET program to the ATX45 text control. It names the numeric codes the control's
''' exports use (style numbers, flag bits, event masks, error and print results, limits, colours)
''' and declares entry points in atx45.ocx and atx32ole.dll, many of which take the control as their
''' first argument. The structures carry data between paired calls such as ATX_SAVECURSOR and
''' ATX_RESTORECURSOR. The module holds no fields, so calls share state only through the control
''' itself, and the closing helpers drive it through its wrapper properties or through late-bound
''' ExtObjParam and ExtObjValue.
''' </summary>
Friend Module BasAtx45Api

    ''' <summary>
    ''' These table style codes continue the STYLE_ numbering declared further down, which stops at
    ''' STYLE_DDEF = 51, so 52 to 56 collide with no other style code and the whole set runs from
    ''' STYLE_DEFAULT = 0 to 56.
    ''' </summary>
    Public Const STYLE_TABLE As Short = 52
    Public Const STYLE_TD As Short = 53
    Public Const STYLE_TH As Short = 54
    Public Const STYLE_TR As Short = 55
    Public Const STYLE_CAPTION As Short = 56
    ''' <summary>
    ''' SET_ATTRIBUTE and CLEAR_ATTRIBUTE are the integer values of Visual Basic's True (-1) and
    ''' False (0), so CShort(True) and CShort(False) give the same two numbers.
    ''' </summary>
    Public Const SET_ATTRIBUTE As Short = -1
    Public Const CLEAR_ATTRIBUTE As Short = 0
    Public Const REMOVE_CAPTION As Short = 4
    Public Const USE_DEFAULT As Short = 0
    ''' <summary>
    ''' DONTUSE_BOLD to DONTUSE_TT are five-bit masks, not single flags: 31 is binary 11111 in bits
    ''' 0 to 4, 992 = 31 × 32 covers bits 5 to 9, 31744 = 31 × 1024 covers bits 10 to 14 and 1015808
    ''' = 31 × 32768 covers bits 15 to 19. The four fields do not overlap, and they match in number
    ''' and order the four Short arguments of MakeRtf2HtmlFlag, whose Integer result is the type
    ''' Rtf2Html takes as its flag.
    ''' </summary>
    Public Const DONTUSE_BOLD As Integer = 31
    Public Const DONTUSE_ITALIC As Integer = 992
    Public Const DONTUSE_UNDER As Integer = 31744
    Public Const DONTUSE_TT As Integer = 1015808
    ''' <summary>
    ''' From here each value is a single power of two, from 1048576 = 2^20 up to DONTUSE_INDENT =
    ''' 2^29, all above the four five-bit fields, so they can be combined with Or and with a value
    ''' built from those fields without touching their bits.
    ''' </summary>
    Public Const DONTUSE_FONTSIZE As Integer = 1048576
    Public Const USE_BIG_SMALL_FOR_FONTSIZE As Integer = 2097152
    Public Const DONTUSE_FONTCOLOR As Integer = 4194304
    Public Const DONTUSE_FONTFACE As Integer = 8388608
    Public Const DONTUSE_ADDRESS As Integer = 16777216
    Public Const DONTUSE_HEADER As Integer = 33554432
    Public Const DONTUSE_PRE As Integer = 67108864
    Public Const DONTUSE_ULIST As Integer = 134217728
    Public Const DONTUSE_OLIST As Integer = 268435456
    Public Const DONTUSE_INDENT As Integer = 536870912
    ''' <summary>
    ''' USE_ULIST_FOR_INDENT is two bits, 805306368 = 536870912 + 268435456, the values of
    ''' DONTUSE_INDENT and DONTUSE_OLIST together, so (flags And USE_ULIST_FOR_INDENT) &lt;&gt; 0 is
    ''' also true when only one of those is set; compare the masked result with the constant itself.
    ''' USE_OLIST_FOR_INDENT is the single bit 2^30.
    ''' </summary>
    Public Const USE_ULIST_FOR_INDENT As Integer = 805306368
    Public Const USE_OLIST_FOR_INDENT As Integer = 1073741824

    ''' <summary>
    ''' Declare statements bind directly to exports of atx45.ocx; with no Ansi, Unicode or Auto
    ''' modifier they marshal String as ANSI. A ByRef parameter lets the library write a value back
    ''' into the caller's variable, while ByVal ones are input only. Paragraph numbers are passed as
    ''' 32-bit Integer and character positions as 16-bit Short, the same split ParCharToOffset uses.
    ''' </summary>
    Public Declare Function FindNextOleObject Lib "atx45.ocx" (ByRef atx As Control, ByRef iPar As Integer, ByRef iChr As Short) As Short

    Public Const STYLE_REFRESH As Short = -2
    Public Const STYLE_CLEARCHARTAG As Short = -1
    Public Const STYLE_DEFAULT As Short = 0
    Public Const STYLE_EM As Short = 1
    Public Const STYLE_STRONG As Short = 2
    Public Const STYLE_CODE As Short = 3
    Public Const STYLE_SAMP As Short = 4
    Public Const STYLE_KBD As Short = 5
    Public Const STYLE_VAR As Short = 6
    Public Const STYLE_DFN As Short = 7
    Public Const STYLE_CITE As Short = 8
    Public Const STYLE_ANCHOR As Short = 9
    Public Const STYLE_HREF As Short = 10
    Public Const STYLE_TT As Short = 11
    Public Const STYLE_BIG As Short = 12
    Public Const STYLE_SMALL As Short = 13
    Public Const STYLE_SUB As Short = 14
    Public Const STYLE_SUP As Short = 15
    Public Const STYLE_IMAGE As Short = 16
    Public Const STYLE_FONTSIZE As Short = 17
    Public Const STYLE_FONTCOLOR As Short = 18
    Public Const STYLE_FONTFACE As Short = 19
    Public Const STYLE_BOLD As Short = 20
    Public Const STYLE_ITALIC As Short = 21
    Public Const STYLE_UNDERLINE As Short = 22
    Public Const STYLE_PARAGRAPH As Short = 23
    Public Const STYLE_PRE As Short = 24
    Public Const STYLE_LISTING As Short = 25
    Public Const STYLE_XMP As Short = 26
    Public Const STYLE_PLAINTEXT As Short = 27
    ''' <summary>
    ''' Heading levels are consecutive, so level n is STYLE_HEADER1 + n - 1; for example level 4
    ''' gives 28 + 3 = 31, which is STYLE_HEADER4.
    ''' </summary>
    Public Const STYLE_HEADER1 As Short = 28
    Public Const STYLE_HEADER2 As Short = 29
    Public Const STYLE_HEADER3 As Short = 30
    Public Const STYLE_HEADER4 As Short = 31
    Public Const STYLE_HEADER5 As Short = 32
    Public Const STYLE_HEADER6 As Short = 33
    Public Const STYLE_ADDRESS As Short = 34
    Public Const STYLE_DL As Short = 35
    Public Const STYLE_ITEM As Short = 36
    Public Const STYLE_HR As Short = 37
    Public Const STYLE_BR As Short = 38
    Public Const STYLE_CENTER As Short = 39
    Public Const STYLE_DIV As Short = 40
    Public Const STYLE_FORM As Short = 41
    Public Const STYLE_INPUT As Short = 42
    Public Const STYLE_SELECT As Short = 43
    Public Const STYLE_TEXTAREA As Short = 44
    Public Const STYLE_BLOCKQUOTE As Short = 45
    Public Const STYLE_OLIST As Short = 46
    Public Const STYLE_ULIST As Short = 47
    Public Const STYLE_MENU As Short = 48
    Public Const STYLE_DIR As Short = 49
    Public Const STYLE_DTERM As Short = 50
    Public Const STYLE_DDEF As Short = 51

    ''' <summary>
    ''' HTML_FORM_BIT is 2^25, the same number as DONTUSE_HEADER above, so it should only be mixed
    ''' with values of its own flag set. The two DONTCARE sentinels differ in type, a Short and a
    ''' String, so each can only stand in where a value of that type is expected.
    ''' </summary>
    Public Const HTML_FORM_BIT As Integer = 33554432
    Public Const HTML_PROP_DONTCARE As Short = -30000
    Public Const HTML_FONT_DONTCARE As String = "HTML_FNT_DONTCARE"

    Public Const STATE_TEXT As Short = 0
    Public Const STATE_TAG As Short = 1
    Public Const STATE_ENTITY As Short = 2
    Public Const STATE_COMMENT As Short = 4
    Public Const STATE_TITLE As Short = 5
    Public Const STATE_END As Short = 6

    ''' <summary>
    ''' Anchor and reference numbers use disjoint ranges: anchors 1 to 999999, local references
    ''' 1000001 to 1999999 above HTML_REF_LOCAL_BASE, global ones 2000000 to 1000000000. For example
    ''' 1000042 lies 42 above the local base and 2000042 lies 42 above the global base, so the range
    ''' alone tells which kind a number is.
    ''' </summary>
    Public Const HTML_ANCHOR_MIN As Short = 1
    Public Const HTML_ANCHOR_MAX As Integer = 999999
    Public Const HTML_REF_LOCAL_BASE As Integer = 1000000
    Public Const HTML_REF_LOCAL_MIN As Integer = 1000001
    Public Const HTML_REF_LOCAL_MAX As Integer = 1999999
    Public Const HTML_REF_GLOBAL_BASE As Integer = 2000000
    Public Const HTML_REF_GLOBAL_MIN As Integer = 2000000
    Public Const HTML_REF_GLOBAL_MAX As Integer = 1000000000

    ''' <summary>
    ''' Success is ERR_NOERRORS = 1, not 0, and the failures are negative, so check a result with =
    ''' ERR_NOERRORS; a return of 0 is neither success nor any named error here.
    ''' </summary>
    Public Const ERR_NOERRORS As Short = 1
    Public Const ERR_ALLOC As Short = -1
    Public Const ERR_NOINPUT As Short = -2
    Public Const ERR_FILEOPEN As Short = -3
    Public Const ERR_INVALIDSTYLE As Short = -4

    Public Const HTML_CURSOR_SET As Short = 0
    Public Const HTML_CURSOR_RIGHT As Short = 1
    Public Const HTML_CURSOR_LEFT As Short = 2

    ''' <summary>
    ''' The HTML_FORMAT_ values are distinct powers of two and can be combined, e.g.
    ''' HTML_FORMAT_BODY Or HTML_FORMAT_HEAD = 6. HTML_FORMAT_NOBLOCKTAG is declared Integer, so any
    ''' expression using it is Integer and needs CShort before it goes into a Short parameter unless
    ''' Option Strict is Off.
    ''' </summary>
    Public Const HTML_FORMAT_NONE As Short = 0
    Public Const HTML_FORMAT_CR As Short = 1
    Public Const HTML_FORMAT_BODY As Short = 2
    Public Const HTML_FORMAT_HEAD As Short = 4
    Public Const HTML_FORMAT_HTML As Short = 8
    Public Const HTML_FORMAT_NOBLOCKTAG As Integer = 16

    ''' <summary>
    ''' OVERWRITE (1024) and ENCOMPASS (512) are separate bits and INSERT is 0, the absence of both;
    ''' CLEAR is -1, which as a Short has every bit set, so Or-ing it with any other value still
    ''' yields -1.
    ''' </summary>
    Public Const HTML_MARK_INSERT As Integer = 0
    Public Const HTML_MARK_OVERWRITE As Integer = 1024
    Public Const HTML_MARK_ENCOMPASS As Integer = 512
    Public Const HTML_MARK_CLEAR As Short = -1

    ''' <summary>
    ''' GetHtmlStyle takes a style name and returns a Short, while GetHtmlStyleName takes a style
    ''' code and passes two strings back through styleBeg and styleEnd; only the first needs the
    ''' control.
    ''' </summary>
    Public Declare Function GetHtmlStyle Lib "atx45.ocx" (ByRef hctl As Control, ByRef styleName As String) As Short
    Public Declare Function GetHtmlStyleName Lib "atx45.ocx" (ByVal style As Short, ByRef styleBeg As String, ByRef styleEnd As String) As Short
    Public Declare Function MoveCursor Lib "atx45.ocx" (ByRef hctl As Control, ByVal where As Short) As Short
    Public Declare Function GetOutHtml Lib "atx45.ocx" (ByRef hctl As Control, ByRef outStr As String, ByVal flag As Short) As Short

    Public Declare Function MarkHtmlTag Lib "atx45.ocx" (ByRef hctl As Control, ByVal style As Short, ByVal flag As Short) As Short
    Public Declare Function HtmlStyleExist Lib "atx45.ocx" (ByRef hctl As Control, ByVal style As Short) As Short
    Public Declare Function GetHtmlListInfo Lib "atx45.ocx" (ByRef hctl As Control, ByRef List As Short, ByRef nest As Short) As Short
    Public Declare Function GetNextHtmlPicture Lib "atx45.ocx" (ByRef hctl As Control, ByRef picName As String, ByRef first As Short) As Short
    Public Declare Function ParseHtmlTag Lib "atx45.ocx" (ByVal tag As String, ByRef AttrName As String, ByRef AttrValue As String, ByVal n As Short) As Short
    ''' <summary>
    ''' SetBodyAttribute and GetBodyAttribute take the same seven arguments in the same order, ByVal
    ''' in the setter and ByRef in the getter, so values read by one can be passed straight to the
    ''' other; colours travel as Integer.
    ''' </summary>
    Public Declare Function SetBodyAttribute Lib "atx45.ocx" (ByRef hctl As Control, ByVal bgImage As String, ByVal bgColor As Integer, ByVal text As Integer, ByVal link As Integer, ByVal alink As Integer, ByVal vlink As Integer) As Short
    Public Declare Function GetBodyAttribute Lib "atx45.ocx" (ByRef hctl As Control, ByRef bgImage As String, ByRef bgColor As Integer, ByRef text As Integer, ByRef link As Integer, ByRef alink As Integer, ByRef vlink As Integer) As Short
    Public Declare Function GetBodyTag Lib "atx45.ocx" (ByRef hctl As Control, ByRef BODY As String) As Short
    Public Declare Function GetAnchorByHTag Lib "atx45.ocx" (ByRef hctl As Control, ByVal htag As Integer, ByRef anchor As String) As Short
    Public Declare Function GetHtmlTitle Lib "atx45.ocx" (ByRef hctl As Control, ByRef title As String) As Short
    Public Declare Function SetHtmlTitle Lib "atx45.ocx" (ByRef hctl As Control, ByVal title As String) As Short
    Public Declare Function AssignHtmlStyle Lib "atx45.ocx" (ByRef hctl As Control, ByVal style As Short, ByVal flag As Short) As Short
    Public Declare Function InsertHtmlTag Lib "atx45.ocx" (ByRef hctl As Control, ByVal htmlTag As String) As Short
    Public Declare Function SetHtmlLeftIndent Lib "atx45.ocx" (ByRef atx As Control, ByVal indent As Short, ByVal isShift As Short) As Short
    Public Declare Function GetHtmlHead Lib "atx45.ocx" (ByRef hctl As Control, ByRef headTag As String, ByVal tagNum As Short) As Short
    Public Declare Function SetHtmlHead Lib "atx45.ocx" (ByRef hctl As Control, ByVal headStr As String) As Short
    Public Declare Function SetHtmlFileName Lib "atx45.ocx" (ByRef hctl As Control, ByVal fName As String) As Short
    Public Declare Function GetDefaultProgram Lib "atx45.ocx" (ByRef fName As String, ByRef progName As String) As Short


    Public Declare Function SetFixWidthFont Lib "atx45.ocx" (ByRef hctl As Control, ByVal FontName As String, ByVal family As Short, ByVal CharSet As Short, ByVal size As Short) As Short
    Public Declare Function SetVarWidthFont Lib "atx45.ocx" (ByRef hctl As Control, ByVal FontName As String, ByVal family As Short, ByVal CharSet As Short, ByVal size As Short) As Short
    ''' <summary>
    ''' These two take a size and a size index respectively, each with the same fontType argument,
    ''' and both return a Short.
    ''' </summary>
    Public Declare Function GetHtmlFontSizeIndex Lib "atx45.ocx" (ByRef atx As Control, ByVal size As Short, ByVal fontType As Short) As Short
    Public Declare Function GetHtmlFontSize Lib "atx45.ocx" (ByRef atx As Control, ByVal sizeIndex As Short, ByVal fontType As Short) As Short
    Public Declare Function GetHtmlFile Lib "atx45.ocx" (ByRef hctl As Control, ByVal file_name As String) As Short
    Public Declare Function GetHtmlStr Lib "atx45.ocx" (ByRef hctl As Control, ByVal html_str As String) As Short
    Public Declare Function HtmlGetChar Lib "atx45.ocx" () As Short
    Public Declare Function HtmlParse Lib "atx45.ocx" (ByRef text As String) As Short

    ''' <summary>
    ''' SetStylePar and GetStylePar carry the same nine paragraph values in the same order, ByVal to
    ''' set and ByRef to get. The font pair is not symmetric: SetStyleFnt takes an Integer color,
    ''' while GetStyleFnt hands back a Short through Color_Index, so a value read cannot be assumed
    ''' to be in the form the setter expects.
    ''' </summary>
    Public Declare Function SetStylePar Lib "atx45.ocx" (ByRef hctl As Control, ByVal style As Short, ByVal fi As Short, ByVal li As Short, ByVal ri As Short, ByVal sb As Short, ByVal sa As Short, ByVal sl As Short, ByVal border As Short, ByVal align As Short) As Short
    Public Declare Function SetStyleFnt Lib "atx45.ocx" (ByRef hctl As Control, ByVal style As Short, ByVal font_name As String, ByVal font_family As Short, ByVal font_charset As Short, ByVal color As Integer, ByVal size As Short, ByVal wid As Short, ByVal Bold As Short, ByVal Italic As Short, ByVal underlined As Short, ByVal strike As Short, ByVal shadow As Short, ByVal subSup As Short) As Short
    Public Declare Function GetStylePar Lib "atx45.ocx" (ByRef hctl As Control, ByVal style As Short, ByRef fi As Short, ByRef li As Short, ByRef ri As Short, ByRef sb As Short, ByRef sa As Short, ByRef sl As Short, ByRef border As Short, ByRef align As Short) As Short
    Public Declare Function GetStyleFnt Lib "atx45.ocx" (ByRef hctl As Control, ByVal style As Short, ByRef font_name As String, ByRef font_family As Short, ByRef font_charset As Short, ByRef Color_Index As Short, ByRef size As Short, ByRef wid As Short, ByRef Bold As Short, ByRef Italic As Short, ByRef underlined As Short, ByRef strike As Short, ByRef shadow As Short, ByRef subSup As Short) As Short


    Public Declare Function Rtf2Html Lib "atx45.ocx" (ByRef hctl As Control, ByVal flag As Integer) As Short
    Public Declare Function MakeRtf2HtmlFlag Lib "atx45.ocx" (ByVal StyleForBold As Short, ByVal StyleForItalic As Short, ByVal StyleForUnder As Short, ByVal StyleForTT As Short) As Integer
    Public Declare Function SetAnchorParam Lib "atx45.ocx" (ByRef atx As Control, ByVal AttrName As String, ByVal AttrValue As String, ByVal cmd As Short) As Short
    Public Declare Function GetAnchorParam Lib "atx45.ocx" (ByRef atx As Control, ByRef AttrName As String, ByRef AttrValue As String, ByVal paramNum As Short) As Short
    Public Declare Function SetHtmlTableParam Lib "atx45.ocx" (ByRef atx As Control, ByVal style As Short, ByVal AttrName As String, ByVal AttrValue As String, ByVal cmd As Short) As Short
    Public Declare Function GetHtmlTableParam Lib "atx45.ocx" (ByRef atx As Control, ByVal style As Short, ByRef AttrName As String, ByRef AttrValue As String, ByVal paramNum As Short) As Short
    Public Declare Function InsertHtmlTableCell Lib "atx45.ocx" (ByRef atx As Control, ByVal nCol As Short, ByVal row As Short, ByVal col As Short, ByVal lastRow As Short) As Short

    Public Const ATX_TABLEBORDER_NONE As Short = 0
    Public Const ATX_TABLEBORDER_TABLE As Short = 1
    Public Const ATX_TABLEBORDER_CELL As Short = 2

    ''' <summary>
    ''' The table exports keep their upper-case export names, so no Alias is needed; counts such as
    ''' RowsToDelete or NumRows are passed as Short, while positions and widths such as Delta, cleft
    ''' or rwidth are Integer.
    ''' </summary>
    Public Declare Function ATX_TABLESTATUS Lib "atx45.ocx" (ByRef hctl As Control, ByVal newstatus As Short) As Short
    Public Declare Function ATX_TABLEPARAGRAPHS Lib "atx45.ocx" (ByRef hctl As Control, ByRef TableRow As Short, ByRef TableCol As Short, ByRef TableCellRow As Short) As Short
    Public Declare Function ATX_INSERTTABLE Lib "atx45.ocx" (ByRef hctl As Control, ByVal Rows As Short, ByVal Columns As Short) As Short
    Public Declare Function ATX_CONVERTTOTABLE Lib "atx45.ocx" (ByRef hctl As Control) As Short
    Public Declare Function ATX_TABLEBORDER Lib "atx45.ocx" (ByRef hctl As Control, ByVal border As Short) As Short
    Public Declare Function ATX_DELETETABLEROW Lib "atx45.ocx" (ByRef hctl As Control) As Short
    Public Declare Function ATX_DELETETABLECELL Lib "atx45.ocx" (ByRef hctl As Control) As Short
    Public Declare Function ATX_DELETETABLECOL Lib "atx45.ocx" (ByRef hctl As Control, ByVal RowsToDelete As Short) As Short
    Public Declare Function ATX_TABLEROWS Lib "atx45.ocx" (ByRef hctl As Control) As Short
    Public Declare Function ATX_MERGETABLECELL Lib "atx45.ocx" (ByRef hctl As Control, ByVal RowsToMerge As Short) As Short
    Public Declare Function ATX_SPLITTABLECELL Lib "atx45.ocx" (ByRef hctl As Control, ByVal n As Short) As Short
    Public Declare Function ATX_INSERTTABLEROW Lib "atx45.ocx" (ByRef hctl As Control) As Short
    Public Declare Function ATX_CHANGETABLEBOUND Lib "atx45.ocx" (ByRef hctl As Control, ByVal BoundNom As Short, ByVal NumRows As Short, ByVal Delta As Integer) As Short

    Public Declare Function ATX_GETSELCELLSBOUNDS Lib "atx45.ocx" (ByRef hctl As Control, ByRef Col1Nom As Short, ByRef Col2Nom As Short, ByRef LBoundPoz As Integer, ByRef RBoundPoz As Integer) As Short
    Public Declare Function ATX_GETCURCELLINFO Lib "atx45.ocx" (ByRef hctl As Control, ByRef rnom As Short, ByRef cnom As Short, ByRef pnum As Integer, ByRef cleft As Integer, ByRef cwidth As Integer) As Short
    Public Declare Function ATX_GETCURROWINFO Lib "atx45.ocx" (ByRef hctl As Control, ByRef rnom As Short, ByRef cnum As Short, ByRef rleft As Integer, ByRef rwidth As Integer) As Short
    Public Declare Function ATX_GETCURTABLEINFO Lib "atx45.ocx" (ByRef hctl As Control, ByRef tnom As Short, ByRef rnum As Short, ByRef tleft As Integer, ByRef twidth As Integer) As Short
    Public Declare Function ATX_SETCURTABLE Lib "atx45.ocx" (ByRef hctl As Control, ByVal tnom As Short, ByVal endFlag As Short, ByVal selectFlag As Short) As Short
    Public Declare Function ATX_SETCURTABLEROW Lib "atx45.ocx" (ByRef hctl As Control, ByVal rnom As Short, ByVal endFlag As Short, ByVal selectFlag As Short) As Short
    Public Declare Function ATX_SETCURTABLEROWCELL Lib "atx45.ocx" (ByRef hctl As Control, ByVal cnom As Short, ByVal endFlag As Short, ByVal selectFlag As Short) As Short
    Public Declare Function ATX_SETCURROWH Lib "atx45.ocx" (ByRef hctl As Control, ByVal NumRows As Short, ByVal RH As Integer) As Short
    Public Declare Function ATX_GETCURROWH Lib "atx45.ocx" (ByRef hctl As Control, ByRef RH As Integer) As Short
    ''' <summary>
    ''' These two return a String straight from the native call, unlike GetHtmlTitle and similar
    ''' getters, which fill a ByRef argument.
    ''' </summary>
    Public Declare Function ATX_GetCurrentLineText Lib "atx45.ocx" (ByRef hctl As Control) As String
    Public Declare Function ATX_GetHiddenText Lib "atx45.ocx" (ByRef hctl As Control) As String

    Public Declare Function ENABLEDRAGDROP Lib "atx45.ocx" (ByRef hctl As Control, ByVal dragflag As Short) As Short
    Public Declare Function ParCharToOffset Lib "atx45.ocx" (ByRef hctl As Control, ByVal lparag As Integer, ByVal ichar As Short) As Integer
    Public Declare Function ATX_COLOR_CONTROL Lib "atx45.ocx" (ByRef hctl As Control, ByVal flag As Short) As Short
    Public Declare Function ATX_GETLoadedRTFFT Lib "atx45.ocx" (ByRef hctl As Control) As String
    Public Declare Function ATX_SETFontAdjustMethod Lib "atx45.ocx" (ByRef hctl As Control, ByVal am As Short) As Short

    Public Declare Sub SET_FontColor Lib "atx45.ocx" (ByRef hctl As Control, ByVal ColorIndex As Short, ByVal color As Integer)
    Public Declare Function GET_FontColor Lib "atx45.ocx" (ByRef hctl As Control, ByVal ColorIndex As Short) As Integer

    Public Declare Function ATX_SETWRITEPROTECT Lib "atx45.ocx" (ByRef hctl As Control, ByVal wp As Short) As Short

    'ATX OLE
    Public Declare Function IS_FILELOADABLE Lib "atx32ole.dll" (ByVal FileName As String) As Short
    ''' <summary>
    ''' These entries, like IS_FILELOADABLE just above, bind to atx32ole.dll rather than atx45.ocx.
    ''' A Declare entry point is resolved on its first call, so a missing library or export shows up
    ''' as an exception at that call, not at program start.
    ''' </summary>
    Public Declare Function GET_EXTASS Lib "atx32ole.dll" (ByVal Extension As String) As String
    Public Declare Function GET_ASSEXTENSIONS Lib "atx32ole.dll" (ByVal nom As Short, ByRef Extensions As String) As String
    Public Declare Function GET_KEYFIRSTLEVELVALUE Lib "atx32ole.dll" (ByVal regKey As String) As String
    Public Declare Function GET_LASTFIRSTLEVELVALUE Lib "atx32ole.dll" () As String
    Public Declare Function IS_OLESERVER Lib "atx32ole.dll" (ByVal ServName As String, ByRef servFile As String) As Short
    Public Declare Function GET_OLESERVERNAME Lib "atx32ole.dll" (ByVal ServNom As Short, ByRef ServName As String) As String
    Public Declare Function GET_REGISTRYRECORD Lib "atx32ole.dll" (ByVal RegRecNom As Integer, ByRef RegRecValue As String) As String
    Public Declare Sub SET_OBJECTHOSTNAME Lib "atx32ole.dll" (ByVal NewName As String)
    Public Declare Sub ATX_USERCHANGE Lib "atx45.ocx" (ByRef alltext As Control, ByVal Param1 As Integer, ByVal Param2 As Integer)
    Public Declare Function ATX_ATXOLELOADED Lib "atx45.ocx" () As Short
    Public Declare Function GET_FONTSIZE Lib "atx45.ocx" (ByVal fontNom As Short, ByVal FntName As String) As Short
    Public Declare Function GET_FONTNAME Lib "atx45.ocx" (ByVal fontNom As Short) As String

    Public Declare Sub ATX_TOUPPER Lib "atx45.ocx" (ByRef alltext As Control)
    Public Declare Sub ATX_TOLOWER Lib "atx45.ocx" (ByRef alltext As Control)

    ''' <summary>
    ''' Print results use 0 for success and 101 to 113 for failures, unlike the HTML calls above
    ''' where ERR_NOERRORS = 1 means success; 111 and 112 have no name here.
    ''' </summary>
    Public Const ATX_PRINT_OK As Short = 0
    Public Const ATX_PRINT_ERR_NODEFPRINTER As Short = 101
    Public Const ATX_PRINT_ERR_NOSUPPORTPRINTER As Short = 102
    Public Const ATX_PRINT_ERR_INVALIDARGS As Short = 103
    Public Const ATX_PRINT_ERR_NOROOM As Short = 104
    Public Const ATX_PRINT_ERR_PRINTERROR As Short = 105
    Public Const ATX_PRINT_ERR_NOPRINTSTART As Short = 106
    Public Const ATX_PRINT_ERR_INVALIDSCALE As Short = 107
    Public Const ATX_PRINT_ERR_INVALPARAGRAPHRANGE As Short = 108
    Public Const ATX_PRINT_ERR_REGIONTOOSMALL As Short = 109
    Public Const ATX_PRINT_ERR_CANCEL As Short = 110
    Public Const ATX_PRINT_ERR_FATAL As Short = 113
    ''' <summary>
    ''' The two print flags are separate bits, 1 and 2, so both can be given together as 3 in a
    ''' Short flags argument.
    ''' </summary>
    Public Const ATX_PRINT_BACKPICTURE As Short = 1
    Public Const ATX_PRINTOLD_NODIALOG As Short = 2

    Public Declare Function ATX_GETPAGE_EXTPARAM Lib "atx45.ocx" (ByVal hdc As Integer, ByRef pagew As Integer, ByRef pageh As Integer, ByRef printw As Integer, ByRef printh As Integer, ByRef offx As Integer, ByRef offy As Integer) As Short

    Public Declare Function ATX_PRINT_START Lib "atx45.ocx" (ByVal FormWnd As Integer, ByVal hdc As Integer, ByVal log_n As Short, ByVal rel_n As Short) As Short
    Public Declare Sub ATX_PRINT_FINISH Lib "atx45.ocx" ()
    Public Declare Sub ATX_PRINT_TITLE Lib "atx45.ocx" (ByVal TitleString As String)
    ''' <summary>
    ''' StartTop is ByRef in ATX_PRINT and ATX_PRINT_REGION, so the library may change the caller's
    ''' variable; pass a variable and read it after the call, because an expression passed there
    ''' goes through a temporary and any value written back is lost.
    ''' </summary>
    Public Declare Function ATX_PRINT Lib "atx45.ocx" (ByRef alltext As Control, ByRef StartTop As Integer, ByVal Top_Indent As Integer, ByVal TextOnPageY As Integer, ByVal LeftIndent As Integer, ByVal DocWidth As Integer, ByVal ParFrom As Integer, ByVal ParTo As Integer, ByVal flags As Short) As Short
    Public Declare Function ATX_PRINT_REGION Lib "atx45.ocx" (ByRef alltext As Control, ByRef StartTop As Integer, ByVal TextOnPageY As Integer, ByVal LeftIndent As Integer, ByVal DocWidth As Integer, ByVal ParFrom As Integer, ByVal ParTo As Integer, ByVal flags As Short) As Short
    ''' <summary>
    ''' PRINT_ATEXT's paragraph bounds are Short and so stop at 32767, whereas ATX_PRINT and
    ''' ATX_PRINT_REGION take them as Integer; PRINT_ATEXTPAGES selects what to print by a pages
    ''' string instead.
    ''' </summary>
    Public Declare Function PRINT_ATEXTPAGES Lib "atx45.ocx" (ByRef alltext As Control, ByVal ptop As Integer, ByVal pbottom As Integer, ByVal pleft As Integer, ByVal pwidth As Integer, ByVal pages As String, ByVal flags As Short) As Short
    Public Declare Function PRINT_ATEXT Lib "atx45.ocx" (ByRef alltext As Control, ByVal ptop As Integer, ByVal pbottom As Integer, ByVal pleft As Integer, ByVal pwidth As Integer, ByVal start_par As Short, ByVal end_par As Short, ByVal flags As Short) As Short

    ''' <summary>
    ''' The parameter type codes run 1 to 13 with no 0, so the Type field of a freshly declared
    ''' ATXOBJ_PARAMTYPE, which starts at 0, matches none of them until a call fills it.
    ''' </summary>
    Public Const ATXOBJ_PARAMTYPE_STRING As Short = 1
    Public Const ATXOBJ_PARAMTYPE_LONG As Short = 2
    Public Const ATXOBJ_PARAMTYPE_DOUBLE As Short = 3
    Public Const ATXOBJ_PARAMTYPE_BOOL As Short = 4
    Public Const ATXOBJ_PARAMTYPE_ENUM As Short = 5
    Public Const ATXOBJ_PARAMTYPE_COLOR As Short = 6
    Public Const ATXOBJ_PARAMTYPE_DISK As Short = 7
    Public Const ATXOBJ_PARAMTYPE_DIRECTORY As Short = 8
    Public Const ATXOBJ_PARAMTYPE_FILE As Short = 9
    Public Const ATXOBJ_PARAMTYPE_FIELD As Short = 10
    Public Const ATXOBJ_PARAMTYPE_FONT As Short = 11
    Public Const ATXOBJ_PARAMTYPE_LIST As Short = 12
    Public Const ATXOBJ_PARAMTYPE_PICTURE As Short = 13

    Public Declare Function ATX_REGNEWEXTERN Lib "atx45.ocx" (ByVal noMsg As Short, ByVal lpstrModule As String) As Short
    Public Declare Function ATX_GETEXTOBJPTR Lib "atx45.ocx" (ByRef alltext As Control) As Integer
    Public Declare Function ATX_GETOBJ_NAMES Lib "atx45.ocx" (ByRef alltext As Control, ByVal module_Renamed As String, ByRef names As String) As Short
    ''' <summary>
    ''' ATX_GETOBJ_PARAMTYPE and COPY_ATX_PARAMTYPE receive the structure ByRef, so they can write
    ''' its fields back into the caller's copy.
    ''' </summary>
    Public Declare Function ATX_GETOBJ_PARAMTYPE Lib "atx45.ocx" (ByRef alltext As Control, ByVal module_Renamed As String, ByVal parName As String, ByRef paramtype As ATXOBJ_PARAMTYPE) As Short
    Public Declare Sub COPY_ATX_PARAMTYPE Lib "atx45.ocx" (ByRef aopt As ATXOBJ_PARAMTYPE, ByVal l As Integer)

    ''' <summary>
    ''' Dim inside a Structure declares a Public field. Type is an Integer, so comparing it with the
    ''' Short ATXOBJ_PARAMTYPE_ codes widens the constant and needs no cast.
    ''' </summary>
    Public Structure ATXOBJ_PARAMTYPE
        Dim Type As Integer
        Dim ndx As Integer
        Dim param_option As String
    End Structure

    ''' <summary>
    ''' Three 32-bit Integer fields in declaration order; this is the layout the native save and
    ''' restore calls see through SaveCursorBuf.
    ''' </summary>
    Public Structure AtxTextCursor
        Dim iPrg As Integer
        Dim iChr As Integer
        Dim wordptr As Integer
    End Structure

    ''' <summary>
    ''' Four AtxTextCursor values nested inline, twelve Integers in all, passed as one block to
    ''' ATX_SAVECURSOR and ATX_RESTORECURSOR.
    ''' </summary>
    Public Structure SaveCursorBuf
        Dim BlkBegin As AtxTextCursor
        Dim BlkEnd As AtxTextCursor
        Dim BlkFix As AtxTextCursor
        Dim BlkCursor As AtxTextCursor
    End Structure

    ''' <summary>
    ''' Both take the same SaveCursorBuf ByRef, so a buffer filled by ATX_SAVECURSOR can be kept and
    ''' later handed unchanged to ATX_RESTORECURSOR on the same control.
    ''' </summary>
    Public Declare Function ATX_SAVECURSOR Lib "atx45.ocx" (ByRef alltext As Control, ByRef SaveBuf As SaveCursorBuf) As Short
    Public Declare Function ATX_RESTORECURSOR Lib "atx45.ocx" (ByRef alltext As Control, ByRef SaveBuf As SaveCursorBuf) As Short
    ''' <summary>
    ''' The hls value comes back ByRef from ATX_GETRTFLSTR and ATX_GETOLERTFLSTR and goes in ByVal
    ''' to ATX_SETRTFLSTR, always as an Integer.
    ''' </summary>
    Public Declare Function ATX_GETRTFLSTR Lib "atx45.ocx" (ByRef alltext As Control, ByVal PropFlag As Short, ByVal RtfFlag As Short, ByRef hls As Integer) As Short
    Public Declare Function ATX_SETRTFLSTR Lib "atx45.ocx" (ByRef alltext As Control, ByVal PropFlag As Short, ByVal RtfFlag As Short, ByVal hls As Integer) As Short
    Public Declare Function ATX_GETOLERTFLSTR Lib "atx45.ocx" (ByRef alltext As Control, ByRef OleServer As String, ByRef hls As Integer) As Short

    Public Declare Function FIND_HTAG Lib "atx45.ocx" (ByRef alltext As Control, ByVal htag As Integer, ByVal skipcount As Integer) As Integer
    Public Declare Function FIND_NTAG Lib "atx45.ocx" (ByRef alltext As Control, ByVal ntag As Integer, ByVal skipcount As Integer) As Integer
    Public Declare Function FIND_PTAG Lib "atx45.ocx" (ByRef alltext As Control, ByVal ptag As Integer, ByVal skipcount As Integer) As Integer
    Public Declare Function GET_OLESERV Lib "atx45.ocx" (ByVal ne As Short) As String
    ''' <summary>
    ''' Alias maps these mixed-case VB names to the upper-case exports ATX_CURTOXY and ATX_XYTOCUR;
    ''' the two calls move between a paragraph and character position and X/Y coordinates in
    ''' opposite directions, ByVal in one and ByRef in the other.
    ''' </summary>
    Public Declare Function ATX_CurToXY Lib "atx45.ocx" Alias "ATX_CURTOXY" (ByRef alltext As Control, ByVal p As Integer, ByVal c As Short, ByRef x1 As Integer, ByRef y1 As Integer) As Short
    Public Declare Function ATX_XYToCur Lib "atx45.ocx" Alias "ATX_XYTOCUR" (ByRef alltext As Control, ByVal x As Integer, ByVal y As Integer, ByRef p As Integer, ByRef c As Short) As Short

    'editor
    Public Declare Function FontTablePut Lib "atx45.ocx" (ByRef alltext As Control, ByVal num As Short, ByVal fam As Short, ByVal CharSet As Short, ByVal FntName As String, ByVal h As Short, ByVal FntWidth As Short, ByVal Bold As Short, ByVal Italic As Short, ByVal Underline As Short, ByVal StrikeOut As Short, ByVal shadow As Short, ByVal subSup As Short) As Short
    ''' <summary>
    ''' FontTableGet mirrors FontTablePut parameter for parameter, ByRef instead of ByVal, so an
    ''' entry read under one num can be written back under the same num after changing a single
    ''' field.
    ''' </summary>
    Public Declare Function FontTableGet Lib "atx45.ocx" (ByRef alltext As Control, ByVal num As Short, ByRef fam As Short, ByRef CharSet As Short, ByRef FntName As String, ByRef h As Short, ByRef FntWidth As Short, ByRef Bold As Short, ByRef Italic As Short, ByRef Underline As Short, ByRef StrikeOut As Short, ByRef shadow As Short, ByRef subSup As Short) As Short
    ''' <summary>
    ''' make_shadow, make_underline and MAKE_BORDER each take separate parts and return one value,
    ''' while get_shadow, get_underline and GET_BORDER take such a value and pass the parts back
    ''' ByRef in the same order; shadow and underline values are Short, borders Integer.
    ''' </summary>
    Public Declare Function make_shadow Lib "atx45.ocx" Alias "MAKE_SHADOW" (ByVal delt1 As Short, ByVal delt2 As Short, ByVal color1 As Short, ByVal color2 As Short) As Short
    Public Declare Sub get_shadow Lib "atx45.ocx" Alias "GET_SHADOW" (ByVal shadow As Short, ByRef delt1 As Short, ByRef delt2 As Short, ByRef color1 As Short, ByRef color2 As Short)
    Public Declare Function Color_Index Lib "atx45.ocx" Alias "COLOR_INDEX" (ByVal rgb_color As Integer) As Short
    Public Declare Function make_underline Lib "atx45.ocx" Alias "MAKE_UNDERLINE" (ByVal shape As Short, ByVal dblflag As Short, ByVal ncolor As Short) As Short
    Public Declare Sub get_underline Lib "atx45.ocx" Alias "GET_UNDERLINE" (ByVal underval As Short, ByRef shape As Short, ByRef dblflag As Short, ByRef ncolor As Short)
    Public Declare Function MAKE_BORDER Lib "atx45.ocx" (ByVal side As Short, ByVal shape As Short, ByVal shadow As Short) As Integer
    Public Declare Sub GET_BORDER Lib "atx45.ocx" (ByVal border As Integer, ByRef side As Short, ByRef shape As Short, ByRef shadow As Short)
    Public Declare Sub get_pardet Lib "atx45.ocx" Alias "GET_PARDET" (ByRef alltext As Control, ByVal paragraph As Integer, ByRef Top As Integer, ByRef height As Integer, ByRef FirstLineIndent As Integer, ByRef LineSpace As Integer, ByRef SpaceAfter As Integer, ByRef SpaceBefore As Integer)
    Public Declare Sub get_linetopheight Lib "atx45.ocx" Alias "GET_LINETOPHEIGHT" (ByRef alltext As Control, ByVal paragraph As Integer, ByVal linenum As Integer, ByRef Top As Integer, ByRef height As Integer)
    ''' <summary>
    ''' find_phraseEX extends find_phrase with the SearchFont arguments and reports FoundPos and
    ''' FoundLen through ByRef Integers; both return an Integer.
    ''' </summary>
    Public Declare Function find_phrase Lib "atx45.ocx" (ByRef alltext As Control, ByVal What As String, ByVal Direction As Integer, ByVal CaseSensitive As Integer) As Integer
    Public Declare Function find_phraseEX Lib "atx45.ocx" (ByRef alltext As Control, ByVal What As String, ByVal Direction As Integer, ByVal CaseSensitive As Integer, ByVal SearchFontName As String, ByVal SearchFontHt As Integer, ByVal SearchFontWd As Integer, ByVal SearchFontBl As Integer, ByVal SearchFontIt As Integer, ByVal SearchFontUl As Integer, ByVal SearchFontSt As Integer, ByVal SearchFontSh As Integer, ByVal SearchFontSu As Integer, ByVal SearchFontCol As Integer, ByVal SearchFontHi As Integer, ByVal SearchFontTag As Integer, ByRef FoundPos As Integer, ByRef FoundLen As Integer) As Integer
    ''' <summary>
    ''' Unlike SetFixWidthFont, set_font takes the font name and both Short values ByRef, so the
    ''' library can change the caller's variables.
    ''' </summary>
    Public Declare Sub set_font Lib "atx45.ocx" Alias "SET_FONT" (ByRef alltext As Control, ByRef FontName As String, ByRef FontSharSet As Short, ByRef FontFamily As Short)

    ''' <summary>
    ''' Each event code n has a mask equal to 2^(n - 1): ATXTAG_CHANGED = 1 pairs with mask 1,
    ''' ATXCURSORLOCATION_CHANGED = 5 with 16, and ATXCHANGED_CHANGED = 18 with 131072. The masks
    ''' are distinct bits, so several can be Or-ed into one Integer and tested with And.
    ''' </summary>
    Public Const ATXTAG_CHANGED As Short = 1
    Public Const ATXMOUSE_CHANGED As Short = 2
    Public Const ATXFONT_CHANGED As Short = 3
    Public Const ATXCOLOR_CHANGED As Short = 4
    Public Const ATXCURSORLOCATION_CHANGED As Short = 5
    Public Const ATXSELECTION_CHANGED As Short = 6
    Public Const ATXLOCATIONX_CHANGED As Short = 7
    Public Const ATXLOCATIONY_CHANGED As Short = 8
    Public Const ATXSELPARAGS_CHANGED As Short = 9
    Public Const ATXPARALIGNMENT_CHANGED As Short = 10
    Public Const ATXMARGINX_CHANGED As Short = 11
    Public Const ATXSCROLLH_CHANGED As Short = 12
    Public Const ATXSCROLLV_CHANGED As Short = 13
    Public Const ATXPAGE_CHANGED As Short = 14
    Public Const ATXPAGELINE_CHANGED As Short = 15
    Public Const ATXLINE_CHANGED As Short = 16
    Public Const ATXFORMATED_CHANGED As Short = 17
    Public Const ATXCHANGED_CHANGED As Short = 18
    ''' <summary>
    ''' ATXCHANGED_USER and its mask both equal Integer.MinValue, the sign bit of a 32-bit Integer,
    ''' so any mask containing it is negative.
    ''' </summary>
    Public Const ATXCHANGED_USER As Integer = -2147483648

    Public Const ATXTAG_CHANGED_MASK As Integer = 1
    Public Const ATXMOUSE_CHANGED_MASK As Integer = 2
    Public Const ATXFONT_CHANGED_MASK As Integer = 4
    Public Const ATXCOLOR_CHANGED_MASK As Integer = 8
    Public Const ATXCURSORLOCATION_CHANGED_MASK As Integer = 16
    Public Const ATXSELECTION_CHANGED_MASK As Integer = 32
    Public Const ATXLOCATIONX_CHANGED_MASK As Integer = 64
    Public Const ATXLOCATIONY_CHANGED_MASK As Integer = 128
    Public Const ATXSELPARAGS_CHANGED_MASK As Integer = 256
    Public Const ATXPARALIGNMENT_CHANGED_MASK As Integer = 512
    Public Const ATXMARGINX_CHANGED_MASK As Integer = 1024
    Public Const ATXSCROLLH_CHANGED_MASK As Integer = 2048
    Public Const ATXSCROLLV_CHANGED_MASK As Integer = 4096
    Public Const ATXPAGE_CHANGED_MASK As Integer = 8192
    Public Const ATXPAGELINE_CHANGED_MASK As Integer = 16384
    Public Const ATXLINE_CHANGED_MASK As Integer = 32768
    Public Const ATXFORMATED_CHANGED_MASK As Integer = 65536
    Public Const ATXCHANGED_CHANGED_MASK As Integer = 131072
    Public Const ATXCHANGED_USER_MASK As Integer = -2147483648

    Public Const ATXLEFTSHIFT As Short = 3

    Public Const ATX_UNDO_RESET As Short = 0
    Public Const ATX_UNDO_STEP As Short = 1

    Public Const ATX_HEADER_SIMPLE As Short = 0
    Public Const ATX_HEADER_LEFT As Short = 1
    Public Const ATX_HEADER_RIGHT As Short = 2
    Public Const ATX_HEADER_FIRST As Short = 3
    Public Const ATX_FOOTER_SIMPLE As Short = 0
    Public Const ATX_FOOTER_LEFT As Short = 1
    Public Const ATX_FOOTER_RIGHT As Short = 2
    Public Const ATX_FOOTER_FIRST As Short = 3

    Public Const ATX_MAXNEWHTAG As Integer = 64000
    Public Const ATX_MAXMOUSEHPOINTER As Short = 14

    ''' <summary>
    ''' ATX_TAG_UNDEFINED is Integer.MinValue declared as Double; comparing it with an Integer tag
    ''' widens the tag to Double, which is exact for every Integer.
    ''' </summary>
    Public Const ATX_TAG_UNDEFINED As Double = -2147483648.0R
    Public Const ATX_VERB_UNDEFINED As Short = -32000
    ''' <summary>
    ''' ATX_MAXCHARS (30000) is the character position enr_atx assigns to CurChar; the 32000 limits
    ''' stay under Short.MaxValue, 32767.
    ''' </summary>
    Public Const ATX_MAXPARAG As Integer = 1000000
    Public Const ATX_MAXCHARS As Short = 30000
    Public Const ATX_MINTEXTWIDTH As Short = 40
    Public Const ATX_MAXTEXTWIDTH As Short = 32000
    Public Const ATX_MAXTEXTHEIGTH As Integer = 2000000000
    Public Const ATX_MINTABSET As Short = 16
    Public Const ATX_MAXTABSET As Short = 10000
    Public Const ATX_MAXFONTSIZE As Short = 32000
    Public Const ATX_MAXSPACING As Short = 32000

    Public Const ATX_NOMEM As Short = 15001
    Public Const ATX_NOGDIMEM As Short = 15002
    Public Const ATX_BADGDIHANDLE As Short = 15003
    Public Const ATX_TOOMANY_PARS As Short = 15101
    Public Const ATX_TOOMANY_CHARS As Short = 15102
    Public Const ATX_TOOMANY_LINES As Short = 15103
    Public Const ATX_TOOMANY_WORDS As Short = 15104
    Public Const ATX_TOOMANY_FONTS As Short = 15105

    Public Const ATX_UNDEFINED As Short = -4096
    Public Const ATX_PAR_UNDEFINED As Short = -32000

    Public Const ATX_DEFAULT As Short = 0


    ''' <summary>
    ''' enr_atx switches between ATX_PROTECT_SCREEN and ATX_PROTECT_CHANGES; CHANGES is -1, the
    ''' value of True, while KEYBOARD and SCREEN are 1 and 2.
    ''' </summary>
    Public Const ATX_PROTECT_NONE As Short = 0
    Public Const ATX_PROTECT_CHANGES As Short = -1
    Public Const ATX_PROTECT_KEYBOARD As Short = 1
    Public Const ATX_PROTECT_SCREEN As Short = 2

    Public Const ATX_DONTCARE As Short = 0
    Public Const ATX_ROMAN As Short = 1
    Public Const ATX_SWISS As Short = 2
    Public Const ATX_MODERN As Short = 3
    Public Const ATX_SCRIPT As Short = 4
    Public Const ATX_DECORATIVE As Short = 5

    ''' <summary>
    ''' These charset numbers are the same as the Windows GDI charset identifiers, from ANSI_CHARSET
    ''' = 0 to OEM_CHARSET = 255.
    ''' </summary>
    Public Const ATX_ANSI_CHARSET As Short = 0
    Public Const ATX_DEFAULT_CHARSET As Short = 1
    Public Const ATX_SYMBOL_CHARSET As Short = 2
    Public Const ATX_SHIFTJIS_CHARSET As Short = 128
    Public Const ATX_HANGEUL_CHARSET As Short = 129
    Public Const ATX_CHINESEBIG5_CHARSET As Short = 136
    Public Const ATX_OEM_CHARSET As Short = 255

    Public Const ATX_LEFT As Short = 0
    Public Const ATX_RIGHT As Short = 1
    Public Const ATX_CENTERED As Short = 2
    Public Const ATX_JUSTIFIED As Short = 3

    ''' <summary>
    ''' The sixteen colour indexes follow a bit pattern: 1 adds blue, 2 green, 4 red and 8 the light
    ''' variant, so ATX_Cyan = 1 + 2 = 3, ATX_Yellow = 2 + 4 = 6 and ATX_LT_Red = 8 + 4 = 12.
    ''' ATX_Color_Undefined = 16 lies just past the last index, 15.
    ''' </summary>
    Public Const ATX_Black As Short = 0
    Public Const ATX_Blue As Short = 1
    Public Const ATX_Green As Short = 2
    Public Const ATX_Cyan As Short = 3
    Public Const ATX_Red As Short = 4
    Public Const ATX_Magenta As Short = 5
    Public Const ATX_Yellow As Short = 6
    Public Const ATX_White As Short = 7
    Public Const ATX_Gray As Short = 8
    Public Const ATX_LT_Blue As Short = 9
    Public Const ATX_LT_Green As Short = 10
    Public Const ATX_LT_Cyan As Short = 11
    Public Const ATX_LT_Red As Short = 12
    Public Const ATX_LT_Magenta As Short = 13
    Public Const ATX_LT_Yellow As Short = 14
    Public Const ATX_LT_White As Short = 15
    Public Const ATX_Color_Undefined As Short = 16

    ''' <summary>
    ''' ATX_SINGLE and ATX_DOUBLE form a separate 0/1 pair that reuses the numbers of ATX_NONE and
    ''' ATX_SOLID, so a value alone does not say which group it came from.
    ''' </summary>
    Public Const ATX_NONE As Short = 0
    Public Const ATX_SOLID As Short = 1
    Public Const ATX_DASH As Short = 2
    Public Const ATX_DOT As Short = 3
    Public Const ATX_DASHDOT As Short = 4
    Public Const ATX_DASHDOTDOT As Short = 5
    Public Const ATX_DOUBLE As Short = 1
    Public Const ATX_SINGLE As Short = 0

    Public Const ATX_Transparent As Short = 0
    Public Const ATX_Opaque As Short = 1

    Public Const ATX_FORMAT_TEXT As Short = 0
    Public Const ATX_FORMAT_S As Short = 1
    Public Const ATX_FORMAT_F As Short = 2
    Public Const ATX_FORMAT_RTF As Short = 3
    Public Const ATX_FORMAT_FLX As Short = 4
    Public Const ATX_FORMAT_USER As Short = 4

    Public Const ATX_IO_COMPLETED As Short = 0
    Public Const ATX_IO_FAST As Short = 1
    Public Const ATX_IO_STANDARD As Short = 2
    Public Const ATX_IO_LOWLEVEL As Short = 3

    ''' <summary>
    ''' These masks are one bit each, 1 to 64; FULLRTF_MASK = &amp;H3F = 63 is the sum of the first
    ''' six, ATX_FNTTBL_MASK to ATX_HDRFTR_MASK, and leaves out ATX_NOCR_MASK = 64.
    ''' </summary>
    Public Const ATX_FNTTBL_MASK As Short = 1
    Public Const ATX_CLRTBL_MASK As Short = 2
    Public Const ATX_PRGSET_MASK As Short = 4
    Public Const ATX_OLEOBJ_MASK As Short = 8
    Public Const ATX_RTFSTD_MASK As Short = 16
    Public Const ATX_HDRFTR_MASK As Short = 32
    Public Const ATX_NOCR_MASK As Short = 64

    ''' <summary>
    ''' ATXS_MASK and ATXF_MASK reuse the numbers 4 and 8 of ATX_PRGSET_MASK and ATX_OLEOBJ_MASK.
    ''' </summary>
    Public Const ATXS_MASK As Short = &H4
    Public Const ATXF_MASK As Short = &H8
    Public Const FULLRTF_MASK As Integer = &H3F

    Public Const ATX_TAB_UNDEFINED As Short = -32000
    Public Const ATX_TAB_MIN_PIX As Short = 16
    Public Const ATX_TAB_LEFT As Short = 0
    Public Const ATX_TAB_CENTERED As Short = 1
    ''' <summary>
    ''' ATX_TAB_CENTRED is an alternate spelling bound to ATX_TAB_CENTERED, so both hold 1.
    ''' </summary>
    Public Const ATX_TAB_CENTRED As Short = ATX_TAB_CENTERED
    Public Const ATX_TAB_RIGHT As Short = 2

    ''' <summary>
    ''' Border sides are bits, so they combine: ATX_BORDER_BOX = &amp;HF = 1 + 2 + 4 + 8 covers all
    ''' four sides, and left plus top is 5.
    ''' </summary>
    Public Const ATX_BORDER_NONE As Short = 0
    Public Const ATX_BORDER_LEFT As Short = 1
    Public Const ATX_BORDER_RIGHT As Short = 2
    Public Const ATX_BORDER_TOP As Short = 4
    Public Const ATX_BORDER_BOTTOM As Short = 8
    Public Const ATX_BORDER_BOX As Short = &HF
    Public Const ATX_BORDER_LINE_STANDARD As Short = 0
    Public Const ATX_BORDER_LINE_THICK As Short = 1
    Public Const ATX_BORDER_LINE_DOUBLE As Short = 2
    Public Const ATX_BORDER_NOTSHADOWED As Short = 0
    Public Const ATX_BORDER_SHADOWED As Short = 1

    Public Const ATX_CUT As Short = 1
    Public Const ATX_COPY As Short = 2
    Public Const ATX_PASTE As Short = 3

    '///////////////////////////////////////////////
    'Map Teltarex pour compatibilite vieux code.
    Public Sub debut_atx(ByRef Texte As AxATX45Lib.AxATX45)
        ' Moves the cursor to the start of the text. CurPar is set before CurChar so that
        ' character position 0 applies to paragraph 0, the first one.
        Texte.CurPar = 0
        Texte.CurChar = 0
    End Sub
    ''' <summary>
    ''' Writes t over the current selection, then leaves the cursor at the end of the second-to-last
    ''' paragraph. The caller's string is emptied through ByRef, so a buffer can be filled and
    ''' flushed repeatedly, and the control ends under ATX_PROTECT_CHANGES whatever its protection
    ''' was on entry.
    ''' </summary>
    Public Sub enr_atx(ByRef t As String, ByRef Texte As AxATX45Lib.AxATX45)
        ' Protection is switched to ATX_PROTECT_SCREEN before SelText is assigned and set to
        ' ATX_PROTECT_CHANGES only after the cursor has moved, so the whole update happens under
        ' the first mode.
        Texte.WriteProtect = ATX_PROTECT_SCREEN
        Texte.SelText = t
        ' Collapsing the selection to zero length means the cursor moves below start from an empty
        ' selection.
        Texte.SelLength = 0
        ' ATX_MAXCHARS is the largest character position this module names, so it is at or beyond
        ' the end of any paragraph.
        Texte.CurChar = ATX_MAXCHARS
        ' CurPar then moves to numParagraphs - 2 and CurChar is set again so the end position
        ' applies to that paragraph; with 5 paragraphs, numbered 0 to 4, this is paragraph 3. With
        ' fewer than two paragraphs the index is negative.
        Texte.CurPar = Texte.numParagraphs - 2
        Texte.CurChar = ATX_MAXCHARS
        ' Clearing t reaches the caller's variable because the parameter is ByRef.
        t = ""
        Texte.WriteProtect = ATX_PROTECT_CHANGES
        ' DoEvents processes pending window messages before returning, which lets the control
        ' repaint but can also run other event handlers re-entrantly, including ones that call
        ' enr_atx again.
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Centres Form2 on the point (x, y), given in twips, then keeps it within the primary screen.
    ''' Each edge is converted to twips for the comparison and back to pixels for the assignment
    ''' through the ImprimanteUtil conversion helpers.
    ''' </summary>
    Public Sub SetTopLeft(ByRef Form2 As Windows.Forms.Form, ByVal x As Integer, ByVal y As Integer)
        ' Top is y minus half the form height, both in twips; e.g. y = 1500 with a form 4000 twips
        ' tall gives 1500 - 2000 = -500, above the screen edge, which a later check resets to 0.
        ' The division yields a Double, so CInt rounds to the nearest pixel, with halves going to
        ' the even value.
        Form2.Top = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsY(y - Teleservices.ImprimanteUtil._PixelsToTwipsY(Form2.Height) / 2))
        Form2.Left = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsX(x - Teleservices.ImprimanteUtil._PixelsToTwipsX(Form2.Width) / 2))
        ' Bottom is clamped before top: a form taller than the screen first gets a negative Top
        ' here and is then moved to 0 by the next line, so its top edge stays visible. Bounds
        ' includes the taskbar area, and only the primary screen is measured.
        If Teleservices.ImprimanteUtil._PixelsToTwipsY(Form2.Top) > Teleservices.ImprimanteUtil._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - Teleservices.ImprimanteUtil._PixelsToTwipsY(Form2.Height) Then Form2.Top = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsY(Teleservices.ImprimanteUtil._PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) - Teleservices.ImprimanteUtil._PixelsToTwipsY(Form2.Height)))
        If Teleservices.ImprimanteUtil._PixelsToTwipsY(Form2.Top) < 0 Then Form2.Top = 0
        ' The same two clamps apply horizontally, right edge first and then left, so a form wider
        ' than the screen ends with Left = 0.
        If Teleservices.ImprimanteUtil._PixelsToTwipsX(Form2.Left) > Teleservices.ImprimanteUtil._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - Teleservices.ImprimanteUtil._PixelsToTwipsX(Form2.Width) Then Form2.Left = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsX(Teleservices.ImprimanteUtil._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - Teleservices.ImprimanteUtil._PixelsToTwipsX(Form2.Width)))
        If Teleservices.ImprimanteUtil._PixelsToTwipsX(Form2.Left) < 0 Then Form2.Left = 0
    End Sub
    ''' <summary>
    ''' Passes every argument through to init_atx unchanged and in the same order, adding True as
    ''' the final argument; each optional arrives as Nothing when the caller omits it.
    ''' </summary>
    Public Sub InitAtxSansK(ByRef f As Windows.Forms.Form, ByRef c As AxATX45Lib.AxATX45, Optional ByRef FontName As Object = Nothing, Optional ByRef FontSize As Object = Nothing, Optional ByRef FontGras As Object = Nothing, Optional ByRef Gauche As Object = Nothing, Optional ByRef Droite As Object = Nothing, Optional ByRef PremierGauche As Object = Nothing, Optional ByRef Largeur As Object = Nothing, Optional ByRef protect As Object = Nothing, Optional ByRef hauteur As Object = Nothing, Optional ByRef FontItalic As Object = Nothing)
        init_atx(f, c, FontName, FontSize, FontGras, Gauche, Droite, PremierGauche, Largeur, protect, hauteur, FontItalic, True)
    End Sub
    ''' <summary>
    ''' Passes the control, the text and the seven optional arguments through to ajout_atx in order,
    ''' adding the Double 1R as the final argument; omitted optionals arrive as Nothing.
    ''' </summary>
    Public Sub AjoutAtxSansK(ByRef c As AxATX45Lib.AxATX45, ByRef s As String, Optional ByRef FontName As Object = Nothing, Optional ByRef FontSize As Object = Nothing, Optional ByRef FontGras As Object = Nothing, Optional ByRef Gauche As Object = Nothing, Optional ByRef Droite As Object = Nothing, Optional ByRef PremierGauche As Object = Nothing, Optional ByRef FontItalic As Object = Nothing)
        ajout_atx(c, s, FontName, FontSize, FontGras, Gauche, Droite, PremierGauche, FontItalic, 1R)
    End Sub
    ''' <summary>
    ''' Reads one parameter of an external object through the control's late-bound ExtObjParam and
    ''' ExtObjValue properties. hctl is typed Object, so the calls resolve at run time, compile only
    ''' with Option Strict Off, and throw if the object lacks either property; the return value is
    ''' always 0, so failures show up only as exceptions.
    ''' </summary>
    Public Function atx_getobj_param(ByRef hctl As Object, ByRef modName As String, ByRef parName As String, ByRef parval As String) As Short
        ' Assigning ExtObjParam selects the value that ExtObjValue then exposes, so it must come
        ' first; modName "Chart" and parName "Title" give the key "Chart:Title".
        hctl.ExtObjParam = modName & ":" & parName
        ' CStr converts whatever the property returns, and the result reaches the caller through
        ' the ByRef parval.
        parval = CStr(hctl.ExtObjValue)
        atx_getobj_param = 0
    End Function
    ''' <summary>
    ''' Writes one parameter the same way atx_getobj_param reads it: the same module:parameter key
    ''' is assigned first to select the slot, then ExtObjValue receives parval. parval is not
    ''' changed although it is ByRef, and the function likewise always returns 0.
    ''' </summary>
    Public Function atx_setobj_param(ByRef hctl As Object, ByRef modName As String, ByRef parName As String, ByRef parval As String) As Short
        hctl.ExtObjParam = modName & ":" & parName
        hctl.ExtObjValue = parval
        atx_setobj_param = 0
    End Function
End Module
