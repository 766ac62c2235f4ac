' Prepares the printer and prints this module's paper documents: a route sheet (tournée), a
' payment receipt, care sheets, an auxiliary prescription page and a transport voucher.
' InitPrinterPourTransCAM works out the margins, the printable extent and the scale origin, passes
' a font and page settings to Interface_entree_librairie, and saves the printer record to its ini
' section. Several of the other routines call InitPrinter first, then place text through
' CurrentX/CurrentY, ajust_print or PrintXY, and finish with NewPage/EndDoc. All of them print on
' the shared basImprimante.Printer except imprime_quittance, which uses a Printer of its own. They
' read shared state such as the consult, impaye, recette and tbPatient recordsets, the Vitale card
' data and Strfse, and the form routines reload the module-level xoff and yoff from the ini file
' before they use them.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Imports Teleservices.structures_publiques_cartevitale
Imports ZenveLio

Module imprimanteTeltarex
    ''' <summary>
    ''' Returns True only when every step completes. When no default printer exists, or when the
    ''' printer number fails the range check, control reaches the Fin label, a warning is shown and
    ''' the result stays False. The record passed ByRef gets its Largeur, hauteur, ScaleLeft,
    ''' ScaleTop, ScaleWidth and ScaleHeight fields filled in, so callers read those values back
    ''' from it.
    ''' </summary>
    Public Function InitPrinterPourTransCAM(ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante) As Boolean
        'Fonction d'initialisation de l'Imprimante
        'Entrée Imprimante: les paramètres de l'imprimante
        Dim lLargeurPage As Single, lHauteurPage As Single
        Dim iMargeHaut As Integer
        Dim iMargeGauche As Integer
        Dim iMargeDroite As Integer
        Dim iMargeBas As Integer
        Dim pPageSettings As System.Drawing.Printing.PageSettings

        ' The result stays False until the final assignment, so any early exit through Fin reports
        ' failure.
        InitPrinterPourTransCAM = False

        If basImprimante.NumImprimanteParDefaut > -1 Then
            'prend en compte le nombre d'imprimantes
            If GetPrivateProfileInt("options", "activerImprimantes", 1, structures_publiques_generales.tcecini) = 1 Then
                ' Checked only while the "activerImprimantes" option is 1, which is also the
                ' default when the key is absent. A number at or beyond the installed printer
                ' count jumps to the failure message.
                If Imprimante.num < -1 Or Imprimante.num >= System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count Then GoTo Fin
            End If

            'Initialise l'imprimante
            basImprimante.Printer = basImprimante.getImprimante(Imprimante.num)

            ' Discards any pending output on the selected printer and then writes a first string
            ' on the new document.
            basImprimante.Printer.KillDoc()
            basImprimante.Printer.Print("essai")

            'Initialisation de PageSettings avec les informations de l'imprimante
            pPageSettings = New System.Drawing.Printing.PageSettings()
            With basImprimante.Printer
                'test de l'orientation
                If Imprimante.orientation = 1 Then
                    pPageSettings.Landscape = False
                Else
                    pPageSettings.Landscape = True
                End If
                ' Twips are set before ScaleWidth/ScaleHeight are read, so the subtractions below
                ' compare two twip values.
                .ScaleMode = PowerPacks.Printing.Compatibility.VB6.ScaleModeConstants.vbTwips

                ' PaperSize is in hundredths of an inch and one inch is 1440 twips, hence the
                ' factor 14.4. The difference is the total unprintable width, floored at 0. For
                ' example, 827 × 14.4 = 11908.8, and with a ScaleWidth of 11668 that leaves 240.8.
                lLargeurPage = pPageSettings.PaperSize.Width * 14.4 - .ScaleWidth
                If lLargeurPage < 0 Then lLargeurPage = 0
                lHauteurPage = pPageSettings.PaperSize.Height * 14.4 - .ScaleHeight
                If lHauteurPage < 0 Then lHauteurPage = 0
            End With

            'teste les valeurs lues pour chaque marge
            iMargeGauche = Imprimante.MargeGauche
            ' Each margin is raised to at least half of the unprintable extent on its axis. With
            ' 240 twips unprintable, a stored left margin of 100 becomes 120, while a margin of
            ' 567 is kept.
            If iMargeGauche < lLargeurPage / 2 Then iMargeGauche = lLargeurPage / 2
            iMargeDroite = Imprimante.MargeDroite
            If iMargeDroite < lLargeurPage / 2 Then iMargeDroite = lLargeurPage / 2
            iMargeBas = Imprimante.MargeBas
            If iMargeBas < lHauteurPage / 2 Then iMargeBas = lHauteurPage / 2
            iMargeHaut = Imprimante.MargeHaut
            If iMargeHaut < lHauteurPage / 2 Then iMargeHaut = lHauteurPage / 2

            'calcul de l'extension horizontale et verticale
            Imprimante.Largeur = Imprimante.LargeurPapier - iMargeGauche - iMargeDroite - CvMmTwips(0.5) 'marge minimale imprimante

            Imprimante.hauteur = Imprimante.HauteurPapier - iMargeHaut - iMargeBas - CvMmTwips(0.5) 'marge minimale de l'imprimante

            'Calcul des propriétés de ScaleLeft et ScaleTop
            '----------------------------------------------------------------------
            Imprimante.ScaleLeft = (-iMargeGauche) + lLargeurPage / 2
            Imprimante.ScaleTop = (-iMargeHaut) + lHauteurPage / 2
            '----------------------------------------------------------------------

            Imprimante.ScaleWidth = basImprimante.Printer.ScaleWidth
            Imprimante.ScaleHeight = basImprimante.Printer.ScaleHeight

            'déclaration de la police de l'imprimante
            With basImprimante.Printer
                ' Each Support.FontChange* call returns a changed Font, so the result has to be
                ' reassigned every time. The finished font goes to Interface_entree_librairie and
                ' is not assigned to Printer.Font.
                Dim police As System.Drawing.Font = Support.FontChangeSize(basImprimante.Printer.Font, Imprimante.FontSize)
                police = Support.FontChangeName(police, "")
                police = Support.FontChangeName(police, Imprimante.FontName)
                police = Support.FontChangeSize(police, Imprimante.FontSize)
                police = Support.FontChangeBold(police, False)
                police = Support.FontChangeItalic(police, False)
                police = Support.FontChangeGdiCharSet(police, 0)
                police = Support.FontChangeStrikeout(police, False)
                police = Support.FontChangeUnderline(police, False)
                Interface_entree_librairie.setTransCAMDefaultFont(police)
                ' Solid black fill and pen, the scale origin computed above, and the cursor at the
                ' origin of the margin area.
                .FillStyle = PowerPacks.Printing.Compatibility.VB6.FillStyleConstants.vbFSSolid
                .FillColor = 0
                .ForeColor = 0
                .ScaleLeft = Imprimante.ScaleLeft
                .ScaleTop = Imprimante.ScaleTop
                .CurrentX = 0
                .CurrentY = 0
            End With

            Interface_entree_librairie.setTransCAMDefaultPageSettings(pPageSettings)

            ' Each value is written under the record's NomSection key, so reloading the same
            ' section gives back the settings used here, computed values included.
            EcritureFichierIni(Imprimante.num, Imprimante.NomSection, "NumImpri", Nothing)
            EcritureFichierIni(Imprimante.nom, Imprimante.NomSection, "NomImpri", Nothing)
            'Police et corps
            EcritureFichierIni(Imprimante.FontName, Imprimante.NomSection, "FontName", Nothing)
            EcritureFichierIni(Imprimante.FontSize, Imprimante.NomSection, "FontSize", Nothing)

            EcritureFichierIni(Imprimante.HauteurPapier, Imprimante.NomSection, "HauteurPapier", Nothing)
            EcritureFichierIni(Imprimante.LargeurPapier, Imprimante.NomSection, "LargeurPapier", Nothing)
            EcritureFichierIni(Imprimante.MargeHaut, Imprimante.NomSection, "MargeHaut", Nothing)
            EcritureFichierIni(Imprimante.MargeBas, Imprimante.NomSection, "MargeBas", Nothing)
            EcritureFichierIni(Imprimante.MargeGauche, Imprimante.NomSection, "MargeGauche", Nothing)
            EcritureFichierIni(Imprimante.MargeDroite, Imprimante.NomSection, "MargeDroite", Nothing)
            ' The zoom factor is stored as a whole percentage, so 1.25 is written as 125.
            EcritureFichierIni(CInt(Imprimante.zoom * 100), Imprimante.NomSection, "zoom", Nothing)
            EcritureFichierIni(Imprimante.color, Imprimante.NomSection, "color", Nothing)
            EcritureFichierIni(Imprimante.PaperBin, Imprimante.NomSection, "PaperBin", Nothing)
            EcritureFichierIni(Imprimante.qualite, Imprimante.NomSection, "qualite", Nothing)
            EcritureFichierIni(Imprimante.ScaleLeft, Imprimante.NomSection, "ScaleLeft", Nothing)
            EcritureFichierIni(Imprimante.ScaleTop, Imprimante.NomSection, "ScaleTop", Nothing)
            EcritureFichierIni(Imprimante.Largeur, Imprimante.NomSection, "Largeur", Nothing)
            EcritureFichierIni(Imprimante.hauteur, Imprimante.NomSection, "Hauteur", Nothing)

            '------------------------------------------------
            'sélectionne les paramètres V2 par défaut dans l'ini
            '------------------------------------------------
            EcritureFichierIni(True, Imprimante.NomSection, "ParametreV2", Nothing)
            '------------------------------------------------
            If fonctionsCommunes.FlgDev Then ' Dessine l'area de scale de l'imprimante
                printerLine(basImprimante.Printer, 0, 0, Imprimante.Largeur, 0, Nothing, "")
                printerLine(basImprimante.Printer, 0, 0, 0, Imprimante.hauteur, Nothing, "")
                printerLine(basImprimante.Printer, Imprimante.Largeur, 0, Imprimante.Largeur, Imprimante.hauteur, Nothing, "")
                printerLine(basImprimante.Printer, 0, Imprimante.hauteur, Imprimante.Largeur, Imprimante.hauteur, Nothing, "")
            End If

            ' Resets the cursor after the debug lines so the first caller output starts at the
            ' origin.
            basImprimante.Printer.CurrentX = 0
            basImprimante.Printer.CurrentY = 0

            InitPrinterPourTransCAM = True

        Else
' Reached by falling into the Else when NumImprimanteParDefaut is -1 or less, or by the GoTo from
' the range check.
Fin:
            MsgBox("Initialisation de l'imprimante impossible" & crlf & "Vérifier le paramétrage des imprimantes", MsgBoxStyle.Exclamation, "Imprimantes")
        End If
    End Function

#Region "Impression de la tournée"
    ''' <summary>
    ''' Prints one route as a landscape table. It starts with a header, then adds one block per
    ''' session listed for the route, then one block per patient listed without a session. Nothing
    ''' is printed when InitPrinter fails or when no tournee_data row matches lNumTournee. ptY
    ''' travels ByRef through the header and each imprime_seance_patient call, so every block starts
    ''' below the previous one.
    ''' </summary>
    Public Sub ImprimeTournee(ByRef lNumTournee As Integer, ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante)
        'Impression de la feuille de tournée
        'ENTREE
        'lNumTournee : numero de la tournee a imprimer

        Dim TabColWidth() As Integer
        Dim TabSeance() As Integer
        Dim TabPatientTla() As Integer
        Dim TabPatient() As Integer
        Dim ptY As Integer
        Dim iNbCol As Short
        Dim i As Short
        Dim NumPatient As Integer
        Dim NumSerie As Integer
        Dim rstTournee As DAO.Recordset
        Dim rstSeance As DAO.Recordset
        Dim flgContientSeance As Boolean
        ' Any runtime error until EndDoc goes to the handler, which cancels the print job and
        ' closes the open recordsets.
        On Error GoTo ErrImprimeTournee
        If basImprimante.InitPrinter(basImprimante.Printer, Imprimante) Then
            ' The route number is an Integer and is concatenated straight into the WHERE clause.
            rstTournee = SqlSelect(db_pat, "tournee_data", "where num = " & lNumTournee, "", "", "", "", 0, False)

            If rstTournee.RecordCount > 0 Then
                'initialisation du tableau des seances
                ReDim TabSeance(0)
                DecompLseance(lNumTournee, TabSeance)

                ReDim TabPatientTla(0)
                DecompNumPat(lNumTournee, "comp_pat_tla", TabPatientTla)

                'initialisation du tableau des patients
                ReDim TabPatient(0)
                DecompNumPat(lNumTournee, "comp_pat", TabPatient)

                'Nombre de colonnes a imprimer
                iNbCol = 7

                'Redimensionnement du tableau des variables de tabulation selon le nombre de colonnes
                ReDim TabColWidth(iNbCol)

                'Calcul de la position de debut d'impression pour chacune des colonnes
                ptY = 0
                '1ere colonne
                TabColWidth(1) = basImprimante.ajust_print("x", 4)
                '2eme colonne
                TabColWidth(2) = basImprimante.ajust_print("x", 2.5)
                '3eme colonne
                TabColWidth(3) = basImprimante.ajust_print("x", 8)
                '4eme colonne
                TabColWidth(4) = basImprimante.ajust_print("x", 10)
                '5eme colonne
                TabColWidth(5) = basImprimante.ajust_print("x", 3.5)
                '6eme colonne
                TabColWidth(6) = basImprimante.ajust_print("x", 22)
                '7eme colonne
                TabColWidth(7) = basImprimante.ajust_print("x", 6)

                ' Landscape is set after InitPrinter and after the widths have been computed, just
                ' before the first output.
                basImprimante.Printer.Orientation = PowerPacks.Printing.Compatibility.VB6.PrinterObjectConstants.vbPRORLandscape

                'impression des entetes de la feuille
                ' The name goes by value: passed ByRef, it would be written back to the field
                ' outside an Edit.
                ImprimeEnteteTournee((rstTournee.Fields("nom").Value), TabColWidth, ptY, iNbCol)

                'Impression des informations relatives a chaque seance.
                For i = 1 To UBound(TabSeance)
                    If TabSeance(i) > 0 Then
                        rstSeance = SqlSelect(db_pat, "seance_data", "where num = " & TabSeance(i), "", "", "", "", 0, False)
                        With rstSeance
                            If .RecordCount > 0 Then
                                ' The flag tells imprime_seance_patient that the current rstSeance
                                ' row is a session to print.
                                flgContientSeance = True
                                NumPatient = .Fields("num_patient").Value
                                NumSerie = .Fields("num_serie").Value
                                basImprimante.imprime_seance_patient(NumSerie, NumPatient, TabColWidth, ptY, flgContientSeance, rstSeance, TabPatientTla)
                            End If
                            ' Each session recordset is closed once its block has been printed,
                            ' before the next one is opened.
                            .Close()
                        End With 'rstSeance
                    End If
                Next i

                'impression informations relatives a chaque patient sans seance.
                For i = 1 To UBound(TabPatient)
                    If TabPatient(i) > 0 Then
                        flgContientSeance = False
                        NumPatient = TabPatient(i)
                        ' A patient with no session has no series.
                        basImprimante.imprime_seance_patient(0, NumPatient, TabColWidth, ptY, flgContientSeance, rstSeance, TabPatientTla)
                    End If
                Next i

                ' From here on errors are ignored, so a failing EndDoc is not reported and the
                ' route recordset still gets closed.
                On Error Resume Next
                basImprimante.Printer.EndDoc()    ' Le document est imprimé.
            End If 'fermeture de l'enregistrement trouvé
            rstTournee.Close()
        End If

        ' Normal exit, skipping the error handler.
        Exit Sub

