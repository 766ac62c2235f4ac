' Stores invoices in a DAO database and runs their signature through the Fisisv32 library. Each
' stored invoice is one header row in racine_table & "_DES", keyed by SDES_CODE. It also has an
' ordered list of serialized SSV blocks in racine_table & "_FSE", linked by SFSE_CODE_STOCK and
' marked unsigned or signed by SFSE_SIGNEE. CreerStockage writes the header from a descsto,
' Stocker appends the unsigned blocks and RecupererStockage reads them back in SFSE_CODE order,
' while SignerFSEStockee feeds the unsigned blocks into a Fisisv32 session, formats and signs
' them, and stores what FISISV_RecupStruct returns as the signed block. Every library step keeps
' the same order: FISISV_CommencerFSE, then one FISISV_CompleterFSE per block, then the
' formatting, encryption or signing call. Option Compare Text makes this module's =, <>, > and
' Select Case string tests ignore case, while String methods such as Contains and Replace still
' compare ordinally.
Option Compare Text

Namespace ZenveLio
''' <summary>
''' Every routine builds its table names by appending "_DES" or "_FSE" to racine_table and puts
''' record numbers straight into the SQL text, so callers pass a bare table prefix and integer keys.
''' The prefix "brouillon" changes which columns CreerStockage writes.
''' </summary>
Public Module Stockage

    ''' <summary>
    ''' Header of one stored invoice as the caller fills it. CreerStockage copies it column by
    ''' column into one new _DES row, so a member added here has no effect until a matching
    ''' assignment is added there. The VBFixedString and MarshalAs sizes only shape file I/O and
    ''' marshalling, and a plain assignment does not shorten a String. That is why nomprescrip is
    ''' cut to 27 characters explicitly before it is written.
    ''' </summary>
    Public Structure descsto
        Dim datfse As Date
        Dim nopatient As Integer
        <VBFixedString(27), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=27)>
        Dim nompatient As String
        <VBFixedString(27), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=27)>
        Dim prenompatient As String
        <VBFixedString(13), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=13)>
        Dim nosecu As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim aldfse As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim accfse As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim tpamo As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim tpcomp As String
        ''' <summary>
        ''' Like the other Integer, Short and Date members, lieuexec goes into its column
        ''' unconverted. A Date member left unset holds the language default of 1/1/0001 and is
        ''' passed to its column with that value.
        ''' </summary>
        Dim lieuexec As Short
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim carnetm As String
        <VBFixedString(3), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
        Dim atnbjours As String
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)>
        Dim atdatefin As String
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)>
        Dim datpres As String
        <VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)>
        Dim idprescripteur As String
        <VBFixedString(15), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)>
        Dim idprescription As String
        Dim nofseann As Integer
        Dim datefseann As Date
        <VBFixedString(27), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=27)>
        Dim nomprescrip As String
        Dim codepraticien As Integer
        ''' <summary>
        ''' fsesignee is a Short, not a Boolean. CreerStockage writes it over the False default it
        ''' first puts in SDES_FSE_SIGNEE, so this member alone decides the stored signed flag.
        ''' </summary>
        Dim fsesignee As Short
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim typefs As String
        ''' <summary>
        ''' identps, cleidentps, noemetteur, nomprat, raisonsoc and centreinfo have no fixed size,
        ''' and no length limit is applied to them when they are written.
        ''' </summary>
        Dim identps As String
        Dim cleidentps As String
        Dim nositu As Short
        Dim noemetteur As String
        Dim nomprat As String
        Dim raisonsoc As String
        Dim centreinfo As String
        <VBFixedString(2), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2)>
        Dim type_ident_structure As String
        <VBFixedString(14), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=14)>
        Dim ident_structure As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim cle_ident_structure As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim type_facture As String
        <VBFixedString(3), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
        Dim emplacement_facture As String
        ''' <summary>
        ''' These three numbers link this invoice to other _DES rows. SignerFSEStockee rewrites
        ''' SDES_NO_FSE_ASSOCIEE and SDES_NO_DRE_ASSOCIEE when it splits a type "3" invoice,
        ''' pointing each header at the other's SDES_CODE.
        ''' </summary>
        Dim no_facture_associee As Integer
        Dim no_fse_associee As Integer
        Dim no_dre_associee As Integer
        <VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)>
        Dim idremplacant As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)>
        Dim type_de_flux As String
        ''' <summary>
        ''' The TLA members, like the structure and invoice-type members above them, reach the
        ''' database only when racine_table is not "brouillon". no_serie_tla is a String, and a
        ''' Nothing value is stored as 0.
        ''' </summary>
        Dim etat_tla As Short
        Dim no_fact_tla As Integer
        Dim no_serie_tla As String
        Dim nb_charg_tla As Short
        ''' <summary>
        ''' TRIBORDEREAU and NAISSBENEF are written for every table prefix, the draft prefix
        ''' included.
        ''' </summary>
        <VBFixedString(3), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)>
        Dim TRIBORDEREAU As String
        <VBFixedString(10), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)>
        Dim NAISSBENEF As String
    End Structure
    ''' <summary>
    ''' Two module-wide descsto values that any code in the program can read or replace.
    ''' CreerStockage does not use them; it gets its header as an argument.
    ''' </summary>
    Public sto_param, sto_fse As descsto

    ''' <summary>
    ''' Inserts one _DES header built from ds and returns its new SDES_CODE, or 0 on failure. ds is
    ''' passed ByVal, so cutting nomprescrip below changes only this copy and never the caller's
    ''' structure. The recordset spans the whole _DES table. After Update, DAO puts the cursor back
    ''' where it was before AddNew, so MoveLast is used to reach the new row, relying on a dynaset
    ''' placing added rows at its end. The code returned here is what Stocker, SignerFSEStockee and
    ''' the other routines take as the stored invoice number.
    ''' </summary>
    Public Function CreerStockage(ByRef db As DAO.Database, racine_table As String, ds As descsto) As Integer

        Dim rstoc As DAO.Recordset

        Try

            ' ####### Stockage ############################
            rstoc = db.OpenRecordset("select * from " & racine_table & "_DES", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
            ' Defaults for a new header: lot 0, no transmission requested, no ARL and not signed.
            ' SDES_FSE_SIGNEE is set again from ds.fsesignee further down, so only the other three
            ' defaults remain.
            rstoc.AddNew()
            rstoc.Fields("SDES_NO_LOT").Value = 0
            rstoc.Fields("SDES_TRANS_DEMANDEE").Value = False
            rstoc.Fields("SDES_ARL").Value = False
            rstoc.Fields("SDES_FSE_SIGNEE").Value = False

            rstoc.Fields("SDES_DATFSE").Value = ds.datfse
            rstoc.Fields("SDES_NOPATIENT").Value = ds.nopatient
            rstoc.Fields("SDES_NOMPATIENT").Value = ds.nompatient
            rstoc.Fields("SDES_PRENOMPATIENT").Value = ds.prenompatient
            rstoc.Fields("SDES_NOSECU").Value = ds.nosecu
            rstoc.Fields("SDES_ALDFSE").Value = ds.aldfse
            rstoc.Fields("SDES_ACCFSE").Value = ds.accfse

            rstoc.Fields("SDES_TPAMO").Value = ds.tpamo
            rstoc.Fields("SDES_TPCOMP").Value = ds.tpcomp
            rstoc.Fields("SDES_LIEUEXEC").Value = ds.lieuexec
            rstoc.Fields("SDES_CARNETM").Value = ds.carnetm

            rstoc.Fields("SDES_ATDATEFIN").Value = ds.atdatefin
            rstoc.Fields("SDES_ATNBJOURS").Value = ds.atnbjours
            rstoc.Fields("SDES_DATPRES").Value = ds.datpres
            rstoc.Fields("SDES_IDPRESCRIPTEUR").Value = ds.idprescripteur
            rstoc.Fields("SDES_IDPRESCRIPTION").Value = ds.idprescription
            rstoc.Fields("SDES_NOFSEANN").Value = ds.nofseann
            rstoc.Fields("SDES_DATEFSEANN").Value = ds.datefseann

            ' Caps the prescriber name at its declared 27 characters using Mid from position 1. A
            ' 30-character name keeps its first 27 characters, while Nothing and shorter names are
            ' left as they are.
            If ds.nomprescrip IsNot Nothing Then
                If ds.nomprescrip.Length > 27 Then
                    ds.nomprescrip = Mid(ds.nomprescrip, 1, 27)
                End If
            End If
            rstoc.Fields("SDES_NOM_PRESCRIPT").Value = ds.nomprescrip
            rstoc.Fields("SDES_CODE_PRATICIEN").Value = ds.codepraticien

            rstoc.Fields("SDES_FSE_SIGNEE").Value = ds.fsesignee
            rstoc.Fields("SDES_TYPE_FSE").Value = ds.typefs
            rstoc.Fields("SDES_IDENT_PS").Value = ds.identps
            rstoc.Fields("SDES_CLE_IDENT_PS").Value = ds.cleidentps
            rstoc.Fields("SDES_NOM_PRAT").Value = ds.nomprat
            rstoc.Fields("SDES_NO_SITU").Value = ds.nositu
            rstoc.Fields("SDES_NO_EMETTEUR").Value = ds.noemetteur
            rstoc.Fields("SDES_RAISON_SOCIALE").Value = ds.raisonsoc
            rstoc.Fields("SDES_CENTREINFO").Value = ds.centreinfo

            ' The "brouillon" prefix skips the structure, invoice-type, associated-number,
            ' replacement and TLA columns, which keep their table defaults. Under Option Compare
            ' Text this test ignores case, so "Brouillon" and "BROUILLON" behave the same.
            If racine_table <> "brouillon" Then
                rstoc.Fields("SDES_TYPE_IDENT_STRUCTURE").Value = ds.type_ident_structure
                rstoc.Fields("SDES_IDENT_STRUCTURE").Value = ds.ident_structure
                rstoc.Fields("SDES_CLE_IDENT_STRUCTURE").Value = ds.cle_ident_structure
                rstoc.Fields("SDES_TYPE_FACTURE").Value = ds.type_facture
                rstoc.Fields("SDES_EMPLACEMENT_FACTURE").Value = ds.emplacement_facture
                rstoc.Fields("SDES_NO_FSE_ASSOCIEE").Value = ds.no_fse_associee
                rstoc.Fields("SDES_NO_DRE_ASSOCIEE").Value = ds.no_dre_associee
                rstoc.Fields("SDES_NO_FACTURE_ASSOCIEE").Value = ds.no_facture_associee
                rstoc.Fields("SDES_IDREMPLACANT").Value = ds.idremplacant
                rstoc.Fields("SDES_TYPE_FLUX").Value = ds.type_de_flux
                rstoc.Fields("SDES_ETAT_TLA").Value = ds.etat_tla
                rstoc.Fields("SDES_NO_FACT_TLA").Value = ds.no_fact_tla
                ' A Nothing serial number is stored as 0 instead of being passed through, so the
                ' column gets a value for every non-draft table.
                If ds.no_serie_tla Is Nothing Then
                    rstoc.Fields("SDES_NO_SERIE_TLA").Value = 0
                Else
                    rstoc.Fields("SDES_NO_SERIE_TLA").Value = ds.no_serie_tla
                End If
                rstoc.Fields("SDES_NB_CHARG_TLA").Value = ds.nb_charg_tla
            End If

            ' SDES_ABSENCEORDO has no counterpart in descsto and is always stored as an empty
            ' string.
            rstoc.Fields("SDES_ABSENCEORDO").Value = ""
            rstoc.Fields("SDES_TRIBORDEREAU").Value = ds.TRIBORDEREAU
            rstoc.Fields("SDES_NAISSBENEF").Value = ds.NAISSBENEF

            ' Update saves the row and MoveLast lands on it, so the key the database assigned can
            ' be read. The key goes through zerosinull and is then converted with CInt.
            rstoc.Update()
            rstoc.MoveLast()
            Dim retour = CInt(Teleservices.fonctionsCommunes.zerosinull(rstoc.Fields("SDES_CODE")))
            rstoc.Close()
            rstoc = Nothing

            ' The result is set before the range check. A code above 999999999 shows a message and
            ' returns 0 instead, even though the header row has already been written by then.
            CreerStockage = retour

            If retour > 999999999 Then
                MsgBox("Impossible de stocker la feuille de soins : numéro de FSE supérieur à 999999999." & vbCrLf &
                 "Vous devez créer une deuxième base de données TransCAM.", vbCritical + vbOKOnly, "TransCAM")
                Return 0
            End If

        Catch ex As Exception
            ' Any exception from the DAO calls above is reported through erreur with its text and
            ' stack trace, and the result becomes 0.
            erreur("Erreur dans la fonction CreerStockage " & ex.ToString & vbCrLf & ex.StackTrace)   'EVT 939
            CreerStockage = 0
        End Try

    End Function

    ''' <summary>
    ''' Deletes a stored invoice: first the _DES header, then every _FSE block that points to it.
    ''' Returns -1 (True as a Short) on success and 0 on any error. With On Error GoTo, a failure in
    ''' the first delete jumps straight to the handler, so in that case the blocks are not deleted.
    ''' </summary>
    Public Function SupprimerStockage(db As DAO.Database,
                                  racine_table As String,
                                  no_stockage As Integer) As Short
        ' Str puts a leading space before a non-negative number, and Trim removes it for the log
        ' line.
        Log("Suppression stockage " & racine_table & " identifiant : " & Trim(Str(no_stockage)))

        On Error GoTo L0
        db.Execute("delete from " & racine_table & "_DES where SDES_CODE = " & no_stockage)
        db.Execute("delete from " & racine_table & "_FSE where SFSE_CODE_STOCK = " & no_stockage)
        Return -1
