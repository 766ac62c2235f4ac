' Reads a return file of rejections, notices and payments. It cuts the file into records, stores
' their amounts in retourpaiements and their rejects in ERREURS_RSP, then reconciles the file
' total against the stored rows. RSPTraiteRSP splits the text into records and hands each one to
' trtetiq, which dispatches on the first three characters and calls the updbdm* routines. Those
' routines append or edit rows, using majrsbd for the columns they share. The module-level
' rsp_courant, datefic, NoLot, nofact, desti and fseRspTrouvee carry state from one record to the
' next, so header, invoice and identity records must come before the amount lines that use them.
' Option Compare Text makes the string comparisons and Select Case tests in this module ignore
' case.
Option Compare Text

Imports Teleservices
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cps
Imports Teleservices.fonctionsCommunes

Namespace ZenveLio
Module RSP

    Public Buffer As Structures_publiques_services.SSVBloc

    ''' <summary>
    ''' desti, NoLot and nofact persist across records. desti is set by 040 lines, NoLot by 080 or
    ''' 102 lines (and cleared by updbdtotal), and nofact by 100 or 102 lines. Every later amount or
    ''' reject line of the file reads them.
    ''' </summary>
    Public Resultat, desti, NoLot, nofact As String
    ''' <summary>
    ''' Accumulates the header, invoice, identity and date data of the invoice being read.
    ''' RSPTraiteRSP creates a fresh one per file; at each new invoice only the AMO and
    ''' complementary totals are zeroed, and the other fields keep their values until a later record
    ''' overwrites them.
    ''' </summary>
    Public rsp_courant As structures_publiques_librairie.RSPInfos

    Public bderr As DAO.Database
    Public dynerr, rsListeErreur, snaperr As DAO.Recordset
    ''' <summary>
    ''' File date. It is set to Now when a file starts and replaced by the date of a 070 line when
    ''' that parses. majrsbd stamps it into every row, and several error paths reset it to Now.
    ''' </summary>
    Public datefic As Date
    Public RSP_dre_annulation_a_generer As Boolean
    ''' <summary>
    ''' Mandataire filter read from the ini file for the card holder. When it is empty, every amount
    ''' line is stored; otherwise a line is stored only if its 020 mandataire equals this value or
    ''' equals bloc1cps.Fields(2).
    ''' </summary>
    Public wmandataire As String
    ''' <summary>
    ''' Set to False when a 100 or 102 invoice number is missing from stockage_DES. The lookup runs
    ''' only when the traitementRSPARLDeLaBaseSeulement ini flag is 1. The update routines and
    ''' updbdr then skip the lines of that invoice.
    ''' </summary>
    Public fseRspTrouvee As Boolean

    ''' <summary>
    ''' Fills the shared columns of a row the caller has already opened with AddNew, taking them
    ''' from rsp_courant, datefic, NoLot and desti. It never calls Update, so the caller sets the
    ''' line-specific columns and saves the row. Names pass through PrepareForSQL and Trim, or are
    ''' blanked when sansNomPrenom is True. Dates from rsp_courant are copied only when IsDate
    ''' accepts them, so a blank or garbled date leaves that column unset.
    ''' </summary>
    Public Sub majrsbd(ByRef rs As DAO.Recordset, ByVal nofacture As Integer, ByVal ident_rsp As Integer, ByVal sansNomPrenom As Boolean)
        rs("devise").Value = rsp_courant.RSPdevise
        If DateDiff(DateInterval.Day, datefic, CDate("01/01/2000")) < 0 Then
            ' datefic is stored as dd/MM/yyyy text in both the creation and last-date columns.
            rs("datecreation").Value = datefic.ToString("dd/MM/yyyy")
            rs("dernieredate").Value = datefic.ToString("dd/MM/yyyy")
        Else
            rs("datecreation").Value = datefic.ToString("dd/MM/yyyy")
            rs("dernieredate").Value = datefic.ToString("dd/MM/yyyy")
        End If
        rs("fsecreation").Value = nofacture
        If sansNomPrenom Then
            rs("nompatient").Value = ""
            rs("prenompatient").Value = ""
        Else
            rs("nompatient").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPnompatient))
            rs("prenompatient").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPprenompatient))
        End If
        rs("facture").Value = Trim(NoLot)
        rs("remarques").Value = ""
        ' Str puts a leading space before a positive number, which Trim removes; for example 42 is
        ' stored as "42".
        rs("identRSP").Value = Trim(Str(ident_rsp))
        rs("regimeemetteur").Value = rsp_courant.RSPregime
        rs("caisseemetteur").Value = rsp_courant.RSPcaisse
        rs("centreemetteur").Value = rsp_courant.RSPcentre
        ' The emitter number gets its own Try, so a value the column refuses leaves it empty
        ' without abandoning the rest of the row.
        Try
            rs("numeroemetteur").Value = rsp_courant.RSPemetteur
        Catch ex As Exception
            'pas d'affectation de rsp_courant.RSPEMETTEUR = 0 elle existe depuis 1998.
            ' elle renvoie 0 si le lot est un lot avec encaissement et repositionnement. pb antérieur à 2000.
        End Try
        rs("archivage").Value = rsp_courant.RSParchivage
        rs("destinataire").Value = desti
        If IsDate(rsp_courant.RSPdatecomptable) Then rs("datecomptable").Value = rsp_courant.RSPdatecomptable
        rs("libellevir1").Value = rsp_courant.RSPlibellevir1
        rs("libellevir2").Value = rsp_courant.RSPlibellevir2
        rs("payeur").Value = videsinothing(rsp_courant.RSPpayeur)
        rs("typeretour").Value = rsp_courant.RSPtyperetour
        rs("lieuexecution").Value = rsp_courant.RSPlieuexecution
        rs("complementfacture").Value = rsp_courant.RSPcomplementfacture
        rs("lot").Value = rsp_courant.RSPlot
        ' The lot creation date is copied only if it is not the six-zero placeholder, not empty,
        ' and still parses as a date.
        If rsp_courant.RSPdatecreationlot <> "000000" And rsp_courant.RSPdatecreationlot <> "" And IsDate(rsp_courant.RSPdatecreationlot) Then
            rs("datecreationlot").Value = rsp_courant.RSPdatecreationlot
        End If
        rs("typefacturePS").Value = rsp_courant.RSPtypefacturePS
        If IsDate(rsp_courant.RSPdatefacturation) Then rs("datefacturation").Value = rsp_courant.RSPdatefacturation
        rs("traitementAMC").Value = rsp_courant.RSPtraitementAMC
        rs("Natureass").Value = rsp_courant.RSPNatureass
        rs("immatass").Value = rsp_courant.RSPimmatass
        rs("cleimmatass").Value = rsp_courant.RSPcleimmatass
        rs("nomass").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPnomass))
        rs("nomusageass").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPnomusageass))
        rs("prenomass").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPprenomass))
        rs("NIRindiv").Value = rsp_courant.RSPNIRindiv
        rs("cleNIRindiv").Value = rsp_courant.RSPcleNIRindiv
        rs("bendnaiss").Value = rsp_courant.RSPbendnaiss
        rs("benrnaiss").Value = rsp_courant.RSPbenrnaiss
        rs("bennom").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPbennom))
        rs("benprenom").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPbenprenom))
        rs("benunitegest").Value = rsp_courant.RSPbenunitegest
    End Sub

    ''' <summary>
    ''' Appends one retourpaiements row for a 198 line, and also for a 199 line whose amounts are
    ''' all zero. trtetiq always passes sup as an empty string, so the first branch runs: montant
    ''' becomes montantact and depense, and is added to the AMO and paid totals of rsp_courant.
    ''' mtamodemande is read from characters 6 to 13 in cents; for example "00012345" gives 123.45.
    ''' retourtraite copies the status at position 14 only when it is P, R or D.
    ''' </summary>
    Public Sub updbdm198(ByRef sup As Object, ByRef montant As Double, ByRef nofacture As Integer, ByVal stri As String, ByVal ident_rsp As Integer)

        Dim rs As DAO.Recordset

        ' When the traitementRSPARLDeLaBaseSeulement ini flag is 1, lines whose invoice number is
        ' 0 or was not found in stockage_DES are dropped. The same gate opens every row routine
        ' here.
        If GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, tcecini) = 1 Then
            If nofacture = 0 Or fseRspTrouvee = False Then
                Exit Sub
            End If
        End If

        On Error GoTo erreur
        ' The recordset is opened append-only, so it shows no existing rows and is used only to
        ' add one.
        rs = base_envoi.OpenRecordset("select * from retourpaiements", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)

        rs.AddNew()
        majrsbd(rs, nofacture, ident_rsp, False)

        rs("tpcomp").Value = 0
        rs("mtcomp").Value = 0
        rs("basecomp").Value = 0
        rs("remarques").Value = stri
        'ajout le 0902 2005
        If sup <> "S" Then
            rs("montantact").Value = montant
            rs("depense").Value = montant.ToString("0.00")
            ' These running totals go to receptionRSP when the next invoice starts.
            ' RSPtotalMontantPaye is replaced outright if a matching 990 total line follows.
            rsp_courant.RSPtotalMontantAmo = rsp_courant.RSPtotalMontantAmo + montant
            rsp_courant.RSPtotalMontantPaye = rsp_courant.RSPtotalMontantPaye + montant
            rs("mtamodemande").Value = (Val(Mid(stri, 6, 8)) / 100.0#).ToString("0.00")
            rs("tcalsace").Value = "0"
            rs("mtalsace").Value = 0
            If rsp_courant.RSPdateprescription <> "" And rsp_courant.RSPdatedessoins <> "" Then
                ' rsp_courant holds dates as MM/dd/yyyy text. Taking characters 4-5, then 1-2,
                ' then 7-10 stores them as dd/MM/yyyy. If either the prescription date or the care
                ' date is missing, the invoicing date is used as the care date instead.
                rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
            Else
                If rsp_courant.RSPdatefacturation <> "" Then
                    rs("datedessoins").Value = rsp_courant.RSPdatefacturation
                End If
            End If
        Else
            rs("montantsup").Value = montant
            If rsp_courant.RSPdateprescription <> "" And rsp_courant.RSPdatedessoins <> "" Then
                rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
            Else
                If rsp_courant.RSPdatefacturation <> "" Then
                    rs("datedessoins").Value = rsp_courant.RSPdatefacturation
                End If
            End If

        End If
        Select Case Mid(stri, 14, 1)
            Case "P", "R", "D"
                rs("retourtraite").Value = Mid(stri, 14, 1)

            Case Else
                'erreur
        End Select

        'fin ajout le 0902 2005
        rs.Update(1, False)
        rs.Close()
        rs = Nothing

        Exit Sub
' A failure drops the pending row and logs the error; datefic is kept for later rows of this
' file.
erreur:
        interface_entree_generale_librairie.Log("RSP " + Trim(Str(ident_rsp)) + " ligne 198 non enregistrée : " + ErrorToString())
        If rs IsNot Nothing Then rs.Close()
    End Sub

    'Mise à jour de la base Access à partir des informations contenues dans les RSP et des paimeents
    ' Remarque le na est toujours associé au facturé
    'entree: le retour de donnees lues sur le signalement (a_e_l)
    'PPH ou PH : pas d'infos dans le RSP PH avec RSP on met nom et prénom du paiement pour identifier
    Public Sub updbdm199(ByRef sup As Object, ByVal montant As Double, ByVal nofacture As Integer, ByVal stri As String, ByVal ident_rsp As Integer)
        ' Same gate and recordset as updbdm198; an error sets datefic to the current time.
        Dim rs As DAO.Recordset
        If GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, tcecini) = 1 Then
            If nofacture = 0 Or fseRspTrouvee = False Then
                Exit Sub
            End If
        End If
        On Error GoTo erreur
        rs = base_envoi.OpenRecordset("select * from retourpaiements", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)

        rs.AddNew()
        'stocke les informations liées à la facture
        majrsbd(rs, nofacture, ident_rsp, False)

        ' Characters 6 to 13 hold the complementary amount requested. tpcomp keeps the raw number
        ' and basecomp the same value divided by 100; for example "00004500" gives 4500 and 45.00.
        rs("tpcomp").Value = Val(Mid(stri, 6, 8))
        rs("mtcomp").Value = montant
        rs("basecomp").Value = Val(Mid(stri, 6, 8)) / 100.0#
        ' The AMC destination is characters 24 to 33 and the AMC identifier characters 34 to 48,
        ' both trimmed.
        rs("AMCDEST").Value = Trim(Mid(stri, 24, 10))
        rs("IDENTAMC").Value = Trim(Mid(stri, 34, 15))
        rs("remarques").Value = stri
        'cas du prestataire en mode payeur unique (toutes les dettes tp), le montant complémentaire se retrouve dans le PH
        rsp_courant.RSPtotalMontantComp = rsp_courant.RSPtotalMontantComp + montant
        rsp_courant.RSPtotalMontantPaye = rsp_courant.RSPtotalMontantPaye + montant

        ' trtetiq calls this routine only with sup "S", so from there only the date columns are
        ' set below, and montantact and depense stay empty.
        If sup <> "S" Then
            rs("montantact").Value = montant
            rs("depense").Value = (Val(Mid(stri, 6, 8)) / 100.0#).ToString("0.00")
            'montant demandé du tp aux TP
            rs("mtamcdemande").Value = (Val(Mid(stri, 6, 8)) / 100.0#).ToString("0.00")
            rs("tcalsace").Value = "0"
            rs("mtalsace").Value = "0"
            If rsp_courant.RSPdateprescription <> "" And rsp_courant.RSPdatedessoins <> "" Then
                rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
            Else
                If rsp_courant.RSPdatefacturation <> "" Then
                    rs("datedessoins").Value = rsp_courant.RSPdatefacturation
                End If
            End If
        Else
            If rsp_courant.RSPdateprescription <> "" And rsp_courant.RSPdatedessoins <> "" Then
                rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
            Else
                If rsp_courant.RSPdatefacturation <> "" Then
                    rs("datedessoins").Value = rsp_courant.RSPdatefacturation
                End If
            End If
        End If
        ' The status is translated on the way in: P stays P, R is stored as S and D as E. Any
        ' other character leaves retourtraite empty.
        Select Case Mid(stri, 14, 1)
            Case "P"
                rs("retourtraite").Value = Mid(stri, 14, 1)

            Case "R"
                rs("retourtraite").Value = "S"

            Case "D"
                rs("retourtraite").Value = "E"

            Case Else
                'erreur
        End Select
        rs.Update(1, False)
        rs.Close()
        rs = Nothing

        Exit Sub
erreur:
        datefic = Now
        If rs IsNot Nothing Then rs.Close()
    End Sub

    ''' <summary>
    ''' Completes the row created by the latest 261 line, found through RSPident261, with the 262
    ''' detail. That detail is the label in characters 11 to 90, the period code at 113, and the
    ''' start and end dates in characters 114 to 119 and 120 to 125. A 103 line resets RSPident261
    ''' to 0, so a 262 line that comes before any 261 of the same beneficiary looks up ident 0. The
    ''' montant argument is not read.
    ''' </summary>
    Sub updbdm262(ByRef sup As Object, ByRef montant As Double, ByRef nofacture As Integer, ByRef stri As String, ByRef ident_rsp As Integer)

        Dim rs As DAO.Recordset

        If GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, tcecini) = 1 Then
            If nofacture = 0 Or fseRspTrouvee = False Then
                Exit Sub
            End If
        End If
        On Error GoTo erreur
        rs = base_envoi.OpenRecordset("select * from retourpaiements where ident=" & rsp_courant.RSPident261, DAO.RecordsetTypeEnum.dbOpenDynaset)

        If rs.EOF And rs.EOF Then
            'Il manque une ligne 198 ou 261
        Else
            ' Edit followed by Update rewrites the found row in place instead of adding a new one.
            rs.Edit()
            rs("detlibelle").Value = Mid(stri, 11, 80)
            rs("detperiode").Value = Mid(stri, 113, 1)
            ' Six characters are split into three two-character groups joined by slashes. They are
            ' stored that way when IsDate accepts the result, otherwise as the raw six characters.
            If IsDate(Mid(stri, 114, 2) + "/" + Mid(stri, 116, 2) + "/" + Mid(stri, 118, 2)) Then
                rs("detdeb").Value = Mid(stri, 114, 2) + "/" + Mid(stri, 116, 2) + "/" + Mid(stri, 118, 2)
            Else
                rs("detdeb").Value = Mid(stri, 114, 6)
            End If
            If IsDate(Mid(stri, 120, 2) + "/" + Mid(stri, 122, 2) + "/" + Mid(stri, 124, 2)) Then
                rs("detfin").Value = Mid(stri, 120, 2) + "/" + Mid(stri, 122, 2) + "/" + Mid(stri, 124, 2)
            Else
                rs("detfin").Value = Mid(stri, 120, 6)
            End If
            ' remarques keeps the text already there, normally the 261 record, followed by @ and
            ' this 262 record.
            rs("remarques").Value = videsinull(rs("remarques")) + "@" + stri
            rs.Update(1, False)
        End If
        rs.Close()
        rs = Nothing

        Exit Sub
