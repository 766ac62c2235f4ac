' Exports one stored care sheet as comma-separated lines appended to the AG2035 exchange file.
' Through DAO it reads the stored header row, the sheet's unsigned block rows and its payment rows
' for the sheet number. The blocks are decoded into an SSVBloc array and scanned once to find the
' patient, insurer and complementary shares. A second scan then writes either several act and
' settlement lines or one summary line. Module-level settings steer every choice: the exchange
' paths, the ini file in tcecini, the AG2035 account codes and the currency flag. varag2035c is
' completed in place, every exit closes the recordsets and file number 1, and True is returned
' only after all lines are written.
Option Compare Text
Imports ZenveLio.accesbd32
Imports ZenveLio.donfds
Imports System.IO.Compression
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.Structures_publiques_services
Imports Teleservices.InterfaceSSV
Imports Teleservices.fonctionsCommunes
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales
Namespace ZenveLio
Partial Public Module mag2035
#Region "---------------- LIAISON AG2035 ----------------"
    ''' <summary>
    ''' Returns False on every early exit and on any handled error. nofse goes through CInt before
    ''' any error handler exists, so a non-numeric or out-of-range value raises to the caller.
    ''' regimePat, caissePat and centrePat are read only by the single-line branch, for the insurer
    ''' code lookup.
    ''' </summary>
    Function savfse2035(ByVal nofse As Object, ByRef optionsave As Object, ByVal regimePat As String, ByVal caissePat As String, ByVal centrePat As String) As Boolean
        ' optionsave = 1 dossier pour Ag2035, 1 fichier fse.ag , 0=dossier ag2035
        Dim numbfc As Integer
        savfse2035 = False
        Dim dateActe As Date
        Dim agj7, agj8, agj1 As Double
        Dim agrct As String = ""
        Dim agzb As String = ""
        Dim agtto As String = ""
        Dim agtc As String = ""
        Dim agpvp As String = ""
        Dim agdp As String = ""
        Dim agzt As String = ""
        Dim agrca As String = ""
        Dim agqa As String = ""
        Dim agzr As String = ""
        Dim agrcrcc8 As String = ""
        Dim agtttp As String = ""
        Dim ztnum As String = ""
        Dim agzx As String = ""
        Dim agz0 As String = ""
        Dim agrcr As String = ""
        Dim agix As String = ""
        Dim agpnom As String = ""
        Dim lkag2035 As String = ""
        Dim w1 As Short
        Dim agz1 As String = ""
        Dim agxa As String = ""
        Dim fons As String = ""
        Dim msg As String
        Dim styl As Short
        Dim reponse As Integer
        Dim bitq, biti1, bitk As Short
        Dim r1 As DAO.Recordset
        Dim r2 As DAO.Recordset
        Dim critere3 As String = ""
        Dim critere4 As String = ""
        Dim critere7 As String = ""
        Dim r7 As DAO.Recordset
        Dim ztnp As String = ""
        Dim ztpp As String = ""
        Dim ztnape As String = ""
        Dim agaa As String = ""
        Dim npp_requise As String = ""
        Dim agrctotalfse As String
        Dim contenuBuffer As New VB6.FixedLengthString(32001)
        Dim deffset() As SSVBloc
        Dim numfse As Integer
        Dim nbsfse As Integer = 0
        Dim wl As Boolean
        Dim sansReglement As Boolean
        Dim nouvelleDate As Boolean
        Dim intBouble, itypbloc, lbloc1240 As Integer
        Dim cle, agrcc, agrc8, requete6 As String
        Dim W1X2 As Integer
        ' The sheet number is concatenated straight into the three queries. The block query keeps
        ' only rows whose SFSE_SIGNEE is false and orders them by SFSE_CODE, so blocks are decoded
        ' in stored order.
        numfse = CInt(nofse)
        critere3 = "select * from stockage_DES where SDES_CODE = " & numfse
        critere4 = "select * from stockage_FSE where (SFSE_SIGNEE = false AND SFSE_CODE_STOCK = " & numfse & ") order by SFSE_CODE"
        critere7 = "select * from paiements where nofse=" & Trim(Str(numfse))
        ' All three recordsets stay open until one of the two cleanup paths closes them. r7 is
        ' searched later with FindFirst to find the payment mode.
        r1 = bdd.OpenRecordset(critere3)
        r2 = bdd.OpenRecordset(critere4)
        r7 = bdd.OpenRecordset(critere7)
        ' The header row and at least one block row must both exist, while an empty payments
        ' recordset is allowed. This exit runs before any error handler, closes all three
        ' recordsets itself and leaves the result False.
        If r1.EOF Or r2.EOF Then
            fons = "Transfert vers Ag2035"
            Dim stylErr As String = CStr(48)
            msg = "La feuille de soins N° " & numfse & " n'a pas été stockée ou n'est pas signée."
            reponse = MsgBox(msg, stylErr, fons)
            structures_publiques_librairie.reimpression_en_cours = False
            r1.Close()
            r1 = Nothing
            r2.Close()
            r2 = Nothing
            r7.Close()
            r7 = Nothing
            Exit Function
        End If
        ' Sets the document number written into every line. It is 'FSMT' when optionsave is 1;
        ' otherwise it is 'FSE' plus the last five digits of the sheet number, or 'F' plus the
        ' last seven digits of the stored invoice number when that is non-zero. For example, sheet
        ' 1234567 gives 'FSE34567' and invoice 42 gives 'F42'; the field is cut to eight
        ' characters on output.
        If optionsave = 1 Then
            ztnum = "FSMT"
        Else
            If r1("sdes_no_fact_tla").Value = 0 Then
                ztnum = "FSE" & Right(VB6.Format(nofse, "####0"), 5)
            Else
                ztnum = "F" & Right(VB6.Format(r1("sdes_no_fact_tla").Value, "########0"), 7)
            End If
        End If
        ' A missing patient surname jumps to the cleanup label, so nothing is written and the
        ' function returns False.
        ztnp = videsinull(r1("sdes_nompatient"))
        If ztnp = "" Then
            GoTo L1
        End If
        ztpp = videsinull(r1("sdes_prenompatient"))
        ztnape = Trim(ztnp) & " " & Trim(ztpp)  ' libellé de l'entente 
        structures_publiques_librairie.interface_librairie.selectionnerPatientCourantBaseSiPresent(r1("SDES_NOPATIENT").Value)
        If r7.EOF And r7.BOF Then
            wl = False
        Else
            wl = True
        End If
        ' Each stored block buffer is decoded into an SSVBloc. ReDim Preserve keeps one spare slot
        ' past the last block, so every later loop uses nbsfse as the count, not the array bound.
        While Not r2.EOF
            ReDim Preserve deffset(nbsfse + 1)
            deffset(nbsfse) = InterfaceSSV.SSVBuffer2Bloc(r2("sfse_ssvbloc").Value)
            nbsfse = nbsfse + 1
            r2.MoveNext()
        End While
        ' r2 is released here, which is why the normal exit tests it for Nothing before closing
        ' it.
        r2.Close()
        r2 = Nothing
        ' This first pass sets the three share flags and amounts before any line is written. It
        ' reads the case code from block 1410 and the settlement figures from block 1910. If
        ' several 1910 blocks exist, the last one read wins.
        numbfc = 0
        biti1 = 0
        bitk = 0
        bitq = 0
        For intBouble = 0 To nbsfse - 1
            itypbloc = deffset(intBouble).Type
            lbloc1240 = deffset(intBouble).FieldsCount
            Select Case deffset(intBouble).Type
                Case 1110
                    ' Fields(2) is taken as CCYYMMDD and rearranged to DD/MM/YY by picking out the
                    ' day, month and two-digit year substrings.
                    agaa = Mid(deffset(intBouble).Fields(2), 7, 2) & "/" & Mid(deffset(intBouble).Fields(2), 5, 2) & "/" & Mid(deffset(intBouble).Fields(2), 3, 2)
                Case 1410
                    npp_requise = deffset(intBouble).Fields(0)
                Case 1450
                Case 1910
                    ' numbfc takes the number in Fields(0); a value above 1 later sends the export
                    ' to the multi-line branch.
                    numbfc = Val(deffset(intBouble).Fields(0))
                    ' Amounts are in cents and Fields(1) is the total. The patient share agj7 is
                    ' the total minus Fields(5), and for any case code other than '1' also minus
                    ' Fields(2). Example with code '2': a total of '2500', Fields(2) '1750' and
                    ' Fields(5) '0' give 25 - 17.5 - 0 = 7.50, and bitq becomes 1.
                    If deffset(intBouble).Fields(1) = "0" Then
                        bitq = 0
                    Else
                        If npp_requise = "1" Then
                            agj7 = ((deffset(intBouble).Fields(1) / 100) - (deffset(intBouble).Fields(5) / 100))
                            bitq = 1
                        Else
                            agj7 = ((deffset(intBouble).Fields(1) / 100) - (deffset(intBouble).Fields(2) / 100) - (deffset(intBouble).Fields(5) / 100))
                            bitq = 1
                        End If
                    End If
                    ' The insurer flag biti1 is raised only for case codes 2, 3 and 5 with a
                    ' Fields(2) other than '0'. agj8 then holds Fields(2) in currency units.
                    If deffset(intBouble).Fields(2) = "0" Then
                    Else
                        If npp_requise = "2" Or npp_requise = "3" Or npp_requise = "5" Then
                            biti1 = 1
                            agj8 = deffset(intBouble).Fields(2) / 100
                        End If
                    End If
                    If deffset(intBouble).Fields(3) = "0" Then
                    Else
                    End If
                    If deffset(intBouble).Fields(4) = "0" Then
                    Else
                    End If
                    If deffset(intBouble).Fields(5) = "0" Then
                    Else
                        ' And binds tighter than Or here. Codes 3, 4 and 5 qualify on any
                        ' Fields(5) other than '0', while code 2 also needs Fields(5) to differ
                        ' from '00000000'. When the test passes, bitk and agj1 carry the
                        ' complementary share.
                        If npp_requise = "3" Or npp_requise = "4" Or npp_requise = "5" Or npp_requise = "2" And deffset(intBouble).Fields(5) <> "00000000" Then
                            bitk = 1
                            agj1 = deffset(intBouble).Fields(5) / 100
                        End If
                    End If

                Case 2100
            End Select
        Next
        ' If no AG2035 file is chosen in the settings, nothing is exported and the result is
        ' False.
        If varag2035b = "" Then
            GoTo L1    ' pas de fichier choisi !!
        End If
        ' With no exchange path configured, the last ten characters of varag2035b are replaced by
        ' 'ag2035.ag'; a configured path ending in a backslash gets that file name appended.
        ' Either way varag2035c itself is changed, so later calls reuse the completed path.
        If varag2035c = "" Then ' le chemin n'est pas indiqué dans la config
            varag2035c = Left(varag2035b, Len(varag2035b) - 10) & "ag2035.ag"
        Else
            If Right(varag2035c, 1) = "\" Then
                varag2035c = varag2035c & "ag2035.ag"
            Else

            End If
        End If
        ' An existing exchange file is probed in Binary mode, and its last byte is read at
        ' position LOF because Binary positions start at 1. File number 1 is used throughout, so
        ' it must not already be open when this runs.
        If Dir(varag2035c) <> "" And varag2035c <> "" Then
            FileOpen(1, varag2035c, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, 1)
            Dim lngPosDebFichier As Integer
            lngPosDebFichier = LOF(1)
            If lngPosDebFichier > 0 Then
                Dim test As Byte
                FileGet(1, test, lngPosDebFichier)
                FileClose(1)
                ' A trailing Ctrl-Z byte (&H1A) marks the file as holding an export result.
                ' Deleting the file lets the Append opens below start a fresh one; refusing ends
                ' the export with False. An empty file, or one without that final byte, is
                ' appended to as it is.
                If test = &H1A Then 'si le fichier contient le dernier caractère = ^Z (reponse)
                    fons = "Attention"
                    msg = "Le fichier d'échange Ag2035 contient le resultat d'un export." & vbLf & vbCr
                    msg = msg & "Voulez vous l'effacer pour enregistrer ?"
                    styl = MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo
                    reponse = MsgBox(msg, styl, fons)
                    If reponse = MsgBoxResult.Yes Then
                        Kill(varag2035c)
                    Else
                        savfse2035 = False
                        GoTo L1
                    End If
                End If
            Else
                FileClose(1)
            End If
        End If
        ' These defaults apply to every line written: agtto 'A', a zero agpnom, and a coefficient
        ' of '1.0' until an act block sets one.
        agtto = "A"
        agpnom = "0.00"
        agrcrcc8 = "1.0"
        Const Keys As String = "options"
        Const Ent As String = "agrefman"
        ' When the ini option agrefman is 1, the line label also carries the sheet number, giving
        ' '<surname> <first name> / FSE123' for sheet 123. Labels are cut to 36 characters when
        ' written.
        If GetPrivateProfileint(Keys, Ent, 0, tcecini) = 1 Then
            lkag2035 = ztnape & " / FSE" & Right(VB6.Format(nofse, "####0"), 5)
        Else
            lkag2035 = ztnape
        End If
        ' From here on, any runtime error goes to L0, which reports it and then runs the cleanup
        ' at L1.
        On Error GoTo L0
        cle = ""
        agrcc = ""
        agrc8 = ""
        requete6 = ""
        ' The multi-line export with agtc 'T' is chosen when the 1910 block counts more than one
        ' act or more than one of the three shares is present. Otherwise one summary line with
        ' agtc 'F' is written. For example, a patient share plus an insurer share gives 1 + 1 = 2
        ' and takes this branch.
        If numbfc > 1 Or bitq + biti1 + bitk > 1 Then
            ' Act lines in this branch carry the third-party settings: account ag_tiers2035, agzt
            ' '90', agzb '9', agqa 'GRAP' and agrca '0'.
            agqa = "GRAP"
            agzb = "9"
            agzt = "90"
            agzr = ag_tiers2035 ' "TP"
            agrca = "0"
            agtc = "T"
            ' This second pass over the same blocks writes the act lines, keeping the file open in
            ' Append mode throughout. nouvelleDate starts True and cle starts empty, so the first
            ' act date opens a new group.
            FileOpen(1, varag2035c, OpenMode.Append)
            nouvelleDate = True
            cle = ""
            For intBouble = 0 To nbsfse - 1
                itypbloc = deffset(intBouble).Type
                lbloc1240 = deffset(intBouble).FieldsCount
                Select Case deffset(intBouble).Type
                    Case 1110
                        agaa = Mid(deffset(intBouble).Fields(2), 7, 2) & "/" & Mid(deffset(intBouble).Fields(2), 5, 2) & "/" & Mid(deffset(intBouble).Fields(2), 3, 2)
                    Case 1130
                        agrctotalfse = deffset(intBouble).Fields(4)
                    Case 1220
                    Case 1310
                        ' The two fields of block 1310 are kept for the insurer and complementary
                        ' code lookups written after the loop. They stay empty if the sheet has no
                        ' such block.
                        agrcc = deffset(intBouble).Fields(0)
                        agrc8 = deffset(intBouble).Fields(1)
                    Case 1321
                    Case 1450
                    Case 1610
                        'The day on which the medical procedure began. Expected format: CCYYMMDD
                        agtttp = Mid(deffset(intBouble).Fields(1), 7, 2) & "/" & Mid(deffset(intBouble).Fields(1), 5, 2) & "/" & Mid(deffset(intBouble).Fields(1), 3, 2)
                        ' Cents become a two-decimal string, and the character two places before
                        ' the end is then overwritten with '.'. This makes the separator a dot
                        ' whatever the locale, so Val can read the amount back later. Example:
                        ' '1250' formats as '12,50' under a comma locale and becomes '12.50'.
                        agrct = VB6.Format(Val(deffset(intBouble).Fields(5)) / 100, "########0.00")
                        Mid(agrct, Len(agrct) - 2, 1) = "."
                        agix = agrct
                        ' The coefficient is Fields(8) times the rounded value of Fields(7)/100.
                        ' It is formatted with one decimal, and its separator is then forced to
                        ' '.' the same way.
                        agrcrcc8 = VB6.Format(Val(deffset(intBouble).Fields(8)) * donfds.arrondi1(Val(deffset(intBouble).Fields(7)) / 100), "#####0.0")
                        Mid(agrcrcc8, Len(agrcrcc8) - 1, 1) = "."
                        ' agzx holds the trimmed act code. It can grow when later acts on the same
                        ' day are merged into this line.
                        agzx = Trim(deffset(intBouble).Fields(3))
                        agpnom = "0.00"
                        Mid(agpnom, Len(agpnom) - 2, 1) = "."
                        ' agz1 is '1' when devisetarif is 0 and '2' otherwise.
                        If devisetarif = 0 Then
                            agz1 = 1
                        Else
                            agz1 = 2
                        End If
                        '######################classe les actes par ccam ou clé d'acte
                        Const keysx As String = "options"
                        Const entx As String = "agactsaisie"
                        ' Unless the ini option agactsaisie is 1, each 1610 act gets its own line.
                        ' An act for which acteregroupementccam returns True is written only when
                        ' ag_optccam2035 is 2.
                        If GetPrivateProfileint(keysx, entx, 0, tcecini) <> 1 Then
                            If acteregroupementccam(agzx) = True Then
                                If ag_optccam2035 = 2 Then
                                    ' Every line has nineteen comma-separated fields. Text fields
                                    ' are quoted and cut with Left to a fixed width: 8 for the
                                    ' date and the code, 36 for the label. The amount, agrca,
                                    ' agpnom and the coefficient stay unquoted, and the eighteenth
                                    ' field is empty on act lines.
                                    PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agix, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                                Else
                                End If
                            Else
                                PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agix, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                            End If
                        Else
                            ' With agactsaisie at 1, acts are merged per date, and cle holds the
                            ' date of the current group. Only the first act of a new date runs the
                            ' look-ahead. Later 1610 acts with the same date write no line of
                            ' their own.
                            If ag_optccam2035 <> 0 Or acteregroupementccam(agzx) = False Then
                                If cle = "" Then cle = agtttp
                                If agtttp <> cle Then
                                    nouvelleDate = True
                                    cle = agtttp
                                End If
                                If nouvelleDate Then
                                    nouvelleDate = False
                                    For W1X2 = 1 To 13
                                        ' This looks at up to 12 following blocks. A 1610, 1620 or
                                        ' 1630 block with the same date adds its amount and code.
                                        ' The other listed types add nothing but do not end the
                                        ' group. The first block that does not match, the end of
                                        ' the blocks or the thirteenth pass writes the merged line.
                                        If W1X2 <= 12 AndAlso intBouble + W1X2 < nbsfse AndAlso ((deffset(intBouble + W1X2).Type = 1610 Or deffset(intBouble + W1X2).Type = 1620 Or deffset(intBouble + W1X2).Type = 1630) And agtttp = (Mid(deffset(intBouble + W1X2).Fields(1), 7, 2) & "/" & Mid(deffset(intBouble + W1X2).Fields(1), 5, 2) & "/" & Mid(deffset(intBouble + W1X2).Fields(1), 3, 2)) Or (deffset(intBouble + W1X2).Type = 1810 Or deffset(intBouble + W1X2).Type = 1820 Or deffset(intBouble + W1X2).Type = 2000 Or deffset(intBouble + W1X2).Type = 2010 Or deffset(intBouble + W1X2).Type = 2020 Or deffset(intBouble + W1X2).Type = 2030 Or deffset(intBouble + W1X2).Type = 3710)) Then
                                            ' A 1610 block read ahead adds its Fields(5) cents to
                                            ' the running amount. Val reads agix back correctly
                                            ' because of the dot forced above. The block also
                                            ' appends '+' and its code to agzx.
                                            If deffset(intBouble + W1X2).Type = 1610 Then
                                                agrct = VB6.Format(Val(agix) + (Val(deffset(intBouble + W1X2).Fields(5)) / 100), "########0.00")
                                                Mid(agrct, Len(agrct) - 2, 1) = "."
                                                agix = agrct
                                                agzx = agzx & "+" & Trim(deffset(intBouble + W1X2).Fields(3))
                                            ElseIf (deffset(intBouble + W1X2).Type = 1620 Or deffset(intBouble + W1X2).Type = 1630) Then
                                                ' In the look-ahead, 1620 and 1630 blocks both take
                                                ' their amount from Fields(3) and their coefficient
                                                ' from Fields(4).
                                                agrct = VB6.Format(Val(agix) + (Val(deffset(intBouble + W1X2).Fields(3)) / 100), "########0.00")
                                                Mid(agrct, Len(agrct) - 2, 1) = "."
                                                agix = agrct
                                                agrcrcc8 = VB6.Format(donfds.arrondi1(Val(deffset(intBouble + W1X2).Fields(4))), "#####0.0")
                                                Mid(agrcrcc8, Len(agrcrcc8) - 1, 1) = "."
                                                ' A coefficient formatted as '1.0' adds only the
                                                ' code; any other value is put in front of it. So
                                                ' agzx 'C' followed by code 'MD' with coefficient
                                                ' '2.0' becomes 'C+2.0MD'.
                                                If agrcrcc8 = "1.0" Then
                                                    agzx = agzx & "+" & Trim(deffset(intBouble + W1X2).Fields(2))
                                                Else
                                                    agzx = agzx & "+" & agrcrcc8 & Trim(deffset(intBouble + W1X2).Fields(2))
                                                End If
                                            End If
                                        Else
                                            ' The merged code is cut to eight characters and the
                                            ' coefficient reset to '1.0'. The merged line
                                            ' therefore shows the summed amount in agix with a
                                            ' neutral coefficient.
                                            If Len(agzx) > 8 Then agzx = Left(agzx, 8)
                                            agrcrcc8 = "1.0"
                                            PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agix, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                                            Exit For
                                        End If
                                    Next
                                    ' If all 12 following blocks matched, the line is written on
                                    ' the thirteenth pass and this message also appears.
                                    If W1X2 = 12 + 1 Then MsgBox("wl=13 dans enregistrement ag2035")
                                Else
                                End If
                            End If
                        End If
                    ' When agactsaisie is 1, a 1620 block writes nothing here. It can reach the
                    ' file only through the same-date look-ahead of a 1610 act that precedes it.
                    Case 1620
                        'The day on which the medical procedure began. Expected format: CCYYMMDD
                        '######################classe les actes par ccam ou clé d'acte
                        Const keyx As String = "options"
                        Const ent2 As String = "agactsaisie"
                        If GetPrivateProfileint(keyx, ent2, 0, tcecini) = 1 Then

                        Else
                            ' Each 1620 block gives its own line. The date comes from Fields(1),
                            ' the amount in cents from Fields(3), the rounded coefficient from
                            ' Fields(4) and the code from Fields(2).
                            agtttp = Mid(deffset(intBouble).Fields(1), 7, 2) & "/" & Mid(deffset(intBouble).Fields(1), 5, 2) & "/" & Mid(deffset(intBouble).Fields(1), 3, 2)
                            agrct = VB6.Format(Val(deffset(intBouble).Fields(3)) / 100, "########0.00")
                            Mid(agrct, Len(agrct) - 2, 1) = "."
                            agix = agrct
                            agrcrcc8 = VB6.Format(donfds.arrondi1(Val(deffset(intBouble).Fields(4))), "#####0.0")
                            Mid(agrcrcc8, Len(agrcrcc8) - 1, 1) = "."
                            agzx = Trim(deffset(intBouble).Fields(2))
                            agpnom = "0.00"
                            Mid(agpnom, Len(agpnom) - 2, 1) = "."
                            If devisetarif = 0 Then
                                agz1 = 1
                            Else
                                agz1 = 2
                            End If
                            ' Under Option Compare Text this test ignores case, so a code of 'ATM'
                            ' in any mix of case writes no line.
                            If agzx <> "ATM" Then
                                PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agix, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                            End If
                        End If
                    ' This case is handled like 1620, except that the amount comes from Fields(4)
                    ' and the coefficient from Fields(3).
                    Case 1630
                        'The day on which the medical procedure began. Expected format: CCYYMMDD
                        '######################classe les actes par ccam ou clé d'acte
                        Const key1 As String = "options"
                        Const ent1 As String = "agactsaisie"
                        If GetPrivateProfileint(key1, ent1, 0, tcecini) = 1 Then

                        Else
                            agtttp = Mid(deffset(intBouble).Fields(1), 7, 2) & "/" & Mid(deffset(intBouble).Fields(1), 5, 2) & "/" & Mid(deffset(intBouble).Fields(1), 3, 2)
                            agrct = VB6.Format(Val(deffset(intBouble).Fields(4)) / 100, "########0.00")
                            Mid(agrct, Len(agrct) - 2, 1) = "."
                            agix = agrct
                            agrcrcc8 = VB6.Format(donfds.arrondi1(Val(deffset(intBouble).Fields(3))), "#####0.0")
                            Mid(agrcrcc8, Len(agrcrcc8) - 1, 1) = "."
                            agzx = Trim(deffset(intBouble).Fields(2))
                            agpnom = "0.00"
                            Mid(agpnom, Len(agpnom) - 2, 1) = "."
                            If devisetarif = 0 Then
                                agz1 = 1
                            Else
                                agz1 = 2
                            End If
                            If agzx <> "ATM" Then
                                PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agix, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                            End If
                        End If
                    ' With ag_optccam2035 at 0, a 2100 block writes its Fields(1) as the code. The
                    ' line reuses the date, amount and coefficient left by the previous act block.
                    Case 2100
                        If ag_optccam2035 = 0 Then
                            agzx = deffset(intBouble).Fields(1)
                            PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agix, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                        End If
                End Select
            Next
            ' Closing writes out the act lines, and the file is then reopened in Append mode for
            ' the settlement lines.
            FileClose(1)
            agpnom = "0.00"
            FileOpen(1, varag2035c, OpenMode.Append)
            ' Without a patient share, a single 'REG' line with amount 0.00 is written on the cash
            ' account ag_comptee2035, with agrca '100'. Its eighteenth field is Trim(agxa) in
            ' quotes, instead of the empty unquoted field of the act lines.
            If bitq = 0 Then
                agrct = VB6.Format(0, "######0.00")
                Mid(agrct, Len(agrct) - 2, 1) = "."
                agrcr = agrct
                agz1 = "2"
                ' The settlement date comes from the DD/MM/YY text of the last 1110 block in agaa,
                ' passed through Format with a dd/mm/yy pattern.
                agtttp = Trim(VB6.Format(agaa, "dd/mm/yy"))
                agzx = "REG"
                agqa = ""
                agz0 = ""
                agxa = ""
                agzt = "01"
                agzr = ag_comptee2035 ' "CH"
                agrca = "100"
                agrcrcc8 = "1.0"
                agzb = "9"
                PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agrcr, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,""" & Trim(agxa) & """,""" & Left(agz1, 1) & """")
            Else
                ' bitq is 1 here, so this loop runs once. A patient share that rounds to zero or
                ' below writes no settlement line.
                For w1 = 1 To bitq
                    If donfds.arrondi1(agj7) > 0 Then
                        agrct = VB6.Format(agj7, "######0.00")
                        Mid(agrct, Len(agrct) - 2, 1) = "."
                        agrcr = agrct
                        agz1 = "2"
                        agtttp = Trim(VB6.Format(agaa, "dd/mm/yy"))
                        agzx = "REG"
                        agqa = ""
                        agz0 = ""
                        agxa = ""
                        agzt = "01"
                        agzr = ag_comptee2035 ' "CH"
                        agrca = "100"
                        agrcrcc8 = "1.0"
                        sansReglement = False
                        ' The payment mode comes from the first payment row whose montantpaye
                        ' equals the formatted patient share; the '.' forced earlier lets that
                        ' criterion parse as a number. No rows, no match, or a null mode all fall
                        ' back to the ini default.
                        If r7.RecordCount = 0 Then
                            sansReglement = True
                        Else
                            r7.MoveFirst()
                            r7.FindFirst("montantpaye=" & agrct)
                            If r7.NoMatch Then
                                sansReglement = True
                            Else
                                If IsDBNull(r7("modereglement").Value) Then sansReglement = True
                            End If
                        End If
                        If sansReglement Then
                            ' The ini defaults 0 to 4 map to the modes '0', '6', '9', '7' and '1'.
                            ' Any other value leaves agzb at the '9' set for the act lines.
                            Select Case GetPrivateProfileint("options", "defautreglement", 0, tcecini)
                                Case 0
                                    agzb = "0"
                                Case 1
                                    agzb = "6"
                                Case 2
                                    agzb = "9" 'Montant du versement effectué par le CPAM ou l’AMO. 
                                Case 3
                                    agzb = "7"
                                Case 4
                                    agzb = "1"
                            End Select
                        Else
                            ' A stored mode of 1 is written as '7'. Any other mode is written as
                            ' its own number, and only its first character reaches the file.
                            If r7("modereglement").Value = 1 Then
                                agzb = "7"
                            Else
                                agzb = Format(r7("modereglement").Value, "0")
                            End If
                        End If
                        PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agrcr, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,""" & Trim(agxa) & """,""" & Left(agz1, 1) & """")
                    End If
                Next w1
            End If
            ' The insurer and complementary lines below each open, write and close the file on
            ' their own, after the patient line's file is closed.
            FileClose(1)
            ' The insurer line needs both the flag and a positive amount. The complementary line
            ' follows on its own conditions.
            If biti1 > 0 And agj8 > 0 Then
                agrct = VB6.Format(agj8, "######0.00")
                Mid(agrct, Len(agrct) - 2, 1) = "."
                agrcr = agrct
                agtttp = Trim(VB6.Format(agaa, "dd/mm/yy"))
                agzx = "REG"
                agzb = "9"
                agzt = "90"
                agzr = ag_tiers2035 ' "TP"
                agrca = "0"
                agz0 = ""
                Const key As String = "options"
                Const entamo As String = "gerecodetpamo"
                ' When the ini option gerecodetpamo is 0, the payer code is the literal 'CPAM'.
                ' Otherwise codetpamo builds it from the two 1310 fields and '0000'.
                If GetPrivateProfileint(key, entamo, 0, tcecini) = 0 Then
                    agqa = "CPAM"
                Else
                    agqa = codetpamo(agrcc, agrc8, "0000")
                End If
                agrcrcc8 = "1.0"
                If devisetarif = 0 Then
                    agz1 = "1"
                Else
                    agz1 = "2"
                End If
                FileOpen(1, varag2035c, OpenMode.Append)
                PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agrcr, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                FileClose(1)
            End If
                ' The complementary line mirrors the insurer line but books to ag_mut2035. Unless
                ' gerecodetpcomp is 0, it takes its payer code from codetpcomp.
                If bitk > 0 And agj1 > 0 Then
                    agrct = VB6.Format(agj1, "######0.00")
                    Mid(agrct, Len(agrct) - 2, 1) = "."
                    agrcr = agrct
                    agtttp = Trim(VB6.Format(agaa, "dd/mm/yy"))
                    agzx = "REG"
                    agzb = "9"
                    agzt = "90"
                    If devisetarif = 0 Then
                        agz1 = "1"
                    Else
                        agz1 = "2"
                    End If
                    agzr = ag_mut2035 ' "TP"
                    agrca = "0"
                    agz0 = ""
                    Const keyy As String = "options"
                    Const enty As String = "gerecodetpcomp"
                    If GetPrivateProfileint(keyy, enty, 0, tcecini) = 0 Then
                        agqa = "CPAM"
                    Else
                        agqa = codetpcomp("1", agrcc, agrc8, "0000")
                    End If
                    agrcrcc8 = "1.0"
                    FileOpen(1, varag2035c, OpenMode.Append)
                    PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agrcr, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
                    FileClose(1)
                End If
        Else
            ' This is the single-line branch. Only the date, code and coefficient of the last act
            ' read survive into the one line written; with a patient share the amounts are summed.
            agrcrcc8 = "1.0"
            agtc = "F"
            For intBouble = 0 To nbsfse - 1
                itypbloc = deffset(intBouble).Type
                lbloc1240 = deffset(intBouble).FieldsCount
                Select Case deffset(intBouble).Type
                    Case 1110
                        ' Unlike the multi-line branch, agaa gets a four-digit year here, in the
                        ' form DD/MM/CCYY.
                        agaa = Mid(deffset(intBouble).Fields(2), 7, 2) & "/" & Mid(deffset(intBouble).Fields(2), 5, 2) & "/" & Mid(deffset(intBouble).Fields(2), 1, 4)
                    Case 1130
                        agrctotalfse = deffset(intBouble).Fields(4)
                    Case 1220
                    Case 1310
                    Case 1321
                    Case 1450
                    Case 1610
                        'The day on which the medical procedure began. Expected format: CCYYMMDD
                        numbfc = numbfc + 1
                        ' CDate parses the DD/MM/YY text with the current culture, so the
                        ' day-first order depends on a day-first locale. Text it cannot parse
                        ' raises an error and goes to L0.
                        dateActe = CDate(Mid(deffset(intBouble).Fields(1), 7, 2) & "/" & Mid(deffset(intBouble).Fields(1), 5, 2) & "/" & Mid(deffset(intBouble).Fields(1), 3, 2))
                        '######################classe les actes par ccam ou clé d'acte
                        agrcrcc8 = VB6.Format(Val(deffset(intBouble).Fields(8)) * donfds.arrondi1(Val(deffset(intBouble).Fields(7)) / 100), "#####0.0")
                        ' The coefficient is computed as in the multi-line branch. All three
                        ' handled ag_optccam2035 values take the act code from Fields(3); any
                        ' other value leaves agzx as it was.
                        Mid(agrcrcc8, Len(agrcrcc8) - 1, 1) = "."
                        Select Case ag_optccam2035
                            Case 0
                                agzx = Trim(deffset(intBouble).Fields(3))
                            Case 1
                                agzx = Trim(deffset(intBouble).Fields(3))
                            Case 2
                                agzx = Trim(deffset(intBouble).Fields(3))
                        End Select
                        ' Amount priority: the sum of the act amounts if there is a patient share,
                        ' otherwise the insurer share, then the complementary share, otherwise 0.00.
                        If bitq = 1 Then
                            ' agrcr starts empty, so Val gives 0 for the first act. With two acts
                            ' of '2500' and '1000' cents, the running text goes '25.00' and then
                            ' '35.00'. The dot forced after each step is what lets Val read the
                            ' previous total back.
                            agrct = VB6.Format(Val(agrcr) + Val(deffset(intBouble).Fields(5)) / 100, "######0.00")
                        Else
                            If biti1 = 1 Then
                                agrct = VB6.Format(Val(CStr(agj8)), "######0.00")
                            Else
                                If bitk = 1 Then
                                    agrct = VB6.Format(Val(CStr(agj1)), "######0.00")
                                Else
                                    agrct = VB6.Format(0, "######0.00")
                                End If
                            End If
                        End If
                        Mid(agrct, Len(agrct) - 2, 1) = "."
                        agrcr = agrct
                    Case 1620
                        'The day on which the medical procedure began. Expected format: CCYYMMDD
                        numbfc = numbfc + 1
                        '######################classe les actes par ccam ou clé d'acte
                        dateActe = CDate(Mid(deffset(intBouble).Fields(1), 7, 2) & "/" & Mid(deffset(intBouble).Fields(1), 5, 2) & "/" & Mid(deffset(intBouble).Fields(1), 3, 2))
                        ' 1620 acts take the code from Fields(2) and the coefficient from
                        ' Fields(4), and add Fields(3) cents to the running amount.
                        Select Case ag_optccam2035
                            Case 0
                                agzx = Trim(deffset(intBouble).Fields(2))
                            Case 1
                                agzx = Trim(deffset(intBouble).Fields(2))
                            Case 2
                                agzx = Trim(deffset(intBouble).Fields(2))
                        End Select
                        agrcrcc8 = VB6.Format(donfds.arrondi1(Val(deffset(intBouble).Fields(4))), "#####0.0")
                        Mid(agrcrcc8, Len(agrcrcc8) - 1, 1) = "."
                        If bitq = 1 Then
                            agrct = VB6.Format(Val(agrcr) + Val(deffset(intBouble).Fields(3)) / 100, "######0.00")
                        Else
                            If biti1 = 1 Then
                                agrct = VB6.Format(Val(CStr(agj8)), "######0.00")
                            Else
                                If bitk = 1 Then
                                    agrct = VB6.Format(Val(CStr(agj1)), "######0.00")
                                Else
                                    agrct = VB6.Format(0, "######0.00")
                                End If
                            End If
                        End If
                        Mid(agrct, Len(agrct) - 2, 1) = "."
                        agrcr = agrct
                    Case 1630
                        'The day on which the medical procedure began. Expected format: CCYYMMDD
                        numbfc = numbfc + 1
                        '######################classe les actes par ccam ou clé d'acte
                        dateActe = CDate(Mid(deffset(intBouble).Fields(1), 7, 2) & "/" & Mid(deffset(intBouble).Fields(1), 5, 2) & "/" & Mid(deffset(intBouble).Fields(1), 3, 2))
                        ' 1630 acts take the code from Fields(2) but swap the other two fields:
                        ' the coefficient comes from Fields(3) and the amount from Fields(4).
                        Select Case ag_optccam2035
                            Case 0
                                agzx = Trim(deffset(intBouble).Fields(2))
                            Case 1
                                agzx = Trim(deffset(intBouble).Fields(2))
                            Case 2
                                agzx = Trim(deffset(intBouble).Fields(2))
                        End Select
                        agrcrcc8 = VB6.Format(donfds.arrondi1(Val(deffset(intBouble).Fields(3))), "#####0.0")
                        Mid(agrcrcc8, Len(agrcrcc8) - 1, 1) = "."
                        If bitq = 1 Then
                            agrct = VB6.Format(Val(agrcr) + Val(deffset(intBouble).Fields(4)) / 100, "######0.00")
                        Else
                            If biti1 = 1 Then
                                agrct = VB6.Format(Val(CStr(agj8)), "######0.00")
                            Else
                                If bitk = 1 Then
                                    agrct = VB6.Format(Val(CStr(agj1)), "######0.00")
                                Else
                                    agrct = VB6.Format(0, "######0.00")
                                End If
                            End If
                        End If
                        Mid(agrct, Len(agrct) - 2, 1) = "."
                        agrcr = agrct
                    Case 2100

                End Select
            Next
            ' If no 1610, 1620 or 1630 block was found, dateActe keeps the default Date value and
            ' agzx stays empty. The line is still written.
            agtttp = Trim(VB6.Format(dateActe, "dd/mm/yy"))
            ' For case codes 2, 3 and 5, the single line is booked as third party on ag_tiers2035.
            ' Its payer code comes from the regime, fund and centre passed in, unless
            ' gerecodetpamo is 0.
            If npp_requise = "2" Or npp_requise = "3" Or npp_requise = "5" Then
                agzb = "9"
                agzt = "90"
                agzr = ag_tiers2035 ' "TP"
                agrca = "0"
                Const key1 As String = "options"
                Const ent1 As String = "gerecodetpamo"
                If GetPrivateProfileint(key1, ent1, 0, tcecini) = 0 Then
                    agqa = "CPAM"
                Else
                    agqa = codetpamo(regimePat, caissePat, centrePat)
                End If
                agrca = "0"
                agz0 = ""
                agxa = ""

            Else
                ' Without a patient share, the line goes to the cash account with agzb '9' and an
                ' empty payer code.
                If bitq = 0 Then
                    agzb = "9"
                    agzt = "01"
                    agzr = ag_comptee2035 ' "CH"
                    agrca = "100"

                    agqa = ""
                    agz0 = ""
                    agxa = ""
                Else
                    ' The lookup uses the summed act amount. A default outside 0-4 leaves
                    ' agzb empty, because this branch never set it earlier.
                    sansReglement = False
                    If r7.RecordCount = 0 Then
                        sansReglement = True
                    Else
                        r7.MoveFirst()
                        r7.FindFirst("montantpaye=" & agrct)
                        If r7.NoMatch Then
                            sansReglement = True
                        Else
                            If IsDBNull(r7("modereglement").Value) Then sansReglement = True
                        End If
                    End If
                    If sansReglement Then
                        Select Case GetPrivateProfileint("options", "defautreglement", 0, tcecini)
                            Case 0
                                agzb = "0"
                            Case 1
                                agzb = "6"
                            Case 2
                                agzb = "9" 'Montant du versement effectué par le CPAM ou l’AMO. 
                            Case 3
                                agzb = "7"
                            Case 4
                                agzb = "1"
                        End Select
                    Else
                        If r7("modereglement").Value = 1 Then
                            agzb = "7"
                        Else
                            agzb = Format(r7("modereglement").Value, "0")
                        End If
                    End If
                    w1 = 1
                    agz0 = ""
                    agxa = ""
                    ' A patient-share line is booked to ag_comptee2035 with agzt '01' and agrca
                    ' '100', using the payment mode chosen above. agqa stays empty because this
                    ' branch never sets it.
                    agzt = "01"
                    agzr = ag_comptee2035 ' "CH"
                    agrca = "100"

                End If
            End If
            agpnom = "0.00"
            Mid(agpnom, Len(agpnom) - 2, 1) = "."

            ' Here the file is opened with OpenShare.Shared, unlike the other Append opens. agz1
            ' is forced to '2' whatever devisetarif holds.
            FileOpen(1, varag2035c, OpenMode.Append, OpenAccess.Default, OpenShare.Shared)
            agz1 = "2"
            PrintLine(1, """" & Left(agtttp, 8) & """,""" & Left(agzt, 2) & """,""" & Left(agzb, 1) & """," & Left(agrcr, 10) & "," & Left(agrca, 3) & ",""" & Left(lkag2035, 36) & """,""" & Left(ztnum, 8) & """,""" & Left(agtto, 1) & """,""" & Left(agzx, 8) & """," & Left(agpnom, 10) & ",""" & Left(agzr, 4) & """,""" & Left(Trim(agqa), 8) & """," & Left(agrcrcc8, 8) & ",""" & Left(agdp, 1) & """,""" & Left(agz0, 8) & """,""" & Left(agtc, 1) & """,""" & Left(agpvp, 1) & """,,""" & Left(agz1, 1) & """")
            FileClose(1)
        End If
        ' On the normal exit the recordsets are released and True is returned. Exit Function keeps
        ' control out of the error labels below.
        r1.Close()
        r1 = Nothing
        If r2 IsNot Nothing Then
            r2.Close()
            r2 = Nothing
        End If
        r7.Close()
        r7 = Nothing
        savfse2035 = True
        Exit Function
L0:
        ' Error 3051 gets its own message asking the user to close the open AG2035 session. Every
        ' other error shows its number and the sheet number. Both paths Resume L1, which clears
        ' the error state before cleanup.
        Select Case Err.Number
            Case 3051
                MsgBox("Une session d'AG2035 est ouverte !" & vbCrLf & "Fermer cette session pour comptabiliser des actes.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Attention")
                Resume L1
        End Select
        MsgBox("Lien Ag2035 Erreur n° " & Err.Number & ". impossible enregistrement! facture " & nofse, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Annulé")
        Resume L1
L1:
        ' This is the shared end of every failure path, including the deliberate jumps for a
        ' missing name, no chosen file or a refused overwrite. The result is False, and with
        ' errors ignored, file number 1 and any recordset still set are closed. Lines already
        ' appended before a failure stay in the exchange file.
        savfse2035 = False
        ' Résoudre l'erreur.
        On Error Resume Next
        FileClose(1)
        If r1 IsNot Nothing Then
            r1.Close()
            r1 = Nothing
        End If
        If r2 IsNot Nothing Then
            r2.Close()
            r2 = Nothing
        End If
        If r7 IsNot Nothing Then
            r7.Close()
            r7 = Nothing
        End If

    End Function

#End Region
End Module
End Namespace
