' Keeps dated per-patient variables in the var_data table of db_var. It can read the latest value
' dated on or before sDateJour, find the doctor who wrote that value, and write or delete the row
' for one patient, variable and date. Every read and write keys on the shared current patient, and
' writes stamp the current doctor, so both must be set before these routines run. Writes gather
' their columns through SqlInit and SqlAjout, then commit them with SqlInsert or SqlUpdate. Small
' helpers build variable numbers, split paths for display, save settings to the ini file and map
' the menu to an edit form number.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DorroRoNet.Vidal
Imports DorroRoNet.Vidal.Classes
Imports DorroRoNet.Vidal.Enums
Imports QRCoder
Imports Teleservices

Partial Module BasCommun


#Region "Déclaration"
    ''' <summary>
    ''' Database holding the var_data rows that the routines below read, write and delete.
    ''' </summary>
    Public db_var As DAO.Database
    ''' <summary>
    ''' Database holding medecin_base, which auteur_variable looks up.
    ''' </summary>
    Public db_com As DAO.Database

    ''' <summary>
    ''' enr_teltarex_ini writes these settings and flg_demo to the init section of the ini file.
    ''' </summary>
    Public NumMedecinSaisie As Integer
    Public f_consult As Short

    Public f_loupe_texte As Boolean

#End Region

#Region "Calculs et fonctions diverses"

    ''' <summary>
    ''' Joins the class digit to the variable number padded to at least two digits, then reads the
    ''' text as a number. Class 3 with variable 7 gives "3" and "07", so 307; variable 123 gives
    ''' 3123.
    ''' </summary>
    Public Function calcul_num_var_ext(ByVal num_classe As Short, ByVal num_var As Integer) As Integer
        calcul_num_var_ext = Val(VB6.Format(num_classe, "0") + VB6.Format(num_var, "#00"))
    End Function

    ''' <summary>
    ''' Each setting goes under the init section; each status returned by EcritureFichierIni
    ''' overwrites the last one and is not checked.
    ''' </summary>
    Public Sub enr_teltarex_ini()
        Dim i_ini As Short

        i_ini = EcritureFichierIni(flg_demo, "init", "demo", Nothing)
        i_ini = EcritureFichierIni(NumMedecinSaisie, "init", "num_medecin", Nothing)
        i_ini = EcritureFichierIni(f_consult, "init", "f_consult", Nothing)
        i_ini = EcritureFichierIni(f_loupe_texte, "init", "f_loupe_texte", Nothing)
    End Sub


    ''' <summary>
    ''' Puts a space after the last backslash, between folder and file name, so "C:\a\b.txt" gives
    ''' "C:\a\ b.txt". A string with no backslash comes back unchanged, and one ending in a
    ''' backslash only gains a trailing space.
    ''' </summary>
    Public Function separe_dir_name(ByRef s As String) As String
        Dim s_out As String
        Dim i, p_trouve As Short
        s_out = ""
        i = 0
        ' Steps forward through every backslash, so i ends on the last one, or stays 0 if there is
        ' none.
        Do
            p_trouve = InStr(i + 1, s, "\")
            If p_trouve = 0 Then Exit Do
            i = p_trouve
        Loop
        If i > 0 Then s_out = Left(s, i) + " "
        If Len(s) > i Then s_out = s_out + Mid(s, i + 1)
        separe_dir_name = s_out
    End Function

    ''' <summary>
    ''' Returns the variable's latest value for the current patient dated on or before sDateJour,
    ''' either alone or wrapped as sep0 value sep0 date sep0. With no such row, or on any error
    ''' inside the Try, it returns DBNull.
    ''' </summary>
    Public Function valeur_variable(ByRef NumVar As Integer, Optional ByRef FlgValeurSeulement As Boolean = False) As Object
        Dim rst As DAO.Recordset
        rst = Nothing
        valeur_variable = DBNull.Value
        ' Rows are ordered by date, so MoveLast lands on the most recent qualifying entry.
        rst = SqlSelect(db_var, "var_data", "num_patient = " &
             patient.NumPatient & " AND num_var = " &
             NumVar & " AND [date] <= #" & SqlCtrlDate(sDateJour) & "#",
            "date", "", "", "", 0, False)
        Try
            If rst.RecordCount > 0 Then
                rst.MoveLast()
                If FlgValeurSeulement Then
                    valeur_variable = rst.Fields("valeur").Value
                Else
                    valeur_variable = StringUtil.sep0 + rst.Fields("valeur").Value + StringUtil.sep0 + CStr(rst.Fields("date").Value) + StringUtil.sep0
                End If
            End If
        Catch ex As Exception
        End Try
        rst.Close()
        rst = Nothing
    End Function

    ''' <summary>
    ''' Finds the same latest row as valeur_variable and returns the medecin_base selection for its
    ''' num_medecin, which is not closed here. It returns DBNull when there is no row or an error
    ''' occurs.
    ''' </summary>
    Public Function auteur_variable(ByRef NumVar As Integer) As Object
        Dim rst As DAO.Recordset
        rst = Nothing
        auteur_variable = DBNull.Value
        rst = SqlSelect(db_var, "var_data", "num_patient = " &
             patient.NumPatient & " AND num_var = " &
             NumVar & " AND [date] <= #" & SqlCtrlDate(sDateJour) & "#",
             "date", "", "", "", 0, False)
        Try
            If rst.RecordCount > 0 Then
                rst.MoveLast()
                auteur_variable = SqlSelect(db_com, "medecin_base", "num = " & rst.Fields("num_medecin").Value, "", "", "", "", 0, False)
            End If
        Catch ex As Exception
        End Try
        rst.Close()
        rst = Nothing
    End Function

    ''' <summary>
    ''' Writes one dated value for the current patient, either inserting a row or rewriting the one
    ''' found, and stamps the current doctor on a new or changed row.
    ''' </summary>
    Public Sub enr_variable(ByRef num As Integer, ByRef num_origine As Integer, ByRef FlgUnique As Boolean, ByRef date_var As Object, ByRef Valeur As Object)
        Dim FlgInsert, FlgModifie, FlgUpdate As Boolean
        Dim rst As DAO.Recordset
        Dim Num_Maj As Integer
        Dim dte_var As Object

        FlgUpdate = False
        rst = Nothing

        dte_var = VB6.Format(date_var, "dd/mm/yyyy")

        ' Seeks on the patient, variable and date index, with dte_var holding the date as
        ' dd/mm/yyyy text.
        BaseUtil.OuvertureTable(db_var, rst, "var_data", 0, False, "")
        BaseUtil.IndexEnr(rst, "num_patient-num_var-date")
        BaseUtil.SeekEnr(rst, "=", patient.NumPatient, num, dte_var, Nothing, Nothing)

        ' Starts a fresh column list; each SqlAjout below adds to it until SqlInsert or SqlUpdate
        ' uses it.
        SqlInit()
        FlgModifie = True
        ' A new row needs its identifying columns, while a rewritten row keeps the ones it has.
        If NoMatch(rst) Then
            FlgInsert = True
            SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
            SqlAjout("num_patient", patient.NumPatient, False)
            SqlAjout("num_var", num, False)
            SqlAjout("num_origine", num_origine, False)
        Else
            If (FlgUnique = False) And (rst.Fields("date").Value <> CType(dte_var, Date)) Then
                FlgInsert = True
                SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
                SqlAjout("num_patient", patient.NumPatient, False)
                SqlAjout("num_var", num, False)
                SqlAjout("num_origine", num_origine, False)
            Else
                ' And binds tighter than Or, so this is (unique and stored date not later) or (not
                ' unique and same date); either one rewrites the found row.
                If (FlgUnique = True) And (rst.Fields("date").Value <= CType(dte_var, Date)) Or _
                   (FlgUnique = False) And (rst.Fields("date").Value = CType(dte_var, Date)) Then
                    FlgInsert = False
                    Num_Maj = rst.Fields("num").Value
                Else
                    ' A unique variable whose stored date is later than the new one is left
                    ' unwritten.
                    FlgModifie = False
                End If
            End If

            ' When the new value is a date, the stored value is converted to a date too, so both
            ' ToString forms compare alike.
            Dim v As Object = rst.Fields("valeur").Value
            If IsDate(Valeur) Then
                v = CType(v, Date)
            End If
            ' FlgUpdate records a change of date or value, so rewriting an unchanged row keeps its
            ' original doctor.
            If fonctionsCommunes.videsinulldate(rst.Fields("date")) <> CType(dte_var, Date) Or v.ToString() <> Valeur.ToString Then
                FlgUpdate = True
            End If

        End If

        rst.Close()
        rst = Nothing

        ' Date and value are added in every case, so both are written whether the row is inserted
        ' or updated.
        SqlAjout("date", CType(dte_var, Date), False)
        SqlAjout("valeur", CStr(Valeur), False)
        If FlgUpdate Then
            SqlAjout("num_medecin", CShort(Medecin.NumMedecin), False)
        End If
        ' Traced through the branches: a non-unique variable stored at 10/03 and given 12/03 gets
        ' a second row, while a unique one rewrites the found row with 12/03.
        If FlgModifie Then
            If FlgInsert Then
                Num_Maj = SqlInsert(db_var, "var_data", 0)
            Else
                SqlUpdate(db_var, "var_data", "where num = " & Num_Maj, 0, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the current patient's row for this variable and date when the index seek finds one;
    ''' otherwise nothing changes.
    ''' </summary>
    Public Sub del_variable(ByRef num As Integer, ByRef num_origine As Integer, ByRef unique As Short, ByRef date_var As Object, ByRef Valeur As Object)
        Dim dte_var As Object
        Dim rst As DAO.Recordset

        rst = Nothing
        dte_var = VB6.Format(date_var, "dd/mm/yyyy")

        BaseUtil.OuvertureTable(db_var, rst, "var_data", 0, False, "")
        BaseUtil.IndexEnr(rst, "num_patient-num_var-date")
        BaseUtil.SeekEnr(rst, "=", patient.NumPatient, num, dte_var, Nothing, Nothing)
        If Not NoMatch(rst) Then
            DeleteEnr(rst, Nothing, Nothing)
        End If
        rst.Close()
        rst = Nothing
    End Sub

    ''' <summary>
    ''' Maps menu 1, 2 and 3 to 108, 298 and 398. Any other menu is passed to gestion_arret with the
    ''' active form's name, and the function then returns 0.
    ''' </summary>
    Public Function calcul_num_frmedit() As Short
        Select Case bascommun_frm.NumMenu
            Case 1
                calcul_num_frmedit = 108
            Case 2
                calcul_num_frmedit = 298
            Case 3
                calcul_num_frmedit = 398
            Case Else
                gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "calcul_num_frmedit", bascommun_frm.NumMenu)
        End Select
    End Function

#End Region

End Module
