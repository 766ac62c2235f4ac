' Receives a 2D code and hands what it decodes to a caller-supplied callback. The code arrives
' either as keystrokes typed into tbQrCode or as bytes from a serial reader. Showing the form
' resets its state. The first text change then starts LireQrCode on a background thread, which
' polls the box until the text looks complete, remaps the characters with traduirecodebarre and
' passes both versions to LireTexteQrCode. LireTexteQrCode picks a parser from the type field, or
' from the text's prefix in generic mode. It fills public fields (idPresc, cip, tokenVitale,
' infosAMC, messageErreur) and then runs the callback through Invoke on the locSync form's UI
' thread. Option Compare Text makes every string =, <> and Select Case comparison here
' case-insensitive.
Option Compare Text
Imports System.IO.Ports
Imports System.Threading
Imports Teleservices.Structures_publiques_services
Imports System.Management

Public Class frmLectQrCode
    Public Shared frmQrCode As frmLectQrCode = Nothing
    ''' <summary>
    ''' Raised by one each time the form becomes visible; the only other code that touches it
    ''' assigns it to itself.
    ''' </summary>
    Public Shared CompteurAffichages As Integer = 0
    Public idPresc As String
    Public cip As String
    Public datePeremption As String
    Public numeroLot As String
    ''' <summary>
    ''' Holds an empty string when a read succeeds. Callback receivers read it, together with the
    ''' other public fields, after the Invoke returns.
    ''' </summary>
    Public messageErreur As String = ""
    Private thrQrCodeReader As Thread

    ''' <summary>
    ''' Generic mode does not fix a format in advance: LireTexteQrCode picks the parser from the
    ''' first characters of the raw text.
    ''' </summary>
    Public Enum typeLecture
        generique
        ePrescription
        Medicament
        APCV
        AMC
        Vaccin
        modeAuto
    End Enum

    ''' <summary>
    ''' port serves the generic reader and portAMC the AMC reader; dataReceivedQrCode_Interne picks
    ''' one by its type argument.
    ''' </summary>
    Private WithEvents port As SerialPort
    Private WithEvents portAMC As SerialPort
    Public tokenVitale As String

    ''' <summary>
    ''' Filled from the '#'-separated fields of an AMC code in LireTexteQrCode.
    ''' </summary>
    Public Structure InfosAMCStruct
        Public numeroAMC As String
        Public numeroAdherent As String
        Public typeConvention As String
        Public CSR As String
    End Structure
    Public infosAMC As InfosAMCStruct

    ''' <summary>
    ''' Set by the first TextChanged so that one reader thread runs per display; VisibleChanged
    ''' clears it when the form is shown again.
    ''' </summary>
    Public bloqueChangeText As Boolean = False

    ''' <summary>
    ''' The callbacks run on the UI thread of locSync (or locSyncAMC) through Control.Invoke, which
    ''' blocks the reading thread until they return.
    ''' </summary>
    Public majIdPrescAPCV As StringCallbackMethode = Nothing
    Public majIdPrescAMC As BasicCallbackMethode = Nothing
    Public majIdPresc As BasicCallbackMethode = Nothing
    Public type As typeLecture
    Public locSync As Windows.Forms.Form
    Public locSyncAMC As Windows.Forms.Form
    ''' <summary>
    ''' Copies of the mode, target form and callback taken just before thrGenerique starts, so that
    ''' CallRetourGenerique uses fixed values.
    ''' </summary>
    Public typeLectureGeneric As typeLecture
    Public locSyncGeneric As Windows.Forms.Form
    Public majIdPrescGeneric As BasicCallbackMethode = Nothing


    Public Sub New()
        InitializeComponent()
        messageErreur = ""
    End Sub

    ''' <summary>
    ''' Aborting the reader thread raises ThreadAbortException in it; the filter on
    ''' LireTexteQrCode's Catch lets that pass without reporting an error.
    ''' </summary>
    Private Sub frmLectQrCode_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        If thr IsNot Nothing Then
            thr.Abort()
            thr = Nothing
        End If
        Me.Visible = False
    End Sub

    Private Sub frmLectQrCode_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Focusing the box makes the scanner's keystrokes land in tbQrCode and trigger
        ' TextChanged.
        idPresc = ""
        tbQrCode.Focus()
    End Sub

    ''' <summary>
    ''' Takes the leading run of letters, digits, spaces and hyphens off str (passed ByRef) and
    ''' returns it. Example: str = "ABC-1"",x" returns "ABC-1" and leaves str = "",x". If the first
    ''' character is anything else, it returns "" and str is unchanged.
    ''' </summary>
    Private Function lireChaine(ByRef str As String) As String
        Dim chaine As String = ""
        For i As Integer = 0 To str.Length - 1
            If Char.IsLetter(str(i)) Or Char.IsDigit(str(i)) Or str(i) = " " Or str(i) = "-" Then
                chaine = chaine + str(i)
            Else
                Exit For
            End If
        Next
        str = str.Substring(chaine.Length)
        Return chaine
    End Function

    ''' <summary>
    ''' Takes a leading number off str: digits, a minus sign only in first place, and commas or dots
    ''' after the first place. Example: "-12.5x" returns "-12.5" and leaves "x"; "x12" returns "".
    ''' </summary>
    Private Function lireNombre(ByRef str As String) As String
        Dim chaine As String = ""
        For i As Integer = 0 To str.Length - 1
            If Char.IsDigit(str(i)) Or (i = 0 And str(i) = "-") Or (i > 0 And str(i) = ",") Or (i > 0 And str(i) = ".") Then
                chaine = chaine + str(i)
            Else
                Exit For
            End If
        Next
        str = str.Substring(chaine.Length)
        Return chaine
    End Function

    ''' <summary>
    ''' Runs on thrGenerique, so the blocking Invoke happens on that thread and not on the reading
    ''' thread; any exception is discarded.
    ''' </summary>
    Public Sub CallRetourGenerique()
        Try
            Me.locSyncGeneric.Invoke(Me.majIdPrescGeneric)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' texteQrCode is the text after traduirecodebarre and textTest is the raw text. The first
    ''' matching branch wins: an explicit type, or generic mode plus a raw prefix ("{""S"":{", "01",
    ''' "PB83N8", "AMC").
    ''' </summary>
    Public Sub LireTexteQrCode(texteQrCode As String, textTest As String)
        Try
            If type = typeLecture.ePrescription Or (type = typeLecture.generique And Not Microsoft.VisualBasic.Left(textTest, 6) <> "{""S"":{") Then
                Dim match As String = "{""S"":{""V"":"
                ' If the raw text already starts with the JSON header but the translated text does
                ' not, the raw text is used. Substring throws when textTest is shorter than 10
                ' characters, and the outer Catch then reports the error to the callback.
                If textTest.Substring(0, match.Length) = match And Not texteQrCode.Substring(0, match.Length) = match Then
                    texteQrCode = textTest
                End If

                ' Each key offset skips the quoted key and the colon: """V""" is 3 characters, so
                ' pos + 4 lands on the value.
                Dim pos As Integer = texteQrCode.IndexOf("""V""")

                If pos > 0 Then
                    Dim macchaine As String = texteQrCode.Substring(pos + 4)
                    ' The implicit conversion to Double throws on a non-numeric value, and the
                    ' error is then reported by the Catch below.
                    Dim version As Double = lireNombre(macchaine)
                    ' Only version 2 is accepted. Any other version is logged, reported to the
                    ' callback and ends the read.
                    If Not version = 2 Then
                        messageErreur = "Les données du code 2D ne sont pas exploitables : numéro de version " & version & " incompatible"
                        ePrescription.logEPrescription(messageErreur, "", "lire", "PR_L_NRS")
                        If Not Me.majIdPresc Is Nothing Then
                            Me.locSync.Invoke(Me.majIdPresc)
                        End If
                        Return
                    End If
                End If

                Dim pos1 As Integer = texteQrCode.IndexOf("""N""")

                If pos1 > 0 Then
                    ' The offset 5 also skips the opening quote of the string value: in
                    ' "N":"DUPONT" the read starts at D and lireChaine stops at the closing quote.
                    Dim macchaine As String = texteQrCode.Substring(pos1 + 5)
                    Dim nom As String = lireChaine(macchaine)
                    If nom.Length > 90 Then
                        messageErreur = "Les données du code 2D ne sont pas exploitables : nom du patient doit etre au maximum de 90 caractères (ici : " & nom.Length & " )"
                        ePrescription.logEPrescription(messageErreur, "", "lire", "PR_L_CTR")
                        If Not Me.majIdPresc Is Nothing Then
                            Me.locSync.Invoke(Me.majIdPresc)
                            Return
                        End If
                    End If
                End If

                ' The search starts at pos1. When "N" is absent, pos1 is -1, IndexOf throws, and
                ' the outer Catch reports the error to the callback.
                Dim pos2 As Integer = texteQrCode.IndexOf("""P""", pos1)

                If pos2 > 0 Then
                    Dim macchaine As String = texteQrCode.Substring(pos2 + 5)
                    Dim prenom As String = lireChaine(macchaine)
                    If prenom.Length > 90 Then
                        messageErreur = "Les données du code 2D ne sont pas exploitables : prénom du patient doit etre au maximum de 90 caractères (ici : " & prenom.Length & " )"
                        ePrescription.logEPrescription(messageErreur, "", "lire", "PR_L_CTR")
                        If Not Me.majIdPresc Is Nothing Then
                            Me.locSync.Invoke(Me.majIdPresc)
                            Return
                        End If
                    End If
                End If

                Dim pos3 As Integer = texteQrCode.IndexOf("""ID""")
                If pos3 > 0 Then
                    ' The offset 6 skips "ID", the colon and the opening quote.
                    Dim macchaine As String = texteQrCode.Substring(pos3 + 6)
                    Me.idPresc = lireChaine(macchaine)
                End If
                ' The callback runs whether or not the id is valid. A receiver tells the two cases
                ' apart by messageErreur, which stays empty only when the id is exactly 18
                ' characters.
                If Me.idPresc.Length = 18 Then
                    If Not Me.majIdPresc Is Nothing Then
                        Me.locSync.Invoke(Me.majIdPresc)
                    End If
                Else
                    Me.messageErreur = "Les données du code 2D ne sont pas exploitables : id prescription " & Me.idPresc & " incompatible (longeur 18 caractères)"
                    If Not Me.majIdPresc Is Nothing Then
                        Me.locSync.Invoke(Me.majIdPresc)
                    End If
                End If

            ElseIf type = typeLecture.Medicament Or (type = typeLecture.generique And Microsoft.VisualBasic.Left(textTest, 2) = "01") Then
                ' The raw text is preferred when its first 16 characters are numeric and the
                ' translated ones are not. A text shorter than 16 makes Substring throw, and the
                ' Catch ignores that for this branch.
                If IsNumeric(textTest.Substring(0, 16)) And Not IsNumeric(texteQrCode.Substring(0, 16)) Then
                    texteQrCode = textTest
                End If
                ' Mid is 1-based. The loop reads a two-character tag and then a field: tag 01 is
                ' followed by 14 characters (cip), tag 17 by 6 (datePeremption) and tag 10 by up
                ' to 6 (numeroLot). An unknown tag only advances the pointer by 2.
                Dim pointeur As Integer = 1
                While pointeur < texteQrCode.Length
                    Dim sequence As String = Mid(texteQrCode, pointeur, 2)
                    pointeur = pointeur + 2
                    If sequence = "01" Then
                        cip = Mid(texteQrCode, pointeur, 14)
                        pointeur = pointeur + 14
                    ElseIf sequence = "17" Then
                        datePeremption = Mid(texteQrCode, pointeur, 6)
                        pointeur = pointeur + 6
                    ElseIf sequence = "10" Then
                        ' Example: the rest "AB1" & vbCrLf trims to "AB1" (3 characters), which is
                        ' stored whole and advances the pointer by 3. A rest of 6 or more
                        ' characters keeps only its first 6.
                        Dim ancnumlot As String = Mid(texteQrCode, pointeur)
                        ancnumlot = ancnumlot.Replace(vbCr, "")
                        ancnumlot = ancnumlot.Replace(vbLf, "")
                        ancnumlot = Trim(ancnumlot)
                        If ancnumlot.Length < 6 Then
                            numeroLot = ancnumlot
                            pointeur = pointeur + ancnumlot.Length
                        Else
                            numeroLot = Mid(texteQrCode, pointeur, 6)
                            pointeur = pointeur + 6
                        End If
                    End If
                End While
                ' The callback fires only once a CIP has been read.
                If cip.Length > 0 Then
                    If Not Me.majIdPresc Is Nothing Then
                        Me.locSync.Invoke(Me.majIdPresc)
                    End If
                End If
            ElseIf type = typeLecture.APCV Or (type = typeLecture.generique And Not Microsoft.VisualBasic.Left(textTest, 6) <> "PB83N8") Then
                ' For APCV the raw, untranslated text is the token, and it is passed as the
                ' callback's argument.
                tokenVitale = textTest
                If tokenVitale.Length > 0 And Not Me.majIdPrescAPCV Is Nothing Then
                    Me.locSync.Invoke(Me.majIdPrescAPCV, tokenVitale)
                End If
            ElseIf type = typeLecture.AMC Or (type = typeLecture.generique And Not Microsoft.VisualBasic.Left(textTest, 3) <> "AMC") Then
                ' The translated text is replaced by the raw text unless it contains both '#' and
                ' '/'.
                If Not texteQrCode.Contains("#") Or Not texteQrCode.Contains("/") Then
                    texteQrCode = textTest
                End If
                ' Example: "AMC#x#123#C1#4567#AB/Z" gives numeroAMC "123", CSR "C1",
                ' numeroAdherent "4567" and typeConvention "AB". Fewer than six fields make the
                ' indexing throw, and the Catch ignores that for this branch.
                Dim tabStr() As String = texteQrCode.Split("#"c)
                infosAMC.numeroAMC = tabStr(2)
                infosAMC.CSR = tabStr(3)
                infosAMC.numeroAdherent = tabStr(4)
                ' An adherent number longer than 8 characters is discarded rather than truncated.
                If infosAMC.numeroAdherent.Length > 8 Then
                    infosAMC.numeroAdherent = ""
                End If
                Dim typeConvention As String = tabStr(5)
                ' Fields 5 and later are joined back with '#', so a convention that itself
                ' contains '#' stays whole.
                For i As Integer = 6 To tabStr.Length - 1
                    typeConvention = typeConvention + "#" + tabStr(i)
                Next
                Dim pos4 As Integer = typeConvention.IndexOf("/")
                ' Keeps the characters before the first '/': with "AB/Z", pos4 = 2 and Mid gives
                ' "AB".
                infosAMC.typeConvention = Mid(typeConvention, 1, pos4)
                If Not Me.majIdPresc Is Nothing Then
                    ' While an earlier callback thread is still running, the AMC callback is
                    ' invoked directly on this thread, and only if that thread was started for
                    ' AMC. Otherwise the target is copied and a new background thread makes the
                    ' call.
                    If Me.thrGenerique IsNot Nothing AndAlso Me.thrGenerique.IsAlive Then
                        'destinataire AMC force
                        If Me.typeLectureGeneric = typeLecture.AMC Then
                            Me.locSyncAMC.Invoke(Me.majIdPrescAMC)
                        End If
                    Else
                        Me.typeLectureGeneric = typeLecture.AMC
                        Me.locSyncGeneric = Me.locSync
                        Me.majIdPrescGeneric = Me.majIdPresc
                        Me.thrGenerique = New Thread(AddressOf Me.CallRetourGenerique)
                        Me.thrGenerique.IsBackground = True
                        Me.thrGenerique.Start()
                    End If
                End If
            End If

        Catch ex As Exception When Not TypeOf ex Is ThreadAbortException
            ' Only the e-prescription's receiver tells a failed read apart, by messageErreur.
            If type = typeLecture.ePrescription Or (type = typeLecture.generique And Microsoft.VisualBasic.Left(textTest, 6) = "{""S"":{") Then
                ' The exception text is appended to the error message so the receiver sees why
                ' parsing failed.
                messageErreur = "Les données du code 2D ne sont pas exploitables : " & ex.Message
                If Not Me.majIdPresc Is Nothing Then
                    Try
                        Me.locSync.Invoke(Me.majIdPresc)
                    Catch
                    End Try
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the thread started by TextChanged. It polls tbQrCode every 100 ms until the text
    ''' looks complete for the current type, then translates and parses it.
    ''' </summary>
    Public Sub LireQrCode()
        Dim templStr As String = ""
        Dim textTest As String = ""

        If type = typeLecture.AMC Then
            ' In AMC mode it first waits for 4 characters, then for a '/' in either the raw or the
            ' translated text.
            While Me.tbQrCode.Text.Length < 4
                Thread.Sleep(100)
            End While
            While Not Me.tbQrCode.Text.Contains("/") And Not templStr.Contains("/")
                textTest = Me.tbQrCode.Text
                templStr = traduirecodebarre(Me.tbQrCode.Text)
                Thread.Sleep(100)
            End While
        End If
        If type = typeLecture.APCV Or type = typeLecture.generique Then
            While Me.tbQrCode.Text.Length < 6
                Thread.Sleep(100)
            End While
            Dim texteLu As String = ""
            ' Stops when the text ends with "==" or "=" followed by CR LF, or when 100 ms pass
            ' with no new characters.
            While Microsoft.VisualBasic.Right(Me.tbQrCode.Text, 4) <> "==" + vbCrLf And Microsoft.VisualBasic.Right(Me.tbQrCode.Text, 3) <> "=" + vbCrLf
                Dim lentemp As Object = Me.tbQrCode.Text.Length
                Thread.Sleep(100)
                If lentemp = Me.tbQrCode.Text.Length Then
                    'On sort si une pause n'a pas apporte plus de texte
                    Exit While
                End If
            End While
            texteLu = Me.tbQrCode.Text
        End If
        If type = typeLecture.ePrescription Then
            ' After a 1.5 s pause it waits until the text reaches 326 characters, or contains at
            ' least one '{' and as many '}' as '{'. Example: a complete {"S":{...}} object has
            ' balanced braces and ends the wait.
            Thread.Sleep(1500)
            textTest = Me.tbQrCode.Text
            While Me.tbQrCode.Text.Length < 326 And (Me.tbQrCode.Text.Count(Function(c As Char) c = "{") = 0 Or Me.tbQrCode.Text.Count(Function(c As Char) c = "{") <> Me.tbQrCode.Text.Count(Function(c As Char) c = "}"))
                textTest = Me.tbQrCode.Text
                Thread.Sleep(100)
            End While
        End If
        If type = typeLecture.Medicament Then
            ' For a medicine code it waits until at least 32 characters have arrived.
            While Me.tbQrCode.Text.Length < 32
                Thread.Sleep(100)
            End While
        End If
        Try
            ' The raw text is taken first so that both arguments come from the same state of the
            ' box; parsing errors are discarded.
            Dim tst As String = Me.tbQrCode.Text
            templStr = traduirecodebarre(Me.tbQrCode.Text)
            LireTexteQrCode(templStr, tst)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps a one-character domain code to its four-letter code, ignoring case: "g" and "G" both
    ''' give "MEDG". Any other input gives "".
    ''' </summary>
    Public Shared Function getDomaineConventionQrCode(StrDom As String) As String
        StrDom = StrDom.ToUpper()
        Select Case StrDom
            Case "I"
                getDomaineConventionQrCode = "AMI"
            Case "K"
                getDomaineConventionQrCode = "AMM"
            Case "Y"
                getDomaineConventionQrCode = "AMY"
            Case "2"
                getDomaineConventionQrCode = "AMO"
            Case "3"
                getDomaineConventionQrCode = "AMP"
            Case "A"
                getDomaineConventionQrCode = "AUDI"
            Case "C"
                getDomaineConventionQrCode = "CSTE"
            Case "D"
                getDomaineConventionQrCode = "DENT"
            Case "E"
                getDomaineConventionQrCode = "EXTE"
            Case "H"
                getDomaineConventionQrCode = "HOSP"
            Case "L"
                getDomaineConventionQrCode = "LABO"
            Case "1"
                getDomaineConventionQrCode = "LPPS"
            Case "G"
                getDomaineConventionQrCode = "MEDG"
            Case "S"
                getDomaineConventionQrCode = "MEDS"
            Case "O"
                getDomaineConventionQrCode = "OPTI"
            Case "P"
                getDomaineConventionQrCode = "PHAR"
            Case "R"
                getDomaineConventionQrCode = "RADL"
            Case "F"
                getDomaineConventionQrCode = "SAGE"
            Case "T"
                getDomaineConventionQrCode = "TRAN"
            Case Else
                getDomaineConventionQrCode = ""
        End Select
    End Function

    ''' <summary>
    ''' thr is the reader thread for typed input and is aborted in Deactivate. thrGenerique makes
    ''' the AMC callback, and its IsAlive state decides which AMC path runs.
    ''' </summary>
    Private thr As System.Threading.Thread
    Private thrGenerique As System.Threading.Thread

    ''' <summary>
    ''' Each scanned character raises this event, but only the first one after the form is shown
    ''' starts a reader.
    ''' </summary>
    Private Sub tbQrCode_TextChanged(sender As Object, e As EventArgs) Handles tbQrCode.TextChanged
        If Not bloqueChangeText Then
            bloqueChangeText = True
            thr = New Thread(AddressOf Me.LireQrCode)
            thr.IsBackground = True
            thr.Start()

        End If
    End Sub

    ''' <summary>
    ''' Dans le cadre d'une lecture de code QR par douchette, les accents disparaissent, une fonction est donc necessaire
    '''  pour remplacer les characteres non reconnus
    ''' </summary>
    Public Shared Function traduirecodebarre(ByVal entree As String) As String
        ' Each character is mapped on its own. Letters other than a, q, w, z and m pass through
        ' unchanged. The characters "¨", "£" and "%" become "{", "}" and a double quote, which
        ' rebuilds the JSON of an e-prescription. An unmapped character becomes "?" + its Asc code
        ' + "?", e.g. "#" (Asc 35) gives "?35?".
        traduirecodebarre = ""

        Dim c, s As Integer
        Dim lu As String = ""

        For s = 1 To Len(entree)
            c = s : lu = Mid(entree, c, 1)
            ' Under Option Compare Text, these Case tests ignore case, so Case "a" also catches
            ' "A". That is why Char.IsUpper chooses the output.
            Select Case lu
                ' Gestion des accents
                Case "¨"
                    traduirecodebarre = traduirecodebarre & "{"
                Case "£"
                    traduirecodebarre = traduirecodebarre & "}"
                Case "%"
                    traduirecodebarre = traduirecodebarre & """"

                Case "ç"
                    traduirecodebarre = traduirecodebarre & "9"
                Case "è"
                    traduirecodebarre = traduirecodebarre & "7"
                Case "é"
                    traduirecodebarre = traduirecodebarre & "2"
                Case "ù"
                    traduirecodebarre = traduirecodebarre & "'"
                Case "b" To "l", "n" To "p", "r" To "v", "x" To "y"
                    traduirecodebarre = traduirecodebarre & lu
                Case "a"
                    traduirecodebarre = traduirecodebarre & If(Char.IsUpper(lu, 0), "Q", "q")
                Case "m"
                    traduirecodebarre = traduirecodebarre & If(Char.IsUpper(lu, 0), ":", ";")
                Case ","
                    traduirecodebarre = traduirecodebarre & "m"
                Case "q"
                    traduirecodebarre = traduirecodebarre & If(Char.IsUpper(lu, 0), "A", "a")
                Case "w"
                    traduirecodebarre = traduirecodebarre & If(Char.IsUpper(lu, 0), "Z", "z")
                Case "z"
                    traduirecodebarre = traduirecodebarre & If(Char.IsUpper(lu, 0), "W", "w")
                Case "B" To "L", "N" To "P", "R" To "V", "X" To "Y"
                    traduirecodebarre = traduirecodebarre & lu
                Case "M"
                    traduirecodebarre = traduirecodebarre & ":"
                Case "Q"
                    traduirecodebarre = traduirecodebarre & "A"
                Case "W"
                    traduirecodebarre = traduirecodebarre & "Z"
                Case "Z"
                    traduirecodebarre = traduirecodebarre & "W"
                Case ";"
                    traduirecodebarre = traduirecodebarre & ","
                Case "?"
                    traduirecodebarre = traduirecodebarre & "M"
                Case "é"
                    traduirecodebarre = traduirecodebarre & "2"
                Case "=", "+", ","
                    traduirecodebarre = traduirecodebarre & lu
                Case Else
                    ' Remaining characters are matched by Asc code. Example: the digit "1" (Asc
                    ' 49) becomes "!" and "_" (Asc 95) becomes "8".
                    Select Case Asc(lu)
                        Case 32
                            traduirecodebarre = traduirecodebarre & " "
                        Case 33
                            traduirecodebarre = traduirecodebarre & "/"
                        Case 34
                            traduirecodebarre = traduirecodebarre & "3"
                        Case 38
                            traduirecodebarre = traduirecodebarre & "1"
                        Case 39
                            traduirecodebarre = traduirecodebarre & "4"
                        Case 40
                            traduirecodebarre = traduirecodebarre & "5"
                        Case 41
                            traduirecodebarre = traduirecodebarre & "-"
                        Case 45
                            traduirecodebarre = traduirecodebarre & "6"
                        Case 48
                            traduirecodebarre = traduirecodebarre & ")"
                        Case 49
                            traduirecodebarre = traduirecodebarre & "!"
                        Case 50
                            traduirecodebarre = traduirecodebarre & "@"
                        Case 51
                            traduirecodebarre = traduirecodebarre & "#"
                        Case 52
                            traduirecodebarre = traduirecodebarre & "$"
                        Case 53
                            traduirecodebarre = traduirecodebarre & "%"
                        Case 55
                            traduirecodebarre = traduirecodebarre & "&"
                        Case 56
                            traduirecodebarre = traduirecodebarre & "*"
                        Case 58
                            traduirecodebarre = traduirecodebarre & "."
                        Case 59
                            traduirecodebarre = traduirecodebarre & ","
                        Case 95
                            traduirecodebarre = traduirecodebarre & "8"
                        Case 224
                            traduirecodebarre = traduirecodebarre & "0"
                        Case 231
                            traduirecodebarre = traduirecodebarre & "9"
                        Case 232
                            traduirecodebarre = traduirecodebarre & "7"
                        Case 233
                            traduirecodebarre = traduirecodebarre & "2"
                        Case 249
                            traduirecodebarre = traduirecodebarre & "'"
                        ' CR and LF are kept, so the end-of-scan line break survives for the "=" +
                        ' vbCrLf test in LireQrCode.
                        Case 13
                            traduirecodebarre = traduirecodebarre & vbCr
                        Case 10
                            traduirecodebarre = traduirecodebarre & vbLf
                        Case Else
                            traduirecodebarre = traduirecodebarre & "?" & Asc(lu) & "?"
                    End Select
            End Select
        Next s
    End Function

    Private Sub frmLectQrCode_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            If frmLectQrCode.CompteurAffichages Mod 2 = 1 Then
                ' Activate=> (par modal)Shown => hide => VisibleChanged(false) => VisibleChanged(true) => de nouveau hide => VisibleChanged(false)
                CompteurAffichages = CompteurAffichages
            End If
            CompteurAffichages = CompteurAffichages + 1

            ' The serial reader is opened only in generic mode, and only when no open port is
            ' held; other modes rely on typed input.
            Dim lecteurFonctionne As Boolean = True
            If port Is Nothing Then
                lecteurFonctionne = False
            Else
                lecteurFonctionne = port.IsOpen
            End If
            If type = typeLecture.generique And Not lecteurFonctionne Then
                EcouterLecteurQrCode(type)
            End If


            ' The text is cleared before bloqueChangeText is reset. When the flag is still set,
            ' the TextChanged raised by clearing starts no reader.
            Me.messageErreur = ""
            Me.idPresc = ""
            tbQrCode.ForeColor = Color.White
            tbQrCode.Text = ""
            tbQrCode.Focus()

            ' Centers the form on the primary screen: a 1920-pixel screen and a 400-pixel form
            ' give Left = 960 - 200 = 760.
            Me.Left = Screen.PrimaryScreen.Bounds.Width / 2 - Me.Width / 2
            Me.Top = Screen.PrimaryScreen.Bounds.Height / 2 - Me.Height / 2
            Me.TopMost = True
            bloqueChangeText = False
        End If
    End Sub

    Private Sub tbQrCode_KeyDown(sender As Object, e As KeyEventArgs) Handles tbQrCode.KeyDown
    End Sub

    ''' <summary>
    ''' Runs on the serial port's event thread. The type argument only chooses the port; parsing
    ''' still follows the form's type field.
    ''' </summary>
    Private Sub dataReceivedQrCode_Interne(type As typeLecture)
        Dim lePort As SerialPort = If(type = typeLecture.AMC, Me.portAMC, Me.port)
        Try
            ' A VB array bound of n creates n + 1 elements. With 10 bytes waiting, the array holds
            ' 11, Read asks for 10 and the decode covers the first 9, dropping the last byte
            ' received.
            Dim Buffer(lePort.BytesToRead) As Byte
            lePort.Read(Buffer, 0, Buffer.Length - 1)
            Dim str As String = System.Text.Encoding.UTF8.GetString(Buffer, 0, Buffer.Length - 2)
            str = str
            ' Bytes from the port need no remapping, so the same string is passed as both the
            ' translated and the raw text.
            Me.LireTexteQrCode(str, str)
        Catch ex As Exception
            ' On failure the port is closed and its reference dropped, so the next display in
            ' generic mode opens it again.
            If lePort IsNot Nothing Then
                Try
                    lePort.Close()
                Catch
                End Try
            End If
            If type = typeLecture.AMC Then
                portAMC = Nothing
            Else
                port = Nothing
            End If
        End Try
    End Sub

    Public Sub dataReceivedQrCode(ByVal eventSender As System.Object, ByVal eventArgs As  _
        System.IO.Ports.SerialDataReceivedEventArgs)
        dataReceivedQrCode_Interne(frmLectQrCode.typeLecture.generique)
    End Sub

    Public Sub dataReceivedQrCodeAMC(ByVal eventSender As System.Object, ByVal eventArgs As  _
        System.IO.Ports.SerialDataReceivedEventArgs)
        dataReceivedQrCode_Interne(frmLectQrCode.typeLecture.AMC)
    End Sub

    ''' <summary>
    ''' Generic mode uses port; every other type uses portAMC. The field is passed ByRef so that the
    ''' helper can store the new SerialPort in it.
    ''' </summary>
    Public Sub EcouterLecteurQrCode(type As typeLecture)
        If type = typeLecture.generique Then
            EcouterLecteurQrCode_Interne(port, New SerialDataReceivedEventHandler(AddressOf dataReceivedQrCode))
        Else
            EcouterLecteurQrCode_Interne(portAMC, New SerialDataReceivedEventHandler(AddressOf dataReceivedQrCodeAMC))
        End If
    End Sub

    Public Sub errorPort(sender As Object, err As SerialErrorReceivedEventArgs)

    End Sub

    ''' <summary>
    ''' Lists Plug and Play devices through WMI. Each device whose id contains the given string gets
    ''' its port opened at &amp;H2580 (9600) baud, 8 data bits, no parity, one stop bit. If several
    ''' devices match, the field keeps the last one.
    ''' </summary>
    Private Sub EcouterLecteurQrCode_Interne(ByRef port As SerialPort, ByRef callBack As SerialDataReceivedEventHandler)
        Dim query As New ManagementObjectSearcher("Select * From Win32_PnPEntity")
        Dim list As ManagementObjectCollection
        Dim nbRef As Integer = -1
        list = query.Get()
        For Each info As ManagementObject In list
            Try
                Dim tout As String = info.ToString()
                Dim caption As String = ""
                Try
                    If info("Caption") IsNot Nothing Then
                        caption = info("Caption").ToString()
                    End If
                Catch
                End Try
                Dim deviceId As String = CStr(info("deviceId"))
                If (deviceId.Contains("VID_AC90&PID_3003")) Then
                    ' Takes the port name from the caption's trailing "(COMn)": "Device (COM5)"
                    ' gives "COM5". With no "(COM", Substring throws and the outer Try skips the
                    ' device.
                    Dim portComName As String = caption.Substring(caption.LastIndexOf("(COM")).Replace("(", String.Empty).Replace(")", String.Empty)
                    Try
                        ' The thread is created but not started. An unstarted thread is not alive,
                        ' so the AMC path later replaces it with a new one.
                        thrGenerique = New Thread(AddressOf Me.CallRetourGenerique)
                        thrGenerique.IsBackground = True
                        ' The port is stored before Open. If Open fails, the field still holds a
                        ' closed port, and VisibleChanged then retries.
                        port = New SerialPort(portComName, &H2580, Parity.None, 8, StopBits.One)
                        AddHandler port.DataReceived, callBack
                        AddHandler port.ErrorReceived, AddressOf errorPort
                        port.Open()


                    Catch whip As Exception
                    End Try
                End If
            Catch
            End Try
            ' Every WMI object is disposed, including those that threw inside the loop.
            info.Dispose()
        Next
        list.Dispose()
        query.Dispose()
    End Sub

End Class
