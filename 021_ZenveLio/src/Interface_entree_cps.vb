' Gives the user interface one module of public functions for the practitioner card and its stored
' data. These functions read and write the praticien, remplacant, prescripteur and specialites
' tables through the shared DAO database bdd, list sent batches from base_envoi and list stored
' invoices. They also load a card's practice situation into module-wide state (situec, typps,
' nomcps, cpspresente) and keep settings in the INI files tcecini and fisisv32ini. Many methods
' share the global sqlstr and the recordset vbcartecps.rs, so calling one can replace or move the
' recordset another relies on. Index-based methods turn a list position into an idps through
' listeIdentifiantsPraticiens, which must be filled in the same order the caller used. Option
' Compare Text makes every string = and Select Case comparison below case-insensitive.
Option Compare Text

Imports DAO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports TLSi_AssertionLibrary2
Imports Teleservices
Imports Teleservices.structures_publiques_cps
Imports ZenveLio.Interface_entree_config
Imports System.ServiceModel


Namespace ZenveLio
''' <summary>
''' The module holds no state of its own. Every method works on globals declared elsewhere (bdd,
''' base_envoi, sqlstr, situec, situcps, vbcartecps and the identifier lists), so the order in which
''' callers invoke these methods matters.
''' </summary>
Public Module Interface_entree_cps

#Region "Liste des structures de l'API"

#Region "CPS Praticiens"
    ''' <summary>
    ''' One praticien row copied by value. getPraticiens fills all four fields straight from the
    ''' columns, with no trimming or null handling.
    ''' </summary>
    Public Structure Praticien
        Public Nom As String
        Public Prenom As String
        Public NoIdFac As String
        Public Idps As String
    End Structure

    ''' <summary>
    ''' Récupère la liste des praticiens présents dans les CPS conservées en mémoire dans la base de données
    ''' </summary>
    Public Function getPraticiens() As List(Of Praticien)
        ' Sorting by surname and then first name gives the caller an alphabetical list. The list
        ' positions are not tied to listeIdentifiantsPraticiens, so they must not be passed to the
        ' index-based methods.
        Dim sql As String = "SELECT nomps, prenomps, idps, noidentfac " _
                            & " From praticien ORDER BY nomps, prenomps;"
        Dim rs As Recordset
        Dim listePraticiens As New List(Of Praticien)
        Dim unPraticien As Praticien
        ' An empty recordset starts with EOF already true, so the loop below simply runs zero
        ' times and an empty list is returned.
        rs = bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        Do While Not rs.EOF

            unPraticien = New Praticien()

            ' The values go straight into String fields with no videsinull wrapper. A DBNull in
            ' any of these four columns cannot be converted to String and raises an exception
            ' during the loop.
            unPraticien.Nom = rs.Fields("nomps").Value
            unPraticien.Prenom = rs.Fields("prenomps").Value
            unPraticien.NoIdFac = rs.Fields("noidentfac").Value
            unPraticien.Idps = rs.Fields("idps").Value

            listePraticiens.Add(unPraticien)
            rs.MoveNext()
        Loop

        ' The list holds copied values, so the recordset can be closed before returning.
        rs.Close()
        rs = Nothing
        Return listePraticiens

    End Function
#End Region

#End Region

#Region "CPS PRATICIENS"

    ''' <summary>
    ''' Retourne le type de professionnel de santé associé au numéro de spécialité
    ''' </summary>
    ''' <param name="specia">Numéro de spécialité</param>
    ''' <returns>Type du professionnel de santé associé au numéro de spécialité</returns>
    Function dettypps(specia As Short) As String

        If IsNumeric(specia) = True Then
            ' Maps a specialty number to a one-letter practitioner type. 50 gives "H", 24 to 29
            ' give "A", 38 to 40 give "B", and everything else gives "R", including 0. Callers
            ' pass the card field, for example "26", which is converted to 26 and gives "A", while
            ' "41" gives "R". getTypeCpsActuelle and verifZoneTarifaire_CS both branch on these
            ' letters.
            Select Case specia
                Case 50
                    Return "H"
                Case 24 To 29
                    Return "A"
                Case 38 To 40
                    Return "B"
                Case Else
                    Return "R"
            End Select

        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Change la situation d'exercice de la CPS présente dans TransCAM en utilisant la situation passée en paramètre.
    ''' </summary>
    ''' <param name="wsituec">La nouvelle situation d'exercice</param>
    ''' <param name="fse_valide">Réinitialisée à la valeur vraie avant de vérifier la situation d'exercice et mis à Faux 
    ''' en sortie si la situation est une erreur</param>
    ''' <param name="nouveau_praticien">Mis à vrai si la cps est reconnue comme étant un nouveau praticien, à Faux sinon</param>
    ''' <returns>Vrai si la situation d'exercice a pu être chargée avec succès, faux sinon</returns>
    Public Function chargerSituationCps(wsituec As Short, ByRef fse_valide As Boolean, ByRef nouveau_praticien As Boolean) As Boolean

        Dim wi As Short, erretlv As Short
        Dim nom_section, entree_section As String

        ' fse_valide is reset first so a False left by an earlier call does not carry over. Only
        ' the two card-rejection branches below set it back to False. The disabled-situation exit
        ' and the invalid-specialty exit return False and leave it True.
        fse_valide = True

        ' The key is the situation's billing identifier followed by "desactivee". For example,
        ' identifier 12345678 gives the key "12345678desactivee" in section general.
        ' maj_praticien_complete writes this same key pattern to lock or unlock a practitioner.
        nom_section = "general"
        entree_section = situcps(wsituec).Fields(CPS_IDENT_FACTURATION) & "desactivee"
        ' The default of 0 means a missing key counts as enabled. Only a stored 1 blocks the
        ' situation, and that exit happens before any global state is touched.
        If GetPrivateProfileint(nom_section, entree_section, 0, tcecini) = 1 Then
            rep = MsgBox("Cette situation est désactivée sur ce poste" & vbCrLf & "Utilisez une autre situation d'exercice")
            Return False
        End If

        ' Specialty "99" is checked with cpsremplacantouCS, and a negative result rejects the
        ' card. Any other specialty is rejected when modecentredesante is on. So in that mode only
        ' a "99" situation can get past this block. Both rejections clear identtableprat, call
        ' enleve_cps and mark fse_valide False; the first also resets situec to 0.
        If situcps(wsituec).Fields(CPS_CODE_SPECIALITE) = "99" Then
            If cpsremplacantouCS(wsituec) < 0 Then
                MsgBox("Cette situation ne peut être utilisée actuellement")
                identtableprat = 0
                situec = 0
                enleve_cps()
                fse_valide = False
                Return False
            End If
        Else
            ' Il faut vérifier que c'est bien une carte centre de santé, autrement, supprimer les mises à jour prises en compte sur la carte
            If modecentredesante = True Then
                ' identtableprat is cleared before the message box and before enleve_cps. The
                ' later loading steps therefore never run with a previous practitioner still
                ' selected.
                identtableprat = 0
                MsgBox("Mode CENTRE de SANTE : TransCAM n'accepte que les cartes centre de santé dans ce mode")
                enleve_cps()
                fse_valide = False
                Return False
            End If
        End If

        ' Val turns the specialty text into a number for verifspecialitevalide. A refusal returns
        ' before situec changes, so the previously loaded situation stays in effect.
        If (verifspecialitevalide(Val(situcps(wsituec).Fields(CPS_CODE_SPECIALITE))) = False) Then
            Return False
        End If
        ' From here on the situation is committed. situec must be set before the calls below,
        ' because they read situcps(situec).
        situec = wsituec
        cpspresente = -1

        ' Processes pending window messages a hundred times before the heavier loading starts.
        For wi = 1 To 100
            Application.DoEvents()
        Next

        ' nomcps comes from card block 1, and typps is worked out from the newly selected
        ' situation's specialty code with dettypps.
        nomcps = bloc1cps.Fields(CPS_NOM)
        typps = dettypps(situcps(situec).Fields(CPS_CODE_SPECIALITE))
        ' Loads the night and holiday fees and the specialty label before
        ' interface_librairie.chdonfds runs.
        chargementprestanuitferie()
        detlibspe()

        interface_librairie.chdonfds()

        ' cpspresente is False only while enregcps runs and is set back to -1 right after.
        ' enregcps is also what sets the caller's nouveau_praticien flag.
        cpspresente = False
        enregcps(situec, nouveau_praticien)
        cpspresente = -1

        ' The practitioner's fund, options and specialty-based mutual insurers are loaded only
        ' after enregcps has recorded the card.
        chargementcaissepraticien()
        ChargementOptionsPraticien()
        chargermutuellesspecialite()

        ' initparfds is the last step. True is returned only when every step above has been
        ' reached.
        initparfds()
        Return True
    End Function

    ''' <summary>
    ''' Passes the identifier through to donnps.controlecle. verificationIdentPrescripteur treats a
    ''' negative result as a bad check key.
    ''' </summary>
    Public Function controlecle(ByRef idpr As Object) As Object
        Return donnps.controlecle(idpr)
    End Function

    ''' <summary>
    ''' Indique si le PS est sous convention avec dépassement autorisé ou non.
    ''' </summary>
    Public Function ps_concerne_parcours() As Boolean
        ' Returns the module flag psconcerneparcours as it currently is; nothing is recomputed
        ' here.
        Return psconcerneparcours
    End Function

    ''' <summary>
    ''' Retourne le libellé de la spécialité du praticien pris en charge dans TransCAM
    ''' </summary>
    ''' <returns>Libellé de la spécialité du praticien</returns>
    Public Function libelle_specialite() As String
        ' Returns the current libspe value. It reflects the situation loaded most recently by
        ' chargerSituationCps or chargeCPSManuelle.
        Return libspe
    End Function

    ''' <summary>
    ''' Retourne vrai si l'identifiant prescripteur est valide ou faux sinon.
    ''' </summary>
    ''' <param name="cleInvalide">Mis à jour en sortie de la fonction, vrai si c'est la clé qui est invalide, faux sinon</param>
    ''' <param name="identPrescripteur">Identifiant prescripteur au format ADELI ( uniquement le numéro, sans le type. ex : "751901234")</param>
    ''' <returns>Vrai si l'identifiant prescripteur est valide, faux sinon</returns>
    Public Function verificationIdentPrescripteur(ByRef cleInvalide As Boolean, Optional identPrescripteur As String = "Nothing") As Boolean

        ' The literal "Nothing" is the marker for an omitted argument, and Option Compare Text
        ' makes the test case-insensitive. When it matches, the prescriber identifier of the
        ' current invoice (facfse) is checked instead.
        If identPrescripteur = "Nothing" Then
            identPrescripteur = facfse.ident.idprescripteur
        End If

        ' The key check runs first and is the only path that sets cleInvalide. The method never
        ' resets it to False, so callers must initialise it. A failure in controlepres returns
        ' False with cleInvalide left as the caller set it.
        If controlecle(identPrescripteur) < 0 Then
            cleInvalide = True
            Return False
        End If

        If donnps.controlepres(identPrescripteur) < 0 Then
            Return False
        End If

        Return True
    End Function
#Region "Remplacant"
    ''' <summary>
    ''' Indique si le 1er remplaçant est présent dans la base de données ou non
    ''' </summary>
    ''' <param name="noIdentFactCle">Numéro d'identification de la facturation du 1er remplaçant (10 caractères)</param>
    Public Function remplacantDansBase(noIdentFactCle As String) As Boolean

        Dim rs As Recordset
        ' Only identremplacant is compared, not the situation, and apostrophes are doubled so the
        ' value stays inside the SQL literal. Any matching row returns True.
        rs = accesbd32.bdd.OpenRecordset("select * from remplacant where identremplacant='" & Replace(noIdentFactCle, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' A recordset is empty only when EOF and BOF are both true. The empty Then branch falls
        ' through to the False return.
        If rs.EOF And rs.BOF Then
        Else
            rs.Close()
            rs = Nothing
            Return True
        End If

        rs.Close()
        rs = Nothing
        Return False
    End Function

    ''' <summary>
    ''' Ajoute le 1er remplaçant dans la base de données associé à un praticien remplacé.
    ''' La fonction retourne vrai ou faux selon le succès de l'ajout
    ''' </summary>
    ''' <param name="indexPraticien">Index du praticien associé dans la base de données</param>
    ''' <param name="identRemplace">Identifiant praticien remplacé (11 caractères)</param>
    ''' <param name="identRemplacant">Identifiant praticien remplaçant (11 caractères)</param>
    ''' <param name="situationRemplacant">Situation praticien remplaçant ( 1 caractère )</param>
    Public Function ajouterRemplacant(indexPraticien As Integer, identRemplace As String, identRemplacant As String, situationRemplacant As String) As Boolean
        Dim rs As Recordset

        ' Looks for the exact combination of substitute identifier, substitute situation, replaced
        ' identifier and the current situation situec. situationRemplacant goes in unquoted, so it
        ' must be numeric text. A row is added only when this lookup is empty, which keeps
        ' duplicates out; an existing pairing returns False.
        sqlstr = "select * from remplacant where identremplacant='" & Replace(Trim(identRemplacant), "'", "''") & "' and situationremplacant=" _
        & Trim(situationRemplacant) & " and identremplace='" & Replace(identRemplace, "'", "''") & "' and situationremplace=" _
        & Trim(Str(situec)) & " order by identremplace"

        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If rs.EOF And rs.BOF Then
            rs.AddNew()

            rs.Fields("identremplacant").Value = identRemplacant
            rs.Fields("identremplace").Value = identRemplace
            rs.Fields("situationremplacant").Value = situationRemplacant
            rs.Fields("situationremplace").Value = situec
            ' idps is taken from listeIdentifiantsPraticiens at indexPraticien. The index must be
            ' a valid position in that list.
            rs.Fields("idps").Value = Trim(listeIdentifiantsPraticiens.Item(indexPraticien))
            ' The new row is committed immediately. situationremplace is stored from situec, so
            ' the pairing belongs to the situation that was current when the call was made.
            rs.Update(UpdateTypeEnum.dbUpdateRegular, False)
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Supprime un remplaçant choisi pour un praticien remplacé.
    ''' </summary>
    ''' <param name="selremp">chaine de caractères composé comme suit : 11 caractères d'ID + 1 caractère de situation ou 12 caractères d'ID + 1 caractère de situation 
    ''' Exemple : "12345678 901" ou "12345678 912"</param>
    Public Sub supprimerRemplacant(selremp As String, identRemplace As String)

        Dim rs As Recordset
        Dim sql As String

        ' Both the 11- and 12-character prefixes of selremp are tried, so either identifier length
        ' matches. The situation is the last character, for example the 12th character
        ' of a 12-character string. Only the first matching row is deleted.
        sql = "select * from remplacant where identremplace='" & Replace(identRemplace, "'", "''") & "' and situationremplace=" _
                    & Trim(Str(situec)) & " and (identremplacant='" & Replace(Mid(selremp, 1, 11), "'", "''") & "' or identremplacant='" _
                    & Replace(Mid(selremp, 1, 12), "'", "''") & "') and situationremplacant=" & Mid(selremp, Len(selremp), 1) _
                    & " order by identremplace"

        ' situec narrows the deletion to the current situation. The situation compared is the last
        ' character of selremp, whatever the string's length.
        rs = bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' No matching row makes the call a no-op. The recordset is closed in both cases.
        If rs.EOF And rs.BOF Then
        Else
            rs.Delete()
        End If
        rs.Close()
        rs = Nothing
    End Sub


#End Region

#Region "PRATICIEN"

    ''' <summary>
    ''' Indique si le praticien est présent dans la base de données ou non
    ''' </summary>
    ''' <param name="nomPs">Nom du praticien</param>
    ''' <param name="prenomPs">Prénom du praticien</param>
    ''' <param name="noIdentFact">Numéro identifiant le praticien (8 caractères)</param>
    Public Function praticienDansBase(nomPs As String, prenomPs As String, noIdentFact As String) As Boolean

        ' Both names are converted to upper case before being placed in the query, so rows are
        ' matched against upper-case stored names.
        sqlstr = "select * from praticien where nomps='" & UCase(Replace(nomPs, "'", "''")) & "' and prenomps='" & UCase(Replace(prenomPs, "'", "''")) & "'"
        ' An empty identifier means the match is on surname and first name only, so two
        ' practitioners with the same names both count as present.
        If noIdentFact.Length > 0 Then
            sqlstr = sqlstr & "  And noidentfac='" & Replace(noIdentFact, "'", "''") & "'"
        End If

        Dim rs As Recordset = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' The dynaset is closed before returning on both paths.
        If rs.EOF And rs.BOF Then
        Else
            rs.Close()
            Return True
        End If

        rs.Close()
        Return False

    End Function

    ''' <summary>
    ''' Supprime le praticien de la base de données
    ''' </summary>
    ''' <param name="indexPraticien">Index du praticien associé dans la base de données</param>
    Public Sub supprimerPraticien(indexPraticien As Integer)

        ' idps is inserted without quotes, as the numeric key. Every praticien row with that idps
        ' is deleted in one Execute.
        sqlstr = "delete from praticien where idps=" & Trim(listeIdentifiantsPraticiens.Item(indexPraticien)) & ""
        bdd.Execute(sqlstr)
    End Sub

    ''' <summary>
    ''' Caisse de rattachement du PS.
    ''' </summary>
    Public Function getCaisseExecutant() As String
        ' Str puts a space in front of positive numbers, Trim removes it, and PadLeft adds zeros
        ' to reach three characters. For example, 7 becomes "007", 123 stays "123" and 1234 stays
        ' "1234".
        Return Trim(Str(vbcartecps.CaisseExecutant)).PadLeft(3, "0"c)
    End Function

    ''' <summary>
    ''' Récupére l'index du praticien dans la liste en prenant en compte le nom, prénom et l'identifiant de facturation du praticien
    ''' </summary>
    ''' <param name="info">Informations identifiant du praticien dont il faut trouver l'index</param>
    Public Function getIndexPraticien(info As infoPraticien) As Integer

        Dim rs As Recordset
        ' The whole table is scanned in a snapshot with no ORDER BY. The result is the zero-based
        ' position in that scan order.
        sqlstr = "select * from praticien"
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        ' index starts at -1 and is increased before each test, so the first row tested is
        ' position 0.
        Dim index As Integer = -1

        If rs.EOF And rs.BOF Then
        Else
            rs.MoveFirst()
            Do Until rs.EOF
                index = index + 1
                ' An empty criterion matches any row. The billing identifier is compared with
                ' noidentfac and cleidentfac joined together, so "123456789" matches "12345678"
                ' plus "9". Comparisons ignore case. The first matching row wins, and with all
                ' three criteria empty that is position 0.
                If ((info.nomPs.Length = 0 Or info.nomPs = rs.Fields("nomps").Value) _
                      And (info.prenomPs.Length = 0 Or info.prenomPs = rs.Fields("prenomps").Value) _
                      And (info.identifiantFacturationPs.Length = 0 Or info.identifiantFacturationPs = rs.Fields("noidentfac").Value & rs.Fields("cleidentfac").Value)) Then
                    rs.Close()
                    Return index
                End If

                rs.MoveNext()
            Loop
            ' When the scan ends without a match, index has counted every row, so it is put back
            ' to -1. An empty table also returns -1.
            index = -1
        End If

        rs.Close()
        Return index

    End Function
    ''' <summary>
    ''' Recopie l'option de coordination et les dates d'installation dans l'enregistrement du praticien.
    ''' </summary>
    ''' <param name="wdynapp">Praticien</param>
    Public Sub maj_praticien_base(ByRef wdynapp As Recordset)

        ' Copies the globals set by maj_praticien into the record. wdynapp must already be in
        ' AddNew or Edit, and the caller's Update commits the change. maj_praticien_complete calls
        ' maj_praticien just before this method so the values are current.
        wdynapp!optioncoordination = Trim(optioncoordination)

        ' An empty date is stored as OLE Automation date 0, and the global is reset to that value
        ' too. getOptionsPraticien turns this value back into an empty string, so an empty date
        ' survives a save and reload.
        If Trim(videsichrz(datepreminstall)) = "" Then
            wdynapp!datepreminstall = System.DateTime.FromOADate(0)
            datepreminstall = System.DateTime.FromOADate(0)
        Else
            ' CDate parses the text using the current culture's date format. Text that is not a
            ' date raises an exception while the record is still being edited.
            wdynapp!datepreminstall = CDate(datepreminstall)
        End If

        If Trim(videsichrz(dateinstallsm)) = "" Then
            wdynapp!dateinstallsm = System.DateTime.FromOADate(0)
            dateinstallsm = System.DateTime.FromOADate(0)
        Else
            wdynapp!dateinstallsm = CDate(dateinstallsm)
        End If
    End Sub

    ''' <summary>
    ''' Turns a name, first name and billing identifier into a position with getIndexPraticien, then
    ''' calls the index-based overload. When nothing matches, -1 is passed on unchanged.
    ''' </summary>
    Public Function getOptionsPraticien(nom As String, prenom As String, identFacturation As String) As optionsPraticien
        Dim info As New infoPraticien()

        info.nomPs = nom
        info.prenomPs = prenom
        info.identifiantFacturationPs = identFacturation

        Dim indexPraticien As Integer = getIndexPraticien(info)

        Dim liste = Structures_publiques_services.teleservices_librairie.getListePraticiens()
        Return getOptionsPraticien(indexPraticien)

    End Function

#Region "Options praticien"
    ''' <summary>
    ''' Permet de vérifier si la zone tarifaire est valide en tenant compte de la spécialité, 
    ''' retourne vrai si la zone tarifaire est valide, faux sinon 
    ''' </summary>
    Public Function verifZoneTarifaire_CS(specialite As Integer, zoneTarifaire As Integer) As Boolean


        ' These three specialties are tested before the type letters, so specialty 24 uses the
        ' two-zone rule even though dettypps maps it to "A". For example, specialty 24 with zone
        ' 30 is refused, while specialty 25 with zone 30 is accepted by the "A" branch.
        If (specialite = 21 Or specialite = 24 Or specialite = 19) Then

            If (zoneTarifaire <> 10 And zoneTarifaire <> 20) Then
                MsgBox("Zone tarifaire invalide pour cette spécialité, les valeurs valides sont : 10 : Paris et RP, 20 : Autres départements et localités")
                Return False
            End If

        ElseIf (dettypps(specialite) = "A") Then

            ' Type "A" accepts zones 10, 20 and 30. Any other value shows the allowed list and
            ' returns False.
            If (zoneTarifaire <> 10 And zoneTarifaire <> 20 And zoneTarifaire <> 30) Then
                MsgBox("Zone tarifaire invalide pour cette spécialité, les valeurs valides sont : 10 : Paris,RP, 20 : Lyon, Marseille, 30 : Autres départements et localités")
                Return False
            End If
        ElseIf (dettypps(specialite) = "R") Then

            ' Type "R" accepts 10, 11, 20 and 22. Types "H" and "B" have no rule here and always
            ' reach the True return.
            If (zoneTarifaire <> 10 And zoneTarifaire <> 11 And zoneTarifaire <> 20 And zoneTarifaire <> 22) Then
                MsgBox("Zone tarifaire invalide pour cette spécialité, les valeurs valides sont : 10 : Paris,RP Avec IK, 11 : Paris,RP Sans IK, 20 : Autres départements et localités, 22 : Lyon, Marseille")
                Return False
            End If
        End If


        ' Only the branches above can refuse a zone, and each refusal shows its own message box
        ' before returning False.
        Return True
    End Function

    ''' <summary>
    ''' Retourne les options pour le praticien à l'index indiqué (voir getIndexPraticien)
    ''' </summary>
    Public Function getOptionsPraticien(indexPraticien As Integer) As optionsPraticien
        Dim optionsRetour As New optionsPraticien()
        ' The position is turned into an idps through listeIdentifiantsPraticiens, and the row is
        ' then looked up by that key.
        sqlstr = "select * from praticien where idps=" & Trim(listeIdentifiantsPraticiens.Item(indexPraticien)) & ""
        Dim rs As Recordset = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' la CPS n'est pas encore enregistrée
        If rs.EOF And rs.BOF Then
            ' A card that is not yet stored returns a fresh object with idPs set to "". Callers
            ' can test idPs for "" to detect this case; all other fields keep their default
            ' values.
            optionsRetour.idPs = ""

            rs.Close()
            Return optionsRetour
        Else
            rs.MoveFirst()
        End If

        ' IdPS, nomps, codconventionnel, specialite and the zone fields are read as they are. The
        ' text fields go through videsinull, and depcmu and referent are copied below as True or
        ' False.
        optionsRetour.idPs = rs.Fields("IdPS").Value
        optionsRetour.nomPs = rs.Fields("nomps").Value
        optionsRetour.prenomPs = videsinull(rs.Fields("prenomps"))
        optionsRetour.codeCivilite = videsinull(rs.Fields("codecivilite"))
        optionsRetour.noIdentFact = videsinull(rs.Fields("noidentfac"))
        optionsRetour.cleIdentFact = videsinull(rs.Fields("cleidentfac"))
        optionsRetour.codeConventionnel = rs.Fields("codconventionnel").Value
        optionsRetour.specialite = rs.Fields("specialite").Value
        optionsRetour.caisseexecutant = videsinull(rs.Fields("caisseexecutant"))

        If (rs.Fields("depcmu").Value) Then
            optionsRetour.depassementCMU = True ' medecin avec depassement pour CMU
        Else
            optionsRetour.depassementCMU = False
        End If

        ' Médecin référent ou non
        If (rs.Fields("referent").Value) Then
            optionsRetour.referent = True
        Else
            optionsRetour.referent = False
        End If

        optionsRetour.zoneTarifaire = rs.Fields("zonetarifaire").Value
        optionsRetour.zoneIk = rs.Fields("zoneik").Value
        optionsRetour.agrement1 = videsinull(rs.Fields("agrement1"))
        optionsRetour.agrement2 = videsinull(rs.Fields("agrement2"))
        optionsRetour.agrement3 = videsinull(rs.Fields("agrement3"))
        ' The stored letter is turned back into the enumeration by getTypeOptionCoord. An empty or
        ' unknown letter gives eNormale.
        optionsRetour.optionCoordination = getTypeOptionCoord(videsinull(rs.Fields("optioncoordination")))

        ' A Null value and the OLE Automation zero written by maj_praticien_base both give "". Any
        ' other date is formatted dd/MM/yyyy.
        If IsDBNull(rs.Fields("datepreminstall").Value) Then
            optionsRetour.dateGeneralisteNouveau = ""
        ElseIf rs.Fields("datepreminstall").Value = Date.FromOADate(0) Then
            optionsRetour.dateGeneralisteNouveau = ""
        Else
            optionsRetour.dateGeneralisteNouveau = videsinulldate(rs.Fields("datepreminstall")).ToString("dd/MM/yyyy")
        End If

        ' Uses the same Null and zero-date rule for the under-served-area installation date.
        If IsDBNull(rs.Fields("dateinstallsm").Value) Then
            optionsRetour.dateZoneSousMedicalisee = ""
        ElseIf rs.Fields("dateinstallsm").Value = Date.FromOADate(0) Then
            optionsRetour.dateZoneSousMedicalisee = ""
        Else
            optionsRetour.dateZoneSousMedicalisee = videsinulldate(rs.Fields("dateinstallsm")).ToString("dd/MM/yyyy")
        End If

        optionsRetour.motDePasse = videsinull(rs.Fields("Password"))

        ' The default is mainland rates. The INI keys are read only when tarifOM is 1. Each later
        ' key overrides the earlier ones, so if tarifantilles and tarifmayotte are both 1, Mayotte
        ' wins.
        optionsRetour.tarifsOutreMer = eTarifsOutreMer.eTarifMetropole

        Dim var As Integer
        Dim motempo As String
        Dim sect, cle, valeur As String

        If (GetPrivateProfileint("general", "tarifOM", 0, tcecini) = 1) Then

            ' activation
            If (GetPrivateProfileint("general", "tarifantilles", 0, tcecini) = 1) Then
                optionsRetour.tarifsOutreMer = eTarifsOutreMer.eTarifAntilles ' DOM: Antilles les olles du vent
            End If

            If (GetPrivateProfileint("general", "tarifguyanereunion", 0, tcecini) = 1) Then
                optionsRetour.tarifsOutreMer = eTarifsOutreMer.eTarifGuyaneReunion ' DOM: Guyane et Réunion
            End If

            If (GetPrivateProfileint("general", "tarifmayotte", 0, tcecini) = 1) Then
                optionsRetour.tarifsOutreMer = eTarifsOutreMer.eTarifMayotte ' DOM: Mayotte
            End If
        End If

        ' motempo is a 255-space buffer for GetPrivateProfileString. The section is "0" followed
        ' by the billing number and key, for example "0" + "12345678" + "9" gives "0123456789".
        ' maj_praticien_complete writes this same section.
        motempo = Space(255)
        sect = "0" & optionsRetour.noIdentFact & optionsRetour.cleIdentFact
        cle = "telephone"
        valeur = ""
        ' GetPrivateProfileString returns the number of characters it copied, and Left keeps only
        ' those. A missing key copies the empty default, so the telephone comes back as "".
        var = GetPrivateProfileString(sect, cle, valeur, motempo, 255, fisisv32ini)
        optionsRetour.telephone = Left(motempo, var)

        ' The buffer is reused for the mail value. Left with the new length hides anything left
        ' over from the longer telephone value.
        cle = "mail"
        valeur = ""
        var = GetPrivateProfileString(sect, cle, valeur, motempo, 255, fisisv32ini)
        optionsRetour.mail = Left(motempo, var)

        rs.Close()
        rs = Nothing

        Return optionsRetour
    End Function

    ''' <summary>
    ''' Saves the whole practitioner form. It writes telephone and mail to fisisv32ini, inserts or
    ''' edits the row, commits it, fills a missing national identifier, rewrites the overseas-rate
    ''' keys and finally sets or clears the deactivation key in tcecini. pratinouveau decides
    ''' whether to insert or edit; indexPraticien is used only for an edit.
    ''' </summary>
    Public Sub maj_praticien_complete(indexPraticien As Integer, options As optionsPraticien)

        Dim ret As Integer
        Dim rs As Recordset
        Dim sect, cle As String

        ' écriture du téléphone et du mail
        sect = "0" & options.noIdentFact & options.cleIdentFact
        ' The INI values are written before any database step. If the row is missing in the edit
        ' branch and the method returns early, these two values are already saved.
        cle = "telephone"
        ret = WritePrivateProfileString(sect, cle, options.telephone, fisisv32ini)

        cle = "mail"
        ret = WritePrivateProfileString(sect, cle, options.mail, fisisv32ini)

        ' Nouveau praticien
        If pratinouveau Then
            ' pratinouveau chooses AddNew on the whole table, and indexPraticien is ignored in
            ' that case.
            sqlstr = "select * from praticien"
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            rs.AddNew()
            ' Praticien à modifier
        Else
            ' The existing row is found by turning the index into an idps, as the other
            ' index-based methods do.
            sqlstr = "select * from praticien where idps=" & Trim(listeIdentifiantsPraticiens.Item(indexPraticien)) & ""
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            ' A missing row ends the method quietly. Only the telephone and mail INI entries have
            ' been written at that point.
            If rs.EOF And rs.BOF Then
                rs.Close()
                rs = Nothing
                Return
            End If

            rs.MoveFirst()
            rs.Edit()


        End If

        ' The identity, convention, specialty, zone and approval fields are always overwritten
        ' from options, including with empty values.
        rs.Fields("nomps").Value = options.nomPs
        rs.Fields("prenomps").Value = options.prenomPs
        rs.Fields("codecivilite").Value = options.codeCivilite
        rs.Fields("noidentfac").Value = options.noIdentFact
        rs.Fields("cleidentfac").Value = options.cleIdentFact
        rs.Fields("codconventionnel").Value = options.codeConventionnel
        rs.Fields("specialite").Value = options.specialite

        rs.Fields("zonetarifaire").Value = options.zoneTarifaire
        rs.Fields("zoneik").Value = options.zoneIk
        rs.Fields("agrement1").Value = options.agrement1
        rs.Fields("agrement2").Value = options.agrement2
        rs.Fields("agrement3").Value = options.agrement3

        ' The fund is written only when it is non-empty numeric text. It is also copied to
        ' vbcartecps.CaisseExecutant, so getCaisseExecutant returns it at once. Any other value
        ' leaves the stored fund unchanged.
        If Not options.caisseexecutant Is Nothing Then
            If options.caisseexecutant.Length > 0 Then
                If IsNumeric(options.caisseexecutant) Then
                    rs.Fields("caisseexecutant").Value = options.caisseexecutant
                    vbcartecps.CaisseExecutant = options.caisseexecutant
                End If
            End If
        End If

        ' Each flag is stored in the record and copied to its global,
        ' medecinavecdepassementpourCMU and medecinreferent, so the rest of the program sees the
        ' new setting without a reload.
        If options.depassementCMU Then
            rs.Fields("depcmu").Value = True
            medecinavecdepassementpourCMU = True
        Else
            rs.Fields("depcmu").Value = False
            medecinavecdepassementpourCMU = False
        End If

        ' Same pattern for the referent flag: the record column and the medecinreferent global
        ' always end up equal.
        If options.referent Then
            rs.Fields("referent").Value = True
            medecinreferent = True
        Else
            rs.Fields("referent").Value = False
            medecinreferent = False
        End If

        ' The password is written only when the form's surname equals the card holder's name in
        ' bloc1cps, ignoring case. For anyone else the stored password stays as it was.
        If Not bloc1cps.Fields Is Nothing Then
            If (options.nomPs = bloc1cps.Fields(CPS_NOM)) Then
                rs.Fields("Password").Value = options.motDePasse
            End If
        End If

        ' A new row gets its national identifier from the billing number plus key, its key copied
        ' over, and both type fields set to "0".
        If pratinouveau Then

            rs.Fields("noidentnat").Value = rs.Fields("noidentfac").Value & rs.Fields("cleidentfac").Value
            rs.Fields("cleidentnat").Value = rs.Fields("cleidentfac").Value
            rs.Fields("typcarteps").Value = "0"
            rs.Fields("typidentnat").Value = "0"

        End If

        ' This order is needed. maj_praticien sets the coordination option and dates as globals,
        ' and maj_praticien_base then copies those globals into the record. Swapping the two calls
        ' would store the previous practitioner's values.
        maj_praticien(options.optionCoordination, options.dateGeneralisteNouveau, options.dateZoneSousMedicalisee)
        maj_praticien_base(rs)

        'pour reinitialiser le parcours si besoin
        If Not interface_librairie.reinitparcours() Then
        End If
        ' interface_librairie.reinitparcours runs just before this commit, and its return value
        ' leads to no action. Update commits every field set above in one write.
        rs.Update(UpdateTypeEnum.dbUpdateRegular, False)

        ' Si la CPS n'est pas présente et qu'aucun identifiant n'est présent, on passe un identifiant
        If videsinull(rs.Fields("noidentnat")) = "" Then
            ' When noidentnat is still empty after the commit, a second Edit and Update fill it
            ' from the billing number plus key, as is done for new rows.
            rs.Edit()
            rs.Fields("noidentnat").Value = rs.Fields("noidentfac").Value & rs.Fields("cleidentfac").Value
            rs.Fields("cleidentnat").Value = rs.Fields("cleidentfac").Value
            rs.Fields("typcarteps").Value = "0"
            rs.Update(UpdateTypeEnum.dbUpdateRegular, False)
        End If

        ' écriture dans le fichier de valeurs
        Dim nom_section, entree_section, valeur_section As String
        ' All three regional keys are first reset to "0", so at most one of them is 1 when the
        ' method finishes. The variable names change roles between calls, but every call writes
        ' section general, then key, then value, in argument order.
        nom_section = "general"
        entree_section = "tarifantilles"
        valeur_section = "0"
        ret = WritePrivateProfileString(nom_section, entree_section, valeur_section, tcecini)
        valeur_section = "general"
        entree_section = "tarifguyanereunion"
        nom_section = "0"
        ret = WritePrivateProfileString(valeur_section, entree_section, nom_section, tcecini)
        nom_section = "general"
        entree_section = "tarifmayotte"
        valeur_section = "0"
        ret = WritePrivateProfileString(nom_section, entree_section, valeur_section, tcecini)
        ' Mainland rates only write tarifOM=0. Any overseas choice writes tarifOM=1 plus the
        ' single matching regional key. This is the layout getOptionsPraticien reads back.
        If options.tarifsOutreMer = eTarifsOutreMer.eTarifMetropole Then
            valeur_section = "general"
            entree_section = "tarifOM"
            nom_section = "0"
            ret = WritePrivateProfileString(valeur_section, entree_section, nom_section, tcecini)
        Else
            nom_section = "general"
            entree_section = "tarifOM"
            valeur_section = "1"
            ret = WritePrivateProfileString(nom_section, entree_section, valeur_section, tcecini)
            Select Case options.tarifsOutreMer
                Case eTarifsOutreMer.eTarifAntilles '(DOM: Antilles les olles du vent)
                    valeur_section = "general"
                    entree_section = "tarifantilles"
                    nom_section = "1"
                    ret = WritePrivateProfileString(valeur_section, entree_section, nom_section, tcecini)
                Case eTarifsOutreMer.eTarifGuyaneReunion
                    nom_section = "general"
                    entree_section = "tarifguyanereunion"
                    valeur_section = "1"
                    ret = WritePrivateProfileString(nom_section, entree_section, valeur_section, tcecini)
                Case eTarifsOutreMer.eTarifMayotte
                    valeur_section = "general"
                    entree_section = "tarifmayotte"
                    nom_section = "1"
                    ret = WritePrivateProfileString(valeur_section, entree_section, nom_section, tcecini)
            End Select
        End If

        ' verrouillage du praticien
        If options.desactive Then
            ' Locking writes noidentfac followed by "desactivee" = 1. This is the same key pattern
            ' chargerSituationCps checks before accepting a situation with that billing
            ' identifier.
            nom_section = "general"
            entree_section = CStr(videsinull(rs.Fields("noidentfac"))) & "desactivee"
            valeur_section = "1"
            ret = WritePrivateProfileString(nom_section, entree_section, valeur_section, tcecini)
        Else
            valeur_section = "general"
            entree_section = CStr(videsinull(rs.Fields("noidentfac"))) & "desactivee"
            ' Unlocking writes 0 only when the key is currently 1. A practitioner who was never
            ' locked gets no key at all.
            If (GetPrivateProfileint(valeur_section, entree_section, 0, tcecini) = 1) Then
                entree_section = "general"
                valeur_section = CStr(videsinull(rs.Fields("noidentfac"))) & "desactivee"
                nom_section = "0"
                ret = WritePrivateProfileString(entree_section, valeur_section, nom_section, tcecini)
            End If
        End If

        rs.Close()
        rs = Nothing
    End Sub

    ''' <summary>
    ''' Récupère les options AG2035 pour le praticien sélectionné dans les combobox
    ''' </summary>
    Public Function getOptionsAg2035Praticien(praticienSelection As Integer) As optionsAg2035
        Dim options As New optionsAg2035
        Dim rs As Recordset

        ' A selection of -1 returns the defaults, and so does a missing row.
        If praticienSelection > -1 Then
            sqlstr = "select * from praticien where idps=" & Trim(listeIdentifiantsPraticiens.Item(praticienSelection)) & ""
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs.EOF And rs.BOF Then
            Else
                rs.MoveFirst()
                options.cheminAg2035_Exe = videsinull(rs.Fields("cheag"))
                options.cheminLienBanques = videsinull(rs.Fields("chelien"))
                options.cheminRecettes = videsinull(rs.Fields("cherecettes"))
                options.cheminRetoursNoemie = videsinull(rs.Fields("chenoemie"))
                ' Account numbers and the CCAM export option go through zerosinull. The paths and
                ' the suffix go through videsinull.
                options.compteRecettes = zerosinull(rs.Fields("cpterecettese"))
                options.compteTpAmo = zerosinull(rs.Fields("cptetiersamo"))
                options.compteTpAmc = zerosinull(rs.Fields("cptetiersmut"))
                options.suffixeActes = videsinull(rs.Fields("prefixe"))
                options.optionExportActesCCAM = zerosinull(rs.Fields("agoptccam"))

                ' A Null or non-numeric traiterretours reads as False. A numeric value becomes a
                ' Boolean, so 0 is False and any other number is True.
                If IsDBNull(rs.Fields("traiterretours").Value) Then
                    options.exportAutoRSP = False
                ElseIf Not IsNumeric(rs.Fields("traiterretours").Value) Then
                    options.exportAutoRSP = False
                Else
                    options.exportAutoRSP = rs.Fields("traiterretours").Value
                End If

            End If
        End If

        Return options

    End Function

    ''' <summary>
    ''' Sauvegarde des options AG2035
    ''' </summary>
    Public Sub setOptionsAg2035Praticien(praticienSelection As Integer, options As optionsAg2035)

        ' écriture des valeurs concernant les options pour AGLF
        Dim rs As Recordset
        Dim mot As String

        If praticienSelection > -1 Then
            sqlstr = "select * from praticien where idps=" & Trim(listeIdentifiantsPraticiens.Item(praticienSelection)) & ""
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs.EOF And rs.BOF Then
            Else
                ' The row is put into Edit before the majchampbdd calls write into it. CShort on
                ' optionExportActesCCAM raises an exception if the value is not numeric.
                rs.Edit()
                majchampbdd(rs, "agoptccam", CShort(options.optionExportActesCCAM))

                majchampbdd(rs, "chelien", Trim(options.cheminLienBanques))
                majchampbdd(rs, "cheag", Trim(options.cheminAg2035_Exe))
                majchampbdd(rs, "cherecettes", Trim(options.cheminRecettes))
                majchampbdd(rs, "chenoemie", Trim(options.cheminRetoursNoemie))
                majchampbdd(rs, "cpterecettese", Trim(options.compteRecettes))
                majchampbdd(rs, "cptetiersamo", Trim(options.compteTpAmo))
                majchampbdd(rs, "cptetiersmut", Trim(options.compteTpAmc))
                majchampbdd(rs, "prefixe", Trim(options.suffixeActes))

                rs.Fields("traiterretours").Value = options.exportAutoRSP

                ' The link file is updated only when a link path is given. A recettes path ending
                ' in a backslash gets the file name added, so "D:\data\" becomes
                ' "D:\data\ag2035.ag". Any other path is passed unchanged.
                If options.cheminLienBanques <> "" Then
                    If Right(options.cheminRecettes, 1) = "\" Then
                        mot = options.cheminRecettes & "ag2035.ag"
                    Else
                        mot = options.cheminRecettes
                    End If


                    mag2035.majlienag2035(options.cheminLienBanques, "TRANSCAM", mot)
                End If
                ' The link file is written before this commit. If Update fails, the file has
                ' already changed even though the row has not.
                rs.Update(UpdateTypeEnum.dbUpdateRegular, False)
            End If
        End If
    End Sub

    Public Sub setCheminsFichiersConfigurationPraticien(praticienSelection As Integer, fichierIni As String, fichierLien As String)
        ' A selection of -1 is a no-op, and so is a missing row. Both paths are trimmed before
        ' being stored.
        If praticienSelection > -1 Then

            Dim rs As Recordset
            sqlstr = "select * from praticien where idps=" & Trim(listeIdentifiantsPraticiens.Item(praticienSelection)) & ""
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            If rs.EOF And rs.BOF Then
                Return
            End If

            rs.Edit()

            majchampbdd(rs, "chefini", Trim(fichierIni))
            majchampbdd(rs, "cheflien", Trim(fichierLien))
            rs.Update(UpdateTypeEnum.dbUpdateRegular, False)
        End If

    End Sub
    ''' <summary>
    ''' There is no check here for a -1 selection. When the row is missing, the ByRef outputs keep
    ''' whatever the caller passed in.
    ''' </summary>
    Public Sub getCheminsFichiersConfigurationPraticien(praticienSelection As Integer, ByRef fichierIni As String, ByRef fichierLien As String)

        Dim rs As Recordset
        sqlstr = "select * from praticien where idps=" & Trim(listeIdentifiantsPraticiens.Item(praticienSelection)) & ""
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If rs.EOF And rs.BOF Then
            Return
        End If

        rs.MoveFirst()

        ' videsinull is applied to both fields so the outputs are returned as text.
        fichierIni = videsinull(rs.Fields("chefini"))
        fichierLien = videsinull(rs.Fields("cheflien"))

    End Sub

#End Region

    ''' <summary>
    ''' Turns the stored letter into the enumeration. Because of Option Compare Text, "o" also gives
    ''' eOsteopathe. Unknown or empty text gives eNormale.
    ''' </summary>
    Private Function getTypeOptionCoord(strOption As String) As etypeOptionCoordination
        Select Case (strOption)
            Case "N"
                Return etypeOptionCoordination.eNormale
            Case "O"
                Return etypeOptionCoordination.eOsteopathe
            Case "C"
                Return etypeOptionCoordination.eChiropracteur
            Case Else
                Return etypeOptionCoordination.eNormale
        End Select
    End Function

    ''' <summary>
    ''' The inverse of getTypeOptionCoord. Any value outside the three known members gives "N", so a
    ''' save and reload always produces a known option.
    ''' </summary>
    Private Function getStrOptionCoord(typeOptionCoordination As etypeOptionCoordination) As String
        Select Case (typeOptionCoordination)
            Case etypeOptionCoordination.eNormale
                Return "N"
            Case etypeOptionCoordination.eOsteopathe
                Return "O"
            Case etypeOptionCoordination.eChiropracteur
                Return "C"
            Case Else
                Return "N"
        End Select
    End Function


#Region "Options praticien à enregistrer sur la cps"
    ''' <summary>
    ''' Sauvegarde les options du praticien sur la CPS
    ''' </summary>
    Public Sub maj_praticien(typeOptionCoordination As etypeOptionCoordination, dateGeneralisteNouveau As String, dateZoneSousMedicalisee As String)
        ' Only sets the three globals. Nothing is stored until maj_praticien_base copies them into
        ' a recordset in Edit or AddNew and that recordset is updated.
        optioncoordination = getStrOptionCoord(typeOptionCoordination)
        datepreminstall = dateGeneralisteNouveau
        dateinstallsm = dateZoneSousMedicalisee
    End Sub

#End Region

    ''' <summary>
    ''' The row is chosen by the global identtableprat, not by the argument.
    ''' </summary>
    Public Function getOptionsPraticienStr(indexPraticien As Integer) As optionsPraticienStr
        ' Closes and replaces the shared vbcartecps.rs. After this call, methods that walk
        ' vbcartecps.rs, such as getListeCPSRemplaces, see this praticien row and no longer the
        ' recordset they had before.
        If Not vbcartecps.rs Is Nothing Then
            vbcartecps.rs.Close()
        End If
        vbcartecps.rs = bdd.OpenRecordset("select * from praticien where idps =" & identtableprat, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' No matching row returns a default object.
        If vbcartecps.rs.EOF Then
            Return New optionsPraticienStr()
        End If

        Dim optionsRetour = New optionsPraticienStr()

        ' Each Null option flag defaults to True. A stored value is copied as it is.
        If IsDBNull(vbcartecps.rs.Fields("gestionCCAM").Value) Then
            optionsRetour.gestionCCAM = True
        Else
            optionsRetour.gestionCCAM = vbcartecps.rs.Fields("gestionCCAM").Value
        End If

        If IsDBNull(vbcartecps.rs.Fields("gestionNGAP").Value) Then
            optionsRetour.gestionNGAP = True
        Else
            optionsRetour.gestionNGAP = vbcartecps.rs.Fields("gestionNGAP").Value
        End If


        If IsDBNull(vbcartecps.rs.Fields("utilisationSTS").Value) Then
            optionsRetour.utilisationSTS = True
        Else
            optionsRetour.utilisationSTS = vbcartecps.rs.Fields("utilisationSTS").Value
        End If

        If IsDBNull(vbcartecps.rs.Fields("stsassistanceauto").Value) Then
            optionsRetour.stsassistanceauto = True
        Else
            optionsRetour.stsassistanceauto = vbcartecps.rs.Fields("stsassistanceauto").Value
        End If

        If IsDBNull(vbcartecps.rs.Fields("stsaffichageinformation").Value) Then
            optionsRetour.stsaffichageinformation = True
        Else
            optionsRetour.stsaffichageinformation = vbcartecps.rs.Fields("stsaffichageinformation").Value
        End If


        If IsDBNull(vbcartecps.rs.Fields("gestionexecutant").Value) Then
            optionsRetour.gestionexecutant = True
        Else
            optionsRetour.gestionexecutant = vbcartecps.rs.Fields("gestionexecutant").Value
        End If

        ' The fund is returned as text through videsinull, so a Null fund becomes empty text.
        optionsRetour.caisseexecutant = videsinull(vbcartecps.rs.Fields("caisseexecutant"))

        ' The CCAM search and default code fields go through zerosinull.
        optionsRetour.detailoptionRechCCAM = zerosinull(vbcartecps.rs.Fields("detailoptionRechCCAM"))

        optionsRetour.detailcadrerechccam = zerosinull(vbcartecps.rs.Fields("detailcadrerechccam"))

        optionsRetour.defautcodeactivite = zerosinull(vbcartecps.rs.Fields("defautcodeactivite"))
        optionsRetour.defautcodephase = zerosinull(vbcartecps.rs.Fields("defautcodephase"))


        Return optionsRetour
    End Function

    ''' <summary>
    ''' Opens the same single praticien row as getOptionsPraticienStr, replacing the shared
    ''' vbcartecps.rs in the same way.
    ''' </summary>
    Public Function setOptionsPraticien(optionsPraticien As optionsPraticienStr) As Boolean
        If Not vbcartecps.rs Is Nothing Then
            vbcartecps.rs.Close()
        End If
        vbcartecps.rs = bdd.OpenRecordset("select * from praticien where idps =" & identtableprat, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' False means no row exists for identtableprat and nothing was written.
        If vbcartecps.rs.EOF Then
            Return False
        End If

        ' Every option is written from the argument, with no Null handling, in one Edit and Update
        ' pass.
        vbcartecps.rs.Edit()

        vbcartecps.rs.Fields("gestionCCAM").Value = optionsPraticien.gestionCCAM
        vbcartecps.rs.Fields("gestionNGAP").Value = optionsPraticien.gestionNGAP

        vbcartecps.rs.Fields("utilisationSTS").Value = optionsPraticien.utilisationSTS
        vbcartecps.rs.Fields("stsassistanceauto").Value = optionsPraticien.stsassistanceauto
        vbcartecps.rs.Fields("stsaffichageinformation").Value = optionsPraticien.stsaffichageinformation

        vbcartecps.rs.Fields("gestionexecutant").Value = optionsPraticien.gestionexecutant

        vbcartecps.rs.Fields("caisseexecutant").Value = optionsPraticien.caisseexecutant

        vbcartecps.rs.Fields("detailoptionRechCCAM").Value = optionsPraticien.detailoptionRechCCAM

        vbcartecps.rs.Fields("detailcadrerechccam").Value = optionsPraticien.detailcadrerechccam

        vbcartecps.rs.Fields("defautcodeactivite").Value = optionsPraticien.defautcodeactivite
        vbcartecps.rs.Fields("defautcodephase").Value = optionsPraticien.defautcodephase

        vbcartecps.rs.Update(UpdateTypeEnum.dbUpdateRegular, False)

        ' The three management flags are copied to their globals after the commit, and
        ' chargementcaissepraticien reloads the fund. The running session therefore uses the new
        ' values without reading the card again.
        gestionCCAM = optionsPraticien.gestionCCAM
        gestionNGAP = optionsPraticien.gestionNGAP
        gestionExecutant = optionsPraticien.gestionexecutant

        chargementcaissepraticien()

        Return True
    End Function
    ''' <summary>
    '''Lecture de la CPS2
    ''' <para>--- Gestion de cartes CPS illisibles</para>
    ''' </summary>
    Public Function lireCartePS_CodePin2(codePinEntree As String) As Boolean
        'Statut de lecture lancée avec le code PIN de la CPS2
        Dim ret_cps As Integer

        ' A blank entry only changes the local argument. The global codepin2 is updated only when
        ' a PIN is actually entered, and the read below always uses the global.
        If Trim(codePinEntree) = "" Then
            codePinEntree = Chr(0)
        Else
            codepin2 = codePinEntree
        End If

        enlecturecps2 = True
        tb = New String(" "c, 64000)

        ' The card is read with the global PIN. Only a zero result leads to the second read
        ' through ServiceCommon.lireCartePS with the same result buffers.
        ret_cps = FISISV_LireCartePS(G_resCPS2, G_resVitale, codepin2)

        If (ret_cps = 0) Then
            ServiceCommon.lireCartePS(G_resCPS2, G_resVitale, codepin2)
        End If

        ' codepin2 is cleared as soon as both reads are done, before any result is examined.
        codepin2 = Chr(0)
        ' Every result code, success included, goes through ServiceCommon.TrapError before the
        ' specific tests below.
        ServiceCommon.TrapError(ret_cps)
        enlecturecps = False
        ' Codes 61442 and 61444 show a message, mark the PIN as not accepted and return False.
        If ret_cps = 61442 Or ret_cps = 61444 Then

            MsgBox("Votre carte semble invalidée." & vbLf & vbCr & "Vérifiez-la avant de continuer." & vbCrLf & "Vérifiez également la date de votre lecteur SESAM-Vitale.")
            codepin2OK = False
            Return False
        End If

        ' 61443 returns False without a message. The remaining codes all reach the final True.
        If (ret_cps = 61443) Then
            codepin2OK = False
            Return False

        Else
            ' cas général
            If ret_cps <> 0 Then
                ' A non-zero code other than 61441 clears the PIN and sets codepin2OK to False.
                ' 61441 leaves codepin2OK as it was. Zero sets it to True.
                If Not (ret_cps = 61441) Then
                    codepin2 = Chr(0)
                    codepin2OK = False
                End If
            Else
                codepin2OK = True
            End If

        End If
        ' True here does not mean the read succeeded; callers must check codepin2OK to know the
        ' PIN result.
        Return True

    End Function

#End Region

#End Region

#Region "CARTE"


    ''' <summary>
    ''' Charge la carte de professionnel de santé (CPS) avec un nom & code qui lui est associé.
    ''' Ceci permet de charger manuellement depuis un ordinateur des fiches de facturations pour un professionel de santé sans passer par le processus de lecture.
    ''' </summary>
    ''' <param name="nom">Nom de la CPS à charger</param>
    ''' <param name="mot_de_passe">Le code confidentiel de la carte utilisé pour validation.</param>
    ''' <param name="idFacture">Numéro de facture utilisé seulement si plusieurs fiches de facturations ont le même nom mais des numéros de facture différents</param>
    ''' <returns>Vrai si la carte a pu être trouvée et chargée. Faux sinon</returns>
    Public Function chargeCPSManuelle(nom As String, mot_de_passe As String, Optional idFacture As String = "") As Boolean

        Dim res As Integer
        Dim var As Integer
        Dim entree_section, nom_section As String

        ' recherche_ps_manuel gives a positive result when it finds the card. Zero or a negative
        ' value returns False and clears pasdemessagecpsnonpresente.
        res = recherche_ps_manuel(nom, mot_de_passe, idFacture)
        If (res <= 0) Then
            pasdemessagecpsnonpresente = False
            Return False
        End If

        ' A manual card always uses situation 1. cpsmanuelle and situec are set before the fee,
        ' fund, option and label loads, which read situcps(situec).
        charger_cps_manuelle(1)
        cpsmanuelle = True
        situec = 1
        chargementprestanuitferie()
        chargementcaissepraticien()
        ChargementOptionsPraticien()
        detlibspe()

        ' écriture dans le fichier de valeurs
        nom_section = "general"
        ' The name is saved as lastcps in section general of tcecini.
        entree_section = "lastcps"

        var = WritePrivateProfileString(nom_section, entree_section, nom, tcecini)

        ' typps is worked out last, from situation 1's specialty, and pasdemessagecpsnonpresente
        ' is set back to True on success.
        typps = dettypps(situcps(situec).Fields(CPS_CODE_SPECIALITE))
        pasdemessagecpsnonpresente = True
        Return True
    End Function

    ''' <summary>
    ''' Indique si la CPS sélectionnée est Centre de Santé ou non.
    ''' </summary>
    ''' <returns>Vrai : CS, Faux : CPS</returns>
    Public Function CPSCS_EstOK() As Boolean
        ' Passes straight through to TLAmod.CPSCS_EstOK.
        Return TLAmod.CPSCS_EstOK()
    End Function

    ''' <summary>
    ''' Retourne vrai si le type de TLA sélectionné est égal à TLA130, faux sinon
    ''' </summary>
    ''' <returns> Vrai si le type de TLA sélectionné est égal à TLA130, faux sinon</returns>
    Public Function TLA_130() As Boolean
        ' Reads the global typeTLA without refreshing it. Only verifierTLAValide updates that
        ' global in this module.
        If (typeTLA = eConfigTLA.eConfigTLA_130) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Indique si la carte de professionnel de santé physique peut être utilisée actuellement
    ''' </summary>
    ''' <returns>Etat de la carte de professionnel de santé physique</returns>
    Function verifierTLAValide() As Boolean
        ' Identifies the current device through TLA_IdentifierCourant and stores its configuration
        ' in the global typeTLA. eConfigTLA_NADA is the only value that returns False.
        typeTLA = TLA_ConfigTLA(TLA_IdentifierCourant())

        If typeTLA = eConfigTLA.eConfigTLA_NADA Then
            Return False
        End If

        Return True
    End Function


#End Region

#Region "FORMAT XML"

    Function verifierDreXML(ByRef facxml As facturexml) As Boolean

        ' A facxml with DRE not set returns False at once.
        If Not facxml.ident.DRE Then
            Return False
        End If


        Dim idcomp As String = ""
        Dim IDct As String = ""
        Dim SIRET As String = ""
        Dim adcp As String = ""
        Dim daterefamc As Date
        Dim resultat As Short

        ' A result of 1 from rech_date_AMO keeps the daterefamc it produced. Any other result
        ' replaces daterefamc with date_de_reference_AMC before the lookup.
        If rech_date_AMO(CStr(date_de_reference_AMO), facfse.ident.datpres, CStr(facfse.ident.datfse), vbcartecps.typps, situcps(situec).Fields(CPS_CODE_SPECIALITE), False, CStr(date_de_reference_AMO), daterefamc, VITALE.assure.Fields(VITALE_CODE_REGIME)) <> 1 Then
            daterefamc = date_de_reference_AMC
        End If

        ' The idcomp, IDct, adcp, SIRET and resultat values filled by recherche_OC are not used
        ' after the call.
        If (recherche_OC(benec, daterefamc, RTrim(facxml.ident.contratcomp), VITALE.assure.Fields(VITALE_CODE_REGIME), VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE), VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE), facxml.ident.routagecomp, idcomp, IDct, adcp, widentct, resultat, SIRET, False) = True) Then
            ' True only when recherche_OC succeeds and ssvfse.utiliserFseEnrichie is False. Every
            ' other case ends with False.
            If Not ssvfse.utiliserFseEnrichie() Then
                Return True
            End If
        End If

        Return False

    End Function

#End Region
#Region "TLA"
    ''' <summary>
    ''' Renvoi l'identifiant de l'état du matériel
    ''' </summary>
    Public Function TLA_IdentifierCourantNb(ByRef nbFseTla As Integer) As Integer
        ' The invoice count filled by TLAmod is passed back to the caller through nbFseTla.
        Return TLAmod.TLA_IdentifierCourant(nbFseTla)
    End Function

    Public Function TLA_IdentifierCourant() As Integer
        Dim nbFseTla As Integer
        ' The same call as TLA_IdentifierCourantNb, with the count read into a local and thrown
        ' away.
        Return TLAmod.TLA_IdentifierCourant(nbFseTla)
    End Function
    Public Function TLA_LibelleTypeFonctionnel(typefonct As String) As String
        Return TLAmod.TLA_LibelleTypeFonctionnel(typefonct)
    End Function
    Public Function TLA_CreerNouveau() As Integer
        Return TLAmod.TLA_CreerNouveau()
    End Function
    ''' <summary>
    '''Modification de la tranche
    ''' </summary>
    ''' <param name="tranche"></param>
    Public Sub TLA_DefinirTrancheFSE(ByRef tranche As Short)
        TLAmod.TLA_DefinirTrancheFSE(tranche)
    End Sub
    ''' <summary>
    ''' On test s'il y a les infos stockées pour la tla, on renvoie
    ''' </summary>
    Public Function TLA_CompterInfosStockees() As Integer
        Return TLAmod.TLA_CompterInfosStockees()
    End Function

    Public Function TLA_FonctionsAutorisees(identPraticien As Integer, bAvecVerifTLA As Boolean, bAvecVerifPraticien As Boolean) As Short
        ' Moves to the first record and then steps identPraticien records forward, so 2 selects
        ' the third row. An offset past the last record leaves no current row for the idps read.
        rsPraticien.MoveFirst()
        rsPraticien.Move(identPraticien)

        ' Passes the idps of the selected row to TLAmod with both check flags.
        Return TLAmod.TLA_FonctionsAutorisees(rsPraticien.Fields("idps").Value, bAvecVerifTLA, bAvecVerifPraticien)
    End Function
#End Region
#Region "libre"


    Function verifier_cps_relecture_manuelle() As Boolean

        ' nomcps is set to "####" first, whatever the result.
        nomcps = "####"
        ' A non-zero pasdelecteur shows a message and returns False.
        If (pasdelecteur <> 0) Then
            MsgBox("Mais il n'y a pas de lecteur installé sur ce poste !")
            Return False
        End If

        ' A Vitale or card read already in progress returns False without a message.
        If enlecturevit Or enlecturecps Or pasdelecteur Then
            Return False
        End If

        Return True

    End Function

    Public Function lire_carte_ps(ByRef enleveCPS As Boolean, ByRef nouveau_praticien As Boolean, ByRef nbSitu As Integer) As Boolean
        ' Passes straight through to vbcartecps.lire_carte_ps with the three ByRef values.
        Return vbcartecps.lire_carte_ps(enleveCPS, nouveau_praticien, nbSitu)
    End Function


    Public Sub lire_carte_ps2(ByRef contrtim As System.Windows.Forms.Timer, ByRef nouvelle_lecture As Boolean)
        vbcartecps.lire_carte_ps2(contrtim, nouvelle_lecture)
    End Sub

    ''' <summary>
    ''' Retour le list de TLA pour traitement auto FSE
    ''' </summary>
    Public Function getListeFseTLA_Auto() As List(Of Integer)
        ' Returns zero-based positions in the global rsfse, not invoice numbers. Each returned
        ' position can be reached with MoveFirst followed by Move on that recordset.
        Dim listeFse As List(Of Integer) = New List(Of Integer)()


        ' An empty rsfse returns an empty list.
        If rsfse.EOF And rsfse.BOF Then

            Return listeFse
        Else

            rsfse.MoveFirst()
            Dim compteur As Short = 0

            Do Until (rsfse.EOF)

                ' A row is kept only when SDES_ETAT_TLA is 0 or Null and the row is not cancelled.
                If (interface_entree_generale_librairie.NullDonneZero(rsfse.Fields("SDES_ETAT_TLA")) = 0 And Not rsfse.Fields("SDES_ANNULEE").Value) Then

                    ' In the TLA 130 configuration, a kept row must also have SDES_TYPE_FACTURE 1
                    ' and SDES_NO_DRE_ASSOCIEE 0. Other configurations keep every row that passed
                    ' the state test.
                    If vbcartecps.typeTLA = eConfigTLA.eConfigTLA_130 Then


                        If rsfse.Fields("SDES_TYPE_FACTURE").Value = 1 And rsfse.Fields("SDES_NO_DRE_ASSOCIEE").Value = 0 Then
                            listeFse.Add(compteur)
                        End If

                    Else
                        listeFse.Add(compteur)
                    End If

                End If


                rsfse.MoveNext()
                ' compteur goes up for every row, including skipped ones, so positions match the
                ' recordset order. For example, rows kept, cancelled, kept give the list 0 and 2.
                ' rsfse is left at EOF afterwards.
                compteur += 1

            Loop

            Return listeFse

        End If


    End Function

    ''' <summary>
    ''' Retourne le type de la CPS à partir de la situation d'exercice.
    ''' </summary>
    Public Function getTypeCpsActuelle() As typeCps

        ' With no card fields loaded, Nothing is returned.
        If situcps(situec).Fields Is Nothing Then
            Return Nothing
        End If

        ' Turns the dettypps letter for the current situation into a typeCps member. The "R", "A",
        ' "B" and "H" letters each have their own member.
        Select Case dettypps(situcps(situec).Fields(CPS_CODE_SPECIALITE))
            Case "R"
                Return typeCps.Generaliste
            Case "A"
                Return typeCps.ActeDepense
            Case "B"
                Return typeCps.AutresActes
            Case "H"
                Return typeCps.Honoraires
            Case Else
                ' Any other letter returns Nothing.
                Return Nothing
        End Select

    End Function


    ''' <summary>
    ''' Retourne l'identifiant d'un praticien pour un index donné dans rsPraticien
    ''' </summary>
    Public Function getIdentPraticien(index As Integer) As Integer

        ' A negative index, a missing rsPraticien and a cursor currently at EOF all return -1.
        If index < 0 Then Return -1
        If rsPraticien Is Nothing Then Return -1
        ' EOF is tested at the cursor's current position, before MoveFirst, so the result depends
        ' on where earlier navigation left rsPraticien.
        If rsPraticien.EOF Then Return -1

        ' Moves to the first record and then steps index records forward, as
        ' TLA_FonctionsAutorisees does, and returns that row's idps.
        rsPraticien.MoveFirst()
        rsPraticien.Move(index)

        Return rsPraticien.Fields("idps").Value

    End Function


    ''' <summary>
    ''' One substitute entry returned by getListeCPSRemplacants: the identifier and situation copied
    ''' from a remplacant row.
    ''' </summary>
    Public Class cpsRemplacantStr
        Public identifiantRemplacant As String
        Public situationRemplacant As String
    End Class

    ''' <summary>
    ''' One replaced-practitioner entry built by getListeCPSRemplaces. nomPs starts as "" so it
    ''' stays empty text when no praticien row is found.
    ''' </summary>
    Public Class cpsRemplaceStr
        Public identifiant As Integer
        Public identifiantRemplace As String
        Public situationRemplace As String
        Public nomPs As String = ""
        Public prenomPs As String
    End Class

    ''' <summary>
    ''' Lists the substitutes recorded for one replaced practitioner and one situation. Entries are
    ''' ordered by substitute identifier and then by situation.
    ''' </summary>
    Public Function getListeCPSRemplacants(identRemplace As Integer, situationRemplacee As Short) As List(Of cpsRemplacantStr)


        Dim listeCPSRemplace As New List(Of cpsRemplacantStr)
        Dim rs As Recordset

        ' The integer identifier is compared as quoted text against identremplace.
        sqlstr = "select * from remplacant where identremplace='" & identRemplace & "' and situationremplace=" _
         & Trim(Str(situationRemplacee)) & " order by identremplacant, situationremplacant"

        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Dim cpsRemplacant As cpsRemplacantStr

        If rs.EOF And rs.BOF Then
        Else
            ' Each row gives a new cpsRemplacantStr. An empty result returns an empty list.
            Do Until (rs.EOF)
                cpsRemplacant = New cpsRemplacantStr()
                cpsRemplacant.identifiantRemplacant = rs.Fields("identremplacant").Value
                cpsRemplacant.situationRemplacant = rs.Fields("situationremplacant").Value
                listeCPSRemplace.Add(cpsRemplacant)
                rs.MoveNext()
            Loop
        End If

        Return listeCPSRemplace

    End Function

#End Region

    Public Function getListeCPSRemplaces() As List(Of cpsRemplaceStr)

        Dim listeCPSRemplaces As New List(Of cpsRemplaceStr)
        Dim rs As Recordset

        Dim cpsRemplace As cpsRemplaceStr

        ' Walks the shared vbcartecps.rs from the start. It must currently hold remplacant rows
        ' with identremplace, ident, situationremplace, datesremplacement and IdPS, which
        ' selectionnerCPSRemplace opens. After getOptionsPraticienStr it holds a praticien row
        ' instead. The recordset is left at EOF.
        vbcartecps.rs.MoveFirst()

        Do Until (vbcartecps.rs.EOF)

            Dim remplacementautorise As Boolean = False
            Dim datesremplacement As String

            ' A row is listed when remplacementautoriseunjour accepts its dates. Any exception
            ' while reading or checking them also counts as allowed.
            Try
                datesremplacement = videsinull(vbcartecps.rs.Fields("datesremplacement"))
                If remplacementautoriseunjour(datesremplacement) Then
                    remplacementautorise = True
                End If
            Catch ex As Exception
                remplacementautorise = True
            End Try

            If remplacementautorise Then
                cpsRemplace = New cpsRemplaceStr()

                cpsRemplace.identifiantRemplace = vbcartecps.rs.Fields("identremplace").Value
                cpsRemplace.identifiant = vbcartecps.rs.Fields("ident").Value
                cpsRemplace.situationRemplace = vbcartecps.rs.Fields("situationremplace").Value


                ' The name is looked up with the first 8 characters of identremplace plus the
                ' IdPS. For example, "123456789" is searched as "12345678". With no match, nomPs
                ' stays "" and prenomPs stays Nothing.
                Dim sqlRemplace = "select * from praticien where noidentfac = '" & Left(vbcartecps.rs.Fields("identremplace").Value, 8) & "' and idps=" & Trim(Str(vbcartecps.rs.Fields("IdPS").Value))
                rs = bdd.OpenRecordset(sqlRemplace, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

                If rs.EOF And rs.BOF Then
                Else
                    cpsRemplace.nomPs = rs.Fields("nomps").Value
                    cpsRemplace.prenomPs = rs.Fields("prenomps").Value
                End If

                listeCPSRemplaces.Add(cpsRemplace)

                rs.Close()
                rs = Nothing
            End If
            vbcartecps.rs.MoveNext()
        Loop

        Return listeCPSRemplaces
    End Function

    Public Sub selectionnerCPSRemplace(identifiant As Integer)
        ' A negative identifier rewinds the current vbcartecps.rs and sets moderemplacement to
        ' -99, keeping the recordset open.
        If identifiant < 0 Then
            vbcartecps.rs.MoveFirst()
            moderemplacement = -99
            Return
        Else
            If (vbcartecps.rs Is Nothing) Then

            Else
                vbcartecps.rs.Close()
                vbcartecps.rs = Nothing
            End If

            ' Otherwise the shared recordset is closed and replaced by the remplacant row or rows
            ' with this ident. moderemplacement is not changed on this path.
            Dim sql As String = "select * from remplacant where ident =" & identifiant & " order by ident"
            vbcartecps.rs = bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        End If

    End Sub


#Region "Interface vers fisisv32"

    Public Sub RASconnexion(ByRef timerConnection As System.Windows.Forms.Timer)
        Transmit.RASconnexion(timerConnection)
    End Sub

#End Region

#Region "Prescripteurs"

    Public Sub miseAJourPrescripteur(nomPrescripteur As String, identifiantPrecripteur As Integer)
        Dim rs As Recordset

        ' The pair of name and identifier is the identity of a prescriber. The name is trimmed and
        ' passed through PrepareForSQL in both the lookup and the insert.
        sqlstr = "select * from prescripteur where nompresc = '" & PrepareForSQL(Trim(nomPrescripteur)) & "' and identpresc=" & Trim(CStr(identifiantPrecripteur)) & ""
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        ' The row is inserted only when the pair is absent, so calling this again with the same
        ' values adds nothing.
        If rs.EOF And rs.BOF Then
            sqlstr = "insert into prescripteur (nompresc,identpresc) values ('" & PrepareForSQL(Trim(nomPrescripteur)) & "' ," & Trim(CStr(identifiantPrecripteur)) & ")"
            bdd.Execute(sqlstr)
        End If

        rs.Close()
        rs = Nothing
    End Sub

    Public Function getListeSpecialitePrescripteursSNCF() As List(Of String)
        Dim rs As Recordset
        Dim listeSpecialites As New List(Of String)

        ' The identifier list is cleared and rebuilt side by side with the returned labels. Both
        ' are appended only for a non-empty libelle, so position i in one matches position i in
        ' the other. selectSpecialitePrescripteurSNCF relies on this.
        listeIdentifiantsSpecialitesPrescripteursSNCF.Clear()
        sqlstr = "select * from specialites"
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        If rs.EOF And rs.BOF Then
        Else
            rs.MoveFirst()
            Do Until rs.EOF
                If videsinull(rs.Fields("libelle")) <> "" Then
                    listeSpecialites.Add(rs.Fields("libelle").Value)
                    listeIdentifiantsSpecialitesPrescripteursSNCF.Add(rs.Fields("code").Value)
                End If
                rs.MoveNext()
            Loop
        End If

        rs.Close()
        rs = Nothing
        Return listeSpecialites
    End Function

    Public Sub selectSpecialitePrescripteurSNCF(index As Short)
        If index <> -1 Then
            Dim rs
            Dim code As Object = listeIdentifiantsSpecialitesPrescripteursSNCF(index)

            ' The listed codes set speciaprescri100 to -1 and all other codes set it to 0. For
            ' example, code 18 gives -1 and code 20 gives 0.
            If code = 7 Or code = 18 Or code = 19 Or code = 36 Or code = 70 Or code = 77 Then
                speciaprescri100 = -1
            Else
                speciaprescri100 = 0
            End If

            code = listeIdentifiantsSpecialitesPrescripteursSNCF(index)
            ' Str adds a leading space to the number, which does not change the SQL. A missing
            ' specialty row leaves speciaprescriRATP at 0.
            sqlstr = "select ouvratp from specialites where code=" & Str(code) & ""
            rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

            If rs.EOF And rs.BOF Then
                speciaprescriRATP = 0
            Else
                ' speciaprescriRATP is -1 only when ouvratp is -1. A Null value reads as 0.
                If zerosinull(rs.fields("ouvratp")) = -1 Then
                    speciaprescriRATP = -1
                Else
                    speciaprescriRATP = 0
                End If
            End If

            ' The chosen code is stored on the current invoice. An index of -1 instead resets both
            ' flags and the invoice specialty to 0.
            facfse.ident.speciaprescripteur = code
        Else
            speciaprescri100 = 0
            speciaprescriRATP = 0
            facfse.ident.speciaprescripteur = 0
        End If
    End Sub

    Public Function getListePrescripteurs() As List(Of String)
        Dim rs As Recordset
        Dim listePrescripteurs As New List(Of String)

        ' Same side-by-side rule as the specialty list. getIdentifiantPrescripteur and
        ' supprimerPrescripteur turn a position in the returned names back into an identifier
        ' through this list.
        listeIdentifiantsPrescripteurs.Clear()
        sqlstr = "select * from prescripteur order by nompresc"
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        If rs.EOF And rs.BOF Then
        Else
            rs.MoveFirst()
            Do Until rs.EOF
                If videsinull(rs.Fields("nompresc")) <> "" Then
                    listePrescripteurs.Add(rs.Fields("nompresc").Value)
                    listeIdentifiantsPrescripteurs.Add(zerosinull(rs.Fields("identpresc")))
                End If
                rs.MoveNext()
            Loop
        End If

        rs.Close()
        rs = Nothing
        Return listePrescripteurs
    End Function

    Public Function getIdentifiantPrescripteur(index As Integer) As Integer
        ' The index must come from the latest getListePrescripteurs call, because that call
        ' rebuilds the list.
        Return listeIdentifiantsPrescripteurs(index)
    End Function

    Public Sub supprimerPrescripteur(nomPrescripteur As String, indexPrescripteur As Integer)
        ' The row to delete must match both the trimmed name and the identifier at that position.
        sqlstr = "delete from prescripteur where nompresc = '" & Replace(Trim(nomPrescripteur), "'", "''") & "' and identpresc=" & Trim(Str(listeIdentifiantsPrescripteurs(indexPrescripteur))) & ""
        bdd.Execute(sqlstr)
    End Sub

#End Region

#Region "LOT"

    ''' <summary>
    ''' Retourne la liste des lots trouvés en prenant en compte les critères en paramètres
    ''' </summary>
    ''' <param name="etatsASelectionner">Etats des lots à rechercher.</param>
    ''' <param name="arlPositif">Mettre à vrai pour rechercher les lots dont l'ARL reçu est positif</param>
    ''' <param name="arlNegatif">Mettre à vrai pour rechercher les lots dont l'ARL reçu est négatif</param>
    ''' <param name="praticien">Filtre sur le praticien</param>
    ''' <param name="idPraticien">Idetifiant du praticien</param>
    ''' <param name="noLot">Filtre sur l'identifiant du lot</param>
    ''' <returns>Liste des lots trouvés</returns>
    Public Function getLots(etatsASelectionner As List(Of EtatLot), arlPositif As Boolean, arlNegatif As Boolean, praticien As String, idPraticien As String, noLot As String) As Recordset

        Dim sql As String
        Dim where1 As String = ""
        Dim where As String = ""

        ' ARL is joined with LEFT JOIN, so batches without an ARL row are still listed, with Null
        ' ARL columns.
        sql = "SELECT DISTINCTROW ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_ARL_PROV, ENVOI_LOT.NB_TRANS, ENVOI_LOT.ENV_REGROUP_FIC," _
            & " ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ARL_NO_LOT_DRE  ,ENVOI_LOT.ENV_DATE_ENVOI, ENVOI_LOT.ENV_NOM_PRAT," _
            & " ENVOI_LOT.ENV_NBRE_FSE, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_ACCEPTE, ENVOI_LOT.ENV_FSE_MAJ,ENVOI_LOT.ENV_DATE_ARL," _
            & " ENVOI_LOT.ENV_DATE_RECEPT_ARL, ENVOI_LOT.ENV_RSS_SUJET, ENVOI_LOT.ENV_RSS_DEST, ENVOI_LOT.ENV_FICHIER, ENVOI_LOT.ENV_DATE_T_MANUEL, ENVOI_LOT.ENV_TYPE_FLUX," _
            & " ENVOI_LOT.ENV_DESTINATAIRE , ARL.ARL_CODE, ARL.ARL_LIBELLE_TRAIT" _
            & " FROM ENVOI_LOT LEFT JOIN ARL ON ENVOI_LOT.ENV_CODE_ARL = ARL.ARL_CODE "

        'État à 1 sur la table envoi_lot : Attente d'envoi
        If (etatsASelectionner.Contains(EtatLot.ETATLOT_AENVOYER)) Then
            ' Each selected state adds one condition, and the conditions are joined with OR inside
            ' where1.
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 1)")
        End If

        'Etat à 2 sur la table envoi_lot : Différé
        If (etatsASelectionner.Contains(EtatLot.ETATLOT_DIFFERE)) Then
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 2)")
        End If

        'Etat à 3 sur la table envoi_lot : Envoyé
        If (etatsASelectionner.Contains(EtatLot.ETATLOT_ENVOYE)) Then
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 3)")
        End If

        'Etat à 5 sur la table envoi_lot
        If (etatsASelectionner.Contains(EtatLot.ETATLOT_ENVOIEC)) Then
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 5)")
        End If


        'Etat à 7 sur la table envoi_lot : Traité manuellement
        If (etatsASelectionner.Contains(EtatLot.ETATLOT_TRAITEMANUELLEMENT)) Then
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 7)")
        End If

        'Etat à 6 sur la table envoi_lot : A traiter manuellement
        If (etatsASelectionner.Contains(EtatLot.ETATLOT_ATRAITERMANUELLEMENT)) Then
            ' State 6 also needs ENV_ACCEPTE False. Accepted state-6 batches are not selected by
            ' this option.
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 6 AND ENVOI_LOT.ENV_ACCEPTE = False)")
        End If


        'Etat à 4 sur la table envoi_lot : Arl reçu
        If (arlPositif) Then
            ' State 4 is split by ENV_ACCEPTE. The positive and negative flags select the accepted
            ' and refused halves, and setting both selects all state-4 batches.
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 4 AND ENVOI_LOT.ENV_ACCEPTE = True)")
        End If

        If (arlNegatif) Then
            where1 = AddWhereClause(where1, "OR", "(ENVOI_LOT.ENV_ETAT = 4 AND ENVOI_LOT.ENV_ACCEPTE = False)")
        End If

        ' Ajout des différents morceaux de la clause where
        where1 = AddWhereClause(where1, DBNull.Value, DBNull.Value)
        ' where1 is passed through AddWhereClause once more with DBNull.Value arguments and then
        ' ANDed into the main clause as a single group, so the OR conditions stay together.
        If Len(where1) > 0 Then
            where = AddWhereClause(where, "AND", where1)
        End If


        'Sur le nom du praticien
        If Len(praticien) > 0 Then
            ' The name and emitter filters are prefix matches using the Jet wildcard *.
            where = AddWhereClause(where, "AND", "(ENVOI_LOT.ENV_NOM_PRAT like '" & PrepareForSQL(praticien) & "*')")
        End If

        If Len(idPraticien) > 0 Then
            where = AddWhereClause(where, "AND", "(ENVOI_LOT.ENV_NO_EMETTEUR like '" & PrepareForSQL(idPraticien) & "*')")
        End If

        'Sur le numéro de lot ( si c'est un chiffre, c'est une recherche sur le numéro comportant la clé )
        If Len(noLot) > 0 Then

            ' Val reads leading digits. "12A" gives 12 and searches ENV_CODE or ENV_ARL_NO_LOT for
            ' 12. "A12", and "0" too, give 0 and are compared in upper case with
            ' ENV_ARL_NO_LOT_DRE.
            If Val(PrepareForSQL(noLot)) = 0 Then
                'Recherche sur le libellé
                where = AddWhereClause(where, "AND", "(ENV_ARL_NO_LOT_DRE = '" & UCase(PrepareForSQL(noLot)) & "')")
            Else
                'Recherche sur le numéro
                where = AddWhereClause(where, "AND", "(ENV_CODE = " & Val(PrepareForSQL(noLot)) & " OR ENV_ARL_NO_LOT = " & Val(PrepareForSQL(noLot)) & ")")
            End If
        End If

        'Format la clause where si besoin
        where = AddWhereClause(where, DBNull.Value, DBNull.Value)
        ' Without any filter the query runs with no WHERE clause and is still ordered by ENV_CODE.
        If Len(where) > 0 Then
            sql = sql & " WHERE " & where
        End If

        'Order By 
        sql = sql & " ORDER by ENV_CODE"

        ' The recordset comes from base_envoi, not bdd. It is returned open and positioned for
        ' getListeLots to walk.
        getLots = base_envoi.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
    End Function

    Public Function getListeLots(rsListeLot As Recordset) As Lot()

        ' The array is sized from RecordCount and one slot is filled per record read. A count of 0
        ' gives an empty array.
        Dim nbLot As Integer = rsListeLot.RecordCount()
        Dim i As Short = 0
        Dim rsARL As Object
        Dim lotRetour As Lot()

        lotRetour = New Lot(nbLot - 1) {}

        'Liste des lots selectionnés par l'utilisateur , #env, etat, date envoi, prat,nb fse, nblots,sujet_arl,destinataires, typefic
        Do While Not rsListeLot.EOF

            Dim unLot As New Lot()

            ' The mode letter, "D", "T" or "", goes right after the batch code in the label.
            Dim mode As Object = getModeLot(rsListeLot)

            ' The label is code, then mode, then "/", then the ARL batch number, or the DRE label
            ' when that number is 0 or Null. For example, code 15 in mode "T" with ARL batch 302
            ' gives "15T/302".
            If NullDonneZero(rsListeLot.Fields("ENV_ARL_NO_LOT")) = 0 Then
                unLot.nb_lot = rsListeLot.Fields("ENV_CODE").Value & mode & "/" & NullDonneVide(rsListeLot.Fields("ENV_ARL_NO_LOT_DRE"))
            Else
                unLot.nb_lot = rsListeLot.Fields("ENV_CODE").Value & mode & "/" & NullDonneVide(rsListeLot.Fields("ENV_ARL_NO_LOT"))
            End If

            unLot.praticien = rsListeLot.Fields("ENV_NOM_PRAT").Value
            unLot.nb_fse = rsListeLot.Fields("ENV_NBRE_FSE").Value

            'Recherche de l'État
            Select Case rsListeLot.Fields("ENV_ETAT").Value
                ' In-progress and send-in-progress batches are both shown as waiting to be sent. A
                ' state matching no case leaves etat unset.
                Case EtatLot.ETATLOT_ENCOURS
                    unLot.etat = "A envoyer"
                Case EtatLot.ETATLOT_AENVOYER
                    ' A batch waiting to be sent shows as sent again once NB_TRANS is above 0.
                    If NullDonneZero(rsListeLot.Fields("NB_TRANS")) = 0 Then
                        unLot.etat = "A envoyer"
                    Else
                        unLot.etat = "A réenvoyer"
                    End If
                Case EtatLot.ETATLOT_ENVOIEC
                    unLot.etat = "A envoyer"
                Case EtatLot.ETATLOT_DIFFERE
                    unLot.etat = "Différé"
                Case EtatLot.ETATLOT_ENVOYE
                    ' A provisional ARL shows as waiting. Otherwise exactly one transmission shows
                    ' as sent, and any other count shows as re-sent.
                    If rsListeLot.Fields("ENV_ARL_PROV").Value = True Then
                        unLot.etat = "En attente"
                    Else
                        If NullDonneZero(rsListeLot.Fields("NB_TRANS")) = 1 Then
                            unLot.etat = "Envoyé"
                        Else
                            unLot.etat = "Réenvoyé"
                        End If
                    End If
                Case EtatLot.ETATLOT_ARLRECU
                    If rsListeLot.Fields("ENV_ACCEPTE").Value Then
                        unLot.etat = "Accepté"
                    Else
                        unLot.etat = "Refusé"
                    End If
                Case EtatLot.ETATLOT_ATRAITERMANUELLEMENT
                    unLot.etat = "A traiter manuellement"
                Case EtatLot.ETATLOT_TRAITEMANUELLEMENT
                    unLot.etat = "Traité manuellement"
            End Select


            ' A Null send date gives "". Any other value is formatted dd/MM/yyyy.
            If IsDBNull(rsListeLot.Fields("ENV_DATE_ENVOI").Value) Then
                unLot.date_dernier_envoi = ""
            Else
                unLot.date_dernier_envoi = Convert.ToDateTime(rsListeLot.Fields("ENV_DATE_ENVOI").Value).ToString("dd/MM/yyyy")

            End If

            'ARL reçu
            If rsListeLot.Fields("ENV_ETAT").Value = EtatLot.ETATLOT_ARLRECU And IsDBNull(rsListeLot.Fields("ARL_CODE").Value) Then
                ' Reached when an ARL was received but no ARL row was joined. The text depends on
                ' ENV_ACCEPTE, and the date is added only when ENV_DATE_ARL is a valid date.
                If rsListeLot.Fields("ENV_ACCEPTE").Value = True Then
                    If IsDate(rsListeLot.Fields("ENV_DATE_ARL").Value) Then
                        unLot.description_du_traitement = "Lot accepté le " & CDate(rsListeLot.Fields("ENV_DATE_ARL").Value).ToLongDateString
                    Else
                        unLot.description_du_traitement = "Lot accepté (Date Arl Inconnue)"
                    End If
                Else
                    If IsDate(rsListeLot.Fields("ENV_DATE_ARL").Value) Then
                        unLot.description_du_traitement = "Lot refusé le " & CDate(rsListeLot.Fields("ENV_DATE_ARL").Value).ToLongDateString & " suite à un message de service (code 3xxx)"
                    Else
                        unLot.description_du_traitement = "Lot refusé (Date Arl Inconnue)"
                    End If
                End If
            Else
                ' Without an ARL label, the RSP error with the highest ERSP_IDENT for this batch
                ' is used. No error row leaves the description unset. A joined label is used in
                ' lower case.
                If IsDBNull(rsListeLot.Fields("ARL_LIBELLE_TRAIT").Value) Then
                    rsARL = base_envoi.OpenRecordset("select ERSP_LIBELLE from ERREURS_RSP where ERSP_NO_LOT = '" & NullDonneZero(rsListeLot.Fields("ENV_CODE")) & "' ORDER BY ERSP_IDENT DESC", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    If Not rsARL.EOF Then
                        unLot.description_du_traitement = rsARL.Fields("ERSP_LIBELLE").Value
                    End If
                    rsARL.Close()
                    rsARL = Nothing
                Else
                    unLot.description_du_traitement = LCase(NullDonneVide(rsListeLot.Fields("ARL_LIBELLE_TRAIT")))
                End If
            End If

            unLot.sujet_du_message = NullDonneVide(rsListeLot.Fields("ENV_RSS_SUJET"))

            ' An empty RSS recipient gives the destination, then "/", then the grouping file name,
            ' or just the file name when there is no destination. For example, "X" and "F1" give
            ' "X/F1".
            If NullDonneVide(rsListeLot.Fields("ENV_RSS_DEST")) = "" Then
                unLot.destinataire = IIf(NullDonneVide(rsListeLot.Fields("ENV_DESTINATAIRE")) <> "", NullDonneVide(rsListeLot.Fields("ENV_DESTINATAIRE")) & "/", "") & NullDonneVide(rsListeLot.Fields("ENV_REGROUP_FIC"))
            Else
                unLot.destinataire = NullDonneVide(rsListeLot.Fields("ENV_RSS_DEST"))
            End If

            ' i is a Short, so it counts one slot per record up to the RecordCount size.
            lotRetour(i) = unLot
            i = i + 1
            rsListeLot.MoveNext()
        Loop
        Return lotRetour
    End Function

    Public Function getModeLot(ByRef rsListeLot As Recordset) As String

        Dim mode As String = ""

        ' The 24th character of ENV_REGROUP_FIC decides the mode, ignoring case. A shorter value
        ' gives "" from Mid and falls through to ENV_TYPE_FLUX.
        Select Case UCase(Mid(NullDonneVide(rsListeLot.Fields("ENV_REGROUP_FIC")), 24, 1))

            Case "D"

                mode = "D"

            Case "T"
                mode = "T"
            Case Else

                ' ENV_TYPE_FLUX is used only when the file name gives neither "D" nor "T". Any
                ' other value gives the empty mode.
                If NullDonneVide(rsListeLot.Fields("ENV_TYPE_FLUX")) = "D" Then
                    mode = "D"
                ElseIf NullDonneVide(rsListeLot.Fields("ENV_TYPE_FLUX")) = "T" Then
                    mode = "T"

                Else
                    mode = ""
                End If
        End Select

        Return mode
    End Function
#End Region


#Region "FSE"

    Public Function getFeuillesDeSoins(optionsSelectionFse As optionsSelectionFseStr) As Recordset

        Dim sql As String
        Dim where As String = ""

        ' The invoice table is left-joined to praticien and ENVOI_LOT. Invoices without a
        ' practitioner or a batch are still returned, with Null joined columns.
        sql = "SELECT stockage_DES.*, ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ARL_NO_LOT_DRE, praticien.nomps, praticien.prenomps" _
            & " FROM (stockage_DES LEFT JOIN praticien ON stockage_DES.SDES_CODE_PRATICIEN = praticien.idps)" _
            & " LEFT JOIN ENVOI_LOT ON stockage_DES.SDES_NO_LOT = ENVOI_LOT.ENV_CODE "

        ' The TLA view keeps rows stored on the TLA or typed "T". The normal view drops rows
        ' located at 'TLA' or 'TMP' but keeps rows whose location is Null.
        If optionsSelectionFse.fse_Tla Then
            where = AddWhereClause(where, "AND", "(SDES_emplacement_facture = 'TLA' or (stockage_DES.SDES_TYPE_FSE ='T'))")
        Else
            where = AddWhereClause(where, "AND", "(SDES_emplacement_facture is null or (SDES_emplacement_facture <> 'TLA' AND SDES_emplacement_facture <> 'TMP'))")
        End If

        'Sur le praticien
        If Not (optionsSelectionFse.pour_praticien < 0) Then
            ' A negative pour_praticien means all practitioners.
            where = AddWhereClause(where, "AND", "(stockage_DES.SDES_CODE_PRATICIEN = " & optionsSelectionFse.pour_praticien & ")")
            ' In substitute mode, for the current practitioner, rows are also limited to the
            ' emitter built from identremplace and cleidentremplace.
            If moderemplacement And (optionsSelectionFse.pour_praticien = identtableprat) Then
                where = AddWhereClause(where, "AND", "(stockage_DES.SDES_NO_EMETTEUR = '" & identremplace & cleidentremplace & "')")
            End If
        End If

        'Sur le nom du patient ( nom seul ou nom et prénom )
        If Len(optionsSelectionFse.nomPatient) > 0 Then
            ' With no space the text is a surname prefix. Otherwise the last space splits it: "AB
            ' CD EF" matches surnames starting "AB CD EF", or surnames starting "AB CD" together
            ' with first names starting "EF".
            If InStrRev(PrepareForSQL(optionsSelectionFse.nomPatient), " ") = 0 Then
                where = AddWhereClause(where, "AND", "(stockage_DES.SDES_NOMPATIENT like '" & PrepareForSQL(optionsSelectionFse.nomPatient) & "*')")
            Else
                where = AddWhereClause(where, "AND", "((stockage_DES.SDES_NOMPATIENT like '" & PrepareForSQL(optionsSelectionFse.nomPatient) _
                    & "*') OR (stockage_DES.SDES_NOMPATIENT like '" _
                    & Left(PrepareForSQL(optionsSelectionFse.nomPatient), InStrRev(PrepareForSQL(optionsSelectionFse.nomPatient), " ") - 1) _
                    & "*' and stockage_DES.SDES_PRENOMPATIENT like '" _
                    & Right(PrepareForSQL(optionsSelectionFse.nomPatient), Len(PrepareForSQL(optionsSelectionFse.nomPatient)) - InStrRev(PrepareForSQL(optionsSelectionFse.nomPatient), " ")) _
                    & "*'))")
            End If
        End If

        'Sur le numéro de sécurité sociale
        If Len(optionsSelectionFse.numSecSoc) > 0 Then
            ' The social security number is matched as a prefix.
            where = AddWhereClause(where, "AND", "(stockage_DES.SDES_NOSECU like '" & PrepareForSQL(optionsSelectionFse.numSecSoc) & "*')")
        End If

        'Sur le numéro de facture
        If Len(optionsSelectionFse.numFse) > 0 And Val(PrepareForSQL(optionsSelectionFse.numFse)) > 0 Then
            ' Only a value whose Val is above zero filters. It matches the invoice code, the TLA
            ' invoice number or the associated FSE number.
            where = AddWhereClause(where, "AND", "(stockage_DES.SDES_CODE =" & Val(PrepareForSQL(optionsSelectionFse.numFse)) _
                & " or stockage_DES.SDES_NO_FACT_TLA =" & Val(PrepareForSQL(optionsSelectionFse.numFse)) _
                & " or stockage_DES.SDES_NO_FSE_ASSOCIEE =" & Val(PrepareForSQL(optionsSelectionFse.numFse)) & ")")
        End If

        'Sur le numéro de lot
        If Len(optionsSelectionFse.numLot) > 0 Then
            ' The TLA view matches the number as a prefix of the TLA serial number.
            If Not optionsSelectionFse.fse_Tla Then
                ' Mode 1 compares only SDES_NO_LOT.
                If optionsSelectionFse.modeRechercheLot = 1 Then
                    where = AddWhereClause(where, "AND", "(stockage_DES.SDES_NO_LOT = " & Val(PrepareForSQL(optionsSelectionFse.numLot)) & ")")
                Else
                    ' In the other mode, a non-numeric entry matches the DRE batch label in upper
                    ' case, and a number matches either the local or the ARL batch number.
                    If Val(PrepareForSQL(optionsSelectionFse.numLot)) = 0 Then
                        where = AddWhereClause(where, "AND", "(ENVOI_LOT.ENV_ARL_NO_LOT_DRE = '" & UCase(PrepareForSQL(optionsSelectionFse.numLot)) & "')")
                    Else
                        where = AddWhereClause(where, "AND", "(stockage_DES.SDES_NO_LOT = " & Val(PrepareForSQL(optionsSelectionFse.numLot)) _
                            & " or ENVOI_LOT.ENV_ARL_NO_LOT = " & Val(PrepareForSQL(optionsSelectionFse.numLot)) & ")")
                    End If
                End If
            Else
                where = AddWhereClause(where, "AND", "(stockage_DES.SDES_NO_SERIE_TLA like '" & Val(PrepareForSQL(optionsSelectionFse.numLot)) & "*')")
            End If
        End If

        'Sur la date de la facture
        If Len(optionsSelectionFse.dateFse) > 0 Then
            ' The date is matched as a text prefix of SDES_DATFSE, so a partial date selects every
            ' invoice starting with it.
            where = AddWhereClause(where, "AND", "(stockage_DES.SDES_DATFSE like '" & PrepareForSQL(optionsSelectionFse.dateFse) & "*')")
        End If

        'Sur le type et l'état des factures
        If Not optionsSelectionFse.selectionToutesFse Then
            ' Outside the TLA view, the chosen type groups are ORed together, the chosen status
            ' groups are ORed together, and the two groups are then ANDed. Choosing nothing in a
            ' group leaves it unfiltered.
            Dim whereEtat As String = ""
            If Not optionsSelectionFse.fse_Tla Then
                If optionsSelectionFse.selectionSecuriseOuSsVitale Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_TYPE_FSE = 'E' OR stockage_DES.SDES_TYPE_FSE = 'S')")
                End If
                If optionsSelectionFse.selectionNonSecuriseOuDegrades Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_TYPE_FSE = 'I' OR stockage_DES.SDES_TYPE_FSE = 'G')")
                End If
                If optionsSelectionFse.selectionDesynchronisees Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_TYPE_FSE = 'D')")
                End If
                whereEtat = AddWhereClause(whereEtat, DBNull.Value, DBNull.Value)
                If Len(whereEtat) > 0 Then
                    where = AddWhereClause(where, "AND", whereEtat)
                End If

                whereEtat = ""
                ' Status depends on the order of the steps: unsigned, signed, transmitting, then
                ' ARL accepted or refused. Cancelled rows count as processed or refused only
                ' through their manual-handling flags.
                If optionsSelectionFse.selectionNonSignees Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_ANNULEE = 0 and stockage_DES.SDES_FSE_SIGNEE = 0 AND stockage_DES.SDES_TRANSMISE = 0 AND stockage_DES.SDES_ARL = 0)")
                End If
                If optionsSelectionFse.selectionSignees Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_ANNULEE = 0 and stockage_DES.SDES_FSE_SIGNEE <> 0 AND stockage_DES.SDES_TRANSMISE = 0 AND stockage_DES.SDES_ARL = 0)")
                End If
                If optionsSelectionFse.selectionTransEnCours Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_ANNULEE = 0 and stockage_DES.SDES_TRANSMISE <> 0 AND stockage_DES.SDES_ARL = 0)")
                End If
                If optionsSelectionFse.selectionTraitees Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_ANNULEE = 0 and stockage_DES.SDES_ARL <> 0 AND stockage_DES.SDES_ACCEPTEE <> 0)")
                    whereEtat = AddWhereClause(whereEtat, "OR", "(SDES_ANNULEE <> 0 AND SDES_TRAITEMAN <> 0)")
                End If
                If optionsSelectionFse.selectionRefusees Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_ANNULEE = 0 and stockage_DES.SDES_ARL <> 0 AND stockage_DES.SDES_ACCEPTEE = 0)")
                    whereEtat = AddWhereClause(whereEtat, "OR", "(SDES_ANNULEE <> 0 AND SDES_ATRAITERMAN <> 0 AND SDES_TRAITEMAN = 0)")
                End If
                whereEtat = AddWhereClause(whereEtat, DBNull.Value, DBNull.Value)
                If Len(whereEtat) > 0 Then
                    where = AddWhereClause(where, "AND", whereEtat)
                End If
            Else
                ' The TLA view always excludes cancelled rows and filters only on SDES_ETAT_TLA.
                ' Null or 0 counts as unsigned and 1 counts as signed.
                where = AddWhereClause(where, "AND", "(stockage_DES.SDES_ANNULEE = False)")

                whereEtat = ""
                If optionsSelectionFse.selectionNonSignees Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_ETAT_TLA is null OR stockage_DES.SDES_ETAT_TLA = 0)")
                End If
                If optionsSelectionFse.selectionSignees Then
                    whereEtat = AddWhereClause(whereEtat, "OR", "(stockage_DES.SDES_ETAT_TLA = 1)")
                End If
                whereEtat = AddWhereClause(whereEtat, DBNull.Value, DBNull.Value)
                If Len(whereEtat) > 0 Then
                    where = AddWhereClause(where, "AND", whereEtat)
                End If
            End If
        End If

        'Format la clause where si besoin
        where = AddWhereClause(where, DBNull.Value, DBNull.Value)
        ' ORDER BY SDES_CODE is added together with the WHERE clause.
        If Len(where) > 0 Then
            sql = sql & " WHERE " & where & " ORDER BY SDES_CODE"
        End If

        ' The recordset is returned open, for getListeFSE and getCodeAssocieFse to read.
        Return bdd.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
    End Function

    Public Function getListeFSE(rsListeFSE As Recordset) As structFSE()

        ' At most 10 invoices are turned into rows. With 25 records the array holds the first 10
        ' in recordset order.
        Dim nbFse As Integer = rsListeFSE.RecordCount
        If nbFse > 10 Then nbFse = 10

        Dim listeFse(nbFse - 1) As structFSE
        Dim i As Integer = 0

        ' The loop also stops at EOF, so fewer records than the cap fill the array exactly.
        Do While Not rsListeFSE.EOF AndAlso i < nbFse

            Dim fse As New structFSE()
            Dim code As String

            ' The mode letter's position depends on the invoice type: character 43 of
            ' SDES_REGROUP_LOT for type 2, none for type 3, character 21 otherwise. getModeFse
            ' follows the same rule.
            If NullDonneZero(rsListeFSE.Fields("SDES_TYPE_FACTURE")) = 2 Then
                code = UCase(Mid(NullDonneVide(rsListeFSE.Fields("SDES_REGROUP_LOT")), 43, 1))
            ElseIf NullDonneZero(rsListeFSE.Fields("SDES_TYPE_FACTURE")) = 3 Then
                code = ""
            Else
                code = UCase(Mid(NullDonneVide(rsListeFSE.Fields("SDES_REGROUP_LOT")), 21, 1))
            End If

            Dim mode, libelleMode, typeFacture, typeFse As String

            ' "D" and "T" from the batch text win. Otherwise SDES_TYPE_FLUX decides, and anything
            ' else gives no mode and no label.
            Select Case code
                Case "D"
                    libelleMode = " (Démo)"
                    mode = "D"
                Case "T"
                    libelleMode = " (Test)"
                    mode = "T"
                Case Else
                    If videsinull(rsListeFSE.Fields("SDES_TYPE_FLUX")) = "T" Then
                        libelleMode = " (Test)"
                        mode = "T"
                    ElseIf videsinull(rsListeFSE.Fields("SDES_TYPE_FLUX")) = "D" Then
                        libelleMode = " (Démo)"
                        mode = "D"
                    Else
                        libelleMode = ""
                        mode = ""
                    End If
            End Select

            ' Type 2 is labelled DRE, type 3 FAC and every other value FSE.
            Select Case NullDonneZero(rsListeFSE.Fields("SDES_TYPE_FACTURE"))
                Case "2"
                    typeFacture = "DRE"
                Case "3"
                    typeFacture = "FAC"
                Case Else
                    typeFacture = "FSE"
            End Select

            ' The label is code, then mode, then "/", then type, then a number. The number is the
            ' TLA invoice number if there is one, then the associated FSE number for a DRE, and
            ' otherwise the invoice's own code. For example, code 40 in no mode gives "40/FSE40".
            If NullDonneZero(rsListeFSE.Fields("SDES_NO_FACT_TLA")) <> 0 Then
                fse.facture = rsListeFSE.Fields("SDES_CODE").Value & mode & "/" & typeFacture & rsListeFSE.Fields("SDES_NO_FACT_TLA").Value
            Else
                If NullDonneZero(rsListeFSE.Fields("SDES_TYPE_FACTURE")) = 2 Then
                    If NullDonneZero(rsListeFSE.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                        fse.facture = rsListeFSE.Fields("SDES_CODE").Value & mode & "/" & typeFacture & rsListeFSE.Fields("SDES_NO_FSE_ASSOCIEE").Value
                    Else
                        fse.facture = rsListeFSE.Fields("SDES_CODE").Value & mode & "/" & typeFacture & rsListeFSE.Fields("SDES_CODE").Value
                    End If
                Else
                    fse.facture = rsListeFSE.Fields("SDES_CODE").Value & mode & "/" & typeFacture & rsListeFSE.Fields("SDES_CODE").Value
                End If
            End If

            ' The batch label follows the getListeLots pattern. An invoice with no batch number
            ' gets "".
            If NullDonneZero(rsListeFSE.Fields("SDES_NO_LOT")) <> 0 Then
                If NullDonneZero(rsListeFSE.Fields("ENV_ARL_NO_LOT")) > 0 Then
                    fse.noLot = NullDonneZero(rsListeFSE.Fields("SDES_NO_LOT")) & mode & "/" & NullDonneVide(rsListeFSE.Fields("ENV_ARL_NO_LOT"))
                Else
                    fse.noLot = NullDonneZero(rsListeFSE.Fields("SDES_NO_LOT")) & mode & "/" & NullDonneVide(rsListeFSE.Fields("ENV_ARL_NO_LOT_DRE"))
                End If
            Else
                fse.noLot = ""
            End If

            ' Surname and first name are joined with a space. A row with no joined practitioner
            ' has Null in both.
            fse.praticien = rsListeFSE.Fields("nomps").Value & " " & rsListeFSE.Fields("prenomps").Value
            fse.patient = Trim(videsinull(rsListeFSE.Fields("SDES_NOMPATIENT"))) & " " & videsinull(rsListeFSE.Fields("SDES_PRENOMPATIENT"))
            fse.noSS = NullDonneVide(rsListeFSE.Fields("SDES_NOSECU"))

            If IsDBNull(rsListeFSE.Fields("SDES_DATFSE").Value) Then
                fse.dateFS = ""
            Else
                fse.dateFS = rsListeFSE.Fields("SDES_DATFSE").Value
            End If

            typeFse = ""
            ' Each stored type letter has its own label, and an unknown letter shows "?".
            Select Case rsListeFSE.Fields("SDES_TYPE_FSE").Value
                Case "I"
                    typeFse = "Non Séc."
                Case "S"
                    typeFse = "Sans Vitale"
                Case "T"
                    typeFse = "TLA"
                Case "E"
                    typeFse = "Sécurisé"
                Case "D"
                    typeFse = "Désync."
                Case "G"
                    typeFse = "Dégradé"
                Case Else
                    typeFse = "?"
            End Select

            ' TLA rows show cancelled first. State 0 shows "A Charger" when never loaded and "A
            ' Recharger" otherwise. State 1 shows "Chargée" only when loaded exactly once and
            ' "Rechargée" otherwise.
            If typeFse = "TLA" Then
                If rsListeFSE.Fields("SDES_ANNULEE").Value Then
                    fse.mode_etat = "TLA / Annulée"
                Else
                    Select Case NullDonneZero(rsListeFSE.Fields("SDES_ETAT_TLA"))
                        Case 0S
                            If NullDonneZero(rsListeFSE.Fields("SDES_NB_CHARG_TLA")) = 0 Then
                                fse.mode_etat = "TLA / A Charger"
                            Else
                                fse.mode_etat = "TLA / A Recharger"
                            End If
                        Case 1S
                            If NullDonneZero(rsListeFSE.Fields("SDES_NB_CHARG_TLA")) = 1 Then
                                fse.mode_etat = "TLA / Chargée"
                            Else
                                fse.mode_etat = "TLA / Rechargée"
                            End If
                        Case Else
                            fse.mode_etat = "TLA / To do"
                    End Select
                End If
            Else
                ' The first true test wins: cancelled, then ARL, then transmitted, then
                ' transmission requested, then signed, then unsigned. A signed "D" invoice shows
                ' as pre-signed.
                If rsListeFSE.Fields("SDES_ANNULEE").Value Then
                    If rsListeFSE.Fields("SDES_TRAITEMAN").Value Then
                        fse.mode_etat = typeFse & " / Traitée manuellement"
                    ElseIf rsListeFSE.Fields("SDES_ATRAITERMAN").Value Then
                        fse.mode_etat = typeFse & " / A traiter manuellement"
                    Else
                        fse.mode_etat = typeFse & " / Annulée"
                    End If
                ElseIf rsListeFSE.Fields("SDES_ARL").Value Then
                    If rsListeFSE.Fields("SDES_ACCEPTEE").Value Then
                        fse.mode_etat = typeFse & " / Transmise"
                    Else
                        fse.mode_etat = typeFse & " / Refusée"
                    End If
                ElseIf rsListeFSE.Fields("SDES_TRANSMISE").Value Then
                    fse.mode_etat = typeFse & " / Trans. en cours"
                ElseIf rsListeFSE.Fields("SDES_TRANS_DEMANDEE").Value Then
                    fse.mode_etat = typeFse & " / Trans. demandée"
                ElseIf rsListeFSE.Fields("SDES_FSE_SIGNEE").Value Then
                    If rsListeFSE.Fields("SDES_TYPE_FSE").Value = "D" Then
                        fse.mode_etat = typeFse & " / Pré-signée"
                    Else
                        fse.mode_etat = typeFse & " / Signée"
                    End If
                Else
                    fse.mode_etat = typeFse & " / Non signée"
                End If
            End If

            listeFse(i) = fse
            i = i + 1
            rsListeFSE.MoveNext()
        Loop

        Return listeFse
    End Function

    ''' <summary>
    ''' Récupére le code associé à partir d'une fse
    ''' </summary>
    Public Function getCodeAssocieFse(ByRef rsfse As Recordset) As String

        ' Picks the same number that getListeFSE puts after the type in the invoice label: the TLA
        ' number first, then the associated FSE for a DRE, and otherwise the invoice's own code.
        If NullDonneZero(rsfse.Fields("SDES_NO_FACT_TLA")) <> 0 Then
            Return rsfse.Fields("SDES_NO_FACT_TLA").Value
        ElseIf NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE")) = 2 Then

            If NullDonneZero(rsfse.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                Return rsfse.Fields("SDES_NO_FSE_ASSOCIEE").Value
            Else
                Return rsfse.Fields("SDES_CODE").Value
            End If

        Else
            Return rsfse.Fields("SDES_CODE").Value
        End If
    End Function

    Public Function getModeFse(ByRef rsfse As Recordset) As String

        Dim code As String = ""
        Dim mode As String = ""

        ' Gives the same mode letter getListeFSE uses, from the same character positions and
        ' SDES_TYPE_FLUX fallback, without the display text.
        If NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE")) = 2 Then
            code = UCase(Mid(NullDonneVide(rsfse.Fields("SDES_REGROUP_LOT")), 43, 1))
        ElseIf NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE")) = 3 Then
            code = ""
        Else
            code = UCase(Mid(NullDonneVide(rsfse.Fields("SDES_REGROUP_LOT")), 21, 1))
        End If
        Select Case code

            Case "D"
                mode = "D"

            Case "T"
                mode = "T"
            Case Else
                If videsinull(rsfse.Fields("SDES_TYPE_FLUX")) = "T" Then

                    mode = "T"

                ElseIf videsinull(rsfse.Fields("SDES_TYPE_FLUX")) = "D" Then

                    mode = "D"

                Else
                    mode = ""
                End If
        End Select
        Return mode
    End Function
#End Region

End Module
End Namespace
