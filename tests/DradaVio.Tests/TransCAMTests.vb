' The TransCAM update (TransCAM.InstallTransCAM in TELTAREX mode, on the tcsoin.ini that FISImaj.ini
' names): the options form formop shows the paths of tcsoin.ini [general] and writes them back on
' OK; the restart it then offers goes to the shutdown stand-in, first in the PATH (env.sh).
<TestFixture>
Public Class TransCAMTests
    Private c As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c")
    Private ini As String
    Private WithEvents minuteur As New Timer With {.Interval = 200}
    Private lu, detail As String

    <SetUp>
    Public Sub Preparer()
        Dim dest As String = Path.Combine(c, "tcdest")
        If Directory.Exists(dest) Then Directory.Delete(dest, True)
        Directory.CreateDirectory(dest)
        ini = Path.Combine(dest, "tcsoin.ini")
        File.WriteAllText(Path.Combine(dest, "patient.mdb"), "")
        File.WriteAllText(ini, "[general]" & vbCrLf & "transcamini=transcam.ini" & vbCrLf &
                          "basefactu=C:\tcdest\sesam32.mdb" & vbCrLf & "basepatient=C:\tcdest\patient.mdb" & vbCrLf)
        argLogiciel = "TELTAREX"
        argDestinationDir = "C:\tcdest"
        argDestinationDirWithAntislash = "C:\tcdest\"
        tcIni = "C:\tcdest\tcsoin.ini"
        quick = False
        lu = Nothing
        minuteur.Start()
    End Sub

    <TearDown>
    Public Sub Nettoyer()
        minuteur.Stop()
        Global.DradaVio.My.MyProject.Forms.formop.Dispose()
    End Sub

    ' In formop's modal loop: note what it shows, change the detail base, then OK. A form still
    ' there after that (or in the restart test) is let go as accepted, so that a test fails instead
    ' of waiting.
    Private Sub minuteur_Tick(sender As Object, e As EventArgs) Handles minuteur.Tick
        Dim f As formop = Application.OpenForms.OfType(Of formop)().FirstOrDefault(Function(x) x.Visible)
        If f Is Nothing Then Exit Sub
        minuteur.Stop()
        If lu Is Nothing Then
            lu = f.Text1(1).Text
            f.Text1(5).Text = detail
            f.Command1.PerformClick()
        Else
            okformop = True
            f.Close()
        End If
        minuteur.Start()
    End Sub

    <Test>
    Public Sub LesOptionsViennentDeTcsoinEtYRetournent()
        detail = "C:\tcdest\detail.mdb"
        ' The one box is the restart question, let go with No.
        Using boites As New Boites()
            InstallTransCAM()
            Assert.AreEqual(1, boites.Inattendues)
        End Using
        Assert.AreEqual("C:\tcdest\sesam32.mdb", lu)
        Dim texte As String = File.ReadAllText(ini)
        StringAssert.Contains("basedetail=C:\tcdest\detail.mdb", texte)
    End Sub

    <Test>
    Public Sub LeRedemarrageEstSeulementNote()
        Dim note As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "shutdown.txt")
        File.Delete(note)
        lu = ""
        Using New Boites("Yes")
            InstallTransCAM()
        End Using
        Dim fin As Date = Now.AddSeconds(10)
        Do Until File.Exists(note) OrElse Now > fin
            Threading.Thread.Sleep(100)
        Loop
        StringAssert.EndsWith("shutdown /r /t 2" & vbLf, File.ReadAllText(note))
    End Sub
End Class
