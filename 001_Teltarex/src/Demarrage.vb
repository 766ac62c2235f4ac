Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Démarrage des sept programmes faits des mêmes sources (NomExe, lu par MainCommun dans le nom
''' de l'assemblage) : Teltarex, Compta et Comptabilite, Paramétrage, Sauve Recup, Réparation Base
''' et Maj Pgm.
''' </summary>
Module Demarrage

    <STAThread()> Public Sub Main()

        Application.EnableVisualStyles()

        ' Bases, Teltarex.ini, version ; Maj Pgm y fait sa copie des fichiers de nouveau\ et s'arrête.
        MainCommun()
        If NomExe = NomExeMaj Then Exit Sub

        ' La bibliothèque Sesam Vitale, avec l'interface que Teltarex lui donne.
        If ZenveLio.interface_entree_generale_librairie.initialiser_librairie(New Interface_pour_library_transCAM_entree, "", "TELTAREX") Then
            interface_generale_TransCAM.initialiserLibrairieTransCAMPourTeltarex()
        End If
        ' Le dossier patient, pour les téléservices (traces INS, DMP).
        Structures_publiques_services.teleservices_dossier_patient = New Interface_pour_teleservices_dossier_patient

        FrmMdi.Show()

        Select Case NomExe
            Case NomExeSauve
                AffichageFrm(frmsauve)
            Case NomExeReparation
                AffichageFrm(frmreparation)
            Case Else
                ' Connexion : le médecin et son code ; frmInfofond se ferme quand elle est faite.
                Dim connexion As New frmInfofond
                connexion.Show()
                connexion.factivate()
                Do While Not connexion.IsDisposed
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop

                If NomExe <> NomExeParametre Then
                    init_generale_teltarex()
                    ' Le DMP, sur la base des patients : sa base et l'accès des téléservices aux
                    ' statuts d'identité (InitPatient les lit). Un échec est journalisé.
                    Try
                        DMP.dmpInterface.InitialiserDMP(NomCompletAppIni, False, db_pat, NomCompletBaseDMP)
                    Catch ex As Exception
                        ZenveLio.interface_entree_generale_librairie.Log(ex.Message & vbCrLf & ex.StackTrace)
                    End Try
                End If
                ' Les menus et la barre d'outils d'après la version du médecin connecté.
                FrmMdi.creation_menus()
                FrmMdi.init_menu()
                Select Case NomExe
                    Case NomExeParametre
                        AffichageFrmChild(101)
                    Case NomExeCompta, NomExeComptaDotnet
                        AffichageFrmChild(400)
                    Case Else
                        ' L'accueil (niveau 0 des menus).
                        AffichageFrmChild(98)
                End Select
        End Select

        Application.Run(FrmMdi)

    End Sub

End Module
