Option Strict Off

''' <summary>
''' Le diagnostic de la transmission (menu Sesam Vitale) avec le serveur de messagerie de ce poste
''' (stubs/mail/setup-mail.sh, lancé par test.sh) et la boîte aux lettres du modèle (fisisv32.ini
''' [ToutPraticien]), dans Teltarex que le Pilote mène jusqu'à l'accueil.
''' </summary>
<TestFixture, Category("LanceLeProgramme")>
Public Class MessagerieTests

    ' « Tester la Boite aux lettres (POP3) » puis « Tester le serveur d'envoi (SMTP) » : leurs
    ' voyants passent au vert.
    <Test>
    Public Sub DiagnosticDeLaBoiteEtDuServeurDEnvoi()
        Dim p As Pilote = Pilote.JusquALAccueil()
        Assert.That(p.DiagnosticTransmission(), [Is].EqualTo("True|True"), p.Journal())
    End Sub

End Class

Partial Public Class Pilote

    ' Rend « voyant vert du POP3|voyant vert du SMTP » après leurs deux tests.
    Public Function DiagnosticTransmission() As String
        RepondreAuxMessages()
        Dim mdi As FrmMdi = Fenetre("FrmMdi")
        mdi.BeginInvoke(New MethodInvoker(Sub() mdi.DiagnosticTransmissionToolStripMenuItem.PerformClick()))
        AttendreQue("le diagnostic", Function() Ouverte("FormDiag") IsNot Nothing)
        Dim f As Form = Fenetre("FormDiag")
        ClicJusquAuBout(f.Controls.Find("_btnTest_0", True)(0), 120)
        ClicJusquAuBout(f.Controls.Find("_btnTest_1", True)(0), 120)
        Dim r As String = CStr(SurLeFil("voyants", Function() f.Controls.Find("_vert_0", True)(0).Visible & "|" & f.Controls.Find("_vert_1", True)(0).Visible))
        SurLeFil("fermer", Function()
                               f.Close()
                               Return Nothing
                           End Function)
        Return r
    End Function

End Class
