' Stand-in for the control arrays of the VB6 compatibility library
' (Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray and the like), written from the
' designers and handlers that use them: elements are ordinary controls given an index with
' SetIndex; each element's events are raised by the array with the element as sender, so
' that a handler finds its index with GetIndex(eventSender).
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public MustInherit Class BaseControlArray(Of T As Class)
        Inherits Component
        Implements ISupportInitialize, IEnumerable

        Private ReadOnly m_elements As New SortedDictionary(Of Short, T)
        Private ReadOnly m_index As New Dictionary(Of Object, Short)

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IContainer)
            Me.New()
            If Container IsNot Nothing Then Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>
        ''' Empty here because SetIndex hooks an element's events at once. The library's EndInit is
        ''' where it hooks the events of the elements indexed during initialization.
        ''' </summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Dim o As T = Nothing
                If Not m_elements.TryGetValue(Index, o) Then Throw New IndexOutOfRangeException("Elément " & Index & " inexistant dans le groupe de contrôles")
                Return o
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return m_elements.Count
            End Get
        End Property

        Public Function LBound() As Short
            If m_elements.Count = 0 Then Return 0
            Return m_elements.Keys.First()
        End Function

        Public Function UBound() As Short
            If m_elements.Count = 0 Then Return -1
            Return m_elements.Keys.Last()
        End Function

        Public Function GetIndex(ByVal o As Object) As Short
            Dim i As Short
            If o IsNot Nothing AndAlso m_index.TryGetValue(o, i) Then Return i
            Return -1
        End Function

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            Dim ancien As T = Nothing
            If m_elements.TryGetValue(Index, ancien) AndAlso ancien IsNot o Then
                m_index.Remove(ancien)
                Decrocher(ancien)
            End If
            Dim i As Short
            If m_index.TryGetValue(o, i) Then
                m_elements.Remove(i)
            Else
                Accrocher(o)
            End If
            m_elements(Index) = o
            m_index(o) = Index
        End Sub

        Public Function ResetIndex(ByVal o As T) As Boolean
            Dim i As Short
            If Not m_index.TryGetValue(o, i) Then Return False
            m_index.Remove(o)
            m_elements.Remove(i)
            Decrocher(o)
            Return True
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_elements.Values.GetEnumerator()
        End Function

        ' ---- Events common to every control ----
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event Enter As EventHandler
        Public Event Leave As EventHandler
        Public Event GotFocus As EventHandler
        Public Event LostFocus As EventHandler
        Public Event TextChanged As EventHandler
        Public Event Resize As EventHandler
        Public Event MouseEnter As EventHandler
        Public Event MouseLeave As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event Paint As PaintEventHandler
        Public Event Validating As CancelEventHandler
        Public Event Validated As EventHandler

        Protected Overridable Sub Accrocher(ByVal o As T)
            Dim c As Control = TryCast(o, Control)
            If c Is Nothing Then Return
            AddHandler c.Click, AddressOf SurClick
            AddHandler c.DoubleClick, AddressOf SurDoubleClick
            AddHandler c.Enter, AddressOf SurEnter
            AddHandler c.Leave, AddressOf SurLeave
            AddHandler c.GotFocus, AddressOf SurGotFocus
            AddHandler c.LostFocus, AddressOf SurLostFocus
            AddHandler c.TextChanged, AddressOf SurTextChanged
            AddHandler c.Resize, AddressOf SurResize
            AddHandler c.MouseEnter, AddressOf SurMouseEnter
            AddHandler c.MouseLeave, AddressOf SurMouseLeave
            AddHandler c.MouseDown, AddressOf SurMouseDown
            AddHandler c.MouseMove, AddressOf SurMouseMove
            AddHandler c.MouseUp, AddressOf SurMouseUp
            AddHandler c.KeyDown, AddressOf SurKeyDown
            AddHandler c.KeyUp, AddressOf SurKeyUp
            AddHandler c.KeyPress, AddressOf SurKeyPress
            AddHandler c.Paint, AddressOf SurPaint
            AddHandler c.Validating, AddressOf SurValidating
            AddHandler c.Validated, AddressOf SurValidated
        End Sub

        Protected Overridable Sub Decrocher(ByVal o As T)
            Dim c As Control = TryCast(o, Control)
            If c Is Nothing Then Return
            RemoveHandler c.Click, AddressOf SurClick
            RemoveHandler c.DoubleClick, AddressOf SurDoubleClick
            RemoveHandler c.Enter, AddressOf SurEnter
            RemoveHandler c.Leave, AddressOf SurLeave
            RemoveHandler c.GotFocus, AddressOf SurGotFocus
            RemoveHandler c.LostFocus, AddressOf SurLostFocus
            RemoveHandler c.TextChanged, AddressOf SurTextChanged
            RemoveHandler c.Resize, AddressOf SurResize
            RemoveHandler c.MouseEnter, AddressOf SurMouseEnter
            RemoveHandler c.MouseLeave, AddressOf SurMouseLeave
            RemoveHandler c.MouseDown, AddressOf SurMouseDown
            RemoveHandler c.MouseMove, AddressOf SurMouseMove
            RemoveHandler c.MouseUp, AddressOf SurMouseUp
            RemoveHandler c.KeyDown, AddressOf SurKeyDown
            RemoveHandler c.KeyUp, AddressOf SurKeyUp
            RemoveHandler c.KeyPress, AddressOf SurKeyPress
            RemoveHandler c.Paint, AddressOf SurPaint
            RemoveHandler c.Validating, AddressOf SurValidating
            RemoveHandler c.Validated, AddressOf SurValidated
        End Sub

        Protected Sub SurClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub
        Private Sub SurDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DoubleClick(sender, e)
        End Sub
        Private Sub SurEnter(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Enter(sender, e)
        End Sub
        Private Sub SurLeave(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Leave(sender, e)
        End Sub
        Private Sub SurGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent GotFocus(sender, e)
        End Sub
        Private Sub SurLostFocus(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent LostFocus(sender, e)
        End Sub
        Private Sub SurTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent TextChanged(sender, e)
        End Sub
        Private Sub SurResize(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Resize(sender, e)
        End Sub
        Private Sub SurMouseEnter(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent MouseEnter(sender, e)
        End Sub
        Private Sub SurMouseLeave(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent MouseLeave(sender, e)
        End Sub
        Private Sub SurMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseDown(sender, e)
        End Sub
        Private Sub SurMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseMove(sender, e)
        End Sub
        Private Sub SurMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseUp(sender, e)
        End Sub
        Private Sub SurKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            RaiseEvent KeyDown(sender, e)
        End Sub
        Private Sub SurKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
            RaiseEvent KeyUp(sender, e)
        End Sub
        Private Sub SurKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            RaiseEvent KeyPress(sender, e)
        End Sub
        Private Sub SurPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            RaiseEvent Paint(sender, e)
        End Sub
        Private Sub SurValidating(ByVal sender As Object, ByVal e As CancelEventArgs)
            RaiseEvent Validating(sender, e)
        End Sub
        Private Sub SurValidated(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Validated(sender, e)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class GroupBoxArray
        Inherits BaseControlArray(Of GroupBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class PictureBoxArray
        Inherits BaseControlArray(Of PictureBox)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class RadioButtonArray
        Inherits BaseControlArray(Of RadioButton)
        Public Event CheckedChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub Accrocher(ByVal o As RadioButton)
            MyBase.Accrocher(o)
            AddHandler o.CheckedChanged, AddressOf SurCheckedChanged
        End Sub
        Protected Overrides Sub Decrocher(ByVal o As RadioButton)
            MyBase.Decrocher(o)
            RemoveHandler o.CheckedChanged, AddressOf SurCheckedChanged
        End Sub
        Private Sub SurCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub
    End Class

    Public Class CheckBoxArray
        Inherits BaseControlArray(Of CheckBox)
        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub Accrocher(ByVal o As CheckBox)
            MyBase.Accrocher(o)
            AddHandler o.CheckedChanged, AddressOf SurCheckedChanged
            AddHandler o.CheckStateChanged, AddressOf SurCheckStateChanged
        End Sub
        Protected Overrides Sub Decrocher(ByVal o As CheckBox)
            MyBase.Decrocher(o)
            RemoveHandler o.CheckedChanged, AddressOf SurCheckedChanged
            RemoveHandler o.CheckStateChanged, AddressOf SurCheckStateChanged
        End Sub
        ' Windows raises CheckStateChanged after CheckedChanged whenever Checked is set; Mono's
        ' Checked setter raises CheckedChanged alone. The array raises both, as Windows does,
        ' and lets the element's own CheckStateChanged that follows go by once.
        Private ReadOnly m_dejaSignale As New Dictionary(Of Object, CheckState)
        Private Sub SurCheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
            m_dejaSignale(sender) = CType(sender, CheckBox).CheckState
            RaiseEvent CheckStateChanged(sender, e)
        End Sub
        Private Sub SurCheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim etat As CheckState
            If m_dejaSignale.TryGetValue(sender, etat) Then
                m_dejaSignale.Remove(sender)
                If etat = CType(sender, CheckBox).CheckState Then Return
            End If
            RaiseEvent CheckStateChanged(sender, e)
        End Sub
    End Class

    Public Class ComboBoxArray
        Inherits BaseControlArray(Of ComboBox)
        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler
        Public Event SelectionChangeCommitted As EventHandler
        Public Event DropDown As EventHandler
        Public Event DropDownClosed As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub Accrocher(ByVal o As ComboBox)
            MyBase.Accrocher(o)
            AddHandler o.SelectedIndexChanged, AddressOf SurSelectedIndexChanged
            AddHandler o.SelectedValueChanged, AddressOf SurSelectedValueChanged
            AddHandler o.SelectionChangeCommitted, AddressOf SurSelectionChangeCommitted
            AddHandler o.DropDown, AddressOf SurDropDown
            AddHandler o.DropDownClosed, AddressOf SurDropDownClosed
        End Sub
        Protected Overrides Sub Decrocher(ByVal o As ComboBox)
            MyBase.Decrocher(o)
            RemoveHandler o.SelectedIndexChanged, AddressOf SurSelectedIndexChanged
            RemoveHandler o.SelectedValueChanged, AddressOf SurSelectedValueChanged
            RemoveHandler o.SelectionChangeCommitted, AddressOf SurSelectionChangeCommitted
            RemoveHandler o.DropDown, AddressOf SurDropDown
            RemoveHandler o.DropDownClosed, AddressOf SurDropDownClosed
        End Sub
        Private Sub SurSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
        Private Sub SurSelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedValueChanged(sender, e)
        End Sub
        Private Sub SurSelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectionChangeCommitted(sender, e)
        End Sub
        Private Sub SurDropDown(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DropDown(sender, e)
        End Sub
        Private Sub SurDropDownClosed(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DropDownClosed(sender, e)
        End Sub
    End Class

    Public Class ListBoxArray
        Inherits BaseControlArray(Of ListBox)
        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub Accrocher(ByVal o As ListBox)
            MyBase.Accrocher(o)
            AddHandler o.SelectedIndexChanged, AddressOf SurSelectedIndexChanged
            AddHandler o.SelectedValueChanged, AddressOf SurSelectedValueChanged
        End Sub
        Protected Overrides Sub Decrocher(ByVal o As ListBox)
            MyBase.Decrocher(o)
            RemoveHandler o.SelectedIndexChanged, AddressOf SurSelectedIndexChanged
            RemoveHandler o.SelectedValueChanged, AddressOf SurSelectedValueChanged
        End Sub
        Private Sub SurSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
        Private Sub SurSelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedValueChanged(sender, e)
        End Sub
    End Class

    Public Class FileListBoxArray
        Inherits BaseControlArray(Of FileListBox)
        Public Event SelectedIndexChanged As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub Accrocher(ByVal o As FileListBox)
            MyBase.Accrocher(o)
            AddHandler o.SelectedIndexChanged, AddressOf SurSelectedIndexChanged
        End Sub
        Protected Overrides Sub Decrocher(ByVal o As FileListBox)
            MyBase.Decrocher(o)
            RemoveHandler o.SelectedIndexChanged, AddressOf SurSelectedIndexChanged
        End Sub
        Private Sub SurSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
    End Class

    ' Menu items are no controls: only Click goes through the array.
    Public Class ToolStripMenuItemArray
        Inherits BaseControlArray(Of ToolStripMenuItem)
        Public Sub New()
        End Sub
        Public Sub New(ByVal Container As IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub Accrocher(ByVal o As ToolStripMenuItem)
            AddHandler o.Click, AddressOf SurClick
        End Sub
        Protected Overrides Sub Decrocher(ByVal o As ToolStripMenuItem)
            RemoveHandler o.Click, AddressOf SurClick
        End Sub
    End Class

End Namespace
