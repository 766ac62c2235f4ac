' Upgrades the application's Access databases (drug, patient, common, local, consultation,
' document and variable bases) to the current software version through DAO, and holds the one-off
' data migrations used along the way. maj_version drives the sequence: it closes the open bases,
' adds fields and indexes, normalises each base's version table with CorrectionVersion, then in
' the version 8 branch converts each base and records the new major and sub-version through
' ChangementVersion and AjouteSousVersionBase. LectureVersion reads a version table as first row
' for the major version and date, and last row for the sub-version, so every appended row becomes
' the current sub-version. One-time steps are guarded by ini flags that are written once the step
' has run. The FSE and DRE helpers work on db_pat and recordsets declared outside this module and
' report progress through the step counter of affiche_etape_maj. The prescription-number helpers
' share db_corr, the TabNumMedi arrays and sNumDocuTraite.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.BaseUtil

Module basMajVersion
    ''' <summary>
    ''' Denominator of the "Etape n / 20" label written by affiche_etape_maj; it is a fixed value
    ''' and is not compared with the number of steps actually run.
    ''' </summary>
    Public Const nb_etapemaj140 As Short = 20
    ''' <summary>
    ''' Read by rempli_Tab_NumMedi, ctrl_ordo and lecDocuTraite through raw SQL; none of them opens
    ''' it, so it must already be open when they run.
    ''' </summary>
    Private db_corr As DAO.Database
    ''' <summary>
    ''' Cleared at the start of the version 8 branch of maj_version.
    ''' </summary>
    Private warning_structure As String
    ''' <summary>
    ''' Only affiche_etape_maj changes this counter in this module, and nothing here resets it, so
    ''' the step numbers keep running across calls.
    ''' </summary>
    Public iCptEtape As Short
    ''' <summary>
    ''' Parallel with TabNumMedi: index k of both arrays holds one old and new medicament number
    ''' pair read from NumErr, and index 0 stays unused because rempli_Tab_NumMedi fills from 1.
    ''' </summary>
    Private TabNumMediOld() As Integer
    Private TabNumMedi() As Integer
    ''' <summary>
    ''' sNumDocuTraite is a list of document numbers, each wrapped in "¤" marks, rebuilt by
    ''' lecDocuTraite and searched with InStr by ctrl_ordo.
    ''' </summary>
    Private sDateMAJTeltarex, sNumDocuTraite As String

    Const sFlagBasePatTraite As String = "maj_ordo"

    ''' <summary>
    ''' One nomenclature row split into prestations; NbPrestationNgap says how many leading
    ''' Prestation slots are in use, and num is the nomen_base key used to write the row back or
    ''' delete it.
    ''' </summary>
    Public Structure TypeNomenclature
        Dim num As Integer
        Dim nom As String
        Dim NomPrestation As String
        Dim NumCodeQualificatif As Integer
        Dim NbPrestationNgap As Short
        ''' <summary>
        ''' VBFixedArray(10) gives bounds 0 to 10, eleven slots, but the field of a new structure is
        ''' Nothing until Initialize runs its ReDim, so Initialize must be called before any
        ''' Prestation(i) is read.
        ''' </summary>
        <VBFixedArray(10)> Dim Prestation() As TypePrestation
        Public Sub Initialize()
            ReDim Prestation(10)
        End Sub
    End Structure

    ''' <summary>
    ''' One prestation of a nomenclature; num is the key into ssv_prestation_base that
    ''' CtrlNomenclature compares, replaces or sets to 0, and the amounts are kept as strings.
    ''' </summary>
    Public Structure TypePrestation
        Dim num As Integer
        Dim NomCoeff As String
        Dim MontantHonoraire As String
        Dim Quantite As String
        Dim NbKm As String
        Dim DentTraitee As String
    End Structure

    Public Function CompNomenclatureCtrl(ByRef Nomenclature As TypeNomenclature) As String
        Return ""
    End Function

    ''' <summary>
    ''' Checks every non-CCAM nomen_base row of the local base against prestation names in the
    ''' working and reference common bases, replaces prestation numbers that no longer match, and
    ''' deletes rows left with no prestation. All three bases are opened here and closed at the end;
    ''' rows whose prestation name cannot be found once in the reference base are gathered into one
    ''' message shown after the scan.
    ''' </summary>
    Public Sub CtrlNomenclature(ByVal NomCompletBaseLoc As String, ByVal NomCompletBaseCom As String, ByVal NomCompletBaseComEtalon As String)
        Dim db_loc As DAO.Database = Nothing
        Dim db_com As DAO.Database = Nothing
        Dim db_comEtalon As DAO.Database = Nothing
        Dim rPres As DAO.Recordset = Nothing
        Dim rPresEtalon As DAO.Recordset = Nothing
        Dim rnom As DAO.Recordset = Nothing
        Dim i, j As Short
        Dim NomPres, NomNGAP, Prest, DetailNomenclature As String
        Dim sJournal As String

        Dim nomen As TypeNomenclature
        nomen.Initialize()
        Dim bnc As Boolean = False
        Dim bnl As Boolean = False
        Dim bnEa As Boolean = False
        ' The three flags are cleared before every open, so each base is opened with all options
        ' off whatever the previous call left in them; their order differs in the second call but
        ' all are False.
        OuvertureBase(db_loc, NomCompletBaseLoc, bnc, bnl, bnEa, "")
        bnEa = False : bnl = False : bnc = False
        OuvertureBase(db_com, NomCompletBaseCom, bnEa, bnl, bnc, "")
        bnc = False : bnl = False : bnEa = False
        OuvertureBase(db_comEtalon, NomCompletBaseComEtalon, bnc, bnl, bnEa, "")
        Dim sEnrErronne As String = ""
        ' Every nomen_base row is read; the walk uses MoveNext until EOF and only runs when
        ' RecordCount is above zero.
        rnom = basSQL.SqlSelect(db_loc, "nomen_base", "", "", "", "", "", 0, False)
        If rnom.RecordCount > 0 Then
            Do While Not rnom.EOF
                ' Rows flagged ccam are skipped entirely: no detail backfill, no renumbering and
                ' no deletion.
                If Not rnom.Fields("ccam").Value Then
                    nomen.num = rnom.Fields("num").Value
                    Prest = rnom.Fields("detail").Value
                    ' An empty detail is filled from DetailEuro and written back to nomen_base at
                    ' once, so later runs find it already set.
                    If Prest = "" Then
                        Prest = rnom.Fields("DetailEuro").Value
                        basSQL.SqlInit()
                        basSQL.SqlAjout("detail", Prest, False)
                        basSQL.SqlUpdate(db_loc, "nomen_base", "num = " & nomen.num, 0, False)
                    End If
                    DetailNomenclature = Prest
                    ' Replaces one separator per pass, every "|" first and then every "¤"; for
                    ' example "A|B¤C" becomes "A" & Sep1 & "B¤C" on the first pass, then "A" &
                    ' Sep1 & "B" & sep0 & "C", and the next pass finds neither mark and leaves the
                    ' loop.
                    Do
                        i = InStr(Prest, "|")
                        If (i > 0) Then
                            If (i > 1) Then
                                Prest = Mid(Prest, 1, (i - 1)) & Teleservices.StringUtil.Sep1 & Mid(Prest, i + 1)
                            Else
                                Prest = Teleservices.StringUtil.Sep1 & Mid(Prest, i + 1)
                            End If
                        Else
                            i = InStr(Prest, "¤")
                            If (i = 0) Then
                                Exit Do
                            Else
                                If (i > 1) Then
                                    Prest = Mid(Prest, 1, (i - 1)) & Teleservices.StringUtil.sep0 & Mid(Prest, i + 1)
                                Else
                                    Prest = Teleservices.StringUtil.sep0 & Mid(Prest, i + 1)
                                End If
                            End If
                        End If
                        ' Lets the interface repaint during long strings or many rows.
                        System.Windows.Forms.Application.DoEvents()
                    Loop
                    NomNGAP = CompNomenclatureCtrl(nomen)
                    ' When the converted detail differs from the text CompNomenclatureCtrl builds
                    ' from nomen, both strings go to the journal; bnEa is reused here as the flag
                    ' passed to AjouteJournal.
                    If Prest <> NomNGAP Then
                        sJournal = "CtrlNomanclature : " & CrLf & "   " & Prest & CrLf & "   " & NomNGAP & CrLf
                        bnEa = True
                        AjouteJournal(sJournal, bnEa)
                        sJournal = ""
                        Teleservices.fonctionsCommunes.StopDev(sJournal)
                    End If
                    Dim bModifie As Boolean = False
                    ' NomPres is consumed from the left, one prestation name per pass of the loop
                    ' below, so the order of the Prestation slots must match the order of the
                    ' names in nom.
                    NomPres = Trim(nomen.nom)
                    Dim PrestCCAM As String = ""
                    ' With NbPrestationNgap at 0 this loop does not run and the row only meets the
                    ' deletion test after it.
                    For i = 0 To nomen.NbPrestationNgap - 1
                        With nomen.Prestation(i)
                            Dim bOK As Boolean = False
                            Dim snom As String = ""
                            ' Libellé de la prestation dans la baseCom
                            rPres = basSQL.SqlSelect(db_com, "ssv_prestation_base", "num = " & .num, "", "", "", "", 0, False)
                            If rPres.RecordCount = 1 Then
                                snom = Trim(rPres.Fields("nom").Value)
                            End If
                            rPres.Close() : rPres = Nothing
                            ' Libellé de la prestation originelle......
                            rPresEtalon = basSQL.SqlSelect(db_comEtalon, "ssv_prestation_base", "num = " & .num, "", "", "", "", 0, False)
                            ' bOK means the number has exactly one row in both common bases and
                            ' both names agree after Trim.
                            If rPresEtalon.RecordCount = 1 Then
                                If Trim(rPresEtalon.Fields("nom").Value) = snom Then
                                    bOK = True
                                End If
                            End If
                            If bOK Then
                                ' Even with matching names, the prestation is only accepted when
                                ' nom actually begins with that name; otherwise the name is parsed
                                ' from the text instead.
                                If Trim(rPresEtalon.Fields("nom").Value) <> Left(NomPres, Len(Trim(rPresEtalon.Fields("nom").Value))) Then
                                    bOK = False
                                End If
                            End If
                            If bOK Then
                                ' The accepted name is cut off the front; for example nom
                                ' "CSN+MCG" with reference name "CS" leaves NomPres "N+MCG".
                                snom = Trim(rPresEtalon.Fields("nom").Value)
                                NomPres = Trim(Mid(NomPres, Len(rPresEtalon.Fields("nom").Value) + 1))
                                ' Only for the first prestation, a leading N, F or U after the
                                ' name is taken into PrestCCAM and dropped, so "N+MCG" becomes
                                ' "+MCG".
                                If i = 0 And Len(NomPres) > 0 Then
                                    NomNGAP = Left(UCase(NomPres), 1)
                                    If NomNGAP = "N" Or NomNGAP = "F" Or NomNGAP = "U" Then
                                        PrestCCAM = NomNGAP
                                        NomPres = Mid(NomPres, 2)
                                    End If
                                End If
                            Else
                                ' Fallback parse: the leading run of letters A to Z (checked on
                                ' the upper-cased text) is the name; "MCG2" stops at "2", giving
                                ' snom "MCG" and NomPres "2"; accented letters also end the run.
                                j = 1 : snom = ""
                                Do While j <= Len(NomPres)
                                    NomNGAP = Mid(UCase(NomPres), j, 1)
                                    If Asc(NomNGAP) < 65 Or Asc(NomNGAP) > 90 Then Exit Do
                                    j = j + 1
                                Loop
                                If j > 1 Then
                                    snom = Mid(NomPres, 1, (j - 1))
                                    NomPres = Mid(NomPres, j)
                                End If
                                ' For the first prestation a name longer than one letter ending in
                                ' N, F or U has that letter split off, so "CSN" gives PrestCCAM
                                ' "N" and snom "CS".
                                If i = 0 And Len(snom) > 1 Then
                                    NomNGAP = Right(UCase(snom), 1)
                                    If NomNGAP = "N" Or NomNGAP = "F" Or NomNGAP = "U" Then
                                        PrestCCAM = NomNGAP
                                        snom = Mid(snom, 1, Len(snom) - 1)
                                    End If
                                End If
                                ' Libellé de la prestation ( existe t'elle dans la nouvelle base ??? )
                                rPres = basSQL.SqlSelect(db_comEtalon, "ssv_prestation_base", "nom = '" & snom & "'", "", "", "", "", 0, False)
                                If rPres.RecordCount = 1 Then
                                    If .num <> rPres.Fields("num").Value Then
                                        .num = rPres.Fields("num").Value
                                        bModifie = True
                                    End If
                                Else
                                    .num = 0
                                    bModifie = True
                                    sEnrErronne = sEnrErronne & nomen.nom & CrLf
                                End If
                                rPres.Close()
                                rPres = Nothing
                            End If
                            ' rPresEtalon is closed only here, because both branches above still
                            ' read its nom field.
                            rPresEtalon.Close()
                            rPresEtalon = Nothing
                            'Testons la prestation d'après
                            Do While Len(NomPres)
                                NomNGAP = Mid(UCase(NomPres), 1, 1)
                                If Asc(NomNGAP) < 65 Or Asc(NomNGAP) > 90 Then
                                    If Len(NomPres) > 1 Then
                                        NomPres = Mid(NomPres, 2)
                                    Else
                                        NomPres = ""
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop
                        End With
                    Next
                    ' Only rows whose prestation numbers changed get their detail rebuilt by
                    ' CompNomenclatureCtrl and written back.
                    If bModifie Then
                        basSQL.SqlInit()
                        basSQL.SqlAjout("detail", CompNomenclatureCtrl(nomen), False)
                        basSQL.SqlUpdate(db_loc, "nomen_base", "num = " & nomen.num, 0, False)
                    End If
                    ' A row with no prestation is deleted unless its num is 4 or less, so those
                    ' low-numbered rows are kept even when empty.
                    If nomen.NbPrestationNgap = 0 And nomen.num > 4 Then
                        basSQL.SqlDelete(db_loc, "nomen_base", "num = " & nomen.num, 0)
                    End If
                End If
                rnom.MoveNext()
            Loop
            rnom.Close() : rnom = Nothing
        End If
        ' One message lists every nomenclature name collected during the scan, once per prestation
        ' that could not be matched.
        If sEnrErronne <> "" Then
            MsgBox("ATTENTION Controle des nomenclatures :" & CrLf & CrLf & "Vérifier les nomenclatures suivantes :" & CrLf & sEnrErronne)
        End If
        db_loc.Close() : db_loc = Nothing
        db_com.Close() : db_com = Nothing
        db_comEtalon.Close() : db_comEtalon = Nothing
    End Sub

    ''' <summary>
    ''' Adjusts ssv_specialite_prestation in db_com for four named specialties: links to CNP and MPC
    ''' are removed and links to CNPSY and MPC- are added when missing. Prestation and specialty
    ''' numbers are found by Seek on the nom index; a name not found leaves its number at 0, and
    ''' every delete or insert involving a 0 number is skipped.
    ''' </summary>
    Public Sub MajCNPetMPC()
        Dim rPres As DAO.Recordset = Nothing
        Dim iCode As Short
        Dim iIdCNP, iIdMPC, iIdMPCm, iIdCNPsy As Integer
        ' New Integer(3) gives indexes 0 to 3, one per specialty sought below; a specialty not
        ' found stays 0 and the loop skips it.
        Dim iSpe() As Integer = New Integer(3) {}
        OuvertureTable(db_com, rPres, "ssv_prestation_base", 0, False, "")
        ' DAO Seek only works on a table-type recordset with a current index, so Index is set
        ' before each series of Seek calls.
        rPres.Index = "nom"
        rPres.Seek("=", "CNP")
        If Not (rPres.NoMatch) Then iIdCNP = rPres.Fields("num").Value
        rPres.Seek("=", "CNPSY")
        If Not (rPres.NoMatch) Then iIdCNPsy = rPres.Fields("num").Value
        rPres.Seek("=", "MPC")
        If Not (rPres.NoMatch) Then iIdMPC = rPres.Fields("num").Value
        rPres.Seek("=", "MPC-")
        If Not (rPres.NoMatch) Then iIdMPCm = rPres.Fields("num").Value
        ' An index on nom is added first so the specialty table can be searched by name with Seek
        ' in the same way.
        AjouteIndex(db_com, "ssv_specialite_base", "nom", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        OuvertureTable(db_com, rPres, "ssv_specialite_base", 0, False, "")
        rPres.Index = "nom"
        rPres.Seek("=", "Neurologie")
        If Not (rPres.NoMatch) Then iSpe(0) = rPres.Fields("num").Value
        rPres.Seek("=", "Neuro-psychiatrie")
        If Not (rPres.NoMatch) Then iSpe(1) = rPres.Fields("num").Value
        rPres.Seek("=", "Psychiatrie")
        If Not (rPres.NoMatch) Then iSpe(2) = rPres.Fields("num").Value
        rPres.Seek("=", "Psychiatrie de l'enfant et de l'adolescent")
        If Not (rPres.NoMatch) Then iSpe(3) = rPres.Fields("num").Value
        OuvertureTable(db_com, rPres, "ssv_specialite_prestation", 0, False, "")
        ' The compound index lets one Seek test a specialty and prestation pair; for example
        ' iSpe(2) = 7 and iIdCNP = 30 lands on the row linking 7 to 30 if it exists.
        rPres.Index = "num_specialite-num_prestation"
        For iCode = 0 To UBound(iSpe)
            If iSpe(iCode) > 0 Then
                rPres.Seek("=", iSpe(iCode), iIdCNP)
                If Not (rPres.NoMatch) And iIdCNP > 0 Then DeleteEnr(rPres, Nothing, Nothing)
                rPres.Seek("=", iSpe(iCode), iIdMPC)
                If Not (rPres.NoMatch) And iIdMPC > 0 Then DeleteEnr(rPres, Nothing, Nothing)
                rPres.Seek("=", iSpe(iCode), iIdCNPsy)
                ' Inserts only happen on NoMatch, so running the routine again does not add
                ' duplicate links.
                If rPres.NoMatch And iIdCNPsy > 0 Then
                    AddNewEnr(rPres, 0)
                    rPres.Fields("num_specialite").Value = iSpe(iCode)
                    rPres.Fields("num_prestation").Value = iIdCNPsy
                    UpdateEnr(rPres, False)
                End If
                rPres.Seek("=", iSpe(iCode), iIdMPCm)
                If rPres.NoMatch And iIdMPCm > 0 Then
                    AddNewEnr(rPres, 0)
                    rPres.Fields("num_specialite").Value = iSpe(iCode)
                    rPres.Fields("num_prestation").Value = iIdMPCm
                    UpdateEnr(rPres, False)
                End If
            End If
        Next
        rPres.Close() : rPres = Nothing
    End Sub

    ''' <summary>
    ''' Rewrites fClasseSemp in the drug base: "0" becomes "1" in t00 and in t4b, and in t4b an
    ''' empty value is filled from f7. Each table first gets an index on fClasseSemp, and the base
    ''' is opened and closed here.
    ''' </summary>
    Public Sub ModifChampFClasseSemp(ByRef NomCompletBaseMed As String)
        Dim rMed As DAO.Recordset
        Dim lCpt As Long
        Dim db_med As DAO.Database = Nothing
        OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        AjouteIndex(db_med, "t00", "fClasseSemp", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        rMed = basSQL.SqlSelect(db_med, "t00", "fclassesemp = '0'", "", "", "", "", 0, False)
        ' Runs rMed.RecordCount times, moving with MoveNext; each change is a separate SQL update
        ' keyed on the row's num.
        For lCpt = 0 To rMed.RecordCount - 1
            basSQL.SqlInit()
            basSQL.SqlAjout("fClasseSemp", "1", False)
            basSQL.SqlUpdate(db_med, "t00", "num = " & rMed.Fields("num").Value, 0, False)
            rMed.MoveNext()
        Next
        rMed.Close() : rMed = Nothing
        ' controle
        rMed = basSQL.SqlSelect(db_med, "t00", "fclassesemp = ''", "", "", "", "", 0, False)
        If rMed.RecordCount <> 0 Then
            Teleservices.fonctionsCommunes.StopDev("")
        End If
        AjouteIndex(db_med, "t4b", "fClasseSemp", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        rMed.Close() : rMed = Nothing
        rMed = basSQL.SqlSelect(db_med, "t4b", "fclassesemp = '0'", "", "", "", "", 0, False)
        For lCpt = 0 To rMed.RecordCount - 1
            basSQL.SqlInit()
            basSQL.SqlAjout("fClasseSemp", "1", False)
            basSQL.SqlUpdate(db_med, "t4b", "num = " & rMed.Fields("num").Value, 0, False)
            rMed.MoveNext()
        Next
        rMed.Close() : rMed = Nothing
        rMed = basSQL.SqlSelect(db_med, "t4b", "fclassesemp = ''", "", "", "", "", 0, False)
        For lCpt = 0 To rMed.RecordCount - 1
            basSQL.SqlInit()
            ' RemplaceNull receives f7 with "1" as the alternative value, and its result becomes
            ' the new fClasseSemp of the row.
            basSQL.SqlAjout("fClasseSemp", RemplaceNull(rMed.Fields("f7").Value, "1"), False)
            basSQL.SqlUpdate(db_med, "t4b", "num = " & rMed.Fields("num").Value, 0, False)
            rMed.MoveNext()
        Next
        db_med.Close() : db_med = Nothing
    End Sub

    ''' <summary>
    ''' Compares a base with its reference copy in RepertoireEtalon and calls StructureBase on it
    ''' when the date stored in its version table and the reference file's modification time are
    ''' more than one day apart. Nothing happens when either file is absent.
    ''' </summary>
    Public Sub TestModifBaseEtalon(ByRef NomCompletBase As String)
        Dim sNomBase As String
        Dim VersionBase As Short
        Dim DateFichierEtalon As Date
        If TestPresenceFichier(NomCompletBase, "", Nothing) Then
            ' Backslashes become slashes before GetFileName, and any name containing baseloc, in
            ' any case, is mapped to baseloc.mdb, so every local base is compared with the single
            ' reference baseloc.mdb.
            sNomBase = IO.Path.GetFileName(Replace(NomCompletBase, "\", "/"))
            If InStr(sNomBase, "baseloc", CompareMethod.Text) > 0 Then
                sNomBase = "baseloc.mdb"
            End If
            If TestPresenceFichier(RepertoireEtalon & sNomBase, "", Nothing) Then
                LectureVersion(NomCompletBase, VersionBase, 0, "", DateFichierEtalon)
                ' Dates are compared as OLE day numbers; for example a stored 45000.2 against a
                ' file time of 45001.5 differs by 1.3 days, which is above 1 and triggers
                ' StructureBase, while 0.9 does not.
                If Math.Abs(DateFichierEtalon.ToOADate - FileDateTime(RepertoireEtalon & sNomBase).ToOADate) > 1 Then
                    StructureBase(NomCompletBase, RepertoireEtalon & sNomBase, "", True, "", Nothing, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole upgrade; TMessage is any object with a text property used for progress, and
    ''' its text on entry is kept as the prefix of every message. Each base is first brought to the
    ''' major version, then to the sub-version, then checked against its reference copy. Only the
    ''' version 8 branch does per-base work; for any other Version_soft only the common preparation
    ''' and the final ini write run.
    ''' </summary>
    Public Function maj_version(Optional ByRef TMessage As Object = Nothing) As Boolean
        Dim db_med As DAO.Database = Nothing
        Dim AncienNumero As Integer
        Dim NV, NSV, iEtape, i As Short
        Dim bModifie As Boolean
        Dim lCpt As Integer
        Dim smessage As String = ""
        ' TMessage is late-bound, so reading its text is guarded; an object without that property
        ' just leaves the prefix empty.
        On Error Resume Next
        If Not TMessage Is Nothing Then smessage = TMessage.text
        On Error GoTo 0
        MajTMessage(TMessage, smessage & " - Mise à jour d'Teltarex avec une nouvelle version . . . .")
        Cursor.Current = Cursors.WaitCursor
        ' The bases are closed first because the steps below open them by path and change their
        ' structure.
        FermerBasesTeltarex()
        ' A cache field is added to five tables of the drug base and two memo fields to
        ' patient_data before any version check.
        AjouteChamp_NomBase(NomCompletBaseMed, "t00", f_cache, 1, Nothing, False)
        AjouteChamp_NomBase(NomCompletBaseMed, "t4b", f_cache, 1, Nothing, False)
        AjouteChamp_NomBase(NomCompletBaseMed, "t0g", f_cache, 1, Nothing, False)
        AjouteChamp_NomBase(NomCompletBaseMed, "t0h", f_cache, 1, Nothing, False)
        AjouteChamp_NomBase(NomCompletBaseMed, "t0i", f_cache, 1, Nothing, False)
        AjouteChamp_NomBase(NomCompletBasePat, "patient_data", "Pathologie", 12, Nothing, "")
        AjouteChamp_NomBase(NomCompletBasePat, "patient_data", "Allergie", 12, Nothing, "")
        ' When the old num_conv1 index exists it is replaced by an index on num_patient, and
        ' FlgInitVersionBaseEtalon is set back to False so that the reference dates below are
        ' refreshed again on this run.
        If TestPresenceIndex_NomBase(NomCompletBasePat, "mutuelle_data", "num_conv1", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing) Then
            'Pas de raison de créer un index sur num_conv1 et de numpatient qui sont les deux de la table mutuelles
            'car un patient peux avoir 1 ou 2 mutuelle
            SupprimeIndex_NomBase(NomCompletBasePat, "mutuelle_data", "num_conv1")
            AjouteIndex_NomBase(NomCompletBasePat, "mutuelle_data", "num_patient", False, "Num_patient", Nothing, Nothing, Nothing, Nothing, Nothing)
            EcritureFichierIni(False, "init", "FlgInitVersionBaseEtalon", Nothing)
        End If

        MajTMessage(TMessage, smessage & " - Mise à jour d'Teltarex avec une nouvelle version - correction numéro de version")
        ' Each base's version table is normalised before its version is read further down.
        CorrectionVersion(NomCompletBasePat)
        CorrectionVersion(NomCompletBaseConsult)
        CorrectionVersion(NomCompletBaseDocu)
        CorrectionVersion(NomCompletBaseVar)
        CorrectionVersion(NomCompletBaseCom)
        CorrectionVersion(NomCompletBaseLoc)

        If Version_soft = 8 Then
            MajTMessage(TMessage, smessage & " - Mise à jour Version 8")
            warning_structure = ""
            'on remet à jour les dates des tables de version de la base patients, consult et var .... avec la date des bases patient.... ect
            'inutile lors de la MAJ de la base soft !!!
            If Not LecIniBool("init", "FlgInitVersionBaseEtalon", False, Nothing) Then
                MajDateTableVersion(NomCompletBasePat, FileDateTime(RepertoireEtalon & "basepat.mdb"))
                MajDateTableVersion(NomCompletBaseDocu, FileDateTime(RepertoireEtalon & "basedocu.mdb"))
                MajDateTableVersion(NomCompletBaseConsult, FileDateTime(RepertoireEtalon & "baseconsult.mdb"))
                MajDateTableVersion(NomCompletBaseVar, FileDateTime(RepertoireEtalon & "basevar.mdb"))
                EcritureFichierIni(True, "init", "FlgInitVersionBaseEtalon", Nothing)
            End If
            ' Copies the ordonnance positions from keys with a space ("X 1", "Y 1") to keys
            ' without ("X1", "Y1") for indexes 1 to 4, once.
            If Not LecIniBool("Ordonnance", "FlgMajXY", False, Nothing) Then
                For i = 1 To 4
                    AncienNumero = LecIniVal("ordonnance", "X " & i, Nothing, Nothing)
                    EcritureFichierIni(AncienNumero, "ordonnance", "X" & i, Nothing)
                    AncienNumero = LecIniVal("ordonnance", "Y " & i, Nothing, Nothing)
                    EcritureFichierIni(AncienNumero, "ordonnance", "Y" & i, Nothing)
                Next
                EcritureFichierIni(True, "ordonnance", "FlgMajXY", Nothing)
            End If
            If Not LecIniBool("Ordonnance_ald", "FlgMajXY", False, Nothing) Then
                ' The ALD prescription uses indexes 5 to 8 for the same key copy.
                For i = 5 To 8
                    AncienNumero = LecIniVal("ordonnance_ald", "X " & i, Nothing, Nothing)
                    EcritureFichierIni(AncienNumero, "ordonnance_ald", "X" & i, Nothing)
                    AncienNumero = LecIniVal("ordonnance_ald", "Y " & i, Nothing, Nothing)
                    EcritureFichierIni(AncienNumero, "ordonnance_ald", "Y" & i, Nothing)
                Next
                EcritureFichierIni(True, "ordonnance_ald", "FlgMajXY", Nothing)
            End If

            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "Maj Cache dans Bases Etalon")
            'on met à jour le cache
            MajCacheDansBase(RepertoireEtalon & "basecom.mdb", TbNumMedecin, True, "")

            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "Maj Cache dans Bases Teltarex")
            MajCacheDansBase(RepertoireAltybaseServeur & "basecom.mdb", TbNumMedecin, True, "")

            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "Maj Cache dans BaseSemp = " & NomCompletBaseMed)
            MajCacheDansBase(NomCompletBaseMed, TbNumMedecin, True, "")

            ' Without the cor table the drug base cannot be converted, so the program is ended
            ' after the message.
            If Not TestPresenceTable_NomBase(NomCompletBaseMed, "cor") Then
                MsgBox("La base médicament n'est pas compatible avec cette version", MsgBoxStyle.Critical)
                communTeltarex.FinPgm()
            End If
            If Not TestPresenceChamp_NomBase(NomCompletBaseMed, "PosoUnite", "CoeffUnitePoso", Nothing, Nothing) Then
                AjouteChamp_NomBase(NomCompletBaseMed, "PosoUnite", "CoeffUnitePoso", 7, Nothing, 0)
            End If
            ModifChampFClasseSemp(NomCompletBaseMed)

            ' Common pattern for each base: an older major version goes through ChangementVersion
            ' and is read again; then a lower sub-version gets one new row. For example, with
            ' software 8.2 a base at 7.3 is rewritten to 8 with sub-version 2 and needs nothing
            ' more, while a base at 8.1 only receives a row carrying 2.
            LectureVersion(NomCompletBaseMed, NV, NSV, "", Nothing)
            If NV < Version_soft Then
                ChangementVersion(NomCompletBaseMed)
                LectureVersion(NomCompletBaseMed, NV, NSV, "", Nothing)
            End If
            If NV = Version_soft And NSV < Sous_Version_soft Then
                For iEtape = NSV + 1 To Sous_Version_soft
                Next
                ' The appended row carries Sous_Version_soft, which LectureVersion reads back as
                ' the last row.
                AjouteSousVersionBase(NomCompletBaseMed, Sous_Version_soft)
            End If

            MajTMessage(TMessage, smessage & "Mise à jour Version 8 : BasePat = " & NomCompletBasePat)
            LectureVersion(NomCompletBasePat, NV, NSV, "", Nothing)
            If NV < Version_soft Then
                ChangementVersion(NomCompletBasePat)
                LectureVersion(NomCompletBasePat, NV, NSV, "", Nothing)
            End If
            If NV = Version_soft And NSV < Sous_Version_soft Then
                For iEtape = NSV + 1 To Sous_Version_soft
                Next
                AjouteSousVersionBase(NomCompletBasePat, Sous_Version_soft)
            End If

            ' The reference comparison runs after versioning so the date it reads is the one just
            ' written.
            TestModifBaseEtalon(NomCompletBasePat)

            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "BaseCom = " & NomCompletBaseCom)
            ' bModifie is True only when both new fields already exist; an older major version or
            ' either missing field leads to the full conversion of the common base.
            bModifie = TestPresenceChamp_NomBase(NomCompletBaseCom, "med_bis_base", "NumMed", Nothing, Nothing) And TestPresenceChamp_NomBase(NomCompletBaseCom, "ant_variable", "Numt4n", Nothing, Nothing)
            LectureVersion(NomCompletBaseCom, NV, NSV, "", Nothing)
            If NV < Version_soft Or Not bModifie Then
                ' Converts med_bis_base, forces the transfer of the extra medicaments into the
                ' drug base and converts antecedents before the version is written, then compacts
                ' the base.
                BBasFrmOrdonnance.MajV8MedBis()
                MajMedBis(True)
                BBasFrmOrdonnance.MajV8Antecedent()
                ChangementVersion(NomCompletBaseCom)
                LectureVersion(NomCompletBaseCom, NV, NSV, "", Nothing)
                CompacteBase(NomCompletBaseCom, Nothing)
            End If
            If NV = Version_soft And NSV < Sous_Version_soft Then
                For iEtape = NSV + 1 To Sous_Version_soft
                Next
                AjouteSousVersionBase(NomCompletBaseCom, Sous_Version_soft)
            End If
            ' Second check: if the conversion did not add the fields, the matching conversions run
            ' again whatever the version says.
            If Not TestPresenceChamp_NomBase(NomCompletBaseCom, "med_bis_base", "NumMed", Nothing, Nothing) Then
                BBasFrmOrdonnance.MajV8MedBis()
                MajMedBis(True)
            End If
            If Not TestPresenceChamp_NomBase(NomCompletBaseCom, "ant_variable", "numt4n", Nothing, Nothing) Then BBasFrmOrdonnance.MajV8Antecedent()
            ' The nomenclature check runs once and is then flagged in the ini file.
            If Not LecIniBool("init", "FlgCtrlNomenclature", 0, Nothing) Then
                CtrlNomenclature(NomCompletBaseLoc, NomCompletBaseCom, NomCompletBaseComEtalon)
                EcritureFichierIni(True, "init", "FlgCtrlNomenclature", Nothing)
            End If

            TestModifBaseEtalon(NomCompletBaseCom)

            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "BaseLoc = " & NomCompletBaseLoc)
            LectureVersion(NomCompletBaseLoc, NV, NSV, "", Nothing)
            ' The local base gets its posology, cache and treating-doctor conversions before the
            ' version change, then is compacted.
            If NV < Version_soft Then
                BBasFrmOrdonnance.MajV8MedPosologie(NomCompletBaseLoc)
                MajV8VarCache(NomCompletBaseLoc)
                BBasFrmOrdonnance.MajV8MedCache(NomCompletBaseLoc)
                MajCacheBasemedEtBaseloc(True)
                BBasFrmOrdonnance.MajV8Traitant(NomCompletBaseLoc)
                ChangementVersion(NomCompletBaseLoc)
                LectureVersion(NomCompletBaseLoc, NV, NSV, "", Nothing)
                CompacteBase(NomCompletBaseLoc, Nothing)
            End If
            If NV = Version_soft And NSV < Sous_Version_soft Then
                For iEtape = NSV + 1 To Sous_Version_soft
                Next
                AjouteSousVersionBase(NomCompletBaseLoc, Sous_Version_soft)
            End If
            Cursor.Current = Cursors.WaitCursor
            ' Same second check as for the common base, keyed on the NumMed field of med_posologie
            ' and cache_base.
            If Not TestPresenceChamp_NomBase(NomCompletBaseLoc, "med_posologie", "NumMed", Nothing, Nothing) Then BBasFrmOrdonnance.MajV8MedPosologie(NomCompletBaseLoc)
            If Not TestPresenceChamp_NomBase(NomCompletBaseLoc, "cache_base", "NumMed", Nothing, Nothing) Then
                BBasFrmOrdonnance.MajV8MedCache(NomCompletBaseLoc)
                MajV8VarCache(NomCompletBaseLoc)
                MajCacheBasemedEtBaseloc(True)
                BBasFrmOrdonnance.MajV8Traitant(NomCompletBaseLoc)
            End If

            TestModifBaseEtalon(NomCompletBaseLoc)

            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "BaseConsult = " & NomCompletBaseConsult)
            Cursor.Current = Cursors.WaitCursor
            LectureVersion(NomCompletBaseConsult, NV, NSV, "", Nothing)
            If NV < Version_soft Then
                ChangementVersion(NomCompletBaseConsult)
                LectureVersion(NomCompletBaseConsult, NV, NSV, "", Nothing)
            End If
            If NV = Version_soft And NSV < Sous_Version_soft Then
                For iEtape = NSV + 1 To Sous_Version_soft
                Next
                AjouteSousVersionBase(NomCompletBaseConsult, Sous_Version_soft)
            End If
            Cursor.Current = Cursors.WaitCursor
            TestModifBaseEtalon(NomCompletBaseConsult)

            Cursor.Current = Cursors.WaitCursor
            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "BaseDocu = " & NomCompletBaseDocu)
            LectureVersion(NomCompletBaseDocu, NV, NSV, "", Nothing)
            If NV < Version_soft Then
                ' docu_data receives the détails memo field before the document base changes
                ' version; db_med is only borrowed here to hold that database.
                OuvertureBase(db_med, NomCompletBaseDocu, False, False, False, "")
                AjouteChamp(db_med, "docu_data", "détails", 12, Nothing, Nothing)
                db_med.Close() : db_med = Nothing
                ChangementVersion(NomCompletBaseDocu)
                LectureVersion(NomCompletBaseDocu, NV, NSV, "", Nothing)
            End If
            If NV = Version_soft And NSV < Sous_Version_soft Then
                For iEtape = NSV + 1 To Sous_Version_soft
                Next
                AjouteSousVersionBase(NomCompletBaseDocu, Sous_Version_soft)
            End If
            Cursor.Current = Cursors.WaitCursor
            TestModifBaseEtalon(NomCompletBaseDocu)
            Cursor.Current = Cursors.WaitCursor
            MajTMessage(TMessage, smessage & " - Mise à jour Version 8" & CrLf & "BaseVar = " & NomCompletBaseVar)
            Cursor.Current = Cursors.WaitCursor
            LectureVersion(NomCompletBaseVar, NV, NSV, "", Nothing)
            If NV < Version_soft Then
                ChangementVersion(NomCompletBaseVar)
                LectureVersion(NomCompletBaseVar, NV, NSV, "", Nothing)
            End If
            If NV = Version_soft And NSV < Sous_Version_soft Then
                For iEtape = NSV + 1 To Sous_Version_soft
                Next
                AjouteSousVersionBase(NomCompletBaseVar, Sous_Version_soft)
            End If
            TestModifBaseEtalon(NomCompletBaseVar)

        End If

        Cursor.Current = Cursors.Default
        ' The full software version is recorded under options/version once all bases are
        ' processed.
        lCpt = EcritureFichierIni(Version_soft_complet, "options", "version", Nothing)
        MajTMessage(TMessage, smessage)
    End Function

    ''' <summary>
    ''' Reads a base's version table: the first row gives the major version and its date, the last
    ''' row gives the sub-version and comment. For a table with rows 8 and 2, VersionBase is 8 and
    ''' sousversionBase is 2; with a single row both read the same row.
    ''' </summary>
    Public Sub LectureVersion(ByRef NomBase As String, ByRef VersionBase As Short, Optional ByRef sousversionBase As Short = 0, Optional ByRef commentaire As String = "", Optional ByRef DateFichierEtalon As Date = Nothing)
        Dim db As DAO.Database = Nothing
        Dim r As DAO.Recordset = Nothing
        OuvertureBase(db, NomBase, False, False, False, "")
        OuvertureTable(db, r, "version", 0, False, "")
        r.MoveFirst()
        VersionBase = r.Fields("version").Value
        DateFichierEtalon = r.Fields("date").Value
        r.MoveLast(0)
        sousversionBase = r.Fields("version").Value
        commentaire = r.Fields("commentaire").Value
        r.Close() : db.Close()
        r = Nothing : db = Nothing
    End Sub

    ''' <summary>
    ''' Repairs a version table whose first version is 0 or that has a single row, by rewriting the
    ''' major version and adding sub-version rows; a missing file is ignored.
    ''' </summary>
    Public Sub CorrectionVersion(ByRef NomBase As String)
        Dim r As DAO.Recordset = Nothing
        Dim db As DAO.Database = Nothing
        If TestPresenceFichier(NomBase, "", Nothing) Then
            OuvertureBase(db, NomBase, BasBase.db_exclusif, False, False, "")
            OuvertureTable(db, r, "version", 0, False, "")
            ' ChangementVersion already appends the current sub-version, and a row 0 is then added
            ' after it, so LectureVersion reads sub-version 0 and maj_version later appends the
            ' current sub-version again.
            If Val(r.Fields("version").Value) = 0 Or r.RecordCount = 1 Then
                ChangementVersion(NomBase)
                AjouteSousVersionBase(NomBase, 0)
            End If
            r.Close() : db.Close()
            r = Nothing : db = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the current software version into the record the version table opens on, then appends
    ''' a sub-version row, both stamped with the current date and time.
    ''' </summary>
    Public Sub InitVersion(ByRef NomBase As String)
        Dim r As DAO.Recordset = Nothing
        Dim db As DAO.Database = Nothing
        OuvertureBase(db, NomBase, False, False, False, "")
        OuvertureTable(db, r, "version", 0, False, "")
        'Ajout de la version Initiale
        MajDateEtHeureJour()
        EditEnr(r, Nothing)
        r.Fields("version").Value = Version_soft
        r.Fields("commentaire").Value = ""
        r.Fields("date").Value = CDate(sDateJourHeure)
        UpdateEnr(r, False)
        AddNewEnr(r, 0)
        r.Fields("version").Value = Sous_Version_soft
        r.Fields("commentaire").Value = "Init sous version"
        r.Fields("date").Value = CDate(sDateJourHeure)
        UpdateEnr(r, False)

        r.Close() : db.Close()
        r = Nothing : db = Nothing
    End Sub

    ''' <summary>
    ''' Refreshes the sales units of every drug row with num above 0 in NomTable of the shared
    ''' db_med through the Vidal interface. f is a late-bound form with TMessage and FlgArret;
    ''' checking FlgArret stops after the current row.
    ''' </summary>
    Public Sub MajBaseSempVersion8Uv(ByRef f As Object, ByRef NomTable As String, ByRef IdType As Short)
        Dim rMed As DAO.Recordset
        Dim i As Integer
        Dim med As BBasFrmOrdonnance.TypeMedicament
        med.Initialize()
        rMed = basSQL.SqlSelect(db_med, NomTable, "num > 0", "", "num,fg", "", "", 0, False)
        For i = 0 To rMed.RecordCount - 1
            ' Progress shows the row position, the total and the fg label on a second line.
            f.TMessage.Text = "Maj des unités de vente :   " & i + 1 & " / " & rMed.RecordCount & (BasChaine.CrLf + rMed.Fields("fg").Value)
            Application.DoEvents()
            med = BBasFrmOrdonnance.RazMedicament()
            med.NumMed = rMed.Fields("num").Value
            ' A failed update only goes to StopDev with the drug number; the loop continues.
            If Not vidal.interface_vidal.MajUvDansMedicament(med, IdType) Then
                Teleservices.fonctionsCommunes.StopDev("Erreur Uv " & rMed.Fields("num").Value)
            End If
            rMed.MoveNext()
            If (f.FlgArret.checked) Then Exit For
        Next
        rMed.Close() : rMed = Nothing
    End Sub

    ''' <summary>
    ''' Walks every patient with num above 0, converts the patient's interdit text and every class
    ''' 12 document of that patient through BBasFrmOrdonnance. The cursor and the visibility of
    ''' lmessage and TMessage are saved and restored around the run; FlgArret is tested once per
    ''' patient.
    ''' </summary>
    Public Sub MajToutesLesOrdoVersion8(ByRef f As Object)
        Dim lCptOrdo As Integer
        Dim iCpt As Short
        Dim position As Cursor
        Dim lmessageVisible As Boolean
        Dim TmessageVisible As Boolean
        Dim rPres As DAO.Recordset
        Dim rOrdo As DAO.Recordset
        position = Cursor.Current
        Cursor.Current = Cursors.WaitCursor
        lmessageVisible = f.lmessage.Visible
        f.lmessage.Visible = True
        TmessageVisible = f.TMessage.Visible
        f.TMessage.Visible = True
        f.FlgArret = False
        rPres = basSQL.SqlSelect(db_pat, "patient_data", "num > 0", "", "", "", "", 0, False)
        For lCptOrdo = 0 To rPres.RecordCount - 1
            f.TMessage.text = "Maj des Ordonnances   Patient n° " & rPres.Fields("num").Value & "  " & lCptOrdo + 1 & "/" & rPres.RecordCount
            Application.DoEvents()
            BBasFrmOrdonnance.MajInterditVersion8(CStr(rPres.Fields("interdit").Value), patient)
            ' Maj version 8.00.00
            rOrdo = basSQL.SqlSelect(db_docu, "docu_data", "Classe = " & 12 & " AND num_patient = " & rPres.Fields("num").Value, "", "", "", "", 0, False)
            For iCpt = 0 To rOrdo.RecordCount - 1
                f.TMessage.text = "Maj des Ordonnances   Patient n° " & rPres.Fields("num").Value & "  ( " & lCptOrdo + 1 & "/" & rPres.RecordCount & " )  Ordo: " & iCpt + 1 & "/" & rOrdo.RecordCount
                Application.DoEvents()
                ' The flag passed is True when the prescription is less than 365 days old or has
                ' no consultation: a date 200 days before sDateJour gives FromOADate(200) <
                ' FromOADate(365), so True.
                BBasFrmOrdonnance.MajOrdoVersion8(rOrdo, (Date.FromOADate(CDate(sDateJour).ToOADate - CDate(rOrdo.Fields("date").Value).ToOADate) < Date.FromOADate(365) Or rOrdo.Fields("num_consult").Value = 0))
                rOrdo.MoveNext()
            Next
            rOrdo.Close() : rOrdo = Nothing
            rPres.MoveNext()
            ' The stop request is honoured between patients only, so the documents of the current
            ' patient are always finished.
            If f.FlgArret Then Exit For
        Next
        rPres.Close() : rPres = Nothing
        f.FlgArret = False
        f.lmessage.Visible = lmessageVisible
        f.TMessage.Visible = TmessageVisible
        Cursor.Current = position
    End Sub

    ''' <summary>
    ''' Sets UniteJour of frequencies 103 and 104 and adds frequencies 115 to 121 to posofrequence
    ''' of the shared drug base. Each insert is skipped when its num already exists, so the routine
    ''' can run again without duplicating rows.
    ''' </summary>
    Public Sub CorrectionBugBaseMed()
        Dim med As BBasFrmOrdonnance.TypeMedicament
        med.Initialize()
        OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        basSQL.SqlInit()
        ' Existing rows 103 and 104 are overwritten every run, whatever value they held.
        basSQL.SqlAjout("UniteJour", 0.33F, False)
        basSQL.SqlUpdate(db_med, "posofrequence", "num = 103", 0, False)
        basSQL.SqlInit()
        basSQL.SqlAjout("UniteJour", 0.5F, False)
        basSQL.SqlUpdate(db_med, "posofrequence", "num = 104", 0, False)
        If Not basSQL.SqlTestPresenceEnr(db_med, "posofrequence", 115) Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num", 115, False)
            basSQL.SqlAjout("nom", "le matin le midi le soir et le couché", False)
            basSQL.SqlAjout("nom_edition", "le matin le midi le soir et le couché", False)
            basSQL.SqlAjout("FlgAvecUnite", False, False)
            basSQL.SqlAjout("UniteJour", 0.25F, False)
            basSQL.SqlAjout("FlgMultiple", True, False)
            basSQL.SqlInsert(db_med, "posofrequence", 0)
        End If
        If Not basSQL.SqlTestPresenceEnr(db_med, "posofrequence", 116) Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num", 116, False)
            basSQL.SqlAjout("nom", "en 1 prise", False)
            basSQL.SqlAjout("nom_edition", "en UNE prise", False)
            basSQL.SqlAjout("FlgAvecUnite", False, False)
            basSQL.SqlAjout("UniteJour", 1.0F, False)
            basSQL.SqlAjout("FlgMultiple", True, False)
            basSQL.SqlInsert(db_med, "posofrequence", 0)
        End If
        If Not basSQL.SqlTestPresenceEnr(db_med, "posofrequence", 117) Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num", 117, False)
            basSQL.SqlAjout("nom", "Toutes les ¤ Minutes", False)
            basSQL.SqlAjout("nom_edition", "Toutes les ¤ Minutes", False)
            basSQL.SqlAjout("FlgAvecUnite", False, False)
            ' A minute is 1/1440 of a day, about 0.00069444.
            basSQL.SqlAjout("UniteJour", 0.00069444F, False)
            basSQL.SqlAjout("FlgMultiple", True, False)
            basSQL.SqlInsert(db_med, "posofrequence", 0)
        End If
        If Not basSQL.SqlTestPresenceEnr(db_med, "posofrequence", 118) Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num", 118, False)
            basSQL.SqlAjout("nom", "Toutes les ¤ Heures", False)
            basSQL.SqlAjout("nom_edition", "Toutes les ¤ Heures", False)
            basSQL.SqlAjout("FlgAvecUnite", False, False)
            ' An hour is 1/24 of a day, about 0.041667.
            basSQL.SqlAjout("UniteJour", 0.041667F, False)
            basSQL.SqlAjout("FlgMultiple", True, False)
            basSQL.SqlInsert(db_med, "posofrequence", 0)
        End If
        If Not basSQL.SqlTestPresenceEnr(db_med, "posofrequence", 119) Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num", 119, False)
            basSQL.SqlAjout("nom", "Tous les ¤ Jours", False)
            basSQL.SqlAjout("nom_edition", "Tous les ¤ Jours", False)
            basSQL.SqlAjout("FlgAvecUnite", False, False)
            basSQL.SqlAjout("UniteJour", 1.0F, False)
            basSQL.SqlAjout("FlgMultiple", True, False)
            basSQL.SqlInsert(db_med, "posofrequence", 0)
        End If
        If Not basSQL.SqlTestPresenceEnr(db_med, "posofrequence", 120) Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num", 120, False)
            basSQL.SqlAjout("nom", "Toutes les ¤ Semaines", False)
            basSQL.SqlAjout("nom_edition", "Toutes les ¤ Semaines", False)
            basSQL.SqlAjout("FlgAvecUnite", False, False)
            ' The week and month rows use 7 and 30.5 days.
            basSQL.SqlAjout("UniteJour", 7.0F, False)
            basSQL.SqlAjout("FlgMultiple", True, False)
            basSQL.SqlInsert(db_med, "posofrequence", 0)
        End If
        If Not basSQL.SqlTestPresenceEnr(db_med, "posofrequence", 121) Then
            basSQL.SqlInit()
            basSQL.SqlAjout("num", 121, False)
            basSQL.SqlAjout("nom", "Tous les ¤ Mois", False)
            basSQL.SqlAjout("nom_edition", "Tous les ¤ Mois", False)
            basSQL.SqlAjout("FlgAvecUnite", False, False)
            basSQL.SqlAjout("UniteJour", 30.5F, False)
            basSQL.SqlAjout("FlgMultiple", True, False)
            basSQL.SqlInsert(db_med, "posofrequence", 0)
        End If
    End Sub

    ''' <summary>
    ''' Copies the extra medicaments of med_bis_base in the common base into the cor and t00 tables
    ''' of the drug base, removes those that disappeared, and logs the drug base version in
    ''' HistoriqueBaseMedicaments. The transfer runs only when the marker stored in cor differs from
    ''' the expected one or FlgForceTransfert is set. Returns True once both bases are closed.
    ''' </summary>
    Public Function MajMedBis(Optional ByRef FlgForceTransfert As Boolean = False) As Boolean
        Dim db_nom As DAO.Database = Nothing
        Dim db_med As DAO.Database = Nothing
        Dim rCor As DAO.Recordset = Nothing
        Dim rMedBis As DAO.Recordset = Nothing
        Dim rWrk As DAO.Recordset = Nothing
        Dim db_new, i As Integer
        Dim db_old As Integer
        Dim lCpt As Short
        Dim sLib, sCode As String
        Dim t As DAO.TableDef
        Dim f As DAO.Field
        MajMedBis = False
        OuvertureBase(db_nom, NomCompletBaseCom, False, False, False, "")
        OuvertureTable(db_nom, rMedBis, "med_bis_base", 0, False, "")
        SelEnrTb(0, rMedBis, IdErreurSelEnrTbMessageEtEnr0, "")
        ' db_new is one more than Val of the cip field of the med_bis_base record selected by
        ' SelEnrTb(0, ...), kept between 10 and 10000: cip 10000 gives 10001 and falls back to 10,
        ' an empty cip gives 1 and also falls back to 10.
        db_new = Val(rMedBis.Fields("cip").Value) + 1
        If db_new > 10000 Or db_new < 10 Then db_new = 10
        OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        ' The fMedBis field is added to t00 before any row is written into it.
        If Not TestPresenceChamp(db_med, "t00", "fMedBis", Nothing, Nothing) Then
            AjouteChamp(db_med, "t00", "fMedBis", 12, Nothing, "")
        End If
        OuvertureTable(db_med, rCor, "cor", 0, False, "")
        SelEnrTb(0, rCor, IdErreurSelEnrTbMessageEtEnr0, "")
        ' The marker is written below as db_new followed by " A", and Val stops at the space, so
        ' "11 A" reads back as 11.
        db_old = Val(rCor.Fields("unite_vente").Value)
        Dim bAjoutEnr As Boolean = False
        ' A missing history table is created with four fields and always gets a first row below,
        ' even without a transfer.
        If Not TestPresenceTable(db_nom, "HistoriqueBaseMedicaments") Then
            t = db_nom.CreateTableDef("HistoriqueBaseMedicaments")
            f = t.CreateField("num", DAO.DataTypeEnum.dbInteger)
            t.Fields.Append(f)
            t.Fields.Append(t.CreateField("Date", DAO.DataTypeEnum.dbDate))
            t.Fields.Append(t.CreateField("Version", DAO.DataTypeEnum.dbText, 100))
            t.Fields.Append(t.CreateField("DateBase", DAO.DataTypeEnum.dbDate))
            db_nom.TableDefs.Append(t)
            bAjoutEnr = True
        End If
        If db_old <> db_new Or FlgForceTransfert Then
            ' Rows with num 0 and 1 are left out, and rows with an empty nom are passed over.
            rMedBis = basSQL.SqlSelect(db_nom, "med_bis_base", "num > 1", "", "", "", "", 0, False)
            For lCpt = 0 To rMedBis.RecordCount - 1
                If rMedBis.Fields("nom").Value <> "" Then
                    ' The t00 key is ten times the med_bis num, plus 5 when agrement is 1: num
                    ' 100123 with agrement 1 gives 1001235 and unite_vente "9991001235".
                    i = rMedBis.Fields("num").Value * 10
                    If rMedBis.Fields("agrement").Value = 1 Then i = i + 5
                    ' The label drops the first character of libelle_ordo and appends descriptif
                    ' between line breaks; if both are empty, nom is used.
                    sLib = Mid(rMedBis.Fields("libelle_ordo").Value, 2)
                    If rMedBis.Fields("descriptif").Value <> "" Then sLib = sLib & (BasChaine.CrLf + rMedBis.Fields("descriptif").Value + BasChaine.CrLf)
                    If sLib = "" Then sLib = rMedBis.Fields("nom").Value
                    basSQL.SqlInit()
                    basSQL.SqlAjout("num", rMedBis.Fields("num").Value, False)
                    basSQL.SqlAjout("unite_vente", "999" & i, False)
                    basSQL.SqlAjout("nom", sLib, False)
                    basSQL.SqlAjout("nomred", rMedBis.Fields("nom").Value, False)
                    basSQL.SqlAjout("cip", 0, False)
                    basSQL.SqlAjout("NumMedv7", 0, False)
                    basSQL.SqlAjout("NumMedv8", i, False)
                    ' cor gets an insert for a new num and an update otherwise.
                    If Not basSQL.SqlTestPresenceEnr(db_med, "cor", CInt(rMedBis.Fields("num").Value)) Then
                        basSQL.SqlInsert(db_med, "cor", 0)
                    Else
                        basSQL.SqlUpdate(db_med, "cor", "num = " & rMedBis.Fields("num").Value, 0, False)
                    End If
                    ' A cancelled medicament loses its t00 row instead of being written.
                    If rMedBis.Fields("annule").Value Then
                        basSQL.SqlDelete(db_med, "t00", "num = " & i, 0)
                    Else
                        basSQL.SqlInit()
                        basSQL.SqlAjout("f0", "000000", False)
                        basSQL.SqlAjout("f1", "999" & i, False)
                        basSQL.SqlAjout("f2", "0", False)
                        basSQL.SqlAjout("f3", rMedBis.Fields("nom").Value, False)
                        basSQL.SqlAjout("fg", sLib, False)
                        basSQL.SqlAjout("fs", sLib, False)
                        ' fk and fClasseSemp both receive the same class code "7".
                        sCode = "7"
                        basSQL.SqlAjout("fk", sCode, False)
                        basSQL.SqlAjout("fClasseSemp", sCode, False)
                        basSQL.SqlAjout("fMedBis", sLib, False)
                        basSQL.SqlAjout("num", i, False)
                        If Not basSQL.SqlTestPresenceEnr(db_med, "t00", i) Or i <= 1 Then
                            i = basSQL.SqlInsert(db_med, "t00", 0)
                        Else
                            basSQL.SqlUpdate(db_med, "t00", "num = " & i, 0, False)
                        End If
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
                rMedBis.MoveNext()
            Next
            rMedBis.Close() : rMedBis = Nothing
            'on efface les médicament qui existent dans la base medicament mais pas dans la table medbis
            rMedBis = basSQL.SqlSelect(db_med, "cor", "num > 100000 and num < 200000", "", "", "", "", 0, False)
            For lCpt = 0 To rMedBis.RecordCount - 1
                i = rMedBis.Fields("num").Value
                If Not basSQL.SqlTestPresenceEnr(db_nom, "med_bis_base", i) Then
                    basSQL.SqlDelete(db_med, "cor", "num = " & i, 0)
                    Dim iNumT00 As Integer = i * 10
                    ' cor's agrement is never written above and may be missing, so when it does not
                    ' give 1 the t00 key is num times ten plus five if that row exists.
                    Try
                        If rMedBis.Fields("agrement").Value = 1 Then iNumT00 = iNumT00 + 5
                    Catch exc As Exception
                    End Try
                    If iNumT00 = i * 10 AndAlso basSQL.SqlTestPresenceEnr(db_med, "t00", iNumT00 + 5) Then iNumT00 = iNumT00 + 5
                    If basSQL.SqlTestPresenceEnr(db_med, "t00", iNumT00) Then
                        basSQL.SqlDelete(db_med, "t00", "num = " & iNumT00, 0)
                    End If
                End If
                System.Windows.Forms.Application.DoEvents()
                rMedBis.MoveNext()
            Next
            rMedBis.Close() : rMedBis = Nothing
            ' Writing the marker makes a later call with the same cip compare equal and skip the
            ' transfer unless it is forced.
            EditEnr(rCor, Nothing)
            rCor.Fields("unite_vente").Value = VB6.Format(db_new, "") & " A"
            UpdateEnr(rCor, False)
            bAjoutEnr = True
        End If
        If bAjoutEnr Then
            ' The new history row takes the current row count as num, so the first row is 0, then
            ' 1, and so on.
            rWrk = basSQL.SqlSelect(db_nom, "HistoriqueBaseMedicaments", "", "", "", "", "", 0, False)
            Dim d As Date = vidal.interface_vidal.getDateVersion()
            Dim v As Object = vidal.interface_vidal.getVersion()
            basSQL.SqlInit()
            basSQL.SqlAjout("num", rWrk.RecordCount, False)
            basSQL.SqlAjout("Date", Date.Now, False)
            basSQL.SqlAjout("Version", v, False)
            basSQL.SqlAjout("DateBase", d, False)
            basSQL.SqlInsert(db_nom, "HistoriqueBaseMedicaments", 0)
            rWrk.Close() : rWrk = Nothing
        End If
        db_nom.Close() : db_nom = Nothing
        db_med.Close() : db_med = Nothing
        MajMedBis = True
    End Function

    ''' <summary>
    ''' Builds fse_data in the temporary patient base from the impaye_data rows of the current
    ''' patient base whose code_fse is above 1, and stores each new FSE number on its consultation.
    ''' Returns 0 on success and -1 after any error, which is shown, journalled and followed by
    ''' closing the bases. It works on db_pat, db_consult and recordsets declared outside this
    ''' module.
    ''' </summary>
    Public Function transfert_impaye_fse(ByRef NomCompletBasePat_tmp As String, ByRef NomCompletBaseConsult_tmp As String) As Short
        On Error GoTo erreur
        Dim i As String
        Dim db_loc As DAO.Database = Nothing
        Dim iPosition As Short
        affiche_etape_maj()
        transfert_impaye_fse = 0
        MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Préparation de l'indexation des FSE) ...")
        frmvide.TMessage.Refresh()

        OuvertureBase(db_pat, NomCompletBasePat_tmp, False, False, False, "")
        OuvertureBase(db_consult, NomCompletBaseConsult_tmp, False, False, False, "")
        ' consult_data receives num_fse and fse_signe and an index on num_fse before any link is
        ' written.
        basbase.AjouteChamp(db_consult, "consult_data", "num_fse", 4, Nothing, Nothing)
        basbase.AjouteChamp(db_consult, "consult_data", "fse_signe", 12, Nothing, Nothing)

        basbase.AjouteIndex_NomBase(NomCompletBaseConsult_tmp, "consult_data", "num_fse", False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)

        ' The reference fse_data is passed to DupliqueTable_NomBase and CopieTable, then
        ' EffaceTable is applied to the target, so the loop adds rows to the table those calls
        ' leave.
        basbase.DupliqueTable_NomBase(RepertoireEtalon & "basepat.mdb", "fse_data", NomCompletBasePat_tmp, "fse_data", 0)

        CopieTable(RepertoireEtalon & "basepat.mdb", "fse_data", NomCompletBasePat_tmp, "fse_data", 2, 0, Integer.MaxValue, Nothing, Nothing)

        warning = ""
        OuvertureTable(db_pat, rFse, "fse_data", 0, False, "")

        EffaceTable(NomCompletBasePat_tmp, "fse_data", False, 1)
        OuvertureTable(db_consult, consult, "consult_data", 0, False, "")
        OuvertureTable(db_pat, impaye, "impaye_data", 0, False, "")
        ' The num index lets SeekEnr below find a consultation by its number.
        IndexEnr(consult, "num")
        Application.DoEvents()
        impaye.MoveFirst()

        affiche_etape_maj()
        MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Compactage de la base patients en cours) ...")
        frmvide.TMessage.Refresh()
        ' db_pat is closed before compaction and reopened afterwards, since a DAO database cannot
        ' be compacted while open.
        db_pat.Close() : db_pat = Nothing
        basbase.CompacteBase(NomCompletBasePat_tmp, Nothing)
        OuvertureBase(db_pat, NomCompletBasePat_tmp, False, False, False, "")
        ' db_loc is opened on NomCompletBasePat, not on the temporary copy, and impaye_data is
        ' read from it while fse_data is written to the temporary base.
        OuvertureBase(db_loc, NomCompletBasePat, False, False, False, "")
        OuvertureTable(db_consult, consult, "consult_data", 0, False, "")
        IndexEnr(consult, "num")
        OuvertureTable(db_loc, impaye, "impaye_data", 0, False, "")
        OuvertureTable(db_pat, rFse, "fse_data", 0, False, "")
        OuvertureTable(db_pat, rDre, "dre_data", 0, False, "")

        affiche_etape_maj()
        MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Indexation des FSE en cours) ...")
        frmvide.TMessage.Refresh()
        frmvide.TextAvance.visible = True
        impaye.MoveFirst()
        While (Not impaye.EOF())
            ' Only rows with code_fse above 1 produce an FSE; others just advance the progress
            ' display.
            If (impaye.Fields("code_fse").Value > 1) Then
                Application.DoEvents()
                AddNewEnr(rFse, 0)
                ' The FSE row takes the impaye number both as num and num_ssv, so both tables
                ' share one numbering.
                rFse.Fields("num").Value = impaye.Fields("num").Value
                rFse.Fields("num_ssv").Value = impaye.Fields("num").Value
                rFse.Fields("nom").Value = impaye.Fields("nom").Value
                rFse.Fields("num_medecin").Value = impaye.Fields("num_medecin").Value
                rFse.Fields("num_id_facture").Value = impaye.Fields("num_id_facture").Value
                rFse.Fields("num_patient").Value = impaye.Fields("num_patient").Value
                rFse.Fields("date").Value = impaye.Fields("date").Value
                rFse.Fields("date_emis").Value = impaye.Fields("date_emis").Value
                rFse.Fields("nb_essai").Value = impaye.Fields("nb_essai").Value
                rFse.Fields("montant").Value = impaye.Fields("montant").Value
                rFse.Fields("code").Value = impaye.Fields("code_fse").Value
                rFse.Fields("doc_signe").Value = impaye.Fields("fse_signe").Value
                rFse.Fields("num_lot").Value = impaye.Fields("num_lot").Value
                rFse.Fields("num_dans_lot").Value = impaye.Fields("num_fse_lot").Value
                rFse.Fields("critere_lot").Value = impaye.Fields("critere_lot").Value
                rFse.Fields("commentaire").Value = impaye.Fields("commentaire").Value
                rFse.Fields("doc").Value = ""
                rFse.Fields("comp_signe").Value = ""
                UpdateEnr(rFse, False)
                ' num_origine gives the consultation; a missing one is journalled and the FSE row
                ' stays without a consultation link.
                SeekEnr(consult, "=", impaye.Fields("num_origine"), Nothing, Nothing, Nothing, Nothing)
                If basbase.NoMatch(consult) Then
                    i = "Consultation n°" & impaye.Fields("num_origine").Value & " inexistante" & CrLf
                    AjouteJournal(i, False)
                Else
                    EditEnr(consult, Nothing)
                    consult.Fields("num_fse").Value = rFse.Fields("num").Value
                    consult.Fields("fse_signe").Value = impaye.Fields("fse_signe").Value
                    UpdateEnr(consult, False)
                End If
            End If
            frmvide.TextAvance.Text = Showavance(iPosition)
            frmvide.TextAvance.Refresh()
            Application.DoEvents()
            impaye.MoveNext()
        End While
        ' Closing errors are ignored so the function still returns 0 after a successful loop.
        On Error Resume Next
        db_pat.Close() : db_pat = Nothing
        db_loc.Close() : db_loc = Nothing
        db_consult.Close() : db_consult = Nothing
        frmvide.TextAvance.Visible = False
        Exit Function
erreur:
        ' Every error ends here: the return value becomes -1 and any database still open is
        ' closed.
        transfert_impaye_fse = -1
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "transfert_impaye_fse")
        i = Err.Number & " : " & Err.Description & CrLf
        AjouteJournal(i, False)
        If Not db_pat Is Nothing Then db_pat.Close() : db_pat = Nothing
        If Not db_loc Is Nothing Then db_loc.Close() : db_loc = Nothing
        If Not db_consult Is Nothing Then db_consult.Close() : db_consult = Nothing
    End Function

    ''' <summary>
    ''' Rewrites the major version in the record the version table opens on, marks the drug base
    ''' with the comment "Major" and others with an empty comment, stamps the date, then appends the
    ''' current sub-version through AjouteSousVersionBase.
    ''' </summary>
    Public Sub ChangementVersion(ByRef NomBase As String)
        Dim r As DAO.Recordset = Nothing
        Dim db As DAO.Database = Nothing
        OuvertureBase(db, NomBase, False, False, False, "")
        OuvertureTable(db, r, "version", 0, False, "")
        EditEnr(r, Nothing)
        r.Fields("version").Value = Version_soft
        ' Paths are compared as text, so the drug base is recognised only when NomBase matches
        ' NomCompletBaseMed exactly, apart from case under Option Compare Text.
        If NomBase = NomCompletBaseMed Then
            r.Fields("commentaire").Value = "Major"
        Else
            r.Fields("commentaire").Value = ""
        End If
        MajDateEtHeureJour()
        r.Fields("date").Value = CDate(sDateJourHeure)
        UpdateEnr(r, False)
        r.Close() : db.Close()
        r = Nothing : db = Nothing
        ' The sub-version row is added after the table is closed, as AjouteSousVersionBase opens
        ' the base itself.
        AjouteSousVersionBase(NomBase, Sous_Version_soft)
    End Sub

    ''' <summary>
    ''' Appends one version row holding NumSousVersion with a "Passage à la sous version" comment
    ''' and the current date and time; since it is the last row, LectureVersion returns it as the
    ''' sub-version.
    ''' </summary>
    Public Sub AjouteSousVersionBase(ByRef NomBase As String, ByRef NumSousVersion As Short)
        Dim r As DAO.Recordset = Nothing
        Dim db As DAO.Database = Nothing
        OuvertureBase(db, NomBase, False, False, False, "")
        OuvertureTable(db, r, "version", 0, False, "")
        AddNewEnr(r, 0)
        r.Fields("version").Value = NumSousVersion
        r.Fields("commentaire").Value = "Passage à la sous version " & NumSousVersion
        MajDateEtHeureJour()
        r.Fields("date").Value = CDate(sDateJourHeure)
        UpdateEnr(r, False)
        r.Close() : db.Close()
        r = Nothing : db = Nothing
    End Sub

    ''' <summary>
    ''' Brings the FSE tables of a temporary patient base to the newer layout by creating each
    ''' missing table from its older counterpart, then copies code_fse from impaye_data into a new
    ''' code_consult field of the consultations. Returns 0 on success; on error the progress box is
    ''' hidden, the error shown, open objects closed and -1 returned.
    ''' </summary>
    Private Function MajTablesFse(ByRef NomCompletBasePat_tmp As String, ByRef NomCompletBaseConsult_tmp As String) As Short
        Dim db_loc As DAO.Database = Nothing
        Dim db_tmp As DAO.Database = Nothing
        Dim iPosition As Short
        Dim r As DAO.Recordset
        Dim rtmp As DAO.Recordset = Nothing
        Dim rConsult As DAO.Recordset = Nothing
        Dim tdf As DAO.TableDef
        Dim fld As DAO.Field
        On Error GoTo erreur
        MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex...")
        frmvide.TMessage.Refresh()
        MajTablesFse = 0
        OuvertureBase(db_loc, NomCompletBasePat_tmp, False, False, False, "")
        OuvertureBase(db_tmp, NomCompletBaseConsult_tmp, False, False, False, "")

        'ajout de table de 1.32 à 1.40
        If Not TableExistByName(NomCompletBasePat_tmp, "fichier_arl_fse_data") Then
            affiche_etape_maj()
            MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Mise à jour des fichiers ARL de FSE) ...")
            frmvide.TMessage.Refresh()
            Application.DoEvents()
            basbase.DupliqueTable_NomBase(NomCompletBasePat_tmp, "arl_data", NomCompletBasePat_tmp, "fichier_arl_fse_data", 3)
        End If
        If Not TableExistByName(NomCompletBasePat_tmp, "arl_fse_data") Then
            affiche_etape_maj()
            MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Mise à jour des ARL de FSE) ...")
            frmvide.TMessage.Refresh()
            Application.DoEvents()
            basbase.DupliqueTable_NomBase(NomCompletBasePat_tmp, "arl1_data", NomCompletBasePat_tmp, "arl_fse_data", 3)
        End If

        If Not TableExistByName(NomCompletBasePat_tmp, "fichier_fse_data") Then
            affiche_etape_maj()
            MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Mise à jour des fichiers de FSE) ...")
            frmvide.TMessage.Refresh()
            Application.DoEvents()
            basbase.DupliqueTable_NomBase(NomCompletBasePat_tmp, "fichier_data", NomCompletBasePat_tmp, "fichier_fse_data", 3)
            frmvide.TextAvance.visible = True
            iPosition = 20
            Application.DoEvents()
            OuvertureBase(db_pat, NomCompletBasePat_tmp, False, False, False, "")

            ' reference_fichier is a six-character text field with an empty default that accepts
            ' zero-length strings, so the empty value written below is allowed.
            tdf = db_pat.TableDefs("fichier_fse_data")
            fld = tdf.CreateField("reference_fichier", DAO.DataTypeEnum.dbText, 6)
            fld.DefaultValue = ""
            fld.AllowZeroLength = True
            tdf.Fields.Append(fld)
            r = basSQL.SqlSelect(db_pat, "fichier_fse_data", "", "", "", "", "", 0, False)
            If r.RecordCount > 0 Then
                r.MoveFirst()
                While Not r.EOF()
                    EditEnr(r, Nothing)
                    ' num_ssv of "0" or empty gives an empty reference; any other value is copied,
                    ' for example 57 gives "57".
                    If Val(r.Fields("num_ssv").Value) = 0 Then
                        r.Fields("reference_fichier").Value = ""
                    Else
                        r.Fields("reference_fichier").Value = r.Fields("num_ssv").Value
                    End If
                    UpdateEnr(r, False)
                    r.MoveNext()
                    frmvide.TextAvance.Text = Showavance(iPosition)
                    frmvide.TextAvance.Refresh()
                    Application.DoEvents()
                End While
            End If
            r.Close() : r = Nothing
            db_pat.Close() : db_pat = Nothing
            frmvide.TextAvance.Visible = False

        End If

        If Not TableExistByName(NomCompletBasePat_tmp, "fichier_rsp_fse_data") Then
            affiche_etape_maj()
            MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Mise à jour des fichiers RSP de FSE) ...")
            frmvide.TMessage.Refresh()
            Application.DoEvents()
            basbase.DupliqueTable_NomBase(NomCompletBasePat_tmp, "rsp_data", NomCompletBasePat_tmp, "fichier_rsp_fse_data", 3)
        End If
        If Not TableExistByName(NomCompletBasePat_tmp, "rsp_fse_data") Then
            affiche_etape_maj()
            MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Mise à jour des fichiers RSP de FSE) ...")
            frmvide.TMessage.Refresh()
            Application.DoEvents()
            basbase.DupliqueTable_NomBase(NomCompletBasePat_tmp, "rsp1_data", NomCompletBasePat_tmp, "rsp_fse_data", 3)
        End If

        If Not TableExistByName(NomCompletBasePat_tmp, "lot_fse_data") Then
            affiche_etape_maj()
            MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Mise à jour des lots de FSE) ...")
            frmvide.TMessage.Refresh()
            Application.DoEvents()
            basbase.DupliqueTable_NomBase(NomCompletBasePat_tmp, "lot_data", NomCompletBasePat_tmp, "lot_fse_data", 3)
        End If

        affiche_etape_maj()
        MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Mise à jour des consultations) ...")
        frmvide.TMessage.Refresh()
        frmvide.TextAvance.visible = True
        iPosition = 100
        Application.DoEvents()
        ' code_consult is added before the table is opened, so the recordset already sees it.
        basbase.AjouteChamp(db_tmp, "consult_data", "code_consult", 3, Nothing, Nothing)
        OuvertureTable(db_tmp, rConsult, "consult_data", 0, False, "")
        OuvertureTable(db_loc, rtmp, "impaye_data", 0, False, "")
        rtmp.MoveFirst()
        While Not rtmp.EOF()
            ' When set_consult returns True for the impaye row, the current record of rConsult
            ' receives its code_fse.
            If set_consult(rtmp, rConsult) Then
                EditEnr(rConsult, Nothing)
                rConsult.Fields("code_consult").Value = rtmp.Fields("code_fse").Value
                UpdateEnr(rConsult, False)
            End If

            frmvide.TextAvance.Text = Showavance(iPosition)
            frmvide.TextAvance.Refresh()
            rtmp.MoveNext()
            Application.DoEvents()
        End While
        frmvide.TextAvance.Visible = False
        rConsult.Close() : rConsult = Nothing
        rtmp.Close() : rtmp = Nothing
        db_tmp.Close() : db_tmp = Nothing
        db_loc.Close() : db_loc = Nothing
        Exit Function
erreur:
        frmvide.TextAvance.Visible = False
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "MajTablesFse")
        If Not rConsult Is Nothing Then rConsult.Close() : rConsult = Nothing
        If Not rtmp Is Nothing Then rtmp.Close() : rtmp = Nothing
        If Not db_tmp Is Nothing Then db_tmp.Close() : db_tmp = Nothing
        If Not db_loc Is Nothing Then db_loc.Close() : db_loc = Nothing
        Return -1
    End Function

    ''' <summary>
    ''' Sets the SSV invoice counter from the last impaye_data number, compacts the temporary
    ''' patient base and aligns dre_data with fse_data through ctrl_num_fse_dre_maj. Returns 0 when
    ''' impaye_data has rows and -1 otherwise; an error shows a message and keeps the current value.
    ''' </summary>
    Private Function maj_compteur_ssv(ByRef sNomBasePatTmp As String) As Short
        Dim r As DAO.Recordset
        Dim iNum_max_impaye As Integer
        On Error GoTo erreur
        maj_compteur_ssv = -1
        affiche_etape_maj()
        Call MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Initialisation du compteur de factures) ...")
        frmvide.TMessage.Refresh()
        Application.DoEvents()
        OuvertureBase(db_pat, sNomBasePatTmp, False, False, False, "")
        'Compte des ssv
        r = basSQL.SqlSelect(db_pat, "impaye_data", "", "", "", "", "", 0, False)
        If r.RecordCount > 0 Then
            ' The num of the last record is taken as the highest invoice number.
            r.MoveLast(0)
            Application.DoEvents()
            r.MoveLast(0)
            iNum_max_impaye = r.Fields("num").Value
            basSQL.SqlInit()
            basSQL.SqlAjout("num_ssv", iNum_max_impaye, False)
            ' The counter lives in the compteur_ssv row numbered 101.
            basSQL.SqlUpdate(db_pat, "compteur_ssv", "where num = 101", 0, False)
            maj_compteur_ssv = 0
        End If
        r.Close() : r = Nothing

        affiche_etape_maj()
        Call MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Compactage de la base patients en cours) ...")
        frmvide.TMessage.Refresh()
        ' Closed before compaction, then reopened because ctrl_num_fse_dre_maj works on db_pat.
        db_pat.Close() : db_pat = Nothing
        basbase.CompacteBase(sNomBasePatTmp, Nothing)
        OuvertureBase(db_pat, sNomBasePatTmp, False, False, False, "")

        affiche_etape_maj()
        Call MajTMessage(frmvide.TMessage, "Mise à jour d'Teltarex (Initialisation des DRE en cours) ...")
        frmvide.TMessage.Refresh()
        ctrl_num_fse_dre_maj()
        Application.DoEvents()
        db_pat.Close() : db_pat = Nothing
        Exit Function
erreur:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "maj_compteur_ssv")
    End Function

    ''' <summary>
    ''' Adds placeholder dre_data rows until the last DRE number reaches the last FSE number,
    ''' working on the shared db_pat. Nothing is added when dre_data is already at or past fse_data;
    ''' any error shows a message and ends the program through FinPgm.
    ''' </summary>
    Public Sub ctrl_num_fse_dre_maj()
        Dim i, j As Integer
        Dim r As DAO.Recordset
        Dim rEnrDre As DAO.Recordset = Nothing
        On Error GoTo erreur
        frmvide.TextAvance.Visible = True
        Dim iPosition As Short = 20
        'récup du n° max des fichiers fse
        r = basSQL.SqlSelect(db_pat, "fse_data", "", "", "", "", "", 0, False)
        If r.RecordCount > 0 Then
            r.MoveLast(0)
            j = r.Fields("num").Value
        End If
        r.Close() : r = Nothing
        'récup du n° max des dre
        r = basSQL.SqlSelect(db_pat, "dre_data", "", "", "", "", "", 0, False)
        If r.RecordCount > 0 Then
            r.MoveLast(0)
            i = r.Fields("num").Value
        End If
        r.Close() : r = Nothing
        OuvertureTable(db_pat, rEnrDre, "dre_data", 0, False, "")
        ' Example: last DRE 40 and last FSE 43 adds rows 41, 42 and 43, each named "+" with doctor
        ' 100 and patient 1.
        If i <> j Then
            If j > i Then
                Do While i < j
                    i = i + 1
                    AddNewEnr(rEnrDre, 0)
                    rEnrDre.Fields("num").Value = i
                    rEnrDre.Fields("nom").Value = "+"
                    rEnrDre.Fields("num_medecin").Value = 100
                    rEnrDre.Fields("num_patient").Value = 1
                    UpdateEnr(rEnrDre, False)
                    frmvide.TextAvance.Text = Showavance(iPosition)
                    frmvide.TextAvance.Refresh()
                    Application.DoEvents()
                Loop
            End If
        End If
        Exit Sub
erreur:
        MsgBox(Err.Number & " : " & Err.Description)
        communTeltarex.FinPgm()
    End Sub

    ''' <summary>
    ''' Shows "CDC 1.40 : Etape n / 20" with the counter before this step, copies it to the journal
    ''' and then increments, so the next call shows n + 1.
    ''' </summary>
    Private Sub affiche_etape_maj()
        frmvide.tautremess.Text = "CDC 1.40 : Etape " & iCptEtape & "  / " & nb_etapemaj140
        Dim s As String = frmvide.tautremess.Text & CrLf : AjouteJournal(s, False)
        iCptEtape = iCptEtape + 1
    End Sub

    ''' <summary>
    ''' Fills two arrays with the old and new medicament numbers of NumErr in db_corr, starting at
    ''' index 1: three rows give arrays sized 0 to 3 with entries 1 to 3. An empty table shows a
    ''' critical message and End stops the program.
    ''' </summary>
    Private Sub rempli_Tab_NumMedi(ByRef TOld() As Integer, ByRef TNew() As Integer)
        Dim rNumErr As DAO.Recordset
        Dim i As Short
        rNumErr = db_corr.OpenRecordset("SELECT * FROM NumErr")
        If rNumErr.RecordCount > 0 Then
            ' MoveLast makes RecordCount cover the whole table before the arrays are sized.
            rNumErr.MoveLast(0)
            ReDim TOld(rNumErr.RecordCount)
            ReDim TNew(rNumErr.RecordCount)
            i = 1
            rNumErr.MoveFirst()
            'Remplissage des tableaux des erreurs
            Do While (Not rNumErr.EOF)
                TOld(i) = rNumErr.Fields("old_num_medi").Value
                TNew(i) = rNumErr.Fields("new_num_medi").Value
                i = i + 1
                rNumErr.MoveNext()
            Loop
        Else
            MsgBox("Table des Erreurs vide !", MsgBoxStyle.Critical)
            End
        End If
        rNumErr.Close()
        rNumErr = Nothing
    End Sub

    ''' <summary>
    ''' Finds a date from the version table of db_com: for a first row "7" with a last row starting
    ''' with "3", or a first row "6" with a last row starting with "9", it walks backwards from the
    ''' last row and keeps the date of the earliest row in that run; any other last row gives today.
    ''' The result is formatted dd/mm/yyyy, and is empty when the table is empty or the first row is
    ''' neither value.
    ''' </summary>
    Public Function RecupDateMAJTeltarex() As String
        Dim DateMAJTeltarex As String = ""
        Dim rVers As DAO.Recordset
        On Error GoTo erreur
        rVers = db_com.OpenRecordset("SELECT * FROM version")
        If rVers.RecordCount > 0 Then
            DateMAJTeltarex = ""
            If rVers.Fields("version").Value = "7" Then
                rVers.MoveLast(0)
                ' Example: rows 7, 31, 32, 33 walk back from 33 to 31, then stop at 7 because its
                ' first digit differs and is not 9, so the date of row 31 is returned.
                If Left(rVers.Fields("version").Value, 1) = "3" Then
                    Dim sVersionPrecedente As String = ""
                    DateMAJTeltarex = ""
                    Do While Not rVers.EOF
                        If sVersionPrecedente <> "" Then
                            ' For version 7, a change of first digit ends the walk unless the new
                            ' digit is 9, so rows beginning with 9 are included in the run.
                            If Left(sVersionPrecedente, 1) <> Left(rVers.Fields("version").Value, 1) Then
                                If Left(rVers.Fields("version").Value, 1) <> "9" Then Exit Do
                            End If
                        End If
                        sVersionPrecedente = rVers.Fields("version").Value
                        DateMAJTeltarex = CDate(rVers.Fields("date").Value)
                        rVers.MovePrevious()
                    Loop
                Else
                    DateMAJTeltarex = Today
                End If
            ElseIf rVers.Fields("version").Value = "6" Then
                rVers.MoveLast(0)
                If Left(rVers.Fields("version").Value, 1) = "9" Then
                    Dim sVersionPrecedente As String = ""
                    DateMAJTeltarex = ""
                    Do While Not rVers.EOF
                        If sVersionPrecedente <> "" Then
                            ' For version 6 any change of first digit ends the walk.
                            If Left(sVersionPrecedente, 1) <> Left(rVers.Fields("version").Value, 1) Then Exit Do
                        End If
                        sVersionPrecedente = rVers.Fields("version").Value
                        DateMAJTeltarex = CDate(rVers.Fields("date").Value)
                        rVers.MovePrevious()
                    Loop
                Else
                    DateMAJTeltarex = Today
                End If
            End If
            ' The date was stored as text through CDate, so it is checked with IsDate and
            ' rewritten in the dd/mm/yyyy form.
            If DateMAJTeltarex <> "" Then
                If IsDate(DateMAJTeltarex) Then
                    DateMAJTeltarex = VB6.Format(DateMAJTeltarex, "dd/mm/yyyy")
                End If
            End If
        End If
        rVers.Close() : rVers = Nothing
        Return DateMAJTeltarex
erreur:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "RecupDateMAJTeltarex")
    End Function

    ''' <summary>
    ''' Replaces old medicament numbers with new ones in a document's decompressed text, using the
    ''' pairs loaded by rempli_Tab_NumMedi, and records the document in NumOrdo once changed.
    ''' Documents already listed in sNumDocuTraite are left untouched.
    ''' </summary>
    Private Sub ctrl_ordo(ByRef rDocu As DAO.Recordset)
        Dim bChangeCetteDocu As Boolean = False
        Dim texte, texte_old As String
        Dim i As Short
        Dim sDocuMajTraite As String = ""
        Dim rNum_ordo As DAO.Recordset
        For i = 1 To UBound(TabNumMediOld)
            texte = DeCompresseChaine(rDocu.Fields("texte").Value)
            ' Numbers are matched with "¤" on both sides, so old number 123 matches "¤123¤" but
            ' not the inside of "¤1234¤".
            If InStr(1, texte, "¤" & TabNumMediOld(i) & "¤", CompareMethod.Text) > 0 Then
                If InStr(1, sNumDocuTraite, "¤" & rDocu.Fields("num").Value & "¤") = 0 Then
                    If InStr(1, sDocuMajTraite, "¤" & TabNumMediOld(i) & "¤", CompareMethod.Text) = 0 Then
                        ' texte_old is read once per document, and each later replacement is
                        ' applied to the text already changed.
                        If Not bChangeCetteDocu Then texte_old = DeCompresseChaine(rDocu.Fields("texte").Value)
                        texte_old = Replace(texte_old, "¤" & TabNumMediOld(i) & "¤", "¤" & TabNumMedi(i) & "¤", 1, -1, CompareMethod.Text)
                        sDocuMajTraite = sDocuMajTraite & "¤" & TabNumMedi(i) & "¤"
                        ' The whole changed text is written back after each replacement, passed
                        ' through basSQL.SqlStr before being placed inside the statement.
                        basSQL.SqlExecute(db_pat, "UPDATE docu_data set texte = '" & basSQL.SqlStr(texte_old) & "' where num = " & rDocu.Fields("num").Value, 0, 0, False)
                        bChangeCetteDocu = True
                    End If
                End If
            End If
            System.Windows.Forms.Application.DoEvents()
        Next
        If bChangeCetteDocu Then
            ' After a change the document number is inserted into NumOrdo and sNumDocuTraite is
            ' rebuilt, so the next call skips this document.
            rNum_ordo = db_corr.OpenRecordset("select * from NumOrdo where num_ordo = " & rDocu.Fields("num").Value)
            If rNum_ordo.RecordCount > 0 Then Stop
            rNum_ordo.Close() : rNum_ordo = Nothing
            basSQL.SqlExecute(db_corr, "INSERT INTO NumOrdo (num_ordo) VALUES (" & rDocu.Fields("num").Value & ")", 0, 0, False)
            sNumDocuTraite = lecDocuTraite()
        End If
    End Sub

    ''' <summary>
    ''' Appends a starred line with sChaine and the time of day to traceCorrectif.txt in the local
    ''' folder, followed by a blank line; every error is ignored.
    ''' </summary>
    Private Sub TraceRoutine(ByRef sChaine As String)
        On Error Resume Next
        Dim iNumFic As Short = FreeFile()
        FileOpen(iNumFic, RepertoireLoocal & "traceCorrectif.txt", OpenMode.Append)
        PrintLine(iNumFic, "********* " & sChaine & " à " & TimeOfDay & " *********")
        PrintLine(iNumFic, "")
        FileClose(iNumFic)
    End Sub

    ''' <summary>
    ''' Builds the "¤n¤" list of all document numbers in NumOrdo and shows their count; rows 5 and
    ''' 12 give "¤5¤¤12¤", in which InStr finds "¤12¤" but not "¤1¤". An empty table gives "".
    ''' </summary>
    Private Function lecDocuTraite() As String
        lecDocuTraite = ""
        Dim rNumOrdo As DAO.Recordset
        rNumOrdo = db_corr.OpenRecordset("SELECT * FROM NumOrdo")
        If rNumOrdo.RecordCount > 0 Then
            ' MoveLast makes RecordCount complete before it is shown, then MoveFirst returns to
            ' the start for the walk.
            rNumOrdo.MoveLast(0)
            frmvide.compteur.Text = rNumOrdo.RecordCount
            frmvide.compteur.Refresh()
            rNumOrdo.MoveFirst()
            Do While (Not rNumOrdo.EOF)
                lecDocuTraite = lecDocuTraite & "¤" & rNumOrdo.Fields("num_ordo").Value & "¤"
                rNumOrdo.MoveNext()
            Loop
        End If
        rNumOrdo.Close() : rNumOrdo = Nothing
    End Function
End Module
