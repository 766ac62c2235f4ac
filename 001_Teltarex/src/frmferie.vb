' Maintains the holiday list stored in table ssv_jour_ferie, shown in LDays as JJ/MM strings with
' the fixe column kept as item data. Each activation reloads the list from the table. Adding
' prompts for a date, validates its format, rejects duplicates, inserts it as non-fixed and
' reloads. Deleting is refused for items whose fixe value is not 0. OK recomputes date_ferie for
' sDateJour before closing, so edits take effect for the current day.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmferie
	Inherits System.Windows.Forms.Form
	
    Public KEcran As Double
    Public KEcranHorizontal As Double
	
	Private Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
		Dim saisi As String

        saisi = InputBox("Veuillez entrer le nouveau jour férié au format JJ/MM", "Jour férié")
        ' An empty result, from Cancel or blank input, silently does nothing.
        If saisi <> "" Then
            ' The format check runs first, so only well-formed strings reach the duplicate query
            ' and the insert.
            If ctrl_saisi_ferie(saisi) Then
                If Not jour_ferie_exist(saisi) Then
                    add_jour_ferie(saisi)
                    Call maj_ecran()
                Else
                    MsgBox("Ce jour férié est déjà référencé dans Teltarex !", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("Format incorrect (exemple : 01/01 pour le 1er janvier)", MsgBoxStyle.Critical)
            End If
        End If

	End Sub
	
	Private Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
		
        If LDays.SelectedIndex > -1 Then
            'on test si c'est un jour fixe
            'si oui on interdit la suppression du jour férié
            If GetItemData(LDays, LDays.SelectedIndex) = 0 Then
                delete_jour_ferie(GetItemString(LDays, LDays.SelectedIndex))
                Call maj_ecran()
            Else
                MsgBox("Impossible de supprimer ce jour férié national !", MsgBoxStyle.Critical)
            End If
        Else
            MsgBox("Veuillez sélectionner le jour à supprimer !", MsgBoxStyle.Critical)
        End If

    End Sub
	
    Sub frmferie_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Call DebutFormActivate(Me)
        ' Reloading on every activation keeps the list in step with the table after any change.
        Call maj_ecran()
        Call FinFormActivate(Me, False)
    End Sub
	
    Sub frmferie_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call DebutFormLoad(Me, False)
		
	End Sub
	
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		'MAJ BasCommun date_ferie automatiquement
		date_ferie = ctrl_jour_ferie(sDateJour)
		Me.Close()
	End Sub
	
	
	Private Sub maj_ecran()
		Call init_list_ferie(LDays)
	End Sub
	
	Private Sub init_list_ferie(ByRef list1 As System.Windows.Forms.ListBox)
		Dim tbl As DAO.Recordset
		
		' Clearing first stops a reload from appending a second copy of every row.
		list1.Items.Clear()
		
		tbl = SqlSelect(db_com, "ssv_jour_ferie", "", "", "", "", "", 0, False)
        ' The count check skips MoveFirst, which DAO rejects on an empty recordset.
        If tbl.RecordCount > 0 Then
            tbl.MoveFirst()
            Do While Not tbl.EOF
                ' Text is date_f and item data is fixe, the value efface_Click reads.
                list1.Items.Add(New ListBoxItem(CStr(tbl.Fields("date_f").Value), CInt(tbl.Fields("fixe").Value)))
                tbl.MoveNext()
            Loop
        End If
        tbl.Close()
    End Sub

    Private Function ctrl_saisi_ferie(ByRef Sdate As String) As Boolean
        'Test si la date saisi respecte le format jj/mm ex:01/01
        ctrl_saisi_ferie = False
        '01/01 = 5 caractères
        If Len(Sdate) = 5 Then
            If Mid(Sdate, 3, 1) = "/" Then
                If IsNumeric(Strings.Left(Sdate, 2)) Then
                    If Val(Strings.Left(Sdate, 2)) >= 1 And Val(Strings.Left(Sdate, 2)) <= 31 Then

                        If IsNumeric(Strings.Right(Sdate, 2)) Then
                            If Val(Strings.Right(Sdate, 2)) >= 1 And Val(Strings.Right(Sdate, 2)) <= 12 Then
                                ctrl_saisi_ferie = True
                            End If
                        End If

                    End If
                End If
            End If
        End If

    End Function

    Private Sub add_jour_ferie(ByRef sdate_f As String)

        'on ajoute toujours un jour férié flottant
        SqlInit()
        SqlAjout("date_f", sdate_f, False)
        ' New rows are always stored with fixe 0, so the user can delete them later.
        SqlAjout("fixe", "0", False)

        SqlInsert(db_com, "ssv_jour_ferie", 0)

    End Sub

    Private Sub delete_jour_ferie(ByRef sdate_f As String)

        SqlDelete(db_com, "ssv_jour_ferie", "where date_f = '" & Replace(sdate_f, "'", "''") & "'", 0)

    End Sub

    Private Function jour_ferie_exist(ByRef sdate_f As String) As Boolean
        Dim tab_feries As DAO.Recordset

        ' Quotes are doubled so the date fits inside the SQL literal. The match is on the exact
        ' stored text, so "01/01" and "1/01" would differ, but the format check only lets
        ' two-digit forms through.
        tab_feries = SqlSelect(db_com, "ssv_jour_ferie", "where date_f = '" & Replace(sdate_f, "'", "''") & "'", "", "", "", "", 0, False)
        If tab_feries.RecordCount > 0 Then
            jour_ferie_exist = True
        Else
            jour_ferie_exist = False
        End If
        tab_feries.Close()

    End Function

    Sub frmferie_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        Call FinFormDeactivate(Me, "")
    End Sub
    Sub frmferie_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Call FinFormUnload(Me)
    End Sub
End Class
