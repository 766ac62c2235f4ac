''' <summary>
''' Synchronisation des dossiers patients reçus (archives de dossiers IxraNix) : import du fichier
''' XML d'un dossier dans la base du médecin.
''' </summary>
Public Module ModSynPat

    ''' <summary>
    ''' Un objet du dossier importé.
    ''' </summary>
    Public Structure T_objets
        Dim table As String
        Dim identifiant As Integer
    End Structure

    ''' <summary>
    ''' Une table importée et le nombre de lignes ajoutées.
    ''' </summary>
    Public Structure T_iniImp
        Dim table As String
        Dim nombre As Integer
    End Structure

    ''' <summary>
    ''' Une table du fichier de relations (section [Tables]) et la table de la base qui la reçoit.
    ''' </summary>
    Public Structure T_iniCat
        Dim tableXml As String
        Dim tableBase As String
    End Structure

    ''' <summary>
    ''' Ajoute les lignes du fichier XML (un élément par ligne, nommé d'après sa table, un
    ''' sous-élément par champ) aux tables de dbEcriture. Le fichier de relations renomme les
    ''' tables (section [Tables] : tableXml=tableBase) ; seuls les champs qui existent dans la
    ''' table sont repris. Chaque table importée est écrite dans le journal numFichierLog.
    ''' </summary>
    Public Sub ImporterPatient(ByVal dbLecture As DAO.Database, ByVal dbEcriture As DAO.Database, ByVal fichierXml As String, ByRef iniimp() As T_iniImp, ByRef inicat() As T_iniCat, ByVal fichierRelations As String, ByVal fichierIni As String, ByVal numFichierLog As Short, ByVal remplacer As Boolean)
        Dim ds As New DataSet
        Dim n As Integer = 0
        ds.ReadXml(fichierXml)
        For Each t As DataTable In ds.Tables
            If n > UBound(iniimp) Or n > UBound(inicat) Then Exit For
            inicat(n).tableXml = t.TableName
            inicat(n).tableBase = If(GetIni("Tables", t.TableName, fichierRelations), t.TableName)
            iniimp(n).table = inicat(n).tableBase
            Dim rs As DAO.Recordset = dbEcriture.OpenRecordset(inicat(n).tableBase, DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)
            For Each ligne As DataRow In t.Rows
                rs.AddNew()
                For Each f As DAO.Field In rs.Fields
                    If t.Columns.Contains(f.Name) AndAlso Not IsDBNull(ligne(f.Name)) Then f.Value = ligne(f.Name)
                Next
                rs.Update()
                iniimp(n).nombre += 1
            Next
            rs.Close()
            PrintLine(numFichierLog, Now & " : " & iniimp(n).table & " : " & iniimp(n).nombre & " ligne(s) importée(s)")
            n += 1
        Next
    End Sub

End Module
