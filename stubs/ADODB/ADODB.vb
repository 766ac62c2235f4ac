' Stand-in for ADODB (ActiveX Data Objects): a Connection to a Jet base ("Data Source=<file>" of
' the connection string) and a forward Recordset on a query, read through the DAO stand-in.
' Written from the callers (the reading of the accounting base).

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Class Connection
    Public ConnectionString As String = ""
    Friend Base As DAO.Database

    Public ReadOnly Property State As ObjectStateEnum
        Get
            Return If(Base Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property

    Public Sub Open(Optional ByVal chaine As String = "")
        If chaine <> "" Then ConnectionString = chaine
        Dim fichier As String = ""
        For Each partie As String In ConnectionString.Split(";"c)
            Dim p As Integer = partie.IndexOf("="c)
            If p > 0 AndAlso partie.Substring(0, p).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then fichier = partie.Substring(p + 1).Trim()
        Next
        ' Only Data Source is read from the string, unlike ADO, which hands the string to the
        ' named provider.
        If fichier = "" Then Throw New InvalidOperationException("Data Source absent de la chaîne de connexion")
        Base = New DAO.DBEngine().OpenDatabase(fichier)
    End Sub

    Public Sub Close()
        If Base IsNot Nothing Then Base.Close()
        Base = Nothing
    End Sub
End Class

Public Class Field
    Private ReadOnly f As DAO.Field
    Friend Sub New(ByVal f As DAO.Field)
        Me.f = f
    End Sub
    Public ReadOnly Property Value As Object
        Get
            Return f.Value
        End Get
    End Property
    Public ReadOnly Property Name As String
        Get
            Return f.Name
        End Get
    End Property
End Class

Public Class Fields
    Private ReadOnly r As Recordset
    Friend Sub New(ByVal r As Recordset)
        Me.r = r
    End Sub
    Default Public ReadOnly Property Item(ByVal nom As Object) As Field
        Get
            Return New Field(r.rs.Fields(nom))
        End Get
    End Property
    Public ReadOnly Property Count As Integer
        Get
            Return r.rs.Fields.Count
        End Get
    End Property
End Class

Public Class Recordset
    Friend rs As DAO.Recordset

    Public Sub Open(ByVal source As String, ByVal connexion As Connection, Optional ByVal CursorType As Object = Nothing, Optional ByVal LockType As Object = Nothing, Optional ByVal Options As Object = Nothing)
        ' CursorType, LockType and Options are ignored, and a DAO snapshot always opens, unlike
        ' ADO, which honours them.
        rs = connexion.Base.OpenRecordset(source, DAO.RecordsetTypeEnum.dbOpenSnapshot)
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return rs.EOF
        End Get
    End Property

    Public ReadOnly Property BOF As Boolean
        Get
            Return rs.BOF
        End Get
    End Property

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(Me)
        End Get
    End Property

    Public Sub MoveNext()
        rs.MoveNext()
    End Sub

    Public Sub Close()
        If rs IsNot Nothing Then rs.Close()
        rs = Nothing
    End Sub
End Class
