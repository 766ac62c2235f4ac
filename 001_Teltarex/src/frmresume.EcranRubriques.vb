' Builds a patient's summary in lDossierRTF and lets the user pick lines from it. maj_ecranRTF
' empties the box and the line arrays, then adds a section for each active rubric button, and each
' line keeps the number of the document it comes from. A line's position in the text is held in
' ldossierrtfpars, and its selection state is the sign of tdossier1. Mouse clicks, SelectTout and
' DESelectTout flip that sign and repaint the line's background. The rubric buttons store their
' state in their ForeColor, save it as a bit sum in the ini file, and rebuild the summary; the
' keyword box waits on a timer before rebuilding.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.BaseUtil
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmresume
    Inherits System.Windows.Forms.Form

    ' Bits de f_resume (lus par factivate du plus fort au plus faible) de chaque bouton de rubrique.
    Private Function BitRubrique(ByVal b As Button) As Short
        ' Select Case works on the control name, so any button not listed gets 1, which in
        ' practice is ccomplet. For example, cconsult plus ccomplet active gives 64 + 1 = 65.
        Select Case b.Name
            Case "cdessin" : Return 128
            Case "cconsult" : Return 64
            Case "cimagerie" : Return 32
            Case "cmaquette" : Return 16
            Case "ccourrier" : Return 8
            Case "cdocument" : Return 4
            Case "cbiologie" : Return 2
            Case Else : Return 1
        End Select
    End Function

    ''' <summary>
    ''' The button's colour is the only rubric state there is, so rubric_Click has to change
    ''' ForeColor for a choice to count.
    ''' </summary>
    Private Function RubriqueActive(ByVal b As Button) As Boolean
        Return b.ForeColor = id_couleur_resume_actif
    End Function

    ' Enregistrements d'une table pour le patient en cours, le numéro passant en paramètre.
    Private Function SelParPatient(ByVal db As DAO.Database, ByVal Table As String, ByVal Ordre As String) As DAO.Recordset
        ' The patient number goes in as a query parameter, but Table and Ordre are pasted into the
        ' SQL text as given; every caller here passes literal names.
        Dim qd As DAO.QueryDef = db.CreateQueryDef("", "PARAMETERS pPatient Long; SELECT * FROM " & Table & " WHERE num_patient = pPatient ORDER BY " & Ordre)
        qd.Parameters("pPatient").Value = patient.NumPatient
        Return qd.OpenRecordset()
    End Function

    ' Reconstruit la synthèse du patient en cours avec les rubriques actives ; chaque ligne
    ' garde dans tdossier le document dont elle vient.
    Private Sub maj_ecranRTF()
        Dim rs As DAO.Recordset
        Dim sItem As String

        ' Everything is reset before any line is written, so no old position or document number
        ' can point into the new text. A num_selection of -1 means no line is chosen.
        lDossierRTF.Clear()
        lDossierRTF.SelectionStart = 0
        ldossierrtfnumpar = 0
        ldossierrtfcurpar = 0
        ldossierrtfSelTopar = 0
        ReDim tdossier(0)
        ReDim tdossier1(0)
        ReDim ldossierrtfpars(0)
        nb_selection = 0
        num_selection = -1

        ' Loads the current patient's record into tbPatient only to build the title line.
        SelEnrTb(patient.NumPatient, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
        lDossierRTF.Font = FontChangeBold(lDossierRTF.Font, True)
        lDossierRTF.SelectionFont = lDossierRTF.Font
        ajoute_texteRTF(lDossierRTF, "Synthèse du dossier de " & Reduc(tbPatient.Fields("nom").Value, 0) & " " & Reduc(tbPatient.Fields("prenom").Value, 0) & " au " & sDateJour)
        ajoute_texteRTF(lDossierRTF, "")

        ' Consultations are always read. maj_consultation does its own rubric check, so it can
        ' simply return when the rubric is off.
        rs = SelParPatient(db_consult, "consult_data", "[date] DESC, num DESC")
        If FlgVersionAuxiliaire Then
            maj_facture(rs)
        Else
            maj_consultation(rs)
        End If
        rs.Close()

        ' ccomplet acts as an "everything" switch: each section shows if its own button or
        ' ccomplet is active.
        If RubriqueActive(cdocument) Or RubriqueActive(ccomplet) Then
            rs = SelParPatient(db_docu, "docu_data", "[date] DESC, num DESC")
            sItem = New String("-", 100) & " PRESCRIPTIONS " & New String("-", 100)
            Dim premier As Boolean = True
            While Not rs.EOF
                Select Case rs.Fields("classe").Value
                    ' Only classes 12, 13, 14 and 16 count as prescriptions here; 11 and 15 are
                    ' letters, read by SelCourriers. The header is written before the first match
                    ' only, so a patient with no prescription gets no section, and premier also
                    ' decides the blank line at the end.
                    Case 12, 13, 14, 16
                        If premier Then
                            lDossierRTF.SelectionFont = FontChangeBold(lDossierRTF.Font, False)
                            ajoute_texteRTF(lDossierRTF, sItem)
                            ajoute_texteRTF(lDossierRTF, "")
                            premier = False
                        End If
                        ' The second argument ties the line to calcul_num_doc_ext(classe, num);
                        ' FactureSelectionnee later decodes that value from tdossier with
                        ' calcul_classe_doc and calcul_num_doc.
                        ajoute_texteRTF(lDossierRTF, Format(rs.Fields("date").Value, "dd/mm/yyyy") & " : " & classe_doc(rs.Fields("classe").Value) & " : " & Reduc(rs.Fields("nom").Value, 0), calcul_num_doc_ext(rs.Fields("classe").Value, rs.Fields("num").Value))
                End Select
                rs.MoveNext()
            End While
            rs.Close()
            If Not premier Then ajoute_texteRTF(lDossierRTF, "")
        End If

        If RubriqueActive(cbiologie) Or RubriqueActive(ccomplet) Then
            rs = SelParPatient(db_pat, "bio_data", "date_preleve DESC, num DESC")
            ' Biology lines are filed under class 18 and show no conclusion, while imaging uses
            ' class 22 and its conclusion field.
            maj_resultat(rs, " BIOLOGIE ", 18, "")
            rs.Close()
        End If

        If RubriqueActive(cimagerie) Or RubriqueActive(ccomplet) Then
            rs = SelParPatient(db_pat, "image_data", "date_preleve DESC, num DESC")
            maj_resultat(rs, " IMAGERIE ", 22, "conclusion")
            rs.Close()
        End If

        ' Protocols never appear in the auxiliary version. The header is written only when the
        ' patient has at least one protocol, and each line is filed as class 19.
        If Not FlgVersionAuxiliaire And (RubriqueActive(cmaquette) Or RubriqueActive(ccomplet)) Then
            rs = SelParPatient(db_pat, "dossier_data", "num")
            If Not rs.EOF Then
                ajoute_texteRTF(lDossierRTF, New String("-", 100) & " PROTOCOLES " & New String("-", 100))
                ajoute_texteRTF(lDossierRTF, "")
                While Not rs.EOF
                    ajoute_texteRTF(lDossierRTF, "Protocole " & Reduc(rs.Fields("nom").Value, 0), calcul_num_doc_ext(19, rs.Fields("num").Value))
                    rs.MoveNext()
                End While
                ajoute_texteRTF(lDossierRTF, "")
            End If
            rs.Close()
        End If

        rs = SelCourriers()
        maj_courrier(rs)
        rs.Close()

        If RubriqueActive(cdessin) Or RubriqueActive(ccomplet) Then
            ' Drawings come out newest number first, since there is no date ordering for them.
            rs = SelParPatient(db_pat, "dessin_data", "num DESC")
            maj_document(rs)
            rs.Close()
        End If

        ' Keywords are underlined only once all the text is in place. Then the caret goes back to
        ' the top, and the buttons are recomputed for a summary with nothing selected.
        souligne_motcleRTF()
        lDossierRTF.SelectionStart = 0
        lDossierRTF.SelectionLength = 0
        maj_bouton()
    End Sub

    ' Courriers envoyés et reçus (classes 11 et 15) du patient.
    Private Function SelCourriers() As DAO.Recordset
        ' Letters sent and received, classes 11 and 15, newest first, with the same parameter
        ' binding as SelParPatient.
        Dim qd As DAO.QueryDef = db_docu.CreateQueryDef("", "PARAMETERS pPatient Long; SELECT * FROM docu_data WHERE num_patient = pPatient AND (classe = 11 OR classe = 15) ORDER BY [date] DESC, num DESC")
        qd.Parameters("pPatient").Value = patient.NumPatient
        Return qd.OpenRecordset()
    End Function

    ' Consultations du patient : date, médecin, diagnostic et cotation ; l'observation en plus
    ' en mode détail (ModeForm 4).
    Private Sub maj_consultation(ByRef rConsult As DAO.Recordset)
        Dim sItem As String
        Dim texte As String
        Dim tb As DAO.Recordset = Nothing
        ' Both exits come before the doctor table is opened, so there is nothing to close on these
        ' paths.
        If Not (RubriqueActive(cconsult) Or RubriqueActive(ccomplet)) Then Exit Sub
        If rConsult.EOF Then Exit Sub
        ' Doctor lookups go through tb, opened from tbMedecin and closed once the loop ends.
        OuvertureTableClone(tb, tbMedecin)
        lDossierRTF.SelectionFont = FontChangeBold(lDossierRTF.Font, False)
        ajoute_texteRTF(lDossierRTF, New String("-", 100) & " CONSULTATIONS " & New String("-", 100))
        ajoute_texteRTF(lDossierRTF, "")
        While Not rConsult.EOF
            ' Consultations numbered 1 or less are left out of the summary.
            If rConsult.Fields("num").Value > 1 Then
                sItem = Format(rConsult.Fields("date").Value, "dd/mm/yyyy")
                ' The doctor's name is added only when the lookup succeeds. A full line reads
                ' "dd/mm/yyyy (Dr name) : diagnosis   [billing code]".
                If SelEnrTb(rConsult.Fields("num_medecin").Value, tb, IdErreurSelEnrTbEnr0, "") Then sItem = sItem & " (Dr " & Reduc(tb.Fields("nom").Value, 0) & ")"
                sItem = sItem & " : " & Reduc(rConsult.Fields("nom").Value, 0)
                If Reduc(rConsult.Fields("nomenclature").Value, 0) <> "" Then sItem = sItem & "   [" & Reduc(rConsult.Fields("nomenclature").Value, 0) & "]"
                ajoute_texteRTF(lDossierRTF, sItem, calcul_num_doc_ext(21, rConsult.Fields("num").Value))
                ' In detail mode the observation becomes a second line with the same consultation
                ' number. Its line breaks become spaces so it stays a single paragraph, and
                ' clicking either line picks the same consultation.
                If ModeForm = 4 Then
                    texte = Reduc(rConsult.Fields("texte").Value, 0)
                    texte = Extr(texte, 0)
                    If texte <> "" Then ajoute_texteRTF(lDossierRTF, "     " & Replace(texte, vbCrLf, " "), calcul_num_doc_ext(21, rConsult.Fields("num").Value))
                End If
            End If
            rConsult.MoveNext()
        End While
        tb.Close()
        ajoute_texteRTF(lDossierRTF, "")
    End Sub

    ' Résultats saisis (biologie ou imagerie), classés sous la classe de document donnée.
    Private Sub maj_resultat(ByRef rs As DAO.Recordset, ByVal titre As String, ByVal classe As Short, ByVal champConclusion As String)
        Dim sItem As String
        Dim premier As Boolean = True
        While Not rs.EOF
            ' Only results whose saisie is True are listed; the header and the final blank line
            ' depend on there being at least one.
            If rs.Fields("saisie").Value = True Then
                If premier Then
                    ajoute_texteRTF(lDossierRTF, New String("-", 100) & titre & New String("-", 100))
                    ajoute_texteRTF(lDossierRTF, "")
                    premier = False
                End If
                sItem = Reduc(rs.Fields("date_preleve").Value, 0) & " : " & Reduc(rs.Fields("nom").Value, 0)
                If champConclusion <> "" Then
                    If Reduc(rs.Fields(champConclusion).Value, 0) <> "" Then sItem = sItem & " : " & Reduc(rs.Fields(champConclusion).Value, 0)
                End If
                ajoute_texteRTF(lDossierRTF, sItem, calcul_num_doc_ext(classe, rs.Fields("num").Value))
            End If
            rs.MoveNext()
        End While
        If Not premier Then ajoute_texteRTF(lDossierRTF, "")
    End Sub

    ' La ligne curpar - 1 vient d'être écrite : elle garde son document et la position où commence
    ' la suivante.
    Private Sub maj_ldossier(ByVal lNumDoc As Integer, ByVal curpar As Integer, ByVal numpar As Integer)
        ' The arrays grow only when numpar no longer fits, and Preserve keeps earlier lines.
        ' ldossierrtfpars holds one more entry than there are lines, so line i spans pars(i) to
        ' pars(i + 1). For example, curpar 3 fills tdossier(2) and pars(3).
        If numpar > UBound(tdossier) + 1 Then
            ReDim Preserve tdossier(numpar - 1)
            ReDim Preserve tdossier1(numpar - 1)
        End If
        If curpar > UBound(ldossierrtfpars) Then ReDim Preserve ldossierrtfpars(curpar)
        tdossier(curpar - 1) = lNumDoc
        ' 0 in tdossier1 means the new line starts out not selected.
        tdossier1(curpar - 1) = 0
        ldossierrtfpars(curpar) = lDossierRTF.SelectionStart
    End Sub

    ' Fond de la ligne i : jaune quand elle est sélectionnée (tdossier1 négatif), blanc sinon.
    Private Sub maj_fond_parRTF(ByVal i As Integer)
        ' Out-of-range indexes are ignored. The caret is saved, the line's span is selected to
        ' colour it, then the caret is restored with no selection, so the user's position does not
        ' move.
        If i < 0 Or i >= ldossierrtfnumpar Then Exit Sub
        Dim debut As Integer = lDossierRTF.SelectionStart
        lDossierRTF.SelectionStart = ldossierrtfpars(i)
        lDossierRTF.SelectionLength = ldossierrtfpars(i + 1) - ldossierrtfpars(i)
        ' A value x in tdossier1 toggles with -x - 1, which maps 0 to -1 and back to 0. Any
        ' negative value means selected, and the mapping undoes itself.
        If tdossier1(i) < 0 Then
            lDossierRTF.SelectionBackColor = System.Drawing.Color.Yellow
        Else
            lDossierRTF.SelectionBackColor = System.Drawing.Color.White
        End If
        lDossierRTF.SelectionStart = debut
        lDossierRTF.SelectionLength = 0
    End Sub

    ' Classe (21) et numéro de la facture sélectionnée, 0 sans sélection.
    Private Function FactureSelectionnee() As Integer
        ' A document number is returned only when a valid index is selected and the line's class
        ' is 21; consultation lines are filed as class 21 too.
        If nb_selection > 0 And num_selection >= 0 And num_selection <= UBound(tdossier) Then
            If calcul_classe_doc(tdossier(num_selection)) = 21 Then Return calcul_num_doc(tdossier(num_selection))
        End If
        Return 0
    End Function

    Private Sub maj_bouton()
        ' The paper care-sheet button exists only in the auxiliary version and works only on a
        ' selected class-21 line. Detail mode is unavailable there, and its colour shows whether
        ' ModeForm is 4.
        BPrintFSP.Visible = FlgVersionAuxiliaire
        BPrintFSP.Enabled = FactureSelectionnee() > 0
        BDetail.Enabled = Not FlgVersionAuxiliaire
        If ModeForm = 4 Then
            BDetail.ForeColor = id_couleur_resume_actif
        Else
            BDetail.ForeColor = System.Drawing.Color.Black
        End If
        efface.Enabled = mot_clef.Text <> ""
        imprime.Enabled = lDossierRTF.TextLength > 0
    End Sub

    ' Un bouton de rubrique s'allume ou s'éteint ; le choix est gardé dans Teltarex.ini.
    Private Sub rubrique_Click(ByVal sender As Button)
        ' The clicked button is toggled first, then f is summed again from all eight buttons. For
        ' example, with cdocument and cbiologie on, 4 + 2 = 6 is saved.
        Dim f As Short = 0
        If RubriqueActive(sender) Then
            sender.ForeColor = System.Drawing.Color.Black
        Else
            sender.ForeColor = id_couleur_resume_actif
        End If
        For Each b As Button In New Button() {cdessin, cconsult, cimagerie, cmaquette, ccourrier, cdocument, cbiologie, ccomplet}
            If RubriqueActive(b) Then f = f + BitRubrique(b)
        Next
        EcritureFichierIni(f, "init", "f_resume")
        maj_ecranRTF()
    End Sub

    Private Sub cconsult_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cconsult.Click
        rubrique_Click(cconsult)
    End Sub

    Private Sub cmaquette_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmaquette.Click
        rubrique_Click(cmaquette)
    End Sub

    Private Sub cdocument_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cdocument.Click
        rubrique_Click(cdocument)
    End Sub

    Private Sub cbiologie_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cbiologie.Click
        rubrique_Click(cbiologie)
    End Sub

    Private Sub cimagerie_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cimagerie.Click
        rubrique_Click(cimagerie)
    End Sub

    Private Sub ccourrier_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ccourrier.Click
        rubrique_Click(ccourrier)
    End Sub

    Private Sub cdessin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cdessin.Click
        rubrique_Click(cdessin)
    End Sub

    Private Sub ccomplet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ccomplet.Click
        rubrique_Click(ccomplet)
    End Sub

    ' Détail : montre ou cache l'observation des consultations.
    Private Sub BDetail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BDetail.Click
        ' Any mode other than 4 switches to 4, so only 1 and 4 alternate here.
        If ModeForm = 4 Then ModeForm = 1 Else ModeForm = 4
        maj_ecranRTF()
    End Sub

    ' Feuille de soins papier de la facture sélectionnée ; la consultation est notée imprimée.
    Private Sub BPrintFSP_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BPrintFSP.Click
        ' Stops when nothing is selected or the consultation cannot be loaded into consult.
        Dim n As Integer = FactureSelectionnee()
        If n <= 0 Then Exit Sub
        If Not SelEnrTb(n, consult, IdErreurSelEnrTbMessageEtEnr0, "") Then Exit Sub
        ' The flag is read before it is set, so a consultation printed before comes out as a
        ' duplicate.
        Dim duplicata As Boolean = consult.Fields("edition_feuille").Value
        ' edition_feuille is set to True and the summary rebuilt only when the printer could be
        ' set up, so nothing is recorded if that fails.
        If InitPrinter(basImprimante.Printer, Imprimante) Then
            edition_feuille_soins(Imprimante, duplicata)
            SqlInit()
            SqlAjout("edition_feuille", True)
            SqlUpdate(db_consult, "consult_data", "where num = " & CStr(n))
            maj_ecranRTF()
        End If
    End Sub

    Public Sub annule_Click(ByVal sender As Object, ByVal e As EventArgs) Handles annule.Click
        maj_ecranRTF()
    End Sub

    ' Effacer : le mot clé est vidé et toute la synthèse revient.
    Public Sub efface_Click(ByVal sender As Object, ByVal e As EventArgs) Handles efface.Click
        ' Clearing the text fires TextChanged, which restarts the timer, so it is stopped again
        ' and the rebuild is done here at once.
        timerMotsClefs.Stop()
        mot_clef.Text = ""
        timerMotsClefs.Stop()
        maj_ecranRTF()
    End Sub

    Public Sub imprime_Click(ByVal sender As Object, ByVal e As EventArgs) Handles imprime.Click
        Dim ps As New System.Drawing.Printing.PrinterSettings()
        ' The PrintDocument keeps its current settings when InitPrinter_new fails, and
        ' debutImpression is set True before each print.
        If InitPrinter_new(ps, Imprimante) Then PrintDocument1.PrinterSettings = ps
        debutImpression = True
        PrintDocument1.Print()
    End Sub

    Public Sub retour_Click(ByVal sender As Object, ByVal e As EventArgs) Handles retour.Click
        appel_frm_menu(NumFrmRetour)
    End Sub

    ' Le mot clé filtre les lignes une seconde après la dernière frappe.
    Private Sub mot_clef_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mot_clef.TextChanged
        ' The guard covers TextChanged firing before timerMotsClefs exists. Stop then Start
        ' restarts the interval, so the rebuild waits for a pause in typing.
        If timerMotsClefs Is Nothing Then Exit Sub
        timerMotsClefs.Stop()
        timerMotsClefs.Start()
    End Sub

    Private Sub timerMotsClefs_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timerMotsClefs.Tick
        timerMotsClefs.Stop()
        maj_ecranRTF()
    End Sub

    Public Sub frmresume_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        ' mem_session 0 is compared with session in Activated, and mode 1 is the summary without
        ' observations.
        mem_session = 0
        ModeForm = 1
    End Sub

    Public Sub frmresume_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        ' Revenue au premier plan après un changement de session (autre patient), la synthèse est
        ' refaite.
        If lDossierRTF.TextLength > 0 And mem_session <> session Then factivate()
    End Sub

    Public Sub frmresume_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        ' Stopping the timer keeps a pending keyword rebuild from firing while the form is in the
        ' background.
        If timerMotsClefs IsNot Nothing Then timerMotsClefs.Stop()
        FinFormDeactivate(Me, FrmMdi.menu_medical_resume.Enabled)
    End Sub

    Private Sub frmresume_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = e.KeyCode
        gestion_clavier(KeyCode, Me)
    End Sub

    ' Ligne de la synthèse qui contient le caractère pos, -1 hors des lignes.
    Private Function LigneDeLaPosition(ByVal pos As Integer) As Integer
        ' A linear scan over half-open spans. A position at the very end of the text, or one in an
        ' empty summary, gives -1.
        For i As Integer = 0 To ldossierrtfnumpar - 1
            If pos >= ldossierrtfpars(i) And pos < ldossierrtfpars(i + 1) Then Return i
        Next
        Return -1
    End Function

    ' Un clic sur une ligne venue d'un document la sélectionne seule (fond jaune) ; un second clic
    ' la désélectionne.
    Private Sub lDossierRTF_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lDossierRTF.MouseUp
        ' Right clicks and drag selections are ignored, and so are lines with no document (headers
        ' and blank lines), since tdossier holds 0 for them.
        If e.Button <> MouseButtons.Left Or lDossierRTF.SelectionLength > 0 Then Exit Sub
        Dim i As Integer = LigneDeLaPosition(lDossierRTF.SelectionStart)
        If i < 0 Then Exit Sub
        If tdossier(i) = 0 Then Exit Sub
        ' dejaSeule is read before DESelectTout clears everything. Clicking the line that is
        ' already the only selection leaves nothing selected; any other click leaves just this
        ' line selected.
        Dim dejaSeule As Boolean = tdossier1(i) < 0 And nb_selection = 1
        DESelectTout()
        If Not dejaSeule Then
            ' After DESelectTout, tdossier1(i) is 0 or more, so this always makes it negative.
            tdossier1(i) = -tdossier1(i) - 1
            maj_fond_parRTF(i)
            nb_selection = 1
            num_selection = i
        End If
        maj_bouton()
    End Sub

    ' Menu Édition, Tout sélectionner : toutes les lignes venues d'un document.
    Public Sub SelectTout()
        ' num_selection ends up as the last selected index, which matters only when exactly one
        ' line was selected.
        nb_selection = 0
        For i As Integer = 0 To ldossierrtfnumpar - 1
            If tdossier(i) <> 0 Then
                If tdossier1(i) >= 0 Then tdossier1(i) = -tdossier1(i) - 1
                maj_fond_parRTF(i)
                nb_selection = nb_selection + 1
                num_selection = i
            End If
        Next
        ' Plusieurs lignes : aucune facture n'est désignée pour la feuille de soins.
        If nb_selection <> 1 Then num_selection = -1
        maj_bouton()
    End Sub

    ' Menu Édition, Tout désélectionner.
    Public Sub DESelectTout()
        ' Only negative values are flipped back, so lines that were not selected keep their value
        ' and their background.
        For i As Integer = 0 To ldossierrtfnumpar - 1
            If tdossier1(i) < 0 Then
                tdossier1(i) = -tdossier1(i) - 1
                maj_fond_parRTF(i)
            End If
        Next
        nb_selection = 0
        num_selection = -1
        maj_bouton()
    End Sub

End Class
