' Maintains the jourferies table of public holidays through the shared database handle bdd and the
' shared query string sqlstr. genererJoursFeries empties the table and refills it for each year
' from last year to twenty years ahead, using fixed days and days offset from the date
' DateDePaques returns. supprimerJourFerie removes one row by its numeric ident. ajouterJourFerie
' inserts one date unless that date is already present. Each routine writes inside a DBEngine
' transaction and closes its recordset.
Imports System.Windows.Forms.Cursor
Imports Teleservices
Namespace ZenveLio
Module mJoursFeries
    Public Sub genererJoursFeries()
        Dim annee As Short
        Dim rb As DAO.Recordset
        Dim annee1 As Short
        Dim jourpaques As Date

        ' Lets pending UI messages run before the long rebuild, and shows the wait cursor while it
        ' runs.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        sqlstr = "select * from jourferies"
        rb = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        ' One transaction spans the deletion and all inserts and is committed after the loop, so
        ' the old and new rows are written together.
        UpgradeSupport.DAODBEngine_definst.BeginTrans()
        If rb.EOF And rb.BOF Then
            'table vide!
        Else
            'delete all records
            While Not rb.EOF
                ' After Delete the deleted record stays current, so MoveNext is needed to advance.
                rb.Delete()
                rb.MoveNext()
            End While
        End If

        'génération des années à partir de cette année -1 à cte année +20
        annee = Year(Now())
        ' Covers 22 years in all: run in year N, it gives N-1 through N+20. Each year gets eight
        ' fixed dates, the day after jourpaques, and up to two more.
        For annee1 = annee - 1 To annee + 20

            rb.AddNew()
            ' These strings are day/month/year, so CDate reads them correctly only under a
            ' day-first current culture.
            rb.Fields("dateferie").Value = CDate("01/01/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            rb.Fields("dateferie").Value = CDate("01/05/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            rb.Fields("dateferie").Value = CDate("08/05/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            rb.Fields("dateferie").Value = CDate("14/07/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            rb.Fields("dateferie").Value = CDate("15/08/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            rb.Fields("dateferie").Value = CDate("01/11/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            rb.Fields("dateferie").Value = CDate("11/11/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            rb.Fields("dateferie").Value = CDate("25/12/" & Trim(Str(annee1)))
            rb.Update( 1, False)

            rb.AddNew()
            'jour de paques
            jourpaques = DateDePaques(CDate("01/01/" & Trim(Str(annee1))))
            ' The row is jourpaques plus one day. The +39 and +50 days below use the same base.
            rb.Fields("dateferie").Value = DateAdd(DateInterval.Day, +1, jourpaques)
            rb.Update( 1, False)

            'logique... 40 jaours après paques 51 jours après!
            If DateAdd(DateInterval.Day, 39, jourpaques) <> CDate("01/05/" & Trim(Str(annee1))) And DateAdd(DateInterval.Day, 39, jourpaques) <> CDate("08/05/" & Trim(Str(annee1))) Then
                rb.AddNew()
                'jour de l'ascention
                rb.Fields("dateferie").Value = DateAdd(DateInterval.Day, +39, jourpaques)
                rb.Update( 1, False)
            End If

            ' Same duplicate check for the +50 day.
            If DateAdd(DateInterval.Day, 50, jourpaques) <> CDate("01/05/" & Trim(Str(annee1))) And DateAdd(DateInterval.Day, 50, jourpaques) <> CDate("08/05/" & Trim(Str(annee1))) Then
                rb.AddNew()
                'jour de pentecote
                rb.Fields("dateferie").Value = DateAdd(DateInterval.Day, +50, jourpaques)
                rb.Update( 1, False)
            End If
        Next
        UpgradeSupport.DAODBEngine_definst.CommitTrans()
        rb.Close()
    End Sub

    Public Function supprimerJourFerie(ByVal identifant As String) As Boolean
        Dim rb As DAO.Recordset
        Dim identNum As Long

        ' Only a parsed Long reaches the SQL text. Non-numeric input returns False without
        ' querying.
        If Not Long.TryParse(identifant, identNum) Then
            Return False
        End If

        sqlstr = "select * from jourferies where ident=" & identNum
        sqlstr = sqlstr & ""
        rb = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        ' An empty recordset means no row has that ident, so the function closes and returns
        ' False. It returns True only after a deletion.
        If rb.EOF() And rb.BOF() Then
        Else
            UpgradeSupport.DAODBEngine_definst.BeginTrans()
            rb.Delete()
            UpgradeSupport.DAODBEngine_definst.CommitTrans()
            rb.Close()
            Return True
        End If
        rb.Close()
        Return False
    End Function

    Public Sub ajouterJourFerie(ByVal dateJour As Date)
        Dim rb As DAO.Recordset
        Dim requete As String

        ' Jet reads #...# date literals month-first, hence MM/dd/yyyy.
        requete = "select * from jourferies where dateferie=#" & dateJour.ToString("MM/dd/yyyy") & "#"
        rb = bdd.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        If rb.EOF() And rb.BOF() Then
            UpgradeSupport.DAODBEngine_definst.BeginTrans()
            rb.AddNew()
            rb.Fields("dateferie").Value = dateJour
            rb.Update( 1, False)
            UpgradeSupport.DAODBEngine_definst.CommitTrans()
        Else
            ' An existing date leaves the table unchanged and only shows a message. The caller
            ' gets no signal.
            MsgBox("La date à ajouter existe déjà")
        End If
        rb.Close()
    End Sub

End Module
End Namespace
