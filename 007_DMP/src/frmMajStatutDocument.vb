' Lets the user change a document's status in the DMP (for example archiving or deleting it) and
' mirrors the result locally. On load, the current state is derived from infosDocument when the
' caller supplied it, and the form turns break-glass coloured if emergency access is already
' active. Clicking btMaj builds an Alimentation service from dmp and the shared purpose/reason
' fields, then calls the metadata update. If authorisation is refused, it offers one break-glass
' retry. On success it writes the new state to the Elements_Dmp row, updates dmp.etatDmp and
' refreshes the parent form's label. Text comparison mode makes every string test here
' case-insensitive, including the "DMPOk" check.
Option Compare Text

Imports DMPLibrary.ServicesDMP.XDSDocumentBaseService
Imports DMPLibrary.ServicesDMP
Imports DMPLibrary.VIHF

Public Class frmMajStatutDocument

    ''' <summary>
    ''' Shared across all instances, so the caller sets them before showing the form; btMaj copies
    ''' them into the service, and Load reads purposeOfUse to pick the emergency look.
    ''' </summary>
    Public Shared purposeOfUse As tPurposeOfUse
    Public Shared raisonBrisDeGlace As String = ""
    ''' <summary>
    ''' When Nothing or carrying an empty uuid, btMaj replaces it with dmp.getInfosDocumentLocal()
    ''' before calling the service.
    ''' </summary>
    Public infosDocument As tDocumentInfos = Nothing
    Public parentFrm As frmDocument
    Public titreDocumentAModifier As String = ""

    ''' <summary>
    ''' Builds the label from the global dmp.etatDmp; a state not matched below leaves only the
    ''' "Etat Document : " prefix.
    ''' </summary>
    Public Sub majLblEtatDocument()
        lblEtatDocument.Text = "Etat Document : "
        If dmp.etatDmp = etat_dmp.NonPresent Then
            lblEtatDocument.Text = lblEtatDocument.Text + "Non présent dans le DMP"
        ElseIf dmp.etatDmp = etat_dmp.Accessible Then
            lblEtatDocument.Text = lblEtatDocument.Text + "Accessible dans le DMP"
        ElseIf dmp.etatDmp = etat_dmp.Archive Then
            lblEtatDocument.Text = lblEtatDocument.Text + "Archivé dans le DMP"
        ElseIf dmp.etatDmp = etat_dmp.Supprime Then
            lblEtatDocument.Text = lblEtatDocument.Text + "Supprimé dans le DMP"
        ElseIf dmp.etatDmp = etat_dmp.Erreur Then
            lblEtatDocument.Text = lblEtatDocument.Text + "Erreur"
        End If
    End Sub

    Private Sub btAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' The parent is kept so its own state label can be refreshed after a successful change; it may
    ''' be Nothing.
    ''' </summary>
    Public Sub New(ByVal parentFrm As frmDocument)
        MyBase.New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.parentFrm = parentFrm
    End Sub

    Private Sub btMaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMaj.Click
        ' Stops only when both the INS and the NIR are empty; one of them is enough to continue.
        If dmp.insc.Length = 0 And nir.Length = 0 Then
            MsgBox("INS patient invalide, le DMP Ne peux pas fonctionner")
            Exit Sub
        End If
        Dim serv As New Alimentation()
        dmp.fillStandardFields(serv)
        ' Expects date_naissance as dd/MM/yyyy with at least 10 characters, e.g. "25/03/1980"
        ' becomes "198003250000"; this runs outside the Try block.
        Dim date_de_naissance_patient As String = date_naissance.Substring(6, 4) + date_naissance.Substring(3, 2) + date_naissance.Substring(0, 2) + "0000"
        serv.date_Naissance = date_de_naissance_patient
        serv.purposeOfUseDMP = purposeOfUse
        serv.modeAccesRaison = raisonBrisDeGlace
        ' A 12-digit timestamp such as "251123143005" identifies this request instance.
        Dim instanceDocumentID As String = Date.Now.ToString("ddMMyyHHmmss")

        If Not dmp.InitializeXDSService(serv, instanceDocumentID, True) Then
            Exit Sub
        End If

        ' Combo entries follow the eChangeAttribut values starting at 4, so index 0 maps to 4 and
        ' index 1 to 5; no selection gives 0.
        Dim choix As XDSDocumentBaseService.eChangeAttribut = cbNouveauStatut.SelectedIndex + 4
        If cbNouveauStatut.SelectedIndex = -1 Then
            choix = 0
        End If
        Dim reponseDmp As tErreursDMP
        ' Only archive and delete ask for confirmation, and answering No returns before any
        ' service call.
        If choix = XDSDocumentBaseService.eChangeAttribut.Archiver Then
            Dim rep = MessageBox.Show("Etes vous sûr de vouloir archiver ce document ?", "Archivage d'un Document", MessageBoxButtons.YesNo)
            If rep = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        ElseIf choix = XDSDocumentBaseService.eChangeAttribut.Supprimer Then
            Dim rep = MessageBox.Show("Etes vous sûr de vouloir supprimer ce document ?", "Suppression d'un Document", MessageBoxButtons.YesNo)
            If rep = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If
        Try
            serv.useCPS = True
            If infosDocument Is Nothing Then
                infosDocument = dmp.getInfosDocumentLocal()
            ElseIf infosDocument.uuid.Length = 0 Then
                infosDocument = dmp.getInfosDocumentLocal()
            End If
            reponseDmp = serv.lancerUpdateMetadonneesService(choix, infosDocument)
            ' On an authorisation refusal, the user may invoke break-glass with a non-blank
            ' reason. The retry then runs once in EMERGENCY mode, and the mode is stored in dmp so
            ' later forms see it. If the user declines, the first error response falls through to
            ' the error message.
            If reponseDmp.CodeErreur = "DMPAuthorizationNotFound" Then
                If MsgBox(reponseDmp.LibelleErreur + vbCrLf + "Voulez vous passer en Mode Bris de Glace pour y accéder en urgence ?" + vbCrLf + "(Seulement en cas d'impossibilité de demander l'autorisation au patient)", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim raisonSaisie As String = InputBox("Raison d'Invocation du Mode Bris de Glace")
                    If Trim(raisonSaisie).Length > 0 Then
                        serv.purposeOfUseDMP = tPurposeOfUse.EMERGENCY
                        serv.modeAccesRaison = raisonSaisie
                        dmp.mode_bris_de_glace = True
                        dmp.raison_bris_de_glace = serv.modeAccesRaison
                        serv.instanceDocumentId = Date.Now.ToString("ddMMyyHHmmss")
                        ' A fresh ID drops a leading zero, e.g. "051123143005" becomes
                        ' "51123143005" (11 digits).
                        If Strings.Left(serv.instanceDocumentId, 1) = "0" Then
                            serv.instanceDocumentId = serv.instanceDocumentId.Substring(1)
                        End If
                        reponseDmp = serv.lancerUpdateMetadonneesService(choix, infosDocument)
                    End If
                End If
            End If
            If reponseDmp.CodeErreur = "DMPOk" Then
                ' on met à jour l'indicateur dans la table
                Dim etatd As Integer = XDSDocumentBaseService.getNouveauStatus(choix)
                Dim idTable As String = dmp.getDMPParameter("idTableDocument")
                Dim idDocumentDansTable As String = dmp.getDMPParameter("idDocumentDansTable")
                ' The local row is updated only when both DMP parameters are set and a matching
                ' record exists; Finally closes the recordset even if the edit throws.
                If idDocumentDansTable.Length > 0 And idTable.Length > 0 Then
                    rsql = "select * from Elements_Dmp where id_table=" + Trim(Str(idTable)) + " AND index_dans_table=" + Trim(Str(idDocumentDansTable))
                    mydyna1 = dbaseDMP.OpenRecordset(rsql, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    Try
                        If Not mydyna1.EOF Then
                            mydyna1.Edit()
                            mydyna1.Fields("etat_document_dmp").Value = etatd
                            mydyna1.Update()
                        End If
                    Finally
                        mydyna1.Close()
                    End Try
                End If
                ' Setting the global state before refreshing the parent lets its label show the
                ' new status.
                dmp.etatDmp = CType(etatd, structures_publiques_dmp.etat_dmp)
                If parentFrm IsNot Nothing Then
                    parentFrm.majLblEtatDocument()
                End If
                MessageBox.Show("Statut modifié avec succès")
                Me.Close()
            Else
                ' On failure the form stays open, so the user can pick another status or retry.
                MessageBox.Show("Erreur Dmp : " + reponseDmp.CodeErreur + " / " + reponseDmp.LibelleErreur)
            End If
        Catch ex As Exception
            If ex.InnerException IsNot Nothing Then
                MessageBox.Show(ex.Message + " : " + ex.InnerException.Message, "DmpSystemError", MessageBoxButtons.OK)
            Else
                MessageBox.Show(ex.Message + " : " + ex.Message, "DmpSystemError", MessageBoxButtons.OK)
            End If
        End Try

    End Sub

    Private Sub frmMajStatutDocument_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text + " - " + titreDocumentAModifier
        ' Either the shared purpose or the global break-glass flag switches on the emergency
        ' banner and background.
        If purposeOfUse = tPurposeOfUse.EMERGENCY Or dmp.mode_bris_de_glace = True Then
            lblBrisDeGlace.Visible = True
            BackColor = Color.FromArgb(255, 32, 192, 221)
        Else
            lblBrisDeGlace.Visible = False
            BackColor = System.Drawing.SystemColors.Control
        End If
        If Not infosDocument Is Nothing Then
            ' Status text is first mapped to a change code, then to a state code, so both forms
            ' display the same state numbering.
            dmp.etatDmp = CType(XDSDocumentBaseService.getNouveauStatus(XDSDocumentBaseService.getEnumStatut(infosDocument.status)), structures_publiques_dmp.etat_dmp)
        End If
        majLblEtatDocument()
    End Sub

    Private Sub bt_fermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bt_fermer.Click
        Me.Close()
    End Sub
End Class
