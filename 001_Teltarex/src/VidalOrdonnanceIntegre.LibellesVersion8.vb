' Keeps a medication database and a dosage database in step during a version-8 upgrade, and
' answers label and composition lookups against the medication database. The upgrade runs in two
' steps. MajBaseSempVersion8Debut drops the version table, copies the correspondence and dosage
' tables into the medication base, then alters it. MajBaseSempVersion8Fin copies Cor back, records
' the version, closes the bases and compacts both files. The lookup members read through the
' shared BasCommun.db_med connection, which must already be open, and they fill late-bound list
' controls with VB6.ListBoxItem entries keyed by a record number. Option Compare Text makes every
' string comparison below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports Teleservices.BaseUtil
Imports DMPLibrary.Import

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface

    Private Sub MajBaseSempVersion8Debut(ByRef f0 As Object)



        ' Local handle on the dosage base, used only as the source of the copies and closed at the
        ' end; BasCommun.db_med is opened separately and left open for ModificationBaseSemp and
        ' the callers.
        Dim db As DAO.Database = Nothing
        Call BaseUtil.OuvertureBase(db, BasCommun.NomCompletBasePoso)


        Call BaseUtil.OuvertureBase(BasCommun.db_med, BasCommun.NomCompletBaseMed)

        ' on supprime la table "Version" de la basesemp
        f0.TMessage.Text = "Supprime Table version"
        f0.TMessage.Refresh()
        ' The version table is dropped here and rebuilt by InitVersion or ChangementVersion in
        ' MajBaseSempVersion8Fin, so the two steps must run in that order.
        BasBase.SupprimeTable(BasCommun.db_med, "version")

        f0.TMessage.Text = "copie table cor dans basesemp  . . . ."
        f0.lmessage.Refresh()
        ' Runs on the dosage base before Cor is copied, so the medication base receives Cor as
        ' this call leaves it.
        Call BBasFrmOrdonnance.RazNumMedDanCor(db)
        BasBase.DupliqueTable(db, "Cor", BasCommun.db_med, "Cor", 3)

        f0.TMessage.Text = "copie table PosoDuree dans basesemp  . . . ."
        f0.lmessage.Refresh()
        BasBase.DupliqueTable(db, "PosoDuree", BasCommun.db_med, "PosoDuree", 3)

        f0.TMessage.Text = "copie table PosoFrequence dans basesemp  . . . ."
        f0.lmessage.Refresh()
        BasBase.DupliqueTable(db, "PosoFrequence", BasCommun.db_med, "PosoFrequence", 3)

        f0.TMessage.Text = "copie table PosoUnite dans basesemp  . . . ."
        f0.lmessage.Refresh()
        BasBase.DupliqueTable(db, "PosoUnite", BasCommun.db_med, "PosoUnite", 3)

        f0.TMessage.Text = "copie table PosoUnite dans basesemp  . . . ."
        f0.lmessage.Refresh()
        BasBase.DupliqueTable(db, "Forme", BasCommun.db_med, "Forme", 3)

        f0.TMessage.Text = "Modification Base Semp  . . . ."
        f0.lmessage.Refresh()
        ' Runs only after all five tables have been copied, so it sees the medication base with
        ' the dosage tables in place.
        ModificationBaseSemp(BasCommun.db_med, False)

        ' Only the local dosage handle is closed; db_med stays open for whatever runs between the
        ' two upgrade steps.
        db.Close() : db = Nothing

    End Sub
    Private Sub MajBaseSempVersion8Fin(ByRef f0 As Object)

        '  Init de la version de la baseSemp


        Dim db As DAO.Database = Nothing
        Call BaseUtil.OuvertureBase(db, BasCommun.NomCompletBasePoso)


        Call BaseUtil.OuvertureBase(BasCommun.db_med, BasCommun.NomCompletBaseMed)

        f0.TMessage.text = "copie table cor dans BasePoso  . . . ."
        f0.lmessage.Refresh()

        ' Direction is reversed from the first step: Cor now goes from the medication base back to
        ' the dosage base.
        BasBase.DupliqueTable(BasCommun.db_med, "Cor", db, "Cor", 3)

        ' If InitVersion throws, the error is shown and ChangementVersion is used instead to set
        ' the version of the medication base.
        Try
            basMajVersion.InitVersion(BasCommun.NomCompletBaseMed)
        Catch ex As Exception
            MsgBox("Init Version ne marche pas, on utilise la fonction ChangementVersion " & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            basMajVersion.ChangementVersion(BasCommun.NomCompletBaseMed)
        End Try

        db.Close() : db = Nothing
        ' All bases are closed before compaction, because a Jet database is compacted as a closed
        ' file.
        Call FermerBasesTeltarex()


        Call CompacteBase(BasCommun.NomCompletBaseMed)

        Call CompacteBase(BasCommun.NomCompletBasePoso)

    End Sub


    ' Renvoie la composition du produit recherché à partir du nom_s, 
    ' récupèré dans la famille Substance, de la base MED
    Public Function molecule_produit(ByRef n As Integer) As String Implements Vidal_interface.molecule_produit


        ' Text of one component line: the substance name, then the quantity and unit when the
        ' quantity is positive.
        Dim Temp2 As String
        Dim rsCompo As DAO.Recordset = Nothing
        Dim rcUV As DAO.Recordset = Nothing
        Dim presMolec As DAO.Recordset = Nothing
        Dim rsUnite As DAO.Recordset = Nothing
        Dim rsLibelle As DAO.Recordset = Nothing
        Dim rsSubs As DAO.Recordset = Nothing
        Dim nomproduit, libelle, s As String
        Dim nUV As Integer

        libelle = ""
        molecule_produit = ""

        ' Lookup chain: med_composition_uv gives the units of product n, med_section gives the
        ' sections of each unit, med_libelle names a section, and med_composition_produit lists
        ' the substances of a unit's section.
        Call OuvertureTable(BasCommun.db_med, rcUV, "med_composition_produit")
        Call OuvertureTable(BasCommun.db_med, presMolec, "med_composition_uv")
        Call OuvertureTable(BasCommun.db_med, rsUnite, "med_unite")
        Call OuvertureTable(BasCommun.db_med, rsLibelle, "med_libelle")
        Call OuvertureTable(BasCommun.db_med, rsSubs, "med_substance")
        Call OuvertureTable(db_med_abs, Abstract, "med_abstrat")
        Call OuvertureTable(BasCommun.db_med, rsCompo, "med_section")

        Call IndexEnr(rsUnite, "num")
        Call IndexEnr(presMolec, "num-ordre")
        Call IndexEnr(rsCompo, "num-num_section")
        Call IndexEnr(rcUV, "num-num_section-ordre")


        ' print All substance with associated quantities and unit 
        'test si le produit existe
        Call SeekEnr(presMolec, "=", n)

        ' Seek positions on the first row of the index for n; the loop then reads forward and
        ' stops as soon as num changes, so it visits each unit of the product once.
        While presMolec.NoMatch = False And presMolec.EOF = False
            If presMolec.Fields("num").Value <> n Then Exit While
            nUV = presMolec.Fields("num_contenu").Value

            Call SeekEnr(rsCompo, "=", nUV)
            While rsCompo.NoMatch = False And rsCompo.EOF = False

                ' Recup le libelle de la rubrique
                If rsCompo.Fields("num").Value <> nUV Then Exit While
                Call SelEnrTb(rsCompo.Fields("num_nom_section").Value, rsLibelle)

                ' For a section numbered 0 whose label is neither active-ingredient heading, the
                ' remaining sections of this unit are skipped and the next unit is read.
                If rsLibelle.Fields("nom").Value <> "Principes actifs" And rsLibelle.Fields("nom").Value <> "Liste indicative de principes actifs" And rsCompo.Fields("num_section").Value = 0 Then Exit While
                ' Recup du nom de la substance active
                Call SeekEnr(rcUV, ">=", nUV, rsCompo.Fields("num_section").Value)
                While rcUV.EOF = False And rcUV.NoMatch = False
                    If rcUV.Fields("num").Value <> nUV Or rcUV.Fields("num_section").Value <> rsCompo.Fields("num_section").Value Then Exit While

                    Call SelEnrTb(rcUV.Fields("num_sub").Value, rsSubs)
                    Call SelEnrTb(rcUV.Fields("unite").Value, rsUnite)

                    ' A positive quantity gives an upper-case name, e.g. PARACETAMOL with quantity
                    ' 500 and unit mg yields "PARACETAMOL   500 mg"; a zero or negative quantity
                    ' uses xcase and adds no amount.
                    If rcUV.Fields("quantite").Value > 0 Then
                        Temp2 = UCase(rsSubs.Fields("nom").Value)
                    Else
                        Temp2 = xcase(rsSubs.Fields("nom").Value)
                    End If

                    If rcUV.Fields("quantite").Value > 0 Then
                        Temp2 = Temp2 & "   " & VB6.Format(rcUV.Fields("quantite").Value) & " " + rsUnite.Fields("nom").Value
                    End If

                    ' Lines from active-ingredient sections go into libelle; lines from other
                    ' sections go straight into the result.
                    If rsLibelle.Fields("nom").Value = "Principes actifs" Or rsLibelle.Fields("nom").Value = "Liste indicative de principes actifs" Then
                        libelle = libelle & Temp2 & BasChaine.CrLf
                    Else
                        molecule_produit = molecule_produit & Temp2 & BasChaine.CrLf
                    End If

                    rcUV.MoveNext()
                End While

                rsCompo.MoveNext()
            End While
            presMolec.MoveNext()
        End While
        ' si on trouve un libelle on l'ajoute en debut de la ligne des composants
        If libelle <> "" Or molecule_produit <> "" Then molecule_produit = libelle & " -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -  -" & BasChaine.CrLf & molecule_produit

        rcUV.Close() : rcUV = Nothing
        presMolec.Close() : presMolec = Nothing
        rsUnite.Close() : rsUnite = Nothing
        rsLibelle.Close() : rsLibelle = Nothing
        rsSubs.Close() : rsSubs = Nothing
        rsCompo.Close() : rsCompo = Nothing
        Abstract.Close() : Abstract = Nothing

    End Function

    Public Function getListeLibelleClasseSemp() As Collections.Generic.List(Of String) Implements Vidal_interface.getListeLibelleClasseSemp
        Dim res As List(Of String) = New List(Of String)
        Dim i As Short
        Dim rs As DAO.Recordset

        ' Always returns seven entries: entry i-1 holds f1 for key i. A key that matches no row,
        ' or more than one row, yields "" so the positions stay aligned.
        For i = 1 To 7
            rs = SqlSelect(BasCommun.db_med, "t14", "f0 = '" & i & "'")
            If rs.RecordCount = 1 Then
                res.Add(CStr(rs.Fields("f1").Value))
            Else
                res.Add("")
            End If
            rs.Close() : rs = Nothing
        Next i

        getListeLibelleClasseSemp = res
    End Function
    '-------------------------------------------------------------
    'Description : remplit la combo Classe iClasse par rapport
    '               à la classe iClasse - 1
    '
    'Paramètres  : * ByRef tcClasse As Object
    '                   - Référence à la barette des classes
    '               * iClasse As Integer
    '                   - Classe de la combo à initialiser
    '
    Public Sub InitCClasse(ByRef tcclasse() As Object, ByRef iClasse As Short) Implements Vidal_interface.InitCClasse
        Dim i As Short
        Dim j As Short
        Dim rs As DAO.Recordset
        Dim Classe As String
        Dim iClasseMere As Integer

        ' nettoyage des classes suivants sauf pour la première classe
        tcclasse(iClasse).Items.Clear()
        tcclasse(iClasse).text = ""
        Classe = ""

        ' Rechargement de la classe iClasse par rapport à iClasse - 1 s'il y a
        If iClasse > 0 Then
            If tcclasse(iClasse - 1).SelectedIndex = -1 Then Exit Sub
            ' The parent combo's item data is the t42 num, which is turned back into the parent's
            ' f0 code used as the prefix below.
            iClasseMere = VB6.GetItemData(tcclasse(iClasse - 1), tcclasse(iClasse - 1).SelectedIndex)
            Classe = SelChampAvecNum(BasCommun.db_med, "t42", "f0", iClasseMere)
        End If

        Select Case iClasse
            ' Cas particulier de la première classe
            Case 0
                ' Level 0 lists the rows whose f0 is a single letter A to Z (character codes 65 to
                ' 90), shown as "letter - f2".
                For j = 65 To 90
                    rs = SqlSelect(BasCommun.db_med, "t42", "f0 = '" & Chr(j) & "'", "", "num,f2")
                    For i = 0 To rs.RecordCount - 1
                        tcclasse(iClasse).Items.Add(New VB6.ListBoxItem(Chr(j) & " - " + rs.Fields("f2").Value, rs.Fields("num").Value))
                        rs.MoveNext()
                    Next i
                    rs.Close() : rs = Nothing
                Next j

            Case Else
                ' Jet LIKE with "*" returns every code that starts with the parent code, including
                ' deeper levels, which are filtered by length below.
                rs = SqlSelect(BasCommun.db_med, "t42", "f0 LIKE '" & Classe & "*'", "f0", "num,f0,f2")

                ' Rechercher une nouvelle classe
                If iClasse = 4 Then
                    ' Allowed code length per level: level 1 keeps length 3, level 2 length 4,
                    ' level 3 length 5, and level 4 jumps to length 7.
                    j = iClasse + 3
                Else
                    j = iClasse + 2
                End If

                Do While rs.EOF = False
                    Classe = rs.Fields("f0").Value
                    If Len(Classe) = j Then
                        tcclasse(iClasse).Items.Add(New VB6.ListBoxItem(Classe & " - " + rs.Fields("f2").Value, rs.Fields("num").Value))
                    End If
                    rs.MoveNext()
                Loop
                rs.Close() : rs = Nothing
        End Select
    End Sub

    Public Function getIdForAtcClass(ByVal atcName As String) As Integer Implements Vidal_interface.getIdForAtcClass
        Dim rs As DAO.Recordset
        ' Quotes are doubled so a name containing an apostrophe still forms a valid SQL literal.
        rs = SqlSelect(BasCommun.db_med, "t42", "f0 = '" & Replace(atcName, "'", "''") & "'", "", "num,f2")

        ' Returns the num of the first matching row, or -1 when the code is not present.
        If rs.RecordCount > 0 Then
            getIdForAtcClass = rs.Fields("num").Value
        Else
            getIdForAtcClass = -1
        End If
        rs.Close() : rs = Nothing
    End Function


    Public Sub ajoutListeProduitsPourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeProduitsPourLibelle
        Dim rs As DAO.Recordset
        Dim j As Short

        ' Items show f2 and carry num both in the ListBoxItem and as item data, so callers can
        ' read the id either way.
        rs = rRechercheProduitParLibelle(s, 0, False)
        j = 0
        Do While rs.EOF = False
            ' J'ajoute l'element à la liste
            Dim txtIdItem As Integer
            txtIdItem = eventSender.Items.Add(New VB6.ListBoxItem(rs.Fields("f2").Value, rs.Fields("num").Value))
            VB6.SetItemData(eventSender, txtIdItem, rs.Fields("num").Value)
            rs.MoveNext()
            j = j + 1

            ' For a search string of three characters or fewer, the loop stops after 31 items (j
            ' reaches 31); longer strings add every match.
            If Len(s) <= 3 And j > 30 Then
                Exit Do
            End If
        Loop
        rs.Close() : rs = Nothing
    End Sub

    Public Sub ajoutListeSubstancePourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeSubstancePourLibelle
        Dim rs As DAO.Recordset
        rs = rRechercheSubstanceParLibelle(s)

        ' The number of iterations comes from RecordCount rather than an EOF test.
        For j As Short = 0 To rs.RecordCount - 1
            ' J'ajoute l'element à la liste
            Dim txtIdItem As Integer
            txtIdItem = eventSender.Items.Add(New VB6.ListBoxItem(rs.Fields("f2").Value, rs.Fields("num").Value))
            VB6.SetItemData(eventSender, txtIdItem, rs.Fields("num").Value)
            rs.MoveNext()
        Next j
        rs.Close() : rs = Nothing
    End Sub

    Public Sub ajoutListeVoiePourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeVoiePourLibelle
        Dim rs As DAO.Recordset
        rs = rRechercheVoie(s)

        For j As Short = 0 To rs.RecordCount - 1
            ' J'ajoute l'element à la liste
            Dim txtIdItem As Integer
            ' Routes use f1 as the shown text and f0 as the id, unlike products and substances,
            ' which use f2 and num.
            txtIdItem = eventSender.Items.Add(New VB6.ListBoxItem(rs.Fields("f1").Value, rs.Fields("f0").Value))
            VB6.SetItemData(eventSender, txtIdItem, rs.Fields("f0").Value)
            rs.MoveNext()
        Next j
        rs.Close() : rs = Nothing
    End Sub

    ' A partir d'un cip, on retourne le libelle de la vente
    Public Function getLibelleMedicamentDeCIP(ByVal cip As String) As String Implements Vidal_interface.getLibelleMedicamentDeCIP
        If cip Is Nothing Then
            Return ""
        End If
        Dim rs As DAO.Recordset

        Dim indexPresentation As Integer
        ' An empty result from the first lookup is closed and treated like no result, so the
        ' second lookup is tried.
        rs = rRechercheUVParCIP(cip, indexPresentation)
        Dim trouve = False
        If rs IsNot Nothing Then
            If rs.EOF Then
                rs.Close()
                rs = Nothing
            End If
        End If
        If rs IsNot Nothing Then
            Dim libelle As String = ""
            ' Label comes from fS when the first lookup finds the CIP; otherwise the fallback
            ' lookup supplies fG.
            If Not (rs.EOF) Then libelle = rs.Fields("fS").Value
            rs.Close()
            rs = Nothing
            Return libelle
        Else
            ' If neither lookup returns a recordset, the result is "".
            rs = rRechercheT0GHIParCIP(cip, indexPresentation)
            If rs IsNot Nothing Then
                Dim libelle As String = ""
                If Not (rs.EOF) Then libelle = rs.Fields("fG").Value
                rs.Close()
                rs = Nothing
                Return libelle
            Else
                Return ""
            End If
        End If

    End Function

    ' à partir d'un CodeCIS 
    Public Function getLibelleMedicamentDeCIS(ByVal cis As String) As String Implements Vidal_interface.getLibelleMedicamentDeCIS
        If cis Is Nothing Then
            Return ""
        End If

        Dim rs As DAO.Recordset
        Dim [lib] As String
        Dim indexPresentation As Integer
        ' A missing recordset, an empty one or a null code all give ""; otherwise f2 of the first
        ' record is returned.
        rs = rRechercheT4bParCodeCIS(cis, indexPresentation)

        If rs Is Nothing Then
            Return ""
        Else
            If rs.EOF Then
                rs.Close()
                rs = Nothing
                Return ""
            Else
                [lib] = CStr(rs.Fields("f2").Value)
                rs.close() : rs = nothing
                Return [lib]
            End If
        End If
    End Function

    ' Renvoie "" s'il ne trouve pas de medicemnt sinon renvoie le libelle
    ' Recupere le premiere enregistreement de notre rs si il y a pls enr ..
    Public Function getLibelleMedicamentDeCodeSpecialite(ByVal codeSpecialite As String) As String Implements Vidal_interface.getLibelleMedicamentDeCodeSpecialite
        If codeSpecialite Is Nothing Then
            Return ""
        End If

        Dim rs As DAO.Recordset
        Dim [lib] As String
        Dim indexPresentation As Integer
        rs = rRechercheT4bParCodeSpecialite(codeSpecialite, indexPresentation)

        If rs Is Nothing Then
            Return ""
        Else
            If rs.EOF Then
                rs.Close()
                rs = Nothing
                Return ""
            Else
                ' Only the first record's fLibelleDci is returned when several presentations match
                ' the code.
                [lib] = CStr(rs.Fields("fLibelleDci").Value)
                rs.close() : rs = nothing
                Return [lib]
            End If
        End If
    End Function

End Class
