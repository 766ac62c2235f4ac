' Holds shared state and entry points for installing components. Installobjets and
' Installenvoyervers store their arguments in module-level fields and then open a modal dialog, so
' the fields are filled before ShowDialog runs. Installhprim installs or upgrades the database
' named by fhprim_bd, writes its folder to Fhprim.ini and creates shortcuts to FMcomm.exe.
Option Compare Text

Imports IWshRuntimeLibrary
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module FMmodules
    Public vcd As Short
    Public in1, dr1, dr2 As Short
    Public dyna2 As DAO.Recordset
    Public destpath As String
    Public vin As Short
    Public typobj As String
    Public nomcour As String
    Public nomcomplet As String
    Public exeread As String
    Public execreate As String
    Public modegestion As String
    Public extens As String
    Public titrewindow As String
    Public cpfrm As String
    Public optins(3) As Short 'zone de verif si on a une installation pop-frm ou frm replace
    Public chemindesobjets As String
    Public portcom As Short ' Numero du port de communication

    ''' <summary>
    ''' Each Object argument is converted to String on assignment. Both this method and
    ''' Installenvoyervers write the same fields, so the values from the latest call of either one
    ''' win.
    ''' </summary>
    Public Sub Installobjets(ByRef typo As Object, ByRef nomcou As Object, ByRef nomc As Object, ByRef exr As Object, ByRef exc As Object, ByRef mdg As Object, ByRef exts As Object,
                             ByRef tw As Object, ByRef captionfrm As Object)

        typobj = typo
        nomcour = nomcou
        nomcomplet = nomc
        exeread = exr
        execreate = exc
        modegestion = mdg
        extens = exts
        titrewindow = tw
        cpfrm = captionfrm

        instobj.ShowDialog()

    End Sub
    Public Sub Installenvoyervers(ByRef typo As Object, ByRef nomcou As Object, ByRef nomc As Object, ByRef exr As Object, ByRef exc As Object, ByRef mdg As Object, ByRef exts As Object,
                                  ByRef tw As Object, ByRef captionfrm As Object)

        typobj = typo
        nomcour = nomcou
        nomcomplet = nomc
        exeread = exr
        execreate = exc
        modegestion = mdg
        extens = exts
        titrewindow = tw
        cpfrm = captionfrm

        instenvoyervers.ShowDialog()

    End Sub
    ''' <summary>
    ''' Must hold the full database file path before Installhprim is called, because it is both the
    ''' copy target and the compaction target.
    ''' </summary>
    Public fhprim_bd As String ' Base de données de tables de correspondance
    Public Sub Installhprim()

        Dim destination As String
        Dim reference As String
        Dim retval As Integer
        Dim sectionini As String, cleini As String, valeurini As String

        Dim smpname As String

        destination = fhprim_bd

        reference = argDestinationDirWithAntislash & "Ref\kermedrf.mdb"

        ' Without the reference copy neither a fresh install nor an upgrade is possible, so the
        ' method stops after telling the user.
        If Dir(reference, FileAttribute.Normal) = "" Then
            MsgBox("Une erreur a du se produire pendant la copie des fichiers" & vbCrLf & "Relancez l'installation ou contactez le support technique")
            Exit Sub
        End If

        If Dir(destination, FileAttribute.Normal) = "" Then
            FileCopy(reference, destination)

            sectionini = "database"
            cleini = "chemin"
            valeurini = argDestinationDirWithAntislash & "bd"
            retval = WritePrivateProfileString(sectionini, cleini, valeurini, "Fhprim.ini")
        Else
            Dim fsav As String

            ' The stamp is unique to the second, so repeated upgrades do not overwrite earlier
            ' backups in the temp folder.
            fsav = VB6.Format(Now, "yyyymmddHhNnSs")
            FileCopy(destination, GetWindowsTempDir() & "kermedsav" & fsav & ".mdb")

            ' The destination must not exist when CompactDatabase runs, so it is deleted after the
            ' backup and rebuilt from that backup in Jet 4.0 format.
            Kill(destination)
            DAODBEngine_definst.CompactDatabase(GetWindowsTempDir() & "kermedsav" & fsav & ".mdb", destination, , DAO.DatabaseTypeEnum.dbVersion40)

            compare_bd(reference, destination, majmdb, majmdb.Text2, majmdb.Gauge1, majmdb.Text1, False)

            ' Both branches store the bd folder under the install directory rather than the file
            ' path held in fhprim_bd.
            sectionini = "database"
            cleini = "chemin"
            valeurini = argDestinationDirWithAntislash & "bd"
            retval = WritePrivateProfileString(sectionini, cleini, valeurini, "Fhprim.ini")
        End If

        cleini = "Ixranix"
        sectionini = "Module de communication IxraNix"
        valeurini = argDestinationDirWithAntislash & "FMcomm.exe"
        smpname = ""
        CreerRaccourciProgramme(cleini, sectionini, valeurini, smpname)

        smpname = "Module de communication IxraNix"
        ' DefaultButton2 makes No the default answer, so the startup shortcut is created only on
        ' an explicit Yes.
        If MsgBox("Voulez-vous que le module de communication IxraNix soit démarré automatiquement au démarrage de l'ordinateur ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Installation") = MsgBoxResult.Yes Then
            cleini = "Démarrage"
            sectionini = smpname
            valeurini = argDestinationDirWithAntislash & "FMcomm.exe"
            CreerRaccourciProgramme(cleini, sectionini, valeurini, "")
        End If

        On Error Resume Next
        If Dir(argDestinationDirWithAntislash & "DALNERIA_HPRIMnet.exe") <> "" Then
        End If

    End Sub
End Module
