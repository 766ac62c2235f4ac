' Manages the nomenclature (fee schedule) choices of the care-sheet screens. It fills combo boxes
' from the local nomen_base table, reads and stores the default NGAP or CCAM entry, and checks
' codes against the shared ssv_prestation_base and ssv_specialite_prestation tables. In
' nomen_base, rows 1 and 2 hold the CCAM and NGAP defaults and rows 3 and 4 the cancelled and
' pending consultations, while the selectable nomenclatures have num 5 and up; InitCNomen,
' NumDefNomen and EnrNomenDef all rely on this layout. The other routines scan the global
' Strfse.facfse.prest array of at most 100 billed lines. They classify each line with TypeActe and
' stop through ctrl_dernier_acte. Option Compare Text makes plain = tests, Select Case and InStr
' calls without a compare argument case-insensitive.
Option Compare Text

Imports ZenveLio
Imports Microsoft.VisualBasic.Compatibility
Imports DAO
Imports Teleservices

Module basnomen
    ''' <summary>
    ''' Pseudo-entries of nomen_base: InitCNomen adds them to the combo, and NumDefNomen falls back
    ''' to row 4 when the stored default no longer exists.
    ''' </summary>
    Public Const id_consult_annule As Short = 3
    Public Const id_consult_attente As Short = 4
    ''' <summary>
    ''' Row numbers, not nomenclatures: the nom field (doctors) or the description field
    ''' (auxiliaries) of rows 1 and 2 holds the num of the default entry.
    ''' </summary>
    Public Const id_nomenCCAM_defaut As Short = 1
    Public Const id_nomenNGAP_defaut As Short = 2

    Public Const sLibConsultAttente As String = "Consultation en attente"
    Public Const sLibConsultAnnule As String = "Consultation annulée"
    Public sNomenNgapSelect As String
    Public flg_forcage As Boolean

    '---
    Public Const iNbCarsDiagFrmNomen As Short = 55       ' taille du diag dans la frmNomen / FrmNomenCCAM
    ''' <summary>
    ''' ajust_string_diag uses this width when the form's Name is frmfse.
    ''' </summary>
    Public Const iNbCarsDiagFrmDetails As Short = 150    ' taille du diag dans la frmDetailsFSE
    Public Const iNbCarsDiagFrmDiag As Short = 60        ' taille du diag dans la frmDiag
    '  -  -  -  -  -
    Public Const lNumQualifE As Integer = 202
    Public Const lNumQualifN As Integer = 205


    ''' <summary>
    ''' These values match what TypeActe returns: 0 billable act, 1 indemnity, 2 complementary, 3
    ''' CCAM. NbActes compares against id_acte_ID.
    ''' </summary>
    Public Const id_acte_ngap As Short = 0           ' cf subanyc
    Public Const id_acte_ID As Short = 1             ' cf subanyc
    Public Const id_acte_Comp As Short = 2           ' cf subanyc
    Public Const id_acte_Ccam As Short = 3           ' cf subanyc
    ''' <summary>
    ''' type_acte_secondaire (2) is the code TypeActe returns for prestation numbers 101 to 199.
    ''' </summary>
    Public Const type_acte_support As Short = 1      ' nomen_support_acces
    Public Const type_acte_secondaire As Short = 2   ' nomen_support_acces
    Public Const type_acte_ID As Short = 3           ' nomen_support_acces
    Public Const type_acte_IK As Short = 4           ' nomen_support_acces
    '
    Public Function ControleTablePrestation()
        ' Three read-only passes: collect the distinct prestation names, reread each name's rows,
        ' then look up every prestation number that ssv_specialite_prestation refers to.
        Dim rech As Recordset = Nothing       ' recherche spécialité incohérente
        Dim rsPLus As Recordset = Nothing       ' recherche spécialité incohérente
        Dim i As Short
        Dim tabStringItem() As String
        Dim iNumPresta As Integer

        ControleTablePrestation = Nothing
        rech = basSQL.SqlSelect(db_com, "ssv_prestation_base", , , "nom")
        ' Slot 0 stays Nothing and is never filled, which is why the second pass starts at index
        ' 1.
        ReDim tabStringItem(0)
        While Not rech.EOF
            ' Linear search. When no slot matches, i ends at UBound + 1 and the name is appended.
            ' Under Option Compare Text, "AMI" and "ami" count as one name.
            For i = 0 To UBound(tabStringItem)
                If tabStringItem(i) = rech.Fields("nom").Value Then Exit For
            Next
            If i > UBound(tabStringItem) Then
                ReDim Preserve tabStringItem(UBound(tabStringItem) + 1)
                tabStringItem(UBound(tabStringItem)) = rech.Fields("nom").Value
            End If
            rech.MoveNext()
        End While
        rech.Close()
        rech = Nothing

        For i = 1 To UBound(tabStringItem)
            ' Quotes are doubled so that a name containing an apostrophe stays a valid SQL
            ' literal.
            rech = basSQL.SqlSelect(db_com, "ssv_prestation_base", "nom = '" & Replace(tabStringItem(i), "'", "''") & "'", , "num")
            If rech.RecordCount > 1 Then
                rech.MoveNext()
                While Not rech.EOF
                    rech.MoveNext()
                End While
            End If
            rech.Close()
            rech = Nothing
        Next
        rech = basSQL.SqlSelect(db_com, "ssv_specialite_prestation", , "num_prestation")
        ' -1 forces a lookup on the first row. After that, a lookup happens only when
        ' num_prestation changes, so runs of equal numbers are looked up once.
        iNumPresta = -1
        While Not rech.EOF
            If iNumPresta <> rech.Fields("num_prestation").Value Then
                iNumPresta = rech.Fields("num_prestation").Value
                rsPLus = basSQL.SqlSelect(db_com, "ssv_prestation_base", "num = " & iNumPresta)
                If rsPLus.RecordCount = 0 Then

                End If
                rsPLus.Close()
                rsPLus = Nothing
            End If
            rech.MoveNext()
        End While
        rech.Close()
        rech = Nothing
    End Function

    ''' <summary>
    ''' Fills c with the nomenclatures that match the CCAM flag and the nurse and physio version
    ''' flags, then adds the pending and cancelled entries. The default entry from NumDefNomen is
    ''' put first. Each item carries num as its data, which SelItem uses later.
    ''' </summary>
    Public Sub InitCNomen(ByRef c As ComboBox, Optional ByRef bCCAM As Boolean = False, Optional ByRef bNotPrix As Boolean = False, Optional ByRef bNotRestoreValue As Boolean = False)
        Dim rech As Recordset     ' recherche
        Dim i As Integer     ' compteur-index
        Dim Index As Integer     ' num nomen
        Dim vVal As String   '
        Dim iNumDef As Integer

        ' The text is saved before Items.Clear so that it can be restored at the end.
        vVal = c.Text
        BaseUtil.OuvertureTable(db_loc, Nomen, "nomen_base")

        OuvertureTableClone(rech, Nomen)

        c.Items.Clear()

        '  - on initialise avec le code qui est celui de la consultation
        iNumDef = NumDefNomen(bCCAM)
        'saisie du medecin comprise
        BaseUtil.IndexEnr(rech, "nom")
        While rech.EOF = vbFalse And rech.NoMatch = vbFalse
            ' Rows 1 to 4 are the default holders and the pseudo-consultations, so they are
            ' skipped here.
            If (rech.Fields("num").Value >= 5) Then
                If rech.Fields("ccam").Value = bCCAM And rech.Fields("infirmier").Value = FlgVersionInfirmiere And rech.Fields("kine").Value = FlgVersionKine Then
                    ' The default is inserted at index 0 and the others are appended. Example:
                    ' iNumDef = 7 and rows 5, 6, 7 come in that order; the combo ends up as 7, 5,
                    ' 6.
                    If rech.Fields("num").Value = iNumDef Then
                        Index = 0
                    Else
                        Index = c.Items.Count
                    End If
                    ' The label comes from ItemCNomen, and km counts are then prefixed to any IK
                    ' codes by maj_nomenclature_IK.
                    c.Items.Insert(Index, New Compatibility.VB6.ListBoxItem(maj_nomenclature_IK(ItemCNomen(rech, bNotPrix)), rech.Fields("num").Value))
                End If
            End If
            rech.MoveNext()
        End While

        '     - les autres par ordre alphabétique
        BaseUtil.IndexEnr(rech, "num")
        ' Auxiliary versions get neither the pending nor the cancelled entry.
        If FlgVersionAuxiliaire = False Then

            '     - consultation en attente
            SelEnrTb(id_consult_attente, rech)
            ' The pending row can be the default when NumDefNomen fell back to it, and in that
            ' case it goes to the top.
            If rech.Fields("num").Value = iNumDef Then
                Index = 0
            Else
                Index = c.Items.Count
            End If
            c.Items.Insert(Index, New Compatibility.VB6.ListBoxItem(rech.Fields("nom").Value, rech.Fields("num").Value))
            '     - consultation annulée
            SelEnrTb(id_consult_annule, rech)
            If rech.Fields("num").Value = iNumDef Then
                Index = 0
            Else
                Index = c.Items.Count
            End If
            c.Items.Insert(Index, New Compatibility.VB6.ListBoxItem(rech.Fields("nom").Value, rech.Fields("num").Value))
        End If
        ' From here on, any runtime error, for example when setting Text to a value not in the
        ' list, is ignored and the recordset is still closed.
        On Error Resume Next
        If bNotRestoreValue = vbFalse Then c.Text = vVal

        rech.Close()
        rech = Nothing
    End Sub

    ''' <summary>
    ''' Builds a combo label: the name, then the price when it has no IK code to rewrite and
    ''' bNotPrix is False.
    ''' </summary>
    Public Function ItemCNomen(ByRef tb As Recordset, Optional ByRef bNotPrix As Boolean = False) As String
        ItemCNomen = tb.Fields("nom").Value
        ' maj_nomenclature_IK returns the text unchanged when there is nothing to prefix, so
        ' entries rewritten with km counts show no price.
        If maj_nomenclature_IK(ItemCNomen) = ItemCNomen And bNotPrix = False Then
            ' Amounts are stored in cents. montant 2500 and montant_ss 2300 give the name,
            ' PrixCadre(25), then "( " PrixCadre(23) " )".
            ItemCNomen = ItemCNomen & "        " & PrixCadre(tb.Fields("montant").Value / 100)
            If tb.Fields("montant_ss").Value <> tb.Fields("montant").Value Then ItemCNomen = ItemCNomen & "   ( " & PrixCadre(tb.Fields("montant_ss").Value / 100) & " )"
        End If
        ' In debug mode the row num is appended to help identify entries.
        If flg_debug = vbTrue Then ItemCNomen = ItemCNomen & "  " & tb.Fields("num").Value
    End Function

    ''' <summary>
    ''' Deletes nomen row n only when it exists and ctrl_eff_enr_nomen allows it. It returns False
    ''' when the row is not found.
    ''' </summary>
    Public Function EffEnrNomen(ByRef n As Integer) As Boolean
        Dim rech As Recordset

        rech = Nomen.Clone

        If SelEnrTb(n, rech) Then EffEnrNomen = ctrl_eff_enr_nomen(n)
        If EffEnrNomen Then DeleteEnr(rech, n)
        rech.Close()
        rech = Nothing
        ' n is ByRef, so the caller's variable is reset to 0 after the call.
        n = Nothing

    End Function
    ''' <summary>
    ''' Rows below 5 are the default holders and the pseudo-consultations, so they cannot be
    ''' deleted: the result is False for n &lt; 5 and True otherwise.
    ''' </summary>
    Public Function ctrl_eff_enr_nomen(ByRef n As Integer) As Boolean
        If n < 5 Then
            ctrl_eff_enr_nomen = Not (True)
        Else
            ctrl_eff_enr_nomen = Not (False)
        End If
    End Function

    Public Function CtrlNomenNGAP(ByRef f As Object, ByRef flg_color As Boolean) As String
        Dim flg_groupe(3) As Boolean
        Dim sAnomaly As String ' anomalies: texte retour
        Dim sTemp As String    ' variable temporaire

        sAnomaly = ""

        sTemp = ""
        If sTemp <> "" Then
            If sAnomaly <> "" Then
                sAnomaly = sAnomaly & CrLf & sTemp
            Else
                sAnomaly = sTemp
            End If
        End If

        CtrlNomenNGAP = sAnomaly
    End Function
    Public Function CtrlNomenCCAM(ByRef f1 As Form) As String
        Dim sAnomaly As String ' anomalies: texte retour
        Dim sTemp As String    ' variable temporaire
        Dim ii As Integer
        sAnomaly = ""

        CtrlNomenCCAM = sAnomaly
    End Function

    '--- retourne l'enr dans Nomen de la nomenclature par defaut selon le type de consultation
    ' récupère le champ nom dans le texte de l'enregistrement par défaut (élément du combobox)
    Public Function NumDefNomen(ByVal bCCAM As Boolean, Optional ByRef sNomenName As String = "") As Integer
        ' Returns 0 and leaves sNomenName unchanged when row 1 or 2 is absent.
        Dim iTypeNomen As Integer    ' type des nomen (1=CCAM 2=NGAP)
        Dim rechDesc As Recordset 'nomen_base
        Dim sNomenDef As String   ' Nom de la nomenclature par defaut
        '
        If bCCAM Then
            iTypeNomen = id_nomenCCAM_defaut
        Else
            iTypeNomen = id_nomenNGAP_defaut
        End If
        ' on recupere l'enr par defaut
        rechDesc = SqlSelect(db_loc, "nomen_base", "where num = " & iTypeNomen)
        If rechDesc.RecordCount > 0 Then

            '           - texte du combo pour les infirmiers
            '               ' nomenclature par defaut 1 CCAM ou 2 NGAP
            If FlgVersionInfirmiere Then
                ' The description holds "NNN;MMM": the nurse default comes first and the physio
                ' default last. For "012;034", a nurse gets Val("012") = 12 and a physio gets 34.
                ' The result is kept as text and converted again by Val below.
                sNomenDef = Val(Left(rechDesc.Fields("description").Value, 3))
            ElseIf FlgVersionKine Then
                sNomenDef = Val(Right(rechDesc.Fields("description").Value, 3))

            Else
                sNomenDef = rechDesc.Fields("nom").Value


            End If

            rechDesc.Close()
            rechDesc = Nothing

            ' The stored number must point to an existing row, otherwise the pending consultation
            ' replaces it.
            rechDesc = SqlSelect(db_loc, "nomen_base", "where num = " & Val(sNomenDef))
            If rechDesc.RecordCount = 0 Then
                ' Stores 4 in the nom field of the default row, so the next call finds the pending
                ' row directly.
                SqlExecute(db_loc, "update nomen_base set nom = '" & id_consult_attente & "' where num = " & iTypeNomen)
                rechDesc.Close()
                rechDesc = Nothing
                rechDesc = SqlSelect(db_loc, "nomen_base", "where num = " & id_consult_attente)

            End If
            If rechDesc.RecordCount = 0 Then MsgBox("Erreur dans la base loc  : consultation en attente absente")
            ' Both the num and the name of the resolved row are returned; sel_defaut_nomen uses
            ' both.
            NumDefNomen = Val(rechDesc.Fields("num").Value)
            sNomenName = rechDesc.Fields("nom").Value

        End If
        rechDesc.Close()
        rechDesc = Nothing
    End Function

    ''' <summary>
    ''' Saves the chosen NGAP default into row 2 of nomen_base. A CCAM choice is not stored.
    ''' </summary>
    Public Sub EnrNomenDef(ByRef bCCAM As Boolean, ByRef lNumNomenDef As Integer)
        Dim sDesc As String
        Dim rechDesc As Recordset
        Dim sTable As String
        Dim sCondition As String
        Dim lCode As Integer

        If Not bCCAM Then   ' nomen NGAP
            If FlgVersionAuxiliaire = False Then
                '
                '       - stocke sans le texte du combo
                '----
                SqlInit()
                ' For doctors, the num is written to the nom field, which is what NumDefNomen
                ' reads in that case.
                SqlAjout("nom", lNumNomenDef)

                SqlUpdate(db_loc, "nomen_base", "where num = " & id_nomenNGAP_defaut, , False)
                '----
            Else
                '           - avec le texte du combo pour les auxiliaires
                ' edition enr 2 (NGAP)
                rechDesc = SqlSelect(db_loc, "nomen_base", "where num = " & id_nomenNGAP_defaut)
                ' For auxiliaries, only this profession's three digits are rewritten and the other
                ' profession's part is kept.
                If rechDesc.RecordCount > 0 Then
                    ' recupere la description
                    sDesc = rechDesc.Fields("description").Value
                    If FlgVersionInfirmiere Then
                        ' Nurse choosing 7 with "012;034" gives "007;034".
                        sDesc = VB6.Format(lNumNomenDef, "000") & ";" & Right(sDesc, 3)
                    ElseIf FlgVersionKine Then
                        ' Physio choosing 7 with "012;034" gives "012;007". The fixed three-digit
                        ' format is what NumDefNomen's Left and Right calls expect.
                        sDesc = Left(sDesc, 3) & ";" & VB6.Format(lNumNomenDef, "000")
                    End If

                    SqlInit()
                    SqlAjout("description", sDesc)

                    SqlUpdate(db_loc, "nomen_base", "where num = " & id_nomenNGAP_defaut, , False)

                End If
                rechDesc.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' f1 is late-bound, so the form must expose SSccam, SSngap, cnomenCCAM, cnomenclature and the
    ''' handlers called below.
    ''' </summary>
    Public Sub sel_defaut_nomen(ByRef f1 As Object)
        ' positionnement des nomenclature (NGAP et CCAM) par defaut dans le combo défaut

        Dim iNum As Integer
        Dim vNom As String = ""
        Dim rs As Recordset = Nothing

        '--- partie récupérant la définition par défaut de la consultation (NGAP/CCAM) dicté par TypeConsultation + nomen
        iNum = NumDefNomen(consult.Fields("ccam").Value, vNom)

        '--- selection du CCAM (champ ccam du rs cosulatation)
        If consult.Fields("ccam").Value Then
            ' iNum is 0 when there is no default row, and then the form is left unchanged.
            If iNum > 0 Then
                ' Order matters: the option handler runs first, then the text is set, then the
                ' item is selected by its num data, and finally the change handler is run by hand
                ' because it is not raised here.
                f1.SSccam_Click(f1.SSccam, New System.EventArgs)
                f1.cnomenCCAM.Text = vNom
                SelItem(iNum, f1.cnomenCCAM)  ' selection du numero defini par defaut
                f1.cnomenclature_SelectedIndexChanged(f1.cnomenccam, New System.EventArgs)
            End If
            '--- selection du NGAP (champ ccam du rs cosulatation = false)
        Else

            If iNum > 0 Then
                f1.SSngap_Click(f1.SSngap, New System.EventArgs)
                f1.cnomenclature.Text = vNom
                SelItem(iNum, f1.cnomenclature) ' selection du numero defini par defaut
                f1.cnomenclature_SelectedIndexChanged(f1.cnomenclature, New System.EventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits diagnosis text into lines no wider than the form allows, cutting at CrLf or at the
    ''' width limit. Each piece gets its own CrLf, and empty pieces are dropped.
    ''' </summary>
    Public Function ajust_string_diag(ByRef sIn As String, ByRef f1 As Form) As String
        Dim lIn As Short
        Dim lDeb, ll, lPos As Integer
        Dim sSeg As String
        ' Under Option Compare Text the form names are matched case-insensitively.
        Select Case f1.Name
            Case "frmfse"
                lIn = iNbCarsDiagFrmDetails
            Case "frmNomenCCAM"
                lIn = 50
            Case Else
                lIn = 70
        End Select
        lDeb = 0
        ajust_string_diag = ""

        ' lPos starts at 0. Empty input skips the loop and returns "".
        Do While lPos < Len(sIn)
            ' Example: "AB" CrLf "CD". The first CrLf is at 3, so the piece is "AB" plus CR, and
            ' stripping leaves "AB". The next search starts on the LF, finds nothing and takes
            ' "CD". The result is "AB" CrLf "CD" CrLf.
            lPos = InStr(lDeb + 1, sIn, CrLf)
            If lPos = 0 Then lPos = Len(sIn)
            If (lPos - lDeb) > lIn Then
                ' A line that is too long is cut into pieces of lIn - 1 characters, for example 69
                ' with lIn = 70.
                lPos = lDeb + lIn - 1
            End If
            If lPos > lDeb Then
                sSeg = Mid(sIn, lDeb + 1, lPos - lDeb)
                ' Pieces cut at a CrLf carry a CR or a leading LF, and these are removed here.
                sSeg = Replace(sSeg, Chr(10), "")
                sSeg = Replace(sSeg, Chr(13), "")
                If sSeg <> "" Then
                    ajust_string_diag = ajust_string_diag & sSeg & CrLf
                End If
            End If
            lDeb = lPos
        Loop
    End Function

    ''' <summary>
    ''' True only when the named prestation exists and is linked to the specialty. sSpecialite goes
    ''' through Val, so non-numeric text becomes 0.
    ''' </summary>
    Public Function Ctrl_NGAP_Specialite(sPrestaNGAP As String, sSpecialite As String, ByRef iNumPresta As Short) As Boolean
        Dim rs As Recordset
        Dim iNumPrestaNGAP As Integer

        Ctrl_NGAP_Specialite = False
        ' Apostrophes are doubled to keep the SQL literal intact.
        rs = basSQL.SqlSelect(db_com, "ssv_prestation_base", "where nom = '" & Replace(sPrestaNGAP, "'", "''") & "'")
        If rs.RecordCount > 0 Then
            iNumPrestaNGAP = rs.Fields("num").Value
            rs.Close()
            rs = basSQL.SqlSelect(db_com, "ssv_specialite_prestation", "where num_specialite = " & Val(sSpecialite) & " and num_prestation = " & iNumPrestaNGAP)
            If rs.RecordCount > 0 Then
                Ctrl_NGAP_Specialite = True
            End If
        End If
        rs.Close()
        rs = Nothing

    End Function
    ''' <summary>
    ''' True when the name exists in ssv_prestation_base.
    ''' </summary>
    Public Function Ctrl_NGAP_Referentiel(sPrestaNGAP As String) As Boolean
        Dim rs As Recordset
        Dim iNumPrestaNGAP As Integer

        Ctrl_NGAP_Referentiel = False
        rs = basSQL.SqlSelect(db_com, "ssv_prestation_base", "where nom = '" & Replace(sPrestaNGAP, "'", "''") & "'")
        If rs.RecordCount > 0 Then
            Ctrl_NGAP_Referentiel = True
        End If
        rs.Close()
        rs = Nothing

    End Function

    ''' <summary>
    ''' True when a non-empty line's code matches sListActe, and sCoeff receives that line's
    ''' coefficient. When bCompEnabled is False, any complementary line turns the result to False.
    ''' </summary>
    Public Function Recherche_prestation(ByRef sListActe As String, Optional ByRef bCompEnabled As Object = Nothing, Optional ByRef sCoeff As Object = Nothing) As Boolean
        ' bCompEnabled : si true complémentaire autorisé, false : complémentaire non autorisé, Nothing -> true par défaut
        ' sCoeff : renvoie le coeff par référence
        Dim i As Short
        Dim sActe As String
        Dim bSeul As Boolean
        Dim bTrouve As Boolean

        ' An omitted Optional Object arrives as Nothing, and is then treated as allowed.
        If IsNothing(bCompEnabled) Then bCompEnabled = True
        ' Without a comma, sListActe is a single code compared whole. With commas, each code is
        ' searched as ",CODE,", so the list needs commas on both ends, for example ",AMI,AIS,".
        bSeul = InStr(1, UCase(sListActe), ",", CompareMethod.Text) = 0 ' une seule prestation ?
        bTrouve = False
        Recherche_prestation = False

        i = 0
        Do
            If Strfse.facfse.prest(i).num_prestation > 0 Then
                ' Only lines typed 0 or type_acte_ID (3, the value TypeActe gives CCAM lines) are
                ' compared.
                If TypeActe(i) = 0 Or TypeActe(i) = type_acte_ID Then
                    sActe = Strfse.facfse.prest(i).presta_Renamed

                    ' A trailing dash is dropped, so "AMI-" matches "AMI". A single "-" is kept.
                    If Len(sActe) > 1 Then
                        If Right(sActe, 1) = "-" Then
                            sActe = Left(sActe, Len(sActe) - 1)
                        End If

                    End If
                    ' CNPSY lines are matched as CNP.
                    If sActe = "CNPSY" Then sActe = "CNP"
                    ' cherche prestation
                    If bSeul Then
                        If UCase(sListActe) = UCase(sActe) Then bTrouve = True
                    Else
                        If InStr(1, UCase(sListActe), "," & UCase(sActe) & ",", CompareMethod.Text) > 0 Then bTrouve = True
                    End If

                    If bTrouve = True Then
                        If Not IsNothing(sCoeff) Then
                            sCoeff = Strfse.facfse.prest(i).coefficient
                        End If
                        Recherche_prestation = True
                        Exit Do
                    End If
                End If
            End If
            ' The test follows the body, so with nb_presta(3) = 4 this loop examines slots 0 to 5.
            If ctrl_dernier_acte(i) Then Exit Do
            i = i + 1
        Loop While i < 100

        ' complémentaire non autorisé : refus si un complémentaire est présent
        If Not bCompEnabled Then If recherche_comp() Then Recherche_prestation = False

    End Function
    Public Function Recherche_qualif(ByRef sQualif As String) As Boolean

        Dim i As Short
        Dim sActe As String

        Recherche_qualif = False

        ' The scan starts at slot 0, so every slot's qualifier is compared.
        i = 0
        Do
            If Strfse.facfse.prest(i).num_prestation > 0 Then
                ' Compared with = under Option Compare Text, so the test is case-insensitive. The
                ' scan stops at the first match.
                If Strfse.facfse.prest(i).qualifdep = sQualif Then
                    Recherche_qualif = True
                    Exit Do
                End If
            End If
            If ctrl_dernier_acte(i) Then Exit Do
            i = i + 1
        Loop While i < 100
        '
    End Function
    ''' <summary>
    ''' True when any non-empty line is typed complementary, that is a non-CCAM prestation numbered
    ''' 101 to 199.
    ''' </summary>
    Private Function recherche_comp() As Boolean
        Dim i As Short
        Dim sActe As String

        recherche_comp = False

        i = 0
        Do
            If Strfse.facfse.prest(i).num_prestation > 0 Then
                If TypeActe(i) = type_acte_secondaire Then
                    recherche_comp = True
                    Exit Do
                End If
            End If
            If ctrl_dernier_acte(i) Then Exit Do
            i = i + 1
        Loop While i < 100
    End Function

    Public Function TypeActe(ByRef num_presta As Short, Optional ByRef sCodePresta As String = "", Optional ByRef sTypeIndemnite As Object = Nothing) As Short
        ' renvoie le type d'acte de la prestation num_presta dans facfse.prest(0-99)
        ' retourne : 0 -> acte facturable(pour partie principale de la feuille), 1 -> indemnite, 2 : complementaire, 3 -> CCAM
        ' et renvoi le code NGAP (ex: ID) dans le cas d'une indemnité.
        If Strfse.facfse.prest(num_presta).prestaCCAM Then
            TypeActe = 3
        Else
            ' Number 500 is typed 1 only when estIndemnite accepts its code, and that code is
            ' returned in sTypeIndemnite. Otherwise the result stays 0.
            If Strfse.facfse.prest(num_presta).num_prestation = 500 Then
                If estIndemnite(Strfse.facfse.prest(num_presta).presta_Renamed) Then
                    sTypeIndemnite = Strfse.facfse.prest(num_presta).presta_Renamed
                    TypeActe = 1
                End If
            Else
                ' Fixed numbers map to indemnity kinds: 21 to ID, 23, 82, 211 and 294 to 296 to
                ' IFX, and 24 to 26 to IK. sTypeIndemnite is written only in these cases.
                Select Case Strfse.facfse.prest(num_presta).num_prestation
                    Case 21
                        TypeActe = 1
                        sTypeIndemnite = "ID"
                    Case 24, 25, 26
                        TypeActe = 1
                        sTypeIndemnite = "IK"
                    Case 23
                        TypeActe = 1
                        sTypeIndemnite = "IFX"
                    Case 82, 211, 294, 295, 296
                        TypeActe = 1
                        sTypeIndemnite = "IFX"
                End Select

            End If
            ' Overrides earlier results: 150 gives 2.
            If Strfse.facfse.prest(num_presta).num_prestation >= 101 And Strfse.facfse.prest(num_presta).num_prestation <= 199 Then
                TypeActe = type_acte_secondaire ' complementaire
            End If
            ' A matching code passed by the caller overrides everything above: 150 with "IK" gives
            ' 1.
            If sCodePresta <> "" Then
                Select Case sCodePresta
                    Case "ID", "IK", "IKM", "IKS", "IFA" : TypeActe = 1
                End Select

            End If


        End If


    End Function

    Public Function ctrl_dernier_acte(ByRef num_prestation As Short) As Boolean
        ' True once the index passes nb_presta(3). Every scan here tests after processing, so slot
        ' nb_presta(3) + 1 is still examined.
        ctrl_dernier_acte = (num_prestation > nb_presta(3))
    End Function

    Public Sub verif_forcage_ref(ByRef iNumPrestation As Short)
        Dim rech As Recordset

        ' A positive index queries by that slot's prestation number. 0 or below queries num_presta
        ' = 0 and also resets force_seuil_TM_ref.
        If iNumPrestation > 0 Then
            rech = SqlSelect(db_loc, "srt_forcage", "where num_presta = " & Strfse.facfse.prest(iNumPrestation).num_prestation, "order by type")
        Else
            rech = SqlSelect(db_loc, "srt_forcage", "where num_presta = 0", "order by type")
            force_seuil_TM_ref = False

        End If
        rech.Close()
    End Sub
    Public Sub ControleCaissePS(ByRef sMess As String)
        Dim b As Boolean = True

        ' sMess is written only on failure and is otherwise left as the caller passed it. "12" and
        ' "12A" fail, "123" passes.
        If Medecin.caisse_PS = "" Then
            b = vbFalse
        Else
            If Len(Medecin.caisse_PS) < 3 Or Not IsNumeric(Medecin.caisse_PS) Then
                b = vbFalse
            End If
        End If

        If Not b Then
            sMess = "Vous ne pouvez réaliser de facture CCAM sans avoir saisi votre caisse gestionnaire correctement (bouton Personnalisation) !"

        End If
    End Sub
    Public Sub ctrl_nomen_groupee(ByRef f As Object)
        ' The flag is cleared first and set again below.
        bloque_arrondi_fse = False
        ' pour état 0 de la feuille (attention des acte vers la fin de la feulle devrait ne pas être marqué groupé alors qu'on les a sauté)
        Dim i, j, ideb, iAddition As Short
        Dim inbLigneDisplay As Integer

        inbLigneDisplay = Interface_entree_librairie.getNbPrestationsLigne(0)

        ideb = inbLigneDisplay

        iAddition = Val(inbLigneDisplay) - 1
        For j = 1 To iAddition
            ' i still holds its default 0 here, so any line count of 2 or more sets
            ' bloque_arrondi_fse. With a count of 3, j = 1 already satisfies 0 < 1.
            If i < j Then bloque_arrondi_fse = True
        Next


        ' on efface les montant payés dans la nomenclature NGAP (sauf le montant Séc situé dans fse1->montantss(i))
        If Not f.cprestation(0) Is Nothing Then
            ' Late-bound control arrays: the form must provide montant, montant_amo,
            ' montant_rmbt_amo, montant_rmbt_amc and montant_depassement for each index reached.
            ' Only the paid amount is reset in the data.
            For i = 0 To f.Cprestation.Count + 5 - 1
                If Strfse.facfse.prest(i).num_prestation > 0 Then
                    f.montant(i).text = ""
                    Strfse.facfse.prest(i).montantpaye = 0
                    f.montant_amo(i).text = ""
                    f.montant_rmbt_amo(i).text = ""
                    f.montant_rmbt_amc(i).text = ""
                    f.montant_depassement(i).text = ""
                End If


            Next
        End If


    End Sub

    Public Sub annule_depassement()
        Dim i As Short
        ' Only the slots of the first displayed line count are cleared, and the global overrun
        ' flag is reset after them.
        For i = 0 To Interface_entree_librairie.getNbPrestationsLigne(0) - 1
            If Strfse.facfse.prest(i).num_prestation > 0 Then
                ssv_ecrans.Forcage(i).force_montant = ""
            End If
        Next i
        flg_depassement = vbFalse
    End Sub

    Public Function NbActes(Optional ByRef bSansID As Boolean = False) As Short
        ' renvoie le nombre d'actes de la feuille de soin le nombre de prestation de la premiere feuille visible
        Dim i As Short
        NbActes = 0
        For i = 0 To 99
            If Strfse.facfse.prest(i).num_prestation > 0 Then
                ' bSansID excludes every line typed 1, which covers ID, IK and IFX indemnities and
                ' not only ID.
                If bSansID Then
                    If TypeActe(i) <> id_acte_ID Then NbActes = NbActes + 1 '---
                Else
                    NbActes = NbActes + 1
                End If

            Else
                ' Empty slots are skipped unless their index is a multiple of 10. With slots 0 to
                ' 2 filled, slots 3 to 9 are passed over, slot 10 stops the loop, and the count is
                ' 3. An empty slot 0 gives 0.
                If i Mod 10 = 0 Then Exit For '--- seuil d'arret 
            End If
        Next

    End Function

    ''' <summary>
    ''' Prefixes km counts to IK codes in a label: nb_km_patient(1) for IKM, (2) for IKS, (0) for
    ''' IK.
    ''' </summary>
    Public Function maj_nomenclature_IK(ByRef sNomenclatureSansCoeff As String) As String
        ' Any runtime error moves on to the next statement, so the text built up to that point is
        ' returned.
        On Error Resume Next

        maj_nomenclature_IK = sNomenclatureSansCoeff
        If InStr(1, maj_nomenclature_IK, "IK") > 0 Then
            ' traitement particulier pour les IK
            '           - IKM
            If nb_km_patient(1) > 0 And InStr(1, maj_nomenclature_IK, "IKM") > 0 Then
                ' With nb_km_patient(1) = 8, "IKM" becomes "8IKM".
                maj_nomenclature_IK = Replace(maj_nomenclature_IK, "IKM", nb_km_patient(1) & "IKM")
            End If
            '           - IKS
            If nb_km_patient(2) > 0 And InStr(1, maj_nomenclature_IK, "IKS") > 0 Then
                maj_nomenclature_IK = Replace(maj_nomenclature_IK, "IKS", nb_km_patient(2) & "IKS")
            End If
            '           - IK
            If nb_km_patient(0) > 0 Then
                ' Plain IK is rewritten only when a space follows it or when it ends the text, so
                ' IKM and IKS are not prefixed a second time. "AMI IK" with 12 km gives "AMI
                ' 12IK".
                If InStr(1, maj_nomenclature_IK, "IK ") > 0 Then
                    maj_nomenclature_IK = Replace(maj_nomenclature_IK, "IK ", nb_km_patient(0) & "IK ")
                End If
                If Right(maj_nomenclature_IK, 2) = "IK" Then
                    maj_nomenclature_IK = Left(maj_nomenclature_IK, Len(maj_nomenclature_IK) - 2) & nb_km_patient(0) & "IK"
                End If
            End If

        End If

    End Function
End Module
