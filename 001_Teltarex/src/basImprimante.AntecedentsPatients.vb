' Holds printer helpers: one turns a VB6-compatible Printer's settings into a readable multi-line
' text, one prints a patient's history sheet from the patient table, and one prints the names
' shown in a ListBox. The two print routines call InitPrinter first and print only when it returns
' True, then call EndDoc to send the job. Option Compare Text makes string comparisons here
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module basImprimante


    ''' <summary>
    ''' Builds a diagnostic text by appending to the function's own name, which acts as the return
    ''' value. Properties are grouped a few per line, with CrLf ending each group.
    ''' </summary>
    Public Function EditProprietePrinter(ByRef p As Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer) As String
        With p
            EditProprietePrinter = "Propriétes de l'imprimante " & CrLf
            EditProprietePrinter = EditProprietePrinter & "   .DeviceName: " & .DeviceName
            EditProprietePrinter = EditProprietePrinter & "   .height: " & CStr(.Height)
            EditProprietePrinter = EditProprietePrinter & "   .Width: " & CStr(.Width) & CrLf

            EditProprietePrinter = EditProprietePrinter & "   .font.nam: " & .Font.Name
            EditProprietePrinter = EditProprietePrinter & "   .font.size: " & CStr(.Font.SizeInPoints) & CrLf

            ' Enum-typed properties go through CInt so their numeric codes appear rather than
            ' member names.
            EditProprietePrinter = EditProprietePrinter & "   .ScaleMode: " & CStr(CInt(.ScaleMode))
            EditProprietePrinter = EditProprietePrinter & "   .ScaleHeight: " & CStr(.ScaleHeight)
            EditProprietePrinter = EditProprietePrinter & "   .ScaleLeft: " & CStr(.ScaleLeft)
            EditProprietePrinter = EditProprietePrinter & "   .ScaleTop: " & CStr(.ScaleTop)
            EditProprietePrinter = EditProprietePrinter & "   .ScaleWidth: " & CStr(.ScaleWidth) & CrLf

            EditProprietePrinter = EditProprietePrinter & "   .CurrentX: " & CStr(.CurrentX)
            EditProprietePrinter = EditProprietePrinter & "   .CurrentY: " & CStr(.CurrentY) & CrLf

            EditProprietePrinter = EditProprietePrinter & "   .DrawStyle: " & CStr(CInt(.DrawStyle))
            EditProprietePrinter = EditProprietePrinter & "   .DrawWidth: " & CStr(CInt(.DrawWidth)) & CrLf

            EditProprietePrinter = EditProprietePrinter & "   .orientation: " & CStr(CInt(.Orientation))
            EditProprietePrinter = EditProprietePrinter & "   .page: " & CStr(CInt(.Page)) & CrLf

            EditProprietePrinter = EditProprietePrinter & "   .PaperSize: " & CStr(CInt(.PaperSize))
            EditProprietePrinter = EditProprietePrinter & "   .PrintQuality: " & CStr(CInt(.PrintQuality)) & CrLf

            EditProprietePrinter = EditProprietePrinter & "   .RightToLeft: " & CStr(.RightToLeft)
            EditProprietePrinter = EditProprietePrinter & "   .TwipsPerPixelX: " & CStr(.TwipsPerPixelX)
            EditProprietePrinter = EditProprietePrinter & "   .TwipsPerPixelY: " & CStr(.TwipsPerPixelY) & CrLf

            EditProprietePrinter = EditProprietePrinter & "   .Duplex: " & CStr(CInt(.Duplex))
        End With
    End Function

    ''' <summary>
    ''' Prints the history sheet for patient number n on the chosen printer, opening its own clone
    ''' of tbPatient and closing it before returning.
    ''' </summary>
    Public Sub imprime_antecedent(ByRef n As Integer, ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante)
        Dim Rstemp As DAO.Recordset = Nothing
        Dim s As String
        ' A cloned recordset lets this routine move to another record without disturbing any other
        ' cursor on tbPatient.
        OuvertureTableClone(Rstemp, tbPatient)

        ' Printing happens only when SelEnrTb returns True for n; otherwise the routine just
        ' closes the clone.
        If SelEnrTb(n, Rstemp, IdErreurSelEnrTbMessageEtEnr0, "") Then
            If InitPrinter(Printer, Imprimante) Then

                ' Font objects are immutable, so each style change builds a new Font and assigns
                ' it back to Printer.Font. The heading is forced to bold, non-italic.
                Printer.Font = VB6.FontChangeItalic((Printer.Font), False)
                Printer.Font = VB6.FontChangeBold((Printer.Font), True)

                ' Format with "0" prints the number with no separators or decimals, for example
                ' 1234 as "1234".
                s = "Fiche Patient N° " & VB6.Format(n, "0") & "   Editée le: " & sDateJour
                ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0, True)


                Printer.Font = VB6.FontChangeBold((Printer.Font), False)

                s = "Nom : " + Rstemp.Fields("nom").Value
                ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)

                s = "Prénom :" & Rstemp.Fields("prenom").Value
                ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)

                ' The birth-name line is added only when sexe equals 2 and nom_fille is non-empty.
                ' With Option Compare Text this is a text comparison.
                If Rstemp.Fields("sexe").Value = 2 And Rstemp.Fields("nom_fille").Value <> "" Then
                    s = "Nom de naissance :" + Rstemp.Fields("nom_fille").Value
                    ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)
                End If

                s = "Date de naissance : " + Rstemp.Fields("date_nais").Value + "               Lieu : " + Rstemp.Fields("lieu_nais").Value + "     " + Rstemp.Fields("pays_nais").Value
                ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)

                ' Each section follows the same pattern: a bold heading, then the field's text in
                ' regular weight with other spacing arguments, then a blank line.
                Printer.Print("")
                Printer.Font = VB6.FontChangeBold((Printer.Font), True)
                s = "Antecédents médicaux:"
                ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0, True)

                Printer.Font = VB6.FontChangeBold((Printer.Font), False)
                s = Rstemp.Fields("ant_med").Value
                ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)
                Printer.Print("")

                Printer.Font = VB6.FontChangeBold((Printer.Font), True)
                s = "Antecédents chirurgicaux:"
                ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0, True)

                Printer.Font = VB6.FontChangeBold((Printer.Font), False)
                s = Rstemp.Fields("ant_chir").Value
                ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)
                Printer.Print("")

                ' The obstetric section appears only for sexe codes 2, 3 or 5. Every other value
                ' skips it entirely.
                If Rstemp.Fields("sexe").Value = 2 Or Rstemp.Fields("sexe").Value = 3 Or Rstemp.Fields("sexe").Value = 5 Then
                    Printer.Font = VB6.FontChangeBold((Printer.Font), True)
                    s = "Antecédents obstétricaux:"
                    ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0, True)

                    Printer.Font = VB6.FontChangeBold((Printer.Font), False)
                    s = Rstemp.Fields("ant_obs").Value
                    ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)
                    Printer.Print("")
                End If

                Printer.Font = VB6.FontChangeBold((Printer.Font), True)
                s = "Antecédents d'intolérances:"
                ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0, True)

                Printer.Font = VB6.FontChangeBold((Printer.Font), False)
                s = Rstemp.Fields("ant_allergie").Value
                ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)
                Printer.Print("")

                Printer.Font = VB6.FontChangeBold((Printer.Font), True)
                s = "Antecédents familiaux:"
                ImprimeChainePrinterprinter(Printer, s, Imprimante, 0, 0, 0, True)

                Printer.Font = VB6.FontChangeBold((Printer.Font), False)
                s = Rstemp.Fields("ant_famil").Value
                ImprimeChainePrinterprinter(Printer, s, Imprimante, -5, 5, 0, True)
                Printer.Print("")

                ' The error handler covers only EndDoc, so a failure while sending the job shows a
                ' message instead of raising. After that, errors are ignored.
                On Error GoTo ErrPrint
                Printer.EndDoc()
                On Error Resume Next

            End If
        End If
        ' Reached on every path, including when selection or printer setup fails and after the
        ' handler resumes, so the clone is always closed.
        Rstemp.Close()
        Exit Sub
' Resume Next returns to the line after EndDoc and then falls through to close the recordset.
ErrPrint:
        MsgBox("Impression impossible" & CrLf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
        Resume Next
    End Sub

    ''' <summary>
    ''' Prints a titled list of every item text in the ListBox, one per line, in the ListBox's
    ''' order.
    ''' </summary>
    Public Sub imprime_liste_patients(ByRef Lnom As System.Windows.Forms.ListBox, ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante)
        Dim i As Short

        If InitPrinter(Printer, Imprimante) Then

            Printer.Print()
            Printer.Print("LISTE DES PATIENTS")
            Printer.Print()
            ' With an empty list the loop does not run, so only the title and the blank lines
            ' around it are printed.
            For i = 0 To Lnom.Items.Count - 1
                Printer.Print(VB6.GetItemString(Lnom, i))
            Next i
            ' EndDoc here has no error handler of its own, so a printing failure propagates to the
            ' caller.
            Printer.EndDoc()
        End If

    End Sub

End Module
