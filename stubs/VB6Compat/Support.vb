' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support (the VB6 compatibility
' library, not to be had here): the functions the suite calls, written from their callers.
' Being a Module in the VB6 namespace, its members are reached as VB6.X, VB6.Support.X
' and, where the namespace is imported, as plain X.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>
    ''' Gathers the VB6 helper functions as module members: ItemData and item text live in
    ''' ListBoxItem objects put in place of a control's plain items, the font helpers return a new
    ''' Font only when the attribute really changes, and the twip conversions use a dots-per-inch
    ''' value read once from a 1×1 bitmap, or 96 if that read fails.
    ''' </summary>
    Public Module Support

        ' ---- Format with VB6 format codes (see FormatVB6.vb) ----

        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As String
            Return FormatVB6.Formater(Expression, Style, DayOfWeek, WeekOfYear)
        End Function

        ' ---- ItemData / item text of ListBox and ComboBox items ----

        Private Function Elements(ByVal ctl As Object) As IList
            If TypeOf ctl Is ListBox Then Return CType(ctl, ListBox).Items
            If TypeOf ctl Is ComboBox Then Return CType(ctl, ComboBox).Items
            Return CType(ctl.Items, IList)
        End Function

        Public Function GetItemData(ByVal ctl As Object, ByVal Index As Integer) As Integer
            Dim o As Object = Elements(ctl)(Index)
            If TypeOf o Is ListBoxItem Then Return CType(o, ListBoxItem).ItemData
            Return 0
        End Function

        Public Sub SetItemData(ByVal ctl As Object, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim items As IList = Elements(ctl)
            Dim o As Object = items(Index)
            If TypeOf o Is ListBoxItem Then
                CType(o, ListBoxItem).ItemData = ItemData
            Else
                Remplacer(ctl, Index, New ListBoxItem(If(o Is Nothing, "", o.ToString()), ItemData))
            End If
        End Sub

        Public Function GetItemString(ByVal ctl As Object, ByVal Index As Integer) As String
            Dim o As Object = Elements(ctl)(Index)
            If o Is Nothing Then Return ""
            Return o.ToString()
        End Function

        Public Sub SetItemString(ByVal ctl As Object, ByVal Index As Integer, ByVal Item As String)
            Dim o As Object = Elements(ctl)(Index)
            If TypeOf o Is ListBoxItem Then
                Remplacer(ctl, Index, New ListBoxItem(Item, CType(o, ListBoxItem).ItemData))
            Else
                Remplacer(ctl, Index, Item)
            End If
        End Sub

        ' Puts a new object in place of an item, keeping the selection as it was.
        Private Sub Remplacer(ByVal ctl As Object, ByVal Index As Integer, ByVal nouveau As Object)
            Dim items As IList = Elements(ctl)
            If TypeOf ctl Is ListBox Then
                Dim lb As ListBox = CType(ctl, ListBox)
                Dim sel As Boolean = lb.SelectionMode <> SelectionMode.None AndAlso lb.GetSelected(Index)
                items(Index) = nouveau
                If sel AndAlso Not lb.GetSelected(Index) Then lb.SetSelected(Index, True)
            ElseIf TypeOf ctl Is ComboBox Then
                Dim cb As ComboBox = CType(ctl, ComboBox)
                Dim sel As Integer = cb.SelectedIndex
                items(Index) = nouveau
                If sel = Index AndAlso cb.SelectedIndex <> sel Then cb.SelectedIndex = sel
            Else
                items(Index) = nouveau
            End If
        End Sub

        ' ---- Fonts: a copy of the font with one attribute changed ----

        Private Function Style(ByVal f As Font, ByVal s As FontStyle, ByVal v As Boolean) As Font
            Dim ns As FontStyle = If(v, f.Style Or s, f.Style And Not s)
            If ns = f.Style Then Return f
            Return New Font(f.FontFamily, f.Size, ns, f.Unit, f.GdiCharSet, f.GdiVerticalFont)
        End Function

        Public Function FontChangeBold(ByVal CurrentFont As Font, ByVal Bold As Boolean) As Font
            Return Style(CurrentFont, FontStyle.Bold, Bold)
        End Function

        Public Function FontChangeItalic(ByVal CurrentFont As Font, ByVal Italic As Boolean) As Font
            Return Style(CurrentFont, FontStyle.Italic, Italic)
        End Function

        Public Function FontChangeUnderline(ByVal CurrentFont As Font, ByVal Underline As Boolean) As Font
            Return Style(CurrentFont, FontStyle.Underline, Underline)
        End Function

        Public Function FontChangeStrikeout(ByVal CurrentFont As Font, ByVal Strikeout As Boolean) As Font
            Return Style(CurrentFont, FontStyle.Strikeout, Strikeout)
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Single) As Font
            If Size <= 0 OrElse Size = CurrentFont.Size Then Return CurrentFont
            Return New Font(CurrentFont.FontFamily, Size, CurrentFont.Style, CurrentFont.Unit, CurrentFont.GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

        ' An empty name keeps the current font.
        Public Function FontChangeName(ByVal CurrentFont As Font, ByVal Name As String) As Font
            If String.IsNullOrEmpty(Name) OrElse String.Equals(Name, CurrentFont.Name, StringComparison.OrdinalIgnoreCase) Then Return CurrentFont
            Return New Font(Name, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit, CurrentFont.GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

        Public Function FontChangeGdiCharSet(ByVal CurrentFont As Font, ByVal GdiCharSet As Byte) As Font
            If GdiCharSet = CurrentFont.GdiCharSet Then Return CurrentFont
            Return New Font(CurrentFont.FontFamily, CurrentFont.Size, CurrentFont.Style, CurrentFont.Unit, GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

        ' ---- Twips and pixels (1440 twips an inch, the screen's dots per inch) ----

        Private m_dpiX As Single = 0, m_dpiY As Single = 0

        Private Sub LireDpi()
            If m_dpiX > 0 Then Return
            Try
                Using b As New Bitmap(1, 1)
                    Using g As Graphics = Graphics.FromImage(b)
                        m_dpiX = g.DpiX : m_dpiY = g.DpiY
                    End Using
                End Using
            Catch
            End Try
            If m_dpiX <= 0 Then m_dpiX = 96
            If m_dpiY <= 0 Then m_dpiY = 96
        End Sub

        Public Function TwipsPerPixelX() As Single
            LireDpi()
            Return 1440.0F / m_dpiX
        End Function

        Public Function TwipsPerPixelY() As Single
            LireDpi()
            Return 1440.0F / m_dpiY
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY()
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

        ' ---- Colours: a VB6 OLE colour (&H00BBGGRR, or &H800000nn for a system colour) ----

        Public Function TranslateColor(ByVal OleColor As Integer) As Color
            Return ColorTranslator.FromOle(OleColor)
        End Function

        ' ---- Others ----

        Public Function CopyArray(ByVal SourceArray As Array) As Array
            If SourceArray Is Nothing Then Return Nothing
            Return CType(SourceArray.Clone(), Array)
        End Function

        ' Modal = 1 shows the form as a dialog, as VB6's Show vbModal did.
        Public Sub ShowForm(ByVal Form As Form, Optional ByVal Modal As Integer = 0, Optional ByVal OwnerForm As Form = Nothing)
            If Modal = 1 Then
                If Form.Visible Then Form.Hide()
                Form.ShowDialog(OwnerForm)
            ElseIf OwnerForm Is Nothing Then
                Form.Show()
            Else
                Form.Show(OwnerForm)
            End If
        End Sub

        ' The control that has the focus in the active form (inside containers too).
        Public Function GetActiveControl() As Control
            Dim f As Form = Form.ActiveForm
            If f Is Nothing Then Return Nothing
            If f.IsMdiContainer AndAlso f.ActiveMdiChild IsNot Nothing Then f = f.ActiveMdiChild
            Dim c As Control = f.ActiveControl
            While TypeOf c Is ContainerControl AndAlso CType(c, ContainerControl).ActiveControl IsNot Nothing
                c = CType(c, ContainerControl).ActiveControl
            End While
            Return c
        End Function

    End Module

End Namespace
