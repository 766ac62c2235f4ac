' Provides the window where the user sets up and runs purges of old records by item type and age.
' The chosen list index in cItem and cDuree is cast straight to PURGEAUTO_TYPE and
' PURGEAUTO_DUREE, so the list order must match the enum order. Each item's auto-purge flag and
' interval are stored in the "AutoPurge" section of the tcecini profile, under keys numbered by
' item index. Selection handlers call LoadParam and WriteParam to keep the profile in step with
' the controls. A manual purge locks the buttons, calls purger, and shows its progress through
' signalerAvancementPurge.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports ZenveLio.structures_publiques_librairie
Imports ZenveLio.interface_entree_librairie
Imports Teleservices.structures_publiques_generales
Imports Teleservices.declare32

Namespace ZenveLio
Partial Public Class AutoPurg
	Inherits System.Windows.Forms.Form

	'Indique le type de purge automatique à effectuer à l'appel.
	Public iAutoPurge As Short

    ''' <summary>
    ''' Builds the French sentence used in prompts, the log and the progress label by joining a
    ''' subject for the type with a period for the duration. For example, PURGEAUTO_FSE_ANN with
    ''' PURGEAUTO_DUREE_6m gives "toutes les Feuilles de Soins Electroniques annulées depuis plus de
    ''' 6 mois." A value that matches no case adds nothing, so an unmatched type leaves only the
    ''' duration text.
    ''' </summary>
    Public Function getMessagePurge(ByVal iType As PURGEAUTO_TYPE, ByVal iduree As PURGEAUTO_DUREE) As String
        Dim messagePurge As String = ""
        Select Case iType
            Case PURGEAUTO_TYPE.PURGEAUTO_FSE_ACC
                messagePurge = messagePurge + "toutes les Feuilles de Soins Electroniques acceptées depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_FS_SANSVITALE
                messagePurge = messagePurge + "toutes les FSE SESAM sans Vitale créées depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_FS_IRIS
                messagePurge = messagePurge + "toutes les Feuilles de Soins IRIS acceptées depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_FSE_ANN
                messagePurge = messagePurge + "toutes les Feuilles de Soins Electroniques annulées depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_LOT_ACC
                messagePurge = messagePurge + "tous les lots acceptés ou traités manuellement depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_FSE_NON_SIGNEES
                messagePurge = messagePurge + "toutes les Feuilles de Soins Electroniques non signées ou refusées créées depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_ARL_NR
                messagePurge = messagePurge + "tous les accusés de réception non rapprochés reçus depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_RSP
                messagePurge = messagePurge + "tous les RSP (Rejets/Signalement/Paiements) reçus depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_ERREURS_TRAIT
                messagePurge = messagePurge + "toutes les erreurs de traitement corrigées depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_ANR_SERVICE
                messagePurge = messagePurge + "tous les avis de non remise et les messages de service reçus depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_RETOURS_TRAIT
                messagePurge = messagePurge + "tous les retours NOEMIE traités reçus depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_RETOURS
                messagePurge = messagePurge + "tous les retours NOEMIE reçus depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_TIERS
                messagePurge = messagePurge + "tous les paiements et tiers payants reçus depuis plus de "
            Case PURGEAUTO_TYPE.PURGEAUTO_ACTES
                messagePurge = messagePurge + "tous les actes réalisés depuis plus de "
        End Select
        Select Case iduree
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_90j
                messagePurge = messagePurge + "90 jours."
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_6m
                messagePurge = messagePurge + "6 mois."
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_1a
                messagePurge = messagePurge + "1 an."
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_18m
                messagePurge = messagePurge + "18 mois."
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_2a
                messagePurge = messagePurge + "2 ans."
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_3a
                messagePurge = messagePurge + "3 ans."
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_4a
                messagePurge = messagePurge + "4 ans."
            Case PURGEAUTO_DUREE.PURGEAUTO_DUREE_5a
                messagePurge = messagePurge + "5 ans."
        End Select
        Return messagePurge
    End Function

    ''' <summary>
    ''' Runs a manual purge after two Yes/No confirmations. Both boxes use vbDefaultButton2, so
    ''' pressing Enter answers No.
    ''' </summary>
    Private Sub bPurger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bPurger.Click
        Dim Reponse, Source, Zone As Object
        Dim messagePurge As String = ""
        Dim nbEnr, nbFiles As Integer
        Dim lRes As Integer
        ' PurgeLog is called with the selected duration before either confirmation, so it runs
        ' even if the user then cancels.
        AutoPurgMod.PurgeLog(CType(cDuree.SelectedIndex, PURGEAUTO_DUREE))
        Source = "Purge manuelle"
        Zone = vbApplicationModal + vbQuestion + vbYesNo + vbDefaultButton2
        messagePurge += getMessagePurge(CType(cItem.SelectedIndex, structures_publiques_librairie.PURGEAUTO_TYPE),
                                        CType(cDuree.SelectedIndex, structures_publiques_librairie.PURGEAUTO_DUREE))
        Reponse = MsgBox("Voulez vous purger " + messagePurge + " ?", CInt(Zone), Source)
        If Reponse = MsgBoxResult.Yes Then
            If MsgBox("ATTENTION : ce traitement peut durer plusieurs heures et ne doit pas être interrompu." & vbCrLf & vbCrLf &
                      "De plus, vous devez avoir fait une sauvegarde complète de TransCAM avant de lancer une purge." & vbCrLf & vbCrLf &
                      "Avez-vous fait une sauvegarde ?", CInt(Zone), Source) = MsgBoxResult.Yes Then
                Me.Height = ImprimanteUtil._TwipsToPixelsY(6495)
                ' The buttons and checkbox stay disabled while purger runs.
                ' signalerAvancementPurge calls DoEvents, so without this a click could start a
                ' second purge or close the form mid-run.
                bPurger.Enabled = False
                Command2.Enabled = False
                CheckCompact.Enabled = False
                interface_entree_generale_librairie.Log("Lancement d'une purge de " + messagePurge)
                ' The CompactDB choice is written to the profile before purging. LoadParam later
                ' reads it back as the checkbox's default.
                If CheckCompact.CheckState Then
                    lRes = WritePrivateProfileString("AutoPurge", "CompactDB", "1", tcecini)
                Else
                    lRes = WritePrivateProfileString("AutoPurge", "CompactDB", "0", tcecini)
                End If
                ' nbEnr and nbFiles are passed in at zero and read back after purger returns to
                ' build the totals that are logged and shown.
                purger(CType(cItem.SelectedIndex, structures_publiques_librairie.PURGEAUTO_TYPE),
                        CType(cDuree.SelectedIndex, structures_publiques_librairie.PURGEAUTO_DUREE), nbEnr, nbFiles)
                messagePurge = "Fin de la purge (Enregistrement(s) supprimé(s) : " & nbEnr & ", Fichiers(s) supprimé(s) : " & nbFiles & ")"
                interface_entree_generale_librairie.Log(messagePurge)
                messagePurge = "La purge s'est terminée correctement :" & vbCrLf & vbCrLf &
                    "Enregistrement(s) supprimé(s) : " & nbEnr & vbCrLf &
                    "Fichiers(s) supprimé(s) : " & nbFiles
                ' When compaction is chosen, the parameters are saved first and the compaction is
                ' run. The success message box is shown only when no compaction follows.
                If CheckCompact.CheckState Then
                    traitec.Text = "Compactage de la base de données '" + accesbd32.baseenvoi + "'" + vbCrLf + "--- VEUILLEZ PATIENTER ---"
                    WriteParam()
                    structures_publiques_librairie.interface_librairie.compacterBaseDeDonneePurge()
                Else
                    MsgBox(messagePurge, MsgBoxStyle.Information, "TransCAM")
                End If

                Me.Height = ImprimanteUtil._TwipsToPixelsY(3300)
                bPurger.Enabled = True
                Command2.Enabled = True
                CheckCompact.Enabled = True
            End If
        End If
    End Sub

    Private Sub cDuree_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cDuree.SelectedIndexChanged
        WriteParam()
    End Sub

    ''' <summary>
    ''' Picking an item re-enables the controls that Load disabled when no valid item was preset,
    ''' then shows that item's stored settings.
    ''' </summary>
    Private Sub cItem_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cItem.SelectedIndexChanged
        tDuree.Enabled = True
        cDuree.Enabled = True
        cPurgeAuto.Enabled = True
        bPurger.Enabled = True
        LoadParam()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

	Private Sub cPurgeAuto_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cPurgeAuto.CheckStateChanged
		WriteParam()
	End Sub
	
	''' <summary>
	''' Restores the saved position from the profile (stored in twips) and opens at the compact
	''' 3300-twip height.
	''' </summary>
	Private Sub AutoPurg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Me.Top = ImprimanteUtil._TwipsToPixelsY(GetPrivateProfileint("AutoPurge", "top", 0, tcecini))
		Me.Left = ImprimanteUtil._TwipsToPixelsX(GetPrivateProfileint("AutoPurge", "left", 0, tcecini))
        Me.Height = ImprimanteUtil._TwipsToPixelsY(3300)
        'Si iAutoPurge a une valeur précise, on la sélectionne, sinon on sélectionne rien et on bloque
		cItem.Items.Add("Effectuer toutes les purges de cette liste")
        ' A preset of 0 to 14 selects an item directly, which fires cItem_SelectedIndexChanged.
        ' Any other value leaves nothing selected and disables the duration, auto-purge and purge
        ' controls until the user picks an item.
        If (iAutoPurge >= 0 And iAutoPurge <= 14) Then
            cItem.SelectedIndex = iAutoPurge
		Else
			cItem.SelectedIndex = -1
            tDuree.Enabled = False
            cDuree.Enabled = False
			cPurgeAuto.Enabled = False
			bPurger.Enabled = False
		End If
        LoadParam()
		
	End Sub
	
	''' <summary>
	''' Saves size and position in twips, only when the window is in the normal state, so minimized
	''' or maximized bounds are not stored.
	''' </summary>
	Private Sub AutoPurg_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            Dim lRes As Integer
            lRes = WritePrivateProfileString("AutoPurge", "width", Trim(Str(Teleservices.ImprimanteUtil._PixelsToTwipsX(Me.Width))), tcecini)
            lRes = WritePrivateProfileString("AutoPurge", "height", Trim(Str(Teleservices.ImprimanteUtil._PixelsToTwipsY(Me.Height))), tcecini)
            lRes = WritePrivateProfileString("AutoPurge", "top", Trim(Str(Teleservices.ImprimanteUtil._PixelsToTwipsY(Me.Top))), tcecini)
            lRes = WritePrivateProfileString("AutoPurge", "left", Trim(Str(Teleservices.ImprimanteUtil._PixelsToTwipsX(Me.Left))), tcecini)
        End If
	End Sub
	
    ''' <summary>
    ''' Loads the selected item's auto-purge flag (key "Item" plus index, default 0) and interval
    ''' (key "Interval" plus index, default 2) from the profile. Interval values above 7 are capped
    ''' at 7 before use as the duration index.
    ''' </summary>
    Public Sub LoadParam()
        Dim userType As Object
        Dim userInterval As Short
        If cItem.SelectedIndex = -1 Then Exit Sub
        userType = GetPrivateProfileint("AutoPurge", "Item" & cItem.SelectedIndex, 0, tcecini)
        If (userType > 12) Then
            userType = 12
        End If
        userInterval = CShort(GetPrivateProfileint("AutoPurge", "Interval" & cItem.SelectedIndex, 2, tcecini))
        If (userInterval > 7) Then
            userInterval = 7
        End If
        ' Setting these controls fires their change handlers, which call WriteParam. The checkbox
        ' is set first, so its handler may briefly store the previous duration. The duration is
        ' assigned last, so the final write carries the loaded interval.
        cPurgeAuto.CheckState = CInt(userType)
        cDuree.SelectedIndex = userInterval
        ' The CompactDB setting is shared by all items and defaults to 1 (checked).
        CheckCompact.CheckState = GetPrivateProfileint("AutoPurge", "CompactDB", 1, tcecini)
    End Sub

    ''' <summary>
    ''' Saves the auto-purge check state and duration index under keys numbered by the selected
    ''' item. For example, item 3 writes "Item3" and "Interval3". Nothing is written when no item is
    ''' selected.
    ''' </summary>
    Public Sub WriteParam()
        Dim lRes As Integer
        Dim valueType, valueInterval As String
        If cItem.SelectedIndex = -1 Then Exit Sub
        valueType = Trim(Str(cPurgeAuto.CheckState))
        lRes = WritePrivateProfileString("AutoPurge", "Item" & cItem.SelectedIndex, valueType, tcecini)
        valueInterval = CStr(cDuree.SelectedIndex)
        lRes = WritePrivateProfileString("AutoPurge", "Interval" & cItem.SelectedIndex, valueInterval, tcecini)
    End Sub

    ''' <summary>
    ''' Updates the progress labels with the current purge type and the running counts.
    ''' PURGEAUTO_MAX clears the task line instead of describing a type.
    ''' </summary>
    Public Sub signalerAvancementPurge(ByVal [type] As PURGEAUTO_TYPE, ByVal duree As PURGEAUTO_DUREE, ByVal enrDeleted As Integer, ByVal filesDeleted As Integer)
        Dim temp As Short
        If ([type] = PURGEAUTO_TYPE.PURGEAUTO_MAX) Then
            traitec.Text = ""
        Else
            traitec.Text = "Traitement en cours : purge de " + getMessagePurge([type], duree)
        End If
        comptec.Text = "Enregistrement(s) supprimé(s) : " & enrDeleted & vbCrLf & "Fichiers(s) supprimé(s) : " & filesDeleted
        ' The purge runs on the UI thread, so pumping the message queue lets the labels repaint
        ' during the long run.
        For temp = 1 To 10
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

End Class
End Namespace
