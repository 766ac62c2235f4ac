' Maintains DAO databases whose tables share a convention: a Long num field with a primary num
' index, plus table properties such as sep_demo and reparation. Schema changes go through private
' zzz routines. Each one checks presence first, ignoring case, builds a diagnostic message and
' shows it through MssgErreur on failure. Public wrappers forward to these routines, and the
' _NomBase variants open the file, call them and close it. Restructuring compacts a reference base
' into a temporary file, copies each table's records from the user's base according to its
' reparation property, adds a version row, then swaps the files. ErrDao and zzzDeleteEnr share the
' CptErrDao retry counter.
Option Compare Text

Imports Teleservices.BaseUtil
Imports Teleservices.fonctionsCommunes
Imports Teleservices.UpgradeSupport

Partial Module BasBase
	
    ''' <summary>
    ''' Module-wide flag that EffaceTable passes as the third argument of OuvertureBase; nothing in
    ''' this module sets it.
    ''' </summary>
    Public db_exclusif As Boolean


    ''' <summary>
    ''' These options are ordered: DupliqueTable copies records only for values above
    ''' IdDupliqueTables, and DupliqueBase trims the copied base only for values below
    ''' IdDupliqueTout, so a new option must fit that ordering.
    ''' </summary>
    Public Const IdDupliqueBase As Short = -1 '        option qui supprime les enr de controle (n<0 et >=sep_demo et tous enr de demo
    Public Const IdDupliqueTables As Short = 0 '        option qui ne conserve que la structure des tables de la base origine
    Public Const IdDupliqueEnrControle As Short = 1 '        option qui amene que les enr de controles (n>0 et =sep_demo)
    Public Const IdDupliqueEnrControlEtDemo As Short = 2 '        option qui conserve les enr de controle (n>=sep_demo)
    Public Const IdDupliqueTout As Short = 3 '        option qui conserve les enr de controle (n>=0)

    ''' <summary>
    ''' Each table stores one of these values in its reparation property, written by
    ''' AjouteProprietes, and zzzStructureBase picks its copy strategy from it.
    ''' LibelleProprieteReparation labels them, and EditionProprietes sizes its grouping array by
    ''' IdTypeReparationChampEtalonAPartirSepDemo, so that constant has to stay the highest.
    ''' </summary>
    Public Const IdTypeReparationEtalon As Short = 0 '        option de réparation: on conserve les enr de l'etalon
    Public Const IdTypeReparationOriginal As Short = 1 '        option de réparation :on met à jour les enr de controle (n>0 et
    Public Const IdTypeReparationOriginalAPartirSepDemo As Short = 2 '        option de réparation :on met à jour les enr de controle (n>=sep_demo
    Public Const IdTypeEffaceEtalonCopyOriginal As Short = 3 '        option de réparation :on met à jour les enr de controle (n>0 et
    Public Const IdTypeEffaceEtalonCopyOriginalTousEnr As Short = 4 '        option de réparation :on met à jour les enr de controle (n>0 et
    Public Const IdTypeReparationChampEtalon As Short = 5 '        option de réparation: on conserve les enr de l'etalon
    Public Const IdTypeReparationChampEtalonAPartirSepDemo As Short = 6 '        option de réparation: on conserve les enr de l'etalon


    Public Const IdNbEssaiRecupErreurDoublon As Short = 10

    Public sHostPrecedent As String


    Private requete_find As String


    ''' <summary>
    ''' Selectors passed as the third argument of SelEnrTb; CopieEnr, zzzDeleteEnr and TestEnrExiste
    ''' each pass a different one, and their effect lies in SelEnrTb.
    ''' </summary>
    Public Const IdErreurSelEnrTbMessageEtEnr0 As Short = 0

    Public Const IdErreurSelEnrTbMessage As Short = 1

    Public Const IdErreurSelEnrTbEnr0 As Short = 2

    Public Const IdErreurSelEnrTb As Short = 3

    Public NomCompletTeltarexMda As String

    Public warning As String

    Public flg_nouvelle_version

    ''' <summary>
    ''' Field type codes with the same values as DAO's DataTypeEnum, dbBoolean through dbMemo,
    ''' compared against Field.Type and used as types when fields and properties are created.
    ''' DB_LONG also appears as the fourth argument of OuvertureTable, where it is an option of that
    ''' routine rather than a field type.
    ''' </summary>
    Public Const DB_BOOLEAN As Short = 1
    Public Const DB_BYTE As Short = 2
    Public Const DB_INTEGER As Short = 3
    Public Const DB_LONG As Short = 4
    Public Const DB_CURRENCY As Short = 5
    Public Const DB_SINGLE As Short = 6
    Public Const DB_DOUBLE As Short = 7
    Public Const DB_DATE As Short = 8
    Public Const DB_TEXT As Short = 10
    Public Const DB_LONGBINARY As Short = 11
    Public Const DB_MEMO As Short = 12


    ''' <summary>
    ''' Fits a text to a field: for a Text field the value is cut to the field's Size, and for any
    ''' other type it is returned unchanged. For example, with a Size of 10, "ABCDEFGHIJKL" becomes
    ''' "ABCDEFGHIJ". When the recordset is in Edit or AddNew mode, the fitted value is also written
    ''' to the field, so the caller gets both the stored and the returned value in one call.
    ''' </summary>
    Public Function CtrlChampText(ByRef tb As DAO.Recordset, ByRef NomChamp As String, ByVal Texte As String) As String

        If tb.Fields.Item(NomChamp).Type = DB_TEXT Then
            CtrlChampText = Left(Texte, tb.Fields.Item(NomChamp).Size)
        Else
            CtrlChampText = Texte
        End If
        ' Errors are ignored from here on, so a write the field rejects leaves it unchanged
        ' without any message; the return value is already set.
        On Error Resume Next
        If tb.EditMode Then
            tb.Fields.Item(NomChamp).Value = CtrlChampText
        End If

    End Function

    ''' <summary>
    ''' Returns the display label of a reparation option for EditionProprietes; an unknown value
    ''' stops in development through StopDev and yields "??????".
    ''' </summary>
    Public Function LibelleProprieteReparation(ByRef IdTypeReparation As Short) As String

        Select Case IdTypeReparation
            Case IdTypeReparationEtalon
                LibelleProprieteReparation = "Pas de récup."
            Case IdTypeReparationOriginal
                LibelleProprieteReparation = "Récup. de tous les enr.   sauf 0 ,1 et sep_demo"
            Case IdTypeReparationOriginalAPartirSepDemo
                LibelleProprieteReparation = "Récup. de tous les enr.   à partir de sep_demo"
            Case IdTypeEffaceEtalonCopyOriginal
                LibelleProprieteReparation = "Efface Enr. de Etalon et Récup. de tous les enr.   sauf 0 ,1 et sep_demo"
            Case IdTypeEffaceEtalonCopyOriginalTousEnr
                LibelleProprieteReparation = "Efface Enr. de Etalon et Récup. de tous les enr.   sauf 0 ,1 et sep_demo??????"
            Case IdTypeReparationChampEtalon
                LibelleProprieteReparation = "Récup. Champ 'Annule' de tous les enr.   sauf 0 ,1 et sep_demo"
            Case IdTypeReparationChampEtalonAPartirSepDemo
                LibelleProprieteReparation = "Récup. Champ 'Annule' de tous les enr.   à partir de sep_demo"
            Case Else
                StopDev()
                LibelleProprieteReparation = "??????"
        End Select
    End Function

    ''' <summary>
    ''' Writes the content of a long binary or memo field to a file, reading it in chunks of 2000
    ''' bytes through GetChunk(offset, count) and writing each chunk with FilePut. The offset l
    ''' starts at 0 and grows by each chunk's length. For a 4500-byte field the reads return 2000,
    ''' 2000 and 500 bytes, and the fourth read returns nothing, which ends the loop.
    ''' </summary>
    Public Sub TransfertFieldDansFichier(ByRef fl As DAO.Field, ByRef NomCompletFichier As String)
        Dim NumFichier As Short
        Dim l As Integer
        Dim nOctetChunk As Short
        Dim b() As Byte
        Dim bMax As Integer

        ' Binary mode does not truncate an existing file, so the old file is deleted first;
        ' otherwise a longer previous file would keep its trailing bytes.
        EffaceFichier(NomCompletFichier)
        NumFichier = FreeFile()
        FileOpen(CInt(NumFichier), NomCompletFichier, OpenMode.Binary)

        Do While True
            nOctetChunk = 2000
            b = fl.GetChunk(l, nOctetChunk)

            ' UBound raises on an empty or unassigned array; with errors ignored, bMax keeps -1,
            ' which is the end-of-data signal.
            bMax = -1
            On Error Resume Next
            bMax = UBound(b)
            On Error GoTo 0
            If bMax < 0 Then Exit Do


            FilePut(CInt(NumFichier), b)
            ' The next read starts right after the bytes just written, since bMax + 1 is the
            ' chunk's length.
            l = l + bMax + 1
        Loop

        FileClose(NumFichier)

    End Sub

    ''' <summary>
    ''' Loads a file into a long binary or memo field by appending successive pieces with
    ''' AppendChunk. Seek returns the 1-based position of the next byte to read, so the remaining
    ''' length is LOF minus Seek. The loop ends once Seek has moved past LOF, that is, after the
    ''' last byte has been read.
    ''' </summary>
    Public Sub TransfertFichierDansField(ByRef NomCompletFichier As String, ByRef fl As DAO.Field)
        Dim NumFichier As Short
        Dim b() As Byte

        ' Emptying the field first makes the appended chunks replace its old content instead of
        ' adding to it.
        fl.Value = ""

        NumFichier = FreeFile()
        FileOpen(CInt(NumFichier), NomCompletFichier, OpenMode.Binary)

        Do While True
            If LOF(NumFichier) - Seek(NumFichier) < CInt(2000) Then
                ReDim b(CInt(LOF(NumFichier) - Seek(NumFichier)))
            Else
                ReDim b(2000)
            End If
            FileGet(CInt(NumFichier), b)
            fl.AppendChunk(b)
            If Seek(NumFichier) > LOF(NumFichier) Then Exit Do

        Loop

        FileClose(NumFichier)

    End Sub

    ''' <summary>
    ''' Closes the module workspace zzzWork through zzzFermeWork; the databases opened in it are the
    ''' ones RechercheNomBase, FermerBases and TestPresenceBase scan.
    ''' </summary>
    Public Sub FermeWork()

        zzzFermeWork(zzzWork)
    End Sub


    ''' <summary>
    ''' Opens the base by path, edits the record on which OuvertureTable leaves the version table,
    ''' and writes the given date into its date field. An empty string leaves the date unchanged,
    ''' though the record still goes through EditEnr and UpdateEnr. A non-empty value is parsed by
    ''' CDate with the current culture, so it must be a date text that culture reads.
    ''' </summary>
    Public Sub MajDateTableVersion(ByRef NomCompletBase As String, ByRef DateTableVersion As String)
        Dim db As DAO.Database
        Dim tb As DAO.Recordset

        Call OuvertureBase(db, NomCompletBase)
        Call OuvertureTable(db, tb, "version")
        Call EditEnr(tb)

        If DateTableVersion <> "" Then
            tb.Fields.Item("date").Value = CDate(DateTableVersion)
        End If

        Call UpdateEnr(tb)

        tb.Close()
        tb = Nothing

        db.Close()
        db = Nothing
    End Sub

    ''' <summary>
    ''' Maps a base path to the file of the same name in the reference directory, with two
    ''' exceptions: any name containing baseloc maps to baseloc.mdb, and any containing compt maps
    ''' to compta.mdb, the second test winning when both match. For "C:\data\xbaseloc1.mdb" and
    ''' "D:\ref\" the result is "D:\ref\baseloc.mdb". RepertoireEtalon is prefixed as is, so it must
    ''' end with a separator.
    ''' </summary>
    Public Function RechercheNomCompletBaseDansEtalon(ByRef NomCompletBase As String, ByRef RepertoireEtalon As String) As String
        Dim NomCompletBaseEtalon As String

        Dim NomCourtBase As String

        RechercheNomCompletBaseDansEtalon = ""

        ' Backslashes are turned into slashes before GetFileName, so the short name is taken after
        ' the last separator of either kind.
        NomCourtBase = System.IO.Path.GetFileName(Replace(NomCompletBase, "\", "/"))
        NomCompletBaseEtalon = NomCourtBase

        If InStr(NomCourtBase, "baseloc", CompareMethod.Text) > 0 Then NomCompletBaseEtalon = "baseloc" & ".mdb"
        If InStr(NomCourtBase, "compt", CompareMethod.Text) > 0 Then NomCompletBaseEtalon = "compta" & ".mdb"

        RechercheNomCompletBaseDansEtalon = RepertoireEtalon & NomCompletBaseEtalon

    End Function


    ''' <summary>
    ''' Adds a Long field Num, which AjouteChamp creates as required with a default of 0, optionally
    ''' numbers the existing records, then indexes the field. With ValeurDebut 5 and three records,
    ''' the records receive 5, 6 and 7 in the order OuvertureTable reads them. AjouteIndex uses the
    ''' index name as its field when no field is given, so the index named num covers the new field;
    ''' DAO matches names without regard to case.
    ''' </summary>
    Public Sub AjouteChampIndexNum(ByRef db As DAO.Database, ByVal NomTable As String, Optional ByVal ValeurDebut As Object = Nothing)
        Dim tb As DAO.Recordset
        tb = Nothing

        Call AjouteChamp(db, NomTable, "Num", DB_LONG)

        If Not IsNothing(ValeurDebut) Then
            Dim NumDebut As Integer

            ' ValeurDebut is converted to Integer here, so a value that is not numeric raises.
            NumDebut = ValeurDebut

            Call OuvertureTable(db, tb, NomTable)
            Do While Not tb.EOF
                Call EditEnr(tb)
                tb.Fields.Item("num").Value = NumDebut
                Call UpdateEnr(tb)
                NumDebut = NumDebut + 1
                tb.MoveNext()
                ' DoEvents lets the interface repaint during long record loops; the same call
                ' appears in the other record loops of this module.
                System.Windows.Forms.Application.DoEvents()
            Loop

            tb.Close()
            tb = Nothing

        End If

        Call AjouteIndex(db, NomTable, "num")

    End Sub

    ''' <summary>
    ''' Opens the base by path, adds the field through AjouteChamp, and closes the base again, so
    ''' each call reopens the file.
    ''' </summary>
    Public Sub AjouteChamp_NomBase(ByRef NomBase As String, ByRef NomTable As String, ByRef NomChamp As String, ByRef TypeChamp As Short, Optional ByRef TailleChamp As Object = Nothing, Optional ByRef ValeurChamp As Object = Nothing)
        Dim db As DAO.Database
        Call OuvertureBase(db, NomBase)
        Call AjouteChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp, ValeurChamp)
        db.Close()
        db = Nothing
    End Sub

    ''' <summary>
    ''' Builds a new base from a copy of the reference file, then rebuilds every plain table of the
    ''' origin base in it. It works in three passes over the table list: structure, then records,
    ''' then indexes. Creating the indexes last means records are inserted without index upkeep or
    ''' uniqueness checks during the copy. Memo values are stored through CompresseChaine, except
    ''' column 23 of table t4b, which is copied as it is. ProgressBar1 tracks tables, and
    ''' ProgressBar2 tracks the fields, records or indexes of the current table.
    ''' </summary>
    Public Sub CodeBase(ByRef NomBaseOrigine As String, ByRef NomBaseDestination As String, ByRef nomBaseEtalon As String, Optional ByRef ProgressBar1 As ProgressBar = Nothing, Optional ByRef ProgressBar2 As ProgressBar = Nothing)

        Dim dbBaseOrigine As DAO.Database
        Dim dbBaseDestination As DAO.Database

        Dim tdef As DAO.TableDef
        Dim tdefDest As DAO.TableDef

        Dim fld As DAO.Field
        Dim fldDest As DAO.Field

        Dim rsOrig As DAO.Recordset
        Dim rsDest As DAO.Recordset

        Dim idxOrig As DAO.Index
        Dim idxDest As DAO.Index



        dbBaseOrigine = Nothing
        dbBaseDestination = Nothing

        tdef = Nothing
        tdefDest = Nothing
        fld = Nothing
        fldDest = Nothing

        idxOrig = Nothing
        idxDest = Nothing

        rsOrig = Nothing
        rsDest = Nothing

        ' The destination is deleted and replaced by a copy of the reference base before any table
        ' is added to it.
        EffaceFichier(NomBaseDestination)
        Call CopieFichier(nomBaseEtalon, NomBaseDestination, True)

        OuvertureBase(dbBaseOrigine, NomBaseOrigine)

        OuvertureBase(dbBaseDestination, NomBaseDestination)


        Dim j As Short
        Dim i As Short
        Dim k As Short


        Call InitProgressBar(dbBaseOrigine.TableDefs.Count, ProgressBar1)

        For i = 0 To dbBaseOrigine.TableDefs.Count - 1
            tdef = dbBaseOrigine.TableDefs(i)

            ' Attributes = 0 keeps only tables without any attribute flag, which leaves out system
            ' and attached tables. The same test is repeated in the record and index passes, so
            ' all three passes treat the same tables.
            If tdef.Attributes = 0 Then
                tdefDest = dbBaseDestination.CreateTableDef(tdef.Name, tdef.Attributes, tdef.SourceTableName, tdef.Connect)

                Call InitProgressBar(tdef.Fields.Count, ProgressBar2)

                For j = 0 To tdef.Fields.Count - 1
                    fld = tdef.Fields(j)
                    ' A field of type 20 named gé is recreated as a Long; every other field keeps
                    ' its type and size.
                    If fld.Type = 20 And fld.Name = "gé" Then
                        fldDest = tdefDest.CreateField(fld.Name, DAO.DataTypeEnum.dbLong, fld.Size)
                    Else
                        fldDest = tdefDest.CreateField(fld.Name, fld.Type, fld.Size)
                    End If

                    fldDest.Attributes = fld.Attributes
                    ' The record pass below pairs source and destination fields by position, so
                    ' keeping the ordinal position is what puts each value in the right column.
                    fldDest.OrdinalPosition = fld.OrdinalPosition

                    ' AllowZeroLength is written only when the source differs from the new field's
                    ' own value.
                    If fldDest.AllowZeroLength <> fld.AllowZeroLength Then
                        fldDest.AllowZeroLength = fld.AllowZeroLength
                    End If

                    fldDest.Required = fld.Required

                    tdefDest.Fields.Append(fldDest)
                    fld = Nothing
                    Call IncProgressBar(ProgressBar2)
                Next j
                ' The tabledef is appended only after all its fields, since DAO cannot append a
                ' table that has no fields.
                dbBaseDestination.TableDefs.Append(tdefDest)
            End If

            tdef = Nothing
            Call IncProgressBar(ProgressBar1)
        Next i


        fldDest = Nothing
        tdefDest = Nothing

        Call InitProgressBar(dbBaseOrigine.TableDefs.Count, ProgressBar1)

        For i = 0 To dbBaseOrigine.TableDefs.Count - 1
            tdef = dbBaseOrigine.TableDefs(i)

            If tdef.Attributes = 0 Then
                ' The source is opened with the DB_LONG option of OuvertureTable, and the
                ' destination with that routine's default.
                OuvertureTable(dbBaseOrigine, rsOrig, tdef.Name, DB_LONG)
                OuvertureTable(dbBaseDestination, rsDest, tdef.Name)

                Call InitProgressBar(rsOrig.RecordCount, ProgressBar2)

                ' Each source record becomes one new destination record; Update(1) is DAO's
                ' regular update type.
                Do While Not rsOrig.EOF

                    rsDest.AddNew()

                    For j = 0 To tdef.Fields.Count - 1
                        ' A non-null memo outside column 23 of table t4b is compressed. A null
                        ' memo falls through to the plain copy below, so the destination receives
                        ' null.
                        If tdef.Fields.Item(j).Type = DB_MEMO And Not IsDBNull(rsOrig.Fields(j).Value) And Not (dbBaseOrigine.TableDefs(i).Name = "t4b" And j = 23) Then
                            ' An empty memo is not written, so the destination keeps the field's
                            ' default value.
                            If rsOrig.Fields(j).Value.length = 0 Then
                            Else
                                rsDest.Fields.Item(j).Value = CompresseChaine(CStr(rsOrig.Fields(j).Value), True)
                            End If
                        Else
                            ' For a Text field that forbids zero-length strings, nulls are copied
                            ' and empty strings are skipped, leaving the field's default in place
                            ' instead of a value the field would reject.
                            If rsDest.Fields.Item(j).Type = DB_TEXT And Not rsDest.Fields.Item(j).AllowZeroLength Then
                                If IsDBNull(rsOrig.Fields(j).Value) Then
                                    'Si le champ est à null , on le met à null
                                    rsDest.Fields.Item(j).Value = rsOrig.Fields(j).Value
                                Else
                                    If rsOrig.Fields(j).Value.length = 0 Then
                                    Else
                                        'Si le champ n'est pas une chaine vide on le transfert car on ne connait pas sa valeur par defaut

                                        rsDest.Fields.Item(j).Value = rsOrig.Fields(j).Value
                                    End If

                                End If
                            Else
                                rsDest.Fields.Item(j).Value = rsOrig.Fields(j).Value
                            End If
                        End If

                    Next j
                    rsDest.Update(1)
                    System.Windows.Forms.Application.DoEvents()

                    Call IncProgressBar(ProgressBar2)

                    rsOrig.MoveNext()
                Loop

                rsOrig.Close()
                rsDest.Close()
            End If

            tdef = Nothing

            Call IncProgressBar(ProgressBar1)
        Next i

        rsOrig = Nothing
        rsDest = Nothing


        ' Third pass: each index of a plain table is recreated with the same field list and its
        ' Primary, IgnoreNulls, Required and Unique settings, now that the records are in place.
        Call InitProgressBar(dbBaseOrigine.TableDefs.Count, ProgressBar1)

        For i = 0 To dbBaseOrigine.TableDefs.Count - 1
            tdef = dbBaseOrigine.TableDefs(i)

            If tdef.Attributes = 0 Then
                Call InitProgressBar(tdef.Indexes.Count, ProgressBar2)

                For j = 0 To dbBaseOrigine.TableDefs(i).Indexes.Count - 1
                    idxOrig = dbBaseOrigine.TableDefs(i).Indexes(j)
                    ' The destination tabledef is fetched by name; it exists because the first
                    ' pass appended it.
                    idxDest = dbBaseDestination.TableDefs(tdef.Name).CreateIndex(idxOrig.Name)
                    For k = 0 To idxOrig.Fields.Count - 1
                        fldDest = idxDest.CreateField(idxOrig.Fields(k).name)
                        idxDest.Fields.Append(fldDest)
                    Next
                    idxDest.Primary = idxOrig.Primary
                    idxDest.IgnoreNulls = idxOrig.IgnoreNulls
                    idxDest.Required = idxOrig.Required
                    idxDest.Unique = idxOrig.Unique
                    dbBaseDestination.TableDefs(tdef.Name).Indexes.Append(idxDest)
                    Call IncProgressBar(ProgressBar2)
                Next
            End If

            tdef = Nothing

            Call IncProgressBar(ProgressBar1)
        Next i


        fldDest = Nothing

        dbBaseOrigine.Close()
        dbBaseOrigine = Nothing
        dbBaseDestination.Close()
        dbBaseDestination = Nothing

    End Sub

    ''' <summary>
    ''' Compacts a base into a temporary file named after the origin with _.tmp added, then puts
    ''' that file in place of the destination, which defaults to the origin itself. For
    ''' "C:\b\pat.mdb" with no destination, the work files are "C:\b\pat.mdb_.tmp" and
    ''' "C:\b\pat.mdb_.old". During the swap the previous destination is renamed to _.old, and it is
    ''' deleted at the end. A missing or already open origin gets only an error message.
    ''' </summary>
    Public Sub CompacteBase(ByRef NomCompletBaseOrigine As String, Optional ByRef NomCompletBaseDestination As Object = Nothing)
        Dim NomCompletBaseProvisoire As String
        Dim NomCompletBaseTemporaire As String
        Dim NomCompletBaseDestinationTmp As String
        Dim Msg As String

        NomCompletBaseProvisoire = ""
        NomCompletBaseTemporaire = ""
        NomCompletBaseDestinationTmp = ""
        Msg = ""

        Msg = "Erreur CompacteBase " & CrLf
        Msg = Msg & "   - NomCompletBaseOrigine: " & NomCompletBaseOrigine & CrLf
        If Not IsNothing(NomCompletBaseDestination) Then
            Msg = Msg & "   - NomCompletBaseDestination: " + NomCompletBaseDestination + CrLf
        End If

        Msg = Msg & CrLf

        If Not TestPresenceFichier(NomCompletBaseOrigine) Then
            Msg = Msg & "    La base n'existe pas"
        Else

            ' Compaction needs the file closed, so a base that another process holds is refused
            ' before anything is deleted.
            If TestBaseOuverte(NomCompletBaseOrigine) Then
                Msg = Msg & "   La base est deja ouverte"
            Else

                If IsNothing(NomCompletBaseDestination) Then
                    NomCompletBaseDestinationTmp = NomCompletBaseOrigine
                Else
                    NomCompletBaseDestinationTmp = NomCompletBaseDestination
                End If


                ' The backup name derives from the destination and the temporary name from the
                ' origin; both are cleared first so leftovers from an earlier run do not block the
                ' renames.
                NomCompletBaseProvisoire = NomCompletBaseDestinationTmp & "_.old"

                EffaceFichier(NomCompletBaseProvisoire)

                NomCompletBaseTemporaire = NomCompletBaseOrigine & "_.tmp"
                EffaceFichier(NomCompletBaseTemporaire)

                Call zzzCompacteBase(NomCompletBaseOrigine, NomCompletBaseTemporaire)

                ' zzzCompacteBase reports its own errors and returns normally, so a missing
                ' temporary file is the only sign of failure here; the destination is then left
                ' untouched.
                If Not TestPresenceFichier(NomCompletBaseTemporaire) Then GoTo finRoutine

                ' The current destination is moved aside before the compacted file takes its name.
                If TestPresenceFichier(NomCompletBaseDestinationTmp) Then
                    RenommeFichier(NomCompletBaseDestinationTmp, NomCompletBaseProvisoire)
                End If

                EffaceFichier(NomCompletBaseDestinationTmp)
                RenommeFichier(NomCompletBaseTemporaire, NomCompletBaseDestinationTmp)

                ' Success skips the error message. The label then deletes the backup, while the
                ' temporary name no longer exists after the rename.
                GoTo finRoutine
            End If
        End If

        MssgErreur(Msg)

finRoutine:
        EffaceFichier(NomCompletBaseTemporaire)
        EffaceFichier(NomCompletBaseProvisoire)

    End Sub

    ''' <summary>
    ''' Runs DAO's CompactDatabase from one path to another. The destination file must not exist,
    ''' which is why every caller deletes it first. Idle with dbRefreshCache then refreshes the
    ''' engine's cache so later opens see the new file. Errors are shown together with both paths
    ''' and are not passed on to the caller.
    ''' </summary>
    Private Sub zzzCompacteBase(ByRef NomCompletBaseOrigine As String, ByRef NomCompletBaseDestination As String)
        Dim msg As String

        On Error GoTo traite_err

        msg = ""

        msg = msg & "Erreur zzzCompacteBase: " & CrLf
        msg = msg & "   - NomCompletBaseOrigine: = " & NomCompletBaseOrigine & CrLf
        msg = msg & "   - NomCompletBaseDestination: = " & NomCompletBaseDestination & CrLf

        msg = msg & CrLf


        DAODBEngine_definst.CompactDatabase(NomCompletBaseOrigine, NomCompletBaseDestination)

        DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
        System.Windows.Forms.Application.DoEvents()

        Exit Sub

traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)

    End Sub

    ''' <summary>
    ''' Gives a second cursor over the same recordset, ordered like the original: IndexEnr applies a
    ''' table-type recordset's Index, or another type's Sort, to the clone. A DAO clone starts with
    ''' no current record, so it is moved to the first record when there is one; a failure of that
    ''' move is ignored.
    ''' </summary>
    Public Sub OuvertureTableClone(ByRef tbClone As DAO.Recordset, ByRef tb As DAO.Recordset)
        Dim msg As String

        On Error GoTo traite_err

        msg = "OuvertureTableClone: " & CrLf
        msg = msg & "   - Table: " & tb.Name & CrLf

        msg = msg & CrLf

        tbClone = tb.Clone

        If tb.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            Call IndexEnr(tbClone, tb.Index)
        Else
            Call IndexEnr(tbClone, tb.Sort)
        End If

        On Error Resume Next
        If Not (tbClone.BOF) Then tbClone.MoveFirst()
        Exit Sub

traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)
    End Sub

    ''' <summary>
    ''' Reports whether the file is in use by trying to open it with a FileStream. That constructor
    ''' asks for read/write access, so any exception, whether a sharing conflict or another failure
    ''' such as denied access, counts as open. A missing file returns False.
    ''' </summary>
    Public Function TestBaseOuverte(ByRef NomCompletBase As String) As Boolean

        TestBaseOuverte = False

        If TestPresenceFichier(NomCompletBase) Then

            Try
                Dim fs As New System.IO.FileStream(NomCompletBase, System.IO.FileMode.Open)
                fs.Close()
                TestBaseOuverte = False
            Catch Err As Exception
                TestBaseOuverte = True
            End Try

        Else

        End If

    End Function

    Public Function AutoNumTb(ByRef tb As DAO.Recordset) As Integer
        Return zzzAutoNum(tb)
    End Function


    ''' <summary>
    ''' For every non-system table, makes the base property equal the file name without extension
    ''' and the nom property equal the table name, then appends the LectureProperties report for
    ''' that table. For "C:\b\pat.mdb", base must read pat. Both properties are read before anything
    ''' is written, so they must already exist.
    ''' </summary>
    Public Function ControleProperties(ByRef NomCompletBase As String) As String

        Dim db As DAO.Database
        Dim tdef As DAO.TableDef

        Dim i As Short

        Dim NomBase As String
        Dim NomTable As String

        db = Nothing
        tdef = Nothing

        ControleProperties = ""

        Call OuvertureBase(db, NomCompletBase)

        NomBase = System.IO.Path.GetFileNameWithoutExtension(Replace(NomCompletBase, "\", "/"))

        For i = 0 To db.TableDefs.Count - 1
            tdef = db.TableDefs.Item(i)

            If (tdef.Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then

                NomTable = tdef.Name

                If tdef.Properties.Item("base").Value <> NomBase Then
                    Call AjoutePropriete(db, NomTable, "base", DB_TEXT, NomBase)
                End If

                If tdef.Properties.Item("nom").Value <> NomTable Then
                    Call AjoutePropriete(db, NomTable, "nom", DB_TEXT, NomTable)
                End If

                ControleProperties = ControleProperties & LectureProperties(NomCompletBase, NomTable) & CrLf

            End If

            tdef = Nothing
        Next i

        db.Close()
        db = Nothing

    End Function

    ''' <summary>
    ''' Drops an index by name. A missing table is reported, a missing index is silently ignored,
    ''' and zzzTestPresenceIndex matches the name without regard to case.
    ''' </summary>
    Private Sub zzzSupprimeIndex(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomIndex As String)

        On Error GoTo traite_err

        Dim msg As String

        msg = "Erreur zzzSupprimeIndex: " & CrLf
        msg = msg & "   - Base: " & db.Name & CrLf
        msg = msg & "   - Table: " & NomTable & CrLf
        msg = msg & "   - Index: " & NomIndex & CrLf

        msg = msg & CrLf

        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            If zzzTestPresenceIndex(db, NomTable, NomIndex) Then db.TableDefs(NomTable).Indexes.Delete(NomIndex)
        End If

        Exit Sub

traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)
    End Sub

    ''' <summary>
    ''' Same pattern for a field: a missing table is reported and a missing field is ignored.
    ''' Dropping a field deletes its values in every record.
    ''' </summary>
    Private Sub zzzSupprimeChamp(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomChamp As String)

        On Error GoTo traite_err

        Dim msg As String

        msg = "Erreur zzzSupprimeChamp: " & CrLf
        msg = msg & " - Base: " & db.Name & CrLf
        msg = msg & " - Table: " & NomTable & CrLf
        msg = msg & " - Champ: " & NomChamp & CrLf

        msg = msg & CrLf

        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            If zzzTestPresenceChamp(db, NomTable, NomChamp) Then db.TableDefs(NomTable).Fields.Delete(NomChamp)
        End If
        Exit Sub

traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)
    End Sub

    ''' <summary>
    ''' Drops a table when it exists; unlike the other zzzSupprime routines, a missing table is not
    ''' reported.
    ''' </summary>
    Private Sub zzzSupprimeTable(ByRef db As DAO.Database, ByRef NomTable As String)
        Dim msg As String

        On Error GoTo traite_err
        msg = "Erreur zzzSupprimeTable: " & CrLf
        msg = msg & " - Base: " & db.Name & CrLf
        msg = msg & " - Table: " & NomTable & CrLf

        msg = msg & CrLf

        If TestPresenceTable(db, NomTable) Then db.TableDefs.Delete(NomTable)
        Exit Sub

traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)

    End Sub

    ''' <summary>
    ''' Drops a property of the table when present; a missing table is reported.
    ''' </summary>
    Private Sub zzzSupprimePropriete(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomPropriete As String)
        Dim msg As String
        On Error GoTo traite_err
        msg = "Erreur zzzSupprimePropriete: " & CrLf
        msg = msg & " - Base: " & db.Name & CrLf
        msg = msg & " - Table: " & NomTable & CrLf
        msg = msg & " - Propriete: " & NomPropriete & CrLf
        msg = msg & CrLf

        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            If zzzTestPresencePropriete(db, NomTable, NomPropriete) Then db.TableDefs(NomTable).Properties.Delete(NomPropriete)
        End If
        Exit Sub

traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)
    End Sub

    ''' <summary>
    ''' The public Supprime routines forward to their private zzz counterparts, which hold the
    ''' checks and the error messages.
    ''' </summary>
    Public Sub SupprimeIndex(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomIndex As String)
        Call zzzSupprimeIndex(db, NomTable, NomIndex)
    End Sub

    Public Sub SupprimePropriete(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomPropriete As String)
        Call zzzSupprimePropriete(db, NomTable, NomPropriete)
    End Sub

    Public Sub SupprimeChamp(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String)
        Call zzzSupprimeChamp(db, NomTable, NomChamp)
    End Sub

    Public Sub SupprimeTable(ByRef db As DAO.Database, ByVal NomTable As String)
        Call zzzSupprimeTable(db, NomTable)
    End Sub

    ''' <summary>
    ''' The _NomBase variants open the base by path, run the routine that takes a Database, and
    ''' close it, so each call pays a full open and close of the file.
    ''' </summary>
    Public Sub SupprimeTable_NomBase(ByRef NomBase As String, ByRef NomTable As String)
        Dim db As DAO.Database
        db = Nothing
        Call OuvertureBase(db, NomBase)
        Call SupprimeTable(db, NomTable)
        db.Close()
        db = Nothing
    End Sub

    ''' <summary>
    ''' s3 to s8 are the expected field names of the index at positions 0 to 5, and FlgPrimary is
    ''' the expected Primary flag; any left as Nothing is not checked.
    ''' </summary>
    Public Function TestPresenceIndex(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomIndex As String, Optional ByRef FlgPrimary As Object = Nothing, Optional ByRef s3 As Object = Nothing, Optional ByRef s4 As Object = Nothing, Optional ByRef s5 As Object = Nothing, Optional ByRef s6 As Object = Nothing, Optional ByRef s7 As Object = Nothing, Optional ByRef s8 As Object = Nothing) As Boolean
        TestPresenceIndex = zzzTestPresenceIndex(db, NomTable, NomIndex, FlgPrimary, s3, s4, s5, s6, s7, s8)
    End Function

    Public Function TestPresenceIndex_NomBase(ByRef NomBase As String, ByRef NomTable As String, ByRef NomIndex As String, Optional ByRef FlgPrimary As Object = Nothing, Optional ByRef s3 As Object = Nothing, Optional ByRef s4 As Object = Nothing, Optional ByRef s5 As Object = Nothing, Optional ByRef s6 As Object = Nothing, Optional ByRef s7 As Object = Nothing, Optional ByRef s8 As Object = Nothing) As Boolean
        Dim db As DAO.Database

        db = Nothing

        Call OuvertureBase(db, NomBase)
        TestPresenceIndex_NomBase = TestPresenceIndex(db, NomTable, NomIndex, FlgPrimary, s3, s4, s5, s6, s7, s8)
        db.Close()
        db = Nothing
    End Function

    Public Sub SupprimeIndex_NomBase(ByRef NomBase As String, ByRef NomTable As String, ByRef NomIndex As String)
        Dim db As DAO.Database
        db = Nothing
        Call OuvertureBase(db, NomBase)
        Call SupprimeIndex(db, NomTable, NomIndex)
        db.Close()
        db = Nothing
    End Sub

    Public Sub SupprimePropriete_NomBase(ByRef NomBase As String, ByRef NomTable As String, ByRef NomPropriete As String)
        Dim db As DAO.Database
        db = Nothing
        Call OuvertureBase(db, NomBase)
        Call SupprimePropriete(db, NomTable, NomPropriete)
        db.Close()
        db = Nothing
    End Sub

    Public Sub SupprimeChamp_NomBase(ByRef NomBase As String, ByRef NomTable As String, ByRef NomChamp As String)
        Dim db As DAO.Database
        db = Nothing
        Call OuvertureBase(db, NomBase)
        Call SupprimeChamp(db, NomTable, NomChamp)
        db.Close()
        db = Nothing
    End Sub

    ''' <summary>
    ''' Replaces a table in the destination base with a copy of a source table: structure, indexes
    ''' and properties first, then records chosen by IdCopy. The record filter compares num with the
    ''' sep_demo property. IdDupliqueTout copies every record, IdDupliqueEnrControlEtDemo those with
    ''' num up to sep_demo, and IdDupliqueEnrControle those with num equal to sep_demo or at most 1.
    ''' With sep_demo 100, IdDupliqueEnrControle copies nums 0, 1 and 100 and any negative ones;
    ''' IdDupliqueTables and IdDupliqueBase copy none.
    ''' </summary>
    Public Sub DupliqueTable(ByRef dbBaseOrigine As DAO.Database, ByRef NomTableOrigine As String, ByRef dbBaseDestination As DAO.Database, ByRef NomTableDestination As String, Optional ByRef IdCopy As Short = 3)
        Dim tdef As DAO.TableDef
        Dim tdefDest As DAO.TableDef
        Dim fld As DAO.Field
        Dim fldDest As DAO.Field
        Dim idx As DAO.Index
        Dim idxDest As DAO.Index
        Dim prp As DAO.Property
        Dim prpDest As DAO.Property


        Dim rsOrig As DAO.Recordset
        Dim rsDest As DAO.Recordset
        Dim NumSepDemo As Integer

        Dim i As Short
        Dim j As Short

        Dim Msg As String

        rsOrig = Nothing
        rsDest = Nothing

        On Error GoTo traite_err
        Msg = ""
        Msg = Msg & "Erreur duplic_table: " & CrLf
        Msg = Msg & "   - NomBaseOrigine: = " & dbBaseOrigine.Name & CrLf
        Msg = Msg & "   - NomTableOrigine: = " & NomTableOrigine & CrLf
        Msg = Msg & "   - NomBaseDestination: = " & dbBaseDestination.Name & CrLf
        Msg = Msg & "   - NomTableDestination: = " & NomTableDestination & CrLf
        Msg = Msg & "   - IdCopy: = " & CStr(IdCopy) & CrLf

        Msg = Msg & CrLf


        ' Any existing destination table of that name is dropped first, together with its records.
        SupprimeTable(dbBaseDestination, NomTableDestination)


        tdef = dbBaseOrigine.TableDefs(NomTableOrigine)
        tdefDest = dbBaseDestination.CreateTableDef(NomTableDestination, tdef.Attributes, tdef.SourceTableName, tdef.Connect)


        For i = 0 To tdef.Fields.Count - 1
            fld = tdef.Fields(i)
            ' Fields are recreated with the source's type, size, attributes, position,
            ' AllowZeroLength and Required.
            fldDest = tdefDest.CreateField(fld.Name, fld.Type, fld.Size)
            fldDest.Attributes = fld.Attributes
            fldDest.OrdinalPosition = fld.OrdinalPosition

            If fldDest.AllowZeroLength <> fld.AllowZeroLength Then
                fldDest.AllowZeroLength = fld.AllowZeroLength
            End If

            fldDest.Required = fld.Required

            tdefDest.Fields.Append(fldDest)
        Next i

        ' The table is appended before its indexes and properties are added, so those steps work
        ' on a table that already exists in the destination.
        dbBaseDestination.TableDefs.Append(tdefDest)

        ' Indexes copy only their fields and their Primary and Unique flags.
        For i = 0 To tdef.Indexes.Count - 1
            idx = tdef.Indexes.Item(i)
            idxDest = tdefDest.CreateIndex(idx.Name)
            idxDest.Primary = idx.Primary
            idxDest.Unique = idx.Unique
            For j = 0 To idx.Fields.Count - 1
                fld = idx.Fields(j)
                fldDest = idxDest.CreateField(fld.Name)
                idxDest.Fields.Append(fldDest)
            Next
            tdefDest.Indexes.Append(idxDest)
        Next i

        For i = 0 To tdef.Properties.Count - 1
            prp = tdef.Properties.Item(i)
            ' Properties that DAO already gives the new table are skipped. Only the ones it lacks,
            ' such as sep_demo and reparation, are created with the source's type and value.
            If Not zzzTestPresencePropriete(dbBaseDestination, NomTableDestination, prp.Name) Then
                prpDest = tdefDest.CreateProperty(prp.Name)
                prpDest.Type = prp.Type
                prpDest.Value = prp.Value
                tdefDest.Properties.Append(prpDest)
            End If
        Next i

        If IdCopy > 0 Then
            ' Records are read with the DB_LONG option of OuvertureTable and written through
            ' AddNewEnr, CopieChamps and UpdateEnr.
            Call OuvertureTable(dbBaseOrigine, rsOrig, tdef.Name, DB_LONG)
            Call OuvertureTable(dbBaseDestination, rsDest, tdefDest.Name)

            NumSepDemo = 0

            ' NumSepDemo stays 0 when the destination table has no sep_demo property.
            If zzzTestPresencePropriete(dbBaseDestination, NomTableDestination, "sep_demo") Then
                NumSepDemo = rsDest.Properties.Item("sep_demo").Value
            End If

            Do While Not (rsOrig.EOF Or rsOrig.RecordCount = 0)

                If IdCopy = IdDupliqueTout Or _
                     (IdCopy = IdDupliqueEnrControlEtDemo And rsOrig.Fields.Item("num").Value <= NumSepDemo) Or _
                     (IdCopy = IdDupliqueEnrControle And (rsOrig.Fields.Item("num").Value = NumSepDemo Or rsOrig.Fields.Item("num").Value <= 1)) Then

                    Call AddNewEnr(rsDest, 0)
                    CopieChamps(rsOrig, rsDest)
                    Call UpdateEnr(rsDest)
                End If

                rsOrig.MoveNext()
            Loop

            rsOrig.Close()
            rsDest.Close()

        End If

        Exit Sub

