' Holds state shared by the application's forms: Boolean and Short preference arrays with fixed
' index constants, form-name strings, form mode codes, and references to the current MDI and child
' forms. Because the module is Partial, these members are visible to every other part of
' bascommun_frm. AffichageFrm is the public entry point for showing a form. GetAdjustedFont picks
' a font size that lets a string fit a given width.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography.X509Certificates
Imports System.Reflection

Partial Module bascommun_frm
#Region "Declarations"
	Private MemTempsDebut, MemTempsFin As Decimal


	Public FormTagLoad As String

	Public flag_reseau As Boolean
	
	Public flg_word_externe As Boolean
	Public extension_word As String
#End Region
#Region "Declarations de constante"


	''INDEX DES PREFERENCES


    Public Const i_last_index_pref As Short = 82
	Public Const i_last_index_prefcc As Short = 4

	Public Const iPref_BasPage As Short = 2
	Public Const iPref_BoutonCtrlFrm As Short = 7
	Public Const iPref_Police As Short = 9
	Public Const iPref_Barre_Ald_Fixe As Short = 11
	Public Const iPref_CPERecette As Short = 15
	Public Const iPref_AutoTP As Short = 29
	Public Const iPref_PasMessage As Short = 24
    Public Const iPref_2Lignes As Short = 34
	Public Const iPref_old1 As Short = 38
	Public Const iPref_DCI As Short = 40
	Public Const iPref_CCAM As Short = 41
	Public Const iPref_AssistanceSTS As Short = 42
	Public Const iPref_ModeAutoSTS As Short = 43
	Public Const iPref_ControleComplet As Short = 44
	Public Const iPref_MAJTarif As Short = 45
	Public Const iPref_ActiveSTS As Short = 46
	Public Const iPref_trace_SRT As Short = 47
	Public Const iPref_AutoDate As Short = 48
	Public Const iPref_Duplicata As Short = 49
	Public Const iPref_trace_STS As Short = 50
	Public Const iPref_FseARefaire As Short = 51
	Public Const iPref_OrdoDuplicataMemePage As Short = 52
	Public Const iPref_FocusObsConsult As Short = 53
    Public Const iPref_ActesSerie As Short = 54
	Public Const iPref_beep_CPS As Short = 55
	Public Const iPref_AutoAMC As Short = 56
	Public Const iPref_InterPrescription As Short = 57
	Public Const iPref_AutoNumPrescripteur As Short = 58
	Public Const iPref_SauveNonCompresse As Short = 59
	Public Const iPref_ActiveCodeAct As Short = 60
	Public Const iPref_AffichePoids As Short = 61
    Public Const iPref_ConfirmPrintOrdo As Short = 65
	Public Const iPref_SansOLE As Short = 66
    Public Const iPref_Classement_prix As Short = 68
	Public Const iPref_Alerte_OrdoJour As Short = 70
	Public Const iPref_Alerte_OrdoChronique As Short = 71
	Public Const iPref_Alerte_AutreOrdo As Short = 72
	Public Const iPref_Code_Consult As Short = 73
    Public Const iPref_AutoModif_Physio As Short = 77
    Public Const iPref_ImpressionNbMedicament As Short = 74
	Public Const iPref_TestPasTestPrise As Short = 76
    Public Const iPref_TestNomPrenomUtiliseOrdo As Short = 80

    Public Const iPref_TestLieuNaissOrdo As Short = 81

    'INDEXS INDEPENDANTS DU TABLEAU DES PREFS
    Public Const i_index_NiveauDiagSTS As Short = 3
	''' <summary>
	''' Sits exactly at the upper bound of vpref, since i_last_index_prefcc is also 4.
	''' </summary>
	Public Const i_index_PMSS As Short = 4

	Public Const sNomenCCAMForm As String = "frmNomenCCAM"
    Public Const sNomenNGAPForm As String = "frmnomenclature"
    Public Const sFSEForm As String = "frmfse"
    Public Const sConsultForm As String = "frmconsult"
    Public Const sDiagForm As String = "frmDiag"

	Public Const IdBoutondirect_medi As Short = 9
	Public Const IdBoutondirect_corresp As Short = 10
	Public Const IdBoutondirect_agenda As Short = 11

    'Declaration de constante Type de bouton
    Public Const iBoutonMenu2Serie As Short = 1
    Public Const iBoutonMenu2Documentaire As Short = 4

	Public couleur_menu As Double
	Public dialog_teltarex As T_dialog
    Public Const num_max_bmp As Short = 20
    Public mem_min_init, mem_min As Short
    Public NumMenu As Short
    Public NumFrmAffichee As Short
    Public NumFrmChildActive As Short
	Public num_outil As Short
	Public frm_mdi_courante As Form
	Public FlgFrmMdiChargee As Boolean
    Public frm_child_courante As Object
    Public NumFrmRetourMenu(3) As Short
    Public mem_outil, flg_deactive, flg_cnom, flg_maj_ecran As Boolean
	Public Const nb_menu As Short = 3
	Public Const nb_bouton As Short = 16
	Public Const nb_fenetre As Short = 9
    Public defoutil(2, 15, 2) As String
	Public nommdi(3) As String
    Public bpref(i_last_index_pref) As Boolean
	Public vpref(i_last_index_prefcc) As Short
	Public FlgEcranFSE As Boolean
	'**************************************************************
	'Modes utilisés dans les formulaires
	'**************************************************************
	Public Const IdModeFormNonDefini As Short = 0
	Public Const IdModeFormInit As Short = 1
	Public Const IdModeFormModif As Short = 2
	Public Const IdModeFormEdit As Short = 3
	Public Const IdModeFormxxx As Short = 4

	Private NameFormUnloadEnCours As String
	Private NameFormLoadEnCours As String
	Private NameFormActivateEnCours As String
	Private NameFormDeactivateEnCours As String
	Private memMousePointer As Cursor

#End Region
#Region "Affichage et déchargement des formulaires"

    ''' <summary>
    ''' Adds no logic of its own: it passes the form, the optional load tag (Nothing by default) and
    ''' the non-modal flag (False by default) unchanged to zzzAffichageFrm.
    ''' </summary>
    Public Sub AffichageFrm(ByRef f As Form, Optional ByRef FrmTagLoad As Object = Nothing, Optional ByRef FlgNongModale As Boolean = False)
		zzzAffichageFrm(f, FrmTagLoad, FlgNongModale)
	End Sub

    ''' <summary>
    ''' Only width is tested and height is ignored. On success the caller owns the returned font and
    ''' must dispose of it; when it falls back to originalFont, that font still belongs to the
    ''' caller.
    ''' </summary>
    Public Function GetAdjustedFont(ByVal g As Graphics, ByVal graphicString As String, ByVal originalFont As Font, ByVal containerWidth As Integer, ByVal maxFontSize As Single, ByVal minFontSize As Single, ByVal smallestOnFail As Boolean) As Font
        Dim testFont As Font = Nothing

        ' Tries sizes from largest to smallest in steps of 0.5, so max 12 and min 10 test 12,
        ' 11.5, 11, 10.5 and 10. If maxFontSize is below minFontSize the loop never runs and
        ' testFont stays Nothing.
        For adjustedSize As Single = maxFontSize To minFontSize Step -0.5F

            ' Disposes the font from the previous try before making a new one, so at most one
            ' trial font stays alive.
            If testFont IsNot Nothing Then testFont.Dispose()
            testFont = New Font(originalFont.Name, adjustedSize, originalFont.Style)

            ' Test the string with the new size 
            Dim adjustedSizeNew As SizeF = g.MeasureString(graphicString, testFont)
            Dim testSize As SizeF = adjustedSizeNew

            ' The measured width is rounded by Convert.ToInt32, with ties going to the even
            ' number, and must be strictly smaller than the container. For example, a width of
            ' 99.5 rounds to 100 and fails against a containerWidth of 100.
            If containerWidth > Convert.ToInt32(testSize.Width) Then
                Return testFont
            End If

        Next

        ' no font could be found so we use this one 
        If smallestOnFail Then
            Return testFont
        Else
            ' Disposes the last trial font so that only the caller's own font is handed back.
            If testFont IsNot Nothing Then testFont.Dispose()
            Return originalFont
        End If

    End Function

#End Region
End Module
