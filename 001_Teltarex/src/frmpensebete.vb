' Builds and shows a floating memo window for the current patient. maj_texte_pensebete
' concatenates sections from the texte_* and Texte* helpers, which read tbPatient, the consult and
' docu recordsets and the patient structure. It places them above a dashed separator and keeps
' whatever the user typed below it. maj_pensebete drives the window's visibility through the
' shared FlgPensebeteActif and FlgPensebeteMasque flags, and its size and position are saved to
' and restored from an INI file under keys prefixed with the active MDI child's name. The memo can
' be printed or written to a file with a patient header from detail_patient, edited through menus,
' extended by drag-and-drop and by the glossary key handler, and the anonymous menu decides
' whether insurance identifiers and patient identity appear.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports Teleservices.ImprimanteUtil
Imports Teleservices.structures_publiques_cartevitale

''' <summary>
''' One form holds the memo text box named texte, the edit, print and anonymous menus and the
''' printer settings; its geometry handlers call LecturePositionPensebete, which moves the form
''' itself, so any new handler that saves geometry must honour FlgPasEnregistrementPosition.
''' </summary>
Friend Class frmpensebete
    Inherits System.Windows.Forms.Form

    Public KEcran As Double
    Public KEcranHorizontal As Double

    Public oldWndProcPenseBete As Integer
    ''' <summary>
    ''' Text appended to the memo by texte_DragDrop; nothing in this form assigns it, so it must be
    ''' filled before a drop is handled.
    ''' </summary>
    Friend pensebete_drag As String
    ''' <summary>
    ''' True while LecturePositionPensebete moves and resizes the form, so that Form_Move and
    ''' ResizeEnd do not save the intermediate geometry it produces; it goes back to False only at
    ''' the end of that method.
    ''' </summary>
    Private FlgPasEnregistrementPosition As Boolean
    ''' <summary>
    ''' Printer settings prepared by InitImprimante in Load; Menu_Fichier_Imprime_Click overwrites
    ''' num, FontSize and FontName before every print.
    ''' </summary>
    Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante

    ''' <summary>
    ''' Builds the header placed before a printed or saved memo. With f True it lists the doctor,
    ''' the patient's name, birth date, two address lines, any non-empty personal or office phone
    ''' and the dossier number; with f False it lists only the doctor and the dossier number, which
    ''' is what printing uses while the anonymous option is checked. tbPatient is read where it
    ''' stands, so it must be positioned on the patient concerned.
    ''' </summary>
    Function detail_patient(ByRef f As Boolean) As String

        detail_patient = "Le dossier de ce Patient a été édité automatiquement le " & sDateJourDetail & " à partir du logiciel TELTAREX" & CrLf & CrLf

        If f Then
            detail_patient = detail_patient & "Nom du medecin : " & Medecin.nom & " " & Medecin.prenom & CrLf
            detail_patient = detail_patient & "Adresse : " & Medecin.adr & CrLf & CrLf

            detail_patient = detail_patient & "Nom du Patient : " + tbPatient.Fields("nom").Value + CrLf
            detail_patient = detail_patient & "Prénom : " + tbPatient.Fields("prenom").Value + CrLf
            detail_patient = detail_patient & "Date de naissance : " + tbPatient.Fields("Date_nais").Value + CrLf

            detail_patient = detail_patient & "Adresse : " & CrLf
            detail_patient = detail_patient + tbPatient.Fields("adr1").Value + CrLf
            detail_patient = detail_patient + tbPatient.Fields("adr_rue").Value + CrLf

            detail_patient = detail_patient & "Téléphone : "
            ' Each phone is added only when its field is not empty, and each one ends with its own
            ' line break.
            If tbPatient.Fields("tel_pers").Value <> "" Then
                detail_patient = detail_patient + tbPatient.Fields("tel_pers").Value + " (pers)  " + CrLf
            End If
            If tbPatient.Fields("tel_buro").Value <> "" Then
                detail_patient = detail_patient + tbPatient.Fields("tel_buro").Value + " (buro)  " + CrLf
            End If

            detail_patient = detail_patient & "Numéro de dossier: " & CStr(tbPatient.Fields("num").Value) & CrLf & CrLf

            detail_patient = detail_patient & CrLf & CrLf
        Else
            detail_patient = detail_patient & "Nom du medecin : " & Medecin.nom & " " & Medecin.prenom & CrLf
            detail_patient = detail_patient & "Adresse : " & Medecin.adr & CrLf & CrLf

            detail_patient = detail_patient & "Numéro de dossier: " & CStr(tbPatient.Fields("num").Value) & CrLf & CrLf
        End If
    End Function

    ''' <summary>
    ''' Saves the current geometry for the active MDI child and then reads it back, so the clamping
    ''' in LecturePositionPensebete pulls a window moved off the working area back inside; the guard
    ''' flag keeps the moves made by that read from being saved again.
    ''' </summary>
    Sub Form_Move()

        If FlgPasEnregistrementPosition Then Exit Sub

        'enregistre la position dans le fichier
        EnregistrePositionPensebete()
        LecturePositionPensebete()

    End Sub

    ''' <summary>
    ''' Applies one state code to the shared flags: -2 makes the memo active and unmasked, -1
    ''' inactive, -7 inactive and masked, -5 masked and -6 unmasked, while any other code goes to
    ''' gestion_arret. Only -2 and -1 write the active flag to the INI file, so masking is never
    ''' persisted. The window is then shown with its saved geometry only when it is active and not
    ''' masked, and hidden otherwise. Menu tool 13 follows the active flag alone.
    ''' </summary>
    Sub maj_pensebete(ByVal IdPensebete As Short)

        'Options possibles
        'pensebete_masque
        'pensebete_demasque

        'pensebete_actif
        'pensebete_inactif

        Dim NomFicheActive As String

        'si base ouverte
        If frm_mdi_courante Is Nothing Then Exit Sub

        NomFicheActive = ""
        ' With no active child the name stays empty, so the INI key written below is just
        ' "-FlgPensebeteActif"; error trapping is suspended only around this read.
        On Error Resume Next
        If FrmMdi.ActiveMdiChild Is Nothing Then
            'rien faire
        Else
            NomFicheActive = FrmMdi.ActiveMdiChild.Name
        End If
        On Error GoTo 0

        Select Case IdPensebete
            'pensebete actif
            Case -2
                'set pensebete_demasque
                FlgPensebeteMasque = False
                FlgPensebeteActif = True
                EcritureFichierIni(FlgPensebeteActif, "frmpensebete", NomFicheActive & "-FlgPensebeteActif", NomCompletControleIni)

                'pensebete inactif
            Case -1
                FlgPensebeteActif = False
                EcritureFichierIni(FlgPensebeteActif, "frmpensebete", NomFicheActive & "-FlgPensebeteActif", NomCompletControleIni)

                'pensebete inactif et masque
            Case -7
                FlgPensebeteActif = False
                FlgPensebeteMasque = True

                'pensebete masque
            Case -5
                'set pensebete_masque
                FlgPensebeteMasque = True

                'pensebete demasque
            Case -6
                FlgPensebeteMasque = False

            Case Else
                gestion_arret((System.Windows.Forms.Form.ActiveForm.Name), "frmpensebete.maj_pensebete", "erreur IdPensebete: " & IdPensebete)
        End Select

        'affiche selon le besoin ou cache le pense-bête
        If FlgPensebeteActif And Not FlgPensebeteMasque Then
            ' In the shown branch LecturePositionPensebete then sets the size and position from
            ' the INI values stored for the active child.
            SetWindowPos(Me.Handle.ToInt32, -1, 0, 0, 200, 200, 83)
            LecturePositionPensebete()
        Else
            SetWindowPos(Me.Handle.ToInt32, -2, 0, 0, 100, 100, 147)
        End If

        'maj des menus
        If FlgPensebeteActif Then
            FrmMdi.maj_outil(13, ("menu_outil_pensebete"), True)
        Else
            FrmMdi.maj_outil(13, ("menu_outil_pensebete"), False)
        End If

    End Sub

    ''' <summary>
    ''' Turns the stored bloc_note string into up to three headed sections: to program, preventions
    ''' done, and to program for the family. Each is added only when non-empty. The sections come
    ''' from successive Extr calls on the same string s, so their order must match the order in
    ''' which the string was stored.
    ''' </summary>
    Private Function texte_bloc_note(ByVal s1 As String) As String
        Dim s2, s As String
        Dim i As Short

        texte_bloc_note = ""
        i = 0
        s = Reduc((s1), i)

        i = 0
        s2 = Extr(s, i)
        If Len((s2)) > 0 Then
            texte_bloc_note = texte_bloc_note & "A PROGRAMMER :" & CrLf & s2 & CrLf & CrLf
        End If

        i = 0
        s2 = Extr(s, i)
        If Len((s2)) > 0 Then
            texte_bloc_note = texte_bloc_note & "PREVENTIONS EFFECTUEES :" & CrLf & s2 & CrLf & CrLf
        End If

        i = 2
        s2 = Extr(s, i)
        If Len((s2)) > 0 Then
            texte_bloc_note = texte_bloc_note & "A PROGRAMMER POUR LA FAMILLE :" & CrLf & s2 & CrLf & CrLf
        End If

    End Function

    ''' <summary>
    ''' Lists risk terrains from the first field of the physio value. Each character of that field
    ''' is a digit paired by position with a row of ant_variable, in the order the table is read: 1,
    ''' 2 or 3 picks column n1, n2 or n3 of that row and 0 adds nothing. For example "0201" adds n2
    ''' of the second row and n1 of the fourth. Rows past the end of the digit string get an empty
    ''' Mid, whose Val is 0, so they add nothing.
    ''' </summary>
    Private Function texte_terrain(ByVal s As String) As String
        Dim s1, s2, s3 As String
        Dim dyn As DAO.Recordset = Nothing
        Dim i As Short

        texte_terrain = ""
        s2 = ""

        i = 0
        s1 = Reduc((s), i)

        i = 0
        s3 = Extr(s1, i)

        OuvertureTable(db_com, dyn, "ant_variable", 4, False, "")
        i = 0
        Do Until dyn.EOF
            Select Case Val(Mid(s3, i + 1, 1))
                Case 0
                    'il n'y a rien de coché
                Case 1
                    s2 = s2 & Reduc(dyn.Fields("n1").Value, 0) & CrLf
                Case 2
                    s2 = s2 & Reduc(dyn.Fields("n2").Value, 0) & CrLf
                Case 3
                    s2 = s2 & Reduc(dyn.Fields("n3").Value, 0) & CrLf
                ' A digit above 3 is reported through gestion_arret with that digit, and the loop
                ' then goes on to the next row.
                Case Else
                    gestion_arret((System.Windows.Forms.Form.ActiveForm.Name), "texte_terrain", CStr(Val(Mid(s3, i + 1, 1))))
            End Select
            i = i + 1
            dyn.MoveNext()
        Loop
        dyn.Close()
        dyn = Nothing
        If Len((s2)) > 0 Then
            texte_terrain = "TERRAINS A RISQUES :" & CrLf & s2 & CrLf
        End If

    End Function

    ''' <summary>
    ''' Returns the complementary-insurance line built from the first two fields of s_amc, only when
    ''' f_anonyme is True and at least one field is non-empty. maj_texte_pensebete passes Not
    ''' menu_anonyme.Checked here, so the line appears only when the anonymous option is unchecked.
    ''' </summary>
    Private Function texte_amc(ByVal s_amc As String, ByVal f_anonyme As Boolean) As String
        Dim s, s1, s2 As String
        Dim i As Short

        s2 = ""
        s = s_amc

        i = 0
        s1 = Extr(s, i)
        If f_anonyme Then
            i = 0
            s2 = Extr(s, i)
        End If
        If f_anonyme And (s1 <> "" Or s2 <> "") Then

            texte_amc = "Complémentaire: => " & s1 & " ( Complémentaire: " & s2 & ")" & CrLf & CrLf

        Else
            texte_amc = ""
        End If

    End Function

    ''' <summary>
    ''' Decodes the ALD field in a fixed order. It reads the main ALD value, then two fields that
    ''' are read and dropped, then three record numbers looked up in pat_b_ald for their names, then
    ''' two fields of which only the second is kept as free text. Last come three date groups of a
    ''' number, a start, an end and a trailing number. Each named entry gets one line whose wording
    ''' depends on which dates are present; with only a start it reads "&lt;name&gt; - depuis le
    ''' &lt;start&gt;". The block is returned only when a lookup happened or the main value or free
    ''' text is non-empty.
    ''' </summary>
    Private Function texte_ald(ByVal s_ald As String) As String
        Dim s2, s3, s4, s5, s6, s7 As String
        Dim record_ALD As DAO.Recordset = Nothing
        Dim nu As Integer
        Dim j, i, l As Short
        Dim t As Collection

        OuvertureTable(db_loc, record_ALD, "pat_b_ald", 0, False, "")

        s6 = s_ald

        'Lecture de lavaleur de l'ALD principale
        l = 0
        s2 = Extr(s6, l)

        l = 0
        s3 = Extr(s6, l)

        'Lecture de la liste des libéllés du référentiel.
        l = 0
        s3 = Extr(s6, l)
        s3 = ""
        j = 0

        t = New Collection
        i = 0
        Do
            l = 0
            nu = ExtrNum(s6, l)
            ' Only positive numbers are looked up, and zero or less stores an empty name, so the
            ' collection always holds three items whose positions stay aligned with the three date
            ' groups read below. j becomes non-zero as soon as any lookup happens.
            If nu > 0 Then
                j = True
                SelEnrTb(nu, record_ALD, IdErreurSelEnrTbMessageEtEnr0, "")
                t.Add(CStr(record_ALD.Fields("nom").Value))
            Else
                t.Add("")
            End If

            i = i + 1
        Loop Until i > 2
        l = 0
        s4 = Extr(s6, l)

        l = 0
        s4 = Extr(s6, l)

        i = 0
        Do
            l = 0
            nu = ExtrNum(s6, l)

            l = 0
            s5 = Extr(s6, l)

            l = 0
            s7 = Extr(s6, l)
            ' Collection items are 1-based, hence i + 1; an entry with no name adds no line even
            ' when it has dates.
            If t.Item(i + 1).Length > 0 Then
                If s5.Length > 0 And s7.Length > 0 Then
                    s3 = s3 & t.Item(i + 1) & " - du " & s5 & " au " & s7 & CrLf
                ElseIf s5.Length > 0 Then
                    s3 = s3 & t.Item(i + 1) & " - depuis le " & s5 & CrLf
                ElseIf s7.Length > 0 Then
                    s3 = s3 & t.Item(i + 1) & " - jusqu'au " & s7 & CrLf
                Else
                    s3 = s3 & t.Item(i + 1) & " - " & CrLf
                End If
            End If
            l = 0
            ExtrNum(s6, l)

            i = i + 1
        Loop Until i > 2

        If s4 <> "" Then s3 = s3 & s4 & CrLf

        ' When this test fails s4 is already empty, so the function returns an empty string
        ' without a separate branch.
        If j Or (s2 <> "") Or (s4 <> "") Then
            s4 = "ALD : => " & s2 & "  " & CrLf & s3 & CrLf
        End If
        texte_ald = s4

        record_ALD.Close()
        record_ALD = Nothing

    End Function

    ''' <summary>
    ''' Builds the compulsory-insurance line from the first field of s_amo and the card data in
    ''' VITALE, only when f_anonyme is True and the insured's registration number is non-empty. The
    ''' number goes through AffichageFormatNumSecu, and the key is padded to two digits, so 7
    ''' becomes "07". The fund and centre are joined by a dash. Any exception while reading the card
    ''' data gives an empty string.
    ''' </summary>
    Public Function texte_amo(ByVal s_amo As String, ByVal f_anonyme As Boolean) As String
        Dim s1, s2 As String
        Dim i As Short

        s2 = s_amo
        i = 0
        s1 = Extr(s2, i)
        Try
            If VITALE.assure.Fields Is Nothing Then
                texte_amo = ""
            Else
                If f_anonyme And VITALE.assure.Fields(VITALE_NUMERO_IMMAT) <> "" Then
                    texte_amo = "Séc soc.: => " & s1 & " ( " & AffichageFormatNumSecu(VITALE.assure.Fields(VITALE_NUMERO_IMMAT)) & " " & VB6.Format(VITALE.assure.Fields(VITALE_CLE_MATRICULE), "00") & _
                    "  CPAM: " & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & "-" & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & " )" & CrLf
                    ' When the beneficiary selected by benec has a VITALE_QUALITE other than 0 or
                    ' -1, the insured's name taken from benef(1) is appended.
                    If Not (Val(VITALE.benef(benec).Fields(VITALE_QUALITE)) = 0) And Not (Val(VITALE.benef(benec).Fields(VITALE_QUALITE)) = -1) Then
                        texte_amo = texte_amo & "Nom de l'assuré: " & VITALE.benef(1).Fields(VITALE_NOM_PATRO) & " " & VITALE.benef(1).Fields(VITALE_PRENOM)
                    End If
                    texte_amo = texte_amo & CrLf
                Else
                    texte_amo = ""
                End If
            End If
        Catch ex As Exception
            texte_amo = ""
        End Try

    End Function

    ''' <summary>
    ''' Lists each document of the current patient whose num_medecin is 999, as its classe_doc label
    ''' followed by its reduced name. It works on a clone of docu, which is closed at the end. It
    ''' seeks the first row for the patient on the num_patient index and walks forward in index
    ''' order. It stops at the first row of another patient, at EOF, or at once when the seek finds
    ''' no match.
    ''' </summary>
    Private Function texte_AutreMedecin() As String
        Dim s_amo As String
        Dim t As DAO.Recordset = Nothing

        s_amo = ""

        OuvertureTableClone(t, docu)

        IndexEnr(t, "num_patient")
        SeekEnr(t, "=", patient.NumPatient, Nothing, Nothing, Nothing, Nothing)

        Do While Not (t.EOF Or t.NoMatch)
            If t.Fields("num_patient").Value <> patient.NumPatient Then
                Exit Do
            End If

            If t.Fields("num_medecin").Value = 999 Then
                s_amo = s_amo & classe_doc(t.Fields("classe").Value) & " " & Reduc(t.Fields("nom"), 0) & CrLf
            End If
            t.MoveNext()

        Loop
        If Len((s_amo)) > 0 Then
            s_amo = "PRESCRIPTIONS AUTRES MEDECINS" & CrLf & s_amo & CrLf
        End If
        texte_AutreMedecin = s_amo

        t.Close()
        t = Nothing

    End Function

    ''' <summary>
    ''' Lists the allergy items held in the patient structure for prescription checks, as one
    ''' indented line each for every sales unit, speciality, substance and class. When FlgDev is set
    ''' it also lists the patient-level class and substance allergies with their level, label and
    ''' definition. The heading is added only when at least one line was produced.
    ''' </summary>
    Private Function TexteAllergieEcran() As String
        Dim i As Short
        With patient
            TexteAllergieEcran = ""
            For i = 0 To .NbUvAllergieEcran - 1
                TexteAllergieEcran = TexteAllergieEcran & "     Unité de Vente: " & .UvAllergieEcran(i).LibelleClasse & CrLf
            Next i
            For i = 0 To .NbMedicamentAllergieEcran - 1
                TexteAllergieEcran = TexteAllergieEcran & "     Spécialité: " & .MedicamentAllergieEcran(i).LibelleClasse & CrLf
            Next i

            For i = 0 To .NbSubstanceAllergieEcran - 1
                TexteAllergieEcran = TexteAllergieEcran & "     Substance: " & .SubstanceAllergieEcran(i).LibelleClasse & CrLf
            Next i

            For i = 0 To .NbClasseAllergieEcran - 1
                TexteAllergieEcran = TexteAllergieEcran & "     Classe: " & .ClasseAllergieEcran(i).LibelleClasse & CrLf
            Next i

            If Teleservices.fonctionsCommunes.FlgDev Then
                For i = 0 To .NbClasseAllergiePatient - 1
                    TexteAllergieEcran = TexteAllergieEcran & "     Classe allergie patient: " & .ClasseAllergiePatient(i).NiveauClasse & "   " & .ClasseAllergiePatient(i).LibelleClasse & " ( " & .ClasseAllergiePatient(i).DefinitionClasse & " )" & CrLf
                Next i

                For i = 0 To .NbSubstanceAllergiePatient - 1
                    TexteAllergieEcran = TexteAllergieEcran & "     Substance allergie patient: " & .SubstanceAllergiePatient(i).NiveauClasse & "   " & .SubstanceAllergiePatient(i).LibelleClasse & " ( " & .SubstanceAllergiePatient(i).DefinitionClasse & " )" & CrLf
                Next i

            End If
            If Len((TexteAllergieEcran)) > 0 Then
                TexteAllergieEcran = "Allergie(Contrôle Presciption )" & CrLf & TexteAllergieEcran & CrLf
            End If
        End With
    End Function

    ''' <summary>
    ''' Writes one indented line per pathology class of the patient, and adds the heading only when
    ''' there is at least one class.
    ''' </summary>
    Private Function TextePatho() As String
        Dim i As Short
        With patient
            TextePatho = ""
            For i = 0 To .NbClassePatho - 1
                Dim vTypeClasse As TypeClasse
                vTypeClasse = .ClassePatho(i)
                TextePatho = TextePatho & "        Classe: " & vTypeClasse.LibelleClasse & CrLf
            Next i
            If Len((TextePatho)) > 0 Then
                TextePatho = "Pathologie(Contrôle Presciption )" & CrLf & TextePatho & CrLf
            End If
        End With
    End Function


    ''' <summary>
    ''' Adds a line for each measurement greater than zero. These are weight with SPoids and its
    ''' date, height rounded by CInt, body surface to three decimals, creatinine clearance, and
    ''' amenorrhoea and breastfeeding in weeks with their start dates. CInt rounds halves to even,
    ''' so a height of 172.5 shows as 172 and 173.5 as 174. A zero or negative value leaves its line
    ''' out entirely.
    ''' </summary>
    Private Function TextePhysio() As String
        With patient
            TextePhysio = ""
            If .Poids > 0 Then
                TextePhysio = TextePhysio & "   Poids: "
                If .Poids > 0 Then
                    TextePhysio = TextePhysio & .SPoids & " Kg ( Date: " & VB6.Format((.DatePoids), "dd/mm/yyyy") & " )"
                Else
                    TextePhysio = TextePhysio & "Non renseigné"
                End If
                TextePhysio = TextePhysio & CrLf
            End If
            If .taille > 0 Then
                TextePhysio = TextePhysio & "   Taille: "
                If .taille > 0 Then
                    TextePhysio = TextePhysio & CInt(.taille) & " cm ( Date: " & VB6.Format((.DateTaille), "dd/mm/yyyy") & " )"
                Else
                    TextePhysio = TextePhysio & "Non renseignée"
                End If
                TextePhysio = TextePhysio & CrLf
            End If
            If .SurfaceCorporelle > 0 Then
                TextePhysio = TextePhysio & "   Surface Corporelle: "
                If .SurfaceCorporelle > 0 Then
                    TextePhysio = TextePhysio & VB6.Format(.SurfaceCorporelle, "0.000") & " m2"
                Else
                    TextePhysio = TextePhysio & "Non renseignée"
                End If
                TextePhysio = TextePhysio & CrLf
            End If
            If .ClairanceCreatinine > 0 Then
                TextePhysio = TextePhysio & "   Clairance de la Créatinine: " & .ClairanceCreatinine & " ml/min"
                TextePhysio = TextePhysio & " ( Date: " & VB6.Format((.DateClairanceCreatinine), "dd/mm/yyyy") & " )" & CrLf
            End If
            If .Amenorrhee > 0 Then
                TextePhysio = TextePhysio & "   Amenorrhée: " & VB6.Format(.Amenorrhee, "#.#") & " semaine"
                TextePhysio = TextePhysio & " ( Date début: " & VB6.Format((.DateAmenorrhee), "dd/mm/yyyy") & " )" & CrLf
            End If
            If .Allaitement > 0 Then
                TextePhysio = TextePhysio & "   Allaitement: " & VB6.Format((.Allaitement), "#.#") & " semaine"
                TextePhysio = TextePhysio & " ( Date début: " & VB6.Format((.DateAllaitement), "dd/mm/yyyy") & " )" & CrLf
            End If
            If Len((TextePhysio)) > 0 Then
                TextePhysio = "Physiologie(Contrôle Presciption )" & CrLf & TextePhysio & CrLf
            End If
        End With
    End Function

    ''' <summary>
    ''' Lists the documents flagged chronique for the current patient among rows whose num_consult
    ''' is 0. It seeks on the composite num_consult-num_patient index with 0 and the patient number,
    ''' so the matching rows are contiguous, and stops at the first row where either key differs.
    ''' </summary>
    Private Function texte_chronique() As String
        Dim texte As String
        Dim t As DAO.Recordset = Nothing

        texte = ""

        OuvertureTableClone(t, docu)

        IndexEnr(t, "num_consult-num_patient")
        SeekEnr(t, "=", 0, patient.NumPatient, Nothing, Nothing, Nothing)

        Do While Not (t.EOF Or t.NoMatch)
            If t.Fields("num_patient").Value <> patient.NumPatient Or t.Fields("num_consult").Value <> 0 Then Exit Do
            If t.Fields("chronique").Value Then
                texte = texte & classe_doc(t.Fields("classe").Value) & " " & Reduc(t.Fields("nom").Value, 0) & CrLf
            End If
            t.MoveNext()

        Loop

        If Len((texte)) > 0 Then
            texte = "PRESCRIPTIONS CHRONIQUES" & CrLf & texte & CrLf
        End If
        texte_chronique = texte

        t.Close()
        t = Nothing

    End Function

    Private Function texte_encours() As String
        Dim t As DAO.Recordset = Nothing
        Return ""
    End Function

    ''' <summary>
    ''' Reads the interdit field as a run of numbers: a first value that is discarded, then three
    ''' groups, each a count followed by that many record numbers. The first group is resolved
    ''' through t00/f0g and the second through PosoUnite.nom in db_med. The third is resolved from
    ''' the user base through TestEnrExiste and SelEnrTb. The text lists the user-base names before
    ''' the db_med names, under an INTERDITS heading only when something was found.
    ''' </summary>
    Private Function texte_interdit() As String
        Dim i, j, n As Short
        Dim num As Integer
        Dim s, s1, s2, s3, s4 As String
        Dim i_ss As DAO.Recordset = Nothing
        Dim i2_ss As DAO.Recordset = Nothing

        s1 = ""
        s2 = ""

        i = 0
        s3 = Reduc(tbPatient.Fields("interdit"), i)

        s4 = ""

        'Le cas des ascendants ne se produit plus
        i = 0
        n = CShort(ExtrNum(s3, i))

        i = 0
        n = CShort(ExtrNum(s3, i))
        ' The count read just before this loop sets how many numbers follow; with a count of 2,
        ' the next two numbers are looked up and the number after them is the next group's count.
        For j = 1 To n
            i = 0
            num = CInt(ExtrNum(s3, i))
            s = CStr(SelChampAvecNum(db_med, "t00", "f0g", num, False, False))
            s2 = s2 & s1 & s & CrLf
        Next j

        i = 0
        n = CShort(ExtrNum(s3, i))
        For j = 1 To n
            i = 0
            num = CInt(ExtrNum(s3, i))
            s = CStr(SelChampAvecNum(db_med, "PosoUnite", "nom", num, False, False))
            s2 = s2 & s1 & s & CrLf
        Next j

        'Traitement de la chaine des interdits de la base utilisateur
        texte_interdit = ""
        i = 0
        n = CShort(ExtrNum(s3, i))
        For j = 1 To n
            i = 0
            num = CInt(ExtrNum(s3, i))
            ' A number not found here raises a warning box, once for each such number.
            If TestEnrExiste(num, i2_ss) Then
                SelEnrTb(num, i2_ss, IdErreurSelEnrTbMessageEtEnr0, "")
                texte_interdit = texte_interdit & s1 + i2_ss.Fields("nom").Value + CrLf
            Else
                'La classe n'existe plus, génération d'un message
                MsgBox("Attention, l'une de vos classes est devenue obsolète, veuillez la mettre à jour", MsgBoxStyle.Exclamation, "Problème de classe")
                SelEnrTb(num, i_ss, IdErreurSelEnrTbMessageEtEnr0, "")
                s4 = s4 & s1 + i_ss.Fields("nom").Value + CrLf
            End If
        Next j

        texte_interdit = texte_interdit & s4 & s2

        If Len((texte_interdit)) > 0 Then
            texte_interdit = "INTERDITS:" & CrLf & texte_interdit & CrLf
        End If

    End Function

    ''' <summary>
    ''' Rebuilds the generated part of the memo and writes it into the Texte control, keeping the
    ''' text that follows the dashed separator. Sections are added in a fixed order: post-it,
    ''' today's consultation, notes, insurance, ALD and terrains, then chronic and other doctors'
    ''' prescriptions, pathology, allergy and physiology checks, children, history, and the
    ''' separator. It returns an empty string and leaves the control untouched when tbPatient is
    ''' missing or empty, or when its record count cannot be read.
    ''' </summary>
    Function maj_texte_pensebete() As String
        'créé le texte du pense-bete sur la base de donnée

        Dim Texte_Secondaire As String
        Dim texte As String
        Dim i As Short
        Dim flg_amoi As Boolean

        maj_texte_pensebete = ""

        If tbPatient Is Nothing Then Exit Function

        ' flg_amoi is True when the anonymous option is unchecked; it is passed to the insurance
        ' helpers as their f_anonyme argument.
        flg_amoi = Not (menu_anonyme.Checked)

        Try
            If tbPatient.RecordCount = 0 Then Exit Function
        Catch ex As Exception
            Exit Function
        End Try

        texte = Controls("Texte").Text
        'Suppression de la partie secondaire
        i = 1

        ' Finds the first three dashes followed by CrLf, which matches the end of the separator
        ' line written below; an earlier match in the generated text would be taken instead. With
        ' no match the loop stops at Len - 4, so Mid starts past the end and the kept text is
        ' empty. A 10-character text without a marker ends with i at 6 and Mid(texte, 11) returns
        ' "", and an empty text exits at i = 1 with the same result.
        Do Until i > Len((texte)) - 5 Or i > RTF_MAXCHARS
            If Mid((texte), i, 5) = "---" & CrLf Then Exit Do
            i = i + 1
        Loop

        'conservation du texte secondaire
        Texte_Secondaire = Mid((texte), i + 5)

        texte = ""

        'le post_it est toujours dans tbPatient
        If Reduc(tbPatient.Fields("post_it").Value, 0) <> "" Then
            texte = "A RETENIR : " & CrLf & Reduc(tbPatient.Fields("post_it").Value, 0) & CrLf & CrLf
        End If

        texte = texte & texte_consult_jour()
        texte = texte & texte_bloc_note(Reduc(tbPatient.Fields("bloc_note").Value, 0))

        texte = texte & texte_amo(Reduc(tbPatient.Fields("amo").Value, 0), flg_amoi)

        texte = texte & texte_amc(Reduc(tbPatient.Fields("amc").Value, 0), flg_amoi)

        texte = texte & texte_ald(Reduc(tbPatient.Fields("ald").Value, 0))


        texte = texte & texte_terrain((tbPatient.Fields("physio").Value))

        texte = texte & texte_encours()

        texte = texte & texte_chronique()
        texte = texte & texte_AutreMedecin()

        texte = texte & TextePatho()
        texte = texte & TexteAllergieEcran()
        texte = texte & TextePhysio()

        ' The count is written only when the field is not empty: Val turns "0" into the no-child
        ' wording, "1" into "1 enfant" and "3" into "3 enfants".
        If Reduc(tbPatient.Fields("enfant").Value, 0) <> "" Then
            Select Case Val(tbPatient.Fields("enfant").Value)
                Case 0
                    texte = texte & "Pas d'enfant"
                Case 1
                    texte = texte & "1 enfant"
                Case Else
                    texte = texte & Val(tbPatient.Fields("enfant").Value) & " enfants"
            End Select
            texte = texte & CrLf & CrLf
        End If
        texte = texte & texte_antecedent()
        ' This line is the separator that the search above finds on the next rebuild; whatever
        ' replaces it must still end with at least three dashes and CrLf.
        texte = texte & "-------------" & CrLf

        maj_texte_pensebete = texte & Texte_Secondaire
        'Ecriture destexte
        Controls("Texte").Text = maj_texte_pensebete

    End Function

    ''' <summary>
    ''' Returns the first field of the text of consultation num_consult under a heading. The result
    ''' is empty when num_consult is 1 or less or when that field is empty. It moves the shared
    ''' consult recordset to that consultation and then back to the record it was on, so the restore
    ''' has to stay after the read.
    ''' </summary>
    Private Function texte_consult_jour() As String
        Dim s, s1 As String
        Dim numConsult As Integer
        Dim i As Short
        texte_consult_jour = ""

        If num_consult <= 1 Then
            texte_consult_jour = ""
        Else

            'récupération de l'enregistrement de la consultation en cours

            numConsult = consult.Fields("num").Value
            SelEnrTb(num_consult, consult, IdErreurSelEnrTbMessageEtEnr0, "")

            s = consult.Fields("texte").Value
            i = 0
            s1 = Extr(s, i)

            If s1 <> "" Then
                texte_consult_jour = "CONSULTATION DU JOUR: " & CrLf & s1 & CrLf & CrLf
            End If

            'on revient sur l'enregistrement précédent
            SelEnrTb(numConsult, consult, IdErreurSelEnrTbMessageEtEnr0, "")

        End If

    End Function

    ''' <summary>
    ''' Adds one headed block for each non-empty history field, in a fixed order: medical, surgical,
    ''' allergies and intolerances, gynaecological-obstetric, then family.
    ''' </summary>
    Private Function texte_antecedent() As String
        Dim s As String

        texte_antecedent = ""

        s = Reduc(tbPatient.Fields("ant_med").Value, 0)
        If Len((s)) > 0 Then
            texte_antecedent = texte_antecedent & "ATCD MEDICAUX : " & CrLf & s & CrLf & CrLf
        End If

        s = Reduc(tbPatient.Fields("ant_chir").Value, 0)
        If Len((s)) > 0 Then
            texte_antecedent = texte_antecedent & "ATCD CHIRURGICAUX : " & CrLf & s & CrLf & CrLf
        End If

        s = Reduc(tbPatient.Fields("ant_allergie").Value, 0)
        If Len((s)) > 0 Then
            texte_antecedent = texte_antecedent & "ATCD ALLERGIE + INTOLERANCES : " & CrLf & s & CrLf & CrLf
        End If

        s = Reduc(tbPatient.Fields("ant_obs").Value, 0)
        If Len((s)) > 0 Then
            texte_antecedent = texte_antecedent & "ATCD GYN - OBST : " & CrLf & s & CrLf & CrLf
        End If

        s = Reduc(tbPatient.Fields("ant_famil").Value, 0)
        If Len((s)) > 0 Then
            texte_antecedent = texte_antecedent & "ATCD FAMILIAUX : " & CrLf & s & CrLf & CrLf
        End If

    End Function

    ''' <summary>
    ''' Every activation clears the anonymous option and rebuilds the memo, so the insurance lines
    ''' reappear whenever the window regains focus.
    ''' </summary>
    Public Sub frmpensebete_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        DebutFormActivate(Me)

        menu_anonyme.Checked = False

        'Ractualise le texte
        maj_texte_pensebete()
    End Sub

    Public Sub frmpensebete_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Writes Top, Left, height and Width in twips under keys prefixed with the active MDI child's
    ''' name, giving each child window its own memo geometry. Errors are ignored, so with no active
    ''' child the keys are written with an empty prefix.
    ''' </summary>
    Private Sub EnregistrePositionPensebete()
        Dim NomFicheActive As String

        On Error Resume Next
        NomFicheActive = FrmMdi.ActiveMdiChild.Name
        EcritureFichierIni(_PixelsToTwipsY(Me.Top), "frmpensebete", NomFicheActive & "-Top", NomCompletControleIni)
        EcritureFichierIni(_PixelsToTwipsX(Me.Left), "frmpensebete", NomFicheActive & "-Left", NomCompletControleIni)

        EcritureFichierIni(_PixelsToTwipsY(Me.Height), "frmpensebete", NomFicheActive & "-height", NomCompletControleIni)
        EcritureFichierIni(_PixelsToTwipsX(Me.Width), "frmpensebete", NomFicheActive & "-Width", NomCompletControleIni)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Toggles the anonymous option and rebuilds at once, so the insurance lines follow the new
    ''' setting.
    ''' </summary>
    Public Sub menu_anonyme_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_anonyme.Click
        menu_anonyme.Checked = Not (menu_anonyme.Checked)
        maj_texte_pensebete()
    End Sub

    ''' <summary>
    ''' Clearing the text also removes the separator, so the rebuild finds no marker and the user's
    ''' text below it is dropped along with the generated part.
    ''' </summary>
    Public Sub menu_edition_raz_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_raz.Click
        texte.Text = ""
        maj_texte_pensebete()
    End Sub


    ''' <summary>
    ''' Prints the detail_patient header, anonymous when the option is checked, followed by the memo
    ''' text, on the printer bound to the clicked menu item. Load filled the items from index 1 in
    ''' the order printers were accepted, so item k sets Imprimante.num to k - 1. Font size and name
    ''' are copied from the memo box. Nothing is printed when InitPrinter returns False, and the
    ''' saved cursor is restored in both cases.
    ''' </summary>
    Public Sub Menu_Fichier_Imprime_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_Fichier_Imprime.Click
        Dim Index As Short = Menu_Fichier_Imprime.GetIndex(eventSender)
        Dim Pr As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        Dim texte_final As String
        Dim sauve_pointeur As Cursor

        sauve_pointeur = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        texte_final = detail_patient(Not (menu_anonyme.Checked)) & texte.Text

        'Initialisation du numéro d'imprimante dans le type imprimante
        Imprimante.num = Index - 1
        Imprimante.FontSize = CShort(texte.Font.SizeInPoints)
        Imprimante.FontName = texte.Font.Name

        'Sélection de l'imprimante
        If InitPrinter(Pr, Imprimante) Then

            'impression du texte
            ImprimeChainePrinterprinter(Pr, texte_final, Imprimante, 0, 0, 0, False)

            'fin d'impression
            Pr.NewPage()
            Pr.EndDoc()
        End If
        System.Windows.Forms.Cursor.Current = sauve_pointeur
    End Sub
    ''' <summary>
    ''' Recomputes the Edit menu each time it opens: copy and cut need a selection, paste needs text
    ''' on the clipboard, and select-all is always allowed. An error while reading the clipboard
    ''' jumps to the label, leaving paste, cut and select-all disabled, though copy may already be
    ''' enabled.
    ''' </summary>
    Public Sub edition_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles edition.Click

        'Détermine d'abord si couper, copier et coller sont ok.
        menu_copier.Enabled = False
        menu_coller.Enabled = False
        menu_couper.Enabled = False
        menu_select_tout.Enabled = False

        On Error GoTo edition_Click_erreur

        ' Autoriser couper et copier.
        If texte.SelectionLength > 0 Then
            menu_copier.Enabled = True
        Else
            menu_copier.Enabled = False
        End If
        ' Verifier s'il y a un texte dans le presse-papiers.
        If My.Computer.Clipboard.GetText() <> "" Then
            menu_coller.Enabled = True
        End If

        menu_couper.Enabled = menu_copier.Enabled
        menu_select_tout.Enabled = True
        Exit Sub

edition_Click_erreur:

    End Sub

    Public Sub frmpensebete_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me, "")
    End Sub

    ''' <summary>
    ''' Prepares Imprimante for this form. When the activerImprimantes option (default 1) is 1, it
    ''' relabels and shows menu items from index 1 on, one per installed printer, and skips any
    ''' printer named "rendering subsystem" in any letter case. Filling stops when the menu array
    ''' has no further item, so extra printers get no entry, and item 0 is not changed.
    ''' </summary>
    Public Sub frmpensebete_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Printer_Device As String
        Dim Index As Short
        DebutFormLoad(Me, False)

        InitImprimante(Imprimante, Me.Name)

        If GetPrivateProfileInt("options", "activerImprimantes", 1, Teleservices.structures_publiques_generales.tcecini) = 1 Then
            Index = 0
            For Each Printer_Device In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                If Index + 1 < Menu_Fichier_Imprime.Count Then
                    'ajout d'un nouveau menu
                    If LCase(Printer_Device) <> "rendering subsystem" Then
                        With Menu_Fichier_Imprime.Item(Index + 1)
                            .Text = "imprimer vers " & Printer_Device
                            .Enabled = True
                            .Visible = True
                        End With
                        Index = Index + 1
                    End If
                Else
                    Exit For
                End If
            Next
        End If

        Call Me.frmpensebete_Resize(Me, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Restores the size and position saved for the active MDI child and keeps the window inside
    ''' the primary screen's working area. Width and height are held between one twentieth of that
    ''' area and all of it. Size is applied before position because the Left and Top checks use the
    ''' new Width and Height to keep the right and bottom edges inside, and neither may go below 0.
    ''' If the working width converts to 28800 twips, a width is held between 1440 and 28800, and a
    ''' Left of 27000 with a width of 3000 becomes 25800.
    ''' </summary>
    Private Sub LecturePositionPensebete()
        Dim NomFicheActive$
        Dim l As Integer

        ' Set first so that the Move and ResizeEnd events raised by the assignments below do not
        ' save a half-restored geometry.
        FlgPasEnregistrementPosition = True

        On Error Resume Next
        NomFicheActive = FrmMdi.ActiveMdiChild.Name

        'redimentionne la feuille
        l = LecIniVal(("frmpensebete"), NomFicheActive & "-Width", _PixelsToTwipsX(Me.Width), NomCompletControleIni)
        If l < (_PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width) / 20) Then l = (_PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width) / 20)
        If l > _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width) Then l = _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width)
        Me.Width = _TwipsToPixelsX(l)

        l = LecIniVal(("frmpensebete"), NomFicheActive & "-height", _PixelsToTwipsY(Me.Height), NomCompletControleIni)
        If l < (_PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height) / 20) Then l = (_PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height) / 20)
        If l > _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height) Then l = _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height)
        Me.Height = _TwipsToPixelsY(l)

        'Rapatriement de la fenetre
        l = LecIniVal(("frmpensebete"), NomFicheActive & "-Left", _PixelsToTwipsX(Me.Left), NomCompletControleIni)
        If l + _PixelsToTwipsX(Me.Width) > _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width) Then l = _PixelsToTwipsX(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width) - _PixelsToTwipsX(Me.Width)
        If l < 0 Then l = 0
        Me.Left = _TwipsToPixelsX(l)

        'Rapatriement de la fenetre
        l = LecIniVal(("frmpensebete"), NomFicheActive & "-Top", _PixelsToTwipsY(Me.Top), NomCompletControleIni)
        If l + _PixelsToTwipsY(Me.Height) > _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height) Then l = _PixelsToTwipsY(System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height) - _PixelsToTwipsY(Me.Height)
        If l < 0 Then l = 0
        Me.Top = _TwipsToPixelsY(l)

        'redimensionne le text sur la feuille
        texte.Width = _TwipsToPixelsX(_PixelsToTwipsX(Me.ClientRectangle.Width) - 250)
        texte.Height = _TwipsToPixelsY(_PixelsToTwipsY(Me.ClientRectangle.Height) - 250)

        'fin de lecture
        On Error GoTo 0
        FlgPasEnregistrementPosition = False

    End Sub
    Private Sub frmpensebete_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

    End Sub

    ''' <summary>
    ''' Cut, copy and paste are sent as keystrokes to whichever control has focus, so they act on
    ''' the memo only while it holds the focus.
    ''' </summary>
    Public Sub menu_coller_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_coller.Click
        System.Windows.Forms.SendKeys.SendWait("^v")
    End Sub

    Public Sub menu_copier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_copier.Click
        System.Windows.Forms.SendKeys.SendWait("^C")
    End Sub
    Public Sub menu_couper_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_couper.Click
        System.Windows.Forms.SendKeys.SendWait("^X")
    End Sub
    ''' <summary>
    ''' Saves the header with full patient details, whatever the anonymous option says, followed by
    ''' the memo text, under a name built from the patient's last and first names on drive a:.
    ''' </summary>
    Public Sub menu_enregistre_disque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_enregistre_disque.Click
        Dim Nom_fic As String
        Dim Texte_final As String

        Nom_fic = "a:\" + tbPatient.Fields("nom").Value + "-" + tbPatient.Fields("prenom").Value

        Texte_final = detail_patient(True) & texte.Text

        enr_disquette(Nom_fic, Texte_final)
    End Sub
    ''' <summary>
    ''' Selects from the start over RTF_MAXCHARS characters, the limit that drag-and-drop enforces,
    ''' so the whole memo is covered; errors are ignored.
    ''' </summary>
    Public Sub menu_select_tout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_select_tout.Click
        On Error Resume Next

        texte.SelectionStart = 0
        texte.SelectionLength = RTF_MAXCHARS
    End Sub

    ''' <summary>
    ''' Appends pensebete_drag to the memo unless the result would reach RTF_MAXCHARS; in that case
    ''' a message is shown and the memo is left unchanged. The dragged text also replaces the
    ''' clipboard content, and the caret is set to position 9999, toward the end of the text. Error
    ''' 7, out of memory as its message says, gets its own message; any other error ends the handler
    ''' silently.
    ''' </summary>
    Public Sub texte_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
        Dim sTexte As String

        On Error GoTo DragDrop_Erreur

        sTexte = texte.Text & pensebete_drag

        'Test si texte dépasse longueur maximum
        If Len((sTexte)) >= RTF_MAXCHARS Then
            MsgDefaut("Vous avez dépassé le nombre maximum de caractères autorisés pour le mémo", "", "Mémo", True, True, True, True)
            Exit Sub
        End If

        My.Computer.Clipboard.Clear()
        My.Computer.Clipboard.SetText(pensebete_drag)

        'colle le texte
        texte.Text = sTexte
        texte.SelectionStart = 9999

        Exit Sub

DragDrop_Erreur:

        If Err.Number = 7 Then
            MsgDefaut("Plus de mémoire disponible, veuillez vider le mémo et recommencer l'opération", "", "Mémo", True, True, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Passes each key to the glossary handler with a VB6-style Shift mask. Dividing KeyData by
    ''' &amp;H10000 drops the key code and leaves the modifier bits, giving 1 for Shift, 2 for
    ''' Control and 4 for Alt, so Ctrl+Shift gives 3. When KeyCode is 0 after the call, the event is
    ''' marked handled and the text box ignores the key.
    ''' </summary>
    Private Sub Texte_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles texte.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        frmglossaire.GestionGlossaire(Me.texte, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)

        If KeyCode = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' After a user resize, saves and then re-reads the geometry just as Form_Move does, so the
    ''' clamped size and the text box margins take effect; the step is skipped while a restore is in
    ''' progress.
    ''' </summary>
    Private Sub frmpensebete_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        If Not FlgPasEnregistrementPosition Then
            EnregistrePositionPensebete()
            LecturePositionPensebete()
        End If
    End Sub

End Class