traite_err:
        Msg = Msg & LibelleErr()

        MssgErreur(Msg)

    End Sub

    ''' <summary>
    ''' Opens both bases by path with different OuvertureBase options, duplicates the table, and
    ''' closes each base that was opened.
    ''' </summary>
    Public Sub DupliqueTable_NomBase(ByRef NomBaseOrigine As String, ByRef NomTableOrigine As String, ByRef NomBaseDestination As String, ByRef NomTableDestination As String, Optional ByRef IdCopy As Short = 3)
        Dim dbBaseOrigine As DAO.Database
        Dim dbBaseDestination As DAO.Database

        dbBaseOrigine = Nothing
        dbBaseDestination = Nothing
        Call OuvertureBase(dbBaseOrigine, NomBaseOrigine, , True)
        Call OuvertureBase(dbBaseDestination, NomBaseDestination, True)
        Call DupliqueTable(dbBaseOrigine, NomTableOrigine, dbBaseDestination, NomTableDestination, IdCopy)

        If Not IsNothing(dbBaseOrigine) Then dbBaseOrigine.Close()
        dbBaseOrigine = Nothing
        If Not IsNothing(dbBaseDestination) Then dbBaseDestination.Close()
        dbBaseDestination = Nothing

    End Sub

    ''' <summary>
    ''' Deletes records of a table: all of them when FlgForceDeleteEnrControle is True, otherwise
    ''' those whose num exceeds NumDebut and differs from the table's sep_demo. With the default
    ''' NumDebut of 1 and sep_demo 100, records 2 to 99 and those above 100 are deleted, while 1, 0,
    ''' negatives and 100 stay.
    ''' </summary>
    Public Sub EffaceTable(ByRef NomBase As String, ByRef NomTable As String, ByRef FlgForceDeleteEnrControle As Boolean, Optional ByRef NumDebut As Short = IdDupliqueEnrControle)
        Dim db As DAO.Database
        Dim tb As DAO.Recordset

        db = Nothing
        tb = Nothing

        Call OuvertureBase(db, NomBase, db_exclusif)
        Call OuvertureTable(db, tb, NomTable)

        Do While Not tb.EOF
            ' Or evaluates both sides, so the table needs its num field and sep_demo property even
            ' when deletion is forced. After a DAO delete, the deleted record stays current until
            ' MoveNext, which is why the loop always moves on.
            If FlgForceDeleteEnrControle Or (tb.Fields.Item("num").Value > NumDebut And tb.Fields.Item("num").Value <> tb.Properties.Item("sep_demo").Value) Then
                Call zzzDeleteEnr(tb)
            End If
            tb.MoveNext()
        Loop

        ' Closing errors are ignored.
        On Error Resume Next

        tb.Close()
        tb = Nothing

        db.Close()
        db = Nothing

    End Sub

    ''' <summary>
    ''' Empties every plain table (Attributes 0) with a DELETE query, keeping tables, fields,
    ''' indexes and properties. Names are bracketed so that names with spaces or reserved words
    ''' still form a valid query.
    ''' </summary>
    Public Sub EffaceTables(ByRef NomBase As String)
        Dim i As Short
        Dim Requete As String
        Dim msg As String

        Dim db As DAO.Database

        db = Nothing
        On Error GoTo traite_err

        msg = ""
        msg = msg & "Erreur EffaceTables: " & CrLf
        msg = msg & "   - Base: = " & NomBase & CrLf
        msg = msg & CrLf


        Call OuvertureBase(db, NomBase)


        For i = 0 To db.TableDefs.Count - 1
            If db.TableDefs.Item(i).Attributes = 0 Then
                Requete = "DELETE * FROM [" & db.TableDefs.Item(i).Name & "]"
                Call SqlExecute(db, Requete)
            End If
        Next i
        db.Close()
        db = Nothing

        Exit Sub

traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)

    End Sub

    ''' <summary>
    ''' Copies one record, found by num in the source table, into the destination table. An existing
    ''' destination record with the same num is overwritten, otherwise a new one is added, so num
    ''' stays unique there.
    ''' </summary>
    Public Function CopieEnr(ByRef NumEnr As Integer, ByRef NomBaseOrigine As String, ByRef NomTableOrigine As String, ByRef NomBaseDestination As String, ByRef NomTableDestination As String) As Short
        Dim dbOrigine As DAO.Database
        Dim dbDestination As DAO.Database

        Dim tbOrigine As DAO.Recordset
        Dim tbDestination As DAO.Recordset
        Dim msg As String

        dbOrigine = Nothing
        dbDestination = Nothing

        tbOrigine = Nothing
        tbDestination = Nothing

        On Error GoTo traite_err

        msg = ""
        msg = msg & "Erreur CopieEnr: " & CrLf
        msg = msg & "   - NumEnr: = " & NumEnr & CrLf
        msg = msg & "   - NomBaseOrigine: = " & NomBaseOrigine & CrLf
        msg = msg & "   - NomTableOrigine: = " & NomTableOrigine & CrLf
        msg = msg & "   - NomBaseDestination: = " & NomBaseDestination & CrLf
        msg = msg & "   - NomTableDestination: = " & NomTableDestination & CrLf
        msg = msg & CrLf


        Call OuvertureBase(dbOrigine, NomBaseOrigine)
        Call OuvertureBase(dbDestination, NomBaseDestination)

        ' The source uses the DB_LONG option of OuvertureTable, as in the other copy routines.
        Call OuvertureTable(dbOrigine, tbOrigine, NomTableOrigine, DB_LONG)
        Call OuvertureTable(dbDestination, tbDestination, NomTableDestination)


        ' A record is written only when SelEnrTb, given the IdErreurSelEnrTbEnr0 selector and msg,
        ' reports success; otherwise msg is shown and the bases are closed.
        If SelEnrTb(NumEnr, tbOrigine, IdErreurSelEnrTbEnr0, msg) Then

            ' Seeking needs the num index on the destination; EditEnr on a match and AddNewEnr
            ' otherwise decide between overwriting and inserting.
            Call IndexEnr(tbDestination, "num")

            If SeekEnr(tbDestination, "=", NumEnr) Then
                Call EditEnr(tbDestination)
            Else
                Call AddNewEnr(tbDestination, 0)
            End If

            CopieChamps(tbOrigine, tbDestination)
            Call UpdateEnr(tbDestination)
        Else
            MssgErreur(msg)
            GoTo fermeture
        End If

