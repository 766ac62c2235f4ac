' Helpers shared across the program: special-folder lookup through the shell API, null-safe reads
' of database field values, an append-only log, expansion of %-tokens in paths, form centring,
' rounding and a busy wait. Option Compare Text makes string comparisons in this module
' case-insensitive. Chemin draws on the module-level pOrigineDir and argDestinationDir, Log on
' lLogFile, and findpath on the vp1dir/vp2dir/vp3dir fields that its dialog also uses. Main
' reconnects network drives before the main form opens.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module fcOutils
  '4.0.0 DEBUT

  Function finddemarrage() As String
    On Error Resume Next
    Dim retour As Integer
    Dim strvar As String
    ' The API writes a null-terminated path into this 500-character buffer, so the result is cut
    ' at the first vbNullChar.
    strvar = Space(500)

    retour = SHGetSpecialFolderPath(0, strvar, 7, 0)
    If retour Then
      finddemarrage = Left(strvar, InStr(strvar, vbNullChar, CompareMethod.Text) - 1)
    Else
      ' A zero return from the API means failure, and the caller gets an empty string.
      finddemarrage = ""
    End If
    Exit Function
    retour = 0
    Resume Next
  End Function

  Function findbureau(ByRef formhWnd As Integer) As String
    On Error GoTo localerror
    Dim retour As Integer
    Dim strvar As String
    strvar = Space(500)

    retour = SHGetSpecialFolderPath(formhWnd, strvar, 16, 0)
    If retour Then
      findbureau = Left(strvar, InStr(strvar, vbNullChar, CompareMethod.Text) - 1)
    Else
      ' If the API call fails, this fixed folder is returned only when it exists, otherwise an
      ' empty string.
      strvar = "c:\windows\bureau"
      If System.IO.Directory.Exists(strvar) Then
        findbureau = strvar
      Else
        findbureau = ""
      End If
    End If
    Exit Function
