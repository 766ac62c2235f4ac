' Stand-in for System.Management (WMI queries), which Mono does not implement: this machine has
' no WMI provider, so every query lists no object, except Win32_PnPEntity, which lists the
' machine's serial ports (/dev/ttyS0 is COM1) as Windows names them. Called members only.
Imports System.Collections

Namespace System.Management

    ''' <summary>
    ''' Stands in for System.Management: a searcher fills a collection with objects made from
    ''' property dictionaries, and reading a property name that an object's dictionary lacks throws
    ''' ManagementException.
    ''' </summary>
    Public Class ManagementException
        Inherits Exception
    End Class

    Public Class PropertyData
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ManagementBaseObject
        Protected ReadOnly valeurs As New Generic.Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        ' Nothing is held open: the values are read when the object is made.
        Public Sub Dispose()
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If Not valeurs.ContainsKey(propertyName) Then Throw New ManagementException()
                Return valeurs(propertyName)
            End Get
        End Property

        Public Function GetPropertyValue(ByVal propertyName As String) As Object
            Return Me(propertyName)
        End Function

        Public ReadOnly Property Properties As Generic.IEnumerable(Of PropertyData)
            Get
                Return valeurs.Select(Function(v) New PropertyData With {.Name = v.Key, .Value = v.Value}).ToList()
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject

        Public Sub New()
        End Sub

        Friend Sub New(ByVal proprietes As Generic.Dictionary(Of String, Object))
            For Each p In proprietes
                valeurs(p.Key) = p.Value
            Next
        End Sub

        ''' <summary>
        ''' The path is ignored here, whereas the real class binds to the object that the path
        ''' names; Get and InvokeMethod fail whatever path is given.
        ''' </summary>
        Public Sub New(ByVal path As String)
        End Sub

        ' Reads the object named by the path: no provider answers, as WMI does for an unknown object.
        Public Sub [Get]()
            Throw New ManagementException()
        End Sub

        Public Function InvokeMethod(ByVal methodName As String, ByVal args As Object()) As Object
            ' Every method call fails here with a ManagementException, whereas the real class runs
            ' the named WMI method and returns its result.
            Throw New ManagementException()
        End Function
    End Class

    Public Class ManagementObjectCollection
        Implements IEnumerable
        Friend ReadOnly objets As New Generic.List(Of ManagementObject)

        Public ReadOnly Property Count As Integer
            Get
                Return objets.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return objets.GetEnumerator()
        End Function

        Public Sub Dispose()
        End Sub
    End Class

    Public Class ManagementObjectSearcher
        Private ReadOnly requete As String

        Public Sub New(ByVal queryString As String)
            requete = queryString
        End Sub

        Public Sub Dispose()
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim resultat As New ManagementObjectCollection()
            ' Only the FROM class is looked at: any WHERE clause or property list in the query is
            ' ignored, so every ttyS port comes back with both Caption and DeviceID, where WMI
            ' would filter the objects and return only the selected properties.
            If Text.RegularExpressions.Regex.IsMatch(requete, "\bfrom\s+Win32_PnPEntity\b", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                For Each port As String In IO.Ports.SerialPort.GetPortNames()
                    Dim n As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(port, "^/dev/ttyS(\d+)$")
                    If Not n.Success Then Continue For
                    Dim com As String = "COM" & (CInt(n.Groups(1).Value) + 1)
                    resultat.objets.Add(New ManagementObject(New Generic.Dictionary(Of String, Object) From {{"Caption", "Port de communication (" & com & ")"}, {"DeviceID", port}}))
                Next
            End If
            Return resultat
        End Function
    End Class
End Namespace
