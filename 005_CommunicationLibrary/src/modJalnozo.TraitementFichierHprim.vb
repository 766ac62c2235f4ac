' Turns a received HPRIM lab file into entries linked to patients in the doctor's database.
' trtficin first prepares the working file repertoiretemp & filnam from temp.txt. When hprim is
' set it runs convertfile, with file 1 open on temp.txt and file 2 on the target; otherwise it
' makes a plain copy. TraitementFichierHPRIMDecrypte then checks the 256-byte header and opens the
' doctor's database into mydbf. It reads patient blocks line by line through getligne and searches
' the patient table with a chain of ever looser queries, passing each block's outcome to the found
' or not-found handlers and the attachment passes. Much of the state lives in module fields
' (depla, entete, the patient fields, clause, mydynaf1, identcorrespondance), so the order of
' these calls matters.
Option Strict Off
Option Explicit On

Imports CommunicationLibrary.Outils
Imports System.Text
Imports DAO
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Module modJalnozo

    'Variables patients

    Public Sub trtent()
    End Sub

    ''' <summary>
    ''' File numbers 1 and 2 are fixed here and in TraitementFichierHPRIMDecrypte, so no other code
    ''' may hold them open while this runs.
    ''' </summary>
    Public Sub trtficin()

        ' TraitementFichierHPRIMDecrypte has no handler of its own, so a runtime error raised
        ' inside it also lands at ErreurFichier, which logs it and closes files 1 and 2.
        On Error GoTo ErreurFichier

        'Fermeture du fichier ASCII ordinaire principal
        FileClose(2)

        'Ouverture du fichier en mode BINAIRE
        If hprim Then
            'COn stocke ce fichier dans le présenr réperotite pour les traiter ulterieurement
            FileOpen(1, repertoiretemp & "temp.txt", OpenMode.Binary)
            'Fermeture de l'ancien fichier ASCII
            If Dir$(repertoiretemp & filnam) <> "" Then Kill((repertoiretemp & filnam))
            'Ouverture du fichier ASCII de destination
            FileOpen(2, (repertoiretemp & filnam), OpenMode.Binary, OpenAccess.Write)


            ' convertfile is called while file 1 is open on temp.txt and file 2 on the freshly
            ' deleted target, so both handles must stay open until it returns.
            convertfile()

            'Fermeture des fichiers
            FileClose(2)
            FileClose(1)

        Else

            ' Without hprim, temp.txt is taken as already readable and is only copied under the
            ' working name.
            FileCopy((repertoiretemp & "temp.txt"), (repertoiretemp & filnam))

        End If
        ' An empty name is passed, so DecomposerChemin and the attachment pass receive "", and
        ' TraitementToutesPiecesJointesHPRIM returns at once on an empty name. The Boolean result
        ' is not used here.
        TraitementFichierHPRIMDecrypte("")
        Exit Sub
