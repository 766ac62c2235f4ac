Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ApplicationServices

Imports <xmlns:ns="montestprogrammetraitementxml.xsd">
Imports DAO
Imports System.Threading
Imports System.Math
Imports Teleservices
Imports Teleservices.fonctionsCommunes
Imports Teleservices.Structures_publiques_services


Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Matches medicine pt against the first open criterion in rows 1 to nb_t of t. pt is 1-based,
    ''' so the medicine read is Medicament(pt - 1). t(i, 0) picks the field: 0 for num, 1 to 4 for
    ''' clasthe01 to clasthe04. t(i, 1) holds the value to compare. The array is shared with the
    ''' caller even though it is passed ByVal, so recherche_rmo_inter sees each rewritten row.
    ''' </summary>
    Public Sub test(ByRef txt_deb As String, ByRef nb_t_bis As Integer, ByRef pt As Short, ByVal nb_t As Integer, ByVal t(,) As Integer)
        Dim flg As Boolean
        ' med : la fiche med_bis_base du médicament pt de l'ordonnance en cours (NumMed vaut num * 10,
        ' plus 5 pour l'agrément 1) ; un médicament qui n'y est pas ne répond à aucune ligne.
        Dim med As DAO.Recordset = SelEnrNum(db_com, "med_bis_base", OrdonnanceEnCours.Medicament(pt - 1).NumMed \ 10)
        If med Is Nothing OrElse med.EOF Then Exit Sub

        flg = False
        ' Each medicine consumes at most one criterion, because the loop stops at the first match.
        ' Rows already set to -1 match no Case, so a later medicine can't take them.
        For i As Integer = 1 To nb_t
            Select Case t(i, 0)
                Case 0
                    If med.Fields("num").Value = t(i, 1) Then flg = True
                Case 1
                    If med.Fields("clasthe01").Value = t(i, 1) Then flg = True
                Case 2
                    If med.Fields("clasthe02").Value = t(i, 1) Then flg = True
                Case 3
                    If med.Fields("clasthe03").Value = t(i, 1) Then flg = True
                Case 4
                    If med.Fields("clasthe04").Value = t(i, 1) Then flg = True
            End Select
            If flg Then
                ' The first matched name is preceded by the separator line from ligne_trait, and
                ' later names are joined with " <=> ".
                If txt_deb <> "" Then
                    txt_deb &= " <=> "
                Else
                    txt_deb = ligne_trait()
                End If
                txt_deb &= UCase(med.Fields("nom").Value)
                ' The row is marked consumed: its kind becomes -1, its value is overwritten with
                ' the medicine's position, and the count of open criteria drops by one.
                t(i, 1) = pt
                t(i, 0) = -1
                nb_t_bis = nb_t_bis - 1
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Succeeds only when every criterion finds its own medicine. Example: take criteria (1, 5) and
    ''' (0, 123), a first medicine whose clasthe01 is 5 and a second whose num is 123. nb_t_bis goes
    ''' from 2 to 0, flg1 becomes True, and txt_deb keeps the separator line followed by NAME1
    ''' &lt;=&gt; NAME2.
    ''' </summary>
    Public Sub recherche_rmo_inter(ByRef txt_deb As String, ByRef nb_t_bis As Integer, ByRef flg1 As Boolean, ByVal nb_t As Integer, ByVal t(,) As Integer)
        Dim pt As Short

        nb_t_bis = nb_t

        For pt = 1 To OrdonnanceEnCours.NbMedicament
            test(txt_deb, nb_t_bis, pt, nb_t, t)
            ' Scanning stops once no criterion is left open.
            If nb_t_bis = 0 Then Exit For
        Next

        ' flg1 is only ever set, never cleared, so the caller must initialise it. On a partial
        ' match, txt_deb is emptied, including any text it held on entry.
        If nb_t_bis = 0 Then
            For i As Integer = 1 To nb_t
                ' Once all criteria are consumed, every row should read -1; sp_arret is called for
                ' each row that doesn't.
                If t(i, 0) <> -1 Then
                    sp_arret(id_arret, "CalculInteractionRmo")
                End If
            Next
            flg1 = True
        Else
            txt_deb = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns 85 "=" characters followed by CrLf.
    ''' </summary>
    Public Function ligne_trait() As String
        Dim i As Short, txt As String

        txt = ""

        For i = 1 To 85
            txt = txt & "="
        Next i

        ligne_trait = txt & CrLf
    End Function

    ''' <summary>
    ''' Maps a section code to its heading: 2 and 9 share one heading, 0, 10 and 11 share another,
    ''' and -1 gives an empty string. With Option Strict Off, the string id is converted to a number
    ''' for each Case, so it must hold a numeric value. An unlisted code calls StopDev and returns
    ''' an empty string.
    ''' </summary>
    Public Function getNomId(ByVal id As String) As String
        getNomId = ""

        Select Case id
            Case -1
                getNomId = "" 
            Case 2, 9
                getNomId = "CONTRE-INDICATIONS"
            Case 11,0, 10
                getNomId = "INTERACTIONS"
            Case 12
                getNomId = "SURDOSAGE"
            Case 3
                getNomId = "MISES EN GARDE"
            Case 13
                getNomId = "GROSSESSE"
            Case 6
                getNomId = "POSOLOGIE"
            Case Else
                StopDev("Id Inconnu")
        End Select
    End Function

    ''' <summary>
    ''' Compares medicine iMedicament (0-based) with every later medicine, so calling it for each
    ''' index covers each pair once. It returns the sum of 2 raised to t10.f2 for each interaction
    ''' found: one at level 1 and one at level 3 give 2 + 8 = 10. Interaction_Renamed(0) is
    ''' incremented on both medicines.
    ''' </summary>
    Public Function CalculInteractionEntreMedicament(ByRef Ordonnance As TypeOrdonnance, _
                                                   ByRef iMedicament As Short) As Short
        Dim i As Short
        Dim j As Short
        Dim k As Short
        Dim n As Integer
        Dim FlgEcriture As Boolean
        Dim classe1 As Short
        Dim classe2 As Short
        Dim Rs As DAO.Recordset = Nothing
        Dim ValeurIntercation As String


        CalculInteractionEntreMedicament = 0

        If Ordonnance.NbMedicament <= 1 Or Not Ordonnance.Medicament(iMedicament).FlgInteraction Then Exit Function

        For i = iMedicament + 1 To Ordonnance.NbMedicament - 1

            ' FlgEcriture first decides whether the pair is checked at all. The first medicine
            ' must be alerted or all alerts requested, the second must take part in interactions,
            ' and their posology periods must overlap.
            FlgEcriture = True
            If Not (Ordonnance.Medicament(iMedicament).FlgAlerte Or Ordonnance.FlgToutesLesAlertes) Then FlgEcriture = False
            If Not Ordonnance.Medicament(i).FlgInteraction Then FlgEcriture = False
            If Ordonnance.Medicament(i).Posologie.DateFin < Ordonnance.Medicament(iMedicament).Posologie.DateDebut Then FlgEcriture = False
            If Ordonnance.Medicament(i).Posologie.DateDebut > Ordonnance.Medicament(iMedicament).Posologie.DateFin Then FlgEcriture = False
            If FlgEcriture Then

                For j = 0 To Ordonnance.Medicament(i).NbClasseInteractions - 1
                    If Ordonnance.Medicament(i).ClasseInteraction(j).NumClasse > 0 Then

                        For k = 0 To Ordonnance.Medicament(iMedicament).NbClasseInteractions - 1
                            If Ordonnance.Medicament(iMedicament).ClasseInteraction(k).NumClasse > 0 Then

                                classe1 = Ordonnance.Medicament(i).ClasseInteraction(j).NumClasse
                                classe2 = Ordonnance.Medicament(iMedicament).ClasseInteraction(k).NumClasse

                                ' The lookup expects the smaller class number in t10.f0, so the
                                ' classes are swapped when needed; classes 40 and 12 are looked up
                                ' as 12 and 40.
                                If classe1 > classe2 Then
                                    n = classe1 : classe1 = classe2 : classe2 = n
                                End If
                                Dim sch As String
                                sch = "( (  t10"
                                sch = sch & " left join t45 on t10.f6=t45.f0 )"
                                sch = sch & " left join t1g on t10.f2=t1g.f0 )"

                                If classe1 > classe2 Then StopDev("")

                                ' Each class pair runs its own query, which expects at most one
                                ' t10 row. The join on t1g supplies the label t1g.f1 that is
                                ' written before the two class names.
                                Rs = SqlSelect(db_med, sch, "t10.f0 = " & classe1 & " AND t10.f1 =" & classe2, "", "", "", "", 0, False)
                                If Rs.RecordCount > 1 Then StopDev("")
                                If Rs.RecordCount > 0 Then
                                    ValeurIntercation = ""
                                    CalculInteractionEntreMedicament = CalculInteractionEntreMedicament + 2 ^ Rs.Fields("t10.f2").Value
                                    ' From here on, FlgEcriture means the pair's header is still
                                    ' to be written. The header is written once, before the first
                                    ' class pair found for these two medicines, and then the flag
                                    ' is cleared.
                                    If FlgEcriture Then
                                        ValeurIntercation = ValeurIntercation & Ordonnance.Medicament(iMedicament).LibelleTraitement
                                        ValeurIntercation = ValeurIntercation & " <==> "
                                        ValeurIntercation = ValeurIntercation & Ordonnance.Medicament(i).LibelleTraitement
                                        ValeurIntercation = ValeurIntercation & "   ( Date Maj: " & VB6.Format(Rs.Fields("t10.fc").Value, "dd/mm/yyyy") & " )"
                                        ValeurIntercation = ValeurIntercation & CrLf
                                        FlgEcriture = False
                                    End If

                                    ValeurIntercation = ValeurIntercation & ("    - " + Rs.Fields("t1g.f1").Value + ": ")
                                    ValeurIntercation = ValeurIntercation & Ordonnance.Medicament(iMedicament).ClasseInteraction(k).LibelleClasse
                                    ValeurIntercation = ValeurIntercation & " + "
                                    ValeurIntercation = ValeurIntercation & Ordonnance.Medicament(i).ClasseInteraction(j).LibelleClasse
                                    ValeurIntercation = ValeurIntercation & CrLf

                                    Dim ocr As String = ValeurIntercation
                                    ' The stored text t10.f5 is decompressed, converted by
                                    ' ConvSgmlTxt, laid out by MiseEnFormeChaine, and indented six
                                    ' spaces under the class line.
                                    Dim text As String = DeCompresseChaine(Rs.Fields("t10.f5").Value)
                                    ValeurIntercation = ocr & "      " & StringUtil.MiseEnFormeChaine(ConvSgmlTxt(text, 150, 13), 6) & CrLf
                                    ValeurIntercation = ValeurIntercation & CrLf

                                    Ordonnance.Medicament(i).Interaction_Renamed(0) = Ordonnance.Medicament(i).Interaction_Renamed(0) + 1
                                    Ordonnance.Medicament(iMedicament).Interaction_Renamed(0) = Ordonnance.Medicament(iMedicament).Interaction_Renamed(0) + 1

                                    Ordonnance.Medicament(iMedicament).LibelleInteraction(0) = Ordonnance.Medicament(iMedicament).LibelleInteraction(0) & ValeurIntercation
                                End If
                                Rs.Close()
                                Rs = Nothing
                            End If
                        Next
                    End If
                Next
                ' FlgEcriture entered this block True, so it is False here only if at least one
                ' interaction was written for the pair. In that case the abstract reference line
                ' closes the pair's text.
                If Not FlgEcriture Then
                    Ordonnance.Medicament(iMedicament).LibelleInteraction(0) = Ordonnance.Medicament(iMedicament).LibelleInteraction(0) & "      Détails dans les Abstracts (" & Ordonnance.Medicament(iMedicament).CodeSpecialiteGlobalPourAbstract & " - " & Ordonnance.Medicament(i).CodeSpecialiteGlobalPourAbstract & " - " & 0 & ")" & CrLf & CrLf
                End If
            End If

        Next

    End Function

    Public Function Log10(ByRef x As Double) As Double

        ' System.Math.Log gives negative infinity for 0 and NaN for negative x, and the ratio
        ' keeps those values.
        Log10 = System.Math.Log(x) / System.Math.Log(10)

    End Function

    ''' <summary>
    ''' Returns True when the prescription belongs to the current doctor or is not yet saved
    ''' (NumOrdo 1 or less). Otherwise the result depends on the doctor's number and on preferences
    ''' 25 and 26.
    ''' </summary>
    Public Function CtrlMedecin(ByRef Ordonnance As TypeOrdonnance) As Boolean

        CtrlMedecin = True
        If Ordonnance.NumMedecin = Medecin.NumMedecin Or Ordonnance.NumOrdo <= 1 Then Exit Function

        ' A nonzero remainder counts as True. Doctor 305 (remainder 5) is refused if preference 25
        ' or 26 is set, while doctor 300 (remainder 0) is refused only by preference 26.
        If Medecin.NumMedecin Mod 100 Then
            If bpref(25) Or bpref(26) Then
                CtrlMedecin = False
            End If
        Else
            If bpref(26) Then
                CtrlMedecin = False
            End If
        End If

    End Function

    ''' <summary>
    ''' Thread body started by InitOrdonnanceTraitement. It touches the form only through
    ''' ChargeOrdoSync.Invoke, and it reads the patient in scope outside InitOrdonnanceTraitement,
    ''' not that method's patient argument.
    ''' </summary>
    Public Sub chargeAnciennesOrdonnancesTraitement()
        Dim Rs As DAO.Recordset
        Dim Ord As TypeOrdonnance
        Dim i As Short
        Dim FlgVersion8 As Boolean
        Try
            Dim traitementchargerseulementenmois As String = LectureFichierIni("Ordonnance", "traitementchargerseulementenmois", "24", Nothing)
            ' Only prescriptions newer than the configured number of months (24 by default) are
            ' loaded. A non-numeric setting gives Val 0, which moves the limit to now.
            Dim dateminimum As Date = DateAdd("m", -(1 * Val(traitementchargerseulementenmois)), Now())

            Rs = SqlSelect(db_docu, "docu_data", "Classe = 12" & " AND num_patient = " & patient.NumPatient, "", "", "", "", 0, False)
            Try
                For i = 0 To Rs.RecordCount - 1
                    ' Progress is reported with the 1-based position and the total before the date
                    ' filter, so skipped records still advance it.
                    ChargeOrdoSync.Invoke(mOrdoTraitment_callback, i + 1, Rs.RecordCount)
                    If Rs.Fields("date").Value > dateminimum Then
                        ' FlgVersion8 is True when the record is less than 365 days older than
                        ' sDateJour or has num_consult 0. A 400-day-old record with a consultation
                        ' gives False.
                        FlgVersion8 = (DateTime.FromOADate(CDate(sDateJour).ToOADate - CDate(Rs.Fields("date").Value).ToOADate) < DateTime.FromOADate(365)) Or (Rs.Fields("num_consult").Value = 0)
                        If Left(DeCompresseChaine(Rs.Fields("texte").Value), 1) = "¤" Then
                        End If
                        MajOrdoVersion8(Rs, FlgVersion8)
                        Ord = TransfertOrdonnanceBaseMemoire(Rs.Fields("num").Value, patient)
                        CompacteAvecOrdonnanceTraitement(Ord)
                    End If
                    If Rs.EOF Then
                    End If
                    Rs.MoveNext()
                Next i
            Catch ex As Exception
                ' As when the loop runs on the form's thread, a failure shows its message (on the
                ' form's thread) and the records after it stay unloaded; an abort shows nothing.
                If Not TypeOf ex Is ThreadAbortException Then ChargeOrdoSync.Invoke(New MethodInvoker(Sub() MsgBox(ex.Message, MsgBoxStyle.Exclamation, "InitOrdonnanceTraitement")))
            End Try
            ' Closing and the completion callback run even after a failure in the loop; any error
            ' raised here is ignored.
            Try
                Rs.Close()
                Rs = Nothing
                ChargeOrdoSync.Invoke(mOrdoTraitment_Retour_callback)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            System.Console.Write(ex.Message)
            ' A ThreadAbortException is raised again at the end of each catch. An abort during the
            ' loop therefore skips the closing block and lands here, where no completion callback
            ' is invoked.
            If Not TypeOf ex Is ThreadAbortException Then
                Try
                    ChargeOrdoSync.Invoke(mOrdoTraitment_Retour_callback)
                Catch
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Resets the treatment and loads the patient's recent prescriptions into it: in the background
    ''' when VidalLibrary is set, inline otherwise. In the background case, the cursor and status
    ''' text are restored at the end while loading is still running.
    ''' </summary>
    Public Sub InitOrdonnanceTraitement(ByRef f As Object, ByRef OrdonnanceTraitement As TypeOrdonnance, ByRef patient As TypePatient, ByRef FlgToutesLesAlertes As Boolean)
        Dim Rs As DAO.Recordset
        Dim ord As TypeOrdonnance
        Dim i As Short
        Dim FlgVersion8 As Boolean
        Dim FormCurs As System.Windows.Forms.Cursor

        FormCurs = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        FrmMdi.comm.Text = "Recherche Traitement du Patient..." : FrmMdi.comm.Refresh()

        ' A previous background load that is still alive is aborted, with a short wait,
        ' before the treatment is reset.
        If Not thrChargeOrdo Is Nothing Then
            If thrChargeOrdo.IsAlive Then
                thrChargeOrdo.Abort()
                Thread.Sleep(200)
            End If
        End If

        OrdonnanceTraitement = RazOrdonnance()
        OrdonnanceTraitement.FlgToutesLesAlertes = FlgToutesLesAlertes

        If VidalLibrary Then
            f.BEnregistrer.Enabled = False
            f.BImprimer.Enabled = False
            f.BImprimerSansConsentement.Enabled = False
            ' The callbacks and ChargeOrdoSync are all set before Start, since the thread invokes
            ' them from its first record. The save and print buttons stay disabled in the
            ' meantime.
            thrChargeOrdo = New System.Threading.Thread(AddressOf chargeAnciennesOrdonnancesTraitement)
            mOrdoTraitment_callback = AddressOf f.ChargeOrdoTraitement
            mOrdoTraitment_Retour_callback = AddressOf f.ProgressMajFinished
            f.ProgressMaj.visible = True

            ChargeOrdoSync = f

            thrChargeOrdo.Start()
        Else
            Dim traitementchargerseulementenmois As String = LectureFichierIni("Ordonnance", "traitementchargerseulementenmois", "24", Nothing)
            Dim dateminimum As Date = DateAdd("m", -(1 * Val(traitementchargerseulementenmois)), Now())

            Rs = SqlSelect(db_docu, "docu_data", "Classe = 12" & " AND num_patient = " & patient.NumPatient, "", "", "", "", 0, False)
            ' The inline branch uses the patient parameter and writes progress directly to the
            ' form's controls.
            CType(f, FrmOrdonnance).TOrdoEnV8.text = "Recherche Traitement du Patient ( " & Rs.RecordCount & " Ordonnances ) . . . ."
            CType(f, FrmOrdonnance).TOrdoEnV8.Visible = True : f.Refresh()

            Try
                For i = 0 To Rs.RecordCount - 1
                    f.TMessage.text = "Teltarex analyse les ordonnances du patient . . . ." & i + 1 & " / " & Rs.RecordCount
                    If Rs.Fields("date").Value > dateminimum Then
                        FlgVersion8 = (DateTime.FromOADate(CDate(sDateJour).ToOADate - CDate(Rs.Fields("date").Value).ToOADate) < DateTime.FromOADate(365)) Or (Rs.Fields("num_consult").Value = 0)
                        ' A decompressed text beginning with ¤ shows the version 8 conversion
                        ' message before MajOrdoVersion8 runs.
                        If Left(DeCompresseChaine(Rs.Fields("texte").Value), 1) = "¤" Then
                            CType(f, FrmOrdonnance).TOrdoEnV8.text = "Passage des Ordonnances en Version 8 . . . ." : CType(f, FrmOrdonnance).TOrdoEnV8.Visible = True : f.Refresh()
                        End If
                        MajOrdoVersion8(Rs, FlgVersion8)
                        ord = TransfertOrdonnanceBaseMemoire(Rs.Fields("num").Value, patient)
                        CompacteAvecOrdonnanceTraitement(ord)
                    End If
                    If Rs.EOF Then
                    End If
                    Rs.MoveNext()
                Next i
            Catch ex As Exception
                ' A failure ends the loop, so later records stay unloaded, but the recordset is
                ' still closed below.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, "InitOrdonnanceTraitement")
            End Try
            Rs.Close()
            Rs = Nothing
        End If
        CType(f, FrmOrdonnance).TOrdoEnV8.Visible = False : f.Refresh()
        FrmMdi.comm.Text = "" : FrmMdi.comm.Refresh()
        Windows.Forms.Cursor.Current = FormCurs
    End Sub

    ''' <summary>
    ''' Looks up a unit by its number, adds it to the medicine through AjouteUniteQuantiteParUnite
    ''' with the same header flag, and returns the unit.
    ''' </summary>
    Public Function AjouteUniteQuantiteParNum(ByVal NumUnite As Object, _
                                            ByRef Medicament As TypeMedicament, _
                                            Optional ByVal FlgEnTete As Boolean = False) As TypeUnite
        Dim Unite As TypeUnite
        Unite = interface_vidal.LectureUniteParNum(NumUnite)
        AjouteUniteQuantiteParUnite(Unite, Medicament, FlgEnTete)
        AjouteUniteQuantiteParNum = Unite

    End Function

    ''' <summary>
    ''' Same steps as AjouteUniteQuantiteParNum, with the unit looked up by its label.
    ''' </summary>
    Public Function AjouteUniteQuantiteParLibelle(ByVal LibelleUnite As String, _
                                            ByRef Medicament As TypeMedicament, _
                                            Optional ByVal FlgEnTete As Boolean = False) As TypeUnite
        Dim Unite As TypeUnite

        Unite = interface_vidal.LectureUniteParLibelle(LibelleUnite)
        AjouteUniteQuantiteParUnite(Unite, Medicament, FlgEnTete)
        AjouteUniteQuantiteParLibelle = Unite

    End Function

    ''' <summary>
    ''' Returns True only for a saved prescription (NumOrdo above 1) whose stored copy has the same
    ''' number of medicines, with the same NumMed in the same order. Any other case, or an error,
    ''' returns False.
    ''' </summary>
    Public Function ControleMedicamentsOrdo(ByRef Ordonnance As TypeOrdonnance) As Boolean
        On Error GoTo L0
        Dim iMedicament As Short

        ControleMedicamentsOrdo = False

        If Ordonnance.NumOrdo > 1 Then
            '--- Ordonnance déjà enregistrée
            Dim OrdoMem As TypeOrdonnance
            OrdoMem = TransfertOrdonnanceBaseMemoire(Ordonnance.NumOrdo, patient)
            If Ordonnance.NbMedicament = OrdoMem.NbMedicament Then
                '--- On compare les numéros des médicaments
                For iMedicament = 0 To Ordonnance.NbMedicament - 1
                    ' Pour éviter les messages inutiles si on ajoute un commentaire à une ordo déjà enregistrée et notifiée
                    If Ordonnance.Medicament(iMedicament).NumMed <> OrdoMem.Medicament(iMedicament).NumMed Then
                        Exit For
                    End If
                Next
                ' When no difference stops the loop, the For counter ends one past the last index,
                ' so this tests for a full match. With no medicines at all, the loop is skipped
                ' and the result is True.
                If iMedicament >= Ordonnance.NbMedicament Then
                    '--- C'est la même liste de médicaments
                    ControleMedicamentsOrdo = True
                    Exit Function
                End If
            End If
        End If
        Exit Function

L0:
        ' An error shows its number and description and leaves the result False.
        MsgBox(CStr(Err.Number) & " : " & Err.Description, MsgBoxStyle.Exclamation, "ControleMedicamentsOrdo")
    End Function

End Module
