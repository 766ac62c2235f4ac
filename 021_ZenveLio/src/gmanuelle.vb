' Shared helpers for the billing screens: removing spaces, checking a dd/mm/yyyy date and turning
' it into yyyymmdd, computing a two-digit key from a 13-character registration number by
' arithmetic modulo 97, and producing receipts from RTF templates. A receipt starts in edit_rtf,
' edit_rtf_direct or non_edit_rtf, which pick a per-practitioner copy of the template and hand it
' to replace_rtf. replace_rtf swaps each %NAME placeholder for data read from module-wide state
' (facfse, VITALE, situcps, ssvfse, saisiefse, patient) and calls editionactesfacture for the acts
' table; the caller then opens or prints the result. charger_cps_manuelle fills the card
' structures from the open snappass record, reads the accounting options through
' chargerOptionsAg2035 before closing that record, then opens databases by specialty. Option
' Compare Text makes every string =, <>, InStr and Select Case test here ignore case, so '2a'
' matches like '2A'.
Option Compare Text
Imports Teleservices

Namespace ZenveLio
Module gmanuelle
    Public enchargementdetail As Boolean
    Public Const maxrowsel As Short = 25000
    Public modpatient As Short
    Public noupatient As Short
    Public suppatient As Short
    Public typrpat As Short

    Public cpsmanuelle As Short
    Public ccpsmanuelle As Short
    Public pratinouveau As Boolean

    ''' <summary>
    ''' ANSI Win32 lookup of the program associated with a file; findexename passes it a
    ''' space-filled buffer to receive a null-terminated path.
    ''' </summary>
    Public Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As String) As Integer

    Public Function EnleveBlancs(ByRef str As String) As String
        ' Returns str with every ordinary space removed, e.g. '1 85 02' becomes '18502'; tabs and
        ' other whitespace are kept, and str itself is not changed even though it is passed ByRef.
        Dim i As Short
        Dim Rep As String
        Dim j As Short

        Rep = ""
        j = Len(str)
        For i = 1 To j

            If Mid(str, i, 1) <> " " Then
                Rep = Rep + Mid(str, i, 1)
            End If

        Next i
        EnleveBlancs = Rep
    End Function

    '''''''''''''''''''''Contrôle et edition des dates, firstword
    Public Function controle_date_lunaire(ByRef entree As String) As Boolean


        ' Starts as True and each failed test below only sets it to False, so the tests after the
        ' length check all still run but none can turn the result back to True.
        controle_date_lunaire = True

        ' Anything shorter than ten characters exits at once, so the Mid calls below always read a
        ' full dd/mm/yyyy shape; characters after the tenth are never looked at.
        If Len(entree) < 10 Then
            controle_date_lunaire = False
            Exit Function
        End If
        If Not IsNumeric(Mid(entree, 7, 4)) Then
            controle_date_lunaire = False
        End If
        If Not IsNumeric(Mid(entree, 4, 2)) Then
            controle_date_lunaire = False
        End If

        ' The month must be digits and must not be zero, so '05/03/2024' passes and '05/00/2024'
        ' fails here.
        If Val(Mid(entree, 4, 2)) = 0 Then
            controle_date_lunaire = False
        End If
        If Not IsNumeric(Mid(entree, 1, 2)) Then
            controle_date_lunaire = False
        End If

        ' Separators must be slashes at exactly positions 3 and 6, so '05-03-2024' fails even
        ' though its parts are numeric.
        If Mid(entree, 3, 1) <> "/" Then
            controle_date_lunaire = False
        End If
        If Mid(entree, 6, 1) <> "/" Then
            controle_date_lunaire = False
        End If
    End Function

    Public Function mef_date_lunaire(ByVal entree As String) As String

        ' Reorders the fixed positions that controle_date_lunaire checks into yyyymmdd without
        ' checking anything itself, e.g. '05/03/2024' gives '20240305'.
        mef_date_lunaire = Mid(entree, 7, 4) & Mid(entree, 4, 2) & Left(entree, 2)

    End Function
    '''''''''''''''''Routine de contrôle des clés d'immatriculation
    Public Function controlecleassure(ByVal matricule As String, ByRef cle As Short) As Short

        ' Returns 0 when cle equals the computed key; otherwise returns -1 and, only when a key
        ' could be computed, writes that key back into the ByRef cle. Values shorter than 13
        ' characters, or non-numeric ones without the letter pair at position 6, return -1 and
        ' leave cle unchanged.
        Dim mat As String
        Dim rmat As String
        Dim rest As Double
        Dim reste As Double
        Dim clenir As Short

        ''''''''''elimination de la partie clé et types spécifiques de matricules

        If Len(matricule) < 13 Then
            controlecleassure = -1
            Exit Function
        End If

        If Not IsNumeric(matricule) Then
            ''''2Asup
            If InStr(1, matricule, "2A") = 6 Then
                ' The letter pair at positions 6-7 is replaced by digits ('2A' by '19', '2B' by
                ' '18') so the value parses as a number; the result is always 13 characters, the
                ' first five plus the last six of the input.
                mat = Left(matricule, 5) & "19" & Right(matricule, 6)
            Else
                If InStr(1, matricule, "2B") = 6 Then
                    mat = Left(matricule, 5) & "18" & Right(matricule, 6)
                Else
                    '' senna ou  autre matricule sans clé
                    controlecleassure = -1
                    Exit Function
                End If
            End If
        Else
            mat = matricule
        End If
        ' The key is 97 minus the remainder of mat divided by 97. Worked example: mat
        ' 1000000000000 gives 1e12/97 - 0.5 = 10309278350.0155, rounded to 10309278350; times 97
        ' is 999999999950, so reste is 50 and the key is 47.
        rest = CDbl(mat) / 97 - 0.5

        ' Subtracting 0.5 before rounding to nearest makes the rounding act as a floor of the
        ' quotient; rmat is a String, so the quotient is held as text and parsed back by CDbl on
        ' the next line.
        rmat = Convert.ToInt64(rest)
        reste = CDbl(mat) - (CDbl(rmat) * 97)
        ' For an exact multiple of 97, mat/97 - 0.5 ends in .5 and rounding to even can land on
        ' either neighbour, giving reste 0 or 97; both paths yield key 97.
        If reste = 97 Then
            clenir = 97
        Else
            clenir = CShort(97 - reste)
        End If

        If cle = clenir Then
            controlecleassure = 0
        Else
            controlecleassure = -1
            cle = clenir
        End If

    End Function
    ''' <summary>
    ''' Same key arithmetic as controlecleassure, but returns the key itself, always from 1 to 97,
    ''' or -1 for a value shorter than 13 characters or a non-numeric one without the letter pair at
    ''' position 6.
    ''' </summary>
    Public Function clenir(ByRef matricule As String) As Short

        Dim mat As String
        Dim rmat As String
        Dim rest As Double
        Dim reste As Double
        Dim clenir1 As Short

        ''''''''''elimination de la partie clé et types spécifiques de matricules

        If Len(matricule) < 13 Then
            clenir = -1
            Exit Function
        End If

        If Not IsNumeric(matricule) Then
            ''''2Asup
            If InStr(1, matricule, "2A") = 6 Then
                mat = Left(matricule, 5) & "19" & Right(matricule, 6)
            Else
                If InStr(1, matricule, "2B") = 6 Then
                    mat = Left(matricule, 5) & "18" & Right(matricule, 6)
                Else
                    '' senna ou  autre matricule sans clé
                    Return -1
                End If
            End If
        Else
            mat = matricule
        End If
        rest = CDbl(mat) / 97 - 0.5

        rmat = Convert.ToInt64(rest)
        reste = CDbl(mat) - (CDbl(rmat) * 97)
        If reste = 97 Then
            clenir1 = 97
        Else
            clenir1 = CShort(97 - reste)
        End If
        Return clenir1

    End Function
    ''''fonctions d'edition de rtf direct
    Public Sub edit_rtf(ByRef EditerModele As Boolean, ByRef nommodele As String, ByRef nomfichier As String)
        ' Opens either the practitioner's template itself (EditerModele True) or a filled copy
        ' written to nomfichier; in the second case it blocks until nomfichier no longer appears
        ' in the text read back by the polling loop at the end.
        Dim retour As Object
        Dim index As Integer
        Dim largeur As Integer
        Dim titre As String
        Dim noiden As String
        Dim chdefaut As String
        Dim nomexe As String
        Dim retourn As Object

        Dim tablistfen As String = Space(30000)

        ' compose le chemin du fichier cible

        Dim ident As DAO.Recordset
        ' Any runtime error from here on jumps to erreur_rez at the end, so the sub returns
        ' without a message.
        On Error GoTo erreur_rez
        ' Only a practitioner row with both billing identifier and key present counts; their
        ' concatenation becomes a file-name prefix so each practitioner gets a separate template
        ' copy.
        ident = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        If Not ident.EOF Then
            noiden = ident.Fields("noidentfac").Value & ident.Fields("cleidentfac").Value
        Else
            noiden = ""
        End If
        ' A prefix shorter than nine characters is dropped, so chdefaut becomes the shared
        ' template path itself (application folder plus nommodele) and no copy is needed.
        If Len(noiden) < 9 Then
            noiden = ""
        End If
        ident.Close()
        ident = Nothing

        chdefaut = My.Application.Info.DirectoryPath & "\"
        ' teste le nom du modèle du document.
        'au lancement, le premier cran est édité pour créer une nouvelle feuille :
        chdefaut = chdefaut & noiden & nommodele

        ' teste si le fichier Carnet existe, sinon le recopier depuis le modèle
        If Dir(chdefaut) = "" Then
            ' The personal copy is created once from the shared template and then reused, so
            ' changes made to it persist between receipts; with neither file present the user is
            ' told and nothing else happens.
            If Dir(My.Application.Info.DirectoryPath & "\" & nommodele) <> "" Then

                FileCopy(My.Application.Info.DirectoryPath & "\" & nommodele, chdefaut)
            Else

                MsgBox("Impossible de trouver le modèle de reçu")
                Exit Sub
            End If
        End If

        ' Editing opens chdefaut without filling any placeholders; the other branch fills a
        ' separate copy and leaves the template untouched.
        If EditerModele Then

            ' Ini option utittx = 1 selects the program associated with the file type, found
            ' through findexename; if that gives no existing file, nothing is opened.
            If GetPrivateProfileint("options", "utittx", 0, tcecini) = 1 Then


                nomexe = findexename(chdefaut)
                If Dir(nomexe) <> "" Then

                    retour = Shell("""" & nomexe & """ """ & chdefaut & """", AppWinStyle.MaximizedFocus)

                End If

            Else
                ' on utilise le fisipad.exe

                If Dir(My.Application.Info.DirectoryPath & "\fisipad.exe") = "" Then
                    ' Without the editor executable in the application folder a fixed absolute
                    ' path on drive C is tried; paths are wrapped in quotes so names with spaces
                    ' reach the program as one argument.
                    retour = Shell("c:\Transcam\fisipad.exe" & " """ & chdefaut & """", AppWinStyle.MaximizedFocus)
                Else
                    retour = Shell("""" & My.Application.Info.DirectoryPath & "\fisipad.exe"" """ & chdefaut & """", AppWinStyle.MaximizedFocus)
                End If

            End If

        Else

            ' Fills placeholders from the current invoice state into nomfichier, which is the file
            ' saved, opened and watched below.
            replace_rtf(chdefaut, nomfichier)

            If GetPrivateProfileint("options", "sauvegarderecu", 0, tcecini) = 1 Then

                Dim CHEMINRECU As String = Space(255)

                ' GetPrivateProfileString returns the number of characters copied into the
                ' space-filled buffer, which Left uses to cut off the padding; the default is the
                ' factures folder under the application path.
                retour = GetPrivateProfileString("options", "cheminsauvegarderecu", "" & My.Application.Info.DirectoryPath & "\factures\", CHEMINRECU, 250, tcecini)

                Dim CHEMIN As String = Left(CHEMINRECU, retour)
                If Right(CHEMIN, 1) <> "\" Then CHEMIN = CHEMIN & "\"
                ' The archive copy is made only when both the output and the target folder exist,
                ' and is named fse plus a six-digit number, e.g. nofse 42 gives fse000042.rtf.
                If Dir(nomfichier) <> "" And Dir(CHEMIN, FileAttribute.Directory) <> "" Then
                    FileCopy(nomfichier, CHEMIN & "fse" & facfse.ident.nofse(indicefse).ToString("000000") & ".rtf")
                End If
            End If

            ' Same choice of viewer as the template branch, but for the filled file; the
            ' editor-executable case uses Process.Start and reports a failure to start in a
            ' message box.
            If GetPrivateProfileint("options", "utittx", 0, tcecini) = 1 Then


                nomexe = findexename(nomfichier)
                If Dir(nomexe) <> "" Then

                    retour = Shell("""" & nomexe & """ """ & nomfichier & """", AppWinStyle.MaximizedFocus)

                End If

            Else
                If Dir(My.Application.Info.DirectoryPath & "\fisipad.exe") = "" Then
                    Dim iprog As New System.Diagnostics.Process
                    iprog.StartInfo.FileName = "c:\Transcam\fisipad.exe" 'chemin complet
                    iprog.StartInfo.Arguments = """" & nomfichier & """"   'arguments
                    iprog.EnableRaisingEvents = False
                    If iprog.Start = False Then
                        MessageBox.Show("Impossible de Lancer FISIpad")
                    End If
                Else
                    Dim iprog As New System.Diagnostics.Process
                    iprog.StartInfo.FileName = My.Application.Info.DirectoryPath & "\fisipad.exe" 'chemin complet
                    iprog.StartInfo.Arguments = """" & nomfichier & """"   'arguments
                    iprog.EnableRaisingEvents = False
                    If iprog.Start = False Then
                        MessageBox.Show("Impossible de Lancer FISIpad")
                    End If
                End If

            End If
            'boucle d'attente
            For index = 1 To 10
                ' A short burst of message pumping gives the launched program time to appear
                ' before the first check.
                Application.DoEvents()
            Next


            ' Polls until the returned text no longer contains nomfichier; the 1000 DoEvents calls
            ' between checks keep this application responsive while it waits.
            Do
                For index = 1 To 1000
                    Application.DoEvents()
                Next index


                ' tablistfen is a 30000-character buffer that the call fills; its return value is
                ' taken as the length of the useful text.
                largeur = fisuti32DLL.fisuti32_ListeFenetres(tablistfen, 30000, 0, 0)
                titre = Trim(Left(tablistfen, largeur))

                ' CompareMethod.Text makes the search ignore case, so a path differing only in
                ' letter case still counts as present.
                retourn = InStr(titre, nomfichier, CompareMethod.Text)


            Loop While retourn <> 0

        End If
erreur_rez:
    End Sub
    ''''fonctions d'edition de rtf direct
    Public Sub edit_rtf_direct(ByRef EditerModele As Boolean, ByRef nommodele As String, ByRef nomfichier As String)
        ' Same template lookup and template-editing branch as edit_rtf; only the non-editing
        ' branch differs, sending the filled copy straight to a printer and returning without
        ' waiting.
        Dim retour As Object
        Dim noiden As String
        Dim chdefaut As String
        Dim tablistfen As String = Space(30000)

        Dim connecteur As System.Diagnostics.ProcessStartInfo
        Dim nomexe As String
        Dim ident As DAO.Recordset
        On Error GoTo erreur_rez
        ident = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        If Not ident.EOF Then
            noiden = ident.Fields("noidentfac").Value & ident.Fields("cleidentfac").Value
        Else
            noiden = ""
        End If
        If Len(noiden) < 9 Then
            noiden = ""
        End If
        ident.Close()
        ident = Nothing
        chdefaut = My.Application.Info.DirectoryPath & "\"
        ' teste le nom du modèle du document.
        'au lancement, le premier cran est édité pour créer une nouvelle feuille :
        chdefaut = chdefaut & noiden & nommodele

        ' teste si le fichier Carnet existe, sinon le recopier depuis le modèle
        If Dir(chdefaut) = "" Then
            If Dir(My.Application.Info.DirectoryPath & "\" & nommodele) <> "" Then

                FileCopy(My.Application.Info.DirectoryPath & "\" & nommodele, chdefaut)
            Else

                MsgBox("Impossible de trouver le modèle de reçu")
                Exit Sub
            End If
        End If
        If EditerModele Then
            If GetPrivateProfileint("options", "utittx", 0, tcecini) = 1 Then
                ' on utilise winword
                nomexe = findexename(chdefaut)
                If Dir(nomexe) <> "" Then

                    retour = Shell("""" & nomexe & """ """ & chdefaut & """", AppWinStyle.MaximizedFocus)

                End If

            Else
                ' on utilise le fisipad.exe

                If Dir(My.Application.Info.DirectoryPath & "\fisipad.exe") = "" Then

                    retour = Shell("c:\Transcam\fisipad.exe" & " """ & chdefaut & """", AppWinStyle.MaximizedFocus)

                Else

                    retour = Shell("""" & My.Application.Info.DirectoryPath & "\fisipad.exe"" """ & chdefaut & """", AppWinStyle.MaximizedFocus)

                End If

            End If

        Else
            ' The filled nomfichier is what gets printed, not the template.
            replace_rtf(chdefaut, nomfichier)

            Dim chemin As String
            chemin = Space(255)
            Dim imprimantechoisie As String
            ' Printer name comes from ini key printerrecu, cut to the returned length; it is empty
            ' when the key is absent.
            retour = GetPrivateProfileString("options", "printerrecu", "", chemin, 250, tcecini)
            imprimantechoisie = Left(chemin, retour)
            ' connecteur is never started; it only carries the verb and printer argument into the
            ' ShellExecute call below.
            connecteur = New System.Diagnostics.ProcessStartInfo(nomfichier)
            connecteur.UseShellExecute = True
            Dim j As Integer
            ' activerImprimantes defaults to 1; when on, the saved name is passed only if it
            ' equals an installed printer name, ignoring case, otherwise Arguments stays empty and
            ' no printer is named.
            If (GetPrivateProfileint("options", "activerImprimantes", 1, tcecini) = 1) Then
                For j = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                    Dim s As String = Drawing.Printing.PrinterSettings.InstalledPrinters(j)
                    If imprimantechoisie = s Then
                        connecteur.Arguments = """" & imprimantechoisie & """"
                        Exit For
                    End If
                Next
            End If
            ' remarquer bien que mettre le nom imprimnatechoisie entre guillemets pose pb 
            ' avec tcecini! mais pose pb si non entre guillemets avec nom d'imprimante avec espace
            connecteur.Verb = "PrintTo"
            ' Sends the PrintTo verb for nomfichier through the shell with the quoted printer name
            ' as parameters and show flag 0.
            ShellExecute(0, connecteur.Verb, nomfichier, connecteur.Arguments, vbNullString, 0) 'l'imprime
        End If
erreur_rez:
    End Sub

    Public Sub non_edit_rtf(ByRef nommodele As String, ByRef nomfichier As String)
        ' Silent variant: same template lookup, but a missing template returns with no message,
        ' and the filled file is neither opened nor printed.
        Dim noiden As String
        Dim chdefaut As String
        Dim lIdent As DAO.Recordset
        Dim tablistfen As String = Space(2000)
        On Error GoTo erreur_rez

        lIdent = bdd.OpenRecordset("Select * from praticien where idps = " & identtableprat & " And noidentfac is not null And cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        If Not lIdent.EOF Then
            noiden = lIdent.Fields("noidentfac").Value & lIdent.Fields("cleidentfac").Value
        Else
            noiden = ""
        End If
        If Len(noiden) < 9 Then
            noiden = ""
        End If
        lIdent.Close()
        lIdent = Nothing
        chdefaut = My.Application.Info.DirectoryPath & "\"
        ' teste le nom du modèle du document.
        'au lancement, le premier cran est édité pour créer une nouvelle feuille :
        chdefaut = chdefaut & noiden & nommodele

        ' teste si le fichier Carnet existe, sinon le recopier depuis le modèle
        If Dir(chdefaut) = "" Then
            If Dir(My.Application.Info.DirectoryPath & "\" & nommodele) <> "" Then

                FileCopy(My.Application.Info.DirectoryPath & "\" & nommodele, chdefaut)
            Else
                Exit Sub


            End If
        End If
        ' The only output is nomfichier written by replace_rtf; any error ends the sub at
        ' erreur_rez.
        replace_rtf(chdefaut, nomfichier)
erreur_rez:
    End Sub
    Public Sub replace_rtf(ByRef namefichier As String, ByRef namefichierd As String, Optional ByRef nametitre As String = "")
        Dim lignereel As String
        Dim J As String
        Dim x As String = ""
        Dim nbcell As Short
        Dim S1 As String
        Dim l As Short
        ' The wait cursor stays for the whole copy and is restored on both the normal and the
        ' error exit.
        Cursor.Current = Cursors.WaitCursor


        On Error GoTo erreur_replace
        ' Fixed file numbers 1 and 2 are used, so neither may be open elsewhere while this runs.
        FileOpen(1, namefichier, OpenMode.Input, , , 255)


        FileOpen(2, namefichierd, OpenMode.Output)
        'lecture du fichier modèle et création de la facture

        Dim z As String
        Dim tmponame As String
        z = ""
        Do While Not EOF(1)
            J = ""

            lignereel = InputString(1, 1)
            ' Carriage returns are dropped and each line feed flushes the pending line with
            ' PrintLine, which adds its own line ending, so output lines always end with CR LF
            ' whatever the template used.
            If Not (lignereel = Chr(13)) Then
                If lignereel = Chr(10) Then
                    PrintLine(2, z)
                    z = ""
                Else
                    ' A % starts a placeholder; the loop reads up to and including the first
                    ' delimiter (space , . / CR LF ) { } or backslash). Example: '%nomps\par'
                    ' reads 'nomps\', keeps '\' in tmponame, looks up 'NOMPS', writes the value
                    ' then '\', and 'par' is copied normally.
                    If lignereel = "%" Then
                        J = ""
                        'lecture jusqu'au premier blanc
                        Do While lignereel <> " " And lignereel <> "," And lignereel <> "." And lignereel <> "/" And lignereel <> Chr(10) And lignereel <> Chr(13) And lignereel <> ")" And lignereel <> "{" And lignereel <> "}" And lignereel <> "\"
                            lignereel = InputString(1, 1)
                            J = J + lignereel
                        Loop
                        tmponame = Right(J, 1)
                        ' Upper-casing and trimming make placeholder names match in any case.
                        J = UCase(Trim(Left(J, Len(J) - 1)))
                        Select Case J
                            Case "ACTESFACTURE"
                                ' editionactesfacture replaces J with the table rows; the header
                                ' built next is put in front, and its seven \cellx borders match
                                ' the seven cells in each generated row.
                                editionactesfacture(J, nbcell)
                                S1 = "\trowd\clvertalt \" & _
                                        "clbrdrt\brdrw15\brdrs \" & _
                                        "clbrdrl\brdrw15\brdrs \" & _
                                        "clbrdrb\brdrw15\brdrs \" & _
                                        "clbrdrr\brdrw15\brdrs \" & _
                                        "trgaph70\cellx1700\cellx1750\cellx4000\cellx4650\cellx6250\cellx8050\cellx9850\" & _
                                        "intbl" & vbCrLf
                                S1 = S1 & "Date\cell\cell Cotation\cell Coef\cell Prix Unitaire\cell Montant Total\cell Montant Pay\'e9\cell\row"
                                J = S1 + J

                            Case Else
                                Dim basereembtotal As Double 'calcul rapide a partir du base_rembours directe (transcam 13)
                                ' Computed once for each placeholder other than ACTESFACTURE and
                                ' used by BASEREMB and DEPASSEMENT below.
                                basereembtotal = Interface_entree_librairie.getBaseRembTotale()
                                Select Case J
                                    Case "NOMPS"
                                        J = structures_publiques_cps.bloc1cps.Fields(CPS_NOM)

                                    Case "PRENOMPS"
                                        J = structures_publiques_cps.bloc1cps.Fields(CPS_PRENOM)
                                    Case "ADRESSEPS"
                                        J = ""
                                    Case "IDPS"
                                        'identif
                                        J = Mid(situcps(situec).Fields(CPS_IDENT_FACTURATION), 1, 2) & " " & Mid(situcps(situec).Fields(CPS_IDENT_FACTURATION), 3, 1) & " " & Mid(situcps(situec).Fields(CPS_IDENT_FACTURATION), 4, 5) & Mid(situcps(situec).Fields(CPS_IDENT_FACTURATION), 9, 1) & " " & situcps(situec).Fields(CPS_MODE_EXERCICE) & " " & situcps(situec).Fields(CPS_CODE_CONVENTION) & " " & Convert.ToInt32(situcps(situec).Fields(CPS_ZONE_TARIFAIRE)).ToString("00") & "  " & Convert.ToInt32(situcps(situec).Fields(CPS_ZONE_IK)).ToString("00")

                                    Case "PRESCRIPTEUR"
                                        J = facfse.ident.nomprescrip
                                    Case "NUMPRESCRIPTEUR"
                                        J = facfse.ident.idprescripteur
                                    Case "DATE"

                                        ' CDate of a time-only string gives the default date
                                        ' value, so an unset FSE date prints today with a
                                        ' two-digit year, while a set one prints a four-digit
                                        ' year.
                                        If sto_fse.datfse = CDate("00:00:00") Then
                                            J = Now.ToString("dd/MM/yy")
                                        Else
                                            J = sto_fse.datfse.ToString("dd/MM/yyyy")
                                        End If

                                    Case "DATJOUR"
                                        J = Now.ToString("dd MMM yyyy")
                                    Case "RGEM"
                                        J = fonctionsCommunes.zerosivide(VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE))
                                    Case "NOIMMAT", "NUMSECU"
                                        ' Patient fields are filled only when benec is above 0;
                                        ' otherwise J keeps the upper-cased name without its %, so
                                        ' '%NOM ' becomes 'NOM '.
                                        If benec > 0 Then J = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
                                    Case "CLEIMMAT", "CLESECU"
                                        If benec > 0 Then J = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
                                    Case "REGIME"
                                        If benec > 0 Then J = VITALE.assure.Fields(VITALE_CODE_REGIME)

                                    Case "CAISSE"

                                        If benec > 0 Then J = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)

                                    Case "CENTRE"
                                        If benec > 0 Then J = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
                                    Case "NOM", "NOMPATIENT"
                                        If benec > 0 Then J = Trim(VITALE.benef(benec).Fields(VITALE_NOM_PATRO))
                                    Case "TITRE"
                                        J = ""
                                    Case "PRENOM", "PRENOMPATIENT"
                                        If benec > 0 Then J = Trim(VITALE.benef(benec).Fields(VITALE_PRENOM))
                                    Case "DATNAIS"
                                        ' The stored birth date is read as yyyymmdd and
                                        ' rearranged, e.g. '19850312' gives '12/03/1985'.
                                        If benec > 0 Then J = Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4)
                                    Case "DATE_DE_NAISSANCE"
                                        If benec > 0 Then J = Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4)

                                    Case "SOINSACCIDENT1"
                                        If facfse.ident.accfse = "O" Then
                                            J = "Soins en rapport avec un accident"
                                        Else
                                            J = ""
                                        End If
                                    Case "SOINSALD"
                                        If facfse.ident.aldfse = "O" Then
                                            J = "Soins en rapport avec l'ALD du patient"
                                        Else
                                            J = ""
                                        End If
                                    Case "SOINSPREVENTION"
                                        If facfse.ident.actionprevention = True Then
                                            J = "Soins en rapport avec un acte de prévention"
                                        Else
                                            J = ""
                                        End If
                                    Case "SOINSNOUVEAUNE"
                                        If facfse.ident.actenouveaune = True Then
                                            J = "Soins destin" & Chr(233) & " à un nouveau-né"
                                        Else
                                            J = ""
                                        End If
                                    Case "DATEACCIDENT"
                                        If facfse.ident.accfse = "O" Or facfse.ident.en_accident_de_travail Then
                                            J = "Du : " & facfse.ident.dateaccmat
                                        Else
                                            J = ""
                                        End If
                                    Case "SOINSACCIDENT2"
                                        If facfse.ident.accfse = "O" Then
                                            J = "OUI"
                                        Else
                                            J = "NON"
                                        End If
                                    Case "NATUREASSURANCE"
                                        If facfse.ident.matfse = "O" Then
                                            ' x is always empty here, so the maternity case prints
                                            ' an empty field.
                                            J = x
                                        Else
                                            If facfse.ident.en_accident_de_travail Then
                                                J = "Accident du Travail"
                                            Else
                                                J = "Maladie"
                                            End If
                                        End If
                                    Case "CODECOUVERTURE"
                                        ' Concatenates the trimmed ALD text and situation text for
                                        ' the current beneficiary, both looked up at
                                        ' date_de_reference_AMO.
                                        J = Trim(interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO)) & Trim(voirsitu(benec, VITALE.benef(benec).Fields(VITALE_SITUATION), date_de_reference_AMO, date_de_reference_AMO))
                                    Case "NOMASSURE", "NOMASSU"
                                        J = patient(indpat).nomass
                                    Case "PRENOMASSURE", "PRENOMASSU"
                                        J = patient(indpat).prenomass
                                    Case "CONTRATMUTUELLE"
                                        J = facfse.ident.cc.contrat
                                    Case "AMCCONTRAT"
                                        J = facfse.ident.cc.contrat
                                    Case "AMCAIGUILLAGE"
                                        J = facfse.ident.cc.aiguillage
                                    Case "AMCROUTAGE"
                                        J = facfse.ident.cc.Routage

                                    Case "AMCHOTE"
                                        J = facfse.ident.cc.hote
                                    Case "AMCDOMAINE"
                                        J = facfse.ident.cc.domaine
                                    Case "AMCINDICTRT"
                                        J = facfse.ident.cc.indictrt
                                    Case "AMCTYPECONV"
                                        J = facfse.ident.cc.typeconvention
                                    Case "AMCADHERENT"
                                        J = facfse.ident.cc.noadherent
                                    Case "SECU"
                                        J = Trim(VITALE.assure.Fields(VITALE_NUMERO_IMMAT))
                                    Case "ACTES" 'description sous forme de carte compressée au lieu de facfse.prest(iprest).presta
                                        l = 0
                                        ' Joins entered act lines with RTF \par breaks, prefixing
                                        ' an entry's date only when it differs from the FSE date;
                                        ' if the first entry is empty, J keeps the text 'ACTES'.
                                        Do While saisiefse(l).prestasaisie <> ""
                                            If l > 0 Then J = J + "\par " Else J = ""
                                            If saisiefse(l).datesaisie <> facfse.ident.datfse.ToString("dd/MM/yyyy") Then J = J + saisiefse(l).datesaisie & "  "
                                            J = J + Trim(saisiefse(l).prestasaisie)
                                            l = l + 1
                                            ' At most 201 entries, indices 0 to 200, are written.
                                            If l > 200 Then Exit Do
                                        Loop
                                    Case "NUMERO"
                                        ' Str puts a leading space before a non-negative number,
                                        ' so 42 prints as ' 42'.
                                        J = Str(facfse.ident.nofse(1))

                                    Case "BASEREMB"
                                        J = basereembtotal.ToString("0.00")
                                        'Total des dépasssements
                                    Case "DEPASSEMENT"
                                        ' Example: mttotal 30 and a base of 25 print 5.00;
                                        ' ToString uses the current culture's decimal separator,
                                        ' while the literal '0,00' below always has a comma.
                                        J = (facfse.ident.mttotal - basereembtotal).ToString("0.00")
                                    Case "TOTALFAC"
                                        J = ssvfse.montantf1910.ToString("0.00")

                                    Case "TOTALAMO"
                                        If facfse.ident.tpAmo_b Then
                                            J = ssvfse.montantr1910.ToString("0.00")
                                        Else
                                            J = "0,00"
                                        End If
                                    Case "TOTALASS"
                                        ' When tpAmo_b is off the AMO amount is added to the
                                        ' patient's share; the AMC amount is always taken off.
                                        ' Example: r1910 20, a1910 10, c1910 5 gives 25.00 with
                                        ' tpAmo_b off and 5.00 with it on.
                                        Dim montantass As Double = ssvfse.montanta1910
                                        If Not facfse.ident.tpAmo_b Then
                                            montantass = ssvfse.montantr1910 + ssvfse.montanta1910
                                        End If
                                        J = (montantass - ssvfse.montantc1910).ToString("0.00")
                                    Case "TOTALAMC1"
                                        J = ssvfse.montantc1910.ToString("0.00")
                                    Case "TOTALAMC2"
                                        J = ssvfse.montantc1910.ToString("0.00")
                                    Case "MTRECU"
                                        J = facfse.ident.montanttotalregle.ToString("0.00")
                                    Case Else
                                        Dim infobase As String = J
                                        ' Unknown names go to the patient-data lookup; if it
                                        ' declines, the % is put back so the placeholder survives
                                        ' upper-cased, e.g. '%abc ' becomes '%ABC '.
                                        If interface_librairie.getInfoRtfDeBasePatient(J, infobase) Then
                                            J = infobase
                                        Else
                                            J = "%" + J
                                        End If
                                End Select

                        End Select
                        ' The delimiter consumed by the read loop is put back after the value so
                        ' the surrounding RTF stays intact.
                        lignereel = J + tmponame
                    End If
                    z = z + lignereel
                End If
            End If
        Loop
        ' Writes the last pending line, which need not end with a line feed in the template.
        PrintLine(2, z)
        FileClose(1)
        FileClose(2)
        Cursor.Current = Cursors.Default
        Exit Sub
erreur_replace:


        ' Any read or write error shows only the error number and closes both files, leaving
        ' whatever was already written in namefichierd.
        MsgBox(Str(Err.Number))
        FileClose(1)
        FileClose(2)

        Cursor.Current = Cursors.Default
    End Sub
    Public Function findexename(ByRef filesource As String) As String
        Dim retour As Object
        Dim resultat As String
        Dim reponse As String
        Dim index As Short
        Dim numero As Object
        Dim chdefaut As String
        Dim lcarac As String
        Dim nchemin As Object

        ' Returns the path of the program associated with filesource, or an empty string when the
        ' lookup fails or the buffer holds no null character.
        findexename = ""
        chdefaut = Space(255)
        nchemin = Trim(filesource)
        numero = ""
        ' The API writes a null-terminated path into the 255-character space-filled buffer; an
        ' empty directory string is passed.
        retour = FindExecutable(nchemin, numero, chdefaut)
        ' Results of 32 or less are error codes.
        If retour > 32 Then
            resultat = Trim(chdefaut)
            index = Len(resultat)
            For nchemin = 1 To index
                lcarac = Mid(resultat, nchemin, 1)
                ' The first null marks the end of the path; everything before it is returned, and
                ' setting the counter to index ends the loop.
                If Asc(lcarac) = 0 Or lcarac = "" Then
                    reponse = Left(resultat, nchemin - 1)
                    nchemin = index
                    findexename = reponse
                End If
            Next
        Else
            findexename = ""
        End If

    End Function

    ''' <summary>
    ''' Keeps letters A-Z in either case, digits, é, è, * and ?, and replaces every other character
    ''' with '?', e.g. "O'Neil 2" gives 'O?Neil?2'; kept characters are copied as they were, not
    ''' upper-cased.
    ''' </summary>
    Public Function epuresql(entree As String) As String
        Dim retour As Object
        Dim i As Object
        retour = ""
        For i = 1 To Len(entree)
            If (Asc(UCase(Mid(entree, i, 1))) > 64 And Asc(UCase(Mid(entree, i, 1))) < 91) Or _
            (Asc(UCase(Mid(entree, i, 1))) > 47 And Asc(UCase(Mid(entree, i, 1))) < 58) Or _
            Mid(entree, i, 1) = "é" Or _
               Mid(entree, i, 1) = "è" Or _
               Mid(entree, i, 1) = "*" Or _
               Mid(entree, i, 1) = "?" Then
                retour = retour & Mid(entree, i, 1)
            Else
                retour = retour & "?"

            End If
        Next
        epuresql = retour
    End Function
    Public Sub voirbaseselonspecialite(ByRef specialite)

        ' Errors are skipped, so a database that fails to open still leaves saisiedetaillee set by
        ' the line that follows it.
        On Error Resume Next

        saisiedetaillee = False
        ' saisiedetaillee is reset first and turned on only for 50 and 38 to 40; 37 opens the same
        ' database as 38 to 40 without it, and other codes open nothing.
        Select Case specialite
            Case 50
                'biologie
                ' saisiedetaillee si mdp
                base_medic = UpgradeSupport.DAODBEngine_definst.OpenDatabase(basemedic)
                saisiedetaillee = True 'peut etre saisiedetaillee
            Case 38 To 40
                saisiedetaillee = True
                base_tnbio = UpgradeSupport.DAODBEngine_definst.OpenDatabase(basetnb)
            Case 37
                base_tnbio = UpgradeSupport.DAODBEngine_definst.OpenDatabase(basetnb)
                'idem pour phch mais fait a part
            Case Else
        End Select
    End Sub
    Public Sub chargerOptionsAg2035()
        ' Each setting becomes an empty string when null, the last one zero; snappass must still
        ' be open, which is why charger_cps_manuelle calls this before closing it.
        varag2035b = Teleservices.fonctionsCommunes.videsinull(snappass.Fields("chelien"))
        varag2035c = Teleservices.fonctionsCommunes.videsinull(snappass.Fields("cherecettes"))
        varag2035n = Teleservices.fonctionsCommunes.videsinull(snappass.Fields("chenoemie"))
        ag_comptee2035 = Teleservices.fonctionsCommunes.videsinull(snappass.Fields("cpterecettese"))
        ag_tiers2035 = Teleservices.fonctionsCommunes.videsinull(snappass.Fields("cptetiersamo"))
        ag_mut2035 = Teleservices.fonctionsCommunes.videsinull(snappass.Fields("cptetiersmut"))
        ag_prf2035 = Teleservices.fonctionsCommunes.videsinull(snappass.Fields("prefixe"))
        ag_optccam2035 = Teleservices.fonctionsCommunes.zerosinull(snappass.Fields("agoptccam"))
    End Sub
    Public Sub charger_cps_manuelle(ByRef indfsem As Integer)

        ' ReDim without Preserve discards the previous card data and sizes the arrays to indices
        ' 0-7 and 0-20 before they are filled from snappass.
        ReDim structures_publiques_cps.bloc1cps.Fields(7)
        ReDim structures_publiques_cps.situcps(indfsem).Fields(20)

        identtableprat = snappass.Fields("IdPS").Value
        bloc1cps.Fields(CPS_NOM) = fonctionsCommunes.videsinull(snappass.Fields("nomps"))
        bloc1cps.Fields(CPS_CIVILITE) = fonctionsCommunes.videsinull(snappass.Fields("codecivilite"))
        bloc1cps.Fields(CPS_NUMERO_IDENT) = fonctionsCommunes.videsinull(snappass.Fields("noidentnat"))
        bloc1cps.Fields(CPS_TYPE_IDENT) = fonctionsCommunes.videsinull(snappass.Fields("typidentnat"))
        bloc1cps.Fields(CPS_PRENOM) = fonctionsCommunes.videsinull(snappass.Fields("prenomps"))
        bloc1cps.Fields(CPS_TYPE_CARTE) = fonctionsCommunes.videsinull(snappass.Fields("typcarteps"))
        bloc1cps.Fields(CPS_CLE_IDENT) = fonctionsCommunes.videsinull(snappass.Fields("cleidentnat"))
        situcps(indfsem).Fields(CPS_MODE_EXERCICE) = fonctionsCommunes.videsinull(snappass.Fields("modeexercice"))
        situcps(indfsem).Fields(CPS_SECTEUR_ACTIVITE) = fonctionsCommunes.videsinull(snappass.Fields("secteuractivite"))

        If interface_entree_generale_librairie.NullDonneZero(snappass.Fields("numerosituation")) <> 0 Then
            ' The situation number is stored as the character whose code equals the number; null
            ' or zero falls back to Chr(1).
            situcps(indfsem).Fields(CPS_NUMERO_SITUATION) = Chr(snappass.Fields("numerosituation").Value)
        Else
            situcps(indfsem).Fields(CPS_NUMERO_SITUATION) = Chr(1)
        End If
        situcps(indfsem).Fields(CPS_STATUT_EXERCICE) = fonctionsCommunes.videsinull(snappass.Fields("statutexercice"))
        situcps(indfsem).Fields(CPS_TYPE_IDENT_STRUCTURE) = fonctionsCommunes.videsinull(snappass.Fields("typidentstruc"))
        situcps(indfsem).Fields(CPS_IDENT_STRUCTURE) = fonctionsCommunes.videsinull(snappass.Fields("noidentstruc"))
        situcps(indfsem).Fields(CPS_CLE_IDENT_STRUCTURE) = fonctionsCommunes.videsinull(snappass.Fields("cleidentstruc"))
        situcps(indfsem).Fields(CPS_RAISON_SOCIALE_STRUCTURE) = fonctionsCommunes.videsinull(snappass.Fields("raisonsocstruc"))
        situcps(indfsem).Fields(CPS_IDENT_FACTURATION) = fonctionsCommunes.videsinull(snappass.Fields("noidentfac"))
        situcps(indfsem).Fields(CPS_CLE_IDENT_FACTURATION) = fonctionsCommunes.videsinull(snappass.Fields("cleidentfac"))
        situcps(indfsem).Fields(CPS_IDENT_REMPLACE) = fonctionsCommunes.videsinull(snappass.Fields("noidentremplace"))
        situcps(indfsem).Fields(CPS_CLE_IDENT_REMPLACE) = fonctionsCommunes.videsinull(snappass.Fields("cleidentremplace"))
        situcps(indfsem).Fields(CPS_CODE_CONVENTION) = fonctionsCommunes.videsinull(snappass.Fields("codconventionnel"))
        situcps(indfsem).Fields(CPS_CODE_SPECIALITE) = fonctionsCommunes.videsinull(snappass.Fields("specialite"))
        situcps(indfsem).Fields(CPS_ZONE_TARIFAIRE) = fonctionsCommunes.videsinull(snappass.Fields("zonetarifaire"))
        situcps(indfsem).Fields(CPS_ZONE_IK) = fonctionsCommunes.videsinull(snappass.Fields("zoneik"))
        situcps(indfsem).Fields(CPS_AGREMENT1) = fonctionsCommunes.videsinull(snappass.Fields("agrement1"))
        situcps(indfsem).Fields(CPS_AGREMENT2) = fonctionsCommunes.videsinull(snappass.Fields("agrement2"))
        situcps(indfsem).Fields(CPS_AGREMENT3) = fonctionsCommunes.videsinull(snappass.Fields("agrement3"))
        situcps(indfsem).Fields(CPS_HABILITATION_FSE) = fonctionsCommunes.videsinull(snappass.Fields("habfse"))
        situcps(indfsem).Fields(CPS_HABILITATION_LOT) = fonctionsCommunes.videsinull(snappass.Fields("hablot"))

        chargerOptionsAg2035()
        medecinavecdepassementpourCMU = CBool(snappass.Fields("depcmu").Value)
        medecinreferent = CBool(snappass.Fields("referent").Value)
        If fonctionsCommunes.videsinull(snappass.Fields("optioncoordination")) = "O" Then
            optioncoordination = "O"
        Else
            optioncoordination = "N"
        End If


        ' snappass is closed and cleared here, so it has to be reopened before this sub or
        ' chargerOptionsAg2035 can run again.
        snappass.Close()
        snappass = Nothing
        ' The specialty code just loaded decides which reference databases are opened and whether
        ' detailed entry is allowed.
        voirbaseselonspecialite(situcps(indfsem).Fields(CPS_CODE_SPECIALITE))
    End Sub
    Public Sub razdonnesspatient()


        ' Clears complementary-contract, CMU and forcing state left by the previous patient before
        ' a new one is handled.
        razcontratcomp() 'cartevita.bas
        cetaitunecmu = False
        cetaitcmusortant = False
        facfse.ident.cc.numeroAMC = ""
        widentct = 0

        facfse.ident.cc.typecontrat = ""
        Dim ban As Object = False
        contratcarte = ""
        enrmut.nocontrat = ""
        facfse.ident.topcmu = False

        ' Only the counters of the first beneficiary are reset, and only when the beneficiary
        ' array exists.
        If VITALE.cbenef IsNot Nothing Then
            VITALE.cbenef(1).nbperdamo = 0
            VITALE.cbenef(1).nbpercc = 0
            VITALE.cbenef(1).nbmutuelle = 0
            VITALE.cbenef(1).nbpermutuelle = 0
            VITALE.cbenef(1).nbdonneescomp = 0
            VITALE.cbenef(1).nbrufcomp = 0
            VITALE.benef(1).FieldsCount = 0
        End If
        ' ban is False at this point, so the forcing reset depends only on the two counters.
        If Not ban Then
            If facfse.ident.nbforcageFACAMO > 0 Or facfse.ident.nbforcageFACAMC > 0 Then
                RAZforcageAMO()
                RAZforcageAMC()
            End If
        End If
        ban = False
    End Sub

    Public Sub editionactesfacture(ByRef S As String, ByRef nbcell As Short)
        'Creation de la 2ème partie de la facture 

        Dim sep_cell As String
        Dim fin_row As String
        Dim compteur As Short
        Dim totdzlgn As Double
        Dim totdepassement As Double
        Dim totzlgn As Double
        Dim totdepli As Double
        Dim i As Short
        Dim m As Short

        ' nbcell stays 0 when no row is produced and becomes 6 once any row is written.
        nbcell = 0

        sep_cell = "\cell"
        fin_row = "\row"
        compteur = 0
        'compteur permet de compter le nombre de ligne créées pour comparer au modèle
        'des lignes $ nbligne peuvent être nécessaires
        totdepli = 0
        totdepassement = 0
        ' Walks at most 201 entered lines, stopping at the first empty prestasaisie; if index 0 is
        ' already empty, S is never cleared and keeps whatever the caller passed in.
        For i = 0 To 200
            If saisiefse(i).prestasaisie = "" Then Exit For

            ' Rows belonging to different entered lines are separated by \par.
            If i = 0 Then S = "" Else S = S & "\par "
            'pour chaque étoile, on affiche toutes les prestations journalières.
            'le zlgn journalier est mis dans la même variable totdlgn
            '-------------
            totzlgn = 0
            totdzlgn = 0
            m = 0
            ' Each entered line points through prestfac to invoice lines; rows are written until
            ' an empty invoice line or after index 100.
            Do
                If facfse.prest(saisiefse(i).prestfac(m)).presta_Renamed = "" Then
                    Exit Do
                End If

                compteur = compteur + 1
                ' Seven cells per row: date, detail, act, coefficient with one decimal, unit
                ' price, amount, and the paid column computed below, matching the header built in
                ' replace_rtf.
                S = S & " " & saisiefse(i).datesaisie & sep_cell
                S = S & " " & facfse.prest(saisiefse(i).prestfac(m)).detaildent & sep_cell
                S = S & " " & facfse.prest(saisiefse(i).prestfac(m)).presta_Renamed & sep_cell
                S = S & " " & facfse.prest(saisiefse(i).prestfac(m)).coefficient.ToString("0.0") & sep_cell
                S = S & " " & facfse.prest(saisiefse(i).prestfac(m)).prixunitaire.ToString("0.00") & sep_cell
                S = S & " " & facfse.prest(saisiefse(i).prestfac(m)).montantpaye.ToString("0.00") & sep_cell
                '  plus de corrections au prorata des montants remboursés pour code ccam 3.1
                If facfse.ident.tpamo <> "O" Then
                    S = S & " " & donfds.arrondi1(facfse.prest(saisiefse(i).prestfac(m)).montantpaye).ToString("0.00")
                Else
                    S = S & " " & (donfds.arrondi1(facfse.prest(saisiefse(i).prestfac(m)).montantpaye) - donfds.arrondi1(donfds.arrondi1(facfse.prest(saisiefse(i).prestfac(m)).baseremb) * facfse.prest(saisiefse(i).prestfac(m)).tauxremb / 100)).ToString("0.00")
                End If
                S = S & sep_cell & fin_row
                nbcell = 6
                totzlgn = totzlgn + facfse.prest(saisiefse(i).prestfac(m)).montantpaye
                totdzlgn = totdzlgn + donfds.arrondi1(facfse.prest(saisiefse(i).prestfac(m)).montantpaye) - donfds.arrondi1((donfds.arrondi1(facfse.prest(saisiefse(i).prestfac(m)).baseremb) * facfse.prest(saisiefse(i).prestfac(m)).tauxremb / 100))
                totdepli = totdepli + facfse.prest(saisiefse(i).prestfac(m)).montantpaye
                totdepassement = totdepassement + donfds.arrondi1(facfse.prest(saisiefse(i).prestfac(m)).montantpaye) - donfds.arrondi1((donfds.arrondi1(facfse.prest(saisiefse(i).prestfac(m)).baseremb) * facfse.prest(saisiefse(i).prestfac(m)).tauxremb / 100))
                m = m + 1
            Loop Until m > 100
            '-------------
            compteur = compteur + 1
        Next i
        compteur = compteur + 1
    End Sub

End Module
End Namespace
