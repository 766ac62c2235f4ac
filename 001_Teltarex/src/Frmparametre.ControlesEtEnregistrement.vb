' Code behind a settings form. It checks that the software has been personalised by looking up
' record 100 in the medecin_base table, reads the item data of a combo box's selected entry, saves
' the parameters before running ControleTeltarex, and copies a chosen connection name into a text
' box. Option Compare Text makes string comparisons with "=" ignore letter case. This affects the
' "Démo" test in init_table_medecin.
Option Compare Text
#Region "Imports"
Imports CTRLTeltarex
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices.BaseUtil
Imports System.Management
Imports Microsoft.Win32
Imports Microsoft.Web.WebView2.WinForms
Imports System.Windows.Forms
#End Region

Partial Friend Class Frmparametre
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	Public WithEvents Frame34 As System.Windows.Forms.GroupBox
	Public WithEvents _optttx_0 As System.Windows.Forms.RadioButton
	Public WithEvents _optttx_1 As System.Windows.Forms.RadioButton
	Public WithEvents formdef As System.Windows.Forms.TextBox
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents GroupBox6 As System.Windows.Forms.GroupBox
	''' <summary>
	''' LineShape is a PowerPacks shape, and PowerPacks shapes are drawn inside a ShapeContainer.
	''' That is why Line1 is declared together with ShapeContainer1.
	''' </summary>
	Private WithEvents Line1 As Microsoft.VisualBasic.PowerPacks.LineShape
	Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	Public WithEvents CheckIMT As System.Windows.Forms.CheckBox
	Public WithEvents cbChaqueImpression As System.Windows.Forms.CheckBox
	Public WithEvents cbEPrescIntegre As System.Windows.Forms.CheckBox
	Public WithEvents GroupBox8 As System.Windows.Forms.GroupBox
	Public WithEvents tb_moisTP As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents ActiverDMP As System.Windows.Forms.CheckBox
	Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Public WithEvents cbEnvoyerTracesEPresc As System.Windows.Forms.CheckBox
	Public WithEvents CbTracesEPresc As System.Windows.Forms.CheckBox
	Public WithEvents CbEnvoyerNonPayees As System.Windows.Forms.CheckBox
	Public WithEvents _c_77 As System.Windows.Forms.CheckBox
	Public WithEvents tbAdresseRetourMsSante As System.Windows.Forms.TextBox
	Public WithEvents _c_76 As System.Windows.Forms.CheckBox
	Public WithEvents _c_78 As System.Windows.Forms.CheckBox
	Public WithEvents _c_79 As System.Windows.Forms.CheckBox
	Public WithEvents CheckPSC As System.Windows.Forms.CheckBox
	Public WithEvents _c_81 As System.Windows.Forms.CheckBox
	Public WithEvents _c_80 As System.Windows.Forms.CheckBox
	Public WithEvents cbAffConvUnique As System.Windows.Forms.CheckBox
	Public WithEvents CheckBoxOM As System.Windows.Forms.CheckBox
	Public WithEvents Label36 As System.Windows.Forms.Label
	Public WithEvents tbSAM As System.Windows.Forms.TextBox
	Public WithEvents cbCourriersMssante As System.Windows.Forms.CheckBox
	Public WithEvents cbPrescMssante As System.Windows.Forms.CheckBox
	Public WithEvents cbResultatRecu As System.Windows.Forms.CheckBox
	Public WithEvents _Label2_4 As System.Windows.Forms.Label
	Public WithEvents tbAttente As System.Windows.Forms.TextBox
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents cbNbCar As System.Windows.Forms.ComboBox
	Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Public WithEvents btRecupMails As System.Windows.Forms.Button
	Public WithEvents TextBox4 As System.Windows.Forms.TextBox
	Public WithEvents Label23 As System.Windows.Forms.Label
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents cbINSAutoValid As System.Windows.Forms.CheckBox
	Public WithEvents _c_82 As System.Windows.Forms.CheckBox
	Public WithEvents cbRechercheAutoDMP As System.Windows.Forms.CheckBox
#End Region

