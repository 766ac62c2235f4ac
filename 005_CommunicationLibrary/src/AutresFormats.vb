' Detects and converts incoming result files by consulting a two-entry format table held in the
' INI file named by Filenameini. OF_ReadTab must run before OF_AnalyserFichier or OF_ChargerCombo,
' since both walk OF_Formats; OF_WriteTab saves edits back under the same keys. OF_AnalyserFichier
' picks a format from the file name and settings, and for index 1 it also checks the first line
' with OF_AnalyserFichierHealthOne. OF_TraiterFichierHealthOne then splits the file into one .hpm
' output per A1 record, writes each through OF_EcrireFinFichierFichierHealthOne, and appends each
' output path to the shared fichiers_a_traiter list.
Option Strict Off
Option Explicit On

Imports System
Imports Teleservices
Imports Teleservices.Vitale_declaration
Imports Teleservices.declare32
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports CommunicationLibrary.modJalnozo
Public Module AutresFormats

    ''' <summary>
    ''' Shared format table; the array index is the format number, so entry 0 means "ignore" and
    ''' entry 1 means HEALTHONE in OF_AnalyserFichier.
    ''' </summary>
    Public OF_Formats() As OF_TYPE

    ''' <summary>
    ''' Values returned by OF_AnalyserFichier; the positive values equal the OF_Formats index that
    ''' matched.
    ''' </summary>
    Public Enum OF_FORMAT
        NON_RECONNU = -1
        A_IGNORER = 0
        HEALTHONE = 1
    End Enum

    Public Structure OF_TYPE
        Dim nom As String
        ''' <summary>
        ''' Nonzero enables the entry; OF_AnalyserFichier skips entries where this is 0.
        ''' </summary>
        Dim actif As Short
        Dim ext As String
        ''' <summary>
        ''' Comma-separated name fragments; a file must contain one of them, ignoring case, to match
        ''' this entry.
        ''' </summary>
        Dim file As String
    End Structure

    ''' <summary>
    ''' Each row is "index - name", so the row position in the list equals the OF_Formats index.
    ''' </summary>
    Public Sub OF_ChargerCombo(ByRef l As ListBox)

        Dim i As Short
        Dim s As String

        l.Items.Clear()
        For i = 0 To UBound(OF_Formats)
            s = CStr(i) & " - " & OF_Formats(i).nom
            l.Items.Add(s)
        Next

    End Sub

    ''' <summary>
    ''' Loads keys F0, F0Actif, F0Ext and F0File, then the same four keys for F1, from section
    ''' AutresFormats, using the built-in defaults when a key is absent.
    ''' </summary>
    Public Sub OF_ReadTab()

        Dim i As Integer
        Dim c As New VB6.FixedLengthString(1000)

        ' Exactly two entries, index 0 and index 1, as OF_AnalyserFichier's Select Case expects.
        ReDim OF_Formats(1)

        ' Fichiers à ignorer
        Dim j As Short = 0
        ' GetPrivateProfileString returns the number of characters copied, so Left cuts the
        ' padding of the 1000-character fixed buffer.
        i = GetPrivateProfileString("AutresFormats", "F" & CStr(j), "Fichiers toujours ignorés", c.Value, 1000, Filenameini)
        OF_Formats(j).nom = Left(c.Value, i)
        OF_Formats(j).actif = GetPrivateProfileint("AutresFormats", "F" & CStr(j) & "Actif", CInt("0"), Filenameini)
        i = GetPrivateProfileString("AutresFormats", "F" & CStr(j) & "Ext", "???", c.Value, 1000, Filenameini)
        OF_Formats(j).ext = Left(c.Value, i)
        i = GetPrivateProfileString("AutresFormats", "F" & CStr(j) & "File", "", c.Value, 1000, Filenameini)
        OF_Formats(j).file = Left(c.Value, i)
        ' Résultats Health One
        j = 1
        i = GetPrivateProfileString("AutresFormats", "F" & CStr(j), "Résultat HEALTH One", c.Value, 1000, Filenameini)
        OF_Formats(j).nom = Left(c.Value, i)
        OF_Formats(j).actif = GetPrivateProfileint("AutresFormats", "F" & CStr(j) & "Actif", CInt("0"), Filenameini)
        i = GetPrivateProfileString("AutresFormats", "F" & CStr(j) & "Ext", "HH5,TXT,DAT", c.Value, 1000, Filenameini)
        OF_Formats(j).ext = Left(c.Value, i)
        i = GetPrivateProfileString("AutresFormats", "F" & CStr(j) & "File", "", c.Value, 1000, Filenameini)
        OF_Formats(j).file = Left(c.Value, i)

    End Sub

    ''' <summary>
    ''' Writes every entry back under the same four keys per index that OF_ReadTab reads; the return
    ''' codes in wps are not checked.
    ''' </summary>
    Public Sub OF_WriteTab()

        Dim i As Short
        Dim wps As Integer

        For i = 0 To UBound(OF_Formats)
            wps = Outils.WritePrivateProfileString("AutresFormats", "F" & CStr(i), OF_Formats(i).nom, Filenameini)
            wps = Outils.WritePrivateProfileString("AutresFormats", "F" & CStr(i) & "Actif", Trim(CStr(OF_Formats(i).actif)), Filenameini)
            wps = Outils.WritePrivateProfileString("AutresFormats", "F" & CStr(i) & "Ext", OF_Formats(i).ext, Filenameini)
            wps = Outils.WritePrivateProfileString("AutresFormats", "F" & CStr(i) & "File", OF_Formats(i).file, Filenameini)
        Next

    End Sub

    ''' <summary>
    ''' Entries are tested in index order, so an active entry 0 that matches wins over entry 1. A
    ''' file that passes the name checks for entry 1 but fails the content check keeps looping and
    ''' can end as NON_RECONNU.
    ''' </summary>
    Public Function OF_AnalyserFichier(ByRef f As String) As OF_FORMAT

        Dim i, j, k As Short
        Dim filter(), ignoreFile() As String
        Dim ok As Boolean

        For i = 0 To UBound(OF_Formats)
            If OF_Formats(i).actif Then
                ' With Ext "HH5,TXT,DAT", "C:\IN\R01.TXT" matches because its last three
                ' characters equal TXT. The test is a plain suffix test, so an empty element, as
                ' from a trailing comma, compares Right(f, 0) = "" and matches every name.
                filter = Split(UCase(OF_Formats(i).ext), ",")
                ignoreFile = Split(UCase(OF_Formats(i).file), ",")
                For j = 0 To UBound(filter)
                    filter(j) = Trim(filter(j))
                    ' f is compared whole, so the suffix test and the fragment test below apply to
                    ' the full path as passed.
                    If filter(j) = UCase(Right(f, Len(filter(j)))) Then
                        ok = False
                        ' An empty File setting lets every file with a matching extension through;
                        ' otherwise at least one fragment must occur in the path.
                        If UBound(ignoreFile) = -1 Then
                            ok = True
                        Else
                            For k = 0 To UBound(ignoreFile)
                                If InStr(UCase(f), UCase(Trim(ignoreFile(k)))) Then
                                    ok = True
                                    Exit For
                                End If
                            Next
                        End If
                        If ok Then
                            Select Case i
                                Case 0 ' Fichier à ignorer
                                    Return OF_FORMAT.A_IGNORER
                                Case 1 ' Fichier résultat Health One
                                    ' Only a positive content check returns; otherwise the
                                    ' remaining extensions and entries are still tried.
                                    If OF_AnalyserFichierHealthOne(f) Then Return OF_FORMAT.HEALTHONE
                            End Select
                        End If
                    End If
                Next
            End If
        Next

        Return OF_FORMAT.NON_RECONNU

    End Function

    ''' <summary>
    ''' True only when the first line starts with "A1\" or "A2\", in any case. An empty or
    ''' unreadable file raises an error in LineInput and yields False.
    ''' </summary>
    Public Function OF_AnalyserFichierHealthOne(ByRef f As String) As Boolean

        Dim buf As String
        Const InputFichier As Integer = 27

        ' File number 27 is fixed, so it must not be open elsewhere when this runs; the open comes
        ' before the error handler, so a failure here reaches the caller.
        FileOpen(InputFichier, f, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        On Error GoTo l0
        buf = LineInput(InputFichier)
        FileClose(InputFichier)
        If UCase(Left(buf, 3)) = "A1\" Or UCase(Left(buf, 3)) = "A2\" Then ' Filtre plus strict
            OF_AnalyserFichierHealthOne = True
        Else
            OF_AnalyserFichierHealthOne = False
        End If
        Exit Function

' Resume Next lets the close succeed silently even if the file was never opened.
l0:     On Error Resume Next
        FileClose(InputFichier)
        OF_AnalyserFichierHealthOne = False

    End Function

    ''' <summary>
    ''' buf collects a readable French summary, buf2 collects every source line prefixed with
    ''' "TEX|", and lignes2 collects header fields. All three restart at each A1, so lines before
    ''' the first A1 are dropped. File numbers 28 (input) and 29 (output) are fixed.
    ''' </summary>
    Public Function OF_TraiterFichierHealthOne(ByRef f As String) As Boolean

        Dim fs As String
        Dim lignes() As String
        Dim tc As New TLB_Outils
        Dim chemin As String = ""
        Dim nomfichier As String = ""
        Dim extension As String = ""
        Dim f2 As String = ""
        Dim nbfic As Integer
        Dim nouveau_fichier As Boolean
        Dim buf As String = ""
        Dim buf2 As String = ""
        Dim analyse As String = ""
        Dim lignes2() As String

        ' Fills chemin, nomfichier and extension, which name the outputs built below.
        tc.DecomposerChemin(f, chemin, nomfichier, extension)
        nbfic = 0
        nouveau_fichier = False

        FileOpen(28, f, OpenMode.Binary, OpenAccess.Default, OpenShare.Default)
        While (Not EOF(28))

            ' A line that cannot be read is skipped; the handler is switched back to l0 only after
            ' a successful read.
            On Error Resume Next
            Err.Clear()
            fs = LineInput(28)

            If Err.Number = 0 Then

                On Error GoTo l0
                lignes = Split(fs, "\")
                ' Pads short records to indices 0 to 10, so field lookups on lines with few "\"
                ' separators give "" instead of failing.
                ReDim Preserve lignes(10)

                Select Case UCase(lignes(0))

                    Case "A1"
                        ' A new A1 closes the previous output first, so each A1 opens exactly one
                        ' new file.
                        If nouveau_fichier Then
                            OF_EcrireFinFichierFichierHealthOne(29, buf, buf2, lignes2)
                            nb_fichiers_a_traiter += 1
                            ReDim Preserve fichiers_a_traiter(nb_fichiers_a_traiter)
                            fichiers_a_traiter(nb_fichiers_a_traiter) = f2
                            nouveau_fichier = False
                        End If
                        nbfic += 1
                        ' If the split gives "C:\IN\", "R01" and "TXT", the second A1 produces
                        ' "C:\IN\R01_TXT_2.hpm".
                        f2 = chemin & nomfichier & "_" & extension & "_" & CStr(nbfic) & ".hpm"
                        FileOpen(29, f2, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
                        nouveau_fichier = True
                        analyse = ""
                        ' Index 0 and the slots not filled below stay empty but are still written
                        ' as blank header lines.
                        ReDim lignes2(12)
                        buf = ""
                        buf = buf & "Identification de l'émetteur" & vbNewLine
                        buf = buf & "     Ident. protocole : " & lignes(1) & vbNewLine
                        buf = buf & "     Emetteur : " & lignes(2) & vbNewLine
                        buf2 = "TEX|" & fs & vbNewLine

                    Case "A2"
                        ' Slots 2, 3 and 7 hold surname, first name and birth date; A3 fills slots
                        ' 4 and 6.
                        lignes2(2) = lignes(2) ' Informations patient
                        lignes2(3) = lignes(3)
                        lignes2(7) = OF_DateHealthOne2String(lignes(5))
                        buf = buf & vbNewLine
                        buf = buf & "Identification du patient" & vbNewLine
                        buf = buf & "     Nom : " & lignes(2) & vbNewLine
                        buf = buf & "     Prénom : " & lignes(3) & vbNewLine
                        buf = buf & "     Sexe : " & lignes(4) & vbNewLine
                        buf = buf & "     Date de naissance : " & OF_DateHealthOne2String(lignes(5)) & vbNewLine
                        buf2 = buf2 & "TEX|" & fs & vbNewLine

                    Case "A3"
                        lignes2(4) = lignes(2) ' Adresse
                        lignes2(6) = lignes(3)
                        buf = buf & vbNewLine
                        buf = buf & "Adresse du patient" & vbNewLine
                        buf = buf & "     Adresse : " & lignes(2) & vbNewLine
                        buf = buf & "     Code postal : " & lignes(3) & vbNewLine
                        buf = buf & "     Ville : " & lignes(4) & vbNewLine
                        buf2 = buf2 & "TEX|" & fs & vbNewLine

                    Case "A4"
                        buf = buf & vbNewLine
                        buf = buf & "Identification de la demande" & vbNewLine
                        buf = buf & "     Ident. prescripteur : " & lignes(2) & vbNewLine
                        buf = buf & "     Date de demande : " & OF_DateHealthOne2String(lignes(3)) & vbNewLine
                        buf = buf & "     Type de protocole : " & lignes(5) & vbNewLine
                        buf2 = buf2 & "TEX|" & fs & vbNewLine

                    Case "L1"
                        ' Fields 4 to 7 all empty means a heading-like line, so it starts on a new
                        ' line. Otherwise it is indented. With 3 "GLY", 4 "", 5 "g/l", 6 "H" and 7
                        ' "1.02", the line is "     GLY (g/l) : 1.02 (H)".
                        If Len(lignes(4)) > 0 Or Len(lignes(5)) > 0 Or Len(lignes(6)) > 0 Or Len(lignes(7)) > 0 Then
                            buf = buf & "     "
                        Else
                            buf = buf & vbNewLine
                        End If
                        buf = buf & lignes(3)
                        If Len(lignes(4)) > 0 And Len(lignes(5)) > 0 Then
                            buf = buf & " (" & lignes(4) & " " & lignes(5) & ") : "
                        Else
                            If Len(lignes(4)) > 0 Then
                                buf = buf & " (" & lignes(4) & ") : "
                            Else
                                If Len(lignes(5)) > 0 Then
                                    buf = buf & " (" & lignes(5) & ") : "
                                Else
                                    buf = buf & " : "
                                End If
                            End If
                        End If
                        If Len(lignes(7)) > 0 Then
                            buf = buf & lignes(7)
                        End If
                        ' A flag of "C" is never shown.
                        If Len(lignes(6)) > 0 And lignes(6) <> "C" Then
                            buf = buf & " (" & lignes(6) & ")"
                        End If
                        buf = buf & vbNewLine
                        buf2 = buf2 & "TEX|" & fs & vbNewLine

                    Case "L5"
                        ' A heading is written only when the code in field 2 changes, so
                        ' consecutive L5 lines share one heading.
                        If lignes(2) <> analyse Then
                            buf = buf & vbNewLine
                            buf = buf & "Analyse : " & OF_AnalyseHealthOne2Libelle(lignes(2)) & vbNewLine
                            analyse = lignes(2)
                        End If
                        buf = buf & "     " & lignes(7) & vbNewLine
                        buf2 = buf2 & "TEX|" & fs & vbNewLine

                    ' Unhandled record types go only into the original copy.
                    Case Else
                        buf2 = buf2 & "TEX|" & fs & vbNewLine

                End Select

            End If

        End While

        ' Flushes the output opened by the last A1, which the loop never closes itself.
        If nouveau_fichier Then
            On Error GoTo l0
            OF_EcrireFinFichierFichierHealthOne(29, buf, buf2, lignes2)
            nb_fichiers_a_traiter += 1
            ReDim Preserve fichiers_a_traiter(nb_fichiers_a_traiter)
            fichiers_a_traiter(nb_fichiers_a_traiter) = f2
        End If
        FileClose(28)
        Return True

' Any processing error shows the message, closes both fixed file numbers and returns False.
' Outputs already listed in fichiers_a_traiter stay listed.
l0:     MsgBox("Erreur " & CStr(Err.Number) & " (" & ErrorToString() & ")" & vbNewLine & "pendant le traitement du fichier : " & f, MsgBoxStyle.Critical, "Module de communication IxraNix")
        On Error Resume Next
        FileClose(28)
        FileClose(29)
        Return False

    End Function

    ''' <summary>
    ''' The caller must have opened fileno for output; this routine writes the block and closes it.
    ''' </summary>
    Public Sub OF_EcrireFinFichierFichierHealthOne(ByRef fileno As Short, ByRef fichier_clair As String, ByRef fichier_original As String, ByRef lignes_entete_hprim() As String)

        Dim i As Short

        ' Fixed first line, printed as-is.
        Print(fileno, "LABOFISI                                CABFISI                                 DALNERIA                                    0000                                                                                                                                    ", TAB())

        ' Slot 0 of the header array is never written; slots 1 to 12 each give one line.
        For i = 1 To 12
            PrintLine(fileno, lignes_entete_hprim(i))
        Next

        PrintLine(fileno, fichier_clair)
        PrintLine(fileno, fichier_original)

        PrintLine(fileno, "****FINFICHIER****")
        FileClose(fileno)

    End Sub

    ''' <summary>
    ''' Takes the first two characters, the next two and the last four: "05031990" becomes
    ''' "05/03/1990".
    ''' </summary>
    Public Function OF_DateHealthOne2String(ByRef d As String) As String

        Return Left(d, 2) & "/" & Mid(d, 3, 2) & "/" & Right(d, 4)

    End Function

    ''' <summary>
    ''' Case-insensitive lookup of the codes in L5 field 2.
    ''' </summary>
    Public Function OF_AnalyseHealthOne2Libelle(ByRef a As String) As String

        Select Case UCase(a)
            Case "ANATA" : Return "Anatomo-pathologie"
            Case "CARDI" : Return "Cardiologie"
            Case "CHIRO" : Return "Chirurgie"
            Case "DERMA" : Return "Dermatologie"
            Case "DIVER", "DIV" : Return "Divers"
            Case "ENDOS" : Return "Gastro-entérologie (endoscopie)"
            Case "GASTR" : Return "Gastro-entérologie"
            Case "GYNEC" : Return "Gynécologie"
            Case "INTER" : Return "Médecine interne"
            Case "NEURO" : Return "Neurologie"
            Case "PEDIA" : Return "Pédiatrie"
            Case "PNEUM" : Return "Pneumologie"
            Case "RADIO" : Return "Radiologie"
            Case "REANI" : Return "Réanimation"
            Case "RHINO" : Return "ORL"
            Case "RHUMA" : Return "Rhumatologie"
            Case "UROLO" : Return "Urologie"
            ' Unknown codes come back unchanged, with their original case.
            Case Else : Return a
        End Select

    End Function

End Module
