' Shows the fields of Teleservices.IMTservice.medecinIMT as a read-only two-column list. When the
' form loads, it sets up the tbInfos table layout and calls chargeInfos, which adds one caption
' and text box row for each non-empty field. Rows come in the order name, address, complement,
' commune, postal code, country, RPPS, PSAM, Adeli, and a skipped field leaves no gap. Option
' Compare Text makes every string comparison in the file case-insensitive.
Option Compare Text
Imports System.Drawing
Imports System.Windows.Forms

Namespace ZenveLio
Public Class FrmIMT

    ''' <summary>
    ''' Sets up the table panel before it is filled, so the rows chargeInfos adds go into a panel
    ''' that already fills the form and sizes itself to its content.
    ''' </summary>
    Private Sub FrmIMT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        tbInfos.AutoSize = True
        tbInfos.ForeColor = Color.White
        tbInfos.Dock = DockStyle.Fill
        chargeInfos()


    End Sub

    ''' <summary>
    ''' nbInfos is the next free row index and only rises when a row is added, so missing fields
    ''' leave no empty rows. For example, with no complement, the commune row lands directly after
    ''' the address row.
    ''' </summary>
    Private Sub chargeInfos()
        Dim nbInfos As Integer = 0
        ' The four address parts are joined with single spaces. The & operator treats a Nothing
        ' part as empty, so an address with every part missing becomes exactly three spaces.
        Dim adresseBuild As String = Teleservices.IMTservice.medecinIMT.numAddresse & " " & Teleservices.IMTservice.medecinIMT.repetition & " " & Teleservices.IMTservice.medecinIMT.typeVoie & " " & Teleservices.IMTservice.medecinIMT.nomVoie

        ' Every text box gets this one width: the wider of the address and the complement as drawn
        ' in the default system font. If the address measures 180 px and the complement 120 px,
        ' all boxes are 180 px wide, even when a name or identifier is longer.
        Dim widthMax As Integer = Math.Max(TextRenderer.MeasureText(adresseBuild, SystemFonts.DefaultFont).Width, TextRenderer.MeasureText(Teleservices.IMTservice.medecinIMT.complement, SystemFonts.DefaultFont).Width)

        ' In Visual Basic, Nothing compares equal to "", so an unset name fails either test. Or
        ' evaluates both sides without short-circuiting.
        If Not (Teleservices.IMTservice.medecinIMT.Nom = "" Or Teleservices.IMTservice.medecinIMT.Nom Is Nothing) Then
            Dim Nom As New Label
            Nom.Text = "Nom"
            Dim nomBox As New TextBox
            nomBox.AutoSize = True
            nomBox.Text = Teleservices.IMTservice.medecinIMT.Nom
            nomBox.ReadOnly = True
            nomBox.Width = widthMax
            ' The caption goes in column 0 and the read-only value in column 1 of the same row.
            tbInfos.Controls.Add(Nom, 0, nbInfos)
            tbInfos.Controls.Add(nomBox, 1, nbInfos)
            nbInfos = nbInfos + 1
        End If

        ' The row is dropped only when all four parts are empty, which gives the three-space
        ' string. A partly filled address, such as one with only a street name, is still shown
        ' with its leading spaces.
        If Not (adresseBuild = "   " Or adresseBuild Is Nothing) Then
            Dim adresse As New Label
            adresse.Text = "Adresse"
            Dim adresseBox As New TextBox
            adresseBox.AutoSize = True
            adresseBox.Text = adresseBuild
            adresseBox.ReadOnly = True

            adresseBox.Width = widthMax
            tbInfos.Controls.Add(adresse, 0, nbInfos)
            tbInfos.Controls.Add(adresseBox, 1, nbInfos)
            nbInfos = nbInfos + 1
        End If

        If Not (Teleservices.IMTservice.medecinIMT.complement = "" Or Teleservices.IMTservice.medecinIMT.complement Is Nothing) Then
            Dim cmp As New Label
            cmp.Text = "Complement"
            Dim cmpBox As New TextBox
            cmpBox.Text = Teleservices.IMTservice.medecinIMT.complement
            cmpBox.ReadOnly = True
            cmpBox.Width = widthMax
            tbInfos.Controls.Add(cmp, 0, nbInfos)
            tbInfos.Controls.Add(cmpBox, 1, nbInfos)
            nbInfos = nbInfos + 1

        End If

        ' Commune, postal code and country follow the same caption-plus-value pattern, each
        ' skipped when Nothing or empty.
        If Not (Teleservices.IMTservice.medecinIMT.commune Is Nothing Or Teleservices.IMTservice.medecinIMT.commune = "") Then
            Dim common As New Label
            common.Text = "Commune"
            Dim commonBox As New TextBox
            commonBox.Text = Teleservices.IMTservice.medecinIMT.commune
            commonBox.ReadOnly = True
            commonBox.Width = widthMax

            tbInfos.Controls.Add(common, 0, nbInfos)
            tbInfos.Controls.Add(commonBox, 1, nbInfos)
            nbInfos = nbInfos + 1

        End If

        If Not (Teleservices.IMTservice.medecinIMT.codePostal Is Nothing Or Teleservices.IMTservice.medecinIMT.codePostal = "") Then
            Dim codepos As New Label
            codepos.Text = "Code Postal"
            Dim codeposBox As New TextBox
            codeposBox.Text = Teleservices.IMTservice.medecinIMT.codePostal
            codeposBox.ReadOnly = True
            codeposBox.Width = widthMax
            tbInfos.Controls.Add(codepos, 0, nbInfos)
            tbInfos.Controls.Add(codeposBox, 1, nbInfos)
            nbInfos = nbInfos + 1

        End If

        If Not (Teleservices.IMTservice.medecinIMT.pays Is Nothing Or Teleservices.IMTservice.medecinIMT.pays = "") Then
            Dim pays As New Label
            pays.Text = "Pays"
            Dim paysBox As New TextBox
            paysBox.Text = Teleservices.IMTservice.medecinIMT.pays
            paysBox.ReadOnly = True
            paysBox.Width = widthMax
            tbInfos.Controls.Add(pays, 0, nbInfos)
            tbInfos.Controls.Add(paysBox, 1, nbInfos)
            nbInfos = nbInfos + 1

        End If

        ' The identifier rows (RPPS, PSAM, Adeli) come after the location rows, in that fixed
        ' order.
        If Not (Teleservices.IMTservice.medecinIMT.idRPPS Is Nothing Or Teleservices.IMTservice.medecinIMT.idRPPS = "") Then
            Dim idRPPS As New Label
            idRPPS.Text = "RPPS"
            Dim idRPPSBox As New TextBox
            idRPPSBox.Text = Teleservices.IMTservice.medecinIMT.idRPPS
            idRPPSBox.ReadOnly = True
            idRPPSBox.Width = widthMax

            tbInfos.Controls.Add(idRPPS, 0, nbInfos)
            tbInfos.Controls.Add(idRPPSBox, 1, nbInfos)
            nbInfos = nbInfos + 1

        End If

        If Not (Teleservices.IMTservice.medecinIMT.idPsam Is Nothing Or Teleservices.IMTservice.medecinIMT.idPsam = "") Then
            Dim psam As New Label
            psam.Text = "PSAM"
            Dim psamBox As New TextBox
            psamBox.Text = Teleservices.IMTservice.medecinIMT.idPsam
            psamBox.ReadOnly = True
            psamBox.Width = widthMax

            tbInfos.Controls.Add(psam, 0, nbInfos)
            tbInfos.Controls.Add(psamBox, 1, nbInfos)
            nbInfos = nbInfos + 1
        End If

        If Not (Teleservices.IMTservice.medecinIMT.idAdeli Is Nothing Or Teleservices.IMTservice.medecinIMT.idAdeli = "") Then
            Dim adeli As New Label
            adeli.Text = "Adeli"
            Dim adeliBox As New TextBox

            adeliBox.Text = Teleservices.IMTservice.medecinIMT.idAdeli
            adeliBox.ReadOnly = True
            adeliBox.Width = widthMax

            tbInfos.Controls.Add(adeli, 0, nbInfos)
            tbInfos.Controls.Add(adeliBox, 1, nbInfos)
            ' After the Adeli check, nbInfos equals the number of rows shown.
            nbInfos = nbInfos + 1
        End If

    End Sub

End Class
End Namespace
