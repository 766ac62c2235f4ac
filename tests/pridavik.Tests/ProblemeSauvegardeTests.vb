' The drive choice's box "Afficher les lecteurs locaux": ticking it warns against a local backup
' folder, in the body of a message box.
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class ProblemeSauvegardeTests
    <Test>
    Public Sub LecteursLocauxAvertitDansLeCorpsDuMessage()
        Dim f As New pridavik.ProblemeSauvegardeForm With {.save_path = "q:\sauve\copie"}
        f.Show()
        Application.DoEvents()
        Dim corps As String = Nothing
        Dim minuterie As New Timer With {.Interval = 200}
        AddHandler minuterie.Tick,
            Sub()
                For Each b As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If b Is f Then Continue For
                    ' Mono's message box keeps its body in a field of its own.
                    corps = CStr(b.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(b))
                    b.Close()
                Next
            End Sub
        minuterie.Start()
        CType(f.Controls.Find("LecteursLocauxCb", True)(0), CheckBox).Checked = True
        minuterie.Stop()
        f.Close()
        StringAssert.Contains("déconseillé", corps)
    End Sub
End Class