erreur:
        datefic = Now
        If rs IsNot Nothing Then rs.Close()
    End Sub

    ''' <summary>
    ''' Maps a three-letter recovery nature code to its French label. Unknown codes give an empty
    ''' string, and under Option Compare Text lower-case codes match too.
    ''' </summary>
    Function getLibelleNatureRecuperations(ByVal codeNatureRecuperations As String) As String
        Select Case codeNatureRecuperations
            Case "ANT"
                Return "Annulation Totale"
            Case "CIN"
                Return "Constat Initial"
            Case "LOP"
                Return "Main Levée d'Opposition Partielle"
            Case "LOT"
                Return "Main Levée d'Opposition Totale"
            Case "NVP"
                Return "Admission en non Valeur Partielle"
            Case "NVT"
                Return "Admission en non Valeur Totale"
            Case "PAI"
                Return "Paiement"
            Case "PPR"
                Return "Passage en Profit"
            Case "RAS"
                Return "Remboursement à l'Assuré"
            Case "RDP"
                Return "Remise de Dette Partielle"
            Case "RDS"
                Return "Remise de Dette < Seuil"
            Case "RDT"
                Return "Remise de Dette Totale"
            Case "REL"
                Return "Rectif. d'un élément Signalétique"
            Case "RMO"
                Return "Rectification d'un Montant"
            Case "RPR"
                Return "Retenue sur Prestation"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Maps a three-letter debt nature code to its French label, or to an empty string for an
    ''' unknown code. Under Option Compare Text the match ignores case.
    ''' </summary>
    Function getLibelleNatureDette(ByVal codeNatureDette As String) As String
        Select Case codeNatureDette
            Case "ACC"
                Return "Acompte sur Prestations"
            Case "AFF"
                Return "Affranchissement"
            Case "API"
                Return "Acompte Caisse Centralisatrice des Paiements"
            Case "APR"
                Return "Avance sur Prestations"
            Case "IEC"
                Return "Indu Suite à Erreur Comptable"
            Case "IND"
                Return "Indu sur Prestations (Erreur Tech. de Dest)"
            Case "IPH"
                Return "Indu sur Avance Pharmacie"
            Case "IPI"
                Return "Créance non Gérée par Caisse Gestionnaire (En Dispositif Caisse Centralisatrice des Paiements)"
            Case "ISP"
                Return "Impaye Mandat ou Virement Solde"
            Case "ODL"
                Return "Opposition Interne Paiement en Double"
            Case "OID"
                Return "Opposition Interne Diverse"
            Case "REL"
                Return "Reliquat"
            Case "VMI"
                Return "Virement ou Mandat Impayé"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Appends a row for a 250 financial movement. trtetiq supplies the amount from characters 30
    ''' to 37 in cents, signed by character 38. That signed amount goes to montantsup and depense,
    ''' characters 8 to 17 go to detlibelle, and the whole record goes to remarques. The
    ''' complementary columns are set to zero.
    ''' </summary>
    Sub updbdm250(ByRef sup As Object, ByRef montant As Double, ByRef nofacture As Integer, ByRef stri As String, ByRef ident_rsp As Integer)

        If GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, tcecini) = 1 Then
            If nofacture = 0 Or fseRspTrouvee = False Then
                Exit Sub
            End If
        End If
        Try
            Dim rs As DAO.Recordset
            rs = base_envoi.OpenRecordset("select * from retourpaiements", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)
            ' A failure while filling the row is logged; only a failure to open the table updates
            ' datefic.
            Try
                rs.AddNew()
                'stocke les informations liées à la facture
                majrsbd(rs, nofacture, ident_rsp, False)

                rs("tpcomp").Value = 0
                rs("mtcomp").Value = 0
                rs("basecomp").Value = 0
                rs("montantsup").Value = montant
                rs("depense").Value = montant.ToString("0.00")
                rs("tcalsace").Value = "0"
                rs("mtalsace").Value = "0"
                rs("detlibelle").Value = Mid(stri, 8, 10)
                rs("remarques").Value = stri
                If rsp_courant.RSPdateprescription <> "" And rsp_courant.RSPdatedessoins <> "" Then
                    rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                    rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
                Else
                    If rsp_courant.RSPdatefacturation <> "" Then
                        rs("datedessoins").Value = rsp_courant.RSPdatefacturation
                    End If
                End If

                rs.Update(1, False)

            Catch ex As Exception
                'erreur dans mise à jour liée au RSP
                interface_entree_generale_librairie.Log("RSP " + Trim(Str(ident_rsp)) + " ligne 250 non enregistrée : " + ex.Message)
            End Try
            ' The inner Try absorbs failures while filling the row, so the recordset is still
            ' closed here.
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            datefic = Now
            ' erreur d'accès à la base
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row for a 261 one-off or flat payment and keeps its ident in RSPident261 so that
    ''' the following 262 line can complete it. The patient names are cleared in rsp_courant itself.
    ''' Later rows of the same invoice therefore also carry empty names until a 103 or 120 line sets
    ''' them again.
    ''' </summary>
    Sub updbdm261(ByRef sup As Object, ByRef montant As Double, ByRef nofacture As Integer, ByRef stri As String, ByRef ident_rsp As Integer)

        If GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, tcecini) = 1 Then
            If nofacture = 0 Or fseRspTrouvee = False Then
                Exit Sub
            End If
        End If
        Try
            Dim rs As DAO.Recordset
            rs = base_envoi.OpenRecordset("select * from retourpaiements", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)
            Try
                rsp_courant.RSPnompatient = ""
                rsp_courant.RSPprenompatient = ""
                rs.AddNew()
                'stocke les informations liées à la facture
                majrsbd(rs, nofacture, ident_rsp, True)
                ' When majrsbd left the care date empty, the file date fills it.
                If videsinull(rs("datedessoins")) = "" Then
                    rs("datedessoins").Value = datefic
                End If
                rs("tpcomp").Value = 0
                rs("mtcomp").Value = 0
                rs("basecomp").Value = 0
                rs("montantsup").Value = montant
                rs("depense").Value = montant.ToString("0.00")
                rs("tcalsace").Value = "0"
                rs("mtalsace").Value = "0"
                ' detcodif takes characters 6 to 10. The amount in characters 11 to 18 arrives
                ' through montant, already divided by 100 by trtetiq.
                rs("detcodif").Value = Mid(stri, 6, 5)
                rs("remarques").Value = stri
                rs.Update(1, False)

            Catch ex As Exception
                'erreur dans mise à jour liée au RSP
            End Try
            ' Update does not move to the added row. In an append-only recordset the only visible
            ' row is the one just added, so MoveFirst reaches it and its ident can be read. If the
            ' add failed, MoveFirst finds no row and the outer handler sets datefic instead.
            rs.MoveFirst()
            rsp_courant.RSPident261 = rs.Fields("ident").Value
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            datefic = Now
            ' erreur d'accès à la base
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row for a 210, 212 or 216 act line. It writes the same shared columns as majrsbd
    ''' directly, with small differences in the null and date checks, and keeps the raw record in
    ''' remarques. Amounts come from fixed positions in cents and take their sign from character 61:
    ''' P keeps them positive and any other character negates them.
    ''' </summary>
    Sub updbdm(ByVal sup As Object, ByVal montant As Double, ByVal nofacture As Integer, ByVal stri As String, ByVal ident_rsp As Integer)
        If GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, tcecini) = 1 Then
            If nofacture = 0 Or fseRspTrouvee = False Then
                Exit Sub
            End If
        End If
        Dim rs As DAO.Recordset

        Try
            rs = base_envoi.OpenRecordset("select * from retourpaiements", DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)
            rs.AddNew()
            rs("devise").Value = rsp_courant.RSPdevise
            rs("datecreation").Value = datefic.ToString("dd/MM/yyyy")
            rs("dernieredate").Value = datefic.ToString("dd/MM/yyyy")
            rs("fsecreation").Value = nofacture
            rs("nompatient").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPnompatient))
            rs("prenompatient").Value = Trim(interface_entree_generale_librairie.PrepareForSQL(rsp_courant.RSPprenompatient))
            rs("facture").Value = Trim(NoLot)
            rs("remarques").Value = stri
            rs("identRSP").Value = Trim(Str(ident_rsp))
            rs("regimeemetteur").Value = rsp_courant.RSPregime
            rs("caisseemetteur").Value = rsp_courant.RSPcaisse
            rs("centreemetteur").Value = rsp_courant.RSPcentre
            Try
                rs("numeroemetteur").Value = rsp_courant.RSPemetteur
            Catch ex As Exception
                'pas d'affectation de rsp_courant.RSPEMETTEUR = 0 elle existe depuis 1998.
                ' elle renvoie 0 si le lot est un lot avec encaissement et repositionnement. pb antérieur à 2000.
            End Try
            rs("archivage").Value = rsp_courant.RSParchivage
            rs("destinataire").Value = desti
            If IsDate(rsp_courant.RSPdatecomptable) Then rs("datecomptable").Value = rsp_courant.RSPdatecomptable
            rs("libellevir1").Value = rsp_courant.RSPlibellevir1
            rs("libellevir2").Value = rsp_courant.RSPlibellevir2
            rs("payeur").Value = videsinothing(rsp_courant.RSPpayeur)
            rs("typeretour").Value = rsp_courant.RSPtyperetour
            rs("lieuexecution").Value = videsinothing(rsp_courant.RSPlieuexecution)
            rs("complementfacture").Value = rsp_courant.RSPcomplementfacture
            rs("lot").Value = rsp_courant.RSPlot
            If rsp_courant.RSPdatecreationlot <> "" Then
                rs("datecreationlot").Value = rsp_courant.RSPdatecreationlot
            End If
            rs("typefacturePS").Value = rsp_courant.RSPtypefacturePS
            If Trim(rsp_courant.RSPdatefacturation) <> "" Then rs("datefacturation").Value = rsp_courant.RSPdatefacturation
            If rsp_courant.RSPtraitementAMC <> "" Then rs("traitementAMC").Value = rsp_courant.RSPtraitementAMC
            rs("Natureass").Value = videsinothing(rsp_courant.RSPNatureass)
            'modification du 09 11 01 car la specification V4.2x considere le montant du tp comme une remise si negatif 
            rs("tpcomp").Value = Val(Mid(stri, 99, 3))
            If Mid(stri, 61, 1) = "P" Then
                rs("mtcomp").Value = Val(Mid(stri, 102, 8)) / 100.0#
                rs("basecomp").Value = Val(Mid(stri, 110, 8)) / 100.0#
            Else
                rs("mtcomp").Value = -1.0# * Val(Mid(stri, 102, 8)) / 100.0#
                rs("basecomp").Value = -1.0# * Val(Mid(stri, 110, 8)) / 100.0#
            End If
            'fin de la modification du 09 11 01
            If sup <> "S" Then
                rs("montantact").Value = montant
                If Mid(stri, 61, 1) = "P" Then
                    rs("depense").Value = (Val(Mid(stri, 78, 8)) / 100.0#).ToString("0.00")
                    rs("mtalsace").Value = (Val(Mid(stri, 91, 8)) / 100.0#).ToString("0.00")
                Else
                    rs("depense").Value = (-1.0# * Val(Mid(stri, 78, 8)) / 100.0#).ToString("0.00")
                    rs("mtalsace").Value = (-1.0# * Val(Mid(stri, 91, 8)) / 100.0#).ToString("0.00")
                End If
                ' Str then Trim drops leading zeros and spaces, so "070" becomes "70".
                rs("tcalsace").Value = Trim(Str(Val(Mid(stri, 88, 3))))
                'modif du 020213 ---pas de date pour les codes actes médicament unique annulé reste dans les ouvert
                If rsp_courant.RSPdateprescription <> "" And rsp_courant.RSPdatedessoins <> "" Then
                    rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                    rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
                Else
                    ' Unlike the other routines, each date is written on its own when the other is
                    ' missing, and the invoicing date is never used as a fallback.
                    If rsp_courant.RSPdateprescription <> "" Then rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                    If rsp_courant.RSPdatedessoins <> "" Then rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
                End If
            Else
                rs("montantsup").Value = montant
                'modif du 020213 ---pas de date pour les codes actes médicament unique annulé reste dans les ouvert
                If rsp_courant.RSPdateprescription <> "" And rsp_courant.RSPdatedessoins <> "" Then
                    rs("Dateprescription").Value = Mid(rsp_courant.RSPdateprescription, 4, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 1, 2) + "/" + Mid(rsp_courant.RSPdateprescription, 7, 4)
                    rs("datedessoins").Value = Mid(rsp_courant.RSPdatedessoins, 4, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 1, 2) + "/" + Mid(rsp_courant.RSPdatedessoins, 7, 4)
                End If
            End If

            rs.Update(1, False)
            rs.Close()
            rs = Nothing
        Catch ex As Exception
            ' Any failure abandons the row without a log entry; only datefic changes.
            datefic = Now
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Processes a whole return file held in entree. It returns -1 when processing finishes and 0
    ''' after showing an error box. widentnew receives the highest REC_CODE in reception_arl, and
    ''' every row written for this file is tagged with widentnew + 1. Errors raised in trtetiq or
    ''' the update routines that they do not handle themselves also reach this handler and stop the
    ''' file.
    ''' </summary>
    Function RSPTraiteRSP(ByVal entree As String, ByRef widentnew As Integer) As Short

        'si entree est passee par valeur on passe une copie sans temps de transport
        ' cela evite de compter deux fois.
        ' si elle est passee par adresse on ne passe rien et il faut un seul comptage par la suite
        On Error GoTo erreur
        Dim inibuf, wstr As String
        Dim retour As String = ""
        Dim i As Integer
        Dim niveau, nba, nbf As Short
        Dim nbl As Integer


        inibuf = Space(255)
        ' The ini key is bloc1cps.Fields(2) followed by mandataire01. The returned count of copied
        ' characters trims the space-padded buffer.
        nbl = GetPrivateProfileString("RSP", bloc1cps.Fields(2) & "mandataire01", "", inibuf, 250, tcecini)
        wmandataire = Left(inibuf, nbl)

        Dim rstm = base_envoi.OpenRecordset("select max(REC_CODE) as [maxcode] from reception_arl", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' MAX returns one row even when the table is empty, so that case arrives as a null field
        ' and is left to zerosinull.
        If rstm.EOF And rstm.BOF Then
            widentnew = 0
        Else
            widentnew = zerosinull(rstm.Fields("maxcode"))
        End If
        rstm.Close()
        rstm = Nothing

        wstr = ""
        niveau = 0
        nba = 0
        nbf = 0
        ' Per-file state is reset before the loop so nothing carries over from a previous file:
        ' the file date, the invoice accumulator and the found flag.
        datefic = Now
        rsp_courant = New structures_publiques_librairie.RSPInfos
        fseRspTrouvee = True
        For i = 1 To Len(entree)
            If Mid(entree, i, 1) = "@" Then
                trtetiq(wstr, retour, niveau, nba, nbf, widentnew + 1)
            Else
                ' CR and LF are dropped, so a record ends only at an @ or through the
                ' 128-character rule below.
                If Mid(entree, i, 1) = vbCr Or Mid(entree, i, 1) = vbLf Then
                    wstr = wstr
                Else
                    wstr = wstr + Mid(entree, i, 1)
                End If
                ' While niveau is 0, the 128th character kept completes a record even without an
                ' @. trtetiq then empties wstr so the next record starts fresh.
                If niveau = 0 And Len(wstr) = 128 Then
                    trtetiq(wstr, retour, niveau, nba, nbf, widentnew + 1)
                End If
            End If
        Next
        ' No 100 or 102 line follows the last invoice to flush it, so it is sent to receptionRSP
        ' here.
        rsp_courant.identRsp = widentnew + 1
        structures_publiques_librairie.interface_librairie.receptionRSP(rsp_courant)
        Return -1

erreur:

        MsgBox("Erreur " & Err.Number & "(" & ErrorToString() & ") en cours de traitement d'un fichier Rejets/Signalement/Paiements", MsgBoxStyle.Exclamation, "TransCAM")
        Return 0

    End Function

    '
    'PROCEDURE DE TRAITEMENT DES RSP
    '

    Sub trtetiq(ByRef wstr As String, ByRef retour As String, ByRef niveau As Short, ByRef nba As Short, ByRef nbf As Short, ByVal identRSP As Integer)
        ' trtetiq handles one record in wstr according to its first three characters. It updates
        ' rsp_courant and the module state, adds readable lines to retour, and calls the database
        ' routines for amount and reject lines. nba counts reject lines, and nbf adds the counts
        ' read from 290 summary lines. After the dispatch it sets niveau from characters 4 and 5
        ' and empties wstr.
        Dim async As String
        Dim asect As String
        Select Case Left(wstr, 3)
            Case "000"

                ' Header line. Regime, caisse and centre default to zeros and are read from
                ' characters 12 to 19 only for the issuer types listed for characters 4 and 5; CS,
                ' OC and any other type keep the defaults. The emitter is always characters 6 to
                ' 19.
                rsp_courant.RSPregime = "00"
                rsp_courant.RSPcaisse = "000"
                rsp_courant.RSPcentre = "000"
                rsp_courant.RSPemetteur = Mid(wstr, 6, 14)
                Select Case Mid(wstr, 4, 2)
                    Case "CS"
                    Case "OC"
                    Case "AN", "BF", "CC", "CE", "CF", "CI", "CM", "CP", "CR", "CT", "EN", "MA", "OT", "PB", "RP", "SE", "SI", "SM", "SR", "TE", "TP"
                        rsp_courant.RSPregime = Mid(wstr, 12, 2)
                        rsp_courant.RSPcaisse = Mid(wstr, 14, 3)
                        rsp_courant.RSPcentre = Mid(wstr, 17, 3)
                End Select
                rsp_courant.RSParchivage = "" 'on ne récupère plus le code archivage à partir du 8/2005
                ' The currency is E when character 70 is U, and F otherwise.
                If Mid(wstr, 70, 1) = "U" Then
                    rsp_courant.RSPdevise = "E"
                Else
                    rsp_courant.RSPdevise = "F"
                End If
                rsp_courant.RSPnorme = Mid(wstr, 62, 3)
                ' A norm outside the listed ones is still processed, but it is logged with the
                ' file ident.
                Select Case Mid(wstr, 62, 3)
                    Case "576", "578", "580", "603", "613"
                    Case "900"
                    Case Else
                        interface_entree_generale_librairie.Log("RSP " + Trim(Str(identRSP)) + " Norme : " + Mid(wstr, 62, 3))
                End Select

            Case "010"
                retour = retour


            Case "020"
                ' The mandataire is everything after the 11th character, with spaces turned into
                ' zeros, so that it compares digit for digit with wmandataire and with
                ' bloc1cps.Fields(2).
                rsp_courant.RSPmandataire = Right(wstr, Len(wstr) - 11)
                rsp_courant.RSPmandataire = rsp_courant.RSPmandataire.Replace(" ", "0")


            Case "040"
                ' Only a change of recipient is reported. The 15 characters from position 6 become
                ' desti, and Convert.ToUInt64 drops their leading zeros for RSPdestinataire; for
                ' example "000000012345678" gives "12345678". Text that is not a number makes the
                ' conversion throw, which ends the file in RSPTraiteRSP's handler.
                If Right(wstr, Len(wstr) - 7) <> desti Then
                    retour = retour + "Destinataire: " + Right(wstr, Len(wstr) - 7) + vbCrLf
                    desti = Mid(wstr, 6, 15)
                    rsp_courant.RSPdestinataire = Convert.ToString(Convert.ToUInt64(desti))
                End If

            Case "070"

                ' Characters 6 to 11 become three slashed two-character groups. They replace the
                ' file date only if all six are digits and IsDate accepts the result; otherwise
                ' Now from RSPTraiteRSP stays.
                If IsNumeric(Mid(wstr, 6, 6)) Then
                    If IsDate(Mid(wstr, 6, 2) + "/" + Mid(wstr, 8, 2) + "/" + Mid(wstr, 10, 2)) Then
                        datefic = CDate(Mid(wstr, 6, 2) + "/" + Mid(wstr, 8, 2) + "/" + Mid(wstr, 10, 2))
                    End If
                End If

            Case "080"
                NoLot = Right(wstr, Len(wstr) - 5)
            Case "150"

            Case "100"
                ' A new invoice flushes the previous one to receptionRSP with this file's ident
                ' and zeros its AMO and complementary totals. The first invoice of a file finds no
                ' number yet and sends nothing.
                If rsp_courant.RSPnumFacture <> "" And rsp_courant.RSPnumFacture IsNot Nothing Then
                    rsp_courant.identRsp = identRSP
                    structures_publiques_librairie.interface_librairie.receptionRSP(rsp_courant)


                    rsp_courant.RSPtotalMontantAmo = 0.0#
                    rsp_courant.RSPtotalMontantComp = 0.0#
                End If
                nofact = Right(wstr, Len(wstr) - 5)
                rsp_courant.RSPnumFacture = nofact
                If IsNumeric(nofact) Then
                    async = "general"
                    asect = "traitementRSPARLDeLaBaseSeulement"
                    ' With the database-only ini flag set, the invoice must exist in stockage_DES.
                    ' The number is checked as numeric before it is placed unquoted in the query.
                    ' fseRspTrouvee then gates every row routine until the next invoice line.
                    If GetPrivateProfileint(async, asect, 0, tcecini) = 1 Then
                        Dim rs As DAO.Recordset = Nothing
                        rs = bdd.OpenRecordset("Select * from stockage_DES where SDES_CODE = " & rsp_courant.RSPnumFacture, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                        If rs.EOF = True Then
                            fseRspTrouvee = False
                        Else
                            fseRspTrouvee = True
                        End If
                        rs.Close()
                        rs = Nothing
                    End If
                End If


            Case "110"
                rsp_courant.RSPassure = Trim(Right(wstr, Len(wstr) - 5))
            Case "120"
                rsp_courant.RSPnompatient = Trim(Mid(wstr, 13, 25)) 'attention les 25 premiers caractères nom complet
                rsp_courant.RSPprenompatient = Trim(Mid(wstr, 38, 15)) 'les 15 suivants prénom

            Case "160"

                rsp_courant.RSParchivage = Right(wstr, Len(wstr) - 5) 'on conserve les 30 premiers caractères à partir du 8/2005
                If Len(rsp_courant.RSParchivage) > 30 Then
                    rsp_courant.RSParchivage = Left(rsp_courant.RSParchivage, 30)
                End If
                retour = retour + "Archivage: " + Right(wstr, Len(wstr) - 5) + vbCrLf
            Case "210", "212", "216"
                ' Three dates sit at 16, 22 and 28, six characters each. Each is stored as
                ' MM/dd/yyyy text once IsDate accepts its slashed form; otherwise it is stored as
                ' an empty string, which the row routines treat as missing.
                If IsNumeric(Mid(wstr, 16, 6)) Then
                    If IsDate(Mid(wstr, 16, 2) + "/" + Mid(wstr, 18, 2) + "/" + Mid(wstr, 20, 2)) Then
                        rsp_courant.RSPdateprescription = CDate(Mid(wstr, 16, 2) + "/" + Mid(wstr, 18, 2) + "/" + Mid(wstr, 20, 2)).ToString("MM/dd/yyyy")
                    Else
                        rsp_courant.RSPdateprescription = ""
                    End If
                Else
                    rsp_courant.RSPdateprescription = ""
                End If

                If IsNumeric(Mid(wstr, 22, 6)) Then
                    If IsDate(Mid(wstr, 22, 2) + "/" + Mid(wstr, 24, 2) + "/" + Mid(wstr, 26, 2)) Then
                        rsp_courant.RSPdatedessoins = CDate(Mid(wstr, 22, 2) + "/" + Mid(wstr, 24, 2) + "/" + Mid(wstr, 26, 2)).ToString("MM/dd/yyyy")
                    Else
                        rsp_courant.RSPdatedessoins = ""
                    End If
                Else
                    rsp_courant.RSPdatedessoins = ""
                End If
                If IsNumeric(Mid(wstr, 28, 6)) Then
                    If IsDate(Mid(wstr, 28, 2) + "/" + Mid(wstr, 30, 2) + "/" + Mid(wstr, 32, 2)) Then
                        rsp_courant.RSPdatefinsoins = CDate(Mid(wstr, 28, 2) + "/" + Mid(wstr, 30, 2) + "/" + Mid(wstr, 32, 2)).ToString("MM/dd/yyyy")
                    Else
                        rsp_courant.RSPdatefinsoins = ""
                    End If
                Else
                    rsp_courant.RSPdatefinsoins = ""
                End If
                retour = retour + " Facture : " + nofact + vbCrLf + vbCrLf
                ' Amounts are stored only for this user's lines: no filter configured, the line's
                ' mandataire equal to the filter, or the line's mandataire equal to
                ' bloc1cps.Fields(2). The same test guards the 198, 199, 250, 261 and 262 lines.
                If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                    Dim montantAmo As Double
                    Dim montantComp As Double
                    ' The AMO amount is in characters 53 to 60 and the complementary amount in 102
                    ' to 109, both in cents; "00002550" is 25.50. A character other than P at 61
                    ' makes both negative. Only the AMO amount is passed on, because updbdm reads
                    ' the complementary one again from the record.
                    montantAmo = Val(Mid(wstr, 53, 8)) / 100.0#
                    montantComp = Val(Mid(wstr, 102, 8)) / 100.0#
                    If Mid(wstr, 61, 1) <> "P" Then
                        montantAmo = -1 * montantAmo
                        montantComp = -1 * montantComp
                    End If
                    rsp_courant.RSPtotalMontantAmo = rsp_courant.RSPtotalMontantAmo + montantAmo
                    rsp_courant.RSPtotalMontantComp = rsp_courant.RSPtotalMontantComp + montantComp
                    updbdm(Mid(wstr, 86, 1), montantAmo, Val(nofact), wstr, Val(identRSP))
                End If


            Case "220"

            Case "250"
                retour = retour + "Mouv Financier: " + Right(wstr, Len(wstr) - 5) + vbCrLf
                If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                    ' The amount is characters 30 to 37 in cents, and character 38 gives its sign.
                    If Mid(wstr, 38, 1) = "P" Then
                        updbdm250("", Val(Mid(wstr, 30, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                    Else
                        updbdm250("", -1.0# * Val(Mid(wstr, 30, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                    End If
                End If

            Case "261"
                retour = retour + "Paiements ponctuels ou forfait: " + Right(wstr, Len(wstr) - 5) + vbCrLf
                If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                    ' The flat amount in characters 11 to 18 is never negated here.
                    updbdm261("", Val(Mid(wstr, 11, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                End If

            Case "990"
                ' End-of-file totals. Mid from position 3 includes the last 0 of 990, so "003"
                ' means subtype 03 in characters 4 and 5. Norms 580 and 576 use subtype 03, and
                ' norm 531 uses 02. The total paid is in characters 31 to 41 in cents, signed by
                ' the last character. It replaces the running sum, and updbdtotal then reconciles
                ' the stored rows against it.
                If rsp_courant.RSPnorme = "580" Or rsp_courant.RSPnorme = "576" Then
                    retour = retour + "990 : " + wstr + vbCrLf
                    If Mid(wstr, 3, 3) = "003" Then
                        rsp_courant.RSPtotalMontantPaye = Val(Mid(wstr, 31, 11)) / 100.0#
                        If Mid(wstr, Len(wstr), 1) <> "P" Then
                            rsp_courant.RSPtotalMontantPaye = -rsp_courant.RSPtotalMontantPaye
                        End If
                        updbdtotal(Val(identRSP), rsp_courant.RSPtotalMontantPaye)
                    End If
                ElseIf rsp_courant.RSPnorme = "531" Then
                    retour = retour + "990 : " + wstr + vbCrLf
                    If Mid(wstr, 3, 3) = "002" Then
                        rsp_courant.RSPtotalMontantPaye = Val(Mid(wstr, 31, 11)) / 100.0#
                        If Mid(wstr, Len(wstr), 1) <> "P" Then
                            rsp_courant.RSPtotalMontantPaye = -rsp_courant.RSPtotalMontantPaye
                        End If
                        updbdtotal(Val(identRSP), rsp_courant.RSPtotalMontantPaye)
                    End If
                End If

            Case "999"

            Case "290"
                ' Blank characters 8 to 10 mark a count line, whose number in characters 41 to 45
                ' is added to nbf. Any other 290 line is a reject: it is recorded through updbdr
                ' with the text from character 18 and the insured identity, and counted in nba.
                If Mid(wstr, 8, 3) = "   " Then
                    nbf = nbf + Val(Mid(wstr, 41, 5))
                Else

                    retour = retour + "REJET: " + Right(wstr, Len(wstr) - 5) + " Lot : " + NoLot + " Facture : " + nofact + vbCrLf
                    updbdr(Trim(Mid(wstr, 18, Len(wstr) - 18)) + " (Assuré : " + Trim(rsp_courant.RSPassure) + " " + rsp_courant.RSPregime + "/" + rsp_courant.RSPcaisse + ")", Val(nofact), NoLot)
                    nba = nba + 1
                End If
            Case "071" 'tl
                ' The payment date comes from characters 6 to 11. When those are non-digits or six
                ' zeros, the zero OLE date is stored instead. The transfer labels and the payer
                ' follow at fixed positions.
                If IsNumeric(Mid(wstr, 6, 6)) And Mid(wstr, 6, 6) <> "000000" Then
                    rsp_courant.RSPdatecomptable = CDate(Mid(wstr, 6, 2) + "/" + Mid(wstr, 8, 2) + "/" + Mid(wstr, 10, 2)) 'date de rglt
                Else
                    rsp_courant.RSPdatecomptable = Date.FromOADate(0)
                End If
                rsp_courant.RSPlibellevir1 = Trim(Mid(wstr, 12, 32))
                rsp_courant.RSPlibellevir2 = Trim(Mid(wstr, 44, 32))
                rsp_courant.RSPpayeur = Trim(Mid(wstr, 76, 10))
            Case "081" 'tl
                rsp_courant.RSPtyperetour = Mid(wstr, 6, 2)
                rsp_courant.RSPlieuexecution = Trim(Mid(wstr, 8, 14))
            Case "102"
                ' Same flush as a 100 line, but the invoice number is a fixed nine characters, and
                ' the line also carries lot, invoicing and AMC data.
                If rsp_courant.RSPnumFacture <> "" And rsp_courant.RSPnumFacture IsNot Nothing Then
                    rsp_courant.identRsp = identRSP
                    structures_publiques_librairie.interface_librairie.receptionRSP(rsp_courant)
                    rsp_courant.RSPtotalMontantAmo = 0.0#
                    rsp_courant.RSPtotalMontantComp = 0.0#
                End If
                nofact = Mid(wstr, 6, 9)
                rsp_courant.RSPnumFacture = nofact

                If IsNumeric(nofact) Then
                    Dim rs As DAO.Recordset
                    async = "general"
                    asect = "traitementRSPARLDeLaBaseSeulement"
                    If GetPrivateProfileint(async, asect, 0, tcecini) = 1 Then
                        rs = bdd.OpenRecordset("Select * from stockage_DES where SDES_CODE = " & rsp_courant.RSPnumFacture, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
                        If rs.EOF = True Then
                            fseRspTrouvee = False
                        Else
                            fseRspTrouvee = True
                        End If
                        rs.Close()
                        rs = Nothing
                    End If
                End If


                rsp_courant.RSPcomplementfacture = Trim(Mid(wstr, 15, 6))
                rsp_courant.RSPlot = Mid(wstr, 21, 3)
                ' The three-character lot replaces NoLot, so updbdr and the facture column of
                ' later rows use it.
                NoLot = rsp_courant.RSPlot
                ' Six zeros mean no date. Otherwise CDate parses the slashed groups, and it throws
                ' when they do not form a valid date.
                If IsNumeric(Mid(wstr, 24, 6)) And Mid(wstr, 24, 6) <> "000000" Then
                    rsp_courant.RSPdatecreationlot = CDate(Mid(wstr, 24, 2) + "/" + Mid(wstr, 26, 2) + "/" + Mid(wstr, 28, 2))
                End If
                rsp_courant.RSPtypefacturePS = Mid(wstr, 30, 1)
                If IsNumeric(Mid(wstr, 31, 6)) And Mid(wstr, 31, 6) <> "000000" Then
                    rsp_courant.RSPdatefacturation = CDate(Mid(wstr, 31, 2) + "/" + Mid(wstr, 33, 2) + "/" + Mid(wstr, 35, 2))
                End If
                rsp_courant.RSPtraitementAMC = Trim(Mid(wstr, 37, 1))
                rsp_courant.RSPNatureass = Trim(Mid(wstr, 38, 2))
            Case "103"
                rsp_courant.RSPnompatient = Trim(Mid(wstr, 108, 25))
                rsp_courant.RSPprenompatient = Trim(Mid(wstr, 133, 15))
                rsp_courant.RSPimmatass = Trim(Mid(wstr, 6, 13))
                rsp_courant.RSPcleimmatass = Trim(Mid(wstr, 19, 2))
                rsp_courant.RSPassure = rsp_courant.RSPimmatass + "(" + rsp_courant.RSPcleimmatass + ")"
                rsp_courant.RSPnomass = Trim(Mid(wstr, 21, 25))
                rsp_courant.RSPnomusageass = Trim(Mid(wstr, 46, 25))
                rsp_courant.RSPprenomass = Trim(Mid(wstr, 71, 15))
                rsp_courant.RSPNIRindiv = Trim(Mid(wstr, 86, 13))
                rsp_courant.RSPcleNIRindiv = Trim(Mid(wstr, 99, 2))
                rsp_courant.RSPbendnaiss = Trim(Mid(wstr, 101, 6))
                rsp_courant.RSPbenrnaiss = Trim(Mid(wstr, 107, 1))
                rsp_courant.RSPbennom = Trim(Mid(wstr, 108, 25))
                rsp_courant.RSPbenprenom = Trim(Mid(wstr, 133, 15))
                rsp_courant.RSPbenunitegest = Trim(Mid(wstr, 148, 4))

                ' A new beneficiary clears the idents used by 262 and 295 lines, so those lines
                ' cannot attach to rows written for the previous beneficiary.
                rsp_courant.RSPident261 = 0
                rsp_courant.RSPident294 = 0

            Case "198"
                ' Clearing the prescription date makes the row routines fall back to the invoicing
                ' date as the care date, because they copy both dates only when both are present.
                rsp_courant.RSPdateprescription = ""
                retour = retour + " Facture 580 : " + nofact + vbCrLf + vbCrLf
                ' A zero amount in characters 15 to 22 is stored only for status R or D at
                ' position 14; for example zero with status P is skipped. A non-zero amount is
                ' always stored. Position 23 gives the sign in both cases.
                If Mid(wstr, 15, 8) = "00000000" Then 'Montant acomptes nuls, montant payés sont dans le PS (la forfait aussi forfait donne du 262)
                    If Mid(wstr, 14, 1) = "R" Or Mid(wstr, 14, 1) = "D" Then
                        If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                            If Mid(wstr, 23, 1) = "P" Then
                                updbdm198("", Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                            Else
                                updbdm198("", -1.0# * Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                            End If
                        End If
                    End If
                Else 'montants dus au TP
                    If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                        If Mid(wstr, 23, 1) = "P" Then
                            updbdm198("", Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                        Else
                            updbdm198("", -1.0# * Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                        End If
                    End If
                End If

            Case "199"
                rsp_courant.RSPdateprescription = ""
                retour = retour + " Facture AMC 580 : " + nofact + vbCrLf + vbCrLf
                ' When both the amount in 15 to 22 and the amount in 25 to 33 are zero, the line
                ' is stored as a 198 row, and only for status R or D. Otherwise it becomes a 199
                ' row with sup S.
                If Mid(wstr, 15, 8) = "00000000" And Mid(wstr, 25, 9) = "000000000" Then 'Montant acomptes nuls, montant payés sont dans le PS (la forfait aussi forfait donne du 262)
                    If Mid(wstr, 14, 1) = "R" Or Mid(wstr, 14, 1) = "D" Then
                        If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                            If Mid(wstr, 23, 1) = "P" Then
                                updbdm198("", Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                            Else
                                updbdm198("", -1.0# * Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                            End If
                        End If
                    End If
                Else                                       'montants dus au TP
                    If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                        If Mid(wstr, 23, 1) = "P" Then
                            updbdm199("S", Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                        Else
                            updbdm199("S", -1.0# * Val(Mid(wstr, 15, 8)) / 100.0#, Val(nofact), wstr, Val(identRSP))
                        End If
                    End If
                End If
            Case "262" '
                rsp_courant.RSPdateprescription = ""
                retour = retour + " Facture 580 : " + nofact + vbCrLf + vbCrLf
                ' Identity and care date come from this line. A care date that IsDate rejects is
                ' kept as the raw slashed text.
                rsp_courant.RSPimmatass = Trim(Mid(wstr, 91, 13))
                rsp_courant.RSPcleimmatass = Trim(Mid(wstr, 104, 2))
                rsp_courant.RSPbendnaiss = Trim(Mid(wstr, 106, 6))
                rsp_courant.RSPbenrnaiss = Trim(Mid(wstr, 112, 1))
                Dim ans As String
                ans = Mid(wstr, 114, 2) + "/" + Mid(wstr, 116, 2) + "/" + Mid(wstr, 118, 2)
                If IsDate(ans) Then
                    rsp_courant.RSPdatedessoins = CDate(ans).ToString("MM/dd/yyyy")
                Else
                    rsp_courant.RSPdatedessoins = ans
                End If

                If wmandataire = "" Or wmandataire = rsp_courant.RSPmandataire Or rsp_courant.RSPmandataire = bloc1cps.Fields(2) Then
                    updbdm262("", rsp_courant.RSPmontantforfait, Val(nofact), wstr, Val(identRSP))
                End If
            Case "294"
                retour = retour + "REJET: " + Right(wstr, Len(wstr) - 5) + " Lot : " + NoLot + " Facture : " + nofact + vbCrLf

                ' Character 96 picks the label layout. L adds the code in 98 to 102 and the care
                ' date in 103 to 108, and A also adds 118 to 122. Other values use a short form:
                ' lines reading FACTURE EN COURS DE TRAITEMENT CAISSE are dropped, and a header
                ' with regime 00 shows the payer instead of regime and caisse.
                Select Case Trim(Mid(wstr, 96, 1))
                    Case "L"
                        asect = Trim(Mid(wstr, 6, 10)) + "#" + Trim(Mid(wstr, 16, 80)) + "#" + Trim(Mid(wstr, 96, 1)) + "#" + Trim(Mid(wstr, 98, 5)) + "# Soins du " + Trim(Mid(wstr, 103, 6)) + " (Assuré : " + Trim(rsp_courant.RSPassure) + " " + rsp_courant.RSPregime + "/" + rsp_courant.RSPcaisse + ")  " + Trim(Mid(wstr, 123, 30))
                        updbdr(asect, Val(nofact), NoLot)
                    Case "A"
                        asect = Trim(Mid(wstr, 6, 10)) + "#" + Trim(Mid(wstr, 16, 80)) + "#" + Trim(Mid(wstr, 96, 1)) + "#" + Trim(Mid(wstr, 98, 5)) + "#" + Trim(Mid(wstr, 118, 3)) + "#" + Trim(Mid(wstr, 121, 2)) + "# Soins du " + Trim(Mid(wstr, 103, 6)) + " (Assuré : " + Trim(rsp_courant.RSPassure) + " " + rsp_courant.RSPregime + "/" + rsp_courant.RSPcaisse + ")  " + Trim(Mid(wstr, 123, 30))
                        updbdr(asect, Val(nofact), NoLot)
                    Case Else

                        If Trim(Mid(wstr, 16, 80)).Contains("FACTURE EN COURS DE TRAITEMENT CAISSE") Then
                        Else
                            If rsp_courant.RSPregime = "00" Then
                                asect = Trim(Mid(wstr, 6, 10)) + "#" + Trim(Mid(wstr, 16, 80)) + "#" + Trim(Mid(wstr, 96, 1)) + "# (Assuré : " + Trim(rsp_courant.RSPassure) + " " + rsp_courant.RSPpayeur + ")"
                                updbdr(asect, Val(nofact), NoLot)
                            Else
                                asect = Trim(Mid(wstr, 6, 10)) + "#" + Trim(Mid(wstr, 16, 80)) + "#" + Trim(Mid(wstr, 96, 1)) + "# (Assuré : " + Trim(rsp_courant.RSPassure) + " " + rsp_courant.RSPregime + "/" + rsp_courant.RSPcaisse + ")"
                                updbdr(asect, Val(nofact), NoLot)
                            End If
                        End If
                End Select


            Case "295"
                retour = retour + "SUITE REJET: " + Right(wstr, Len(wstr) - 5) + " Lot : " + NoLot + " Facture : " + nofact + vbCrLf
                ' Characters 8 to 135 are appended to the ERREURS_RSP row whose ident the latest
                ' updbdr call kept in RSPident294.
                updbdr295(Trim(Mid(wstr, 8, 128)), rsp_courant.RSPident294)
            Case Else
                ' An unknown type is only reported in retour, with its first five characters
                ' removed when the line is longer than five.
                If Len(wstr) > 5 Then retour = retour + "ERREUR " + Right(wstr, Len(wstr) - 5) + vbCrLf Else retour = retour + "ERREUR " + wstr + vbCrLf

        End Select
        ' niveau comes from characters 4 and 5, and CP or any non-numeric pair gives 0. For
        ' example "21002..." gives 2, which stops the 128-character split until a record sets
        ' niveau back to 0.
        If Mid(wstr, 4, 2) = "CP" Then

            niveau = 0
        Else
            niveau = Val((Mid(wstr, 4, 2)))
        End If


        ' wstr is passed ByRef, so clearing it here restarts the caller's accumulation.
        wstr = ""
    End Sub

    ''' <summary>
    ''' Adds montantact, mtcomp, mtalsace and montantsup over every row tagged norsp, compares the
    ''' sum with the file's total paid, and logs the outcome. On a difference it appends a balancing
    ''' row through majrsbd with invoice 0, empty names, typeretour 99 and an empty NoLot. Those
    ''' module values stay changed for any records that follow.
    ''' </summary>
    Sub updbdtotal(ByVal norsp As Long, ByVal montant As String)
        Dim rs1 As DAO.Recordset
        Dim rs As DAO.Recordset = Nothing
        ' montantsum is a Double and its difference with the total is rounded to cents before the
        ' equality test.
        Dim montantsum As Double = Nothing
        montantsum = 0.0#
        rs1 = base_envoi.OpenRecordset("select * from retourpaiements where identrsp=" & norsp, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        While Not rs1.EOF
            montantsum = montantsum + zerorsinull(rs1.Fields("montantact")) + zerorsinull(rs1.Fields("mtcomp")) + zerorsinull(rs1.Fields("mtalsace")) + zerorsinull(rs1.Fields("montantsup"))
            rs1.MoveNext()
        End While

        rs1.Close()
        rs1 = Nothing

        If Math.Round(montantsum - CDbl(montant), 2) = 0 Then
            interface_entree_generale_librairie.Log("RSP : " & norsp & " montants unitaires et total identiques ")
        Else
            interface_entree_generale_librairie.Log("RSP : " & norsp & " montants unitaires et total différents on corrige de " & Format(CDbl(montant) - montantsum, "######0.00"))
            rs = base_envoi.OpenRecordset("select * from retourpaiements where identrsp=" & norsp, DAO.RecordsetTypeEnum.dbOpenDynaset, DAO.RecordsetOptionEnum.dbAppendOnly)
            rs.AddNew()
            rsp_courant.RSPnompatient = ""
            rsp_courant.RSPprenompatient = ""
            NoLot = ""
            rsp_courant.RSPtyperetour = 99
            majrsbd(rs, 0, norsp, False)

            rs("tpcomp").Value = 0
            rs("mtcomp").Value = 0
            rs("basecomp").Value = 0
            ' The row carries the file total minus the sum: rows summing 120.00 against a total of
            ' 119.50 give montantact -0.50.
            rs("montantact").Value = Math.Round(CDbl(montant) - montantsum, 2)
            rs("depense").Value = 0
            rs("tcalsace").Value = "0"
            rs("mtalsace").Value = 0
            rs.Update(1, False)
            rs.Close()
            rs = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Appends mess to ERSP_REMARQUES of the error row iderr. When no row has that ident, as with 0
    ''' before any reject of the beneficiary, nothing changes.
    ''' </summary>
    Sub updbdr295(ByVal mess As String, ByVal iderr As Integer)

        sqlstr = "select * from ERREURS_RSP where ersp_ident=" + Trim(Str((iderr)))
        Dim rs As DAO.Recordset = base_envoi.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not rs.EOF And Not rs.BOF Then
            Dim libelle As String
            libelle = videsinull(rs("ERSP_REMARQUES"))
            rs.Edit()
            rs("ERSP_REMARQUES").Value = libelle + mess
            rs.Update(1, False)
        End If
        rs.Close()
        rs = Nothing
    End Sub

    '************************************************************************************************
    'mise à jour de la base d'erreurs à partir d'un enregistrement du RSP
    'entree : le libellé , nofacture et NoLot
    'retour : rien
    '***********************************************************************************************
    Public Sub updbdr(ByRef mess As String, ByRef nofacture As Integer, ByVal NoLot As String)
        ' updbdr records one reject in ERREURS_RSP and links it to the sent lot when it finds one.
        ' It keeps the row's ident in RSPident294 for 295 follow-ups and marks the invoice in
        ' stockage_DES as answered and transmitted but not accepted. The same ini gate as the row
        ' routines applies first.
        Dim rsf As DAO.Recordset
        Dim rsl As DAO.Recordset
        Dim requete As String
        Dim rss As DAO.Recordset
        If GetPrivateProfileint("general", "traitementRSPARLDeLaBaseSeulement", 0, tcecini) = 1 Then
            If nofacture = 0 Or fseRspTrouvee = False Then
                Exit Sub
            End If
        End If

        sqlstr = "select * from ERREURS_RSP"
        rsf = base_envoi.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        rsf.AddNew()
        ' The label column holds at most 100 characters, so longer messages are cut.
        If Len(mess) > 100 Then
            rsf("ERSP_LIBELLE").Value = Left(mess, 100)
        Else
            rsf("ERSP_LIBELLE").Value = mess
        End If
        rsf("ERSP_DATE_RSP").Value = Today & " " & TimeOfDay
        rsf("ERSP_NO_FSE").Value = Trim(Str(nofacture))
        ' The last three characters of NoLot choose the lookup. When their value is 0 (blanks,
        ' letters or zeros), they are matched as upper-case text against env_arl_no_lot_dre, with
        ' quotes doubled. Otherwise they are matched as a number against env_arl_no_lot, so "012"
        ' finds 12. The highest env_code is taken first.
        If Val(Right(NoLot, 3)) = 0 Then 'test si on a le numero de lot transmetteur, remplacer les blancs par des x
            rsl = base_envoi.OpenRecordset("select * from envoi_lot where env_arl_no_lot_dre = '" & Replace(UCase(Right(NoLot, 3)), "'", "''") & "' order by env_code desc", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        Else       'conserver les blancs en début de numéro 
            rsl = base_envoi.OpenRecordset("select * from envoi_lot where env_arl_no_lot = " & Trim(Str(Val(Right(NoLot, 3)))) & " order by env_code desc", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        End If
        If Not rsl.EOF Then
            rsf("ERSP_NO_LOT").Value = rsl.Fields("env_code").Value
            rsf("ERSP_NO_LOT_RSP").Value = Left(NoLot, 30)
            rsf("ERSP_NO_LOT_TRANS").Value = Right(NoLot, 3)
        Else
            rsf("ERSP_NO_LOT").Value = Left(NoLot, 30)
        End If
        rsf.Update(1, False)
        ' The ident is read from the row that MoveLast reaches, which is taken to be the row just
        ' added.
        rsf.MoveLast(0)
        rsp_courant.RSPident294 = rsf.Fields("ersp_ident").Value

        rsf.Close()
        rsf = Nothing
        rsl.Close()
        rsl = Nothing

        requete = "SELECT DISTINCTROW stockage_DES.SDES_CODE, stockage_DES.SDES_ACCEPTEE, stockage_DES.SDES_TRANSMISE, stockage_DES.SDES_ARL From stockage_DES" _
                 & " WHERE (((stockage_DES.SDES_CODE)=" + Trim(Str(nofacture)) + "));"
        rss = base_envoi.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not rss.EOF Then
            rss.Edit()
            ' A rejected invoice is marked as answered and transmitted but not accepted.
            rss("SDES_ACCEPTEE").Value = False
            rss("SDES_TRANSMISE").Value = True
            rss("SDES_ARL").Value = True
            rss.Update(1, False)
        Else
            interface_entree_generale_librairie.Log("FSE " + Trim(Str(nofacture)) + " non trouvée en réception RSP")
        End If
        rss.Close()
        rss = Nothing

    End Sub

    ''' <summary>
    ''' Checks whether the payments recorded for invoice fse balance the returned amounts and, if
    ''' they do, turns every outstanding due into a paid amount. CPAM and COMP rows add their
    ''' montantdu, and all other rows add their montantpaye. The Boolean result is converted to
    ''' Integer, so callers get -1 when the payments balance and 0 otherwise, including when no
    ''' payment row exists.
    ''' </summary>
    Public Function traitementretour(ByRef fse As Object, ByRef montantacte As Double, ByRef montantsup As Double, ByRef depense As Double, ByRef montantcomp As Double) As Integer

        Dim cumulCPAM, cumulCOMP, cumulPAYE As Double
        Dim bonsolde As Boolean
        bonsolde = False
        sqlstr = "select * from paiements where nofse=" + Trim(Str(fse)) + " order by typetierspayant desc"
        Dim rs As DAO.Recordset = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.BOF And rs.EOF Then
            rs.Close()
            Return bonsolde
        End If
        While Not rs.EOF
            Select Case videsinull(rs("typetierspayant"))
                Case "CPAM"
                    cumulCPAM = cumulCPAM + zerorsinull(rs("montantdu"))
                Case "COMP"
                    cumulCOMP = cumulCOMP + zerorsinull(rs("montantdu"))
                Case Else
                    cumulPAYE = cumulPAYE + zerorsinull(rs("montantpaye"))
            End Select
            rs.MoveNext()
        End While
        ' The payments balance when, after arrondi1, the dues equal montantacte + montantcomp +
        ' montantsup and all rows together equal depense. They also balance when both differences
        ' are under 0.05 with the returned amounts multiplied by 6.55957. For example, dues of
        ' 30.00 CPAM and 20.00 COMP against 30.00, 20.00 and 0 with depense 50.00 balance.
        If (arrondi1(cumulCPAM + cumulCOMP) = arrondi1(montantacte + montantcomp + montantsup) And arrondi1(cumulCPAM + cumulCOMP + cumulPAYE) = arrondi1(depense)) Or (Math.Abs(cumulCPAM + cumulCOMP - (montantacte + montantcomp + montantsup) * 6.55957) < 0.05 And Math.Abs(cumulCPAM + cumulCOMP + cumulPAYE - depense * 6.55957) < 0.05) Then
            bonsolde = True
            rs.MoveFirst()
            'bascule tous les montants dus non réglés en payés
            While Not rs.EOF
                ' Each row with a payer type is settled: montantpaye takes montantdu and the type
                ' is emptied. A later call therefore counts that row only in the paid sum.
                If videsinull(rs("typetierspayant")) <> "" Then
                    rs.Edit()
                    rs("montantpaye").Value = zerorsinull(rs("montantdu"))
                    rs("typetierspayant").Value = ""
                    rs.Update(1, False)
                End If
                rs.MoveNext()
            End While
        End If

        rs.Close()
        rs = Nothing
        Return bonsolde


    End Function

End Module
End Namespace
