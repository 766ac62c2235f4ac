' Searches a patient's DMP document registry over a date window, lists the results in a ListView,
' and lets the user open, integrate, update or change the status of the selected documents. The
' shared listeDocs holds the last search result. afficheDocuments rebuilds the shared listeIndex,
' which maps each visible row to its position in listeDocs; every row handler goes through
' listeIndex, so afficheDocuments must run after each change to listeDocs and before rows are
' used. A background thread runs a narrower query with no UI and raises rechercherDMPThread_exit
' when it ends. The caller supplies delegates to detect documents already loaded, read and store
' the last-modification date, and add retrieved files to its tree view.
Option Compare Text

Imports System.IO
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Xml.XPath
Imports System.Text
Imports Teleservices
Imports Teleservices.StreamUtil
Imports DMPLibrary

Public Class RechercheDocumentsDMP

    Public Shared oldRechercherDMPThread As System.Threading.Thread = Nothing
    ''' <summary>
    ''' Holds the thread most recently started by rechercheDerniersDocumentsDMPAsynchrone; each call
    ''' replaces the reference without waiting for the previous thread.
    ''' </summary>
    Public Shared rechercherDMPThread As Threading.Thread = Nothing

    ''' <summary>
    ''' Called by btIntégrer with a default file name, a display title, a type label and a type
    ''' code; the returned string is the path the document bytes are written to. It must be assigned
    ''' before integrating, or Invoke fails on Nothing.
    ''' </summary>
    Public ajouteFichier As ajouteFichierMethode   ' Function a definir dans le pgm appelant pour ajouter un fichier à la TreeView
    ''' <summary>
    ''' When Nothing, afficheDocuments shows every document; otherwise a document is hidden whenever
    ''' this returns True for its name, type code and creation date.
    ''' </summary>
    Public Shared dejaCharge As dejaChargeMethode
    ''' <summary>
    ''' Read both by the background search and by the last-connection search, so it must be assigned
    ''' before either runs; its text may be any date string, empty, or "00:00:00".
    ''' </summary>
    Public Shared dateDerniereModif As getDateDerniereModifMethod
    ''' <summary>
    ''' Invoked with Date.Now only after a last-connection search has finished its whole
    ''' parent/child loop.
    ''' </summary>
    Public setDateDerniereModif As setDateDerniereModifMethod
    ''' <summary>
    ''' Written by both the interactive search and the background thread, so a background search
    ''' also replaces the list that existing rows point into.
    ''' </summary>
    Public Shared listeDocs As List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
    ''' <summary>
    ''' Row index to listeDocs index. Example: with five documents where entries 1 and 3 are
    ''' filtered out, this holds {0, 2, 4}, so row 1 reads listeDocs(2).
    ''' </summary>
    Public Shared listeIndex As List(Of Integer)

    ''' <summary>
    ''' Raised on the worker thread at the end of every background run, whether the query succeeded
    ''' or not; handlers that touch controls have to marshal to the UI thread.
    ''' </summary>
    Public Shared Event rechercherDMPThread_exit()

    Public Delegate Function ajouteFichierMethode(ByVal nom As String, ByVal titre As String, ByVal type As String, ByVal codeType As String) As String
    Public Delegate Function dejaChargeMethode(ByVal titre As String, ByVal codeType As String, ByVal dateFic As Date) As Boolean
    Public Delegate Function getDateDerniereModifMethod() As String
    Public Delegate Sub setDateDerniereModifMethod(ByVal derniereModif As Date)

    ''' <summary>
    ''' The type table and visibility map are loaded once into shared storage and reused afterwards;
    ''' the combo is refilled on every call.
    ''' </summary>
    Public Sub Initialize()

        If structures_publiques_generales.typesDoc Is Nothing Then
            structures_publiques_generales.typesDoc = Teleservices.Structures_publiques_services.teleservices_lib_dmp.chargerTable("JDV_J66-TypeCode-DMP.xml")
        End If
        If dmp.correspVisibilite Is Nothing Then
            dmp.correspVisibilite = dmp.chargerTableMap_xml("JDV_J58-ConfidentialityCode-DMP.xml")
        End If

        LblTypeDoc.Visible = True
        cbTypeDoc.Visible = True
        cbTypeDoc.Items.Clear()
        ' Each combo item reads "displayName (code)"; Nothing entries are skipped.
        For Mobjet.i = 0 To structures_publiques_generales.typesDoc.Length - 1
            If structures_publiques_generales.typesDoc(Mobjet.i) IsNot Nothing Then
                cbTypeDoc.Items.Add(structures_publiques_generales.typesDoc(Mobjet.i).displayName & " (" & structures_publiques_generales.typesDoc(Mobjet.i).code & ")")
            End If
        Next

        ' Empty date fields make rechercheCommun pass empty bounds unless the user fills them in.
        _tdate_0.Text = ""
        _tdate_1.Text = ""

        initializeListView(ListView1)

    End Sub

    ''' <summary>
    ''' Clear removes columns as well as items, so repeated calls never stack duplicate columns. The
    ''' sub-items added in afficheDocuments must follow this column order.
    ''' </summary>
    Public Shared Sub initializeListView(ByVal lv As ListView)

        Dim listItem As ListViewItem

        lv.Clear()
        lv.Font = New System.Drawing.Font("Arial", 12, FontStyle.Regular)
        lv.Columns.Add("Activé", 15, HorizontalAlignment.Center)
        lv.Columns.Add("DateDocument", 115, HorizontalAlignment.Left)
        lv.Columns.Add("NomDocument", 240, HorizontalAlignment.Left)
        lv.Columns.Add("TypeDocument", 80, HorizontalAlignment.Left)
        lv.Columns.Add("StatutDocument", 80, HorizontalAlignment.Left)
        lv.Columns.Add("VisibiliteDocument", 100, HorizontalAlignment.Left)
        lv.Columns.Add("Commentaire", 300, HorizontalAlignment.Left)
        lv.View = View.Details

    End Sub

    Public Shared Sub rechercheDerniersDocumentsDMPAsynchrone()

        ' IsBackground lets the process exit without waiting for an unfinished registry query.
        rechercherDMPThread = New Threading.Thread(AddressOf rechercheDerniersDocumentsThreadDMP)
        rechercherDMPThread.IsBackground = True
        rechercherDMPThread.Start()

    End Sub

    ''' <summary>
    ''' Queries approved documents whose event start lies between the last stored modification date
    ''' and now, and writes the result straight into listeDocs without touching any control.
    ''' </summary>
    Public Shared Sub rechercheDerniersDocumentsThreadDMP()

        Dim HrDernModifTexte As String
        Dim VR10_codeINSC As String = ""
        Dim amoTokenINSC As String = ""
        Dim HrDernModif As String = ""
        Dim HrCourante As String = ""
        Dim l_visibiliteDoc As List(Of String)
        Dim l_statusDoc As List(Of String)
        Dim mode_bris_de_glace As Boolean
        Dim idTable As String
        Dim listeDocsLoc As List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)

        Try

            ' Messages are suppressed during the background run and restored after End Try, so
            ' they come back even when the Try is left early or throws.
            dmp.afficherMessagesDMP = False

            ' Exit Try skips the query, leaving listeDocs as it was, and goes on to the restore
            ' and the exit event.
            If dmp.recupererINSC() = False Then Exit Try

            'recherche de la date de dernière modif lue depuis le dmp
            HrDernModifTexte = dateDerniereModif.Invoke
            HrDernModif = ""
            ' "00:00:00" counts as no stored date, which leaves the start bound empty.
            If IsDate(HrDernModifTexte) And HrDernModifTexte <> "00:00:00" Then
                HrDernModif = CDate(HrDernModifTexte).ToString("yyyyMMddHHmm")
                ' DateDiff with DateInterval.Month counts crossed calendar-month boundaries. If
                ' the stored date is further back than hr_max_mois months, the start is pulled
                ' forward to exactly hr_max_mois months before now; with hr_max_mois 24 and a
                ' stored date 30 months back, the search starts 24 months ago.
                If DateDiff(DateInterval.Month, CDate(HrDernModifTexte), Date.Now, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > dmp.hr_max_mois Then
                    HrDernModif = Date.Now.AddMonths(CInt(-dmp.hr_max_mois)).ToString("yyyyMMddHHmm")
                End If
            Else
                HrDernModif = ""
            End If

            HrCourante = Date.Now.ToString("yyyyMMddHHmm")
            l_visibiliteDoc = New List(Of String)
            l_statusDoc = New List(Of String)
            ' Only approved documents are requested here; the visibility list stays empty.
            l_statusDoc.Add("urn:oasis:names:tc:ebxml-regrep:StatusType:Approved")
            idTable = dmp.getDMPParameter("idTableDocument")

            listeDocsLoc = New List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
            ' Any exception in this block ends the search with no message, and the cleanup below
            ' still runs.
            listeDocs = dmp.getListeDocumentsDmpPatient(DMPLibrary.ServicesDMP.XDSDocumentBaseService.eTypeRequeteRechercheAttribut.eventStartTime,
                                                    "", l_statusDoc, l_visibiliteDoc,
                                                    "", HrDernModif, HrCourante,
                                                    DMPLibrary.DocumentRegistry_Service2.ResponseOptionTypeReturnType.LeafClass)
        Catch ex As Exception
        End Try
        dmp.afficherMessagesDMP = True
        RaiseEvent rechercherDMPThread_exit()
    End Sub

    ''' <summary>
    ''' dateDuDocument queries on eventStartTime in one call; derniereConnection and
    ''' dateAjoutDansLeDMP query on createdTime and then fetch each parent's children.
    ''' </summary>
    Public Enum optionRechercheDMP
        dateDuDocument = 0
        derniereConnection = 1
        dateAjoutDansLeDMP = 2
    End Enum

    ''' <summary>
    ''' Remembered so btMaj and btStatut can rerun the same kind of search once their dialog closes.
    ''' </summary>
    Dim lastOptionRecherche As optionRechercheDMP = optionRechercheDMP.dateDuDocument

    ''' <summary>
    ''' Builds the type, date, status and visibility filters from the form, runs the chosen registry
    ''' query into listeDocs, redisplays the rows and updates the counters and break-glass look.
    ''' </summary>
    Private Sub rechercheCommun(ByVal optionRecherche As optionRechercheDMP)
        Dim typeDocAAjout As String = ""
        Dim HrDebut As String
        Dim HrFin As String
        Dim Encore As Boolean
        Dim i As Integer
        Dim l_visibiliteDoc As List(Of String)
        Dim l_statusDoc As List(Of String)

        lastOptionRecherche = optionRecherche

        'Recherche du type de document si choisi dans la liste
        If cbTypeDoc.SelectedIndex >= 0 And cbTypeDoc.Text.Length > 0 Then
            ' Initialize adds one item per non-Nothing entry of typesDoc, so the combo index counts
            ' those entries only.
            typeDocAAjout = structures_publiques_generales.typesDoc.Where(Function(t) t IsNot Nothing).ElementAt(cbTypeDoc.SelectedIndex).code
        ElseIf cbTypeDoc.Text.Length > 0 Then
            ' Text typed without picking a list item is sent as the type code unchanged.
            typeDocAAjout = cbTypeDoc.Text
        End If

        If optionRecherche = optionRechercheDMP.derniereConnection Then
            ' This overwrites whatever dates the user had typed.
            Dim HrDernModifTexte As String = dateDerniereModif.Invoke
            _tdate_0.Text = HrDernModifTexte
            ' The search window runs from the stored last-modification date to 24 months after it;
            ' with no stored date the end is left empty too, and the search has no bounds.
            _tdate_1.Text = If(IsDate(HrDernModifTexte), CStr(DateAdd(DateInterval.Month, 24, CDate(HrDernModifTexte))), "")
        End If

        'recherche de la date de début de recherche
        HrDebut = _tdate_0.Text
        ' A parseable date becomes yyyyMMddHHmm in local time.
        If IsDate(HrDebut) Then
            HrDebut = CDate(HrDebut).ToString("yyyyMMddHHmm")
        Else
            ' Text that is not a date passes through only when it is four digits beginning with 19
            ' or 20, which is then sent as a bare year; anything else becomes an empty bound.
            If HrDebut.Length = 4 And IsNumeric(HrDebut) And (Strings.Left(HrDebut, 2) = "19" Or Strings.Left(HrDebut, 2) = "20") Then HrDebut = HrDebut Else HrDebut = ""
        End If

        'recherche de la date de fin de recherche
        HrFin = _tdate_1.Text
        If IsDate(HrFin) Then
            HrFin = CDate(HrFin).ToString("yyyyMMddHHmm")
        Else
            If HrFin.Length = 4 And IsNumeric(HrFin) And (Strings.Left(HrFin, 2) = "19" Or Strings.Left(HrFin, 2) = "20") Then HrFin = HrFin Else HrFin = ""
        End If

        'si l'intervalle entre les 2 dates est trop grand on arrête
        If IsDate(_tdate_0.Text) Then
            Dim newF As Date = System.DateTime.Now
            If IsDate(_tdate_1.Text) Then newF = CDate(_tdate_1.Text)
            If DateDiff(DateInterval.Month, CDate(_tdate_0.Text), newF, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) > dmp.hr_max_mois Then
                ' The interval limit applies only when no type is chosen or the type is REMB,
                ' compared case-insensitively under Option Compare Text; other types are searched
                ' over any interval.
                If typeDocAAjout = "" Or typeDocAAjout = "REMB" Then
                    MessageBox.Show("l'intervale de recherche pour une recherche qui comprend des données de remboursement doit être inférieure à " & dmp.hr_max_mois & " mois")
                    Exit Sub
                End If
            End If
        End If

        ' Approved is always requested; deprecated and archived statuses are added only when their
        ' boxes are checked.
        l_statusDoc = New List(Of String)
        l_statusDoc.Add("urn:oasis:names:tc:ebxml-regrep:StatusType:Approved")
        If CbObsoletes.Checked Then l_statusDoc.Add("urn:oasis:names:tc:ebxml-regrep:StatusType:Deprecated")
        If cbArchives.Checked Then l_statusDoc.Add("urn:asip:ci-sis:2010:StatusType:Archived")

        ' The list is empty when no box is checked, and afficheDocuments then applies no
        ' visibility filter at all.
        l_visibiliteDoc = New List(Of String)
        If CbMasquePS.Checked Then l_visibiliteDoc.Add("MASQUE_PS^^^1.2.250.1.213.1.1.4.13")
        If CbMasquesPatient.Checked Then l_visibiliteDoc.Add("INVISIBLE_PATIENT^^^1.2.250.1.213.1.1.4.13")
        If CbInvisiblesRep.Checked Then l_visibiliteDoc.Add("INVISIBLE_REPRESENTANTS_LEGAUX^^^1.2.250.1.213.1.1.4.13")

        If optionRecherche = optionRechercheDMP.derniereConnection Or optionRecherche = optionRechercheDMP.dateAjoutDansLeDMP Then
            Dim idTable As String = dmp.getDMPParameter("idTableDocument")
            listeDocs = New List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
            Dim listeDocsParents As New List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
            ' ObjectRef returns only references to the matching entries; their uuids feed the
            ' per-parent child queries below.
            listeDocsParents = dmp.getListeDocumentsDmpPatient(DMPLibrary.ServicesDMP.XDSDocumentBaseService.eTypeRequeteRechercheAttribut.createdTime, typeDocAAjout, l_statusDoc, l_visibiliteDoc,
                                                           "", HrDebut, HrFin, DMPLibrary.DocumentRegistry_Service2.ResponseOptionTypeReturnType.ObjectRef)
            For i = 0 To listeDocsParents.Count - 1
                Dim listeDocsEnfant As List(Of DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos)
                listeDocsEnfant = dmp.getListeDocumentsDmpPatient(DMPLibrary.ServicesDMP.XDSDocumentBaseService.eTypeRequeteRechercheAttribut.parentDocument, typeDocAAjout, l_statusDoc, l_visibiliteDoc,
                                                              listeDocsParents(i).uuid, HrDebut, HrFin, DMPLibrary.DocumentRegistry_Service2.ResponseOptionTypeReturnType.LeafClass)
                For iEnfant As Integer = 0 To listeDocsEnfant.Count - 1
                    ' Lot and Association entries are dropped, so only the documents themselves
                    ' reach listeDocs. Under Option Compare Text the test ignores case.
                    If listeDocsEnfant(iEnfant).classeDeDocument <> "Lot" And listeDocsEnfant(iEnfant).classeDeDocument <> "Association" Then
                        listeDocs.Add(listeDocsEnfant(iEnfant))
                    End If
                Next
            Next

            If optionRecherche = optionRechercheDMP.derniereConnection Then setDateDerniereModif.Invoke(Date.Now)
        Else
            Try
                ' If this query throws, listeDocs keeps the previous results, and those are
                ' displayed again below.
                listeDocs = dmp.getListeDocumentsDmpPatient(DMPLibrary.ServicesDMP.XDSDocumentBaseService.eTypeRequeteRechercheAttribut.eventStartTime, typeDocAAjout, l_statusDoc, l_visibiliteDoc,
                                                           "", HrDebut, HrFin, DMPLibrary.DocumentRegistry_Service2.ResponseOptionTypeReturnType.LeafClass)
            Catch ex As Exception
                MsgBox(ex.Message & vbCr & vbLf & ex.StackTrace)
            End Try
        End If

        'Ici afficher la liste des documents avec la date et le type

        afficheDocuments(ListView1, l_visibiliteDoc)

        ' listeIndex.Count is the number of rows shown; the rest of listeDocs, hidden by
        ' dejaCharge or by the visibility filter, is labelled as integrated. Example: 10 documents
        ' with 7 shown gives 7 non-integrated and 3 integrated.
        If Not listeDocs Is Nothing Then
            lblNonIntegres.Text = "Documents Non Intégrés : " & listeIndex.Count
            LblIntegres.Text = "Documents Intégrés : " & (listeDocs.Count - listeIndex.Count)
        End If

        'Affichage du bris de glace si besoin
        If dmp.mode_bris_de_glace Then
            ' Break-glass mode is shown by the label and a changed background colour; both are
            ' reset when the mode is off.
            lblBrisDeGlace.Visible = True
            Me.BackColor = Color.FromArgb(255, 32, 192, 221)
        Else
            lblBrisDeGlace.Visible = False
            Me.BackColor = SystemColors.Control
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the rows and listeIndex together from the shared listeDocs, so a row and its
    ''' listeIndex entry always share the same position. It is shared so any ListView can be filled.
    ''' </summary>
    Public Shared Sub afficheDocuments(ByVal ListViewLoc As ListView, ByVal visibiliteDoc As List(Of String))

        Dim i As Integer
        'Affichage dans la listview
        ListViewLoc.Items.Clear()

        'Boucle sur chacun des fichiers documents DMP

        listeIndex = New List(Of Integer)

        ' With no result list, the view stays empty and listeIndex stays an empty list rather than
        ' Nothing.
        If Not listeDocs Is Nothing Then
            For i = 0 To listeDocs.Count - 1

                Dim docInfos As DMPLibrary.ServicesDMP.XDSDocumentBaseService.tDocumentInfos = listeDocs(i)
                Dim inclu As Boolean = True
                If Not dejaCharge Is Nothing Then
                    inclu = Not dejaCharge.Invoke(docInfos.nomDocument, docInfos.codeTypeDeDocument, docInfos.dateCreation)
                End If

                If inclu Then
                    ' When visibility values are checked, a document is kept only if its code plus
                    ' the suffix equals one of them; a document with no visibility code is then
                    ' always dropped. Example: "MASQUE_PS" matches when CbMasquePS is checked.
                    If visibiliteDoc.Count > 0 Then
                        Dim inVisibilite As Boolean = False

                        For iVisibilite As Integer = 0 To visibiliteDoc.Count - 1
                            If visibiliteDoc(iVisibilite) = docInfos.visibilite & "^^^1.2.250.1.213.1.1.4.13" Then
                                inVisibilite = True
                                Exit For
                            End If
                        Next

                        If inVisibilite = False Then Continue For
                    End If

                    ' The item's own text is the first column under "Activé", so the sub-items
                    ' added below fill DateDocument onward.
                    Dim listItem As New ListViewItem

                    ' ToLocalTime treats a date of unspecified kind as UTC, and CStr formats it in
                    ' the current culture.
                    listItem.SubItems.Add(CStr(docInfos.dateCreation.ToLocalTime))
                    listItem.SubItems.Add(docInfos.nomDocument)
                    listItem.SubItems.Add(docInfos.codeTypeDeDocument)
                    listItem.SubItems.Add(DMPLibrary.ServicesDMP.XDSDocumentBaseService.getLibelleStatut(docInfos.status))
                    Dim visibiliteLocal As String = ""
                    ' In Visual Basic, = treats Nothing and an empty string as equal, so both give
                    ' an empty visibility cell.
                    If docInfos.visibilite = vbNullString Then
                        visibiliteLocal = ""
                    Else
                        ' A known visibility code is shown as its mapped label; an unknown code is
                        ' shown as it is.
                        If dmp.correspVisibilite IsNot Nothing AndAlso dmp.correspVisibilite.ContainsKey(docInfos.visibilite) Then
                            visibiliteLocal = dmp.correspVisibilite(docInfos.visibilite)
                        Else
                            visibiliteLocal = docInfos.visibilite
                        End If
                    End If
                    listItem.SubItems.Add(visibiliteLocal)
                    listItem.SubItems.Add(docInfos.commentaireDocument)
                    listItem.Checked = False

                    ' Left returns the whole string when it is shorter than six characters, and ""
                    ' for Nothing, so short or missing codes never throw here.
                    If Strings.Left(docInfos.codeTypeDeDocument, 6) = "DOCPAT" Or docInfos.classeDeDocument = "90" Then listItem.BackColor = System.Drawing.Color.LightBlue

                    ListViewLoc.Items.Add(listItem)
                    ' Added only for rows actually shown, keeping row N tied to listeIndex(N).
                    listeIndex.Add(i)

                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The three search buttons differ only in the option passed to rechercheCommun.
    ''' </summary>
    Private Sub btRechDerniereConnexion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRechDerniereConnexion.Click
        rechercheCommun(optionRechercheDMP.derniereConnection)
    End Sub

    Private Sub btRecherche_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRecherche.Click
        rechercheCommun(optionRechercheDMP.dateDuDocument)
    End Sub

    Private Sub btRechDateAjout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btRechDateAjout.Click
        rechercheCommun(optionRechercheDMP.dateAjoutDansLeDMP)
    End Sub

    Private Sub btSortir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSortir.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' For each checked row, fetches the CDA content and writes it to the path returned by
    ''' ajouteFichier. A failure on one row shows its message and the loop moves to the next; the
    ''' form closes after all rows.
    ''' </summary>
    Private Sub btIntégrer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btIntégrer.Click

        Dim lvi As ListViewItem
        For Each lvi In ListView1.Items
            If lvi.Checked Then
                Try
                    Dim cdaLoc As Teleservices.CDAReader.CDAFile = dmpInterface.getCDAFile(listeDocs(listeIndex(lvi.Index)).externalId, listeDocs(listeIndex(lvi.Index)).repositoryId)
                    ' Rows whose fetched content has neither binary data nor HTML are skipped
                    ' without a message.
                    If cdaLoc.contenuFichier IsNot Nothing Or cdaLoc.contenuHTML IsNot Nothing Then
                        Dim titreDoc As String = listeDocs(listeIndex(lvi.Index)).codeTypeDeDocument
                        ' The title is the display name of the last typesDoc entry whose code
                        ' matches, or the raw type code when none matches.
                        For Mobjet.i = 0 To structures_publiques_generales.typesDoc.Length - 1
                            If structures_publiques_generales.typesDoc(Mobjet.i) Is Nothing Then Continue For
                            If structures_publiques_generales.typesDoc(Mobjet.i).code = listeDocs(listeIndex(lvi.Index)).codeTypeDeDocument Then titreDoc = structures_publiques_generales.typesDoc(Mobjet.i).displayName
                        Next
                        If cdaLoc.contenuFichier Is Nothing Then
                            ' Without binary content, the HTML text is encoded as UTF-8 and stored
                            ' under an .html default name.
                            Dim nomFicAAccepterLoc As String = ajouteFichier.Invoke("Fic.html", listeDocs(listeIndex(lvi.Index)).nomDocument & " (" & listeDocs(listeIndex(lvi.Index)).dateCreation.ToShortDateString & ")", titreDoc, listeDocs(listeIndex(lvi.Index)).codeTypeDeDocument)
                            exporterDataDansFichier(Encoding.UTF8.GetBytes(cdaLoc.contenuHTML), nomFicAAccepterLoc)
                        Else
                            Dim nomFicAAccepterLoc As String = ajouteFichier.Invoke("Fic" & DMPLibrary.ServicesDMP.XDSDocumentBaseService.getExtensionFromType(cdaLoc.typeFichier), listeDocs(listeIndex(lvi.Index)).nomDocument & " (" & listeDocs(listeIndex(lvi.Index)).dateCreation.ToShortDateString & ")", titreDoc, listeDocs(listeIndex(lvi.Index)).codeTypeDeDocument)
                            exporterDataDansFichier(cdaLoc.contenuFichier, nomFicAAccepterLoc)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        Next
        Me.Close()
    End Sub

    ''' <summary>
    ''' indexDocument is a ListView row index and goes through listeIndex. Visibility warnings are
    ''' shown before anything is fetched.
    ''' </summary>
    Public Shared Sub afficheDocumentBasique(ByVal indexDocument As Integer)
        If listeDocs(listeIndex(indexDocument)).visibilite.Contains("INVISIBLE_PATIENT") Then MsgBox("Attention, ce document n'est pas visible du patient")
        If listeDocs(listeIndex(indexDocument)).visibilite.Contains("INVISIBLE_REPRESENTANTS_LEGAUX") Then MsgBox("Attention, ce document n'est pas visible des représentants légaux pour préserver le secret du mineur titulaire du DMP")

        Try
            Dim cdaLoc As Teleservices.CDAReader.CDAFile = dmpInterface.getCDAFile(listeDocs(listeIndex(indexDocument)).externalId, listeDocs(listeIndex(indexDocument)).repositoryId)
            ' With binary content the file is written under a relative "Fic" name and opened with
            ' ShellExecute.
            If cdaLoc.contenuFichier IsNot Nothing Then
                Dim titreDoc As String = listeDocs(listeIndex(indexDocument)).codeTypeDeDocument
                Dim nomFic As String
                If Not structures_publiques_generales.typesDoc Is Nothing Then
                    For Mobjet.i = 0 To structures_publiques_generales.typesDoc.Length - 1
                        If structures_publiques_generales.typesDoc(Mobjet.i) Is Nothing Then Continue For
                        If structures_publiques_generales.typesDoc(Mobjet.i).code = listeDocs(listeIndex(indexDocument)).codeTypeDeDocument Then titreDoc = structures_publiques_generales.typesDoc(Mobjet.i).displayName
                    Next
                End If
                If cdaLoc.contenuFichier Is Nothing Then
                    nomFic = "Fic.html"
                    exporterDataDansFichier(System.Text.Encoding.UTF8.GetBytes(cdaLoc.contenuHTML), nomFic)
                Else
                    nomFic = "Fic" & DMPLibrary.ServicesDMP.XDSDocumentBaseService.getExtensionFromType(cdaLoc.typeFichier)
                    exporterDataDansFichier(cdaLoc.contenuFichier, nomFic)
                End If
                Try
                    ' A relative path is checked against the process's current directory.
                    If Not System.IO.File.Exists(nomFic) Then
                        MessageBox.Show("Impossible d'ouvrir le fichier " & nomFic)
                    Else
                        frmWebPS.ShellExecute(0, "Open", nomFic, 0, 0, 1)
                    End If
                Catch ex As System.Exception
                End Try
            Else
                ' This branch needs temp/testCDA.xml and temp/cda_asip.xsl to exist already;
                ' testCDA.xml is written only by creerCDATemp, and when it is missing the method
                ' ends without a message.
                Try
                    Dim pathFic As String = My.Application.Info.DirectoryPath & "/temp/testCDA.xml"

                    If Not System.IO.File.Exists(pathFic) Then Exit Sub

                    Dim xsltSettings As New XsltSettings()
                    ' Allows the stylesheet's document() calls, resolved through the
                    ' XmlUrlResolver passed to Load.
                    xsltSettings.EnableDocumentFunction = True

                    Dim resolver As New XmlUrlResolver()
                    ' Create xsl object using transform method.
                    Dim xslt As New XslCompiledTransform(True)
                    xslt.Load(My.Application.Info.DirectoryPath & "/temp/cda_asip.xsl", xsltSettings, resolver)
                    ' result.html is overwritten on every render.
                    xslt.Transform(pathFic, My.Application.Info.DirectoryPath & "/temp/result.html")
                    xslt = Nothing

                    frmWebPS.ShellExecute(0, "Open", My.Application.Info.DirectoryPath & "/temp/result.html", 0, 0, 1)
                Catch ex As System.Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
            cdaLoc = Nothing
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btEditeur_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btEditeur.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        afficheDocumentBasique(ListView1.SelectedItems(0).Index)
    End Sub


    ''' <summary>
    ''' Downloads the raw document into temp/testCDA.xml. When pourVisu is set and the document has
    ''' no xml-stylesheet instruction, it renders it to temp/result.html and returns that path;
    ''' otherwise it returns the XML path. An empty return means the document was not found.
    ''' </summary>
    Public Shared Function creerCDATemp(ByVal pourVisu As Boolean, ByVal indexDocument As Integer) As String

        Dim errMsg As String
        Dim fichierCDA As Byte() = dmp.getDocumentDmpPatient(listeDocs(listeIndex(indexDocument)).externalId, listeDocs(listeIndex(indexDocument)).repositoryId)
        If fichierCDA Is Nothing Then
            MessageBox.Show("Document non trouvé sur le DMP")
            Return ""
        End If
        ' The temp folder is created when missing, but cda_asip.xsl must already be there, or Load
        ' throws to the caller.
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "/temp") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath & "/temp")
        End If
        Dim pathFic As String = My.Application.Info.DirectoryPath & "/temp/testCDA.xml"
        If IO.File.Exists(pathFic) Then
            IO.File.Delete(pathFic)
        End If
        ' The ASCII text is used only to look for the ASCII stylesheet marker; non-ASCII bytes
        ' become '?', which does not affect that test. The file itself gets the original bytes.
        Dim fichierCDAEnString As String = Encoding.ASCII.GetString(fichierCDA)
        Dim fs As FileStream = New FileStream(pathFic, FileMode.Create)
        fs.Write(fichierCDA, 0, fichierCDA.Length)
        fs.Close()

        If fichierCDAEnString.Contains("?xml-stylesheet") = False And pourVisu Then

            errMsg = "creation xsl"
            Log(errMsg)

            Dim xsltSettings As New XsltSettings()

            xsltSettings.EnableDocumentFunction = True

            Dim resolver As New XmlUrlResolver()
            ' Create xsl object using transform method.
            Dim xslt As New XslCompiledTransform(True)
            xslt.Load(My.Application.Info.DirectoryPath & "/temp/cda_asip.xsl", xsltSettings, resolver)

            xslt.Transform(pathFic, My.Application.Info.DirectoryPath & "/temp/result.html")
            xslt = Nothing
            Return My.Application.Info.DirectoryPath & "/temp/result.html"

        Else
            Return pathFic
        End If
    End Function

    Private Sub btCDA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btCDA.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        If listeDocs(listeIndex(ListView1.SelectedItems(0).Index)).visibilite.Contains("INVISIBLE_PATIENT") Then MsgBox("Attention, ce document n'est pas visible du patient")
        If listeDocs(listeIndex(ListView1.SelectedItems(0).Index)).visibilite.Contains("INVISIBLE_REPRESENTANTS_LEGAUX") Then MsgBox("Attention, ce document n'est pas visible des représentants légaux pour préserver le secret du mineur titulaire du DMP")

        Try
            Dim nomFic As String = creerCDATemp(True, ListView1.SelectedItems(0).Index)
            ' An empty name means creerCDATemp already told the user the document was missing.
            If nomFic.Length = 0 Then Exit Sub

            frmWebPS.ShellExecute(0, "Open", nomFic, 0, 0, 1)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the document parameters and records the selected document's oid as the old instance
    ''' before the modal editor opens; the last search then reruns so the list shows any change.
    ''' </summary>
    Private Sub btMaj_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btMaj.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        Dim cdaModele As String = ""
        dmp.setDMPParameter("document", cdaModele)
        dmp.ancienneInstanceDocument = listeDocs(listeIndex(ListView1.SelectedItems(0).Index)).oid
        dmp.setDMPParameter("idTableDocument", "")
        dmp.setDMPParameter("idDocumentDansTable", "")

        Using nouveauDocumentDmpFenetre As New frmNouveauDocumentDmp
            nouveauDocumentDmpFenetre.titreDocumentAModifier = listeDocs(listeIndex(ListView1.SelectedItems(0).Index)).nomDocument
            nouveauDocumentDmpFenetre.infosDocument = listeDocs(listeIndex(ListView1.SelectedItems(0).Index))
            ' purposeOfUse is set through the class name, so it is shared state rather than a
            ' property of this window.
            frmNouveauDocumentDmp.purposeOfUse = DMPLibrary.VIHF.tPurposeOfUse.UC1_SimpleConsultation
            nouveauDocumentDmpFenetre.ShowDialog()
        End Using
        rechercheCommun(lastOptionRecherche)
    End Sub

    ''' <summary>
    ''' DirectCast throws InvalidCastException if this control's parent form is not a frmDocument.
    ''' </summary>
    Private Sub btStatut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btStatut.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub

        Dim cdaModele As String = ""
        dmp.setDMPParameter("document", cdaModele)
        dmp.ancienneInstanceDocument = listeDocs(listeIndex(ListView1.SelectedItems(0).Index)).oid
        dmp.setDMPParameter("idTableDocument", "")
        dmp.setDMPParameter("idDocumentDansTable", "")

        Using majStatut As New frmMajStatutDocument(DirectCast(Me.ParentForm, frmDocument))
            majStatut.titreDocumentAModifier = listeDocs(listeIndex(ListView1.SelectedItems(0).Index)).nomDocument
            majStatut.infosDocument = listeDocs(listeIndex(ListView1.SelectedItems(0).Index))
            frmNouveauDocumentDmp.purposeOfUse = DMPLibrary.VIHF.tPurposeOfUse.UC1_SimpleConsultation
            majStatut.ShowDialog()
        End Using
        rechercheCommun(lastOptionRecherche)
    End Sub

    ''' <summary>
    ''' Sets both dates to today in short date format.
    ''' </summary>
    Private Sub _auto_0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _auto_0.Click
        _tdate_0.Text = Date.Now.ToShortDateString
        _tdate_1.Text = _tdate_0.Text
    End Sub

    ''' <summary>
    ''' Sets a Monday-to-Sunday week around the start date. Weekday with Sunday first gives Sunday 1
    ''' and Monday 2, so after the minus one and the Sunday-to-7 rule, Monday gives 1, Wednesday 3
    ''' and Sunday 7; subtracting JSD-1 days always lands on Monday, and the end is six days later.
    ''' </summary>
    Private Sub _auto_1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _auto_1.Click
        If Not IsDate(_tdate_0.Text) Then Exit Sub
        Dim JSD As Short
        'Recupere l'index du premier jour de la semaine (le premier jour de la semaine est supposé à dimanche
        JSD = CShort(Weekday(CDate(_tdate_0.Text), FirstDayOfWeek.Sunday) - 1)
        'Traite le cas  un dimanche donne 7)
        If JSD = 0 Then JSD = 7
        'Enleve le nombre de jour entre le 1er jour de la semaine et la date spécifiée.
        _tdate_0.Text = Date.FromOADate(CType(_tdate_0.Text, Date).ToOADate() - JSD + 1).ToString("dd/MM/yyyy")
        ' The dd/MM/yyyy text is read back with CDate, so this relies on the current culture
        ' reading the day first.
        _tdate_1.Text = Date.FromOADate(CType(_tdate_0.Text, Date).ToOADate() + 6).ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Start becomes the first of the month by subtracting day-1 days (the 17th goes back 16 days).
    ''' The end is one month after that first day, minus one day: the month's last day.
    ''' </summary>
    Private Sub _auto_2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _auto_2.Click
        If Not IsDate(_tdate_0.Text) Then Exit Sub
        Dim JSD As Short
        JSD = CShort(DateAndTime.Day(CDate(_tdate_0.Text)))
        _tdate_0.Text = Date.FromOADate(CType(_tdate_0.Text, Date).ToOADate() - JSD + 1).ToString("dd/MM/yyyy")
        _tdate_1.Text = Date.FromOADate(DateAdd(DateInterval.Month, 1, CType(_tdate_0.Text, Date)).ToOADate - 1).ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Sets the whole calendar year of the start date, as dd/MM/yyyy strings.
    ''' </summary>
    Private Sub _auto_3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _auto_3.Click
        If Not IsDate(_tdate_0.Text) Then Exit Sub
        Dim JSD As Short
        JSD = CShort(Year(CDate(_tdate_0.Text)))
        _tdate_0.Text = "01/01/" & CStr(JSD)
        _tdate_1.Text = "31/12/" & CStr(JSD)
    End Sub

    ''' <summary>
    ''' Moves both bounds back one day; nothing changes unless both fields hold dates.
    ''' </summary>
    Private Sub _auto_4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _auto_4.Click
        If Not IsDate(_tdate_0.Text) Then Exit Sub
        If Not IsDate(_tdate_1.Text) Then Exit Sub
        _tdate_0.Text = Date.FromOADate(CType(_tdate_0.Text, Date).ToOADate() - 1).ToString("dd/MM/yyyy")
        _tdate_1.Text = Date.FromOADate(CType(_tdate_1.Text, Date).ToOADate() - 1).ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Moves both bounds forward one day, under the same rule.
    ''' </summary>
    Private Sub _auto_5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _auto_5.Click
        If Not IsDate(_tdate_0.Text) Then Exit Sub
        If Not IsDate(_tdate_1.Text) Then Exit Sub
        _tdate_0.Text = Date.FromOADate(CType(_tdate_0.Text, Date).ToOADate() + 1).ToString("dd/MM/yyyy")
        _tdate_1.Text = Date.FromOADate(CType(_tdate_1.Text, Date).ToOADate() + 1).ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Hiding btRechDateAjout leaves the date-of-addition search unreachable from this form's
    ''' buttons; btMaj and btStatut start from the document-date search.
    ''' </summary>
    Private Sub RechercheDocumentsDMP_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lastOptionRecherche = optionRechercheDMP.dateDuDocument
        btRechDateAjout.Visible = False

        'Affichage du bris de glace si besoin
        If dmp.mode_bris_de_glace Then
            lblBrisDeGlace.Visible = True
            Me.BackColor = Color.FromArgb(255, 32, 192, 221)
        Else
            lblBrisDeGlace.Visible = False
            Me.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ListView1.DoubleClick
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        ' The wait cursor covers the download and the opening of the document.
        Cursor.Current = Cursors.WaitCursor
        afficheDocumentBasique(ListView1.SelectedItems(0).Index)
        Cursor.Current = Cursors.Default
    End Sub

End Class
