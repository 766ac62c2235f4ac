' Handles the tool, option, help and SESAM-Vitale menu entries of the MDI form. Each of the five
' FSE mode entries asks for confirmation, stores a mode number from 0 to 4 in mode_fse_patient,
' passes it to interface_entree_Transmission, clears flg_protection, then has frmconsult save and
' redraw. The sansvitale and papier entries also write patient data first. When the tool menu
' opens, menu_outil_Click enables each mode entry only if its number differs from
' getModeFseEnCours and the card flags allow it. Text comparison and late binding, through Option
' Strict Off, let the code call members on whatever child form is active.
Option Compare Text
Option Strict Off
Option Explicit On

Imports ZenveLio
Imports Domain.STR.ENUMERATION.FSE
Imports Domain.STR.ENUMERATION.DMP
Imports System.Drawing.Printing
Imports TypeRelationMedecinPatient = Domain.STR.ENUMERATION.BDPS.TypeRelationMedecinPatient
Imports Teleservices


Partial Friend Class FrmMdi
    Inherits System.Windows.Forms.Form

    ' FrmMdi.vb
    ' Formulaire MDI principal, qui commande au niveau de son menu (titre, toolbar et statut)
    ' tous les événements des sous-formulaires MDI (onglets)

    Public WithEvents Menu_prescription_listeperso As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Its check mark is copied from f_loupe_texte each time the tool menu opens, and the entry is
    ''' disabled when VersionTeltarex is 4.
    ''' </summary>
    Public WithEvents menu_outil_loupetexte As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_outil_administratif As System.Windows.Forms.ToolStripMenuItem


    Public Sub menu_outil_sesam_identtla_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_identtla.Click

    End Sub


    ''' <summary>
    ''' The new check state is written to the ini file under section "menu", so it keeps the same
    ''' value in the next session.
    ''' </summary>
    Public Sub Menu_prescription_listeperso_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Menu_prescription_listeperso.Click

        Menu_prescription_listeperso.Checked = Not Menu_prescription_listeperso.Checked
        EcritureFichierIni(CType(Menu_prescription_listeperso.Checked, Object), "menu", "menu_prescription_listeperso")

    End Sub


    Public Sub menu_outil_sesam_lot_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_lot.Click

    End Sub

    Public Sub menu_edition_masquer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_masquer.Click
        ' With no active child, or a child that has no masquer_Click, the late-bound call fails
        ' and the error is skipped, so the click does nothing.
        On Error Resume Next
        ' masque le sous-formulaire actif
        Call CObj(ActiveMdiChild).masquer_Click()
    End Sub

    Public Sub menu_sesam_organisme_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_sesam_organisme.Click
        AffichageFrm(frmcpsmessage)
    End Sub

    Public Sub menu_outil_sesam_mode_desynchro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_mode_desynchro.Click
        ' DefaultButton2 makes No the default, so pressing Enter leaves the mode unchanged; the
        ' same dialog guards all five mode entries.
        If MsgBox("Confirmez vous le changement de mode pour cette FSE ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Changement de mode pour une FSE") = MsgBoxResult.Yes Then
            mode_fse_patient = CType(4, structures_publiques_fse.eMode_fse)
            ' menu_outil_Click reads getModeFseEnCours to enable the mode entries, so this call is
            ' what disables the entry for the mode now chosen.
            interface_entree_Transmission.setModeFseEnCours(mode_fse_patient)
            flg_protection = False
            ' Here and for the iris and secu modes, maj_enr gets True and False. The sansvitale
            ' entry omits the first argument, and the papier entry passes none, so those rely on
            ' the defaults.
            Call frmconsult.maj_enr(True, False)
            Call frmconsult.maj_ecran(False)
        End If
    End Sub

    Public Sub menu_aide_modeemploi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_aide_modeemploi.Click
        ' No separator is added, so RepertoireServeur must already end with one for Explorer to
        ' open the documentation folder.
        System.Diagnostics.Process.Start("explorer.exe", RepertoireServeur & "documentation")

    End Sub

    Public Sub menu_outil_sesam_mode_sansvitale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_mode_sansvitale.Click
        If MsgBox("Confirmez vous le changement de mode pour cette FSE ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Changement de mode pour une FSE") = MsgBoxResult.Yes Then
            mode_fse_patient = CType(3, structures_publiques_fse.eMode_fse)
            interface_entree_Transmission.setModeFseEnCours(mode_fse_patient)
            ' The justification piece in the FSE ident is taken from preferencesPatient: the
            ' nature as a Short, the origin as stored, and the validity date through
            ' cvdatejjmmaaaa.
            Strfse.facfse.ident.code_piece_justificative = CShort(preferencesPatient.nature_piece)
            Strfse.facfse.ident.origine_piece_justificative = preferencesPatient.origine_piece_justificative
            Strfse.facfse.ident.date_piece_justificative = Vitale_function.cvdatejjmmaaaa(preferencesPatient.date_validite)

            flg_protection = False
            Call frmconsult.maj_enr(, False)
            Call frmconsult.maj_ecran(False)
        End If
    End Sub

    Public Sub menu_outil_sesam_mode_iris_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_mode_iris.Click
        If MsgBox("Confirmez vous le changement de mode pour cette FSE ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Changement de mode pour une FSE") = MsgBoxResult.Yes Then
            mode_fse_patient = CType(1, structures_publiques_fse.eMode_fse)
            ' The patient form is updated with "ssv" before the transmission layer learns of the
            ' new mode.
            Call frmfpatient.ModifDansEcranIris("ssv")
            interface_entree_Transmission.setModeFseEnCours(mode_fse_patient)
            flg_protection = False
            Call frmconsult.maj_enr(True, False)
            Call frmconsult.maj_ecran(False)
        End If

    End Sub

    Public Sub menu_outil_sesam_mode_papier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_mode_papier.Click
        If MsgBox("Confirmez vous le changement de mode pour cette FSE ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Changement de mode pour une FSE") = MsgBoxResult.Yes Then
            mode_fse_patient = CType(0, structures_publiques_fse.eMode_fse)
            ' Resets the SQL buffer, queues the ssv column with comp_patient, then updates the
            ' patient_data row whose num equals the current patient record's num.
            SqlInit()
            Call SqlAjout("ssv", comp_patient)
            Call SqlUpdate(db_pat, "patient_data", "where num = " & tbPatient.Fields("num").Value, 0)
            interface_entree_Transmission.setModeFseEnCours(mode_fse_patient)
            flg_protection = False
            Call frmconsult.maj_enr()
            Call frmconsult.maj_ecran(False)
        End If

    End Sub

    Public Sub menu_outil_sesam_mode_secu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_mode_secu.Click
        If MsgBox("Confirmez vous le changement de mode pour cette FSE ?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Changement de mode pour une FSE") = MsgBoxResult.Yes Then
            mode_fse_patient = CType(2, structures_publiques_fse.eMode_fse)
            interface_entree_Transmission.setModeFseEnCours(mode_fse_patient)
            flg_protection = False
            Call frmconsult.maj_enr(True, False)
            Call frmconsult.maj_ecran(False)
        End If

    End Sub


    Public Sub menu_option_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_option.Click
        Dim Form As Object
        Form = ActiveMdiChild
        ' The entry is disabled and nothing is read when no child is open.
        menu_option_listecomplete.Enabled = Form IsNot Nothing
        If Form Is Nothing Then Exit Sub
        ' The prescription form's own flag is read directly. Any other child is read
        ' late-bound, so it must expose FlgListeComplete or the call fails at run time.
        If ActiveMdiChild.Name = "frmordonnance" Then
            menu_option_listecomplete.Checked = FrmOrdonnance.FlgListeComplete
        Else
            menu_option_listecomplete.Checked = Form.FlgListeComplete
        End If
    End Sub

    Sub menu_outil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil.Click

        menu_outil_loupetexte.Checked = f_loupe_texte

        menu_outil_sesam.Enabled = True
        menu_outil_sesam_cps.Enabled = Medecin.flg_cps Or flg_debug
        menu_outil_sesam_vitale.Enabled = vitale_presente Or flg_debug

        ' From here on, errors are skipped. Calling Controls.Find with no active child fails
        ' without stopping the handler, and menu_outil_administratif stays disabled.
        On Error Resume Next
        If menu_outil_sesam_mode.Visible = True Then

        End If
        If menu_outil_sesam_mode.Enabled = True Then
            ' Example: if the transmission mode is 1, papier is enabled, iris is disabled, and
            ' desynchro needs a Vitale card and a CPS.
            menu_outil_sesam_mode_papier.Enabled = interface_entree_Transmission.getModeFseEnCours() <> 0
            menu_outil_sesam_mode_iris.Enabled = (interface_entree_Transmission.getModeFseEnCours() <> 1) And Medecin.flg_cps
            ' The secu entry needs mode_fse_patient to be 2 while the transmission layer holds
            ' another mode. The handlers here set both to the same value, and then the entry stays
            ' disabled.
            menu_outil_sesam_mode_secu.Enabled = (interface_entree_Transmission.getModeFseEnCours() <> 2) And Medecin.flg_cps And mode_fse_patient = 2
            menu_outil_sesam_mode_desynchro.Enabled = (interface_entree_Transmission.getModeFseEnCours() <> 4) And vitale_presente And Medecin.flg_cps
            ' Val returns 0 for non-numeric text, so only a type_carte of 2 takes this branch,
            ' which disables the iris and secu entries whatever was set above.
            If Val(Medecin.type_carte) = 2 Then 'Cas d'une feuille de soins travaux
                menu_outil_sesam_mode_iris.Enabled = False
                menu_outil_sesam_mode_secu.Enabled = False
            End If
        End If

        ' The batch entry is available only when flg_debug is set.
        menu_outil_sesam_lot.Enabled = flg_debug

        ' It is reset on each opening, so it stays disabled when the active child has no
        ' Administration control.
        menu_outil_administratif.Enabled = False
        ' The entry mirrors the child's own Administration control, wherever it sits (Find
        ' ignores case).
        For Each ctl As System.Windows.Forms.Control In ActiveMdiChild.Controls.Find("Administration", True)
            menu_outil_administratif.Enabled = ctl.Enabled
        Next

        If VersionTeltarex = 4 Then
            menu_outil_loupetexte.Enabled = False
        End If
        ' These lines replace the values set above, whatever flg_debug holds: the CPS entry follows
        ' Medecin.flg_cps, the Vitale entry a card read or, once the CPS is read, the reader's card.
        menu_outil_sesam_vitale.Enabled = vitale_presente Or (Medecin.flg_cps And Vitale_declaration.pasdelecteur = 0)
        menu_outil_sesam_cps.Enabled = Medecin.flg_cps

        ' Both check marks show the global flags as they stand when the menu opens.
        menu_outil_pensebete.Checked = FlgPensebeteActif
        menu_outil_glossaire.Checked = FlgGlossaireActif
    End Sub


    ''' <summary>
    ''' Toolbar items 0 to 12 must all exist, or indexing outils.Items fails. Only items whose Tag
    ''' starts with "1" follow FlgEnabled, and an empty or missing Tag leaves the item as it is.
    ''' </summary>
    Public Sub FrmMdiOutilEnabled(ByRef FlgEnabled As Boolean)

        Dim i As Short

        For i = 0 To 12
            If Microsoft.VisualBasic.Left(outils.Items(i).Tag, 1) = "1" Then
                outils.Items(i).Enabled = FlgEnabled
            End If
        Next

        If FlgVersionAuxiliaire And FlgVersionPrescripteur = False Then
            Select Case NumMenu
                Case 1
                    If VersionTeltarex = 4 Then
                    End If
                Case 2
                    If VersionTeltarex = 4 Then
                    End If
                    If VersionTeltarex = 0 Then
                    End If
            End Select
        End If

        ' After the toolbar, the menus are switched with the same flag.
        FrmMdiMenuEnabled(FlgEnabled)
    End Sub


End Class
