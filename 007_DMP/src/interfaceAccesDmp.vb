' Implements the tele-services' DMP access interface over the dmp module and the DMP database.
' Parameter, sector, know-how and some identity calls go straight to dmp. The identity reads of
' StatutINS go through lignesINS, which orders a patient's rows current-first, and in-place
' changes go through modifierLigneCourante, which picks the same row by the same tie rule.
' enregistrePatientINS appends rather than edits, so the table keeps the history that
' getInfosINSPatient returns and estInsQualifiePourPatientADate searches. Vocabularies and tab
' tables are read from the tables folder beside the program on each call.
Option Compare Text
Imports System.IO
Imports Teleservices.Structures_publiques_services

''' <summary>
''' What the tele-services ask of the DMP part (Teleservice_interface_acces_dmp): its parameters,
''' the patients' identities kept in table StatutINS of the DMP base (one row a change, the latest
''' by DateVerif is the current one), its vocabularies and the secure-mail history. InitialiserDMP
''' registers it.
''' </summary>
Public Class interfaceAccesDmp
    Implements Teleservices.Teleservice_interface_acces_dmp

    ''' <summary>
    ''' These members hand the call unchanged to the dmp module. setStatutIdentite goes to
    ''' setIdentitePatient and initVerifPatientINS to initPatientVerifINS, whose names differ from
    ''' the interface's.
    ''' </summary>
    Public Function getCorrespondanceSecteur(ByVal type As String) As String Implements Teleservices.Teleservice_interface_acces_dmp.getCorrespondanceSecteur
        Return dmp.getCorrespondanceSecteur(type)
    End Function

    Public Function getDMPParameter(ByVal parameter As String) As String Implements Teleservices.Teleservice_interface_acces_dmp.getDMPParameter
        Return dmp.getDMPParameter(parameter)
    End Function

    Public Sub setDMPParameter(ByVal parameter As String, ByVal value As String) Implements Teleservices.Teleservice_interface_acces_dmp.setDMPParameter
        dmp.setDMPParameter(parameter, value)
    End Sub

    Public Sub initVerifPatientINS(ByVal numPatient As String) Implements Teleservices.Teleservice_interface_acces_dmp.initVerifPatientINS
        dmp.initPatientVerifINS(numPatient)
    End Sub

    Public Function getDateVerifINS(ByVal idPatient As String) As Date Implements Teleservices.Teleservice_interface_acces_dmp.getDateVerifINS
        Return dmp.getDateVerifINS(idPatient)
    End Function

    Public Function retirerVerifINS(ByVal idPatient As String) As Boolean Implements Teleservices.Teleservice_interface_acces_dmp.retirerVerifINS
        Return dmp.retirerVerifINS(idPatient)
    End Function

    Public Function getSavoirFaire(ByVal certificat As Security.Cryptography.X509Certificates.X509Certificate2) As String Implements Teleservices.Teleservice_interface_acces_dmp.getSavoirFaire
        Return dmp.getSavoirFaire(certificat)
    End Function

    Public Function setStatutIdentite(ByVal statut As statutIdentite, ByVal idPatient As String, Optional ByVal typeDoc As String = Nothing) As Boolean Implements Teleservices.Teleservice_interface_acces_dmp.setStatutIdentite
        Return dmp.setIdentitePatient(statut, idPatient, typeDoc)
    End Function

    Public Function getDataBaseDMP() As DAO.Database Implements Teleservices.Teleservice_interface_acces_dmp.getDataBaseDMP
        Return dbaseDMP
    End Function

    ''' <summary>
    ''' The folder of the DMP base (the secure-mail receipts go in its subfolder recus).
    ''' </summary>
    Public Function getBaseDirectory() As String Implements Teleservices.Teleservice_interface_acces_dmp.getBaseDirectory
        Return Path.GetDirectoryName(dbaseDMPPath)
    End Function

    ''' <summary>
    ''' The rows of StatutINS of a patient, the current one first (latest DateVerif, then the row
    ''' added last).
    ''' </summary>
    Private Function lignesINS(ByVal idPatient As String) As List(Of Dictionary(Of String, Object))
        Dim qd As DAO.QueryDef = dbaseDMP.CreateQueryDef("", "PARAMETERS pPatient Long; SELECT * FROM StatutINS WHERE idPatient = pPatient")
        ' CInt turns the text into the Long parameter, so a patient number that is not numeric
        ' raises an exception before the query runs.
        qd.Parameters("pPatient").Value = CInt(idPatient)
        Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
        Dim lignes As New List(Of Dictionary(Of String, Object))
        While Not rs.EOF
            Dim ligne As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each f As DAO.Field In rs.Fields
                ligne(f.Name) = f.Value
            Next
            ' Inserting at the front reverses the read order, so the row read last comes first
            ' before sorting.
            lignes.Insert(0, ligne)
            rs.MoveNext()
        End While
        rs.Close()
        ' OrderByDescending is stable, so rows with the same DateVerif keep the reversed read
        ' order, and rows without a valid date sort last as MinValue. For example, rows A and B of
        ' the same day read in that order, then C with no date, give B, A, C.
        Return lignes.OrderByDescending(Function(l) If(IsDate(l("DateVerif")), CDate(l("DateVerif")), Date.MinValue)).ToList()
    End Function

    Public Function getStatutIdentite(ByVal idPatient As String) As Tuple(Of statutIdentite, String) Implements Teleservices.Teleservice_interface_acces_dmp.getStatutIdentite
        Dim lignes = lignesINS(idPatient)
        If lignes.Count = 0 Then Return Tuple.Create(statutIdentite.Provisoire, "")
        Return Tuple.Create(CType(Teleservices.fonctionsCommunes.zerosinull(lignes(0)("StatutIns")), statutIdentite), Teleservices.fonctionsCommunes.videsinull(lignes(0)("TypeValidation")))
    End Function

    ''' <summary>
    ''' The patient's identity as last recorded, with one INS entry a row of StatutINS.
    ''' </summary>
    Public Function getInfosINSPatient(ByVal idPatient As String) As INDIVIDU_INS Implements Teleservices.Teleservice_interface_acces_dmp.getInfosINSPatient
        Dim individu As New INDIVIDU_INS
        Dim lignes = lignesINS(idPatient)
        For Each l In lignes
            Dim ins As String = Teleservices.fonctionsCommunes.videsinull(l("InsC"))
            ' The stored value holds number and key together, and the last two characters become
            ' the key. A 15-character value gives a 13-character number and a 2-character key,
            ' while a value of two characters or fewer leaves both empty.
            individu.ins_histo.Add(New INS With {.num_identifiant = Left(ins, Math.Max(ins.Length - 2, 0)), .cle = If(ins.Length > 2, Right(ins, 2), ""),
                .OID = Teleservices.fonctionsCommunes.videsinull(l("OID")), .statut = CType(Teleservices.fonctionsCommunes.zerosinull(l("StatutIns")), statutIdentite),
                .dateVerif = If(IsDate(l("DateVerif")), CDate(l("DateVerif")), Date.MinValue)})
        Next
        ' The identity fields come from the current row. With no row, the history stays empty and
        ' these fields keep the defaults of INDIVIDU_INS.
        If lignes.Count > 0 Then
            individu.nom_naissance = Teleservices.fonctionsCommunes.videsinull(lignes(0)("Nom"))
            individu.prenoms = Teleservices.fonctionsCommunes.videsinull(lignes(0)("Prenoms"))
            ' The first given name is the text up to the first space, so "Jean Marie" gives
            ' "Jean"; an empty list of given names gives an empty name.
            individu.prenom = individu.prenoms.Split(" "c)(0)
            individu.sexe = Teleservices.fonctionsCommunes.videsinull(lignes(0)("Sexe"))
            individu.LieuNaissance = Teleservices.fonctionsCommunes.videsinull(lignes(0)("LieuNaissance"))
            individu.NirIndividu = Teleservices.fonctionsCommunes.videsinull(lignes(0)("NirIndividu"))
            individu.TypeValidation = Teleservices.fonctionsCommunes.videsinull(lignes(0)("TypeValidation"))
        End If
        Return individu
    End Function

    ''' <summary>
    ''' Records the identity the INSi service returned (INSservice.ins_assure): qualified when an
    ''' identity document validated it, else retrieved.
    ''' </summary>
    Public Sub enregistrePatientINS(ByVal numPatient As String, Optional ByVal nouvelleVerification As Boolean = True) Implements Teleservices.Teleservice_interface_acces_dmp.enregistrePatientINS
        ' The state before is read first so the log can compare it with the state read back after
        ' the new row is stored.
        Dim avant As INDIVIDU_INS = getInfosINSPatient(numPatient)
        Dim assure As INDIVIDU_INS = Teleservices.INSservice.ins_assure
        ' A new row is appended rather than the current one edited, so earlier identities stay in
        ' the history.
        Dim rs As DAO.Recordset = dbaseDMP.OpenRecordset("StatutINS", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("idPatient").Value = CInt(numPatient)
        rs.Fields("Nom").Value = assure.nom_naissance
        rs.Fields("Prenoms").Value = assure.prenoms
        rs.Fields("Sexe").Value = assure.sexe
        rs.Fields("LieuNaissance").Value = assure.LieuNaissance
        rs.Fields("TypeValidation").Value = assure.TypeValidation
        If assure.ins_histo.Count > 0 Then
            ' Only the first INS of the returned history is stored, its number and key joined
            ' again into one value, and the same value also fills NirIndividu. With an empty
            ' history these three fields stay unset.
            rs.Fields("InsC").Value = assure.ins_histo(0).num_identifiant & assure.ins_histo(0).cle
            rs.Fields("NirIndividu").Value = assure.ins_histo(0).num_identifiant & assure.ins_histo(0).cle
            rs.Fields("OID").Value = assure.ins_histo(0).OID
        End If
        ' Any non-empty TypeValidation gives Qualifiee; an empty or missing one gives Recuperee.
        rs.Fields("StatutIns").Value = If(Teleservices.fonctionsCommunes.videsinothing(assure.TypeValidation).Length > 0, statutIdentite.Qualifiee, statutIdentite.Recuperee)
        ' A new identity document without a new INSi call keeps the date of the last verification.
        rs.Fields("DateVerif").Value = If(nouvelleVerification OrElse avant.ins_histo.Count = 0, Date.Now, avant.ins_histo(0).dateVerif)
        ' When the date is kept, the new row ties with the old current row. Both lignesINS and
        ' modifierLigneCourante then pick the row read last.
        rs.Update()
        rs.Close()
        Teleservices.mOutils.logChangementStatut(avant, getInfosINSPatient(numPatient), numPatient)
    End Sub

    ''' <summary>
    ''' The identity was found again by the INSi service: its verification date becomes today and
    ''' its error is cleared. False when the patient has no identity recorded.
    ''' </summary>
    Public Function verifINS(ByVal idPatient As String) As Boolean Implements Teleservices.Teleservice_interface_acces_dmp.verifINS
        ' And, not AndAlso, runs both updates even when the first fails. Each update reopens the
        ' patient's rows and finds the current one again, and both return False when there is
        ' none.
        Return modifierLigneCourante(idPatient, "DateVerif", Date.Now) And modifierLigneCourante(idPatient, "ErreurIns", "")
    End Function

    ''' <summary>
    ''' Notes the problem met with the patient's identity (shown by the INS work list); a patient
    ''' with no identity recorded gets a provisional one.
    ''' </summary>
    Public Sub setErreurIdentitePatient(ByVal idPatient As String, ByVal erreur As String) Implements Teleservices.Teleservice_interface_acces_dmp.setErreurIdentitePatient
        ' When a current row exists, only its ErreurIns changes and the method stops; the lines
        ' below run only for a patient with no row at all.
        If modifierLigneCourante(idPatient, "ErreurIns", erreur) Then Exit Sub
        Dim rs As DAO.Recordset = dbaseDMP.OpenRecordset("StatutINS", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("idPatient").Value = CInt(idPatient)
        rs.Fields("StatutIns").Value = statutIdentite.Provisoire
        rs.Fields("DateVerif").Value = Date.Now
        rs.Fields("ErreurIns").Value = erreur
        rs.Update()
        rs.Close()
    End Sub

    ''' <summary>
    ''' Sets one field of the patient's current row of StatutINS (latest DateVerif, then the row
    ''' added last); False when he has none.
    ''' </summary>
    Private Function modifierLigneCourante(ByVal idPatient As String, ByVal champ As String, ByVal valeur As Object) As Boolean
        Dim qd As DAO.QueryDef = dbaseDMP.CreateQueryDef("", "PARAMETERS pPatient Long; SELECT * FROM StatutINS WHERE idPatient = pPatient")
        qd.Parameters("pPatient").Value = CInt(idPatient)
        Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' courante holds the AbsolutePosition of the chosen row, and is -1 while none has been
        ' read.
        Dim courante As Integer = -1, dateCourante As Date = Date.MinValue
        While Not rs.EOF
            Dim d As Date = If(IsDate(rs.Fields("DateVerif").Value), CDate(rs.Fields("DateVerif").Value), Date.MinValue)
            ' The first row is always taken, and >= lets a later row with the same date replace
            ' it, matching the tie order of lignesINS. A row without a valid date counts as
            ' MinValue and wins only when no row has a date.
            If courante < 0 OrElse d >= dateCourante Then courante = rs.AbsolutePosition : dateCourante = d
            rs.MoveNext()
        End While
        If courante >= 0 Then
            ' The recordset is moved back to the chosen row before Edit, since the loop left it at
            ' EOF.
            rs.AbsolutePosition = courante
            rs.Edit()
            rs.Fields(champ).Value = valeur
            rs.Update()
        End If
        rs.Close()
        Return courante >= 0
    End Function

    ''' <summary>
    ''' Whether the identity that was current on dateRef was qualified.
    ''' </summary>
    Public Function estInsQualifiePourPatientADate(ByVal idPatient As Integer, ByVal dateRef As Date) As Boolean Implements Teleservices.Teleservice_interface_acces_dmp.estInsQualifiePourPatientADate
        ' Rows come current-first, so the first one dated on or before dateRef held on that day;
        ' rows without a date are skipped. For example, with a qualified row dated after dateRef
        ' and a retrieved one before it, the retrieved row decides and the result is False.
        For Each l In lignesINS(CStr(idPatient))
            If IsDate(l("DateVerif")) AndAlso CDate(l("DateVerif")) <= dateRef Then Return Teleservices.fonctionsCommunes.zerosinull(l("StatutIns")) = statutIdentite.Qualifiee
        Next
        Return False
    End Function

    Public Sub logChangementStatut(ByVal old_statut As statutIdentite, ByVal new_statut As statutIdentite, ByVal idPatient As String) Implements Teleservices.Teleservice_interface_acces_dmp.logChangementStatut
        ' Two bare identities carrying only the statuses let the shared logger of mOutils record
        ' the change as it would for a full identity.
        Dim avant As New INDIVIDU_INS, apres As New INDIVIDU_INS
        avant.ins_histo.Add(New INS With {.statut = old_statut})
        apres.ins_histo.Add(New INS With {.statut = new_statut})
        Teleservices.mOutils.logChangementStatut(avant, apres, idPatient)
    End Sub

    ''' <summary>
    ''' A document sent by secure mail, as a new version of that document (Historique_MsSante).
    ''' </summary>
    Public Sub ajouterDocumentMsSante(ByVal dtLocal As DateTime, ByVal idTableDocument As String, ByVal idDocumentDansTable As String, ByVal destinataire As String, ByVal objet As String) Implements Teleservices.Teleservice_interface_acces_dmp.ajouterDocumentMsSante
        ' The new version is one more than the version getInfosDocumentMssante reports for this
        ' document.
        Dim version As Integer = getInfosDocumentMssante(idTableDocument, idDocumentDansTable).version + 1
        Dim rs As DAO.Recordset = dbaseDMP.OpenRecordset("Historique_MsSante", DAO.RecordsetTypeEnum.dbOpenDynaset)
        rs.AddNew()
        rs.Fields("id_table").Value = CInt(idTableDocument)
        rs.Fields("index_dans_table").Value = CInt(idDocumentDansTable)
        rs.Fields("destinataire").Value = destinataire
        ' Left cuts the subject to 100 characters. The version is capped at 255, so every sending
        ' after that is stored as 255.
        rs.Fields("objet").Value = Left(objet, 100)
        rs.Fields("date_envoi").Value = dtLocal
        rs.Fields("version").Value = Math.Min(version, 255)
        rs.Fields("etat").Value = DMPetatDocumentEnum.envoi_en_cours
        rs.Update()
        rs.Close()
    End Sub

    ''' <summary>
    ''' The coded values of a vocabulary of the DMP (tables\JDV_*.xml of the program).
    ''' </summary>
    Public Function chargerTable(ByVal table As String) As DMPLibrary.VIHF.Role() Implements Teleservices.Teleservice_interface_acces_dmp.chargerTable
        Dim doc As New Xml.XmlDocument
        ' The file is read on every call. A missing or malformed file raises an exception here,
        ' unlike in chargerTableBase_jv.
        doc.Load(Application.StartupPath & "/tables/" & table)
        Dim valeurs As New List(Of DMPLibrary.VIHF.Role)
        ' Concept elements are taken at any depth, in document order, and a missing attribute
        ' gives an empty string.
        For Each concept As Xml.XmlElement In doc.GetElementsByTagName("Concept")
            valeurs.Add(New DMPLibrary.VIHF.Role(concept.GetAttribute("code"), concept.GetAttribute("displayName"), concept.GetAttribute("codeSystem")))
        Next
        Return valeurs.ToArray()
    End Function

    ''' <summary>
    ''' A table of the program (tables\*.tab: one line a row, tab-separated columns); Nothing when
    ''' it cannot be read.
    ''' </summary>
    Public Function chargerTableBase_jv(ByVal table As String) As String(,) Implements Teleservices.Teleservice_interface_acces_dmp.chargerTableBase_jv
        Try
            Dim lignes As New List(Of String())
            ' The text is read as ISO-8859-1 unless a byte-order mark names another encoding.
            ' Blank lines are skipped.
            Using lecteur As New StreamReader(Application.StartupPath & "/tables/" & table, Text.Encoding.GetEncoding("iso-8859-1"), True)
                While Not lecteur.EndOfStream
                    Dim ligne As String = lecteur.ReadLine()
                    If ligne.Trim().Length > 0 Then lignes.Add(ligne.Split(CChar(vbTab)))
                End While
            End Using
            ' The width is the longest row, at least one. Rows "a b c" and "d" give a 2 by 3 array
            ' with cells (1,1) and (1,2) left Nothing, and an empty file gives zero rows of one
            ' column.
            Dim resultat(lignes.Count - 1, Math.Max(lignes.Select(Function(l) l.Length).DefaultIfEmpty(1).Max(), 1) - 1) As String
            For l As Integer = 0 To lignes.Count - 1
                For c As Integer = 0 To lignes(l).Length - 1
                    resultat(l, c) = lignes(l)(c)
                Next
            Next
            Return resultat
        Catch ex As IOException
            Return Nothing
        End Try
    End Function

    Public Function getLibelleEtat(ByVal etatDmp As Integer) As String Implements Teleservices.Teleservice_interface_acces_dmp.getLibelleEtat
        Select Case CType(etatDmp, etat_dmp)
            Case etat_dmp.NonPresent : Return "Non présent dans le DMP"
            Case etat_dmp.Accessible : Return "Accessible dans le DMP"
            Case etat_dmp.Archive : Return "Archivé dans le DMP"
            Case etat_dmp.Supprime : Return "Supprimé dans le DMP"
            Case etat_dmp.aucunDocumentPrepare : Return "Aucun document préparé"
        End Select
        ' Any value outside the five named states gives "Erreur".
        Return "Erreur"
    End Function

    Public Function getLibelleEtatMsSante(ByVal etat As Integer) As String Implements Teleservices.Teleservice_interface_acces_dmp.getLibelleEtatMsSante
        Select Case CType(etat, DMPetatDocumentEnum)
            Case DMPetatDocumentEnum.envoi_en_cours : Return "Envoyé"
            Case DMPetatDocumentEnum.envoi_ok : Return "Reçu par le destinataire"
        End Select
        ' Every state other than these two, including an unknown value, reads as a sending error.
        Return "Erreur d'envoi"
    End Function

End Class
