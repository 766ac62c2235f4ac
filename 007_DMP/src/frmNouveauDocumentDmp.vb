' Lets the user send a document to the patient's DMP, or change an existing one's metadata and
' visibility. Load fills the type list and, when dmp.ancienneInstanceDocument is non-empty, works
' in modification mode: it looks the document up by its unique id, or keeps an infosDocument set
' beforehand and flags majDocExterne. Shown then shows the minor-related options from the birth
' date. Sending confirms visibility changes, builds an Alimentation, and either updates metadata
' only or loads and sends the CDA. Option Compare Text makes = string tests case-insensitive,
' including the "IXRANIX" and ".xml" checks.
Option Compare Text

Imports DMPLibrary
Imports DMPLibrary.ServicesDMP
Imports DMPLibrary.Tools.CDAReader
Imports Teleservices

Public Class frmNouveauDocumentDmp

    ''' <summary>
    ''' Cleared on each Load and passed to initialiserEnvoiDocument when sending.
    ''' </summary>
    Public cim10 As VIHF.Role = Nothing
    Public Shared purposeOfUse As VIHF.tPurposeOfUse
    Public infosDocument As XDSDocumentBaseService.tDocumentInfos = Nothing
    Public titreDocument As String = ""
    Public typeDocument As String = ""
    ''' <summary>
    ''' True only when infosDocument was supplied before Load in modification mode; sending then
    ''' updates metadata instead of sending a CDA.
    ''' </summary>
    Private majDocExterne As Boolean = False
    Public titreDocumentAModifier As String = ""

    Public Shared raisonBrisDeGlace As String = ""

    Private Sub btEnvoyer_Click(sender As Object, e As EventArgs) Handles btEnvoyer.Click
        Dim vtype As String = ""
        ' The combo was filled skipping Nothing entries, so the same filter is needed for
        ' SelectedIndex to line up; if the first entry is Nothing, combo item 0 is the array's
        ' second entry.
        If cbTypeDoc.SelectedIndex >= 0 Then vtype = structures_publiques_generales.typesDoc.Where(Function(t) t IsNot Nothing).ElementAt(cbTypeDoc.SelectedIndex).code
        dmp.setDMPParameter("titreDocument", tbTitreDocument.Text)
        dmp.setDMPParameter("commentaireDocument", rtfCommentaire.Text)

        ' Confirmations apply only when modifying. And evaluates both sides, which is harmless
        ' here since neither side depends on the other.
        If dmp.ancienneInstanceDocument.Length > 0 And infosDocument IsNot Nothing Then
            ' CheckBox2 checked means visible to health professionals, the opposite of the
            ' MASQUE_PS flag, so each branch prompts only when the box disagrees with the current
            ' flag.
            If CheckBox2.Checked And infosDocument.visibilite.Contains("MASQUE_PS") Then
                If MessageBox.Show("Etes vous sûr de vouloir rendre visible ce document aux PS?", "Demasquage d'un Document", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Exit Sub
                End If
            ElseIf Not (CheckBox2.Checked) And Not (infosDocument.visibilite.Contains("MASQUE_PS")) Then
                If MessageBox.Show("Etes vous sûr de vouloir rendre invisible ce document aux PS?", "Masquage d'un Document", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' CheckBox1 checked means visible to the patient; only un-hiding prompts, as it is
            ' irreversible.
            If CheckBox1.Checked And infosDocument.visibilite.Contains("INVISIBLE_PATIENT") Then
                If MessageBox.Show("Etes vous sûr de vouloir rendre visible ce document au patient? (irréversible)", "Demasquage d'un Document", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Exit Sub
                End If
            End If
            ' CheckBox3 checked means hidden from legal representatives, so an unchecked or hidden
            ' box on a document carrying INVISIBLE_REPRESENTANTS_LEGAUX means un-hiding it.
            If (Not (CheckBox3.Checked) Or Not CheckBox3.Visible) And infosDocument.visibilite.Contains("INVISIBLE_REPRESENTANTS_LEGAUX") Then
                If MessageBox.Show("Etes vous sûr de vouloir rendre visible ce document aux représentants légaux du patient? (irréversible)", "Demasquage d'un Document", MessageBoxButtons.YesNo) = DialogResult.No Then
                    Exit Sub
                End If
            End If
        End If

        Dim vdateDeb As DateTime = DateTime.Now
        ' Twelve digits: day, month, two-digit year, hours, minutes, seconds.
        Dim vuniteId As String = vdateDeb.ToString("ddMMyyHHmmss")

        Structures_publiques_services.destinataireDocument = "DMP Patient"
        Structures_publiques_services.typeDocument = vtype
        ' A Nothing result stops here before any service call.
        Dim dos1 As ServicesDMP.Alimentation = dmp.initialiserEnvoiDocument(vuniteId, vtype, cim10, ConnectionSecrete.Checked, CheckBox1.Checked, CheckBox2.Checked, CheckBox3.Checked, purposeOfUse, raisonBrisDeGlace)
        If dos1 Is Nothing Then
            MessageBox.Show("impossible d'envoyer le document")
            Exit Sub
        End If
        ' For this LPS the performing practitioner comes from the ini's licence section instead.
        ' The 255-space buffer is read with a 250 cap and Left keeps only the returned length.
        If dos1.lps_nom = "IXRANIX" Then
            Dim RPPS As String = ""
            RPPS = Space(255)
            Dim longueur As Integer
            longueur = GetPrivateProfileString("licence", "RPPS", "", RPPS, 250, Filenameini)
            dos1.ident_medecin_effectuant_acte = Strings.Left(RPPS, longueur)
            ' A 12-character value becomes 13 characters with a leading "8"; other lengths are
            ' kept as read.
            If dos1.ident_medecin_effectuant_acte.Length = 12 Then
                dos1.ident_medecin_effectuant_acte = "8" & dos1.ident_medecin_effectuant_acte
            End If
            RPPS = Space(255)
            ' A missing key yields the default "nom"; the same holds for "prenom" below.
            longueur = GetPrivateProfileString("licence", "nom", "nom", RPPS, 250, Filenameini)
            dos1.nom_medecin_effectuant_acte = Strings.Left(RPPS, longueur)

            RPPS = Space(255)
            longueur = GetPrivateProfileString("licence", "prenom", "prenom", RPPS, 250, Filenameini)
            dos1.prenom_medecin_effectuant_acte = Strings.Left(RPPS, longueur)

        End If

        Dim vInfosDocument As XDSDocumentBaseService.tDocumentInfos = infosDocument
        ' Without supplied infos, the locally held document infos are used for initialisation.
        If infosDocument Is Nothing Then vInfosDocument = dmp.getInfosDocumentLocal()

        Dim erreur As tErreursDMP = dos1.initialiserService(vInfosDocument)
        If erreur.CodeErreur = "DMPOk" Then
            ' Only the metadata are pushed, with an unspecified change type; no CDA is loaded.
            If majDocExterne Then
                erreur = dos1.lancerUpdateMetadonneesService(XDSDocumentBaseService.eChangeAttribut.InconnuTypeChangeAttribut, dos1.infosDocument)
            Else
                Dim docCDA As Xml.XmlDocument
                ' When replacing an existing .xml, the file is loaded unchanged and the forced XDS
                ' type is taken from the embedded file's type; otherwise loadCDADocument builds
                ' the CDA using the UTC send time.
                If dmp.ancienneInstanceDocument.Length > 0 And IO.Path.GetExtension(dos1.documentPath) = ".xml" Then
                    Dim fic As CDAFile = getBinaryFileFromCDA(dos1.documentPath)
                    dos1.xdsTypeDocumentForce = XDSDocumentBaseService.getXDSTypeFromExtension(XDSDocumentBaseService.getExtensionFromType(fic.typeFichier))
                    docCDA = New Xml.XmlDocument
                    docCDA.Load(dos1.documentPath)
                Else
                    docCDA = dos1.loadCDADocument(dos1.documentPath, vdateDeb.ToUniversalTime, Nothing, False)
                End If
                ' This copy is removed once the send is done.
                Dim cheminCopie As String = My.Application.Info.DirectoryPath & "/testdoc.xml"
                ' A failed save is ignored so the send still proceeds.
                Try
                    docCDA.Save(cheminCopie)
                Catch ex As Exception
                End Try
                erreur = dmp.envoyerDocumentCDADansDMP(dos1, docCDA, vdateDeb)
                Try
                    If IO.File.Exists(cheminCopie) Then IO.File.Delete(cheminCopie)
                Catch ex As Exception
                End Try
            End If
        End If

        ' If initialiserService failed, its error is the one shown here.
        If erreur.CodeErreur = "DMPOk" Then
            MessageBox.Show("Document Envoyé avec Succès")
        Else
            MessageBox.Show(erreur.LibelleErreur, erreur.CodeErreur, MessageBoxButtons.OK)
        End If

    End Sub

    Private Sub frmNouveauDocumentDmp_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Either the shared purpose or the dmp mode turns on the break-glass banner and colour.
        If purposeOfUse = VIHF.tPurposeOfUse.BRIS_DE_GLACE Or dmp.mode_bris_de_glace Then
            lblBrisDeGlace.Visible = True
            Me.BackColor = Color.FromArgb(255, 32, 192, 221)
        Else
            lblBrisDeGlace.Visible = False
            Me.BackColor = SystemColors.Control
        End If

        Dim indexType As Integer = -1
        'chargement des données: type document
        If typesDoc Is Nothing Then typesDoc = Structures_publiques_services.teleservices_lib_dmp.chargerTable("JDV_J66-TypeCode-DMP.xml")
        ' Nothing entries are skipped, so combo indexes can differ from array indexes; indexType
        ' stays -1 when no code matches, leaving no selection.
        For mobjet.i = 0 To typesDoc.Length - 1
            If typesDoc(mobjet.i) Is Nothing Then Continue For
            Dim temp As Integer = cbTypeDoc.Items.Add(typesDoc(mobjet.i).displayName & " (" & typesDoc(mobjet.i).code & ")")
            If typesDoc(mobjet.i).code = Me.typeDocument Then indexType = temp
        Next

        cim10 = Nothing
        Me.tbTitreDocument.Text = titreDocument
        Me.cbTypeDoc.SelectedIndex = indexType

        ' A non-empty previous instance means modification mode.
        If dmp.ancienneInstanceDocument.Length > 0 Then
            'modification d'un document : le charger
            If infosDocument Is Nothing Then
                majDocExterne = False
                Dim lpsNom As String = dmp.getDMPParameter("lps_nom")
                Dim lpsInfos As dmp.lps_infos = dmp.getLpsInfos(lpsNom)
                Dim instanceLogiciel As String = dmp.getDMPParameter("instanceLogiciel")
                If instanceLogiciel = "" Then instanceLogiciel = "9999"
                Dim idTableDocument As String = dmp.getDMPParameter("idTableDocument")
                Dim idDocumentDansTable As String = dmp.getDMPParameter("idDocumentDansTable")

                ' Built as oid.instance.table.document^previous.1; with oid 1.2.3, the default
                ' instance 9999, table 7, document 42 and previous ABC this gives
                ' 1.2.3.9999.7.42^ABC.1.
                Dim idDocument As String = lpsInfos.lps_oid & "." & instanceLogiciel & "." & idTableDocument & "." & idDocumentDansTable & "^" & _
                                    dmp.ancienneInstanceDocument & ".1"

                ' Searches by unique id; only the first result is used.
                Dim docInfos As List(Of XDSDocumentBaseService.tDocumentInfos) = dmp.getListeDocumentsDmpPatient(XDSDocumentBaseService.eTypeRequeteRechercheAttribut.rechercheUniqueId, "", New List(Of String), New List(Of String), idDocument, "", "", DocumentRegistry_Service2.ResponseOptionTypeReturnType.LeafClass)
                If dmp.mode_bris_de_glace Then
                    lblBrisDeGlace.Visible = True
                    Me.BackColor = Color.FromArgb(255, 32, 192, 221)
                Else
                    lblBrisDeGlace.Visible = False
                    Me.BackColor = SystemColors.Control
                End If
                ' Stores the full id, so the field stays non-empty and sending still takes the
                ' modification path.
                dmp.ancienneInstanceDocument = idDocument
                ' With no result infosDocument stays Nothing and the fields keep their
                ' new-document values.
                If docInfos.Count > 0 Then
                    infosDocument = docInfos(0)
                End If
            Else
                majDocExterne = True
            End If

            ' Runs for both the fetched and the externally supplied infos.
            If infosDocument IsNot Nothing Then
                'modification du document, mise à jour de l'IHM
                Me.Text = "Modification du Document"

                For mobjet.i = 0 To typesDoc.Length - 1
                    If typesDoc(mobjet.i) Is Nothing Then Continue For
                    If typesDoc(mobjet.i).code = infosDocument.codeTypeDeDocument Then
                        ' Matches the combo text built the same way as in the fill loop above.
                        Me.cbTypeDoc.SelectedIndex = cbTypeDoc.Items.IndexOf(typesDoc(mobjet.i).displayName & " (" & typesDoc(mobjet.i).code & ")")
                        Exit For
                    End If
                Next
                Me.tbTitreDocument.Text = infosDocument.nomDocument
                Me.rtfCommentaire.Text = infosDocument.commentaireDocument
                Me.CheckBox1.Checked = Not (infosDocument.visibilite.Contains("INVISIBLE_PATIENT"))
                Me.CheckBox2.Checked = Not (infosDocument.visibilite.Contains("MASQUE_PS"))
                ' Unlike the other two boxes, this one mirrors its flag directly rather than
                ' inverted.
                Me.CheckBox3.Checked = infosDocument.visibilite.Contains("INVISIBLE_REPRESENTANTS_LEGAUX")
                btEnvoyer.Select()
            End If
        End If

        ' Appended last so it also follows the modification title.
        Me.Text = Me.Text & " - " & titreDocumentAModifier

    End Sub

    ''' <summary>
    ''' Opens the parameter form modally with this form as its parent.
    ''' </summary>
    Private Sub btCim10_Click(sender As Object, e As EventArgs) Handles btCim10.Click
        Dim frm As New frmparam
        frm.parentFrm = Me
        frm.ShowDialog()
    End Sub

    Private Sub bt_fermer_Click(sender As Object, e As EventArgs) Handles bt_fermer.Click
        Me.Close()
    End Sub

    Private Sub frmNouveauDocumentDmp_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' An unparsable birth date hides the minor options.
        If IsDate(structures_publiques_dmp.date_naissance) Then

            ' Age in whole years is completed months divided by 12 and rounded down. For
            ' example, 215 months gives 17.
            Dim d100 As Long = DateDiff(DateInterval.Month, CDate(structures_publiques_dmp.date_naissance), Date.Now)
            ' DateDiff counts month boundaries crossed, so a month not yet complete is removed:
            ' born on the 20th and checked on the 10th, 6 boundaries give 5 months.
            If Date.Now.Day < CDate(structures_publiques_dmp.date_naissance).Day Then d100 -= 1
            Dim age As Long = Math.Floor(d100 / 12)

            ' The options appear only below the configured majority age and when minor handling is
            ' enabled.
            If age < dmp.age_majorite And dmp.gestion_mineurs Then
                ' Si le patient est mineur, on affiche l'option "connexion secrète"
                ' Cette option est à cocher si le patient demande que ses représentants légaux n'ait pas accès à ses données de santé
                CheckBox3.Visible = True
                ConnectionSecrete.Visible = True
                ' Setting Checked here fires ConnectionSecrete_CheckedChanged when the value
                ' changes.
                ConnectionSecrete.Checked = dmp.connection_secrete
            Else
                CheckBox3.Visible = False
                ConnectionSecrete.Visible = False
            End If
        Else
            CheckBox3.Visible = False
            ConnectionSecrete.Visible = False
        End If
        ' Shown runs after Load, so a box checked from the document's existing visibility stays
        ' visible even for an adult.
        If CheckBox3.Checked Then
            CheckBox3.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' A secret connection forces CheckBox3 checked and locked; unchecking only unlocks it and
    ''' leaves it checked.
    ''' </summary>
    Private Sub ConnectionSecrete_CheckedChanged(sender As Object, e As EventArgs) Handles ConnectionSecrete.CheckedChanged
        If (ConnectionSecrete.Checked) Then
            CheckBox3.Checked = True
            CheckBox3.Enabled = False
        Else
            CheckBox3.Enabled = True
        End If
    End Sub
End Class
