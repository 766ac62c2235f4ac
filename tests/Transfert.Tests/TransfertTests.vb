''' <summary>
''' The drive-letter move of the billing database, driven as a user does: the INI file named in
''' the window, the origin and destination letters typed, Démarrer clicked, each message answered.
''' The database is an SQLite file read and written through the DAO stand-in; paths with drive
''' letters go through the Windows file-name layer (WIN_DRIVE_ROOT), as test.sh sets it up.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class TransfertTests

    ''' <summary>
    ''' A name unique to each test (transfert_ followed by a GUID without dashes), created under
    ''' each of the c, d and e drive folders, so no two tests share files and TearDown can delete
    ''' exactly this set.
    ''' </summary>
    Private dossier As String       ' c:\<dossier> on the Windows side
    Private racine As String        ' the folder of drive letters
    Private fenetre As Form
    ''' <summary>
    ''' A WinForms timer ticks only while a message loop runs, such as the one inside a modal
    ''' message box opened during Démarrer; each tick then closes the boxes and counts them in
    ''' messages.
    ''' </summary>
    Private WithEvents minuterie As New Timer With {.Interval = 200}
    Private messages As Integer

    <SetUp>
    Public Sub Preparer()
        racine = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT")
        ' With WIN_DRIVE_ROOT unset, the drive folders go to .win_drive_root in the home
        ' directory.
        If String.IsNullOrEmpty(racine) Then racine = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".win_drive_root")
        dossier = "transfert_" & Guid.NewGuid().ToString("N")
        For Each d As String In {"c", "d", "e"}
            Directory.CreateDirectory(Path.Combine(racine, d, dossier))
        Next
        ' The program finds the database through this INI's basefactu key, given as a C: path on
        ' the Windows side.
        File.WriteAllText(Local("c:\" & dossier & "\tcsoin.ini"), "[general]" & vbCrLf & "basefactu=c:\" & dossier & "\sesam32.mdb" & vbCrLf)
        ' The files already copied to the new drive.
        For Each f As String In {"e:\" & dossier & "\factu\arl1.xml", "e:\" & dossier & "\factu\arl2.xml", "e:\" & dossier & "\bal\lot1.b2", "e:\" & dossier & "\rsp\rsp1.xml"}
            ' Only these four files exist on E:, so absent.xml, which is listed in the base, is
            ' never found there.
            Directory.CreateDirectory(Path.GetDirectoryName(Local(f)))
            File.WriteAllText(Local(f), "x")
        Next
        ' The empty file is opened as an empty SQLite database, and the three tables are then
        ' created in it.
        File.WriteAllBytes(Local("c:\" & dossier & "\sesam32.mdb"), New Byte() {})
        Dim db As DAO.Database = New DAO.DBEngine().OpenDatabase("c:\" & dossier & "\sesam32.mdb")
        db.Execute("CREATE TABLE reception_arl (rec_id COUNTER, rec_no_lot LONG, rec_chemin_fichier TEXT(255))")
        db.Execute("CREATE TABLE envoi_lot (env_id COUNTER, env_no_lot LONG, env_bal TEXT(255))")
        db.Execute("CREATE TABLE erreurs_rsp (ersp_id COUNTER, ersp_no_lot LONG, ersp_chemin_fichier TEXT(255))")
        ' Rows use both D: and d:, another drive (C:), a Null value and a missing file, covering
        ' each case the transfer must sort; Texte turns # into dossier.
        For Each v As String In {"D:\#\factu\arl1.xml", "d:\#\factu\arl2.xml", "C:\#\autre\arl3.xml", Nothing, "D:\#\factu\absent.xml"}
            db.Execute("INSERT INTO reception_arl (rec_chemin_fichier) VALUES (" & Texte(v) & ")")
        Next
        For Each v As String In {"D:\#\bal\lot1.b2", "C:\#\bal\lot2.b2"}
            db.Execute("INSERT INTO envoi_lot (env_bal) VALUES (" & Texte(v) & ")")
        Next
        For Each v As String In {"D:\#\rsp\rsp1.xml", Nothing}
            db.Execute("INSERT INTO erreurs_rsp (ersp_chemin_fichier) VALUES (" & Texte(v) & ")")
        Next
        db.Close()

        ' The form is built from its assembly-qualified name; with throwOnError True, a missing
        ' assembly fails here rather than later.
        fenetre = CType(Activator.CreateInstance(Type.GetType("Transfert.frmTransfert, Transfert", True)), Form)
        fenetre.Show()
        ' Lets the new window handle its pending messages before Text1 is filled.
        Application.DoEvents()
        Champ("Text1").Text = "c:\" & dossier & "\tcsoin.ini"
    End Sub

    <TearDown>
    Public Sub Fermer()
        ' The timer is stopped before the window closes, so no tick runs against a disposed form.
        minuterie.Stop()
        fenetre.Close()
        fenetre.Dispose()
        For Each d As String In {"c", "d", "e"}
            Directory.Delete(Path.Combine(racine, d, dossier), True)
        Next
    End Sub

    Private Function Local(ByVal chemin As String) As String
        ' Maps a Windows path onto the drive folders: "e:\transfert_x\factu\arl1.xml" becomes
        ' racine/e/transfert_x/factu/arl1.xml. Substring(3) drops the letter, colon and backslash,
        ' so the path must begin in that form.
        Return Path.Combine(racine, chemin.Substring(0, 1).ToLower(), chemin.Substring(3).Replace("\", "/"))
    End Function

    Private Function Texte(ByVal v As String) As String
        ' A Nothing value becomes the SQL literal Null; any other value is quoted after # is
        ' replaced by dossier.
        If v Is Nothing Then Return "Null"
        Return "'" & v.Replace("#", dossier) & "'"
    End Function

    Private Function Champ(ByVal nom As String) As TextBox
        ' Controls are read through reflection, public or not; an unknown name gives Nothing from
        ' GetProperty and fails at GetValue.
        Return CType(fenetre.GetType().GetProperty(nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(fenetre), TextBox)
    End Function

    ' Démarrer, with every message box answered OK while the job runs.
    Private Sub Demarrer()
        messages = 0
        minuterie.Start()
        ' PerformClick runs the whole job before it returns; message boxes opened meanwhile are
        ' answered by minuterie_Tick.
        CType(fenetre.GetType().GetProperty("Command1", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(fenetre), Button).PerformClick()
        minuterie.Stop()
    End Sub

    Private Sub minuterie_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles minuterie.Tick
        ' ToList takes a snapshot, because closing a form changes OpenForms while the loop runs.
        For Each dialogue As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If dialogue Is fenetre Then Continue For
            messages += 1
            ' Setting DialogResult before Close makes the message box return OK.
            dialogue.DialogResult = DialogResult.OK
            dialogue.Close()
        Next
    End Sub

    Private Function Colonne(ByVal table As String, ByVal champ As String) As List(Of String)
        Dim l As New List(Of String)
        Dim db As DAO.Database = New DAO.DBEngine().OpenDatabase("c:\" & dossier & "\sesam32.mdb")
        ' "order by 1" sorts on the first listed column, the COUNTER id, so rows come back in
        ' insertion order.
        Dim rs As DAO.Recordset = db.OpenRecordset("select " & champ & " from " & table & " order by 1", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        ' champ must list two columns ("id, value"); the second is the one returned.
        Dim cle As String = champ.Split(","c)(1).Trim()
        While Not rs.EOF
            ' Undoes Texte so results compare with the inputs: "E:\transfert_x\factu\arl1.xml"
            ' reads back as "E:\#\factu\arl1.xml", and Null reads back as "(Null)".
            l.Add(If(IsDBNull(rs.Fields(cle).Value), "(Null)", CStr(rs.Fields(cle).Value).Replace(dossier, "#")))
            rs.MoveNext()
        End While
        db.Close()
        Return l
    End Function

    <Test>
    Public Sub LesCheminsDeLUniteDOrigineVontSurLaDestinationQuandLeFichierYEst()
        Champ("Text2").Text = "D"
        Champ("Text3").Text = "E"
        Demarrer()

        ' Rows of another drive, Null rows and a file not found on E: stay; the last one is reported.
        Assert.That(Colonne("reception_arl", "rec_id, rec_chemin_fichier"), [Is].EqualTo({"E:\#\factu\arl1.xml", "E:\#\factu\arl2.xml", "C:\#\autre\arl3.xml", "(Null)", "D:\#\factu\absent.xml"}))
        Assert.That(Colonne("envoi_lot", "env_id, env_bal"), [Is].EqualTo({"E:\#\bal\lot1.b2", "C:\#\bal\lot2.b2"}))
        Assert.That(Colonne("erreurs_rsp", "ersp_id, ersp_chemin_fichier"), [Is].EqualTo({"E:\#\rsp\rsp1.xml", "(Null)"}))
        ' "non trouvé" for absent.xml, then "Transfert terminé"
        Assert.That(messages, [Is].EqualTo(2))
    End Sub

    <Test>
    Public Sub SansUniteDeDestinationRienNeChange()
        Champ("Text2").Text = "D"
        ' An empty destination letter must stop the job before any row is changed.
        Champ("Text3").Text = ""
        Demarrer()

        ' A single message box is opened and, as checked on the first row, D: stays as it was.
        Assert.That(messages, [Is].EqualTo(1))
        Assert.That(Colonne("reception_arl", "rec_id, rec_chemin_fichier")(0), [Is].EqualTo("D:\#\factu\arl1.xml"))
    End Sub
End Class
