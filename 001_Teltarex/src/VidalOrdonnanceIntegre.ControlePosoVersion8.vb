' Checks a prescription's dosing against reference dosing entries and rebuilds the reference
' medicine databases, as part of the VidalOrdonnanceIntegre class. CalculInteractionPosologie runs
' ControlePrise on each intake, ControlePoso on each dosing line and ControlePosologie on the
' whole prescription for every usable reference entry. It ORs their bit flags into one code and
' gathers their French messages into a report stored in slot 6 of the medicine.
' MajBaseSempVersion8 builds new bases under ._tmp names from source files, runs the update steps
' in order (MajBaseSempVersion8Produit among them), then renames the results into place and
' archives inputs and outputs in a dated folder. The form's FlgArret checkbox is tested between
' steps and inside the product loop to stop the run.
Option Compare Text

Imports Teleservices.StringUtil
Imports Teleservices.BaseUtil
Imports Teleservices.fonctionsCommunes
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class VidalOrdonnanceIntegre

    Implements Vidal_interface
    ''' <summary>
    ''' Compares one dosing line with reference entries at fixed indices of PosoSemp: 0 minimum, 1
    ''' maximum, 2 maximum dose, 5 minimum duration, 6 maximum duration. Each breach adds a distinct
    ''' bit (4, 8, 32, 64, 128) and one CrLf-ended line to libelle, so a line under the minimum and
    ''' too short returns 4 + 64 = 68. Entries whose FlgValide is False are skipped.
    ''' </summary>
    Private Function ControlePoso(ByRef poso As BBasFrmOrdonnance.TypePoso, ByRef PosologieSemp As BBasFrmOrdonnance.TypePosologieSemp, ByRef libelle As String) As Integer

        ControlePoso = 0
        ' libelle is cleared first so the caller can append it after each call without repeating
        ' earlier messages.
        libelle = ""
        Dim res As Boolean

        ' posologie mini ?
        If PosologieSemp.PosoSemp(0).FlgValide Then
            ' res starts True and is ANDed with each check whose reference quantity is positive,
            ' so the breach is reported only when every applicable check returns True; if none of
            ' the three quantities is positive, res stays True and the message is still added.
            res = True
            If PosologieSemp.PosoSemp(0).QuantitePatientEnJours > 0 Then
                res = res And zzzControleMin(poso.QuantiteTotalePrises, PosologieSemp.PosoSemp(0).QuantitePatientEnJours)
            End If
            If PosologieSemp.PosoSemp(0).QuantitePatientParHeure > 0 Then
                res = res And zzzControleMin(poso.QuantiteTotalePrisesParHeure, PosologieSemp.PosoSemp(0).QuantitePatientParHeure)
            End If
            If PosologieSemp.PosoSemp(0).QuantitePatientAbsolu > 0 Then
                res = res And zzzControleMin(poso.QuantiteTotaleAbsolu, PosologieSemp.PosoSemp(0).QuantitePatientAbsolu)
            End If
            If res Then
                libelle = libelle & "   La Posologie: "" " & poso.LibellePoso & """ est inférieure à la Posologie Minimum: "" " & PosologieSemp.PosoSemp(0).LibellePosoSemp & " """ & CrLf
                ControlePoso += 4
            End If
        End If
        ' posologie maxi ?
        If PosologieSemp.PosoSemp(1).FlgValide Then
            ' Same scheme as the minimum, against entry 1 and with zzzControleMax.
            res = True
            If PosologieSemp.PosoSemp(1).QuantitePatientEnJours > 0 Then
                res = res And zzzControleMax(poso.QuantiteTotalePrises, PosologieSemp.PosoSemp(1).QuantitePatientEnJours)
            End If
            If PosologieSemp.PosoSemp(1).QuantitePatientParHeure > 0 Then
                res = res And zzzControleMax(poso.QuantiteTotalePrisesParHeure, PosologieSemp.PosoSemp(1).QuantitePatientParHeure)
            End If
            If PosologieSemp.PosoSemp(1).QuantitePatientAbsolu > 0 Then
                res = res And zzzControleMax(poso.QuantiteTotaleAbsolu, PosologieSemp.PosoSemp(1).QuantitePatientAbsolu)
            End If
            If res Then
                libelle = libelle & "   La Posologie: "" " & poso.LibellePoso & """ est supérieure à la Posologie Maximum: "" " & PosologieSemp.PosoSemp(1).LibellePosoSemp & " """ & CrLf
                ControlePoso += 8
            End If
        End If
        ' controle dose max
        If PosologieSemp.PosoSemp(2).FlgValide Then
            ' The maximum dose compares QuantiteTotalePrises with QuantitePatientEnJours of entry
            ' 2 alone, with no test that the reference is positive.
            If zzzControleMax(poso.QuantiteTotalePrises, PosologieSemp.PosoSemp(2).QuantitePatientEnJours) Then
                libelle = libelle & "   La Dose dans la Posologie: "" " & poso.LibellePoso & """ est supérieure à la Dose Maximum: "" " & PosologieSemp.PosoSemp(2).LibellePosoSemp & " """ & CrLf
                ControlePoso += 32
            End If
        End If
        ' durée mini ?
        If PosologieSemp.PosoSemp(5).FlgValide Then
            ' Durations are compared in days, poso.Duree.DureePosoEnJours against DureeSempEnJours
            ' of the reference entry.
            If zzzControleMin(poso.Duree.DureePosoEnJours, PosologieSemp.PosoSemp(5).DureeSempEnJours) Then
                libelle = libelle & "   La Durée dans la Posologie: "" " & poso.LibellePoso & """ est inférieure à la Durée Minimum: "" " & PosologieSemp.PosoSemp(5).LibellePosoSemp & " """ & CrLf
                ControlePoso += 64
            End If
        End If
        ' durée maxi ?
        If PosologieSemp.PosoSemp(6).FlgValide Then
            If zzzControleMax(poso.Duree.DureePosoEnJours, PosologieSemp.PosoSemp(6).DureeSempEnJours) Then
                libelle = libelle & "   La Durée dans la Posologie: "" " & poso.LibellePoso & """ est supérieure à la Durée Maximum: "" " & PosologieSemp.PosoSemp(6).LibellePosoSemp & " """ & CrLf
                ControlePoso += 128
            End If
        End If

    End Function
    ''' <summary>
    ''' Checks the whole prescription's duration in days against absolute limits in entries 7
    ''' (minimum, bit 256) and 8 (maximum, bit 512); these bits sit above those of ControlePoso, so
    ''' both results can be ORed into one code without overlap.
    ''' </summary>
    Private Function ControlePosologie(ByRef Posologie As BBasFrmOrdonnance.TypePosologie, ByRef PosologieSemp As BBasFrmOrdonnance.TypePosologieSemp, ByRef libelle As String) As Integer
        ControlePosologie = 0
        libelle = ""

        If PosologieSemp.PosoSemp(7).FlgValide Then
            If zzzControleMin(Posologie.DureeEnJours, PosologieSemp.PosoSemp(7).DureeSempEnJours) Then
                libelle = libelle & "   La Durée Absolue dans la Posologie: "" " & Posologie.LibellePosologie & """ est inférieure à la Durée Absolue Minimum: " & PosologieSemp.PosoSemp(7).DureeSempEnJours & " jours "" " & PosologieSemp.PosoSemp(5).LibellePosoSemp & " """ & CrLf
                ControlePosologie += 256
            End If
        End If
        ' durée maxi ?
        If PosologieSemp.PosoSemp(8).FlgValide Then
            If zzzControleMax(Posologie.DureeEnJours, PosologieSemp.PosoSemp(8).DureeSempEnJours) Then
                libelle = libelle & "   La Durée Absolue dans la Posologie: "" " & Posologie.LibellePosologie & """ est supérieure à la Durée Absolue Maximum: " & PosologieSemp.PosoSemp(8).DureeSempEnJours & " jours "" " & PosologieSemp.PosoSemp(6).LibellePosoSemp & " """ & CrLf
                ControlePosologie += 512
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds the dosing-check code and report for one medicine and writes both into slot 6 of
    ''' Interaction_Renamed and LibelleInteraction on the ByRef Medicament, so the caller's record
    ''' carries them. Code 1 means the detailed checks were not run; otherwise the code is the OR of
    ''' all flags from ControlePrise, ControlePoso and ControlePosologie.
    ''' </summary>
    Public Function CalculInteractionPosologie(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPosologie
        Dim libelPoso As String = ""
        Dim Cpt_Poso As Short
        Dim cpt_prise As Short
        Dim cpt_Semp As Short

        CalculInteractionPosologie = 0
        libelle = ""

        ' Not binds tighter than Or, so this is true when either flag is False; the medicine is
        ' then not checked and the message comes from LibellePosologieSemp formatted by
        ' MiseEnFormeChaine.
        If Not Medicament.FlgPosologieSempValidePatient Or Not Medicament.FlgPosologieSempControlable Then
            CalculInteractionPosologie = CalculInteractionPosologie + 1
            libelle = libelle & "   La Posologie """ & Medicament.Posologie.LibellePosologie & MiseEnFormeChaine(Medicament.LibellePosologieSemp, 6)
        ElseIf Not Medicament.Posologie.FlgPosologieCompatibleHas Then
            CalculInteractionPosologie = CalculInteractionPosologie + 1
            libelle = libelle & "   La Posologie """ & Medicament.Posologie.LibellePosologie & " N'EST PAS COMPATIBLE HAS"
        Else
            ' Each reference entry that is valid and whose criteria match (FlgValideCritere) is
            ' applied to every intake and every dosing line; entries failing either flag are
            ' ignored.
            For cpt_Semp = 0 To Medicament.NbPosologieSemp - 1
                If Medicament.PosologieSemp(cpt_Semp).FlgValide Then
                    ' On passe dans le cas des criteres valides
                    If Medicament.PosologieSemp(cpt_Semp).FlgValideCritere Then
                        ' Results are combined with Or rather than +, so a breach found on several
                        ' lines or intakes sets its bit once: two lines over the maximum still
                        ' give 8, while both messages are appended.
                        For Cpt_Poso = 0 To Medicament.Posologie.NbPoso - 1
                            For cpt_prise = 0 To Medicament.Posologie.poso(Cpt_Poso).NbPrise - 1

                                ' controles des prises unitaires
                                CalculInteractionPosologie = CalculInteractionPosologie Or
                                                                 ControlePrise(Medicament.Posologie.poso(Cpt_Poso).Prise(cpt_prise), Medicament.PosologieSemp(cpt_Semp), libelPoso)
                                If libelPoso <> "" Then
                                    libelle = libelle & libelPoso
                                End If
                            Next cpt_prise

                            ' Controle de la posologie SANS les durées
                            CalculInteractionPosologie = CalculInteractionPosologie Or
                                                             ControlePoso(Medicament.Posologie.poso(Cpt_Poso), Medicament.PosologieSemp(cpt_Semp), libelPoso)
                            If libelPoso <> "" Then
                                libelle = libelle & libelPoso
                            End If
                        Next Cpt_Poso

                        ' Controle de la posologie AVEC les Durée Absolue
                        CalculInteractionPosologie = CalculInteractionPosologie Or ControlePosologie(Medicament.Posologie, Medicament.PosologieSemp(cpt_Semp), libelPoso)
                        ' ControlePosologie runs once per reference entry, after all dosing lines,
                        ' because it looks at the prescription's overall duration rather than at
                        ' one line.
                        If libelPoso <> "" Then
                            libelle = libelle & libelPoso
                        End If

                    End If
                End If
            Next cpt_Semp
        End If

        ' The collected lines are indented by MiseEnFormeChaine and framed with the medicine name
        ' and update date; the footer cites the abstract by the global specialty code with 0 and
        ' 6, the latter the same index as the slot written below.
        libelle = "Médicament: " & Medicament.LibelleTraitement & "   ( Date Maj: " & Medicament.DateMaj & " )" & CrLf & MiseEnFormeChaine(libelle, 3) & CrLf
        libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & 6 & ")" & "   ( Date Maj: " & Medicament.DateMaj & " )" & CrLf & CrLf
        ' The header is added even when no breach was found, so the stored report is never empty
        ' and a code of 0 still has its text.
        Medicament.Interaction_Renamed(6) = CalculInteractionPosologie
        Medicament.LibelleInteraction(6) = libelle
    End Function
    ''' <summary>
    ''' Reads a unit label from table t24 of db_med for unit NumUnite: counts above 1 read column
    ''' f5, anything else (0, 1 or negative) reads f1. NbUnite is an Object, so the comparison is
    ''' late-bound.
    ''' </summary>
    Private Function LibelleUnite(ByRef NbUnite As Object, ByRef NumUnite As Integer) As String

        If NbUnite > 1 Then
            LibelleUnite = SelChampAvecF0(db_med, "t24", "f5", NumUnite, False, False)
        Else
            LibelleUnite = SelChampAvecF0(db_med, "t24", "f1", NumUnite, False, False)
        End If
    End Function
    ''' <summary>
    ''' Updates product data in four passes: clears the retire and hospital flags on t4b, loads
    ''' unit, specialty and reference dosing data for each row of NomTable, then sets the flags back
    ''' from t00 for t4b rows joined to t00 on f0. A cancel during the second pass returns at once,
    ''' leaving the flags cleared.
    ''' </summary>
    Private Sub MajBaseSempVersion8Produit(ByRef f As Object, ByRef NomTable As String, ByRef IdType As Short)

        Dim RS As DAO.Recordset = Nothing
        Dim cpt As Integer
        Dim cpt_semp As Short
        Dim rupt As Boolean
        Dim Medicament As BBasFrmOrdonnance.TypeMedicament

        Medicament = New BBasFrmOrdonnance.TypeMedicament
        Medicament.Initialize()
        OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        FrmOrdonnance.FlgListeComplete = True

        ' modif des champs Retire et Hopital
        RS = SqlSelect(db_med, "t4b", "fretire or fhopital", "", "", "", "", 0, False)
        For cpt = 0 To RS.RecordCount - 1
            ' The row test repeats the query filter; both flags are then written False in one
            ' update keyed by num.
            If RS.Fields("fretire").Value Or RS.Fields("fhopital").Value Then
                SqlInit()
                SqlAjout("fretire", False, False)
                SqlAjout("fhopital", False, False)
                SqlUpdate(db_med, "t4b", "num = " & CStr(RS.Fields("num").Value), 0, False)
            End If
            ' DoEvents lets the form repaint and register a click on FlgArret during the long
            ' loops.
            DoEvents()
            RS.MoveNext()
        Next
        RS.Close()
        ' Rows are read in f0, f2, num order and only with num > 0; the progress text shows the
        ' 1-based position, the total and the f2 value.
        RS = SqlSelect(db_med, NomTable, "num > 0", "", "f0,f2,num", "", "", 0, False)
        For cpt = 0 To RS.RecordCount - 1

            f.TMessage.Text = "Maj des spécialités :   " & CStr(cpt + 1) & " / " & CStr(RS.RecordCount) & CrLf + RS.Fields("f2").Value
            ' Medicament is replaced by RazMedicament's result for each row, so each row starts
            ' from that value rather than from the previous row's fill.
            Medicament = RazMedicament()
            Medicament.NumMed = RS.Fields("num").Value
            ' on remplit la liste des Unites dans le medicament
            If Not MajUvDansMedicament(Medicament, IdType) Then
                ' A failed fill only calls StopDev; the loop goes on with the remaining steps for
                ' this row.
                StopDev("Erreur Medicament " & CStr(RS.Fields("num").Value))
            End If
            ' on remplit la liste des Specialites dans le médicament
            If Not MajSpecialiteDansMedicament(Medicament, IdType) Then
                StopDev("Erreur Medicament " & CStr(RS.Fields("f0").Value))
            End If


            ' InitPosologieSemp receives the whole Medicament and runs after both fills, so it
            ' sees their results.
            For cpt_semp = 0 To Medicament.NbPosologieSemp - 1
                InitPosologieSemp(Medicament.PosologieSemp(cpt_semp), Medicament)
            Next cpt_semp

            DoEvents()
            RS.MoveNext()
            ' The flag is tested after MoveNext, so the row just processed is complete; returning
            ' here also skips the t00 passes below.
            If f.FlgArret.checked Then
                RS.Close()
                Exit Sub
            End If
        Next
        RS.Close()


        ' modif des champs Retire et Hopital dans la table produit
        RS = SqlSelect(db_med, "t00 inner join t4b on t4b.f0 =t00.f0", "", "", "t4b.fretire,t4b.fhopital,t4b.num", "", "", 0, False)
        For cpt = 0 To RS.RecordCount - 1
            If (RS.Fields("fhopital").Value = False) Or (RS.Fields("fretire").Value = False) Then
                SqlInit()
                SqlAjout("fhopital", True, False)
                SqlAjout("fretire", True, False)
                SqlUpdate(db_med, "t4b", "num = " & CStr(RS.Fields("num").Value), 0, False)
            End If
            DoEvents()
            RS.MoveNext()
        Next
        RS.Close()

        ' Columns are read with table prefixes since t00 and t4b both have fretire and fhopital;
        ' rupt lets one update carry whichever flags changed, and rows needing none are not
        ' written.
        RS = SqlSelect(db_med, "t00 inner join t4b on t4b.f0 =t00.f0", "", "", "", "", "", 0, False)
        For cpt = 0 To RS.RecordCount - 1
            rupt = False
            SqlInit()
            If RS.Fields("t00.fretire").Value = False And RS.Fields("t4b.fRetire").Value Then
                SqlAjout("fRetire", False, False)
                rupt = True
            End If
            If RS.Fields("t00.fhopital").Value = False And RS.Fields("t4b.fhopital").Value Then
                SqlAjout("fhopital", False, False)
                rupt = True
            End If
            If rupt Then
                SqlUpdate(db_med, "t4b", "num = " & CStr(RS.Fields("t4b.num").Value), 0, False)
            End If
            DoEvents()
            RS.MoveNext()
        Next
        RS.Close()

    End Sub
    ''' <summary>
    ''' Drives the whole rebuild from form f: saves the cursor and message visibility before the run
    ''' and restores them at the end, and checks FlgArret between steps so a cancel stops the build
    ''' while the bases are still closed and archived.
    ''' </summary>
    Sub MajBaseSempVersion8(ByRef f As frmvide1)

        Dim Cursor As System.Windows.Forms.Cursor
        Dim Message As Boolean
        Dim VisibleProgressbar As Boolean
        Dim nomcomplet As String
        Dim DossierArchive As String
        Dim RepertoireTemporaire As String = ""
        Dim NomCompletBasePosoDonnees As String
        Dim NomCompletBaseMedDonnees As String
        Dim NomCompletBasePosoOrigine As String
        Dim NomCompletBaseSempServices As String
        Dim NomCompletBaseMedAbstractDonnees As String
        Dim db_abstract As DAO.Database = Nothing

        Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Message = f.LMessage.Visible
        f.LMessage.Visible = True
        VisibleProgressbar = f.TMessage.Visible
        f.TMessage.Visible = True
        f.TMessage.Refresh()
        f.FlgArret.checked = False

        f.ProgressBar1.Visible = True
        f.ProgressBar2.Visible = True

        ' si on est en mode Dev
        If FlgDev Then
            FlgDev = False
            Stop
        End If

        ' The archive folder name carries the current date in yyyy-mm-dd form, so runs on the same
        ' day share one folder.
        DossierArchive = RepertoireAltybaseLoocal & "archives\Creation Bases " & VB6.Format(Now, "yyyy-mm-dd") & "\"

        ' DataPoso.mdb is held in NomCompletBaseSempServices and DataSemp.mdb in
        ' NomCompletBasePosoDonnees; the variable names do not follow the file names.
        NomCompletBaseSempServices = RepertoireAltybaseLoocal & "DataPoso.mdb"
        NomCompletBasePosoDonnees = RepertoireAltybaseLoocal & "DataSemp.mdb"
        NomCompletBaseMedAbstractDonnees = RepertoireAltybaseLoocal & "DataSemp-Ext.mdb"
        NomCompletBaseMedDonnees = NomCompletBaseMed

        ' From here NomCompletBaseMed and NomCompletBasePoso point at ._tmp files, so the build
        ' never writes to the bases in use. The real names are restored by the renames after
        ' FermerBasesTeltarex.
        NomCompletBaseMed = NomCompletBaseMed & "._tmp"
        NomCompletBasePosoOrigine = NomCompletBasePoso
        NomCompletBasePoso = NomCompletBasePoso & "._tmp"

        NomCompletJournal = RepertoireLoocal & "journal.txt"
        AjouteJournal("Debut Maj base semp", True)

        ' retrait de l'extension ._tmp pour la base des données
        If TestPresenceFichier(NomCompletBasePoso, "", Nothing) Then
            EffaceFichier(NomCompletBaseSempServices)
            RenommeFichier(NomCompletBasePoso, NomCompletBaseSempServices)
        End If

        ' Each of the three source files must exist; End terminates the whole application, not
        ' just this update.
        If Not TestPresenceFichier(NomCompletBaseSempServices, "", Nothing) Then
            MsgBox("Impossible de faire la mise a jour de la base Semp")
            End
        End If

        If Not TestPresenceFichier(NomCompletBasePosoDonnees, "", Nothing) Then
            MsgBox("Impossible de faire la mise a jour de la base Semp")
            End
        End If
        If Not TestPresenceFichier(NomCompletBaseMedAbstractDonnees, "", Nothing) Then
            MsgBox("Impossible de faire la mise a jour de la base Semp")
            End
        End If


        f.TMessage.Text = "Efface Fichier " & NomCompletJournal
        f.TMessage.Refresh()
        EffaceFichier(NomCompletJournal)
        f.TMessage.Text = "Efface Fichier " & NomCompletBasePosoOrigine
        f.TMessage.Refresh()
        ' Old ._tmp outputs, the abstract base and the docs folder are removed so every output is
        ' built from scratch.
        EffaceFichier(NomCompletBasePoso)

        f.TMessage.Text = "Efface Fichier " & NomCompletBaseMed
        f.TMessage.Refresh()
        EffaceFichier(NomCompletBaseMed)

        f.TMessage.Text = "Efface Fichier " & NomCompletBaseMedAbstract
        f.TMessage.Refresh()
        EffaceFichier(NomCompletBaseMedAbstract)

        f.TMessage.Text = "Efface Repertoire " & NomCompletRepertoireBaseSempDocs
        f.TMessage.Refresh()
        EffaceRepertoire(NomCompletRepertoireBaseSempDocs)

        ' Sources are archived before they are used, so the dated folder holds the inputs of this
        ' run.
        nomcomplet = DossierArchive & "DataPoso.mdb"
        f.TMessage.Text = "Copie Fichier " & NomCompletBaseSempServices & " => " & nomcomplet
        f.TMessage.Refresh()
        CopieFichier(NomCompletBaseSempServices, nomcomplet, False)
        nomcomplet = DossierArchive & "DataSemp.mdb"
        f.TMessage.Text = "Copie Fichier " & NomCompletBasePosoDonnees & " => " & nomcomplet
        f.TMessage.Refresh()
        CopieFichier(NomCompletBasePosoDonnees, nomcomplet, False)
        nomcomplet = DossierArchive & "DataSemp-ext.mdb"
        f.TMessage.Text = "Copie Fichier " & NomCompletBaseMedAbstractDonnees & " => " & nomcomplet
        f.TMessage.Refresh()
        CopieFichier(NomCompletBaseMedAbstractDonnees, nomcomplet, False)

        f.TMessage.Text = "Copie Fichier " & NomCompletBaseMedAbstractDonnees & " => " & NomCompletBaseMedAbstract
        f.TMessage.Refresh()
        ' The abstract base is a straight copy of DataSemp-Ext.mdb, opened once through
        ' OuvertureBase and closed at once.
        CopieFichier(NomCompletBaseMedAbstractDonnees, NomCompletBaseMedAbstract, False)
        OuvertureBase(db_abstract, NomCompletBaseMedAbstract, False, False, False, "")
        If db_abstract IsNot Nothing Then db_abstract.Close()
        db_abstract = Nothing

        f.TMessage.Text = "Copie Fichier " & NomCompletBaseSempServices & " => " & NomCompletBasePoso
        f.TMessage.Refresh()
        ' DataPoso.mdb becomes the new Poso base as a copy, while the new Med base is produced by
        ' CodeBase from DataSemp.mdb using basevide.mdb and both progress bars; db_med is then
        ' opened on it for the steps below.
        CopieFichier(NomCompletBaseSempServices, NomCompletBasePoso, True)
        f.TMessage.Text = "Copie Fichier " & NomCompletBasePosoDonnees & " => " & NomCompletBaseMed
        f.TMessage.Refresh()
        CodeBase(NomCompletBasePosoDonnees, NomCompletBaseMed, RepertoireAltybaseLoocal & "basevide.mdb", f.ProgressBar1, f.ProgressBar2)
        OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        ' Each step runs only while FlgArret is unchecked, so a cancel skips the rest. The close
        ' and archive steps from FermerBasesTeltarex on run either way; the renames and the
        ' deletion of the source files run only when the build was not cancelled.
        If Not f.FlgArret.checked Then MajBaseSempVersion8Debut(f)
        If Not f.FlgArret.checked Then MajBaseSempVersion8Uv(f, "t00", 4)
        If Not f.FlgArret.checked Then MajBaseSempVersion8Uv(f, "t0g", 4)
        If Not f.FlgArret.checked Then MajBaseSempVersion8Uv(f, "t0h", 4)
        If Not f.FlgArret.checked Then MajBaseSempVersion8Uv(f, "t0i", 4)
        If Not f.FlgArret.checked Then MajBaseSempVersion8Produit(f, "t4b", 12)


        If Not f.FlgArret.checked Then MajBaseSempVersion8Fin(f)

        ' FermerBasesTeltarex runs before the renames and archive copies so the base files are
        ' released first.
        FermerBasesTeltarex()

        ' After a full build the old Med and Poso bases are deleted and the ._tmp files take their
        ' names; after a cancel the old bases stay and the ._tmp files remain.
        If Not f.FlgArret.checked Then
            ' Retrait de l'extension ._tmp pour la base Med
            EffaceFichier(NomCompletBaseMedDonnees)
            RenommeFichier(NomCompletBaseMed, NomCompletBaseMedDonnees)
            ' Retrait de l'extension ._tmp pour la base Poso
            EffaceFichier(NomCompletBasePosoOrigine)
            RenommeFichier(NomCompletBasePoso, NomCompletBasePosoOrigine)
        End If


        ' copie du journal
        Try
            ' File.Copy without the overwrite argument throws if Journal.txt already exists in the
            ' archive, as after a second run the same day; the empty Catch lets the run continue
            ' without that copy.
            nomcomplet = DossierArchive & "Journal.txt"
            f.TMessage.Text = "Copie Fichier " & NomCompletJournal & " => " & nomcomplet
            f.TMessage.Refresh()
            If System.IO.File.Exists(NomCompletJournal) Then
                System.IO.File.Copy(NomCompletJournal, nomcomplet)
            End If
        Catch ex As Exception

        End Try


        ' copie de la base Med et Abstract dans les archives
        nomcomplet = DossierArchive & "BaseSemp.mdb"
        ' After a cancel these copies archive the bases left in place, which are the previous
        ' ones.
        f.TMessage.Text = "Copie Fichier " & NomCompletBaseMedDonnees & " => " & nomcomplet
        f.TMessage.Refresh()
        CopieFichier(NomCompletBaseMedDonnees, nomcomplet, False)
        nomcomplet = DossierArchive & "BaseSempAbstract.mdb"
        f.TMessage.Text = "Copie Fichier " & NomCompletBaseMedAbstract & " => " & nomcomplet
        f.TMessage.Refresh()
        CopieFichier(NomCompletBaseMedAbstract, nomcomplet, False)
        ' copie de la base Poso dans les archives
        nomcomplet = DossierArchive & "BasePoso.mdb"
        f.TMessage.Text = "Copie Repertoire " & NomCompletBasePosoOrigine & " => " & nomcomplet
        f.TMessage.Refresh()
        CopieFichier(NomCompletBasePosoOrigine, nomcomplet, False)

        ' Source files are deleted only after a full build; a cancelled run keeps them, which the
        ' presence checks of the next run require.
        If Not f.FlgArret.checked Then
            ' effacement des bases incomplètes
            f.TMessage.Text = "Efface Fichier " & NomCompletBaseSempServices
            f.TMessage.Refresh()
            EffaceFichier(NomCompletBaseSempServices)
            f.TMessage.Text = "Efface Fichier " & NomCompletBasePosoDonnees
            f.TMessage.Refresh()
            EffaceFichier(NomCompletBasePosoDonnees)
            f.TMessage.Text = "Efface Fichier " & NomCompletBaseMedAbstractDonnees
            f.TMessage.Refresh()
            EffaceFichier(NomCompletBaseMedAbstractDonnees)
        End If


        f.TMessage.Text = "Efface Repertoire " & RepertoireTemporaire
        f.TMessage.Refresh()
        EffaceRepertoire(RepertoireTemporaire)

        ' FlgArret is reset so the next run starts uncancelled, then the saved message visibility
        ' and cursor are restored.
        f.FlgArret.checked = False

        f.LMessage.Visible = Message
        f.TMessage.Visible = VisibleProgressbar
        System.Windows.Forms.Cursor.Current = Cursor

    End Sub

End Class
