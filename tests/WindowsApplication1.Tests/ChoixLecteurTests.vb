' 006's job: the user shows the serial ports, picks one and clicks "Utiliser ce lecteur"; the
' application INI and galss.ini (in the Windows folder) then name that reader. The ports are the
' machine's own (WMI stand-in), and PC/SC goes to pcscd, which must be running.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ChoixLecteurTests
    Private ReadOnly appIni As String = "C:\FISI\valdelia.ini"
    Private ReadOnly galss As String = "C:\Windows\galss.ini"
    Private dialogues As New List(Of String)
    Private WithEvents minuterie As New Timer With {.Interval = 300}

    <SetUp>
    Public Sub Preparer()
        Directory.CreateDirectory("C:\FISI")
        Directory.CreateDirectory("C:\Windows")
        File.WriteAllText(appIni, "[general]" & vbCrLf & "lecteurId=ancien" & vbCrLf)
        dialogues.Clear()
        minuterie.Start()
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        minuterie.Stop()
        File.Delete(appIni)
        File.Delete(galss)
    End Sub

    ' A message box (an unreachable pcscd, a galss.ini refused) is noted and closed.
    Private Sub minuterie_Tick(sender As Object, e As EventArgs) Handles minuterie.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf f Is WindowsApplication1.frmChoixLecteur Then Continue For
            dialogues.Add(String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
            f.Close()
        Next
    End Sub

    ' A channel: its protocol, the Index key (its serial port), other keys and its LADs' names.
    Private Function Canal(ByVal n As Integer, ByVal protocole As Integer, ByVal cles As String, ByVal ParamArray lads() As String) As String
        Dim s As String = "[CANAL" & n & "]" & vbCrLf & "Protocole=" & protocole & vbCrLf & "Index=" & (10 + n) & vbCrLf & "NbPAD=1" & vbCrLf & cles
        s &= "[CANAL" & n & ".PAD1]" & vbCrLf & "NbLAD=" & lads.Length & vbCrLf
        For j As Integer = 1 To lads.Length
            s &= "[CANAL" & n & ".PAD1.LAD" & j & "]" & vbCrLf & "NomLAD=" & lads(j - 1) & vbCrLf
        Next
        Return s
    End Function

    Private Sub EcrireGalss(ByVal ParamArray canaux() As String)
        File.WriteAllText(galss, "[CONFIG]" & vbCrLf & "NbCanaux=" & canaux.Length & vbCrLf & "[PROTOCOLE1]" & vbCrLf & "NomLib=PSS" & vbCrLf &
                          "[PROTOCOLE2]" & vbCrLf & "NomLib=PCSC" & vbCrLf & String.Concat(canaux))
    End Sub

    ' Shows the serial ports, selects the first, clicks "Utiliser ce lecteur"; gives its port. The
    ' resource names are the defaults (CPS, Log_SV): Load reads them from the command line's INI.
    Private Function ChoisirPremierPort() As String
        Dim f As New WindowsApplication1.frmChoixLecteur()
        f.Show()
        Application.DoEvents()
        ' The program takes the INI from its command line (here NUnit's): it is given directly.
        GetType(WindowsApplication1.frmChoixLecteur).GetField("filenameIni", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, appIni)
        CType(f.Controls.Find("serialCb", True)(0), CheckBox).Checked = True
        Application.DoEvents()
        Dim liste As ListView = CType(f.Controls.Find("ListView2", True)(0), ListView)
        Assert.That(liste.Items.Count, [Is].GreaterThan(0), "no serial port listed on this machine")
        liste.Items(0).Selected = True
        Dim port As String = liste.Items(0).SubItems(2).Text
        CType(f.Controls.Find("Utiliser", True)(0), Button).PerformClick()
        Application.DoEvents()
        Assert.That(f.IsDisposed, "the window closes")
        Assert.That(dialogues, [Is].Empty, "a message box opened: pcscd not running, or galss.ini refused")
        Return port
    End Function

    Private Function Lire(ByVal fichier As String, ByVal section As String, ByVal cle As String) As String
        Dim dans As Boolean = False
        For Each ligne As String In File.ReadAllLines(fichier)
            If ligne.StartsWith("[") Then dans = String.Equals(ligne, "[" & section & "]", StringComparison.OrdinalIgnoreCase) : Continue For
            If dans AndAlso ligne.StartsWith(cle & "=", StringComparison.OrdinalIgnoreCase) Then Return ligne.Substring(cle.Length + 1)
        Next
        Return Nothing
    End Function

    <Test>
    Public Sub LePortChoisiDevientLeCanalCpsEtVitale()
        EcrireGalss(Canal(1, 1, "", "Autre"), Canal(2, 1, "", "CPS", "Log_SV"))
        Dim port As String = ChoisirPremierPort()
        Assert.That(Lire(appIni, "general", "lecteurId"), [Is].EqualTo(""))
        Assert.That(Lire(appIni, "general", "resCPS"), [Is].EqualTo("CPS2"))
        Assert.That(Lire(appIni, "general", "resvitale"), [Is].EqualTo("Log_SV2"))
        Assert.That(Lire(galss, "CANAL2", "Index"), [Is].EqualTo(port))
        Assert.That(Lire(galss, "CANAL1", "Index"), [Is].EqualTo("11"))
    End Sub

    <Test>
    Public Sub UnCanalVitaleSeulGardeSonPort()
        ' The CPS on a PC/SC reader named CPS (channel 1), the Vitale on a serial channel (2).
        EcrireGalss(Canal(1, 2, "Caracteristiques=CPS 0 0" & vbCrLf, "X"), Canal(2, 1, "", "Log_SV"))
        ChoisirPremierPort()
        Assert.That(Lire(appIni, "general", "resCPS"), [Is].EqualTo("CPS2"))
        Assert.That(Lire(galss, "CANAL1", "Index"), [Is].EqualTo("11"))
        Assert.That(Lire(galss, "CANAL2", "Index"), [Is].EqualTo("12"))
    End Sub

    <Test>
    Public Sub AnnulerFermeSansRienEcrire()
        EcrireGalss(Canal(1, 1, "", "CPS", "Log_SV"))
        Dim f As New WindowsApplication1.frmChoixLecteur()
        f.Show()
        Application.DoEvents()
        CType(f.Controls.Find("AnnulerBt", True)(0), Button).PerformClick()
        Application.DoEvents()
        Assert.That(f.IsDisposed, "the window closes")
        Assert.That(Lire(appIni, "general", "lecteurId"), [Is].EqualTo("ancien"))
    End Sub
End Class
