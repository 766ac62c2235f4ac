' Stand-in for the MSFlexGrid ActiveX control (AxMSFlexGridLib.AxMSFlexGrid, its event argument
' classes and the MSFlexGridLib constants this code names), written from its callers as a plain
' WinForms control that draws its own cells: an AxHost cannot be shown on Mono.
' Widths and heights are in twips, as the callers give them; row and column numbers start at 0 and
' include the fixed (grey header) rows and columns.
Namespace MSFlexGridLib

    Public Enum AlignmentSettings As Short
        flexAlignCenterCenter = 4
    End Enum

    Public Enum ScrollBarsSettings As Short
        flexScrollBarNone = 0
        flexScrollBarVertical = 2
    End Enum
End Namespace

Namespace AxMSFlexGridLib

    Public Class DMSFlexGridEvents_KeyDownEvent
        Public keyCode As Short
        Public shift As Short
        Public Sub New(keyCode As Short, shift As Short)
            Me.keyCode = keyCode : Me.shift = shift
        End Sub
    End Class

    Public Class DMSFlexGridEvents_KeyPressEvent
        Public keyAscii As Short
        Public Sub New(keyAscii As Short)
            Me.keyAscii = keyAscii
        End Sub
    End Class

    Public Class DMSFlexGridEvents_MouseDownEvent
        Public button As Short
        Public shift As Short
        Public x As Single
        Public y As Single
        Public Sub New(button As Short, shift As Short, x As Single, y As Single)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class DMSFlexGridEvents_MouseUpEvent
        Inherits DMSFlexGridEvents_MouseDownEvent
        Public Sub New(button As Short, shift As Short, x As Single, y As Single)
            MyBase.New(button, shift, x, y)
        End Sub
    End Class

    Public Class DMSFlexGridEvents_MouseMoveEvent
        Inherits DMSFlexGridEvents_MouseDownEvent
        Public Sub New(button As Short, shift As Short, x As Single, y As Single)
            MyBase.New(button, shift, x, y)
        End Sub
    End Class

    Public Delegate Sub DMSFlexGridEvents_KeyDownEventHandler(sender As Object, e As DMSFlexGridEvents_KeyDownEvent)
    Public Delegate Sub DMSFlexGridEvents_KeyPressEventHandler(sender As Object, e As DMSFlexGridEvents_KeyPressEvent)
    Public Delegate Sub DMSFlexGridEvents_MouseDownEventHandler(sender As Object, e As DMSFlexGridEvents_MouseDownEvent)
    Public Delegate Sub DMSFlexGridEvents_MouseUpEventHandler(sender As Object, e As DMSFlexGridEvents_MouseUpEvent)
    Public Delegate Sub DMSFlexGridEvents_MouseMoveEventHandler(sender As Object, e As DMSFlexGridEvents_MouseMoveEvent)

    ''' <summary>
    ''' The grid with its properties taking a row or column number (TextMatrix, ColWidth,
    ''' ColAlignment, RowHeight); the methods of the same names (get_TextMatrix, set_ColWidth...)
    ''' come from FlexGridBase, which keeps the cells and draws them.
    ''' </summary>
    Public Class AxMSFlexGrid
        Inherits FlexGridBase

        Public Overloads Property TextMatrix(row As Integer, col As Integer) As String
            Get
                Return get_TextMatrix(row, col)
            End Get
            Set(value As String)
                set_TextMatrix(row, col, value)
            End Set
        End Property

        Public Overloads Property ColWidth(col As Integer) As Integer
            Get
                Return get_ColWidth(col)
            End Get
            Set(value As Integer)
                set_ColWidth(col, value)
            End Set
        End Property

        Public Overloads Property ColAlignment(col As Integer) As Short
            Get
                Return get_ColAlignment(col)
            End Get
            Set(value As Short)
                set_ColAlignment(col, value)
            End Set
        End Property

        Public Overloads Property RowHeight(row As Integer) As Integer
            Get
                Return get_RowHeight(row)
            End Get
            Set(value As Integer)
                set_RowHeight(row, value)
            End Set
        End Property
    End Class

    Public Class FlexGridBase
        Inherits Control
        Implements ComponentModel.ISupportInitialize

        Private Const TwipsParPixel As Integer = 15

        Private Class Cellule
            Public Texte As String = ""
            Public Gras As Boolean
            Public Taille As Single
        End Class

        Private ReadOnly _cellules As New List(Of List(Of Cellule))
        Private ReadOnly _largeurs As New List(Of Integer)     ' twips, -1: width by default
        Private ReadOnly _hauteurs As New List(Of Integer)     ' twips, -1: height by default
        Private ReadOnly _alignements As New List(Of Short)
        Private _colonnes As Integer
        Private _fixesL As Integer = 1, _fixesC As Integer = 1
        Private _row As Integer = 1, _col As Integer = 1, _rowSel As Integer = 1, _colSel As Integer = 1
        Private _topRow As Integer = 1, _leftCol As Integer = 1
        Private _redraw As Boolean = True
        Private _scrollBars As Short = 3
        Private _mouseRow, _mouseCol As Integer
        Private ReadOnly _vbar As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
        Private ReadOnly _hbar As New HScrollBar With {.Dock = DockStyle.Bottom, .Visible = False}

        Public Event ClickEvent As EventHandler
        Public Event DblClick As EventHandler
        ''' <summary>
        ''' The real MSFlexGrid also raises RowColChange, EnterCell, LeaveCell and Scroll, but this
        ''' stub defines only the events listed here.
        ''' </summary>
        Public Event SelChange As EventHandler
        Public Event KeyDownEvent As DMSFlexGridEvents_KeyDownEventHandler
        Public Event KeyPressEvent As DMSFlexGridEvents_KeyPressEventHandler
        Public Event MouseDownEvent As DMSFlexGridEvents_MouseDownEventHandler
        Public Event MouseUpEvent As DMSFlexGridEvents_MouseUpEventHandler
        Public Event MouseMoveEvent As DMSFlexGridEvents_MouseMoveEventHandler

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.Selectable Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
            Controls.Add(_vbar) : Controls.Add(_hbar)
            AddHandler _vbar.ValueChanged, Sub()
                                               _topRow = _fixesL + _vbar.Value
                                               Invalidate()
                                           End Sub
            AddHandler _hbar.ValueChanged, Sub()
                                               _leftCol = _fixesC + _hbar.Value
                                               Invalidate()
                                           End Sub
            Cols = 2
            Rows = 2
        End Sub

        ''' <summary>The control's saved state; it came from the designer's resources and is not read.</summary>
        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub

        '--- size of the grid

        Public Property Rows As Integer
            Get
                Return _cellules.Count
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException("Rows")
                While _cellules.Count > value
                    _cellules.RemoveAt(_cellules.Count - 1) : _hauteurs.RemoveAt(_hauteurs.Count - 1)
                End While
                While _cellules.Count < value
                    Dim ligne As New List(Of Cellule)
                    For c = 1 To _colonnes : ligne.Add(New Cellule) : Next
                    _cellules.Add(ligne) : _hauteurs.Add(-1)
                End While
                If _fixesL > value Then _fixesL = value
                Recadrer()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return _colonnes
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException("Cols")
                For Each ligne In _cellules
                    While ligne.Count > value : ligne.RemoveAt(ligne.Count - 1) : End While
                    While ligne.Count < value : ligne.Add(New Cellule) : End While
                Next
                While _largeurs.Count > value
                    _largeurs.RemoveAt(_largeurs.Count - 1) : _alignements.RemoveAt(_alignements.Count - 1)
                End While
                While _largeurs.Count < value
                    _largeurs.Add(-1) : _alignements.Add(9)
                End While
                _colonnes = value
                If _fixesC > value Then _fixesC = value
                Recadrer()
            End Set
        End Property

        Public Property FixedRows As Integer
            Get
                Return _fixesL
            End Get
            Set(value As Integer)
                If value < 0 OrElse value > Rows Then Throw New ArgumentOutOfRangeException("FixedRows")
                _fixesL = value : Recadrer()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return _fixesC
            End Get
            Set(value As Integer)
                If value < 0 OrElse value > Cols Then Throw New ArgumentOutOfRangeException("FixedCols")
                _fixesC = value : Recadrer()
            End Set
        End Property

        ' Keeps the current cell, the selection and the first shown row and column inside the grid.
        Private Sub Recadrer()
            Dim maxL = Math.Max(0, Rows - 1), maxC = Math.Max(0, Cols - 1)
            _row = Math.Min(_row, maxL) : _rowSel = Math.Min(_rowSel, maxL)
            _col = Math.Min(_col, maxC) : _colSel = Math.Min(_colSel, maxC)
            _topRow = Math.Max(_fixesL, Math.Min(_topRow, maxL))
            _leftCol = Math.Max(_fixesC, Math.Min(_leftCol, maxC))
            Rafraichir()
        End Sub

        '--- cells

        Private Function Cell(row As Integer, col As Integer) As Cellule
            If row < 0 OrElse row >= Rows Then Throw New ArgumentOutOfRangeException("row", "Subscript out of range")
            If col < 0 OrElse col >= Cols Then Throw New ArgumentOutOfRangeException("col", "Subscript out of range")
            Return _cellules(row)(col)
        End Function

        Public Function get_TextMatrix(row As Integer, col As Integer) As String
            Return Cell(row, col).Texte
        End Function

        Public Sub set_TextMatrix(row As Integer, col As Integer, value As String)
            Cell(row, col).Texte = If(value, "")
            Rafraichir()
        End Sub

        ''' <summary>The text of the current cell (Row, Col).</summary>
        Public Overrides Property Text As String
            Get
                ' WinForms itself reads Text too, also while the grid has no cell.
                Return If(_row < Rows AndAlso _col < Cols, get_TextMatrix(_row, _col), "")
            End Get
            Set(value As String)
                set_TextMatrix(_row, _col, value)
            End Set
        End Property

        ''' <summary>Empties every cell; the grid keeps its size.</summary>
        Public Sub Clear()
            For Each ligne In _cellules
                For i = 0 To ligne.Count - 1 : ligne(i) = New Cellule : Next
            Next
            Rafraichir()
        End Sub

        Public Property CellFontBold As Boolean
            Get
                Return Cell(_row, _col).Gras
            End Get
            Set(value As Boolean)
                Cell(_row, _col).Gras = value : Rafraichir()
            End Set
        End Property

        Public Property CellFontSize As Single
            Get
                Dim t = Cell(_row, _col).Taille
                Return If(t > 0, t, Font.SizeInPoints)
            End Get
            Set(value As Single)
                Cell(_row, _col).Taille = value : Rafraichir()
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return Font.SizeInPoints
            End Get
            Set(value As Single)
                Font = New Font(Font.FontFamily, value, Font.Style)
            End Set
        End Property

        '--- columns and rows

        Private ReadOnly Property HauteurParDefaut As Integer
            Get
                Return (Font.Height + 4) * TwipsParPixel
            End Get
        End Property

        Public Function get_ColWidth(col As Integer) As Integer
            If col < 0 OrElse col >= Cols Then Throw New ArgumentOutOfRangeException("col", "Subscript out of range")
            Return If(_largeurs(col) < 0, 64 * TwipsParPixel, _largeurs(col))
        End Function

        Public Sub set_ColWidth(col As Integer, value As Integer)
            If col < 0 OrElse col >= Cols Then Throw New ArgumentOutOfRangeException("col", "Subscript out of range")
            _largeurs(col) = value : Rafraichir()
        End Sub

        Public Function get_RowHeight(row As Integer) As Integer
            If row < 0 OrElse row >= Rows Then Throw New ArgumentOutOfRangeException("row", "Subscript out of range")
            Return Math.Max(If(_hauteurs(row) < 0, HauteurParDefaut, _hauteurs(row)), RowHeightMin)
        End Function

        Public Sub set_RowHeight(row As Integer, value As Integer)
            If row < 0 OrElse row >= Rows Then Throw New ArgumentOutOfRangeException("row", "Subscript out of range")
            _hauteurs(row) = value : Rafraichir()
        End Sub

        ''' <summary>The least height of a row, in twips; 0 lets rows take the height of the font.</summary>
        Public Property RowHeightMin As Integer

        ''' <summary>0-2 left, 3-5 centred, 6-8 right, 9 (by default) numbers right and text left.</summary>
        Public Function get_ColAlignment(col As Integer) As Short
            If col < 0 OrElse col >= Cols Then Throw New ArgumentOutOfRangeException("col", "Subscript out of range")
            Return _alignements(col)
        End Function

        Public Sub set_ColAlignment(col As Integer, value As Short)
            If col < 0 OrElse col >= Cols Then Throw New ArgumentOutOfRangeException("col", "Subscript out of range")
            _alignements(col) = value : Rafraichir()
        End Sub

        '--- current cell and selection

        ''' <summary>Setting it makes the selection this one cell of the current column.</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Rows Then Throw New ArgumentOutOfRangeException("Row", "Invalid Row value")
                _row = value : _rowSel = value : _colSel = _col
                Rafraichir()
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Cols Then Throw New ArgumentOutOfRangeException("Col", "Invalid Col value")
                _col = value : _colSel = value : _rowSel = _row
                Rafraichir()
            End Set
        End Property

        ''' <summary>The other end of the selection, which runs from Row to RowSel.</summary>
        Public Property RowSel As Integer
            Get
                Return _rowSel
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Rows Then Throw New ArgumentOutOfRangeException("RowSel", "Invalid Row value")
                _rowSel = value : Rafraichir()
            End Set
        End Property

        Public Property ColSel As Integer
            Get
                Return _colSel
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Cols Then Throw New ArgumentOutOfRangeException("ColSel", "Invalid Col value")
                _colSel = value : Rafraichir()
            End Set
        End Property

        ''' <summary>The first row shown below the fixed rows.</summary>
        Public Property TopRow As Integer
            Get
                Return _topRow
            End Get
            Set(value As Integer)
                _topRow = value : Recadrer()
            End Set
        End Property

        ''' <summary>The row and column under the mouse pointer (-1 outside the cells).</summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property

        Public ReadOnly Property MouseCol As Integer
            Get
                Return _mouseCol
            End Get
        End Property

        ''' <summary>While False the grid is not repainted.</summary>
        Public Property Redraw As Boolean
            Get
                Return _redraw
            End Get
            Set(value As Boolean)
                _redraw = value : Rafraichir()
            End Set
        End Property

        Public Property ScrollBars As MSFlexGridLib.ScrollBarsSettings
            Get
                Return CType(_scrollBars, MSFlexGridLib.ScrollBarsSettings)
            End Get
            Set(value As MSFlexGridLib.ScrollBarsSettings)
                _scrollBars = value : Rafraichir()
            End Set
        End Property

        ''' <summary>A picture of the whole grid, every row and column at its size.</summary>
        Public ReadOnly Property Picture As Image
            Get
                Dim largeur = 1, hauteur = 1
                For c = 0 To Cols - 1 : largeur += Px(get_ColWidth(c)) : Next
                For r = 0 To Rows - 1 : hauteur += Px(get_RowHeight(r)) : Next
                Dim image As New Bitmap(largeur, hauteur)
                Using g = Graphics.FromImage(image)
                    g.Clear(BackColor)
                    Dessiner(g, _fixesL, _fixesC, False)
                End Using
                Return image
            End Get
        End Property

        '--- drawing

        Private Shared Function Px(twips As Integer) As Integer
            Return twips \ TwipsParPixel
        End Function

        Private Sub Rafraichir()
            If Not _redraw Then Return
            AjusterBarres()
            Invalidate()
        End Sub

        ' Shows a scroll bar (as ScrollBars allows) when the rows or the columns do not all fit.
        Private Sub AjusterBarres()
            Dim h = 0, w = 0
            For r = 0 To Rows - 1 : h += Px(get_RowHeight(r)) : Next
            For c = 0 To Cols - 1 : w += Px(get_ColWidth(c)) : Next
            Dim vertical = (_scrollBars And 2) <> 0 AndAlso h > ClientSize.Height AndAlso Rows > _fixesL
            Dim horizontal = (_scrollBars And 1) <> 0 AndAlso w > ClientSize.Width AndAlso Cols > _fixesC
            _vbar.Visible = vertical : _hbar.Visible = horizontal
            If vertical Then
                _vbar.Maximum = Rows - _fixesL - 1 : _vbar.LargeChange = 1
                _vbar.Value = Math.Min(_topRow - _fixesL, _vbar.Maximum)
            End If
            If horizontal Then
                _hbar.Maximum = Cols - _fixesC - 1 : _hbar.LargeChange = 1
                _hbar.Value = Math.Min(_leftCol - _fixesC, _hbar.Maximum)
            End If
        End Sub

        ' The rows then the columns shown: the fixed ones, then from the first one scrolled to.
        Private Function Visibles(nombre As Integer, fixes As Integer, premier As Integer) As List(Of Integer)
            Dim liste As New List(Of Integer)
            For i = 0 To Math.Min(fixes, nombre) - 1 : liste.Add(i) : Next
            For i = premier To nombre - 1 : liste.Add(i) : Next
            Return liste
        End Function

        Private Function EstSelectionnee(r As Integer, c As Integer) As Boolean
            Return r >= _fixesL AndAlso c >= _fixesC AndAlso
                r >= Math.Min(_row, _rowSel) AndAlso r <= Math.Max(_row, _rowSel) AndAlso
                c >= Math.Min(_col, _colSel) AndAlso c <= Math.Max(_col, _colSel)
        End Function

        Private Sub Dessiner(g As Graphics, premiereLigne As Integer, premiereColonne As Integer, selection As Boolean)
            Dim lignes = Visibles(Rows, _fixesL, premiereLigne)
            Dim colonnes = Visibles(Cols, _fixesC, premiereColonne)
            Using trait As New Pen(SystemColors.ControlDark)
                Dim y = 0
                For Each r In lignes
                    Dim h = Px(get_RowHeight(r))
                    Dim x = 0
                    For Each c In colonnes
                        Dim w = Px(get_ColWidth(c))
                        If w > 0 AndAlso h > 0 Then
                            Dim zone As New Rectangle(x, y, w, h)
                            Dim fixe = r < _fixesL OrElse c < _fixesC
                            Dim choisie = selection AndAlso EstSelectionnee(r, c)
                            Dim fond = If(fixe, SystemColors.Control, If(choisie, SystemColors.Highlight, BackColor))
                            Dim encre = If(choisie, SystemColors.HighlightText, ForeColor)
                            Using b As New SolidBrush(fond)
                                g.FillRectangle(b, zone)
                            End Using
                            g.DrawRectangle(trait, x, y, w - 1, h - 1)
                            Ecrire(g, _cellules(r)(c), _alignements(c), zone, encre)
                        End If
                        x += w
                    Next
                    y += h
                Next
            End Using
        End Sub

        Private Sub Ecrire(g As Graphics, cellule As Cellule, alignement As Short, zone As Rectangle, encre As Color)
            If cellule.Texte = "" Then Return
            Dim couleur As Color
            If encre = ForeColor AndAlso _encres.TryGetValue(cellule, couleur) Then encre = couleur
            Dim drapeaux = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
            Select Case alignement
                Case 3, 4, 5 : drapeaux = drapeaux Or TextFormatFlags.HorizontalCenter
                Case 6, 7, 8 : drapeaux = drapeaux Or TextFormatFlags.Right
                Case 9 : If IsNumeric(cellule.Texte) Then drapeaux = drapeaux Or TextFormatFlags.Right
            End Select
            Dim police = Font
            If cellule.Gras OrElse cellule.Taille > 0 Then
                police = New Font(Font.FontFamily, If(cellule.Taille > 0, cellule.Taille, Font.SizeInPoints), If(cellule.Gras, FontStyle.Bold, Font.Style))
            End If
            zone.Inflate(-2, 0)
            TextRenderer.DrawText(g, cellule.Texte, police, zone, encre, drapeaux)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Not _redraw Then Return
            e.Graphics.Clear(SystemColors.AppWorkspace)
            Dessiner(e.Graphics, _topRow, _leftCol, True)
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            AjusterBarres()
        End Sub

        '--- mouse and keyboard

        ' The row and column at a point of the control, or -1.
        Private Sub CelluleEn(p As Point, ByRef ligne As Integer, ByRef colonne As Integer)
            ligne = -1 : colonne = -1
            Dim y = 0
            For Each r In Visibles(Rows, _fixesL, _topRow)
                Dim h = Px(get_RowHeight(r))
                If p.Y >= y AndAlso p.Y < y + h Then ligne = r : Exit For
                y += h
            Next
            Dim x = 0
            For Each c In Visibles(Cols, _fixesC, _leftCol)
                Dim w = Px(get_ColWidth(c))
                If p.X >= x AndAlso p.X < x + w Then colonne = c : Exit For
                x += w
            Next
        End Sub

        Private Shared Function Bouton(b As MouseButtons) As Short
            Return CShort(If((b And MouseButtons.Left) <> 0, 1, 0) Or If((b And MouseButtons.Right) <> 0, 2, 0) Or If((b And MouseButtons.Middle) <> 0, 4, 0))
        End Function

        Private Shared Function Majuscule() As Short
            Dim m = Control.ModifierKeys
            Return CShort(If((m And Keys.Shift) <> 0, 1, 0) Or If((m And Keys.Control) <> 0, 2, 0) Or If((m And Keys.Alt) <> 0, 4, 0))
        End Function

        ' Moves the current cell (or, extending, the end of the selection) and tells SelChange.
        Private Sub Choisir(ligne As Integer, colonne As Integer, etendre As Boolean)
            If ligne < _fixesL OrElse colonne < _fixesC OrElse ligne >= Rows OrElse colonne >= Cols Then Return
            If etendre Then
                _rowSel = ligne : _colSel = colonne
            Else
                _row = ligne : _col = colonne : _rowSel = ligne : _colSel = colonne
            End If
            Rafraichir()
            RaiseEvent SelChange(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            CelluleEn(e.Location, _mouseRow, _mouseCol)
            RaiseEvent MouseDownEvent(Me, New DMSFlexGridEvents_MouseDownEvent(Bouton(e.Button), Majuscule(), e.X * TwipsParPixel, e.Y * TwipsParPixel))
            If e.Button = MouseButtons.Left Then Choisir(_mouseRow, _mouseCol, (Control.ModifierKeys And Keys.Shift) <> 0)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            CelluleEn(e.Location, _mouseRow, _mouseCol)
            RaiseEvent MouseMoveEvent(Me, New DMSFlexGridEvents_MouseMoveEvent(Bouton(e.Button), Majuscule(), e.X * TwipsParPixel, e.Y * TwipsParPixel))
            If e.Button = MouseButtons.Left AndAlso (_mouseRow <> _rowSel OrElse _mouseCol <> _colSel) Then Choisir(_mouseRow, _mouseCol, True)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            RaiseEvent MouseUpEvent(Me, New DMSFlexGridEvents_MouseUpEvent(Bouton(e.Button), Majuscule(), e.X * TwipsParPixel, e.Y * TwipsParPixel))
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent ClickEvent(Me, e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick(Me, e)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            RaiseEvent KeyDownEvent(Me, New DMSFlexGridEvents_KeyDownEvent(CShort(e.KeyCode), Majuscule()))
            Dim ligne = If(e.Shift, _rowSel, _row), colonne = If(e.Shift, _colSel, _col)
            Select Case e.KeyCode
                Case Keys.Up : ligne -= 1
                Case Keys.Down : ligne += 1
                Case Keys.Left : colonne -= 1
                Case Keys.Right : colonne += 1
                ' PageUp and PageDown move a fixed 10 rows here, while the real grid moves by the
                ' rows that fit in one page.
                Case Keys.PageUp : ligne = Math.Max(_fixesL, ligne - 10)
                Case Keys.PageDown : ligne = Math.Min(Rows - 1, ligne + 10)
                Case Keys.Home : ligne = _fixesL
                Case Keys.End : ligne = Rows - 1
                Case Else : Return
            End Select
            If ligne < _fixesL OrElse ligne >= Rows OrElse colonne < _fixesC OrElse colonne >= Cols Then Return
            If ligne < _topRow Then _topRow = ligne
            While ligne > _topRow AndAlso Not LigneVisible(ligne) : _topRow += 1 : End While
            Choisir(ligne, colonne, e.Shift)
        End Sub

        Private Function LigneVisible(ligne As Integer) As Boolean
            Dim y = 0
            For Each r In Visibles(Rows, _fixesL, _topRow)
                y += Px(get_RowHeight(r))
                If r = ligne Then Return y <= ClientSize.Height - If(_hbar.Visible, _hbar.Height, 0)
            Next
            Return False
        End Function

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            RaiseEvent KeyPressEvent(Me, New DMSFlexGridEvents_KeyPressEvent(CShort(AscW(e.KeyChar))))
        End Sub

        '--- headers and cell colours

        Private _formatString As String = ""
        Private ReadOnly _encres As New Dictionary(Of Object, Color)

        ''' <summary>Column headers separated by "|", written into row 0 (a leading ^ &lt; &gt; alignment mark
        ''' is dropped); the grid gets the columns it needs, each as wide as its header.</summary>
        Public Property FormatString As String
            Get
                Return _formatString
            End Get
            Set(value As String)
                _formatString = If(value, "")
                Dim entetes = _formatString.Split("|"c)
                If Cols < entetes.Length Then Cols = entetes.Length
                If Rows < 1 Then Rows = 1
                For c = 0 To entetes.Length - 1
                    ' The ^, < and > marks are only stripped, unlike MSFlexGrid, which uses them
                    ' to centre, left-align or right-align the column; a ; in the string, which
                    ' starts the row headers there, stays here as header text.
                    Dim texte = entetes(c).TrimStart("^"c, "<"c, ">"c)
                    _cellules(0)(c).Texte = texte
                    _largeurs(c) = (TextRenderer.MeasureText(texte, Font).Width + 6) * TwipsParPixel
                Next
                Rafraichir()
            End Set
        End Property

        ''' <summary>The text colour of the current cell (Row, Col).</summary>
        Public Property CellForeColor As Color
            Get
                Dim couleur As Color
                Return If(_encres.TryGetValue(Cell(_row, _col), couleur), couleur, ForeColor)
            End Get
            Set(value As Color)
                _encres(Cell(_row, _col)) = value : Rafraichir()
            End Set
        End Property
    End Class
End Namespace
