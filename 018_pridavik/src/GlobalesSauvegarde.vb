' Shared state and helpers for the backup feature. Public fields hold paths, names, timing and a
' file list for other code to read and set. FileExists probes a path by opening it for input, and
' strUnQuoteString tidies a quoted path before that probe. recherchebackupfisi scans an INI file
' character by character to tell whether a given section header is present.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility


Module GlobalesSauvegarde

    Public vprofile, vmsbackup, vbackup, vname, Filebdini As String
    Public tempsprevu As Integer
    Public cabfile As String
    Public debut, fin As DateTime
    Public filelist As String

    Function FileExists(ByVal strPathName As String) As Short

        Dim intFileNum As Short
        Dim g_strBackSlash As String
        g_strBackSlash = ""

        On Error Resume Next    ' If error occurs, file does not exist.

        strPathName = strUnQuoteString((strPathName))

        ' Remove the trailing backslash.
        If Right(strPathName, 1) = g_strBackSlash Then
            strPathName = Left(strPathName, Len(strPathName) - 1)
        End If

        ' Open the file, then immediately close it. 
        intFileNum = FreeFile()
        FileOpen(intFileNum, strPathName, OpenMode.Input)
        ' A failed open leaves Err.Number set, so the result is 0. A successful open gives -1,
        ' since True converts to Short as -1.
        FileExists = IIf(Err.Number = 0, True, False)
        ' Runs even after a failed open; any error here is swallowed and cleared below.
        FileClose(intFileNum)

        ' Clear the Err object.
        Err.Clear()

    End Function

    Function strUnQuoteString(ByVal strQuotedString As String)

        Const g_strQuote As String = """"
        strQuotedString = Trim(strQuotedString)
        ' Removes one enclosing pair of quotes after trimming, e.g. '  "C:\a b"  ' becomes C:\a b.
        If Mid(strQuotedString, 1, 1) = g_strQuote And Right(strQuotedString, 1) = g_strQuote Then
            strQuotedString = Mid(strQuotedString, 2, Len(strQuotedString) - 2)
        End If
        strUnQuoteString = strQuotedString

    End Function

    Function recherchebackupfisi(ByRef vfichier As String, _
                                ByRef vstrigref As String) As String

        Dim trig, chaineini As Object
        Dim curstring As String
        Dim curchar As Object
        curstring = ""
        chaineini = ""
        trig = False
        '-- Ouverture du fichier INIBACK.INI
        FileOpen(1, vfichier, OpenMode.Input)
        ' '[' restarts curstring and ']' completes it for comparison, so vstrigref must include
        ' the brackets, e.g. "[Session]".
        While Not EOF(1)
            curchar = InputString(1, 1)
            Select Case curchar

                Case "["        '-début d'un nom de section
                    curstring = curchar

                Case "]"        '-fin d'un nom de section
                    curstring = curstring & curchar
                    If curstring = vstrigref Then
                        trig = True
                    End If

                Case Else       '-- nouveau caractère quelconque
                    curstring = curstring & curchar

            End Select
            ' Every character is kept, so chaineini ends as the whole file text.
            chaineini = chaineini & curchar
        End While
        FileClose(1)

        If chaineini = "" Then
            chaineini = "[Session]" & vbCrLf
        End If

        ' Returns the text only when the header is absent. A file containing the header gives "".
        If Not trig Then
            Return chaineini
        Else
            Return ""
        End If
    End Function

End Module
