' Manages the grids, lists and records behind series of sessions and rounds of visits.
' init_num_col_seance fills the shared iCol* fields for one of two grid layouts, and every method
' that reads or writes grid cells calls it first, so the indices always match the last layout
' chosen. init_lseances empties the grid, then Ajoute_Modifie_seance adds or rewrites rows, and
' frm_enr_seance and frm_pointage_seance read rows back into seance_data. Closing a series,
' linking its checked sessions to a pending consultation and erasing that invoice act on
' serie_data, seance_data and consult_data through the Sql* helpers.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

''' <summary>
''' Séries de séances des auxiliaires (frmSeance) et tournées (frmTournee) : grilles des
''' séances, listes de séries, d'exécutants et de prescripteurs, pointage et enregistrement.
''' Deux dispositions de grille : celle d'une série et celle d'une tournée (lSeance1, lSeance2).
''' Les numéros de colonne iCol* sont ceux de la disposition choisie par init_num_col_seance.
''' </summary>
Module basSeances

    ''' <summary>
    ''' Column numbers shared by every grid method; they hold the layout set by the most recent
    ''' init_num_col_seance call, and -1 marks a column absent from the series layout.
    ''' </summary>
    Public iColNumSeance, iColDate, iColcompHeure, iColHeure, iColDuree, iColActe, iColExecutant, iColPointage As Short
    Public iColSuivi, iColPrestation, iColEtat, iColPatient, iColSerie, iColTLA, iColImpaye, iColNbSeance As Short

    ''' <summary>
    ''' A round grid has exactly this many columns (the 15 titles of init_lseances), while a series
    ''' grid has 10, so the column count alone tells the layouts apart.
    ''' </summary>
    Private Const NbColTournee As Short = 15

    Public Sub init_num_col_seance(ByVal FlgTournee1 As Boolean, ByVal FlgTournee2 As Boolean)
        iColNumSeance = 0 : iColDate = 1 : iColcompHeure = 2
        ' Etat and Prestation share one column in each layout (14 for a round, 9 for a series),
        ' and Ajoute_Modifie_seance writes its Etat argument there.
        If FlgTournee1 Or FlgTournee2 Then
            iColPatient = 3 : iColHeure = 4 : iColDuree = 5 : iColActe = 6 : iColSerie = 7
            iColPointage = 8 : iColTLA = 9 : iColExecutant = 10 : iColImpaye = 11
            iColNbSeance = 12 : iColSuivi = 13 : iColEtat = 14 : iColPrestation = 14
        Else
            iColHeure = 3 : iColDuree = 4 : iColActe = 5 : iColExecutant = 6 : iColPointage = 7
            iColSuivi = 8 : iColPrestation = 9 : iColEtat = 9
            ' Columns that exist only in a round get -1, so callers must touch them only when a
            ' round flag is set, as Ajoute_Modifie_seance does.
            iColPatient = -1 : iColSerie = -1 : iColTLA = -1 : iColImpaye = -1 : iColNbSeance = -1
        End If
    End Sub

    Private Function FlgGrilleTournee(ByVal grille As Object) As Boolean
        ' Lets frm_pointage_seance choose the layout from the grid itself instead of from flags
        ' passed by the caller.
        Return grille.Cols = NbColTournee
    End Function

    ' Vide la grille et pose ses titres ; lPreview (liste des dates, une par ligne) est vidée.
    Public Sub init_lseances(ByRef grille As Object, ByVal FlgTournee1 As Boolean, ByVal FlgTournee2 As Boolean, ByVal FlgSerie As Boolean, ByRef lPreview As Object)
        init_num_col_seance(FlgTournee1, FlgTournee2)
        Dim titres() As String
        If FlgTournee1 Or FlgTournee2 Then
            ' Title order must match init_num_col_seance: "Patient" sits at index 3 = iColPatient
            ' and "Etat" at 14 = iColEtat.
            titres = {"N°", "Date", "", "Patient", "Heure", "Durée", "Acte", "Série", "Pointage", "TLA", "Exécutant", "Impayés", "Séances", "Suivi", "Etat"}
        Else
            ' Ten titles: "Prestation" at index 9 is both iColPrestation and iColEtat.
            titres = {"N°", "Date", "", "Heure", "Durée", "Acte", "Exécutant", "Pointage", "Suivi", "Prestation"}
        End If
        ' Keeping only the header row removes every data row left from an earlier display.
        grille.Rows = 1
        grille.Cols = titres.Length
        grille.FixedRows = 1
        grille.FixedCols = 0
        For j As Integer = 0 To titres.Length - 1
            grille.TextMatrix(0, j) = titres(j)
        Next
        ' Column 0 holds the seance_data number; a zero width hides it, but frm_enr_seance and
        ' frm_pointage_seance still read it.
        grille.ColWidth(0) = 0
        ' lPreview stays parallel to the grid: grid row r matches list item r - 1.
        If lPreview IsNot Nothing Then lPreview.Items.Clear()
    End Sub

    ' Ajoute une ligne (FlgAjout) ou réécrit la ligne NumLigne avec les valeurs d'une séance.
    Public Sub Ajoute_Modifie_seance(ByVal FlgAjout As Boolean, ByRef grille As Object, ByVal FlgTournee1 As Boolean, ByVal FlgTournee2 As Boolean, ByVal FlgSerie As Boolean, ByVal NumSeance As Object, ByVal Pointage As Object, ByVal DateSeance As Object, ByVal CompHeure As Object, ByVal Heure As Object, ByVal Duree As Object, ByVal Acte As Object, ByVal Executant As Object, ByRef lPreview As Object, ByVal NomSerie As Object, ByVal NomPatient As Object, ByVal NumLigne As Integer, ByVal NbImpaye As Object, ByVal Suivi As Object, ByVal NbSeance As Object, ByVal MarqueTLA As Object, ByVal Etat As Object)
        ' Etat : état de la ligne, ou prestation complémentaire pour une série.
        init_num_col_seance(FlgTournee1, FlgTournee2)
        Dim r As Integer
        If FlgAjout Then
            grille.Rows = grille.Rows + 1
            ' The new row is the last one, so r is its index.
            r = grille.Rows - 1
        Else
            ' When rewriting, NumLigne must be an existing data row (1 or more), since row 0 is
            ' the header.
            r = NumLigne
        End If
        ' Null values become empty strings before CStr, so no cell receives a null.
        Dim t As Func(Of Object, String) = Function(v) CStr(RemplaceNull(v, ""))
        grille.TextMatrix(r, iColNumSeance) = t(NumSeance)
        ' The "ddd dd/MM/yyyy" format puts the date in the last ten characters, which
        ' extract_date_seance reads back; text that is not a date is written unchanged.
        grille.TextMatrix(r, iColDate) = If(IsDate(DateSeance), Format(CDate(DateSeance), "ddd dd/MM/yyyy"), t(DateSeance))
        grille.TextMatrix(r, iColcompHeure) = t(CompHeure)
        ' The HH:mm format is used only when the text holds a colon; text without one is written
        ' unchanged.
        grille.TextMatrix(r, iColHeure) = If(IsDate(Heure) AndAlso t(Heure).Contains(":"), Format(CDate(Heure), "HH:mm"), t(Heure))
        grille.TextMatrix(r, iColDuree) = t(Duree)
        grille.TextMatrix(r, iColActe) = t(Acte)
        grille.TextMatrix(r, iColExecutant) = t(Executant)
        grille.TextMatrix(r, iColPointage) = t(Pointage)
        grille.TextMatrix(r, iColSuivi) = t(Suivi)
        If FlgTournee1 Or FlgTournee2 Then
            grille.TextMatrix(r, iColPatient) = t(NomPatient)
            grille.TextMatrix(r, iColSerie) = t(NomSerie)
            grille.TextMatrix(r, iColTLA) = t(MarqueTLA)
            grille.TextMatrix(r, iColImpaye) = t(NbImpaye)
            grille.TextMatrix(r, iColNbSeance) = t(NbSeance)
            grille.TextMatrix(r, iColEtat) = t(Etat)
        Else
            grille.TextMatrix(r, iColPrestation) = t(Etat)
        End If
        If lPreview IsNot Nothing Then
            ' Row 0 is the header, so grid row r corresponds to list item r - 1.
            If FlgAjout Then lPreview.Items.Add(grille.TextMatrix(r, iColDate)) Else lPreview.Items(r - 1) = grille.TextMatrix(r, iColDate)
        End If
    End Sub

    ' Date d'une cellule "ddd jj/mm/aaaa".
    Public Function extract_date_seance(ByVal s As String) As Date
        ' Only the last ten characters are kept, which drops the day name that
        ' Ajoute_Modifie_seance puts in front of the dd/MM/yyyy part.
        Return CDate(Right(Trim(s), 10))
    End Function

    ' Pointage enregistré d'une séance ("" non faite, X faite, T par TLA, P facturée).
    Public Function chaine_pointage(ByVal NumSeance As Integer) As String
        ' A null or missing pointage gives "".
        Return CStr(RemplaceNull(SelChampAvecNum(db_pat, "seance_data", "pointage", NumSeance, True), ""))
    End Function

    ' Séries du patient, les clôturées seulement si FlgCloture.
    Public Sub ini_combo_serie(ByRef c As ComboBox, ByVal NumPatient As Integer, ByVal FlgCloture As Boolean)
        c.Items.Clear()
        ' Without FlgCloture, closed series are filtered out; the most recent prescription comes
        ' first, and each item carries the series number as its data.
        Dim rs As DAO.Recordset = SqlSelect(db_pat, "serie_data", "where num_patient = " & NumPatient & If(FlgCloture, "", " and cloture = false"), "order by date_prescription DESC")
        Do While Not rs.EOF
            c.Items.Add(New VB6.ListBoxItem(CStr(RemplaceNull(rs.Fields("nom").Value, "")), rs.Fields("num").Value))
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ' Exécutants : les praticiens du groupe du médecin en cours.
    Public Sub init_cExecutant(ByRef c As ComboBox)
        c.Items.Clear()
        ' The group is the titular's number and the next 99: a titular numbered 200 gives doctors
        ' 200 to 299, cancelled ones left out.
        Dim rs As DAO.Recordset = SqlSelect(db_com, "medecin_base", "where num >= " & Medecin.NumMedecinTitulaire & " and num <= " & (Medecin.NumMedecinTitulaire + 99) & " and annule = false", "order by num")
        Do While Not rs.EOF
            c.Items.Add(New VB6.ListBoxItem(item_exec(rs.Fields("num").Value, True), rs.Fields("num").Value))
            rs.MoveNext()
        Loop
        rs.Close()
        ' The current doctor is preselected.
        bascombo.SelItem(Medecin.NumMedecin, c, -1)
    End Sub

    ' Prescripteurs de prescripteur_base (0 et 1 réservés).
    Public Sub init_cprescripteur(ByRef c As ComboBox, Optional ByVal NumSelection As Object = Nothing)
        c.Items.Clear()
        ' The num > 1 filter leaves the two reserved numbers 0 and 1 out of the list.
        Dim rs As DAO.Recordset = SqlSelect(db_com, "prescripteur_base", "where num > 1", "order by nom")
        Do While Not rs.EOF
            c.Items.Add(New VB6.ListBoxItem(Trim(CStr(RemplaceNull(rs.Fields("nom").Value, "")) & " " & CStr(RemplaceNull(rs.Fields("prenom").Value, ""))), rs.Fields("num").Value))
            rs.MoveNext()
        Loop
        rs.Close()
        If NumSelection IsNot Nothing Then bascombo.SelItem(NumSelection, c, -1)
    End Sub

    ' Exécutant d'une séance : initiales dans la grille, nom et prénom si FlgComplet.
    Public Function item_exec(ByVal NumExec As Object, Optional ByVal FlgComplet As Boolean = True) As String
        Dim rs As DAO.Recordset = SelEnrNum(db_com, "medecin_base", Val(RemplaceNull(NumExec, 0)))
        item_exec = ""
        If Not rs.EOF Then
            Dim initiale As String = Trim(CStr(RemplaceNull(rs.Fields("initiale").Value, "")))
            ' A doctor with no initials shows the full name even in short form, so a found
            ' executant never yields an empty cell.
            If FlgComplet Or initiale = "" Then
                item_exec = Trim(CStr(RemplaceNull(rs.Fields("nom").Value, "")) & " " & CStr(RemplaceNull(rs.Fields("prenom").Value, "")))
            Else
                item_exec = initiale
            End If
        End If
        rs.Close()
    End Function

    ' Numéro de l'exécutant affiché dans la grille (0 inconnu).
    Public Function renvoi_num_exec(ByVal Texte As String) As Integer
        If Trim(Texte) = "" Then Return 0
        ' Unlike init_cExecutant, cancelled doctors are searched too, so a row written for them
        ' still resolves; an empty text, or one that matches nobody, gives 0.
        Dim rs As DAO.Recordset = SqlSelect(db_com, "medecin_base", "where num >= " & Medecin.NumMedecinTitulaire & " and num <= " & (Medecin.NumMedecinTitulaire + 99))
        renvoi_num_exec = 0
        Do While Not rs.EOF
            ' Both the short and the full form are accepted, and the first record read that
            ' matches wins, so two doctors with the same initials resolve to whichever comes
            ' first.
            If item_exec(rs.Fields("num").Value, False) = Trim(Texte) Or item_exec(rs.Fields("num").Value, True) = Trim(Texte) Then
                renvoi_num_exec = rs.Fields("num").Value
                Exit Do
            End If
            rs.MoveNext()
        Loop
        rs.Close()
    End Function

    ' Nom et montant (nomen_base) de l'acte NumNomen.
    Public Sub renvoi_nom_montant_acte(ByVal NumNomen As Integer, ByRef sTexte As String, ByRef sMontant As String)
        Dim rs As DAO.Recordset = SelEnrNum(db_loc, "nomen_base", NumNomen)
        ' Both outputs stay empty when NumNomen is not found.
        sTexte = "" : sMontant = ""
        If Not rs.EOF Then
            sTexte = CStr(RemplaceNull(rs.Fields("nom").Value, ""))
            sMontant = CStr(RemplaceNull(rs.Fields("montant").Value, ""))
        End If
        rs.Close()
    End Sub

    ' Sélectionne l'acte de la série dans la liste des actes (montant compris si plusieurs).
    Public Sub maj_nomenclature(ByRef c As ComboBox, ByVal sActe As String, ByVal Montant As Object)
        Dim rs As DAO.Recordset = SqlSelect(db_loc, "nomen_base", "where nom = '" & SqlStr(sActe) & "'", "order by num")
        Dim num As Integer = 0
        Do While Not rs.EOF
            ' The first row's number is taken, then any row whose amount equals Montant replaces
            ' it. With rows 5 (amount 10) and 7 (amount 12), Montant 12 selects 7, and Montant 15
            ' keeps 5.
            If num = 0 Or CStr(RemplaceNull(rs.Fields("montant").Value, "")) = CStr(RemplaceNull(Montant, "")) Then num = rs.Fields("num").Value
            rs.MoveNext()
        Loop
        rs.Close()
        If num > 0 Then
            bascombo.SelItem(num, c, -1)
        Else
            ' When no nomen_base row has this name, the entry is looked up by its text instead.
            bascombo.SelCombo(sActe, c, -1)
        End If
    End Sub

    Public Function RecupNomPat(ByVal NumPatient As Object) As String
        Dim rs As DAO.Recordset = SelEnrNum(db_pat, "patient_data", Val(RemplaceNull(NumPatient, 0)))
        RecupNomPat = ""
        ' Gives "nom prénom" trimmed, or "" when the patient is not found; a null number reads
        ' record 0.
        If Not rs.EOF Then RecupNomPat = Trim(CStr(RemplaceNull(rs.Fields("nom").Value, "")) & " " & CStr(RemplaceNull(rs.Fields("prenom").Value, "")))
        rs.Close()
    End Function

    Public Function RecupFieldSerie(ByVal NumSerie As Object, ByVal NomChamp As String) As String
        ' A null series number reads record 0, and a null field value gives "".
        Return CStr(RemplaceNull(SelChampAvecNum(db_pat, "serie_data", NomChamp, Val(RemplaceNull(NumSerie, 0)), True), ""))
    End Function

    ' Liste "¤n1¤n2¤" d'un champ de tournee_data dans Tab(1..n).
    Private Sub DecompListeTournee(ByVal NumTournee As Integer, ByVal NomChamp As String, ByRef Tab() As Integer)
        Dim s As String = CStr(RemplaceNull(SelChampAvecNum(db_pat, "tournee_data", NomChamp, NumTournee, True), ""))
        ' Tab(0) is left unused and the numbers start at index 1, so UBound(Tab) is the count; an
        ' empty field gives UBound 0.
        ReDim Tab(0)
        For Each n As String In s.Split("¤"c)
            ' Empty, zero and non-numeric pieces are skipped: "¤12¤0¤7¤" gives Tab(1) = 12 and
            ' Tab(2) = 7.
            If Val(n) > 0 Then
                ReDim Preserve Tab(UBound(Tab) + 1)
                Tab(UBound(Tab)) = CInt(Val(n))
            End If
        Next
    End Sub

    Public Sub DecompLseance(ByVal NumTournee As Integer, ByRef TabSeance() As Integer)
        DecompListeTournee(NumTournee, "comp_seance", TabSeance)
    End Sub

    Public Sub DecompNumPat(ByVal NumTournee As Integer, ByVal NomChamp As String, ByRef TabPatient() As Integer)
        DecompListeTournee(NumTournee, NomChamp, TabPatient)
    End Sub

    ' Enregistre la ligne Ligne de la grille d'une série comme séance de la série NumSerie ; une
    ' ligne nouvelle reçoit son numéro dans la colonne N°. L'acte propre d'une séance n'est écrit que
    ' par « Complément / Acte » : vide, c'est celui de la série.
    Public Sub frm_enr_seance(ByRef grille As Object, ByVal Ligne As Integer, ByVal NumSerie As Integer)
        ' The series layout is forced, whatever the flags of the grid's display.
        init_num_col_seance(False, False)
        ' A row not yet saved has an empty number cell, which gives 0.
        Dim num As Integer = Val(grille.TextMatrix(Ligne, iColNumSeance))
        SqlInit()
        SqlAjout("num_serie", NumSerie)
        SqlAjout("num_patient", patient.NumPatient)
        SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
        ' An empty date cell leaves date_seance out of the field list.
        If Trim(grille.TextMatrix(Ligne, iColDate)) <> "" Then SqlAjout("date_seance", extract_date_seance(grille.TextMatrix(Ligne, iColDate)))
        SqlAjout("compheure", CStr(grille.TextMatrix(Ligne, iColcompHeure)))
        SqlAjout("heure_seance", CStr(grille.TextMatrix(Ligne, iColHeure)))
        SqlAjout("duree", CStr(grille.TextMatrix(Ligne, iColDuree)))
        ' The executant's initials or name are turned back into a number, with 0 when nobody
        ' matches.
        SqlAjout("num_exec", renvoi_num_exec(grille.TextMatrix(Ligne, iColExecutant)))
        SqlAjout("pointage", CStr(grille.TextMatrix(Ligne, iColPointage)))
        ' The row is updated only if the number exists in seance_data; otherwise, even with a
        ' number whose record is gone, a new record is inserted.
        If num > 0 AndAlso SqlTestPresenceEnr(db_pat, "seance_data", num) Then
            SqlUpdate(db_pat, "seance_data", "where num = " & num)
        Else
            ' The new number is written into column 0, so the next save of this row updates it
            ' instead of inserting again.
            grille.TextMatrix(Ligne, iColNumSeance) = CStr(SqlInsert(db_pat, "seance_data"))
        End If
    End Sub

    ' Pointe (X) ou dépointe les séances des lignes choisies de la grille, avec l'exécutant choisi
    ' dans la fenêtre f (cExecutant).
    Public Sub frm_pointage_seance(ByRef f As Object, ByRef grille As Object, ByVal NumSerie As Integer)
        init_num_col_seance(FlgGrilleTournee(grille), False)
        ' Defaults to the current doctor; the Try covers a window f that has no cExecutant.
        Dim numExec As Integer = Medecin.NumMedecin
        Try
            If f.cExecutant.SelectedIndex > -1 Then numExec = VB6.GetItemData(f.cExecutant, f.cExecutant.SelectedIndex)
        Catch ex As Exception
        End Try
        ' Row and RowSel can be in either order, so the loop runs from the smaller to the larger.
        For r As Integer = Math.Min(grille.Row, grille.RowSel) To Math.Max(grille.Row, grille.RowSel)
            Dim num As Integer = Val(grille.TextMatrix(r, iColNumSeance))
            ' r > 0 skips the header, and num > 0 skips rows not yet saved.
            If r > 0 And num > 0 Then
                Dim pointage As String = chaine_pointage(num)
                ' Only "" and "X" are toggled; T and P sessions are left as they are, in the
                ' database and in the grid.
                If pointage = "" Or pointage = "X" Then
                    pointage = If(pointage = "", "X", "")
                    SqlInit()
                    SqlAjout("pointage", pointage)
                    SqlAjout("num_exec", numExec)
                    SqlUpdate(db_pat, "seance_data", "where num = " & num & " and num_serie = " & NumSerie)
                    grille.TextMatrix(r, iColPointage) = pointage
                    ' The grid shows the chosen executant's initials, in the same form
                    ' renvoi_num_exec reads back.
                    grille.TextMatrix(r, iColExecutant) = item_exec(numExec, False)
                End If
            End If
        Next
    End Sub

    ' Clôture la série ; FlgEffaceNonPointees efface ses séances non pointées.
    Public Sub cloture_serie(ByVal NumSerie As Integer, ByVal FlgEffaceNonPointees As Boolean)
        ' Only sessions whose pointage is '' are deleted, before the series is marked as closed.
        If FlgEffaceNonPointees Then SqlDelete(db_pat, "seance_data", "where num_serie = " & NumSerie & " and pointage = ''")
        SqlInit()
        SqlAjout("cloture", True)
        SqlUpdate(db_pat, "serie_data", "where num = " & NumSerie)
    End Sub

    ' Consultation en attente de facturation de la série, reliée par serie_data.num_consult.
    Public Sub CreationConsultEnAttente(ByVal NumSerie As Integer)
        SqlInit()
        SqlAjout("num_patient", patient.NumPatient)
        SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
        SqlAjout("date", CDate(sDateJour))
        SqlAjout("nomenclature", RecupFieldSerie(NumSerie, "acte"))
        ' The consultation starts with amount 0 and code 0.
        SqlAjout("montant", 0)
        SqlAjout("code_consult", 0)
        ' The number of the inserted consultation is stored in serie_data.num_consult; SqlInit
        ' starts a fresh field list for that update.
        Dim num As Integer = SqlInsert(db_consult, "consult_data")
        SqlInit()
        SqlAjout("num_consult", num)
        SqlUpdate(db_pat, "serie_data", "where num = " & NumSerie)
    End Sub

    ' Relie à la consultation de la série ses séances pointées X (FlgDepointe : les en détache).
    Public Sub pointe_depointe_consult(ByVal NumSerie As Integer, ByVal FlgDepointe As Boolean)
        Dim numConsult As Integer = Val(RecupFieldSerie(NumSerie, "num_consult"))
        ' A series with no consultation (0 or empty) is left unchanged.
        If numConsult <= 0 Then Exit Sub
        SqlInit()
        SqlAjout("num_consult", If(FlgDepointe, 0, numConsult))
        ' Only "X" sessions that are unlinked or already linked to this consultation change, so
        ' sessions billed on another consultation stay attached to it.
        SqlUpdate(db_pat, "seance_data", "where num_serie = " & NumSerie & " and pointage = 'X' and num_consult in (0, " & numConsult & ")")
    End Sub

    ' Cotation d'une facture de séances : l'acte, et avec FlgNbSeance le nombre de séances.
    Public Function auxi_libelle_cotation(ByVal NumConsult As Integer, ByVal Nomenclature As Object, Optional ByVal FlgNbSeance As Boolean = True) As String
        ' The act name is cut to 30 characters.
        auxi_libelle_cotation = Left(CStr(RemplaceNull(Nomenclature, "")), 30)
        If Not FlgNbSeance Then Exit Function
        Dim rs As DAO.Recordset = SqlSelect(db_pat, "seance_data", "where num_consult = " & NumConsult, "", "COUNT(num)")
        Dim n As Integer = If(rs Is Nothing OrElse rs.EOF, 0, CInt(RemplaceNull(rs.Fields(0).Value, 0)))
        If rs IsNot Nothing Then rs.Close()
        ' With n = 1 the text ends in " - 1 séance", with n = 3 in " - 3 séances"; n = 0 adds
        ' nothing.
        If n > 0 Then auxi_libelle_cotation &= " - " & n & If(n > 1, " séances", " séance")
    End Function

    ' Efface la facture (consultation) d'une série ; ses séances et sa série en sont détachées.
    Public Function efface_facture_serie(ByVal NumConsult As Integer) As Boolean
        ' If the consultation cannot be erased, nothing is detached and False is returned.
        If Not efface_consult(NumConsult, True) Then Return False
        ' One field list (num_consult = 0) is prepared, then used for the session update and the
        ' series update.
        SqlInit()
        SqlAjout("num_consult", 0)
        SqlUpdate(db_pat, "seance_data", "where num_consult = " & NumConsult)
        SqlUpdate(db_pat, "serie_data", "where num_consult = " & NumConsult)
        Return True
    End Function

End Module
