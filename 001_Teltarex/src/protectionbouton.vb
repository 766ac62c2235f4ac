''' <summary>
''' A user control that switches between an off state (0, gray, first image) and an on state (1,
''' red, second image), held in _value. The value property sets the state from code and also sets
''' Button1's image index, while a click on the control or on Button1 flips the state. A Button1
''' click then calls protection_Click on the form reached through the control's parentForm.
''' </summary>
Public Class protectionbouton
    Private _value As Int16
    Public Property value() As Int16
        Get
            Return _value
        End Get
        Set(ByVal p_value As Int16)
            _value = p_value
            Me.Button1.ImageIndex = _value

            ' Only 0 shows gray, so any nonzero value counts as on; for example, 5 gives red and
            ' image 1, while Button1's ImageIndex becomes 5.
            If p_value = 0 Then
                Me.BackColor = Color.Gray
                Me.BackgroundImage = ImageList1.Images(0)
            Else
                Me.BackColor = Color.Red
                Me.BackgroundImage = ImageList1.Images(1)
            End If
        End Set
    End Property

    Private Sub protectionbouton_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Public Sub protectionbouton_click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

        ' The Int16 is tested as a Boolean, so any nonzero value counts as on, and the toggle
        ' writes back only 0 or 1. Unlike the setter, it leaves Button1.ImageIndex unchanged.
        If _value Then
            _value = 0
            Me.BackColor = Color.Gray
            Me.BackgroundImage = ImageList1.Images(0)
        Else
            _value = 1
            Me.BackColor = Color.Red
            Me.BackgroundImage = ImageList1.Images(1)
        End If


    End Sub

    Private Sub protectionbouton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        If _value Then
            _value = 0
            Me.BackColor = Color.Gray
            Me.BackgroundImage = ImageList1.Images(0)
        Else
            _value = 1
            Me.BackColor = Color.Red
            Me.BackgroundImage = ImageList1.Images(1)
        End If


        ' The call is late-bound on sender, so it only works when the parent exposes parentForm
        ' with a protection_Click method. Any exception is caught and ignored, and the toggle
        ' above stays in effect.
        Try
            sender.parent.parentForm.protection_Click(sender, e)
        Catch errobj As Exception

        End Try


    End Sub

    Private Sub Button1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseMove
        Dim quelleLigne As Integer
        quelleLigne = quelleLigne
    End Sub
End Class
