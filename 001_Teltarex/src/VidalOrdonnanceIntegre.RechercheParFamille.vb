Option Compare Text
#Region "Imports"
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Teleservices
Imports Microsoft.Office.Interop
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Environment
Imports DAO
Imports System.Linq
Imports vb6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Media

#End Region ' Imports

Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface
#Region "Recherches"

#Region "Par famille plein ecran"

    Public Sub RecherchePathologieParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RecherchePathologieParLibelle
        Dim rRechercheClasseAtc As Recordset
        Dim i As Integer
        Dim Slibelle As String
        Dim numElem As Integer

        rRechercheClasseAtc = rRecherchePathologieParLibelle(SRecherche)
        ' nbRecord counts every matching row, even when the loop later stops on listCountMax or a
        ' new search, so it can exceed the rows shown. It is ByRef so one counter can run across
        ' several searches.
        nbRecord = nbRecord + rRechercheClasseAtc.RecordCount

        ' The loop is bounded by RecordCount rather than EOF, so an empty result adds nothing and
        ' leaves the list untouched.
        For i = 0 To rRechercheClasseAtc.RecordCount - 1 Step 1
            'on indique a windows qu'il peut traiter les evenements qui sont en attente (clic sur afficher tout par exemple)
            System.Windows.Forms.Application.DoEvents()
            'et  on demande que le curseur reste un sablier (apres le evevement  il est remis a la normale)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            'on controle si la touche escape ou double click a ete presse (new recherche)
            If FlgNewRecherche Then
                'on sort du for next
                Exit For
            End If
            Slibelle = rRechercheClasseAtc.Fields("f2").Value
            If Teleservices.fonctionsCommunes.FlgDev Then
                Slibelle = Slibelle & " ( " & rRechercheClasseAtc.Fields("f0").Value & " )                 ( " & rRechercheClasseAtc.Fields("fA").Value & " )"
            End If
            numElem = liste.items.add(Slibelle)
            ' ItemData keeps the f0 code, so a selection can be resolved without parsing the
            ' label, which also holds debug text when FlgDev is on.
            vb6.SetItemData(liste, numElem, rRechercheClasseAtc.Fields("f0").Value)

            ' A listCountMax of 0 means no limit. The check runs after the add, so a list already
            ' at 49 with a limit of 50 still takes one row and then stops.
            If listCountMax > 0 AndAlso liste.items.Count >= listCountMax Then Exit For
            rRechercheClasseAtc.MoveNext()
        Next i

        'on libere le select
        rRechercheClasseAtc.Close()
        rRechercheClasseAtc = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub RechercheSubstanceParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheSubstanceParLibelle
        Dim rRechercheClasseAtc As Recordset
        Dim i As Integer
        Dim SLibelle As String
        Dim numElem As Integer
        Dim id As Integer
        'on lance la requete pour le libelle
        rRechercheClasseAtc = rRechercheSubstanceParLibelle(SRecherche)
        nbRecord = nbRecord + rRechercheClasseAtc.RecordCount
        id = 0

        For i = 0 To rRechercheClasseAtc.RecordCount - 1 Step 1
            'on indique a windows qu'il peut traiter les evenements qui sont en attente (clic sur afficher tout par exemple)
            System.Windows.Forms.Application.DoEvents()
            'et  on demande que le curseur reste un sablier (apres le evevement  il est remis a la normale)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            'on controle si la touche escape ou double click a ete presse (new recherche)
            If FlgNewRecherche Then
                'on sort du for next
                Exit For
            End If

            SLibelle = rRechercheClasseAtc.Fields("f2").Value
            ' f3 is read as a boolean, and a true value marks the substance with a D.C. suffix.
            If rRechercheClasseAtc.Fields("f3").Value Then SLibelle = SLibelle & "   D.C."
            If Teleservices.fonctionsCommunes.FlgDev Then
                SLibelle = SLibelle & "   ( " & rRechercheClasseAtc.Fields("f0").Value & " " & rRechercheClasseAtc.Fields("f1").Value & " )"
            End If
            numElem = liste.items.Add(SLibelle)
            ' The id stored here is num, not the f0 shown in debug labels.
            vb6.SetItemData(liste, numElem, rRechercheClasseAtc.Fields("num").Value)


            If listCountMax > 0 AndAlso liste.items.Count >= listCountMax Then Exit For
            rRechercheClasseAtc.MoveNext()
        Next i

        'on libere le select
        rRechercheClasseAtc.Close()
        rRechercheClasseAtc = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub RechercheClasseAtcParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheClasseAtcParLibelle
        Dim rClasseAtc As Recordset
        Dim i As Integer
        Dim Slibelle As String
        Dim numElem As Integer
        Dim id As Integer

        rClasseAtc = rRechercheClasseAtc(SRecherche)
        nbRecord = nbRecord + rClasseAtc.RecordCount
        id = 0

        For i = 0 To rClasseAtc.RecordCount - 1 Step 1
            'on indique a windows qu'il peut traiter les evenements qui sont en attente (clic sur afficher tout par exemple)
            System.Windows.Forms.Application.DoEvents()
            'et  on demande que le curseur reste un sablier (apres le evevement  il est remis a la normale)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            'on controle si la touche escape ou double click a ete presse (new recherche)
            If FlgNewRecherche Then
                'on sort du for next
                Exit For
            End If

            ' Duplicates are removed only when they are adjacent in the query order. id starts at
            ' 0, so a num of 0 counts as already shown.
            If id <> rClasseAtc.Fields("num").Value Then
                Slibelle = rClasseAtc.Fields("f0").Value
                numElem = liste.items.add(Slibelle)
                vb6.SetItemData(liste, numElem, rClasseAtc.Fields("num").Value)
                id = rClasseAtc.Fields("num").Value
            End If

            If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit For
            rClasseAtc.MoveNext()
        Next i

        'on libere le select
        rClasseAtc.Close()
        rClasseAtc = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    Public Sub RechercheMotifParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheMotifParLibelle
        Dim rRechercheClasseAtc As Recordset
        Dim i As Integer
        Dim Slibelle As String
        Dim numElem As Integer
        Dim id As Integer

        rRechercheClasseAtc = rRechercheMotif(SRecherche)
        nbRecord = nbRecord + rRechercheClasseAtc.RecordCount
        id = 0

        For i = 0 To rRechercheClasseAtc.RecordCount - 1 Step 1
            'on indique a windows qu'il peut traiter les evenements qui sont en attente (clic sur afficher tout par exemple)
            System.Windows.Forms.Application.DoEvents()
            'et  on demande que le curseur reste un sablier (apres le evevement  il est remis a la normale)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            'on controle si la touche escape ou double click a ete presse (new recherche)
            If FlgNewRecherche Then
                'on sort du for next
                Exit For
            End If

            ' Rows are grouped on gé the same way: consecutive rows with the same gé add one
            ' entry, labelled from the first of them.
            If id <> rRechercheClasseAtc.Fields("gé").Value Then
                Slibelle = rRechercheClasseAtc.Fields("f1").Value
                numElem = liste.items.add(Slibelle)
                vb6.SetItemData(liste, numElem, rRechercheClasseAtc.Fields("gé").Value)
                id = rRechercheClasseAtc.Fields("gé").Value
            End If

            If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit For
            rRechercheClasseAtc.MoveNext()
        Next i

        'on libere le select
        rRechercheClasseAtc.Close()
        rRechercheClasseAtc = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Medicines are matched on the class label in fA, the product filter from idproduit is
    ''' appended, and the rows are ordered by name (f2).
    ''' </summary>
    Private Function rRechercheMedicamentParClasse(ByRef classe As String, ByRef idproduit As Int16) As Recordset
        'renvoie un recordset avec les médicamenst de la classe Atc visée
        Dim select_where As String


        'la clause where
        select_where = CalculWhereLibelle(classe, "fA", False)
        'on ajoute le filtre sur les produits de santé
        select_where = select_where & CalculswProduit(idproduit)

        'on sort le recordset
        rRechercheMedicamentParClasse = basSQL.SqlSelect(BasCommun.db_med, "t4b", "WHERE " & select_where, "f2", "num,f2,fA,fRetire,fhopital", "", "", 0, False) 'on recupere dans l'ordre num du mdt , nom du medicament , le fs (libelle classe atc), 
        Exit Function

    End Function
    Private Function rRechercheHomeopatieParLibelle(ByRef libelle As String, ByRef NomTable As String, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = 0) As Recordset
        Dim SRecherche As String
        Dim Where_Recherche As String
        Dim select_champ As String
        Dim SFrom As String
        Dim SOrderBy As String

        If FlgTriPrix Then
            ' The price-sorted path left joins t0K and t0L so products with no price row are still
            ' returned. The extra parentheses around each join are how Jet nests more than one
            ' join.
            select_champ = NomTable & ".num," & NomTable & ".f0," & NomTable & ".f1," & NomTable & ".f3,t0K.f1,t0L.f1," & f_cache
            'on a besoin du moins cher
            SFrom = "( ( " & NomTable
            SFrom = SFrom & " left JOIN t0K ON " & NomTable & ".f1 = t0K.f0 )"
            SFrom = SFrom & " left JOIN t0L ON t0K.f1 = t0L.f0 )"
            Where_Recherche = CalculWhereLibelle(libelle, NomTable & ".f3", False)
            ' The cheapest product comes first, and the name breaks ties.
            SOrderBy = "t0L.f1," & NomTable & ".f3" 'on prend le moins cher puis l'ordre alphabetique

            'on lance la requete pour le libelle
            rRechercheHomeopatieParLibelle = basSQL.SqlSelect(BasCommun.db_med, SFrom, Where_Recherche, SOrderBy, select_champ)
            Exit Function
        Else
            SFrom = NomTable
            ' With Jet, * is the LIKE wildcard, so this is a prefix match on f3. Only this path
            ' passes TempsExecuteSql back to the caller.
            SRecherche = "f3 LIKE '" & ZenveLio.accesbd32.trtaccentforlike(libelle) & "*'"
            'on lance la requete pour le libelle
            rRechercheHomeopatieParLibelle = basSQL.SqlSelect(BasCommun.db_med, SFrom, SRecherche, "f3", "num,f3," & f_cache, , , TempsExecuteSql)
            Exit Function
        End If

    End Function

    Private Sub RechercheHomeopatieParLibelle(ByRef SRecherche As String, ByRef NomTable As String, ByRef liste As Object,
                                               Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing,
                                               Optional ByRef listCountMax As Integer = 0)
        Dim rHomeopatie As Recordset
        Dim SLibelle As String
        Dim numElem As Integer
        Dim TempsExecuteSql As Integer

        ' A search abandoned before it starts skips the query and leaves nbRecord unchanged; only
        ' the cursor is reset.
        If FlgNewRecherche Then GoTo ContinueFonction
        rHomeopatie = rRechercheHomeopatieParLibelle(SRecherche, NomTable, FlgTriPrix, TempsExecuteSql)

        While Not rHomeopatie.EOF
            If FlgNewRecherche Then Exit While
            SLibelle = rHomeopatie.Fields("f3").Value
            ' Rows flagged in f_cache are indented by five spaces, so they stay in the list but
            ' stand apart from the others.
            If rHomeopatie.Fields(f_cache).Value Then
                SLibelle = " " & "    " & SLibelle
            End If

            ' liste is either a generic List (of strings) or a list control. The List branch
            ' stores only the label, so the num id is kept only for controls, through ItemData.
            Select Case liste.GetType.Name
                Case "List`1"
                    numElem = liste.Add(SLibelle)

                    If listCountMax > 0 And liste.Count >= listCountMax Then Exit While
                Case Else
                    numElem = liste.items.Add(SLibelle)
                    vb6.SetItemData(liste, numElem, Val(rHomeopatie.Fields("num").Value))

                    If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit While
            End Select

            rHomeopatie.MoveNext()
        End While
        'on libere le select
        rHomeopatie.Close()
        rHomeopatie = Nothing

        'on incremente le compteur de ligne
        If liste.GetType.Name = "List`1" Then
            ' This adds the whole list count, not only the rows added by this call, so items
            ' already in the list when it is called are counted again.
            nbRecord = nbRecord + liste.Count
        Else
            nbRecord = nbRecord + liste.items.Count
        End If
