' Moves a patient's medical summary between a clinical document, an Access-style DAO database and
' a one-page printout or PDF. getRsPatientIxranix finds the patient row. The integrerMetaDonnees
' subs fill that row's empty identity and contact fields. IntegrerVSM_IxraNix appends conditions,
' allergies, free-text notes and long-term treatments, and creerStructureDonneesVSM_IxraNix
' rebuilds the summary from those same tables. ImprimeVSMGeneric draws the summary from
' module-level state (pathoLoc, identPatientLoc, texteRGPDRtf, vsmfont, measurementGraphicsVSM),
' so imprimeVSMSpire and imprimeVSMPatient must set that state before any drawing. Option Compare
' Text makes every = between strings here ignore case.
Option Compare Text

Imports Teleservices.FsmLib
Imports DMPLibrary.Tools
Imports Spire.Pdf
Imports Spire.Pdf.Graphics
Imports System.Drawing
Imports Spire.Pdf.Fields

Public Module mVSM
    ''' <summary>
    ''' Summary drawn by ImprimeVSMGeneric. It is held at module level because the PrintPage handler
    ''' receives no summary argument, so both print entry points assign it before drawing starts.
    ''' </summary>
    Public pathoLoc As CDAReader.clPathologies
    ''' <summary>
    ''' Patient key that ImprimeVSMGeneric uses to fetch identity and INS data. It is also written
    ''' into the send log line.
    ''' </summary>
    Public identPatientLoc As Integer

    ''' <summary>
    ''' When True, identity lines put the first name before the birth name; otherwise the birth name
    ''' comes first.
    ''' </summary>
    Public PrenomPuisNom As Boolean = False
    ''' <summary>
    ''' Footer text. It has no initial value, and its .Length is read unguarded by every print path,
    ''' so it must be assigned before printing. The print entry points turn it from RTF into plain
    ''' text when it starts with "{\rtf1".
    ''' </summary>
    Public texteRGPDRtf As String

    ''' <summary>
    ''' Adds the birthplace code after the INS number, but only when the INS data carries one.
    ''' </summary>
    Public afficherCodeLieuDeNaissance As Boolean = True
    ''' <summary>
    ''' When False, the sex line is printed for every patient. When True, it is printed only for
    ''' patients under 18.
    ''' </summary>
    Public afficherMrMmeMlle As Boolean = False
    ''' <summary>
    ''' Gates the used-name line only through the used last name: a non-empty used first name prints
    ''' the line whatever this flag says.
    ''' </summary>
    Public afficherNomPrenomUtilises As Boolean = True
    ''' <summary>
    ''' Minors always get their birth date printed. Patients aged 18 or more get it only when this
    ''' is True.
    ''' </summary>
    Public afficherDateDeNaissanceAdultes As Boolean = False
    ''' <summary>
    ''' Prints the birth first names the INS gives under the card number.
    ''' </summary>
    Public afficherPrenomsDeNaissance As Boolean = False


    ''' <summary>
    ''' Looks up in two passes. The first pass keeps non-archived rows only; if it finds nothing,
    ''' the search is repeated with archived rows included, so an active record wins over an
    ''' archived one. The returned recordset can still be at EOF when neither pass matches, and the
    ''' caller owns it and must close it.
    ''' </summary>
    Public Function getRsPatientIxranix(ByRef cda As CDAReader.CDAFile, ByRef integ_bd As DAO.Database) As DAO.Recordset
        Dim myRs As DAO.Recordset
        myRs = integ_bd.OpenRecordset(getRequetePatientIxranix(cda, False))
        ' The empty first-pass recordset is closed before the second query replaces it.
        If myRs.EOF Then
            myRs.Close()
            myRs = integ_bd.OpenRecordset(getRequetePatientIxranix(cda, True))
        End If

        getRsPatientIxranix = myRs
    End Function

    ''' <summary>
    ''' Matches on the first name plus either birth name (nomjf against the document's nom) or
    ''' current name (nom against nomUtilise). Values are upper-cased and apostrophes doubled, so
    ''' D'ARC becomes D''ARC in the SQL literal. No wildcard is added, so whole names must match.
    ''' </summary>
    Private Function getRequetePatientIxranix(ByRef cda As CDAReader.CDAFile, okArchive As Boolean) As String
        Dim requete As String
        requete = "SELECT * FROM  patient WHERE (nomjf LIKE '" & cda.patient.nom.ToUpper.Replace("'", "''") & "' OR nom LIKE '" & cda.patient.nomUtilise.ToUpper.Replace("'", "''") & "') AND prenom LIKE '" & cda.patient.prenom.ToUpper.Replace("'", "''") & "'"
        ' The archive filter is added only on the first pass.
        If Not okArchive Then
            requete = requete & " AND archivage = 0"

        End If

        ' A birth date left at its default value drops the date filter, so only names decide the
        ' match.
        If cda.patient.dateNaissance = Nothing Then
            requete = requete & ";"
        Else
            ' Access date literals are read month first, and the invariant culture keeps the local
            ' format from changing that: 3 April 1980 becomes #04/03/1980#.
            requete = requete & " AND dnaiss = #" & cda.patient.dateNaissance.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#;"
        End If

        getRequetePatientIxranix = requete
    End Function

    ''' <summary>
    ''' Builds the summary from the database. Every list is created up front, so callers can use
    ''' .Count without null checks even when the patient has no data. The category numbers used here
    ''' (4, 5, 3, 6, 1) must stay the same as those written by IntegrerVSM_IxraNix.
    ''' </summary>
    Public Function creerStructureDonneesVSM_IxraNix(identPatient As Integer, mydb As DAO.Database, dbOptions As Object) As CDAReader.clPathologies
        Dim rsLoc As DAO.Recordset
        Dim rsPatient As DAO.Recordset
        Dim recrs As DAO.Recordset
        Dim unTraitement As CDAReader.clTraitementAuLongCours
        Dim unstr As String
        Dim tabante5() As String
        Dim tabantefa() As String
        Dim tabantetrans() As String
        Dim i As Integer

        Dim retourpath As New CDAReader.clPathologies

        retourpath.pointsDeVigilance = New List(Of String)
        retourpath.facteursDeRisqueModeDeVie = New List(Of String)
        retourpath.facteursDeRisqueProfessionnels = New List(Of String)

        retourpath.pathologies = New List(Of CDAReader.clUnePathologie)
        retourpath.traitementAuLongCours = New List(Of CDAReader.clTraitementAuLongCours)
        retourpath.allergies = New List(Of CDAReader.clUneAllergie)
        retourpath.antecedantsChirurgicaux = New List(Of CDAReader.clUnePathologie)
        retourpath.antecedantsFamiliaux = New List(Of CDAReader.clUnePathologie)
        retourpath.antecedantsMedicaux = New List(Of CDAReader.clUnePathologie)

        Dim unepath As CDAReader.clUnePathologie

        ' Category 4 rows become medical history. Each row's iddictionnaire is resolved in
        ' S_Dictionnaire for its code and label. A row with no dictionary entry is skipped, and an
        ' entry with an empty label is not added. One lookup recordset is opened and closed per
        ' row.
        rsLoc = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 4 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While rsLoc.EOF = False
            recrs = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & rsLoc.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If recrs.EOF = False Then
                unepath = New CDAReader.clUnePathologie
                unepath.codePatho = recrs.Fields("code").Value
                unepath.nomPatho = recrs.Fields("libelle").Value
                If unepath.nomPatho.Length > 0 Then
                    retourpath.antecedantsMedicaux.Add(unepath)
                End If
            End If
            recrs.Close()
            recrs = Nothing


            rsLoc.MoveNext()
        Loop

        rsLoc.Close()
        rsLoc = Nothing

        ' Category 5 rows become surgical history, resolved the same way.
        rsLoc = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 5 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While rsLoc.EOF = False
            recrs = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & rsLoc.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If recrs.EOF = False Then
                unepath = New CDAReader.clUnePathologie
                unepath.codePatho = recrs.Fields("code").Value
                unepath.nomPatho = recrs.Fields("libelle").Value
                If unepath.nomPatho.Length > 0 Then
                    retourpath.antecedantsChirurgicaux.Add(unepath)
                End If
            End If
            recrs.Close()
            recrs = Nothing


            rsLoc.MoveNext()
        Loop

        rsLoc.Close()
        rsLoc = Nothing

        ' Category 3 rows become allergies. The dictionary code goes into codeCis and the label
        ' into agent, and an empty agent is skipped.
        rsLoc = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 3 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While rsLoc.EOF = False
            recrs = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & rsLoc.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If recrs.EOF = False Then
                Dim uneallergie As New CDAReader.clUneAllergie
                uneallergie.codeCis = recrs.Fields("code").Value
                uneallergie.agent = recrs.Fields("libelle").Value
                If uneallergie.agent.Length > 0 Then
                    retourpath.allergies.Add(uneallergie)
                End If

            End If
            recrs.Close()
            recrs = Nothing


            rsLoc.MoveNext()
        Loop

        rsLoc.Close()
        rsLoc = Nothing

        ' Category 6 rows become family history.
        rsLoc = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 6 and idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While rsLoc.EOF = False
            recrs = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & rsLoc.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If recrs.EOF = False Then
                unepath = New CDAReader.clUnePathologie
                unepath.codePatho = recrs.Fields("code").Value
                unepath.nomPatho = recrs.Fields("libelle").Value
                If unepath.nomPatho.Length > 0 Then
                    retourpath.antecedantsFamiliaux.Add(unepath)
                End If

            End If
            recrs.Close()
            recrs = Nothing


            rsLoc.MoveNext()
        Loop

        rsLoc.Close()
        rsLoc = Nothing


        ' The patient row is read without an EOF check and stays open for the three free-text
        ' fields below. It is closed only after the treatments are read.
        rsPatient = mydb.OpenRecordset("Select * from patient where identifiant = " & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' ante5, antefa and antetrans hold free text, one item per line. IntegrerVSM_IxraNix
        ' writes them back joined with CRLF.
        unstr = fonctionsCommunes.Reduc(rsPatient.Fields("ante5").Value, 0)
        ' Any line feed left on an item is removed afterwards. A value joined as "A", CRLF, "B"
        ' therefore yields "A" and "B" whether the split cut at the carriage return alone or at
        ' the full pair.
        tabante5 = unstr.Split(vbNewLine)
        For i = 0 To tabante5.Length - 1
            tabante5(i) = Trim(tabante5(i))
            tabante5(i) = tabante5(i).Replace(vbLf, "")
            ' Blank lines, including one left by a trailing line break, produce no item.
            If tabante5(i).Length > 0 Then
                retourpath.pointsDeVigilance.Add(tabante5(i))
            End If

        Next


        ' Category 1 rows become current pathologies.
        rsLoc = mydb.OpenRecordset("Select * from S_DonneePatient where idcategorie = 1 And idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While rsLoc.EOF = False
            recrs = mydb.OpenRecordset("Select * from S_Dictionnaire where id = " & rsLoc.Fields("iddictionnaire").Value, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If recrs.EOF = False Then
                unepath = New CDAReader.clUnePathologie
                unepath.codePatho = recrs.Fields("code").Value
                unepath.nomPatho = recrs.Fields("libelle").Value
                If unepath.nomPatho.Length > 0 Then
                    retourpath.pathologies.Add(unepath)
                End If

            End If
            recrs.Close()
            recrs = Nothing


            rsLoc.MoveNext()
        Loop
        rsLoc.Close()
        rsLoc = Nothing


        ' antefa lines become lifestyle risk factors, split and cleaned the same way as ante5.
        unstr = fonctionsCommunes.Reduc(rsPatient.Fields("antefa").Value, 0)
        tabantefa = unstr.Split(vbNewLine)
        For i = 0 To tabantefa.Length - 1
            tabantefa(i) = Trim(tabantefa(i))
            tabantefa(i) = tabantefa(i).Replace(vbLf, "")
            If tabantefa(i).Length > 0 Then
                retourpath.facteursDeRisqueModeDeVie.Add(tabantefa(i))
            End If

        Next


        ' antetrans lines become occupational risk factors.
        unstr = fonctionsCommunes.Reduc(rsPatient.Fields("antetrans").Value, 0)
        tabantetrans = unstr.Split(vbNewLine)
        For i = 0 To tabantetrans.Length - 1
            tabantetrans(i) = Trim(tabantetrans(i))
            tabantetrans(i) = tabantetrans(i).Replace(vbLf, "")
            If tabantetrans(i).Length > 0 Then
                retourpath.facteursDeRisqueProfessionnels.Add(tabantetrans(i))
            End If
        Next

        ' Only prescription lines flagged tlc are read back as long-term treatments;
        ' IntegrerVSM_IxraNix sets that flag when it writes them.
        rsLoc = mydb.OpenRecordset("Select * from S_LigneOrdo where tlc = true And idPatient=" & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Do While rsLoc.EOF = False
            unTraitement = New CDAReader.clTraitementAuLongCours
            unTraitement.medicament = rsLoc.Fields("libelle").Value
            unTraitement.code = rsLoc.Fields("code").Value
            unTraitement.posologie = rsLoc.Fields("posologie").Value
            ' A start date that parses is normalised to yyyyMMdd; for example, a stored 15/03/2020
            ' becomes "20200315". Any other value, such as a document string that is not a date,
            ' is kept as it is.
            If IsDate(rsLoc.Fields("datedebut").Value) Then
                unTraitement.dateDebut = CDate(rsLoc.Fields("datedebut").Value).ToString("yyyyMMdd")
            Else
                unTraitement.dateDebut = rsLoc.Fields("datedebut").Value
            End If

            ' The end date is set only when it parses; otherwise it keeps its default.
            If IsDate(rsLoc.Fields("datefin").Value) Then
                unTraitement.dateFin = CDate(rsLoc.Fields("datefin").Value)
            End If

            unTraitement.period = zerosinull(rsLoc.Fields("duree"))
            ' The unit is always days, whatever unit the source used, because only the number is
            ' stored in duree.
            unTraitement.periodUnit = "J"

            unTraitement.quantite = zerosinull(rsLoc.Fields("nombreUP"))
            unTraitement.route = videsinull(rsLoc.Fields("presentation").Value)
            retourpath.traitementAuLongCours.Add(unTraitement)

            rsLoc.MoveNext()
        Loop

        rsLoc.Close()
        rsLoc = Nothing

        ' The patient recordset is closed last because its free-text reads are interleaved with
        ' the category queries.
        rsPatient.Close()
        rsPatient = Nothing

        creerStructureDonneesVSM_IxraNix = retourpath
    End Function

    ''' <summary>
    ''' Adds one S_DonneePatient row in the given category. The allergy code is zero-padded to 10
    ''' characters, so "1234" becomes "0000001234", and looked up in the dictionary. The caller
    ''' opens rs and keeps it open across calls, and each call commits its own row.
    ''' </summary>
    Public Sub ajoutAllergiebdd(it As CDAReader.clUneAllergie, categorie As Integer, identPatient As Integer, ByRef rs As DAO.Recordset, ByRef mydb As DAO.Database, dbOptions As Object)
        Dim rsLoctmp As DAO.Recordset

        ' The new row stays pending on rs while the dictionary is checked through a separate
        ' recordset; nothing is written until rs.Update.
        rs.AddNew()
        rs.Fields("idPatient").Value = identPatient
        rs.Fields("idcategorie").Value = categorie
        ' The last argument tells ouvrirDictionnaire whether the allergy came without a code.
        rsLoctmp = VSM.ouvrirDictionnaire(mydb, it.codeCis.PadLeft(10, "0"), it.agent, it.codeCis.Length = 0, dbOptions)
        ' A missing dictionary entry is created with the same padded code and label the lookup
        ' used, so the repeated lookup below finds it.
        If rsLoctmp.EOF Then
            rsLoctmp.AddNew()
            rsLoctmp.Fields("type").Value = "PATHOLOGIE"
            rsLoctmp.Fields("BdM").Value = "BCB"
            rsLoctmp.Fields("classification").Value = "AMM"
            rsLoctmp.Fields("code").Value = it.codeCis.PadLeft(10, "0")
            rsLoctmp.Fields("libelle").Value = it.agent
            rsLoctmp.Update(1, False)
        End If
        rsLoctmp.Close()
        ' Reopened so the id the database gave the new entry, or the existing entry's id, can be
        ' read into iddictionnaire.
        rsLoctmp = VSM.ouvrirDictionnaire(mydb, it.codeCis.PadLeft(10, "0"), it.agent, it.codeCis.Length = 0, dbOptions)

        rs.Fields("iddictionnaire").Value = rsLoctmp.Fields("id").Value
        rs.Fields("numero").Value = 1
        ' The date added is taken from the allergy's start date.
        rs.Fields("dateajout").Value = it.dateDebut
        rs.Fields("supprime").Value = 0
        rs.Fields("couleur").Value = 0

        rs.Update(1, False)
        rsLoctmp.Close()
    End Sub

    ''' <summary>
    ''' Same steps as ajoutAllergiebdd, for a pathology: the code comes from codePatho and the date
    ''' added from datePatho.
    ''' </summary>
    Public Sub ajoutPathologiebdd(it As CDAReader.clUnePathologie, categorie As Integer, identPatient As Integer, ByRef rs As DAO.Recordset, ByRef mydb As DAO.Database, dbOptions As Object)
        Dim rsLoctmp As DAO.Recordset

        rs.AddNew()
        rs.Fields("idPatient").Value = identPatient
        rs.Fields("idcategorie").Value = categorie
        ' The label is cut to its first 100 characters for both the lookup and the insert, so the
        ' second lookup matches the stored entry.
        rsLoctmp = VSM.ouvrirDictionnaire(mydb, it.codePatho.PadLeft(10, "0"), Left(it.nomPatho, 100), it.codePatho.Length = 0, dbOptions)
        If rsLoctmp.EOF Then
            rsLoctmp.AddNew()
            rsLoctmp.Fields("type").Value = "PATHOLOGIE"
            rsLoctmp.Fields("BdM").Value = "BCB"
            rsLoctmp.Fields("classification").Value = "AMM"
            rsLoctmp.Fields("code").Value = it.codePatho.PadLeft(10, "0")
            rsLoctmp.Fields("libelle").Value = Left(it.nomPatho, 100)
            rsLoctmp.Update(1, False)
        End If
        rsLoctmp.Close()
        rsLoctmp = VSM.ouvrirDictionnaire(mydb, it.codePatho.PadLeft(10, "0"), Left(it.nomPatho, 100), it.codePatho.Length = 0, dbOptions)

        rs.Fields("iddictionnaire").Value = rsLoctmp.Fields("id").Value
        rs.Fields("numero").Value = 1
        rs.Fields("dateajout").Value = it.datePatho
        rs.Fields("supprime").Value = 0
        rs.Fields("couleur").Value = 0

        rs.Update(1, False)
        rsLoctmp.Close()
    End Sub

    ''' <summary>
    ''' Returns True when the contact, with spaces removed, equals any of the ten phone fields with
    ''' spaces removed; for example, "01 23 45" matches a stored "012345". The fields include
    ''' telsup4 and telsup6, where emails are stored, so the same check catches repeated emails.
    ''' Option Compare Text makes the test ignore case.
    ''' </summary>
    Public Function contientContactIxranix(strContact As String, ByRef table_pat As DAO.Recordset) As Boolean
        strContact = strContact.Replace(" ", "")
        If videsinull(table_pat.Fields("tel")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telp")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup0")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup1")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup2")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup3")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup4")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup5")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup6")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("telsup7")).Replace(" ", "") = strContact Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same check as contientContactIxranix, but only tel_pers and tel_buro are compared.
    ''' </summary>
    Public Function contientContactTeltarex(strContact As String, ByRef table_pat As DAO.Recordset) As Boolean
        strContact = strContact.Replace(" ", "")
        If videsinull(table_pat.Fields("tel_pers")).Replace(" ", "") = strContact Then
            Return True
        End If
        If videsinull(table_pat.Fields("tel_buro")).Replace(" ", "") = strContact Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Fills only empty fields of the row the recordset is on, so the caller must position it
    ''' first. Edit opens the row once, and the single Update at the end commits every change
    ''' together.
    ''' </summary>
    Public Sub integrerMetaDonneesCDAPatient_IxraNix(ByRef testCDA As CDAReader.CDAFile, ByRef table_pat As DAO.Recordset)

        table_pat.Edit()
        If videsinull(table_pat.Fields("sexe")).Length = 0 Then
            ' "F" (or "f", as comparison ignores case) is stored as F. Anything else, including an
            ' empty value, is stored as H.
            table_pat.Fields("sexe").Value = IIf(testCDA.patient.sexe = "F", "F", "H")
        End If

        If videsinull(table_pat.Fields("secu")).Length = 0 Then 'donnee brute
            ' A 13-character NIR gets the result of accesAdr.getCleNir appended. Any other length
            ' is stored as received.
            Dim numSS As String = videsinothing(testCDA.nirPatient)
            If numSS.Length = 13 Then
                numSS = numSS & accesAdr.getCleNir(numSS)
            End If
            table_pat.Fields("secu").Value = numSS
        End If
        ' With no birth name yet, the document's birth name is stored; if the current name equals
        ' that birth name, the current name is replaced by the used name.
        If videsinull(table_pat.Fields("nomjf")).Length = 0 Then
            table_pat.Fields("nomjf").Value = testCDA.patient.nom
            If videsinull(table_pat.Fields("nom")) = testCDA.patient.nom Then
                table_pat.Fields("nom").Value = testCDA.patient.nomUtilise
            End If

        End If
        ' Runs even after the block above. When birth name and current name are equal: if they
        ' equal the document's birth name, nom takes the used name; otherwise nomjf takes the
        ' document's birth name. For example, nomjf "A", nom "A", document nom "A" and nomUtilise
        ' "B" leave nom "B".
        If videsinull(table_pat.Fields("nomjf")) = videsinull(table_pat.Fields("nom")) Then
            If videsinull(table_pat.Fields("nom")) = testCDA.patient.nom Then
                table_pat.Fields("nom").Value = testCDA.patient.nomUtilise
            Else
                table_pat.Fields("nomjf").Value = testCDA.patient.nom
            End If
        End If
        If videsinull(table_pat.Fields("adresse")).Length = 0 Then
            If Not testCDA.patient.adresse Is Nothing Then
                ' Address, postcode and city are filled together, and only when no address exists.
                ' Each line feed in the street becomes a line feed followed by CRLF.
                table_pat.Fields("adresse").Value = testCDA.patient.adresse.rue.Replace(vbLf, vbLf & vbCrLf)
                table_pat.Fields("cp").Value = testCDA.patient.adresse.cp
                table_pat.Fields("ville").Value = testCDA.patient.adresse.ville
            End If
        End If
        ' Each contact entry carries a mailto: or tel: prefix. String.Contains and Replace are
        ' case-sensitive, unaffected by Option Compare Text. An email goes to telsup4, then
        ' telsup6. A phone goes to the first empty slot of tel, telp, telsup0 and telsup1. When
        ' the slots are full, the entry is dropped.
        For Each telt In testCDA.patient.tel
            If telt.Contains("mailto:") Then
                telt = telt.Replace("mailto:", "")

                If Not contientContactIxranix(telt, table_pat) Then
                    If videsinull(table_pat.Fields("telsup4")).Length = 0 Then
                        table_pat.Fields("telsup4").Value = telt
                    ElseIf videsinull(table_pat.Fields("telsup6")).Length = 0 Then
                        table_pat.Fields("telsup6").Value = telt
                    End If
                End If
            Else
                If telt.Contains("tel:") Then
                    telt = telt.Replace("tel:", "")
                End If
                If Not contientContactIxranix(telt, table_pat) Then
                    ' Formatting happens after the duplicate test, so the test compares the raw
                    ' number with spaces removed.
                    telt = StringUtil.formatel(telt)
                    If videsinull(table_pat.Fields("tel")).Length = 0 Then
                        table_pat.Fields("tel").Value = telt
                    ElseIf videsinull(table_pat.Fields("telp")).Length = 0 Then
                        table_pat.Fields("telp").Value = telt
                    ElseIf videsinull(table_pat.Fields("telsup0")).Length = 0 Then
                        table_pat.Fields("telsup0").Value = telt
                    ElseIf videsinull(table_pat.Fields("telsup1")).Length = 0 Then
                        table_pat.Fields("telsup1").Value = telt
                    End If
                End If

            End If
        Next
        table_pat.Update(1, False)
    End Sub

    ''' <summary>
    ''' Same rules as integrerMetaDonneesCDAPatient_IxraNix, for the other schema.
    ''' </summary>
    Public Sub integrerMetaDonneesCDAPatient_Teltarex(ByRef testCDA As CDAReader.CDAFile, ByRef table_pat As DAO.Recordset)
        Dim numSS As String

        table_pat.Edit()
        If videsinull(table_pat.Fields("sexe")).Length = 0 Then
            ' Same rules on this schema: sex is coded "2" for F and "1" otherwise.
            table_pat.Fields("sexe").Value = IIf(testCDA.patient.sexe = "F", "2", "1")
        End If

        ' The NIR goes to num_ss with the same key rule for 13-character values.
        If videsinull(table_pat.Fields("num_ss")).Length = 0 Then 'donnee brute
            numSS = videsinothing(testCDA.nirPatient)
            If numSS.Length = 13 Then
                numSS = numSS & accesAdr.getCleNir(numSS)
            End If
            table_pat.Fields("num_ss").Value = numSS
        End If
        ' nom_fille plays the part of nomjf, with the same two-step name rules.
        If videsinull(table_pat.Fields("nom_fille")).Length = 0 Then
            table_pat.Fields("nom_fille").Value = testCDA.patient.nom
            If videsinull(table_pat.Fields("nom")) = testCDA.patient.nom Then
                table_pat.Fields("nom").Value = testCDA.patient.nomUtilise
            End If

        End If
        If videsinull(table_pat.Fields("nom_fille")) = videsinull(table_pat.Fields("nom")) Then
            If videsinull(table_pat.Fields("nom")) = testCDA.patient.nom Then
                table_pat.Fields("nom").Value = testCDA.patient.nomUtilise
            Else
                table_pat.Fields("nom_fille").Value = testCDA.patient.nom
            End If
        End If
        ' The street goes to adr_rue, with the same line-feed expansion.
        If videsinull(table_pat.Fields("adr_rue")).Length = 0 Then
            If Not testCDA.patient.adresse Is Nothing Then
                table_pat.Fields("adr_rue").Value = testCDA.patient.adresse.rue.Replace(vbLf, vbLf & vbCrLf)
                table_pat.Fields("cp").Value = testCDA.patient.adresse.cp
                table_pat.Fields("ville").Value = testCDA.patient.adresse.ville
            End If
        End If
        For Each telt In testCDA.patient.tel
            If telt.Contains("mailto:") Then
                telt = telt.Replace("mailto:", "")

                ' An email is stored only when mail is empty; no duplicate check is done for it.
                If videsinull(table_pat.Fields("mail")).Length = 0 Then
                    table_pat.Fields("mail").Value = telt
                End If

            Else
                If telt.Contains("tel:") Then
                    telt = telt.Replace("tel:", "")
                End If
                ' Phones go to tel_pers, then tel_buro, after the same duplicate test; extra
                ' numbers are dropped.
                If Not contientContactTeltarex(telt, table_pat) Then
                    telt = StringUtil.formatel(telt)
                    If videsinull(table_pat.Fields("tel_pers")).Length = 0 Then
                        table_pat.Fields("tel_pers").Value = telt
                    ElseIf videsinull(table_pat.Fields("tel_buro")).Length = 0 Then
                        table_pat.Fields("tel_buro").Value = telt

                    End If
                End If

            End If
        Next
        table_pat.Update(1, False)
    End Sub

    ''' <summary>
    ''' Always appends: each call inserts new condition, allergy and treatment rows without looking
    ''' for existing ones, so importing the same document twice duplicates them. The category
    ''' numbers must match those read by creerStructureDonneesVSM_IxraNix.
    ''' </summary>
    Public Sub IntegrerVSM_IxraNix(ByRef cda As CDAReader.CDAFile, identPatient As Integer, mydb As DAO.Database, dbOptions As Object)
        Dim rs_p_d As DAO.Recordset
        Dim rs As DAO.Recordset
        Dim unePathoLoc As CDAReader.clUnePathologie
        Dim unAllergieLoc As CDAReader.clUneAllergie
        Dim unLigneLoc As CDAReader.clTraitementAuLongCours
        Dim pdv As String
        Dim frmve As String
        Dim ft As String
        Dim rs_p_o As DAO.Recordset

        ' One recordset over the whole table receives every AddNew from the ajout calls below. It
        ' is closed only at the end of the sub.
        rs_p_d = mydb.OpenRecordset("Select * from S_DonneePatient")


        For Each unePathoLoc In cda.pathologies.antecedantsMedicaux
            ajoutPathologiebdd(unePathoLoc, 4, identPatient, rs_p_d, mydb, dbOptions)
        Next

        For Each unePathoLoc In cda.pathologies.antecedantsChirurgicaux
            ajoutPathologiebdd(unePathoLoc, 5, identPatient, rs_p_d, mydb, dbOptions)
        Next

        For Each unAllergieLoc In cda.pathologies.allergies
            ajoutAllergiebdd(unAllergieLoc, 3, identPatient, rs_p_d, mydb, dbOptions)
        Next

        For Each unePathoLoc In cda.pathologies.antecedantsFamiliaux
            ajoutPathologiebdd(unePathoLoc, 6, identPatient, rs_p_d, mydb, dbOptions)
        Next

        For Each unePathoLoc In cda.pathologies.pathologies
            ajoutPathologiebdd(unePathoLoc, 1, identPatient, rs_p_d, mydb, dbOptions)
        Next

        ' The patient row is edited once for the three free-text fields; a single Update commits
        ' them.
        rs = mydb.OpenRecordset("Select * from patient where identifiant = " & identPatient, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        rs.Edit()


        ' Items are joined with CRLF and the final two characters dropped; for example, ["A","B"]
        ' gives "A", CRLF, "B".
        pdv = ""
        For Each pdvdata In cda.pathologies.pointsDeVigilance
            pdv = pdv & pdvdata & vbCrLf
        Next
        If pdv.Length > 0 Then
            pdv = Left(pdv, pdv.Length - 2)
        End If

        ' New text is appended after any existing text with a CRLF between them, so earlier lines
        ' are kept. An empty list leaves the field untouched.
        If pdv.Length > 0 Then
            Dim pdvexistants As String = videsinull(rs.Fields("ante5"))
            If pdvexistants.Length > 0 Then
                pdvexistants = pdvexistants & vbCrLf
            End If
            rs.Fields("ante5").Value = pdvexistants & pdv
        End If


        ' Lifestyle risk factors go to antefa with the same join and append rules.
        frmve = ""
        For Each frmvedata In cda.pathologies.facteursDeRisqueModeDeVie
            frmve = frmve & frmvedata & vbCrLf
        Next
        If frmve.Length > 0 Then
            frmve = Left(frmve, frmve.Length - 2)
        End If
        If frmve.Length > 0 Then
            Dim frmveexistants As String = videsinull(rs.Fields("antefa"))
            If frmveexistants.Length > 0 Then
                frmveexistants = frmveexistants & vbCrLf
            End If
            rs.Fields("antefa").Value = frmveexistants & frmve
        End If

        ' Occupational risk factors go to antetrans with the same rules.
        ft = ""
        For Each ftdata In cda.pathologies.facteursDeRisqueProfessionnels
            ft = ft & ftdata & vbCrLf
        Next
        If ft.Length > 0 Then
            ft = Left(ft, ft.Length - 2)
        End If
        If ft.Length > 0 Then
            Dim ftexistant As String = videsinull(rs.Fields("antetrans"))
            If ftexistant.Length > 0 Then
                ftexistant = ftexistant & vbCrLf
            End If
            rs.Fields("antetrans").Value = ftexistant & ft
        End If

        rs.Update(1, False)
        rs.Close()
        rs = Nothing

        '*******************************************************Tlc

        rs_p_o = mydb.OpenRecordset("Select * from S_LigneOrdo", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)


        ' tlc = True is what makes creerStructureDonneesVSM_IxraNix read these lines back as
        ' long-term treatments. datedebut receives the string from the document as is.
        For Each unLigneLoc In cda.pathologies.traitementAuLongCours
            rs_p_o.AddNew()
            rs_p_o.Fields("tlc").Value = True
            rs_p_o.Fields("idPatient").Value = identPatient
            rs_p_o.Fields("libelle").Value = unLigneLoc.medicament
            rs_p_o.Fields("code").Value = unLigneLoc.code
            rs_p_o.Fields("posologie").Value = unLigneLoc.posologie
            rs_p_o.Fields("datedebut").Value = unLigneLoc.dateDebut
            rs_p_o.Fields("datefin").Value = unLigneLoc.dateFin
            ' Only the number is stored. Reading back always labels it in days, so a period given
            ' in another unit comes back labelled J.
            rs_p_o.Fields("duree").Value = unLigneLoc.period

            rs_p_o.Fields("nombreUP").Value = unLigneLoc.quantite
            rs_p_o.Fields("presentation").Value = unLigneLoc.route


            rs_p_o.Update(1, False)
        Next
        rs_p_o.Close()
        rs_p_o = Nothing

        ' Closed only after every ajoutPathologiebdd and ajoutAllergiebdd call has used it.
        rs_p_d.Close()
        rs_p_d = Nothing
    End Sub

    ''' <summary>
    ''' Draws the whole summary onto one page through clImpression, so the printer path
    ''' (clImpressionStandard) and the PDF path (clImpressionSpirePDF) share one layout. It reads
    ''' module state instead of parameters. Each call that finds INS data also appends a line to a
    ''' log file under the application's startup folder.
    ''' </summary>
    Public Sub ImprimeVSMGeneric(ByRef graphic As clImpression)
        Dim printerX As Integer

        Dim infosPatient As structures_publiques_cartevitale.donnpatass
        Dim espacementAvantTexteRgpd As Integer = 0
        printerX = 0
        Dim PageSize As SizeF = graphic.getTotalSize

        Static printerinst As New RtfPrinter()
        printerinst.printerY = ImprimanteUtil.printerY

        ' Identity comes from the patient base keyed by identPatientLoc, not from pathoLoc.
        infosPatient = Structures_publiques_services.teleservices_librairie.getInfosPatientBaseIdent(identPatientLoc)
        'Imprime l'entete
        If texteRGPDRtf.Length > 0 Then
            ' Footer height is measured with vsmfont at full page width on the shared measurement
            ' surface. That height later anchors the footer to the page bottom.
            espacementAvantTexteRgpd = measurementGraphicsVSM.MeasureString(texteRGPDRtf, vsmfont, PageSize.Width).Height
        End If
        ' A 50-high title band spans the full width, and a rule is drawn at y = 100 with 100 units
        ' of margin on each side.
        Dim rectangleDeTitre As New Rectangle(0, 0, PageSize.Width, 50)
        graphic.drawRectangle(rectangleDeTitre, Color.Blue, Color.LightBlue)
        graphic.drawLine(Color.Black, 100, 100, PageSize.Width - 100, 100)

        Dim titrevsm As Font
        titrevsm = New Drawing.Font("Arial", 25)
        Dim identifiant As Font
        identifiant = New Drawing.Font("Arial", 12)
        Dim font8 As Font
        font8 = New Drawing.Font("Arial", 8)
        Dim fontPDV As Font
        fontPDV = New Drawing.Font("Arial", 16, FontStyle.Bold)
        Dim fontPDVSS As Font
        fontPDVSS = New Drawing.Font("Arial", 14, FontStyle.Bold)
        Dim BrushNoir As clBrush
        BrushNoir = graphic.createBrush(Color.Black)
        Dim BrushBleu As clBrush
        BrushBleu = graphic.createBrush(Color.Blue)
        graphic.drawString("SYNTHÈSE MÉDICALE", titrevsm, BrushBleu, New RectangleF(100, 60, PageSize.Width - 100, 40))

        Dim textident As String = ""
        Dim textpremiereligne As String = ""
        ' Sex "F" gives Madame; any other value, including an empty one, gives Monsieur.
        If infosPatient.sexe = "F" Then
            textident = "Madame "
        Else
            textident = "Monsieur "
        End If
        If PrenomPuisNom Then
            textpremiereligne = "1er Prénom : " & infosPatient.prenom & " ,Nom Nais.: " & infosPatient.nom
        Else
            textpremiereligne = "Nom Nais.: " & infosPatient.nom & " ,1er Prénom : " & infosPatient.prenom
        End If

        graphic.drawString(textident & textpremiereligne, identifiant, BrushNoir, New RectangleF(100, 100, PageSize.Width - 100, 20))
        ' Vertical cursor for the identity block. Each line below moves it down by 20.
        Dim PositionActuelle As Integer = 120

        'imprimer nom et prénom Utilisés
        If infosPatient.prenomUtilise.Length > 0 Or (infosPatient.nomUtilise.Length > 0 And afficherNomPrenomUtilises = True) Then
            Dim nom_prenom_utilises As String
            nom_prenom_utilises = ""
            Dim prenomEcrire As String = infosPatient.prenomUtilise
            If prenomEcrire.Length = 0 Then prenomEcrire = infosPatient.prenom
            Dim nomEcrire As String = infosPatient.nomUtilise
            If nomEcrire.Length = 0 Then nomEcrire = infosPatient.nom
            If PrenomPuisNom Then
                nom_prenom_utilises = "Prénom util.: " & prenomEcrire & " ,Nom util.:" & nomEcrire
            Else
                nom_prenom_utilises = "Nom util.:" & nomEcrire & " ,Prénom util.:" & prenomEcrire
            End If
            graphic.drawString(textident & nom_prenom_utilises, identifiant, BrushNoir, New RectangleF(100, PositionActuelle, PageSize.Width - 100, 20))
            PositionActuelle += 20
        End If

        'afficher date de naissance et sexe

        Dim textDateDeNaissance As String = ""
        ' DateDiff with DateInterval.Year counts calendar-year boundaries, not birthdays, so one
        ' year is taken off while this year's birthday is still to come.
        Dim age As Integer = DateDiff(DateInterval.Year, CDate(infosPatient.datenais), Date.Now)
        ' For a patient born 10 Dec 2006 and printed on 1 Mar 2024, DateDiff gives 18. The 2024
        ' birthday is still ahead, so age becomes 17.
        If CDate(infosPatient.datenais).AddYears(age) > Date.Today Then age -= 1
        If age < 18 Then
            textDateDeNaissance = "Né(e) le " & infosPatient.datenais
        Else
            If afficherDateDeNaissanceAdultes Then
                textDateDeNaissance = "Né(e) le " & infosPatient.datenais
            End If
        End If

        ' Sex is added for minors always, and for adults only when afficherMrMmeMlle is False,
        ' after a space when a birth date precedes it. The line is drawn and the cursor moves even
        ' when the text is empty.
        If age < 18 Or Not afficherMrMmeMlle Then
            If textDateDeNaissance <> "" Then textDateDeNaissance = textDateDeNaissance & " "
            If infosPatient.sexe = "F" Then
                textDateDeNaissance = textDateDeNaissance & "Sexe: Féminin"
            Else
                textDateDeNaissance = textDateDeNaissance & "Sexe: Masculin"
            End If
        End If

        graphic.drawString(textDateDeNaissance, identifiant, BrushNoir, New RectangleF(100, PositionActuelle, PageSize.Width - 100, 20))
        PositionActuelle += 20

        'imprimer la carte
        Dim infosins As Structures_publiques_services.INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(identPatientLoc)
        ' Without INS history, the stored immatriculation number is printed. Otherwise the first
        ' history entry is used: its number and key are printed together, labelled NIR when its
        ' OID equals oidNIR_Prod and NIA otherwise.
        If infosins.ins_histo.Count = 0 Then
            graphic.drawString("N° SS : " & infosPatient.numeroimm, identifiant, BrushNoir, New RectangleF(100, PositionActuelle, PageSize.Width - 100, 20))
        Else
            Dim textNIR_NIA As String
            textNIR_NIA = ""
            If infosins.ins_histo.Item(0).OID = DMPLibrary.ServicesDMP.BaseService.oidNIR_Prod Then
                textNIR_NIA = "NIR"
            Else
                textNIR_NIA = "NIA"
            End If
            Dim textLieuNaissance As String
            textLieuNaissance = ""
            If videsinull(infosins.LieuNaissance).Length > 0 And afficherCodeLieuDeNaissance Then
                textLieuNaissance = ", INSEE.Nais. : " & infosins.LieuNaissance
            End If
            graphic.drawString("Matricule INS : " & infosins.ins_histo.Item(0).num_identifiant & infosins.ins_histo.Item(0).cle & " (" & textNIR_NIA & ")" & textLieuNaissance, identifiant, BrushNoir, New RectangleF(100, PositionActuelle, PageSize.Width - 100, 20))
        End If
        ' The cursor advances 20 in both branches.
        PositionActuelle += 20
        If afficherPrenomsDeNaissance AndAlso infosins IsNot Nothing AndAlso videsinothing(infosins.prenoms).Length > 0 Then
            graphic.drawString("Prénoms de naissance : " & infosins.prenoms, identifiant, BrushNoir, New RectangleF(100, PositionActuelle, PageSize.Width - 100, 20))
            PositionActuelle += 20
        End If

        'Datamatrix INS et journal d'envoi
        If Not infosins Is Nothing Then
            Dim texteDeJournalDateHeure As String

            Dim qrCodeFisi As String = INSservice.creerQrCodeINS(infosins, CDate(infosPatient.datenais))
            Dim positionXmatricule As Integer
            positionXmatricule = PageSize.Width - 125
            Dim imageD As Image
            imageD = accesINS.RenderDataMatrix(qrCodeFisi, positionXmatricule, 110, 15)
            If Not imageD Is Nothing Then
                graphic.drawImage(imageD, positionXmatricule, 110, 80, 80)
            End If
            Dim drawFormat As New StringFormat()
            drawFormat.FormatFlags = StringFormatFlags.DirectionVertical
            graphic.drawStringFormat("INS non signée", font8, BrushNoir, positionXmatricule + 82, 110, drawFormat)


            ' Each print or PDF export with INS data appends one line to TLSI/FisiINS_HISTO.log.
            ' The line holds the time, recipient, document type, practitioner id, the patient's
            ' INS names and local id. The folder is created when missing.
            texteDeJournalDateHeure = DateTime.Now.ToString & " - " & "Envoi Document" & ", destinataire : " & Structures_publiques_services.destinataireDocument & ", type doc : " & Structures_publiques_services.typeDocument & ", PRATICIEN : " & ServiceCommon.id_National & " - PATIENT : " & infosins.nom_naissance & " " & infosins.prenoms & " - ID : " & identPatientLoc & vbCrLf
            If Not System.IO.Directory.Exists(Application.StartupPath & "/TLSI/") Then
                System.IO.Directory.CreateDirectory(Application.StartupPath & "/TLSI/")
            End If
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "/TLSI/FisiINS_HISTO.log", texteDeJournalDateHeure, True)
        End If

        'Ecrire la synthese 
        printerX = 190 + PositionActuelle - 140
        ' printerX is the vertical cursor for the body, starting 50 below the identity cursor.
        ' With no optional identity lines, PositionActuelle is 120 + 20 + 20 = 160, so the body
        ' starts at 210, just under the data matrix, which ends at 190.
        graphic.drawString("Pathologies en cours, antécédents, allergies et facteurs de risques", fontPDV, BrushBleu, New RectangleF(50, printerX, PageSize.Width - 100, 30))
        printerX = printerX + 30

        graphic.drawString("Pathologies en cours, antécédents et allergies", fontPDVSS, BrushBleu, New RectangleF(65, printerX, PageSize.Width - 100, 25))
        printerX = printerX + 25

        ' Section headers take 25 units and items 12. An empty list skips its header entirely, but
        ' "Facteurs de risques" is always printed.
        If pathoLoc.pathologies.Count > 0 Then
            graphic.drawString("Pathologies en cours", fontPDVSS, BrushBleu, New RectangleF(80, printerX, PageSize.Width - 100, 25))
            printerX = printerX + 25
            For Each unePatho In pathoLoc.pathologies
                graphic.drawString(unePatho.datePatho & " : " & unePatho.nomPatho, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next

        End If

        If pathoLoc.antecedantsMedicaux.Count > 0 Then

            graphic.drawString("antecedants Medicaux", fontPDVSS, BrushBleu, New RectangleF(80, printerX, PageSize.Width - 100, 25))
            printerX = printerX + 25
            For Each unePatho In pathoLoc.antecedantsMedicaux
                graphic.drawString(unePatho.datePatho & " : " & unePatho.nomPatho, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If

        If pathoLoc.antecedantsChirurgicaux.Count > 0 Then

            graphic.drawString("antecedants Chirurgicaux", fontPDVSS, BrushBleu, New RectangleF(80, printerX, PageSize.Width - 100, 25))
            printerX = printerX + 25
            For Each unePatho In pathoLoc.antecedantsChirurgicaux
                graphic.drawString(unePatho.datePatho & " : " & unePatho.nomPatho, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If

        If pathoLoc.allergies.Count > 0 Then
            graphic.drawString("allergies", fontPDVSS, BrushBleu, New RectangleF(80, printerX, PageSize.Width - 100, 25))
            printerX = printerX + 25
            For Each uneallergie In pathoLoc.allergies
                ' Allergy lines are prefixed with the start date instead of a condition date.
                graphic.drawString(uneallergie.dateDebut & " : " & uneallergie.agent, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If
        graphic.drawString("Facteurs de risques", fontPDV, BrushBleu, New RectangleF(65, printerX, PageSize.Width - 100, 25))
        printerX = printerX + 25

        If pathoLoc.facteursDeRisqueModeDeVie.Count > 0 Then
            graphic.drawString("facteurs De Risque Mode De Vie", fontPDVSS, BrushBleu, New RectangleF(80, printerX, PageSize.Width - 100, 25))
            printerX = printerX + 25
            For Each unstr As String In pathoLoc.facteursDeRisqueModeDeVie
                graphic.drawString(unstr, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If

        If pathoLoc.facteursDeRisqueProfessionnels.Count > 0 Then
            graphic.drawString("facteurs De Risque Professionnels", fontPDVSS, BrushBleu, New RectangleF(80, printerX, PageSize.Width - 100, 25))
            printerX = printerX + 25
            For Each unstr As String In pathoLoc.facteursDeRisqueProfessionnels
                graphic.drawString(unstr, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If

        If pathoLoc.antecedantsFamiliaux.Count > 0 Then
            graphic.drawString("antecedants Familiaux", fontPDVSS, BrushBleu, New RectangleF(80, printerX, PageSize.Width - 100, 25))
            printerX = printerX + 25
            For Each unePatho In pathoLoc.antecedantsFamiliaux
                graphic.drawString(unePatho.datePatho & " : " & unePatho.nomPatho, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If
        If pathoLoc.pointsDeVigilance.Count > 0 Then
            ' Vigilance points and long-term treatments get top-level headers, 30 high at x = 50.
            graphic.drawString("points De Vigilance", fontPDV, BrushBleu, New RectangleF(50, printerX, PageSize.Width - 100, 30))
            printerX = printerX + 30
            For Each leptsDeVigilance As String In pathoLoc.pointsDeVigilance
                graphic.drawString(leptsDeVigilance, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If

        If pathoLoc.traitementAuLongCours.Count > 0 Then
            graphic.drawString("traitement Au Long Cours", fontPDV, BrushBleu, New RectangleF(50, printerX, PageSize.Width - 100, 30))
            printerX = printerX + 30
            For Each lTraitementCours As CDAReader.clTraitementAuLongCours In pathoLoc.traitementAuLongCours
                ' When the summary comes from creerStructureDonneesVSM_IxraNix, a parseable start
                ' date appears here as yyyyMMdd.
                graphic.drawString(lTraitementCours.dateDebut & " : " & lTraitementCours.medicament, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, 12))
                printerX = printerX + 12
            Next
        End If


        'imprime RGPD
        If texteRGPDRtf.Length > 0 Then
            ' The footer's bottom is anchored to the page bottom: on the 1100-high PDF page with a
            ' measured height of 60, it starts at y = 1040.
            printerX = PageSize.Height - espacementAvantTexteRgpd
            graphic.drawString(texteRGPDRtf, font8, BrushNoir, New RectangleF(90, printerX, PageSize.Width - 100, espacementAvantTexteRgpd))
        End If
    End Sub

    ''' <summary>
    ''' PrintPage handler. It wraps the event args so the shared layout draws on the printer page.
    ''' HasMorePages is never set, so one page is printed.
    ''' </summary>
    Private Sub ImprimeVSMLoc(pd As Object, ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim graphic As New clImpressionStandard
        graphic.ev = ev
        ImprimeVSMGeneric(graphic)
    End Sub

    ''' <summary>
    ''' Prepares module state, draws the summary on one margin-free 850×1100 page, then converts the
    ''' saved PDF to PDF/A-1a at cheminPdf. Font, footer text and measurement surface are set before
    ''' ImprimeVSMGeneric runs because it measures the footer at its start.
    ''' </summary>
    Public Sub imprimeVSMSpire(ByRef patho As CDAReader.clPathologies, numPatient As Integer, cheminPdf As String)
        If vsmfont Is Nothing Then
            vsmfont = New System.Drawing.Font("ARIAL", 10)
        End If

        If texteRGPDRtf.Length > 0 Then
            ' The converted text is stored back in the module field, so later calls see plain text
            ' and skip conversion.
            If Mid(texteRGPDRtf, 1, 6) = "{\rtf1" Then
                texteRGPDRtf = RtfPrinter.rtfTexteToTexte(texteRGPDRtf)
            End If
        End If


        Try
            ' Both print entry points reuse this field, so the previous surface is disposed before
            ' it is replaced.
            If measurementGraphicsVSM IsNot Nothing Then measurementGraphicsVSM.Dispose()
            measurementGraphicsVSM = (New Printing.PrinterSettings).CreateMeasurementGraphics()
        Catch ex As NotImplementedException
            ' Mono gives no printer measurement surface: an image's stands in.
            measurementGraphicsVSM = System.Drawing.Graphics.FromImage(New System.Drawing.Bitmap(1, 1))
        End Try
        pathoLoc = patho
        identPatientLoc = numPatient
        Dim myDoc As New PdfNewDocument
        myDoc.Conformance = PdfConformanceLevel.Pdf_A1A
        myDoc.PageSettings.SetMargins(0)
        myDoc.PageSettings.Size = New SizeF(850, 1100)
        Dim pdfSec = myDoc.Sections.Add()
        Dim page As PdfPageBase = pdfSec.Pages.Add()


        Dim imprimathoPdf As New clImpressionSpirePDF
        imprimathoPdf.page = page
        ImprimeVSMGeneric(imprimathoPdf)

        ' Save returns streams. The first one feeds the PDF/A converter, and all of them are
        ' disposed once the file is written.
        Dim str As IO.Stream() = myDoc.Save(FileFormat.PDF)

        'écriture du protocole pdfa1
        Dim pdf As Spire.Pdf.Conversion.PdfStandardsConverter = New Spire.Pdf.Conversion.PdfStandardsConverter(str(0))
        pdf.ToPdfA1A(cheminPdf)
        ' Disposed only when the converter implements IDisposable; the TryCast keeps this from
        ' failing when it does not.
        Dim pdfDisposable As IDisposable = TryCast(CObj(pdf), IDisposable)
        If pdfDisposable IsNot Nothing Then pdfDisposable.Dispose()
        For Each s As IO.Stream In str
            s.Dispose()
        Next
        myDoc.Close()
    End Sub

    ''' <summary>
    ''' Sets the same module state as imprimeVSMSpire, then prints through the given PrintDocument.
    ''' ImprimeVSMLoc draws the page from that state.
    ''' </summary>
    Public Sub imprimeVSMPatient(ByRef PrintDocumentVSM As System.Drawing.Printing.PrintDocument, ByRef patho As CDAReader.clPathologies, numPatient As Integer)
        pathoLoc = patho
        identPatientLoc = numPatient

        Try
            If measurementGraphicsVSM IsNot Nothing Then measurementGraphicsVSM.Dispose()
            measurementGraphicsVSM = PrintDocumentVSM.PrinterSettings.CreateMeasurementGraphics()
        Catch ex As NotImplementedException
            ' Mono gives no printer measurement surface: an image's stands in.
            measurementGraphicsVSM = System.Drawing.Graphics.FromImage(New System.Drawing.Bitmap(1, 1))
        End Try


        If vsmfont Is Nothing Then
            vsmfont = New System.Drawing.Font("ARIAL", 10)
        End If

        If texteRGPDRtf.Length > 0 Then
            If Mid(texteRGPDRtf, 1, 6) = "{\rtf1" Then
                texteRGPDRtf = RtfPrinter.rtfTexteToTexte(texteRGPDRtf)
            End If
        End If


        AddHandler PrintDocumentVSM.PrintPage, AddressOf ImprimeVSMLoc

        ' Print raises PrintPage, which runs ImprimeVSMLoc and then ImprimeVSMGeneric with the
        ' state set above.
        PrintDocumentVSM.Print()


    End Sub

    ''' <summary>
    ''' Created as Arial 10 by either print entry point when still Nothing. It is used only to
    ''' measure the footer height.
    ''' </summary>
    Public vsmfont As Font
    ''' <summary>
    ''' Shared measuring surface. Each print call replaces it and disposes the previous one.
    ''' </summary>
    Public measurementGraphicsVSM As Graphics


End Module
