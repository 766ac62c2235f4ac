Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Aiguillage des écrans. Un numéro d'écran vaut niveau * 100 + rang du bouton dans
''' defoutil (FrmMdi.creation_menus) : niveau 0 accueil, 1 logiciel, 2 dossier patient,
''' 3 documents, 4 recettes, 5 sauvegarde, 6 Sesam Vitale, 7 boîte aux lettres. Le numéro est
''' donné à la fenêtre comme Tag, que maj_frm lit pour mettre les menus du niveau.
''' </summary>
Module basaltyse

    ' Fenêtre d'un numéro d'écran, Nothing quand aucune fenêtre n'y répond.
    Private Function FormPourCode(ByVal NumFrm As Short) As Form
        Select Case NumFrm
            Case 95 : Return FrmOrdonnance ' une ePrescription ouverte de l'accueil (FrmMdi.chargerEPrescriptionDirectMethode)
            Case 0 To 99 : Return frmmenu
            Case 100 : Return frmdefmedecin
            Case 101 : Return Frmparametre
            Case 102 : Return frmreparation
            Case 104 : Return frmdefvar1
            Case 105, 205 : Return frmmaquette
            Case 106 : Return frmdefcour
            Case 108, 298, 398 : Return EDITRTF
            Case 109 : Return frmstat
            Case 110 : Return frmdefssv
            Case 111 : Return frmrecherche
            Case 200 : Return frmfpatient
            Case 201 : Return If(FlgVersionAuxiliaire, CType(frmSeance, Form), frmantecedent)
            Case 202 : Return frmblocnote
            Case 203 : Return frmresume
            Case 204, 304 : Return frmconsult
            Case 207 : Return frmcourrier
            Case 208, 308 : Return frmrecette
            Case 300 : Return FrmOrdonnance
            Case 301, 302, 303 : Return frmdocument
            Case 305 : Return frmbio
            Case 306 : Return frmimage
            Case 400 To 499 : Return frmcompta
            Case 500 To 599 : Return frmsauve
            Case 600 To 699 : Return frmcompta_fse
            Case 700 To 799 : Return frmtransfert
        End Select
        Return Nothing
    End Function

    ' Ouvre l'écran d'un numéro ; FlgForce relance son factivate même s'il est déjà actif. Sans
    ' FlgForce (menus, barre d'outils, Retour), l'écran s'ouvre sans demande : tampon(0) vide, où
    ' une fenêtre de dialogue laisse sa réponse (frmcodecps le code de la carte CPS).
    Public Sub appel_frm_menu(ByVal NumFrm As Short, Optional ByVal FlgForce As Boolean = False)
        Select Case NumFrm
            Case 112, 212
                ' Retour à l'accueil : les fenêtres du niveau quitté se ferment (et
                ' enregistrent en se désactivant).
                For Each f As Form In My.Forms.FrmMdi.MdiChildren
                    If f.Name <> "frmmenu" Then f.Close()
                Next
                AffichageFrmChild(98)
            Case 206
                AffichageFrmChild(If(NumFrmRetourMenu(3) >= 300 And NumFrmRetourMenu(3) < 400, NumFrmRetourMenu(3), 300))
            Case 312
                AffichageFrmChild(If(NumFrmRetourMenu(2) >= 200 And NumFrmRetourMenu(2) < 300, NumFrmRetourMenu(2), 204))
            Case 103, 209
                Try
                    ExecFichier(MajCheminAvec(LecIniString("logiciel", "nom_internet")), False, LecIniString("logiciel", "nom_favori"))
                Catch ex As Exception
                End Try
            Case 210, 310
                Try
                    ExecFichier(MajCheminAvec(LecIniString("logiciel", "nom_agenda")), False, "")
                Catch ex As Exception
                End Try
            Case 213, 313
                frmpensebete.maj_pensebete(If(FlgPensebeteActif, -1, -2))
            Case 114, 214, 314
                frmglossaire.maj_glossaire(If(FlgGlossaireActif, -1, -2), 0)
            Case 115, 215, 315
                My.Forms.FrmMdi.menu_aide_aide.PerformClick()
            Case Else
                If Not FlgForce Then tampon(0) = ""
                Dim f As Form = FormPourCode(NumFrm)
                If f IsNot Nothing AndAlso f Is My.Forms.FrmMdi.ActiveMdiChild AndAlso Val(f.Tag) = NumFrm AndAlso Not FlgForce Then
                    f.BringToFront()
                Else
                    AffichageFrmChild(NumFrm)
                End If
        End Select
    End Sub

    ' Bouton de la barre d'outils : même numéro que le menu.
    Public Sub appel_frm_outil(ByVal NumFrm As Short)
        appel_frm_menu(NumFrm, False)
    End Sub

    ' Affiche la fenêtre fille d'un numéro d'écran.
    Public Sub AffichageFrmChild(ByVal NumFrm As Short)
        Dim f As Form = FormPourCode(NumFrm)
        If f Is Nothing Then
            AjouteJournal("Ecran " & NumFrm & " sans fenêtre", True)
            sp_beep()
            Exit Sub
        End If
        Select Case NumFrm
            ' La création des variables depuis le menu : toutes les classes, aucune variable ni
            ' dossier pointés (frmdefvar1 lit sa demande dans tampon).
            Case 104 : tampon(0) = "def_var" : tampon(1) = "" : tampon(2) = ""
            Case 301 : frmdocument.NumClasseDoc = 13
            Case 302 : frmdocument.NumClasseDoc = 16
            Case 303 : frmdocument.NumClasseDoc = 14
        End Select
        zzzAffichageFrm(f, NumFrm, False)
    End Sub

End Module
