' Collects a medical transport prescription for the current patient and prints it by passing the
' whole form to imprime_bon_transport. Text fields are exposed as read-only properties, and option
' choices through the mode, condition and Choix100 arrays. Load must run first: it builds those
' arrays, prepares the printer under the form's name and checks a default in each option group.
' Printing is refused while the work-accident situation is checked without a valid date.
Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Prescription médicale de transport du patient en cours, imprimée sur le formulaire
''' (imprime_bon_transport, réglages [transport] de l'imprimante). Les zones de texte se lisent
''' par leur nom de champ imprimé (TTrajet, TNbre...) et les choix par leur Value.
''' </summary>
Friend Class frmedition

    ''' <summary>
    ''' Bouton d'option lu par Value, comme l'impression le demande.
    ''' </summary>
    Public Class OptionEdition
        Inherits RadioButton
        ''' <summary>
        ''' Value reads and writes Checked directly, so setting it to True checks the button exactly
        ''' as a click would.
        ''' </summary>
        Public Property Value() As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal v As Boolean)
                Checked = v
            End Set
        End Property
    End Class

    Public KEcran, KEcranHorizontal As Double
    Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante

    ''' <summary>
    ''' These stay Nothing until Load fills them, and their indexes follow the control suffixes, so
    ''' mode(1) is _mode_1, the default.
    ''' </summary>
    Public mode() As OptionEdition
    Public condition() As OptionEdition
    Public Choix100() As OptionEdition

    Public ReadOnly Property TDateAT() As String
        Get
            Return t_TDateAT.Text
        End Get
    End Property
    Public ReadOnly Property TNbre() As String
        Get
            Return t_TNbre.Text
        End Get
    End Property
    Public ReadOnly Property TTrajet() As String
        Get
            Return t_TTrajet.Text
        End Get
    End Property
    Public ReadOnly Property TMedical() As String
        Get
            Return t_TMedical.Text
        End Get
    End Property
    Public ReadOnly Property tdate() As String
        Get
            Return t_tdate.Text
        End Get
    End Property
    Public ReadOnly Property TVille() As String
        Get
            Return t_TVille.Text
        End Get
    End Property

    Private Sub frmedition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, True)
        mode = New OptionEdition() {_mode_0, _mode_1, _mode_2, _mode_3, _mode_4}
        condition = New OptionEdition() {_condition_0, _condition_1}
        Choix100 = New OptionEdition() {_Choix100_0, _Choix100_1}
        InitImprimante(Imprimante, Me.Name)
        ' These defaults leave one checked button in each group, so every group already has a
        ' choice before the first print.
        _Situation_0.Checked = True
        _type_trans_0.Checked = True
        _mode_1.Checked = True
        _condition_1.Checked = True
        _Choix100_1.Checked = True
        t_tdate.Text = sDateJour
    End Sub

    Private Sub imprime_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles imprime.Click
        ' If _Situation_3 is checked and the date box is empty or holds text that is not a date,
        ' IsDate returns False, the warning is shown and nothing prints.
        If _Situation_3.Checked And Not IsDate(t_TDateAT.Text) Then
            MsgBox("Indiquez la date de l'accident du travail.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        imprime_bon_transport(Imprimante, Me)
    End Sub

    Private Sub retour_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles retour.Click
        Me.Close()
    End Sub

End Class