ErreurFichier:
        Log("          ERREUR : Traitement du fichier impossible : " & Err.Description)
        FileClose(2)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Returns False for an empty file, a rejected header, a missing database or a truncated block.
    ''' It returns True when the structure lacks its end marker, or when all blocks were handled
    ''' without an exception.
    ''' </summary>
    Public Function TraitementFichierHPRIMDecrypte(ByRef fichier As Object) As Boolean

        Dim buffer As New VB6.FixedLengthString(1)

        Dim i As Integer
        Dim result As Integer
        Dim rep As String
        Dim baseouverte As Boolean = False
        Dim echectraitement As Boolean = False


        ' The file is opened only to read the header. An empty file goes through the empty Then
        ' branch and falls through to the Erreur label below, which closes it and returns False.
        FileOpen(1, (repertoiretemp & filnam), OpenMode.Binary, , , 256)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim premfoistraitement As Boolean = True
        If EOF(1) Then

        Else


            ' Filling entete256 with 256 spaces sets how many characters FileGet reads from
            ' position 1.
            entete256.Value = New String(" ", 256)

            FileGet(1, entete256.Value, 1)

            ' The file is closed before the header check, so the early exits below leave no handle
            ' open.
            FileClose(1)

            'Vérifier l'entête
            If Not TraitementEnteteFichierHPRIM() Then
                TraitementFichierHPRIMDecrypte = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Function
            End If
            'on verifie que la base du médecin existe
            If Dir$(medbase) = "" And Left$(medbase, 4) <> "ODBC" Then
                Log("*********************************************************************************************************")
                Log("          ERREUR : Impossible d'ouvrir la base de données " + medbase)
                Log("          Vérifiez l'association correspondant au fichier " & fichier)
                Log("*********************************************************************************************************")
                TraitementFichierHPRIMDecrypte = False
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                Exit Function
            End If

            'On ouvre le fichier binaire pour le traiter 
            FileOpen(1, (repertoiretemp & filnam), OpenMode.Binary, , , 1)


            ' baseouverte records that mydbf is open, so that the Erreur path closes it only in
            ' that case.
            mydbf = openDatabaseMdbOuSql(medbase, False, False)
            baseouverte = True
            premfois = True
            modJalnozo.depla = 1
            modJalnozo.entete = ""
            ' The header is read again one byte at a time into entete. This leaves depla at 257,
            ' just past the header, before the first getligne call.
            For i = 1 To 256
                buffer.Value = New String(" ", 1) 'ajustage
                FileGet(1, buffer.Value, CLng(modJalnozo.depla), True)
                modJalnozo.depla = modJalnozo.depla + 1
                modJalnozo.entete = modJalnozo.entete & buffer.Value
            Next
            mydynaf2 = mydbf.OpenRecordset("correspondance", RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

            ' The next correspondence identifier is one past the last record's value. For an empty
            ' table it starts at 1, so a last value of 41 gives 42.
            If mydynaf2.BOF And mydynaf2.EOF Then
                'case vide
                modJalnozo.identcorrespondance = 1
            Else
                'on va a la fin
                mydynaf2.MoveLast()
                'on prend le dernier identifiant de la case et on rajoute 1
                modJalnozo.identcorrespondance = mydynaf2.Fields("identcorrespondance").Value + 1
            End If

            ' premfoistraitement is never set False here. The loop therefore ends at end of file,
            ' on an end marker recognised by cestlafin, or by a jump to Erreur or Erreur2.
            Do While premfoistraitement And Not EOF(1)

                'on verifie si on est pas arrivé à la fin
                If EOF(1) Then
                    GoTo Erreur
                Else

                    'on recup le code patient
                    codpat = getligne()
                    If cestlafin(codpat) Then
                        encoreresul = False
                        Exit Do
                    End If
                    'on recup le nom patient
                    If EOF(1) Then
                        GoTo Erreur2
                    End If
                    nompat = getligne()
                    ' A block that breaks off at the name or first name goes to Erreur2, which
                    ' returns True. A break at a later field goes to Erreur, which returns False.
                    ' The prescriber line is not checked.
                    If EOF(1) Or cestlafin(nompat) Then GoTo Erreur2
                    'on recup le prenom patient
                    prepat = getligne() : If EOF(1) Or cestlafin(prepat) Then GoTo Erreur2
                    'on recup l'adresse 1 patient
                    adr1pat = getligne() : If EOF(1) Then GoTo Erreur
                    'on recup l'adresse 2 patient
                    adr2pat = getligne() : If EOF(1) Then GoTo Erreur
                    'on recup  le code postal de ville patient
                    cpvilpat = getligne() : If EOF(1) Then GoTo Erreur
                    'on recup la date de naissance patient
                    dnaipat = getligne() : If EOF(1) Then GoTo Erreur
                    'on recup la  sécurité sociale patient
                    secupat = getligne() : If EOF(1) Then GoTo Erreur
                    'on recup la date du dossier patient
                    dospat = getligne() : If EOF(1) Then GoTo Erreur
                    datdospat = getligne() : If EOF(1) Then GoTo Erreur
                    'on recup le  medecin correspondant  patient
                    corespat = getligne() : If EOF(1) Then GoTo Erreur
                    'on recup le  prescripteur
                    prespat = getligne()

                    Log("          ----------")
                    Log("          Nom patient : " + Trim(nompat))
                    Log("          Prénom patient : " + Trim(prepat))
                    Log("          Date de naissance patient : " + Trim(dnaipat))
                    Log("          No Sécu patient : " + Trim(secupat))

                    'on verifie le patient
                    'cherche un dossier patient avec ce nom et si la dnaiss, la secu
                    'et la date de dernier passage est identique, met a jour le patient
                    nompat = PreparerPourSQL(nompat)
                    prepat = PreparerPourSQL(prepat)
                    dnaipat = PreparerPourSQL(dnaipat)
                    secupat = PreparerPourSQL(secupat)

                    ' The detailed search runs only for a social security number that is 13 or 14
                    ' characters long after trimming. Any other length uses name, first name and
                    ' birth date alone.
                    If Len(Trim(secupat)) > 12 And Len(Trim(secupat)) < 15 And dnaipat IsNot Nothing Then

                        clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                        clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                        If Len(Trim(dnaipat)) = 8 And IsNumeric(Trim(dnaipat)) Then

                            If IsDate(Trim(dnaipat)) Then
                                ' Jet date literals are month/day/year, so the day and month
                                ' pieces are swapped; "15/03/80" would become #03/15/80#.
                                clause = clause & " and dnaiss=#" & Mid$(Trim(dnaipat), 4, 3) & Mid$(Trim(dnaipat), 1, 3) & Mid$(Trim(dnaipat), 7, 2) & "#"
                            Else
                                If Mid(dnaipat, 5, 2) = "19" Or Mid(dnaipat, 5, 2) = "20" Then
                                    ' For an eight-digit date whose year starts at position 5, the
                                    ' value is reordered to year, month, day. Example: "15031980"
                                    ' gives "19800315".
                                    clause = clause + " and datelunaire='" + Mid(dnaipat, 5, 4) + Mid(dnaipat, 3, 2) + Mid(dnaipat, 1, 2) + "'"
                                Else
                                    clause = clause + " and datelunaire='" & Trim(dnaipat) & "'"
                                End If

                            End If

                        Else
                            If (Len(Trim(dnaipat)) = 10) And (IsNumeric(Mid$(Trim(dnaipat), 4, 2))) And (IsNumeric(Mid$(Trim(dnaipat), 1, 2))) And (IsNumeric(Mid$(Trim(dnaipat), 9, 2))) Then
                                If IsDate(Trim(dnaipat)) Then
                                    ' Only the last two year digits are kept, so "15/03/1980"
                                    ' becomes #03/15/80#. The datelunaire form below keeps all
                                    ' four: "19800315".
                                    clause = clause & " and dnaiss=#" & Mid$(Trim(dnaipat), 4, 3) & Mid$(Trim(dnaipat), 1, 3) & Mid$(Trim(dnaipat), 9, 2) & "#"
                                Else
                                    clause = clause + " and datelunaire='" & Mid(Trim(dnaipat), 7, 4) & Mid(Trim(dnaipat), 4, 2) & Mid(Trim(dnaipat), 1, 2) & "'"
                                End If
                            Else

                            End If

                        End If
                        ' Both stored number layouts are accepted. Example: "1800375123456"
                        ' matches "1800375123456*" or "1 80 03 75 123 456*".
                        clause = clause + " and (secuassu like '" & Microsoft.VisualBasic.Left(secupat, 13) & "*' or secuassu like '" + Mid(secupat, 1, 1) + " " + Mid(secupat, 2, 2) + " " + Mid(secupat, 4, 2) + " " + Mid(secupat, 6, 2) + " " + Mid(secupat, 8, 3) + " " + Mid(secupat, 11, 3) + "*')"
                        clause = clause & " and archivage = 0 "
                        mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)


                        ' If name, first name, date and secuassu find nobody, the next try uses
                        ' the secu column alone.
                        If mydynaf1.EOF And mydynaf1.BOF Then
                            'pas de patient trouve avec dnaiss et nom prenom

                            clause = "select * from patient where (secu like '" & Microsoft.VisualBasic.Left(secupat, 13) & "*' or secu like '" + Mid(secupat, 1, 1) + " " + Mid(secupat, 2, 2) + " " + Mid(secupat, 4, 2) + " " + Mid(secupat, 6, 2) + " " + Mid(secupat, 8, 3) + " " + Mid(secupat, 11, 3) + "*')"
                            clause = clause & " and archivage = 0 "
                            mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                            ' If the number finds nobody, the search falls back to name, first
                            ' name and birth date when the date parses, and then to name and first
                            ' name only.
                            If mydynaf1.EOF And mydynaf1.BOF Then
                                'pas de patient trouve avec la secusoc

                                If IsDate(dnaipat) Then
                                    clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                                    clause = clause & " and archivage = 0 "
                                    clause = clause + " and prenom like '" & Trim(prepat) & "*'"

                                    dnaipat = Trim(dnaipat)
                                    If Len(dnaipat) = 8 Then
                                        clause = clause & " and dnaiss=#" + Mid$(dnaipat, 4, 3) + Mid$(dnaipat, 1, 3) + Mid$(dnaipat, 7, 2) & "#;"
                                    Else
                                        clause = clause & " and dnaiss=#" + Mid$(dnaipat, 4, 3) + Mid$(dnaipat, 1, 3) + Mid$(dnaipat, 9, 2) & "#;"
                                    End If
                                    mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                                    If mydynaf1.EOF And mydynaf1.BOF Then
                                        'on verifie si aucun patient porte ce nom et prenom
                                        clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                                        clause = clause & " and archivage = 0 "
                                        clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                                        mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                                    End If
                                Else
                                    clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                                    clause = clause & " and archivage = 0 "
                                    clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                                    mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                                End If
                            Else
                                ' A dynaset's RecordCount is complete only after MoveLast, and the
                                ' count decides whether the number alone is specific enough.
                                mydynaf1.MoveLast()

                                ' Several holders of the number are narrowed by birth date, or
                                ' else by name and first name. A single holder is kept as the
                                ' match.
                                If Not mydynaf1.RecordCount = 1 Then
                                    'on verifie si cela est pas qu'un seul patient avec au moins la secusoc
                                    'et le prenom

                                    If IsDate(dnaipat) Then
                                        clause = "select * from patient where (secu like '" & Microsoft.VisualBasic.Left(secupat, 13) & "*' or secu like '" + Mid(secupat, 1, 1) + " " + Mid(secupat, 2, 2) + " " + Mid(secupat, 4, 2) + " " + Mid(secupat, 6, 2) + " " + Mid(secupat, 8, 3) + " " + Mid(secupat, 11, 3) + "*')"
                                        clause = clause & " and archivage = 0 "
                                        dnaipat = Trim(dnaipat)
                                        If Len(dnaipat) = 8 Then
                                            clause = clause & " and dnaiss=#" + Mid$(dnaipat, 4, 3) + Mid$(dnaipat, 1, 3) + Mid$(dnaipat, 7, 2) & "#;"
                                        Else
                                            clause = clause & " and dnaiss=#" + Mid$(dnaipat, 4, 3) + Mid$(dnaipat, 1, 3) + Mid$(dnaipat, 9, 2) & "#;"
                                        End If

                                        mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                                        'pas de patient trouve avec dnaiss et nom prenom
                                        If mydynaf1.EOF And mydynaf1.BOF Then
                                            clause = "select * from patient where (secu like '" & Microsoft.VisualBasic.Left(secupat, 13) & "*' or secu like '" + Mid(secupat, 1, 1) + " " + Mid(secupat, 2, 2) + " " + Mid(secupat, 4, 2) + " " + Mid(secupat, 6, 2) + " " + Mid(secupat, 8, 3) + " " + Mid(secupat, 11, 3) + "*')"
                                            clause = clause & " and nom like '" & Trim(nompat) & "*'"
                                            clause = clause & " and archivage = 0 "
                                            clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                                            mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                                        End If
                                    Else

                                        clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                                        clause = clause & " and archivage = 0 "
                                        clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                                        mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                                    End If

                                End If
                            End If
                        End If
                    Else

                        If IsDate(dnaipat) Then
                            clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                            clause = clause & " and archivage = 0 "
                            clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                            dnaipat = Trim(dnaipat)
                            ' An eight-character date with its last slash after position 5, such
                            ' as "15/03/80", is sliced directly into #03/15/80#.
                            If Len(dnaipat) = 8 And InStrRev(dnaipat, "/") > 5 Then
                                clause = clause & " and dnaiss=#" + Mid$(dnaipat, 4, 3) + Mid$(dnaipat, 1, 3) + Mid$(dnaipat, 7, 2) & "#;"
                            Else
                                If Len(dnaipat) = 10 Then
                                    clause = clause & " and dnaiss=#" + Mid$(dnaipat, 4, 3) + Mid$(dnaipat, 1, 3) + Mid$(dnaipat, 9, 2) & "#;"
                                Else
                                    ' Other parsable dates are reformatted to dd/mm/yyyy. If that
                                    ' does not give ten characters, no date condition is added.
                                    dnaipat = VB6.Format(dnaipat, "dd/mm/yyyy")
                                    If Len(dnaipat) = 10 Then
                                        clause = clause & " and dnaiss=#" + Mid$(dnaipat, 4, 3) + Mid$(dnaipat, 1, 3) + Mid$(dnaipat, 9, 2) & "#;"
                                    End If
                                End If
                            End If
                            mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                            ' When the dated query finds nobody, only the clause is rebuilt here.
                            ' The open below runs whichever clause is current, so a dated query
                            ' that did match is opened a second time.
                            If mydynaf1.EOF And mydynaf1.BOF Then
                                'on verifie si aucun patient porte ce nom et prenom
                                clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                                clause = clause & " and archivage = 0 "
                                clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                            End If
                        Else
                            clause = "select * from patient where nom like '" & Trim(nompat) & "*'"
                            clause = clause + " and prenom like '" & Trim(prepat) & "*'"
                            clause = clause & " and archivage = 0 "
                        End If
                        mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

                    End If

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    ' With no match, the patientCorresp table in JalnozoDb is checked for a stored
                    ' link between this lab identity and a patient identifier.
                    If mydynaf1.EOF Then
                        'on verifie le num patient IxraNix dans la table
                        Try
                            ' If the birth date does not parse, CDate throws, the empty Catch
                            ' swallows it, and the patient stays unmatched.
                            Dim patchange As String = CDate(dnaipat).ToString("dd/MM/yyyy")
                            Dim qdcorresp As QueryDef = JalnozoDb.CreateQueryDef("", "PARAMETERS pNomPatLabo Text; select num_pat_IxraNix from patientCorresp where nom_pat_labo = [pNomPatLabo]")
                            ' The key is last name, first name and date separated by spaces.
                            ' Example: "NOM PRENOM 15/03/1980".
                            qdcorresp.Parameters("pNomPatLabo").Value = Trim(nompat) & " " & Trim(prepat) & " " & patchange
                            Dim crscptcorresp As Recordset = qdcorresp.OpenRecordset()
                            If crscptcorresp.RecordCount > 0 Then
                                Dim numpat As Integer = (crscptcorresp.Fields("num_pat_IxraNix").Value)
                                clause = "select * from patient where identifiant = " & numpat
                                mydynaf1 = mydbf.OpenRecordset(clause, RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
                            End If
                            crscptcorresp.Close()
                            crscptcorresp = Nothing
                            qdcorresp.Close()
                        Catch ex As Exception

                        End Try
                        'le patient existe pas
                    Else
                        ' MoveLast makes RecordCount complete for the test below.
                        mydynaf1.MoveLast()
                    End If


                    otlb.DecomposerChemin(Trim(fichier), rep, nom_fichier_origine, ext_fichier_origine)

                    'on verifie si plusieurs dossiers identiques
                    Try

                        ' Only exactly one record counts as a match. Zero or several records both
                        ' go to the unknown-patient path, with patient 0.
                        If mydynaf1.RecordCount = 1 Then
                            'le patient existe bien
                            result = mydynaf1.Fields("identifiant").Value
                            AjoutFichierHPRIMPatientTrouve()
                            'On crée une entrée dans la case et l'action correspondante
                            'On cree aussi une entrée dans correspondance
                            TraitementToutesPiecesJointesHPRIM(fichier, mydbf, JalnozoDb, True, result)
                            ' The APICRYPT attachment pass receives only the bare file name
                            ' produced by DecomposerChemin, and it runs only for a found patient.
                            TraitementToutesPiecesJointesAPICRYPT(nom_fichier_origine, mydbf, result, medModeObjetConsult)

                        Else
                            'le patient est inconnu
                            AjoutFichierHPRIMPatientNonTrouve()
                            'On cree aussi une entrée dans correspondance
                            TraitementToutesPiecesJointesHPRIM(fichier, mydbf, JalnozoDb, False, 0)
                        End If

                    Catch ex As Exception
                        ' A failure here marks the whole file as failed but does not stop the
                        ' loop, so later blocks are still processed.
                        Log("          ERREUR : " & ex.Message)
                        echectraitement = True
                    End Try

                End If
            Loop
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            FileClose(1)
            mydbf.Close()
            ' Reached when the loop ends normally. The result is True unless some block threw
            ' during handling.
            TraitementFichierHPRIMDecrypte = Not echectraitement

            GoTo Sortie
Erreur2:
            Log("          ATTENTION : Structure de fichier non valide (pas de ****FINFICHIER****)")
            FileClose(1)
            mydbf.Close()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' A block cut off before its end marker still returns True after logging the warning.
            TraitementFichierHPRIMDecrypte = True
            Exit Function
        End If
Erreur:
        Log("*********************************************************************************************************")
        Log("          ERREUR : Structure de fichier non valide")
        Log("*********************************************************************************************************")
        FileClose(1)
        ' The Erreur path is also reached from the empty-file branch, before any database is
        ' opened, which is why baseouverte guards the close.
        If baseouverte Then mydbf.Close()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        TraitementFichierHPRIMDecrypte = False
        Exit Function
Sortie:
    End Function

End Module