localerror:
    retour = 0
    Resume Next
  End Function
  '4.0.0 FIN

  Function IsWindowsNT() As Boolean
    ' Only bit 0 of GetWinPlatform's result decides the answer.
    If (GetWinPlatform() And 1) <> 0 Then
      IsWindowsNT = True
    Else
      IsWindowsNT = False
    End If

  End Function

  Sub Main()
    ' Drives are reconnected before the main form opens; the program ends when that modal dialog
    ' closes.
    VistaReconnect.VistaReconnectNetDrives()
    My.Forms.fcMain.ShowDialog()
  End Sub

  Function zerodoublesinull(ByRef champbdd As Object) As Double
    ' The argument is late-bound and must expose .value; DBNull becomes 0, and anything else is
    ' converted on assignment.
    If IsDBNull(champbdd.value) = True Then
      zerodoublesinull = 0
    Else
      zerodoublesinull = champbdd.value
    End If

  End Function

  Function zerosinull(ByRef champbdd As Object) As Integer
    If IsDBNull(champbdd.value) = True Then
      zerosinull = 0
    Else
      zerosinull = champbdd.value
    End If
  End Function

  Function videsinull(ByVal champbdd As Object) As String
    If IsDBNull(champbdd.value) = True Then
      videsinull = ""
    Else
      videsinull = champbdd.value
    End If

  End Function

  Sub Log(ByRef msg As String)
    Dim localnow As String

    ' An empty lLogFile turns logging off; errors after this point are ignored, so a failed write
    ' drops the message.
    If Len(lLogFile) = 0 Then Exit Sub

    On Error Resume Next

    localnow = Now()
    ' Each call opens, writes and closes file number 10, so no handle stays open between calls.
    FileOpen(10, lLogFile, OpenMode.Append)
    PrintLine(10, localnow & " -> " & msg)
    FileClose(10)

  End Sub

  Function Chemin(ByRef p As Object, Optional formatee As Boolean = False) As String

    Dim valeur As String
    Dim retour As Long
    Dim st As String
    Dim s As String
    Chemin = p
    If InStr(p, "%ORIGINE", CompareMethod.Text) <> 0 Then
      If formatee Then
        ' Positions of each token are recorded before Replace so that a closing quote can be
        ' placed after each substitution.
        Dim indexes As New List(Of Integer)
        Dim somme As Integer = 0
        Dim endValue As Integer = Chemin.IndexOf("%ORIGINE")
        While endValue >= 0
          indexes.Add(endValue)
          endValue = Chemin.IndexOf("%ORIGINE", endValue + 1)
        End While
        st = pOrigineDir
        Dim doubleQuotesAdded As Boolean = False
        ' A directory with spaces gets an opening quote, and a closing quote goes at the next
        ' space after the inserted text. Example: "%ORIGINE\a.exe /x" with "C:\My Dir" becomes
        ' ""C:\My Dir" (10 chars), the search starts at index 10, finds the space at 16, giving
        ' ""C:\My Dir\a.exe" /x".
        If st.Contains(" ") Then
          st = """" & st
          doubleQuotesAdded = True
        End If
        Chemin = Replace(Chemin, "%ORIGINE", st, 1, -1, CompareMethod.Text)

        If doubleQuotesAdded Then
          somme = 0
          For i = 0 To indexes.Count - 1 Step 1
            Dim finEspace As Integer = Chemin.IndexOf(" ", indexes(i) + st.Length + somme)
            If finEspace = -1 Then finEspace = Chemin.Length
            Chemin = Chemin.Insert(finEspace, """")
            ' Each earlier replacement lengthens the string by st.Length-8 plus the inserted
            ' quote, so later recorded positions move by that amount.
            somme = somme + st.Length + 1 - Len("%ORIGINE")
          Next
        End If
      Else
        Chemin = Replace(Chemin, "%ORIGINE", pOrigineDir, 1, -1, CompareMethod.Text)
      End If
    End If
    If InStr(p, "%DESTINATION", CompareMethod.Text) <> 0 Then
      If formatee Then
        Dim indexes As New List(Of Integer)
        Dim somme As Integer = 0
        ' The search runs on Chemin, which already holds any %ORIGINE expansion, so the recorded
        ' positions match the current string.
        Dim endValue As Integer = Chemin.IndexOf("%DESTINATION")
        While endValue >= 0
          indexes.Add(endValue)
          endValue = Chemin.IndexOf("%DESTINATION", endValue + 1)
        End While

        s = argDestinationDir
        Dim doubleQuotesAdded As Boolean = False
        If s.Contains(" ") Then
          s = """" & s
          doubleQuotesAdded = True
        End If
        Chemin = Replace(Chemin, "%DESTINATION", s, 1, -1, CompareMethod.Text)

        If doubleQuotesAdded Then
          somme = 0
          For i = 0 To indexes.Count - 1 Step 1
            Dim finEspace As Integer = Chemin.IndexOf(" ", indexes(i) + s.Length + somme)
            If finEspace = -1 Then finEspace = Chemin.Length
            Chemin = Chemin.Insert(finEspace, """")
            somme = somme + s.Length + 1 - Len("%DESTINATION")
          Next
        End If
      Else
        Chemin = Replace(Chemin, "%DESTINATION", argDestinationDir, 1, -1, CompareMethod.Text)
      End If
    End If
    'debut 4.0.0
    If UCase(Left(p, 8)) = "%WINDOWS" Then
      Chemin = GetWindowsDir()
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 8)
    End If
    If UCase(Left(p, 7)) = "%SYSTEM" Then
      Chemin = GetWindowsSystemDir()
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 7)
    End If
    If UCase(Left(p, 13)) = "%PROGRAMFILES" Then
      Chemin = GetProgramFilesDir()
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 13)
    End If
    If UCase(Left(p, 16)) = "%ALLUSERSPROFILE" Then
      Chemin = GetallusersprofileDir()
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 16)
    End If
    If UCase(Left(p, 8)) = "%APPDATA" Then
      Chemin = GetlocalappdataDir()
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 8)
    End If
    If UCase(Left(p, 6)) = "%FONTS" Then
      Chemin = System.Environment.GetFolderPath(Environment.SpecialFolder.Fonts)
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 6)
    End If
    If UCase(Left(p, 19)) = "%REPERTOIRETABLESRT" Then
      valeur = Space(255)
      ' GetPrivateProfileString returns the number of characters copied, which trims the 255-space
      ' buffer. A bare file name is looked up in the Windows directory.
      retour = GetPrivateProfileString("SRT", "RepertoireTable", "", valeur, 255, "sesam.ini")
      Chemin = Left(valeur, retour)
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 19)
    End If
    If UCase(Left(p, 19)) = "%REPERTOIRETABLESTS" Then
      valeur = Space(255)
      retour = GetPrivateProfileString("STS", "RepertoireTable", "", valeur, 255, "sesam.ini")
      Chemin = Left(valeur, retour)
      Chemin = Chemin & Microsoft.VisualBasic.Right(p, Len(p) - 19)
    End If
    'vista
    If UCase(Left(p, 21)) = "%REPERTOIREVSTABLESRT" Then
      valeur = Space(255)
      retour = GetPrivateProfileString("SRT", "RepertoireTable", "", valeur, 255, "sesam.ini")
      Chemin = Left(valeur, retour)
      ' Mid(…, 3) drops the first two characters, so "C:\tables" becomes the local app-data folder
      ' & "\VirtualStore\tables".
      Chemin = GetlocalappdataDir() & "\VirtualStore" & Mid(Chemin, 3) & Microsoft.VisualBasic.Right(p, Len(p) - 21)
    End If
    If UCase(Left(p, 21)) = "%REPERTOIREVSTABLESTS" Then
      valeur = Space(255)
      retour = GetPrivateProfileString("STS", "RepertoireTable", "", valeur, 255, "sesam.ini")
      Chemin = Left(valeur, retour)
      Chemin = GetlocalappdataDir() & "\VirtualStore" & Mid(Chemin, 3) & Microsoft.VisualBasic.Right(p, Len(p) - 21)
    End If
    'fin 4.0.0
  End Function

  Function majtext(ByRef vartext) As String
    majtext = ""

    If vartext.text = "" Then Exit Function
    ' The argument is late-bound and must expose .text; the result is trimmed and uppercase.
    majtext = Trim(UCase(Trim(vartext.text)))
  End Function

  Function findpath(ByVal strPath1 As String, ByVal strPath2 As String) As String

    vp1dir = strPath1
    vp2dir = strPath2
    vp3dir = ""

    ' The modal dialog reads vp1dir/vp2dir and leaves its answer in vp3dir, so the fields must be
    ' set before it opens and read after it closes.
    My.Forms.WinSeek.ShowDialog()

    findpath = vp3dir
  End Function

  Sub CenterForm(ByRef frm As System.Windows.Forms.Form)
    ' Top uses 85% of the screen height, so the form sits above centre: with a 1000-pixel screen
    ' and a 200-pixel form, top is about 850/2 - 100 = 325.
    frm.Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) * 0.85 \ 2 - VB6.PixelsToTwipsY(frm.Height) \ 2)
    frm.Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) \ 2 - VB6.PixelsToTwipsX(frm.Width) \ 2)
  End Sub

  Function arrondi1(ByRef montantentree As Object)
    If IsDBNull(montantentree) = False Then
      ' Formatting to two decimals and converting back rounds the value, e.g. 3.14159 gives 3.14;
      ' DBNull passes through unchanged.
      arrondi1 = CDbl(VB6.Format(montantentree, "000000000000.00"))
    Else
      arrondi1 = System.DBNull.Value
    End If
  End Function

  Function arrondi5(ByRef montantentree As Object)
    If IsDBNull(montantentree) = False Then
      arrondi5 = CDbl(VB6.Format(montantentree, "000000000000.00000"))
    Else
      arrondi5 = System.DBNull.Value
    End If
  End Function

  Sub Wait(ByRef sec As Short)
    Dim sngEnd As Date
    sngEnd = DateAdd(DateInterval.Second, sec, Now())
    ' DoEvents keeps the UI handling messages while the loop runs until sec seconds have passed.
    Do
      Application.DoEvents()
    Loop While Now() < sngEnd
  End Sub

End Module