L0:
        erreur("Erreur dans la fonction SupprimerStockage")
        Return 0
    End Function

    ''' <summary>
    ''' Appends the blocks of one invoice to racine_table &amp; "_FSE", one row per element in array
    ''' order, each serialized by SSVBloc2Buffer and linked to no_stockage. The array must end with
    ''' an element whose Type is 0, because the loop stops there. Without that sentinel the index
    ''' runs past the array, the exception is caught and 0 is returned. For example, blocks A, B and
    ''' then a Type 0 element give two rows. Success returns True, which becomes -1 as a Short.
    ''' </summary>
    Public Function Stocker(db As DAO.Database,
                                  racine_table As String,
                                  no_stockage As Integer,
                                  ByVal tabssv() As Teleservices.Structures_publiques_services.SSVBloc) As Short
        Try
            Dim rstocssv As DAO.Recordset = db.OpenRecordset(racine_table & "_FSE", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbSeeChanges)

            Dim idx As Short = 0
            While tabssv(idx).Type <> 0

                rstocssv.AddNew()
                rstocssv.Fields("sfse_code_stock").Value = no_stockage
                ' Blocks are stored unsigned, and SignerFSEStockee later reads only rows with
                ' SFSE_SIGNEE False to build its signing session.
                rstocssv.Fields("SFSE_SIGNEE").Value = False
                rstocssv.Fields("sfse_ssvbloc").Value = InterfaceSSV.SSVBloc2Buffer(tabssv(idx))
                rstocssv.Update()
                idx = idx + 1

            End While

            rstocssv.Close()
            rstocssv = Nothing
            Return True

        Catch ex As Exception
            erreur("Erreur dans la fonction Stocker : " & ex.Message)
            Stocker = 0
        End Try
    End Function

    ''' <summary>
    ''' Loads every block of one stored invoice, signed and unsigned, into tabssv in SFSE_CODE
    ''' order, converting each text with SSVBuffer2Bloc. It then sets Type 0 on the next element, so
    ''' the array ends with the same sentinel Stocker expects. The caller must size tabssv to at
    ''' least the row count plus one; otherwise the assignment fails and the handler returns 0. For
    ''' example, three rows fill tabssv(0) to tabssv(2) and mark tabssv(3). With no rows, only
    ''' tabssv(0) is marked and -1 is still returned.
    ''' </summary>
    Public Function RecupererStockage(db As DAO.Database,
                                  racine_table As String,
                                  no_stockage As Integer,
                                  ByRef tabssv() As Teleservices.Structures_publiques_services.SSVBloc) As Short

        On Error GoTo L0

        Dim rstocssv As DAO.Recordset
        Dim sqlstocssv As String
        Dim idx As Short = 0

        ' DISTINCTROW has no effect on a select from a single table, so every matching row is
        ' returned. A read-only snapshot is enough because nothing is written back.
        sqlstocssv = "SELECT DISTINCTROW SFSE_SSVBLOC From " & racine_table & "_FSE Where SFSE_CODE_STOCK = " &
        no_stockage & " ORDER BY SFSE_CODE"
        rstocssv = db.OpenRecordset(sqlstocssv,
        DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        While rstocssv.EOF = False
            tabssv(idx) = InterfaceSSV.SSVBuffer2Bloc(rstocssv.Fields("sfse_ssvbloc").Value)
            idx = idx + 1
            rstocssv.MoveNext()
        End While
        tabssv(idx).Type = 0
        rstocssv.Close()
        rstocssv = Nothing
        Return True
L0:
        erreur("Erreur dans la fonction RecupererStockage")
        RecupererStockage = 0
    End Function

    ''' <summary>
    ''' Re-signs an invoice that already has a signed block, using the CPS situation now selected,
    ''' and replaces that block. It reads the first signed _FSE row of invoice no and starts a
    ''' Fisisv32 session with it. It may rewrite the issuer identifiers to those of the current CPS
    ''' situation, then signs with FISISV_SSV_SignerFactureCPS and reads the result back with
    ''' FISISV_RecupStruct. Inside one DAO transaction it then swaps the stored block and updates
    ''' the header, and it returns True only when that transaction commits.
    ''' </summary>
    Public Function SecuriserFactureStockee(db As DAO.Database,
                                            racine_table As String,
                                            no As Integer) As Boolean

        Dim rstocdre, rstocssv, rstmppra As DAO.Recordset

        Dim rstocssvgrp As New GroupeSV

        ' The current practitioner must exist in accesbd32.bdd, matched on idps = identtableprat.
        ' The record is only checked for existence and is closed on every exit path.
        rstmppra = accesbd32.bdd.OpenRecordset("select * from praticien where idps = " & Teleservices.structures_publiques_cps.identtableprat,
         DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        If rstmppra.EOF Then
            MsgBox("Fonction SecuriserFactureStockee: enregistrement praticien courant non trouvé", MsgBoxStyle.Critical, "TransCAM")
            rstmppra.Close()
            Return False
        End If

        rstocdre = db.OpenRecordset("select * from " & racine_table & "_DES where SDES_CODE = " & no,
         DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        ' Only rows already marked signed qualify. If there are several, only the first row the
        ' recordset returns is used, and that row is the one deleted later.
        rstocssv = db.OpenRecordset("select * from " & racine_table & "_FSE where sfse_code_stock = " & no &
        " and SFSE_SIGNEE = true", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        ' A missing header or a missing signed block ends the call with False before any library
        ' session is started.
        If (rstocdre.EOF Or rstocssv.EOF) Then
            MsgBox("Fonction SecuriserFactureStockee: Impossible de trouver la facture à sécuriser dans le stockage", MsgBoxStyle.Critical, "TransCAM")
            rstmppra.Close()
            rstocdre.Close()
            rstocssv.Close()
            Return False
        End If

        Dim ssvbloc As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(rstocssv.Fields("SFSE_SSVBLOC").Value)
        Dim retour As Integer

        'Rappeler le CPS pour signer facture stockée
        retour = Teleservices.Fisisv32.FISISV_CommencerFSE()

        ' buffer2 is the raw stored text of the signed block. The replacements below work on this
        ' text, and it is what FISISV_CompleterFSE gets in the session opened just above.
        Dim buffer2 As String = rstocssv.Fields("SFSE_SSVBLOC").Value

        Dim etatenvoi As Integer
        ' The loop body runs exactly once.
        For etatenvoi = 0 To 0

            ' The stored issuer number is compared with fields 8 and 9 of the current CPS
            ' situation joined together. When they match, buffer2 stays unchanged.
            Dim av As String = rstocdre.Fields("SDES_NO_EMETTEUR").Value
            Dim app As String = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(8) & Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(9)
            If app <> av Then
                ' The question is asked only while mGestionFse.forcerIdentifiantFacturation is
                ' False. A Yes sets it to True, and it stays True until other code clears it, so
                ' later mismatching invoices are rewritten without asking. A No leaves it False:
                ' this invoice is then signed with its original identifiers, and the question
                ' comes back on the next mismatch.
                If Not mGestionFse.forcerIdentifiantFacturation Then
                    If MsgBox("Attention numéro de facturation et/ou de situation dans la FSE different de celui de la carte CPS" & vbCrLf &
                           "Etes vous certain de vouloir signer la FSE et les suivantes dans le même cas avec cette situation ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        mGestionFse.forcerIdentifiantFacturation = True
                    End If
                End If

                If mGestionFse.forcerIdentifiantFacturation Then
                    Dim codepraticien As String = rstocdre.Fields("SDES_CODE_PRATICIEN").Value
                    ' The new practitioner identifier is field 2 of the CPS block bloc1cps with
                    ' "001" appended.
                    Dim nvoidentifiant As String = Teleservices.structures_publiques_cps.bloc1cps.Fields(2) & "001"
                    Dim rstemp As DAO.Recordset
                    ' The practitioner row is looked up in db, the invoice database, by the code
                    ' stored on the header. If no row is found, nothing is replaced but the
                    ' signature still goes ahead.
                    rstemp = db.OpenRecordset("select * from praticien where idps = " & codepraticien, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                    If Not rstemp.EOF Then
                        Dim spec As String = rstemp.Fields("specialite").Value
                        Dim zone As String = rstemp.Fields("zonetarifaire").Value
                        Dim ancienident As String = rstemp.Fields("noidentnat").Value
                        ' Only the part of noidentnat before the first slash is searched for, so
                        ' "12345678/01" becomes "12345678".
                        If ancienident.Contains("/") Then
                            ancienident = ancienident.Split("/"c)(0)
                        End If
                        ' The order of the replacements matters. The identifier is swapped first,
                        ' then the longer pattern av & zone & spec becomes app followed by
                        ' situation fields 14 and 13, and only then is any remaining bare av
                        ' replaced by app. With av "AAA", zone "Z" and spec "S", the text "AAAZS"
                        ' is replaced as a whole. Replacing "AAA" first would leave a text that no
                        ' longer matches av2, so the zone and specialty would keep their old
                        ' values.
                        buffer2 = buffer2.Replace(ancienident, nvoidentifiant)
                        Dim av2 As String = av & zone & spec
                        Dim app2 As String = app & Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(14) & Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(13)
                        buffer2 = buffer2.Replace(av2, app2)

                        buffer2 = buffer2.Replace(av, app)

                    End If
                    rstemp.Close()
                End If
            End If
        Next

        ' The possibly rewritten text is fed as a single block, with Len giving its character
        ' count as the size argument.
        retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buffer2, Len(buffer2))
        ' Chr(Asc(s)) keeps only the first character of field 0 of the current situation, and that
        ' character is the last argument of the signing call.
        Dim bufcartevit = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(0)

        retour = Teleservices.Fisisv32.FISISV_SSV_SignerFactureCPS(Teleservices.structures_publiques_generales.G_resCPS,
                                                                Teleservices.structures_publiques_generales.G_resVitale,
                                                                Teleservices.structures_publiques_cps.codepin,
                                                                Chr(Asc(bufcartevit)))
        ' On return code &HFF21, the PIN is asked for again through demanderCodePinSimple and the
        ' signing call is repeated once with codepin as it then stands. A second failure is
        ' handled by TrapSSVError below.
        If retour = &HFF21 Then
            structures_publiques_librairie.interface_librairie.demanderCodePinSimple()
            retour = Teleservices.Fisisv32.FISISV_SSV_SignerFactureCPS(Teleservices.structures_publiques_generales.G_resCPS,
                                                                Teleservices.structures_publiques_generales.G_resVitale,
                                                                Teleservices.structures_publiques_cps.codepin,
                                                                Chr(Asc(bufcartevit)))
        End If

        ' When TrapSSVError reports an error, the function returns False and the stored block
        ' stays as it was.
        If Teleservices.Fisisv32.TrapSSVError(retour, -1, "SecuriserFactureStockee") Then
            SecuriserFactureStockee = False
            rstmppra.Close()
            rstmppra = Nothing

            rstocdre.Close()
            rstocdre = Nothing

            rstocssv.Close()
            rstocssv = Nothing
        Else
            ' Waits tempsattentelongapreslecteur seconds before reading the signed structure. The
            ' failure handler below and Err_SignerFSEStockee can lengthen this delay.
            Threading.Thread.Sleep(structures_publiques_librairie.tempsattentelongapreslecteur * 1000)

            ' The library writes into a preallocated string, here 32000 spaces with 32000 as the
            ' limit. Its return value is the structure type, and only 150 or 160 is accepted.
            Dim buferstruct As String = New String(" ", 32000)
            retour = Teleservices.Fisisv32.FISISV_RecupStruct(0, buferstruct, 32000)

            If retour <> 150 And retour <> 160 Then
                Dim msg As String = ("Structure récupérée différente de 150 ou 160 dans SecuriserFactureStockee()" & vbCrLf &
                                     "type bloc : " & retour & vbCrLf &
                                     buferstruct)
                MsgBox(msg, MsgBoxStyle.Critical, "Erreur RecupStruct")
                rstmppra.Close()
                rstocdre.Close()
                rstocssv.Close()
                Return False
            End If

            ' The swap is all-or-nothing. The old signed row is deleted and a new one is added on
            ' the same recordset, and the header becomes type "E" with an uppercased lot key taken
            ' from element 0 of the GroupeSV parsed from the new structure. Both updates are
            ' committed together or rolled back together. Trim removes the padding left from the
            ' 32000-space buffer before the text is stored.
            Teleservices.UpgradeSupport.DAODBEngine_definst.BeginTrans()
            Try
                rstocssvgrp.Buffer = buferstruct
                rstocssv.Delete()
                rstocssv.AddNew()
                rstocssv.Fields("SFSE_CODE_STOCK").Value = no
                rstocssv.Fields("SFSE_SIGNEE").Value = True
                rstocssv.Fields("SFSE_SSVBLOC").Value = Trim(buferstruct)
                rstocdre.Edit()
                rstocdre.Fields("SDES_TYPE_FSE").Value = "E"
                rstocdre.Fields("SDES_REGROUP_LOT").Value = UCase(rstocssvgrp(0))
                rstocdre.Update()
                rstocssv.Update()
                Teleservices.UpgradeSupport.DAODBEngine_definst.CommitTrans()
                rstmppra.Close()
                rstmppra = Nothing

                rstocdre.Close()
                rstocdre = Nothing

                rstocssv.Close()
                rstocssv = Nothing

                Return True
            Catch ex As Exception
                ' On failure the transaction is rolled back, and a delay of 1 to 5 seconds grows
                ' by 2 and is saved to the Options section of the tcecini file. For example, 2
                ' becomes 4 and then 6, after which it stops growing.
                Log("Erreur dans la fonction SecuriserFactureStockee :  " & ex.Message)
                MsgBox("Erreur dans la fonction SecuriserFactureStockee :  " & ex.Message)
                Teleservices.UpgradeSupport.DAODBEngine_definst.Rollback()
                rstmppra.Close()
                rstocdre.Close()
                rstocssv.Close()
                If structures_publiques_librairie.tempsattentelongapreslecteur > 0 And structures_publiques_librairie.tempsattentelongapreslecteur < 6 Then
                    structures_publiques_librairie.tempsattentelongapreslecteur = structures_publiques_librairie.tempsattentelongapreslecteur + 2
                    Teleservices.declare32.WritePrivateProfileString("Options", "tempsattentelongapreslecteur", structures_publiques_librairie.tempsattentelongapreslecteur, Teleservices.structures_publiques_generales.tcecini)
                End If
                SecuriserFactureStockee = False
            End Try


        End If
    End Function

    ''' <summary>
    ''' Maps an invoice type letter to its storage location. "T" gives "TLA", and every other value,
    ''' including an empty string, Nothing or an unknown letter, gives "PDT". Option Compare Text
    ''' makes the match ignore case, so "t" also gives "TLA".
    ''' </summary>
    Public Function DefinirEmplacement(ByVal type_fse As String) As String

        Select Case type_fse
            Case "S"
                Return "PDT"
            Case "T"
                Return "TLA"
            Case "E"
                Return "PDT"
            Case "D"
                Return "PDT"
            Case "G"
                Return "PDT"
            Case Else
                Return "PDT"
        End Select

    End Function

    ''' <summary>
    ''' Decodes a stored 1610 block with SSVBuffer2Bloc and returns its field at index 3.
    ''' SignerFSEStockee treats that field as the act code to look up and possibly replace.
    ''' </summary>
    Public Function getActeBloc1610(ByVal bloc1610 As String) As String
        Dim retour As String
        Dim ssvbloc As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(bloc1610)
        retour = ssvbloc.Fields(3)
        Return retour
    End Function

    ''' <summary>
    ''' Returns the replacement code for an act. The prestations row with this code is read, and if
    ''' its groupefonctgeneral, read through videsinull, equals "RESPS" (ignoring case), its
    ''' groupefonctdetail is returned. In every other case, including when no row matches, the
    ''' original code comes back. Single quotes are doubled, so a code such as O'B stays inside the
    ''' SQL literal. The query text goes through the shared majcsv.sqlstr, which this call
    ''' overwrites.
    ''' </summary>
    Public Function getActeAnonymise(ByVal acteOriginal As String) As String
        majcsv.sqlstr = "select * from prestations where code='" & Replace(acteOriginal, "'", "''") & "'"
        Dim rsactes As DAO.Recordset = accesbd32.bdd.OpenRecordset(majcsv.sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        ' EOF and BOF both True means the query found no row.
        If Not (rsactes.EOF And rsactes.BOF) Then
            If Teleservices.fonctionsCommunes.videsinull(rsactes.Fields("groupefonctgeneral")) = "RESPS" Then
                Dim retour As String = rsactes.Fields("groupefonctdetail").Value
                rsactes.Close()
                rsactes = Nothing
                Return retour
            End If
            rsactes.Close()
            rsactes = Nothing
        Else
            rsactes.Close()
        End If
        Return acteOriginal
    End Function

    ''' <summary>
    ''' Replaces every occurrence of acteBloc in the block text with its replacement code and sets
    ''' reservePS to True when the two codes differ. When they are the same, both are left
    ''' untouched, so the caller must start reservePS at False. String.Replace is ordinal and
    ''' case-sensitive and replaces matches in any field, not only the act field. For example, with
    ''' "ABC" mapped to "XYZ", every "ABC" in the text becomes "XYZ".
    ''' </summary>
    Public Function AnonymiserLesActesDeLaFacture(ByVal bloc1610 As String, ByVal acteBloc As String, ByRef reservePS As Boolean) As String
        Dim acteAnonymise As String = getActeAnonymise(acteBloc)
        If acteBloc <> acteAnonymise Then
            reservePS = True
            bloc1610 = bloc1610.Replace(acteBloc, acteAnonymise)
        End If
        Return bloc1610
    End Function

    ''' <summary>
    ''' Results of SignerFSEStockee, returned in its Short return value.
    ''' </summary>
    Enum retSignerFSEStockee
        Succes = 0
        Fail = 1
        Abandonner = 2
    End Enum


    ''' <summary>
    ''' Signs the unsigned blocks stored for invoice no and stores the signed result. Each pass of
    ''' the Do loop opens the header and the unsigned blocks, feeds them to a new Fisisv32 session
    ''' and formats the invoice with FISISV_SSV_FormaterFactures. Then, depending on SDES_TYPE_FSE
    ''' and the APCV flags, it encrypts the invoice and adds the Vitale, APCV or CPS signature.
    ''' Before each of these steps it feeds the structures read back with FISISV_RecupStruct into a
    ''' fresh session. After the loop, older signed rows are removed, the final structure is stored
    ''' as the signed block and the header is marked signed. A type "3" invoice is split into an FSE
    ''' header and a new DRE header that point to each other.
    ''' </summary>
    Public Function SignerFSEStockee(ByRef db As DAO.Database,
                                 racine_table As String,
                                 no As Integer,
                                 Optional proposerTransformationDegrade As Boolean = False,
                                 Optional poserQuestionTransformation As Boolean = True) As Short

        ' Despite its name, Inutilise is the retry flag of the Do loop. A first return code 4096
        ' from formatting sets it and restarts the whole session, and a second one while it is set
        ' ends with Fail. Every other path clears it, so the loop normally runs once.
        Dim Inutilise As Boolean = False
        Dim rstocdre, rstocssv As DAO.Recordset
        Dim rstocdrenew, rstocssvnew As DAO.Recordset
        Dim buffer, ssvbloc As String
        Dim NDRE As Integer
        ' Fisisv32 writes its results into strings supplied by the caller, so buffers are filled
        ' with 64000 spaces before each FISISV_RecupStruct call, with 64000 as the limit.
        buffer = Space(64000)
        Dim blocs As Teleservices.Structures_publiques_services.SSVBloc
        Dim size, retour As Integer
        ' Up to 9 distinct act codes from the 1610 blocks are gathered into a comma-separated list
        ' for SDES_ACTES_FACTURE.
        Dim nbactesappliques As Short = 0
        Dim listeactesfacture As String = ""

        Do
            rstocdre = db.OpenRecordset("select * from " & racine_table & "_DES where SDES_CODE = " & no,
             DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
            ' Only unsigned blocks are read, in SFSE_CODE order, which is also the order they are
            ' fed to FISISV_CompleterFSE.
            rstocssv = db.OpenRecordset("select * from " & racine_table &
             "_FSE where (SFSE_SIGNEE = False AND SFSE_CODE_STOCK = " & no &
             ") order by SFSE_CODE", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)

            ' With no header or no unsigned block there is nothing to sign. The message suggests
            ' deleting the record, and the function returns 0.
            If (rstocdre.EOF Or rstocssv.EOF) Then
                MsgBox("La FSE N° " & no & " n'a pas été stockée. Cette FSE ne peut pas être signée. Il est conseillé de la supprimer.", MsgBoxStyle.Exclamation, "Signature d'une FSE")

                SignerFSEStockee = 0
                rstocdre.Close()
                rstocdre = Nothing
                rstocssv.Close()
                rstocssv = Nothing

                Exit Function
            End If

            ' Each pass opens a new session, and every later FISISV_CompleterFSE call adds to the
            ' session opened here.
            retour = Teleservices.Fisisv32.FISISV_CommencerFSE()

            If Teleservices.Fisisv32.TrapSSVError(retour, -1, "") Then
                SignerFSEStockee = retSignerFSEStockee.Fail
                Exit Function
            End If

            Dim bufferdreue As String = ""
            While rstocssv.EOF = False
                ssvbloc = rstocssv.Fields("SFSE_SSVBLOC").Value


                'test bloc 1610
                '****************
                Try
                    ' Blocks whose text starts with "001610" carry an act. Its code is added only
                    ' if the list text does not already contain it as a substring. So with
                    ' "ABC,DEF" collected, a later "AB" is skipped, while "GHI" gives
                    ' "ABC,DEF,GHI" and a count of 3. String.Contains is unaffected by Option
                    ' Compare Text and is case-sensitive.
                    If Microsoft.VisualBasic.Left(ssvbloc, 6) = "001610" Then
                        Dim reservePS As Boolean = False
                        Dim acteBloc As String
                        acteBloc = getActeBloc1610(ssvbloc)
                        If nbactesappliques < 9 Then
                            If listeactesfacture.Contains(acteBloc) = False Then
                                If nbactesappliques = 0 Then
                                    listeactesfacture = acteBloc
                                Else
                                    listeactesfacture = listeactesfacture & "," & acteBloc
                                End If
                                nbactesappliques = nbactesappliques + 1
                            End If
                        End If


                        ' The block is rewritten with the replacement code before it is sent. When
                        ' a replacement happened, SDES_RESERVE_PS is set on the header at once,
                        ' once for each affected block.
                        ssvbloc = AnonymiserLesActesDeLaFacture(ssvbloc, acteBloc, reservePS)
                        If reservePS Then
                            rstocdre.Edit()
                            rstocdre.Fields("SDES_RESERVE_PS").Value = reservePS
                            rstocdre.Update()
                        End If

                    End If

                Catch ex As Exception

                End Try
                ' Any exception while handling a 1610 block is swallowed, and the block is sent in
                ' whatever form ssvbloc had reached. Each block is also appended to bufferdreue,
                ' and a library error closes both recordsets and returns Fail.
                size = Len(ssvbloc)
                bufferdreue = bufferdreue & ssvbloc
                retour = Teleservices.Fisisv32.FISISV_CompleterFSE(ssvbloc, size)

                If Teleservices.Fisisv32.TrapSSVError(retour, -1, "") Then
                    SignerFSEStockee = retSignerFSEStockee.Fail
                    rstocdre.Close()
                    rstocdre = Nothing
                    rstocssv.Close()
                    rstocssv = Nothing
                    Exit Function
                End If
                rstocssv.MoveNext()
            End While

            Try
                ' The act list is saved only when at least one act was found. A write error here
                ' is ignored, and signing goes on.
                If nbactesappliques > 0 Then
                    rstocdre.Edit()
                    rstocdre.Fields("SDES_ACTES_FACTURE").Value = listeactesfacture
                    rstocdre.Update()
                End If
            Catch ex As Exception

            End Try

            '############################
            '### FORCAGE FACTURE
            '############################
            Dim nomini As String = "FORCAGE_DEBUG"
            ' When the FORCAGE_DEBUG entry forcage_type in the tcecini file is non-zero, the user
            ' can override SDES_TYPE_FSE and SDES_TYPE_FACTURE before formatting. An empty answer
            ' has length 0, which converts to False and keeps the stored value, and the type
            ' letter is uppercased before it is saved.
            Dim nomentree As String = "forcage_type"
            If Teleservices.declare32.GetPrivateProfileint(nomini, nomentree, 0, Teleservices.structures_publiques_generales.tcecini) Then
                Dim typefse, typedre As String
                typefse = InputBox("FORCAGE : entrez SDES_TYPE_FSE" & vbCrLf &
                   "(S)ans vitale, (T)LA, (E)lectronique, (D)ésynchronisée, dé(G)radée, (I)ris " &
                   vbCrLf & "[Défaut : " & rstocdre.Fields("SDES_TYPE_FSE").Value & "]")
                If Len(typefse) Then
                    rstocdre.Edit()
                    rstocdre.Fields("SDES_TYPE_FSE").Value = UCase(typefse)
                    rstocdre.Update()
                End If

                typedre = InputBox("FORCAGE : entrez SDES_TYPE_FACTURE" & vbCrLf &
                   "1=FSE, 2=DRE, 3=FSE+DRE" &
                   vbCrLf & "[Défaut : " & rstocdre.Fields("SDES_TYPE_FACTURE").Value & "]")
                If Len(typedre) Then
                    rstocdre.Edit()
                    rstocdre.Fields("SDES_TYPE_FACTURE").Value = typedre
                    rstocdre.Update()
                End If
            End If

            Dim typefact As Integer
            ' typefact comes from the type letter, ignoring case: S gives 1, T gives 2, E and D
            ' both give 3, G gives 5, and anything else gives 0. It goes to
            ' FISISV_SSV_FormaterFactures together with SDES_TYPE_FACTURE.
            Select Case rstocdre.Fields("SDES_TYPE_FSE").Value
                Case "S" : typefact = 1
                Case "T" : typefact = 2
                Case "E" : typefact = 3
                Case "D" : typefact = 3
                Case "G" : typefact = 5
                Case Else : typefact = 0
            End Select

            ' The Vitale data counts as a test card only when regime "01", caisse "999" and centre
            ' "9999" all match. When no fields are loaded, it is treated as a real card.
            Dim cartedetest As Boolean = False
            If Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields IsNot Nothing Then
                If Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CODE_REGIME) = "01" And
                   Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE) = "999" And
                    Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE) = "9999" Then
                    cartedetest = True
                End If
            End If

            ' The third formatting argument is "D" when both the CPS and the Vitale data are test
            ' cards, "T" when only the CPS is, and "R" otherwise. ApcvService.lastType records the
            ' matching card type, and Chr(Asc("D")) is simply the character "D".
            If Teleservices.structures_publiques_cps.carte_de_test Then
                If cartedetest Then
                    retour = Teleservices.Fisisv32.FISISV_SSV_FormaterFactures(rstocdre.Fields("SDES_type_facture").Value,
                                                                            typefact, Chr(Asc("D")))
                    Teleservices.ApcvService.lastType = Teleservices.ServiceAUTH_APCV.TypeCarteType.Ps_Test

                Else
                    retour = Teleservices.Fisisv32.FISISV_SSV_FormaterFactures(rstocdre.Fields("SDES_type_facture").Value,
                                                                            typefact, Chr(Asc("T")))
                    Teleservices.ApcvService.lastType = Teleservices.ServiceAUTH_APCV.TypeCarteType.Ps

                End If
            Else
                retour = Teleservices.Fisisv32.FISISV_SSV_FormaterFactures(rstocdre.Fields("SDES_type_facture").Value,
                                                                            typefact, Chr(Asc("R")))
                Teleservices.ApcvService.lastType = Teleservices.ServiceAUTH_APCV.TypeCarteType.Pass

            End If

            ' When formatting returns 61457, degraded mode may be offered and the invoice is type
            ' E or D, the checks below are skipped. The flow then reaches the Vitale signature,
            ' where the same code is checked again and leads to the degraded-mode offer.
            If retour = 61457 And
             proposerTransformationDegrade And (rstocdre.Fields("SDES_TYPE_FSE").Value = "E" Or rstocdre.Fields("SDES_TYPE_FSE").Value = "D") Then
            Else
                ' Return codes &HFE01 to &HFEFF show a certificate warning at most once a day and
                ' are then treated as success. The date of the last warning is kept under
                ' messagecertificat/dernieredatemessage as dd/MM/yyyy. GetPrivateProfileString
                ' returns the number of characters it copied, so Left keeps just the stored text.
                ' If that text equals today's date, nothing is shown; otherwise, or when it is not
                ' a date, the warning appears and today's date is saved.
                If retour >= &HFE01 And retour <= &HFEFF Then
                    Dim dernieredate As String
                    dernieredate = Space(255)
                    retour = Teleservices.declare32.GetPrivateProfileString("messagecertificat", _
                            "dernieredatemessage", _
                            "", dernieredate, 255, Teleservices.structures_publiques_generales.tcecini)
                    dernieredate = Trim(Left(dernieredate, retour))
                    If IsDate(dernieredate) Then
                        If Format(Now, "dd/MM/yyyy") = dernieredate Then
                        Else
                            MsgBox("Les certificats de chiffrement utilisés sont périmés et doivent être mis à jour" & vbCrLf & _
                            "Veuillez contacter votre éditeur ou votre distributeur")
                            Teleservices.declare32.WritePrivateProfileString("messagecertificat", _
                            "dernieredatemessage", Format(Now, "dd/MM/yyyy"), Teleservices.structures_publiques_generales.tcecini)
                        End If
                    Else
                        MsgBox("Les certificats de chiffrement utilisés sont périmés et doivent être mis à jour" & vbCrLf & _
                                                  "Veuillez contacter votre éditeur ou votre distributeur")
                        Teleservices.declare32.WritePrivateProfileString("messagecertificat", _
                            "dernieredatemessage", Format(Now, "dd/MM/yyyy"), Teleservices.structures_publiques_generales.tcecini)
                    End If
                    retour = 0
                    Inutilise = False
                Else
                    ' Return code 58128 is passed to TrapSSVError for its own handling, but the
                    ' result is ignored and signing goes on as if formatting had succeeded.
                    If retour = 58128 Then
                        'non affichage du message concernant le JDT expiré.
                        'Ces certificats ne sont pas utilisés dans l'appli.
                        Teleservices.Fisisv32.TrapSSVError(retour, -1, "")
                        retour = 0
                        Inutilise = False
                    Else
                        ' Return code 4096 closes both recordsets. The first time, it sets
                        ' Inutilise and restarts the Do loop from the top; the second time, it
                        ' returns Fail.
                        If retour = 4096 Then
                            Log("Erreur 4096 lors de la signature de la facture " & no & If(Inutilise, "", " 2eme fois"))
                            rstocssv.Close()
                            rstocssv = Nothing
                            rstocdre.Close()
                            rstocdre = Nothing
                            If Inutilise Then
                                SignerFSEStockee = retSignerFSEStockee.Fail
                                Exit Function
                            Else
                                Inutilise = True
                                Continue Do
                            End If
                        Else
                            ' Any other code is left to TrapSSVError. An error ends with Fail;
                            ' otherwise Inutilise is cleared so the loop does not repeat.
                            If Teleservices.Fisisv32.TrapSSVError(retour, -1, "") Then
                                SignerFSEStockee = retSignerFSEStockee.Fail
                                rstocssv.Close()
                                rstocssv = Nothing
                                rstocdre.Close()
                                rstocdre = Nothing
                                Exit Function
                            End If
                            Inutilise = False

                        End If

                    End If

                End If
            End If


            ' Every type except "T" continues here, and the formatted invoice is read back.
            ' FISISV_RecupStruct(0) must return 150, 151, 152, 160, 161 or 162, and
            ' FISISV_RecupStruct(1) is kept only when it also returns one of these. A new session
            ' is fed these structures and encrypted with FISISV_SSV_ChiffrerFacture. The same
            ' read-back, restart and re-feed sequence comes before each later library step, so
            ' each step works on the output of the one before.
            If rstocdre.Fields("SDES_TYPE_FSE").Value <> "T" Then
                buffer = Space(64000)
                retour = Teleservices.Fisisv32.FISISV_RecupStruct(0, buffer, 64000)
                If retour <> 150 And retour <> 151 And retour <> 152 And retour <> 160 And retour <> 161 And retour <> 162 Then
                    MsgBox("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()",
                    MsgBoxStyle.Critical, "Erreur RecupStruct")
                    Log("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()")

                    SignerFSEStockee = retSignerFSEStockee.Fail
                    rstocssv.Close()
                    rstocdre.Close()
                    Exit Function
                End If

                ' The second structure gets its own 64000-space buffer, and traiterbufferstruct
                ' records whether it was returned.
                Dim buferstruct As String = Space(64000)
                buferstruct = New String(" ", 64000)
                retour = Teleservices.Fisisv32.FISISV_RecupStruct(1, buferstruct, 64000)
                Dim traiterbufferstruct As Boolean = False
                If retour = 150 Or retour = 151 Or retour = 152 Or retour = 160 Or retour = 161 Or retour = 162 Then
                    traiterbufferstruct = True
                End If

                Dim ssvbloc1 As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(buffer)
                Teleservices.Fisisv32.FISISV_CommencerFSE()
                retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buffer, Len(buffer))
                If traiterbufferstruct Then
                    retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buferstruct, Len(buferstruct))
                End If
                retour = Teleservices.Fisisv32.FISISV_SSV_ChiffrerFacture()

                If Teleservices.Fisisv32.TrapSSVError(retour, -1, "") Then
                    SignerFSEStockee = retSignerFSEStockee.Fail
                    rstocssv.Close()
                    rstocssv = Nothing
                    rstocdre.Close()
                    rstocdre = Nothing
                    Exit Function
                End If

                'NOUVELLE GESTION ASSURE A DROITS REGROUPES (VERSION 4.46)

                If Strfse.facfse.ident.avecAPCV Then
                    'CONSTITUE ICI LA LISTE DES PRESTATIONS ET LA PASSE A APCV
                    If Not Strfse.facfse.ident.avecAdr Then
                        ' The APCV path also needs the avecAdr flag; without it the invoice cannot
                        ' be billed and the function returns Fail.
                        MsgBox("Support droits amo non Adri, facturation impossible")
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocssv = Nothing
                        rstocdre.Close()
                        rstocdre = Nothing
                        Exit Function
                    End If

                    ' Each non-empty prestation of Strfse.facfse adds its code, an amount and the
                    ' invoice date. The amount is montantpersonnelpresta when that is non-zero,
                    ' otherwise prixunitaire. For example, one line with a personal amount of 25
                    ' and another with only a unit price of 10 give a total of 35.
                    Dim montanttotalfacture As Double = 0
                    Dim listefacture As New List(Of Tuple(Of String, Double, Date))
                    Dim prestation As Tuple(Of String, Double, Date)
                    For Each ligneprestation In Strfse.facfse.prest
                        If ligneprestation.presta_Renamed <> "" Then
                            Dim montant As Double
                            If ligneprestation.montantpersonnelpresta <> 0 Then
                                montant = ligneprestation.montantpersonnelpresta
                            Else
                                montant = ligneprestation.prixunitaire
                            End If
                            prestation = New Tuple(Of String, Double, Date)(ligneprestation.presta_Renamed, montant, Strfse.facfse.ident.datfse)
                            montanttotalfacture += montant
                            listefacture.Add(prestation)
                        End If
                    Next

                    If cartedetest Then
                        MsgBox("Attention, la signature va être effectuée à l'aide s'un support ApCV de démonstration")
                    End If

                    ' numserie from ServiceCommon is the serial passed to
                    ' FISISV_SSV_CalculerHashFactureAssure below.
                    Dim numserie As String = Teleservices.ServiceCommon.numserie
                    retour = Teleservices.Fisisv32.FISISV_RecupStruct(0, buffer, 64000)
                    If retour <> 150 And retour <> 151 And retour <> 152 And retour <> 160 And retour <> 161 And retour <> 162 Then
                        MsgBox("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()",
                            MsgBoxStyle.Critical, "Erreur RecupStruct")
                        Log("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()")

                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocdre.Close()
                        Exit Function
                    End If
                    Dim bloc216 As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(buffer)


                    buferstruct = New String(" ", 64000)
                    retour = Teleservices.Fisisv32.FISISV_RecupStruct(1, buferstruct, 64000)
                    traiterbufferstruct = False
                    If retour = 150 Or retour = 151 Or retour = 152 Or retour = 160 Or retour = 161 Or retour = 162 Then
                        traiterbufferstruct = True
                    End If


                    Teleservices.Fisisv32.FISISV_CommencerFSE()
                    retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buffer, Len(buffer))
                    If traiterbufferstruct Then
                        retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buferstruct, Len(buferstruct))
                    End If

                    ' The hash is computed over the structures fed just before it, and a library
                    ' error ends with Fail.
                    retour = Teleservices.Fisisv32.FISISV_SSV_CalculerHashFactureAssure(numserie)
                    If Teleservices.Fisisv32.TrapSSVError(retour, -1, "") Then
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocssv = Nothing
                        rstocdre.Close()
                        rstocdre = Nothing
                        Exit Function
                    End If

                    buffer = Space(64000)
                    retour = Teleservices.Fisisv32.FISISV_RecupStruct(0, buffer, 64000)
                    If retour <> 150 And retour <> 151 And retour <> 152 And retour <> 160 And retour <> 161 And retour <> 162 Then
                        MsgBox("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()",
                               MsgBoxStyle.Critical, "Erreur RecupStruct")
                        Log("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()")
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocdre.Close()
                        Exit Function
                    End If
                    Dim bloc2321 As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(buffer)

                    buferstruct = New String(" ", 64000)
                    retour = Teleservices.Fisisv32.FISISV_RecupStruct(1, buferstruct, 64000)
                    traiterbufferstruct = False
                    If retour = 150 Or retour = 151 Or retour = 152 Or retour = 160 Or retour = 161 Or retour = 162 Then
                        traiterbufferstruct = True
                    End If


                    ' Field 3 of the first post-hash structure, and of the second one when it
                    ' exists, is turned into bytes with Encoding.Default, the system ANSI code
                    ' page. These bytes go to the APCV call as the DRE and FSE hashes. Without a
                    ' second structure, tabFsemd5 stays Nothing.
                    Dim tabDremd5 As Byte() = System.Text.Encoding.Default.GetBytes(bloc2321.Fields(3))
                    Dim tabFsemd5 As Byte() = Nothing

                    If traiterbufferstruct Then
                        Dim bloc2322 As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(buferstruct)
                        tabFsemd5 = System.Text.Encoding.Default.GetBytes(bloc2322.Fields(3))
                    End If


                    'determination de l'ocurrence
                    Dim occurrenceTlaDre As String = ""
                    ' An occurrence is sent only when the complementary coverage is in mode 2, and
                    ' it is then numeroAMC. Otherwise an empty string is sent.
                    If Strfse.facfse.ident.cc.modegestion = 2 Then
                        'amc n'accepte que la 2..., les autres ocurence sont refusée pour le moment...
                        occurrenceTlaDre = Strfse.facfse.ident.cc.numeroAMC
                    End If

                    ' appel_signatureAPCV gets the invoice date, the computed total, the amount
                    ' already paid, the stored invoice number, the occurrence, both hashes and the
                    ' prestation list. A Nothing result means there is no APCV signature, and the
                    ' function ends with Fail.
                    Dim retourapcv = Teleservices.accesAPCV.appel_signatureAPCV(Strfse.facfse.ident.datfse,
                                                        montanttotalfacture, Strfse.facfse.ident.montanttotalregle,
                                                       no, occurrenceTlaDre,
                                                       tabDremd5, tabFsemd5,
                                                       listefacture)


                    If retourapcv Is Nothing Then
                        MsgBox("Signature Appli Carte Vitale impossible dans SignerFSEStockee()",
                             MsgBoxStyle.Critical, "Erreur APCV")
                        Log("Signature Appli Carte Vitale impossible dans SignerFSEStockee()")
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocdre.Close()
                        Exit Function
                    End If

                    Dim buferstruct217 As String = ""

                    ' The session is restarted with the post-hash structures. A type 157 block
                    ' holding the occurrence returned by APCV is then serialized and added, with
                    ' FieldsCount set to 1 and only field 0 filled.
                    Teleservices.Fisisv32.FISISV_CommencerFSE()
                    retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buffer, Len(buffer))
                    If traiterbufferstruct Then
                        retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buferstruct, Len(buferstruct))
                    End If
                    Dim bloc217 As Teleservices.Structures_publiques_services.SSVBloc
                    bloc217.Type = 157
                    bloc217.FieldsCount = 1
                    ReDim bloc217.Fields(1)
                    bloc217.Fields(0) = retourapcv.occurrence 'occurenece hash

                    buferstruct217 = InterfaceSSV.SSVBloc2Buffer(bloc217)

                    retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buferstruct217, Len(buferstruct217))
                    ' The FSE signature is binary, so it goes to FISISV_CompleterFSE_bt as bytes:
                    ' the "000170<#F>" header, then the signature bytes, then a closing "<#F>".
                    ' ReDim Preserve to an upper bound of header + signature + 3 gives exactly
                    ' that many bytes. With a 10-byte header and a 64-byte signature the array has
                    ' 78 bytes: 0–9 header, 10–73 signature and 74–77 separator.
                    If Not retourapcv.SignatureFSE Is Nothing Then
                        Dim entete1420 As Byte() = System.Text.Encoding.ASCII.GetBytes("000170<#F>")
                        Dim bloc1420 As Byte() = entete1420
                        ReDim Preserve bloc1420(bloc1420.Length + retourapcv.SignatureFSE.Length + 3)
                        Dim sepdebug As Byte() = System.Text.Encoding.ASCII.GetBytes("<#F>")

                        For idx = 0 To retourapcv.SignatureFSE.Length - 1
                            bloc1420(entete1420.Length + idx) = retourapcv.SignatureFSE(idx)
                        Next
                        For idx = 0 To sepdebug.Length - 1
                            bloc1420(entete1420.Length + retourapcv.SignatureFSE.Length + idx) = sepdebug(idx)
                        Next
                        retour = Teleservices.Fisisv32.FISISV_CompleterFSE_bt(bloc1420, bloc1420.Length)
                    End If
                    ' The DRE signature uses the same byte layout under the "000180<#F>" header.
                    If Not retourapcv.SignatureDRE Is Nothing Then
                        Dim entete1420D As Byte() = System.Text.Encoding.ASCII.GetBytes("000180<#F>")
                        Dim bloc1420D As Byte() = entete1420D
                        ReDim Preserve bloc1420D(bloc1420D.Length + retourapcv.SignatureDRE.Length + 3)
                        Dim sepdebug As Byte() = System.Text.Encoding.ASCII.GetBytes("<#F>")

                        For idx = 0 To retourapcv.SignatureDRE.Length - 1
                            bloc1420D(entete1420D.Length + idx) = retourapcv.SignatureDRE(idx)
                        Next
                        For idx = 0 To sepdebug.Length - 1
                            bloc1420D(entete1420D.Length + retourapcv.SignatureDRE.Length + idx) = sepdebug(idx)
                        Next
                        retour = Teleservices.Fisisv32.FISISV_CompleterFSE_bt(bloc1420D, bloc1420D.Length)
                    End If


                    ' With the APCV blocks in the session, the assured-party signature is added,
                    ' and a library error ends with Fail.
                    retour = Teleservices.Fisisv32.FISISV_SSV_AjouterSignatureAssureFacture()

                    If Teleservices.Fisisv32.TrapSSVError(retour, -1, "FISISV_SSV_AjouterSignatureAssureFacture") Then
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocssv = Nothing
                        rstocdre.Close()
                        rstocdre = Nothing
                        Exit Function
                    End If

                Else
                    ' Outside the APCV path, types G and S skip the Vitale signature. Other types
                    ' restart the session with the encrypted structures and sign with
                    ' FISISV_SSV_SignerFactureVitale using G_resVitale.
                    If rstocdre.Fields("SDES_TYPE_FSE").Value <> "G" And rstocdre.Fields("SDES_TYPE_FSE").Value <> "S" Then

                        retour = Teleservices.Fisisv32.FISISV_RecupStruct(0, buffer, 64000)
                        If retour <> 150 And retour <> 151 And retour <> 152 And retour <> 160 And
                    retour <> 161 And retour <> 162 Then
                            MsgBox("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()",
                            MsgBoxStyle.Critical, "Erreur RecupStruct")
                            Log("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()")
                            SignerFSEStockee = retSignerFSEStockee.Fail
                            rstocssv.Close()
                            rstocdre.Close()
                            Exit Function
                        End If

                        ssvbloc1 = InterfaceSSV.SSVBuffer2Bloc(buffer)

                        buferstruct = New String(" ", 64000)

                        retour = Teleservices.Fisisv32.FISISV_RecupStruct(1, buferstruct, 64000)
                        traiterbufferstruct = False
                        If retour = 150 Or retour = 151 Or retour = 152 Or retour = 160 Or retour = 161 Or retour = 162 Then
                            traiterbufferstruct = True
                        End If

                        Teleservices.Fisisv32.FISISV_CommencerFSE()
                        retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buffer, Len(buffer))
                        If traiterbufferstruct Then
                            retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buferstruct, Len(buferstruct))
                        End If

                        retour = Teleservices.Fisisv32.FISISV_SSV_SignerFactureVitale(Teleservices.structures_publiques_generales.G_resVitale)

                        '### PROPOSE LE DEGRADE EN CAS DE CARTE VITALE ABSENTE
                        If retour = 61457 And
                            proposerTransformationDegrade And (rstocdre.Fields("SDES_TYPE_FSE").Value = "E" Or rstocdre.Fields("SDES_TYPE_FSE").Value = "D") Then

                            ' On return code 61457 for a type E or D invoice, when the caller
                            ' allows it, the invoice can be switched to degraded mode. The user is
                            ' asked only when poserQuestionTransformation is set, and only Yes
                            ' converts; No and Cancel both return Fail.
                            Dim transformerEnDegrade As Boolean
                            If poserQuestionTransformation Then
                                transformerEnDegrade = MsgBox("Carte Vitale absente du lecteur" & vbCrLf &
                                                "Voulez vous signer cette Feuille de Soins en Dégradé ?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes
                            Else
                                transformerEnDegrade = True
                            End If

                            If transformerEnDegrade Then
                                typefact = 5
                                ' The header becomes type "G", so the signature started again
                                ' below formats it as degraded.
                                rstocdre.Edit()
                                rstocdre.Fields("SDES_TYPE_FSE").Value = "G"
                                rstocdre.Update()
                                '##############################################################################################
                                Dim listebloc As New List(Of String)
                                Dim premierbloc As String

                                ' The unsigned blocks are scanned again from the start, each
                                ' block's number taken from its first six characters. The scan
                                ' stops at a 1420 block and collects, in order, every block
                                ' numbered above 1420. For rows 1000, 1200, 1610 and 1700, the
                                ' list is 1610, 1700 and no 1420 is found.
                                rstocssv.MoveFirst()
                                Dim existeBloc1420 As Boolean = False
                                While rstocssv.EOF = False
                                    premierbloc = rstocssv.Fields("sfse_ssvbloc").Value
                                    Dim numbloc As Integer = CInt(Left(premierbloc, 6))
                                    If numbloc = 1420 Then
                                        existeBloc1420 = True
                                        Exit While
                                    End If
                                    If numbloc > 1420 Then
                                        listebloc.Add(premierbloc)
                                    End If
                                    rstocssv.MoveNext()
                                End While


                                ' Without a 1420 block, one is inserted before the collected
                                ' blocks by shifting them down one row. A new row gets the last
                                ' collected block, and walking backwards, each earlier row takes
                                ' the next lower one. The row that held the first collected block
                                ' then gets the 1420 placeholder text. Rows 1000, 1200, 1610, 1700
                                ' thus become 1000, 1200, 1420, 1610, 1700 in SFSE_CODE order.
                                ' This relies on the added row being last in the dynaset and on
                                ' the blocks above 1420 being the final rows.
                                If existeBloc1420 = False Then
                                    rstocssv.AddNew()
                                    System.Windows.Forms.Application.DoEvents()
                                    rstocssv.Fields("sfse_code_stock").Value = no
                                    rstocssv.Fields("SFSE_SIGNEE").Value = False
                                    rstocssv.Fields("sfse_ssvbloc").Value = listebloc(listebloc.Count - 1)
                                    rstocssv.Update()
                                    rstocssv.MovePrevious()
                                    For i = listebloc.Count - 2 To 0 Step -1
                                        rstocssv.MovePrevious()
                                        rstocssv.Edit()
                                        rstocssv.Fields("sfse_ssvbloc").Value = listebloc(i)
                                        rstocssv.Update()
                                    Next
                                    rstocssv.MovePrevious()
                                    rstocssv.Edit()
                                    rstocssv.Fields("sfse_ssvbloc").Value = "001420<#F>0<#F><#F><#F>"
                                    rstocssv.Update()
                                End If
                                ' Recordsets are closed before the recursive call, which reopens
                                ' them and signs the degraded invoice with
                                ' proposerTransformationDegrade False, so the offer cannot repeat.
                                ' Its result becomes this call's result.
                                rstocssv.Close()
                                rstocssv = Nothing
                                rstocdre.Close()
                                rstocdre = Nothing

                                '############################################################################################"
                                SignerFSEStockee = SignerFSEStockee(db, racine_table, no, False)
                                Exit Function
                            Else
                                SignerFSEStockee = retSignerFSEStockee.Fail
                            End If
                            rstocssv.Close()
                            rstocssv = Nothing
                            rstocdre.Close()
                            rstocdre = Nothing
                            Exit Function
                        End If

                        If Teleservices.Fisisv32.TrapSSVError(retour, -1, "FISISV_SSV_SignerFactureVitale") Then
                            SignerFSEStockee = retSignerFSEStockee.Fail
                            rstocssv.Close()
                            rstocssv = Nothing
                            rstocdre.Close()
                            rstocdre = Nothing
                            Exit Function
                        End If
                    End If
                End If
                ' Every type except "D" then gets the CPS signature on a fresh session fed with
                ' the latest structures read back. The last argument is the first character of
                ' field 0 of the current CPS situation, and return code &HFF21 triggers
                ' demanderCodePinSimple and one more attempt.
                If rstocdre.Fields("SDES_TYPE_FSE").Value <> "D" Then
                    retour = Teleservices.Fisisv32.FISISV_RecupStruct(0, buffer, 64000)
                    If retour <> 150 And retour <> 151 And retour <> 152 And retour <> 160 And retour <> 161 And retour <> 162 Then
                        MsgBox("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()",
                        MsgBoxStyle.Critical, "Erreur RecupStruct")
                        Log("Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()")
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocdre.Close()
                        Exit Function
                    End If

                    buferstruct = New String(" ", 64000)
                    retour = Teleservices.Fisisv32.FISISV_RecupStruct(1, buferstruct, 64000)
                    traiterbufferstruct = False
                    If retour = 150 Or retour = 151 Or retour = 152 Or retour = 160 Or retour = 161 Or retour = 162 Then
                        traiterbufferstruct = True
                    End If

                    Dim blocplot As Teleservices.Structures_publiques_services.SSVBloc = InterfaceSSV.SSVBuffer2Bloc(buffer)

                    Teleservices.Fisisv32.FISISV_CommencerFSE()
                    retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buffer, Len(buffer))
                    If traiterbufferstruct Then
                        retour = Teleservices.Fisisv32.FISISV_CompleterFSE(buferstruct, Len(buferstruct))
                    End If
                    Dim buildversion As String = Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(0)
                    retour = Teleservices.Fisisv32.FISISV_SSV_SignerFactureCPS(Teleservices.structures_publiques_generales.G_resCPS,
                      Teleservices.structures_publiques_generales.G_resVitale,
                      Teleservices.structures_publiques_cps.codepin, Chr(Asc(buildversion)))
                    If retour = &HFF21 Then
                        structures_publiques_librairie.interface_librairie.demanderCodePinSimple()
                        retour = Teleservices.Fisisv32.FISISV_SSV_SignerFactureCPS(Teleservices.structures_publiques_generales.G_resCPS,
                          Teleservices.structures_publiques_generales.G_resVitale,
                          Teleservices.structures_publiques_cps.codepin, Chr(Asc(buildversion)))
                    End If


                    If Teleservices.Fisisv32.TrapSSVError(retour, -1, "FISISV_SSV_SignerFactureCPS") Then
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocssv = Nothing
                        rstocdre.Close()
                        rstocdre = Nothing
                        Exit Function
                    End If
                End If
            End If
        Loop While Inutilise

        ' After the loop, the unsigned recordset is closed, the DAO cache is refreshed, and the
        ' program waits tempsattentelongapreslecteur seconds before reading and storing the signed
        ' result.
        rstocssv.Close()
        rstocssv = Nothing

        Teleservices.UpgradeSupport.DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)

        Threading.Thread.Sleep(structures_publiques_librairie.tempsattentelongapreslecteur * 1000)

        'Supprimer Les Blocs Déjà Stockés
        '################################
        rstocssv = db.OpenRecordset("Select * from " & racine_table &
        "_FSE where (SFSE_SIGNEE = True And SFSE_CODE_STOCK = " & no & ")",
        DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)

        ' Removes signed blocks left by an earlier signature of this invoice, so only the one
        ' stored below remains. After Delete the current row is no longer valid, so the loop moves
        ' on to the next row.
        If Not rstocssv.EOF Then
            While Not rstocssv.EOF
                rstocssv.Delete()
                rstocssv.MoveNext()
            End While
        End If
        rstocssv.Close()
        rstocssv = Nothing
        '##############################

        For iattente As Integer = 0 To 100
            ' The loop runs 101 times only to process pending window messages before the final
            ' read.
            System.Windows.Forms.Application.DoEvents()
        Next
        buffer = Space(64000)
        ' The final signed structure is read with RecupStruct(0). Any type outside 150–152 and
        ' 160–162 ends with Fail, with a message that includes the buffer text.
        retour = Teleservices.Fisisv32.FISISV_RecupStruct(0, buffer, 64000)

        If retour <> 150 And retour <> 151 And retour <> 152 And retour <> 160 And retour <> 161 And retour <> 162 Then
            Dim msg As String = "Structure récupérée différente de 150, 151, 152, 160, 161 ou 162 dans SignerFSEStockee()" & vbCrLf &
                                "type bloc : " & retour & vbCrLf &
                                buffer
            MsgBox(msg, MsgBoxStyle.Critical, "Erreur RecupStruct")
            Log(msg)

            SignerFSEStockee = retSignerFSEStockee.Fail
            rstocdre.Close()
            Exit Function
        Else
            blocs = InterfaceSSV.SSVBuffer2Bloc(buffer)
            ' This recordset only receives the new signed row; none of the unsigned rows it
            ' selects is changed.
            rstocssv = db.OpenRecordset("select * from " & racine_table & "_FSE where (SFSE_SIGNEE = False AND SFSE_CODE_STOCK = " & no & ") order by SFSE_CODE",
                DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)

            'Stocker ce Bloc Signé (Le même que ds le CKS)
            '*********************************************
            Dim nouveaublocdansFSE As Boolean
            Dim erreurpremiereoccurrence As Boolean

            ' The TRANSACTIONS/Signerfsestockee entry, default 1, decides whether the storage
            ' below runs inside a DAO transaction. Every commit and rollback, including the one in
            ' Err_SignerFSEStockee, reads the same entry, so they stay paired.
            If Teleservices.declare32.GetPrivateProfileint("TRANSACTIONS", "Signerfsestockee", 1, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                Teleservices.UpgradeSupport.DAODBEngine_definst.BeginTrans()
            End If

            Try
                erreurpremiereoccurrence = False
                ' The insert is tried at most twice. The first exception is logged and the loop
                ' tries again; a second one calls Err_SignerFSEStockee and returns Fail.
                ' nouveaublocdansFSE starts at the Boolean default False and ends the loop once a
                ' row is written.
                Do
                    Try
                        rstocssv.AddNew()
                        rstocssv.Fields("sfse_code_stock").Value = no
                        rstocssv.Fields("SFSE_SIGNEE").Value = True
                        rstocssv.Fields("sfse_ssvbloc").Value = Trim(buffer)
                        rstocssv.Update()
                        nouveaublocdansFSE = True
                        erreurpremiereoccurrence = False

                    Catch ex1 As Exception
                        Log("Erreur sur Stockage_Fse no = " & no & " exception = " & ex1.Message &
                            IIf(erreurpremiereoccurrence, " 2e fois", ""))
                        If erreurpremiereoccurrence = False Then
                            erreurpremiereoccurrence = True
                        Else
                            SignerFSEStockee = retSignerFSEStockee.Fail
                            Err_SignerFSEStockee()
                            rstocssv.Close()
                            rstocdre.Close()
                            Exit Function
                        End If
                    End Try

                Loop Until nouveaublocdansFSE

                ' The header is marked signed, its lot key is field 0 of the signed structure in
                ' upper case, and its location comes from DefinirEmplacement, so "T" gives "TLA".
                ' A key longer than 71 characters only shows a message; the header is still
                ' written.
                rstocdre.Edit()
                rstocdre.Fields("SDES_FSE_SIGNEE").Value = True
                If Len(blocs.Fields(0)) > 71 Then
                    MsgBox("ERREUR SYSTEME : Le Critère de Regroupement par Lots (CRL) renvoyé par les API Sesam-Vitale fait plus de 71 caractères. Impossible de signer la FSE. Contactez le support technique TransCAM.", vbCritical + vbOKOnly, "TransCAM - SignerFSEStockee")
                End If
                rstocdre.Fields("SDES_REGROUP_LOT").Value = UCase(blocs.Fields(0))
                rstocdre.Fields("SDES_EMPLACEMENT_FACTURE").Value = DefinirEmplacement(rstocdre.Fields("SDES_TYPE_FSE").Value)
                rstocdre.Update()
                ' A type "3" invoice is split in two. The second structure must be type 160, 161
                ' or 162; otherwise any open transaction is rolled back and the function returns
                ' Fail. DupliquerStockage then copies the header and only the unsigned blocks to a
                ' new record, NDRE.
                If rstocdre.Fields("SDES_type_facture").Value = "3" Then

                    Teleservices.UpgradeSupport.DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)

                    buffer = Space(64000)
                    retour = Teleservices.Fisisv32.FISISV_RecupStruct(1, buffer, 64000)
                    If retour <> 160 And retour <> 161 And retour <> 162 Then
                        If Teleservices.declare32.GetPrivateProfileint("TRANSACTIONS", "Signerfsestockee", 1, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                            Teleservices.UpgradeSupport.DAODBEngine_definst.Rollback()
                        End If
                        MsgBox("Structure récupérée différente de 160, 161 ou 162 dans SignerFSEStockee()",
                        MsgBoxStyle.Critical, "Erreur RecupStruct")
                        SignerFSEStockee = retSignerFSEStockee.Fail
                        rstocssv.Close()
                        rstocdre.Close()
                        Exit Function
                    End If

                    blocs = InterfaceSSV.SSVBuffer2Bloc(buffer)
                    'JE GERE DONC DEJA LA CREATION DU DRE DS CETTE FUNCTION DupliquerStockage, ON CREER DONC DEJA AVEC LE TYPE_FACTURE= 2 et on remet le type_facture du FSE a 1...
                    NDRE = DupliquerStockage(db, racine_table, no, True, False)

                    '###########################################################################
                    '###### On attend que le stockage du DRE soit effectué sur disque 
                    '###########################################################################
                    For iattente As Integer = 0 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    ' Before this, 101 DoEvents calls let pending messages run. The new header and
                    ' its unsigned blocks are then reopened by NDRE, and if either is missing, the
                    ' work is rolled back through Err_SignerFSEStockee and Fail is returned.
                    rstocdrenew = db.OpenRecordset("select * from " & racine_table & "_DES where SDES_CODE = " & NDRE,
                    DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                    rstocssvnew = db.OpenRecordset("select * from " & racine_table & "_FSE where (SFSE_SIGNEE = False AND SFSE_CODE_STOCK = " & NDRE & ") order by SFSE_CODE",
                                DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
                    If rstocdrenew.EOF Or rstocssvnew.EOF Then

                        MsgBox("La DRE N° " & NDRE & " n'a pas été stockée. Cette DRE ne peut pas être signée. Il est conseillé de la supprimer.", MsgBoxStyle.Exclamation, "Signature d'une DRE")

                        SignerFSEStockee = retSignerFSEStockee.Fail
                        Err_SignerFSEStockee()
                        rstocdrenew.Close()
                        rstocdrenew = Nothing
                        rstocssvnew.Close()
                        rstocssvnew = Nothing
                        rstocssv.Close()
                        rstocdre.Close()
                        Exit Function
                    End If

                    ' The copy becomes type "2" with the DRE's lot key and a link back to the FSE,
                    ' while the original becomes type "1" linked to NDRE. The signed DRE structure
                    ' is then stored under NDRE, so each record ends up with its own signed block.
                    rstocdrenew.Edit()
                    rstocdrenew.Fields("SDES_type_facture").Value = "2"


                    rstocdrenew.Fields("SDES_REGROUP_LOT").Value = UCase(blocs.Fields(0))
                    rstocdrenew.Fields("SDES_NO_FSE_ASSOCIEE").Value = no
                    rstocdrenew.Fields("SDES_NO_DRE_ASSOCIEE").Value = 0
                    rstocdrenew.Update()

                    rstocdre.Edit()
                    rstocdre.Fields("SDES_type_facture").Value = "1"
                    rstocdre.Fields("SDES_NO_FSE_ASSOCIEE").Value = 0
                    rstocdre.Fields("SDES_NO_DRE_ASSOCIEE").Value = NDRE
                    rstocdre.Update()

                    'Vérifiant si Stockage du bloc signé
                    System.Windows.Forms.Application.DoEvents()
                    rstocssvnew.AddNew()

                    System.Windows.Forms.Application.DoEvents()
                    rstocssvnew.Fields("sfse_code_stock").Value = NDRE
                    rstocssvnew.Fields("SFSE_SIGNEE").Value = True
                    rstocssvnew.Fields("sfse_ssvbloc").Value = Trim(buffer)
                    rstocssvnew.Update()
                    ' This commit covers the FSE block, both headers and the DRE block. If the
                    ' commit fails, the work is rolled back through Err_SignerFSEStockee and Fail
                    ' is returned.
                    If Teleservices.declare32.GetPrivateProfileint("TRANSACTIONS", "Signerfsestockee", 1, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                        Try
                            Teleservices.UpgradeSupport.DAODBEngine_definst.CommitTrans()
                        Catch ex1 As Exception
                            Log("Erreur sur Stockage_Fse SignerFseStockee CommitTrans no = " & no & " exception = " & ex1.Message)
                            SignerFSEStockee = retSignerFSEStockee.Fail
                            Err_SignerFSEStockee()
                            rstocssv.Close()
                            rstocdre.Close()
                            Exit Function
                        End Try
                    End If
                    rstocssvnew.Close()
                    rstocssvnew = Nothing
                    rstocdrenew.Close()
                    rstocdrenew = Nothing
                Else
                    ' For every other invoice type, the commit covers just the signed block and
                    ' the header.
                    If Teleservices.declare32.GetPrivateProfileint("TRANSACTIONS", "Signerfsestockee", 1, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                        Try
                            Teleservices.UpgradeSupport.DAODBEngine_definst.CommitTrans()
                        Catch ex1 As Exception
                            Log("Erreur sur Stockage_Fse SignerFseStockee CommitTrans no = " & no & " exception = " & ex1.Message)
                            SignerFSEStockee = retSignerFSEStockee.Fail
                            Err_SignerFSEStockee()
                            rstocssv.Close()
                            rstocdre.Close()
                            Exit Function
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' Any other exception during storage is logged with its stack trace, rolled back
                ' through Err_SignerFSEStockee and returned as Fail.
                Log("Erreur sur Stockage_Fse1 SignerFseStockee exception = " & ex.Message & vbCrLf & ex.StackTrace)
                SignerFSEStockee = retSignerFSEStockee.Fail
                Err_SignerFSEStockee()
                rstocssv.Close()
                rstocdre.Close()
                Exit Function
            End Try
        End If

        'fin ce(s) stockage(s) fait
        '###########################

        Try
            ' Idle lets DAO finish pending work before the recordsets are closed. An exception
            ' here still turns the result into Fail.
            System.Windows.Forms.Application.DoEvents()
            Teleservices.UpgradeSupport.DAODBEngine_definst.Idle()
            System.Windows.Forms.Application.DoEvents()
            rstocssv.Close()
            rstocssv = Nothing
            rstocdre.Close()
            rstocdre = Nothing
        Catch ex As Exception
            Log("Erreur sur Stockage_Fse2 SignerFseStockee exception = " & ex.Message & vbCrLf & ex.StackTrace)
            SignerFSEStockee = retSignerFSEStockee.Fail
            Err_SignerFSEStockee()
            Exit Function
        End Try

        ' Succes is returned only when every step above, storage included, has completed.
        SignerFSEStockee = retSignerFSEStockee.Succes

    End Function

    ''' <summary>
    ''' Shared failure handler for SignerFSEStockee. It rolls back the DAO transaction when the
    ''' TRANSACTIONS/Signerfsestockee setting enables transactions, ignoring any exception such as
    ''' there being no open transaction. It then lengthens the delay after reading: a delay of 1 to
    ''' 5 seconds grows by 2 and is saved to the Options section of tcecini. So 1 becomes 3, then 5,
    ''' then 7, after which it stays, and 0 is never changed.
    ''' </summary>
    Public Sub Err_SignerFSEStockee()
        If Teleservices.declare32.GetPrivateProfileint("TRANSACTIONS", "Signerfsestockee", 1, Teleservices.structures_publiques_generales.tcecini) = 1 Then
            Try
                Teleservices.UpgradeSupport.DAODBEngine_definst.Rollback()
            Catch ex As Exception
            End Try
        End If

        If structures_publiques_librairie.tempsattentelongapreslecteur > 0 And structures_publiques_librairie.tempsattentelongapreslecteur < 6 Then
            structures_publiques_librairie.tempsattentelongapreslecteur = structures_publiques_librairie.tempsattentelongapreslecteur + 2
            Teleservices.declare32.WritePrivateProfileString("Options", "tempsattentelongapreslecteur", structures_publiques_librairie.tempsattentelongapreslecteur, Teleservices.structures_publiques_generales.tcecini)
        End If
    End Sub

    ''' <summary>
    ''' Copies a _DES header to a new row, optionally with its blocks, and returns the new
    ''' SDES_CODE, or 0 when the original row is missing. Only the columns listed below are copied,
    ''' so a column added to _DES keeps its default in the copy unless it is added here.
    ''' </summary>
    Public Function DupliquerStockage(db As DAO.Database, racine_table As String, no_origine As Integer, dupliquer_blocs_non_signes As Boolean, dupliquer_blocs_signes As Boolean) As Integer

        Dim rstocdre, rstemp, rstoc, rstocssv As DAO.Recordset
        rstocdre = Nothing
        rstocdre = db.OpenRecordset("select * from " & racine_table & "_DES where SDES_CODE = " & no_origine,
           DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        If rstocdre.EOF Then
            MsgBox("ERREUR GRAVE dans la fonction DupliquerStockage : stockage no " & no_origine & " non trouvé",
            MsgBoxStyle.Critical, "TransCAM")
            DupliquerStockage = 0
            rstocdre.Close()
            rstocdre = Nothing
            Exit Function
        End If

        rstoc = Nothing
        rstocssv = Nothing
        ' Both recordsets are opened on a condition that matches no row as long as no code is 0,
        ' so AddNew has an open target without loading the tables.
        rstoc = db.OpenRecordset("select * from " & racine_table & "_DES where SDES_CODE = 0", DAO.RecordsetTypeEnum.dbOpenDynaset,
          Teleservices.structures_publiques_generales.dbOptions)
        rstocssv = db.OpenRecordset("select * from " & racine_table & "_FSE where SFSE_CODE = 0",
          DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        rstoc.AddNew()
        ' The new key is read right after AddNew, before Update. It becomes both the function's
        ' result and the SFSE_CODE_STOCK of every copied block.
        DupliquerStockage = rstoc.Fields("SDES_CODE").Value
        rstoc.Fields("SDES_CODE_PRATICIEN").Value = rstocdre.Fields("SDES_CODE_PRATICIEN").Value
        rstoc.Fields("SDES_DATFSE").Value = rstocdre.Fields("SDES_DATFSE").Value
        rstoc.Fields("SDES_NOPATIENT").Value = rstocdre.Fields("SDES_NOPATIENT").Value
        rstoc.Fields("SDES_NOMPATIENT").Value = rstocdre.Fields("SDES_NOMPATIENT").Value
        rstoc.Fields("SDES_PRENOMPATIENT").Value = rstocdre.Fields("SDES_PRENOMPATIENT").Value
        rstoc.Fields("SDES_NOSECU").Value = rstocdre.Fields("SDES_NOSECU").Value
        rstoc.Fields("SDES_ALDFSE").Value = rstocdre.Fields("SDES_ALDFSE").Value
        rstoc.Fields("SDES_ACCFSE").Value = rstocdre.Fields("SDES_ACCFSE").Value
        rstoc.Fields("SDES_TPAMO").Value = rstocdre.Fields("SDES_TPAMO").Value
        rstoc.Fields("SDES_TPCOMP").Value = rstocdre.Fields("SDES_TPCOMP").Value
        rstoc.Fields("SDES_LIEUEXEC").Value = rstocdre.Fields("SDES_LIEUEXEC").Value
        rstoc.Fields("SDES_CARNETM").Value = rstocdre.Fields("SDES_CARNETM").Value
        rstoc.Fields("SDES_ATNBJOURS").Value = rstocdre.Fields("SDES_ATNBJOURS").Value
        rstoc.Fields("SDES_ATDATEFIN").Value = rstocdre.Fields("SDES_ATDATEFIN").Value
        rstoc.Fields("SDES_DATPRES").Value = rstocdre.Fields("SDES_DATPRES").Value
        rstoc.Fields("SDES_IDPRESCRIPTEUR").Value = rstocdre.Fields("SDES_IDPRESCRIPTEUR").Value
        rstoc.Fields("SDES_IDPRESCRIPTION").Value = rstocdre.Fields("SDES_IDPRESCRIPTION").Value
        rstoc.Fields("SDES_NOFSEANN").Value = rstocdre.Fields("SDES_NOFSEANN").Value
        rstoc.Fields("SDES_DATEFSEANN").Value = rstocdre.Fields("SDES_DATEFSEANN").Value
        rstoc.Fields("SDES_NOM_PRESCRIPT").Value = rstocdre.Fields("SDES_NOM_PRESCRIPT").Value
        rstoc.Fields("SDES_TYPE_FSE").Value = rstocdre.Fields("SDES_TYPE_FSE").Value
        rstoc.Fields("SDES_FSE_SIGNEE").Value = rstocdre.Fields("SDES_FSE_SIGNEE").Value
        rstoc.Fields("SDES_REGROUP_LOT").Value = rstocdre.Fields("SDES_REGROUP_LOT").Value
        rstoc.Fields("SDES_NO_LOT").Value = rstocdre.Fields("SDES_NO_LOT").Value
        rstoc.Fields("SDES_TRANS_EN_COURS").Value = rstocdre.Fields("SDES_TRANS_EN_COURS").Value
        rstoc.Fields("SDES_TRANS_DEMANDEE").Value = rstocdre.Fields("SDES_TRANS_DEMANDEE").Value
        rstoc.Fields("SDES_DATE_DEMANDE").Value = rstocdre.Fields("SDES_DATE_DEMANDE").Value
        rstoc.Fields("SDES_TRANSMISE").Value = rstocdre.Fields("SDES_TRANSMISE").Value
        rstoc.Fields("SDES_DATE_TRANS").Value = rstocdre.Fields("SDES_DATE_TRANS").Value
        rstoc.Fields("SDES_ARL").Value = rstocdre.Fields("SDES_ARL").Value
        rstoc.Fields("SDES_DATE_ARL").Value = rstocdre.Fields("SDES_DATE_ARL").Value
        rstoc.Fields("SDES_ACCEPTEE").Value = rstocdre.Fields("SDES_ACCEPTEE").Value
        rstoc.Fields("SDES_IDENT_PS").Value = rstocdre.Fields("SDES_IDENT_PS").Value
        rstoc.Fields("SDES_CLE_IDENT_PS").Value = rstocdre.Fields("SDES_CLE_IDENT_PS").Value
        rstoc.Fields("SDES_NO_SITU").Value = rstocdre.Fields("SDES_NO_SITU").Value
        rstoc.Fields("SDES_NO_EMETTEUR").Value = rstocdre.Fields("SDES_NO_EMETTEUR").Value
        rstoc.Fields("SDES_NOM_PRAT").Value = rstocdre.Fields("SDES_NOM_PRAT").Value
        rstoc.Fields("SDES_RAISON_SOCIALE").Value = rstocdre.Fields("SDES_RAISON_SOCIALE").Value
        rstoc.Fields("SDES_CENTREINFO").Value = rstocdre.Fields("SDES_CENTREINFO").Value
        rstoc.Fields("SDES_ANNULEE").Value = rstocdre.Fields("SDES_ANNULEE").Value
        rstoc.Fields("SDES_ANCIEN_NO_LOT").Value = rstocdre.Fields("SDES_ANCIEN_NO_LOT").Value
        rstoc.Fields("SDES_TYPE_IDENT_STRUCTURE").Value = rstocdre.Fields("SDES_TYPE_IDENT_STRUCTURE").Value
        rstoc.Fields("SDES_IDENT_STRUCTURE").Value = rstocdre.Fields("SDES_IDENT_STRUCTURE").Value
        rstoc.Fields("SDES_CLE_IDENT_STRUCTURE").Value = rstocdre.Fields("SDES_CLE_IDENT_STRUCTURE").Value
        rstoc.Fields("SDES_TYPE_FACTURE").Value = rstocdre.Fields("SDES_TYPE_FACTURE").Value
        rstoc.Fields("SDES_EMPLACEMENT_FACTURE").Value = rstocdre.Fields("SDES_EMPLACEMENT_FACTURE").Value
        rstoc.Fields("SDES_NO_FSE_ASSOCIEE").Value = rstocdre.Fields("SDES_NO_FSE_ASSOCIEE").Value
        rstoc.Fields("SDES_NO_DRE_ASSOCIEE").Value = rstocdre.Fields("SDES_NO_DRE_ASSOCIEE").Value
        rstoc.Fields("SDES_NO_FACTURE_ASSOCIEE").Value = rstocdre.Fields("SDES_NO_FACTURE_ASSOCIEE").Value
        rstoc.Fields("SDES_IDREMPLACANT").Value = rstocdre.Fields("SDES_IDREMPLACANT").Value
        rstoc.Fields("SDES_TYPE_FLUX").Value = rstocdre.Fields("SDES_TYPE_FLUX").Value
        rstoc.Fields("SDES_ETAT_TLA").Value = rstocdre.Fields("SDES_ETAT_TLA").Value
        rstoc.Fields("SDES_NO_FACT_TLA").Value = rstocdre.Fields("SDES_NO_FACT_TLA").Value
        rstoc.Fields("SDES_NO_SERIE_TLA").Value = rstocdre.Fields("SDES_NO_SERIE_TLA").Value
        rstoc.Fields("SDES_NB_CHARG_TLA").Value = rstocdre.Fields("SDES_NB_CHARG_TLA").Value
        rstoc.Update()
        ' The two flags choose the blocks. Both together copy every row, one alone copies only
        ' unsigned or only signed rows, and neither copies none. Rows are added in SFSE_CODE
        ' order, so the copy keeps the original sequence.
        If dupliquer_blocs_non_signes Or dupliquer_blocs_signes Then
            If dupliquer_blocs_non_signes And dupliquer_blocs_signes Then
                rstemp = db.OpenRecordset("select * from " & racine_table & "_FSE where SFSE_CODE_STOCK = " &
              no_origine & " order by SFSE_CODE", DAO.RecordsetTypeEnum.dbOpenDynaset,
              Teleservices.structures_publiques_generales.dbOptions)
            ElseIf dupliquer_blocs_non_signes Then
                rstemp = db.OpenRecordset("select * from " & racine_table & "_FSE where SFSE_CODE_STOCK = " &
              no_origine & " and SFSE_SIGNEE = False order by SFSE_CODE",
              DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
            Else
                rstemp = db.OpenRecordset("select * from " & racine_table & "_FSE where SFSE_CODE_STOCK = " &
              no_origine & " and SFSE_SIGNEE = True order by SFSE_CODE",
              DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
            End If
            While Not rstemp.EOF
                rstocssv.AddNew()
                rstocssv.Fields("SFSE_CODE_STOCK").Value = DupliquerStockage
                rstocssv.Fields("SFSE_SIGNEE").Value = rstemp.Fields("SFSE_SIGNEE").Value
                rstocssv.Fields("SFSE_SSVBLOC").Value = rstemp.Fields("SFSE_SSVBLOC").Value
                rstocssv.Update()
                rstemp.MoveNext()
            End While
            rstemp.Close()
            rstemp = Nothing
        End If
        rstoc.Close()
        rstoc = Nothing
        rstocssv.Close()
        rstocssv = Nothing
        rstocdre.Close()
        rstocdre = Nothing
    End Function
    ''' <summary>
    ''' Works like DupliquerStockage, but always copies only the unsigned blocks and inserts a
    ''' placeholder 1420 block when the original has none. A request for signed blocks is refused
    ''' with 0 before anything is read. The header is copied unchanged, SDES_TYPE_FSE included.
    ''' </summary>
    Public Function DupliquerStockageversdegrade(db As DAO.Database, racine_table As String, no_origine As Integer, dupliquer_blocs_non_signes As Boolean, dupliquer_blocs_signes As Boolean) As Integer

        Dim rstocdre, rstoc, rstocssv As DAO.Recordset
        If dupliquer_blocs_signes Then
            MsgBox("ERREUR GRAVE dans la fonction DupliquerStockage : on ne peut dupliquer vers dégradé que si pas signé",
            MsgBoxStyle.Critical, "TransCAM")
            DupliquerStockageversdegrade = 0
            Exit Function
        End If
        rstocdre = Nothing
        rstocdre = db.OpenRecordset("select * from " & racine_table & "_DES where SDES_CODE = " & no_origine,
           DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        If rstocdre.EOF Then
            MsgBox("ERREUR GRAVE dans la fonction DupliquerStockage : stockage no " & no_origine & " non trouvé",
            MsgBoxStyle.Critical, "TransCAM")
            DupliquerStockageversdegrade = 0
            rstocdre.Close()
            rstocdre = Nothing
            Exit Function
        End If

        rstoc = Nothing
        rstocssv = Nothing
        rstoc = db.OpenRecordset("select * from " & racine_table & "_DES where SDES_CODE = 0", DAO.RecordsetTypeEnum.dbOpenDynaset,
          Teleservices.structures_publiques_generales.dbOptions)
        rstocssv = db.OpenRecordset("select * from " & racine_table & "_FSE where SFSE_CODE = 0",
          DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        rstoc.AddNew()
        DupliquerStockageversdegrade = rstoc.Fields("SDES_CODE").Value
        rstoc.Fields("SDES_CODE_PRATICIEN").Value = rstocdre.Fields("SDES_CODE_PRATICIEN").Value
        rstoc.Fields("SDES_DATFSE").Value = rstocdre.Fields("SDES_DATFSE").Value
        rstoc.Fields("SDES_NOPATIENT").Value = rstocdre.Fields("SDES_NOPATIENT").Value
        rstoc.Fields("SDES_NOMPATIENT").Value = rstocdre.Fields("SDES_NOMPATIENT").Value
        rstoc.Fields("SDES_PRENOMPATIENT").Value = rstocdre.Fields("SDES_PRENOMPATIENT").Value
        rstoc.Fields("SDES_NOSECU").Value = rstocdre.Fields("SDES_NOSECU").Value
        rstoc.Fields("SDES_ALDFSE").Value = rstocdre.Fields("SDES_ALDFSE").Value
        rstoc.Fields("SDES_ACCFSE").Value = rstocdre.Fields("SDES_ACCFSE").Value
        rstoc.Fields("SDES_TPAMO").Value = rstocdre.Fields("SDES_TPAMO").Value
        rstoc.Fields("SDES_TPCOMP").Value = rstocdre.Fields("SDES_TPCOMP").Value
        rstoc.Fields("SDES_LIEUEXEC").Value = rstocdre.Fields("SDES_LIEUEXEC").Value
        rstoc.Fields("SDES_CARNETM").Value = rstocdre.Fields("SDES_CARNETM").Value
        rstoc.Fields("SDES_ATNBJOURS").Value = rstocdre.Fields("SDES_ATNBJOURS").Value
        rstoc.Fields("SDES_ATDATEFIN").Value = rstocdre.Fields("SDES_ATDATEFIN").Value
        rstoc.Fields("SDES_DATPRES").Value = rstocdre.Fields("SDES_DATPRES").Value
        rstoc.Fields("SDES_IDPRESCRIPTEUR").Value = rstocdre.Fields("SDES_IDPRESCRIPTEUR").Value
        rstoc.Fields("SDES_IDPRESCRIPTION").Value = rstocdre.Fields("SDES_IDPRESCRIPTION").Value
        rstoc.Fields("SDES_NOFSEANN").Value = rstocdre.Fields("SDES_NOFSEANN").Value
        rstoc.Fields("SDES_DATEFSEANN").Value = rstocdre.Fields("SDES_DATEFSEANN").Value
        rstoc.Fields("SDES_NOM_PRESCRIPT").Value = rstocdre.Fields("SDES_NOM_PRESCRIPT").Value
        rstoc.Fields("SDES_TYPE_FSE").Value = rstocdre.Fields("SDES_TYPE_FSE").Value
        rstoc.Fields("SDES_FSE_SIGNEE").Value = rstocdre.Fields("SDES_FSE_SIGNEE").Value
        rstoc.Fields("SDES_REGROUP_LOT").Value = rstocdre.Fields("SDES_REGROUP_LOT").Value
        rstoc.Fields("SDES_NO_LOT").Value = rstocdre.Fields("SDES_NO_LOT").Value
        rstoc.Fields("SDES_TRANS_EN_COURS").Value = rstocdre.Fields("SDES_TRANS_EN_COURS").Value
        rstoc.Fields("SDES_TRANS_DEMANDEE").Value = rstocdre.Fields("SDES_TRANS_DEMANDEE").Value
        rstoc.Fields("SDES_DATE_DEMANDE").Value = rstocdre.Fields("SDES_DATE_DEMANDE").Value
        rstoc.Fields("SDES_TRANSMISE").Value = rstocdre.Fields("SDES_TRANSMISE").Value
        rstoc.Fields("SDES_DATE_TRANS").Value = rstocdre.Fields("SDES_DATE_TRANS").Value
        rstoc.Fields("SDES_ARL").Value = rstocdre.Fields("SDES_ARL").Value
        rstoc.Fields("SDES_DATE_ARL").Value = rstocdre.Fields("SDES_DATE_ARL").Value
        rstoc.Fields("SDES_ACCEPTEE").Value = rstocdre.Fields("SDES_ACCEPTEE").Value
        rstoc.Fields("SDES_IDENT_PS").Value = rstocdre.Fields("SDES_IDENT_PS").Value
        rstoc.Fields("SDES_CLE_IDENT_PS").Value = rstocdre.Fields("SDES_CLE_IDENT_PS").Value
        rstoc.Fields("SDES_NO_SITU").Value = rstocdre.Fields("SDES_NO_SITU").Value
        rstoc.Fields("SDES_NO_EMETTEUR").Value = rstocdre.Fields("SDES_NO_EMETTEUR").Value
        rstoc.Fields("SDES_NOM_PRAT").Value = rstocdre.Fields("SDES_NOM_PRAT").Value
        rstoc.Fields("SDES_RAISON_SOCIALE").Value = rstocdre.Fields("SDES_RAISON_SOCIALE").Value
        rstoc.Fields("SDES_CENTREINFO").Value = rstocdre.Fields("SDES_CENTREINFO").Value
        rstoc.Fields("SDES_ANNULEE").Value = rstocdre.Fields("SDES_ANNULEE").Value
        rstoc.Fields("SDES_ANCIEN_NO_LOT").Value = rstocdre.Fields("SDES_ANCIEN_NO_LOT").Value
        rstoc.Fields("SDES_TYPE_IDENT_STRUCTURE").Value = rstocdre.Fields("SDES_TYPE_IDENT_STRUCTURE").Value
        rstoc.Fields("SDES_IDENT_STRUCTURE").Value = rstocdre.Fields("SDES_IDENT_STRUCTURE").Value
        rstoc.Fields("SDES_CLE_IDENT_STRUCTURE").Value = rstocdre.Fields("SDES_CLE_IDENT_STRUCTURE").Value
        rstoc.Fields("SDES_TYPE_FACTURE").Value = rstocdre.Fields("SDES_TYPE_FACTURE").Value
        rstoc.Fields("SDES_EMPLACEMENT_FACTURE").Value = rstocdre.Fields("SDES_EMPLACEMENT_FACTURE").Value
        rstoc.Fields("SDES_NO_FSE_ASSOCIEE").Value = rstocdre.Fields("SDES_NO_FSE_ASSOCIEE").Value
        rstoc.Fields("SDES_NO_DRE_ASSOCIEE").Value = rstocdre.Fields("SDES_NO_DRE_ASSOCIEE").Value
        rstoc.Fields("SDES_NO_FACTURE_ASSOCIEE").Value = rstocdre.Fields("SDES_NO_FACTURE_ASSOCIEE").Value
        rstoc.Fields("SDES_IDREMPLACANT").Value = rstocdre.Fields("SDES_IDREMPLACANT").Value
        rstoc.Fields("SDES_TYPE_FLUX").Value = rstocdre.Fields("SDES_TYPE_FLUX").Value
        rstoc.Fields("SDES_ETAT_TLA").Value = rstocdre.Fields("SDES_ETAT_TLA").Value
        rstoc.Fields("SDES_NO_FACT_TLA").Value = rstocdre.Fields("SDES_NO_FACT_TLA").Value
        rstoc.Fields("SDES_NO_SERIE_TLA").Value = rstocdre.Fields("SDES_NO_SERIE_TLA").Value
        rstoc.Fields("SDES_NB_CHARG_TLA").Value = rstocdre.Fields("SDES_NB_CHARG_TLA").Value
        rstoc.Update()

        ' Block numbers are compared as text using their first six characters. With zero-padded
        ' digits of equal length, text order matches numeric order, so "001610" > "001420". The
        ' placeholder goes just before the first block numbered above 1420 unless a 1420 block
        ' comes first, and it is inserted at most once. For 001000, 001200, 001610 the copy is
        ' 001000, 001200, the placeholder, 001610. Blocks of six characters or fewer are copied
        ' without this check.
        Dim inseredegrade As Boolean = False
        Dim requete = "select * from " & racine_table & "_FSE where SFSE_CODE_STOCK = " & no_origine & " and SFSE_SIGNEE = False order by SFSE_CODE"
        Dim rs As DAO.Recordset = db.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        While rs.EOF = False
            If inseredegrade = False Then
                If Len(Teleservices.fonctionsCommunes.videsinull(rs.Fields("SFSE_SSVBLOC"))) > 6 Then
                    If Mid(Teleservices.fonctionsCommunes.videsinull(rs.Fields("SFSE_SSVBLOC")), 1, 6) = "001420" Then
                        inseredegrade = True
                    Else
                        If Mid(Teleservices.fonctionsCommunes.videsinull(rs.Fields("SFSE_SSVBLOC")), 1, 6) > "001420" Then
                            rstocssv.AddNew()
                            rstocssv.Fields("SFSE_CODE_STOCK").Value = DupliquerStockageversdegrade
                            rstocssv.Fields("SFSE_SIGNEE").Value = rs.Fields("SFSE_SIGNEE").Value
                            rstocssv.Fields("SFSE_SSVBLOC").Value = "001420<#F>0<#F><#F><#F>"
                            rstocssv.Update()
                            inseredegrade = True
                        End If
                    End If
                End If
            End If
            rstocssv.AddNew()
            rstocssv.Fields("SFSE_CODE_STOCK").Value = DupliquerStockageversdegrade
            rstocssv.Fields("SFSE_SIGNEE").Value = rs.Fields("SFSE_SIGNEE").Value
            rstocssv.Fields("SFSE_SSVBLOC").Value = rs.Fields("SFSE_SSVBLOC").Value
            rstocssv.Update()
            rs.MoveNext()
        End While

        rs.Close()
        rs = Nothing

        rstoc.Close()
        rstoc = Nothing
        rstocssv.Close()
        rstocssv = Nothing
        rstocdre.Close()
        rstocdre = Nothing

    End Function

    ''' <summary>
    ''' Deletes the blocks of one stored invoice that match the signed flag bSigne. All of them are
    ''' deleted when lTypeDeGroupe is 0; otherwise only those whose GroupeSV.TypeDeGroupe equals it.
    ''' The same GroupeSV is reused for every row, with SupprimerChamps called before each new
    ''' buffer is assigned.
    ''' </summary>
    Public Sub StockageSupprimerGroupe(ByVal db As DAO.Database, ByVal racine_table As String, ByVal lCodeStockage As Integer, ByVal bSigne As Boolean,
                                       ByVal lTypeDeGroupe As Integer)
        Dim sqlstocssv As String
        Dim grpstocssv As New GroupeSV
        Dim rstocssv As DAO.Recordset

        Dim sb As String

        ' The flag becomes the SQL literal true or false.
        If bSigne Then
            sb = "true"
        Else
            sb = "false"
        End If

        sqlstocssv = "select * from " & racine_table & "_FSE where SFSE_CODE_STOCK = " & lCodeStockage & " and SFSE_SIGNEE = " & sb & " order by sfse_code"

        rstocssv = db.OpenRecordset(sqlstocssv, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
        While rstocssv.EOF = False
            grpstocssv.SupprimerChamps()
            grpstocssv.Buffer = rstocssv.Fields("SFSE_SSVBLOC").Value
            If lTypeDeGroupe = 0 Then
                'supprimer tout
                rstocssv.Delete()
            Else
                If grpstocssv.TypeDeGroupe = lTypeDeGroupe Then
                    rstocssv.Delete()
                End If
            End If
            ' MoveNext after Delete moves from the deleted row to the next one, so each row is
            ' visited once.
            rstocssv.MoveNext()
        End While

        rstocssv.Close()
        rstocssv = Nothing

    End Sub

End Module
End Namespace
