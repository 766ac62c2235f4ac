' Manages doctor records on the doctor definition form. calcul_code_def_medecin turns a string
' into a sequence of running checksums separated by " - ". maj_entete fills a doctor's empty
' header field, either from the common medecin_base table or by composing a default RTF header in
' the texte control. ajoute_Click revives the first cancelled doctor slot or appends a new one;
' doctors are numbered in steps of 100, and each new one gets its own copy of baseloc.mdb with its
' version rows stamped. Option Compare Text makes the string comparisons here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports CTRLTeltarex
Imports Teleservices

Partial Friend Class frmdefmedecin
    Inherits System.Windows.Forms.Form

    Public WithEvents COCB As System.Windows.Forms.CheckBox
    Public WithEvents LireCPSRemplacant As System.Windows.Forms.Button
    Public WithEvents Regulier As System.Windows.Forms.Button
    Public WithEvents SupprimerRemplacantBt As System.Windows.Forms.Button
    Public WithEvents en_tete_RGPD As System.Windows.Forms.Button
    Public WithEvents btCPS As System.Windows.Forms.Button
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents btRechercheMed As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds the key as the decimal start sum followed by four running totals, each continuing
    ''' from the previous one. Asc on an empty string raises an error, so every Mid read must land
    ''' on a character; s therefore needs at least six characters.
    ''' </summary>
    Private Function calcul_code_def_medecin(ByRef s As String) As String
		Dim code_init, code As Integer
		Dim i, k, j As Short
        Dim N, code_finch As String
        Dim key As String

        Dim _len As Short

        ' The start sum subtracts each character's position from its code, e.g. "AB" gives
        ' (65-1)+(66-2) = 128.
        code_init = 0
        _len = Len(s)
        For i = 1 To _len
            code_init = code_init + Asc(Mid(s, i, 1)) - i
        Next i
		
		code = code_init
		
		N = VB6.Format(code, "")
		code_finch = VB6.Format(code_init, "00000")
		j = 1
		' Round i adds the five characters after position j, each weighted by i; j starts at 1, so
		' round one reads characters 2 to 6.
		For i = 1 To 4
			For k = 1 To 5
				code = code + Asc(Mid(s, CShort(j + k), 1)) * (i)
			Next k
			' j moves to the first hyphen found at or after position j.
			j = InStr(j, s, "-", CompareMethod.Text)
			N = N & " - " & VB6.Format(code, "")
		Next i
		
        key = N
		calcul_code_def_medecin = key
		
	End Function
	
	''' <summary>
	''' Fields of tb are assigned without Edit or Update here, so under DAO the caller must have tb
	''' in edit mode and save it afterwards.
	''' </summary>
	Public Sub maj_entete(ByRef tb As DAO.Recordset, ByRef nom_docu As String)
		
        Dim i As Integer
        Dim s1 As String
        Dim s As String
        Dim f As DAO.Recordset

        s = nom_docu

        i = InStr(s, "entete", CompareMethod.Text)
		If i > 0 Then
			s = Mid(s, i + 6)
		End If
		
		Do 
            i = InStr(s, "_", CompareMethod.Text)

            If i = 1 Then
                s = Mid(s, 2)
            Else
                If i > 1 Then
                    s = Mid(s, 1, i - 1) & " " & Mid(s, i + 1)
                Else
                    Exit Do
                End If
            End If
        Loop 


		i = InStr(s, "ordo", CompareMethod.Text)
        If i = 1 Then
            s = "ordonnance " & Mid(s, i + 4)
        End If

        s1 = RemplaceNull(tb.Fields(nom_docu).Value, "")
        ' i is where the doctor's surname appears in the current header text, compared
        ' upper-cased; 0 means the header does not mention the doctor.
        i = InStr(s1.ToUpper, CStr(tb.Fields("nom").Value).ToUpper, CompareMethod.Text)
        ' With a short code_key the header is copied from the row with the same num in
        ' medecin_base. A code_key of exactly ten characters matches neither branch, so the field
        ' is left untouched.
        If Len(tb.Fields("code_key").Value) < 10 And i = 0 Then
            f = SqlSelect(db_com, "medecin_base", "where num = " & tb.Fields("num").Value, "", "", "", "", 0, False)
            tb.Fields(nom_docu).Value = f.Fields(nom_docu).Value
            f.Close()
            f = Nothing
        Else
            If i = 0 And Len(tb.Fields("code_key").Value) > 10 Then

                ' A default header is composed only when the field is empty; a non-empty header
                ' that lacks the name is kept.
                If s1.Length = 0 Then

                    ' ReadOnly is saved and forced on while texte composes the header, then
                    ' restored once the header is stored.
                    Dim service_ordinaire As Short = texte.ReadOnly
                    texte.ReadOnly = True
                    init_rtf(Me, texte, Parametres.Ecran.NamePolice, 12, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)
                    s1 = "Docteur " + tb.Fields("nom").Value + " " + tb.Fields("prenom").Value + CrLf
                    ajout_rtf(texte, s1, Parametres.Ecran.NamePolice, 20, True, Nothing, Nothing, Nothing, Nothing, 1)
                    s1 = tb.Fields("adr").Value + CrLf
                    ajout_rtf(texte, s1, Parametres.Ecran.NamePolice, 12, False, Nothing, Nothing, Nothing, Nothing, 1)

                    ' tiers_payant and any unlisted name get only the name and address lines.
                    Select Case nom_docu
                        Case "entete_courrier"
                            ajout_rtf(texte, "", Nothing, Nothing, Nothing, 5000, Nothing, 100, Nothing, 1)
                            s1 = "<<date du jour>>" & CrLf & CrLf & CrLf
                            ajout_rtf(texte, s1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1)
                            s1 = "<<destinataire nom>>" & CrLf & "<<Destinataire adresse>>" & CrLf
                            ajout_rtf(texte, s1, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1)
                            ajout_rtf(texte, "", Nothing, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 1)
                        Case "entete_ordo", "entete_ordo_ald"
                            s1 = "          - - - - - - - - - - - - - - - " & CrLf & "   Consultations sur rendez vous" & CrLf & "           Visites à domicile" & CrLf & "  en cas d'urgence, appeller le 15" & CrLf
                            ajout_rtf(texte, s1, Nothing, 10, False, Nothing, Nothing, Nothing, Nothing, 1)
                            ajout_rtf(texte, "", Nothing, Nothing, Nothing, 0, Nothing, 0, Nothing, 1)
                        Case "tiers_payant"
                        Case "banque"
                            ajout_rtf(texte, CrLf & CrLf, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1)
                            s1 = "Banque: "
                            ajout_rtf(texte, s1, Nothing, 12, True, Nothing, Nothing, Nothing, Nothing, 1)

                            s1 = "Saisir le nom de votre banque            "
                            ajout_rtf(texte, s1, Nothing, 10, False, Nothing, Nothing, Nothing, Nothing, 1)

                            s1 = "N° de compte: "
                            ajout_rtf(texte, s1, Nothing, 12, True, Nothing, Nothing, Nothing, Nothing, 1)

                            s1 = "Saisir votre numéro de compte" & CrLf & CrLf
                            ajout_rtf(texte, s1, Nothing, 10, False, Nothing, Nothing, Nothing, Nothing, 1)

                            ajout_rtf(texte, "", Nothing, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 1)
                    End Select

                    ' Ordonnance headers also keep the raw RTF in a matching _printer field.
                    tb.Fields(nom_docu).Value = ecr_texteRTF(texte)
                    If nom_docu = "entete_ordo" Then
                        tb.Fields("entete_ordo_printer").Value = texte.Rtf
                    End If

                    If nom_docu = "entete_ordo_ald" Then
                        tb.Fields("entete_ordo_ald_printer").Value = texte.Rtf
                    End If

                    init_rtf(Me, texte, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False)

                    texte.ReadOnly = service_ordinaire
                End If

            End If
        End If

    End Sub


    ''' <summary>
    ''' Doctor numbers run 100, 200 and so on up to NbMedecinMax*100. The first record flagged
    ''' annule is reused; otherwise a new record is appended.
    ''' </summary>
    Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
        Dim num, i As Integer

        num = NbMedecinMax * 100
        For i = 100 To num Step 100
            SelEnrTb(i, tbMedecin, 0, "")
            If tbMedecin.Fields("annule").Value Then
                Exit For
            End If
        Next i

        ' When no cancelled slot exists, the For loop ends one step past the limit. For example,
        ' NbMedecinMax = 3 checks 100, 200 and 300, leaves i = 400 and so takes the append branch.
        ' With NbMedecinMax = 0 the loop never runs, and i = 100 also appends.
        If i <= NbMedecinMax * 100 Then

            EditEnr(tbMedecin, i)
            tbMedecin.Fields("annule").Value = False
            UpdateEnr(tbMedecin, False)
            ' n_data stays at -1 while the name list is rebuilt and the item selected; only then
            ' does it take the doctor's number, before maj_ecran.
            n_data = -1
            InitCnom(i)

            SelItem(i, cnom, -1)
            n_data = i
            maj_ecran()

        Else

            AddNewEnr(tbMedecin, 0)
            ' The new doctor gets the next multiple of 100, computed before NbMedecinMax is
            ' incremented below.
            tbMedecin.Fields("num").Value = (NbMedecinMax + 1) * 100
            tbMedecin.Fields("annule").Value = False
            UpdateEnr(tbMedecin, False)

            ' File.Copy without the overwrite flag throws if a base with this index already
            ' exists.
            System.IO.File.Copy(RepertoireAltybaseServeur & "baseloc.mdb", RepertoireAltybaseServeur & "baseloc" & CStr(NbMedecinMax + 1) & ".mdb")


            Dim Dbparam As DAO.Database = Nothing
            OuvertureBase(Dbparam, RepertoireAltybaseServeur & "baseloc" & CStr(NbMedecinMax + 1) & ".mdb", db_exclusif, False, False, "")
            Dim Tbparam As DAO.Recordset = Nothing
            OuvertureTable(Dbparam, Tbparam, "version", 0, False, "")

            ' The first row receives Version_soft and the last row Sous_Version_soft; on a one-row
            ' table both writes hit the same row. Errors are swallowed, so the doctor is still
            ' created.
            Try
                Tbparam.MoveFirst()
                EditEnr(Tbparam, Nothing)
                Tbparam.Fields("version").Value = Version_soft
                UpdateEnr(Tbparam, False)
                Tbparam.MoveLast()
                EditEnr(Tbparam, Nothing)
                Tbparam.Fields("version").Value = Sous_Version_soft
                UpdateEnr(Tbparam, False)
            Catch ex As Exception
            End Try
            Tbparam.Close()
            Tbparam = Nothing
            Dbparam.Close()
            Dbparam = Nothing



            ' Incremented only after the copy, so the file name and the record number share one
            ' index.
            NbMedecinMax += 1
            n_data = -1
            InitCnom(NbMedecinMax * 100)
            SelItem(NbMedecinMax * 100, cnom, -1)
            n_data = NbMedecinMax * 100
            maj_ecran()

            ' The offer to fill the new doctor from the CPS card appears only when Situcps(situec)
            ' holds field data.
            If Situcps(situec).Fields IsNot Nothing Then
                If MsgBox("Voulez vous récupérer les informations de la Carte CPS ?", MsgBoxStyle.YesNo) = vbYes Then
                    remplirInfosDeCPS()
                End If
            End If
        End If
    End Sub
	
	Private Sub b_carte_cps_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_carte_cps.Click
        ' frmtexte receives its input through the shared tampon array (kind, body text, window
        ' title), which must be filled before the form is shown.
        tampon(0) = "cps"
        tampon(1) = TexteCps(Medecin)
        tampon(2) = "Informations Carte CPS"

        AffichageFrm(frmtexte, Nothing, False)

    End Sub

    Private Sub b_jour_ferie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_jour_ferie.Click
        AffichageFrm(frmferie, Nothing, False)
    End Sub

    Private Sub C_version_teltarex_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles C_version_teltarex.SelectedIndexChanged
        maj_bouton()
    End Sub

    Private Sub C_version_teltarex_aux_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles c_version_teltarex_aux.SelectedIndexChanged
        maj_bouton()
    End Sub

    Private Sub c_Version_compta_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles c_version_compta.SelectedIndexChanged
        maj_bouton()
    End Sub
    Private Sub cconvention_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cconvention.SelectedIndexChanged
        Dim number As Short
        Dim tb As DAO.Recordset = Nothing

        ' A cleared selection leaves the previous tariff list in place.
        If Cconvention.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' The convention code is the ItemData of the selected entry, not its index.
        number = VB6.GetItemData(Cconvention, Cconvention.SelectedIndex)
        ctarif.Items.Clear()

        OuvertureTable(db_com, tb, "ssv_zone_tarif_base", 0, False, "")

        ' Ordering by convention and then by zone keeps each convention's zones contiguous. The
        ' seek lands on the first of them, and the loop stops at the first row of another
        ' convention.
        IndexEnr(tb, "code_convention-code_zone")

        SeekEnr(tb, ">=", number, 0, Nothing, Nothing, Nothing)

        Do While Not (tb.EOF Or tb.NoMatch)
            If tb.Fields("code_convention").Value <> number Then
                Exit Do
            End If
            ctarif.Items.Add(New VB6.ListBoxItem(CStr(tb.Fields("nom").Value), CInt(tb.Fields("code_zone").Value)))
            tb.MoveNext()
        Loop

        ' Selects the first zone, so a tariff is chosen whenever the convention has any.
        If ctarif.Items.Count > 0 Then ctarif.SelectedIndex = 0

    End Sub
End Class
