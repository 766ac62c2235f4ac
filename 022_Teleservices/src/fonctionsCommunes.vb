Option Compare Text

''' <summary>
''' Small helpers shared by every part: database values read as text or numbers, the development
''' stop and the progress bars.
''' </summary>
Public Module fonctionsCommunes

    ''' <summary>
    ''' Set by the host in development mode: StopDev then breaks into the debugger.
    ''' </summary>
    Public FlgDev As Boolean = False

    ''' <summary>
    ''' Gives the value behind a field (or the value itself) as text: Null and Nothing give "".
    ''' </summary>
    Public Function videsinull(ByVal champ As Object) As String
        Dim v As Object = valeurDe(champ)
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return CStr(v)
    End Function

    Public Function videsinothing(ByVal valeur As Object) As String
        If valeur Is Nothing OrElse IsDBNull(valeur) Then Return ""
        Return CStr(valeur)
    End Function

    ''' <summary>
    ''' A date field as a date (its callers format it), Nothing when Null.
    ''' </summary>
    Public Function videsinulldate(ByVal champ As Object) As Date
        Dim v As Object = valeurDe(champ)
        If v Is Nothing OrElse IsDBNull(v) Then Return Nothing
        Return CDate(v)
    End Function

    Public Function zerosinull(ByVal champ As Object) As Double
        Dim v As Object = valeurDe(champ)
        If v Is Nothing OrElse IsDBNull(v) Then Return 0
        If TypeOf v Is String AndAlso Trim(v) = "" Then Return 0
        Return CDbl(v)
    End Function

    ''' <summary>
    ''' Text to number, 0 when empty or Nothing: "0123" gives 123.
    ''' </summary>
    Public Function zerosivide(Optional ByVal valeur As Object = Nothing) As Double
        If valeur Is Nothing OrElse IsDBNull(valeur) Then Return 0
        If Trim(CStr(valeur)) = "" Then Return 0
        Return Val(CStr(valeur))
    End Function

    Public Function zerosivideInt(ByVal valeur As Object) As Integer
        Return CInt(zerosivide(valeur))
    End Function

    ''' <summary>
    ''' A value as text for display and storage: numbers and dates as CStr, text without its
    ''' trailing spaces, Null and Nothing as "".
    ''' </summary>
    Public Function Reduc(Optional ByVal t As Object = Nothing, Optional ByVal idModif As Short = 0) As String
        If t Is Nothing OrElse IsDBNull(t) Then Return ""
        If TypeOf t Is String Then Return RTrim(CStr(t))
        Return CStr(t)
    End Function

    ''' <summary>
    ''' Development stop: breaks into an attached debugger when FlgDev is set, else does nothing.
    ''' </summary>
    Public Sub StopDev(Optional ByVal message As String = "")
        If FlgDev Then
            Debug.Print("StopDev : " & message)
            If Debugger.IsAttached Then Debugger.Break()
        End If
    End Sub

    Public Sub InitProgressBar(ByVal nombre As Integer, ByRef bar As ProgressBar, Optional ByVal valeur As Integer = 0)
        If bar Is Nothing Then Exit Sub
        bar.Minimum = 0
        bar.Maximum = Math.Max(nombre, 1)
        bar.Value = Math.Min(Math.Max(valeur, 0), bar.Maximum)
    End Sub

    Private Function valeurDe(ByVal champ As Object) As Object
        If champ Is Nothing OrElse IsDBNull(champ) Then Return champ
        If TypeOf champ Is String OrElse champ.GetType().IsPrimitive OrElse TypeOf champ Is Date OrElse TypeOf champ Is Decimal Then Return champ
        ' A field (DAO.Field or any object with a Value) gives its Value.
        Return CallByName(champ, "Value", CallType.Get)
    End Function

End Module
