Option Compare Text
Option Strict Off
Option Explicit On
''' <summary>
''' Ecran d'orientation (niveau 0) : un bouton par module. Les boutons IdBoutondirect_medi (9),
''' IdBoutondirect_corresp (10) et IdBoutondirect_agenda (11) servent aussi le menu « Accès
''' direct » de FrmMdi. Un bouton n'agit qu'une fois jusqu'au retour à cet écran
''' (libererBoutons).
''' </summary>
Partial Friend Class frmmenu

    Public KEcran As Double
    Public KEcranHorizontal As Double
    Public ModeForm As Short

    Private Const IdBoutonPatient As Short = 0
    Private Const IdBoutonSesam As Short = 7

    Private ReadOnly Property Boutons() As Button()
        Get
            Return New Button() {_Bouton_0, _Bouton_1, _Bouton_2, _Bouton_3, _Bouton_4, _Bouton_5, _Bouton_6, _Bouton_7, _Bouton_8, _Bouton_9, _Bouton_10, _Bouton_11, _Bouton_12}
        End Get
    End Property

    Private Sub frmmenu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DebutFormLoad(Me, False)
    End Sub

    Public Sub factivate()
        DebutFormActivate(Me)
        FrmMdi.maj_frm(Me, -1, FrmMdi.menu_vide.Name, True)
        libererBoutons()
        FinFormActivate(Me, False)
    End Sub

    Private Sub frmmenu_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        FinFormDeactivate(Me, "")
    End Sub

    Private Sub frmmenu_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        FinFormUnload(Me)
    End Sub

    ''' <summary>
    ''' Rend les boutons de l'accueil ouvert utilisables ; Sesam Vitale seulement une fois la
    ''' librairie initialisée, la base de médicaments hors des éditions 0, 3 et 4. Partagée :
    ''' ToutFermer l'appelle aussi dans les programmes sans accueil (Sauve Recup), où elle ne crée
    ''' pas l'écran (Mono rend aussitôt active une fenêtre fille créée : l'écran de devant se
    ''' désactivait et se fermait).
    ''' </summary>
    Public Shared Sub libererBoutons()
        For Each f As Form In Application.OpenForms
            If TypeOf f Is frmmenu Then
                With CType(f, frmmenu)
                    For Each b As Button In .Boutons
                        b.Enabled = True
                    Next
                    ._Bouton_7.Enabled = flg_ssv_ini
                    ._Bouton_9.Enabled = (VersionTeltarex <> 0) And (VersionTeltarex <> 3) And (VersionTeltarex <> 4)
                    .LMessage.Visible = False
                End With
            End If
        Next
    End Sub

    Private Sub Bouton_ClickEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles _Bouton_0.Click, _Bouton_1.Click, _Bouton_2.Click, _Bouton_3.Click, _Bouton_4.Click, _Bouton_5.Click, _Bouton_6.Click, _Bouton_7.Click, _Bouton_8.Click, _Bouton_9.Click, _Bouton_10.Click, _Bouton_11.Click, _Bouton_12.Click
        bouton_Click(CShort(Mid(CType(sender, Control).Name, 9)), False)
    End Sub

    ''' <summary>
    ''' Action du bouton Index ; FlgForce relance l'écran même s'il est déjà affiché.
    ''' </summary>
    Public Sub bouton_Click(ByVal Index As Short, Optional ByVal FlgForce As Boolean = False)
        If Index < 0 Or Index >= Boutons.Length Then Exit Sub
        If Not Boutons(Index).Enabled Then Exit Sub
        ' Un second clic pendant l'ouverture du module ne relance rien.
        For Each b As Button In Boutons
            b.Enabled = False
        Next
        Try
            Select Case Index
                Case IdBoutonPatient
                    OuvrirDossier("")
                Case 1 : appel_frm_menu(100, FlgForce)
                Case 2 : appel_frm_menu(400, FlgForce)
                Case 3 : appel_frm_menu(500, FlgForce)
                Case 4 : appel_frm_menu(109, FlgForce)
                Case 5 : appel_frm_menu(111, FlgForce)
                Case 6 : appel_frm_menu(108, FlgForce)
                Case IdBoutonSesam : appel_frm_menu(600, FlgForce)
                Case 8 : appel_frm_menu(700, FlgForce)
                Case IdBoutondirect_medi
                    ' Base de médicaments : l'écran d'ordonnance sans patient (dossier 1), ouvert
                    ' avec ses données de carte comme un dossier ouvert.
                    NumPatientSaisie = InitPatient(1, Medecin.NumMedecin, False)
                    initialisationPatientCourant()
                    appel_frm_menu(300, FlgForce)
                Case IdBoutondirect_corresp : appel_frm_menu(106, FlgForce)
                Case IdBoutondirect_agenda : appel_frm_menu(210, FlgForce)
                Case 12 : FinPgm()
            End Select
        Finally
            ' Les boutons restent pris tant qu'un module est ouvert ; ils reviennent quand cet
            ' écran est de nouveau actif ou qu'une action est restée sur place.
            If FrmMdi.ActiveMdiChild Is Me OrElse FrmMdi.ActiveMdiChild Is Nothing Then libererBoutons()
        End Try
    End Sub

    ''' <summary>
    ''' Choix du patient (frmRPatient) puis ouverture de son dossier sur l'état civil ; un
    ''' nouveau patient y est créé.
    ''' </summary>
    Private Sub OuvrirDossier(ByVal Nom As String)
        frmRPatient.NomRecherche = Nom
        AffichageFrm(frmRPatient, Nothing, False)
        If frmRPatient.FlgNouveau Then
            tmp_nomPatient = ""
            tmp_dateNaissancePatient = ""
            tmp_numSSPatient = ""
            NumPatientSaisie = InitPatient(0, Medecin.NumMedecin, False)
        ElseIf NumPatientSaisie > 1 Then
            NumPatientSaisie = InitPatient(NumPatientSaisie, Medecin.NumMedecin, False)
        Else
            Exit Sub
        End If
        If NumPatientSaisie > 1 Then appel_frm_menu(200, False)
    End Sub

    ''' <summary>
    ''' Contexte ApCV récupéré : recherche du patient par le nom du bénéficiaire lu.
    ''' </summary>
    Public Sub callBack_retourAPCV()
        Dim nom As String = ""
        On Error Resume Next
        nom = Teleservices.structures_publiques_cartevitale.VITALE.benef(Teleservices.structures_publiques_cartevitale.benec).Fields(Teleservices.structures_publiques_cartevitale.VITALE_NOM_USUEL)
        If nom = "" Then nom = Teleservices.structures_publiques_cartevitale.VITALE.benef(Teleservices.structures_publiques_cartevitale.benec).Fields(Teleservices.structures_publiques_cartevitale.VITALE_NOM_PATRO)
        On Error GoTo 0
        OuvrirDossier(Trim(nom))
    End Sub

End Class
