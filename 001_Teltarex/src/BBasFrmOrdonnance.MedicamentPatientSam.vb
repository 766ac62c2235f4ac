Option Compare Text

Imports Teleservices

Partial Module BBasFrmOrdonnance

#Region "Structures du Vidal"
    'Structure décrivant une posologie semplarisée (fonction du vidal utilisée)
    Structure TypePosologieSemp
        Dim FlgValide As Boolean 'Flag de posologie valide
        Dim NumPosologieSemp As Integer 'Numéro de posologie semplarisée
        Dim NbEpp As Integer 'Nombre d'épp associés à cette posologie semplarisée
        Dim Epp() As TypeEpp 'Tableau décrivant les Epps associés à cette posologie semplarisée
        Dim NbVoieSEmp As Integer 'Nombre de Voies d'administration autorisées pour cette posologie
        Dim VoieSemp() As TypeVoie 'Tableau décrivant les voies d'administration 
        <VBFixedArray(11)> Dim PosoSemp() As TypePosoSemp 'tableau décrivant les unités de temps de la posologie semplarisée
        Dim FlgPosoFixe As Boolean 'Flag indiquant si la posologie est fixe ou pas
        Dim TypePosoSemp_Renamed As String 'Type de posologie semp : fixe, libre, choix libre
        Dim FlgControlable As Boolean 'True si la posologie est controlable (valeur maxi contr. par ex., mais pas à jeun)
        Dim FlgValideCritere As Boolean 'flag indiquant si la posologie est valide par rapport aux critères patients
        Dim LibellePosologieSemp As String 'Libellé de la posologie semplarisée

        'Initialisation des tableaux
        Public Sub Initialize()

            ' VBFixedArray only records the size for file I/O; the array stays Nothing until this
            ' runs. Indices 0 to 11 give 12 entries.
            ReDim PosoSemp(11)
        End Sub
    End Structure
