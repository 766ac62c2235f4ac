' Fills a four-column details list when the control loads, reading Historique_MsSante from the DMP
' base with the newest date_envoi first. If the library object is not set, the list keeps only its
' columns. Any exception is logged, and the rows added before it stay in the list.
Option Compare Text

''' <summary>
''' The work list of the messages sent by the secure health mail (Historique_MsSante of the DMP
''' base): date, addressee, subject and state, the latest first.
''' </summary>
Public Class ListeDeTravail
    Inherits UserControl

    Public lvMessages As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}

    Public Sub New()
        For Each colonne As String In {"Date", "Destinataire", "Objet", "Etat"}
            ' Option Compare Text makes this comparison case-insensitive; only "Objet" gets 400
            ' pixels, and each other column gets 160.
            lvMessages.Columns.Add(colonne, If(colonne = "Objet", 400, 160))
        Next
        Controls.Add(lvMessages)
    End Sub

    Private Sub ListeDeTravail_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Structures_publiques_services.teleservices_lib_dmp Is Nothing Then Exit Sub
        Try
            Dim rs As DAO.Recordset = Structures_publiques_services.teleservices_lib_dmp.getDataBaseDMP().OpenRecordset("SELECT * FROM Historique_MsSante ORDER BY date_envoi DESC")
            While Not rs.EOF
                ' The fourth column is not the raw etat: etat goes through zerosinull, and
                ' getLibelleEtatMsSante turns the result into the shown label.
                lvMessages.Items.Add(New ListViewItem({videsinull(rs.Fields("date_envoi")), videsinull(rs.Fields("destinataire")), videsinull(rs.Fields("objet")),
                                                       Structures_publiques_services.teleservices_lib_dmp.getLibelleEtatMsSante(zerosinull(rs.Fields("etat")))}))
                rs.MoveNext()
            End While
            rs.Close()
        Catch ex As Exception
            interneTeleservice.Log("ListeDeTravail : " & ex.Message)
        End Try
    End Sub
End Class
