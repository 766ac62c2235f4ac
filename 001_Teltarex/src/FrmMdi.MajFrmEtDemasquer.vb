' Keeps the MDI frame's menus, toolbar and child title in step with the child form being
' activated, and handles several frame menu clicks. maj_frm reads the child's numeric Tag: the
' hundreds give the menu group passed to maj_menu, and the remainder gives the tool entry passed
' to maj_outil. It shows Edit menu items according to the editing buttons the child carries, then
' records the child in NumFrmChildActive and frm_child_courante. The unmask handlers open the
' local base, delete the cache_base rows of one or more classes, close the base and call
' MajCacheBasemedEtBaseloc(True). The other handlers open forms, launch remote assistance or
' forward a command to one particular child.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Partial Friend Class FrmMdi
    Inherits System.Windows.Forms.Form

#Region "Designer-declared controls"
#End Region
    ''' <summary>
    ''' Returns the child number that was active before this call, except that a previous number
    ''' below 96 with a new one below 400 returns the new one. Activating EDITRTF while child 298 is
    ''' active returns 0 at once and changes nothing.
    ''' </summary>
    Public Function maj_frm(ByRef f As Object, Optional ByRef flag_efface As Short = 0, Optional ByRef NomMenu As String = "", Optional ByRef flgCheck As Boolean = False) As Short
        If (NumFrmChildActive = 298 And f.name = "EDITRTF") Then
            Exit Function
        End If

        Dim numero_menu As Short
        Dim num_form_child_precedent As Short
        Dim valMenu As Short
        Dim numMenuForm As Short

        Dim tst_annule As Boolean
        Dim tst_ajoute As Boolean
        Dim tst_enregistre As Boolean
        Dim tst_efface As Boolean

        ' Only notes which editing buttons exist, because a child without one of them must leave
        ' that menu item's visibility untouched below.
        For Each controle As Control In f.controls
            ' Under Option Compare Text these name tests ignore case.
            If controle.Name = "annule" Then
                tst_annule = True
            End If
            If controle.Name = "ajoute" Then
                tst_ajoute = True
            End If
            If controle.Name = "enregistre" Then
                tst_enregistre = True
            End If
            If controle.Name = "efface" Then
                tst_efface = True
            End If
        Next

        ' Val accepts the leading space or zero that is written back below, so repeated
        ' activations keep the same number. For example, Tag "0305" gives 305, menu group Int(305
        ' / 100) = 3 and tool entry 305 Mod 100 = 5.
        numMenuForm = Val(f.Tag)
        valMenu = Int(numMenuForm / 100)
        numero_menu = numMenuForm Mod 100

        ' Only the prefix changes and the numeric value is kept: a space when flag_efface is
        ' nonzero, "0" otherwise.
        If flag_efface Then
            f.Tag = " " & VB6.Format(numMenuForm, "0")
        Else
            f.Tag = "0" & VB6.Format(numMenuForm, "0")
        End If

        maj_menu(valMenu, False)
        maj_outil(numero_menu, NomMenu, flgCheck)
        mem_outil = flgCheck

        ' Errors while reading a caption are ignored, and the menu item then keeps its visibility.
        ' An empty result from Reduc hides the item, and any other result shows it; annule is read
        ' through text, the others through Caption.
        On Error Resume Next
        If tst_annule Then
            If Reduc(f.annule.text, 0) = "" Then
                menu_edition_annuler.Visible = False
            Else
                menu_edition_annuler.Visible = True
            End If
        End If
        If tst_ajoute Then
            If Reduc(f.ajoute.Caption, 0) = "" Then
                menu_edition_ajouter.Visible = False
            Else
                menu_edition_ajouter.Visible = True
            End If
        End If
        If tst_enregistre Then
            If Reduc(f.enregistre.Caption, 0) = "" Then
                menu_edition_enregistrer.Visible = False
            Else
                menu_edition_enregistrer.Visible = True
            End If
        End If
        If tst_efface Then
            If Reduc(f.efface.Caption, 0) = "" Then
                menu_edition_effacer.Visible = False
            Else
                menu_edition_effacer.Visible = True
            End If
        End If


        ' Shown only while the search form is being activated; the name test ignores case.
        menu_edition_effacer_recherche.Visible = (f.Name = "frmrecherche")

        On Error GoTo 0


        ' The old number is captured before NumFrmChildActive is overwritten. For example, an old
        ' 50 with a new 305 returns 305, while an old 120 returns 120.
        num_form_child_precedent = NumFrmChildActive
        NumFrmChildActive = Val(f.Tag)
        frm_child_courante = f
        If (num_form_child_precedent < 96 And NumFrmChildActive < 400) Then
            num_form_child_precedent = NumFrmChildActive
        End If

        On Error Resume Next
        ' The title is blanked first, so it stays blank when the entry is 18 or above, the row is
        ' out of range, or the lookup raises an error.
        f.Text = " "

        ' Tool entries 18 and above have no title row. The row of level NumMenu is NumMenu - 1
        ' (creation_menus), so the home screen (level 0) keeps the blank title.
        If numero_menu < 18 Then
            If NumMenu - 1 <= UBound(defoutil, 1) Then
                f.Text = defoutil(NumMenu - 1, numero_menu, 1)
            End If
        End If
        On Error GoTo 0

        ' ModeForm 3 disables the child's controls through maj_control_enabled; any other mode
        ' enables them.
        If f.ModeForm = 3 Then
            maj_control_enabled(f, False)
        Else
            maj_control_enabled(f, True)
        End If
        maj_frm = num_form_child_precedent
    End Function

    Public Sub MajMenuOption()
    End Sub

    Public Sub menu_acces_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_acces.Click
        ' Recomputed each time the parent menu is clicked: the base entry is disabled when
        ' VersionTeltarex is 0, 3 or 4, and enabled otherwise.
        menu_acces_base.Enabled = (VersionTeltarex <> 0) And (VersionTeltarex <> 3) And (VersionTeltarex <> 4)
    End Sub

    Public Sub menu_acces_agenda_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_acces_agenda.Click
        ' The access menu is hidden before frmmenu is shown.
        menu_acces.Visible = False
        frmmenu.Show()
    End Sub

    Public Sub menu_aide_Telemaintenance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_aide_Telemaintenance.Click
        Dim NomProg As String = "Teamviewer"

        ' Both assistance entries call lancerTeleassistance and differ only in the program name;
        ' this frame is passed along as the second argument.
        Teleservices.mOutils.lancerTeleassistance(NomProg, Me)
    End Sub

    Public Sub menu_aide_AnyDesk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_aide_AnyDesk.Click
        Dim NomProg As String = "AnyDesk"

        Teleservices.mOutils.lancerTeleassistance(NomProg, Me)
    End Sub

    Public Sub menu_edition_effacer_recherche_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_effacer_recherche.Click

        ' Any error raised by EffacerRecherche is ignored.
        On Error Resume Next

        frmrecherche.EffacerRecherche()


    End Sub

    Public Sub menu_medical_allergie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_allergie.Click
        AffichageFrm(FrmAllergie, Nothing, False)
    End Sub
	Public Sub menu_medical_pathologie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_pathologie.Click
		AffichageFrm(FrmPathologie, Nothing, False)
	End Sub
	
	Public Sub menu_medical_physiologie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_medical_physiologie.Click
		AffichageFrm(frmPhysiologie, Nothing, False)
	End Sub

    Public Sub menu_option_demasquer_Bio_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_option_demasquer_Bio.Click
        Dim mabase As DAO.Database = Nothing
        Dim rsCache As DAO.Recordset
        Dim i As Short
        ' The wait cursor covers opening the base, the deletions and the cache refresh, and is
        ' reset to the default only at the end.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        OuvertureBase(mabase, NomCompletBaseLoc, False, False, False, "")

        'Valeur de classe des analyses : supprime toutes les analyses de cache base pour qu'elles puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(13), "", "", "", "", 0, False)
        ' Deletes one row per pass through SqlDelete, keyed on its num, while moving forward
        ' through the selection. RecordCount sets the number of passes, so an empty selection
        ' makes no pass.
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next

        ' The base is closed and released only after every deletion, and only then is the cache
        ' refreshed with MajCacheBasemedEtBaseloc(True).
        mabase.Close()
        mabase = Nothing
        Call MajCacheBasemedEtBaseloc(True)

        MajMenuOption()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same steps as the analyses handler, applied to the cache rows of class 16.
    ''' </summary>
    Public Sub menu_option_demasquer_image_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_option_demasquer_image.Click
        Dim mabase As DAO.Database = Nothing
        Dim rsCache As DAO.Recordset
        Dim i As Short
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        OuvertureBase(mabase, NomCompletBaseLoc, False, False, False, "")

        'Valeur de classe des images : supprime toutes les images de cache base pour qu'elles puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(16), "", "", "", "", 0, False)
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next

        mabase.Close()
        mabase = Nothing
        Call MajCacheBasemedEtBaseloc(True)
        MajMenuOption()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same steps as the analyses handler, applied to the cache rows of class 12.
    ''' </summary>
    Public Sub menu_option_demasquer_medicament_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_option_demasquer_medicament.Click
        Dim mabase As DAO.Database = Nothing
        Dim rsCache As DAO.Recordset
        Dim i As Short
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        OuvertureBase(mabase, NomCompletBaseLoc, False, False, False, "")

        'Valeur de classe des Medicaments : supprime tous les Medicaments de cache base pour qu'ils puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(12), "", "", "", "", 0, False)
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next

        mabase.Close()
        mabase = Nothing
        Call MajCacheBasemedEtBaseloc(True)
        MajMenuOption()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Same steps as the analyses handler, applied to the cache rows of class 14.
    ''' </summary>
    Public Sub menu_option_demasquer_Para_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_option_demasquer_Para.Click
        Dim mabase As DAO.Database = Nothing
        Dim rsCache As DAO.Recordset
        Dim i As Short
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        OuvertureBase(mabase, NomCompletBaseLoc, False, False, False, "")

        'Valeur de classe des Parapmedicaments : supprime tous les Parapmedicaments de cache base pour qu'ils puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(14), "", "", "", "", 0, False)
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next

        mabase.Close()
        mabase = Nothing
        Call MajCacheBasemedEtBaseloc(True)

        MajMenuOption()
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    Public Sub menu_outil_sesam_archive_assistance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_archive_assistance.Click
        On Error Resume Next


    End Sub

    Public Sub menu_outil_sesam_archive_tarification_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_archive_tarification.Click
        On Error Resume Next


    End Sub

    ''' <summary>
    ''' Unmasks all four classes at once, in the order 12, 13, 16, 14. Each class gets its own
    ''' select-and-delete loop over the single open base, followed by one cache refresh.
    ''' </summary>
    Public Sub menu_option_demasquer_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_option_demasquer.Click
        Dim mabase As DAO.Database = Nothing
        Dim rsCache As DAO.Recordset
        Dim i As Short

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        OuvertureBase(mabase, NomCompletBaseLoc, False, False, False, "")

        'Valeur de classe Medicaments : supprime tous les Medicaments de cache base pour qu'ils puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(12), "", "", "", "", 0, False)
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next
        'Valeur de classe des analyses : supprime toutes les analyses de cache base pour qu'elles puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(13), "", "", "", "", 0, False)
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next
        'Valeur de classe Image : supprime toutes les Images de cache base pour qu'elles puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(16), "", "", "", "", 0, False)
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next
        'Valeur de classe Parapharmacie : supprime toutes les Parapharmacie de cache base pour qu'elles puissent s'afficher
        rsCache = SqlSelect(mabase, "cache_base", "num_classe = " & CStr(14), "", "", "", "", 0, False)
        For i = 0 To rsCache.RecordCount - 1
            SqlDelete(mabase, "cache_base", "num = " & CStr(rsCache.Fields("num").Value), 0)
            rsCache.MoveNext()
        Next

        mabase.Close()
        mabase = Nothing
        Call MajCacheBasemedEtBaseloc(True)

        MajMenuOption()

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Public Sub menu_edition_deselect_tout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_deselect_tout.Click
        ' AndAlso stops when there is no active child. The command is forwarded only when the
        ' active child is frmresume, compared without case; otherwise the click does nothing.
        If ActiveMdiChild IsNot Nothing AndAlso ActiveMdiChild.Name = "frmresume" Then frmresume.DESelectTout()

    End Sub

End Class
