' Links the payment-entry screen to the database and to sibling modules. It loads payment modes
' and third-party payers from tables into the shared lists listeIdentifiantsReglements and
' listeIdentifiantsTiersPayants, keeps the payment being entered in ereglement, and reads, filters
' and totals rows of paiements and retourpaiements. The shared lists turn a displayed list
' position into a table identifier, so they must be filled before setReglement,
' getListeReglementDetails, getModeReglement or reglementpartiel index into them. Bank navigation
' works on the shared recordset bqmed, which ouvrirRemiseEnBanque opens. Several queries build
' their text in the shared sqlstr and read through the shared rs.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports Teleservices.UpgradeSupport
Imports DAO
Namespace ZenveLio
Public Module interface_entree_reglement

    ''' <summary>
    ''' One row per payment returned by getInfosReglements. Amounts stay Double and dates are
    ''' dd/MM/yyyy text. This is a separate type from infosReglement, which getReglement returns.
    ''' </summary>
    Public Structure infosReglements
        Dim payeur As String
        Dim banquePayeur As String
        Dim montantPaye As Double
        Dim devise As String
        Dim datePaiement As String
        Dim hp As Boolean
        Dim remisenbanque As String
    End Structure

    ''' <summary>
    ''' Clears the payment count before Initialize is called on the in-progress payment record.
    ''' </summary>
    Public Sub initialiserReglement()

        ereglement.nbpai = 0
        ereglement.Initialize()

    End Sub

    ''' <summary>
    ''' indexReglement is a position in the list loaded by chargerListeReglement, not a table
    ''' identifier. When the identifier at that position is 10, it returns False and leaves
    ''' ereglement unchanged. Otherwise it stores the position itself in the entry at index nbpai.
    ''' For example, with identifiers {1,2,10}, index 2 is refused.
    ''' </summary>
    Public Function setReglement(ByVal indexReglement As Short) As Boolean

        If listeIdentifiantsReglements(indexReglement) = 10 Then Return False

        ereglement.pai(ereglement.nbpai).modereg = indexReglement

        Return True

    End Function
    Public Function chargerListeReglement() As List(Of String)

        Dim sqlstring As String
        Dim rs As DAO.Recordset
        Dim lienag2035 As Integer

        lienag2035 = GetPrivateProfileint("general", "lienag2035", 0, tcecini)
        If lienag2035 = 1 Then
            ' charges en fonction du contexte elles seront reduites
            'dans le cas des lots
            ' la vérif ce fera par la liste des dispense

        Else

        End If

        Dim listLibelleReglement As New List(Of String)

        ' Labels and identifiers are added in the same loop, so position i in the returned list
        ' and in the shared list always refer to the same row.
        listeIdentifiantsReglements.Clear()

        ' When the option is nonzero, every mode is loaded. Otherwise only identifiers below 10
        ' are loaded, so 10 and above appear only with the option set.
        If GetPrivateProfileint("options", "reglementapresvitale", 0, tcecini) Then
            sqlstring = "select * from modereglement"
        Else
            sqlstring = "select * from modereglement where ident<10"
        End If
        rs = bdd.OpenRecordset(sqlstring, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' For an empty table both lists stay empty, and the recordset is still closed below.
        If (rs.EOF And rs.BOF) Then

        Else

            Do While Not rs.EOF

                ' A null libelle becomes text through videsinull. A null ident goes through
                ' zerosinull, and CShort requires it to fit the Short range.
                listLibelleReglement.Add(videsinull(rs.Fields("libelle")))
                listeIdentifiantsReglements.Add(CShort(zerosinull(rs.Fields("ident"))))

                rs.MoveNext()
            Loop

        End If
        rs.Close()
        rs = Nothing

        Return listLibelleReglement

    End Function
    ''' <summary>
    ''' Fills the identifiers with the fixed values 0 to 5 and 99 without reading any table or
    ''' producing labels.
    ''' </summary>
    Public Sub chargerDateListeTiersPayantsDefaut()

        listeIdentifiantsTiersPayants.Clear()
        listeIdentifiantsTiersPayants.Add(0)
        listeIdentifiantsTiersPayants.Add(1)
        listeIdentifiantsTiersPayants.Add(2)
        listeIdentifiantsTiersPayants.Add(3)
        listeIdentifiantsTiersPayants.Add(4)
        listeIdentifiantsTiersPayants.Add(5)
        listeIdentifiantsTiersPayants.Add(99)

    End Sub
    Public Function chargerListeTiersPayants() As List(Of String)

        Dim sqlstring As String
        Dim rs As DAO.Recordset

        Dim listLibelleTiersPayants As New List(Of String)

        ' Cleared before reading, so a failed or empty read leaves no stale identifiers behind.
        listeIdentifiantsTiersPayants.Clear()

        sqlstring = "select * from tierspayant"
        rs = bdd.OpenRecordset(sqlstring, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        If (rs.EOF And rs.BOF) Then

        Else

            Do While Not rs.EOF

                listeIdentifiantsTiersPayants.Add(CShort(zerosinull(rs.Fields("ident"))))
                listLibelleTiersPayants.Add(videsinull(rs.Fields("libelle")))

                rs.MoveNext()
            Loop

            ' Entry 99 is appended only when the table had rows and lienag2035 equals 1. An empty
            ' table gives an empty list even with that option.
            If GetPrivateProfileint("general", "lienag2035", 0, tcecini) = 1 Then
                ' et paye par le patient suivant
                listeIdentifiantsTiersPayants.Add(99)
                listLibelleTiersPayants.Add("Paiement par le patient suivant")
            End If

        End If

        rs.Close()
        rs = Nothing

        Return listLibelleTiersPayants

    End Function
    ''' <summary>
    ''' Builds one display line per entry from 1 to nbpai, so entry 0 is never listed. Each line
    ''' holds the payer identifier, two spaces, the mode identifier, a tab, the amount with two
    ''' decimals, two tabs and the bank code.
    ''' </summary>
    Public Function getListeReglementDetails() As List(Of String)

        ' creation de la liste a afficher

        Dim liste As New List(Of String)

        If ereglement.nbpai > 0 Then
            Dim i As Short

            For i = 1 To ereglement.nbpai

                ' typetp and modereg are list positions translated through the shared lists, which
                ' must still be in the order they had when the positions were chosen. For example,
                ' typetp 1 and modereg 0 with lists {0,1,...} and {1,...} and amount 12.5 give "1
                ' 1" then "12.50".
                liste.Add(Trim(CStr(listeIdentifiantsTiersPayants(ereglement.pai(i).typetp))) & "  " &
                          CStr(listeIdentifiantsReglements(ereglement.pai(i).modereg)) & vbTab & "  " &
                          ereglement.pai(i).montantpaye.ToString("0.00") & vbTab & vbTab &
                          ereglement.pai(i).codbanq)

            Next i
        End If

        Return liste

    End Function
    ''' <summary>
    ''' Returns the identifier of the mode for the last entry, at index nbpai, or -1 when no payment
    ''' has been entered.
    ''' </summary>
    Public Function getModeReglement() As Integer

        If ereglement.nbpai > 0 Then
            Return listeIdentifiantsReglements(ereglement.pai(ereglement.nbpai).modereg)
        Else
            Return -1
        End If

    End Function
    Public Sub enregregfsetla(ByVal nofact As Integer)

        mreglement.enregregfsetla(nofact)

    End Sub
    ''' <summary>
    ''' Only the payer position is translated to an identifier. The mode position is passed
    ''' unchanged, and montantRegle is ByRef, so the callee may change it.
    ''' </summary>
    Public Function reglementpartiel(ByRef montantRegle As String, ByVal indexReglement As Integer,
                                     ByVal indexTiersPayant As Integer, ByVal payeur As String,
                                     ByVal montantAPayer As String, ByVal codeBanque As String,
                                     ByVal dateEncaissement As String, ByVal banqueHorsRegion As Boolean) As Integer

        Return mreglement.reglementpartiel(montantRegle, indexReglement, listeIdentifiantsTiersPayants(indexTiersPayant),
                                payeur, montantAPayer, codeBanque, dateEncaissement, banqueHorsRegion)

    End Function

    Public Sub enregistrerReglement(ByVal params As parametresSauvegardeReglement, ByVal exportVersAg2035 As Boolean, ByVal reglementSeul As Boolean)

        ' The export runs first, and only when exporting is asked for and at least one of tpAmo or
        ' tpComp is set. The Boolean is passed as Short 1 or 0.
        If exportVersAg2035 Then

            If params.tpAmo Or params.tpComp Then

                Dim reglementSeulInterne As Short = 0

                If reglementSeul Then
                    reglementSeulInterne = 1
                End If

                ' A failed export only resets the cursor, and local saving below still runs.
                If Not mag2035.savag2035(params, reglementSeulInterne) Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If

            End If
        End If

        ' Saves nombrefse sheets, or one when reglementSeul is True. If nombrefse is 0 and
        ' reglementSeul is False, nothing is saved.
        Dim nbComplet As Integer = nombrefse
        If reglementSeul Then
            nbComplet = 1
        End If

        ' indicefse has no declaration here, so under Option Explicit it is a variable declared
        ' elsewhere, and its value on each pass stays visible outside this loop. The patient name
        ' is cut to 50 characters.
        For indicefse = 1 To nbComplet
            enregactes(Left(params.nomCompletPatient, 50))
            enregpaiement(params.tpAmo, params.tpComp, params.dateFeuilleDeSoins, Left(params.nomCompletPatient, 50))
        Next

    End Sub

    Public Sub exporterLigneRetourVersAg2035(ByVal ligne As ligneRetour, ByVal marquertraités As Short)

        mag2035.exporterLigneRetourVersAg2035(ligne, marquertraités)

    End Sub
    ''' <summary>
    ''' Joins the bank code, branch code and account number of the current bqmed row with slashes.
    ''' Null fields become empty, so a missing branch gives "A//C".
    ''' </summary>
    Public Function getlibelleBanqueCourante() As String

        Return videsinull(bqmed.Fields("codebanque")) & "/" &
               videsinull(bqmed.Fields("codeguichet")) & "/" &
               videsinull(bqmed.Fields("numerodecompte"))

    End Function
    ''' <summary>
    ''' Steps back one row and, if that passes the first row, moves back to the first row so the
    ''' cursor stays on a record. It returns False only when the cursor was already before the
    ''' start.
    ''' </summary>
    Public Function selectBanquePrecedente() As Boolean

        If Not bqmed.BOF Then

            bqmed.MovePrevious()
            If bqmed.BOF Then
                bqmed.MoveFirst()
            End If

            Return True
        Else

            Return False

        End If

    End Function
    ''' <summary>
    ''' Mirror of selectBanquePrecedente: it stays on the last row after passing the end, and
    ''' returns False only when the cursor was already past the end.
    ''' </summary>
    Public Function selectBanqueSuivante() As Boolean

        If Not bqmed.EOF Then

            bqmed.MoveNext()
            If bqmed.EOF Then
                bqmed.MoveLast(0)
            End If

            Return True
        Else

            Return False

        End If

    End Function
    ''' <summary>
    ''' The index is used as-is on the shared codbqe array.
    ''' </summary>
    Public Function getCodeBanqueAg2035(ByVal index As Integer) As String

        Return codbqe(index)

    End Function
    Public Function getLibellesBanques() As List(Of String)

        Return mag2035.getLibellesBanques()

    End Function
    ''' <summary>
    ''' The name goes through PrepareForSQL and is then trimmed. A row is inserted only when no
    ''' banque row has that exact name, so repeated calls with the same name add nothing.
    ''' </summary>
    Public Sub miseAJourBanque(ByVal nomBanque As String)

        Dim snombanque As String
        Dim rs As DAO.Recordset

        snombanque = Trim(PrepareForSQL(nomBanque))
        sqlstr = "select * from banque where nom = '" & snombanque & "'"
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If (rs.EOF And rs.BOF) Then
            sqlstr = "insert into banque (nom) values ('" & snombanque & "')"
            bdd.Execute(sqlstr)
        End If
        rs.Close()
        rs = Nothing

    End Sub
    Public Function conversionDevisePaiement(ByRef montant As Double) As Double

        Return mpaiements.conversiondevisepaiement(montant)

    End Function
    Public Function savfse2035(ByVal nofse As Integer, ByRef optionsave As Object,
                               ByVal regimePat As String, ByVal caissePat As String,
                               ByVal centrePat As String) As Boolean

        Return mag2035.savfse2035(nofse, optionsave, regimePat, caissePat, centrePat)

    End Function
    Function CompteHonorairesParDefautAg7(ByRef base As String) As String

        Return mag2035.CompteHonorairesParDefautAg7(base)

    End Function
    ''' <summary>
    ''' Opens banquemedecin as an updatable dynaset into bqmed, which the label and navigation
    ''' functions read. It returns False for an empty table, but the recordset stays open in both
    ''' cases.
    ''' </summary>
    Public Function ouvrirRemiseEnBanque() As Boolean

        sqlstr = "select * from banquemedecin"
        bqmed = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If (bqmed.EOF And bqmed.BOF) Then
            Return False
        Else
            Return True
        End If

    End Function
    Public Function exportRSP_Ag2035(ByVal noRSP As String, ByVal reference As String,
                                     ByVal optionExport As Integer, ByVal marquertraités As Boolean) As Integer

        Return mag2035.exportRSP_Ag2035(noRSP, reference, optionExport, marquertraités)

    End Function
    ''' <summary>
    ''' Marks with "R" in remisenbanque each row whose position, counted from 1, is True in tabsel.
    ''' Element 0 is never read, and tabsel needs an element for every row. For example, three rows
    ''' with tabsel {_,False,True,True} mark rows 2 and 3 and return True. It returns False when
    ''' nothing was marked.
    ''' </summary>
    Public Function remettreEnBanqueEnregistrements(ByRef rs As Recordset, ByVal tabsel() As Boolean) As Boolean

        Dim i As Integer
        Dim compteur As Short = 0

        ' An empty recordset returns before any transaction is begun.
        If rs.BOF And rs.EOF Then Return False

        ' The edits run inside one transaction on the default engine, committed after the last
        ' row.
        DAODBEngine_definst.BeginTrans()

        i = 0
        rs.MoveFirst()
        Do While rs.EOF = False
            i = i + 1
            If tabsel(i) = True Then
                compteur = compteur + 1
                rs.Edit()
                rs.Fields("remisenbanque").Value = "R"
                rs.Update(1, False)
            End If
            rs.MoveNext()
        Loop

        DAODBEngine_definst.CommitTrans()
        If compteur = 0 Then
            Return False
        Else
            Return True
        End If

    End Function
    Public Sub majlienag2035(ByRef lienbanque As Object, ByRef nomimport As Object, ByRef nomfichierlien As Object)

        mag2035.majlienag2035(lienbanque, nomimport, nomfichierlien)

    End Sub
    Public Function ev79exportrsp(ByVal identrsp As Integer, ByVal exporterdetail As Boolean,
                                  ByVal exporterreglement As Boolean, ByRef retmsg As String,
                                  ByRef nbecritures As Integer) As Boolean

        Return mag2035.ev79exportrsp(identrsp, exporterdetail, exporterreglement, retmsg, nbecritures)

    End Function
    ''' <summary>
    ''' Opens the payments with this identifier, ordered by nofse, and edits only the first row. The
    ''' paid amount is set to the amount due, with null read as zero, and the payer type is emptied.
    ''' Rows with an empty type are excluded by getReglement and getMontantTotalAttenduFse.
    ''' </summary>
    Public Sub validerRetourPaiement(ByVal identPaiement As Integer)

        sqlstr = "select * from paiements where "
        sqlstr += "identpaiement" & "=" & Trim(Str(identPaiement)) & " order by nofse"
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If (rs.EOF And rs.BOF) Then
        Else

            rs.Edit()
            rs.Fields("montantpaye").Value = zerorsinull(rs.Fields("montantdu"))
            rs.Fields("typetierspayant").Value = ""
            rs.Update(1, False)
        End If
        rs.Close()
        rs = Nothing

    End Sub
    ''' <summary>
    ''' Every result has a non-empty payer type. Rows are limited to the current practitioner unless
    ''' toutPraticien is set. With both or neither of amo and amc there is no type filter; only amo
    ''' keeps CPAM and only amc keeps COMP.
    ''' </summary>
    Public Function getReglement(ByVal toutPraticien As Boolean, ByVal amo As Boolean, ByVal amc As Boolean,
                                 ByVal noFse As String, ByVal dateDebut As String, ByVal dateFin As String,
                                 ByVal nomPatient As String, ByRef tropDEnregistrements As Boolean, Optional inverserTri As Boolean = False) As List(Of infosReglement)

        tropDEnregistrements = False
        sqlstr = "select * from paiements where "
        sqlstr = sqlstr & "typetierspayant<>''"
        If Not toutPraticien Then
            sqlstr = sqlstr & " and identps=" & Trim(Str(identtableprat))
        End If
        If (amo And amc) Or (Not amo And Not amc) Then
        Else
            If amo Then
                sqlstr = sqlstr & " and typetierspayant='CPAM'"
            Else
                sqlstr = sqlstr & " and typetierspayant='COMP'"
            End If
        End If

        ' The number is used only when numeric. It goes through CDbl and Str, and Trim removes the
        ' leading space Str adds, so "12" becomes "12".
        If (noFse <> "" And IsNumeric(noFse)) Then
            sqlstr = sqlstr & " and nofse=" & Trim(Str(CDbl(noFse)))
        End If

        If (dateDebut <> "" And IsDate(dateDebut)) Then
            ' Dates are written as MM/dd/yyyy between # signs, the DAO date literal form. Text
            ' that is not a date is ignored rather than rejected.
            sqlstr = sqlstr & " and datefds>=#" & CDate(dateDebut).ToString("MM/dd/yyyy") & "# "
        End If

        If (dateFin <> "" And IsDate(dateFin)) Then
            sqlstr = sqlstr & " and datefds<=#" & CDate(dateFin).ToString("MM/dd/yyyy") & "#"
        End If

        If (nomPatient <> "") Then
            ' Matches names starting with the normalized text in either patient or payeur, using
            ' the * wildcard of DAO LIKE. Single quotes are doubled.
            sqlstr = sqlstr & " and (patient like '" & Replace(normalizenomprenom(nomPatient), "'", "''") &
                     "*' or payeur like '" & Replace(normalizenomprenom(nomPatient), "'", "''") & "*')"
        End If
        ' le max d'enreg est limitée à 5000
        If (inverserTri) Then
            sqlstr += " order by nofse desc"
        Else
            sqlstr += " order by nofse"
        End If

        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        Dim listPaiements As New List(Of infosReglement)

        If (rs.EOF And rs.BOF) Then
            ' aucune donnee a regler donc rien a faire on quitte
        Else

            Do While Not rs.EOF

                ' Keeps at most 5000 rows. The flag becomes True only when a 5001st row exists, so
                ' exactly 5000 rows leave it False.
                If (listPaiements.Count < 5000) Then

                    Dim paiement As New infosReglement()

                    paiement.identPaiement = rs.Fields("identpaiement").Value
                    paiement.dateActes = (videsinulldate(rs.Fields("Datevisite"))).ToString("dd/MM/yyyy")
                    paiement.devise = videsinull(rs.Fields("Devise"))
                    ' Any devise other than "F", including an empty one, is shown as sigleeuro.
                    If (paiement.devise <> "F") Then paiement.devise = sigleeuro
                    ' Amounts are stored as text with two decimals, so 3 becomes "3.00".
                    paiement.montantDu = (zerorsinull(rs.Fields("Montantdu"))).ToString("0.00")
                    paiement.montantPaye = (zerorsinull(rs.Fields("Montantpaye"))).ToString("0.00")
                    paiement.montantTotal = (zerorsinull(rs.Fields("Montanttotal"))).ToString("0.00")
                    paiement.noFse = zerosinull(rs.Fields("nofse"))
                    paiement.typeTiersPayant = videsinull(rs.Fields("typetierspayant"))
                    paiement.patient = videsinull(rs.Fields("patient"))
                    listPaiements.Add(paiement)
                Else
                    tropDEnregistrements = True
                    Exit Do
                End If
                rs.MoveNext()

            Loop
        End If
        rs.Close()
        rs = Nothing

        Return listPaiements

    End Function
    Public Sub traitemajregroupementsGIE(ByVal listSelectionnes As List(Of ligneSelectionnesCSV))

        majcsv.traitemajregroupementsGIE(listSelectionnes)

    End Sub
    Public Sub traiteMAJconventionsGIE(ByVal listSelectionnes As List(Of ligneSelectionnesCSV))

        majcsv.traiteMAJconventionsGIE(listSelectionnes)

    End Sub
    ''' <summary>
    ''' Adds the amount due of each row with a non-empty payer type onto totalAttendu, which is
    ''' ByRef and never reset here, so the caller must start it at zero. With rows 10 (CPAM) and 5
    ''' (empty type), 10 is added. It returns True whenever the sheet has rows, even if none was
    ''' counted.
    ''' </summary>
    Public Function getMontantTotalAttenduFse(ByVal fse As Integer, ByRef totalAttendu As Double) As Boolean

        getMontantTotalAttenduFse = False
        sqlstr = "select * from paiements where nofse =" & Str(fse)
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If (rs.BOF And rs.EOF) Then
        Else
            Do While rs.EOF = False
                If (videsinull(rs.Fields("typetierspayant")) <> "") Then
                    totalAttendu = totalAttendu + zerorsinull(rs.Fields("Montantdu"))
                End If
                rs.MoveNext()
            Loop
            getMontantTotalAttenduFse = True
        End If
        rs.Close()
        rs = Nothing

    End Function
    ''' <summary>
    ''' The parameter sqlstr hides the shared variable of the same name. Each row adds montantact
    ''' plus montantsup to totalAMO and mtcomp to totalAMC, on top of what the caller passed in. It
    ''' returns True only when a row exists.
    ''' </summary>
    Public Function getMontantTotalRetourFse(ByVal sqlstr As String, ByRef totalAMO As Double, ByRef totalAMC As Double) As Boolean

        Dim rs As DAO.Recordset

        getMontantTotalRetourFse = False

        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset)

        If (rs.BOF And rs.EOF) Then
        Else
            Do While rs.EOF = False
                totalAMO = totalAMO + zerorsinull(rs.Fields("Montantact")) + zerorsinull(rs.Fields("Montantsup"))
                totalAMC = totalAMC + zerorsinull(rs.Fields("Mtcomp"))
                rs.MoveNext()
            Loop
            getMontantTotalRetourFse = True
        End If
        rs.Close()
        rs = Nothing

    End Function
    Public Function getMontantTotalRetourFseDatePatient(ByVal dateFse As String, ByVal nomPatient As String, ByVal prenomPatient As String,
                                                        ByRef totalAMO As Double, ByRef totalAMC As Double) As Boolean

        ' dateFse is inserted unchanged between # signs, so the caller must supply a date text in
        ' a form DAO accepts. Last and first names must match exactly.
        sqlstr = "select * from retourpaiements where datedessoins=#" & dateFse & "# and nompatient='" & Replace(nomPatient, "'", "''") &
                 "' and prenompatient='" & Replace(prenomPatient, "'", "''") & "'"
        Return getMontantTotalRetourFse(sqlstr, totalAMO, totalAMC)

    End Function
    Public Function getMontantTotalRetourNumFse(ByVal fse As Integer, ByRef totalAMO As Double, ByRef totalAMC As Double) As Boolean

        sqlstr = "select * from retourpaiements where fsecreation =" & fse
        Return getMontantTotalRetourFse(sqlstr, totalAMO, totalAMC)

    End Function
    ''' <summary>
    ''' CDate raises an error on text that is not a date. With no row for the current practitioner
    ''' on that date, the function returns Nothing rather than an empty list.
    ''' </summary>
    Public Function getInfosReglements(ByVal dateReglement As String) As List(Of infosReglements)

        sqlstr = "select * from paiements where identps=" & Trim(Str(identtableprat))
        sqlstr = sqlstr & " and datepaiement=#" & CDate(dateReglement).ToString("MM/dd/yyyy") & "#"
        rs = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        If (rs.BOF And rs.EOF) Then
            ' aucune donnee a regler donc rien a faire on quitte
            rs.Close()
            rs = Nothing
            Return Nothing
        Else

            Dim listReglements As New List(Of infosReglements)

            Do While rs.EOF = False

                Dim ligneReglement As New infosReglements()

                ligneReglement.payeur = videsinull(rs.Fields("Payeur"))
                ligneReglement.banquePayeur = videsinull(rs.Fields("banquePayeur"))
                ligneReglement.montantPaye = zerorsinull(rs.Fields("Montantpaye"))
                If (videsinull(rs.Fields("Devise")) = "F") Then
                    ligneReglement.devise = videsinull(rs.Fields("Devise"))
                Else
                    ligneReglement.devise = sigleeuro
                End If
                ligneReglement.datePaiement = videsinulldate(rs.Fields("Datepaiement")).ToString("dd/MM/yyyy")
                ' hp is True only when the column text is exactly "1".
                If videsinull(rs.Fields("hp")) = "1" Then
                    ligneReglement.hp = True
                Else
                    ligneReglement.hp = False
                End If
                ligneReglement.remisenbanque = videsinull(rs.Fields("remisenbanque"))
                listReglements.Add(ligneReglement)
                rs.MoveNext()

            Loop
            rs.Close()
            rs = Nothing

            Return listReglements

        End If

    End Function

    ''' <summary>
    ''' Decodes each stored row for this sheet whose SFSE_SIGNEE is false, ordered by sfse_code. For
    ''' a group of type 1910, element 1 divided by 100 becomes the total, and a later such group
    ''' replaces an earlier one. For example, 2500 gives 25. With no such group the result is 0.
    ''' </summary>
    Public Function getMontantTotalFacture(ByVal noFse As Integer) As Double

        Dim fse As GroupeSV
        Dim rs As Recordset
        Dim total As Double = 0

        rs = bdd.OpenRecordset("select * from stockage_FSE where SFSE_CODE_STOCK = " & noFse & " and SFSE_SIGNEE = false order by sfse_code",
                               RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        fse = New GroupeSV

        ' MoveFirst is skipped on an empty recordset, where DAO raises an error.
        If Not (rs.BOF And rs.EOF) Then rs.MoveFirst()

        Do While Not rs.EOF

            fse.Buffer = rs.Fields("SFSE_SSVBLOC").Value

            Select Case fse.TypeDeGroupe

                Case 1910

                    total = fse(1)
                    total = total / 100

            End Select

            rs.MoveNext()

        Loop

        rs.Close()
        rs = Nothing

        Return total

    End Function


End Module
End Namespace
