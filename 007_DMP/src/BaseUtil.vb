' Reports whether tables and fields exist in a DAO database by walking TableDefs and Fields,
' comparing names case-insensitively because of Option Compare Text. CheckChamp also adds a
' missing field through CreerChampBase, so calling it can change the schema.
Option Compare Text

Imports DAO

Public Partial Module BaseUtil
    Public Function FieldExist(ByVal database As DAO.Database, ByVal table As String, ByVal field_name As String) As Boolean
        For Each fld As DAO.Field In database.TableDefs(table).Fields
            If fld.Name = field_name Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Enum checkChampEnum
        exist
        differentType
        notExist
    End Enum

    ''' <summary>
    ''' A field whose name matches but whose type differs returns differentType and is left as it
    ''' is; taille is only used when the field is created.
    ''' </summary>
    Public Function CheckChamp(ByRef database As DAO.Database, ByVal table As String, ByVal champ As String, Optional ByVal typeChamp As DataTypeEnum = DataTypeEnum.dbText, Optional ByVal taille As Integer = 255) As checkChampEnum
        For Each fld As DAO.Field In database.TableDefs(table).Fields
            If fld.Name = champ Then
                If fld.Type = typeChamp Then
                    Return checkChampEnum.exist
                Else
                    Return checkChampEnum.differentType
                End If
            End If
        Next
        'sinon on créait le champ dans la table
        CreerChampBase(database, table, champ, typeChamp, taille)
        ' notExist means the field was absent before this call created it.
        Return checkChampEnum.notExist
    End Function

    Public Function TableExist(ByRef db1 As DAO.Database, ByRef s_tablename As String) As Boolean
        TableExist = False
        ' With no tables the range is 0 to -1, so the loop is skipped and the False set above is
        ' returned.
        For i_index As Int16 = 0 To CShort(db1.TableDefs.Count - 1)
            If db1.TableDefs(i_index).Name = s_tablename Then
                Return True
            End If
        Next
    End Function

End Module
