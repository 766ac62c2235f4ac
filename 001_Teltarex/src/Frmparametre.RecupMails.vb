' Fills a three-column list with the doctor's secure-messaging addresses when the button is
' clicked, ticking each address that already appears in the "emails" entry of the MsSante section
' of Talmera.ini. The click handler reads that entry into a raw buffer and loads the addresses
' through the access library. It then passes each address, with the buffer, to a whole-token match
' that uses a character test to find where an address ends.
Imports DMPLibrary
Imports Teleservices.CDAReader
Imports System.Net.Mail
Imports ssv_ecrans
Imports Teleservices.accesMSSante
Imports System.IO.Compression
Imports ZenveLio
Partial Friend Class Frmparametre
    Inherits System.Windows.Forms.Form

    Private Sub btRecupMails_Click(sender As Object, e As System.EventArgs) Handles btRecupMails.Click
        Call initialiserService(RepertoireTalmera & "\Talmera.ini", Nothing, Nothing, Nothing)
        ' The API writes into this buffer of 5000 spaces, so a longer entry is cut short.
        Dim sLigne As String = Space(5000)

        ' Reads the enabled addresses into the whole buffer. sLigne is not trimmed, so the
        ' test below searches for each whole address in the raw buffer.
        Dim iPos As Integer = GetPrivateProfileString("MsSante", "emails", "", sLigne, sLigne.Length, RepertoireTalmera & "\Talmera.ini")

        ListView1.Clear()

        ListView1.Font = New Font("Arial", 12, FontStyle.Regular)
        ListView1.Columns.Add("Activé", 15, HorizontalAlignment.Center)
        ListView1.Columns.Add("Email", 70, HorizontalAlignment.Left)
        ListView1.Columns.Add("Praticien", 25, HorizontalAlignment.Left)


        ListView1.View = View.Details

        Dim infosMedecin As infosMedecin = Teleservices.accesMSSante.chargerInformationsMedecinDeCertificat(authCertificate)

        Call chargerMailsMedecins(NumMedecinSaisie)
        Dim l As List(Of annuaireSante) = Teleservices.accesMSSante.rechercherMailsMedecin()

        For Each m As annuaireSante In l
            ' The first column holds no text; the address and the practitioner number go into the
            ' second and third columns as subitems.
            Dim item As New ListViewItem

            item.SubItems.Add(m.mailMsSante)
            If AdresseActivee(sLigne, m.mailMsSante) Then
                item.Checked = True
            End If

            item.SubItems.Add(NumMedecinSaisie)

            ListView1.Items.Add(item)
        Next

        ' Replaces the fixed widths given at creation with 15, 60 and 25 percent of the list
        ' width; a 400-pixel list gets 60, 240 and 100.
        ListView1.Columns(0).Width = CInt(ListView1.Width * 15 / 100)
        ListView1.Columns(1).Width = CInt(ListView1.Width * 60 / 100)
        ListView1.Columns(2).Width = CInt(ListView1.Width * 25 / 100)


    End Sub

    Private Function AdresseActivee(liste As String, adresse As String) As Boolean
        If String.IsNullOrEmpty(adresse) Then Return False
        Dim p As Integer = liste.IndexOf(adresse, StringComparison.Ordinal)
        While p >= 0
            Dim fin As Integer = p + adresse.Length
            Dim avantOk As Boolean = (p = 0) OrElse Not EstCaractereAdresse(liste(p - 1))
            Dim apresOk As Boolean = (fin >= liste.Length) OrElse Not EstCaractereAdresse(liste(fin))
            If avantOk AndAlso apresOk Then Return True
            ' Resumes one character after a rejected match so that a later, properly bounded
            ' occurrence is still found.
            p = liste.IndexOf(adresse, p + 1, StringComparison.Ordinal)
        End While
        Return False
    End Function

    Private Function EstCaractereAdresse(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse ".-_+@".IndexOf(c) >= 0
    End Function

End Class
