' Refreshes one lookup table of a working Access database (baseencours) from a reference database
' (baseref) through DAO, with the table chosen by the numeric typemaj code. Both databases are
' opened once per call. The reference schema is probed first to derive numversion, which decides
' which extra columns several cases copy. Most cases empty the working table and re-insert every
' reference row; a few merge instead, inserting missing keys or editing matched rows, and cases 14
' and 17 rebuild mutual-insurance tables and then pass the working database to majmutuelle.
' Progress text goes to the caller's control, and a Finally block closes both databases.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module majbaseref

    ''' <summary>
    ''' Performs exactly one update step per call, picked by typemaj. baseref and baseencours are
    ''' file paths handed to OpenDatabase, and captionaremplir only has its Text overwritten with a
    ''' status message. None of the ByRef arguments is reassigned and nothing is returned. A typemaj
    ''' outside the handled codes falls to Case Else, so the databases are still opened, the
    ''' completion line is still logged and both files are still closed.
    ''' </summary>
    Public Sub majbasereference(ByRef baseref As String, ByRef baseencours As String, ByRef captionaremplir As System.Windows.Forms.Control, ByRef typemaj As Object) 'Préparation de la mise à jour des tables DAO 

        ' In the shown code dbref is only read. Every AddNew, Edit and Delete goes through a
        ' recordset opened on dbenc, even where the variable holding that recordset is called
        ' rsref.
        Dim dbref As DAO.Database
        Dim dbenc As DAO.Database

        ' Both recordset variables start as Nothing so the check after the Select can skip Close
        ' when no case opened rsref, as in case 9, Case Else, or case 34 failing early. Cases 14
        ' and 17 reverse the naming: rsref points at the working database there and rsenc at the
        ' source, so check each case to see which database a variable holds.
        Dim rsenc As DAO.Recordset = Nothing
        Dim rsref As DAO.Recordset = Nothing
        Dim tabltempo As DAO.TableDef

        ' A Short reused as the counter of the DoEvents pauses and, in case 17, as a column
        ' ordinal that goes up to 38.
        Dim i As Short
        ' Used only by cases 6 and 12 to number inserted rows 1, 2, 3 and so on, instead of
        ' copying the reference numero.
        Dim numnv As Integer
        Dim numversion As Short
        ' Set only in case 3. It records whether the reference prestaqual recordset exposes the
        ' T2Bis columns.
        Dim blchampok As Boolean

        ' Lets pending window messages run before the database files are opened, so the caller's
        ' form can repaint first.
        System.Windows.Forms.Application.DoEvents()

        ' OpenDatabase is called with a path only, so the default shared read/write mode applies.
        ' Both opens happen before the Try, whose Finally closes both databases once everything
        ' after them has run or failed.
        dbref = DAODBEngine_definst.OpenDatabase(baseref)
        dbenc = DAODBEngine_definst.OpenDatabase(baseencours)
        Try

        ' numversion is inferred from which tables exist in the reference, not read from a stored
        ' value. It starts at 131, rises to 140 when PARAMETRES exists and to 160 when A0T2
        ' exists. The < guards make TableDef order irrelevant: a reference holding both tables
        ' ends at 160 whichever is listed first, one with only PARAMETRES ends at 140, and one
        ' with neither stays at 131.
        numversion = 131
        For Each tabltempo In dbref.TableDefs
            ' Option Compare Text is in force, so this = test is already case-insensitive and
            ' UCase does not change the outcome.
            If UCase(tabltempo.Name) = "PARAMETRES" Then
                If numversion < 140 Then numversion = 140
            End If
            If UCase(tabltempo.Name) = "A0T2" Then
                If numversion < 160 Then numversion = 160
            End If
        Next tabltempo

        ' typemaj is an Object compared late-bound under Option Strict Off, so the numeric value 3
        ' selects Case 3. Each case handles one table, except case 23, which also empties
        ' centreservice. Case 9 does nothing.
        Select Case typemaj
            Case 0
                ' Each case sets the wait cursor and the status text first. Only Case Else sets
                ' the cursor back to Default in this method, so a real update leaves the wait
                ' cursor set when the method returns.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Organismes destinataires' en cours..."
                System.Windows.Forms.Application.DoEvents()

                ' A second DoEvents gives the new label text one more chance to paint before the
                ' DAO work starts. It has no effect on the data.
                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("orgadest")
                ' A recordset with both BOF and EOF true has no rows. When the reference orgadest
                ' is empty, the user gets a message box and the working orgadest is not touched,
                ' so its old rows survive.
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    ' This rsenc is a SQL select over the whole working table and serves only to
                    ' empty it. It is closed before the copy loop, which opens a fresh filtered
                    ' recordset for every reference row.
                    rsenc = dbenc.OpenRecordset("select * from orgadest")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        ' DAO Delete removes the current row but leaves the cursor on it, so
                        ' MoveNext is needed to advance. The loop ends once EOF is reached after
                        ' the last row.
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If
                    rsenc.Close()

                    ' A hundred DoEvents calls keep the form responsive between the delete pass
                    ' and the inserts. No data step reads the loop count.
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' For each reference row, the working table is queried by the triple regime,
                    ' caisse and centre. regime and caisse go into the SQL unquoted, as numbers:
                    ' Str puts a leading space before a positive value and Trim removes it, so 12
                    ' becomes 12. centre is trimmed and each apostrophe is doubled, so a value O'B
                    ' is sent as 'O''B'.
                    Do Until rsref.EOF = True
                        'on regarde la base d'encours
                        rsenc = dbenc.OpenRecordset("select * from orgadest where regime=" & Trim(Str(zerodoublesinull(rsref.Fields("regime")))) & " and caisse=" & Trim(Str(zerosinull(rsref.Fields("caisse")))) & " and centre='" & Replace(Trim(videsinull(rsref.Fields("centre"))), "'", "''") & "'")

                        'on mets à jour l'enregistrement
                        If rsenc.EOF And rsenc.BOF Then
                            ' No working row has this key, so a new one is added. The table was
                            ' emptied just above, so this branch is taken unless the reference
                            ' repeats a regime/caisse/centre triple; the later duplicate then
                            ' reaches the Edit branch and overwrites the earlier one.
                            rsenc.AddNew()
                            rsenc.Fields("regime").Value = rsref.Fields("regime").Value
                            rsenc.Fields("caisse").Value = rsref.Fields("caisse").Value
                            rsenc.Fields("centre").Value = rsref.Fields("centre").Value
                            rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value
                            rsenc.Fields("destinataire").Value = rsref.Fields("destinataire").Value
                            rsenc.Fields("centreinfo").Value = rsref.Fields("centreinfo").Value
                            ' The label and address columns are copied only when numversion is
                            ' 160, that is when the reference contains A0T2. The working table
                            ' must have these same columns too, because DAO raises an error when
                            ' Fields is asked for a name it lacks.
                            If numversion >= 160 Then
                                rsenc.Fields("libelleregime").Value = rsref.Fields("libelleregime").Value
                                rsenc.Fields("adresse1").Value = rsref.Fields("adresse1").Value
                                rsenc.Fields("adresse2").Value = rsref.Fields("adresse2").Value
                                rsenc.Fields("ville").Value = rsref.Fields("ville").Value
                                rsenc.Fields("codpost").Value = rsref.Fields("codpost").Value
                                rsenc.Fields("cedex").Value = rsref.Fields("cedex").Value
                                rsenc.Fields("telephone").Value = rsref.Fields("telephone").Value
                                rsenc.Fields("fax").Value = rsref.Fields("fax").Value
                            End If
                            ' Update commits the AddNew buffer. The recordset is closed right away
                            ' because the next reference row opens its own filtered one.
                            rsenc.Update()
                            rsenc.Close()
                        Else
                            ' A matched row is rewritten only when one of the six core columns
                            ' differs. The late-bound comparison runs under Option Compare Text,
                            ' so values that differ only in letter case count as equal. A
                            ' difference confined to the columns gated by numversion 160 does not
                            ' trigger an edit.
                            If rsenc.Fields("regime").Value <> rsref.Fields("regime").Value Or rsenc.Fields("caisse").Value <> rsref.Fields("caisse").Value Or rsenc.Fields("centre").Value <> rsref.Fields("centre").Value Or rsenc.Fields("libelle").Value <> rsref.Fields("libelle").Value Or rsenc.Fields("destinataire").Value <> rsref.Fields("destinataire").Value Or rsenc.Fields("centreinfo").Value <> rsref.Fields("centreinfo").Value Then
                                ' Edit loads the existing row into the copy buffer. Every column
                                ' is then overwritten, keys included, and Update commits the
                                ' result.
                                rsenc.Edit()
                                rsenc.Fields("regime").Value = rsref.Fields("regime").Value
                                rsenc.Fields("caisse").Value = rsref.Fields("caisse").Value
                                rsenc.Fields("centre").Value = rsref.Fields("centre").Value
                                rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value
                                rsenc.Fields("destinataire").Value = rsref.Fields("destinataire").Value
                                rsenc.Fields("centreinfo").Value = rsref.Fields("centreinfo").Value
                                If numversion >= 160 Then
                                    rsenc.Fields("libelleregime").Value = rsref.Fields("libelleregime").Value
                                    rsenc.Fields("adresse1").Value = rsref.Fields("adresse1").Value
                                    rsenc.Fields("adresse2").Value = rsref.Fields("adresse2").Value
                                    rsenc.Fields("ville").Value = rsref.Fields("ville").Value
                                    rsenc.Fields("codpost").Value = rsref.Fields("codpost").Value
                                    rsenc.Fields("cedex").Value = rsref.Fields("cedex").Value
                                    rsenc.Fields("telephone").Value = rsref.Fields("telephone").Value
                                    rsenc.Fields("fax").Value = rsref.Fields("fax").Value
                                End If
                                rsenc.Update()
                                rsenc.Close()
                            Else
                                ' An identical row is just closed and left as stored.
                                rsenc.Close()
                            End If
                        End If
                        ' One DoEvents per reference row keeps the window responsive during a long
                        ' merge.
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop

                End If

            ' Full replacement of prestations: the working table is emptied and every reference
            ' row is re-inserted.
            Case 1
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prestations' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prestations")
                ' An empty reference produces a message box and leaves the working prestations as
                ' it was.
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    ' Unlike case 0, this rsenc stays open after the delete pass and receives
                    ' every AddNew. It is closed only after the last insert.
                    rsenc = dbenc.OpenRecordset("select * from prestations")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Nothing is matched here, so any duplicate rows in the reference are carried
                    ' over as duplicates.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("code").Value = rsref.Fields("code").Value
                        rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value
                        ' forcage is copied once numversion exceeds 131, that is when the
                        ' reference has PARAMETRES or A0T2. At 131 the column is left unset on
                        ' each new row.
                        If numversion > 131 Then rsenc.Fields("forcage").Value = rsref.Fields("forcage").Value
                        ' The nomenclature and grouping columns need numversion 160, meaning an
                        ' A0T2 table in the reference. Both databases must then have all six
                        ' columns.
                        If numversion >= 160 Then
                            rsenc.Fields("nonsoumisemtm").Value = rsref.Fields("nonsoumisemtm").Value
                            rsenc.Fields("Type").Value = rsref.Fields("Type").Value
                            rsenc.Fields("typenomenclature").Value = rsref.Fields("typenomenclature").Value 'TYPE_NOMENCLATURE
                            rsenc.Fields("groupefonctgeneral").Value = rsref.Fields("groupefonctgeneral").Value 'GROUPE_FCT_GENERAL
                            rsenc.Fields("groupefonctdetail").Value = rsref.Fields("groupefonctdetail").Value
                            rsenc.Fields("codageaffine").Value = rsref.Fields("codageaffine").Value
                        End If

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' Compatibility rows in prestadiv get the same empty-then-copy treatment: sixteen
            ' columns are copied verbatim, with no version gating.
            Case 2
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Compatibilités prestations' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prestadiv")
                ' When the reference is empty, the user gets a message box and the working
                ' prestadiv keeps its rows.
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from prestadiv")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Each reference row becomes a new working row. Column names are shared
                    ' between the two tables, so both schemas must carry all sixteen.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("codeprestation").Value = rsref.Fields("codeprestation").Value
                        rsenc.Fields("actnatass").Value = rsref.Fields("actnatass").Value
                        rsenc.Fields("actnatasat").Value = rsref.Fields("actnatasat").Value
                        rsenc.Fields("actnatasm").Value = rsref.Fields("actnatasm").Value
                        rsenc.Fields("prescription").Value = rsref.Fields("prescription").Value
                        rsenc.Fields("coefficient").Value = rsref.Fields("coefficient").Value
                        rsenc.Fields("coefmin").Value = rsref.Fields("coefmin").Value
                        rsenc.Fields("coefmax").Value = rsref.Fields("coefmax").Value
                        rsenc.Fields("inddepl").Value = rsref.Fields("inddepl").Value
                        rsenc.Fields("majnuit").Value = rsref.Fields("majnuit").Value
                        rsenc.Fields("trtheorRGA").Value = rsref.Fields("trtheorRGA").Value
                        rsenc.Fields("TRtheorAMPIN3").Value = rsref.Fields("TRtheorAMPIN3").Value
                        rsenc.Fields("TRtheorAMPI").Value = rsref.Fields("TRtheorAMPI").Value
                        rsenc.Fields("trtheorCRPCEN").Value = rsref.Fields("trtheorCRPCEN").Value
                        rsenc.Fields("SDSMG").Value = rsref.Fields("SDSMG").Value
                        rsenc.Fields("actnatassmg").Value = rsref.Fields("actnatassmg").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' Beneficiary compatibility rows in prestaqual are fully replaced, with two optional
            ' column groups.
            Case 3
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Comptabilité bénéficiaires prestations' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prestaqual")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from prestaqual")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i
                    ' blchampok starts true. It is cleared only if reading T2Bis_NC_BS_CMU_ACS
                    ' from the reference throws, which DAO does when that name is not in the
                    ' Fields collection.
                    blchampok = True '29/06/2012
                    Dim chp As DAO.Field
                    ' The probe runs once, before the loop, because the Fields collection
                    ' describes the columns and does not change from row to row. Only this one
                    ' column is tested; whenever it exists, the other six T2Bis columns are read
                    ' without a check.
                    Try
                        chp = rsref.Fields("T2Bis_NC_BS_CMU_ACS")
                    Catch ex As Exception
                        blchampok = False
                    End Try

                    ' Fifteen base columns are copied for every row, whatever numversion is.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("codeprestation").Value = rsref.Fields("codeprestation").Value
                        rsenc.Fields("assure").Value = rsref.Fields("assure").Value
                        rsenc.Fields("Conjoint").Value = rsref.Fields("Conjoint").Value
                        rsenc.Fields("concubin").Value = rsref.Fields("concubin").Value
                        rsenc.Fields("enfant").Value = rsref.Fields("enfant").Value
                        rsenc.Fields("autreayantdroit").Value = rsref.Fields("autreayantdroit").Value
                        rsenc.Fields("conjointdivorce").Value = rsref.Fields("conjointdivorce").Value
                        rsenc.Fields("conjointveuf").Value = rsref.Fields("conjointveuf").Value
                        rsenc.Fields("conjointsepare").Value = rsref.Fields("conjointsepare").Value
                        rsenc.Fields("actegratuit").Value = rsref.Fields("actegratuit").Value
                        rsenc.Fields("deplanp").Value = rsref.Fields("deplanp").Value
                        rsenc.Fields("exigence").Value = rsref.Fields("exigence").Value
                        rsenc.Fields("entente").Value = rsref.Fields("entente").Value
                        rsenc.Fields("nonremb").Value = rsref.Fields("nonremb").Value
                        rsenc.Fields("collateral").Value = rsref.Fields("collateral").Value
                        ' The age-limit and d* columns need numversion 160. The T2Bis group also
                        ' needs the probe to have succeeded, so a 160 reference without those
                        ' columns still updates everything else.
                        If numversion >= 160 Then
                            rsenc.Fields("ageminm").Value = rsref.Fields("ageminm").Value
                            rsenc.Fields("agemaxm").Value = rsref.Fields("agemaxm").Value
                            rsenc.Fields("agemina").Value = rsref.Fields("agemina").Value
                            rsenc.Fields("agemaxa").Value = rsref.Fields("agemaxa").Value
                            rsenc.Fields("da").Value = rsref.Fields("da").Value
                            rsenc.Fields("da").Value = rsref.Fields("da").Value
                            rsenc.Fields("dm").Value = rsref.Fields("dm").Value
                            rsenc.Fields("daed").Value = rsref.Fields("daed").Value
                            rsenc.Fields("dmde").Value = rsref.Fields("dmde").Value
                            If blchampok Then
                                rsenc.Fields("T2Bis_NC_BS_CMU_ACS").Value = rsref.Fields("T2Bis_NC_BS_CMU_ACS").Value
                                rsenc.Fields("T2Bis_NC_BS_Autres").Value = rsref.Fields("T2Bis_NC_BS_Autres").Value
                                rsenc.Fields("T2Bis_S1_Contrat_Optam").Value = rsref.Fields("T2Bis_S1_Contrat_Optam").Value
                                rsenc.Fields("T2Bis_S1_Contrat_Aucun").Value = rsref.Fields("T2Bis_S1_Contrat_Aucun").Value
                                rsenc.Fields("T2Bis_S2_Contrat_Optam").Value = rsref.Fields("T2Bis_S2_Contrat_Optam").Value
                                rsenc.Fields("T2Bis_S2_Contrat_Aucun_BS_CMU_ACS").Value = rsref.Fields("T2Bis_S2_Contrat_Aucun_BS_CMU_ACS").Value
                                rsenc.Fields("T2Bis_S2_Contrat_Aucun_BS_Autres").Value = rsref.Fields("T2Bis_S2_Contrat_Aucun_BS_Autres").Value
                            End If
                        End If
                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' The entente table is fully replaced with three columns per row. An empty reference
            ' shows the message and leaves the working table as it was.
            Case 4
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Entente' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("entente")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from entente")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("codeprestation").Value = rsref.Fields("codeprestation").Value
                        rsenc.Fields("coefficient").Value = rsref.Fields("coefficient").Value
                        rsenc.Fields("specialite").Value = rsref.Fields("specialite").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' tauremb1 is fully replaced with eleven columns, including the validity start and
            ' end, copied unchanged.
            Case 5
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Taux de remboursement' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("tauremb1")
                ' An empty reference shows the message and leaves the working tauremb1 untouched.
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from tauremb1")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("numero").Value = rsref.Fields("numero").Value
                        rsenc.Fields("debutvalid").Value = rsref.Fields("debutvalid").Value
                        rsenc.Fields("finvalid").Value = rsref.Fields("finvalid").Value
                        rsenc.Fields("regimepat").Value = rsref.Fields("regimepat").Value
                        rsenc.Fields("typeps").Value = rsref.Fields("typeps").Value
                        rsenc.Fields("codecouverture").Value = rsref.Fields("codecouverture").Value
                        rsenc.Fields("ald").Value = rsref.Fields("ald").Value
                        rsenc.Fields("accident").Value = rsref.Fields("accident").Value
                        rsenc.Fields("prest").Value = rsref.Fields("prest").Value
                        rsenc.Fields("tauxremb").Value = rsref.Fields("tauxremb").Value
                        rsenc.Fields("justifexo").Value = rsref.Fields("justifexo").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' Prices in prixprest are fully replaced. Unlike most cases, an empty reference table
            ' raises no message here.
            Case 6
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs S.S.' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prixprest")
                ' With an empty reference, the working prixprest is still emptied, so the working
                ' table mirrors the reference, empty table included.
                If rsref.EOF And rsref.BOF Then
                    rsenc = dbenc.OpenRecordset("select * from prixprest")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Nothing is inserted in this branch; the recordset is only closed after the
                    ' delete pass.
                    rsenc.Close()
                Else
                    rsenc = dbenc.OpenRecordset("select * from prixprest")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i
                    ' numnv restarts at 0, so the first inserted row gets numero 1. For example,
                    ' three reference rows become numero 1, 2 and 3 whatever numbers they carry in
                    ' the reference, because the reference numero is never read.
                    numnv = 0
                    Do Until rsref.EOF = True
                        numnv = numnv + 1
                        rsenc.AddNew()
                        rsenc.Fields("numero").Value = numnv
                        rsenc.Fields("specia").Value = rsref.Fields("specia").Value
                        rsenc.Fields("prestation").Value = rsref.Fields("prestation").Value
                        rsenc.Fields("zonetarif").Value = rsref.Fields("zonetarif").Value
                        rsenc.Fields("prixconv").Value = rsref.Fields("prixconv").Value
                        rsenc.Fields("prixauto").Value = rsref.Fields("prixauto").Value
                        rsenc.Fields("convention").Value = rsref.Fields("convention").Value
                        rsenc.Fields("majornuit").Value = rsref.Fields("majornuit").Value
                        rsenc.Fields("majordjf").Value = rsref.Fields("majordjf").Value
                        rsenc.Fields("debutvalid").Value = rsref.Fields("debutvalid").Value
                        rsenc.Fields("finvalid").Value = rsref.Fields("finvalid").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()

                End If

            ' Merge rather than replace: the working saisie_actes keeps every row it already has.
            ' Only reference rows whose specialite/acte_saisi pair is absent are added, so this
            ' case never changes a stored row.
            Case 7
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs personnels' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("saisie_actes")
                ' An empty reference table skips the merge without any message.
                If rsref.EOF And rsref.BOF Then
                Else
                    Do Until rsref.EOF = True
                        ' The pair is matched as text. Each value from videsinull has its
                        ' apostrophes doubled before going between quotes; unlike case 0, the
                        ' values are not trimmed.
                        rsenc = dbenc.OpenRecordset("select * from saisie_actes where specialite='" & Replace(videsinull(rsref.Fields("specialite")), "'", "''") & "' and acte_saisi='" & Replace(videsinull(rsref.Fields("acte_saisi")), "'", "''") & "'")
                        If rsenc.EOF And rsenc.BOF Then
                            rsenc.AddNew()
                            rsenc.Fields("specialite").Value = rsref.Fields("specialite").Value
                            rsenc.Fields("acte_saisi").Value = rsref.Fields("acte_saisi").Value
                            rsenc.Fields("acte").Value = rsref.Fields("acte").Value
                            rsenc.Fields("coef_autorise").Value = rsref.Fields("coef_autorise").Value
                            rsenc.Fields("acte_equiv").Value = rsref.Fields("acte_equiv").Value
                            rsenc.Fields("prix_acte").Value = rsref.Fields("prix_acte").Value
                            rsenc.Fields("complement_prest").Value = rsref.Fields("complement_prest").Value
                            rsenc.Fields("qualif_depense").Value = rsref.Fields("qualif_depense").Value
                            rsenc.Fields("pasliste").Value = rsref.Fields("pasliste").Value

                            rsenc.Update()
                        End If
                        ' The per-row recordset is closed whether or not a row was added.
                        rsenc.Close()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                End If

            ' The Libellevitale table is fully replaced with three columns per row. An empty
            ' reference shows the message and leaves the working table as it was.
            Case 8
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Libellevitale' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("Libellevitale")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from Libellevitale")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("ident").Value = rsref.Fields("ident").Value
                        rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value
                        rsenc.Fields("couvertequiv").Value = rsref.Fields("couvertequiv").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' Code 9 does no work. The method still logs completion and closes both databases.
            Case 9

            ' prixdep is fully replaced the same way as prixprest in case 6: an empty reference
            ' still empties the working table and shows no message. Rows are copied with their own
            ' columns and no renumbering.
            Case 10
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prix déplacement' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prixdep")
                If rsref.EOF And rsref.BOF Then
                    rsenc = dbenc.OpenRecordset("select * from prixdep")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If
                    ' Here the recordset is closed before the DoEvents pause, the reverse of case
                    ' 6. The order has no effect on the data.
                    rsenc.Close()
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i
                Else
                    rsenc = dbenc.OpenRecordset("select * from prixdep")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Eleven columns are copied per row, including the three prixik amounts and
                    ' the validity dates, with no numero column involved.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("specia").Value = rsref.Fields("specia").Value
                        rsenc.Fields("convention").Value = rsref.Fields("convention").Value
                        rsenc.Fields("zonetarif").Value = rsref.Fields("zonetarif").Value
                        rsenc.Fields("indemid").Value = rsref.Fields("indemid").Value
                        rsenc.Fields("indemif").Value = rsref.Fields("indemif").Value
                        rsenc.Fields("indemifa").Value = rsref.Fields("indemifa").Value
                        rsenc.Fields("prixik").Value = rsref.Fields("prixik").Value
                        rsenc.Fields("prixikm").Value = rsref.Fields("prixikm").Value
                        rsenc.Fields("prixiks").Value = rsref.Fields("prixiks").Value
                        rsenc.Fields("debutvalid").Value = rsref.Fields("debutvalid").Value
                        rsenc.Fields("finvalid").Value = rsref.Fields("finvalid").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' prixdepE is copied with the same columns as prixdep in case 10. Here an empty
            ' reference shows the message and keeps the working rows instead of emptying them.
            Case 11
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prix déplacement en €' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prixdepE")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from prixdepE")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("specia").Value = rsref.Fields("specia").Value
                        rsenc.Fields("convention").Value = rsref.Fields("convention").Value
                        rsenc.Fields("zonetarif").Value = rsref.Fields("zonetarif").Value
                        rsenc.Fields("indemid").Value = rsref.Fields("indemid").Value
                        rsenc.Fields("indemif").Value = rsref.Fields("indemif").Value
                        rsenc.Fields("indemifa").Value = rsref.Fields("indemifa").Value
                        rsenc.Fields("prixik").Value = rsref.Fields("prixik").Value
                        rsenc.Fields("prixikm").Value = rsref.Fields("prixikm").Value
                        rsenc.Fields("prixiks").Value = rsref.Fields("prixiks").Value
                        rsenc.Fields("debutvalid").Value = rsref.Fields("debutvalid").Value
                        rsenc.Fields("finvalid").Value = rsref.Fields("finvalid").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' prixprestE is rebuilt like prixprest in case 6, with rows renumbered from 1. An
            ' empty reference here shows the message and leaves the working table as it was.
            Case 12
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs S.S. en €' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prixprestE")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from prixprestE")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i
                    ' As in case 6, numnv restarts at 0 for this table, so its numbering never
                    ' continues from a previous case or call.
                    numnv = 0
                    Do Until rsref.EOF = True
                        numnv = numnv + 1
                        rsenc.AddNew()
                        rsenc.Fields("numero").Value = numnv
                        rsenc.Fields("specia").Value = rsref.Fields("specia").Value
                        rsenc.Fields("prestation").Value = rsref.Fields("prestation").Value
                        rsenc.Fields("zonetarif").Value = rsref.Fields("zonetarif").Value
                        rsenc.Fields("prixconv").Value = rsref.Fields("prixconv").Value
                        rsenc.Fields("prixauto").Value = rsref.Fields("prixauto").Value
                        rsenc.Fields("convention").Value = rsref.Fields("convention").Value
                        rsenc.Fields("majornuit").Value = rsref.Fields("majornuit").Value
                        rsenc.Fields("majordjf").Value = rsref.Fields("majordjf").Value
                        rsenc.Fields("debutvalid").Value = rsref.Fields("debutvalid").Value
                        rsenc.Fields("finvalid").Value = rsref.Fields("finvalid").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()

                End If

            ' Merge of saisie_actesE on the specialite/acte_saisi pair, like case 7, plus the two
            ' ANCIEN_PRIX columns. Unlike case 7, an empty reference produces a message.
            Case 13
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Tarifs personnels en €' en cours..."
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("saisie_actesE")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    Do Until rsref.EOF = True
                        ' Values are not trimmed before matching, so a key stored with trailing
                        ' spaces in only one of the databases is not found and is added as a new
                        ' row.
                        rsenc = dbenc.OpenRecordset("select * from saisie_actesE where specialite='" & Replace(videsinull(rsref.Fields("specialite")), "'", "''") & "' and acte_saisi='" & Replace(videsinull(rsref.Fields("acte_saisi")), "'", "''") & "'")
                        If rsenc.EOF And rsenc.BOF Then
                            rsenc.AddNew()
                            rsenc.Fields("specialite").Value = rsref.Fields("specialite").Value
                            rsenc.Fields("acte_saisi").Value = rsref.Fields("acte_saisi").Value
                            rsenc.Fields("acte").Value = rsref.Fields("acte").Value
                            rsenc.Fields("coef_autorise").Value = rsref.Fields("coef_autorise").Value
                            rsenc.Fields("acte_equiv").Value = rsref.Fields("acte_equiv").Value
                            rsenc.Fields("prix_acte").Value = rsref.Fields("prix_acte").Value
                            rsenc.Fields("complement_prest").Value = rsref.Fields("complement_prest").Value
                            rsenc.Fields("qualif_depense").Value = rsref.Fields("qualif_depense").Value
                            rsenc.Fields("pasliste").Value = rsref.Fields("pasliste").Value
                            rsenc.Fields("ANCIEN_PRIX_ACTE").Value = rsref.Fields("ANCIEN_PRIX_ACTE").Value
                            rsenc.Fields("ANCIEN_PRIX_DATE_FIN").Value = rsref.Fields("ANCIEN_PRIX_DATE_FIN").Value

                            rsenc.Update()
                        End If
                        System.Windows.Forms.Application.DoEvents()
                        rsenc.Close()

                        rsref.MoveNext()
                    Loop
                End If

            ' Works only inside the working database; the reference database is not read in this
            ' case.
            Case 14
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Mutuelle en €' en cours..."
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

                'on regarde la base d'encours
                rsref = dbenc.OpenRecordset("select * from mutuellesE")
                ' rsref is opened on the working mutuellesE table. It is seeded from the working
                ' mutuelles table only when mutuellesE has no rows; a mutuellesE that already
                ' holds rows is kept as it is.
                If rsref.EOF = True Then
                    rsenc = dbenc.OpenRecordset("select * from mutuelles")
                    Do Until rsenc.EOF = True
                        ' Each mutuelles row is copied into mutuellesE. The four amount columns go
                        ' through F2Euro, which receives the whole Field object; the other
                        ' seventeen columns are copied unchanged.
                        rsref.AddNew()
                        rsref.Fields("numcontrat").Value = rsenc.Fields("numcontrat").Value
                        rsref.Fields("typecontrat").Value = rsenc.Fields("typecontrat").Value
                        rsref.Fields("convent").Value = rsenc.Fields("convent").Value
                        rsref.Fields("typeps").Value = rsenc.Fields("typeps").Value
                        rsref.Fields("typepresta").Value = rsenc.Fields("typepresta").Value
                        rsref.Fields("presta").Value = rsenc.Fields("presta").Value
                        rsref.Fields("stmalpres").Value = rsenc.Fields("stmalpres").Value
                        rsref.Fields("malpres").Value = rsenc.Fields("malpres").Value
                        rsref.Fields("stnrpres").Value = rsenc.Fields("stnrpres").Value
                        rsref.Fields("nrres").Value = rsenc.Fields("nrres").Value
                        rsref.Fields("ortpres").Value = rsenc.Fields("ortpres").Value
                        rsref.Fields("phres").Value = rsenc.Fields("phres").Value
                        rsref.Fields("stratlimit").Value = rsenc.Fields("stratlimit").Value
                        rsref.Fields("tauxlimit").Value = rsenc.Fields("tauxlimit").Value
                        rsref.Fields("limite1").Value = F2Euro(rsenc.Fields("limite1"))
                        rsref.Fields("limforfait").Value = F2Euro(rsenc.Fields("limforfait"))
                        rsref.Fields("franchise").Value = F2Euro(rsenc.Fields("franchise"))
                        rsref.Fields("seuil").Value = F2Euro(rsenc.Fields("seuil"))
                        rsref.Fields("typassure").Value = rsenc.Fields("typassure").Value
                        rsref.Fields("obsstrateg").Value = rsenc.Fields("obsstrateg").Value
                        rsref.Fields("obslimit").Value = rsenc.Fields("obslimit").Value

                        rsref.Update()
                        rsenc.MoveNext()
                    Loop
                    ' rsenc is closed here, but rsref stays open and is closed after the Select.
                    rsenc.Close()
                End If
                ' The majmutuelle calls run whether or not seeding took place, in the listed
                ' order. Each gets the working database, the table name, a contract code, a D or M
                ' flag, a short code and a number. The string literals, leading spaces included,
                ' are passed exactly as written.
                majmutuelle(dbenc, "mutuellesE", "88888888", "D", "    ", 89)
                majmutuelle(dbenc, "mutuellesE", "88888888", "M", "    ", 89)
                majmutuelle(dbenc, "mutuellesE", "99999997", "D", "    ", 89)
                majmutuelle(dbenc, "mutuellesE", "99999997", "M", "    ", 89)
                majmutuelle(dbenc, "mutuellesE", "       R", "M", "    ", 89) 'retour AMO
                majmutuelle(dbenc, "mutuellesE", "99999997", "D", "FDA", 89) 'FIN DE DROIT AMO
                majmutuelle(dbenc, "mutuellesE", "99999997", "D", "FDC", 89) 'FIN DE DROIT CPAM
                majmutuelle(dbenc, "mutuellesE", "99999997", "D", "FDO", 89) 'FIN DE DROIT ORGANISME
                majmutuelle(dbenc, "mutuellesE", "99999997", "D", "FDR", 89) 'FIN DE DROIT RSI
                majmutuelle(dbenc, "mutuellesE", "99999997", "D", "FPC", 89) 'FIN DE PEC CPAM
                majmutuelle(dbenc, "mutuellesE", "99999997", "D", "FPO", 89) 'FIN DE PEC ORGANISME
                majmutuelle(dbenc, "mutuellesE", "M", "M", "", 0) 'Exceptionnel
                majmutuelle(dbenc, "mutuellesE", "M", "D", "", 0) 'Exceptionnel
                majmutuelle(dbenc, "mutuellesE", "R", "M", "", 0) 'Exceptionnel
                majmutuelle(dbenc, "mutuellesE", "R", "D", "", 0) 'Exceptionnel

            ' typedest is fully replaced with two columns per row.
            Case 15
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Types de destinataires' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("typedest")
                ' There is no emptiness check on the reference here. The working table is emptied
                ' unconditionally and no message is shown, so an empty reference leaves typedest
                ' empty.
                rsenc = dbenc.OpenRecordset("select * from typedest")
                'on détruit le contenu de la table
                If rsenc.BOF And rsenc.EOF Then
                Else
                    Do Until rsenc.EOF = True
                        rsenc.Delete()
                        rsenc.MoveNext()
                    Loop

                End If

                For i = 1 To 100
                    System.Windows.Forms.Application.DoEvents()
                Next i

                Do Until rsref.EOF = True
                    rsenc.AddNew()
                    rsenc.Fields("regime").Value = rsref.Fields("regime").Value
                    rsenc.Fields("typedestinataire").Value = rsref.Fields("typedestinataire").Value

                    rsenc.Update()
                    rsref.MoveNext()
                Loop

                rsenc.Close()

            ' prestaass is fully replaced with presta, associe and specia. An empty reference
            ' shows the message and keeps the working rows.
            Case 16
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Prestations associées' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("prestaass")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from prestaass")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("presta").Value = rsref.Fields("presta").Value
                        rsenc.Fields("associe").Value = rsref.Fields("associe").Value
                        rsenc.Fields("specia").Value = rsref.Fields("specia").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' Rebuilds the working mutuelles4. The path depends on numversion: a per-specialty
            ' replacement for a 160 reference, otherwise a seed-or-merge driven by
            ' identsignataire. majmutuelle runs afterwards in both cases.
            Case 17
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Mutuelle 1.40 en €' en cours..."
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

                ' With a 160 reference, only the working rows belonging to the current specialty
                ' are removed; rows of other specialties stay.
                If numversion >= 160 Then
                    ' specialitepspourmajbaseref, defined outside this method, selects the rows. A
                    ' value of 5 yields where specialite=5, while 0 selects rows whose specialite
                    ' is null or 0, so both forms of no specialty are cleared together.
                    If specialitepspourmajbaseref <> 0 Then
                        rsref = dbenc.OpenRecordset("select * from mutuelles4 where specialite=" & Trim(Str(specialitepspourmajbaseref)))
                    Else
                        rsref = dbenc.OpenRecordset("select * from mutuelles4 where specialite is null or specialite=0")
                    End If
                    If rsref.EOF = True Then

                    Else
                        ' rsref is the working recordset. It receives the deletions and, below,
                        ' the inserts, so it stays open across both steps.
                        Do Until rsref.EOF = True
                            rsref.Delete()
                            rsref.MoveNext()
                        Loop
                    End If
                    ' mutcorresp is emptied only when numversion equals 160. numversion never
                    ' exceeds 160, so every pass through this branch empties it.
                    If numversion = 160 Then
                        rsenc = dbenc.OpenRecordset("select * from mutcorresp")
                        If rsenc.BOF And rsenc.EOF Then
                        Else
                            Do Until rsenc.EOF = True
                                rsenc.Delete()
                                rsenc.MoveNext()
                            Loop
                        End If
                        For i = 1 To 100
                            System.Windows.Forms.Application.DoEvents()
                        Next i
                        rsenc.Close()

                    End If

                    'on regarde la base de référence
                    rsenc = dbref.OpenRecordset("select * from mutuelles4")
                    ' rsenc now reads the reference mutuelles4 through dbref. Every row of it is
                    ' inserted, with no filter on specialty.
                    Do Until rsenc.EOF = True
                        rsref.AddNew()
                        rsref.Fields("numcontrat").Value = rsenc.Fields("numcontrat").Value
                        rsref.Fields("typecontrat").Value = rsenc.Fields("typecontrat").Value
                        rsref.Fields("convent").Value = rsenc.Fields("convent").Value
                        rsref.Fields("typeps").Value = rsenc.Fields("typeps").Value
                        rsref.Fields("typepresta").Value = rsenc.Fields("typepresta").Value
                        rsref.Fields("presta").Value = rsenc.Fields("presta").Value
                        rsref.Fields("stmalpres").Value = rsenc.Fields("stmalpres").Value
                        rsref.Fields("malpres").Value = rsenc.Fields("malpres").Value
                        rsref.Fields("stnrpres").Value = rsenc.Fields("stnrpres").Value
                        rsref.Fields("nrres").Value = rsenc.Fields("nrres").Value
                        rsref.Fields("ortpres").Value = rsenc.Fields("ortpres").Value
                        rsref.Fields("phres").Value = rsenc.Fields("phres").Value
                        rsref.Fields("stratlimit").Value = rsenc.Fields("stratlimit").Value
                        rsref.Fields("tauxlimit").Value = rsenc.Fields("tauxlimit").Value
                        rsref.Fields("limite1").Value = rsenc.Fields("limite1").Value
                        rsref.Fields("limforfait").Value = rsenc.Fields("limforfait").Value
                        rsref.Fields("franchise").Value = rsenc.Fields("franchise").Value
                        rsref.Fields("seuil").Value = rsenc.Fields("seuil").Value
                        rsref.Fields("typassure").Value = rsenc.Fields("typassure").Value
                        rsref.Fields("obsstrateg").Value = rsenc.Fields("obsstrateg").Value
                        rsref.Fields("obslimit").Value = rsenc.Fields("obslimit").Value
                        ' The columns at ordinals 22 to 38 of the reference recordset are copied
                        ' by name. The reference therefore needs at least 39 columns, the working
                        ' table must have columns with the same names, and the reference's column
                        ' order decides which ones are copied.
                        For i = 22 To 38
                            rsref.Fields(rsenc.Fields(i).Name).Value = rsenc.Fields(i).Value
                        Next i
                        ' Each inserted row is stamped with the current specialty. A later run
                        ' with the same value deletes exactly these rows before re-inserting them.
                        rsref.Fields("specialite").Value = specialitepspourmajbaseref

                        rsref.Update()
                        rsenc.MoveNext()
                    Loop

                    rsenc.Close()
                Else
                    ' Below 160 there is no specialty handling. If the working mutuelles4 is
                    ' empty, all reference rows are copied; otherwise only new signatories are
                    ' added.
                    rsref = dbenc.OpenRecordset("select * from mutuelles4")
                    If rsref.EOF = True Then
                        rsenc = dbref.OpenRecordset("select * from mutuelles4")
                        Do Until rsenc.EOF = True
                            rsref.AddNew()
                            rsref.Fields("numcontrat").Value = rsenc.Fields("numcontrat").Value
                            rsref.Fields("typecontrat").Value = rsenc.Fields("typecontrat").Value
                            rsref.Fields("convent").Value = rsenc.Fields("convent").Value
                            rsref.Fields("typeps").Value = rsenc.Fields("typeps").Value
                            rsref.Fields("typepresta").Value = rsenc.Fields("typepresta").Value
                            rsref.Fields("presta").Value = rsenc.Fields("presta").Value
                            rsref.Fields("stmalpres").Value = rsenc.Fields("stmalpres").Value
                            rsref.Fields("malpres").Value = rsenc.Fields("malpres").Value
                            rsref.Fields("stnrpres").Value = rsenc.Fields("stnrpres").Value
                            rsref.Fields("nrres").Value = rsenc.Fields("nrres").Value
                            rsref.Fields("ortpres").Value = rsenc.Fields("ortpres").Value
                            rsref.Fields("phres").Value = rsenc.Fields("phres").Value
                            rsref.Fields("stratlimit").Value = rsenc.Fields("stratlimit").Value
                            rsref.Fields("tauxlimit").Value = rsenc.Fields("tauxlimit").Value
                            rsref.Fields("limite1").Value = rsenc.Fields("limite1").Value
                            rsref.Fields("limforfait").Value = rsenc.Fields("limforfait").Value
                            rsref.Fields("franchise").Value = rsenc.Fields("franchise").Value
                            rsref.Fields("seuil").Value = rsenc.Fields("seuil").Value
                            rsref.Fields("typassure").Value = rsenc.Fields("typassure").Value
                            rsref.Fields("obsstrateg").Value = rsenc.Fields("obsstrateg").Value
                            rsref.Fields("obslimit").Value = rsenc.Fields("obslimit").Value
                            ' Same ordinal-to-name copy as the 160 branch, without the specialite
                            ' stamp.
                            For i = 22 To 38
                                rsref.Fields(rsenc.Fields(i).Name).Value = rsenc.Fields(i).Value
                            Next i

                            rsref.Update()
                            rsenc.MoveNext()
                        Loop
                        rsenc.Close()
                    Else
                        ' Merge pass: a reference row is considered only when its identsignataire
                        ' is non-empty, and added only when no working row has that
                        ' identsignataire. Matching rows are not edited, so their stored values
                        ' remain.
                        rsenc = dbref.OpenRecordset("select * from mutuelles4")
                        Do Until rsenc.EOF = True
                            'on regarde la base d'encours
                            If videsinull(rsenc.Fields("identsignataire")) <> "" Then
                                ' rsref is closed and reopened for each candidate row. The first
                                ' Close releases the full-table recordset opened above, and after
                                ' the loop rsref holds the last filtered recordset, which is
                                ' closed after the Select.
                                rsref.Close()
                                rsref = dbenc.OpenRecordset("select * from mutuelles4 where identsignataire='" & Replace(rsenc.Fields("identsignataire").Value, "'", "''") & "'")
                                If rsref.EOF Then
                                    rsref.AddNew()
                                    ' Every column at ordinals 0 to 38 is copied by name, so this
                                    ' path also needs at least 39 reference columns and same-named
                                    ' working columns.
                                    For i = 0 To 38
                                        rsref.Fields(rsenc.Fields(i).Name).Value = rsenc.Fields(i).Value
                                    Next
                                    rsref.Update()

                                End If
                            End If
                            rsenc.MoveNext()
                        Loop
                        rsenc.Close()
                    End If
                End If
                ' These calls run after whichever branch was taken, in the listed order, against
                ' mutuelles4. The list covers more codes than case 14, and the literals are passed
                ' with their spacing as written.
                majmutuelle(dbenc, "mutuelles4", "88888888", "D", "    ", 89)
                majmutuelle(dbenc, "mutuelles4", "88888888", "M", "    ", 89)
                majmutuelle(dbenc, "mutuelles4", "99999997", "D", "    ", 89)
                majmutuelle(dbenc, "mutuelles4", "99999997", "M", "    ", 89)
                majmutuelle(dbenc, "mutuelles4", "         R", "M", "    ", 89) 'retour AMO
                majmutuelle(dbenc, "mutuelles4", "         M", "M", "    ", 89) 'seuil
                majmutuelle(dbenc, "mutuelles4", "99999997", "D", "FDA", 89) 'FIN DE DROIT AMO
                majmutuelle(dbenc, "mutuelles4", "99999997", "D", "FDC", 89) 'FIN DE DROIT CPAM
                majmutuelle(dbenc, "mutuelles4", "99999997", "D", "FDO", 89) 'FIN DE DROIT ORGANISME
                majmutuelle(dbenc, "mutuelles4", "99999997", "D", "FDR", 89) 'FIN DE DROIT RSI
                majmutuelle(dbenc, "mutuelles4", "99999997", "D", "FPC", 89) 'FIN DE PEC CPAM
                majmutuelle(dbenc, "mutuelles4", "99999997", "D", "FPO", 89) 'FIN DE PEC ORGANISME
                majmutuelle(dbenc, "mutuelles4", "M", "M", "", 0) 'Exceptionnel
                majmutuelle(dbenc, "mutuelles4", "M", "D", "", 0) 'Exceptionnel
                majmutuelle(dbenc, "mutuelles4", "R", "M", "", 0) 'Exceptionnel
                majmutuelle(dbenc, "mutuelles4", "R", "D", "", 0) 'Exceptionnel
                majmutuelle(dbenc, "mutuelles4", "75500017", "M", "", 0)
                majmutuelle(dbenc, "mutuelles4", "75500017", "D", "", 0) 'M et d pour les MSA
                'Autres majuscules
                majmutuelle(dbenc, "mutuelles4", "33333337", "D", "", 93) 'Enfant Mort né
                majmutuelle(dbenc, "mutuelles4", "33333337", "M", "", 93) 'Enfant Mort né
                majmutuelle(dbenc, "mutuelles4", "22222228", "D", "", 92) 'Grossesse Gémellaire
                majmutuelle(dbenc, "mutuelles4", "22222228", "M", "", 92) 'Grossesse Gémellaire
                majmutuelle(dbenc, "mutuelles4", "11111119", "D", "", 91) 'Part Assurée
                majmutuelle(dbenc, "mutuelles4", "11111119", "M", "", 91) 'Part Assurée
                'Exonération ticket modérateur
                majmutuelle(dbenc, "mutuelles4", "88888888", "D", "    ", 89)
                majmutuelle(dbenc, "mutuelles4", "55555551", "D", "    ", 89) 'Accord préalable
                majmutuelle(dbenc, "mutuelles4", "55555551", "M", "    ", 89) 'Accord préalable

            ' gestionaccident is fully replaced with eight columns per row, from regime and caisse
            ' to the FSE flags.
            Case 18
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Gestion accidents' en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("gestionaccident")
                ' An empty reference shows the message and leaves the working gestionaccident as
                ' it was.
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from gestionaccident")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("regime").Value = rsref.Fields("regime").Value
                        rsenc.Fields("risqueat").Value = rsref.Fields("risqueat").Value
                        rsenc.Fields("caisse").Value = rsref.Fields("caisse").Value
                        rsenc.Fields("centre").Value = rsref.Fields("centre").Value
                        rsenc.Fields("fseAT").Value = rsref.Fields("fseAT").Value
                        rsenc.Fields("fseatps").Value = rsref.Fields("fseatps").Value
                        rsenc.Fields("refusFSEAVP").Value = rsref.Fields("refusFSEAVP").Value
                        rsenc.Fields("fseatic").Value = rsref.Fields("fseatic").Value

                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' A0T2 is fully replaced. This is the table whose presence in the reference sets
            ' numversion to 160; if the reference lacks it, OpenRecordset raises an error that
            ' leaves the method through the Finally.
            Case 19
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table A0T2 en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("A0T2")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from A0T2")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop

                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Eight columns are copied per row; duplicates in the reference are kept.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("convention").Value = rsref.Fields("convention").Value
                        rsenc.Fields("coord").Value = rsref.Fields("coord").Value
                        rsenc.Fields("qd").Value = rsref.Fields("qd").Value
                        rsenc.Fields("declamt").Value = rsref.Fields("declamt").Value
                        rsenc.Fields("IPS").Value = rsref.Fields("IPS").Value
                        rsenc.Fields("CMUC").Value = rsref.Fields("CMUC").Value
                        rsenc.Fields("specialite").Value = rsref.Fields("specialite").Value
                        rsenc.Fields("nonspecialite").Value = rsref.Fields("nonspecialite").Value
                        rsenc.Update()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If

            ' mutcorresp is merged on the key mutnum plus regcaicen.
            Case 20
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Correspondances mutuelles' en cours..."
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("mutcorresp")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    ' When numversion is 160, the working table is emptied first, so every
                    ' reference row is inserted fresh. With an older reference, the existing rows
                    ' are kept and the loop inserts or edits them.
                    If numversion = 160 Then
                        rsenc = dbenc.OpenRecordset("select * from mutcorresp")
                        If rsenc.BOF And rsenc.EOF Then
                        Else
                            Do Until rsenc.EOF = True
                                rsenc.Delete()
                                rsenc.MoveNext()
                            Loop
                        End If
                        For i = 1 To 100
                            System.Windows.Forms.Application.DoEvents()
                        Next i
                        rsenc.Close()
                    End If
                    ' The key parts are trimmed and have their apostrophes doubled. A found row
                    ' gets only noamc and libelle rewritten, and its key columns stay as stored.
                    Do Until rsref.EOF = True
                        rsenc = dbenc.OpenRecordset("select * from mutcorresp where mutnum = '" & Replace(Trim(videsinull(rsref.Fields("mutnum"))), "'", "''") & "'and regcaicen = '" & Replace(Trim(videsinull(rsref.Fields("regcaicen"))), "'", "''") & "'")
                        ' A reference row with no working match is added with all four columns.
                        If rsenc.EOF And rsenc.BOF Then
                            rsenc.AddNew()
                            rsenc.Fields("mutnum").Value = rsref.Fields("mutnum").Value
                            rsenc.Fields("regcaicen").Value = rsref.Fields("regcaicen").Value
                            rsenc.Fields("noamc").Value = rsref.Fields("noamc").Value
                            rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value

                            rsenc.Update()
                        Else
                            ' When the reference repeats a key, each occurrence edits the same
                            ' working row, so the last one wins.
                            rsenc.Edit()
                            rsenc.Fields("noamc").Value = rsref.Fields("noamc").Value
                            rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value

                            rsenc.Update()
                        End If
                        rsenc.Close()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                End If

            ' mutregroup is merged on the four-part key critsec, typconv, orgsignataire and AMC,
            ' with no delete pass.
            Case 21
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table 'Regroupement mutuelles' en cours..."
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("mutregroup")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    Do Until rsref.EOF = True
                        ' When the reference critsec comes back empty from videsinull, the query
                        ' accepts a working row whose critsec is either an empty string or null.
                        If videsinull(rsref.Fields("critsec")) = "" Then
                            rsenc = dbenc.OpenRecordset("select * from mutregroup where (critsec = '' or critsec  is null) and typconv = '" & Replace(Trim(videsinull(rsref.Fields("typconv"))), "'", "''") & "' and orgsignataire = '" & Replace(Trim(videsinull(rsref.Fields("orgsignataire"))), "'", "''") & "' and amc = '" & Replace(Trim(videsinull(rsref.Fields("AMC"))), "'", "''") & "'")
                        Else
                            ' Otherwise critsec is trimmed and quoted straight from the field
                            ' value. The other three key parts go through the same trim and
                            ' apostrophe doubling as above.
                            rsenc = dbenc.OpenRecordset("select * from mutregroup where critsec = '" & Replace(Trim(rsref.Fields("critsec").Value), "'", "''") & "' and typconv = '" & Replace(Trim(videsinull(rsref.Fields("typconv"))), "'", "''") & "' and orgsignataire = '" & Replace(Trim(videsinull(rsref.Fields("orgsignataire"))), "'", "''") & "' and amc = '" & Replace(Trim(videsinull(rsref.Fields("AMC"))), "'", "''") & "'")
                        End If
                        If rsenc.EOF And rsenc.BOF Then
                            rsenc.AddNew()
                            rsenc.Fields("critsec").Value = rsref.Fields("critsec").Value
                            rsenc.Fields("typconv").Value = rsref.Fields("typconv").Value
                            rsenc.Fields("AMC").Value = rsref.Fields("AMC").Value
                            rsenc.Fields("libelleOC").Value = rsref.Fields("libelleOC").Value
                            rsenc.Fields("Libelletyp").Value = rsref.Fields("Libelletyp").Value
                            rsenc.Fields("orgsignataire").Value = rsref.Fields("orgsignataire").Value
                            rsenc.Fields("libelleOS").Value = rsref.Fields("libelleOS").Value

                            rsenc.Update()
                        Else
                            ' On a match, the two labels and orgsignataire are refreshed, while
                            ' critsec, typconv and AMC keep their stored values.
                            rsenc.Edit()
                            rsenc.Fields("libelleOC").Value = rsref.Fields("libelleOC").Value
                            rsenc.Fields("Libelletyp").Value = rsref.Fields("Libelletyp").Value
                            rsenc.Fields("orgsignataire").Value = rsref.Fields("orgsignataire").Value
                            rsenc.Fields("libelleOS").Value = rsref.Fields("libelleOS").Value

                            rsenc.Update()
                        End If
                        rsenc.Close()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                End If
            Case 22
                'Fichier Par
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' parametres is fully replaced with nom/valeur pairs. Its presence in the
                ' reference is what raises numversion to 140.
                captionaremplir.Text = "Mise à jour de la table parametres en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("parametres")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from parametres")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If


                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Each pair is inserted as read. With one DoEvents per row, the form stays
                    ' responsive on a long table.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("nom").Value = rsref.Fields("nom").Value
                        rsenc.Fields("valeur").Value = rsref.Fields("valeur").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If
            ' regimes is fully replaced, then the working centreservice is emptied.
            Case 23
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table regimes en cours..."
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("regimes")
                ' An empty reference regimes shows the message and keeps the working rows. The
                ' centreservice step below runs either way.
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from regimes")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If


                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("code").Value = rsref.Fields("code").Value
                        rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()

                End If

                ' After regimes, the working centreservice table is emptied whatever the regimes
                ' step did.
                captionaremplir.Text = "Vidage de la table centreservice en cours..."
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Application.DoEvents()
                ' The regimes recordset is closed before rsref is reused. The reference
                ' centreservice recordset opened next is only closed after the Select, and no rows
                ' are copied into the working table here.
                rsref.Close()
                rsref = dbref.OpenRecordset("centreservice")

                rsenc = dbenc.OpenRecordset("select * from centreservice")
                If rsenc.BOF And rsenc.EOF Then
                Else
                    Do Until rsenc.EOF = True
                        rsenc.Delete()
                        rsenc.MoveNext()
                    Loop
                End If
                For i = 1 To 100
                    System.Windows.Forms.Application.DoEvents()
                Next i

                rsenc.Close()
            Case 24
                'table t05bis
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T05BIS is fully replaced with four columns: prestation, complement, ccam and
                ' modCCAM.
                captionaremplir.Text = "Mise à jour de la table T05BIS en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("t05bis")
                ' An empty reference keeps the working T05BIS rows and shows the message.
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from t05bis")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("prestation").Value = rsref.Fields("prestation").Value
                        rsenc.Fields("complement").Value = rsref.Fields("complement").Value
                        rsenc.Fields("ccam").Value = rsref.Fields("ccam").Value
                        rsenc.Fields("modCCAM").Value = rsref.Fields("modCCAM").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If
            Case 25
                'table t14 situation par caisse
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T14 is fully replaced with eight columns. The rows are keyed in content by
                ' natureassu, regime, caisse and prestation, but no match is attempted.
                captionaremplir.Text = "Mise à jour de la table T14 en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("T14")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from T14")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Every reference row is inserted, so the working table ends with exactly the
                    ' reference rows.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("natureassu").Value = rsref.Fields("natureassu").Value
                        rsenc.Fields("regime").Value = rsref.Fields("regime").Value
                        rsenc.Fields("caisse").Value = rsref.Fields("caisse").Value
                        rsenc.Fields("prestation").Value = rsref.Fields("prestation").Value
                        rsenc.Fields("justifexo").Value = rsref.Fields("justifexo").Value
                        rsenc.Fields("parcours").Value = rsref.Fields("parcours").Value
                        rsenc.Fields("topMT").Value = rsref.Fields("topMT").Value
                        rsenc.Fields("tauxhorsparcours").Value = rsref.Fields("tauxhorsparcours").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If

            Case 26
                'table t152
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T152 is fully replaced with eight columns, including the age bounds.
                captionaremplir.Text = "Mise à jour de la table T152 en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("T152")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from T152")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Nothing is matched; duplicates in the reference stay duplicates.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value
                        rsenc.Fields("regime").Value = rsref.Fields("regime").Value
                        rsenc.Fields("caisse").Value = rsref.Fields("caisse").Value
                        rsenc.Fields("centre").Value = rsref.Fields("centre").Value
                        rsenc.Fields("nir").Value = rsref.Fields("nir").Value
                        rsenc.Fields("mutuelle").Value = rsref.Fields("mutuelle").Value
                        rsenc.Fields("agemina").Value = rsref.Fields("agemina").Value
                        rsenc.Fields("agemaxa").Value = rsref.Fields("agemaxa").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If

            Case 27
                'table t153
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T153 is fully replaced with four columns per row.
                captionaremplir.Text = "Mise à jour de la table T153 en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("T153")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from T153")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i
                    ' Rows are inserted in reference order with no renumbering or filtering.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("prestation").Value = rsref.Fields("prestation").Value
                        rsenc.Fields("acteCCAM").Value = rsref.Fields("acteCCAM").Value
                        rsenc.Fields("justifexo").Value = rsref.Fields("justifexo").Value
                        rsenc.Fields("natureassu").Value = rsref.Fields("natureassu").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If

            Case 28
                'table t17bis
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T17BIS is fully replaced with six columns per row.
                captionaremplir.Text = "Mise à jour de la table T17BIS en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("T17BIS")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from T17BIS")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i
                    ' Each reference row is copied verbatim. Both databases must share the six
                    ' column names.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("convention").Value = rsref.Fields("convention").Value
                        rsenc.Fields("coord").Value = rsref.Fields("coord").Value
                        rsenc.Fields("acte").Value = rsref.Fields("acte").Value
                        rsenc.Fields("horscmu").Value = rsref.Fields("horscmu").Value
                        rsenc.Fields("encmu").Value = rsref.Fields("encmu").Value
                        rsenc.Fields("parcours").Value = rsref.Fields("parcours").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If

            Case 29
                'table t18
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T18 is fully replaced with contexte, specialite and durval.
                captionaremplir.Text = "Mise à jour de la table T18 en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("T18")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from T18")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Rows are inserted one for one, so the working T18 mirrors the reference.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("contexte").Value = rsref.Fields("contexte").Value
                        rsenc.Fields("specialite").Value = rsref.Fields("specialite").Value
                        rsenc.Fields("durval").Value = rsref.Fields("durval").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If

            Case 30
                'table t20x
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T20X is fully replaced with notable and specia pairs.
                captionaremplir.Text = "Mise à jour de la table T20X en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("T20X")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from T20X")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Each reference pair is appended as read.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("notable").Value = rsref.Fields("notable").Value
                        rsenc.Fields("specia").Value = rsref.Fields("specia").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If

            Case 31
                'table t21x
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' T21X is fully replaced with notable and presta pairs.
                captionaremplir.Text = "Mise à jour de la table T21X en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("T21X")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from T21X")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If
                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i
                    ' Each reference pair is appended as read.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("notable").Value = rsref.Fields("notable").Value
                        rsenc.Fields("presta").Value = rsref.Fields("presta").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop
                    rsenc.Close()
                End If
            Case 32
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' specialites is fully replaced with nine columns, including the age bounds and
                ' the exclusion flag.
                captionaremplir.Text = "Mise à jour de la table specialites en cours..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                rsref = dbref.OpenRecordset("specialites")
                If rsref.EOF And rsref.BOF Then
                    MsgBox("La table de référence est vide !!!")
                Else
                    rsenc = dbenc.OpenRecordset("select * from specialites")
                    'on détruit le contenu de la table
                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Every reference specialty is re-inserted; a working specialty absent from
                    ' the reference is gone after this step.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("code").Value = rsref.Fields("code").Value
                        rsenc.Fields("libelle").Value = rsref.Fields("libelle").Value
                        rsenc.Fields("ouvratp").Value = rsref.Fields("ouvratp").Value
                        rsenc.Fields("autorisessvitale").Value = rsref.Fields("autorisessvitale").Value
                        rsenc.Fields("adsagemin").Value = rsref.Fields("adsagemin").Value
                        rsenc.Fields("adsagemax").Value = rsref.Fields("adsagemax").Value
                        rsenc.Fields("hadsagemin").Value = rsref.Fields("hadsagemin").Value
                        rsenc.Fields("hadsagemax").Value = rsref.Fields("hadsagemax").Value
                        rsenc.Fields("excluparc").Value = rsref.Fields("excluparc").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If
            Case 33 ' table correspondants 09/07/2012
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                captionaremplir.Text = "Mise à jour de la table correspondants en cours ..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                ' annuaireCSV is fully replaced. Unlike most cases, an empty reference skips the
                ' step without any message and keeps the working rows.
                rsref = dbref.OpenRecordset("annuaireCSV")
                If rsref.EOF And rsref.BOF Then
                Else
                    rsenc = dbenc.OpenRecordset("select * from annuaireCSV")

                    If rsenc.BOF And rsenc.EOF Then
                    Else
                        Do Until rsenc.EOF = True
                            rsenc.Delete()
                            rsenc.MoveNext()
                        Loop
                    End If

                    For i = 1 To 100
                        System.Windows.Forms.Application.DoEvents()
                    Next i

                    ' Fourteen contact columns are copied per row. Names with spaces, such as
                    ' adresse 1, are passed to Fields as plain strings.
                    Do Until rsref.EOF = True
                        rsenc.AddNew()
                        rsenc.Fields("civilite").Value = rsref.Fields("civilite").Value
                        rsenc.Fields("nom").Value = rsref.Fields("nom").Value
                        rsenc.Fields("prenom").Value = rsref.Fields("prenom").Value
                        rsenc.Fields("fonction").Value = rsref.Fields("fonction").Value
                        rsenc.Fields("service").Value = rsref.Fields("service").Value
                        rsenc.Fields("telephone").Value = rsref.Fields("telephone").Value
                        rsenc.Fields("fax").Value = rsref.Fields("fax").Value
                        rsenc.Fields("email").Value = rsref.Fields("email").Value
                        rsenc.Fields("caisse").Value = rsref.Fields("caisse").Value
                        rsenc.Fields("adresse 1").Value = rsref.Fields("adresse 1").Value
                        rsenc.Fields("adresse 2").Value = rsref.Fields("adresse 2").Value
                        rsenc.Fields("commune").Value = rsref.Fields("commune").Value
                        rsenc.Fields("code postal").Value = rsref.Fields("code postal").Value
                        rsenc.Fields("cedex").Value = rsref.Fields("cedex").Value
                        rsenc.Update()
                        System.Windows.Forms.Application.DoEvents()
                        rsref.MoveNext()
                    Loop

                    rsenc.Close()
                End If
            Case 34
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' The history rows for the local workstation are replaced. The workstation id
                ' comes from Flic32c_GetSerialNumber.
                captionaremplir.Text = "Mise à jour de la table Historique Maj ..."
                System.Windows.Forms.Application.DoEvents()

                System.Windows.Forms.Application.DoEvents()

                'on regarde la base de référence
                Try
                    ' A string of 50 spaces is marshalled to unmanaged ANSI memory, 51 bytes with
                    ' the terminating zero, as a writable buffer for Flic32c_GetSerialNumber to
                    ' fill.
                    Dim chaine As String = Space(50)
                    Dim pbuf As IntPtr = Runtime.InteropServices.Marshal.StringToHGlobalAnsi(chaine)
                    ' The function's return code is kept in retourflic32. The buffer is read back
                    ' in the next step whatever that code is.
                    Dim retourflic32 As Integer = Flic32c_GetSerialNumber(pbuf)
                    ' PtrToStringAnsi reads up to the first zero byte, and the buffer is freed
                    ' straight after.
                    chaine = Runtime.InteropServices.Marshal.PtrToStringAnsi(pbuf) : Runtime.InteropServices.Marshal.FreeHGlobal(pbuf)
                    chaine = Trim(chaine)
                    ' The last character of the trimmed id is dropped. If the trimmed id is empty,
                    ' Left gets a length of -1 and throws, which the Catch absorbs, so the case
                    ' does nothing.
                    chaine = Left(chaine, chaine.Length - 1)
                    ' Any failure in this case, including a missing reference table, is swallowed
                    ' by the empty Catch, so the method still logs completion.
                    rsref = dbref.OpenRecordset("HistoriqueMAJ")
                    If rsref.EOF And rsref.BOF Then
                    Else
                        ' Only the history rows for this workstation id are deleted; rows of other
                        ' ids remain.
                        rsenc = dbenc.OpenRecordset("select * from HistoriqueMAJ where idPoste ='" & Replace(chaine, "'", "''") & "'")
                        'on détruit le contenu de la table
                        If rsenc.BOF And rsenc.EOF Then
                        Else
                            Do Until rsenc.EOF = True
                                rsenc.Delete()
                                rsenc.MoveNext()
                            Loop
                        End If
                        For i = 1 To 100
                            System.Windows.Forms.Application.DoEvents()
                        Next i
                        ' Each reference row is re-added with its TYPE and Version and stamped
                        ' with the local id.
                        Do Until rsref.EOF = True
                            rsenc.AddNew()
                            rsenc.Fields("TYPE").Value = rsref.Fields("TYPE").Value
                            rsenc.Fields("Version").Value = rsref.Fields("Version").Value
                            rsenc.Fields("idPoste").Value = chaine
                            rsenc.Update()
                            System.Windows.Forms.Application.DoEvents()
                            rsref.MoveNext()
                        Loop
                        rsenc.Close()
                    End If

                Catch ex As Exception
                End Try
            ' Any typemaj without a case only resets the cursor to Default.
            Case Else
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Select

        ' Trim(Str(typemaj)) turns the code into text, so 17 is logged as 17 without the leading
        ' space Str adds.
        Log("Maj base de référence pour table : " & Trim(Str(typemaj)) & " Terminée")
        ' Only rsref is closed here. In most cases it is the reference recordset left at EOF by
        ' its loop, but in cases 14 and 17 it is a working-database recordset. rsenc is only
        ' released, because the cases that open it close it themselves.
        If Not rsref Is Nothing Then rsref.Close()
        rsref = Nothing
        rsenc = Nothing
        ' The log line is reached only when the chosen case finishes. An exception in any
        ' case other than 34 propagates to the caller after the closes below.
        Finally
        ' Closing both databases in the Finally releases the files on success and on error. Any
        ' recordset still open at that moment is closed along with its database.
        dbref.Close()
        dbenc.Close()
        End Try

    End Sub

End Module
