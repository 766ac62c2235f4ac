' Prints patient session rows, exam vouchers and numbered nomenclature lists on the shared
' VB6-compatibility Printer, and builds an identity header text for the current patient.
' imprime_seance_patient reads the series and patient records, then lays out one row column by
' column. It uses PrintStr to wrap long text and moves the caller's ori_Y down past the tallest
' wrapped column. imprime_bon_examen and imprime_nomenclature call InitPrinter first, print their
' text, then call NewPage and EndDoc to spool the job. getTexteEnteteIns reads the current
' tbPatient record, the bpref preferences and the patient's INS history. Option Compare Text makes
' string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Windows
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module basImprimante

    ''' <summary>
    ''' Prints one row of seven columns: name, address, phone, time, comment, presence and
    ''' procedure. Each column's X is the previous X plus larg(n). j ends up as the tallest wrapped
    ''' column, at least 1. Pat_num is the series, sr the patient; ok tells that
    ''' tbcdssean_present holds the patient's session. ori_Y comes back below the row.
    ''' </summary>
    Public Sub imprime_seance_patient(ByVal Pat_num As Integer, ByVal sr As Integer, ByRef larg() As Integer, ByRef ori_Y As Integer, ByVal ok As Boolean, ByVal tbcdssean_present As DAO.Recordset, ByRef patient_present() As Integer)

        Dim tb_pat_serie As DAO.Recordset
        Dim temp_prog As String = ""
        Dim r As String
        Dim j As Short, i As Short, ii As Short
        Dim ori_x As Integer, mx As Integer
        Dim larg_col As Integer
        Dim o_nom As String
        Dim o_adr As String
        Dim o_tel_pers As String
        Dim o_comment As String
        Dim o_present As String
        Dim sql As String

        '
        Printer.Font = VB6.FontChangeSize(Printer.Font, 9)
        Printer.Font = VB6.FontChangeBold(Printer.Font, False)

        ' The series record's "acte" becomes the last column; with no matching row temp_prog stays
        ' "" and that column prints empty.
        sql = "where num = " & Pat_num
        tb_pat_serie = SqlSelect(db_pat, "serie_data", sql, "", "", "", "", 0, False)
        If tb_pat_serie.RecordCount > 0 Then
            temp_prog = tb_pat_serie.Fields("acte").Value
        End If
        tb_pat_serie.Close()
        tb_pat_serie = Nothing

        'lire les infos patient
        sql = "where num = " & sr
        tb_pat_serie = SqlSelect(db_pat, "patient_data", sql, "", "", "", "", 0, False)
        If tb_pat_serie.RecordCount > 0 Then
            o_nom = tb_pat_serie.Fields("nom").Value & " " & tb_pat_serie.Fields("prenom").Value
            o_adr = SupprimeCrlf(tb_pat_serie.Fields("adr_rue").Value) & " " & tb_pat_serie.Fields("adr1").Value
            o_tel_pers = tb_pat_serie.Fields("tel_pers").Value
            o_comment = SupprimeCrlf(tb_pat_serie.Fields("commentaire").Value)
            ' Blank fields are shown as "?" or "..." so gaps are visible, but when no patient row
            ' exists every cell stays an empty string.
            If o_adr = "" Then o_adr = "?"
            If o_tel_pers = "" Then o_tel_pers = "?"
            If o_comment = "" Then o_comment = "..."
        Else
            o_nom = ""
            o_adr = ""
            o_tel_pers = ""
            o_comment = ""
        End If
        tb_pat_serie.Close()
        '
        j = 1
        '
        mx = 0
        ori_x = mx

        ' The row starts one line below the incoming ori_Y, one line being 1.2 × the height of
        ' "AAAA"; with a height of 200 the row starts 240 lower.
        ori_Y = ori_Y + 1.2 * Printer.TextHeight("AAAA")
        '
        mx = ori_x
        Printer.CurrentX = mx
        Printer.CurrentY = ori_Y
        ' The wrap width comes from ajust_print, while the step to the next column uses larg(1),
        ' so the two widths are set separately.
        larg_col = ajust_print("x", 6.7)
        ii = PrintStr(o_nom, mx, ori_Y, larg_col)
        If ii > j Then j = ii
        '
        mx = mx + larg(1)
        Printer.CurrentX = mx
        Printer.CurrentY = ori_Y
        larg_col = ajust_print("x", 3.8)
        ii = PrintStr(o_adr, mx, ori_Y, larg_col)
        If ii > j Then j = ii
        '
        mx = mx + larg(2)
        Printer.CurrentX = mx
        Printer.CurrentY = ori_Y
        ' Phone, time, presence and act are printed on one line with no wrapping, so they never
        ' change j.
        Printer.Print(o_tel_pers)
        '
        mx = mx + larg(3)
        r = "?"
        Printer.CurrentX = mx
        Printer.CurrentY = ori_Y
        ' tbcdssean_present is read only when ok is true; it shows "compheure heure_seance" when
        ' both are set, else heure_seance alone, else "?".
        If ok Then
            If tbcdssean_present.Fields("compheure").Value <> "" And tbcdssean_present.Fields("heure_seance").Value <> "" Then
                r = tbcdssean_present.Fields("compheure").Value & " " & tbcdssean_present.Fields("heure_seance").Value
            ElseIf tbcdssean_present.Fields("heure_seance").Value <> "" Then
                r = tbcdssean_present.Fields("heure_seance").Value
            End If
        End If
        Printer.Print(r)
        '
        mx = mx + larg(4)
        Printer.CurrentX = mx
        Printer.CurrentY = ori_Y
        larg_col = ajust_print("x", 5.5)
        ii = PrintStr(o_comment, mx, ori_Y, larg_col)
        If ii > j Then j = ii
        '
        mx = mx + larg(5)
        o_present = "NON"
        Printer.CurrentX = mx
        Printer.CurrentY = ori_Y
        If ok Then
            '
            'colonne des CDS patients presents ?
            '
            For i = 1 To UBound(patient_present)
                If patient_present(i) = tbcdssean_present.Fields("num_patient").Value Then
                    o_present = "OUI"
                    Exit For
                End If
            Next
        End If
        Printer.Print(o_present)
        '
        mx = mx + larg(6)
        Printer.CurrentX = mx
        Printer.CurrentY = ori_Y
        Printer.Print(temp_prog)
        '
        If j > 1 Then
            ori_Y = ori_Y + (j - 1) * (1.2 * Printer.TextHeight("AAAA"))
            '
        End If
    End Sub

    ''' <summary>
    ''' Wraps character by character: characters are added until the chunk is as wide as the column,
    ''' then the chunk is printed at ptX, each later chunk one line lower. Words can break in the
    ''' middle. It returns the number of lines printed, 0 for an empty string. On Error Resume Next
    ''' lets printing go on past errors.
    ''' </summary>
    Private Function PrintStr(ByRef sStrPrintIn As String, ByRef ptX As Integer, ByRef ptY As Integer, ByRef lLargeurColonne As Integer) As Short
        On Error Resume Next
        Dim lLoop As Integer
        Dim sStrDisp As String
        Dim iCntLigne As Short
        Dim lTopLigne As Integer
        Dim lLeft As Integer
        lLeft = ptX
        lTopLigne = ptY

        sStrDisp = ""
        iCntLigne = 0
        For lLoop = 1 To Len(sStrPrintIn)
            sStrDisp = sStrDisp & Mid(sStrPrintIn, lLoop, 1)
            ' The chunk is cut once it reaches the width, so the character just added may make it
            ' equal to or slightly wider than the column.
            If Printer.TextWidth(sStrDisp) >= lLargeurColonne Then
                iCntLigne = iCntLigne + 1
                If (iCntLigne > 1) Then
                    ' The first line stays at ptY; later lines step down by the truncated Int of
                    ' 1.2 × height.
                    lTopLigne = lTopLigne + VB.Int(1.2 * Printer.TextHeight("AAAA"))
                End If
                Printer.CurrentX = lLeft
                Printer.CurrentY = lTopLigne
                Printer.Print(sStrDisp)
                sStrDisp = ""
            End If
        Next
        ' Flushes the remainder narrower than the column as the last line so no trailing text is
        ' lost.
        If sStrDisp <> "" Then
            iCntLigne = iCntLigne + 1
            If (iCntLigne > 1) Then
                lTopLigne = lTopLigne + VB.Int(1.2 * Printer.TextHeight("AAAA"))
            End If
            Printer.CurrentX = lLeft
            Printer.CurrentY = lTopLigne
            Printer.Print(sStrDisp)
        End If
        PrintStr = iCntLigne
    End Function

    ''' <summary>
    ''' Prints a fixed title and the caller's text in the configured font, then spools; it returns
    ''' quietly if InitPrinter fails.
    ''' </summary>
    Public Sub imprime_bon_examen(ByRef Imprimante As ImprimanteUtil.TypeImprimante, ByRef str_print As String)
        'imprime les elements selectionnes
        '
        If Not InitPrinter(Printer, Imprimante) Then
            Exit Sub
        End If
        '
        Printer.Font = VB6.FontChangeName(Printer.Font, Parametres.Imprimante.NamePolice)
        Printer.Print("BON D'EXAMEN" & vbCrLf & vbCrLf)
        Printer.Print(str_print)
        '
        'Entrer dans le spooler de l'imprimante
        '
        On Error GoTo print_error
        '
        Printer.NewPage()
        Printer.EndDoc()
        On Error GoTo 0
        '
        Exit Sub
        '
