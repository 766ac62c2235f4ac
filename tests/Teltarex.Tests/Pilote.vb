Option Strict Off

''' <summary>
''' Fait, dans le domaine du programme, ce que ferait l'utilisateur : lance Sub Main sur son propre
''' fil de fenêtres, répond aux messages par leur premier bouton (Oui, OK) et au choix de la démonstration
''' (Prescripteur), donne le code « Démo » du médecin 100 à la connexion, et s'arrête quand
''' l'accueil est la fenêtre active.
''' </summary>
Public Class Pilote
    Inherits MarshalByRefObject

    Private ReadOnly notes As New Text.StringBuilder
    Private fini As Boolean
    Private finMain As Boolean
    Private occupe As Boolean
    Private codeDonne As Boolean
    Private nbMessages As Integer
    Private nbErreurs As Integer
    ' Les boutons dont le clic tourne encore (une fenêtre modale ouverte par ce clic).
    Private ReadOnly enCours As New HashSet(Of Control)

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ' geste : ce que la minuterie fait d'abord à chaque tour ; il rend True quand il a agi, et le
    ' tour s'arrête là.
    Public Sub Lancer(Optional ByVal geste As Func(Of Boolean) = Nothing)
        Dim fil As New Thread(Sub() Executer(geste)) With {.IsBackground = True}
        fil.SetApartmentState(ApartmentState.STA)
        fil.Start()
    End Sub

    Public Function Termine() As Boolean
        Return fini
    End Function

    ' Les clics qui ont levé une exception (chacune est dans le journal).
    Public Function Erreurs() As Integer
        Return nbErreurs
    End Function

    ' Sub Main a rendu la main (ou a échoué) : plus rien ne viendra.
    Public Function Arrete() As Boolean
        Return finMain
    End Function

    Public Function Journal() As String
        SyncLock notes
            Return notes.ToString()
        End SyncLock
    End Function

    Private Sub Noter(ByVal s As String)
        SyncLock notes
            notes.AppendLine(s)
        End SyncLock
    End Sub

    ' Valeur d'une variable d'un module de Teltarex ("Medecin.NumMedecin" : champ d'un champ).
    Public Function Valeur(ByVal NomModule As String, ByVal Nom As String) As String
        Dim v As Object = Nothing
        Dim t As Type = Programme().GetType("Teltarex." & NomModule, True, True)
        For Each partie As String In Nom.Split("."c)
            Dim f As FieldInfo = t.GetField(partie, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            v = f.GetValue(v)
            t = f.FieldType
        Next
        Return CStr(v)
    End Function

    Public Function FenetreActive() As String
        Dim mdi As Form = Fenetre("FrmMdi")
        If mdi Is Nothing OrElse mdi.ActiveMdiChild Is Nothing Then Return ""
        Return mdi.ActiveMdiChild.Name
    End Function

    Public Function MenusVisibles() As String
        Dim mdi As Object = Fenetre("FrmMdi")
        Dim l As New List(Of String)
        For Each m As ToolStripItem In mdi.MainMenu1.Items
            If m.Available Then l.Add(m.Name)
        Next
        Return String.Join(" ", l)
    End Function

    ' Le programme lancé (Teltarex, ou un autre nom des mêmes sources) et l'écran où son démarrage
    ' s'arrête.
    Private nomProgramme As String = "Teltarex"
    Private ecranFinal As String = "frmmenu"

    Private Function Programme() As Assembly
        Return Assembly.Load(nomProgramme)
    End Function

    ' Le fil du programme peut ouvrir une fenêtre pendant qu'on parcourt la liste : on la relit alors.
    Private Shared Function Fenetre(ByVal nom As String) As Form
        Do
            Try
                For Each f As Form In Application.OpenForms
                    If String.Compare(f.Name, nom, True) = 0 Then Return f
                Next
                Return Nothing
            Catch ex As InvalidOperationException
            End Try
        Loop
    End Function

    ' Le dossier d'un patient fait à l'écran depuis l'accueil, puis retrouvé par son nom.
    Private etape As Integer
    Private patientNom, patientPrenom, patientNaissance As String
    Private patientMasculin As Boolean
    Private numCree, numRetrouve As Integer
    Private listeTrouvee, nomAffiche As String

    ''' <summary>
    ''' Depuis l'accueil : bouton Patient, « Nouveau patient », l'état civil saisi et enregistré ;
    ''' puis « Rechercher », le début du nom tapé, le patient choisi dans la liste.
    ''' </summary>
    Public Sub CreerPuisRetrouverPatient(ByVal nom As String, ByVal prenom As String, ByVal naissance As String, Optional ByVal masculin As Boolean = False)
        patientNom = nom : patientPrenom = prenom : patientNaissance = naissance : patientMasculin = masculin
        etape = 1
    End Sub

    Public Function PatientFait() As Boolean
        Return etape = 9
    End Function

    ' « numéro créé|numéro retrouvé|lignes de la liste|nom affiché à la réouverture »
    Public Function PatientResultat() As String
        Return numCree & "|" & numRetrouve & "|" & listeTrouvee & "|" & nomAffiche
    End Function

    Private Shared Function Champ(ByVal f As Form, ByVal nom As String) As Control
        Return f.Controls.Find(nom, True)(0)
    End Function

    Private Shared Sub TousLesBoutons(ByVal parent As Control, ByVal liste As List(Of Control))
        For Each c As Control In parent.Controls
            If TypeOf c Is Button And c.Visible Then liste.Add(c)
            TousLesBoutons(c, liste)
        Next
    End Sub

    Private Shared Function Ouverte(ByVal nom As String) As Form
        Dim f As Form = Fenetre(nom)
        If f IsNot Nothing AndAlso f.Visible Then Return f
        Return Nothing
    End Function

    Private Sub EtapePatient()
        Dim r As Form = Ouverte("frmRPatient")
        Dim p As Form = Ouverte("frmfpatient")
        Select Case etape
            Case 1
                Noter("Accueil : bouton Patient")
                Cliquer(Fenetre("frmmenu").Controls.Find("_Bouton_0", True))
                etape = 2
            Case 2
                If r Is Nothing Then Exit Sub
                Noter("Recherche : nouveau patient")
                Cliquer({Champ(r, "nouveau")})
                etape = 3
            Case 3
                If p Is Nothing OrElse r IsNot Nothing Then Exit Sub
                Dim n As Integer = CObj(p).n_data
                If n <= 1 Then Exit Sub
                numCree = n
                Champ(p, "nom").Text = patientNom
                Champ(p, "prenom").Text = patientPrenom
                Champ(p, "date_nais").Text = patientNaissance
                CType(Champ(p, If(patientMasculin, "_sexe_0", "_sexe_1")), RadioButton).Checked = True
                Noter("Etat civil du dossier " & n & " : enregistrer")
                Cliquer({Champ(p, "enregistre")})
                etape = 4
            Case 4
                If p Is Nothing OrElse Champ(p, "enregistre").Enabled OrElse enCours.Count > 0 Then Exit Sub
                Noter("Etat civil : rechercher")
                Cliquer({Champ(p, "rechercher")})
                etape = 5
            Case 5
                If r Is Nothing Then Exit Sub
                Champ(r, "tnom").Text = Left(patientNom, 4)
                Dim lnom As ListBox = Champ(r, "lnom")
                Dim l As New List(Of String)
                For Each o As Object In lnom.Items
                    l.Add(lnom.GetItemText(o))
                Next
                listeTrouvee = String.Join(" / ", l)
                Noter("Recherche « " & Left(patientNom, 4) & " » : " & listeTrouvee)
                For i As Integer = 0 To lnom.Items.Count - 1
                    ' Le dossier du même nom et prénom gardé, s'il est déjà pris.
                    If lnom.GetItemText(lnom.Items(i)).StartsWith(patientNom & " ") AndAlso Not lnom.GetItemText(lnom.SelectedItem).StartsWith(patientNom & " " & patientPrenom & " ", StringComparison.OrdinalIgnoreCase) Then lnom.SelectedIndex = i
                Next
                Cliquer({Champ(r, "ok")})
                etape = 6
            Case 6
                If r IsNot Nothing OrElse p Is Nothing OrElse enCours.Count > 0 Then Exit Sub
                numRetrouve = CObj(p).n_data
                nomAffiche = Champ(p, "nom").Text & " " & Champ(p, "prenom").Text & " " & Champ(p, "date_nais").Text
                Noter("Dossier rouvert : " & numRetrouve & " " & nomAffiche)
                etape = 9
        End Select
    End Sub

    Private Sub Executer(ByVal geste As Func(Of Boolean))
        Dim minuterie As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler minuterie.Tick, Sub(s, e)
                                       If geste Is Nothing OrElse Not geste() Then Regarder(s, e)
                                   End Sub
        minuterie.Start()
        Try
            Programme().GetType("Teltarex.Demarrage", True).GetMethod("Main").Invoke(Nothing, Nothing)
        Catch ex As Exception
            Noter("Sub Main : " & ex.ToString())
        End Try
        finMain = True
    End Sub

    Private Sub Regarder(ByVal sender As Object, ByVal e As EventArgs)
        If occupe Or (fini And etape = 0) Then Exit Sub
        occupe = True
        Try
            Dim fenetres As New List(Of Form)
            For Each f As Form In Application.OpenForms
                fenetres.Add(f)
            Next
            ' Les fenêtres modales d'abord (messages, choix de la démonstration), puis la connexion.
            For Each f As Form In fenetres
                If f.GetType().Name = "MessageBoxForm" Then
                    Noter("Message « " & f.Text & " » : " & CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                    If Cliquer(f.Controls) Then nbMessages += 1
                    ' Des messages sans fin : le démarrage ne mène nulle part.
                    If nbMessages > 40 Then finMain = True
                    Exit Sub
                ElseIf f.Name = "frmdialog" Then
                    Noter("Choix : " & f.Text)
                    Cliquer(f.Controls.Find("_choix_1", True))
                    Exit Sub
                ElseIf f.Name = "ChoixRegion" Then
                    ' La région du cabinet (celle de tcsoin.ini).
                    If f.Controls.Find("Text1", True)(0).Text = "" Then f.Controls.Find("Text1", True)(0).Text = "11"
                    Noter("Région : 11")
                    Cliquer(f.Controls.Find("Command1", True))
                    Exit Sub
                ElseIf Not fini And f.Modal And f.Visible And f.Name <> "frmInfofond" Then
                    ' Les autres choix du premier démarrage : le premier bouton, à gauche.
                    Dim boutons As New List(Of Control)
                    TousLesBoutons(f, boutons)
                    boutons.Sort(Function(x, y) x.Left.CompareTo(y.Left))
                    Noter("Choix « " & f.Text & " » : " & If(boutons.Count > 0, boutons(0).Text, ""))
                    Cliquer(boutons)
                    Exit Sub
                End If
            Next
            If fini Then
                EtapePatient()
                Exit Sub
            End If
            For Each f As Form In fenetres
                If f.Name = "frmInfofond" Then
                    Dim okay As Button = f.Controls.Find("okay", True)(0)
                    Dim okay1 As Button = f.Controls.Find("okay1", True)(0)
                    Dim code As Control = f.Controls.Find("T_code", True)(0)
                    If okay.Visible And okay.Enabled Then
                        Cliquer({okay})
                    ElseIf code.Visible And Not codeDonne Then
                        codeDonne = True
                        code.Text = "Démo"
                    ElseIf okay1.Visible And okay1.Enabled Then
                        Cliquer({okay1})
                    End If
                    Exit Sub
                End If
            Next
            If FenetreActive() = ecranFinal Then fini = True
        Catch ex As Exception
            Noter("Pilote : " & ex.ToString())
        Finally
            occupe = False
        End Try
    End Sub

    ' Un clic sur le premier bouton de la liste (celui d'un message : Oui ou OK), posté sur le fil
    ' des fenêtres : le clic qui ouvre une fenêtre modale ne bloque pas la minuterie, et un bouton
    ' dont le clic tourne encore n'est pas cliqué à nouveau.
    Private Function Cliquer(ByVal controles As IEnumerable) As Boolean
        For Each c As Control In controles
            If TypeOf c Is Button Then
                If enCours.Contains(c) Then Return False
                enCours.Add(c)
                c.BeginInvoke(New MethodInvoker(
                    Sub()
                        Try
                            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
                        Catch ex As Exception
                            Noter("Clic sur " & c.Name & " : " & ex.ToString())
                            ' Le même échec à chaque clic : le programme n'ira pas plus loin.
                            nbErreurs += 1
                            If nbErreurs >= 3 Then finMain = True
                        Finally
                            enCours.Remove(c)
                        End Try
                    End Sub))
                Return True
            End If
        Next
        Return False
    End Function

    ' Les programmes lancés par JusquALAccueil, que la fin des tests arrête.
    Friend Shared ReadOnly Lances As New List(Of Pilote)

    ' Le programme quitte son fil de fenêtres (sinon Mono ne sort pas à la fin des tests).
    Public Sub QuitterLeFil()
        Dim mdi As Form = Fenetre("FrmMdi")
        If mdi Is Nothing OrElse mdi.IsDisposed Then Exit Sub
        mdi.BeginInvoke(New MethodInvoker(Sub() Application.ExitThread()))
        Dim limite As Date = Now.AddSeconds(20)
        Do Until finMain Or Now > limite
            Thread.Sleep(200)
        Loop
    End Sub

    ' Teltarex démarré sur un C:\teltarex neuf, la connexion de démonstration faite sans erreur ;
    ' medecin : le médecin de la session précédente (Teltarex.ini), que la connexion ouvre ;
    ' auLecteurSimule : la case du lecteur simulé cochée au choix de la démonstration ; parPSC :
    ' l'identification par Pro Santé Connect à l'écran du code de la carte (LancerParPSC) ;
    ' parametrage : le programme Paramétrage, jusqu'à son écran des paramètres.
    Public Shared Function JusquALAccueil(Optional ByVal medecin As Integer = 0, Optional ByVal auLecteurSimule As Boolean = False, Optional ByVal parPSC As Boolean = False, Optional ByVal parametrage As Boolean = False) As Pilote
        Dim install As String = Dossier()
        Installer(install)
        Dim ini As String = Path.Combine(install, "Teltarex.ini")
        If medecin > 0 Then File.WriteAllText(ini, File.ReadAllText(ini).Replace("num_medecin=100", "num_medecin=" & medecin))
        ' Le .config du programme : les adresses des services y mènent aux remplaçants de cette machine.
        Dim domaine As AppDomain = AppDomain.CreateDomain("Teltarex", Nothing, New AppDomainSetup With {.ApplicationBase = install, .ConfigurationFile = Path.Combine(install, "Teltarex.exe.config")})
        Dim p As Pilote = CType(domaine.CreateInstanceFromAndUnwrap(GetType(Pilote).Assembly.Location, GetType(Pilote).FullName), Pilote)
        If auLecteurSimule Then p.LancerAuLecteurSimule() Else If parPSC Then p.LancerParPSC() Else If parametrage Then p.LancerLeParametrage() Else p.Lancer()
        Lances.Add(p)
        Dim limite As Date = Now.AddMinutes(4)
        Do Until p.Termine() Or p.Arrete() Or Now > limite
            Thread.Sleep(250)
        Loop
        Assert.That(p.Termine(), [Is].True, "l'accueil n'est pas venu :" & vbLf & p.Journal())
        Assert.That(p.Erreurs(), [Is].EqualTo(0), p.Journal())
        Return p
    End Function

    ' C:\teltarex
    Public Shared Function Dossier() As String
        Dim racine As String = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT")
        Assert.That(racine, [Is].Not.Null.And.Not.Empty, "WIN_DRIVE_ROOT")
        Return Path.Combine(racine, "c", "teltarex")
    End Function


    ' Le dossier C:\teltarex d'un premier démarrage (start.sh) : programmes, Teltarex.ini,
    ' tcsoin.ini, les modèles etalon\ et altybase\ avec les bases de travail copiées des modèles.
    ' Les programmes des tests d'avant quittent d'abord : ils tiennent encore ce dossier.
    Public Shared Sub Installer(ByVal install As String)
        For Each p As Pilote In Lances
            p.QuitterLeFil()
        Next
        Dim depot As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(Pilote).Assembly.Location), "..", "..", "..", ".."))
        Dim donnees As String = Path.Combine(depot, "001_Teltarex", "data", "bin")
        Dim programmes As String = Path.GetDirectoryName(Directory.GetFiles(Path.Combine(depot, "001_Teltarex", "src", "bin"), "Teltarex.exe", SearchOption.AllDirectories)(0))
        If Directory.Exists(install) Then Directory.Delete(install, True)
        Copier(donnees, install)
        For Each b As String In {"basecom", "basepat", "baseconsult", "basedocu", "basevar", "baseloc"}
            File.Copy(Path.Combine(install, "etalon", b & ".mdb"), Path.Combine(install, "altybase", b & ".mdb"))
        Next
        Copier(programmes, install)
        ' La bibliothèque Sesam Vitale lit fisisv32.ini près du programme lancé, ici le lanceur des
        ' tests, sinon l'y recopie de C:\Windows : il y est mis, et la copie d'un passage précédent
        ' ôtée. Elle prend pour tcsoin.ini la ligne de commande (celle du lanceur) : ses bases sont
        ' alors à leur place par défaut, C:\transcam\bd\ et bd\ près du programme.
        Dim c As String = Path.GetDirectoryName(install)
        Directory.CreateDirectory(Path.Combine(c, "Windows"))
        File.Copy(Path.Combine(donnees, "fisisv32.ini"), Path.Combine(c, "Windows", "fisisv32.ini"), True)
        File.Delete(Path.Combine(Application.StartupPath, "fisisv32.ini"))
        Directory.CreateDirectory(Path.Combine(c, "transcam", "bd"))
        File.Copy(Path.Combine(donnees, "altybase", "sesam32.mdb"), Path.Combine(c, "transcam", "bd", "sesam32.mdb"), True)
        ' La base CCAM, au défaut de sa bibliothèque (bd\ près d'elle) : Mono la charge parfois d'abord
        ' pour le Pilote, dans le dossier des tests.
        For Each d As String In {install, Path.GetDirectoryName(GetType(Pilote).Assembly.Location)}
            Directory.CreateDirectory(Path.Combine(d, "bd"))
            File.Copy(Path.Combine(donnees, "altybase", "CCAM.mdb"), Path.Combine(d, "bd", "CCAM.mdb"), True)
        Next
    End Sub

    Private Shared Sub Copier(ByVal source As String, ByVal destination As String)
        Directory.CreateDirectory(destination)
        For Each f As String In Directory.GetFiles(source)
            File.Copy(f, Path.Combine(destination, Path.GetFileName(f)), True)
            File.SetLastWriteTime(Path.Combine(destination, Path.GetFileName(f)), File.GetLastWriteTime(f))
        Next
        For Each d As String In Directory.GetDirectories(source)
            Copier(d, Path.Combine(destination, Path.GetFileName(d)))
        Next
    End Sub

End Class

' À la fin des tests, chaque programme lancé quitte son fil de fenêtres.
<SetUpFixture>
Public Class FinDesProgrammes
    <OneTimeTearDown>
    Public Sub Arreter()
        For Each p As Pilote In Pilote.Lances
            p.QuitterLeFil()
        Next
    End Sub
End Class
