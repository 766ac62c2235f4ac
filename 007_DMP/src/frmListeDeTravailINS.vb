''' <summary>
''' Shows a work list of patients whose INS status row records an error, one ListView row per
''' patient. Load builds five columns and then calls rafraichirListe. That method reads StatutIns
''' and takes names from the row, falling back to the patient identity base when they are blank. It
''' adds subitems in the same order as the columns.
''' </summary>
Public Class frmListeDeTravailINS

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub rafraichirListe()
        Dim x As ListViewItem

        ListView1.Items.Clear()

        ' Rows with an empty or null ErreurIns are skipped, so only patients with a recorded
        ' problem appear.
        rsql = "select * from StatutIns where ErreurIns <> '' and ErreurINS is not null"
        Dim rec As DAO.Recordset = dbaseDMP.OpenRecordset(rsql)

        Do While rec.EOF = False

            x = New ListViewItem


            ' The lookup can return Nothing; each later use checks for that and falls back to the
            ' row value or a blank cell.
            Dim infosPatient As Teleservices.structures_publiques_cartevitale.donnpatass = _
                Teleservices.Structures_publiques_services.teleservices_librairie.getInfosPatientBaseIdent( _
                Teleservices.fonctionsCommunes.videsinull(rec.Fields.Item("idPatient")) _
                )


            Dim statutIns As Teleservices.Structures_publiques_services.statutIdentite = Teleservices.fonctionsCommunes.zerosinull(rec.Fields.Item("StatutIns"))

            Dim nomCourantDMP As String = Teleservices.fonctionsCommunes.videsinull(rec.Fields.Item("Nom"))

            x.Text = nomCourantDMP

            ' The stored Nom wins. The birth name from the identity base is used only when Nom is
            ' empty and the lookup succeeded.
            If x.Text.Length = 0 And Not (infosPatient Is Nothing) Then
                x.Text = infosPatient.nomNaissance
            End If

            Dim pr As String = Teleservices.fonctionsCommunes.videsinull(rec.Fields.Item("Prenoms"))

            If pr.Length = 0 And Not (infosPatient Is Nothing) Then
                pr = infosPatient.prenom
            End If

            x.SubItems.Add(pr)

            If (infosPatient Is Nothing) Then
                x.SubItems.Add("")
            Else
                x.SubItems.Add(infosPatient.datenais)
            End If

            ' The matricule is shown only for these two statuses. A row holding a NirIndividu
            ' under any other status shows an empty matricule cell.
            If statutIns = Teleservices.Structures_publiques_services.statutIdentite.ID_QUALIFIEE_VALIDEE_INSI Or _
                statutIns = Teleservices.Structures_publiques_services.statutIdentite.ID_LIBEREE_SUITE_REPRISE_HISTORIQUE_INS Then
                x.SubItems.Add(Teleservices.fonctionsCommunes.videsinull(rec.Fields.Item("NirIndividu")))
            Else
                x.SubItems.Add("")

            End If

            x.SubItems.Add(Teleservices.fonctionsCommunes.videsinull(rec.Fields.Item("ErreurIns")))

            ListView1.Items.Add(x)

            rec.MoveNext()
        Loop
        rec.Close()

        ListView1.Update()
        Me.Refresh()

    End Sub

    Private Sub ListeDerniersPatientsDMP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clear removes columns as well as items, so the columns are rebuilt here. rafraichirListe
        ' clears only Items and relies on them.
        ListView1.Clear()
        ListView1.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        ListView1.Columns.Add("Nom de Naissance", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Prénoms de Naissance", 120, HorizontalAlignment.Left)
        ListView1.Columns.Add("Date de Naissance", 60, HorizontalAlignment.Left)
        ListView1.Columns.Add("Matricule INS", 60, HorizontalAlignment.Left)
        ListView1.Columns.Add("Problème Rencontré", 120, HorizontalAlignment.Left)

        ListView1.View = View.Details

        rafraichirListe()

    End Sub
End Class