print_error:
        MsgBox("Impression impossible" & vbCrLf & "Vérifier votre imprimante", MsgBoxStyle.Exclamation, "Imprimantes")
        '
        Exit Sub
        'fin print_error
        '
    End Sub


    ''' <summary>
    ''' The handler is set before InitPrinter, so any error in the whole routine shows Err.Number
    ''' and Err.Description.
    ''' </summary>
    Public Sub imprime_nomenclature(ByRef c_nomen As Windows.Forms.ComboBox, ByRef Titre As String, ByRef Imprimante As ImprimanteUtil.TypeImprimante)
        '
        Dim j As Short
        On Error GoTo print_error
        '
        If Not InitPrinter(Printer, Imprimante) Then
            Exit Sub
        End If
        '
        Printer.Font = VB6.FontChangeName(Printer.Font, Parametres.Imprimante.NamePolice)
        Printer.Print(Titre & vbCrLf & vbCrLf)
        For j = 0 To c_nomen.Items.Count - 1
            ' Items are numbered from 1 while the combo index starts at 0, giving "1. first item".
            Printer.Print(j + 1 & ". " & VB6.GetItemString(c_nomen, j) & vbCrLf)
        Next
        '
        'Entrer dans le spooler de l'imprimante
        '
        On Error GoTo print_error
        '
        Printer.NewPage()
        Printer.EndDoc()
        On Error GoTo 0
        '
        Exit Sub
        '