#End Region

    Public Function ArrondiCstr(ByRef Valeur As Object, Optional ByRef NbDigits As Short = 3) As String
        'Description :Arrondi des valeurs numériques à moins de 3 chiffres significatifs.

        'Déclaration des variables
        Dim NbChiffreEntier As Short ' nombre de chiffres à gauche de la virgule
        Dim Val1 As Double
        Dim Val2 As Double
        Dim NumChiffre As Short

        'Conversion de la valeur en chiffre
        On Error Resume Next
        Dim Valeur2 As Double = Valeur
        If Err.Number <> 0 Then StopDev()
        On Error GoTo 0

        ' A negative value never passes the threshold, so it is rounded at 10 decimals.
        For NumChiffre = 0 To 10
            NbChiffreEntier = NumChiffre
            Val1 = Valeur2 * 10 ^ NbChiffreEntier
            Val2 = Int(Val1 + 0.5) / 10 ^ NbChiffreEntier
            'SI le nombre de chiffre est plus petit et que le nombre est arrondi à zéro, on quitte pas
            If Val2 <> 0 And Val1 > 2 ^ NbDigits Then Exit For
        Next
        ' A value that still rounds to 0 at 10 decimals, 0 included, is returned unchanged.
        If Val2 = 0 Then Val2 = Valeur2
        ArrondiCstr = Val2

    End Function

    Public Function ConvSgmlTxt(ByRef Sgml As String, Optional ByRef NbCarLigne As Short = 0, Optional ByRef NbCarBlanc As Short = 0) As String
        'Description : Convertit un chaine au format SGML en chaine de caractère simple

        'Déclaration des variables
        Dim SgmlTemp As String
        Dim Sgml2 As String
        Dim SgmlAvant As String
        Dim PosAcc As Integer

        'Initialisation des variables
        ConvSgmlTxt = ""
        Sgml2 = Sgml

        'Traitement
        Do While Sgml2 <> ""
            SgmlAvant = Sgml2
            'SI c'est une expression SGML
            SgmlTemp = ExtraitSgml(Sgml2)
            'Sinon le texte hors balise est repris tel quel jusqu'à la balise suivante
            If Sgml2 = SgmlAvant Then
                PosAcc = InStr(2, Sgml2, "{")
                If PosAcc <= 0 Then PosAcc = Len(Sgml2) + 1
                SgmlTemp = Left(Sgml2, PosAcc - 1).Trim()
                Sgml2 = Mid(Sgml2, PosAcc)
            End If
            ' CrLf goes only between non-empty paragraphs, so dropped blocks leave no blank lines.
            If SgmlTemp <> "" And ConvSgmlTxt <> "" Then ConvSgmlTxt = ConvSgmlTxt & CrLf
            'Met le paragraphe SGML en forme
            If NbCarLigne > 0 Then SgmlTemp = MiseEnFormeChaine(SgmlTemp, NbCarBlanc)
            ConvSgmlTxt = ConvSgmlTxt & SgmlTemp
        Loop

    End Function

    Public Function ExtraitSgml(ByRef Sgml As String) As String
        'Description : Fonction d'extraction
        'd'une balise SGML simple de la chaine Sgml passée en paramètre
        '(i.e. une sous partie de la chaine Sgml passée en paramètre)
        'Cette fonction renvoie un contenu de type :
        'na : nom d'attribut (obligatoire)
        'va : valeur de l'attribut (optionnel)

        'Déclaration des variables
        Dim Pos1 As Short
        ' Positions are Short, so a match beyond character 32767 raises an overflow.
        Dim Pos2 As Short
        Dim NoMatiere As Short
        Dim NomBalise As String
        Dim Attribut As String
        Dim Sgml2 As String
        Dim RefBalise As String

        'Initialisation des variables
        ExtraitSgml = ""
        Attribut = ""
        Sgml2 = Sgml
        ' Input not starting with a brace, or lacking a space or a closing brace, returns "" and
        ' leaves Sgml unchanged.
        If Len(Sgml2) <= 0 Then Exit Function
        If Left(Sgml2, 1) <> "{" Then Exit Function

        '   mise de la balise <Sgml> jusqu'à }
        Pos1 = InStr(Sgml2, " ")
        If Pos1 <= 1 Then Exit Function
        ' RefBalise is the text between the opening brace and the first space and names the
        ' closing tag. Example: {P TITRE="Dose"}2 mg{/P} gives RefBalise P, title "Dose: " and the
        ' result "Dose: 2 mg".
        RefBalise = Mid(Sgml2, 2, Pos1 - 2)

        'recherche d'une balise d'attribut :
        Pos2 = InStr(Sgml2, "}")
        If Pos2 <= 0 Then Exit Function

        'lecture du "nom d'attribut"

        'recherche 'TITRE='
        NoMatiere = InStr(Sgml, "TITRE=")
        If NoMatiere > 0 Then NoMatiere = NoMatiere + 6
        If NoMatiere = 0 Then
            '     sinon recherche 'TITRE ='
            NoMatiere = InStr(Sgml, "TITRE =")
            If NoMatiere > 0 Then NoMatiere = NoMatiere + 7
        End If

        ' A TITRE= found at or after the closing brace of the opening tag belongs to later text
        ' and is not used as the title.
        If NoMatiere > 0 And NoMatiere < Pos2 Then
            Attribut = Mid(Sgml, NoMatiere, Pos2 - NoMatiere)
            'Suppression des '"' autour du tire (si necessaire)
            If Mid(Attribut, 1, 1) = """" Then Attribut = Mid(Attribut, 2)
            If Mid(Attribut, Len(Attribut), 1) = """" Then Attribut = Mid(Attribut, 1, Len(Attribut) - 1)
            Attribut = Attribut & ": "
        End If

        Sgml2 = Mid(Sgml2, Pos2 + 1)

        'recherche la balise de fin :
        NomBalise = "{/" & RefBalise & "}"
        ' The first closing tag with this name ends the block, so a nested block with the same tag
        ' name cuts the value short.
        Pos2 = InStr(Sgml2, NomBalise)
        ' Without a closing tag the result is "" and Sgml is left unchanged.
        If Pos2 > 0 Then
            'On libere la chaine avant de faire des appel de fonction récursifs
            Sgml = Mid(Sgml2, Pos2 + Len(NomBalise))
            'Extraction de la valeur
            Sgml2 = Left(Sgml2, Pos2 - 1)
            If Len(Sgml2) > 0 Then
                'Vérifie si l'anotation est en version sgml
                If Left(Sgml2, 1) = "{" Then
                    'on extrait le sgml
                    Sgml2 = ConvSgmlTxt(Sgml2)
                End If
            End If

            'SI je ne trouve pas la classe dispensateur et que j'ai une valeur on imprime quand même
            'suite au remplacement du dispensateur par prescripteur
            If InStr(Attribut, "dispensateur", CompareMethod.Text) = 0 And Sgml2 <> "" Then
                'prise en compte de prescripteur
                If InStr(Attribut, "prescripteur", CompareMethod.Text) > 0 Then
                    ExtraitSgml = Sgml2
                Else
                    ExtraitSgml = Attribut & Sgml2
                End If
            End If

        End If

    End Function

    Public Function RazMedicament() As TypeMedicament
        'Description : Fonction de remise à zéro de la variable Medicament

        'Déclaration des variables
        Dim Medicament As New TypeMedicament

        'Initialisation des variables
        Medicament.Initialize()
        ' Only the first PosologieSemp entry gets its PosoSemp array here.
        Medicament.PosologieSemp(0).Initialize()

        Medicament.Posologie = RazPosologie()
        ' One empty Smr entry, at index 0.
        ReDim Medicament.Smr(0)
        Medicament.LibelleDci = "Pas de D.C."

        RazMedicament = Medicament
    End Function

    Public Function TransfertMedicamentBaseMemoire(ByVal NumMed As Integer, ByVal patient As TypePatient, Optional ByRef IdType As Short = 0) As TypeMedicament
        'Description : Lecture de la base de donnée sur le disque -> base mémoire
        'Pré requis  : bases médication ouverte
        'Retour      : Si la fonction renvoie un médicament dont le champ
        'Medicament.NumMed=0 C'est qu'il n'y a aucun produit dans la
        'base de donnée

        'Déclaration des variables
        Dim Medicament As New TypeMedicament

        Dim FlgSortie As Boolean

        Dim curseur As Cursor

        Dim FlgLock As Boolean
        Dim FlgIntegrite As Boolean
        Dim FlgRemplir As Boolean
        Dim ErrMsg As String = ""


        curseur = Cursor.Current
        Cursor.Current = Cursors.WaitCursor


        'Ouverture de la base 
        If IsNothing_Renamed(db_med) Then _
            OuvertureBase(db_med, NomCompletBaseMed, FlgLock, FlgIntegrite, FlgRemplir, ErrMsg)

        '*********************************************************

        'Initialisation
        Medicament = RazMedicament()

        ' Without VidalLibrary the version flag stays as reset, and the check below calls StopDev.
        If vidal.VidalLibrary Then
            Medicament.FlgMedEnVersion8 = True
            Medicament.numVersionNorme = 2
        End If
        ' For NumMed 0 or less the reset record is returned.
        If NumMed > 0 Then

            Medicament.NumMed = NumMed

            '*********************************************************

            If vidal.interface_vidal.MajUvDansMedicament(Medicament, IdType) Then

                ' Each step runs only if the previous one succeeded; on failure the record holds
                ' what was loaded so far, with no SAM message and no MajMedicament.
                If vidal.interface_vidal.MajSpecialiteDansMedicament(Medicament, IdType) Then
                    '*********************************************************

                    FlgSortie = False
                    AffichageMessagesSAM(Medicament, patient, FlgSortie)


                    '*********************************************************

                    If Not Medicament.FlgMedEnVersion8 Then
                        StopDev()
                    End If


                    MajMedicament(Medicament, patient)
                End If
            End If

        End If

        Cursor.Current = curseur
        TransfertMedicamentBaseMemoire = Medicament
    End Function


    ''' <summary>
    ''' True when the label has a "[" before its last character and a "]" at or after it: "X [BE]"
    ''' gives True, "X [" and "" give False.
    ''' </summary>
    Public Function MedicamentEtranger(ByVal libelle As String) As Boolean
        Dim retour As Boolean = False
        Dim indiceOuvrant As Short
        Dim indiceFermant As Short

        If libelle = "" Then
            Exit Function
        End If

        indiceOuvrant = InStr(1, libelle, "[", CompareMethod.Text)
        If indiceOuvrant > 0 Then
            If indiceOuvrant < Len(libelle) Then
                indiceFermant = InStr(indiceOuvrant, libelle, "]", CompareMethod.Text)
                If indiceFermant > 0 Then
                    retour = True
                End If
            End If
        End If


        Return retour
    End Function

    Public Sub InitPatientOrdo(ByVal NumPatient As Integer, ByRef patient As TypePatient)
        'Description : Initialisation du nvo patient (variable base mémoire PatientOrdo)
        'Pré requis  : base patient ouverte -> write lock

        'Déclaration des variables
        Dim b As Short
        Dim rst As DAO.Recordset
        Dim rst2 As DAO.Recordset
        Dim MedEnCours As New TypeMedicament
        MedEnCours.Initialize()
        Dim TailleCorpEvalT As Integer
        Dim IDclasse As Integer
        Dim Point As Short
        Dim patient_sauv As New TypePatient
        patient_sauv.Initialize()

        rst = Nothing
        rst2 = Nothing


        Dim tempsOuverture As Decimal


        ' The patient is reset to a blank record keeping only the file opening time, so fields of
        ' a previous patient never carry over.
        tempsOuverture = patient.TempsOuvertureDossier
        patient = patient_sauv
        patient.TempsOuvertureDossier = tempsOuverture

        'recherche du patient sur la base
        rst = SelEnrNum(db_pat, "patient_data", NumPatient)
        ' An unknown patient or a NumPatient of 0 or less leaves the blank record.
        If rst.RecordCount > 0 And NumPatient > 0 Then
            With patient
                .NumPatient = rst.Fields("num").Value
                .nom = rst.Fields("nom").Value
                .prenom = rst.Fields("prenom").Value
                .prenomUtilise = videsinull(rst.Fields("prenomUtilise"))

                Dim nais As String = rst.Fields("date_nais").Value
                ' Each "??" in the birth date becomes "01", so "??/??/1950" parses as 01/01/1950.
                Do
                    b = InStr(nais, "??")
                    If b = 0 Then Exit Do
                    nais = Mid(nais, 1, b - 1) & "01" & Mid(nais, b + 2)
                Loop
                ' An unparsable date leaves DateNaissance at its default.
                If IsDate(nais) Then
                    .DateNaissance = CDate(nais)
                End If
                .sexe = rst.Fields("sexe").Value
                .LieuNaissance = rst.Fields("lieu_nais").Value & sep0 & rst.Fields("pays_nais").Value
                .nomNaissance = rst.Fields("nom_fille").Value
                ' The factor is 1 / 365.25, turning days into years: 3652.5 days give 10.
                .age = DateDiff(DateInterval.Day, .DateNaissance, Now) * 0.002737850787132061
                'remplacement de la "," par un "."
                b = InStr(.age, ",")
                If b > 0 Then .age = Mid(.age, 1, b - 1) & "." & Mid(.age, b + 1)
            End With
            rst.Close()
            rst = Nothing

            'gestion des classes physios pour le vidal
            vidal.interface_vidal.initPatientPhysio(patient)
            'pour ne pas afficher deux fois la meme classe physio
            SupprimeClasseIdentique(patient.NbClassePhysio, patient.ClassePhysio)

            Dim chainetailles As String
            Dim ntailleCorp As Double
            TailleCorpEvalT = calcul_num_var_ext(9, NumVarPhysio(6))
            chainetailles = RemplaceNull(valeur_variable(TailleCorpEvalT, False), "")
            If chainetailles <> "" Then
                Dim iTaillePatient As Short
                iTaillePatient = 0
                ntailleCorp = ExtrNum(chainetailles, iTaillePatient)
                ' Heights of 400 or more are stored as 0.
                If ntailleCorp < 400 Then
                    patient.taille = ntailleCorp
                Else
                    patient.taille = 0
                End If
                ' Both readers start at index 0 of the same string.
                iTaillePatient = 0
                patient.DateTaille = Extr(chainetailles, iTaillePatient)
            End If
            ' Computed even when no height was read, with taille then keeping its reset value.
            patient.SurfaceCorporelle = CalculSurfaceCorporelle(patient.Poids, patient.taille)

            TransfertPathoBaseMemoire(patient)

            TransfertInterditBaseMemoire(patient)

            TransfertAllergieBaseMemoire(patient)

            ' Called after the three transfers, so whatever they fill is in place.
            patient.CriterePatient = CriterePatient(patient)
        Else
            rst.Close()
        End If
    End Sub

    ''' <summary>
    ''' The web address opens in the desktop's default browser.
    ''' </summary>
    Public Sub lancerProcess(ByVal page As String)
        If ShellExecute(0, "open", page, 0, 0, SW_SHOWNORMAL) <= 32 Then MessageBox.Show("Impossible de lancer " & page, "Erreur")
    End Sub

    Public Sub AffichageMessagesSAM(ByRef Medicament As TypeMedicament, ByRef patient As TypePatient, ByRef FlgToutesLesAlertes As Boolean)


        Dim messageErreur As String = ""
        Dim ctrlTeltarexWebUrl As String = ""
        Dim debutUrl As String = "https://www.e-cancer.fr/Professionnels-de-sante/Medicaments/Prevention-suivi-et-gestion-des-effets-indesirables/"

        Dim strSAM As String = ""
        Dim doublette As String
        Dim tdoublette() As String
        doublette = LecIniString("BCB", "SAMIgnores")
        doublette = doublette.ToUpper()
        tdoublette = doublette.Split(",")


        If Not (Medicament.LibellePublicMed Is Nothing) Then
            Dim i As Integer
            Dim libellemed As String = Medicament.LibellePublicMed.ToUpper
            ' Any list entry longer than one character found in the public label suppresses every
            ' message, the mL notice included.
            For i = 0 To tdoublette.Length - 1
                If tdoublette(i).Length > 1 Then
                    If libellemed.Contains(Trim(tdoublette(i))) Then
                        Exit Sub
                    End If
                End If
            Next
        End If


        'annexion des substance haut risque
        If Medicament.CIPACL13 = "3400930187968" Then
            messageErreur = "Le dispositif d’administration est gradué en mL : veiller à indiquer sur l’ordonnance la dose à administrer au patient en mL."

        ElseIf Medicament.CIPACL13 = "3400949147489" Then
            messageErreur = "Le dispositif d’administration est gradué en mL : veiller à indiquer sur l’ordonnance la dose à administrer au patient en mL."

        Else
            Dim i As Integer
            'pour chaque substance active
            For i = 0 To Medicament.NbSubstanceActive - 1
                'on recupére le nom du sam
                strSAM = Medicament.SubstanceActive(i).LibelleClasse
                strSAM = interface_generale.SupprimeTousLesAccents(strSAM).ToUpper

                'test si déja traité
                If tdoublette.Contains(strSAM) Then
                    Continue For
                End If

                ' Contains also matches longer names holding the molecule; the first substance
                ' found in this list decides, and strSAM becomes the bare name used as key in the
                ' sam table.
                If strSAM.Contains("AFATINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-A-a-D-d.c.i/Afatinib"
                    strSAM = "AFATINIB"
                    Exit For
                ElseIf strSAM.Contains("BOSUTINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-A-a-D-d.c.i/Bosutinib"
                    strSAM = "BOSUTINIB"
                    Exit For
                ElseIf strSAM.Contains("CERITINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-A-a-D-d.c.i/Ceritinib"
                    strSAM = "CERITINIB"
                    Exit For
                ElseIf strSAM.Contains("COBIMETINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-A-a-D-d.c.i/Cobimetinib"
                    strSAM = "COBIMETINIB"
                    Exit For
                ElseIf strSAM.Contains("CRIZOTINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-A-a-D-d.c.i/Crizotinib"
                    strSAM = "CRIZOTINIB"
                    Exit For
                ElseIf strSAM.Contains("DABRAFENIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-A-a-D-d.c.i/Dabrafenib"
                    strSAM = "DABRAFENIB"
                    Exit For
                ElseIf strSAM.Contains("DASATINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-A-a-D-d.c.i/Dasatinib"
                    strSAM = "DASATINIB"
                    Exit For
                ElseIf strSAM.Contains("ERLOTINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-E-a-M-d.c.i/Erlotinib"
                    strSAM = "ERLOTINIB"
                    Exit For
                ElseIf strSAM.Contains("GEFITINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-E-a-M-d.c.i/Gefitinib"
                    strSAM = "GEFITINIB"
                    Exit For
                ElseIf strSAM.Contains("IMATINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-E-a-M-d.c.i/Imatinib"
                    strSAM = "IMATINIB"
                    Exit For
                ElseIf strSAM.Contains("LENALIDOMIDE") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-E-a-M-d.c.i/Lenalidomide"
                    strSAM = "LENALIDOMIDE"
                    Exit For
                ElseIf strSAM.Contains("NILOTINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-N-a-R-d.c.i/Nilotinib"
                    strSAM = "NILOTINIB"
                    Exit For
                ElseIf strSAM.Contains("POMALIDOMIDE") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-N-a-R-d.c.i/Pomalidomide"
                    strSAM = "POMALIDOMIDE"
                    Exit For
                ElseIf strSAM.Contains("PONATINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-N-a-R-d.c.i/Ponatinib"
                    strSAM = "PONATINIB"
                    Exit For
                ElseIf strSAM.Contains("RUXOLITINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-N-a-R-d.c.i/Ruxolitinib"
                    strSAM = "RUXOLITINIB"
                    Exit For
                ElseIf strSAM.Contains("THALIDOMIDE") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-S-a-Z-d.c.i/Thalidomide"
                    strSAM = "THALIDOMIDE"
                    Exit For
                ElseIf strSAM.Contains("TRAMETINIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-S-a-Z-d.c.i/Trametinib"
                    strSAM = "TRAMETINIB"
                    Exit For
                ElseIf strSAM.Contains("VEMURAFENIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-S-a-Z-d.c.i/Vemurafenib"
                    strSAM = "VEMURAFENIB"
                    Exit For
                ElseIf strSAM.Contains("VISMODEGIB") Then
                    ctrlTeltarexWebUrl = debutUrl & "Molecules-de-S-a-Z-d.c.i/Vismodegib"
                    strSAM = "VISMODEGIB"
                    Exit For
                End If
            Next i

        End If

        If messageErreur.Length > 0 Then
            MsgBox(messageErreur)
        End If

        If ctrlTeltarexWebUrl.Length > 0 Then
            Dim rst As DAO.Recordset = Nothing
            'pour que les alertes affichées avec le bouton alertes
            If bpref(79) And TableExistByName(NomCompletBaseLoc, "sam") And Not FlgToutesLesAlertes Then
                Dim listPatients() As String = Nothing

                rst = (db_loc.OpenRecordset("SELECT * FROM sam"))
                rst.FindFirst("strSAM = """ & strSAM & """")
                If rst.NoMatch() Or rst.EOF Then
                    'creation
                    rst.AddNew()
                    rst.Fields("strSAM").Value = strSAM
                    rst.Fields("patients").Value = patient.NumPatient
                    rst.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                Else
                    'update

                    If videsinull(rst.Fields("patients")).Length > 0 Then

                        listPatients = rst.Fields("patients").Value.Split(sep0)
                        ' A patient already listed for this substance ends the call here, so the
                        ' reference page opens only once per patient and substance while this
                        ' tracking is active.
                        If Array.IndexOf(listPatients, CStr(patient.NumPatient)) >= 0 Then
                            rst.Close()
                            Exit Sub
                        Else
                            rst.Edit()
                            ' Patient numbers are appended separated by sep0.
                            rst.Fields("patients").Value = rst.Fields("patients").Value & sep0 & patient.NumPatient
                        End If
                    Else
                        rst.Edit()
                        rst.Fields("patients").Value = patient.NumPatient
                    End If
                    rst.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                End If
                rst.Close()


            End If

            lancerProcess(ctrlTeltarexWebUrl)

        End If

    End Sub


    'créer une seule fois
    Public Function chargeald_cim() As Boolean
        ' Loads only on the first call; later calls keep the lists.
        If listeALD Is Nothing Then

            Dim fs As System.IO.FileStream
            ' The path is relative to the startup folder; if the file is missing Open throws and
            ' the lists stay Nothing.
            fs = System.IO.File.Open(Application.StartupPath & "/tables/ALD_CIM10.csv", System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim btabfichier() As Byte = StreamUtil.getBytesFromStream(fs)
            fs.Close()
            Dim sCatXMLVocMedVal As String
            ' A UTF-8 byte order mark is skipped; any other file is read as Latin-1.
            If (btabfichier(0) = &HEF And btabfichier(1) = &HBB And btabfichier(2) = &HBF) Then
                sCatXMLVocMedVal = System.Text.Encoding.UTF8.GetString(btabfichier, 3, btabfichier.Length - 3)
            Else
                Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("iso8859-1")
                sCatXMLVocMedVal = encoding.GetString(btabfichier)
            End If

            listeALD = New List(Of String)
            listeCIM = New Dictionary(Of String, String)

            Dim sep As Char = vbLf
            Dim tab() As String = sCatXMLVocMedVal.Split(sep)
            Dim nom As String = ""

            ' Starts at 1 to skip the header line.
            For i As Integer = 1 To tab.Length - 1
                sep = ";"
                ' Removing CR makes CRLF and LF files split the same way.
                Dim tab2() As String = tab((i)).Replace(vbCr, "").Split(sep)
                ' Each row starts again with an ALD cell.
                Dim ald As Boolean = True
                For j As Integer = 0 To tab2.Length - 1

                    ' With j also advanced inside the loop, only even columns 0, 2, 4 and so on
                    ' are read.
                    If j Mod 2 = 0 Then
                        If tab2(j).Length > 0 Then
                            Dim strtmp = tab2(j)
                            ' All words but the last are kept when there are several: "W1 W2 W3"
                            ' gives "W1 W2"; a single word stays as is.
                            Dim tabstrtmp() As String = strtmp.Split(" ")
                            strtmp = ""
                            For n As Integer = 0 To tabstrtmp.Length - 1
                                If n <= tabstrtmp.Length - 2 Or tabstrtmp.Length = 1 Then
                                    If n > 0 Then
                                        strtmp += " "
                                    End If
                                    strtmp += tabstrtmp(n)
                                End If
                            Next

                            ' Non-empty even cells of a row alternate: first an ALD, then a CIM
                            ' code mapped to that ALD name. For "ALD.08", nom is "08" and listeALD
                            ' gets "08" (characters 5 and 6), so an ALD cell needs at least 6
                            ' characters.
                            If ald Then
                                nom = strtmp.Replace("ALD.", "")
                                listeALD.Add(strtmp.Substring(4, 2))
                                ald = False
                            Else
                                ' A CIM code already present makes Add throw; listeALD is set by
                                ' then, so later calls do not retry the load.
                                listeCIM.Add(strtmp, nom)
                                ald = True
                            End If
                            j += 1
                        Else
                            j += 1
                        End If
                    Else
                        j += 1
                    End If
                Next
            Next


        End If
    End Function


End Module
