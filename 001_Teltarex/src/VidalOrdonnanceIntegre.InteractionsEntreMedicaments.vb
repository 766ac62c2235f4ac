' Computes drug-interaction alerts for a whole prescription. It groups the active medicines under
' their interaction classes, queries table t10 (joined to t45 and t1g) for each pair of those
' classes, and appends the resulting text to each medicine's interaction label. Data flows from
' OrdonnanceTotal into a sorted class list, then into per-medicine lists of partner medicines, and
' finally back into the medicine records. Two helper routines also query through basSQL: one steps
' through t54 rows matching a pattern, the other rewrites two unit words in fields f1 and f5 of
' t24. Option Compare Text makes plain string comparisons here case-insensitive.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices

Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    Private Sub test(ByRef s As String)
        Dim i As Short
        Dim rdo As DAO.Recordset
        Dim Tables As String = "t54"
        ' Single quotes in s are doubled so the value stays inside the SQL string literal; s may
        ' carry LIKE wildcards of its own, since none are added here.
        Dim Champs As String = "f2 LIKE '" & Replace(s, "'", "''") & "'"
        Dim Tri As String = "f2"
        Dim GroupBy As String = ""
        Dim Distinct As String = ""
        Dim tpsid As String = ""
        Dim Limit As Integer = 0
        Dim Rollback As Boolean = False
        rdo = basSQL.SqlSelect(db_med, Tables, Champs, Tri, GroupBy, Distinct, tpsid, Limit, Rollback)

        ' Walks every returned row of t54 sorted on f2; s is passed ByRef but never modified.
        For i = 0 To rdo.RecordCount - 1
            rdo.MoveNext()
        Next i
    End Sub

    ''' <summary>
    ''' Rewrites unit wording in table t24, first "cuillerée" to "cuillère", then "millilitres" to
    ''' "ml". For each matching row, only the first occurrence in f1 and the first in f5 are
    ''' replaced, and the row is written back by its key f0.
    ''' </summary>
    Private Sub ModifTablet24(ByRef db As DAO.Database)
        Dim iCompt, iPosition As Short
        Dim rsTrouve As DAO.Recordset
        Dim sValCherchee, sChaine, sValRemplacee As String
        sValCherchee = basSQL.SqlCtrlLike("cuillerée", False)
        sValRemplacee = basSQL.SqlCtrlLike("cuillère", False)
        ' These literal assignments replace the values returned by SqlCtrlLike just above, so the
        ' raw words go into the LIKE clauses.
        sValCherchee = "cuillerée"
        sValRemplacee = "cuillère"
        ' The asterisks are the DAO/Access LIKE wildcards, so this matches rows whose f1 or f5
        ' contains the word anywhere.
        rsTrouve = basSQL.SqlSelect(db, "t24", "f1 LIKE '*" & sValCherchee & "*' or f5 LIKE '*" & sValCherchee & "*'", "", "", "", "", 0, False)
        For iCompt = 0 To rsTrouve.RecordCount - 1
            ' Each row's update is built in this order: SqlInit, one SqlAjout per field, then
            ' SqlUpdate filtered on f0.
            basSQL.SqlInit()
            sChaine = rsTrouve.Fields("f1").Value
            iPosition = InStr(sChaine, sValCherchee, vbTextCompare)
            ' Example: for "2 cuillerées", InStr returns 3, so the result is "2 " & "cuillère" &
            ' "s" = "2 cuillères". A second occurrence later in the same string is left unchanged.
            If iPosition > 0 Then sChaine = Mid(sChaine, 1, iPosition - 1) & sValRemplacee & Mid(sChaine, iPosition + Len(sValCherchee))
            basSQL.SqlAjout("f1", sChaine, False)
            ' A null f5 becomes "", so a row selected only through f1 gets an empty string written
            ' into f5.
            sChaine = RemplaceNull(rsTrouve.Fields("f5").Value, "")
            iPosition = InStr(sChaine, sValCherchee, vbTextCompare)
            If iPosition > 0 Then sChaine = Mid(sChaine, 1, iPosition - 1) & sValRemplacee & Mid(sChaine, iPosition + Len(sValCherchee))
            basSQL.SqlAjout("f5", sChaine, False)
            basSQL.SqlUpdate(db, "t24", "f0 = " & CStr(rsTrouve.Fields("f0").Value), 0, False)
            rsTrouve.MoveNext()
        Next iCompt
        sValCherchee = "millilitres"
        sValRemplacee = "ml"
        rsTrouve.Close()
        ' Same pass as above with the new word pair; the first recordset is closed before it is
        ' replaced.
        rsTrouve = basSQL.SqlSelect(db, "t24", "f1 LIKE '*" & sValCherchee & "*' or f5 LIKE '*" & sValCherchee & "*'", "", "", "", "", 0, False)
        For iCompt = 0 To rsTrouve.RecordCount - 1
            basSQL.SqlInit()
            sChaine = rsTrouve.Fields("f1").Value
            iPosition = InStr(sChaine, sValCherchee, vbTextCompare)
            If iPosition > 0 Then sChaine = Mid(sChaine, 1, iPosition - 1) & sValRemplacee & Mid(sChaine, iPosition + Len(sValCherchee))
            basSQL.SqlAjout("f1", sChaine, False)
            sChaine = RemplaceNull(rsTrouve.Fields("f5").Value, "")
            iPosition = InStr(sChaine, sValCherchee, vbTextCompare)
            If iPosition > 0 Then sChaine = Mid(sChaine, 1, iPosition - 1) & sValRemplacee & Mid(sChaine, iPosition + Len(sValCherchee))
            basSQL.SqlAjout("f5", sChaine, False)
            basSQL.SqlUpdate(db, "t24", "f0 = " & CStr(rsTrouve.Fields("f0").Value), 0, False)
            rsTrouve.MoveNext()
        Next iCompt
        rsTrouve.Close()
    End Sub

    ''' <summary>
    ''' Builds the interaction text for every pair of active medicines that share an interaction
    ''' class pair listed in t10. Each pair's text is stored only on the medicine with the lower
    ''' index, with the other medicine as its partner.
    ''' </summary>
    Public Sub CalculInteractionEntreTousMedicaments(ByRef OrdonnanceTotal As BBasFrmOrdonnance.TypeOrdonnance) Implements Vidal_interface.CalculInteractionEntreTousMedicaments
        Dim iCptMed, iCptClasseCompl0, iCptClasseCompl1, nbClasse, iCpt As Short
        Dim tabClassesAlty As New List(Of dictClasses)
        Dim tabAlteration As List(Of interactionsMedicament)()
        Dim inttClasse As dictClasses
        Dim iCptClasse0, iCptClasse1 As Short
        Dim rsVidal As DAO.Recordset
        Dim sRequete, sRequeteVuePrincipale As String
        Dim sLigneInteractionMedicament, sEnteteLibelle, sTexteLibelle As String
        Dim iCptMedic, iNoClasse0, iNoClasse1 As Short
        Dim lmeSommeRangsInteraction As Long

        Dim indMed As Short
        Dim interact As interactions
        Dim interactMed As interactionsMedicament
        Dim cmpCleTriParMedicIntere As Short
        Dim presenceLigneVidal As Boolean
        ' A medicine takes part only if the base is not obsolete, today falls within its posology
        ' dates, it is valid, it has the interaction flag, and it has its own alert flag or the
        ' prescription asks for all alerts.
        For iCptMed = 0 To OrdonnanceTotal.NbMedicament - 1
            'controle si Médicament concerné par l'alerte
            If Not base_med_obselete And OrdonnanceTotal.Medicament(iCptMed).Posologie.DateDebut <= sDateJour And OrdonnanceTotal.Medicament(iCptMed).Posologie.DateFin >= sDateJour And OrdonnanceTotal.Medicament(iCptMed).FlgValide And (OrdonnanceTotal.Medicament(iCptMed).FlgAlerte Or OrdonnanceTotal.FlgToutesLesAlertes) And OrdonnanceTotal.Medicament(iCptMed).FlgInteraction Then
                'balayage des Classes pharmaco du médicament en cours
                For iCptClasseCompl0 = 0 To OrdonnanceTotal.Medicament(iCptMed).NbClasseInteractions - 1
                    ' Class numbers of zero or less are ignored, so such entries never reach the
                    ' t10 query.
                    If OrdonnanceTotal.Medicament(iCptMed).ClasseInteraction(iCptClasseCompl0).NumClasse > 0 Then
                        Dim iNoClasse As Short = OrdonnanceTotal.Medicament(iCptMed).ClasseInteraction(iCptClasseCompl0).NumClasse
                        'Recherche de l'index de la classe dans la liste des classes globales à l'ordonnance : si trouvé index>=0 sinon index <0
                        nbClasse = tabClassesAlty.FindIndex(Function(x) x.classeMedicament = iNoClasse)
                        If nbClasse < 0 Then
                            'la classe n'a pas encore été rencontrée. On l'ajoute donc à la liste des classes de l'odonnance
                            inttClasse = New dictClasses
                            inttClasse.classeMedicament = OrdonnanceTotal.Medicament(iCptMed).ClasseInteraction(iCptClasseCompl0).NumClasse
                            inttClasse.libelleClasse = OrdonnanceTotal.Medicament(iCptMed).ClasseInteraction(iCptClasseCompl0).LibelleClasse
                            inttClasse.indicesMedicaments = New List(Of Short)
                            tabClassesAlty.Add(inttClasse)
                            nbClasse = tabClassesAlty.Count - 1
                        End If
                        ' A medicine is added once per class entry it carries, so a class lists
                        ' every active medicine that belongs to it.
                        tabClassesAlty(nbClasse).indicesMedicaments.Add(iCptMed)
                    End If
                Next iCptClasseCompl0
            End If
        Next iCptMed

        ' The sort must happen before the pair loops, because interactions store positions in this
        ' list (indiceClasse0/1) and the output step reads labels back through those positions.
        ' After sorting, iNoClasse0 is never greater than iNoClasse1.
        tabClassesAlty.Sort(Function(x, y) x.classeMedicament.CompareTo(y.classeMedicament))

        ' ReDim with upper bound NbMedicament gives NbMedicament + 1 lists, one per medicine index
        ' plus one that the output loop never reads.
        ReDim tabAlteration(OrdonnanceTotal.NbMedicament)
        For iCptMed = 0 To tabAlteration.Length - 1
            tabAlteration(iCptMed) = New List(Of interactionsMedicament)
        Next
        ' For every medicine pair found, this adds 2 raised to t10.f2. Example: f2 = 3 adds 8.
        lmeSommeRangsInteraction = 0
        'balayage des classes de l'odonnace
        For iCptClasse0 = 0 To tabClassesAlty.Count - 1
            'iCptClasse0 = indice de la classe 0
            'balayage des classes de l'odonnace à partir de la classe suivante
            For iCptClasse1 = iCptClasse0 To tabClassesAlty.Count - 1
                'iCptClasse1 = indice de la classe 1
                'récupération de l'interaction entre ces deux classes par le JOIN des 3 tables : T10 T45 T1G
                iNoClasse0 = tabClassesAlty(iCptClasse0).classeMedicament
                iNoClasse1 = tabClassesAlty(iCptClasse1).classeMedicament
                sRequeteVuePrincipale = "( ( " & _
                                        " t10" & _
                                        " left join t45 on t10.f6=t45.f0 )" & _
                                        " left join t1g on t10.f2=t1g.f0 )"
                ' Only the orientation with f0 as the smaller or equal class number is queried,
                ' because of the sort above.
                sRequete = "t10.f0 = " & iNoClasse0 & " AND t10.f1 =" & iNoClasse1
                rsVidal = basSQL.SqlSelect(db_med, sRequeteVuePrincipale, sRequete, "", "", "", "", 0, False)
                If rsVidal.RecordCount > 1 Then fonctionsCommunes.StopDev("")
                ' Only the current (first) row's fields are read below, even when more than one
                ' row comes back.
                If rsVidal.RecordCount > 0 Then
                    sLigneInteractionMedicament = ""
                    sTexteLibelle = ""
                    sEnteteLibelle = ""
                    For iCptClasseCompl0 = 0 To tabClassesAlty(iCptClasse0).indicesMedicaments.Count - 1
                        For iCptClasseCompl1 = 0 To tabClassesAlty(iCptClasse1).indicesMedicaments.Count - 1
                            ' A medicine is never paired with itself, even if it appears in both
                            ' classes.
                            If tabClassesAlty(iCptClasse0).indicesMedicaments(iCptClasseCompl0) <> tabClassesAlty(iCptClasse1).indicesMedicaments(iCptClasseCompl1) Then
                                Dim iMedicInteraction As Short
                                lmeSommeRangsInteraction += 2 ^ rsVidal.Fields("t10.f2").Value
                                ' The date, text and header come from the t10 row, so they are
                                ' computed once per class pair and reused for every medicine pair
                                ' under it.
                                If sLigneInteractionMedicament = "" Then
                                    sLigneInteractionMedicament = VB6.Format(rsVidal.Fields("t10.fc").Value, "dd/mm/yyyy")
                                    sTexteLibelle = StringUtil.MiseEnFormeChaine(ConvSgmlTxt(DeCompresseChaine(rsVidal.Fields("t10.f5").Value), 150, 13), 6)
                                    sEnteteLibelle = rsVidal.Fields("t1g.f1").Value
                                End If
                                'Ajout de l'interaction dans la liste du médicament concerné n'ayant pas encore été ajoutées
                                iMedicInteraction = 0
                                iCptMedic = 0
                                ' The pair is filed under the lower medicine index, with the
                                ' higher one as partner. Example: medicines 5 and 2 go into
                                ' tabAlteration(2) with indiceMedicament 5, so (2,5) and (5,2)
                                ' share one entry.
                                If tabClassesAlty(iCptClasse1).indicesMedicaments(iCptClasseCompl1) < tabClassesAlty(iCptClasse0).indicesMedicaments(iCptClasseCompl0) Then
                                    iMedicInteraction = tabClassesAlty(iCptClasse0).indicesMedicaments(iCptClasseCompl0)
                                    iCptMedic = tabClassesAlty(iCptClasse1).indicesMedicaments(iCptClasseCompl1)
                                Else
                                    iMedicInteraction = tabClassesAlty(iCptClasse1).indicesMedicaments(iCptClasseCompl1)
                                    iCptMedic = tabClassesAlty(iCptClasse0).indicesMedicaments(iCptClasseCompl0)
                                End If
                                cmpCleTriParMedicIntere = tabAlteration(iCptMedic).FindIndex(Function(x) x.indiceMedicament = iMedicInteraction)
                                If cmpCleTriParMedicIntere < 0 Then
                                    'Le médicament I de l'interaction n'a pas été ajouté dans la liste des Alteration
                                    interactMed = New interactionsMedicament
                                    interactMed.indiceMedicament = iMedicInteraction
                                    ' dateMaj is set only when the partner entry is first created,
                                    ' so it keeps the date of the first class pair that linked
                                    ' these two medicines.
                                    interactMed.dateMaj = sLigneInteractionMedicament
                                    interactMed.listeInteractions = New List(Of interactions)
                                    tabAlteration(iCptMedic).Add(interactMed)
                                    cmpCleTriParMedicIntere = tabAlteration(iCptMedic).Count - 1
                                End If
                                ' Within one class, the pair is met twice, as (a,b) and (b,a).
                                ' This check on the class positions keeps a single line for each
                                ' class pair.
                                presenceLigneVidal = False
                                For indMed = 0 To tabAlteration(iCptMedic)(cmpCleTriParMedicIntere).listeInteractions.Count - 1
                                    If tabAlteration(iCptMedic)(cmpCleTriParMedicIntere).listeInteractions(indMed).indiceClasse0 = iCptClasse0 And tabAlteration(iCptMedic)(cmpCleTriParMedicIntere).listeInteractions(indMed).indiceClasse1 = iCptClasse1 Then
                                        presenceLigneVidal = True
                                    End If
                                Next
                                If Not presenceLigneVidal Then
                                    interact = New interactions
                                    interact.chaineLibelle = sTexteLibelle
                                    interact.enteteLibelle = sEnteteLibelle
                                    interact.indiceClasse0 = iCptClasse0
                                    interact.indiceClasse1 = iCptClasse1
                                    tabAlteration(iCptMedic)(cmpCleTriParMedicIntere).listeInteractions.Add(interact)
                                End If
                            End If
                        Next iCptClasseCompl1
                    Next iCptClasseCompl0
                End If
                rsVidal.Close()
                rsVidal = Nothing
            Next iCptClasse1
        Next iCptClasse0

        'tri de la liste de toutes les interactions par médicament
        For iCptMedic = 0 To tabAlteration.Length - 1
            ' Partners are sorted by medicine index so each medicine's text lists them in
            ' prescription order.
            tabAlteration(iCptMedic).Sort(Function(x, y) x.indiceMedicament.CompareTo(y.indiceMedicament))
        Next iCptMedic
        For iCptMedic = 0 To OrdonnanceTotal.NbMedicament - 1
            For iCptMed = 0 To tabAlteration(iCptMedic).Count - 1
                sTexteLibelle = vbNullString
                ' Header line format: "<this medicine> <==> <partner>   ( Date Maj: dd/mm/yyyy )".
                ' Each interaction then adds its header, the two class labels joined by " + ", and
                ' the indented description.
                sTexteLibelle = sTexteLibelle & OrdonnanceTotal.Medicament(iCptMedic).LibelleTraitement
                sTexteLibelle = sTexteLibelle & " <==> "
                sTexteLibelle = sTexteLibelle & OrdonnanceTotal.Medicament(tabAlteration(iCptMedic)(iCptMed).indiceMedicament).LibelleTraitement
                sTexteLibelle = sTexteLibelle & "   ( Date Maj: " & tabAlteration(iCptMedic)(iCptMed).dateMaj & " )" & CrLf
                For iCpt = 0 To tabAlteration(iCptMedic)(iCptMed).listeInteractions.Count - 1
                    sTexteLibelle = sTexteLibelle & "    - " & tabAlteration(iCptMedic)(iCptMed).listeInteractions(iCpt).enteteLibelle & ": "
                    sTexteLibelle = sTexteLibelle & tabClassesAlty(tabAlteration(iCptMedic)(iCptMed).listeInteractions(iCpt).indiceClasse0).libelleClasse
                    sTexteLibelle = sTexteLibelle & " + "
                    sTexteLibelle = sTexteLibelle & tabClassesAlty(tabAlteration(iCptMedic)(iCptMed).listeInteractions(iCpt).indiceClasse1).libelleClasse
                    sTexteLibelle = sTexteLibelle & CrLf
                    sTexteLibelle = sTexteLibelle & "      " & tabAlteration(iCptMedic)(iCptMed).listeInteractions(iCpt).chaineLibelle & CrLf
                    sTexteLibelle = sTexteLibelle & CrLf
                Next
                ' Adds one to the alert count for each class-pair interaction. Only the
                ' lower-index medicine of a pair is counted and labelled, and the text is appended
                ' to what LibelleInteraction(0) already held.
                OrdonnanceTotal.Medicament(iCptMedic).Interaction_Renamed(0) += tabAlteration(iCptMedic)(iCptMed).listeInteractions.Count
                OrdonnanceTotal.Medicament(iCptMedic).LibelleInteraction(0) = OrdonnanceTotal.Medicament(iCptMedic).LibelleInteraction(0) & sTexteLibelle
                ' The abstract reference lists both medicines' CodeSpecialiteGlobalPourAbstract
                ' followed by a fixed 0.
                OrdonnanceTotal.Medicament(iCptMedic).LibelleInteraction(0) &= "      Détails dans les Abstracts (" & OrdonnanceTotal.Medicament(iCptMedic).CodeSpecialiteGlobalPourAbstract & " - " & OrdonnanceTotal.Medicament(tabAlteration(iCptMedic)(iCptMed).indiceMedicament).CodeSpecialiteGlobalPourAbstract & " - " & 0 & ")" & CrLf & CrLf
            Next
        Next
    End Sub
End Class