' The message shows the error number and description. KillDoc then drops the partial document.
ErrImprimeTournee:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "Erreur lors de l'impression de la tournée!")
        basImprimante.Printer.KillDoc()
        ' GoTo -1 clears the active error so that the Resume Next below applies to the cleanup.
        ' Closing a recordset that is already closed then raises nothing visible.
        On Error GoTo -1
        On Error Resume Next
        If Not rstSeance Is Nothing Then rstSeance.Close()
        If Not rstTournee Is Nothing Then rstTournee.Close()
    End Sub

    ''' <summary>
    ''' Prints the centred route name and one row of column labels. Each label starts at the sum of
    ''' the widths of the columns before it. ptY is set ByRef to the line below the labels so the
    ''' caller can continue from there.
    ''' </summary>
    Private Sub ImprimeEnteteTournee(ByRef sNomEntete As String, ByRef TabColWidth() As Integer, ByRef ptY As Integer, ByRef iNbCol As Short)
        'Impression de l'entete de la page de la tournee
        'Entree : TabColWidth : tableau des positions x pour chaque colonne
        '         ptY         : position y plus haute de l'entete
        '         iNbCol      : nombre de colonnes

        Dim ptX As Integer

        ' entete du document

        Printer.Font = Support.FontChangeSize(Printer.Font, 12)
        Printer.Font = Support.FontChangeBold(Printer.Font, True)
        Printer.Font = Support.FontChangeName(Printer.Font, Parametres.Imprimante.NamePolice)

        ' The title is centred on half the page width, using text width / 1.8 instead of / 2,
        ' which shifts it slightly right. With Width 16838 and a text width of 3600, ptX = 8419 −
        ' 2000 = 6419.
        ptX = ((Printer.Width / 2) - (Printer.TextWidth(sNomEntete) / 1.8))
        Printer.CurrentX = ptX
        ptY = 0
        Printer.CurrentY = ptY
        Printer.Print(sNomEntete)

        'en tete du tableau
        ptX = 0
        ' The label row starts two title heights below the top of the page.
        ptY = (Printer.TextHeight(sNomEntete) * 2)

        Printer.CurrentX = ptX
        Printer.CurrentY = ptY
        Printer.Print("Nom et prénom")

        ' The x position adds up as it goes: "Adresse" starts at TabColWidth(1), "Tél." at
        ' TabColWidth(1)+(2), and so on up to "Acte" at the sum of widths 1 to 6.
        ptX = ptX + TabColWidth(1)
        Printer.CurrentX = ptX
        Printer.CurrentY = ptY
        Printer.Print("Adresse")

        ptX = ptX + TabColWidth(2)
        Printer.CurrentX = ptX
        Printer.CurrentY = ptY
        Printer.Print("Tél.")

        ptX = ptX + TabColWidth(3)
        Printer.CurrentX = ptX
        Printer.CurrentY = ptY
        Printer.Print("Heure")

        ptX = ptX + TabColWidth(4)
        Printer.CurrentX = ptX
        Printer.CurrentY = ptY
        Printer.Print("Post it")

        ptX = ptX + TabColWidth(5)
        Printer.CurrentX = ptX
        Printer.CurrentY = ptY
        Printer.Print("Tla")

        ptX = ptX + TabColWidth(6)
        Printer.CurrentX = ptX
        Printer.CurrentY = ptY
        Printer.Print("Acte")

        ' Moves ptY two lines of label height below the label row. The caller's first data line
        ' starts there.
        ptY = ptY + (Printer.TextHeight("NOM") * 2)
    End Sub
#End Region

#Region "Impression des quittances"
    ''' <summary>
    ''' Prints a receipt on its own Printer p, not on the shared basImprimante.Printer. It reads the
    ''' current recette, impaye, tbPatient and Medecin values. f1 is late-bound and must
    ''' expose Tmontant, n_data, mode(), payeur and flg_autre_recette.
    ''' </summary>
    Public Sub imprime_quittance(ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante, ByRef f1 As Object)
        Dim i As Short
        ' A separate Printer instance, so this receipt forms its own document and its EndDoc does
        ' not close the document open on basImprimante.Printer.
        Dim p As New PowerPacks.Printing.Compatibility.VB6.Printer
        Dim c As String
        Dim ce As DAO.Recordset = Nothing
        ' The amounts array is read from the form once, on entry. Index 0 holds the remainder
        ' amount handled after the payment lines.
        Dim Tmontant() As type_montant = f1.Tmontant

        If basImprimante.InitPrinter(p, Imprimante) Then

            p.FontSize = 14
            p.FontBold = True

            ' 14-point bold title with the payment date and today's date, then 10-point normal
            ' text for the body.
            p.Print("Quittance pour le règlement du " & CStr(recette.Fields("date").Value) & " (imprimée le " & sDateJour & ")" & crlf)
            p.FontSize = 10
            p.FontBold = False
            ' Writes 80 dashes without line breaks, then Print() ends the line. The same pattern
            ' separates every section.
            For i = 1 To 80
                p.Write("-")
            Next

            p.Print()
            p.Print("Docteur" & " " & Medecin.nom & " " & Medecin.prenom)
            ' The specialty name is printed only when the selected row has a num above 0. The
            ' table is closed straight away.
            BaseUtil.OuvertureTable(db_com, ce, "ssv_specialite_base", 0, False, "")

            SelEnrTb(Val(Medecin.code_specialite), ce, IdErreurSelEnrTbMessageEtEnr0, "")
            If ce.Fields("num").Value > 0 Then p.Print(ce.Fields("nom").Value)
            ce.Close()

            ' The PS identification number is printed as groups of 2, 1 and the remaining
            ' characters, followed by its key: "123456789" with key "0" gives "12 3 456789 0".
            ' Errors while formatting are skipped.
            On Error Resume Next
            p.Print(Mid(Medecin.num_identification_ps, 1, 2) & " " & Mid(Medecin.num_identification_ps, 3, 1) & " " & Mid(Medecin.num_identification_ps, 4) & " " & Medecin.cle_num_identification_ps)
            On Error GoTo 0
            p.Print(crlf & Medecin.adr)

            For i = 1 To 80
                p.Write("-")
            Next
            p.Print()

            ' This Resume Next stays in force for the rest of the routine. A failing line is
            ' skipped and printing goes on.
            On Error Resume Next

            'caisse AMO
            c = recup_caisse_paiements(True, f1.n_data)
            If c <> "" Then
                p.Print("Caisse AMO : " & c)
            End If
            'caisse AMC
            c = recup_caisse_paiements(False, f1.n_data)
            If c <> "" Then
                p.Print("Caisse AMC : " & c)
            End If

            For i = 1 To 80
                p.Write("-")
            Next
            p.Print()
            p.Print()
            ' Positions impaye on the first row whose num_recette equals the form's n_data.
            BaseUtil.IndexEnr(impaye, "num_recette")
            BaseUtil.SeekEnr(impaye, "=", f1.n_data, Nothing, Nothing, Nothing, Nothing)
            c = ""
            ' The loop stops at end of table, on no match, on the first row of another receipt, or
            ' at once when n_data is 1 or less. Each new line goes in front of the previous ones,
            ' so rows A, B, C print as C, B, A.
            Do Until impaye.EOF Or f1.n_data <= 1 Or impaye.NoMatch
                If impaye.Fields("num_recette").Value <> f1.n_data Then Exit Do
                If c = "" Then
                    c = LigneQuittance()
                Else
                    c = LigneQuittance() & crlf & c
                End If
                impaye.MoveNext()
            Loop
            p.Print(c)

            p.Print()
            ' 51 spaces after the label push the 12-character right-aligned total to the right of
            ' the line.
            p.Print("Total à régler: " & Space(51) & PrixCadreDroite(recette.Fields("montant"), 12, 0, 0, recette.Fields("date"), Nothing) & crlf)
            p.Print()
            For i = 1 To 80
                p.Write("-")
            Next
            p.Print()
            p.Print()

            'détail des paiements
            SelEnrTb(recette.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")

            ' Only slots with a mode above 0 are printed. Mode 3 shows the payer typed on the
            ' form. Every other mode shows the patient's surname and first name, padded to 45
            ' characters.
            For i = 1 To UBound(Tmontant)
                If Tmontant(i).mode > 0 Then
                    If Tmontant(i).mode = 3 Then 'cartes bancaires
                        p.Print("Payé en " & ChaineCadreGauche(f1.mode(Tmontant(i).mode).Caption, 11, " ", 0, 0) & " par " & ChaineCadreGauche(f1.payeur, 45, " ", 0, 0) & PrixCadreDroite(Tmontant(i).montant, 10, 0, 0, recette.Fields("date"), Nothing))
                    Else
                        p.Print("Payé en " & ChaineCadreGauche(f1.mode(Tmontant(i).mode).Caption, 11, " ", 0, 0) & " par " & ChaineCadreGauche(tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value, 45, " ", 0, 0) & PrixCadreDroite(Tmontant(i).montant, 10, 0, 0, recette.Fields("date"), Nothing))
                    End If
                End If
            Next


            'gestion de l'autres recette ou trop perçu
            If Tmontant(0).montant <> 0 Then
                Tmontant(0).mode = 6
                ' When the form flags another receipt, the absolute value of the remainder is
                ' printed under "Autre recette".
                If f1.flg_autre_recette Then
                    p.Print(ChaineCadreGauche("Autre recette", 19, " ", 0, 0) & Space(50) & PrixCadreDroite(Math.Abs(Tmontant(0).montant), 10, 0, 0, recette.Fields("date"), Nothing))
                Else
                    If Tmontant(0).montant > 0 Then
                        ' A positive remainder uses the mode-6 caption, padded and then cut to 69
                        ' characters so the amount lines up. A negative one is printed negated
                        ' under "Trop perçu", so -500 prints as 500.
                        p.Print(Left(ChaineCadreGauche(f1.mode(Tmontant(0).mode).Caption, 19, " ", 0, 0) & Space(69), 69) & PrixCadreDroite(Tmontant(0).montant, 10, 0, 0, recette.Fields("date"), Nothing))
                    Else
                        p.Print(ChaineCadreGauche("Trop perçu", 19, " ", 0, 0) & Space(50) & PrixCadreDroite(-Tmontant(0).montant, 10, 0, 0, recette.Fields("date"), Nothing))
                    End If
                End If
            End If

            p.Print()
            For i = 1 To 80
                p.Write("-")
            Next
            p.Print()
            p.Print()
            ' Ends the receipt's own document only. basImprimante.Printer is left untouched.
            p.EndDoc()
        End If

    End Sub
    ''' <summary>
    ''' Builds the two receipt lines for the impaye row currently under the caller's cursor. The
    ''' first line holds the date, the patient name padded to 30 characters, the act nomenclature
    ''' padded to 30 characters and the amount. The second line is indentation, plus FSE details
    ''' when the consultation has a code. When no consultation matches, the result is only a line
    ''' break.
    ''' </summary>
    Private Function LigneQuittance() As String
        Dim sChaine As String
        Dim s As String
        Dim sChaine2 As String
        Dim ab As DAO.Recordset = Nothing
        Dim pa As DAO.Recordset = Nothing
        Dim aa As DAO.Recordset = Nothing

        sChaine = ""
        sChaine2 = ""

        ' Lookups are done on recordsets obtained through OuvertureTableClone. The caller's loop
        ' then moves impaye itself with MoveNext.
        BasBase.OuvertureTableClone(aa, consult)
        BasBase.OuvertureTableClone(ab, impaye)
        ' Selects the impaye row by its num, then the patient of that row.
        SelEnrTb(impaye.Fields("num").Value, ab, IdErreurSelEnrTbMessageEtEnr0, "")          ' Lit l'enregistrement de l'impayé

        BasBase.OuvertureTableClone(pa, tbPatient)
        BasBase.SelEnrTb(ab.Fields("num_patient").Value, pa, IdErreurSelEnrTbMessageEtEnr0, "")  ' Lit l'enregistrement du patient

        ' The consultation is looked up by the impaye row's num_origine, through the num_impaye
        ' index.
        BaseUtil.IndexEnr(aa, "num_impaye")       ' Index sur num_impaye
        SelEnrTb(ab.Fields("num_origine").Value, aa, IdErreurSelEnrTbEnr0, "")
        If BasBase.NoMatch(aa) = False Then

            sChaine = CStr(impaye.Fields("date").Value) & " "
            ' Appending 30 spaces before Left(...,30) pads short names and cuts long ones, so the
            ' columns keep a fixed width.
            sChaine = sChaine & Left(pa.Fields("nom").Value + " " + pa.Fields("prenom").Value + Space(30), 30)

            sChaine = sChaine & " " & Left(aa.Fields("nomenclature").Value + Space(30), 30)

            s = sChaine
            sChaine = s & " " & PrixCadreDroite(ab.Fields("montant"), 8, 0, 0, ab.Fields("date"), Nothing)
            sChaine2 = "   "
            ' The FSE number and base amount are added only for consultations with a code_consult
            ' above 0. The base amount comes from the shared Strfse invoice, not from the impaye
            ' row.
            If aa.Fields("code_consult").Value > 0 Then
                sChaine2 = sChaine2 & "( FSE n° " & CStr(ab.Fields("num").Value) & " - Base de remboursement " & PrixCadre(Strfse.facfse.ident.mttotal, Nothing, Nothing, ab.Fields("date"), Nothing, "") & " )"
            End If
        End If
        LigneQuittance = sChaine & crlf & sChaine2
        ' The three recordsets are closed and released before returning. The caller calls this
        ' once per impaye row.
        pa.Close()
        pa = Nothing
        aa.Close()
        aa = Nothing
        ab.Close()
        ab = Nothing


    End Function

#End Region
#Region "edition ordonnance auxiliaire"
    ''' <summary>
    ''' Prints a portrait page for an auxiliary prescription on the shared printer. It uses the ini
    ''' offsets and, only when the "Cerfa" option is set, an invoice number and date line. Any error
    ''' shows the printer warning and leaves the routine.
    ''' </summary>
    Public Sub imprime_ordonnance_aux(ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante, ByRef lNumconsult As Integer)
        Dim r As DAO.Recordset

        On Error GoTo ErrImpressionFeuille
        If lNumconsult > 0 Then
            r = SqlSelect(db_consult, "consult_data", "where num = " & lNumconsult, "", "", "", "", 0, False)

            If r.RecordCount > 0 Then
            End If
            r.Close()
        End If
        Dim flag_firstpage As Boolean
        ' The "Cerfa" ini flag decides whether the invoice line is printed.
        flag_firstpage = LecIniBool("feuille_de_soins", "Cerfa", Nothing, Nothing)

        ' The module-level offsets are reloaded from the ini file. The vertical one is increased
        ' by a further 3000, and the new values stay set after this routine returns.
        xoff = LecIniVal("Feuille_de_soins", "xoff", Nothing, Nothing)
        yoff = LecIniVal("Feuille_de_soins", "yoff", Nothing, Nothing)
        yoff = yoff + 3000

        basImprimante.Printer.Orientation = PowerPacks.Printing.Compatibility.VB6.PrinterObjectConstants.vbPRORPortrait

        If flag_firstpage Then
            basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 12)
            basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, False)

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 27)
            ' The invoice number comes from Interface_entree_librairie.getNextIdFse and the date
            ' from the current Strfse invoice.
            basImprimante.Printer.Print("Facture n°" & Interface_entree_librairie.getNextIdFse() & " du " & Strfse.facfse.ident.datfse)
        End If

        On Error GoTo ErrImpressionFeuille

        ' A new page is started before EndDoc.
        basImprimante.Printer.NewPage()    ' Page suivante.
        basImprimante.Printer.EndDoc()    ' Le document est imprimé.

        On Error GoTo 0

        Exit Sub