' The normal path and the error path (through Resume) both reach this label, so the four objects
' are closed in every case, with close errors ignored.
fermeture:
        On Error Resume Next
        tbOrigine.Close()
        dbOrigine.Close()
        tbDestination.Close()
        dbDestination.Close()

        Exit Function

traite_err:

        msg = msg & LibelleErr()


        MssgErreur(msg)
        Resume fermeture

    End Function

    ''' <summary>
    ''' Rebuilds a user's base on the structure of a reference base. The reference is compacted into
    ''' a temporary file, which is opened as dbOrigine, while the user's base is opened as
    ''' dbDestination. For each non-system reference table that also exists in the user's base, its
    ''' reparation property chooses which records zzzCopieTable carries over. A version row is then
    ''' added, and the filled temporary file replaces the destination file. The previous file is
    ''' kept as _.old only until the end.
    ''' </summary>
    Private Sub zzzStructureBase(ByRef NomCompletBaseOrigine As String, ByRef NomCompletBaseEtalon As String, Optional ByRef NomCompletBaseDestination As String = "", Optional ByRef AfficheNomTable As TextBox = Nothing, Optional ByRef ProgressBar As ProgressBar = Nothing)
        Dim NomCompletBaseDestinationFichier As String
        Dim NomCompletBaseEtalonCompacte As String
        Dim NomCompletBaseCopieProvisoire As String

        Dim msg As String

        Dim dbOrigine As DAO.Database
        Dim dbDestination As DAO.Database

        Dim tbOrigine As DAO.Recordset
        Dim tbDestination As DAO.Recordset

        Dim NumSepDemo As Integer

        Dim i As Short

        Dim j As Short

        Dim Version As String
        dbOrigine = Nothing
        dbDestination = Nothing

        tbOrigine = Nothing
        tbDestination = Nothing

        msg = ""

        On Error GoTo traite_err

        If Not IsNothing_Renamed(AfficheNomTable) Then
            AfficheNomTable.Text = ""
        End If
        MajProgressBar(0, ProgressBar)


        msg = msg & "Erreur zzzStructureBase " & CrLf
        msg = msg & "   - NomCompletBaseOrigine: " & NomCompletBaseOrigine & CrLf
        msg = msg & "   - NomCompletBaseEtalon: " & NomCompletBaseEtalon & CrLf
        msg = msg & "   - NomCompletBaseDestination: " & NomCompletBaseDestination & CrLf


        msg = msg & CrLf


        NomCompletBaseDestinationFichier = NomCompletBaseDestination

        ' An empty destination means the origin itself is replaced.
        If NomCompletBaseDestination = "" Then NomCompletBaseDestinationFichier = NomCompletBaseOrigine

        ' The temporary file sits in RepertoireTemp and is named after the origin: "C:\d\pat.mdb"
        ' gives RepertoireTemp followed by "pat_.tmp". RepertoireTemp is prefixed as is, so it
        ' must end with a separator.
        NomCompletBaseEtalonCompacte = RepertoireTemp & System.IO.Path.GetFileNameWithoutExtension(Replace(NomCompletBaseOrigine, "\", "/")) & "_.tmp"

        EffaceFichier(NomCompletBaseEtalonCompacte)

        Call zzzCompacteBase(NomCompletBaseEtalon, NomCompletBaseEtalonCompacte)

        ' The user's base goes into dbDestination and the compacted reference copy into dbOrigine.
        ' The names are the reverse of the data flow, which runs from the user's base into the
        ' copy.
        Call zzzOuvertureBase(dbDestination, NomCompletBaseOrigine, True, True)
        Call zzzOuvertureBase(dbOrigine, NomCompletBaseEtalonCompacte, True, False)

        For i = 0 To dbOrigine.TableDefs.Count - 1

            If (dbOrigine.TableDefs.Item(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then

                ' sep_demo is read from every non-system reference table, and reparation from
                ' those also in the user's base. A missing one raises, and the error path skips
                ' the file swap, so the user's base stays as it was.
                NumSepDemo = dbOrigine.TableDefs.Item(i).Properties.Item("sep_demo").Value

                ' Linear search by name. j reaches Count when the user's base lacks the table,
                ' which then keeps only the reference's own records.
                For j = 0 To dbDestination.TableDefs.Count - 1
                    If dbOrigine.TableDefs(i).Name = dbDestination.TableDefs(j).Name Then Exit For
                Next j

                If j < dbDestination.TableDefs.Count Then

                    Call OuvertureTable(dbDestination, tbDestination, dbDestination.TableDefs.Item(j).Name)
                    Call OuvertureTable(dbOrigine, tbOrigine, dbOrigine.TableDefs.Item(i).Name)

                    ' 2 ^ 31 - 1 is 2147483647, the largest Integer, passed as the upper bound in
                    ' every call. IdTypeReparationEtalon copies nothing, and the two ChampEtalon
                    ' options make two passes, the second with 3 as its third argument.
                    Select Case dbOrigine.TableDefs.Item(i).Properties.Item("reparation").Value
                        Case IdTypeReparationEtalon

                        Case IdTypeReparationOriginal
                            Call zzzCopieTable(tbDestination, tbOrigine, 1, 0, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)

                        Case IdTypeReparationOriginalAPartirSepDemo
                            Call zzzCopieTable(tbDestination, tbOrigine, 1, NumSepDemo, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)

                        ' The reference table in the temporary file is emptied through EffaceTable
                        ' before the copy. The deletion is forced for
                        ' IdTypeEffaceEtalonCopyOriginal. For
                        ' IdTypeEffaceEtalonCopyOriginalTousEnr it is unforced, which keeps the
                        ' records with num up to 1 and the sep_demo record.
                        Case IdTypeEffaceEtalonCopyOriginal
                            Call EffaceTable(NomCompletBaseEtalonCompacte, dbOrigine.TableDefs.Item(i).Name, True)
                            Call zzzCopieTable(tbDestination, tbOrigine, 2, 0, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)

                        Case IdTypeEffaceEtalonCopyOriginalTousEnr
                            Call EffaceTable(NomCompletBaseEtalonCompacte, dbOrigine.TableDefs.Item(i).Name, False)
                            Call zzzCopieTable(tbDestination, tbOrigine, 2, 0, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)

                        Case IdTypeReparationChampEtalon
                            Call zzzCopieTable(tbDestination, tbOrigine, 1, NumSepDemo, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)
                            Call zzzCopieTable(tbDestination, tbOrigine, 3, 0, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)


                        Case IdTypeReparationChampEtalonAPartirSepDemo
                            Call zzzCopieTable(tbDestination, tbOrigine, 1, NumSepDemo, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)
                            Call zzzCopieTable(tbDestination, tbOrigine, 3, NumSepDemo, 2 ^ 31 - 1, AfficheNomTable, ProgressBar)

                        ' Values 7 and 8 stop in development through StopDev; any other unknown
                        ' value goes to sp_arret.
                        Case 7

                            StopDev()
                        Case 8

                            StopDev()

                        Case Else
                            Call sp_arret(id_arret, "structure")
                    End Select


                End If


            End If

        Next i

        ' The version text is taken from the last record of the reference's version table, in the
        ' order OuvertureTable reads it, and stored in a new row with the current date and time
        ' and a fixed comment.
        If TestPresenceTable(dbOrigine, "version") Then

            Call OuvertureTable(dbOrigine, tbOrigine, "version")

            tbOrigine.MoveLast()

            If tbOrigine.BOF Then tbOrigine.MovePrevious()

            Version = tbOrigine.Fields.Item("version").Value

            tbOrigine.Close()
            tbOrigine = Nothing

            ' The insert is built through SqlInit, then SqlAjout for each column, then SqlInsert,
            ' in that order; MajDateEtHeureJour must run before sDateJourHeure is read.
            SqlInit()
            SqlAjout("version", Version)
            Call MajDateEtHeureJour()

            SqlAjout("date", CDate(sDateJourHeure))
            SqlAjout("commentaire", "Structuration de la base")
            SqlAjout("flg", 0)
            SqlAjout("euro", CShort(-1))

            SqlInsert(dbOrigine, "version")

            ' Both bases are closed before MajDateTableVersion, which reopens the temporary file
            ' by path, and before the renames, which need the files closed.
            dbOrigine.Close()
            dbOrigine = Nothing

            dbDestination.Close()
            dbDestination = Nothing

            ' FileDateTime of the reference file, converted to a string for the ByRef parameter,
            ' becomes the date of the version record that MajDateTableVersion edits.
            Call MajDateTableVersion(NomCompletBaseEtalonCompacte, FileDateTime(NomCompletBaseEtalon))

        Else
            dbOrigine.Close()
            dbOrigine = Nothing

            dbDestination.Close()
            dbDestination = Nothing

            ' Without a version table, the bases are closed and StopDev is called, and the swap
            ' below still happens.
            StopDev()
        End If

        ' Swap: the destination file becomes _.old, then the filled temporary file takes its name.
        NomCompletBaseCopieProvisoire = NomCompletBaseDestinationFichier & "_.old"

        EffaceFichier(NomCompletBaseCopieProvisoire)

        If TestPresenceFichier(NomCompletBaseDestinationFichier) Then
            RenommeFichier(NomCompletBaseDestinationFichier, NomCompletBaseCopieProvisoire)
        End If

        EffaceFichier(NomCompletBaseDestinationFichier)

        RenommeFichier(NomCompletBaseEtalonCompacte, NomCompletBaseDestinationFichier)

        GoTo finRoutine

traite_err:
        msg = msg & LibelleErr()
        MssgErreur(msg)
        Resume finRoutine

' Reached after success or after an error. Closing again is ignored through Resume Next, and both
' the temporary file and the _.old backup are deleted.
finRoutine:
        On Error Resume Next
        dbOrigine.Close()
        dbDestination.Close()
        EffaceFichier(NomCompletBaseEtalonCompacte)
        EffaceFichier(NomCompletBaseCopieProvisoire)


    End Sub

    ''' <summary>
    ''' Checks that the base exists and is not open before calling zzzStructureBase; otherwise it
    ''' shows LibelleErreur through MsgDefaut under a CompacteBase error title. flg_demo is forced
    ''' to False for the duration and restored on every path. LibelleErreur is set on every call, so
    ''' a non-empty value does not signal failure; on success it holds just the heading with the
    ''' path.
    ''' </summary>
    Public Sub StructureBase(ByRef NomCompletBaseOrigine As String, ByRef NomCompletBaseEtalon As String, Optional ByRef NomCompletBaseDestination As String = "", Optional ByRef FlgMsgDefaut As Boolean = True, Optional ByRef LibelleErreur As String = "", Optional ByRef AfficheNomTable As TextBox = Nothing, Optional ByRef ProgressBar As ProgressBar = Nothing)

        Dim flg_demo_init As Boolean

        flg_demo_init = flg_demo

        flg_demo = False


        LibelleErreur = "StructureBase " & NomCompletBaseOrigine

        If Not TestPresenceFichier(NomCompletBaseOrigine) Then
            LibelleErreur = LibelleErreur & CrLf & "La base n'existe pas"
        Else
            If TestBaseOuverte(NomCompletBaseOrigine) Then
                LibelleErreur = LibelleErreur & CrLf & "La base est deja ouverte"
            Else
                Call zzzStructureBase(NomCompletBaseOrigine, NomCompletBaseEtalon, NomCompletBaseDestination, AfficheNomTable, ProgressBar)

                GoTo finRoutine
            End If
        End If

        Call MsgDefaut(LibelleErreur, "", "Erreur CompacteBase", FlgMsgDefaut, True, True, False)

finRoutine:
        flg_demo = flg_demo_init
    End Sub

    ''' <summary>
    ''' Returns the Name of the first database open in zzzWork that has a table of that name, or an
    ''' empty string. With Option Compare Text, the name match ignores case. The outer loop ends
    ''' when i stopped before Count, which happens only after a match.
    ''' </summary>
    Public Function RechercheNomBase(ByVal NomTable As String) As String
        Dim i As Short
        Dim j As Short

        RechercheNomBase = ""

        With zzzWork

            For j = 0 To .Databases.Count - 1

                For i = 0 To .Databases(j).TableDefs.Count - 1

                    If NomTable = .Databases(j).TableDefs(i).Name Then
                        RechercheNomBase = .Databases(j).Name
                        Exit For
                    End If

                Next i

                If i < .Databases(j).TableDefs.Count Then Exit For

            Next j

        End With

    End Function

    ''' <summary>
    ''' Closes the seven module-level databases and yields to the message loop a hundred times. It
    ''' then closes every other database still open in zzzWork, except the one whose Name matches
    ''' NomCompletBasePasFermee, ignoring case. The loop runs downward because closing a DAO
    ''' database removes it from the Databases collection, which would shift the positions still to
    ''' visit. Failures on individual closes are swallowed.
    ''' </summary>
    Public Sub FermerBases(Optional ByRef NomCompletBasePasFermee As String = "")
        Dim i As Short

        If Not IsNothing_Renamed(zzzWork) Then

            zzzFermeBase(db_com)
            zzzFermeBase(db_pat)
            zzzFermeBase(db_loc)
            zzzFermeBase(db_consult)
            zzzFermeBase(db_docu)
            zzzFermeBase(db_var)
            zzzFermeBase(db_medecin)

            For i = 1 To 100
                System.Windows.Forms.Application.DoEvents()
            Next i

            With zzzWork
                For i = .Databases.Count - 1 To 0 Step -1
                    If zzzWork.Databases.Item(i).Name <> NomCompletBasePasFermee Then
                        Try
                            zzzFermeBase(.Databases.Item(i))
                        Catch exc As Exception

                        End Try
                    End If

                Next i

            End With
        End If


    End Sub

    ''' <summary>
    ''' Builds a copy of a base by compacting the origin into the destination, then trims the copy
    ''' according to IdOption. IdDupliqueBase drops every non-system table, IdDupliqueTables deletes
    ''' every record and keeps the structure, and IdDupliqueTout keeps everything. The other options
    ''' delete records by comparing num with each table's sep_demo property, which every non-system
    ''' table must then carry.
    ''' </summary>
    Public Function DupliqueBase(ByRef NomBaseOrigine As String, ByRef NomBaseDestination As String, Optional ByRef IdOption As Short = IdDupliqueTables) As Short
        Dim dbOrigine As DAO.Database
        Dim dbDestination As DAO.Database
        Dim tb As DAO.Recordset
        Dim Msg As String

        Dim NumSepDemo As Short

        Dim i As Short

        dbOrigine = Nothing
        dbDestination = Nothing
        tb = Nothing
        On Error GoTo traite_err

        ' CompacteBase writes a compacted copy to the destination path and leaves the origin in
        ' place.
        Call CompacteBase(NomBaseOrigine, NomBaseDestination)


        Call OuvertureBase(dbOrigine, NomBaseOrigine)
        Call OuvertureBase(dbDestination, NomBaseDestination)

        If IdOption < IdDupliqueTout Then
            With dbDestination

                ' Runs downward because deleting a tabledef shifts the positions of the ones after
                ' it.
                For i = dbDestination.TableDefs.Count - 1 To 0 Step -1
                    If (dbDestination.TableDefs.Item(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
                        If IdOption = IdDupliqueBase Then
                            dbDestination.TableDefs.Delete(dbDestination.TableDefs.Item(i).Name)
                        Else

                            If IdOption < IdDupliqueTout Then
                                Call OuvertureTable(dbDestination, tb, dbDestination.TableDefs.Item(i).Name, 0)

                                NumSepDemo = tb.Properties.Item("sep_demo").Value

                                Do While Not tb.EOF

                                    If (IdOption = IdDupliqueTables) Or _
                                        (IdOption = IdDupliqueEnrControle And tb.Fields("num").Value > 1 And tb.Fields("num").Value <> NumSepDemo) Or _
                                        (True And tb.Fields("num").Value > NumSepDemo) Then
                                        Call zzzDeleteEnr(tb)
                                    End If

                                    tb.MoveNext()
                                Loop

                                tb.Close()
                                tb = Nothing
                            End If

                        End If
                    End If

                Next i
            End With
        End If
        GoTo finroutine

traite_err:
        Msg = Msg & LibelleErr()

        MssgErreur(Msg)


' Both paths end here, and closing ignores errors, including for a tb already released.
finroutine:

        On Error Resume Next

        tb.Close()
        tb = Nothing

        dbOrigine.Close()
        dbOrigine = Nothing

        dbDestination.Close()
        dbDestination = Nothing

    End Function

    Public Sub AjouteIndex(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomIndex As String, Optional ByVal FlgPrimary As Boolean = False, Optional ByVal s3 As Object = Nothing, Optional ByVal s4 As Object = Nothing, Optional ByVal s5 As Object = Nothing, Optional ByVal s6 As Object = Nothing, Optional ByVal s7 As Object = Nothing, Optional ByVal s8 As Object = Nothing)
        zzzAjouteIndex(db, NomTable, NomIndex, FlgPrimary, s3, s4, s5, s6, s7, s8)
    End Sub


    Public Sub AjoutePropriete(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomPropriete As String, ByRef TypePropriete As Short, ByRef ValeurPropriete As Object)
        Call zzzAjoutePropriete(db, NomTable, NomPropriete, TypePropriete, ValeurPropriete)
    End Sub

    ''' <summary>
    ''' Ensures an index with the given name, Primary flag and field list. s3 to s8 name its fields
    ''' in order; the list stops at the first Nothing, empty names are skipped, and when s3 is
    ''' missing or empty the index name is used as its only field. When zzzTestPresenceIndex finds a
    ''' matching index nothing changes; otherwise any index with that name is dropped and rebuilt.
    ''' For example, AjouteIndex(db, "t", "cle", False, "a", "b") creates cle on a then b.
    ''' </summary>
    Private Sub zzzAjouteIndex(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomIndex As String, Optional ByVal FlgPrimary As Boolean = False, Optional ByVal s3 As Object = Nothing, Optional ByVal s4 As Object = Nothing, Optional ByVal s5 As Object = Nothing, Optional ByVal s6 As Object = Nothing, Optional ByVal s7 As Object = Nothing, Optional ByVal s8 As Object = Nothing)

        On Error GoTo traite_err

        Dim msg As String
        Dim idx As DAO.Index

        ' Defaulting s3 here means the presence test and the rebuild both see the index name as
        ' the first field.
        If IsNothing(s3) Then
            s3 = NomIndex
        ElseIf s3 = "" Then
            s3 = NomIndex
        End If


        msg = "Erreur zzzAjouteIndex: " & CrLf


        msg = msg & "   - Base = "
        msg = msg & db.Name & CrLf
        msg = msg & "   - Table" & " = " & NomTable & CrLf
        msg = msg & "   - FlgPrimary" & " = " & CStr(FlgPrimary) & CrLf

        If Not IsNothing(s3) Then
            If s3 <> "" Then msg = msg & "   - s3" & " = " & CStr(s3) & CrLf
            If Not IsNothing(s4) Then
                If s4 <> "" Then msg = msg & "   - s4" & " = " & CStr(s4) & CrLf
                If Not IsNothing(s5) Then
                    If s5 <> "" Then msg = msg & "   - s5" & " = " & CStr(s5) & CrLf
                    If Not IsNothing(s6) Then
                        If s6 <> "" Then msg = msg & "   - s6" & " = " & CStr(s6) & CrLf
                        If Not IsNothing(s7) Then
                            If s7 <> "" Then msg = msg & "   - s7" & " = " & CStr(s7) & CrLf
                            If Not IsNothing(s8) Then
                                If s8 <> "" Then msg = msg & "   - s8" & " = " & CStr(s8) & CrLf
                            End If
                        End If
                    End If
                End If
            End If
        End If


        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            If Not zzzTestPresenceIndex(db, NomTable, NomIndex, FlgPrimary, s3, s4, s5, s6, s7, s8) Then

                ' Any old index of that name is dropped first, since DAO refuses to append a
                ' second index with the same name.
                Call zzzSupprimeIndex(db, NomTable, NomIndex)

                idx = db.TableDefs(NomTable).CreateIndex(NomIndex)

                If Not IsNothing(s3) Then
                    If s3 <> "" Then
                        idx.Fields.Append(idx.CreateField(s3))
                    End If

                    If Not IsNothing(s4) Then
                        If s4 <> "" Then
                            idx.Fields.Append(idx.CreateField(s4))
                        End If

                        If Not IsNothing(s5) Then
                            If s5 <> "" Then
                                idx.Fields.Append(idx.CreateField(s5))
                            End If

                            If Not IsNothing(s6) Then
                                If s6 <> "" Then
                                    idx.Fields.Append(idx.CreateField(s6))
                                End If
                                If Not IsNothing(s7) Then
                                    If s7 <> "" Then
                                        idx.Fields.Append(idx.CreateField(s7))
                                    End If
                                    If Not IsNothing(s8) Then
                                        If s8 <> "" Then
                                            idx.Fields.Append(idx.CreateField(s8))
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    End If
                Else
                    idx.Fields.Append(idx.CreateField(NomIndex))
                End If


                idx.Primary = FlgPrimary
                db.TableDefs(NomTable).Indexes.Append(idx)
            End If

        End If

        Exit Sub
traite_err:
        msg = msg & LibelleErr()


        MssgErreur(msg)
    End Sub

    Public Sub AjouteIndex_NomBase(ByRef NomBase As String, ByVal NomTable As String, ByVal NomIndex As String, Optional ByVal FlgPrimary As Boolean = False, Optional ByVal s3 As Object = Nothing, Optional ByVal s4 As Object = Nothing, Optional ByVal s5 As Object = Nothing, Optional ByVal s6 As Object = Nothing, Optional ByVal s7 As Object = Nothing, Optional ByVal s8 As Object = Nothing)

        Dim db As DAO.Database

        db = Nothing

        Call OuvertureBase(db, NomBase)
        AjouteIndex(db, NomTable, NomIndex, FlgPrimary, s3, s4, s5, s6, s7, s8)

        db.Close()

        db = Nothing

    End Sub

    Public Sub AjoutePropriete_NomBase(ByRef NomBase As String, ByRef NomTable As String, ByRef NomPropriete As String, ByRef TypePropriete As Short, ByRef ValeurPropriete As Object)

        Dim db As DAO.Database

        db = Nothing
        Call OuvertureBase(db, NomBase)
        AjoutePropriete(db, NomTable, NomPropriete, TypePropriete, ValeurPropriete)
        db.Close()
        db = Nothing

    End Sub


    ''' <summary>
    ''' Ensures a table property with the given name and type. An existing property of the same
    ''' type, matched without regard to case, keeps its current value. Only a missing property, or
    ''' one of another type, is dropped and recreated with the given value. With sep_demo stored as
    ''' DB_LONG 50, asking for DB_LONG 100 keeps 50, while asking for DB_INTEGER 100 recreates it as
    ''' an Integer holding 100.
    ''' </summary>
    Private Sub zzzAjoutePropriete(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomPropriete As String, ByRef TypePropriete As Short, ByRef ValeurPropriete As Object)

        Dim prp As DAO.Property

        Dim msg As String

        msg = ""
        On Error GoTo traite_err

        msg = msg & "Erreur zzzAjoutePropriete: " & CrLf
        msg = msg & "   - Base" & db.Name & CrLf
        msg = msg & "   - NomTable: " & NomTable & CrLf
        msg = msg & "   - NomPropriete: " & NomPropriete & CrLf
        msg = msg & "   - TypePropriete: " & CStr(TypePropriete) & CrLf
        msg = msg & "   - ValeurPropriete: " & CStr(ValeurPropriete) & CrLf

        msg = msg & CrLf


        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            If Not zzzTestPresencePropriete(db, NomTable, NomPropriete, TypePropriete) Then

                Call zzzSupprimePropriete(db, NomTable, NomPropriete)

                prp = db.TableDefs(NomTable).CreateProperty(NomPropriete, TypePropriete, ValeurPropriete)
                db.TableDefs(NomTable).Properties.Append(prp)

            End If
        End If
        Exit Sub
traite_err:
        msg = msg & LibelleErr()


        MssgErreur(msg)

    End Sub

    Public Sub DeleteEnr(ByRef tb As DAO.Recordset, Optional ByVal NumDelete As Object = Nothing, Optional ByVal NumApresDelete As Object = Nothing)
        zzzDeleteEnr(tb, NumDelete, NumApresDelete)
    End Sub

    ''' <summary>
    ''' Deletes the current record of tb. When NumDelete is given, the current num must equal it;
    ''' otherwise nothing is deleted and the mismatch is shown, so with num 42 current and NumDelete
    ''' 41 no record is deleted. When NumApresDelete is given, the recordset is then positioned on
    ''' that num. If SelEnrTb cannot find it, StopDev is called and the cursor moves to the next
    ''' record, or to the previous one at the end.
    ''' </summary>
    Private Sub zzzDeleteEnr(ByRef tb As DAO.Recordset, Optional ByVal NumDelete As Object = Nothing, Optional ByVal NumApresDelete As Object = Nothing)
        Dim msg As String


        On Error GoTo traite_err

        msg = "Erreur zzzDeleteEnr: " & CrLf
        msg = msg & "   - Table = " & tb.Name & CrLf


        If Not IsNothing(NumDelete) Then
            msg = msg & "   - NumDelete = " & CStr(NumDelete) & CrLf
        End If


        If Not IsNothing(NumApresDelete) Then
            msg = msg & "   - NumApresDelete = " & CStr(NumApresDelete) & CrLf
        End If


        msg = msg & CrLf


        If Not IsNothing(NumDelete) Then
            If tb.Fields.Item("num").Value <> NumDelete Then
                msg = msg & "différence entre NumDelete et Tb('num') ( " & CStr(NumDelete) & " <> =" & CStr(tb.Fields.Item("num").Value) & " )"
                GoTo affiche_err
            End If
        End If

        ' A failure of the delete itself is routed to traite_err2, which can retry it; all other
        ' failures use traite_err.
        On Error GoTo traite_err2

        ' Resetting the shared CptErrDao counter starts this delete's retry count at zero; in
        ' ErrDao a zero count makes any error retryable.
        CptErrDao = 0
        tb.Delete()

        On Error GoTo traite_err

        Dim libelle As String

        If Not IsNothing(NumApresDelete) Then
            If Not SelEnrTb(CInt(NumApresDelete), tb, IdErreurSelEnrTb, "") Then

                libelle = msg & "   NumApresDelete n'existe pas "
                Call StopDev(libelle)
                If Not tb.EOF() Then
                    tb.MoveNext()
                Else
                    If Not tb.BOF() Then
                        tb.MovePrevious()
                    End If
                End If
            End If
        End If

        Exit Sub
traite_err2:
        Dim ok_msgDeja As Boolean = False

        If ErrDaoNew(msg, ok_msgDeja) Then
            ' Resume runs tb.Delete again when ErrDaoNew reports the error as recoverable.
            Resume
        End If
        GoTo affiche_err

traite_err:
        msg = msg & LibelleErr()

affiche_err:
        MssgErreur(msg)

    End Sub


    ''' <summary>
    ''' Sets NomIndex as the current index of tb1, then seeks the record whose key equals tb2's num,
    ''' and returns whether the seek matched. The index must be keyed on a value comparable to num,
    ''' and the seek moves tb1's current record.
    ''' </summary>
    Public Function set_enr(ByRef tb1 As DAO.Recordset, ByRef tb2 As DAO.Recordset, ByRef NomIndex As String) As Boolean

        Call IndexEnr(tb1, NomIndex)
        set_enr = SeekEnr(tb1, "=", tb2.Fields("num").Value)

    End Function

    ''' <summary>
    ''' Checks every non-system table against the field conventions zzzAjouteChamp applies and
    ''' returns one line per deviation, or nothing when all tables conform. Text and memo fields
    ''' must be required, allow empty strings and default to an empty string, and dates must default
    ''' to #1/1/1900#. Counters are allowed only in tables whose name contains _b_, and other
    ''' numeric fields must be required with a zero default. Booleans must be required and default
    ''' to Yes or No, and each table needs a num field and a unique, primary index named num.
    ''' </summary>
    Public Function ControleStructureBase(ByRef NomBase As String) As String
        Dim db As DAO.Database

        Dim tdef As DAO.TableDef
        Dim fld As DAO.Field
        Dim idx As DAO.Index

        Dim defaultValueNull As String

        Dim flgNum As Short

        Dim i As Short
        Dim j As Short

        Dim Anomalies As String

        Dim Msg As String

        Anomalies = ""

        db = Nothing

        tdef = Nothing
        fld = Nothing
        idx = Nothing

        On Error GoTo traite_err

        Msg = "Erreur ControleStructureBase " & CrLf

        Msg = Msg & "   - NomBase: " & NomBase & CrLf

        Msg = Msg & CrLf
        ' Two quote characters: the DefaultValue expression of an empty string, as zzzAjouteChamp
        ' writes it.
        defaultValueNull = """"""


        Call OuvertureBase(db, NomBase, , )

        For i = 0 To db.TableDefs.Count - 1


            If (db.TableDefs(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then

                tdef = db.TableDefs.Item(i)

                ' flgNum becomes -1 as soon as a field named num is seen; Option Compare Text
                ' makes that test ignore case.
                flgNum = 0

                For j = 0 To tdef.Fields.Count - 1

                    fld = tdef.Fields.Item(j)


                    If fld.Name = "num" Then

                        flgNum = -1
                    End If


                    Select Case fld.Type

                        Case DB_TEXT

                            If Not fld.Required Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   Null autorisé" & CrLf

                            If Not fld.AllowZeroLength Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   chaine vide interdite" & CrLf

                            If fld.DefaultValue <> defaultValueNull Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   valeur par defaut = " + fld.DefaultValue + CrLf

                        Case DB_MEMO
                            If Not fld.Required Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   Null autorisé" & CrLf

                            If Not fld.AllowZeroLength Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   chaine vide interdite" & CrLf

                            If fld.DefaultValue <> defaultValueNull Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   valeur par defaut = " + fld.DefaultValue + CrLf
                        Case DB_DATE
                            If fld.DefaultValue <> "#1/1/1900#" Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :    valeur par defaut de la date " & CrLf
                        Case DB_LONGBINARY
                        Case DB_BYTE, DB_INTEGER, DB_LONG, DB_CURRENCY, DB_SINGLE, DB_DOUBLE

                            ' Counter fields are allowed only in tables whose name contains _b_,
                            ' and such fields skip the required and default checks below.
                            If fld.Attributes And DAO.FieldAttributeEnum.dbAutoIncrField Then
                                If InStr(db.TableDefs(i).Name, "_b_", CompareMethod.Text) = 0 Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   Compteur non autorisé dans ce champ" & CrLf
                            Else

                                If Not fld.Required Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   Null autorisé" & CrLf

                                ' A default passes only when it is not empty and Val reads it as
                                ' 0: "0" passes, while "1" and an empty default are reported.
                                If fld.DefaultValue = "" OrElse Val(fld.DefaultValue) <> 0 Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   valeur par defaut = " + fld.DefaultValue + CrLf

                            End If
                        Case DB_BOOLEAN
                            If Not fld.Required Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   Null autorisé" & CrLf

                            If fld.DefaultValue <> "No" And fld.DefaultValue <> "Yes" Then Anomalies = Anomalies & tdef.Name & " - " & fld.Name & " :   valeur par defaut <> Yes ou No" & CrLf

                        Case Else
                            gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "ControleStructureBase", CStr(fld.Type))

                    End Select

                Next j

                If flgNum = 0 Then Anomalies = Anomalies & " Pas de champ num dans la table " & tdef.Name & CrLf

                For j = 0 To tdef.Indexes.Count - 1
                    idx = tdef.Indexes.Item(j)

                    ' j stops below Count only on an index named num that is both unique and
                    ' primary, so the test after the loop reports its absence.
                    If idx.Name = "num" And idx.Unique And idx.Primary Then Exit For
                Next j

                If j >= tdef.Indexes.Count Then
                    Anomalies = Anomalies & " Pas d'index num dans la table " & tdef.Name & CrLf
                End If

            End If

        Next i

        If Anomalies <> "" Then ControleStructureBase = "ControleStructureBase : " & NomBase & CrLf & Anomalies & CrLf

        db.Close()
        db = Nothing

        Exit Function

traite_err:
        Msg = Msg & LibelleErr()

        MssgErreur(Msg)


    End Function

    ''' <summary>
    ''' Builds a report of the table properties of a base, grouped by reparation value. Each
    ''' non-system table adds one line to the entry for its value in TablePropriete. The groups are
    ''' then written in order from 0 to 6, each headed by its number and its
    ''' LibelleProprieteReparation label.
    ''' </summary>
    Public Function EditionProprietes(ByRef NomCompletBase As String) As String
        Dim i As Short
        Dim db As DAO.Database

        Dim reparation As Short

        ' Sized by the highest reparation option, so indexes 0 to 6 exist.
        Dim TablePropriete(IdTypeReparationChampEtalonAPartirSepDemo) As String

        db = Nothing

        EditionProprietes = ""

        Call OuvertureBase(db, NomCompletBase)

        For i = 0 To db.TableDefs.Count - 1

            If (db.TableDefs(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then

                On Error GoTo traite_err
                reparation = db.TableDefs.Item(i).Properties.Item("reparation").Value
                TablePropriete(reparation) = TablePropriete(reparation) & db.TableDefs(i).Name & "  -  "

                TablePropriete(reparation) = TablePropriete(reparation) & "  -  sep_demo: " & CStr(db.TableDefs(i).Properties.Item("sep_demo").Value)
                TablePropriete(reparation) = TablePropriete(reparation) & "  -  max_demo: " & CStr(db.TableDefs(i).Properties.Item("max_demo").Value)
                TablePropriete(reparation) = TablePropriete(reparation) & "  -  " & CStr(db.TableDefs(i).Properties.Item("rw_demo").Value)
                TablePropriete(reparation) = TablePropriete(reparation) & "  -  " & CStr(db.TableDefs(i).Properties.Item("delete_demo").Value)
                TablePropriete(reparation) = TablePropriete(reparation) & "  -  " & CStr(db.TableDefs(i).Properties.Item("rw").Value)
                TablePropriete(reparation) = TablePropriete(reparation) & "  -  " & CStr(db.TableDefs(i).Properties.Item("delete").Value)
                TablePropriete(reparation) = TablePropriete(reparation) & "  -  " & "nom :" & CStr(db.TableDefs(i).Properties.Item("nom").Value)
                TablePropriete(reparation) = TablePropriete(reparation) & "  -  " & "nom :" & CStr(db.TableDefs(i).Properties.Item("base").Value)

                TablePropriete(reparation) = TablePropriete(reparation) & CrLf
traite_err:
                On Error GoTo -1
            End If
        Next i

        EditionProprietes = EditionProprietes & "Proprietes de la Base " & NomCompletBase & CrLf

        ' Empty groups are left out of the report.
        For i = 0 To UBound(TablePropriete)
            If TablePropriete(i) <> "" Then
                EditionProprietes = EditionProprietes & CrLf
                EditionProprietes = EditionProprietes & "Reparation: " & i & "   " & LibelleProprieteReparation(i) & CrLf & TablePropriete(i)
            End If
        Next i
    End Function

    ''' <summary>
    ''' Writes the nine standard table properties through AjoutePropriete: sep_demo and max_demo as
    ''' Long, the demo and access flags and reparation as Integer, and nom and base as Memo. base
    ''' holds the file name of the base without extension. A property that already exists with the
    ''' same type keeps its value, so calling this again on a table does not overwrite earlier
    ''' settings.
    ''' </summary>
    Public Sub AjouteProprietes(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NumSepDemo As Integer, ByRef NumMaxDemo As Integer, ByRef FlgRwDemo As Short, ByRef FlgDeleteDemo As Short, ByRef FlgRw As Short, ByRef FlgDelete As Short, ByRef IdReparation As Short)


        Call AjoutePropriete(db, NomTable, "sep_demo", DB_LONG, NumSepDemo)
        Call AjoutePropriete(db, NomTable, "max_demo", DB_LONG, NumMaxDemo)


        Call AjoutePropriete(db, NomTable, "rw_demo", DB_INTEGER, FlgRwDemo)
        Call AjoutePropriete(db, NomTable, "delete_demo", DB_INTEGER, FlgDeleteDemo)

        Call AjoutePropriete(db, NomTable, "rw", DB_INTEGER, FlgRw)
        Call AjoutePropriete(db, NomTable, "delete", DB_INTEGER, FlgDelete)

        Call AjoutePropriete(db, NomTable, "reparation", DB_INTEGER, IdReparation)

        Call AjoutePropriete(db, NomTable, "nom", DB_MEMO, NomTable)

        Call AjoutePropriete(db, NomTable, "base", DB_MEMO, System.IO.Path.GetFileNameWithoutExtension(Replace(db.Name, "\", "/")))

    End Sub


    ''' <summary>
    ''' Opens the base and table by path and formats their nine properties over three lines; each
    ''' property read must exist on the opened recordset. Because it opens the base itself, it can
    ''' be called with nothing but a path and a table name.
    ''' </summary>
    Public Function LectureProperties(ByRef NomBase As String, ByRef NomTable As String) As String
        Dim db As DAO.Database
        Dim tb As DAO.Recordset

        db = Nothing
        tb = Nothing
        Call OuvertureBase(db, NomBase)
        Call OuvertureTable(db, tb, NomTable)

        LectureProperties = ""

        LectureProperties = LectureProperties & "Nom Base = " + tb.Properties.Item("base").Value + "   "
        LectureProperties = LectureProperties & "Nom Table = " + tb.Properties.Item("nom").Value + "   "
        LectureProperties = LectureProperties & CrLf

        LectureProperties = LectureProperties & "rw = " & CStr(tb.Properties.Item("rw").Value) & "   "
        LectureProperties = LectureProperties & "delete = " & CStr(tb.Properties.Item("delete").Value) & "   "
        LectureProperties = LectureProperties & "reparation = " & CStr(tb.Properties.Item("reparation").Value) & "   "
        LectureProperties = LectureProperties & CrLf

        LectureProperties = LectureProperties & "sep_demo = " & CStr(tb.Properties.Item("sep_demo").Value) & "   "
        LectureProperties = LectureProperties & "max_demo = " & CStr(tb.Properties.Item("max_demo").Value) & "   "

        LectureProperties = LectureProperties & "rw_demo = " & CStr(tb.Properties.Item("rw_demo").Value) & "   "
        LectureProperties = LectureProperties & "delete_demo = " & CStr(tb.Properties.Item("delete_demo").Value) & "   "
        LectureProperties = LectureProperties & CrLf

        tb.Close()
        tb = Nothing

        db.Close()
        db = Nothing

    End Function

    ''' <summary>
    ''' Decides whether a DAO error may be retried. It appends the error to LibelleErreur, rolls
    ''' back when asked, refreshes the engine cache and frees locks, then treats the error as
    ''' retryable when CptErrDao is 0 or the number is in the listed set. A retryable error
    ''' increments CptErrDao, waits through AttenteReseauErrDao, and returns True. Once the count
    ''' exceeds MaxCptErrDao the user is asked whether to retry or stop, and the count restarts at
    ''' 0. Any other error returns False, after a stop message unless FgRetourSiErreurNonRecupere is
    ''' True.
    ''' </summary>
    Public Function ErrDao(ByRef NumErr As Integer, ByRef LibelleErr As String, ByRef libelle As String, Optional ByRef FgRetourSiErreurNonRecupere As Boolean = False, Optional ByRef LibelleErreur As String = "", Optional ByRef OrigineErr As String = "", Optional ByRef FlgRollback As Boolean = False) As Boolean

        Dim msg As String

        ErrDao = False

        LibelleErreur = LibelleErreur & "   ***   Erreur DAO: " & CStr(NumErr) & "   " & LibelleErr
        LibelleErreur = LibelleErreur & CrLf & libelle


        ' Rollback and the Idle calls ignore their own errors, since there may be no transaction
        ' to roll back.
        On Error Resume Next
        If FlgRollback Then
            Call DAODBEngine_definst.Rollback() 'je ne sais pas si c'est justifié
        End If
        DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
        DAODBEngine_definst.Idle(DAO.IdleEnum.dbFreeLocks)
        On Error GoTo 0

        Dim flgControle As Boolean
        ' A zero count means no retry has happened since the last reset, so the first error is
        ' always retried once, whatever its number.
        flgControle = (CptErrDao = 0)

        If NumErr = 3045 Or _
           NumErr = 3187 Or _
           NumErr = 3160 Or _
           NumErr = 3260 Or _
           NumErr = 3218 Or _
           NumErr = 3186 Then
            flgControle = True
        End If

        If NumErr = 3356 Then
            flgControle = True
        End If

        If NumErr = 3167 Then
            flgControle = True
        End If

        If NumErr = 3043 Then  ' Lecteur absent ou fermé
            flgControle = True
        End If

        If flgControle = True Then
            CptErrDao = CptErrDao + 1
            Call AttenteReseauErrDao(100)

            ' Cancel followed by a Yes confirmation ends the program through FinPgm; any other
            ' answer resets the count, and the caller retries.
            If CptErrDao > MaxCptErrDao Then
                msg = "L'acces à la base est temporairement impossible" & CrLf & "Erreur: " & CStr(NumErr) & "  " & LibelleErr & CrLf & libelle & CrLf & CrLf & "Voulez vous répéter la demande d'acces?"
                If MsgBox(msg, MsgBoxStyle.Critical Or MsgBoxStyle.OkCancel Or MsgBoxStyle.YesNo, "Acces aux bases") = MsgBoxResult.Cancel Then
                    If MsgBox("Confirmez vous l'arrêt du programme Teltarex ?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Arret du logiciel") = MsgBoxResult.Yes Then

                        Call FinPgm()

                    End If
                End If
                CptErrDao = 0
            End If
            ErrDao = True
        Else

            If FgRetourSiErreurNonRecupere Then
                ErrDao = False
            Else
                Call MsgDefaut("Erreur : " & CrLf & libelle & CrLf & CrLf & CStr(NumErr) & "  " & LibelleErr & CrLf & "Arrêt du programme Teltarex", "", "Erreur Dao", True, True, True, True)
            End If
        End If

    End Function

    Public Sub AjouteChamp(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, ByVal TypeChamp As Short, Optional ByVal TailleChamp As Object = Nothing, Optional ByVal ValeurChamp As Object = Nothing)

        zzzAjouteChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp, ValeurChamp)
    End Sub

    ''' <summary>
    ''' Ensures a field with the given type and, when given, size. A field that already exists with
    ''' them and is required is left alone. Otherwise any same-named field is dropped with its data
    ''' and recreated as required, with AllowZeroLength for text and memo and a default of an empty
    ''' string, #1/1/1900#, No or 0 depending on type. A missing table is created around the new
    ''' field. When ValeurChamp is given, every existing record then receives it.
    ''' </summary>
    Private Sub zzzAjouteChamp(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, ByVal TypeChamp As Short, Optional ByVal TailleChamp As Object = Nothing, Optional ByVal ValeurChamp As Object = Nothing)
        Dim presenceTable As Boolean
        Dim presenceChamp As Boolean

        Dim tb As DAO.Recordset

        Dim msg As String

        Dim t As DAO.TableDef
        Dim p As DAO.Field

        tb = Nothing

        msg = ""

        msg = msg & "Erreur zzzAjouteChamp: " & CrLf

        msg = msg & "   - Base: = " & db.Name & CrLf
        msg = msg & "   - Table: = " & NomTable & CrLf
        msg = msg & "   - Champ: = " & NomChamp & CrLf
        msg = msg & "   - TypeChamp: = " & CStr(TypeChamp) & CrLf
        If Not IsNothing(TailleChamp) Then msg = msg & "   - TailleChamp: = " & CStr(TailleChamp) & CrLf
        If Not IsNothing(ValeurChamp) Then msg = msg & "   - ValeurChamp: = " & CStr(ValeurChamp) & CrLf


        msg = msg & CrLf

        presenceChamp = False

        Try
            presenceTable = TestPresenceTable(db, NomTable)
            ' A field that exists but is not required counts as absent here, so it gets recreated.
            If presenceTable Then presenceChamp = TestPresenceChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp)

        Catch Err As Exception
            MsgBox(Err.Message)
        End Try


        If Not presenceChamp Then


            ' Each step has its own Try, so a failure is shown in a message box and the following
            ' steps still run, except here: without the field there is nothing to add.
            Try
                If presenceTable Then Call SupprimeChamp(db, NomTable, NomChamp)

                If presenceTable Then
                    t = db.TableDefs(NomTable)
                Else
                    t = db.CreateTableDef(NomTable)
                End If

                p = t.CreateField(NomChamp)
                p.Type = TypeChamp

            Catch Err As Exception
                MsgBox(Err.Message)
                Exit Sub
            End Try

            If Not IsNothing(TailleChamp) Then
                p.Size = TailleChamp
            End If

            Try

                If TypeChamp = DB_TEXT Or TypeChamp = DB_MEMO Then
                    p.AllowZeroLength = True
                End If
            Catch Err As Exception
                MsgBox(Err.Message)
            End Try

            p.Required = True
            Try
                Select Case p.Type
                    Case DB_TEXT, DB_MEMO
                        p.DefaultValue = """"""
                    Case DB_DATE
                        p.DefaultValue = "#1/1/1900#"
                    Case DB_BOOLEAN
                        p.DefaultValue = "No"
                    Case Else
                        p.DefaultValue = "0"
                End Select

                db.TableDefs.Refresh()

                ' A new tabledef is appended only after its first field is in place, since DAO
                ' cannot append a table without fields.
                t.Fields.Append(p)

                If Not presenceTable Then db.TableDefs.Append(t)

                db.TableDefs.Refresh()

            Catch Err As Exception
                MsgBox(Err.Message)

            End Try
            Try
                If Not IsNothing(ValeurChamp) Then

                    Call OuvertureTable(db, tb, NomTable)
                    Do While Not tb.EOF
                        Call EditEnr(tb)
                        tb.Fields(NomChamp).Value = ValeurChamp
                        Call UpdateEnr(tb)
                        tb.MoveNext()
                        System.Windows.Forms.Application.DoEvents()
                        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                    Loop

                    tb.Close()
                    tb = Nothing

                End If

            Catch Err As Exception
                MsgBox(Err.Message)
            End Try

        End If

        tb = Nothing
        p = Nothing
        t = Nothing

    End Sub


    ''' <summary>
    ''' Tells whether a field exists and matches. The name is compared without regard to case,
    ''' TypeChamp and TailleChamp are checked only when given, and the field must be required. An
    ''' existing optional field therefore returns False, which makes zzzAjouteChamp drop and
    ''' recreate it. A missing table is reported and returns False.
    ''' </summary>
    Private Function zzzTestPresenceChamp(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, Optional ByVal TypeChamp As Object = Nothing, Optional ByVal TailleChamp As Object = Nothing) As Boolean

        On Error GoTo traite_err

        zzzTestPresenceChamp = False


        Dim msg As String


        msg = ""
        msg = msg & "Erreur zzzTestPresenceChamp: " & CrLf
        msg = msg & "   - Base: " & db.Name & CrLf
        msg = msg & "   - Table: " & NomTable & CrLf
        msg = msg & "   - Champ: = " & NomChamp & CrLf
        If Not IsNothing(TypeChamp) Then
            msg = msg & "   - TypeChamp: = " & CStr(TypeChamp) & CrLf
        End If
        If Not IsNothing(TailleChamp) Then
            msg = msg & "   - TailleChamp: = " & CStr(TailleChamp) & CrLf
        End If

        msg = msg & CrLf


        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            Dim i As Short
            Dim tdef As DAO.TableDef
            Dim fld_tdef As DAO.Field
            tdef = db.TableDefs(NomTable)

            For i = 0 To tdef.Fields.Count - 1
                If LCase(tdef.Fields.Item(i).Name) = LCase(NomChamp) Then Exit For
            Next i

            If i < tdef.Fields.Count Then
                zzzTestPresenceChamp = True

                fld_tdef = tdef.Fields.Item(i)

                If Not IsNothing(TypeChamp) Then
                    If Not fld_tdef.Type = CShort(TypeChamp) Then zzzTestPresenceChamp = False
                End If

                If Not IsNothing(TailleChamp) Then
                    If Not fld_tdef.Size = CShort(TailleChamp) Then zzzTestPresenceChamp = False
                End If

                If Not fld_tdef.Required Then zzzTestPresenceChamp = False

                fld_tdef = Nothing
            End If

            tdef = Nothing

        End If

        Exit Function
traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)
    End Function

    ''' <summary>
    ''' Tells whether a table has a property of that name, ignoring case, and, when TypePropriete is
    ''' given, whether it has that type. A missing table is reported and returns False.
    ''' </summary>
    Private Function zzzTestPresencePropriete(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomPropriete As String, Optional ByRef TypePropriete As Object = Nothing) As Boolean

        On Error GoTo traite_err

        zzzTestPresencePropriete = False

        Dim msg As String

        msg = ""
        msg = msg & "Erreur zzzTestPresencePropriete: " & CrLf
        msg = msg & "   - Table: = " & NomTable & CrLf
        msg = msg & "   - Propriete: = " & NomPropriete & CrLf
        If Not IsNothing(TypePropriete) Then
            msg = msg & "   - TypePropriete: = " & CStr(TypePropriete) & CrLf
        End If

        msg = msg & CrLf

        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            Dim i As Short
            Dim tdef As DAO.TableDef
            Dim prp_tdef As DAO.Property
            tdef = db.TableDefs(NomTable)

            With tdef
                For i = 0 To .Properties.Count - 1
                    If LCase(tdef.Properties.Item(i).Name) = LCase(NomPropriete) Then Exit For
                Next i

                If i < .Properties.Count Then
                    zzzTestPresencePropriete = True

                    prp_tdef = tdef.Properties.Item(i)
                    If Not IsNothing(TypePropriete) Then
                        If Not prp_tdef.Type = CShort(TypePropriete) Then zzzTestPresencePropriete = False
                    End If

                    prp_tdef = Nothing

                End If

            End With

            tdef = Nothing

        End If

        Exit Function
traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)
    End Function

    Public Function TestPresenceTable_NomBase(ByRef NomBase As String, ByRef NomTable As String) As Boolean
        Dim db As DAO.Database

        db = Nothing
        Call OuvertureBase(db, NomBase, False, , )
        TestPresenceTable_NomBase = TestPresenceTable(db, NomTable)
        db.Close()
        db = Nothing
    End Function

    Public Function TestPresenceChamp(ByRef db As DAO.Database, ByVal NomTable As String, ByVal NomChamp As String, Optional ByVal TypeChamp As Object = Nothing, Optional ByVal TailleChamp As Object = Nothing) As Boolean
        TestPresenceChamp = zzzTestPresenceChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp)
    End Function

    ''' <summary>
    ''' Looks for a field in the recordset's own Fields collection, ignoring case and without any
    ''' type check; returns False when none matches.
    ''' </summary>
    Public Function TestPresenceChamp_Recordset(ByRef tb As DAO.Recordset, ByRef NomChamp As String) As Boolean
        On Error GoTo traite_err
        TestPresenceChamp_Recordset = False


        Dim msg As String
        Dim i As Short

        msg = ""
        msg = msg & "Erreur TestPresenceChamp_Recordset: " & CrLf
        msg = msg & "   - Table: " & tb.Name & CrLf
        msg = msg & "   - Champ: = " & NomChamp & CrLf

        msg = msg & CrLf


        For i = 0 To tb.Fields.Count - 1
            If LCase(tb.Fields.Item(i).Name) = LCase(NomChamp) Then Exit For
        Next i

        If i < tb.Fields.Count Then

            Return True
        End If

        Exit Function
traite_err:
        msg = msg & LibelleErr()

        MssgErreur(msg)

    End Function

    ''' <summary>
    ''' True only when num exists as a required Long field.
    ''' </summary>
    Public Function TestPresenceChampNum(ByRef db As DAO.Database, ByRef NomTable As String) As Boolean

        TestPresenceChampNum = zzzTestPresenceChamp(db, NomTable, "num", DAO.DataTypeEnum.dbLong)

    End Function


    Public Function TestPresenceChamp_NomBase(ByRef NomBase As String, ByRef NomTable As String, ByRef NomChamp As String, Optional ByRef TypeChamp As Object = Nothing, Optional ByRef TailleChamp As Object = Nothing) As Boolean
        Dim db As DAO.Database

        db = Nothing
        Call OuvertureBase(db, NomBase, False, , )
        TestPresenceChamp_NomBase = TestPresenceChamp(db, NomTable, NomChamp, TypeChamp, TailleChamp)
        db.Close()
        db = Nothing

    End Function

    ''' <summary>
    ''' Tells whether an index of that name exists, ignoring case, and matches the given Primary
    ''' flag and field names. The fields are compared by position, s3 with the first up to s8 with
    ''' the sixth. Only the index's own fields are visited, so given names beyond its field count
    ''' are not compared, and an index with more than six fields raises a stop message.
    ''' </summary>
    Private Function zzzTestPresenceIndex(ByRef db As DAO.Database, ByRef NomTable As String, ByRef NomIndex As String, Optional ByRef FlgPrimary As Object = Nothing, Optional ByRef s3 As Object = Nothing, Optional ByRef s4 As Object = Nothing, Optional ByRef s5 As Object = Nothing, Optional ByRef s6 As Object = Nothing, Optional ByRef s7 As Object = Nothing, Optional ByRef s8 As Object = Nothing) As Boolean

        On Error GoTo traite_err

        zzzTestPresenceIndex = False

        Dim msg As String

        Dim i As Short
        Dim tdef As DAO.TableDef
        Dim idx As DAO.Index



        msg = "Erreur zzzTestPresenceIndex: " & CrLf
        msg = msg & " - Base: " & db.Name & CrLf
        msg = msg & " - Table: " & NomTable & CrLf
        msg = msg & " - Index: " & NomIndex & CrLf

        If Not IsNothing(FlgPrimary) Then
            msg = msg & " - FlgPrimary: " & CStr(FlgPrimary) & CrLf
        End If

        If Not IsNothing(s3) Then
            msg = msg & " - s3: " & CStr(s3) & CrLf
        End If
        If Not IsNothing(s4) Then
            msg = msg & " - s4: " & CStr(s4) & CrLf
        End If
        If Not IsNothing(s5) Then
            msg = msg & " - s5: " & CStr(s5) & CrLf
        End If
        If Not IsNothing(s6) Then
            msg = msg & " - s6: " & CStr(s6) & CrLf
        End If
        If Not IsNothing(s7) Then
            msg = msg & " - s7: " & CStr(s7) & CrLf
        End If
        If Not IsNothing(s8) Then
            msg = msg & " - s8: " & CStr(s8) & CrLf
        End If

        msg = msg & CrLf


        If Not TestPresenceTable(db, NomTable) Then
            msg = msg & "   La table n'existe pas"
            MssgErreur(msg)
        Else

            tdef = db.TableDefs(NomTable)

            For i = 0 To tdef.Indexes.Count - 1
                If LCase(tdef.Indexes.Item(i).Name) = LCase(NomIndex) Then Exit For
            Next i


            If i < tdef.Indexes.Count Then
                zzzTestPresenceIndex = True

                idx = tdef.Indexes.Item(i)

                If Not IsNothing(FlgPrimary) Then
                    If Not idx.Primary = CBool(FlgPrimary) Then zzzTestPresenceIndex = False
                End If

                For i = 0 To idx.Fields.Count - 1

                    Select Case i
                        Case 0
                            If Not IsNothing(s3) Then
                                If idx.Fields(i).name <> s3 Then zzzTestPresenceIndex = False
                            End If
                        Case 1
                            If Not IsNothing(s4) Then
                                If idx.Fields(i).name <> s4 Then zzzTestPresenceIndex = False
                            End If
                        Case 2
                            If Not IsNothing(s5) Then
                                If idx.Fields(i).name <> s5 Then zzzTestPresenceIndex = False
                            End If
                        Case 3
                            If Not IsNothing(s6) Then
                                If idx.Fields(i).name <> s6 Then zzzTestPresenceIndex = False
                            End If
                        Case 4
                            If Not IsNothing(s7) Then
                                If idx.Fields(i).name <> s7 Then zzzTestPresenceIndex = False
                            End If
                        Case 5
                            If Not IsNothing(s8) Then
                                If idx.Fields(i).name <> s8 Then zzzTestPresenceIndex = False
                            End If
                        Case Else

                            Call MsgDefaut("TestpresenceIndex: .Fields.Count = " & CStr(idx.Fields.Count), "", "Erreur TestPresenceIndex", True, True, True, True)
                    End Select
                Next i

                idx = Nothing

            End If

            tdef = Nothing

        End If

        Exit Function

traite_err:
        msg = msg & LibelleErr()


        MssgErreur(msg)

    End Function

    ''' <summary>
    ''' Tells whether a database with that Name, ignoring case, is open in zzzWork; i reaches Count
    ''' only when none matched.
    ''' </summary>
    Public Function TestPresenceBase(ByRef NomBase As String) As Boolean
        Dim i As Short

        With zzzWork
            For i = 0 To .Databases.Count - 1
                If LCase(.Databases.Item(i).Name) = LCase(NomBase) Then Exit For
            Next i


            TestPresenceBase = i < .Databases.Count

        End With

    End Function

    ''' <summary>
    ''' Checks for a record through a clone, so the caller's recordset keeps its current record;
    ''' SelEnrTb receives the IdErreurSelEnrTbMessageEtEnr0 selector.
    ''' </summary>
    Public Function TestEnrExiste(ByVal NumEnr As Integer, ByRef tb As DAO.Recordset) As Boolean

        Dim tbClone As DAO.Recordset
        tbClone = Nothing


        Call OuvertureTableClone(tbClone, tb)

        TestEnrExiste = SelEnrTb(NumEnr, tbClone, IdErreurSelEnrTbMessageEtEnr0, "")

        tbClone.Close()
        tbClone = Nothing

    End Function

    ''' <summary>
    ''' Deletes the demo records of a table. Starting where OuvertureTable leaves the recordset, it
    ''' walks while num is below the table's sep_demo and deletes records whose num exceeds 1. With
    ''' sep_demo 100, records 2 to 99 are deleted and 0 and 1 stay. The loop stops at the first num
    ''' at or above sep_demo, so it depends on reading records in ascending num order.
    ''' </summary>
    Public Sub EffaceEnrDemo(ByRef db As DAO.Database, ByRef NomTable As String)
        Dim tb As DAO.Recordset
        tb = Nothing

        Dim sep_demo As Short

        Call OuvertureTable(db, tb, NomTable)

        sep_demo = tb.Properties.Item("sep_demo").Value

        Do While Not tb.EOF() And (tb.Fields.Item("num").Value < sep_demo)
            If tb.Fields.Item("num").Value > 1 Then Call zzzDeleteEnr(tb)
            tb.MoveNext()
        Loop

        tb.Close()
        tb = Nothing

    End Sub

    ''' <summary>
    ''' After a search, table-type recordsets report failure through NoMatch, while for other types
    ''' EOF serves as the failure sign.
    ''' </summary>
    Public Function NoMatch(ByRef tb As DAO.Recordset) As Boolean
        If tb.Type = DAO.RecordsetTypeEnum.dbOpenTable Then
            NoMatch = tb.NoMatch
        Else
            NoMatch = tb.EOF
        End If
    End Function
End Module
