' Loads the prescriber fields of the current invoice's ident record into the controls, checks them
' when OK is clicked, and writes them back only once the name, identification number and date all
' pass. A failed check shows a message and leaves the form open with nothing written. Cancel, or
' closing the form any other way, leaves valid False, since Load sets it False.
Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Prescripteur de la facture en cours (actes de télémédecine, menu Sésam Vitale,
''' Prescription) : nom, n° d'identification, RPPS, spécialité et date vont dans facfse.ident.
''' valid dit si l'utilisateur a confirmé.
''' </summary>
Friend Class FrmPrescripteur

    Public valid As Boolean

    Private Sub FrmPrescripteur_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        valid = False
        ' The specialty list is filled before SelItem looks for the stored code in it.
        boite_load(cspecialite, "ssv_specialite_base")
        With ZenveLio.Strfse.facfse.ident
            tnom.Text = .nomprescrip
            tNumId.Text = .idprescripteur
            tRPPS.Text = .noRPPS
            SelItem(.speciaprescripteur, cspecialite, -1)
            ' A prescription with no stored date shows sDateJour instead.
            tdate.Text = If(.datpres = "", sDateJour, .datpres)
        End With
    End Sub

    Private Sub tNumId_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tNumId.TextChanged
        CtrlNumIdPS(tNumId)
    End Sub

    Private Sub ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ok.Click
        If Trim(tnom.Text) = "" Then
            MsgBox("Le nom du prescripteur est obligatoire.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not ControleNumIdPS(tNumId.Text) Then
            MsgBox("Le numéro d'identification du prescripteur n'est pas valide.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not IsDate(tdate.Text) Then
            MsgBox("La date de prescription n'est pas valide.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        With ZenveLio.Strfse.facfse.ident
            .nomprescrip = Trim(tnom.Text)
            ' Only the name is trimmed; the identification and RPPS numbers are stored exactly as
            ' typed.
            .idprescripteur = tNumId.Text
            .noRPPS = tRPPS.Text
            ' With no specialty selected, the stored code is kept rather than cleared.
            If cspecialite.SelectedIndex >= 0 Then .speciaprescripteur = CShort(Microsoft.VisualBasic.Compatibility.VB6.GetItemData(cspecialite, cspecialite.SelectedIndex))
            .datpres = tdate.Text
        End With
        valid = True
        Me.Close()
    End Sub

    Private Sub annule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles annule.Click
        valid = False
        Me.Close()
    End Sub

End Class
