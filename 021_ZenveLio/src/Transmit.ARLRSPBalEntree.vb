' Drains the incoming mailbox folders. Mailbox paths come from the tcecini ini file, every mailbox
' subfolder that holds the temporary inbox folder is listed, and each file found in it is handed
' to TransTraiterUnARLouRSP_BALin. After all files are handled, each RSP identifier held in the
' shared rsparapprocher array goes through EV79TRTRSP, and an optional export follows when the ini
' asks for it. EV79TRTRSP reconciles the payment returns of every FSE the RSP mentions against the
' paiements table, marking them paid or unpaid, leaving them unmarked, or queuing them for a DRE
' cancellation. setCheminFinalFichier moves a file from its temporary folder into the folder named
' without the last three characters.
Option Compare Text

Imports System.Data.OleDb
Imports DAO

Imports System.IO
Imports System.Windows.Forms

Imports Teleservices
Imports Fisigrille
Imports TLSi_AssertionLibrary2
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.FileSystem


Namespace ZenveLio
Partial Public Module Transmit
    ''' <summary>
    ''' Returns -1 on every path that completes; AppelAvantEnvoi is only passed on to each per-file
    ''' call.
    ''' </summary>
    Function TransTraiterTousARLetRSP_BALin(ByRef AppelAvantEnvoi As Boolean) As Short
        '-----------------------------------------------------------------------------
        ' Objet		: Traitement des ARL et RSP de la BAL d'entree
        '-----------------------------------------------------------------------------
        '---------------------------------------------------------------------
        Dim cw1 As Integer
        Dim indice, nndos As Integer
        Dim k, trouv As Integer
        Dim chemin, modele, mdl, sauv As String
        Dim PathBalIn As String
        Dim tblfic(,), paramod, docpaths() As String
        Dim nbrdocs As Short
        Dim Tabdospaths(), tabdossiers() As String
        Dim nbrdos As Integer
        Dim nomdos As String
        Dim fichier, resdir As String
        Dim lafic, pfich, ppath, pspath As String
        Dim strFile As String
        Dim allf As String
        Dim FncReturnValue As Short
        Dim dir_export As String

        Dim TabFic() As String
        Dim Fic As String
        Dim LngPath As Integer
        Dim NbrFicItem As Integer
        Dim PathIn, PathName As String

        ' Reset so the later reconciliation pass sees only RSP identifiers set after this point;
        ' if nothing sets it again, the function returns before that pass.
        rsparapprocher = Nothing

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        iARLTraites = 0
        Dim repchmp As Boolean = False
        Dim fichamc As Boolean = False
        Dim pathamc As String = ""

        Try


            'Récupération du sous repertoire BAL
            lafic = Space(255)

            chemin = ""
            pfich = ""
            mdl = ""
            sauv = ""
            strFile = ""

            '--------------------------------------------------------------------------------
            ' Lecture du sous repertoire support a partir du repertoire de la BAL d'entree
            '--------------------------------------------------------------------------------
            cw1 = declare32.GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", lafic, 255, Teleservices.structures_publiques_generales.tcecini)
            ' GetPrivateProfileString returns the number of characters copied into the 255-space
            ' buffer, so Left keeps just the value; the trailing backslash lets folder names be
            ' appended directly.
            chemin = Trim(Left(lafic, cw1))
            If Right(chemin, 1) <> "\" Then chemin = chemin & "\"

            cw1 = declare32.GetPrivateProfileString("inbox", "balinpath", "In\", lafic, 255, Teleservices.structures_publiques_generales.tcecini)
            pfich = Trim(Left(lafic, cw1))
            ' Both branches give the inbox folder name followed by TMP\: the default "In\" becomes
            ' "InTMP\", and so does "In".
            If Right(pfich, 1) <> "\" Then
                pfich = pfich & "TMP\"
            Else
                pfich = Left(pfich, Len(pfich) - 1) & "TMP\"
            End If

            indice = 0
            ' Dir with vbDirectory returns files as well as folders; entries that lack the TMP
            ' inbox folder are dropped by the existence check below. tabdossiers is filled from
            ' index 1, so slot 0 stays unused.
            mdl = Dir(chemin & "*.*", vbDirectory)
            ' extraction liste des repertoires dans icon_dostra_lst

            ' récupére la liste des repertoire support  ( délimitation des BAL )
            '--------------------------------------------------------------------
            While Len(mdl) > 0

                ' on ne lit pas le repertoire "." et ".."

                If Left(mdl, 1) <> "." Then
                    ' Ces repertoires ne sont pas a prendre en compte
                    indice = indice + 1
                    ReDim Preserve tabdossiers(indice)
                    tabdossiers(indice) = mdl
                End If

                mdl = Dir()
            End While

            ' recherche le ss rep ou sont stockés les fichier mode 1 , avec support_path

            For nndos = 1 To indice
                ' modele de recherche de fichier
                If Dir(chemin & tabdossiers(nndos) & "\" & pfich, vbDirectory) = "" Then
                    tabdossiers(nndos) = ""
                End If
            Next

            ' recuperation des fichier
            ' *****************
            For nndos = 1 To indice
                If Len(tabdossiers(nndos)) > 0 Then

                    If Not gestion_repertoireamc_enbal Then
                        ' Plain mode collects only the file names directly inside the TMP folder,
                        ' 1-based in docpaths. The whole list is built before any file is
                        ' processed, so the per-file handling cannot disturb the Dir enumeration.
                        modele = Dir(chemin & tabdossiers(nndos) & "\" & pfich & "*.*")

                        nbrdocs = 0
                        ReDim docpaths(nbrdocs)
                        While Len(modele) > 0
                            nbrdocs = nbrdocs + 1
                            ReDim Preserve docpaths(nbrdocs)
                            docpaths(nbrdocs) = modele
                            ' DoEvents keeps the window responsive during long listings; the wait
                            ' cursor is set again after it.
                            Application.DoEvents()
                            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                            modele = Dir()

                        End While


                        Log("TransTraiterUnARLouRSP_BALin nbrFic = " & nbrdocs & " parl = " & modele)


                    Else
                        ' on regarde les répertoire AMC

                        PathIn = chemin & tabdossiers(nndos) & "\" & pfich
                        ' Folder mode: DictFileDirPath returns the count of entries in TabFic,
                        ' read from index 1, each a full path. Cutting the PathIn length and any
                        ' leading separators leaves a path relative to the TMP folder, e.g. PathIn
                        ' & "sub\f.xml" gives "sub\f.xml", so subfolders stay in the name.
                        LngPath = PathIn.Length

                        NbrFicItem = DictFileDirPath(PathIn, TabFic)

                        nbrdocs = 0
                        ReDim docpaths(nbrdocs)

                        For cw1 = 1 To NbrFicItem
                            Fic = TabFic(cw1)
                            pathamc = Fic.Substring(LngPath).TrimStart("\"c, "/"c)

                            nbrdocs = nbrdocs + 1
                            ReDim Preserve docpaths(nbrdocs)
                            docpaths(nbrdocs) = pathamc
                        Next

                        Log("TransTraiterUnARLouRSP_BALin nbrFic = " & nbrdocs & " parl = " & modele)

                    End If

                    ' Indices start at 1, so an empty folder (nbrdocs 0) runs no iteration.
                    For cw1 = 1 To nbrdocs

                        Log("TransTraiterUnARLouRSP_BALin fic = " & cw1 & " path = " & chemin & tabdossiers(nndos) & "\" & pfich & docpaths(cw1))

                        Try
                            ' Each file gets its own Try, so a failing file is logged and the rest
                            ' still run; the result of the call is not used.
                            If TransTraiterUnARLouRSP_BALin(AppelAvantEnvoi, docpaths(cw1), tabdossiers(nndos), chemin & tabdossiers(nndos) & "\" & pfich & docpaths(cw1)) <> True Then

                            End If
                        Catch ex As Exception
                            Log(ex.Message + vbCrLf + ex.StackTrace)
                        End Try

                        Application.DoEvents()
                        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

                    Next
                    '
                End If

            Next
            ' fin du traitement des fichiers
            '
            ' fin boucle des repertoires BAL

            ' lancer ici les traite le rsp

            ' traiter ici un tableau des RSP déjà intégrés

            Dim ii, jj, itr As Integer
            Dim liability As String
            Dim traite As Boolean

            ' Returns -1 without reconciliation when no RSP identifier is listed.
            If IsNothing(rsparapprocher) Then
                Return -1
            End If


            jj = UBound(rsparapprocher)

            ' rsparapprocher is walked from index 0 up to its upper bound, one reconciliation per
            ' identifier.
            For ii = 0 To jj
                Try
                    ' EV79TRTRSP has no Catch of its own, so a database error surfaces here and is
                    ' logged before the export step for the same RSP.
                    itr = EV79TRTRSP(rsparapprocher(ii))
                Catch ex As Exception
                    Log(ex.Message + vbCrLf + ex.StackTrace)
                End Try

                Dim dir_fic_gen_rsp79 As String = ""
                Dim erv As Integer

                Try
                    ' The export runs only when the general/exportev79 ini entry is 1; any
                    ' exception from it is dropped, so the loop continues with the next RSP.
                    If declare32.GetPrivateProfileint("general", "exportev79", 0, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                        itr = mag2035.ev79exportrsp(rsparapprocher(ii), True, False, dir_fic_gen_rsp79, erv)
                    End If
                Catch ex As Exception

                End Try


            Next


        Finally
            ' Restores the normal cursor whether the run finished or threw.
            Cursor.Current = Cursors.Default
        End Try

        docpaths = Nothing

        Return -1
    End Function


    ''' <summary>
    ''' Returns 0 whenever it completes; errors propagate to the caller.
    ''' </summary>
    Public Function EV79TRTRSP(ByVal norsp As Integer) As Integer
        Dim r_act, r_sup, r_comp, r_reg, r_tp, r_cpam, r_cpammin, r_cpammax As Single
        Dim rs As Recordset
        Dim rs2 As Recordset
        Dim longfse As Long
        Dim rspdiff, rsprejaraloaudiff, reguldiffere As Boolean
        Dim rs3 As Recordset

        Dim RSPRejetDRE As Boolean

        Log("Traitement de rapprochement du RSP : " & norsp)

        RSPRejetDRE = False

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
        ' Rows come sorted by fsecreation, so all rows for the same FSE are adjacent, which the
        ' longfse check below relies on.
        rs = bdd.OpenRecordset("select * from retourpaiements where identrsp = " & norsp & " order by fsecreation", RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)

        Dim rspfseperime As Boolean = False
        Dim rspfseimpaye As Boolean = False

        If (rs.EOF And rs.BOF) Then

        Else
            While Not rs.EOF
                ' A row with FSE number 0 has no FSE to reconcile and is marked N directly through
                ' updateretoursunrspunefse.
                If rs.Fields("fsecreation").Value = 0 Then
                    updateretoursunrspunefse(rs.Fields("fsecreation").Value, norsp, "N")
                Else
                    ' longfse holds the last FSE handled. It starts at 0, which never matches here
                    ' because 0 is taken by the branch above, so only the first row of each FSE is
                    ' processed.
                    If (rs.Fields("fsecreation").Value = longfse) Then
                        ' pour ne pas rentrer 2 fois sur le meme FSE
                    Else
                        r_act = 0
                        r_sup = 0
                        r_comp = 0
                        r_reg = 0
                        r_tp = 0
                        r_cpam = 0
                        r_cpammin = 0
                        r_cpammax = 0

                        Dim FseEnCourDiff As Boolean = False
                        Dim FseEnCourRejet As Boolean = False
                        Dim FseEnCourElimine As Boolean = False
                        Dim RSPRejetPaiementComp As Boolean = False

                        ' Sums cover every retourpaiements row of this FSE, not only those of the
                        ' current RSP, so earlier returns count too. In retourtraite, D marks a
                        ' deferral and R or S a rejection, with R also an elimination; P with a
                        ' positive mtcomp records that the complementary part was paid.
                        rs2 = bdd.OpenRecordset("select * from retourpaiements where fsecreation = " & rs.Fields("fsecreation").Value & " order by ident", RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
                        If (rs2.EOF And rs2.BOF) Then

                        Else
                            While Not rs2.EOF
                                r_act = r_act + rs2.Fields("montantact").Value
                                r_sup = r_sup + rs2.Fields("montantsup").Value

                                r_comp = r_comp + rs2.Fields("mtcomp").Value
                                r_reg = r_reg + rs2.Fields("mtalsace").Value
                                If fonctionsCommunes.videsinull(rs2.Fields("retourtraite")) = "D" Then FseEnCourDiff = True

                                If fonctionsCommunes.videsinull(rs2.Fields("retourtraite")) = "R" Or fonctionsCommunes.videsinull(rs2.Fields("retourtraite")) = "S" Then
                                    FseEnCourRejet = True
                                    If fonctionsCommunes.videsinull(rs2.Fields("retourtraite")) = "R" Then FseEnCourElimine = True
                                End If
                                If fonctionsCommunes.videsinull(rs2.Fields("retourtraite")) = "P" Then
                                    If rs2.Fields("mtcomp").Value > 0 Then
                                        RSPRejetPaiementComp = True
                                    End If
                                End If

                                rs2.MoveNext()
                            End While

                        End If

                        rs2.Close()
                        rs2 = Nothing

                        ' Expected amounts come from paiements: montantdu of rows with tiers
                        ' payant type CPAM goes to r_cpam and COMP to r_tp; other types are
                        ' ignored.
                        rs2 = bdd.OpenRecordset("select * from paiements where nofse = " & rs.Fields("fsecreation").Value & " order by identpaiement", RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
                        If (rs2.EOF And rs2.BOF) Then

                        Else
                            While Not rs2.EOF
                                If fonctionsCommunes.videsinull(rs2.Fields("typetierspayant")) = "CPAM" Then
                                    r_cpam = r_cpam + rs2.Fields("montantdu").Value
                                ElseIf fonctionsCommunes.videsinull(rs2.Fields("typetierspayant")) = "COMP" Then
                                    r_tp = r_tp + rs2.Fields("montantdu").Value

                                End If

                                rs2.MoveNext()
                            End While

                        End If

                        rs2.Close()
                        rs2 = Nothing

                        reguldiffere = False

                        ' Both parts match exactly here, yet the FSE is marked P only when none of
                        ' its returns carries D, R or S.
                        If r_act = r_cpam And r_comp = r_tp Then
                            Log("Traitement de rapprochement du RSP : " & norsp & " tout est rapproché pour ce RSP")

                            If Not FseEnCourDiff And Not FseEnCourRejet Then
                                selectionRetourPaiement(rs.Fields("fsecreation").Value, "", True)
                                setRetourCourantTraite("P", False)
                                fermerRetourPaiement()
                            End If

                        Else
                            ' Otherwise the totals are compared after donfds.arrondi1, so a
                            ' different split between parts still matches. For example, r_act 20
                            ' and r_comp 5 against r_cpam 18 and r_tp 7 fail above, but 25 = 25
                            ' here, giving P.
                            If donfds.arrondi1(r_act + r_comp) = donfds.arrondi1(r_cpam + r_tp) Then
                                Log("Traitement de rapprochement du RSP : " & norsp & " différence mais tout est rapproché pour ce RSP")
                                selectionRetourPaiement(rs.Fields("fsecreation").Value, "", True)
                                setRetourCourantTraite("P", False)
                                fermerRetourPaiement()
                            Else
                                ' Adding montantsup covers regularisations. For example, r_act 18,
                                ' r_comp 5 and r_sup 2 against r_cpam 18 and r_tp 7 give 23 ≠ 25
                                ' above but 25 = 25 here. The FSE is marked P, then so are the
                                ' RSP's regularisation returns, selected by RSP number with an
                                ' empty FSE.
                                If donfds.arrondi1(r_act + r_comp + r_sup) = donfds.arrondi1(r_cpam + r_tp) Then
                                    Log("Traitement de rapprochement du RSP : " & norsp & " différence+regul mais tout est rapproché pour ce RSP")
                                    selectionRetourPaiement(rs.Fields("fsecreation").Value, "", True)
                                    setRetourCourantTraite("P", False)
                                    fermerRetourPaiement()

                                    'Traitement des régularisations
                                    selectionRetourPaiement("", norsp, True)
                                    setRetourCourantTraite("P", False)
                                    fermerRetourPaiement()
                                Else
                                    ' An unmatched FSE with a deferred return is left as it is.
                                    If FseEnCourDiff Then
                                        Log("Traitement de rapprochement du RSP : " & norsp & " ce RSP est différé")
                                    Else
                                        ' An eliminated FSE where the AMO paid less than expected
                                        ' and the complementary part was paid is queued in
                                        ' rsp_courant.RSPtabdre, and the DRE cancellation flag is
                                        ' raised; its returns are not marked. The array is created
                                        ' with slot 0 when empty, otherwise grown by one, and the
                                        ' FSE fills the last slot.
                                        If FseEnCourElimine And r_act < r_cpam And r_tp > 0 And RSPRejetPaiementComp Then
                                            Log("Traitement de rapprochement du RSP : " & norsp & " ce RSP est rejeté par l'amo et payé par la complementaire")
                                            If IsNothing(rsp_courant.RSPtabdre) Then
                                                ReDim rsp_courant.RSPtabdre(0)
                                            Else
                                                ReDim Preserve rsp_courant.RSPtabdre(UBound(rsp_courant.RSPtabdre) + 1)
                                            End If

                                            RSP_dre_annulation_a_generer = True
                                            rsp_courant.RSPtabdre(UBound(rsp_courant.RSPtabdre)) = rs.Fields("fsecreation").Value
                                        Else
                                            ' Any other rejection is left unmarked too; only an
                                            ' FSE with no D, R or S flag and no matching total is
                                            ' marked N.
                                            If FseEnCourRejet Then
                                                Log("Traitement de rapprochement du RSP : " & norsp & " ce RSP est différé")
                                            Else
                                                Log("Traitement de rapprochement du RSP : " & norsp & " non rapproché pour ce RSP")
                                                selectionRetourPaiement(rs.Fields("fsecreation").Value, "", True)
                                                setRetourCourantTraite("N", False)
                                                fermerRetourPaiement()
                                            End If

                                        End If


                                    End If

                                End If

                            End If

                        End If

                        ' Recorded only after a full reconciliation, so later rows of the same FSE
                        ' are skipped.
                        longfse = CLng(rs.Fields("fsecreation").Value)

                    End If

                End If

                rs.MoveNext()
            End While

        End If

        ' rs is set to Nothing after closing, so the Finally block closes it only when an
        ' exception left it open; rs2 is handled the same way after each query.
        rs.Close()
        rs = Nothing
        Finally
            If rs2 IsNot Nothing Then rs2.Close()
            If rs IsNot Nothing Then rs.Close()
        End Try

        Cursor.Current = System.Windows.Forms.Cursors.Default
        Return 0

    End Function

    ''' <summary>
    ''' Moves a file out of its temporary folder into the folder named without the last three
    ''' characters, creating that folder if needed, and returns the new path joined with "/".
    ''' </summary>
    Public Function setCheminFinalFichier(ByVal pPathName As String) As String
        Dim nomdos As String
        Dim mdl As String
        ' The path is a Windows one (C:\TransCAM\BAL\...): its folder and name are cut at its last
        ' separator, "\" or "/", which System.IO.Path does not do for "\" under Mono.
        Dim separateur As Integer = InStrRev(Replace(pPathName, "/", "\"), "\")
        ' For example, "...\D1\InTMP\f.xml" gives mdl "...\D1\InTMP" and nomdos "...\D1\In",
        ' dropping the TMP suffix. With no separator at all, separateur is 0 and Left throws on a
        ' length of -1.
        mdl = Left(pPathName, separateur - 1)
        nomdos = Left(mdl, mdl.Length - 3)
        If Not Directory.Exists(nomdos) Then
            Directory.CreateDirectory(nomdos)
        End If

        ' File.Move throws if a file of that name already exists in the destination folder, and
        ' then no path is returned.
        File.Move(pPathName, nomdos + "/" + Mid(pPathName, separateur + 1))

        Return nomdos + "/" + Mid(pPathName, separateur + 1)

    End Function

End Module
End Namespace