ContinueFonction:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    Public Sub recupereInfosGenerique(ByRef medicament As TypeMedicament) Implements Vidal_interface.recupereInfosGenerique
        Dim rinfosGenerique As Recordset
        Dim SFrom As String
        Dim SRecherche As String
        Dim select_champ As String
        Dim SOrderBy As String
        Dim SCompteRendu As String

        'RAZ  info
        medicament.CodeGroupeGenerique = ""
        'on fait un select 
        '
        'SELECT * FROM ( ( t4D 
        'inner JOIN t4b ON ( t4D.f1 = t4b.f0 ) ) 
        'left JOIN t1c ON ( t4D.f3 = t1c.f0 ) ) 
        'WHERE   ( t4D.f0 = '8432627*03' ) 

        'la table physique 
        SFrom = " FROM ( ( t4D"
        SFrom = SFrom & " inner JOIN t4b ON ( t4D.f1 = t4b.f0 ) )"
        ' Left join, so a group with no t1c comment row is still returned.
        SFrom = SFrom & " left JOIN t1c ON ( t4D.f3 = t1c.f0 ) )"

        ' la condition 
        rinfosGenerique = basSQL.SqlSelect(BasCommun.db_med, SFrom, "t4d.f0 = '" & Replace(medicament.CodeRegroupement, "'", "''") & "'", , "t4b.fs , t4d.* , t1c.f1 ")
        ' More than one row for the code is reported through StopDev, and only the first row is
        ' used.
        If rinfosGenerique.RecordCount > 1 Then
            SCompteRendu = ""
            Teleservices.fonctionsCommunes.StopDev(SCompteRendu)
        End If
        If rinfosGenerique.RecordCount > 0 Then
            ' Names are qualified where t4d and t1c both have a column called f1; the unqualified
            ' names are taken to be unique in this join.
            medicament.CodeGroupeGenerique = rinfosGenerique.Fields("t4d.f1").Value
            medicament.LibelleGroupeGenerique = rinfosGenerique.Fields("fs").Value
            medicament.NumRelationGenerique = rinfosGenerique.Fields("f2").Value
            medicament.LibelleRelationGenerique = ""
            ' Only 1, 6 and 7 have labels. Any other relation number leaves
            ' LibelleRelationGenerique empty.
            Select Case medicament.NumRelationGenerique
                Case 1
                    medicament.LibelleRelationGenerique = "Princeps"
                Case 6
                    medicament.LibelleRelationGenerique = "Générique"
                Case 7
                    medicament.LibelleRelationGenerique = "Substituable"
            End Select
            medicament.CommentaireEquivalenceGenerique = DeCompresseChaine(rinfosGenerique.Fields("t1c.f1").Value)
            medicament.CommentaireParticipationGenerique = ConvSgmlTxt(DeCompresseChaine(rinfosGenerique.Fields("f5").Value))
            ' A Null update date becomes an empty string.
            medicament.DateMajGenerique = RemplaceNull(rinfosGenerique.Fields("fc").Value, "")
        End If
        'on libere le select
        rinfosGenerique.Close()

    End Sub
    Public Sub recupereInfosGeneriqueDeSpecialite(ByRef medicament As TypeMedicament)
        Dim rinfosGenerique As Recordset
        Dim SFrom As String
        Dim SRecherche As String
        Dim select_champ As String
        Dim SOrderBy As String
        Dim SCompteRendu As String

        'RAZ  info
        medicament.CodeGroupeGenerique = ""
        'on fait un select 
        '
        'SELECT t4b.fs , t3f.* , t1c.* 
        'FROM ( ( t3f 
        'inner join t4b on t3f.f1 = t4b.f0 ) 
        'left join t1c on t3f.f3 = t1c.f0 ) 
        'WHERE ( t3f.f0 = '8432627*01' )  AND ( t3f.f2 <=7 ) 

        'la table physique 
        SFrom = "( ( t3f  inner join t4b on t3f.f1 = t4b.f0 ) left join t1c on t3f.f3 = t1c.f0 )"

        ' la condition 
        rinfosGenerique = basSQL.SqlSelect(BasCommun.db_med, SFrom, "( t3f.f0 = '" & Replace(medicament.CodeSpecialiteGlobal, "'", "''") & "' ) AND ( t3f.f2 <=7 )", , "t4b.fs , t3f.* , t1c.* ")
        ' Several t3f rows for one specialty code are reported, and the first one wins.
        If rinfosGenerique.RecordCount > 1 Then
            SCompteRendu = "MajSpecialiteMedicament: +" & medicament.LibelleMed & " - CodeSpecialiteGlobal: " & medicament.CodeSpecialiteGlobal & " plusieurs fois dans t3f"
            Teleservices.fonctionsCommunes.StopDev(SCompteRendu)
        End If
        If rinfosGenerique.RecordCount > 0 Then
            If medicament.CodeGroupeGenerique <> "" And medicament.CodeGroupeGenerique <> rinfosGenerique.Fields("t3f.f1").Value Then
                SCompteRendu = "MajSpecialiteMedicament: +" & medicament.LibelleMed & " - CodeGroupeGenerique: " & medicament.CodeGroupeGenerique & " déja initialisé dans uv avec valeur différente"
                Teleservices.fonctionsCommunes.StopDev(SCompteRendu)
            End If
            ' The group is taken from t3f.f1, qualified because t1c.* also brings an f1 column.
            medicament.CodeGroupeGenerique = rinfosGenerique.Fields("t3f.f1").Value
            medicament.LibelleGroupeGenerique = rinfosGenerique.Fields("fs").Value
            medicament.NumRelationGenerique = rinfosGenerique.Fields("f2").Value
            medicament.LibelleRelationGenerique = ""
            Select Case medicament.NumRelationGenerique
                Case 1
                    medicament.LibelleRelationGenerique = "Princeps"
                Case 6
                    medicament.LibelleRelationGenerique = "Générique"
                Case 7
                    medicament.LibelleRelationGenerique = "Substituable"
            End Select
            medicament.CommentaireEquivalenceGenerique = DeCompresseChaine(rinfosGenerique.Fields("t1c.f1").Value)
            medicament.CommentaireParticipationGenerique = ConvSgmlTxt(DeCompresseChaine(rinfosGenerique.Fields("f5").Value))
            medicament.DateMajGenerique = RemplaceNull(rinfosGenerique.Fields("fc").Value, "")
        End If
        'on libere le select
        rinfosGenerique.Close()
        rinfosGenerique = Nothing

    End Sub


#End Region '"Par famille plein ecran"

#End Region ' Recherches




End Class
