' Prepares the frmdefssv form each time it is activated and launches the screens that edit the
' program's reference tables. factivate opens six tables on BasCommun.db_com, optionally runs the
' table checks under flg_sherpa, fills cspecialite, the prestation list and Cregime, then
' registers the form with FrmMdi. Most buttons ask two Yes/No confirmations before opening an
' editor. Several set the shared typpar just before creating a frmpartab, while others open a
' dedicated dialog modally. Two handlers let the user pick a CSV file and hand its path to the
' library loaders. Option Compare Text makes the string comparisons below case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ZenveLio
Imports Teleservices
Partial Friend Class frmdefssv
	Inherits System.Windows.Forms.Form
	
	' index des sessions
	' variables de session

    ' pour conserver l'etat du form
	
	' Ajout d'une spécialité pour le SSV
	' Ajout d'une prestation pour le SSV
	' les indexs liste actuelles

    Public Sub frmdefssv_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Hands the closing form to the shared unload routine, the counterpart of the
        ' DebutFormActivate/FinFormActivate pair used in factivate.
        bascommun_frm.FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole form state on activation. The steps run in order: open tables, fill the
    ''' combos and lists, register with the MDI parent, then refresh the buttons. Each SelectedIndex
    ''' = 0 below needs its combo to hold at least one item, or WinForms throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub factivate()
        Dim b As Integer

        bascommun_frm.DebutFormActivate(Me)
        b = n_data
        ' n_data stays -2 for the whole initialisation and is set to -1 only after
        ' FinFormActivate. Any code that reads it while the combos are being filled therefore sees
        ' -2.
        n_data = -2
        ' When the stored session differs from BasCommun.session, tampon(0) is seeded with "init"
        ' only if it is empty, so an existing value is kept. mem_session is then reset to 0 right
        ' after the block.
        If Not (mem_session = BasCommun.session) Then
            mem_session = BasCommun.session
            If BasCommun.tampon(0) = "" Then BasCommun.tampon(0) = "init"
        End If
        mem_session = 0
        ModeForm = 0

        ' The six tables are opened before any Init… call below runs, so they are already open
        ' when the combos and lists are filled.
        BaseUtil.OuvertureTable(BasCommun.db_com, specialite, "ssv_specialite_base", 0, False, "")
        BaseUtil.OuvertureTable(BasCommun.db_com, BasCommun.PrestationNgap, "ssv_prestation_base", 0, False, "")
        BaseUtil.OuvertureTable(BasCommun.db_com, liaison, "ssv_specialite_prestation", 0, False, "")
        BaseUtil.OuvertureTable(BasCommun.db_com, regime, "ssv_regime_base", 0, False, "")
        BaseUtil.OuvertureTable(BasCommun.db_com, CaisseCentre, "ssv_regime_caisse_centre", 0, False, "")
        BaseUtil.OuvertureTable(BasCommun.db_com, centreAMC, "ssv_centre_service_AMC", 0, False, "")

        ' Assigning SelectedIndex raises SelectedIndexChanged when the index actually changes.
        ' This line and the two combo selections below can therefore trigger their handlers during
        ' activation.
        ssv.SelectedIndex = 0
        ' The prestation table check and the MajCNPetMPC update run only when flg_sherpa is set.
        ' Both run after the tables are opened and before the prestation list is built.
        If BasSysteme.flg_sherpa Then
            basnomen.ControleTablePrestation()
            basMajVersion.MajCNPetMPC()
        End If

        InitComboSpecialite()
        ' n_specialite is reset to -1 between filling cspecialite and selecting its first item.
        ' Any handler fired by that selection therefore starts from -1; n_prestation is handled
        ' the same way after InitListePrestation.
        n_specialite = -1
        cspecialite.SelectedIndex = 0
        InitListePrestation()
        n_prestation = -1
        InitComboRegime()
        Cregime.SelectedIndex = 0
        maj_liste_tla()
        init_combo_tables()

        ' With Option Strict Off this And does not short-circuit, so both flags are read.
        ' maj_config runs only when flg_cps is true and flg_demo is false.
        If BasCommun.Medecin.flg_cps And Not BasSysteme.flg_demo Then maj_config()

        My.Forms.FrmMdi.menu_outil_sesam_config.Enabled = True
        ' maj_frm receives the form, -1 and the name of menu_vide. Its return value is kept in
        ' NumFrmRetour.
        NumFrmRetour = My.Forms.FrmMdi.maj_frm(Me, -1, My.Forms.FrmMdi.menu_vide.Name, True)
        n_data = -1
        bascommun_frm.FinFormActivate(Me, False)
        ' The buttons are refreshed only after FinFormActivate, once n_data is back to -1 and
        ' every list is filled.
        maj_boutons()
        Me.BringToFront()
        Me.Visible = True
    End Sub

	' chargement des fichiers Organisations destinataires
	Private Sub ChargerFichierOrga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChargerFichierOrga.Click
		Dim FileName As String = ""
		Dim dlg As New System.Windows.Forms.OpenFileDialog
		' The ShowDialog result is not checked. A cancelled dialog is caught instead by the empty
		' FileName test, and a path that no longer exists by Dir returning "".
		With dlg
			.Filter = "Fichiers csv|*.csv"
			.InitialDirectory = "C:\Teltarex\orgadest"
			.ShowDialog()
			If Len(.FileName) = 0 Then Exit Sub
			If Dir(.FileName) = "" Then Exit Sub
			FileName = .FileName
		End With
		
		' FileName reaches the loader only when the dialog returned a path that Dir found on disk.
		ZenveLio.Interface_entree_librairie.chargerFichierOrgadest(FileName)
	End Sub
	
	' chargement du fichier de correspondances
	Private Sub ChargerCorrespondances_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChargerCorrespondances.Click
		Dim FileName As String = ""
		Dim dlg As New System.Windows.Forms.OpenFileDialog
		With dlg
			' The preset "cor*.*" fills the dialog's file-name box, while the filter still limits
			' the listing to *.csv.
			.FileName = "cor*.*"
			.Filter = "Fichiers csv|*.csv"
			.ShowDialog()
			If Err.Number = 32755 Then Exit Sub
			If Len(.FileName) = 0 Then Exit Sub
			If Dir(.FileName) = "" Then Exit Sub
			FileName = .FileName
		End With
		
		' The loader receives the checked path; nothing here reads or validates the file's
		' content.
		ZenveLio.Interface_entree_librairie.chargerFichierCorrespondances(FileName)
	End Sub
	
    ''' <summary>
    ''' Like Buttons 2 to 8, 15 and 16, this handler asks two Yes/No questions. Answering No to
    ''' either one leaves without opening anything; only two Yes answers reach the editor.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				' No argument is passed to frmpartab. typpar is assigned just before the instance
				' is created, and each frmpartab button in this file uses its own value.
				typpar = 28
				Dim frmcritlibre As New ZenveLio.frmpartab
				' Show is modeless, so the handler returns at once and the editor stays open.
				' Setting the local variable to Nothing only drops this method's reference.
				frmcritlibre.Show()
				frmcritlibre = Nothing
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				' Same flow as Button1, but with typpar 24.
				typpar = 24
				Dim frmcritlibre As New ZenveLio.frmpartab
				frmcritlibre.Show()
				frmcritlibre = Nothing
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				Dim objFrmparspecia As New ZenveLio.frmparspecia
				' ShowDialog blocks until the specialities dialog closes, so this handler ends
				' only after the user is done.
				objFrmparspecia.ShowDialog()
				objFrmparspecia = Nothing
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				' Modal like Button3, but it opens frmparexclusitu.
				Dim objFrmparexclusitu As New ZenveLio.frmparexclusitu
				objFrmparexclusitu.ShowDialog()
				objFrmparexclusitu = Nothing
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				' Same confirmation flow, with typpar 22 before the modeless frmpartab.
				typpar = 22
				Dim frmcritlibre As New ZenveLio.frmpartab
				frmcritlibre.Show()
				frmcritlibre = Nothing
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				' Same flow, with typpar 21.
				typpar = 21
				Dim frmcritlibre As New ZenveLio.frmpartab
				frmcritlibre.Show()
				frmcritlibre = Nothing
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				' Same flow, with typpar 27.
				typpar = 27
				Dim frmcritlibre As New ZenveLio.frmpartab
				frmcritlibre.Show()
				frmcritlibre = Nothing
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
				Dim rep_invite As MsgBoxResult
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				
				rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)
				
				If rep_invite = MsgBoxResult.No Then
					Exit Sub
				End If
				' Same flow, with typpar 20.
				typpar = 20
                Dim frmcritlibre As New ZenveLio.frmpartab
                frmcritlibre.Show()
                frmcritlibre = Nothing
    End Sub
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' This handler refuses to start while situec is 0. The check comes before the two
        ' confirmations, so the user is not asked anything in that case.
        If structures_publiques_cps.situec = 0 Then
            MsgBox("Pas de praticien en cours ... Réessayez plus tard")
            Exit Sub
        End If

        Dim rep_invite As MsgBoxResult

        rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)

        If rep_invite = MsgBoxResult.No Then
            Exit Sub
        End If

        rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)

        If rep_invite = MsgBoxResult.No Then
            Exit Sub
        End If

        ' After both confirmations the work is handed entirely to the library call; nothing else
        ' on this form changes.
        Interface_entree_librairie.afficherMiseAJourExpressActeNGAP()

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        ' Buttons 10 to 14 open their editors without the confirmation pair. This one and Button11
        ' are modal.
        Dim FrmCreateActeCCAM As New FormCreateActeCCAM
        FrmCreateActeCCAM.ShowDialog()
        FrmCreateActeCCAM = Nothing
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim objFrmparregroup As New frmparregroup
        objFrmparregroup.ShowDialog()
        objFrmparregroup = Nothing
    End Sub
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ' Without any confirmation, typpar is set to 6 and a modeless frmpartab is shown. Buttons
        ' 13 and 14 do the same with 7 and 17.
        typpar = 6
        Dim frmcritlibre As New frmpartab
        frmcritlibre.Show()
        frmcritlibre = Nothing

    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        typpar = 7
        Dim frmcritlibre As New frmpartab
        frmcritlibre.Show()
        frmcritlibre = Nothing
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        typpar = 17
        Dim frmcritlibre As New frmpartab
        frmcritlibre.Show()
        frmcritlibre = Nothing
    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        Dim rep_invite As MsgBoxResult

        rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)

        If rep_invite = MsgBoxResult.No Then
            Exit Sub
        End If

        rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)

        If rep_invite = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Unlike Buttons 12 to 14, this frmpartab entry goes through both confirmations first.
        typpar = 9
        Dim frmcritlibre As New frmpartab
        frmcritlibre.Show()
        frmcritlibre = Nothing
    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
        Dim rep_invite As MsgBoxResult

        rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Vous entrez dans une fonction de paramétrage de tables de référence du logiciel" & Chr(10) & Chr(13) & "La mise à jour de ces tables peut entrainer des incohérences, voire des dysfonctionnements du logiciel" & Chr(10) & Chr(13) & "ATTENTION !!!" & Chr(10) & Chr(13) & "Contactez le service technique TransCAM avant utilisation de ces fonctions", MsgBoxStyle.YesNo)

        If rep_invite = MsgBoxResult.No Then
            Exit Sub
        End If

        rep_invite = MsgBox("ATTENTION !!!!" & Chr(10) & Chr(13) & "Nous déclinons toute responsabilité en cas de mauvaise utilisation de ce paramétrage" & Chr(10) & Chr(13) & "Voulez-vous absolument continuer ?", MsgBoxStyle.YesNo)

        If rep_invite = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Same guarded flow as Button15, with typpar 10.
        typpar = 10
        Dim frmcritlibre As New frmpartab
        frmcritlibre.Show()
        frmcritlibre = Nothing
    End Sub


End Class
