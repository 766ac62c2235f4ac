Option Compare Text

''' <summary>
''' The state the DMP screens share: the practice's patient base and the patient chosen, the
''' recordsets and SQL text in use, the ODBC workspace, the INI wrappers and the log.
''' </summary>
Public Module Mobjet
    ''' <summary>
    ''' Number of the patient chosen (0: none).
    ''' </summary>
    Public patient As Integer = 0
    ''' <summary>
    ''' The practice's patient base (IxraNix or Teltarex).
    ''' </summary>
    Public mydb1 As DAO.Database = Nothing
    Public i As Integer
    Public mydyna1 As DAO.Recordset
    Public mysnap As DAO.Recordset
    Public rsql As String = ""
    Public x As Integer
    Public vartemp As String = ""
    ''' <summary>
    ''' Path of the patient base ([path] mdb of the INI file).
    ''' </summary>
    Public dbase As String = ""
    Public indicec As Integer
    ''' <summary>
    ''' True when the patient base is reached by ODBC ([path] UseSQL), through g_WS.
    ''' </summary>
    Public g_SQL As Boolean = False
    Public g_SQL_path As String = ""
    Public g_WS As DAO.Workspace

    Public Function GetPrivateProfileint(ByVal section As String, ByVal cle As String, ByVal defaut As Integer, ByVal fichier As String) As Integer
        Return Teleservices.declare32.GetPrivateProfileint(section, cle, defaut, fichier)
    End Function

    Public Function WritePrivateProfileString(ByVal section As String, ByVal cle As String, ByVal valeur As String, ByVal fichier As String) As Integer
        Return Teleservices.declare32.WritePrivateProfileString(section, cle, valeur, fichier)
    End Function

    ''' <summary>
    ''' Opens mysnap on the patient identpatient of the IxraNix base (table patient).
    ''' </summary>
    Public Sub chercher_nom_patient(ByVal identpatient As Integer)
        Dim qd As DAO.QueryDef = mydb1.CreateQueryDef("", "PARAMETERS pIdent Long; SELECT * FROM patient WHERE identifiant = pIdent")
        qd.Parameters("pIdent").Value = identpatient
        mysnap = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
    End Sub

    ''' <summary>
    ''' Appends a dated line to dmp.log in the program's folder; a log that cannot be written is
    ''' skipped.
    ''' </summary>
    Public Sub Log(ByVal msg As String)
        Try
            IO.File.AppendAllText(IO.Path.Combine(My.Application.Info.DirectoryPath, "dmp.log"), Now.ToString() & " : " & msg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

End Module
