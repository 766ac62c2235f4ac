' Maintains patient-record databases opened through DAO. It finds the latest date touched in a
' patient's file, fills in a general update date on patients that lack one, adds four CERFA
' certificate entries to combocertif tables, and runs a set of update routines for each listed ini
' file. DernièreModificationDossier reads the patient row and several related tables and keeps the
' greatest date. DateZeroSiNull turns Null fields into a date older than that function's starting
' value. maj_datemajgene calls it once for each patient whose Datemajgene is Null. Option Compare
' Text makes the string comparisons here case-insensitive, including the combocertif prefix test.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module MajBdIxranix

    '------------------------------------------------------------------------------------------------------
    '                                               MajBdIxranix
    '------------------------------------------------------------------------------------------------------

    Function DernièreModificationDossier(ByRef db As Database, ByVal idpat As Integer) As Date

        ' Starting value of the result, and the value returned when the patient row is missing. It
        ' is later than the 30/12/1899 that DateZeroSiNull gives for Null, so a Null field can
        ' never become the result.
        Const DateZero As Date = #1/1/1900#
        Dim rs As Recordset
        Dim dateMin, dateCreationPat, dateRef As Date

        DernièreModificationDossier = DateZero

        'quelle que soit la requete qui suit, elle sert à trouver la date la plus tardive (ou plus récente)
        rs = db.OpenRecordset("select datemaj, datecre from patient where identifiant = " & idpat)
        ' An empty result returns DateZero without querying the related tables.
        If rs.EOF = True Then
            'Ce cas de figure ne devrait jamais se produire, puisqu'au moins le patient devrait exister,
            'c'est une sécurité inutile
        Else
            dateCreationPat = DateZeroSiNull(rs.Fields("datecre"))

            ' From here on, each date is compared with the running maximum and replaces it only if
            ' strictly later.
            dateRef = DateZeroSiNull(rs.Fields("datemaj"))
            If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef

            rs.Close()
            ' MAX over no matching rows still returns one row holding Null, so EOF is normally
            ' False. The Null becomes 30/12/1899 and is not kept. Each following block repeats
            ' this pattern on another table.
            rs = db.OpenRecordset("select max(datemaj) as maxdate from consultation where identifiant = " & idpat)
            If rs.EOF Then
                'bizarre
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            rs = db.OpenRecordset("select max(datemaj) as maxdate from courrier where identifiant = " & idpat)
            If rs.EOF Then
                'ok cas possible, pas de date retenue
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            rs = db.OpenRecordset("select max(datemaj) as maxdate from cro where identifiant = " & idpat)
            If rs.EOF Then
                'ok cas possible, pas de date retenue
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            rs = db.OpenRecordset("select max(datemaj) as maxdate from correspondance where identifiant = " & idpat)
            If rs.EOF Then
                'ok cas possible, pas de date retenue
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            ' This table links to the patient through identpatient and contributes dateobjet
            ' rather than datemaj.
            rs = db.OpenRecordset("select max(dateobjet) as maxdate from objet where identpatient = " & idpat)
            If rs.EOF Then
                'ok cas possible, pas de date retenue
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            rs = db.OpenRecordset("select max(datemaj) as maxdate from ordonnance where identifiant = " & idpat)
            If rs.EOF Then
                'ok cas possible, pas de date retenue
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            ' Both the prescription and result dates count. Example: with a running maximum of
            ' 03/05/2020 and max(date_result) of 10/05/2020, the result becomes 10/05/2020.
            rs = db.OpenRecordset("select max(date_presc) as maxdate1, max(date_result) as maxdate2 from bioexamen where id_patient = " & idpat)
            If rs.EOF Then
                'ok cas possible, pas de date retenue
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate1"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
                dateRef = DateZeroSiNull(rs.Fields("maxdate2"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            rs = db.OpenRecordset("select max(date_presc) as maxdate1, max(date_result) as maxdate2 from bioexamen where id_patient = " & idpat)
            If rs.EOF Then
                'ok cas possible, pas de date retenue
            Else
                dateRef = DateZeroSiNull(rs.Fields("maxdate1"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
                dateRef = DateZeroSiNull(rs.Fields("maxdate2"))
                If dateRef > DernièreModificationDossier Then DernièreModificationDossier = dateRef
            End If

            rs.Close()
            rs = Nothing

        End If

    End Function

    Sub lancemaj_doc_uti()
        ' Nothing is done when vtypeinstall is 0.
        If vtypeinstall = 0 Then Exit Sub
        Dim listeini As String
        Dim man_ini As Object
        listeini = LoadListIniSplit()
        ' The list is split on ";". Empty entries, such as the one a trailing ";" produces, are
        ' skipped below.
        Dim ArrListeIni() As String = Split(listeini, ";")
        For Each man_ini In ArrListeIni
            If man_ini <> "" Then
                ' VB.Dir returns an empty string when the file does not exist, so listed ini paths
                ' missing on disk are skipped without notice.
                If VB.Dir(man_ini) = "" Then
                    'on ignore le doc single user et on fait rien
                Else
                    ' The current ini path is stored before destpaths and the three update
                    ' routines run. The sequence repeats for each existing file, in list order.
                    setupo.filenameini = man_ini
                    destpaths() 'PRECISER uniquement fichier ini by v14

                    'init_variables_globales et lecture_config_ini vont déjà exister avant
                    lancemaj_base_compta()
                    lancemaj_des_fichiers_modeles()
                    lancemaj_fichier_ini()
                End If

            End If

        Next
    End Sub

    Public Sub maj_combocertif(ByRef str_bd As String)
        Dim wdatabase As DAO.Database
        Dim wrecordset As DAO.Recordset
        Dim nombre_table As Integer
        Dim valeurstr As String
        Dim nombre_table_long As Integer

        ' Opened non-exclusive and writable, because rows are appended to every table whose name
        ' starts with combocertif.
        wdatabase = DAODBEngine_definst.OpenDatabase(str_bd, False, False)

        For nombre_table = 0 To wdatabase.TableDefs.Count - 1
            If Left(wdatabase.TableDefs.Item(nombre_table).Name, 11) = "combocertif" Then
                valeurstr = wdatabase.TableDefs.Item(nombre_table).Name
                wrecordset = wdatabase.OpenRecordset(valeurstr)
                ' An empty table starts numbering at 1. Otherwise the next id is the
                ' identcombocertif of the record MoveLast reaches, plus one. Str adds a leading
                ' space to positive numbers, which the conversion back to Integer ignores.
                If (wrecordset.BOF And wrecordset.EOF = True) Then
                    nombre_table_long = CType(Str(1), Integer)
                Else
                    wrecordset.MoveLast()
                    nombre_table_long = CType(Str(wrecordset.Fields("identcombocertif").Value + 1), Integer)
                End If

                ' The four inserts share one transaction on the default engine, so CommitTrans
                ' commits them together.
                DAODBEngine_definst.BeginTrans()

                wrecordset.AddNew()
                wrecordset.Fields("identcombocertif").Value = nombre_table_long
                wrecordset.Fields("nom").Value = "CERFA - Accident du travail et maladies prof."
                ' The stored path is varpathcertif followed directly by the file name; no
                ' separator is added here.
                wrecordset.Fields("NomFichier").Value = varpathcertif & "S649_01.fce"
                wrecordset.Update(, False)

                ' Each later id repeats the MoveLast-plus-one step. Example: if the record reached
                ' holds 7 before the first insert, and each MoveLast lands on the row just added,
                ' the four certificates get 8, 9, 10 and 11.
                wrecordset.MoveLast()
                nombre_table_long = CType(Str(wrecordset.Fields("identcombocertif").Value + 1), Integer)

                wrecordset.AddNew()
                wrecordset.Fields("identcombocertif").Value = nombre_table_long
                wrecordset.Fields("nom").Value = "CERFA - Demande d'entente préalable AM"
                wrecordset.Fields("NomFichier").Value = varpathcertif & "S3108_01.fce"
                wrecordset.Update(, False)

                wrecordset.MoveLast()
                nombre_table_long = CType(Str(wrecordset.Fields("identcombocertif").Value + 1), Integer)

                wrecordset.AddNew()
                wrecordset.Fields("identcombocertif").Value = nombre_table_long
                wrecordset.Fields("nom").Value = "CERFA - Demande d'entente préalable AT"
                wrecordset.Fields("NomFichier").Value = varpathcertif & "S6905_01.fce"
                wrecordset.Update(, False)

                wrecordset.MoveLast()
                nombre_table_long = CType(Str(wrecordset.Fields("identcombocertif").Value + 1), Integer)

                wrecordset.AddNew()
                wrecordset.Fields("identcombocertif").Value = nombre_table_long
                wrecordset.Fields("nom").Value = "CERFA - Demande reglement hono. suivi post-prof."
                wrecordset.Fields("NomFichier").Value = varpathcertif & "S6911_01.fce"
                wrecordset.Update(, False)

                DAODBEngine_definst.CommitTrans()

                wrecordset.Close()
            End If
        Next
        wdatabase.Close()
    End Sub


    Public Sub maj_datemajgene(ByRef str_bd As String)
        ' Every patient row is visited, but only rows with a Null Datemajgene are written.
        Dim db As DAO.Database = DAODBEngine_definst.OpenDatabase(str_bd)
        Dim rs As DAO.Recordset = db.OpenRecordset("select * from patient")
        Dim defvalue As String
        Do Until rs.EOF = True
            If IsDBNull(rs.Fields("Datemajgene").Value) Then
                ' The Date result is converted implicitly to a String under Option Strict Off,
                ' using the current culture's date format.
                defvalue = DernièreModificationDossier(db, rs.Fields("Identifiant").Value)
                ' The text comparison matches only when the 1/1/1900 starting value renders
                ' exactly as "01/01/1900", meaning no later date was found. In that case a filled
                ' datecre replaces it.
                If defvalue = "01/01/1900" And IsDBNull(rs.Fields("datecre").Value) = False Then
                    defvalue = rs.Fields("datecre").Value
                End If
                ' Any text that does not parse as a date falls back to the current time.
                If IsDate(defvalue) = False Then defvalue = Now()
                rs.Edit()
                ' In this format the first mm is the month and the one after hh is minutes.
                ' Example: 5 March 2021 14:07 is written as 05/03/2021 14:07:00.
                rs.Fields("Datemajgene").Value = VB6.Format(defvalue, "dd/mm/yyyy hh:mm:ss")
                rs.Update()
            Else
                defvalue = "dej " & rs.Fields("Datemajgene").Value
            End If
            ' The label shows the patient being processed, and DoEvents lets the form repaint
            ' during a long scan.
            fcMain.Label1.Text = "mise à jour de la date de modification... Patient : " & VB6.Format(rs.Fields("Identifiant").Value, "######0")
            Application.DoEvents()
            rs.MoveNext()
        Loop
        rs.Close()
        db.Close()

    End Sub

    'Fonction "sécurisée" pour obtenir le contenu d'un champ de date Access
    Private Function DateZeroSiNull(ByVal entree) As Date
        ' The parameter is untyped, so .value is resolved at run time. The callers here pass DAO
        ' Field objects.
        If IsDBNull(entree.value) Then
            Return Date.FromOADate(0) 'l'entrée est nulle => retour d'une date par défaut (30/12/1899)
        Else
            Return CDate(entree.value)
        End If
    End Function
End Module
