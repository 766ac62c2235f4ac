' Holds the program-wide state that the other modules read: the `Parametres` screen and printer
' settings, mode flags, file paths and the date strings, which are built once at load and rebuilt
' by `MajDateEtHeureJour`. All ini access goes through `LectureFichierIni` and
' `EcritureFichierIni`, which send an empty or missing file name to `NomCompletAppIni`. Because of
' this, `NomCompletAppIni` has to be set before the first read without an explicit file.
' `RemplaceNull` turns DAO fields, `Nothing` and `DBNull` into plain values for the ini readers
' and the callers. The performance-counter wrappers scale their results by 1/10000, and
' `CalculTempsEnMs` relies on that shared scale.
Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Système : journal, dates du jour, fichiers ini (Teltarex.ini par défaut), paramètres d'écran,
''' drapeaux de mode et déclarations Windows (liées aux bibliothèques de remplacement).
''' </summary>
Module BasSysteme

    ' Constantes VB6 de couleur (OLE, BGR) et de touches que les écrans nomment encore.
    Public Const vbBlack As Integer = &H0, vbRed As Integer = &HFF, vbGreen As Integer = &HFF00, vbBlue As Integer = &HFF0000
    Public Const vbMagenta As Integer = &HFF00FF, vbWhite As Integer = &HFFFFFF
    Public Const vbKeyBack As Integer = 8, vbKeyInsert As Integer = 45, vbKeyDelete As Integer = 46

    ''' <summary>
    ''' Used by `Tempo` to pause 20 ms between message-loop passes.
    ''' </summary>
    Public Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' Kept private: the public `QueryPerformanceCounter` and `QueryPerformanceFrequency` below
    ''' wrap these two and turn the Long into a scaled Decimal.
    ''' </summary>
    Private Declare Function QueryPerformanceCounterNatif Lib "kernel32" Alias "QueryPerformanceCounter" (ByRef lpPerformanceCount As Long) As Integer
    Private Declare Function QueryPerformanceFrequencyNatif Lib "kernel32" Alias "QueryPerformanceFrequency" (ByRef lpFrequency As Long) As Integer
    Public Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function SetWindowPos Lib "user32" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer
    ' Paramètres et répertoire passés en texte, ou à 0 (pointeur nul).
    Public Declare Function ShellExecute Lib "shell32" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    Public Declare Function ShellExecute Lib "shell32" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As Integer, ByVal lpDirectory As Integer, ByVal nShowCmd As Integer) As Integer
    Public Const SW_NORMAL As Integer = 1
    Public Const SW_SHOWNORMAL As Integer = 1

    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure

    ''' <summary>
    ''' Filled by `BasBase.InitConst`: `k`, `K1` and `K2` set to 1, `Rapport` set to screen width
    ''' over height (1920 x 1080 gives about 1.778), and the MDI size set to the working area.
    ''' </summary>
    Public Structure TypeParametresEcran
        Public k As Double
        Public K1 As Double
        Public K2 As Double
        Public Rapport As Double
        Public MdiHeight As Double
        Public MdiWidth As Double
        Public NamePolice As String
        Public NamePoliceChasseFixe As String
        Public FlgForceQuartTiersPourTest As Boolean
    End Structure

    Public Structure TypeParametresImprimante
        Public NamePolice As String
        Public NamePoliceChasseFixe As String
    End Structure

    Public Structure TypeParametres
        Public Ecran As TypeParametresEcran
        Public Imprimante As TypeParametresImprimante
        Public KLoupe As Double
        Public FlgSurveillance As Boolean
        ' Le mode développement est celui de fonctionsCommunes.FlgDev (MainCommun).
        Public ReadOnly Property FlgDev As Boolean
            Get
                ' Computed on each read and not stored, so it always follows
                ' `fonctionsCommunes.FlgDev` and cannot be set here.
                Return Teleservices.fonctionsCommunes.FlgDev
            End Get
        End Property
    End Structure

    Public Parametres As TypeParametres

    Public flg_demo As Boolean
    Public flg_sherpa As Boolean
    Public flg_debug As Boolean
    Public FlgJournal As Boolean
    Public FlgControleDecomp As Boolean

    Public RepertoireLoocal As String
    ' Nothing tant que MainCommun n'a pas situé Teltarex.ini.
    Public NomCompletAppIni As String
    Public NomCompletControleIni As String
    Public NomCompletJournal As String

    ' Marge de tabulation des messages de frmreparation.
    Public s_tab1 As String

    ''' <summary>
    ''' These initializers run once when the module loads, so the strings stay frozen until
    ''' `MajDateEtHeureJour` runs; `age_calcul` uses `sDateJour` as its default reference date.
    ''' </summary>
    Public sDateJour As String = Format(Today, "dd/MM/yyyy")
    Public sDateJourHeure As String = Format(Now, "dd/MM/yyyy HH:mm:ss")
    Public sDateSysteme As String = sDateJour
    Public sDateJourDetail As String = Format(Now, "dddd d MMMM yyyy")

    ' Age en jours laissé par le dernier BasCalcul.age_calcul.
    Public nb_jours_age_patient As Integer

    Public Flg_Os_NT As Boolean = True

    Public ReadOnly Property NomMachine As String
        Get
            Return Environment.MachineName
        End Get
    End Property

    Public Sub MajDateEtHeureJour()
        ' `Now` is read once so that all four strings describe the same instant, even across
        ' midnight.
        Dim maintenant As Date = Now
        sDateJour = Format(maintenant, "dd/MM/yyyy")
        sDateJourHeure = Format(maintenant, "dd/MM/yyyy HH:mm:ss")
        sDateSysteme = sDateJour
        sDateJourDetail = Format(maintenant, "dddd d MMMM yyyy")
    End Sub

    ' Ajoute une ligne au journal (journal.txt du répertoire local) quand [init] journal est actif.
    Public Sub AjouteJournal(ByVal s As String, Optional ByVal FlgDate As Boolean = False)
        ' When the journal is off, nothing is written and no file is touched.
        If Not FlgJournal Then Exit Sub
        Dim fichier As String = NomCompletJournal
        ' VB string equality treats `Nothing` as "", so an unset `NomCompletJournal` also falls
        ' back; `RepertoireLoocal` is joined directly and must end with its separator.
        If fichier = "" Then fichier = RepertoireLoocal & "journal.txt"
        Try
            If FlgDate Then s = Format(Now, "dd/MM/yyyy HH:mm:ss") & " : " & s
            ' Any write failure is caught and dropped, so logging does not interrupt the caller.
            IO.File.AppendAllText(fichier, s & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AjouteJournalDebug(ByVal s As String)
        If flg_debug Then AjouteJournal(s, True)
    End Sub

    Public Function RemplaceNull(ByVal v As Object, Optional ByVal Defaut As Object = "") As Object
        ' Rs!champ donne le champ : c'est sa valeur qui compte.
        If TypeOf v Is DAO.Field Then v = CType(v, DAO.Field).Value
        If v Is Nothing OrElse IsDBNull(v) Then Return Defaut
        Return v
    End Function

    Private Function NomFichierIni(ByVal Fichier As Object) As String
        If Fichier Is Nothing OrElse CStr(Fichier) = "" Then Return NomCompletAppIni
        Return CStr(Fichier)
    End Function

    ' Sans défaut, une clé absente vaut "0" : ces appelants la comparent à 1 (activationDMP...).
    Public Function LectureFichierIni(ByVal Section As String, ByVal Cle As String, Optional ByVal Defaut As Object = Nothing, Optional ByVal Fichier As Object = Nothing) As String
        ' `n` is the number of characters copied into the buffer, so `Left` strips the padding;
        ' values longer than the buffer come back cut.
        Dim tampon As String = Space(2048)
        Dim n As Integer = Teleservices.declare32.GetPrivateProfileString(Section, Cle, CStr(RemplaceNull(Defaut, "0")), tampon, 2048, NomFichierIni(Fichier))
        Return Left(tampon, n)
    End Function

    ' Les booléens sont écrits 1 / 0, que GetPrivateProfileInt relit aussi.
    Public Function EcritureFichierIni(ByVal Valeur As Object, ByVal Section As String, ByVal Cle As String, Optional ByVal Fichier As Object = Nothing) As Integer
        Dim s As String
        If TypeOf Valeur Is Boolean Then
            s = If(Valeur, "1", "0")
        ElseIf TypeOf Valeur Is Single Or TypeOf Valeur Is Double Or TypeOf Valeur Is Decimal Then
            ' Point décimal, relu par Val dans LecIniVal.
            s = Trim(Str(Valeur))
        Else
            s = CStr(RemplaceNull(Valeur, ""))
        End If
        ' Returns the API result, which is zero when the write failed.
        Return Teleservices.declare32.WritePrivateProfileString(Section, Cle, s, NomFichierIni(Fichier))
    End Function

    Public Function LecIniString(ByVal Section As String, ByVal Cle As String, Optional ByVal Defaut As Object = "", Optional ByVal Fichier As Object = Nothing) As String
        ' With its "" default, an absent key gives "" here instead of the "0" that
        ' `LectureFichierIni` uses when there is no default.
        Return LectureFichierIni(Section, Cle, RemplaceNull(Defaut, ""), Fichier)
    End Function

    Public Function LecIniVal(ByVal Section As String, ByVal Cle As String, Optional ByVal Defaut As Object = 0, Optional ByVal Fichier As Object = Nothing) As Double
        ' `Val` reads the leading number only: "12abc" gives 12, text with no number gives 0, and
        ' an absent key gives the default.
        Return Val(LectureFichierIni(Section, Cle, RemplaceNull(Defaut, 0), Fichier))
    End Function

    ' Vrai pour 1, -1, True ou Vrai ; le défaut sert quand la clé manque. Le dernier argument,
    ' toujours omis, est gardé pour les appels de frmreparation.
    Public Function LecIniBool(ByVal Section As String, ByVal Cle As String, Optional ByVal Defaut As Object = False, Optional ByVal Fichier As Object = Nothing, Optional ByVal Reserve As Object = Nothing) As Boolean
        ' Passing "" as the default makes an absent key and an empty value both count as missing.
        Dim s As String = Trim(LectureFichierIni(Section, Cle, "", Fichier))
        If s = "" Then
            If Defaut Is Nothing OrElse IsDBNull(Defaut) OrElse CStr(Defaut) = "" Then Return False
            Return CBool(Defaut)
        End If
        ' `Option Compare Text` makes this case-insensitive, so "true" and "VRAI" also match; "-1"
        ' gives True through `Val`, while "oui" gives False.
        If s = "True" Or s = "Vrai" Then Return True
        Return Val(s) <> 0
    End Function

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ' Attente en millisecondes, la fenêtre restant à jour.
    Public Sub Tempo(ByVal ms As Integer)
        ' Waits are measured with `Now` and checked every 20 ms, so a 50 ms request lasts about 60
        ' ms and zero or a negative value returns at once. `DoEvents` lets other events run during
        ' the wait, so handlers may run again.
        Dim fin As Date = Now.AddMilliseconds(ms)
        Do While Now < fin
            Application.DoEvents()
            Sleep(20)
        Loop
    End Sub

    ' 0 : curseur normal, sinon sablier.
    Public Sub wait(ByVal FlgAttente As Short)
        Cursor.Current = If(FlgAttente = 0, Cursors.Default, Cursors.WaitCursor)
    End Sub

    ' Compteurs rendus comme le Currency de VB6 (valeur / 10000), dans les Decimal des appelants.
    Public Function QueryPerformanceCounter(ByRef lpPerformanceCount As Decimal) As Integer
        Dim n As Long
        QueryPerformanceCounter = QueryPerformanceCounterNatif(n)
        ' A raw count of 12,345,678 becomes 1234.5678; `QueryPerformanceFrequency` applies the
        ' same scale.
        lpPerformanceCount = n / 10000D
    End Function

    Public Function QueryPerformanceFrequency(ByRef lpFrequency As Decimal) As Integer
        Dim n As Long
        QueryPerformanceFrequency = QueryPerformanceFrequencyNatif(n)
        lpFrequency = n / 10000D
    End Function

    ' Durée en ms d'un écart de deux QueryPerformanceCounter.
    Public Function CalculTempsEnMs(ByVal Ecart As Decimal) As Integer
        Dim frequence As Decimal
        QueryPerformanceFrequency(frequence)
        If frequence = 0 Then Return 0
        ' The 1/10000 scale cancels between the gap and the frequency. With 10,000,000 ticks per
        ' second (1000 scaled), a gap of 500 scaled gives 500 ms.
        Return CInt(Ecart * 1000 / frequence)
    End Function

    Public Function GetCursorPos(ByRef lpPoint As POINTAPI) As Integer
        lpPoint.x = Cursor.Position.X
        lpPoint.y = Cursor.Position.Y
        ' Returns 1 after filling the point from `Cursor.Position`.
        Return 1
    End Function

    Public Sub sp_beep()
        Beep()
    End Sub

    Public Function min(ByVal a As Double, ByVal b As Double) As Double
        Return If(a < b, a, b)
    End Function

    Public Function max(ByVal a As Double, ByVal b As Double) As Double
        Return If(a > b, a, b)
    End Function

    ' Texte d'un commentaire HTML : sauts de ligne gardés, balises retirées, entités décodées.
    Public Function conv_html(ByVal s As String) As String
        If s Is Nothing Then Return ""
        ' The line-break tags are turned into CRLF before all tags are stripped; in the other
        ' order, "a<br/>b" would lose its break and become "ab".
        s = Text.RegularExpressions.Regex.Replace(s, "<\s*(br|/p|/li)\s*/?>", vbCrLf, Text.RegularExpressions.RegexOptions.IgnoreCase)
        s = Text.RegularExpressions.Regex.Replace(s, "<[^>]*>", "")
        ' Decoding comes last, so "&lt;b&gt;" ends up as literal text instead of being removed as
        ' a tag.
        Return Net.WebUtility.HtmlDecode(s)
    End Function

    ' Contrôle aller-retour d'un codage : vrai si les deux textes sont égaux, sinon StopDev.
    Public Function stopdevDifferenceString(ByVal sLu As String, ByVal sRecode As String) As Boolean
        ' Under `Option Compare Text`, two texts that differ only in case count as equal here.
        If sLu = sRecode Then Return True
        Teleservices.fonctionsCommunes.StopDev("Différence de codage :" & vbCrLf & sLu & vbCrLf & sRecode)
        Return False
    End Function

    Public Function DetailsSystemeInfo() As String
        Dim s As String = ""
        s &= "Système : " & Environment.OSVersion.VersionString & vbCrLf
        s &= "Machine : " & Environment.MachineName & "   Utilisateur : " & Environment.UserName & vbCrLf
        s &= "Framework : " & Environment.Version.ToString() & vbCrLf
        s &= "Ecran : " & Screen.PrimaryScreen.Bounds.Width & " x " & Screen.PrimaryScreen.Bounds.Height & vbCrLf
        ' Integer division gives whole megabytes: 157,286,400 bytes shows as 150 Mo.
        s &= "Mémoire utilisée : " & (Environment.WorkingSet \ 1048576) & " Mo" & vbCrLf
        s &= "Programme : " & My.Application.Info.DirectoryPath & vbCrLf
        s &= "Répertoire local : " & RepertoireLoocal & vbCrLf
        s &= "Répertoire serveur : " & BasCommun.RepertoireServeur & vbCrLf
        s &= "Fichier ini : " & NomCompletAppIni & vbCrLf
        Return s
    End Function

End Module