ErrImpressionFeuille:
        MsgBox("Impression impossible" & crlf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
        Exit Sub
    End Sub
#End Region

#Region "Impression des feuilles de soins"
    ''' <summary>
    ''' Sends the call to the auxiliary or the practitioner layout, depending on the global
    ''' FlgVersionAuxiliaire. The duplicate flag is passed on; the auxiliary version takes it as an
    ''' Object.
    ''' </summary>
    Public Sub edition_feuille_soins(ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante, Optional ByRef flgDuplicata As Boolean = False)
        If FlgVersionAuxiliaire Then
            edition_feuille_soins_aux(Imprimante, flgDuplicata)
        Else
            edition_feuille_soins_med(Imprimante, flgDuplicata)
        End If
    End Sub

    ''' <summary>
    ''' Fills a care sheet on A4 portrait. With the "Cerfa" option set, it prints one page per group
    ''' of 4 items with the date and the Vitale card identity. Otherwise it prints the patient and
    ''' act fields from consult and tbPatient at millimetre offsets. Nothing is printed when
    ''' InitPrinter fails, and any error shows the printer warning.
    ''' </summary>
    Private Sub edition_feuille_soins_med(ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante, Optional ByRef flgDuplicata As Boolean = False)
        Dim Situation5 As Boolean
        Dim x As Single
        Dim I, nbrfeuille, tot_row, s1 As Short
        Dim code_nomenc As String
        Dim sAmc As String
        Dim i5 As Integer
        Dim tot_paye As Integer

        On Error GoTo ErrImpressionFeuille
        'choix du cerfa à l'impression
        Situation5 = LecIniBool("feuille_de_soins", "Cerfa", Nothing, Nothing)

        'Initialise l'imprimante
        basImprimante.Printer.Orientation = PowerPacks.Printing.Compatibility.VB6.PrinterObjectConstants.vbPRORPortrait
        ' Paper size, orientation and font size are forced on the caller's record before
        ' InitPrinter, so they are also what InitPrinter works from.
        Imprimante.LargeurPapier = CvMmTwips(210) ' Format A4
        Imprimante.HauteurPapier = CvMmTwips(297)

        Imprimante.orientation = 1
        Imprimante.FontSize = 12
        ' In this routine xoff and yoff hold millimetres taken from the margins; later lines
        ' multiply them by 56.7 twips per mm.
        xoff = CvTwipsMm(Imprimante.MargeGauche)
        yoff = CvTwipsMm(Imprimante.MargeHaut)

        If InitPrinter(basImprimante.Printer, Imprimante) = True Then
            If Situation5 Then
                ' Pages hold 4 items each and are rounded up. For 9 items, Int(9/4) = 2, the
                ' remainder 1 adds a page, so 3 pages. Zero to 4 items give a single page.
                tot_paye = Interface_entree_librairie.getNbPrestationsLigne(0)
                If Val(tot_paye) <= 4 Then
                    nbrfeuille = 1
                Else
                    nbrfeuille = Int(Val(tot_paye) / 4)
                    If Val(tot_paye) Mod 4 <> 0 Then nbrfeuille = nbrfeuille + 1
                End If
                tot_row = 0
                For I = 1 To nbrfeuille
                    i5 = 0
                    ' Every page after the first starts a new page, and each page repeats the same
                    ' header block.
                    If I > 1 Then basImprimante.Printer.NewPage()
                    basImprimante.PrintXY(basImprimante.Printer, 164, 17, basImprimante.Format_Date_Print(Strfse.facfse.ident.datfse, True, 0), 5)
                    basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, True)

                    basImprimante.PrintXY(basImprimante.Printer, 34, 30, VITALE.benef(benec).Fields(VITALE_NOM_PATRO), 0)
                    ' The usual name is appended only when it is non-empty and differs from the
                    ' birth name. The first name follows after " - ".
                    If VITALE.benef(benec).Fields(VITALE_NOM_USUEL) <> "" And VITALE.benef(benec).Fields(VITALE_NOM_USUEL) <> VITALE.benef(benec).Fields(VITALE_NOM_PATRO) Then
                        basImprimante.Printer.Write(" " & VITALE.benef(benec).Fields(VITALE_NOM_USUEL))
                    End If

                    basImprimante.Printer.Write("  -  " & VITALE.benef(benec).Fields(VITALE_PRENOM))
                    basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, False)
                    basImprimante.PrintXY(basImprimante.Printer, 57, 39, VITALE.assure.Fields(VITALE_NUMERO_IMMAT), 5)
                    basImprimante.PrintXY(basImprimante.Printer, 126, 39, VITALE.assure.Fields(VITALE_CLE_MATRICULE), 5)

                    basImprimante.PrintXY(basImprimante.Printer, 57, 47, basImprimante.Format_Date_Print(Vitale_function.cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)), True, 0), 5)
                    ' A quality other than 0 or -1 marks a beneficiary who is not the insured
                    ' person. In that case benef(1)'s names are printed as well, and the insured
                    ' number is printed again when it is present.
                    If Val(VITALE.benef(benec).Fields(VITALE_QUALITE)) <> 0 And Val(VITALE.benef(benec).Fields(VITALE_QUALITE)) <> -1 Then
                        basImprimante.PrintXY(basImprimante.Printer, 34, 56, VITALE.benef(1).Fields(VITALE_NOM_PATRO), 0)
                        If VITALE.benef(1).Fields(VITALE_NOM_USUEL) <> "" And VITALE.benef(1).Fields(VITALE_NOM_USUEL) <> VITALE.benef(1).Fields(VITALE_NOM_PATRO) Then
                            basImprimante.Printer.Write(" " & VITALE.benef(1).Fields(VITALE_NOM_USUEL))
                        End If
                        basImprimante.Printer.Write("  -  " & VITALE.benef(1).Fields(VITALE_PRENOM))
                        If VITALE.assure.Fields(VITALE_NUMERO_IMMAT) <> "" Then
                            basImprimante.PrintXY(basImprimante.Printer, 57, 66, VITALE.assure.Fields(VITALE_NUMERO_IMMAT), 5)
                            basImprimante.PrintXY(basImprimante.Printer, 126, 66, VITALE.assure.Fields(VITALE_CLE_MATRICULE), 5)
                        End If
                    End If
                Next I
            Else
                ' The first character of code_feuille picks the row: "0" uses row 92 mm, anything
                ' else row 119 mm, each offset by yoff.
                code_nomenc = Reduc(consult.Fields("code_feuille"), 0)
                If Mid(code_nomenc, 1, 1) = "0" Then
                    s1 = 92
                Else
                    s1 = 119
                End If

                basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 10)
                basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, True)
                ' Multiplying by 56.7 turns millimetres into twips: xoff = 10 gives 567.
                basImprimante.Printer.CurrentX = xoff * 56.7
                basImprimante.Printer.CurrentY = yoff * 56.7
                basImprimante.Printer.Write(" ")

                basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 12)
                basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, True)
                basImprimante.Printer.CurrentX = ((xoff + 48) * 56.7)
                basImprimante.Printer.CurrentY = ((yoff + 62) * 56.7)
                basImprimante.Printer.Write(tbPatient.Fields("nom"))

                basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 10)
                basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, True)
                basImprimante.Printer.CurrentX = ((xoff + 48) * 56.7)
                basImprimante.Printer.CurrentY = ((yoff + 67) * 56.7)
                basImprimante.Printer.Write(tbPatient.Fields("prenom"))

                basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 10)
                basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, False)

                basImprimante.Printer.CurrentX = ((xoff + 6) * 56.7)
                basImprimante.Printer.CurrentY = ((yoff + s1) * 56.7)
                basImprimante.Printer.Write(Support.Format(consult.Fields("date").Value, "dd/mm/yyyy"))

                basImprimante.Printer.CurrentX = ((xoff + 27) * 56.7)
                basImprimante.Printer.CurrentY = ((yoff + s1) * 56.7)
                basImprimante.Printer.Write(consult.Fields("nomenclature"))

                ' An "O" is printed in the prescription box when the consultation's
                ' edition_ordonnance flag is set.
                If consult.Fields("edition_ordonnance").Value Then
                    basImprimante.Printer.CurrentX = ((xoff + 68) * 56.7)
                    basImprimante.Printer.CurrentY = ((yoff + s1) * 56.7)
                    basImprimante.Printer.Write("O")
                End If
                ' A second character of "0" prints only the amount, at column 108. Otherwise the
                ' AMC code goes at 108 and again at 187, with the amount at 170 between them.
                If Mid(code_nomenc, 2, 1) = "0" Then
                    basImprimante.Printer.CurrentX = ((xoff + 108) * 56.7)
                    basImprimante.Printer.CurrentY = ((yoff + s1) * 56.7)

                    x = consult.Fields("montant").Value
                    ' The amount is in hundredths: x = 12345 prints as "123,45F", with the
                    ' fraction padded to two digits, so 1205 prints "12,05F".
                    basImprimante.Printer.Print(Support.Format(Int(x / 100), "0") + "," + Support.Format(Int(x - (Int(x / 100) * 100)), "00") + "F")
                Else
                    sAmc = Reduc(tbPatient.Fields("amc"), 0)
                    ' code_nomenc keeps the result of the last of the three Extr calls on the AMC
                    ' string.
                    code_nomenc = StringUtil.Extr(sAmc, 0)
                    code_nomenc = StringUtil.Extr(sAmc, 0)
                    code_nomenc = StringUtil.Extr(sAmc, 0)
                    basImprimante.Printer.CurrentX = ((xoff + 108) * 56.7)
                    basImprimante.Printer.CurrentY = ((yoff + s1) * 56.7)

                    ' An empty code, or the literal "99999997", prints "CMU" instead of the code.
                    If code_nomenc = "" Or code_nomenc = "99999997" Then
                        basImprimante.Printer.Print("CMU")
                    Else
                        basImprimante.Printer.Print(code_nomenc)
                    End If

                    basImprimante.Printer.CurrentX = ((xoff + 170) * 56.7)
                    basImprimante.Printer.CurrentY = ((yoff + s1) * 56.7)

                    x = consult.Fields("montant").Value
                    basImprimante.Printer.Print(Support.Format(Int(x / 100), "0") + "," + Support.Format(Int(x - (Int(x / 100) * 100)), "00") + "F")

                    basImprimante.Printer.CurrentX = ((xoff + 187) * 56.7)
                    basImprimante.Printer.CurrentY = ((yoff + s1) * 56.7)

                    If code_nomenc = "" Or code_nomenc = "99999997" Then
                        basImprimante.Printer.Print("CMU")
                    Else
                        basImprimante.Printer.Print(code_nomenc)
                    End If

                End If
                ' When the third or fourth character of code_feuille is "1", the font is set to
                ' bold and the cursor moves 4 mm below the act row; no text is written here.
                If Mid(Reduc(consult.Fields("code_feuille"), 0), 3, 1) = "1" Or Mid(Reduc(consult.Fields("code_feuille"), 0), 4, 1) = "1" Then
                    basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 10)
                    basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, True)
                    basImprimante.Printer.CurrentX = ((xoff + 47) * 56.7)
                    basImprimante.Printer.CurrentY = (((yoff + s1) + 4) * 56.7)
                End If
            End If
            On Error GoTo ErrImpressionFeuille
            ' A page break and EndDoc end the sheet in both layouts.
            basImprimante.Printer.NewPage()    ' Page suivante.
            basImprimante.Printer.EndDoc()    ' Le document est imprimé.
            On Error GoTo 0
        End If
        Exit Sub
ErrImpressionFeuille:
        MsgBox("Impression impossible" & crlf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
    End Sub
    ''' <summary>
    ''' Prints the auxiliary care sheet, one page per group of 6 acts. Each page repeats the invoice
    ''' date, the prescriber ID, specialty and name, and the prescription date, using positions from
    ''' ajust_print. Any error shows the printer warning.
    ''' </summary>
    Private Sub edition_feuille_soins_aux(ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante, Optional ByRef flgDuplicata As Object = Nothing)
        ' Version auxiliaire
        Dim i, nbpges, ppge As Short
        Dim nacte As Short
        Dim NumTable As DAO.Recordset
        Dim flgDupl As Boolean

        On Error GoTo ErrImpressionFeuille

        ' A missing or Nothing duplicate argument counts as False.
        If IsNothing(flgDuplicata) Then
            flgDupl = False
        Else
            flgDupl = flgDuplicata
        End If

        ' xoff and yoff are reloaded from the ini file in their raw form, without conversion.
        xoff = LecIniVal("Feuille_de_soins", "xoff", Nothing, Nothing)
        yoff = LecIniVal("Feuille_de_soins", "yoff", Nothing, Nothing)

        basImprimante.Printer.Orientation = PowerPacks.Printing.Compatibility.VB6.PrinterObjectConstants.vbPRORPortrait

        nacte = NbActes(True)

        ' Pages are rounded up: 13 acts give Int(13/6) = 2 pages, the remainder 1 adds a third.
        ' Zero to 6 acts give one page.
        If nacte <= 6 Then
            nbpges = 1
        Else
            nbpges = Int(nacte / 6)
            If nacte Mod 6 <> 0 Then
                nbpges = nbpges + 1
            End If
        End If

        i = 0
        For ppge = 1 To nbpges
            Dim ti As Integer = 0
            If ppge > 1 Then basImprimante.Printer.NewPage()  ' Page suivante.
            basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 12)
            basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, False)

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.24)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 35)

            basImprimante.Printer.Write(basImprimante.Format_Date_Print(Strfse.facfse.ident.datfse, False, 0))


            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.4)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3)

            basImprimante.Printer.Print((Strfse.facfse.ident.idprescripteur))


            ' Single quotes are doubled so that the prescriber ID stays one SQL string literal,
            ' for example O'Neil becomes O''Neil.
            NumTable = SqlSelect(db_com, "prescripteur_base", "where NumIdFacture = '" & Replace(Strfse.facfse.ident.idprescripteur, "'", "''") & "'", "", "", "", "", 0, False)
            If NumTable.RecordCount > 0 Then
                ' The specialty number is printed only when it is above 0, padded to two digits,
                ' so 7 prints "07". The name is printed whenever a row is found.
                If NumTable.Fields("num_specialite").Value > 0 Then
                    basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.1)
                    basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3)

                    basImprimante.Printer.Print(Support.Format(NumTable.Fields("num_specialite").Value, "00"))
                End If

                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.37)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.9)

                basImprimante.Printer.Print((NumTable.Fields("nom_prenom").Value))

            End If
            ' The prescriber recordset is closed on every page, since it is reopened at each pass
            ' through the loop.
            NumTable.Close()

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.26)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.7)

            ' The prescription date is printed last on each page.
            basImprimante.Printer.Print(basImprimante.Format_Date_Print(Strfse.facfse.ident.datpres, True, 0))

        Next ppge

        On Error GoTo ErrImpressionFeuille
        basImprimante.Printer.NewPage()    ' Page suivante.
        basImprimante.Printer.EndDoc()    ' Le document est imprimé.
        On Error GoTo 0

        Exit Sub