#Region "Fonctions/sub Form"

    ''' <summary>
    ''' Returns -1 when the software is personalised and 0 when it is not, showing a warning in the
    ''' second case. Both the database and the recordset opened here are closed before the function
    ''' returns.
    ''' </summary>
    Private Function init_table_medecin() As Short
        Dim bdd_medecin_local As DAO.Database
        Dim rsd_medecin_local As DAO.Recordset
        Dim nom_table As String
        Dim existe_parcours As Boolean
        ' parcours starts at 0 because it is a Short. The checks below only ever set it to -1, so
        ' any nonzero value means "not personalised".
        Dim parcours As Short
        Dim valide_mot_de_passe As Boolean

        existe_parcours = False
        valide_mot_de_passe = False

        Call OuvertureBase(bdd_medecin_local, NomCompletBaseCom, db_exclusif, existe_parcours, valide_mot_de_passe, "")

        nom_table = "medecin_base"

        Call OuvertureTable(bdd_medecin_local, rsd_medecin_local, nom_table, 0, False, "")
        Call IndexEnr(rsd_medecin_local, "num")

        ' Looks up key 100 on the "num" index. For example, if no record has num 100, NoMatch is
        ' true, parcours becomes -1, the message is shown and the function returns 0.
        Call SeekEnr(rsd_medecin_local, "=", 100)
        If NoMatch(rsd_medecin_local) Then
            parcours = -1
        Else
            ' This test is only reached when record 100 exists. Because of Option Compare Text,
            ' "DÉMO" or "démo" also count as the demo account, while any other num_compte keeps
            ' parcours at 0.
            If rsd_medecin_local.Fields("num_compte").Value = "Démo" Then
                parcours = -1
            End If
        End If

        ' The result follows the VB convention of -1 for True and 0 for False, so callers can
        ' treat it as a Boolean.
        If parcours <> 0 Then
            MsgBox(" Le logiciel TELTAREX n'est pas encore personnalisé", MsgBoxStyle.Exclamation, "Personnalisation d'Teltarex")
            init_table_medecin = 0
        Else
            init_table_medecin = -1
        End If

        rsd_medecin_local.Close()
        rsd_medecin_local = Nothing
        bdd_medecin_local.Close()
        bdd_medecin_local = Nothing

    End Function

    ''' <summary>
    ''' Returns the item data of the selected entry, or 0 when nothing is selected (SelectedIndex is
    ''' -1). An entry whose item data is 0 therefore gives the same result as no selection.
    ''' </summary>
    Private Function item_data_combo(ByRef c As System.Windows.Forms.ComboBox) As Short
        If c.SelectedIndex > -1 Then
            item_data_combo = GetItemData(c, c.SelectedIndex)
        Else
            item_data_combo = 0
        End If
    End Function

    ''' <summary>
    ''' Saves the parameters and then runs ControleTeltarex on the values that were just written.
    ''' The caller's cursor is put back at the end.
    ''' </summary>
    Public Sub maj_enr()
        ' The current cursor is stored here so it can be put back after the wait cursor, once
        ' ControleTeltarex has run.
        Dim Cursor_Courant As Cursor = Windows.Forms.Cursor.Current

        Cursor.Current = Cursors.WaitCursor

        ' mem_min is assigned before enr_teltarex_dat_para and ControleTeltarex run, so any of
        ' them that reads mem_min sees the value now in the text box. The text is converted
        ' implicitly to mem_min's type.
        mem_min = t_mem_min.Text

        ' Création d'un enregistrement

        Call enr_teltarex_dat_para()

        ' The journal entries before and after show whether ControleTeltarex returned, or where it
        ' stopped.
        AjouteJournal("avt ControleTeltarex", True)
        ControleTeltarex()
        AjouteJournal("apr ControleTeltarex", True)
        Cursor.Current = Cursor_Courant
    End Sub

    Private Sub Anim_active_Click(ByRef Value As Short)
    End Sub

    Private Sub bActiveCompta_Click(eventSender As Object, eventArgs As EventArgs) Handles bActiveCompta.Click

    End Sub

    Private Sub bActiveTLA_Click(eventSender As Object, eventArgs As EventArgs) Handles bActiveTLA.Click
    End Sub

    Private Sub BChangeVersionClick(eventSender As Object, eventArgs As EventArgs) Handles BChangeVersion.Click

    End Sub

    ''' <summary>
    ''' With no entry selected, TConnexion keeps its previous text. Otherwise it receives the text
    ''' of the selected ListConnexion entry.
    ''' </summary>
    Private Sub BChoixConnexion_Click(eventSender As Object, eventArgs As EventArgs) Handles BChoixConnexion.Click
        If ListConnexion.SelectedIndex > -1 Then
            TConnexion.Text = GetItemString(ListConnexion, ListConnexion.SelectedIndex)
        End If
    End Sub


#End Region
End Class
