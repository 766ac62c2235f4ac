' Rebuilds the FSE, FSE batch, FSE file and DRE tables of a new database from an old one, copying
' only the records that a caller-supplied recordset still references and that pass consistency
' checks. Each method logs a warning header and opens the same table in both databases. It then
' walks the driving recordset in index order, looks up each referenced number in the old table and
' rejects it if the new table already holds it. Otherwise it copies the record with AddNewEnr,
' CopieChamps and update_tb2. Rejected references are logged with ajout_warning and reset to 0 in
' the driving recordset, so each method changes both the new table and the caller's rows. Option
' Compare Text makes any string comparison in these checks case-insensitive.
Option Compare Text

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Office.Interop
Imports System.Net.Mail
Imports System.Management
Imports System.Data.Odbc
Imports Microsoft.VisualBasic.Compatibility
Imports System.Security.Cryptography
Imports Teltarex.SharedCode
Imports AxMSComCtl2
Imports Teleservices


Partial Friend Class frmreparation
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies into the new fse_data each FSE that a consultation points to through num_fse, once it
    ''' exists in the old table, is not yet in the new one and has the consultation's doctor and
    ''' patient. A visited consultation whose FSE fails any check gets a warning and num_fse set to
    ''' 0, so afterwards its non-zero num_fse always names a record copied here.
    ''' </summary>
    Public Sub ControleConsultFse(dbpatOld As DAO.Database, dbpatNew As DAO.Database, tbconsult As DAO.Recordset)

        Dim i As Integer
        Dim valid_fse As Boolean
        Dim warning As String

        Dim b_old As DAO.Recordset = Nothing
        Dim b_new As DAO.Recordset = Nothing

        ' The header is logged before the dev-mode exit below, so it appears even when no record
        ' is checked.
        warning = s_tab1 & entete_warning & CrLf
        ajouTMessage(warning, Nothing)

        BaseUtil.OuvertureTable(dbpatOld, b_old, "fse_data", 4, False, "")
        BaseUtil.OuvertureTable(dbpatNew, b_new, "fse_data", 0, False, "")


        ' In dev mode, a new table already holding more than 10 records skips the whole control;
        ' both tables are closed before leaving.
        If fonctionsCommunes.FlgDev And b_new.RecordCount > 10 Then
            b_old.Close()
            b_new.Close()
            Exit Sub
        End If

        fonctionsCommunes.InitProgressBar(tbconsult.RecordCount, ProgressBar, 0)
        t_table.Text = "fse_data"

        ' Consultations are walked by the num index starting above 1, so consultation 1 and lower
        ' are never examined; NoMatch ends the loop at once when none exist.
        BaseUtil.IndexEnr(tbconsult, "num")
        BaseUtil.SeekEnr(tbconsult, ">", 1, Nothing, Nothing, Nothing, Nothing)
        Do While Not tbconsult.EOF And Not tbconsult.NoMatch

            i = tbconsult.Fields("num_fse").Value
            If i > 0 Then
                valid_fse = False
                ' Number 1 and the number held in the old table's sep_demo property count as
                ' missing, like a failed seek. A successful seek leaves b_old on the matching row,
                ' which the field comparison and CopieChamps below rely on.
                If i = 1 Or i = b_old.Properties("sep_demo").Value Or Not BaseUtil.SeekEnr(b_old, "=", i, Nothing, Nothing, Nothing, Nothing) Then
                    warning = "La fse de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " n'existe pas    " & CrLf
                    ajout_warning(warning, Nothing)
                Else

                    ' The number is already in the new table, for example because an earlier
                    ' consultation in this loop had it copied, so this further reference is
                    ' dropped.
                    If BaseUtil.SeekEnr(b_new, "=", i, Nothing, Nothing, Nothing, Nothing) Then
                        warning = "La fse n° " & i & " de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " n'est pas valide   -   elle est supprimée" & CrLf
                        ajout_warning(warning, Nothing)

                    ElseIf b_old.Fields("num_medecin").Value <> tbconsult.Fields("num_medecin").Value Or b_old.Fields("num_patient").Value <> tbconsult.Fields("num_patient").Value Then
                        ' Reached when the old FSE exists and is not yet copied, but its
                        ' num_medecin or num_patient differs from the consultation's.
                        warning = "La fse n° " & i & " de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " ne correspond pas à la consultation   -   elle est supprimée" & CrLf
                        ajout_warning(warning, Nothing)

                    Else
                        valid_fse = True

                    End If


                End If


                If valid_fse = True Then
                    ' The new row must be opened before CopieChamps fills it from b_old's current
                    ' row, and update_tb2 is then applied to it.
                    BaseUtil.AddNewEnr(b_new, 0)
                    BaseUtil.CopieChamps(b_old, b_new)
                    update_tb2(b_new)
                Else
                    ' warning_consult runs before num_fse is cleared, so it still sees the
                    ' consultation with its original reference.
                    warning_consult(tbconsult)

                    BaseUtil.EditEnr(tbconsult, Nothing)
                    tbconsult.Fields("num_fse").Value = 0
                    BaseUtil.UpdateEnr(tbconsult, False)
                End If


            End If

            ' DoEvents keeps the form and progress bar painting during long loops, and also lets
            ' other UI events run between records.
            BaseUtil.IncProgressBar(ProgressBar)
            Application.DoEvents()
            tbconsult.MoveNext()
        Loop

        b_old.Close()
        b_new.Close()
    End Sub

    ''' <summary>
    ''' Same checks one level down, without the doctor and patient test: tbFse is walked in num_lot
    ''' order and each distinct batch number is checked once against lot_fse_data. Every FSE sharing
    ''' a rejected batch number gets num_lot 0; FSEs sharing an accepted one are left unchanged.
    ''' </summary>
    Public Sub ControleLotFse(dbpatOld As DAO.Database, dbpatNew As DAO.Database, tbFse As DAO.Recordset)

        Dim num_enr As Integer

        Dim valid_fse As Boolean
        Dim warning As String

        Dim b_old As DAO.Recordset = Nothing
        Dim b_new As DAO.Recordset = Nothing

        warning = s_tab1 & entete_warning & CrLf
        ajouTMessage(warning, Nothing)

        BaseUtil.OuvertureTable(dbpatOld, b_old, "lot_fse_data", 4, False, "")
        BaseUtil.OuvertureTable(dbpatNew, b_new, "lot_fse_data", 0, False, "")


        If fonctionsCommunes.FlgDev And b_new.RecordCount > 10 Then
            b_old.Close()
            b_new.Close()
            Exit Sub
        End If

        fonctionsCommunes.InitProgressBar(tbFse.RecordCount, ProgressBar, 0)
        t_table.Text = "lot_fse_data"

        ' num_enr keeps the previous row's batch number; starting at 0 and seeking above 0 makes
        ' the first row open a group. Example: num_lot values 5, 5, 7 check batch 5 on the first
        ' row, reuse that result on the second, then check 7.
        num_enr = 0
        BaseUtil.IndexEnr(tbFse, "num_lot")
        BaseUtil.SeekEnr(tbFse, ">", 0, Nothing, Nothing, Nothing, Nothing)
        Do While Not tbFse.EOF And Not tbFse.NoMatch

            If num_enr <> tbFse.Fields("num_lot").Value Then
                num_enr = tbFse.Fields("num_lot").Value

                valid_fse = False
                ' The rules match the consultation controls: 1, the sep_demo number, or a failed
                ' seek in the old table all mean the batch does not exist.
                If num_enr = 1 Or num_enr = b_old.Properties("sep_demo").Value Or Not BaseUtil.SeekEnr(b_old, "=", num_enr, Nothing, Nothing, Nothing, Nothing) Then
                    warning = "Le lot de la fse n° " & CStr(tbFse.Fields("num").Value) & " n'existe pas    " & CrLf
                    ajout_warning(warning, Nothing)

                ElseIf BaseUtil.SeekEnr(b_new, "=", num_enr, Nothing, Nothing, Nothing, Nothing) Then
                    warning = "Le lot n° " & num_enr & " de la fse n° " & CStr(tbFse.Fields("num").Value) & " n'est pas valide   -   elle est supprimée" & CrLf
                    ajout_warning(warning, Nothing)

                Else
                    valid_fse = True

                End If


                If valid_fse = True Then
                    BaseUtil.AddNewEnr(b_new, 0)
                    BaseUtil.CopieChamps(b_old, b_new)
                    update_tb2(b_new)
                Else
                    BaseUtil.EditEnr(tbFse, Nothing)
                    tbFse.Fields("num_lot").Value = 0
                    BaseUtil.UpdateEnr(tbFse, False)

                End If

            ElseIf valid_fse = False Then
                ' A later row of a rejected group is cleared as well, without a second warning;
                ' rows of an accepted group fall through untouched.
                BaseUtil.EditEnr(tbFse, Nothing)
                tbFse.Fields("num_lot").Value = 0
                BaseUtil.UpdateEnr(tbFse, False)
            End If

            BaseUtil.IncProgressBar(ProgressBar)
            Application.DoEvents()
            tbFse.MoveNext()
        Loop

        b_old.Close()
        b_new.Close()
    End Sub

    ''' <summary>
    ''' Mirrors ControleLotFse at the file level: tbLotFse rows are grouped by num_Fichier, each
    ''' file number is checked once against Fichier_fse_data and copied if valid, and every row of a
    ''' rejected group has num_Fichier reset to 0.
    ''' </summary>
    Public Sub ControleFichierFse(dbpatOld As DAO.Database, dbpatNew As DAO.Database, tbLotFse As DAO.Recordset)

        Dim num_enr As Integer

        Dim valid_fse As Boolean
        Dim warning As String

        Dim b_old As DAO.Recordset = Nothing
        Dim b_new As DAO.Recordset = Nothing

        warning = s_tab1 & entete_warning & CrLf
        ajouTMessage(warning, Nothing)

        BaseUtil.OuvertureTable(dbpatOld, b_old, "Fichier_fse_data", 4, False, "")
        BaseUtil.OuvertureTable(dbpatNew, b_new, "Fichier_fse_data", 0, False, "")


        If fonctionsCommunes.FlgDev And b_new.RecordCount > 10 Then
            b_old.Close()
            b_new.Close()
            Exit Sub
        End If

        fonctionsCommunes.InitProgressBar(tbLotFse.RecordCount, ProgressBar, 0)
        t_table.Text = "Fichier_fse_data"

        num_enr = 0
        BaseUtil.IndexEnr(tbLotFse, "num_Fichier")
        BaseUtil.SeekEnr(tbLotFse, ">", 0, Nothing, Nothing, Nothing, Nothing)
        Do While Not tbLotFse.EOF And Not tbLotFse.NoMatch

            If num_enr <> tbLotFse.Fields("num_Fichier").Value Then
                num_enr = tbLotFse.Fields("num_Fichier").Value

                valid_fse = False
                If num_enr = 1 Or num_enr = b_old.Properties("sep_demo").Value Or Not BaseUtil.SeekEnr(b_old, "=", num_enr, Nothing, Nothing, Nothing, Nothing) Then
                    warning = "Le Fichier du lot de fse n° " & CStr(tbLotFse.Fields("num").Value) & " n'existe pas    " & CrLf
                    ajout_warning(warning, Nothing)

                ElseIf BaseUtil.SeekEnr(b_new, "=", num_enr, Nothing, Nothing, Nothing, Nothing) Then
                    warning = "Le Fichier n° " & num_enr & " du lot de fse n° " & CStr(tbLotFse.Fields("num").Value) & " n'est pas valide   -   il est supprimé" & CrLf
                    ajout_warning(warning, Nothing)

                Else
                    valid_fse = True

                End If

                If valid_fse = True Then
                    BaseUtil.AddNewEnr(b_new, 0)
                    BaseUtil.CopieChamps(b_old, b_new)
                    update_tb2(b_new)
                Else
                    BaseUtil.EditEnr(tbLotFse, Nothing)
                    tbLotFse.Fields("num_Fichier").Value = 0
                    BaseUtil.UpdateEnr(tbLotFse, False)
                End If

            ElseIf valid_fse = False Then
                ' Follows a rejected first row with the same file number, so the whole group ends
                ' up detached.
                BaseUtil.EditEnr(tbLotFse, Nothing)
                tbLotFse.Fields("num_Fichier").Value = 0
                BaseUtil.UpdateEnr(tbLotFse, False)
            End If

            BaseUtil.IncProgressBar(ProgressBar)
            Application.DoEvents()
            tbLotFse.MoveNext()
        Loop

        b_old.Close()
        b_new.Close()
    End Sub


    ''' <summary>
    ''' Applies the consultation checks of ControleConsultFse to DRE references through num_dre and
    ''' dre_data, then makes a second pass over the old dre_data itself.
    ''' </summary>
    Public Sub ControleConsultDre(dbpatOld As DAO.Database, dbpatNew As DAO.Database, tbconsult As DAO.Recordset)

        Dim i As Integer
        Dim valid_dre As Boolean
        Dim warning As String

        Dim b_old As DAO.Recordset = Nothing
        Dim b_new As DAO.Recordset = Nothing

        warning = s_tab1 & entete_warning & CrLf
        ajouTMessage(warning, Nothing)

        BaseUtil.OuvertureTable(dbpatOld, b_old, "dre_data", 4, False, "")
        BaseUtil.OuvertureTable(dbpatNew, b_new, "dre_data", 0, False, "")


        If fonctionsCommunes.FlgDev And b_new.RecordCount > 10 Then
            b_old.Close()
            b_new.Close()
            Exit Sub
        End If

        fonctionsCommunes.InitProgressBar(tbconsult.RecordCount, ProgressBar, 0)
        t_table.Text = "dre_data"

        BaseUtil.IndexEnr(tbconsult, "num")
        BaseUtil.SeekEnr(tbconsult, ">", 1, Nothing, Nothing, Nothing, Nothing)
        Do While Not tbconsult.EOF And Not tbconsult.NoMatch

            i = tbconsult.Fields("num_dre").Value
            If i > 0 Then
                valid_dre = False
                If i = 1 Or i = b_old.Properties("sep_demo").Value Or Not BaseUtil.SeekEnr(b_old, "=", i, Nothing, Nothing, Nothing, Nothing) Then
                    warning = "La dre de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " n'existe pas    " & CrLf
                    ajout_warning(warning, Nothing)
                Else

                    If BaseUtil.SeekEnr(b_new, "=", i, Nothing, Nothing, Nothing, Nothing) Then
                        warning = "La dre n° " & i & " de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " n'est pas valide   -   elle est supprimée" & CrLf
                        ajout_warning(warning, Nothing)

                    ElseIf b_old.Fields("num_medecin").Value <> tbconsult.Fields("num_medecin").Value Or b_old.Fields("num_patient").Value <> tbconsult.Fields("num_patient").Value Then
                        warning = "La dre n° " & i & " de la consultation n° " & CStr(tbconsult.Fields("num").Value) & " ne correspond pas à la consultation   -   elle est supprimée" & CrLf
                        ajout_warning(warning, Nothing)

                    Else
                        valid_dre = True

                    End If


                End If


                If valid_dre = True Then
                    BaseUtil.AddNewEnr(b_new, 0)
                    BaseUtil.CopieChamps(b_old, b_new)
                    update_tb2(b_new)
                Else
                    ' As for FSEs, the consultation is reported before its num_dre is cleared.
                    warning_consult(tbconsult)

                    BaseUtil.EditEnr(tbconsult, Nothing)
                    tbconsult.Fields("num_dre").Value = 0
                    BaseUtil.UpdateEnr(tbconsult, False)
                End If


            End If

            BaseUtil.IncProgressBar(ProgressBar)
            Application.DoEvents()
            tbconsult.MoveNext()
        Loop


        ' Second pass: each old DRE numbered above 1, other than the sep_demo number, that is
        ' still missing from the new table is copied. This covers DREs no consultation references
        ' and DREs refused above for a doctor or patient mismatch; for those, only the
        ' consultation's link was cleared and the record itself still reaches the new table.
        fonctionsCommunes.InitProgressBar(b_old.RecordCount, ProgressBar, 0)
        t_table.Text = "dre_data"

        ' b_old is set to its num index here, so the seek and MoveNext walk old DREs in num order
        ' from the first above 1.
        BaseUtil.IndexEnr(b_old, "num")
        BaseUtil.SeekEnr(b_old, ">", 1, Nothing, Nothing, Nothing, Nothing)
        Do While Not b_old.EOF And Not b_old.NoMatch

            ' sep_demo is read again on each row, so that number is never copied even when it
            ' exists in the old table.
            If b_old.Fields("num").Value <> b_old.Properties("sep_demo").Value Then
                If Not BaseUtil.SeekEnr(b_new, "=", b_old.Fields("num").Value, Nothing, Nothing, Nothing, Nothing) Then
                    BaseUtil.AddNewEnr(b_new, 0)
                    BaseUtil.CopieChamps(b_old, b_new)
                    update_tb2(b_new)
                End If
            End If
            BaseUtil.IncProgressBar(ProgressBar)
            Application.DoEvents()

            b_old.MoveNext()
        Loop

        ' Both tables are closed only on normal completion or the dev-mode exit; the driving
        ' recordset stays open for the caller.
        b_old.Close()
        b_new.Close()
    End Sub


End Class
