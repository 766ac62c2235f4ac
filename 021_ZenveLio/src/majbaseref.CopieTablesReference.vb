' Refreshes one table of the current DAO database from the matching table of a reference database,
' with the table chosen by an integer code. The reference schema is probed first to derive a level
' of 131, 140 or 160, and that level decides which extra columns are copied and, for the mutuelles
' tables, which update strategy runs. Most branches empty the current table row by row and then
' append every reference row. A few instead insert only missing keys, update matching rows,
' renumber rows, or derive amounts from another table of the current base, and the mutuelles
' branches end with fixed majmutuelle calls. Progress text goes to a caller-supplied control with
' Application.DoEvents between steps, both databases are closed in a Finally on every exit, and
' Option Compare Text makes every VB string comparison in the file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Teleservices.Declare32
Imports Teleservices.FonctionsCommunes
Imports Teleservices.UpgradeSupport
Imports Teleservices.Structures_Publiques_Generales
Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Copies one table, chosen by typemaj, from the database at baseref into the database at
    ''' baseencours. typemaj is an Object compared late-bound (Option Strict Off) against integer
    ''' cases, and a value with no matching case only resets the cursor. captionaremplir receives a
    ''' progress message before any table is touched. specialitepspourmajbaseref is read only by
    ''' case 17, where it both selects and stamps the mutuelles4 rows being replaced. Results go
    ''' straight into the current database, and an exception reaches the caller only after the
    ''' Finally has closed both databases.
    ''' </summary>
    Public Sub majbasereference(ByRef baseref As String, ByRef baseencours As String, ByRef captionaremplir As Control, ByRef typemaj As Object, ByVal specialitepspourmajbaseref As Short)

        ' Loop counter shared by all branches: the DoEvents loops and, in case 17, the
        ' field-ordinal loops over 22–38 or 0–38. These bounds stay well inside the Short range.
        Dim j As Short
        ' Running row number that cases 6 and 12 write into numero. Each of those branches resets
        ' it to 0 before its copy loop, so the numbers start at 0 and rise by one per reference
        ' row.
        Dim numerotariftemp As Integer

        ' dba is the reference (source) database and dbe the current (target) one. Both are
        ' declared before the Try so the Finally can test them. If opening baseref fails, dbe is
        ' still Nothing and only the handles that were actually opened are closed.
        Dim dba As DAO.Database
        Dim dbe As DAO.Database
        Try
        ' The reference database is opened first, so a bad baseref path throws before the current
        ' database is opened or changed.
        dba = DAODBEngine_definst.OpenDatabase(baseref)
        dbe = DAODBEngine_definst.OpenDatabase(baseencours)
        Dim rsa As DAO.Recordset
        Dim rse As DAO.Recordset
        Dim version As Short
        ' Baseline schema level assumed when the reference database has neither of the probed
        ' tables. It is never read from the current database, so the column choices below depend
        ' on the reference schema only.
        version = 131
        Dim tdf As DAO.TableDef
        ' Scans every table definition of the reference database to raise version. Each probe only
        ' raises the value, so enumeration order does not matter: PARAMETRES alone gives 140, A0T2
        ' gives 160 whether or not PARAMETRES exists, and neither table leaves 131. These are the
        ' only three values version can take, so a later test such as version > 131 means 140 or
        ' 160, and version = 160 behaves like version >= 160.
        For Each tdf In dba.TableDefs
            'version 140 previsions honoraires : ajout labotopfdv et lobotopfdv dans A0T2
            If UCase(tdf.Name) = "PARAMETRES" Then
                If version < 140 Then
                    version = 140
                End If
            End If
            If UCase(tdf.Name) = "A0T2" Then
                If version < 160 Then
                    version = 160
                End If
            End If
        Next tdf
        ' Each Case handles one table. Unless its comment says otherwise, a branch sets the wait
        ' cursor, writes its message to captionaremplir and pumps messages twice so the label
        ' repaints. It then reads with rsa from the reference side and writes with rse on the
        ' current side. Both recordset variables are locals reassigned per branch, so nothing
        ' carries from one call to the next.
        Select Case typemaj
            ' Organismes destinataires: the current orgadest is emptied, then each reference row
            ' is looked up by regime, caisse and centre and is either added or edited. The eight
            ' columns from libelleregime to fax are copied only when the reference base is at
            ' version 160.
            Case 0 ' ORGADEST
                'BASE REF
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Organismes destinataires' en cours..."
                ' Two DoEvents calls let the label paint the new caption before the long DAO work
                ' holds the UI thread.
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("orgadest"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                ' A recordset with both EOF and BOF set has no rows. An empty reference orgadest
                ' stops this branch with a message and leaves the current orgadest untouched.
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")

                Else
                    ' Opened without a filter only to clear the table. It is closed and replaced
                    ' on the first pass of the copy loop below.
                    rse = dbe.OpenRecordset("select * from orgadest", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        ' Deletes row by row. After Delete the current record is no longer valid
                        ' and MoveNext steps to the following row, so the loop reaches EOF once
                        ' every row is gone. No transaction surrounds the delete and the copy that
                        ' follows, so an exception between them leaves the table partly or wholly
                        ' emptied when the error reaches the caller.
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    ' Pumps window messages a hundred times between the delete and the copy. This
                    ' only lets the form process pending events; it does not itself wait on the
                    ' database.
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        ' The previous rse, either the delete recordset or the last lookup, is
                        ' closed before each new lookup, so only one lookup recordset is open at a
                        ' time in this branch.
                        rse.Close()
                        rse = Nothing
                        ' Builds the lookup on the composite key. regime and caisse go through
                        ' zerosinull, Str and Trim: Str puts a space before a positive number, so
                        ' 12 becomes " 12" and Trim leaves "12". centre is trimmed and every
                        ' single quote is doubled, so L'EST is sent as 'L''EST'. Because the table
                        ' was emptied just above, this lookup can only find a row appended earlier
                        ' in this same loop, so a key repeated in the reference table yields one
                        ' row, not two.
                        rse = dbe.OpenRecordset("select * from orgadest where regime=" & Trim(Str(zerosinull(rsa.Fields("regime")))) & " and caisse=" & Trim(Str(zerosinull(rsa.Fields("caisse")))) & " and centre='" & Replace(Trim(videsinull(rsa.Fields("centre"))), "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        ' No current row has this key yet, so a new row is appended with the six
                        ' base fields and, at version 160, the eight address and label fields.
                        If rse.EOF And rse.BOF Then
                            rse.AddNew()
                            rse.Fields("regime").Value = rsa.Fields("regime").Value
                            rse.Fields("caisse").Value = rsa.Fields("caisse").Value
                            rse.Fields("centre").Value = rsa.Fields("centre").Value
                            rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                            rse.Fields("destinataire").Value = rsa.Fields("destinataire").Value
                            rse.Fields("centreinfo").Value = rsa.Fields("centreinfo").Value
                            If version >= 160 Then
                                rse.Fields("libelleregime").Value = rsa.Fields("libelleregime").Value
                                rse.Fields("adresse1").Value = rsa.Fields("adresse1").Value
                                rse.Fields("adresse2").Value = rsa.Fields("adresse2").Value
                                rse.Fields("ville").Value = rsa.Fields("ville").Value
                                rse.Fields("codpost").Value = rsa.Fields("codpost").Value
                                rse.Fields("cedex").Value = rsa.Fields("cedex").Value
                                rse.Fields("telephone").Value = rsa.Fields("telephone").Value
                                rse.Fields("fax").Value = rsa.Fields("fax").Value
                            End If
                            rse.Update(1, False)
                        Else
                            ' Only six fields are compared, and the comparison is late-bound under
                            ' Option Compare Text, so strings that differ only in letter case do
                            ' not count as a change. When none of the six differs, the row is left
                            ' as is, even if fields such as adresse1 or fax differ between the two
                            ' reference occurrences.
                            If (rse.Fields("regime").Value <> rsa.Fields("regime").Value) Or (rse.Fields("caisse").Value <> rsa.Fields("caisse").Value) Or (rse.Fields("centre").Value <> rsa.Fields("centre").Value) Or (rse.Fields("libelle").Value <> rsa.Fields("libelle").Value) Or (rse.Fields("destinataire").Value <> rsa.Fields("destinataire").Value) Or (rse.Fields("centreinfo").Value <> rsa.Fields("centreinfo").Value) Then
                                rse.Edit()
                                rse.Fields("regime").Value = rsa.Fields("regime").Value
                                rse.Fields("caisse").Value = rsa.Fields("caisse").Value
                                rse.Fields("centre").Value = rsa.Fields("centre").Value
                                rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                                rse.Fields("destinataire").Value = rsa.Fields("destinataire").Value
                                rse.Fields("centreinfo").Value = rsa.Fields("centreinfo").Value
                                If version >= 160 Then
                                    rse.Fields("libelleregime").Value = rsa.Fields("libelleregime").Value
                                    rse.Fields("adresse1").Value = rsa.Fields("adresse1").Value
                                    rse.Fields("adresse2").Value = rsa.Fields("adresse2").Value
                                    rse.Fields("ville").Value = rsa.Fields("ville").Value
                                    rse.Fields("codpost").Value = rsa.Fields("codpost").Value
                                    rse.Fields("cedex").Value = rsa.Fields("cedex").Value
                                    rse.Fields("telephone").Value = rsa.Fields("telephone").Value
                                    rse.Fields("fax").Value = rsa.Fields("fax").Value
                                End If
                                rse.Update(1, False)
                            End If
                        End If
                        ' One message pump per reference row keeps the form responsive during the
                        ' per-row queries of this branch.
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' Prestations: full replace. forcage is copied when version exceeds 131, that is at
            ' 140 and 160. The six columns from nonsoumisemtm to codageaffine are added only at
            ' 160. With a reference base at 131, those columns are not assigned on the new rows
            ' and take whatever the current table gives a new row.
            Case 1 ' PRESTATIONS
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prestations' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prestations"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from prestations", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    ' Plain append with no lookup, unlike case 0, so duplicate codes in the
                    ' reference table are copied as duplicates. If a unique index on the current
                    ' table rejects one, Update throws and the Finally closes both databases.
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("code").Value = rsa.Fields("code").Value
                        rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                        If version > 131 Then
                            rse.Fields("forcage").Value = rsa.Fields("forcage").Value
                        End If
                        If version >= 160 Then
                            rse.Fields("nonsoumisemtm").Value = rsa.Fields("nonsoumisemtm").Value
                            rse.Fields("Type").Value = rsa.Fields("Type").Value
                            rse.Fields("typenomenclature").Value = rsa.Fields("typenomenclature").Value
                            rse.Fields("groupefonctgeneral").Value = rsa.Fields("groupefonctgeneral").Value
                            rse.Fields("groupefonctdetail").Value = rsa.Fields("groupefonctdetail").Value
                            rse.Fields("codageaffine").Value = rsa.Fields("codageaffine").Value
                        End If
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' Compatibilités prestations: full replace of prestadiv with sixteen columns and no
            ' version gate. Both schemas must have every listed column, or the Fields lookup
            ' throws once the current rows are already deleted.
            Case 2 ' PRESTADIV
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Compatibilités prestations' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prestadiv"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from prestadiv", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("codeprestation").Value = rsa.Fields("codeprestation").Value
                        rse.Fields("actnatass").Value = rsa.Fields("actnatass").Value
                        rse.Fields("actnatasat").Value = rsa.Fields("actnatasat").Value
                        rse.Fields("actnatasm").Value = rsa.Fields("actnatasm").Value
                        rse.Fields("prescription").Value = rsa.Fields("prescription").Value
                        rse.Fields("coefficient").Value = rsa.Fields("coefficient").Value
                        rse.Fields("coefmin").Value = rsa.Fields("coefmin").Value
                        rse.Fields("coefmax").Value = rsa.Fields("coefmax").Value
                        rse.Fields("inddepl").Value = rsa.Fields("inddepl").Value
                        rse.Fields("majnuit").Value = rsa.Fields("majnuit").Value
                        rse.Fields("trtheorRGA").Value = rsa.Fields("trtheorRGA").Value
                        rse.Fields("TRtheorAMPIN3").Value = rsa.Fields("TRtheorAMPIN3").Value
                        rse.Fields("TRtheorAMPI").Value = rsa.Fields("TRtheorAMPI").Value
                        rse.Fields("trtheorCRPCEN").Value = rsa.Fields("trtheorCRPCEN").Value
                        rse.Fields("SDSMG").Value = rsa.Fields("SDSMG").Value
                        rse.Fields("actnatassmg").Value = rsa.Fields("actnatassmg").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' prestaqual: full replace. Fifteen columns are always copied, and the age and
            ' d-columns from ageminm onward are copied only when the reference base is at version
            ' 160.
            Case 3 ' PRESTAQUAL
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Comptabilité bénéficiaires prestations' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prestaqual"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from prestaqual", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("codeprestation").Value = rsa.Fields("codeprestation").Value
                        rse.Fields("assure").Value = rsa.Fields("assure").Value
                        rse.Fields("Conjoint").Value = rsa.Fields("Conjoint").Value
                        rse.Fields("concubin").Value = rsa.Fields("concubin").Value
                        rse.Fields("enfant").Value = rsa.Fields("enfant").Value
                        rse.Fields("autreayantdroit").Value = rsa.Fields("autreayantdroit").Value
                        rse.Fields("conjointdivorce").Value = rsa.Fields("conjointdivorce").Value
                        rse.Fields("conjointveuf").Value = rsa.Fields("conjointveuf").Value
                        rse.Fields("conjointsepare").Value = rsa.Fields("conjointsepare").Value
                        rse.Fields("actegratuit").Value = rsa.Fields("actegratuit").Value
                        rse.Fields("deplanp").Value = rsa.Fields("deplanp").Value
                        rse.Fields("exigence").Value = rsa.Fields("exigence").Value
                        rse.Fields("entente").Value = rsa.Fields("entente").Value
                        rse.Fields("nonremb").Value = rsa.Fields("nonremb").Value
                        rse.Fields("collateral").Value = rsa.Fields("collateral").Value
                        If version >= 160 Then
                            rse.Fields("ageminm").Value = rsa.Fields("ageminm").Value
                            rse.Fields("agemaxm").Value = rsa.Fields("agemaxm").Value
                            rse.Fields("agemina").Value = rsa.Fields("agemina").Value
                            rse.Fields("agemaxa").Value = rsa.Fields("agemaxa").Value
                            rse.Fields("da").Value = rsa.Fields("da").Value
                            rse.Fields("da").Value = rsa.Fields("da").Value
                            rse.Fields("dm").Value = rsa.Fields("dm").Value
                            rse.Fields("daed").Value = rsa.Fields("daed").Value
                            rse.Fields("dmde").Value = rsa.Fields("dmde").Value
                        End If
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' Entente: full replace with three columns and no key check, so after a successful run
            ' the current entente holds exactly as many rows as the reference table.
            Case 4 ' ENTENTE
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Entente' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("entente"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from entente", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("codeprestation").Value = rsa.Fields("codeprestation").Value
                        rse.Fields("coefficient").Value = rsa.Fields("coefficient").Value
                        rse.Fields("specialite").Value = rsa.Fields("specialite").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' Taux de remboursement: full replace of tauremb1 with eleven columns including
            ' typeps. There is no version gate, so any reference and current schema reaching this
            ' branch must both carry typeps.
            Case 5 ' TAUXREMB1 - TARIFS DE REMBOURSEMENT
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Taux de remboursement' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("tauremb1"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from tauremb1", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("numero").Value = rsa.Fields("numero").Value
                        rse.Fields("debutvalid").Value = rsa.Fields("debutvalid").Value
                        rse.Fields("finvalid").Value = rsa.Fields("finvalid").Value
                        rse.Fields("regimepat").Value = rsa.Fields("regimepat").Value
                        '18/02/2004 ajout typeps
                        rse.Fields("typeps").Value = rsa.Fields("typeps").Value
                        rse.Fields("codecouverture").Value = rsa.Fields("codecouverture").Value
                        rse.Fields("ald").Value = rsa.Fields("ald").Value
                        rse.Fields("accident").Value = rsa.Fields("accident").Value
                        rse.Fields("prest").Value = rsa.Fields("prest").Value
                        rse.Fields("tauxremb").Value = rsa.Fields("tauxremb").Value
                        rse.Fields("justifexo").Value = rsa.Fields("justifexo").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' Tarifs S.S. differs from the usual pattern in two ways. An empty reference prixprest
            ' shows no message; the current table is still emptied and stays empty. The numero
            ' column is not copied but renumbered from numerotariftemp.
            Case 6 ' PRIXPREST : Mise à jour des tarifs SS.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs S.S.' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prixprest"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    rse = dbe.OpenRecordset("select * from prixprest", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                Else
                    rse = dbe.OpenRecordset("select * from prixprest", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    ' Renumbering example: reference rows read in the order A, B, C are stored
                    ' with numero 0, 1 and 2, whatever numero they had in the reference base. The
                    ' order is whatever the dynaset opened on the bare table name returns, since
                    ' no ORDER BY is given.
                    numerotariftemp = 0
                    While Not rsa.EOF
                        rse.AddNew()
                        ' The counter replaces the reference numero; the ten columns from specia
                        ' to finvalid are then copied unchanged.
                        rse.Fields("numero").Value = numerotariftemp
                        rse.Fields("specia").Value = rsa.Fields("specia").Value
                        rse.Fields("Prestation").Value = rsa.Fields("Prestation").Value
                        rse.Fields("zonetarif").Value = rsa.Fields("zonetarif").Value
                        'mise à jour du tarif  conventionné
                        rse.Fields("prixconv").Value = rsa.Fields("prixconv").Value
                        rse.Fields("prixauto").Value = rsa.Fields("prixauto").Value
                        rse.Fields("convention").Value = rsa.Fields("convention").Value
                        rse.Fields("majornuit").Value = rsa.Fields("majornuit").Value
                        rse.Fields("majordjf").Value = rsa.Fields("majordjf").Value
                        rse.Fields("debutvalid").Value = rsa.Fields("debutvalid").Value
                        rse.Fields("finvalid").Value = rsa.Fields("finvalid").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                        numerotariftemp = numerotariftemp + 1
                    End While
                End If
            ' Tarifs personnels: insert-only. Nothing is deleted, and a reference row is added
            ' only when no current row has the same specialite and acte_saisi, so existing rows
            ' keep their own values. An empty reference table is skipped silently, with no
            ' message.
            Case 7 ' SAISIE_ACTES
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs personnels' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("saisie_actes"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                Else
                    While Not rsa.EOF
                        ' Key values go through videsinull and have single quotes doubled, so O'X
                        ' is sent as 'O''X'. Unlike case 0 they are not trimmed, so the match
                        ' depends on the exact stored spacing.
                        rse = dbe.OpenRecordset("select * from saisie_actes where specialite='" & Replace(videsinull(rsa.Fields("specialite")), "'", "''") & "' and acte_saisi='" & Replace(videsinull(rsa.Fields("acte_saisi")), "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rse.EOF And rse.BOF Then
                            rse.AddNew()
                            rse.Fields("specialite").Value = rsa.Fields("specialite").Value
                            rse.Fields("acte_saisi").Value = rsa.Fields("acte_saisi").Value
                            rse.Fields("acte").Value = rsa.Fields("acte").Value
                            rse.Fields("coef_autorise").Value = rsa.Fields("coef_autorise").Value
                            rse.Fields("acte_equiv").Value = rsa.Fields("acte_equiv").Value
                            rse.Fields("prix_acte").Value = rsa.Fields("prix_acte").Value
                            rse.Fields("complement_prest").Value = rsa.Fields("complement_prest").Value
                            rse.Fields("qualif_depense").Value = rsa.Fields("qualif_depense").Value
                            rse.Fields("pasliste").Value = rsa.Fields("pasliste").Value
                            rse.Update(1, False)
                        Else
                        End If
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' Libellevitale: full replace copying ident, libelle and couvertequiv, with no version
            ' gate.
            Case 8 ' LIBELLEVITALE
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Libellevitale' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("Libellevitale"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from Libellevitale", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("ident").Value = rsa.Fields("ident").Value
                        rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                        rse.Fields("couvertequiv").Value = rsa.Fields("couvertequiv").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' Case 9 does nothing: Exit Sub leaves at once, the Finally still closes both
            ' databases opened above, and the cursor and caption stay as they were before the
            ' call.
            Case 9 ' REGIMES PERSONNALISES
                Exit Sub
            ' Prix déplacement: same shape as case 6. An empty reference prixdep still empties the
            ' current table with no message. Otherwise the current rows are replaced by the eleven
            ' columns from specia to finvalid, with no renumbering.
            Case 10 ' PRIXDEP : Mise à jour des prix déplacements
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prix déplacement' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prixdep"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    rse = dbe.OpenRecordset("select * from prixdep", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                Else
                    rse = dbe.OpenRecordset("select * from prixdep", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("specia").Value = rsa.Fields("specia").Value
                        rse.Fields("convention").Value = rsa.Fields("convention").Value
                        rse.Fields("zonetarif").Value = rsa.Fields("zonetarif").Value
                        rse.Fields("indemid").Value = rsa.Fields("indemid").Value
                        rse.Fields("indemif").Value = rsa.Fields("indemif").Value
                        rse.Fields("indemifa").Value = rsa.Fields("indemifa").Value
                        rse.Fields("prixik").Value = rsa.Fields("prixik").Value
                        rse.Fields("prixikm").Value = rsa.Fields("prixikm").Value
                        rse.Fields("prixiks").Value = rsa.Fields("prixiks").Value
                        rse.Fields("debutvalid").Value = rsa.Fields("debutvalid").Value
                        rse.Fields("finvalid").Value = rsa.Fields("finvalid").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
                'version 157 : Devise Euro
            Case 11 ' PRIXDEPe : Mise à jour des prix déplacements Euro
                ' Prix déplacement en €: the same eleven columns as case 10, on prixdepE on both
                ' sides. Here an empty reference table shows the message and leaves the current
                ' prixdepE untouched.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prix déplacement en €' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prixdepE"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from prixdepE", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("specia").Value = rsa.Fields("specia").Value
                        rse.Fields("convention").Value = rsa.Fields("convention").Value
                        rse.Fields("zonetarif").Value = rsa.Fields("zonetarif").Value
                        rse.Fields("indemid").Value = rsa.Fields("indemid").Value
                        rse.Fields("indemif").Value = rsa.Fields("indemif").Value
                        rse.Fields("indemifa").Value = rsa.Fields("indemifa").Value
                        rse.Fields("prixik").Value = rsa.Fields("prixik").Value
                        rse.Fields("prixikm").Value = rsa.Fields("prixikm").Value
                        rse.Fields("prixiks").Value = rsa.Fields("prixiks").Value
                        rse.Fields("debutvalid").Value = rsa.Fields("debutvalid").Value
                        rse.Fields("finvalid").Value = rsa.Fields("finvalid").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' Tarifs S.S. en €: the same columns and 0-based renumbering as case 6, on prixprestE.
            ' An empty reference table stops with the message instead of emptying the current
            ' table.
            Case 12 ' PRIXPRESTE : Tarifs des prestations en euros
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs S.S. en €' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prixprestE"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from prixprestE", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    ' Reset to 0 so the first copied row gets numero 0. numerotariftemp is a
                    ' local, so this branch and case 6 each start their own numbering on every
                    ' call.
                    numerotariftemp = 0
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("numero").Value = numerotariftemp
                        rse.Fields("specia").Value = rsa.Fields("specia").Value
                        rse.Fields("Prestation").Value = rsa.Fields("Prestation").Value
                        rse.Fields("zonetarif").Value = rsa.Fields("zonetarif").Value
                        'mise à jour du tarif  conventionné
                        rse.Fields("prixconv").Value = rsa.Fields("prixconv").Value
                        rse.Fields("prixauto").Value = rsa.Fields("prixauto").Value
                        rse.Fields("convention").Value = rsa.Fields("convention").Value
                        rse.Fields("majornuit").Value = rsa.Fields("majornuit").Value
                        rse.Fields("majordjf").Value = rsa.Fields("majordjf").Value
                        rse.Fields("debutvalid").Value = rsa.Fields("debutvalid").Value
                        rse.Fields("finvalid").Value = rsa.Fields("finvalid").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                        numerotariftemp = numerotariftemp + 1
                    End While
                End If
            ' Tarifs personnels en €: insert-only like case 7, on saisie_actesE, with two more
            ' columns, ancien_prix_acte and ANCIEN_PRIX_DATE_FIN. Unlike case 7, an empty
            ' reference table shows the message.
            Case 13 ' SAISIE_ACTESE : Tarifs de la base SAISIE_ACTES en euros
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs personnels en €' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("saisie_actesE"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    While Not rsa.EOF
                        rse = dbe.OpenRecordset("select * from saisie_actesE where specialite='" & Replace(videsinull(rsa.Fields("specialite")), "'", "''") & "' and acte_saisi='" & Replace(videsinull(rsa.Fields("acte_saisi")), "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rse.EOF And rse.BOF Then
                            rse.AddNew()
                            rse.Fields("specialite").Value = rsa.Fields("specialite").Value
                            rse.Fields("acte_saisi").Value = rsa.Fields("acte_saisi").Value
                            rse.Fields("acte").Value = rsa.Fields("acte").Value
                            rse.Fields("coef_autorise").Value = rsa.Fields("coef_autorise").Value
                            rse.Fields("acte_equiv").Value = rsa.Fields("acte_equiv").Value
                            rse.Fields("prix_acte").Value = rsa.Fields("prix_acte").Value
                            rse.Fields("complement_prest").Value = rsa.Fields("complement_prest").Value
                            rse.Fields("qualif_depense").Value = rsa.Fields("qualif_depense").Value
                            rse.Fields("pasliste").Value = rsa.Fields("pasliste").Value
                            rse.Fields("ancien_prix_acte").Value = rsa.Fields("ancien_prix_acte").Value
                            rse.Fields("ANCIEN_PRIX_DATE_FIN").Value = rsa.Fields("ANCIEN_PRIX_DATE_FIN").Value
                            rse.Update(1, False)
                        Else
                        End If
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' Mutuelle en €: nothing is read from the reference database. Both recordsets are
            ' opened on dbe. mutuellesE is filled from the current mutuelles only when mutuellesE
            ' has no rows, while the majmutuelle calls that follow run on every pass through this
            ' case.
            Case 14 ' MUTUELLES1E - TARIFS DE REMBOURSEMENT DES MUTUELLES EN EUROS
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Mutuelle en €' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rse = dbe.OpenRecordset("select * from mutuellesE", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                ' On a freshly opened recordset, EOF alone already means there are no rows. If
                ' mutuellesE holds any row, the copy is skipped entirely, so existing rows are not
                ' recomputed by this branch.
                If rse.EOF Then
                    rsa = dbe.OpenRecordset("select * from mutuelles", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    Dim f As DAO.Field
                    Dim variablecalculeuro As Double

                    ' Fourteen columns are copied unchanged before the four amount columns and
                    ' three after them. Only limite1, limforfait, franchise and seuil are
                    ' transformed.
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("numcontrat").Value = rsa.Fields("numcontrat").Value
                        rse.Fields("typecontrat").Value = rsa.Fields("typecontrat").Value
                        rse.Fields("convent").Value = rsa.Fields("convent").Value
                        rse.Fields("typeps").Value = rsa.Fields("typeps").Value
                        rse.Fields("typepresta").Value = rsa.Fields("typepresta").Value
                        rse.Fields("presta").Value = rsa.Fields("presta").Value
                        rse.Fields("stmalpres").Value = rsa.Fields("stmalpres").Value
                        rse.Fields("malpres").Value = rsa.Fields("malpres").Value
                        rse.Fields("stnrpres").Value = rsa.Fields("stnrpres").Value
                        rse.Fields("nrres").Value = rsa.Fields("nrres").Value
                        rse.Fields("ortpres").Value = rsa.Fields("ortpres").Value
                        rse.Fields("phres").Value = rsa.Fields("phres").Value
                        rse.Fields("stratlimit").Value = rsa.Fields("stratlimit").Value
                        rse.Fields("tauxlimit").Value = rsa.Fields("tauxlimit").Value
                        ' Each amount is read through zerosinull into a Double, passed to F2Euro,
                        ' and the result is written to the same-named column of mutuellesE.
                        ' Holding the Field in f saves repeating the collection lookup for the
                        ' assignment.
                        f = rse.Fields("limite1")
                        variablecalculeuro = zerosinull(rsa.Fields("limite1"))
                        f.Value = F2Euro(variablecalculeuro)
                        f = rse.Fields("limforfait")
                        variablecalculeuro = zerosinull(rsa.Fields("limforfait"))
                        f.Value = F2Euro(variablecalculeuro)
                        f = rse.Fields("franchise")
                        variablecalculeuro = zerosinull(rsa.Fields("franchise"))
                        f.Value = F2Euro(variablecalculeuro)
                        f = rse.Fields("seuil")
                        variablecalculeuro = zerosinull(rsa.Fields("seuil"))
                        f.Value = F2Euro(variablecalculeuro)
                        rse.Fields("typassure").Value = rsa.Fields("typassure").Value
                        rse.Fields("obsstrateg").Value = rsa.Fields("obsstrateg").Value
                        rse.Fields("obslimit").Value = rsa.Fields("obslimit").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
                'ajout des sécurités sociales spécifiques Mutuelles en euros
                majmutuelle(dbe, "mutuellesE", "88888888", "D", "    ", 89, "")
                majmutuelle(dbe, "mutuellesE", "88888888", "M", "    ", 89, "")
                majmutuelle(dbe, "mutuellesE", "99999997", "D", "    ", 89, "")
                majmutuelle(dbe, "mutuellesE", "99999997", "M", "    ", 89, "")
                majmutuelle(dbe, "mutuellesE", "       R", "M", "    ", 89, "")

                majmutuelle(dbe, "mutuellesE", "99999997", "D", "FDA", 89, "")
                majmutuelle(dbe, "mutuellesE", "99999997", "D", "FDC", 89, "")
                majmutuelle(dbe, "mutuellesE", "99999997", "D", "FDO", 89, "")
                majmutuelle(dbe, "mutuellesE", "99999997", "D", "FDR", 89, "")
                majmutuelle(dbe, "mutuellesE", "99999997", "D", "FPC", 89, "")
                majmutuelle(dbe, "mutuellesE", "99999997", "D", "FPO", 89, "")

                ' All majmutuelle calls here pass dbe and the table name mutuellesE followed by
                ' fixed codes, and they run even when the copy above was skipped. Case 17 passes
                ' the same combinations for mutuelles4, plus one call for '       M' and two for
                ' 75500017.
                majmutuelle(dbe, "mutuellesE", "M", "M", "", 0, "")
                majmutuelle(dbe, "mutuellesE", "M", "D", "", 0, "")
                majmutuelle(dbe, "mutuellesE", "R", "M", "", 0, "")
                majmutuelle(dbe, "mutuellesE", "R", "D", "", 0, "")
            ' Types de destinataires: the only full-replace branch with no emptiness check on the
            ' reference side. The current typedest is emptied first, so an empty reference
            ' typedest leaves it empty and shows no message.
            Case 15 ' MAJ DE LA TABLE TYPEDEST (TYPES DE DESTINATAIRES)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Types de destinataires' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("typedest"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                rse = dbe.OpenRecordset("select * from typedest", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rse.BOF And rse.EOF Then
                Else
                    Do While Not rse.EOF
                        rse.Delete()
                        rse.MoveNext()
                    Loop
                End If
                For j = 1 To 100
                    Application.DoEvents()
                Next j
                While Not rsa.EOF
                    rse.AddNew()
                    rse.Fields("regime").Value = rsa.Fields("regime").Value
                    rse.Fields("typedestinataire").Value = rsa.Fields("typedestinataire").Value
                    rse.Update(1, False)
                    rsa.MoveNext()
                End While
                'ajout prestat associées
            Case 16 ' PRESTAASS
                ' Prestations associées: full replace of prestaass copying presta, associe and
                ' specia, with no key check.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prestations associées' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("prestaass"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from prestaass", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("presta").Value = rsa.Fields("presta").Value
                        rse.Fields("associe").Value = rsa.Fields("associe").Value
                        rse.Fields("specia").Value = rsa.Fields("specia").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
                '23/10/2003 mise à jour des tables des mutuelles 1.40
            Case 17 ' MUTUELLES4 - TARIFS DE REMBOURSEMENT DES MUTUELLES EN EUROS
                ' Mutuelle 1.40 en €: the reference version picks one of two strategies. At 160 it
                ' replaces only the mutuelles4 rows of one specialite and stamps the copies with
                ' it. Below 160 it only adds missing rows. Both paths end with the same fixed
                ' majmutuelle calls.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Mutuelle 1.40 en €' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                If version >= 160 Then
                    ' A Short used as a condition is true when it is non-zero. For example, 5
                    ' gives the filter specialite=5, because Str yields " 5" and Trim removes the
                    ' space. A value of 0 selects the rows with no specialite, Null or 0, and the
                    ' copy below writes its rows back with 0.
                    If specialitepspourmajbaseref Then
                        rse = dbe.OpenRecordset("select * from mutuelles4 where specialite=" & Trim(Str(specialitepspourmajbaseref)), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    Else
                        rse = dbe.OpenRecordset("select * from mutuelles4 where specialite is null or specialite=0", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    End If
                    ' Only the selected specialite's rows are deleted; rows of other specialites
                    ' stay in mutuelles4. New rows are then appended through this same filtered
                    ' recordset.
                    If rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    ' version only takes 131, 140 or 160, so this test holds whenever the outer
                    ' test does. It empties the current mutcorresp through rsa opened on the
                    ' current database, and rsa is then reopened on the reference below. Case 20
                    ' is the branch that appends mutcorresp rows, so running case 17 after case 20
                    ' leaves mutcorresp empty.
                    If version = 160 Then
                        rsa = dbe.OpenRecordset("select * from mutcorresp", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rsa.BOF And rsa.EOF Then
                            'pas de MUTCORRESP
                        Else
                            Do While Not rsa.EOF
                                rsa.Delete()
                                rsa.MoveNext()
                            Loop
                        End If
                        For j = 1 To 100
                            Application.DoEvents()
                        Next j
                    End If
                    ' Reads the whole reference mutuelles4. The table is wrapped in a SELECT here
                    ' instead of being passed bare as in other branches, which returns the same
                    ' rows.
                    rsa = dba.OpenRecordset(("select * from mutuelles4"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("numcontrat").Value = rsa.Fields("numcontrat").Value
                        rse.Fields("typecontrat").Value = rsa.Fields("typecontrat").Value
                        rse.Fields("convent").Value = rsa.Fields("convent").Value
                        rse.Fields("typeps").Value = rsa.Fields("typeps").Value
                        rse.Fields("typepresta").Value = rsa.Fields("typepresta").Value
                        rse.Fields("presta").Value = rsa.Fields("presta").Value
                        rse.Fields("stmalpres").Value = rsa.Fields("stmalpres").Value
                        rse.Fields("malpres").Value = rsa.Fields("malpres").Value
                        rse.Fields("stnrpres").Value = rsa.Fields("stnrpres").Value
                        rse.Fields("nrres").Value = rsa.Fields("nrres").Value
                        rse.Fields("ortpres").Value = rsa.Fields("ortpres").Value
                        rse.Fields("phres").Value = rsa.Fields("phres").Value
                        rse.Fields("stratlimit").Value = rsa.Fields("stratlimit").Value
                        rse.Fields("tauxlimit").Value = rsa.Fields("tauxlimit").Value
                        rse.Fields("limite1").Value = rsa.Fields("limite1").Value
                        rse.Fields("limforfait").Value = rsa.Fields("limforfait").Value
                        rse.Fields("franchise").Value = rsa.Fields("franchise").Value
                        rse.Fields("seuil").Value = rsa.Fields("seuil").Value
                        rse.Fields("typassure").Value = rsa.Fields("typassure").Value
                        rse.Fields("obsstrateg").Value = rsa.Fields("obsstrateg").Value
                        rse.Fields("obslimit").Value = rsa.Fields("obslimit").Value
                        ' Copies the reference columns at ordinals 22 through 38, seventeen in
                        ' all, into current columns of the same names. The reference table must
                        ' have at least 39 columns, and the current table must have each of those
                        ' names, otherwise Fields throws after the selected rows were already
                        ' deleted.
                        For j = 22 To 38
                            rse.Fields(rsa.Fields(j).Name).Value = rsa.Fields(j).Value
                        Next j
                        ' Stamps every appended row with the requested specialite, so a later call
                        ' at version 160 with the same value finds and replaces exactly these
                        ' rows. For example, rows written by a call with 5 get specialite 5 and
                        ' are deleted by the next such call with 5.
                        rse.Fields("specialite").Value = specialitepspourmajbaseref
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                Else
                    'Version inférieure à 1.60 on ne créée que les nouvelles mutuelles 1.40
                    rse = dbe.OpenRecordset("select * from mutuelles4", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    ' Below 160, an empty current mutuelles4 is filled with the same 38 columns as
                    ' above but without specialite. Nothing is deleted on this path.
                    If rse.EOF Then
                        rsa = dba.OpenRecordset(("select * from mutuelles4"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        While Not rsa.EOF
                            rse.AddNew()
                            rse.Fields("numcontrat").Value = rsa.Fields("numcontrat").Value
                            rse.Fields("typecontrat").Value = rsa.Fields("typecontrat").Value
                            rse.Fields("convent").Value = rsa.Fields("convent").Value
                            rse.Fields("typeps").Value = rsa.Fields("typeps").Value
                            rse.Fields("typepresta").Value = rsa.Fields("typepresta").Value
                            rse.Fields("presta").Value = rsa.Fields("presta").Value
                            rse.Fields("stmalpres").Value = rsa.Fields("stmalpres").Value
                            rse.Fields("malpres").Value = rsa.Fields("malpres").Value
                            rse.Fields("stnrpres").Value = rsa.Fields("stnrpres").Value
                            rse.Fields("nrres").Value = rsa.Fields("nrres").Value
                            rse.Fields("ortpres").Value = rsa.Fields("ortpres").Value
                            rse.Fields("phres").Value = rsa.Fields("phres").Value
                            rse.Fields("stratlimit").Value = rsa.Fields("stratlimit").Value
                            rse.Fields("tauxlimit").Value = rsa.Fields("tauxlimit").Value
                            rse.Fields("limite1").Value = rsa.Fields("limite1").Value
                            rse.Fields("limforfait").Value = rsa.Fields("limforfait").Value
                            rse.Fields("franchise").Value = rsa.Fields("franchise").Value
                            rse.Fields("seuil").Value = rsa.Fields("seuil").Value
                            rse.Fields("typassure").Value = rsa.Fields("typassure").Value
                            rse.Fields("obsstrateg").Value = rsa.Fields("obsstrateg").Value
                            rse.Fields("obslimit").Value = rsa.Fields("obslimit").Value
                            For j = 22 To 38
                                rse.Fields(rsa.Fields(j).Name).Value = rsa.Fields(j).Value
                            Next j
                            rse.Update(1, False)
                            rsa.MoveNext()
                        End While
                    Else
                        ' When the current table already has rows, only reference rows with a
                        ' non-empty identsignataire that no current row carries are added, copying
                        ' columns 0 through 38 by name. Rows with an empty identsignataire are
                        ' skipped, and existing rows are not changed here.
                        rsa = dba.OpenRecordset(("select * from mutuelles4"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        While Not rsa.EOF
                            If videsinull(rsa.Fields("identsignataire")) <> "" Then
                                ' The key is read with CStr and its quotes doubled but is not
                                ' trimmed, so the match is on the exact stored text.
                                rse = dbe.OpenRecordset("select * from mutuelles4 where identsignataire='" & Replace(CStr(rsa.Fields("identsignataire").Value), "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                                If rse.EOF Then
                                    rse.AddNew()
                                    For j = 0 To 38
                                        rse.Fields(rsa.Fields(j).Name).Value = rsa.Fields(j).Value
                                    Next j
                                    rse.Update(1, False)
                                End If
                            End If
                            rsa.MoveNext()
                        End While
                    End If
                End If
                ' These fixed calls run after either strategy, including right after the
                ' version-160 path has replaced the specialite's rows. Each passes dbe and
                ' mutuelles4 with fixed codes.
                majmutuelle(dbe, "mutuelles4", "88888888", "D", "    ", 89, "")
                majmutuelle(dbe, "mutuelles4", "88888888", "M", "    ", 89, "")
                majmutuelle(dbe, "mutuelles4", "99999997", "D", "    ", 89, "")
                majmutuelle(dbe, "mutuelles4", "99999997", "M", "    ", 89, "")
                majmutuelle(dbe, "mutuelles4", "       R", "M", "    ", 89, "")
                majmutuelle(dbe, "mutuelles4", "       M", "M", "    ", 89, "")

                majmutuelle(dbe, "mutuelles4", "99999997", "D", "FDA", 89, "")
                majmutuelle(dbe, "mutuelles4", "99999997", "D", "FDC", 89, "")
                majmutuelle(dbe, "mutuelles4", "99999997", "D", "FDO", 89, "")
                majmutuelle(dbe, "mutuelles4", "99999997", "D", "FDR", 89, "")
                majmutuelle(dbe, "mutuelles4", "99999997", "D", "FPC", 89, "")
                majmutuelle(dbe, "mutuelles4", "99999997", "D", "FPO", 89, "")

                majmutuelle(dbe, "mutuelles4", "M", "M", "", 0, "")
                majmutuelle(dbe, "mutuelles4", "M", "D", "", 0, "")
                majmutuelle(dbe, "mutuelles4", "R", "M", "", 0, "")
                majmutuelle(dbe, "mutuelles4", "R", "D", "", 0, "")

                'ajout des mutuelles autres que 1.40, ajouter dans dbRef mais ne considérer que 1.40 dbe
                majmutuelle(dbe, "mutuelles4", "75500017", "M", "", 0, "")
                majmutuelle(dbe, "mutuelles4", "75500017", "D", "", 0, "")

            ' Gestion accidents: full replace of gestionaccident copying eight columns, with no
            ' version gate.
            Case 18
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Gestion accidents' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("gestionaccident"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from gestionaccident", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("regime").Value = rsa.Fields("regime").Value
                        rse.Fields("risqueat").Value = rsa.Fields("risqueat").Value
                        rse.Fields("caisse").Value = rsa.Fields("caisse").Value
                        rse.Fields("centre").Value = rsa.Fields("centre").Value
                        rse.Fields("fseAT").Value = rsa.Fields("fseAT").Value
                        rse.Fields("fseatps").Value = rsa.Fields("fseatps").Value
                        rse.Fields("refusFSEAVP").Value = rsa.Fields("refusFSEAVP").Value
                        rse.Fields("fseatic").Value = rsa.Fields("fseatic").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' A0T2: full replace copying eight columns. version becomes 160 whenever the reference
            ' base has an A0T2 table, so any reference base that can serve this branch is also
            ' treated as 160 by the version tests in every other case.
            Case 19
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table A0T2 en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("A0T2"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from A0T2", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("convention").Value = rsa.Fields("convention").Value
                        rse.Fields("coord").Value = rsa.Fields("coord").Value
                        rse.Fields("qd").Value = rsa.Fields("qd").Value
                        rse.Fields("declamt").Value = rsa.Fields("declamt").Value
                        rse.Fields("IPS").Value = rsa.Fields("IPS").Value
                        rse.Fields("CMUC").Value = rsa.Fields("CMUC").Value
                        rse.Fields("specialite").Value = rsa.Fields("specialite").Value
                        rse.Fields("nonspecialite").Value = rsa.Fields("nonspecialite").Value
                        rse.Update(1, False)
                        rsa.MoveNext()
                    End While
                End If
            ' Correspondances mutuelles: upsert keyed on mutnum and regcaicen. At version 160 the
            ' current mutcorresp is emptied first, so the lookup can only match a row added
            ' earlier in this loop. Below 160 nothing is deleted: rows matching a key get noamc
            ' and libelle overwritten, and current rows absent from the reference remain.
            Case 20
                'mise à jour des correspondances mutuelle
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Correspondances mutuelles' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("mutcorresp"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    If version = 160 Then
                        rse = dbe.OpenRecordset("select * from mutcorresp", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rse.BOF And rse.EOF Then
                        Else
                            Do While Not rse.EOF
                                rse.Delete()
                                rse.MoveNext()
                            Loop
                        End If
                        For j = 1 To 100
                            Application.DoEvents()
                        Next j
                    End If
                    While Not rsa.EOF
                        ' Both key values go through videsinull, are trimmed, and have their
                        ' quotes doubled. Unlike case 0, a matched row is edited every time, even
                        ' when noamc and libelle already hold the reference values.
                        rse = dbe.OpenRecordset("select * from mutcorresp where mutnum = '" & Replace(Trim(videsinull(rsa.Fields("mutnum"))), "'", "''") & "'and regcaicen = '" & Replace(Trim(videsinull(rsa.Fields("regcaicen"))), "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        If rse.EOF And rse.BOF Then
                            rse.AddNew()
                            rse.Fields("mutnum").Value = rsa.Fields("mutnum").Value
                            rse.Fields("regcaicen").Value = rsa.Fields("regcaicen").Value
                            rse.Fields("noamc").Value = rsa.Fields("noamc").Value
                            rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                            rse.Update(1, False)
                        Else
                            rse.Edit()
                            rse.Fields("noamc").Value = rsa.Fields("noamc").Value
                            rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                            rse.Update(1, False)
                        End If
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' Regroupement mutuelles: upsert with no deletion, keyed on critsec, typconv,
            ' orgsignataire and amc. Rows that exist only in the current table are kept.
            Case 21
                'mise à jour des correspondances mutuelle ( 2.00 du 22 juillet )
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Regroupement mutuelles' en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("mutregroup"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    While Not rsa.EOF
                        ' An empty critsec has to match both '' and Null in the current table,
                        ' because an SQL equality test against '' does not match Null. Without the
                        ' two-way test, a reference row with an empty critsec could be added again
                        ' on every call.
                        If videsinull(rsa.Fields("critsec")) = "" Then
                            rse = dbe.OpenRecordset("select * from mutregroup where (critsec = '' or critsec  is null) and typconv = '" & Replace(Trim(videsinull(rsa.Fields("typconv"))), "'", "''") & "' and orgsignataire = '" & Replace(Trim(videsinull(rsa.Fields("orgsignataire"))), "'", "''") & "' and amc = '" & Replace(Trim(videsinull(rsa.Fields("AMC"))), "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        Else
                            ' critsec is known to be non-empty through videsinull on this path, so
                            ' its raw Value is trimmed directly.
                            rse = dbe.OpenRecordset("select * from mutregroup where critsec = '" & Replace(Trim(rsa.Fields("critsec").Value), "'", "''") & "' and typconv = '" & Replace(Trim(videsinull(rsa.Fields("typconv"))), "'", "''") & "' and orgsignataire = '" & Replace(Trim(videsinull(rsa.Fields("orgsignataire"))), "'", "''") & "' and amc = '" & Replace(Trim(videsinull(rsa.Fields("AMC"))), "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                        End If
                        ' For a new key, all seven columns are copied. For an existing key, only
                        ' libelleOC, Libelletyp, orgsignataire and libelleOS are refreshed, and
                        ' critsec, typconv and AMC keep their stored form.
                        If rse.EOF And rse.BOF Then
                            rse.AddNew()
                            rse.Fields("critsec").Value = rsa.Fields("critsec").Value
                            rse.Fields("typconv").Value = rsa.Fields("typconv").Value
                            rse.Fields("AMC").Value = rsa.Fields("AMC").Value
                            rse.Fields("libelleOC").Value = rsa.Fields("libelleOC").Value
                            rse.Fields("Libelletyp").Value = rsa.Fields("Libelletyp").Value
                            rse.Fields("orgsignataire").Value = rsa.Fields("orgsignataire").Value
                            rse.Fields("libelleOS").Value = rsa.Fields("libelleOS").Value
                            rse.Update(1, False)
                        Else
                            rse.Edit()
                            rse.Fields("libelleOC").Value = rsa.Fields("libelleOC").Value
                            rse.Fields("Libelletyp").Value = rsa.Fields("Libelletyp").Value
                            rse.Fields("orgsignataire").Value = rsa.Fields("orgsignataire").Value
                            rse.Fields("libelleOS").Value = rsa.Fields("libelleOS").Value
                            rse.Update(1, False)
                        End If
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' Parametres: full replace copying nom and valeur. This table's presence in the
            ' reference base is what raises version to at least 140.
            Case 22
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table parametres en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("parametres"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from parametres", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("nom").Value = rsa.Fields("nom").Value
                        rse.Fields("valeur").Value = rsa.Fields("valeur").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' Regimes: full replace of code and libelle, followed by a second step that empties
            ' centreservice in the current base.
            Case 23
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table regimes en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("regimes"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from regimes", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("code").Value = rsa.Fields("code").Value
                        rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
                ' This second step runs after the regimes part whether or not the reference
                ' regimes was empty. It deletes every current centreservice row and appends none.
                captionaremplir.Text = "Vidage de la table centreservice en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("centreservice"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                Else
                End If
                rse = dbe.OpenRecordset("select * from centreservice", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rse.BOF And rse.EOF Then
                Else
                    Do While Not rse.EOF
                        rse.Delete()
                        rse.MoveNext()
                    Loop
                End If
                For j = 1 To 100
                    Application.DoEvents()
                Next j
            ' T05BIS: full replace copying Prestation, complement, ccam and modCCAM, with a
            ' message pump after each appended row as in the branches that follow.
            Case 24 'majuscules 2008 : ajout niveauT05bis en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T05BIS en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("t05bis"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from t05bis", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("Prestation").Value = rsa.Fields("Prestation").Value
                        rse.Fields("complement").Value = rsa.Fields("complement").Value
                        rse.Fields("ccam").Value = rsa.Fields("ccam").Value
                        rse.Fields("modCCAM").Value = rsa.Fields("modCCAM").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' T14: full replace copying eight columns, appended in the order the reference dynaset
            ' returns them.
            Case 25 'majuscules 2008 : ajout niveauT14 en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T14 en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("T14"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from T14", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("natureassu").Value = rsa.Fields("natureassu").Value
                        rse.Fields("regime").Value = rsa.Fields("regime").Value
                        rse.Fields("caisse").Value = rsa.Fields("caisse").Value
                        rse.Fields("Prestation").Value = rsa.Fields("Prestation").Value
                        rse.Fields("justifexo").Value = rsa.Fields("justifexo").Value
                        rse.Fields("parcours").Value = rsa.Fields("parcours").Value
                        rse.Fields("topMT").Value = rsa.Fields("topMT").Value
                        rse.Fields("tauxhorsparcours").Value = rsa.Fields("tauxhorsparcours").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' T152: full replace copying eight columns, including NIR, mutuelle and the agemina
            ' and agemaxa bounds, with no version gate.
            Case 26 'majuscules 2008 : ajout niveauT152 en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T152 en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("T152"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from T152", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                        rse.Fields("regime").Value = rsa.Fields("regime").Value
                        rse.Fields("caisse").Value = rsa.Fields("caisse").Value
                        rse.Fields("centre").Value = rsa.Fields("centre").Value
                        rse.Fields("NIR").Value = rsa.Fields("NIR").Value
                        rse.Fields("mutuelle").Value = rsa.Fields("mutuelle").Value
                        rse.Fields("agemina").Value = rsa.Fields("agemina").Value
                        rse.Fields("agemaxa").Value = rsa.Fields("agemaxa").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' T153: full replace copying Prestation, acteCCAM, justifexo and natureassu.
            Case 27 'majuscules 2008 : ajout niveau T153 en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T153 en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("T153"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from T153", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("Prestation").Value = rsa.Fields("Prestation").Value
                        rse.Fields("acteCCAM").Value = rsa.Fields("acteCCAM").Value
                        rse.Fields("justifexo").Value = rsa.Fields("justifexo").Value
                        rse.Fields("natureassu").Value = rsa.Fields("natureassu").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' T17BIS: full replace copying six columns, from convention to parcours.
            Case 28 'majuscules 2008 : ajout niveau T17BIS en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T17BIS en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("T17BIS"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from T17BIS", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("convention").Value = rsa.Fields("convention").Value
                        rse.Fields("coord").Value = rsa.Fields("coord").Value
                        rse.Fields("acte").Value = rsa.Fields("acte").Value
                        rse.Fields("horscmu").Value = rsa.Fields("horscmu").Value
                        rse.Fields("encmu").Value = rsa.Fields("encmu").Value
                        rse.Fields("parcours").Value = rsa.Fields("parcours").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' T18: full replace copying contexte, specialite and durval.
            Case 29 'majuscules 2008 : ajout niveau : table T18 en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T18 en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("T18"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from T18", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("contexte").Value = rsa.Fields("contexte").Value
                        rse.Fields("specialite").Value = rsa.Fields("specialite").Value
                        rse.Fields("durval").Value = rsa.Fields("durval").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' T20X: full replace copying notable and specia. The next case has the same shape on
            ' T21X, with presta instead of specia.
            Case 30 'majuscules 2008 : ajout niveau : table T20X en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T20X en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("T20X"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from T20X", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("notable").Value = rsa.Fields("notable").Value
                        rse.Fields("specia").Value = rsa.Fields("specia").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' T21X: full replace copying notable and presta; an empty reference table shows the
            ' message and leaves the current table untouched.
            Case 31 'majuscules 2008 : ajout niveau : table T21X en mode execution
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table T21X en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("T21X"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from T21X", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("notable").Value = rsa.Fields("notable").Value
                        rse.Fields("presta").Value = rsa.Fields("presta").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            ' Specialites: full replace copying nine columns, from code to excluparc, including
            ' adsagemin through hadsagemax.
            Case 32 ' ajout spécialite pour independant
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table specialites en cours..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("specialites"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rse = dbe.OpenRecordset("select * from specialites", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("code").Value = rsa.Fields("code").Value
                        rse.Fields("libelle").Value = rsa.Fields("libelle").Value
                        rse.Fields("ouvratp").Value = rsa.Fields("ouvratp").Value
                        rse.Fields("autorisessvitale").Value = rsa.Fields("autorisessvitale").Value
                        rse.Fields("adsagemin").Value = rsa.Fields("adsagemin").Value
                        rse.Fields("adsagemax").Value = rsa.Fields("adsagemax").Value
                        rse.Fields("hadsagemin").Value = rsa.Fields("hadsagemin").Value
                        rse.Fields("hadsagemax").Value = rsa.Fields("hadsagemax").Value
                        rse.Fields("excluparc").Value = rsa.Fields("excluparc").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If

                'Correspondants logiciel
            Case 33
                ' Correspondants: full replace of annuaireCSV with fourteen columns. As in case 7,
                ' an empty reference table is skipped silently and the current annuaireCSV is left
                ' untouched.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table correspondants en cours ..."
                Application.DoEvents()
                Application.DoEvents()
                rsa = dba.OpenRecordset(("annuaireCSV"), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                If rsa.EOF And rsa.BOF Then
                Else
                    rse = dbe.OpenRecordset("select * from annuaireCSV", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If rse.BOF And rse.EOF Then
                    Else
                        Do While Not rse.EOF
                            rse.Delete()
                            rse.MoveNext()
                        Loop
                    End If
                    For j = 1 To 100
                        Application.DoEvents()
                    Next j
                    While Not rsa.EOF
                        rse.AddNew()
                        rse.Fields("civilite").Value = rsa.Fields("civilite").Value
                        rse.Fields("nom").Value = rsa.Fields("nom").Value
                        rse.Fields("prenom").Value = rsa.Fields("prenom").Value
                        rse.Fields("fonction").Value = rsa.Fields("fonction").Value
                        rse.Fields("service").Value = rsa.Fields("service").Value
                        rse.Fields("telephone").Value = rsa.Fields("telephone").Value
                        rse.Fields("fax").Value = rsa.Fields("fax").Value
                        rse.Fields("Email").Value = rsa.Fields("Email").Value
                        rse.Fields("caisse").Value = rsa.Fields("caisse").Value
                        rse.Fields("adresse1").Value = rsa.Fields("adresse1").Value
                        rse.Fields("adresse2").Value = rsa.Fields("adresse2").Value
                        rse.Fields("commune").Value = rsa.Fields("commune").Value
                        rse.Fields("codepostal").Value = rsa.Fields("codepostal").Value
                        rse.Fields("cedex").Value = rsa.Fields("cedex").Value
                        rse.Update(1, False)
                        Application.DoEvents()
                        rsa.MoveNext()
                    End While
                End If
            Case Else
                ' A typemaj with no matching Case only assigns declare32.vbnormal to the cursor,
                ' and no table is touched. The table branches above do not reset the cursor
                ' themselves.
                System.Windows.Forms.Cursor.Current = Teleservices.declare32.vbnormal
        End Select
        Finally
            ' Closes the current database, then the reference one, on every exit: the normal end,
            ' the Exit Sub of case 9, or an exception from any DAO call. With no Catch, the
            ' exception then continues to the caller.
            If Not dbe Is Nothing Then dbe.Close()
            If Not dba Is Nothing Then dba.Close()
        End Try
    End Sub


End Module
End Namespace
