Imports System.Windows.Forms

' 010's job: a card payment through FISI_CB on the terminal control, here its stand-in, which
' answers unpaid unless the test's own call sets it to accept. The terminal is configured (link,
' printer, modem chosen once), so AscomCB_Demarrer opens the session without a setup dialog.
<TestFixture>
Public Class PaiementTests
    Private Const Appli As String = "TCAscCB.Tests"
    Private f As Form
    Private terminal As Object

    <SetUp>
    Public Sub Demarrer()
        Dim windows As String = Path.Combine(Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT"), "c", "windows")
        Directory.CreateDirectory(windows)
        File.WriteAllText(Path.Combine(windows, "BrasaVel.ini"), "[" & Appli & "]" & vbCrLf & "Liaison=Log_SV" & vbCrLf & "Imprimante=PDF" & vbCrLf & "Modem=Modem" & vbCrLf)
        f = New Form()
        terminal = New BrasaVelOcx.BrasaVel()
        Assert.That(AscomCB_Demarrer(f, terminal, Appli), Iz.True)
    End Sub

    <TearDown>
    Public Sub Arreter()
        AscomCB_Arreter(terminal)
        Assert.That(terminal.IsStartSession, Iz.False)
        f.Dispose()
    End Sub

    <Test>
    Public Sub PaymentComesBackRefusedWithTheTerminalsMessage()
        AscomCB_Payer(f, terminal, 25.5, ACBS_DEV_EURO)
        Assert.That(terminal.GetLastError, Iz.EqualTo(ACBS_ERR_TRANSACTION))
        StringAssert.Contains("refusé", terminal.GetErrorMessage(terminal.GetLastError))
    End Sub

    <Test>
    Public Sub PaymentSetToAcceptByTheTestComesBackAccepted()
        terminal.AccepterPaiements = True
        AscomCB_Payer(f, terminal, 25.5, ACBS_DEV_EURO)
        Assert.That(terminal.GetLastError, Iz.EqualTo(ACBS_ERR_OK))
    End Sub
End Class
