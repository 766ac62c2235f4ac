' Brings the program's settings file up to date for an installation whose recorded version is
' older than the running code. lancemaj_fichier_ini first shows a progress message on fcMain, then
' runs a chain of separate version checks, each writing a fixed group of entries through
' IxraNix.saveini. Because the checks are independent If blocks rather than ElseIf, an older
' installation passes every later threshold too, so a version of 700000 gets all five groups in
' ascending order. The last group reads two existing entries back with IxraNix.ReadIniFile and
' rewrites them in a comma-separated form. Option Compare Text makes the string comparisons in
' this file case-insensitive.
Option Compare Text
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Partial Module MajBdIxranix


    ''' <summary>
    ''' Depends on module state set elsewhere: version, vtypeinstall, vardest, varpathcdb and
    ''' setupo.FileNameIni must be filled before the call. Nothing here checks an entry's current
    ''' value before calling saveini, so every group whose threshold is passed is written in full.
    ''' </summary>
    Public Sub lancemaj_fichier_ini()
        ' varlink is never assigned again, so the backup path entry receives the file name with no
        ' folder prefix.
        Dim varlink As String = ""
        Dim var As String = ""
        Dim vartmp As String
        ' The Refresh and DoEvents pairs around the label change let the form repaint while this
        ' work runs on the UI thread; without the second pair the new text might not appear until
        ' all the writes have finished.
        fcMain.Refresh()
        Application.DoEvents()

        fcMain.Label1.Text = "mise à jour du fichier de paramétrage..."

        Application.DoEvents()
        fcMain.Refresh()


        If version < 710001 Then
            ' Comparing the read-back at the end with its save shows the argument order: saveini
            ' takes value, key, section, while ReadIniFile takes file, section, key.
            IxraNix.saveini(varlink & "ixranix.set", "backup", "path")
            IxraNix.saveini("Entête", "t0", "Entête")
            IxraNix.saveini("Entête", "t1", "Entête")
            IxraNix.saveini("Entête", "t2", "Entête")
            IxraNix.saveini("Entête", "t3", "Entête")
            IxraNix.saveini("Entête", "t4", "Entête")
            IxraNix.saveini("Entête", "t5", "Entête")
            IxraNix.saveini("Entête", "t6", "Entête")
            IxraNix.saveini("Entête", "t7", "Entête")
            IxraNix.saveini("Entête", "t8", "Entête")
            IxraNix.saveini("Entête", "t9", "Entête")
            IxraNix.saveini("16301820", "Colorassu", "dossier")
            IxraNix.saveini("Microsoft Access", "accessname", "toolbar")
            IxraNix.saveini("", "accesspathexe", "toolbar")
            IxraNix.saveini("C - Microsoft Schedule+", "agendanam", "toolbar")
            IxraNix.saveini("", "agendapathexe", "toolbar")
            IxraNix.saveini("AG2035", "ag2035name", "toolbar")
            IxraNix.saveini("", "ag2035pathexe", "toolbar")
            IxraNix.saveini("Bloc-notes", "bnotename", "toolbar")
            IxraNix.saveini("C:\WINDOWS\notepad.EXE", "bnotepathexe", "toolbar")
            IxraNix.saveini("Calc", "calcuname", "toolbar")
            IxraNix.saveini("C:\WINDOWS\calc.EXE", "calcupathexe", "toolbar")
            IxraNix.saveini("", "comptaname", "toolbar")
            IxraNix.saveini("", "comptapathexe", "toolbar")
            IxraNix.saveini("Microsoft Excel", "excelname", "toolbar")
            IxraNix.saveini("", "excelpathexe", "toolbar")
            IxraNix.saveini("FisiPad", "fisipadname", "toolbar")
            IxraNix.saveini(vardest & "fisipad.EXE", "fisipadpathexe", "toolbar")
            IxraNix.saveini("Microsoft Word", "wordname", "toolbar")
            IxraNix.saveini("", "wordpathexe", "toolbar")
            IxraNix.saveini("Microsoft Access", "accessname", "toolbar")
            IxraNix.saveini("", "accesspathexe", "toolbar")
            IxraNix.saveini("©OVP, MicroVidal Plus®", "vidalname", "toolbar")
            IxraNix.saveini("", "vidalpathexe", "toolbar")
            IxraNix.saveini("", "b1name", "toolbar")
            IxraNix.saveini("", "b1pathexe", "toolbar")
            IxraNix.saveini("", "b2name", "toolbar")
            IxraNix.saveini("", "b2pathexe", "toolbar")
            IxraNix.saveini("", "b3name", "toolbar")
            IxraNix.saveini("", "b3pathexe", "toolbar")
            IxraNix.saveini("yes", "svga", "svga")
            IxraNix.saveini("0", "Paramactelib", "comptabilisation")
        End If


        If version < 720000 Then


            ' A non-zero vtypeinstall roots the cro, certif and flash folders under vardest; zero
            ' derives them from varpathcdb instead.
            If vtypeinstall <> 0 Then
                IxraNix.saveini(vardest & "cro\", "cro", "path")
                IxraNix.saveini(vardest & "certif\", "certif", "path")
                IxraNix.saveini(vardest & "flash\", "flash", "path")
            Else
                ' Left drops the last three characters of varpathcdb before the folder name is
                ' appended, e.g. "D:\data\bd\" becomes "D:\data\" and then "D:\data\cro\". A
                ' varpathcdb shorter than three characters gives Left a negative length, which
                ' throws ArgumentException.
                IxraNix.saveini(Left(varpathcdb, Len(varpathcdb) - 3) & "cro\", "cro", "path")
                IxraNix.saveini(Left(varpathcdb, Len(varpathcdb) - 3) & "certif\", "certif", "path")
                IxraNix.saveini(Left(varpathcdb, Len(varpathcdb) - 3) & "flash\", "flash", "path")
            End If
            IxraNix.saveini(vardest & "bd\vidal.mdb", "mdbv", "vidal")

            IxraNix.saveini("yes", "statusbar", "option")
            IxraNix.saveini("0", "styletext", "option")
            IxraNix.saveini("0", "stylelist", "option")

            IxraNix.saveini("1", "previnst", "option")

            IxraNix.saveini("1", "actiflash", "option")

            IxraNix.saveini("no", "newsexman", "dossier")
            IxraNix.saveini("8421631", "colortld", "dossier")
            IxraNix.saveini("16756912", "colorinf", "dossier")
            IxraNix.saveini("0", "antefocus", "dossier")

            ' Paired ah/at entries: ah0 to ah5 are all 645, and each at grows by 645 or 660, so
            ' consecutive at values differ by about one ah. ah6 stands alone at 2505 with no
            ' matching at7.
            IxraNix.saveini("645", "ah0", "dossier")
            IxraNix.saveini("1005", "at1", "dossier")

            IxraNix.saveini("645", "ah1", "dossier")
            IxraNix.saveini("1665", "at2", "dossier")

            IxraNix.saveini("645", "ah2", "dossier")
            IxraNix.saveini("2310", "at3", "dossier")

            IxraNix.saveini("645", "ah3", "dossier")
            IxraNix.saveini("2955", "at4", "dossier")

            IxraNix.saveini("645", "ah4", "dossier")
            IxraNix.saveini("3615", "at5", "dossier")

            IxraNix.saveini("645", "ah5", "dossier")
            IxraNix.saveini("4260", "at6", "dossier")

            IxraNix.saveini("2505", "ah6", "dossier")

            IxraNix.saveini("", "consultant", "licence")
            ' tb0 to tb17 map numbered slots to fixed names in the tables section; the numbering
            ' continues unbroken across the blank lines.
            IxraNix.saveini("comboante", "tb0", "tables")
            IxraNix.saveini("comboantechi", "tb1", "tables")
            IxraNix.saveini("comboanteob", "tb2", "tables")
            IxraNix.saveini("comboantefa", "tb3", "tables")
            IxraNix.saveini("comboantetrans", "tb4", "tables")
            IxraNix.saveini("comboallerg", "tb5", "tables")
            IxraNix.saveini("comboante5", "tb6", "tables")

            IxraNix.saveini("comboconsult", "tb7", "tables")
            IxraNix.saveini("comboconsultype", "tb8", "tables")

            IxraNix.saveini("comboordo", "tb9", "tables")
            IxraNix.saveini("comboposo", "tb10", "tables")
            IxraNix.saveini("comboexamen", "tb11", "tables")
            IxraNix.saveini("combocertif", "tb12", "tables")
            IxraNix.saveini("combocourrier", "tb13", "tables")
            IxraNix.saveini("courriertype", "tb14", "tables")
            IxraNix.saveini("crotype", "tb15", "tables")
            IxraNix.saveini("confautre", "tb16", "tables")
            IxraNix.saveini("flashtype", "tb17", "tables")

            IxraNix.saveini("poste", "typeposte", "net")
            IxraNix.saveini("no", "Autoconnect", "net")
            IxraNix.saveini("", "param1", "net")
            IxraNix.saveini("", "param2", "net")
            IxraNix.saveini("1", "type", "net")
            IxraNix.saveini("0", "option", "net")
            IxraNix.saveini("p:", "destdrive", "net")
            IxraNix.saveini("\\_\_", "sourcepath", "net")
            IxraNix.saveini("", "serveur", "net")
            IxraNix.saveini("Poste serveur", "libelle", "net")

            ' The cro and ficheflash sections receive the same six keys (windowstate, color, Top,
            ' Left, Width, height), differing only in their values.
            IxraNix.saveini("0", "windowstate", "cro")
            IxraNix.saveini("8454016", "color", "cro")
            IxraNix.saveini("0", "Top", "cro")
            IxraNix.saveini("315", "Left", "cro")
            IxraNix.saveini("10140", "Width", "cro")
            IxraNix.saveini("7095", "height", "cro")

            IxraNix.saveini("0", "windowstate", "ficheflash")
            IxraNix.saveini("65535", "color", "ficheflash")
            IxraNix.saveini("60", "Top", "ficheflash")
            IxraNix.saveini("90", "Left", "ficheflash")
            IxraNix.saveini("10650", "Width", "ficheflash")
            IxraNix.saveini("7500", "height", "ficheflash")

            IxraNix.saveini("1", "nbrmovelist", "OPTION")
            ' The same key, ttxdef, is set to yes in five sections. The next version group later
            ' adds it as no for the dossier section.
            IxraNix.saveini("yes", "ttxdef", "ordonnance")
            IxraNix.saveini("yes", "ttxdef", "certificat")
            IxraNix.saveini("yes", "ttxdef", "courrier")
            IxraNix.saveini("yes", "ttxdef", "correspondance")
            IxraNix.saveini("yes", "ttxdef", "cro")

        End If
        ' saisieexe points at the same fisipad.exe under vardest as the toolbar's fisipadpathexe
        ' entry from the first group, written here with a lowercase extension.
        If version < 730000 Then
            IxraNix.saveini("no", "ttxdef", "dossier")
            IxraNix.saveini(vardest & "fisipad.exe", "saisieexe", "EXE")
            IxraNix.saveini("yes", "formatel", "Option")
            IxraNix.saveini("1", "msg", "consultation")
            IxraNix.saveini("16711680", "colormsg", "consultation")
            IxraNix.saveini("1", "msg", "ordonnance")
            IxraNix.saveini("no", "consultant", "consultation")
            IxraNix.saveini("no", "consultant", "ordonnance")
            IxraNix.saveini("16711680", "colormsg", "ordonnance")
            IxraNix.saveini("=> .", "sepaposo", "ordonnance")

        End If

        If version < 740000 Then
            IxraNix.saveini("1", "tempimp", "path")

        End If

        ' Converts the two stored strings from one character per flag into comma-separated form,
        ' e.g. "101" becomes "1,0,1".
        If version < 770000 Then
            vartmp = ""
            var = IxraNix.ReadIniFile(setupo.FileNameIni, "OPTION", "cochage")
            ' The loop starts at 1 because Mid is one-based; an empty value skips the loop and
            ' saves an empty string.
            For i = 1 To Len(var)
                ' A comma is added before every character except the first, so the result has no
                ' leading or trailing separator.
                If vartmp <> "" Then vartmp = vartmp & ","
                vartmp = vartmp & Mid(var, i, 1)
            Next i

            IxraNix.saveini(vartmp, "cochage", "OPTION")
            ' vartmp must be cleared here, or the second entry's result would be appended to the
            ' first one's.
            vartmp = ""

            ' The same conversion is applied to listecochage, read from the same OPTION section.
            var = IxraNix.ReadIniFile(setupo.FileNameIni, "OPTION", "listecochage")
            For i = 1 To Len(var)
                If vartmp <> "" Then vartmp = vartmp & ","
                vartmp = vartmp & Mid(var, i, 1)
            Next i

            IxraNix.saveini(vartmp, "listecochage", "OPTION")
        End If

    End Sub

End Module