ErrImpressionFeuille:
        MsgBox("Impression impossible" & crlf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
        Exit Sub
    End Sub

#End Region
#Region "impression bon de transport"
    ''' <summary>
    ''' Fills a transport voucher from the edit form and the current patient and Vitale card data.
    ''' Tick boxes get an "X" at positions from ajust_print, and within each option group only the
    ''' first checked option is marked, since the tests are chained with ElseIf. Nothing is printed
    ''' when InitPrinter fails.
    ''' </summary>
    Public Sub imprime_bon_transport(ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante, ByRef frm_edition As Object)
        Dim r As DAO.Recordset
        Dim px As Double

        If InitPrinter(basImprimante.Printer, Imprimante) Then

            ' Here the ini offsets are turned into twips as they are read, unlike the care-sheet
            ' routines, which keep xoff and yoff in millimetres.
            xoff = LecIniVal("transport", "xoff", Nothing, Nothing) * 56.7
            yoff = LecIniVal("transport", "yoff", Nothing, Nothing) * 56.7

            basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 12)

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 3)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 7.05)

            ' The patient's surname and first name are printed in 12 points before the font is
            ' made bold for the boxes.
            basImprimante.Printer.Write(tbPatient.Fields("nom").Value)

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 3)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 6.5)

            basImprimante.Printer.Write(tbPatient.Fields("prenom").Value)

            basImprimante.Printer.Font = Support.FontChangeBold(basImprimante.Printer.Font, True)

            ' Situation 3 also prints the date taken from the form's TDateAT field.
            If frm_edition._Situation_0.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2.24)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 5.1)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition._Situation_1.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2.24)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 4.67)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition._Situation_2.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.18)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 5.1)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition._Situation_3.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.18)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 4.67)
                basImprimante.Printer.Print("X")
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.4)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 4.2)
                basImprimante.Printer.Print(basImprimante.Format_Date_Print(frm_edition.TDateAT, True, 0))
            End If

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 9)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3.6)
            basImprimante.Printer.Write(frm_edition.TTrajet)

            ' Option 1 also prints the count typed in TNbre beside its box.
            If frm_edition._type_trans_0.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 4.6)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3.2)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition._type_trans_1.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 4.6)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3)
                basImprimante.Printer.Print("X")

                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2.9)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3)
                basImprimante.Printer.Print(frm_edition.TNbre)
            ElseIf frm_edition._type_trans_2.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.9)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3.2)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition._type_trans_3.checked Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.18)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 3.2)
                basImprimante.Printer.Print("X")
            End If
            If frm_edition.Choix100(0).Value Then

                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.52)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.87)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition.Choix100(1).Value Then

                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.34)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.87)
                basImprimante.Printer.Print("X")
            End If

            ' All transport modes share the x column px = 2.8. Modes 2 and 3 mark a common box and
            ' then a one-way or round-trip box.
            px = 2.8
            If frm_edition.mode(0).Value Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", px)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.6)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition.mode(1).Value Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", px)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.5)
                basImprimante.Printer.Print("X")
            ElseIf frm_edition.mode(2).Value Or frm_edition.mode(3).Value Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", px)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.4)
                basImprimante.Printer.Print("X")
                If frm_edition.mode(2).Value Then  ' aller sans retour
                    basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.34)
                    basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.35)
                    basImprimante.Printer.Print("X")
                ElseIf frm_edition.mode(3).Value Then  ' aller - retour
                    basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.52)
                    basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.35)
                    basImprimante.Printer.Print("X")
                End If
            ElseIf frm_edition.mode(4).Value Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", px)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.28)
                basImprimante.Printer.Print("X")
            End If

            If frm_edition.condition(0).Value Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2.17)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.18)
                basImprimante.Printer.Print("X")
            ElseIf (frm_edition.condition(1).Value) Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.52)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.18)
                basImprimante.Printer.Print("X")
            End If

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 9)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 1.95)
            basImprimante.Printer.Print(frm_edition.TMedical)

            ' The date and town are printed in 9 points, then the font returns to 12 for the
            ' insurance number.
            basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 9)

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.59)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.03)
            basImprimante.Printer.Print(frm_edition.tdate)

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.4)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 2.03)
            basImprimante.Printer.Print(frm_edition.TVille)

            basImprimante.Printer.Font = Support.FontChangeSize(basImprimante.Printer.Font, 12)

            basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2.8)
            basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 1.5)
            ' The insured number and its key are joined with a space and passed to
            ' AffichageFormatNumSecu before printing.
            basImprimante.Printer.Print(AffichageFormatNumSecu((VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & " " & VITALE.assure.Fields(VITALE_CLE_MATRICULE))))

            ' uniquement dans le cas d'un avec un ayant droit
            If (Val(VITALE.benef(benec).Fields(VITALE_QUALITE)) <> 0 And Val(VITALE.benef(benec).Fields(VITALE_QUALITE)) <> -1) Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 1.59)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 1.46)
                basImprimante.Printer.Write(VITALE.benef(1).Fields(VITALE_NOM_PATRO))
                If VITALE.benef(1).Fields(VITALE_NOM_USUEL) <> "" And VITALE.benef(1).Fields(VITALE_NOM_USUEL) <> VITALE.benef(1).Fields(VITALE_NOM_PATRO) Then
                    basImprimante.Printer.Write(" " & VITALE.benef(1).Fields(VITALE_NOM_USUEL))
                End If

                basImprimante.Printer.Write("  -  " & VITALE.benef(1).Fields(VITALE_PRENOM))

                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2.8)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 1.42)

                basImprimante.Printer.Print((VITALE.assure.Fields(VITALE_CODE_REGIME) & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)))
            End If


            Dim Lignesup As Short
            Dim Ligne_sup As String
            Lignesup = 0
            Ligne_sup = ""

            ' Builds one address line from patient_data. The street is included, uppercased, only
            ' when it holds fewer than 3 line breaks, followed by postcode and town. "1 rue x",
            ' "75001" and "Paris" give "1 RUE X 75001 Paris".
            If patient.NumPatient > 0 Then
                r = SqlSelect(db_pat, "patient_data", "where num = " & patient.NumPatient, "", "", "", "", 0, False)
                If r.RecordCount > 0 Then
                    Lignesup = NbOccurenceDansChaine((r.Fields("adr_rue").Value), vbCrLf)
                    If Lignesup < 3 Then
                        Ligne_sup = Ligne_sup & UCase(r.Fields("adr_rue").Value) & " " 'adresse supplementaire
                    Else
                        Lignesup = 0
                    End If
                    If r.Fields("cp").Value <> "" Or r.Fields("ville").Value <> "" Then
                        If (r.Fields("cp").Value) <> "" Then
                            Ligne_sup = Ligne_sup & r.Fields("cp").Value
                        End If
                        If (r.Fields("ville").Value) <> "" Then
                            Ligne_sup = Ligne_sup + " " & r.Fields("ville").Value
                        End If
                        Lignesup = Lignesup + 1
                    End If
                End If

                r.Close()
            End If
            ' The address line is printed only when something was gathered, so a patient number of
            ' 0 or a missing row leaves it blank.
            If Ligne_sup <> "" Then
                basImprimante.Printer.CurrentX = basImprimante.ajust_print("x", 2.8)
                basImprimante.Printer.CurrentY = basImprimante.ajust_print("y", 1.37)
                basImprimante.Printer.Print(Ligne_sup)
            End If

            On Error GoTo ErrImpressionFeuille
            ' A page break and EndDoc end the voucher.
            basImprimante.Printer.NewPage()    ' Page suivante.
            basImprimante.Printer.EndDoc()    ' Le document est imprimé.
            On Error GoTo 0

        End If


        Exit Sub

ErrImpressionFeuille:
        MsgBox("Impression impossible" & crlf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
        Exit Sub
    End Sub
#End Region
End Module
