' Prints FSE sheets on a PrintPageEventArgs page, either from the current card and invoice data
' (imp_nou_feuille) or by rebuilding a stored invoice from its saved blocks
' (reimpression_d_une_fse_new, reached through reimpressionfse_new). Every printed value is placed
' from an "x,y" position read from an INI section held in wsrecto or wsverso. printer_X and
' printer_Y turn those positions into page coordinates using the margins, the per-row spacing and
' rapportimpression. rechparam_actes_fse must run before the line printers, because it loads the
' font, margins, rows per sheet and row spacing they read. Pagination state lives in module
' fields, chiefly impnfimp_i, which carries the next entry to print from one PrintPage call to the
' next while the routines set HasMorePages. Many draw helpers skip drawing when the apercu key of
' tcecini equals 1.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Imports Teleservices
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.ImprimanteUtil
Imports Teleservices.Vitale_function
Imports Teleservices.Vitale_declaration
Imports Teleservices.fonctionsCommunes


Namespace ZenveLio
Public Module modimp

    'IMPRESSION DES FSE
    Public nblignesfseimp, interlignesfseimp As Short
    ''' <summary>
    ''' Text gathered while a sheet's rows print. Each line printer appends "/" (once the text is
    ''' non-empty) and then the identification it finds in the appareils table for that entry, and
    ''' imprimer_radia_ion_new draws the result at key t4. Both print routines reset it to empty
    ''' before their sheet loop.
    ''' </summary>
    Public radia_ion As String
    Public numpagefse As Short
    ''' <summary>
    ''' Read by printer_Y: any nonzero value adds ecart_ald to every Y position it computes. The
    ''' line printers set it to -1 unless facfse.ident.aldfse is "N", and imprimer_entete_fse_new
    ''' sets it to 0. The value stays in force for every later draw until one of them changes it.
    ''' </summary>
    Public impald As Short
    ''' <summary>
    ''' Extra vertical offset, read from the ecartald key by rechparam_actes_fse. printer_Y adds it
    ''' before dividing by rapportimpression.
    ''' </summary>
    Public ecart_ald As Integer
    ''' <summary>
    ''' When true, the print loops show a prompt asking for the next sheet before each sheet after
    ''' the first.
    ''' </summary>
    Public msg_page As Short
    Public biris_monttotf, biris_monttotra, biris_monttotrc As Double
    Public biris_nbfac As Short

    ''' <summary>
    ''' Shared drawing tools read by every helper here without null checks. wfont is set by
    ''' rechparam_actes_fse and wpen is set to black by the reprint path, so both must be assigned
    ''' before any draw helper runs.
    ''' </summary>
    Public wpen As Pen
    Public wfont As Font

    ''' <summary>
    ''' Number of the stored sheet to reprint; reimpressionfse_new reads it before each page and
    ''' writes it back afterwards.
    ''' </summary>
    Public impnofse As Integer
    ''' <summary>
    ''' Divisor applied by printer_X and printer_Y to every position. The reprint sets it to the
    ''' rapportx key divided by 10, so the default 145 gives 14.5.
    ''' </summary>
    Public rapportimpression As Single
    ''' <summary>
    ''' Index into saisiefse of the next entry to print. It survives between PrintPage calls, which
    ''' is how a later page resumes where the previous one stopped. Both print routines start from
    ''' it, so it has to hold 0 when a new job begins.
    ''' </summary>
    Public impnfimp_i As Short
    ''' <summary>
    ''' Used instead of a configured font only when the verso section has no police key.
    ''' </summary>
    Public default_font As Font = Nothing
    Public default_page_settings As PageSettings = Nothing
    ''' <summary>
    ''' When True, the reprint draws a background image loaded from disk at the top-left corner of
    ''' the page before drawing any field.
    ''' </summary>
    Public pourImpressionDansFichier As Boolean = False

    ''' <summary>
    ''' Draws an "X" at the s&lt;num&gt; position of the recto section, or nothing when the value is
    ''' blank. The position read is used as page units as it stands and only the margins are
    ''' converted from twips, unlike imprimer_croix_avecapercu, which converts the whole sum.
    ''' </summary>
    Public Sub imprimer_croix(ByVal num As Short, ByRef e As PrintPageEventArgs)
        Dim varresult, varpath1 As Object
        Dim varcarac As String
        varcarac = Space(254)
        varresult = GetPrivateProfileString(wsrecto, "s" & CStr(num), "0,0 ", varcarac, 250, fisisoinini)
        varcarac = Trim(varcarac)
        ' Trim removes the buffer padding and Left then cuts one more trailing character. The
        ' value that remains must contain a comma, because Left(varcarac, varpath1 - 1) fails when
        ' InStr returns 0.
        varcarac = Left(varcarac, Len(varcarac) - 1)
        varpath1 = InStr(varcarac, ",", CompareMethod.Text)
        If Trim(varcarac) <> "" Then
            ' With the value "100,200" and both margins at 0, the cross lands at (100, 200) in
            ' page units.
            e.Graphics.DrawString("X", wfont, wpen.Brush, CDbl(Left(varcarac, varpath1 - 1)) + _TwipsToPixelsX(vmargeg), CDbl(Right(varcarac, Len(varcarac) - varpath1)) + _TwipsToPixelsY(vmargeh))
        End If
    End Sub
    ''' <summary>
    ''' Same as imprimer_croix, but with the position in twips, and only when apercu in tcecini is
    ''' not 1.
    ''' </summary>
    Public Sub imprimer_croix_avecapercu(ByVal num As Short, ByRef e As PrintPageEventArgs)
        Dim varresult As Object
        Dim varcarac As String
        varcarac = Space(254)
        varresult = GetPrivateProfileString(wsrecto, "s" & CStr(num), "0,0 ", varcarac, 250, fisisoinini)
        varcarac = Trim(varcarac)
        varcarac = Left(varcarac, Len(varcarac) - 1)
        varresult = InStr(varcarac, ",", CompareMethod.Text)
        If Trim(varcarac) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                ' Position and margin are added in twips first and converted together, so a value
                ' of "1440,0" with zero margins is passed to _TwipsToPixelsX as 1440.
                e.Graphics.DrawString("X", wfont, wpen.Brush, _TwipsToPixelsX(CDbl(Left(varcarac, varresult - 1)) + vmargeg), _TwipsToPixelsY(CDbl(Right(varcarac, Len(varcarac) - varresult)) + vmargeh))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the verso layout from the INI file into module state and into
    ''' PrintDocumentGeneral.DefaultPageSettings: orientation, top and left margins, font, rows per
    ''' sheet, row spacing, ecart_ald and the page prompt flag. Both print routines call it again
    ''' before each sheet after the first, so these settings are reread for every sheet.
    ''' </summary>
    Public Sub rechparam_actes_fse()
        Dim varret As Integer
        Dim variable As String

        ' An orientation of 1 gives portrait with vorientimp = 1. Any other value, including a
        ' missing key, gives landscape with vorientimp = 2.
        If GetPrivateProfileint(wsverso, "orientation", 0, fisisoinini) = 1 Then
            vorientimp = 1
            PrintDocumentGeneral.DefaultPageSettings.Landscape = False
        Else
            vorientimp = 2
            PrintDocumentGeneral.DefaultPageSettings.Landscape = True
        End If

        variable = Space(254)
        ' GetPrivateProfileString returns the number of characters copied, so Left keeps exactly
        ' the value. A key that is present but empty leaves "", and CDbl then throws.
        varret = GetPrivateProfileString(wsverso, "margeh", "0 ", variable, 250, fisisoinini)
        variable = Left(variable, varret)
        ' The value is multiplied by 56.7 to get the twips held in vmargeh, which _TwipsToPixelsY
        ' turns into the pixel margin. For example, 10 gives 567 twips.
        vmargeh = CDbl(variable) * 56.7
        PrintDocumentGeneral.DefaultPageSettings.Margins.Top = _TwipsToPixelsY(vmargeh)

        variable = Space(254)
        varret = GetPrivateProfileString(wsverso, "margeg", "0 ", variable, 250, fisisoinini)
        variable = Left(variable, varret)
        vmargeg = CDbl(variable) * 56.7
        PrintDocumentGeneral.DefaultPageSettings.Margins.Left = _TwipsToPixelsX(vmargeg)

        variable = Space(254)
        ' A return of 0 means the police key is missing or empty, and only then is default_font
        ' reused, and only if it has been set. Otherwise the font name (default Courier New) and
        ' size (default 9) are read and a new regular font is built. Val turns a size that is not
        ' a number into 0.
        If GetPrivateProfileString(wsverso, "police", "", variable, 250, fisisoinini) = 0 And Not default_font Is Nothing Then
            wfont = default_font
        Else
            variable = Space(254)
            varret = GetPrivateProfileString(wsverso, "police", "Courier New ", variable, 250, fisisoinini)
            variable = Left(variable, varret)
            policenom = variable
            variable = Space(254)
            varret = GetPrivateProfileString(wsverso, "taille", "9 ", variable, 250, fisisoinini)
            variable = Left(variable, varret)
            policetaille = Val(variable)
            wfont = New Font(policenom, policetaille, FontStyle.Regular)
        End If

        variable = Space(254)
        ' nbrligne is the number of entries per sheet (default 2). The reprint uses it as the
        ' divisor in its page count and in its Mod test, so a value of 0 makes those operations
        ' fail.
        varret = GetPrivateProfileString(wsverso, "nbrligne", "2 ", variable, 250, fisisoinini)
        variable = Left(variable, varret)
        nblignesfseimp = Val(variable)

        variable = Space(254)
        ' interligne is the vertical step between printed rows (default 500); printer_Y adds it
        ' limp times.
        varret = GetPrivateProfileString(wsverso, "interligne", "500 ", variable, 250, fisisoinini)
        variable = Left(variable, varret)
        interlignesfseimp = Val(variable)

        variable = Space(254)
        varret = GetPrivateProfileString(wsverso, "ecartald", "0 ", variable, 250, fisisoinini)
        variable = Left(variable, varret)
        ecart_ald = Val(variable)

        variable = Space(254)
        varret = GetPrivateProfileString(wsverso, "msgpage", "1 ", variable, 250, fisisoinini)
        variable = Left(variable, varret)
        If variable = "1" Then
            msg_page = True
        Else
            msg_page = False
        End If
        msg_page = False
    End Sub
    ''' <summary>
    ''' PrintPage handler for a sheet built from the current card (VITALE) and invoice (facfse,
    ''' saisiefse) data. Each call draws the header zones, then one sheet of entries starting at
    ''' impnfimp_i. When the sheet fills and entries remain, it sets HasMorePages and returns early,
    ''' so the totals are drawn only by the call that prints the last entry, or after an error.
    ''' </summary>
    Public Sub imp_nou_feuille(ByVal sender As Object, ByVal e As PrintPageEventArgs)

        Dim numactif As Short
        Dim j, ligne, nf_ As Short

        Try
            Dim variable As String = ""

            'preparation entete
            imprimer_zone_de_texte_new(34, impfds.dateImpFds.ToString("dd/MM/yyyy"), e)
            imprimer_zone_de_texte_new(0, VITALE.assure.Fields(VITALE_NUMERO_IMMAT), e)
            imprimer_zone_de_texte_new(1, VITALE.assure.Fields(VITALE_CLE_MATRICULE), e)
            ' When a usual name exists, it is added in parentheses after the birth surname and
            ' first name.
            If VITALE.benef(benec).Fields(VITALE_NOM_USUEL) <> "" Then
                imprimer_zone_de_texte_new(10, VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM) & " (" & VITALE.benef(benec).Fields(VITALE_NOM_USUEL) & ")", e)
            Else
                imprimer_zone_de_texte_new(10, VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(benec).Fields(VITALE_PRENOM), e)
            End If
            imprimer_zone_de_texte_new(60, cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE)), e)
            ' The insured's own name goes to zone 2 only when the beneficiary quality is not "00".
            If VITALE.benef(benec).Fields(VITALE_QUALITE) <> "00" Then
                imprimer_zone_de_texte_new(2, Trim(facfse.ident.nom_assure & " " & facfse.ident.prenom_assure), e)
            End If

            ' Any error in the address lookup is swallowed, so the sheet still prints without zone
            ' 61.
            Try
                Dim pINfos As Teleservices.structures_publiques_cartevitale.donnpatass = interface_librairie.getInfosPatientBase
                If Not pINfos Is Nothing Then
                    imprimer_zone_de_texte_new(61, Trim(pINfos.adresse & vbTab & pINfos.cp & vbTab & pINfos.ville), e)
                End If
            Catch ex As Exception

            End Try

            'Gestion duplicata FSE
            Dim variable_duplicata As String
            Dim Res_duplicata As Object
            ' The red, 20-point bold Arial banner is drawn only when the r62 key of the recto
            ' section differs from the default "0,0 ". Its position comes from printer_X and
            ' printer_Y, which read r62 from the verso section, so both sections need the key.
            If impfds.duplicataFds = True Then
                Try
                    variable_duplicata = Space(255)
                    Res_duplicata = GetPrivateProfileString(wsrecto, "r62", "0,0 ", variable_duplicata, 250, fisisoinini)
                    If Left(variable_duplicata, Res_duplicata) <> "0,0 " Then
                        Dim Stylo_duplicata As New Pen(Color.Red)
                        Dim mafont_duplicata As New Font("ARIAL", 20, FontStyle.Bold)
                        e.Graphics.DrawString("DUPLICATA FSE ne Permet pas le Remboursement", mafont_duplicata, Stylo_duplicata.Brush, printer_X("r62", 0), printer_Y("r62", 0))
                        mafont_duplicata.Dispose()
                        Stylo_duplicata.Dispose()
                    End If
                Catch ex As Exception
                End Try
            End If

            ' Regime, fund and centre codes are printed only when tpamo or tpcomp is "O".
            If facfse.ident.tpamo = "O" Or facfse.ident.tpcomp = "O" Then
                imprimer_zone_de_texte_new(14, VITALE.assure.Fields(VITALE_CODE_REGIME) & " " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & " " & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), e)
            End If

            ' The date of the first act of the first entry goes to zone 15. A blank date is
            ' skipped; any other text must be a valid date, or CDate throws into the outer catch.
            If Trim(facfse.prest(saisiefse(0).prestfac(0)).datep) <> "" Then
                imprimer_zone_de_texte_new(15, CDate(facfse.prest(saisiefse(0).prestfac(0)).datep).ToString("dd/MM/yyyy"), e)
            End If
            ' When neither acctfse nor matfse is "O", zone 26 gets its mark and accfse chooses
            ' zone 19 plus the date, or zone 21. codjustif then picks one box: 1 gives 30, 3 and 7
            ' both give 31, 4 gives 29, any other nonzero code gives 33, and 0 gives none.
            If facfse.ident.acctfse <> "O" And facfse.ident.matfse <> "O" Then
                imprimer_zone_de_texte_new(26, "X", e)
                If facfse.ident.accfse = "O" Then
                    imprimer_zone_de_texte_new(19, "X", e)
                    imprimer_zone_de_texte_new(20, CDate(facfse.ident.dateaccmat).ToString("dd/MM/yyyy"), e)
                Else
                    imprimer_zone_de_texte_new(21, "X", e)
                End If
                If facfse.prest(saisiefse(0).prestfac(0)).codjustif = 0 Then
                    'rien coche
                Else
                    Select Case facfse.prest(saisiefse(0).prestfac(0)).codjustif
                        Case 1
                            imprimer_zone_de_texte_new(30, "X", e)
                        Case 3
                            imprimer_zone_de_texte_new(31, "X", e)
                        Case 4
                            imprimer_zone_de_texte_new(29, "X", e)
                        Case 7
                            imprimer_zone_de_texte_new(31, "X", e)
                        Case Else
                            imprimer_zone_de_texte_new(33, "X", e)
                    End Select
                End If
            Else
                ' Otherwise the acctfse and matfse blocks each print their own mark and date, and
                ' both print when both flags are "O".
                If facfse.ident.acctfse = "O" Then
                    imprimer_zone_de_texte_new(16, "X", e)
                    imprimer_zone_de_texte_new(17, facfse.ident.noacc & " " & facfse.ident.cleacct, e)
                    imprimer_zone_de_texte_new(18, CDate(facfse.ident.dateaccmat).ToString("dd/MM/yyyy"), e)
                End If
                If facfse.ident.matfse = "O" Then
                    imprimer_zone_de_texte_new(22, "X", e)
                    imprimer_zone_de_texte_new(23, CDate(facfse.ident.dateaccmat).ToString("dd/MM/yyyy"), e)
                End If
            End If
            ' Zone 25 is checked only inside the tpamo branch, so tpcomp = "O" on its own marks
            ' nothing here.
            If facfse.ident.tpamo = "O" Then
                imprimer_zone_de_texte_new(24, "X", e)
                If facfse.ident.tpcomp = "O" Then
                    imprimer_zone_de_texte_new(25, "X", e)
                End If
            End If

            'impression du parcours de soins
            impression_parcours_soins_new(facfse.ident.IPS, facfse.ident.nomOriente, facfse.ident.prenomOriente, e)

            ' Crosses 7 to 15 are each drawn on their own flag, through imprimer_croix, which
            ' ignores the apercu preview setting.
            If facfse.ident.croix_a_imprimer(7) Then imprimer_croix(7, e)
            If facfse.ident.croix_a_imprimer(8) Then imprimer_croix(8, e)
            If facfse.ident.croix_a_imprimer(9) Then imprimer_croix(9, e)
            If facfse.ident.croix_a_imprimer(10) Then imprimer_croix(10, e)
            If facfse.ident.croix_a_imprimer(11) Then imprimer_croix(11, e)
            If facfse.ident.croix_a_imprimer(12) Then imprimer_croix(12, e)
            If facfse.ident.croix_a_imprimer(13) Then imprimer_croix(13, e)
            If facfse.ident.croix_a_imprimer(14) Then imprimer_croix(14, e)
            If facfse.ident.croix_a_imprimer(15) Then imprimer_croix(15, e)
            'impression lignes de la fse
            j = 0
            ' Counts the filled entries. j stops at the first empty prestasaisie or at MAX_LIGNES,
            ' so entries after a gap are not counted.
            Do Until j >= MAX_LIGNES Or saisiefse(j).prestasaisie = ""
                j = j + 1
            Loop

            ' The Double quotient is rounded half to even when stored in the Short: 4 entries at 2
            ' per sheet give 3, and 3 entries give 2.5, stored as 2.
            nf_ = j / nblignesfseimp + 1
            j = 0


            numactif = 1

            Dim snumfac As String
            snumfac = saisiefse(0).prestasaisie
            radia_ion = "" 'preparation du radiation/ion pour impression
            ' Sheet loop resuming at impnfimp_i. On any call not starting at entry 0, the layout
            ' is reloaded and the optional prompt shown; then the prescriber block and up to
            ' nblignesfseimp entries are drawn.
            Do While impnfimp_i < MAX_LIGNES And saisiefse(j).prestasaisie <> ""
                If impnfimp_i <> 0 Then
                    rechparam_actes_fse()
                    If msg_page Then
                        MsgBox("Inserer la feuille de soins suivante.", , "Impression FSE")
                    End If
                End If
                imprimer_datpres(facfse.ident.datpres, e)
                imprimer_idprescripteur_new(facfse.ident.idprescripteur, e)
                imprimer_nomprescrip_new(facfse.ident.nomprescrip, e)

                variable = Space(254)
                Dim vresult = GetPrivateProfileString(wsrecto, "libellett", "", variable, 250, fisisoinini)
                variable = Left(variable, vresult)
                If variable <> "" Then
                    Dim wpos As String = Space(254)
                    Dim respostt = GetPrivateProfileString(wsrecto, "positiontt", "0,0 ", wpos, 250, fisisoinini)
                    wpos = Left(wpos, respostt)
                    Dim varpath1 = InStr(wpos, ",", CompareMethod.Text)
                    If wpos <> "" Then
                        MsgBox("Printer.Print(varpath3)")
                    End If
                End If

                'impression numero de facture
                variable = Space(254)
                vresult = GetPrivateProfileString(wsrecto, "libellenofacture", "", variable, 250, fisisoinini)
                variable = Left(variable, vresult)
                If variable <> "" Then
                    Dim foptes As DAO.Recordset = bdd.OpenRecordset("select max(sdes_code) as [maxsto] from stockage_DES", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                    If foptes.EOF And foptes.BOF Then
                        ' à ne pas imprimer
                    Else
                        Dim wpos As String = Space(255)
                        Dim resposnfac = GetPrivateProfileString(wsrecto, "positionnofacture", "0,0 ", wpos, 250, fisisoinini)
                        wpos = Left(wpos, resposnfac)
                        Dim varpath1 = InStr(wpos, ",", CompareMethod.Text)


                        If wpos <> "" Then

                        End If
                    End If
                    foptes.Close()
                    foptes = Nothing
                End If


                variable = Space(254)
                vresult = GetPrivateProfileString(wsrecto, "libellepage", "", variable, 250, fisisoinini)
                variable = Left(variable, vresult)

                If variable <> "" Then
                    Dim wpos As String = Space(254)
                    Dim resposnfac = GetPrivateProfileString(wsrecto, "positionpage", "0,0 ", wpos, 250, fisisoinini)
                    wpos = Left(wpos, resposnfac)
                    Dim varpath1 = InStr(wpos, ",", CompareMethod.Text)
                    If wpos <> "" Then

                    End If
                End If


                ligne = 0
                ' Fills at most nblignesfseimp rows. ligne + 1 is the row passed to printer_Y, so
                ' the first row sits one interligne below the c-key positions.
                Do Until ligne >= nblignesfseimp Or saisiefse(impnfimp_i).prestasaisie = ""

                    ' An entry without its own date takes the print date from impfds before it is
                    ' drawn.
                    If saisiefse(impnfimp_i).datesaisie.Length = 0 Then
                        saisiefse(impnfimp_i).datesaisie = impfds.dateImpFds.ToString("dd/MM/yyyy")
                    End If

                    ' The "1" argument is not "2", so the detail column is printed for a new
                    ' sheet.
                    imprimeruneligne_fse_new(impnfimp_i, ligne + 1, "1", e)
                    ligne = ligne + 1
                    j = j + 1
                    impnfimp_i = impnfimp_i + 1
                Loop

                Dim totv As String = radia_ion
                imprimer_radia_ion_new(radia_ion, e)

                numactif = numactif + 1

                'rupture de facture
                If saisiefse(impnfimp_i).prestasaisie = "" Then
                    e.HasMorePages = False
                    Exit Do
                End If

                ' When the sheet is full and entries remain, another PrintPage call is requested
                ' and the sub returns before the totals. impnfimp_i already points at the next
                ' entry.
                If ligne >= nblignesfseimp Then
                    e.HasMorePages = True
                    Exit Sub
                End If

            Loop
        Catch ex As Exception
            ' An error is shown in a message box, and the totals are still drawn afterwards with
            ' whatever ligne holds.
            MessageBox.Show(ex.Message)
        End Try
        'impression total
        imprimertotalfse_new(ligne, nblignesfseimp, CStr(facfse.ident.mttotal), e)
        imprimertotaleneuro_new(ligne, nblignesfseimp, e)


    End Sub


    ''' <summary>
    ''' PrintPage handler for a reprint. It passes impnofse as an Object so the ByRef parameter of
    ''' reimpression_d_une_fse_new can hand a value back, then stores that value again in impnofse.
    ''' </summary>
    Public Sub reimpressionfse_new(ByVal pd As Object, ByVal ev As PrintPageEventArgs)
        Dim nocourant As Object
        nocourant = impnofse
        reimpression_d_une_fse_new(nocourant, ev)
        impnofse = nocourant
    End Sub

    ''' <summary>
    ''' Rebuilds a stored sheet and draws one page of it. It reads the stock record (stockage_DES)
    ''' and its unsigned block rows (stockage_FSE, in SFSE_CODE order) and turns each row's buffer
    ''' into SSV blocks, which refill facfse and saisiefse. The page is then drawn with the same
    ''' zone helpers as a new sheet, plus extra titles when SDES_TYPE_FACTURE is 2. Pagination
    ''' resumes from impnfimp_i. reimpression_en_cours is True during the run, and the result is
    ''' False on both paths.
    ''' </summary>
    Public Function reimpression_d_une_fse_new(ByRef nofse As Object, ByRef e As PrintPageEventArgs) As Boolean

        Dim varresult, varreponse, varpath1, varpath2 As Object
        Dim varcarac, vsql, vsql2 As String
        Dim ssvbuffer As String = Space(32001)
        Dim ssvloc() As Structures_publiques_services.SSVBloc
        Dim ssvlocmax, i As Integer
        Dim ssvh As Short = -1
        Dim oldssvh As Short
        Dim ssvhcount As Integer
        Dim EstParrallele As Boolean = False
        Dim j, ligne, numpage, nf_ As Short
        Dim totv As Object
        'récup fse
        Dim rs_des, rs_fse As DAO.Recordset
        reimpression_en_cours = True

        If pourImpressionDansFichier Then
            Dim img As System.Drawing.Image
            img = System.Drawing.Image.FromFile("O:\SV\PROJETDOTNET\TransCAM_Interface\Resources\FSP_CERFA_12541_02.jpg")
            e.Graphics.DrawImage(img, 0, 0)
            img.Dispose()
        End If

        ssvlocmax = 0

        ' rapportx is stored multiplied by ten: the default 145 gives a divisor of 14.5, so an x
        ' of 2900 with a zero margin ends up at 200.
        rapportimpression = GetPrivateProfileint("impressions", "rapportx", 145, fisisoinini) / 10

        ' nofse is converted to Integer once and used in both queries. The FSE query keeps only
        ' rows whose SFSE_SIGNEE is false.
        Dim varauthv As Integer = nofse
        vsql = "select * from stockage_DES where SDES_CODE = " & varauthv
        vsql2 = "select * from stockage_FSE where (SFSE_SIGNEE = false AND SFSE_CODE_STOCK = " & varauthv & ") order by SFSE_CODE"

        rs_des = bdd.OpenRecordset(vsql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        rs_fse = bdd.OpenRecordset(vsql2, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' If the stock record or its block rows are missing, the user is told, both recordsets are
        ' closed and nothing is drawn.
        If rs_des.EOF Or rs_fse.EOF Then

            varpath2 = "Copie d'une feuille de soins"
            varpath1 = vbExclamation
            varpath1 = MsgBox("La feuille de soins N° " & CStr(varauthv) & " n'a pas été stockée ou n'est pas signée.", varpath1, varpath2)
            rs_des.Close()
            rs_fse.Close()
            reimpression_en_cours = False
            Return False
        Else
            ' Patient names from the stock record go to nomimpfds and prenomimpfds, printed later
            ' in zone 10. The insured's names are replaced only when the library reports
            ' patientOk.
            nomimpfds = rs_des.Fields("sdes_nompatient").Value
            prenomimpfds = rs_des.Fields("sdes_prenompatient").Value

            Dim patInfos As structures_publiques_librairie.tPatientInfos = interface_librairie.recupereInfosPatientImpression(CType(rs_des.Fields("SDES_NOPATIENT").Value, Integer), CStr(rs_des.Fields("sdes_nompatient").Value), CStr(rs_des.Fields("sdes_prenompatient").Value))
            If patInfos.patientOk Then

                facfse.ident.prenom_assure = patInfos.prenom_assure
                facfse.ident.nom_assure = patInfos.nom_assure
            End If

            Do While Not rs_fse.EOF
                'lecture ssvbuffer + creation tableau bloc

                ReDim Preserve ssvloc(ssvlocmax + 1)
                ' Before each row, the array is grown with Preserve so it keeps one slot past
                ' ssvlocmax. Only indexes 0 to ssvlocmax - 1 are read below.
                ssvloc(ssvlocmax) = SSVBuffer2Bloc(CStr(rs_fse.Fields("sfse_ssvbloc").Value))
                ssvlocmax = ssvlocmax + 1
                rs_fse.MoveNext()
            Loop
            ' ssvh is the saisiefse entry being filled and ssvhcount is how many acts it already
            ' holds. oldssvh detects a change of entry so that ssvhcount restarts at 0.
            oldssvh = -1
            ' nligne starts at 1, so no act is ever stored at pointer 0, which the line printers
            ' treat as the end of an entry's act list.
            Dim nligne As Integer = 1

            'remise à 0 du montant
            facfse.ident.mttotal = 0

            ' Blocks are handled by their Type; any type not listed is skipped.
            For i = 0 To ssvlocmax - 1


                Dim effafield As Integer
                effafield = ssvloc(i).Type
                effafield = ssvloc(i).FieldsCount

                Select Case ssvloc(i).Type
                    Case 1110
                        ' Block dates are eight characters: characters 7-8, 5-6 and 1-4 are
                        ' rearranged into day/month/year text before CDate parses them.
                        facfse.ident.datfse = CDate(Mid(ssvloc(i).Fields(2), 7, 2) & "/" & Mid(ssvloc(i).Fields(2), 5, 2) & "/" & Mid(ssvloc(i).Fields(2), 1, 4))
                    Case 1130
                        impfds.Rgimpfds = ssvloc(i).Fields(4)
                    Case 1180
                        ' Block 1180 supplies PSimpfds and the two orienteur name fields that
                        ' impression_parcours_soins_new prints later.
                        impfds.PSimpfds = ssvloc(i).Fields(0)
                        impfds.psorienteur = ssvloc(i).Fields(4)
                        impfds.psprenomorienteur = ssvloc(i).Fields(5)
                    Case 1220
                        facfse.ident.atnbjours = Val(ssvloc(i).Fields(0))
                        facfse.ident.atdatefin = CDate(Mid(ssvloc(i).Fields(1), 7, 2) & "/" & Mid(ssvloc(i).Fields(1), 5, 2) & "/" & Mid(ssvloc(i).Fields(1), 1, 4))
                    Case 1310
                        ' Fields 0 to 2 are joined with spaces and later printed in zone 14.
                        impfds.RCCimpfds = ssvloc(i).Fields(0) & " " & ssvloc(i).Fields(1) & " " & ssvloc(i).Fields(2)
                    Case 1321
                        ' The contract fields from 1321 and 1450 blocks are printed, in zones 40
                        ' to 45, only when SDES_TYPE_FACTURE is 2.
                        facfse.ident.cc.contrat = ssvloc(i).Fields(1)
                        facfse.ident.cc.domaine = ssvloc(i).Fields(8)
                        facfse.ident.cc.hote = ssvloc(i).Fields(10)
                        facfse.ident.cc.identifiantassureAMC = ssvloc(i).Fields(3)
                        facfse.ident.cc.Routage = ssvloc(i).Fields(7)
                    Case 1450
                        facfse.ident.cc.aiguillage = ssvloc(i).Fields(0)
                    Case 1610

                        ' An act that estActeSecondaireOuComplementaire reports as not secondary
                        ' opens the next saisiefse entry; a secondary act stays in the current
                        ' entry and is joined to it with "+". ssvh starts at -1, so the first act
                        ' block must open an entry, or saisiefse(-1) would be indexed.
                        If ssvfse.estActeSecondaireOuComplementaire(ssvloc(i).Fields(3), False) = False Then
                            ssvh = ssvh + 1
                        End If

                        'Mantis-0027444 PaliersSuccessifs
                        If EstParrallele Then
                            ssvh = ssvh + 1
                        End If
                        If ssvh <> oldssvh Then
                            oldssvh = ssvh
                            ssvhcount = 0
                        End If
                        If saisiefse(ssvh).prestasaisie <> "" Then
                            saisiefse(ssvh).prestasaisie = saisiefse(ssvh).prestasaisie & "+"
                        End If
                        saisiefse(ssvh).prestasaisie = saisiefse(ssvh).prestasaisie & ssvloc(i).Fields(3)
                        ' prestfac(ssvhcount) points from the entry to the facfse.prest slot just
                        ' filled. For example, a principal act followed by a secondary act gives
                        ' prestfac(0) = 1 and prestfac(1) = 2 for a single entry.
                        saisiefse(ssvh).prestfac(ssvhcount) = nligne 'pointeur de la facture vers
                        ' la saisie
                        facfse.prest(nligne).presta_Renamed = ssvloc(i).Fields(3)
                        facfse.prest(nligne).complementp = ssvloc(i).Fields(4)
                        facfse.prest(nligne).quantite = Val(ssvloc(i).Fields(8))
                        ' Coefficient, unit price and amount are stored in hundredths, so a field
                        ' holding "1250" becomes 12.5.
                        facfse.prest(nligne).coefficient = Val(ssvloc(i).Fields(7)) / 100 'on passe 3 digits
                        'Mantis-0027444 PaliersSuccessifs Ajout parenthése
                        facfse.prest(nligne).prixunitaire = Val(ssvloc(i).Fields(10)) / 100
                        facfse.prest(nligne).qualifdep = ssvloc(i).Fields(6)
                        facfse.prest(nligne).montantpaye = Val(ssvloc(i).Fields(5)) / 100
                        ' Every act block adds its paid amount to mttotal, which was reset to 0
                        ' before the loop, so the printed total is the sum over all act blocks.
                        facfse.ident.mttotal = facfse.ident.mttotal + facfse.prest(nligne).montantpaye
                        nligne = nligne + 1
                        ssvhcount = ssvhcount + 1
                        ' Only 1610 blocks set the entry's datesaisie; 1620 and 1630 acts leave it
                        ' as it was.
                        saisiefse(ssvh).datesaisie = Mid(ssvloc(i).Fields(1), 7, 2) & "/" & Mid(ssvloc(i).Fields(1), 5, 2) & "/" & Mid(ssvloc(i).Fields(1), 1, 4)
                    ' 1620 and 1630 blocks follow the same steps as 1610, with the coefficient
                    ' fixed at 1, but their fields differ. 1620 takes the quantity from field 4
                    ' and the amount from field 3, 1630 the reverse, and both take the unit price
                    ' from field 5.
                    Case 1620
                        'gestion des actes secondaires ou complémentaire
                        If ssvfse.estActeSecondaireOuComplementaire(ssvloc(i).Fields(2), False) = False Then
                            ssvh = ssvh + 1
                        End If

                        If ssvh <> oldssvh Then
                            oldssvh = ssvh
                            ssvhcount = 0
                        End If
                        If saisiefse(ssvh).prestasaisie <> "" Then
                            saisiefse(ssvh).prestasaisie = saisiefse(ssvh).prestasaisie & "+"
                        End If
                        saisiefse(ssvh).prestasaisie = saisiefse(ssvh).prestasaisie & ssvloc(i).Fields(2)
                        saisiefse(ssvh).prestfac(ssvhcount) = nligne 'pointeur de la facture vers
                        ' la saisie
                        facfse.prest(nligne).presta_Renamed = ssvloc(i).Fields(2)
                        facfse.prest(nligne).quantite = Val(ssvloc(i).Fields(4))
                        facfse.prest(nligne).coefficient = 1
                        facfse.prest(nligne).prixunitaire = Val(ssvloc(i).Fields(5)) / 100
                        facfse.prest(nligne).montantpaye = Val(ssvloc(i).Fields(3)) / 100
                        facfse.ident.mttotal = facfse.ident.mttotal + facfse.prest(nligne).montantpaye
                        nligne = nligne + 1
                        ssvhcount = ssvhcount + 1
                    Case 1630
                        'gestion des actes secondaires ou complémentaire
                        If ssvfse.estActeSecondaireOuComplementaire(ssvloc(i).Fields(2), False) = False Then
                            ssvh = ssvh + 1
                        End If

                        If ssvh <> oldssvh Then
                            oldssvh = ssvh
                            ssvhcount = 0
                        End If
                        If saisiefse(ssvh).prestasaisie <> "" Then
                            saisiefse(ssvh).prestasaisie = saisiefse(ssvh).prestasaisie & "+"
                        End If
                        saisiefse(ssvh).prestasaisie = saisiefse(ssvh).prestasaisie & ssvloc(i).Fields(2)
                        saisiefse(ssvh).prestfac(ssvhcount) = nligne 'pointeur de la facture vers
                        facfse.prest(nligne).presta_Renamed = ssvloc(i).Fields(2)
                        facfse.prest(nligne).quantite = Val(ssvloc(i).Fields(3))
                        facfse.prest(nligne).coefficient = 1
                        facfse.prest(nligne).prixunitaire = Val(ssvloc(i).Fields(5)) / 100
                        facfse.prest(nligne).montantpaye = Val(ssvloc(i).Fields(4)) / 100
                        facfse.ident.mttotal = facfse.ident.mttotal + facfse.prest(nligne).montantpaye
                        nligne = nligne + 1
                        ssvhcount = ssvhcount + 1
                    Case 2100
                        ' Block 2100 attaches CCAM details to the act last stored in the current
                        ' entry (prestfac(ssvhcount - 1)), so it must follow an act block of that
                        ' entry. prestaCCAM switches the page loop to
                        ' imprimeruneligne_fse_acteCCAM_new only when the marked act is the
                        ' entry's first.
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).prestaCCAM = True
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).actedetail = ssvloc(i).Fields(1)   'code acte detaille:16
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).associationCCAM = ssvloc(i).Fields(9)
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).modCCAM.modAMO(1) = ssvloc(i).Fields(5)
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).modCCAM.modAMO(2) = ssvloc(i).Fields(6)
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).modCCAM.modAMO(3) = ssvloc(i).Fields(7)
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).modCCAM.modAMO(4) = ssvloc(i).Fields(8)
                        facfse.prest(saisiefse(ssvh).prestfac(ssvhcount - 1)).remboursementexceptionnelCCAM = ssvloc(i).Fields(10)
                End Select
            Next i
            'pour reimpr
            varreponse = MsgBoxResult.Yes

            If varreponse = MsgBoxResult.Yes Then
                ' The reprint uses a fixed black pen. donfds.wsverso takes the value of
                ' donfds.wsnouf before rechparam_actes_fse reloads the layout.
                wpen = Pens.Black
                interface_librairie.charger_sup_assure()

                donfds.wsverso = donfds.wsnouf

                rechparam_actes_fse()
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                'recup de la marge à gauche et en haut

                varcarac = Space(254)
                varresult = GetPrivateProfileString(donfds.wsrecto, "margeh", "0 ", varcarac, 250, fisisoinini)
                varcarac = Trim(varcarac)
                donfds.vmargeh = CDbl(Left(varcarac, Len(varcarac) - 1)) * 56.7

                varcarac = Space(254)
                varresult = GetPrivateProfileString(wsrecto, "margeg", "0 ", varcarac, 250, fisisoinini)
                varcarac = Trim(varcarac)
                ' After rechparam_actes_fse, the left margin is read again from the recto section,
                ' trimmed, cut by one character as in imprimer_croix and scaled by 56.7. This
                ' overrides the vmargeg value that call set from the verso section.
                vmargeg = CDbl(Left(varcarac, Len(varcarac) - 1)) * 56.7

                interface_librairie.avant_reimpression_fse()

                'Si nonFacture
                If rs_des.Fields("SDES_TYPE_FACTURE").Value = 2 Then
                    imprimer_zone_de_titre(34, "Date Facture", e)
                    imprimer_zone_de_titre(0, "No SS Assure", e)
                    imprimer_zone_de_titre(10, "Nom et prénom du malade", e)
                    imprimer_zone_de_titre(14, "Régime/caisse", e)
                    imprimer_zone_de_titre(40, "Données remboursement complémentaire", e)

                    imprimer_zone_de_titre_c(0, "Dates des actes", e)
                    imprimer_zone_de_titre_c(1, "Actes effectués", e)
                    imprimer_zone_de_titre_c(2, "Montants facturés", e)

                    imprimer_zone_de_texte_new(40, "CONTRAT : " & facfse.ident.cc.contrat, e)
                    imprimer_zone_de_texte_new(41, "DOMAINE : " & facfse.ident.cc.domaine, e)
                    imprimer_zone_de_texte_new(42, "HOTE    : " & facfse.ident.cc.hote, e)
                    imprimer_zone_de_texte_new(43, "ASSURE  : " & facfse.ident.cc.identifiantassureAMC, e)
                    imprimer_zone_de_texte_new(44, "ROUTAGE : " & facfse.ident.cc.Routage, e)
                    imprimer_zone_de_texte_new(45, "AIGUIL. : " & facfse.ident.cc.aiguillage, e)
                End If

                'impression du parcours de soins
                impression_parcours_soins_new(impfds.PSimpfds, impfds.psorienteur, impfds.psprenomorienteur, e)

                imprimer_zone_de_texte_new(14, impfds.RCCimpfds, e)

                If Trim(facfse.prest(saisiefse(0).prestfac(0)).datep) <> "" Then
                    imprimer_zone_de_texte_new(15, CDate(facfse.prest(saisiefse(0).prestfac(0)).datep).ToString("dd/MM/yyyy"), e)
                End If
                ' Same branches on acctfse, matfse and accfse as in imp_nou_feuille, but type 2
                ' prints spelled-out labels in zones 26, 19 and 21 and never draws the codjustif
                ' boxes.
                If facfse.ident.acctfse <> "O" And facfse.ident.matfse <> "O" Then

                    If rs_des.Fields("SDES_TYPE_FACTURE").Value = 2 Then
                        imprimer_zone_de_texte_new(26, "NATURE ASSURANCE : MALADIE", e)
                    Else
                        imprimer_zone_de_texte_new(26, "X", e)
                    End If

                    If rs_des.Fields("SDES_TYPE_FACTURE").Value = 2 Then
                        If facfse.ident.accfse = "O" Then
                            imprimer_zone_de_texte_new(19, "EN RAPPORT AVEC UN ACCIDENT DU", e)
                            imprimer_zone_de_texte_new(20, CDate(facfse.ident.dateaccmat).ToString("dd/MM/yyyy"), e)
                        Else
                            imprimer_zone_de_texte_new(21, "SANS RAPPORT AVEC UN ACCIDENT", e)
                        End If
                    Else
                        If facfse.ident.accfse = "O" Then
                            imprimer_zone_de_texte_new(19, "X", e)
                            imprimer_zone_de_texte_new(20, CDate(facfse.ident.dateaccmat).ToString("dd/MM/yyyy"), e)
                        Else
                            imprimer_zone_de_texte_new(21, "X", e)
                        End If
                        If facfse.prest(saisiefse(0).prestfac(0)).codjustif = 0 Then
                            'rien coche
                        Else
                            Select Case facfse.prest(saisiefse(0).prestfac(0)).codjustif
                                Case 1
                                    imprimer_zone_de_texte_new(30, "X", e)
                                Case 3
                                    imprimer_zone_de_texte_new(31, "X", e)
                                Case 4
                                    imprimer_zone_de_texte_new(29, "X", e)
                                Case 7
                                    imprimer_zone_de_texte_new(31, "X", e)
                                Case Else
                                    imprimer_zone_de_texte_new(33, "X", e)
                            End Select
                        End If
                    End If
                Else
                    If facfse.ident.acctfse = "O" Then
                        imprimer_zone_de_texte_new(16, "X", e)
                        imprimer_zone_de_texte_new(17, facfse.ident.noacc & " " & facfse.ident.cleacct, e)
                        imprimer_zone_de_texte_new(18, CDate(facfse.ident.dateaccmat).ToString("dd/MM/yyyy"), e)
                    End If
                    If facfse.ident.matfse = "O" Then
                        imprimer_zone_de_texte_new(22, "X", e)
                        imprimer_zone_de_texte_new(23, CDate(facfse.ident.dateaccmat).ToString("dd/MM/yyyy"), e)
                    End If
                End If

                ' For type 2, the sdes_tpamo and sdes_tpcomp marks are right-aligned texts drawn
                ' by imprimer_zone_de_texte_fin_new at raw recto coordinates. Other types draw an
                ' "X" in verso zones 24 and 25.
                If rs_des.Fields("SDES_TYPE_FACTURE").Value = 2 Then
                    If videsinull(rs_des.Fields("sdes_tpamo")) = "O" Then
                        imprimer_zone_de_texte_fin_new(24, "TIERS PAYANT PART OBLIGATOIRE : X", e)
                    End If
                    If videsinull(rs_des.Fields("sdes_tpcomp")) = "O" Then
                        imprimer_zone_de_texte_fin_new(25, "TIERS PAYANT PART COMPLEMENTAIRE : X", e)
                    End If
                Else
                    If videsinull(rs_des.Fields("sdes_tpamo")) = "O" Then
                        imprimer_zone_de_texte_new(24, "X", e)
                    End If
                    If videsinull(rs_des.Fields("sdes_tpcomp")) = "O" Then
                        imprimer_zone_de_texte_new(25, "X", e)
                    End If
                End If

                ' These crosses are drawn only outside preview mode.
                If facfse.ident.croix_a_imprimer(7) Then imprimer_croix_avecapercu(7, e)
                If facfse.ident.croix_a_imprimer(8) Then imprimer_croix_avecapercu(8, e)
                If facfse.ident.croix_a_imprimer(9) Then imprimer_croix_avecapercu(9, e)
                If facfse.ident.croix_a_imprimer(10) Then imprimer_croix_avecapercu(10, e)
                If facfse.ident.croix_a_imprimer(11) Then imprimer_croix_avecapercu(11, e)
                If facfse.ident.croix_a_imprimer(12) Then imprimer_croix_avecapercu(12, e)
                If facfse.ident.croix_a_imprimer(13) Then imprimer_croix_avecapercu(13, e)
                If facfse.ident.croix_a_imprimer(14) Then imprimer_croix_avecapercu(14, e)
                If facfse.ident.croix_a_imprimer(15) Then imprimer_croix_avecapercu(15, e)
                'impression lignes de la fse
                j = 0

                ' Counts the filled entries as in imp_nou_feuille: j stops at the first empty
                ' prestasaisie or at MAX_LIGNES.
                Do Until j >= MAX_LIGNES Or saisiefse(j).prestasaisie = ""
                    j = j + 1

                Loop
                ' The page count rounds the quotient up. For example, 5 entries at 2 per sheet
                ' give nf_ = 3, and 2 entries at 2 per sheet give nf_ = 1.
                nf_ = (j + nblignesfseimp - 1) \ nblignesfseimp

                ' Resumes at the first entry not yet printed. impnfimp_i = 4 at 2 per sheet
                ' gives page 3.
                j = impnfimp_i

                numpage = impnfimp_i / nblignesfseimp + 1

                Dim snumfac As String
                snumfac = saisiefse(0).prestasaisie
                radia_ion = "" 'preparation du radiation/ion pour impression
                ' Draws one sheet per pass. After a full sheet with pages still to come, it sets
                ' HasMorePages and leaves, and the next PrintPage call resumes here.
                Do While j < MAX_LIGNES And saisiefse(j).prestasaisie <> ""
                    ' From the second sheet on (j not 0), the layout is reloaded and the optional
                    ' prompt shown.
                    If j <> 0 Then
                        If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                        Else
                        End If
                        rechparam_actes_fse()
                        If msg_page Then
                            MsgBox("Inserer la feuille de soins suivante.", , "Impression FSE")
                        End If
                    End If
                    ' In preview mode the prescriber date, identifier and name are not drawn.
                    If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                    Else
                        imprimer_datpres(facfse.ident.datpres, e)
                        imprimer_idprescripteur_new(facfse.ident.idprescripteur, e)
                        imprimer_nomprescrip_new(facfse.ident.nomprescrip, e)
                    End If

                    ' The heading text comes from libelledre for type 2 and from libellett
                    ' otherwise, with a built-in default when the key is absent.
                    If rs_des.Fields("SDES_TYPE_FACTURE").Value = 2 Then
                        varcarac = Space(254)
                        varresult = GetPrivateProfileString(wsrecto, "libelledre", "Duplicata Demande de remboursement électronique", varcarac, 250, fisisoinini)
                        varcarac = Left(varcarac, varresult)
                    Else
                        varcarac = Space(254)
                        varresult = GetPrivateProfileString(wsrecto, "libellett", "Duplicata Feuille de soins électronique", varcarac, 250, fisisoinini)
                        varcarac = Left(varcarac, varresult)
                    End If

                    If varcarac <> "" Then
                        Dim vtext1 As String

                        vtext1 = Space(254)
                        varresult = GetPrivateProfileString(wsrecto, "positiontt", "0,0 ", vtext1, 250, fisisoinini)
                        vtext1 = Left(vtext1, varresult)

                        varpath1 = InStr(vtext1, ",", CompareMethod.Text)
                        If vtext1 <> "" Then
                            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                            Else
                                ' These labels are drawn at the raw positiontt, positionnofacture
                                ' and positionpage coordinates, without margins or
                                ' rapportimpression, unlike the zones placed through printer_X and
                                ' printer_Y.
                                e.Graphics.DrawString(varcarac, wfont, wpen.Brush, CDbl(Left(vtext1, varpath1 - 1)), CDbl(Right(vtext1, Len(vtext1) - varpath1)))
                            End If
                        End If
                    End If

                    'impression numero de facture
                    varcarac = Space(254)
                    varresult = GetPrivateProfileString(wsrecto, "libellenofacture", "", varcarac, 250, fisisoinini)
                    varcarac = Left(varcarac, varresult)
                    If varcarac <> "" Then
                        If rs_des.EOF And rs_des.BOF Then
                            ' à ne pas imprimer
                        Else
                            Dim wpos As String = Space(254)
                            Dim resposnfac = GetPrivateProfileString(donfds.wsrecto, "positionnofacture", "0,0 ", wpos, 250, fisisoinini)
                            wpos = Left(wpos, resposnfac)
                            varpath1 = InStr(wpos, ",", CompareMethod.Text)
                            If wpos <> "" Then
                                If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                                Else
                                    ' The stock code is padded to nine digits and appended to the
                                    ' label, so 1234 prints as 000001234.
                                    e.Graphics.DrawString(varcarac & Convert.ToInt64(rs_des.Fields("sfse_code_stock").Value).ToString("000000000"), wfont, wpen.Brush, CDbl(Left(wpos, varpath1 - 1)), CDbl(Right(wpos, Len(wpos) - varpath1)))
                                End If
                            End If
                        End If
                    End If


                    varcarac = Space(255)
                    varresult = GetPrivateProfileString(wsrecto, "libellepage", "", varcarac, 250, fisisoinini)
                    varcarac = Left(varcarac, varresult)

                    If varcarac <> "" Then

                        Dim wpos As String = Space(254)
                        Dim resposnfac = GetPrivateProfileString(wsrecto, "positionpage", "0,0 ", wpos, 250, fisisoinini)
                        wpos = Left(wpos, resposnfac)
                        varpath1 = InStr(wpos, ",", CompareMethod.Text)
                        If wpos <> "" Then
                            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                            Else
                                ' Page label followed by "numpage / nf_". With 5 entries at 2 per
                                ' sheet, the second call prints "2 / 3".
                                e.Graphics.DrawString(varcarac & numpage & " / " & nf_, wfont, wpen.Brush, CDbl(Left(wpos, varpath1 - 1)), CDbl(Right(wpos, Len(wpos) - varpath1)))
                            End If
                        End If
                    End If

                    ' Header zones come from the stock record and the rebuilt facfse. Zone 1 gets
                    ' empty text, which imprimer_zone_de_texte_new skips.
                    imprimer_zone_de_texte_new(34, facfse.ident.datfse.ToString("dd/MM/yyyy"), e)
                    imprimer_zone_de_texte_new(0, videsinull(rs_des.Fields("sdes_nosecu")), e)
                    imprimer_zone_de_texte_new(1, "", e)
                    imprimer_zone_de_texte_new(10, nomimpfds & " " & prenomimpfds, e)
                    imprimer_zone_de_texte_new(60, videsinull(rs_des.Fields("sdes_naissbenef")), e)
                    imprimer_zone_de_texte_new(2, Trim(facfse.ident.nom_assure & " " & facfse.ident.prenom_assure), e)

                    ligne = 0
                    Do Until ligne >= nblignesfseimp Or saisiefse(j).prestasaisie = ""
                        ' The entry's first act chooses the line printer: an act marked by a 2100
                        ' block uses the CCAM variant. Both printers receive SDES_TYPE_FACTURE, so
                        ' type 2 suppresses the detail column.
                        If facfse.prest(saisiefse(j).prestfac(0)).prestaCCAM Then
                            imprimeruneligne_fse_acteCCAM_new(j, ligne + 1, rs_des.Fields("SDES_TYPE_FACTURE").Value, e)
                        Else
                            imprimeruneligne_fse_new(j, ligne + 1, videsinull(rs_des.Fields("SDES_TYPE_FACTURE")), e)
                        End If

                        ligne = ligne + 1
                        j = j + 1
                    Loop

                    totv = radia_ion
                    imprimer_radia_ion_new(radia_ion, e)
                    ' impnfimp_i keeps the next entry to print for the following PrintPage call.
                    impnfimp_i = j

                    ' Trace for 5 entries at 2 per sheet: the first call prints entries 0-1 and
                    ' leaves impnfimp_i = 2; since 2 Mod 2 = 0 and page 1 < 3, another page
                    ' follows. The third call prints entry 4 and leaves j = 5; 5 Mod 2 = 1, so
                    ' HasMorePages stays unset and the loop ends on the empty entry 5.
                    If impnfimp_i Mod nblignesfseimp = 0 And numpage < nf_ Then
                        e.HasMorePages = True
                        Exit Do
                    End If

                Loop

                'impression du total a payer
                imprimertotalfse_new(ligne, nblignesfseimp, facfse.ident.mttotal.ToString("0.00"), e)


                If j <> 0 Then
                    If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                    Else
                    End If
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            Else
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' donfds.initnoufds, interface_librairie.loadrecto and reinitialiserMontant run after
            ' every page call, including calls that request another page.
            donfds.initnoufds()
            interface_librairie.loadrecto()
            interface_librairie.reinitialiserMontant()

            Dim i_ As Object
            ' A thousand Application.DoEvents calls let pending window messages run before the
            ' recordsets are closed.
            For i_ = 1 To 1000
                Application.DoEvents()

            Next i_
            oklirevitale = 0
            System.Windows.Forms.Cursor.Current = Cursors.Default
            reimpression_d_une_fse_new = False
            rs_des.Close()
            rs_fse.Close()
        End If
        reimpression_en_cours = False
    End Function

    ''' <summary>
    ''' Draws a title 200 twips (about 3.5 mm) above the r&lt;numero&gt; field of the recto section,
    ''' on the page being printed. Nothing is drawn in preview mode or when Texte is empty.
    ''' </summary>
    Public Sub imprimer_zone_de_titre(ByRef numero As Object, ByRef Texte As Object, ByRef e As PrintPageEventArgs)

        Dim varresult, varpath1 As Object
        Dim varcarac As String



        If Texte <> "" Then
            varcarac = Space(254)
            varresult = GetPrivateProfileString(wsrecto, "r" & numero, "0,0 ", varcarac, 250, fisisoinini)
            varcarac = Left(varcarac, varresult)
            varpath1 = InStr(varcarac, ",", CompareMethod.Text)
            If varcarac <> "" Then
                If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                Else
                    e.Graphics.DrawString(CStr(Texte), wfont, wpen.Brush, _TwipsToPixelsX(CDbl(Left(varcarac, varpath1 - 1)) + vmargeg), _TwipsToPixelsY(CDbl(Right(varcarac, Len(varcarac) - varpath1)) + vmargeh - 200))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as imprimer_zone_de_titre but reads the c&lt;numero&gt; key, so the titles sit 200
    ''' twips above the columns whose rows printer_Y places from c keys.
    ''' </summary>
    Public Sub imprimer_zone_de_titre_c(ByRef numero As Object, ByRef Texte As Object, ByRef e As PrintPageEventArgs)

        Dim varresult, varpath1 As Object
        Dim varcarac As String
        If Texte <> "" Then
            varcarac = Space(254)
            varresult = GetPrivateProfileString(wsrecto, "c" & numero, "0,0 ", varcarac, 250, fisisoinini)
            varcarac = Left(varcarac, varresult)
            varpath1 = InStr(varcarac, ",", CompareMethod.Text)
            If varcarac <> "" Then
                If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                Else
                    e.Graphics.DrawString(CStr(Texte), wfont, wpen.Brush, _TwipsToPixelsX(CDbl(Left(varcarac, varpath1 - 1)) + vmargeg), _TwipsToPixelsY(CDbl(Right(varcarac, Len(varcarac) - varpath1)) + vmargeh - 200))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the one-letter code to a single zone: S to 51, N to 52, D to 54, U to 55, H to 56 and R
    ''' to 57. O prints the two names in zones 58 and 59 instead of a mark. Blank or unlisted codes
    ''' draw nothing.
    ''' </summary>
    Public Sub impression_parcours_soins_new(ByVal IPS As String, ByVal nomorienteur As String, ByVal prenomorienteur As String, ByRef e As PrintPageEventArgs)

        Select Case IPS
            Case " ", ""
                'cas de facture sans date de situation parcours de soins
                Exit Sub
            Case "S"
                imprimer_zone_de_texte_new(51, "X", e)
            Case "N"
                imprimer_zone_de_texte_new(52, "X", e)
            Case "O"
                imprimer_zone_de_texte_new(58, nomorienteur, e)
                imprimer_zone_de_texte_new(59, prenomorienteur, e)
            Case "D"
                imprimer_zone_de_texte_new(54, "X", e)
            Case "U"
                imprimer_zone_de_texte_new(55, "X", e)
            Case "H"
                imprimer_zone_de_texte_new(56, "X", e)
            Case "R"
                imprimer_zone_de_texte_new(57, "X", e)
        End Select
    End Sub
    ''' <summary>
    ''' Returns the text after the last "/", the whole text when there is no slash, and "" for empty
    ''' input. For example, "AB/CD/EF" gives "EF".
    ''' </summary>
    Public Function apresslash(ByRef entree As Object) As String
        Dim varret As Integer

        If entree = "" Then
            apresslash = ""
        Else
            varret = InStrRev(CStr(entree), "/", -1, CompareMethod.Text)
            If varret > 0 Then
                apresslash = Right(CStr(entree), Len(entree) - varret)
            Else
                apresslash = CStr(entree)
            End If
        End If
    End Function

    ''' <summary>
    ''' Draws Texte at the r&lt;numero&gt; position of the verso section. The lookup default "0,01"
    ''' is tested after the read, so an absent key draws nothing, as does empty Texte or preview
    ''' mode. The coordinates come from printer_X and printer_Y with row 0, which read the same key
    ''' again.
    ''' </summary>
    Public Sub imprimer_zone_de_texte_new(ByVal numero As Integer, ByVal Texte As String, ByRef e As PrintPageEventArgs)
        Dim varresult, varpath1 As Integer
        Dim varcarac As String

        varcarac = Space(255)
        If Texte <> "" Then
            varresult = GetPrivateProfileString(wsverso, "r" & numero, "0,01", varcarac, 250, fisisoinini)
            varcarac = Left(varcarac, varresult)
            varpath1 = InStr(varcarac, ",", CompareMethod.Text)
            If varcarac <> "" And varcarac <> "0,01" Then
                If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                Else
                    e.Graphics.DrawString(Texte, wfont, wpen.Brush, printer_X("r" & numero, 0), printer_Y("r" & numero, 0))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Resets impald so that the draws that follow get no ecart_ald offset, then prints the patient
    ''' name at key t2.
    ''' </summary>
    Public Sub imprimer_entete_fse_new(ByRef e As PrintPageEventArgs)
        impald = 0
        imprimer_nom_new(nomimpfds, e)
    End Sub
    Public Sub imprimer_nom_new(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t2", 0), printer_Y("t2", 0))
        End If
    End Sub
    ''' <summary>
    ''' Draws one saisiefse entry on printed row ligneimp in columns c0, cd, c1, c2 and c4 to c7. It
    ''' walks the entry's prestfac pointers into facfse.prest until a 0 pointer, adds every amount
    ''' to montantdu and splits the amounts between IK, ID/IF and other acts. Only the other acts
    ''' build the designation. It also appends to radia_ion and sets impald from aldfse before
    ''' drawing.
    ''' </summary>
    Public Sub imprimeruneligne_fse_new(ByVal lignepresta As Integer, ByVal ligneimp As Integer, ByVal fsedre As String, ByRef e As PrintPageEventArgs)

        Dim varact As Object
        Dim repdetail As String = ""
        Dim detail As String
        Dim designation As String = ""

        'impression de l'acte sur une ligne
        Dim fopteair As DAO.Recordset 'recherche complement pour identification prothese dentaire

        Dim nbik, montantik, montantid, montantpercu, montantdu As Double
        Dim intnbik As Short

        montantpercu = 0
        montantdu = 0

        ' An entry whose first pointer is 0 has no act and draws nothing, not even its date.
        If saisiefse(lignepresta).prestfac(0) = 0 Then
            'pas de prestation sur cette ligne
            Exit Sub
        End If
        ' The "/" goes in whenever radia_ion already holds text, even if the identification found
        ' below turns out empty.
        If radia_ion <> "" Then
            radia_ion = radia_ion & "/"
        End If
        sqlstr = "select * from appareils where ident=" & Trim(Str(saisiefse(lignepresta).appasaisi)) & ""
        fopteair = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If fopteair.EOF And fopteair.BOF Then
            detail = ""
        Else
            fopteair.MoveFirst()
            detail = videsinull(fopteair.Fields("identification"))
        End If
        fopteair.Close()
        fopteair = Nothing
        radia_ion = radia_ion & detail

        repdetail = ""
        Dim it As Short = 0
        Do
            If saisiefse(lignepresta).prestfac(it) = 0 Then
                Exit Do
            End If
            ' Detail codes (actedetail and detaildent) from all acts of the entry are joined with
            ' "+" into repdetail.
            If facfse.prest(saisiefse(lignepresta).prestfac(it)).actedetail <> "" Then
                If repdetail = "" Then
                Else
                    repdetail = repdetail & "+"
                End If
                repdetail = repdetail & facfse.prest(saisiefse(lignepresta).prestfac(it)).actedetail
            End If
            'fourn prot
            If facfse.prest(saisiefse(lignepresta).prestfac(it)).detaildent <> "" Then
                If repdetail = "" Then
                Else
                    repdetail = repdetail & "+"
                End If
                repdetail = repdetail & facfse.prest(saisiefse(lignepresta).prestfac(it)).detaildent
            End If
            'pointeur vers la structure de la prestation
            varact = facfse.prest(saisiefse(lignepresta).prestfac(it)).presta_Renamed
            montantdu = montantdu + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye
            Select Case varact
                Case "IK", "IKM", "IKS"
                    'calcul IK
                    montantik = montantik + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye
                    ' For each IK-type act, nbik adds quantite times arrondi1(coefficient /
                    ' diviseur), and montantik adds its amount.
                    nbik = nbik + (facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite * (arrondi1(facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient / facfse.prest(saisiefse(lignepresta).prestfac(it)).diviseur)))

                Case "ID", "IF", "IFA", "IFN", "IFO", "IFP", "IFR", "IFS"
                    'autre que ik
                    montantid = montantid + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye
                Case Else

                    'taux de remboursement
                    montantpercu = montantpercu + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye

                    If designation <> "" Then
                        designation = designation & "+"
                    End If
                    ' For example, quantite 2, act ABC, coefficient 1.5 and diviseur 1 give
                    ' "2ABC1.5". 2 survives the Short round-trip, so it is printed without
                    ' decimals; 1.5 becomes 2 in intnbik and fails the equality, so it uses the
                    ' "0.0" format. A quantity or coefficient of exactly 1 is left out.
                    If facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite <> 1 Then
                        intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite
                        If intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite Then
                            'pas de decimale
                            designation = designation & intnbik
                        Else
                            'decimale
                            designation = designation & facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite.ToString("0.0")
                        End If
                    End If
                    designation = designation & varact
                    'coeficient
                    If facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient <> 1 Then
                        intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient
                        If intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient Then
                            'pas de decimale
                            designation = designation & intnbik
                        Else
                            'decimale
                            designation = designation & facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient.ToString("0.0")
                        End If
                    End If
                    'diviseur
                    If facfse.prest(saisiefse(lignepresta).prestfac(it)).diviseur <> 1 Then
                        ' A diviseur other than 1 is appended as "/n", so a diviseur of 2 adds
                        ' "/2".
                        designation = designation & "/" & Convert.ToInt32(facfse.prest(saisiefse(lignepresta).prestfac(it)).diviseur)
                    End If
            End Select
            it = it + 1
        Loop While it <= MAX_LIGNES

        ' impald stays set after this entry, so it also shifts the total fields drawn after the
        ' rows through printer_Y.
        If facfse.ident.aldfse = "N" Then
            impald = 0
        Else
            impald = -1
        End If
        imprimer_datesaisie_new(saisiefse(lignepresta).datesaisie, Val(ligneimp), e)
        'impression du detail
        If fsedre <> "2" Then imprimer_detail_new(repdetail, Val(ligneimp), e)
        imprimer_designation_new(designation, Val(ligneimp), e)

        'montant
        If montantpercu <> 0 Then

            imprimer_montantpercu_new(montantpercu.ToString("0.00"), Val(ligneimp), e)
        End If
        If montantid <> 0 Then

            imprimer_montantid_new(montantid.ToString("0.00"), Val(ligneimp), e)
        End If

        imprimer_nbik_new(Str(nbik), Val(ligneimp), e)
        If montantik <> 0 Then

            imprimer_montantik_new(montantik.ToString("0.00"), Val(ligneimp), e)
        End If
        If montantdu <> 0 Then

            imprimer_montantdu_new(montantdu.ToString("0.00"), Val(ligneimp), e)
        End If
    End Sub

    ''' <summary>
    ''' Turns the x part of an "x,y" verso key into a page coordinate: (x +
    ''' _TwipsToPixelsX(vmargeg)) / rapportimpression. An x of 2900 with a zero margin and a ratio
    ''' of 14.5 gives 200. A missing key gives x = 0, while a value without a comma makes Left fail.
    ''' </summary>
    Public Function printer_X(ByVal KeyName As String, ByVal limp As Short) As Single
        Dim varresult, varpath1 As Integer
        Dim variable As String
        variable = Space(255)
        varresult = GetPrivateProfileString(wsverso, KeyName, "0,0 ", variable, 250, fisisoinini)
        variable = Left(variable, varresult)
        varpath1 = InStr(variable, ",", CompareMethod.Text)
        printer_X = (CDbl(Left(variable, varpath1 - 1)) + _TwipsToPixelsX(vmargeg)) / rapportimpression
    End Function
    ''' <summary>
    ''' Same as printer_X for y, adding limp rows of interlignesfseimp and, when impald is nonzero,
    ''' ecart_ald. For example, y 3000, limp 2, interligne 500, zero margin and offset, and a ratio
    ''' of 14.5 give 4000 / 14.5 ≈ 275.9. limp * interlignesfseimp is Short arithmetic, so a product
    ''' above 32767 raises an overflow.
    ''' </summary>
    Public Function printer_Y(ByVal KeyName As String, ByVal limp As Short) As Single
        Dim varresult, varpath1 As Integer
        Dim variable As String
        variable = Space(255)
        varresult = GetPrivateProfileString(wsverso, KeyName, "0,0 ", variable, 250, fisisoinini)
        variable = Left(variable, varresult)
        varpath1 = InStr(variable, ",", CompareMethod.Text)

        If impald Then
            printer_Y = (CDbl(Right(variable, Len(variable) - varpath1)) + CShort(limp * interlignesfseimp) + _TwipsToPixelsY(vmargeh) + ecart_ald) / rapportimpression
        Else
            printer_Y = (CDbl(Right(variable, Len(variable) - varpath1)) + CShort(limp * interlignesfseimp) + _TwipsToPixelsY(vmargeh)) / rapportimpression
        End If
    End Function
    ''' <summary>
    ''' Draws radia_ion at key t4, row 0, unless the text is blank or preview mode is on.
    ''' </summary>
    Public Sub imprimer_radia_ion_new(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t4", 0), printer_Y("t4", 0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' The t5, t3 and t6 helpers follow the same pattern: blank text and preview mode both skip the
    ''' draw.
    ''' </summary>
    Public Sub imprimer_atnbjours_new(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t5", 0), printer_Y("t5", 0))
            End If
        End If
    End Sub
    Public Sub imprimer_prenom_new(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t3", 0), printer_Y("t3", 0))
            End If
        End If
    End Sub
    Public Sub imprimer_atdatefin_new(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t6", 0), printer_Y("t6", 0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' A nine-character identifier is printed with a space after each character, so "123456789"
    ''' becomes "1 2 3 4 5 6 7 8 9 "; other lengths print as they are.
    ''' </summary>
    Public Sub imprimer_idprescripteur_new(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        Dim chain As String
        Dim j As Short
        If Trim(textimp) <> "" Then
            If Len(textimp) <> 9 Then
                If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                Else
                    e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t9", 0), printer_Y("t9", 0))
                End If

            Else
                chain = ""
                j = 1
                Do
                    chain = chain & Mid(textimp, j, 1) & " "
                    j = j + 1
                Loop Until j = 10
                If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
                Else
                    e.Graphics.DrawString(chain, wfont, wpen.Brush, printer_X("t9", 0), printer_Y("t9", 0))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' This helper and imprimer_datpres draw even in preview mode, unlike the t-key helpers that
    ''' check apercu.
    ''' </summary>
    Public Sub imprimer_nomprescrip_new(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t8", 0), printer_Y("t8", 0))
        End If
    End Sub
    Public Sub imprimer_datpres(ByVal textimp As String, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("t7", 0), printer_Y("t7", 0))
        End If
    End Sub
    ''' <summary>
    ''' Text that IsDate accepts is reprinted as dd/MM/yyyy; anything else is drawn unchanged at row
    ''' limpa of key c0.
    ''' </summary>
    Public Sub imprimer_datesaisie_new(ByVal textimp As String, ByVal limpa As Short, ByRef e As PrintPageEventArgs)

        If Trim(textimp) <> "" Then
            If Not IsDate(textimp) Then
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("c0", limpa), printer_Y("c0", limpa))
            Else
                e.Graphics.DrawString(CDate(textimp).ToString("dd/MM/yyyy"), wfont, wpen.Brush, printer_X("c0", limpa), printer_Y("c0", limpa))
            End If
        End If
    End Sub
    ''' <summary>
    ''' The detail column (key cd) and the designation column (key c1) are drawn even in preview
    ''' mode.
    ''' </summary>
    Public Sub imprimer_detail_new(ByVal textimp As String, ByVal limpa As Short, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("cd", limpa), printer_Y("cd", limpa))
        End If
    End Sub
    Public Sub imprimer_designation_new(ByVal textimp As String, ByVal limpa As Short, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("c1", limpa), printer_Y("c1", limpa))
        End If
    End Sub
    ''' <summary>
    ''' Reads c7 only to test its x part: an x of 99999 turns the column off. The 254-character
    ''' buffer is cut by one character without trimming, and only the text before the comma is
    ''' passed to Val.
    ''' </summary>
    Public Sub imprimer_montantdu_new(ByVal textimp As String, ByVal limpa As Short, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            Dim varresult, varpath1 As Integer
            Dim varcarac As String

            varcarac = Space(254)
            varresult = GetPrivateProfileString(wsverso, "c7", "0,0 ", varcarac, 250, fisisoinini)
            varcarac = Left(varcarac, Len(varcarac) - 1)
            varpath1 = InStr(varcarac, ",", CompareMethod.Text)
            If Val(Left(varcarac, varpath1 - 1)) <> 99999 Then
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("c7", limpa), printer_Y("c7", limpa))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the totallib label, a space and totalStr at the totalval key. With totalhaut = 1 the
    ''' row is limpa, the last row filled; otherwise it is maxligfse, the last row of the sheet. At
    ''' 2 rows per sheet with 1 row used, that is an offset of 1 or 2 interlines. An absent totalval
    ''' key or an x of 99999 draws nothing.
    ''' </summary>
    Public Sub imprimertotalfse_new(ByVal limpa As Short, ByVal maxligfse As Short, ByVal totalStr As String, ByRef e As PrintPageEventArgs)
        Dim varresult, varpath1 As Object
        Dim varcarac As String
        Dim varpath2 As String


        varcarac = Space(254)
        varresult = GetPrivateProfileString(wsverso, "totallib", "", varcarac, 250, fisisoinini)
        varpath2 = Left(varcarac, varresult)

        varpath2 = varpath2 & " " & totalStr

        varcarac = Space(254)
        varresult = GetPrivateProfileString(wsverso, "totalval", "", varcarac, 250, fisisoinini)
        varcarac = Left(varcarac, varresult)
        If varcarac <> "" Then
            varpath1 = InStr(varcarac, ",", CompareMethod.Text)
            If Val(Left(varcarac, varpath1 - 1)) <> 99999 Then
                If GetPrivateProfileint(wsverso, "totalhaut", 0, fisisoinini) = 1 Then
                    e.Graphics.DrawString(varpath2, wfont, wpen.Brush, printer_X("totalval", limpa), printer_Y("totalval", limpa))
                Else
                    e.Graphics.DrawString(varpath2, wfont, wpen.Brush, printer_X("totalval", maxligfse), printer_Y("totalval", maxligfse))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws the invoice total at key totaleuro, always on row maxligfse. When devisetarif is 0 the
    ''' total is passed through franceuro first; otherwise it is printed directly with two decimals.
    ''' </summary>
    Public Sub imprimertotaleneuro_new(ByRef limpa As Short, ByRef maxligfse As Short, ByRef e As PrintPageEventArgs)
        Dim varresult, varpath1 As Object
        Dim varcarac As String
        Dim aafficher As String = ""
        varcarac = Space(254)
        varresult = GetPrivateProfileString(wsverso, "totaleuro", "", varcarac, 250, fisisoinini)
        varcarac = Left(varcarac, varresult)
        If varcarac <> "" Then
            varpath1 = InStr(varcarac, ",", CompareMethod.Text)
            If Val(Left(varcarac, varpath1 - 1)) <> 99999 Then
                If devisetarif = 0 Then
                    'euro
                    aafficher = franceuro(facfse.ident.mttotal).ToString("0.00")
                    e.Graphics.DrawString(aafficher, wfont, wpen.Brush, printer_X("totaleuro", maxligfse), printer_Y("totaleuro", maxligfse))
                Else
                    aafficher = facfse.ident.mttotal.ToString("0.00")
                    e.Graphics.DrawString(aafficher, wfont, wpen.Brush, printer_X("totaleuro", maxligfse), printer_Y("totaleuro", maxligfse))
                End If
            Else
                e.Graphics.DrawString(aafficher, wfont, wpen.Brush, printer_X("totaleuro", maxligfse), printer_Y("totaleuro", maxligfse))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Amount columns: c4 holds the ID/IF amounts, c5 the IK count, c6 the IK amounts and c2 the
    ''' other acts; preview mode skips all four.
    ''' </summary>
    Public Sub imprimer_montantid_new(ByRef textimp As String, ByRef limpa As Short, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("c4", limpa), printer_Y("c4", limpa))

            End If
        End If
    End Sub
    Public Sub imprimer_nbik_new(ByRef textimp As String, ByRef limpa As Short, ByRef e As PrintPageEventArgs)
        ' Str returns " 0" for zero, which trims to "0" and is skipped.
        If Trim(textimp) <> "" And Trim(textimp) <> "0" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("c5", limpa), printer_Y("c5", limpa))

            End If
        End If
    End Sub
    Public Sub imprimer_montantik_new(ByRef textimp As String, ByRef limpa As Short, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("c6", limpa), printer_Y("c6", limpa))
            End If
        End If
    End Sub
    Public Sub imprimer_montantpercu_new(ByRef textimp As String, ByRef limpa As Short, ByRef e As PrintPageEventArgs)
        If Trim(textimp) <> "" Then
            If GetPrivateProfileint("impressions", "apercu", 0, tcecini) = 1 Then
            Else
                e.Graphics.DrawString(textimp, wfont, wpen.Brush, printer_X("c2", limpa), printer_Y("c2", limpa))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Variant of imprimeruneligne_fse_new for entries whose first act is CCAM. The act text is
    ''' built from five spaces, the four AMO modifiers, associationCCAM and
    ''' remboursementexceptionnelCCAM. It therefore never equals the IK or ID/IF codes, and every
    ''' amount goes to montantpercu and montantdu.
    ''' </summary>
    Public Sub imprimeruneligne_fse_acteCCAM_new(ByVal lignepresta As Integer, ByVal ligneimp As Integer, ByVal fsedre As Object, ByRef e As PrintPageEventArgs)
        Dim varact As Object
        Dim repdetail As String = ""
        Dim detail As String
        Dim designation As String = ""

        'impression de l'acte sur une ligne
        Dim fopteair As Object 'recherche complement pour identification prothese dentaire


        Dim nbik, montantik, montantid, montantpercu, montantdu As Double
        Dim intnbik As Short

        montantpercu = 0
        montantdu = 0

        If saisiefse(lignepresta).prestfac(0) = 0 Then
            'pas de prestation sur cette ligne
            Exit Sub
        End If
        If radia_ion <> "" Then
            radia_ion = radia_ion & "/"
        End If
        sqlstr = "select * from appareils where ident=" & Trim(Str(saisiefse(lignepresta).appasaisi)) & ""
        fopteair = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If fopteair.EOF And fopteair.BOF Then
            detail = ""
        Else
            fopteair.MoveFirst()
            detail = videsinull(fopteair.fields("identification"))
        End If
        fopteair.Close()
        fopteair = Nothing
        radia_ion = radia_ion & detail
        repdetail = ""
        Dim it As Short = 0
        Do
            If saisiefse(lignepresta).prestfac(it) = 0 Then
                Exit Do
            End If
            If facfse.prest(saisiefse(lignepresta).prestfac(it)).actedetail <> "" Then
                If repdetail = "" Then
                Else
                    repdetail = repdetail & "+"
                End If
                repdetail = repdetail & facfse.prest(saisiefse(lignepresta).prestfac(it)).actedetail
            End If
            'fourn prot
            If facfse.prest(saisiefse(lignepresta).prestfac(it)).detaildent <> "" Then
                If repdetail = "" Then
                Else
                    repdetail = repdetail & "+"
                End If
                repdetail = repdetail & facfse.prest(saisiefse(lignepresta).prestfac(it)).detaildent
            End If
            'ajout du code modificateur
            varact = "     "
            ' For example, modifiers "A", "B", "" and "", association "1" and an empty last field
            ' give "     AB  1  ".
            varact = varact & facfse.prest(saisiefse(lignepresta).prestfac(it)).modCCAM.modAMO(1)
            varact = varact & facfse.prest(saisiefse(lignepresta).prestfac(it)).modCCAM.modAMO(2)
            varact = varact & facfse.prest(saisiefse(lignepresta).prestfac(it)).modCCAM.modAMO(3)
            varact = varact & facfse.prest(saisiefse(lignepresta).prestfac(it)).modCCAM.modAMO(4)
            varact = varact & "  "
            varact = varact & facfse.prest(saisiefse(lignepresta).prestfac(it)).associationCCAM
            varact = varact & "  "
            varact = varact & facfse.prest(saisiefse(lignepresta).prestfac(it)).remboursementexceptionnelCCAM


            montantdu = montantdu + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye
            Select Case varact
                Case "IK", "IKM", "IKS"
                    'calcul IK
                    montantik = montantik + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye
                    nbik = nbik + (facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite * (arrondi1(facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient / facfse.prest(saisiefse(lignepresta).prestfac(it)).diviseur)))

                Case "ID", "IF", "IFA", "IFN", "IFO", "IFP", "IFR", "IFS"
                    'autre que ik
                    montantid = montantik + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye
                Case Else

                    'taux de remboursement
                    montantpercu = montantpercu + facfse.prest(saisiefse(lignepresta).prestfac(it)).montantpaye

                    If designation <> "" Then
                        designation = designation & "+"
                    End If
                    If facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite <> 1 Then
                        intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite
                        If intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite Then
                            'pas de decimale
                            designation = designation & intnbik
                        Else
                            'decimale
                            designation = designation & facfse.prest(saisiefse(lignepresta).prestfac(it)).quantite.ToString("0.0")
                        End If
                    End If
                    designation = designation & varact
                    'coeficient
                    If facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient <> 1 Then
                        intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient
                        If intnbik = facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient Then
                            'pas de decimale
                            designation = designation & intnbik
                        Else
                            'decimale
                            designation = designation & facfse.prest(saisiefse(lignepresta).prestfac(it)).coefficient.ToString("0.0")
                        End If
                    End If
                    'diviseur
                    If facfse.prest(saisiefse(lignepresta).prestfac(it)).diviseur <> 1 Then
                        designation = designation & "/" & Convert.ToInt32(facfse.prest(saisiefse(lignepresta).prestfac(it)).diviseur)
                    End If
            End Select
            it = it + 1
        Loop While it <= MAX_LIGNES

        If facfse.ident.aldfse = "N" Then
            impald = 0
        Else
            impald = -1
        End If
        imprimer_datesaisie_new(saisiefse(lignepresta).datesaisie, Val(ligneimp), e)
        'impression du detail


        'pour gerer le cas des detail qui sont vide if then else
        If Trim(designation).Length = 0 Then
            If fsedre <> "2" Then
                imprimer_designation_new(repdetail, Val(ligneimp), e)
            End If
        Else
            If fsedre <> "2" Then imprimer_detail_new(repdetail, Val(ligneimp), e)
            imprimer_designation_new(designation, Val(ligneimp), e)
        End If

        'montant
        If montantpercu <> 0 Then
            imprimer_montantpercu_new(montantpercu.ToString("0.00"), Val(ligneimp), e)
        End If
        If montantid <> 0 Then
            imprimer_montantid_new(montantid.ToString("0.00"), Val(ligneimp), e)
        End If
        imprimer_nbik_new(Str(nbik), Val(ligneimp), e)
        If montantik <> 0 Then
            imprimer_montantik_new(montantik.ToString("0.00"), Val(ligneimp), e)
        End If

        If montantdu <> 0 Then
            imprimer_montantdu_new(montantdu.ToString("0.00"), Val(ligneimp), e)
        End If

    End Sub


    ''' <summary>
    ''' Right-aligns Texte so that it ends at the x of the r&lt;numero&gt; recto key: with x 1500
    ''' and a measured width of 120, drawing starts at 1380. The coordinates are used as page units,
    ''' without margins or rapportimpression, and preview mode does not stop the draw.
    ''' </summary>
    Public Sub imprimer_zone_de_texte_fin_new(ByRef numero As Object, ByRef Texte As Object, ByRef e As PrintPageEventArgs)

        Dim varresult, varpath1 As Integer
        Dim varcarac As String


        If Texte <> "" Then
            varcarac = Space(254)
            varresult = GetPrivateProfileString(wsrecto, "r" & numero, "0,0 ", varcarac, 250, fisisoinini)
            varcarac = Left(varcarac, varresult)
            varpath1 = InStr(varcarac, ",", CompareMethod.Text)
            If varcarac <> "" Then
                e.Graphics.DrawString(CStr(Texte), wfont, wpen.Brush, CDbl(Mid(varcarac, 1, varpath1 - 1)) - e.Graphics.MeasureString(CStr(Texte), wfont).Width, CDbl(Right(varcarac, Len(varcarac) - varpath1)))
            End If
        End If
    End Sub


End Module
End Namespace