print_error:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "imprime_nomenclature")
        '
        Exit Sub
        'fin print_error
    End Sub

    ''' <summary>
    ''' Builds the header in order: civility, birth names, used names, birth date or age, sex, then
    ''' the INS matricule or social security number. The lines are joined with vbCrLf. It uses the
    ''' INS data fetched for patient.NumPatient and the current tbPatient record.
    ''' </summary>
    Public Function getTexteEnteteIns() As String
        Dim individu As Teleservices.Structures_publiques_services.INDIVIDU_INS
        individu = Teleservices.Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(CStr(patient.NumPatient))
        Dim strPrintIns As String = ""

        getTexteEnteteIns = ""
        If bpref(22) Then
            ' Only sexe 1, 2 and 3 get a title; other values leave the civility empty.
            If tbPatient.Fields("sexe").Value = 1 Then
                strPrintIns = "Monsieur "
            ElseIf tbPatient.Fields("sexe").Value = 2 Then
                strPrintIns = "Madame "
            ElseIf tbPatient.Fields("sexe").Value = 3 Then
                strPrintIns = "Mademoiselle "
            End If
        End If
        '
        Dim str_prenom_naissance As String = ""
        If bpref(23) Then
            'prenom d'abord...
            str_prenom_naissance = "1er Prénom de Naissance : " + tbPatient.Fields("prenom").Value + vbCrLf + "Nom de Naissance : " + tbPatient.Fields("nom_fille").Value
        Else
            str_prenom_naissance = "Nom de Naissance : " + tbPatient.Fields("nom_fille").Value + vbCrLf + "1er Prénom de Naissance : " + tbPatient.Fields("prenom").Value
        End If
        strPrintIns = strPrintIns + str_prenom_naissance
        '
        If ((fonctionsCommunes.videsinull(tbPatient.Fields("prenomUtilise")).Length > 0) Or (fonctionsCommunes.videsinull(tbPatient.Fields("nom")).Length > 0)) And bpref(iPref_TestNomPrenomUtiliseOrdo) Then
            str_prenom_naissance = ""
            '
            Dim prenomUtilise As String = fonctionsCommunes.videsinull(tbPatient.Fields("prenomUtilise"))
            If prenomUtilise.Length = 0 Then prenomUtilise = tbPatient.Fields("prenom").Value
            Dim nomUtilise As String = fonctionsCommunes.videsinull(tbPatient.Fields("nom"))
            If bpref(23) Then
                'prenom d'abord...
                str_prenom_naissance = "Prénom Utilisé : " + prenomUtilise + vbCrLf + "Nom Utilisé :" + nomUtilise
            Else
                str_prenom_naissance = "Nom Utilisé :" + nomUtilise + vbCrLf + "Prénom Utilisé :" + prenomUtilise
            End If
            strPrintIns = strPrintIns + vbCrLf + str_prenom_naissance
        End If
        '
        Dim str_date_nais As String = ""
        ' For sexe below 4 the stored birth date is printed when bpref(31) is set; for 4 and above
        ' the age_calcul result on a dd/mm/yy date is used.
        If tbPatient.Fields("sexe").Value < 4 Then
            If bpref(31) Then
                str_date_nais = tbPatient.Fields("date_nais").Value
            End If
        Else
            str_date_nais = age_calcul(VB6.Format(tbPatient.Fields("date_nais").Value, "dd/mm/yy"), 0, 3, Nothing)
        End If
        '
        If str_date_nais.Length > 0 Then
            ' Sexe 1 and 4 take "Né le", 2, 3 and 5 "Née le"; other values keep the bare text.
            Select Case tbPatient.Fields("sexe").Value
                Case 1, 4
                    str_date_nais = "Né le " & str_date_nais
                Case 2, 3, 5
                    str_date_nais = "Née le " & str_date_nais
            End Select
        End If
        strPrintIns = strPrintIns + vbCrLf + str_date_nais
        '
        str_date_nais = ""
        ' The sex is appended to the date line when sexe is 4 or more or civility is off, e.g. "Né
        ' le <date>, Sexe: Masculin".
        If tbPatient.Fields("sexe").Value >= 4 Or bpref(22) = False Then
            If str_date_nais <> "" Then
                str_date_nais = str_date_nais & " "
            End If
            Select Case tbPatient.Fields("sexe").Value
                Case 1, 4
                    str_date_nais = str_date_nais & ", Sexe: Masculin"
                Case 2, 3, 5
                    str_date_nais = str_date_nais & ", Sexe: Féminin"
            End Select
        End If
        strPrintIns = strPrintIns + str_date_nais
        '
        If individu.ins_histo.Count = 0 Then
            'pas d'INS recuperé...
            strPrintIns = strPrintIns + vbCrLf + "N° SS : " + tbPatient.Fields("num_ss").Value

        Else
            ' The INS matricule is printed only when that entry's status is Recuperee; any other
            ' status falls back to num_ss.
            If individu.ins_histo(0).statut = Teleservices.Structures_publiques_services.statutIdentite.Recuperee Then
                Dim nomOID As String = ""
                ' An OID equal to the production NIR OID is labelled "NIR"; any other OID is
                ' labelled "NIA".
                If individu.ins_histo(0).OID = DMPLibrary.ServicesDMP.BaseService.oidNIR_Prod Then
                    nomOID = "NIR"
                Else
                    nomOID = "NIA"
                End If
                Dim str_LieuNaissance As String = ""
                If fonctionsCommunes.videsinothing(individu.LieuNaissance).Length > 0 And bpref(iPref_TestLieuNaissOrdo) Then
                    str_LieuNaissance = ", INSEE.Nais. : " + individu.LieuNaissance
                End If

                ' The matricule is num_identifiant directly followed by cle, then the label, then
                ' the birthplace when set and enabled.
                strPrintIns = strPrintIns + vbCrLf + "Matricule INS : " + individu.ins_histo(0).num_identifiant + individu.ins_histo(0).cle + " (" + nomOID + ")" + str_LieuNaissance

                If fonctionsCommunes.videsinothing(individu.prenoms).Length > 0 And bpref(82) Then
                    strPrintIns = strPrintIns + vbCrLf + "Prénoms de Naissance : " + individu.prenoms
                End If
            Else
                strPrintIns = strPrintIns + vbCrLf + "N° SS : " + tbPatient.Fields("num_ss").Value
            End If
        End If
        '
        getTexteEnteteIns = strPrintIns
    End Function

End Module
