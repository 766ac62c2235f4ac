''' <summary>
''' Adds a form's icon to the notification area through the ANSI Shell_NotifyIcon call, and removes
''' it again. AjouterSysTray fills the shared nid record from the form and adds it. EffacerSysTray
''' deletes using that same record, so it needs AjouterSysTray to have run first, and it removes
''' only the icon last added. Clicks on the icon reach the form as WM_MOUSEMOVE messages.
''' </summary>
Module SysTray
Public Declare Function Shell_NotifyIcon Lib "shell32" Alias "Shell_NotifyIconA" (ByVal dwMessage As Integer, ByRef pnid As NOTIFYICONDATA) As Boolean

'declaration des constantes
Public Const NIM_ADD = &H0 'add icons to the systray
Public Const NIM_MODIFY = &H1 'modify icon data
Public Const NIM_DELETE = &H2 'delete icons from systray

Public Const WM_MOUSEMOVE = &H200
Public Const WM_NCMBUTTONDOWN = &HA7

Public Const NIF_MESSAGE = &H1
Public Const NIF_ICON = &H2
Public Const NIF_TIP = &H4

Public Const WM_LBUTTONDBLCLK = &H203
Public Const WM_LBUTTONDOWN = &H201
Public Const WM_LBUTTONUP = &H202

Public Const WM_RBUTTONDBLCLK = &H206
Public Const WM_RBUTTONDOWN = &H204
Public Const WM_RBUTTONUP = &H205


'declaration des variables
Public nid As NOTIFYICONDATA

Sub AjouterSysTray(ByRef f As System.Windows.Forms.Form, ByRef infobulle As String)

With nid
.cbSize = Len(nid)
.hWnd = f.Handle.ToInt32
.uId = 1
.uFlags = (NIF_ICON Or NIF_MESSAGE Or NIF_TIP)
.uCallBackMessage = WM_MOUSEMOVE
.hIcon = f.Icon.Handle.ToInt32
' The tip is cut to 63 characters and padded with null characters to the 64 the marshalled array
' needs, so a null always ends it; "Aide" becomes 4 letters and 60 nulls.
.szTip = CType(Left(infobulle, 63).PadRight(64, ChrW(0)), Char())
End With
Shell_NotifyIcon(NIM_ADD, nid)

End Sub

Sub EffacerSysTray()

Shell_NotifyIcon(NIM_DELETE, nid)

End Sub

Public Structure NOTIFYICONDATA
   Dim cbSize As Integer
   Dim hWnd As Integer
   Dim uId As Integer
   Dim uFlags As Integer
   Dim uCallBackMessage As Integer
   Dim hIcon As Integer
   <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=64), VBFixedString(64)> Dim szTip() As Char
End Structure
End Module
