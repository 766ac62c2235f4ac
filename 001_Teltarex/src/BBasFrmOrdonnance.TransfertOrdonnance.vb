' Moves prescriptions between the docu_data table and the in-memory TypeOrdonnance.
' TransfertOrdonnanceBaseMemoire reads a record, decodes its compressed text, then rebuilds the
' kind flags and the labels of unnumbered medications from the stored name. MajOrdonnance
' recomputes the derived fields: posology dates, totals, the display name and the allergy label.
' That name is what TransfertOrdonnanceMemoireBase writes to "nom" and what the loader later
' parses. The saver also sets doctor, patient and consultation from the current globals and
' chooses between inserting and updating. The standard, chronic and other-doctor kinds live only
' in num_patient, num_consult, num_medecin and chronique, so the save and load rules must stay in
' step.
Option Compare Text
Option Strict Off
Option Explicit On

Imports CRCDocument1
Imports Microsoft.VisualBasic.PowerPacks
Imports WK.Libraries.BetterFolderBrowserNS

Imports Teleservices.StringUtil
Imports Teleservices.DateUtil
Imports Teleservices.fonctionsCommunes
Imports Teleservices.FileDirectoryUtil
Imports Teleservices.FileDirectoryUtil.FileDebugUtil
Imports Teleservices.ArrayUtil
Imports Teleservices.BaseUtil
Imports Teleservices.SystemeUtil

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Returns a blank prescription from RazOrdonnance when NumOrdonnance is zero or negative;
    ''' otherwise fills one from the docu_data record with that number.
    ''' </summary>
    Function TransfertOrdonnanceBaseMemoire(ByVal NumOrdonnance As Integer, ByRef patient As TypePatient) As TypeOrdonnance
        Dim Sav_Cursor As System.Windows.Forms.Cursor
        Sav_Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim Ordonnance As TypeOrdonnance
        Ordonnance = RazOrdonnance()
        If NumOrdonnance > 0 Then
            Dim rs As DAO.Recordset
            rs = basSQL.SelEnrNum(db_docu, "docu_data", NumOrdonnance)
            MajOrdoVersion8(rs, False)
            Dim ChaineCompresse As String
            ChaineCompresse = DeCompresseChaine(rs.Fields("texte").Value)
            Dim result As Boolean
            ' DecompOrdo fills the medications and posologies from the text; the record columns
            ' read next then override the number and the owners.
            result = DecompOrdo(ChaineCompresse, Ordonnance, patient)
            Ordonnance.NumOrdo = NumOrdonnance
            Ordonnance.NumMedecin = rs.Fields("num_medecin").Value
            Ordonnance.NumPatient = rs.Fields("num_patient").Value
            Ordonnance.Numconsult = rs.Fields("num_consult").Value
            ' No patient and no consultation means a standard prescription. A chronic one is the
            ' patient's as saved (chronique): one made outside a consultation has none either.
            Ordonnance.FlgStandard = Ordonnance.NumPatient = 0 And Ordonnance.Numconsult = 0
            Ordonnance.FlgAutreMedecin = Ordonnance.NumMedecin = enumMed.AutreMedecin
            ' A chronic prescription needs a patient: a record with num_patient 0 is read as
            ' standard even if its chronique column is set.
            Ordonnance.FlgChronique = Ordonnance.NumPatient <> 0 And rs.Fields("chronique").Value
            ' Standard and chronic prescriptions are reissued, so they take today's date instead
            ' of the stored one.
            If Ordonnance.FlgStandard Or Ordonnance.FlgChronique Then
                Ordonnance.DatePrescription = CDate(sDateJour)
            End If
            ' The variable now holds the stored display name, which MajOrdonnance built as the
            ' kind prefix followed by one entry per medication.
            ChaineCompresse = rs.Fields("nom").Value
            Dim SavPostrouve As Integer
            ' SavPostrouve is a 1-based position in the name; "Chronique : " is 12 characters, so
            ' the first entry starts at 13.
            SavPostrouve = 1
            If Ordonnance.FlgChronique And Left(ChaineCompresse, 12) = "Chronique : " Then
                SavPostrouve = 13
            ElseIf Ordonnance.FlgAutreMedecin And Left(ChaineCompresse, 15) = "( Autre Medecin" Then
                ' For "( Autre Medecin : X) A (...)" this points just after ")", then skips the
                ' single space when present; "( Autre Medecin )" written without a doctor name has
                ' no space and is handled too.
                SavPostrouve = InStr(ChaineCompresse, ")") + 1
                If Mid(ChaineCompresse, SavPostrouve, 1) = " " Then SavPostrouve = SavPostrouve + 1
            End If
            Dim PosTirets As Integer
            For i As Integer = 0 To Ordonnance.NbMedicament - 1
                With Ordonnance.Medicament(i)
                    ' Entries appear in medication order, so the i-th " - " closes the i-th entry.
                    PosTirets = InStr(SavPostrouve, ChaineCompresse, " - ", CompareMethod.Text)
                    ' A medication without a number gets NumMed 1 and a label taken from its entry
                    ' in the name, prefixed with "... ".
                    If .NumMed = 0 Then
                        .NumMed = 1
                        ' The separator is "  -  ", so " - " matches from its second character;
                        ' the -1 drops the first space before it.
                        If PosTirets > 0 Then .LibelleMed = "... " & Mid(ChaineCompresse, SavPostrouve, PosTirets - SavPostrouve - 1)

                        If .FlgMedEnVersion8 Then StopDev("libellemed : " & .LibelleMed)

                    End If
                    ' Skips past " - " to the next entry. For the last entry no separator is
                    ' found, so its label is not set from the name.
                    SavPostrouve = PosTirets + 3
                End With
            Next i
            rs.Close()
            rs = Nothing

        End If
        System.Windows.Forms.Cursor.Current = Sav_Cursor

        Return Ordonnance
    End Function

    ''' <summary>
    ''' Recomputes every derived field of the prescription from its medications and posologies; it
    ''' reads allergy data from the global patient.
    ''' </summary>
    Sub MajOrdonnance(ByRef Ordonnance As TypeOrdonnance)

        Dim dd As Integer
        Dim i, j As Short
        Dim DernMed As TypeMedicament

        DernMed = New TypeMedicament
        DernMed.Initialize()

        Ordonnance.prix = 0 'Raz du prix de la prescription
        Ordonnance.PrixRmbt = 0 'Raz du prix remboursable de la prescription
        Ordonnance.NomOrdo = ""
        Ordonnance.FlgUneSpecialiteDci = False

        Dim FlgApprovMed As Boolean
        FlgApprovMed = False

        ' Each medication is marked valid and takes the prescription's substitution mode and
        ' chronic flag.
        For i = 0 To Ordonnance.NbMedicament - 1
            With Ordonnance.Medicament(i)
                .FlgValide = True
                .IdSubstitution = Ordonnance.IdSubstitution
                .FlgOrdoChronique = Ordonnance.FlgChronique
                With .Posologie
                    .NumPosologie = 0
                    ' When the previous medication has FlgSuivant set, this one starts the day
                    ' after the previous one ends instead of on the prescription date.
                    If FlgApprovMed Then
                        .DateDebut = DateAdd(DateInterval.Day, 1, Ordonnance.Medicament(i - 1).Posologie.DateFin)
                    Else
                        .DateDebut = Ordonnance.DatePrescription
                    End If
                    ' Open-ended until a step with a duration replaces it at the end of the inner
                    ' loop.
                    .DateFin = "31/12/2099"
                    ' dd is the running start day, as an OLE Automation day number, for
                    ' consecutive posology steps.
                    dd = .DateDebut.ToOADate
                    For j = 0 To .NbPoso - 1
                        With .poso(j)
                            .DateDebut = Date.FromOADate(dd)
                            Dim DureePoso As Integer
                            DureePoso = .Duree.DureePosoEnJours
                            ' Steps follow each other. Starting 01/03 with durations 7 and 10, the
                            ' first runs 01/03–07/03 and dd advances by 7, so the second runs
                            ' 08/03–17/03.
                            If DureePoso > 0 Then
                                If DureePoso < 1 Then DureePoso = 1
                                .DateFin = Date.FromOADate(dd + DureePoso - 1)
                            Else
                                .DateFin = "31/12/2099"
                            End If
                            ' Manual overrides change only the stored dates; dd still advances by
                            ' the computed duration, so later steps ignore them.
                            If .DateDebutModifie <> "" Then .DateDebut = .DateDebutModifie
                            If .DateFinModifie <> "" Then .DateFin = .DateFinModifie
                            dd = dd + DureePoso

                        End With
                        ' After the loop the posology ends where its last step ends.
                        .DateFin = .poso(j).DateFin
                    Next j
                End With
                FlgApprovMed = .FlgSuivant
                Ordonnance.prix = Ordonnance.prix + Ordonnance.Medicament(i).PrixPosologie 'Incrémente le prix de la prescription
                'Incrémente le prix remboursable de la prescription
                If i < Ordonnance.NbAld And Ordonnance.Medicament(i).PrixRmbtPosologie > 0 Then
                    Ordonnance.PrixRmbt = Ordonnance.PrixRmbt + Ordonnance.Medicament(i).PrixPosologie
                Else
                    Ordonnance.PrixRmbt = Ordonnance.PrixRmbt + Ordonnance.Medicament(i).PrixRmbtPosologie
                End If

                ' Entries are joined with "  -  ", the separator TransfertOrdonnanceBaseMemoire
                ' searches for when reading the name back.
                If Ordonnance.NomOrdo <> "" Then Ordonnance.NomOrdo = Ordonnance.NomOrdo & "  -  "
                If Ordonnance.IdSubstitution = enumSubstitution.ParDenomination Then
                    Ordonnance.NomOrdo = Ordonnance.NomOrdo & Ordonnance.Medicament(i).LibelleDci
                Else

                    Ordonnance.NomOrdo = Ordonnance.NomOrdo & Ordonnance.Medicament(i).LibellePublicMed

                End If

                ' A negative box count marks a medication that is written but not to be dispensed.
                If Ordonnance.Medicament(i).Posologie.NbBoite < 0 Then
                    Ordonnance.NomOrdo = Ordonnance.NomOrdo & " ** A NE PAS DELIVRER ** "
                End If

                Ordonnance.NomOrdo = Ordonnance.NomOrdo & " (" & Ordonnance.Medicament(i).Posologie.LibellePosologie & ")"

                Ordonnance.FlgUneSpecialiteDci = Ordonnance.FlgUneSpecialiteDci Or Ordonnance.Medicament(i).FlgSpecialiteDCI

            End With
        Next i

        ' With no medications, the name falls back to the prescription date.
        If Ordonnance.NomOrdo = "" Then Ordonnance.NomOrdo = "Ordo du " & CStr(Ordonnance.DatePrescription)

        ' Standard prescriptions get no prefix; chronic and other-doctor ones get the prefixes the
        ' loader strips.
        If Ordonnance.FlgStandard Then
        ElseIf Ordonnance.FlgChronique Then
            Ordonnance.NomOrdo = "Chronique : " & Ordonnance.NomOrdo
        ElseIf Ordonnance.FlgAutreMedecin Then
            If Not Ordonnance.AutreMedecin Is Nothing Then
                ' Colons in the doctor's name are replaced by spaces.
                Ordonnance.NomOrdo = "( Autre Medecin : " & Ordonnance.AutreMedecin.Replace(":", " ") & ") " & Ordonnance.NomOrdo
            Else
                Ordonnance.NomOrdo = "( Autre Medecin )" & Ordonnance.NomOrdo
            End If

        End If

        ' Only a plain prescription dated other than today counts as old.
        Ordonnance.FlgAncien = Not Ordonnance.FlgChronique And Not Ordonnance.FlgStandard And Not Ordonnance.FlgAutreMedecin And Ordonnance.DatePrescription <> CDate(sDateJour)

        ' The ALD count cannot exceed the medication count; it is reset to 0 and StopDev is
        ' called.
        If Ordonnance.NbAld > Ordonnance.NbMedicament Then
            Ordonnance.NbAld = 0
            StopDev(".NbAld>.NbMedicament")
        End If

        ' Joins, with " , ", the class labels of the patient's four screen allergy lists into one
        ' control label.
        Ordonnance.LibelleAllergieControle = ""

        For i = 0 To patient.NbUvAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.UvAllergieEcran(i).LibelleClasse
        Next i

        For i = 0 To patient.NbMedicamentAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.MedicamentAllergieEcran(i).LibelleClasse
        Next i

        For i = 0 To patient.NbSubstanceAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.SubstanceAllergieEcran(i).LibelleClasse
        Next i

        For i = 0 To patient.NbClasseAllergieEcran - 1
            If Ordonnance.LibelleAllergieControle <> "" Then Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & " , "
            Ordonnance.LibelleAllergieControle = Ordonnance.LibelleAllergieControle & patient.ClasseAllergieEcran(i).LibelleClasse
        Next i

    End Sub

    ''' <summary>
    ''' Returns True only when every step succeeds. Any runtime error shows a message, leaves the
    ''' result False and still restores the cursor.
    ''' </summary>
    Function TransfertOrdonnanceMemoireBase(ByRef Ordonnance As TypeOrdonnance) As Boolean
        Dim Sav_Cursor As System.Windows.Forms.Cursor
        Dim ligneDoc As String
        Dim recupe_doc As DAO.Recordset = Nothing

        On Error GoTo L0
        Sav_Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        TransfertOrdonnanceMemoireBase = False

        ' Owners come from the current doctor, consultation and patient globals, then are cleared
        ' to match the kind: this mirrors how the loader derives the flags.
        Ordonnance.NumMedecin = Medecin.NumMedecin
        Ordonnance.Numconsult = num_consult
        Ordonnance.NumPatient = patient.NumPatient

        If Ordonnance.FlgChronique Then
            Ordonnance.Numconsult = 0
        ElseIf Ordonnance.FlgStandard Then
            Ordonnance.Numconsult = 0
            Ordonnance.NumPatient = 0
        ElseIf Ordonnance.FlgAutreMedecin Then
            Ordonnance.NumMedecin = enumMed.AutreMedecin
        End If

        Dim FlgNouveauDoc As Boolean
        FlgNouveauDoc = True
        ' The default is to insert a new record. An existing one numbered above 1 is updated only
        ' in the cases below.
        If Ordonnance.NumOrdo > 1 Then

            recupe_doc = SelEnrNum(db_docu, "docu_data", Ordonnance.NumOrdo)

            If recupe_doc.RecordCount > 0 Then

                ' A record with a patient is reused when both are chronic, when both are for
                ' another doctor, or when the record is not chronic and is dated today or on the
                ' prescription's date.
                If recupe_doc.Fields("num_patient").Value > 0 Then
                    If recupe_doc.Fields("chronique").Value And Ordonnance.FlgChronique Then
                        FlgNouveauDoc = False
                    End If

                    If recupe_doc.Fields("num_medecin").Value = enumMed.AutreMedecin And Ordonnance.FlgAutreMedecin Then
                        FlgNouveauDoc = False
                    End If

                    If Not recupe_doc.Fields("chronique").Value And recupe_doc.Fields("date").Value = CDate(sDateJour) Then
                        FlgNouveauDoc = False
                    End If

                    If Not recupe_doc.Fields("chronique").Value And recupe_doc.Fields("date").Value = Ordonnance.DatePrescription Then
                        FlgNouveauDoc = False
                    End If

                Else
                    ' A record without a patient is reused only by a standard prescription.
                    If Ordonnance.FlgStandard Then
                        FlgNouveauDoc = False
                    End If
                End If

            End If

            recupe_doc.Close()
            recupe_doc = Nothing
        End If


        ' With preference 17 set, a prescription on consultation 1 can be attached to the last
        ' consultation after confirmation, unless printing.
        If bpref(17) And Ordonnance.Numconsult = 1 And num_derniere_consult > 1 And Not FlgImprime Then
            Dim Rep As MsgBoxResult
            Rep = MsgBox("Confirmez vous l'enregistrement de cette prescription dans la dernière consultation ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Enregistrement d'un document")
            If Rep = MsgBoxResult.Yes Then
                Ordonnance.Numconsult = num_derniere_consult
            End If
        End If

        SqlInit()
        SqlAjout("num_medecin", CShort(Ordonnance.NumMedecin), False)
        SqlAjout("num_patient", Ordonnance.NumPatient, False)
        ' The model is 2 as soon as there is one ALD medication.
        If Ordonnance.NbAld = 0 Then
            SqlAjout("num_modele", 1S, False)
        Else
            SqlAjout("num_modele", 2S, False)
        End If
        SqlAjout("num_rubrique", 7S, False)
        ligneDoc = CompOrdo(Ordonnance, sep0)
        ' The text goes into the SQL statement only up to 60000 characters before compression;
        ' longer text is written afterwards through a recordset.
        If Len(ligneDoc) <= 60000 Then
            SqlAjout("texte", CompresseChaine(ligneDoc, FlgCompresseTexteDeDocuData), False)
        End If
        SqlAjout("classe", 12S, False)
        SqlAjout("titre", classe_doc(12), False)
        SqlAjout("num_question", 0, False)
        SqlAjout("nom", Ordonnance.NomOrdo, False)
        SqlAjout("prix", CInt(Ordonnance.prix), False)
        SqlAjout("Prix_SS", CInt(Ordonnance.PrixRmbt), False)
        SqlAjout("chronique", Ordonnance.FlgChronique, False)
        SqlAjout("date", Ordonnance.DatePrescription, False)
        SqlAjout("num_destinataire", CStr(patient.NumPatient), False)
        ' num_consult is only written on insert, so an update keeps the record's original
        ' consultation. After insert, the docu recordset is moved to the new record.
        If FlgNouveauDoc Then

            SqlAjout("num_consult", Ordonnance.Numconsult, False)
            Ordonnance.NumOrdo = SqlInsert(db_docu, "docu_data", 0)
            SelEnrTb(Ordonnance.NumOrdo, docu, IdErreurSelEnrTbMessageEtEnr0, "")
        Else
            SqlUpdate(db_docu, "docu_data", "where num = " & CStr(Ordonnance.NumOrdo), 0, False)
        End If
        ' Finds the saved record through the "num" index and stores the long compressed text
        ' directly.
        If Len(ligneDoc) > 60000 Then

            OuvertureTable(db_docu, recupe_doc, "docu_data", 0, False, "")
            IndexEnr(recupe_doc, "num")
            recupe_doc.Seek("=", Ordonnance.NumOrdo)
            EditEnr(recupe_doc, Nothing)
            recupe_doc.Fields("texte").Value = CompresseChaine(ligneDoc, FlgCompresseTexteDeDocuData)
            UpdateEnr(recupe_doc, False)
            recupe_doc.Close()
            recupe_doc = Nothing
        End If

        ' Saving a chronic prescription refreshes the reminder text and the patient's chronic
        ' medications.
        If Ordonnance.FlgChronique Then  'Enregistre les medicaments chroniques dans le bas de page de la consult's
            frmpensebete.maj_texte_pensebete()
            maj_med_chronique()
        End If

        ' When printing a prescription tied to a real consultation, the consultation is flagged as
        ' having had a prescription printed.
        If Ordonnance.Numconsult > 1 And Not Ordonnance.FlgStandard And Not Ordonnance.FlgChronique Then
            If FlgImprime Then
                ' num_consult takes the consult recordset's current number before that recordset
                ' is moved to the prescription's consultation.
                num_consult = consult.Fields("num").Value
                SelEnrTb(Ordonnance.Numconsult, consult, IdErreurSelEnrTbMessageEtEnr0, "")
                SqlInit()
                SqlAjout("edition_ordonnance", True, False)
                SqlUpdate(db_consult, "consult_data", "where num = " & CStr(Ordonnance.Numconsult), 0, False)
            End If
        End If
        ' The saved prescription no longer counts as modified.
        TransfertOrdonnanceMemoireBase = True
        Ordonnance.FlgModifiee = False

        GoTo L1
L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "TransfertOrdonnanceMemoireBase")
L1:
        System.Windows.Forms.Cursor.Current = Sav_Cursor

    End Function

End Module
