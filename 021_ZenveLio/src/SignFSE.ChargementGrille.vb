' Drives the invoice-signing list form: it builds the grid columns, fills the practitioner filter
' and the invoice rows, and saves the layout on close. InitGrid must run before LoadFS, because
' LoadFS exits on a grid with no columns. LoadFS reads the filter controls and the selected tab,
' queries through getFeuillesDeSoins and keeps the result in the shared rsfse recordset. Window
' geometry and column widths are written to the profile file tcecini under the signfse section,
' and InitGrid reads them back, so a width saved on close is the one shown next time. Closing also
' checks whether a purge should be proposed, releases rsfse and calls fermer_gestion_fse.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports Teleservices
Imports TLSi_AssertionLibrary2
Imports ZenveLio.interface_entree_generale_librairie
Imports ZenveLio.interface_entree_cps
Imports ZenveLio.interface_entree_Transmission
Imports ZenveLio.structures_publiques_fse
Imports ZenveLio.structures_publiques_librairie

Namespace ZenveLio
Partial Public Class SignFSE
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Saves the layout, may flag a purge, then releases rsfse; fermer_gestion_fse runs last, after
    ''' the recordset is closed.
    ''' </summary>
    Private Sub SignFSE_FormClosed(eventSender As Object, eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim res As Integer
        Dim valeurini As String
        Dim nombre As Integer

        ' Geometry is saved only in the Normal state, so a maximized or minimized window does not
        ' overwrite the restored size and position. Str puts a leading space before a positive
        ' number, which Trim removes.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            valeurini = Trim(Str(Me.Width))

            'récupération de la largeur
            res = WritePrivateProfileString("signfse", "widthn", valeurini, tcecini)

            valeurini = Trim(Str(Me.Height))

            'récupération de la hauteur
            res = WritePrivateProfileString("signfse", "heightn", valeurini, tcecini)

            valeurini = Trim(Str(Me.Top))

            'récupération du haut
            res = WritePrivateProfileString("signfse", "topn", valeurini, tcecini)

            valeurini = Trim(Str(Me.Left))

            'récupération de la gauche
            res = WritePrivateProfileString("signfse", "leftn", valeurini, tcecini)

        End If

        ' Column widths are saved in pixels under the keys ending in "n" whatever the window
        ' state, and InitGrid reads these keys first.
        valeurini = Trim(Str(ListeFS.Columns(0).Width))
        res = WritePrivateProfileString("signfse", "col1widthn", valeurini, tcecini)

        valeurini = Trim(Str(ListeFS.Columns(1).Width))
        res = WritePrivateProfileString("signfse", "col2widthn", valeurini, tcecini)

        valeurini = Trim(Str(ListeFS.Columns(2).Width))
        res = WritePrivateProfileString("signfse", "col3widthn", valeurini, tcecini)

        valeurini = Trim(Str(ListeFS.Columns(3).Width))
        res = WritePrivateProfileString("signfse", "col4widthn", valeurini, tcecini)

        valeurini = Trim(Str(ListeFS.Columns(4).Width))
        res = WritePrivateProfileString("signfse", "col5widthn", valeurini, tcecini)

        valeurini = Trim(Str(ListeFS.Columns(5).Width))
        res = WritePrivateProfileString("signfse", "col6widthn", valeurini, tcecini)

        valeurini = Trim(Str(ListeFS.Columns(6).Width))
        res = WritePrivateProfileString("signfse", "col7widthn", valeurini, tcecini)

        valeurini = Trim(Str(ListeFS.Columns(7).Width))
        res = WritePrivateProfileString("signfse", "col8widthn", valeurini, tcecini)

        pdt_premiereinitok = False

        tla_premiereinitok = False

        ' The purge check runs only while purgeafaire reads 0 or is absent. Once either test below
        ' writes "1", later closes skip the check entirely.
        nombre = GetPrivateProfileint("purge", "purgeafaire", 0, tcecini)
        If nombre = 0 Then
            'Vérif si purge nécessaire
            Dim rsPurge As Recordset
            Dim st As String
            Dim tic As Date
            Dim reponse As Integer
            Dim nbpurge As Object
            Dim dureepurge As Long

            ' tic is taken before the count query, so dureepurge measures that query in whole
            ' seconds.
            tic = Now

            st = "select count(*) as nomb from stockage_DES"

            rsPurge = bdd.OpenRecordset(st, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

            ' An empty result skips the row-count test, but the duration test below still runs.
            If Not (rsPurge.EOF And rsPurge.BOF) Then
                nbpurge = rsPurge.Fields("nomb").Value

                ' Example: 25000 rows in stockage_DES against the default limit of 20000 sets the
                ' flag, even if the query took only 3 seconds.
                nombre = GetPrivateProfileint("purge", "nombresel", 20000, tcecini)
                If nbpurge > nombre Then
                    Log("Nombre de selection max dépassée ... proposition de purge")
                    reponse = WritePrivateProfileString("purge", "purgeafaire", "1", tcecini)
                End If
            End If

            dureepurge = DateDiff(DateInterval.Second, tic, Now)

            ' Independent of the row count: a count query slower than dureesel seconds, 20 by
            ' default, also flags a purge.
            nombre = GetPrivateProfileint("purge", "dureesel", 20, tcecini)
            If dureepurge > nombre Then
                Log("Durée de selection max dépassée ... proposition de purge")
                reponse = WritePrivateProfileString("purge", "purgeafaire", "1", tcecini)
            End If

            rsPurge.Close()
            rsPurge = Nothing
        End If

        ' rsfse is shared with LoadFS, which reopens it on each refresh, so this releases the last
        ' list loaded.
        If Not (rsfse Is Nothing) Then
            rsfse.Close()
            rsfse = Nothing
        End If

        Call fermer_gestion_fse()
    End Sub
	
	''' <summary>
	''' Because of On Error Resume Next, a failing step is skipped and the remaining columns are
	''' still set up. The eight columns are rebuilt in a fixed order, and LoadFS writes cells by
	''' index 0 to 7, so that order must not change.
	''' </summary>
	Sub InitGrid()
		On Error Resume Next
		Dim valeurini As String
		
		ListeFS.Columns.Clear()
		
		ListeFS.Columns.Add("Colums0", "Facture")
		ListeFS.Columns.Add("Colums1", "Lot")
		ListeFS.Columns.Add("Colums2", "Praticien")
		ListeFS.Columns.Add("Colums3", "Patient")
		ListeFS.Columns.Add("Colums4", "N° sécu")
		ListeFS.Columns.Add("Colums5", "Date FS")
        ListeFS.Columns.Add("Colums6", "Mode / Etat")
		ListeFS.Columns.Add("Colums7", "Sél")
		
		' Each width has two levels of lookup: the pixel key colNwidthn if it is present,
		' otherwise the older colNwidth key, or the built-in default, divided by 15. Example: with
		' neither key for column 1, the width is 690 / 15 = 46.
		ListeFS.Columns(0).Width = GetPrivateProfileint("signfse", "col1widthn", CInt(GetPrivateProfileint("signfse", "col1width", 690, tcecini) / 15), tcecini)
		
		ListeFS.Columns(1).Width = GetPrivateProfileint("signfse", "col2widthn", CInt(GetPrivateProfileint("signfse", "col2width", 750, tcecini) / 15), tcecini)
		
		ListeFS.Columns(2).Width = GetPrivateProfileint("signfse", "col3widthn", CInt(GetPrivateProfileint("signfse", "col3width", 1935, tcecini) / 15), tcecini)
		
		ListeFS.Columns(3).Width = GetPrivateProfileint("signfse", "col4widthn", CInt(GetPrivateProfileint("signfse", "col4width", 1800, tcecini) / 15), tcecini)
		
		ListeFS.Columns(4).Width = GetPrivateProfileint("signfse", "col5widthn", CInt(GetPrivateProfileint("signfse", "col5width", 1335, tcecini) / 15), tcecini)
		
		ListeFS.Columns(5).Width = GetPrivateProfileint("signfse", "col6widthn", CInt(GetPrivateProfileint("signfse", "col6width", 750, tcecini) / 15), tcecini)
		
		ListeFS.Columns(6).Width = GetPrivateProfileint("signfse", "col7widthn", CInt(GetPrivateProfileint("signfse", "col7width", 1845, tcecini) / 15), tcecini)
		
		ListeFS.Columns(7).Width = GetPrivateProfileint("signfse", "col8widthn", CInt(GetPrivateProfileint("signfse", "col8width", 690, tcecini) / 15), tcecini)
		
		' The format only affects cells holding dates; LoadFS puts an empty string here for a null
		' date.
		ListeFS.Columns(5).DefaultCellStyle.Format = "dd/MM/yyyy"
		
	End Sub
	
    ''' <summary>
    ''' Rebuilds the invoice rows from the filter controls, one grid row per record in rsfse,
    ''' composing the number, lot, practitioner, patient and a mode/state label.
    ''' </summary>
    Sub LoadFS()
        Dim row As Integer

        Dim stm As String = ""

        Dim entetefse As String = ""

        Dim modefse As String = ""

        Dim stateFSE As String = ""

        Dim typesFse As String = ""

        Dim typeFacture As String = ""

        ' Rows are cleared first, so the counter row always equals the index of the row just
        ' added.
        ListeFS.Rows.Clear()

        If ListeFS.ColumnCount = 0 Then Exit Sub

        ' Any tab whose text contains "TLA", in any case, switches column 1 to the TLA serial
        ' number and also sets p.fse_Tla below.
        If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) Then
            ListeFS.Columns(1).HeaderText = "No série TLA"
            Label6.Text = "N° TLA : "
        Else
            ListeFS.Columns(1).HeaderText = "N° lot : "
            Label6.Text = "N° lot : "
        End If

        Dim p As New optionsSelectionFseStr

        p.numFse = cNoFSE.Text
        p.numLot = cNoLot.Text
        p.numSecSoc = cNoSS.Text
        p.nomPatient = cPatient.Text
        p.dateFse = cDateFSE.Text
        ' Index 0 of the combo is "(Tous)", so subtracting 1 maps the n-th practitioner to n-1 and
        ' "(Tous)" to -1.
        p.pour_praticien = getIdentPraticien(comboPrat.SelectedIndex - 1)
        p.modeRechercheLot = ModeRechercheLot
        p.selectionToutesFse = Ckfs1.Checked
        p.selectionSecuriseOuSsVitale = CkFS2.Checked
        p.selectionNonSecuriseOuDegrades = CkFS3.Checked
        p.selectionDesynchronisees = CkFS4.Checked
        p.selectionNonSignees = ckFS5.Checked
        p.selectionSignees = Ckfs6.Checked
        p.selectionTransEnCours = CkFS7.Checked
        p.selectionTraitees = CkFS8.Checked
        p.selectionRefusees = CkFS9.Checked

        If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) Then p.fse_Tla = True

        ' The previous recordset is closed before the new query result replaces it.
        If Not (rsfse Is Nothing) Then
            rsfse.Close()
        End If

        rsfse = getFeuillesDeSoins(p)

        row = 0

        Do While Not rsfse.EOF
            ListeFS.Rows.Add()

            ' The mode letter is appended to the invoice and lot numbers; "T" and "D" also add a
            ' label after the patient name.
            modefse = getModeFse(rsfse)

            'Libellé du mode FSE
            Select Case modefse
                Case "T"
                    entetefse = " (Test)"
                Case "D"
                    entetefse = " (Démo)"
                Case Else
                    entetefse = ""
            End Select

            ' A null invoice type counts as zero and therefore shows as FSE.
            Select Case NullDonneZero(rsfse.Fields("SDES_TYPE_FACTURE"))
                Case "2"
                    typeFacture = "DRE"
                Case "3"
                    typeFacture = "FAC"
                Case Else
                    typeFacture = "FSE"
            End Select

            ' Example: code 123, mode "T" and type "3" give "123T/FAC", followed by whatever
            ' getCodeAssocieFse returns.
            ListeFS.Rows(row).Cells(0).Value = rsfse.Fields("SDES_CODE").Value & modefse & "/" & typeFacture & getCodeAssocieFse(rsfse)

            If InStr(1, Tabstrip1.SelectedTab.Text, "TLA", CompareMethod.Text) = 0 Then
                ' A lot of 0 or null leaves the cell empty. Otherwise the part after the slash
                ' comes from ENV_ARL_NO_LOT when it is positive, else from ENV_ARL_NO_LOT_DRE.
                ' Example: lot 45, empty mode, ENV_ARL_NO_LOT 7 gives "45/7".
                If NullDonneZero(rsfse.Fields("SDES_NO_LOT")) <> 0 Then
                    If NullDonneZero(rsfse.Fields("ENV_ARL_NO_LOT")) > 0 Then
                        ListeFS.Rows(row).Cells(1).Value = NullDonneZero(rsfse.Fields("SDES_NO_LOT")) & modefse & "/" & NullDonneVide(rsfse.Fields("ENV_ARL_NO_LOT"))
                    Else
                        ListeFS.Rows(row).Cells(1).Value = NullDonneZero(rsfse.Fields("SDES_NO_LOT")) & modefse & "/" & NullDonneVide(rsfse.Fields("ENV_ARL_NO_LOT_DRE"))
                    End If
                Else
                    ListeFS.Rows(row).Cells(1).Value = ""
                End If
            Else
                ListeFS.Rows(row).Cells(1).Value = videsinull(rsfse.Fields("SDES_NO_SERIE_TLA"))
            End If
					
            ListeFS.Rows(row).Cells(2).Value = rsfse.Fields("nomps").Value & " (" & rsfse.Fields("sdes_no_emetteur").Value & ")"

            ListeFS.Rows(row).Cells(3).Value = Trim(videsinull(rsfse.Fields("SDES_NOMPATIENT"))) & " " & Trim(videsinull(rsfse.Fields("SDES_PRENOMPATIENT"))) & entetefse

            ListeFS.Rows(row).Cells(4).Value = NullDonneVide(rsfse.Fields("SDES_NOSECU"))

            If IsDBNull(rsfse.Fields("SDES_DATFSE").Value) Then
                ListeFS.Rows(row).Cells(5).Value = ""
            Else
                ListeFS.Rows(row).Cells(5).Value = rsfse.Fields("SDES_DATFSE").Value
            End If

            ' The state text is reset to black (OLE colour 0) on every row.
            ListeFS.Rows(row).Cells(6).Style.ForeColor = System.Drawing.ColorTranslator.FromOle(&H0S)

            ' An unrecognised type letter shows as "?". The "TLA" label selects the TLA state
            ' branch below.
            typesFse = String.Empty

            'Type FSE
            Select Case rsfse.Fields("SDES_TYPE_FSE").Value
                Case "I"
                    typesFse = "Non Séc."
                Case "S"
                    typesFse = "Sans Vitale"
                Case "T"
                    typesFse = "TLA"
                Case "E"
                    typesFse = "Sécurisé"
                Case "D"
                    typesFse = "Désync."
                Case "G"
                    typesFse = "Dégradé"
                Case Else
                    typesFse = "?"
            End Select


            ' A cancelled TLA wins over any state. State 0 splits on zero loads versus some; state
            ' 1 splits on exactly one load versus more. Example: state 1 with 2 loads shows "TLA /
            ' Rechargée"; any other state shows "To do".
            If typesFse = "TLA" Then
                If rsfse.Fields("SDES_ANNULEE").Value Then
                    ListeFS.Rows(row).Cells(6).Value = "TLA / Annulée"
                Else
                    Select Case NullDonneZero(rsfse.Fields("SDES_ETAT_TLA"))
                        Case 0S
                            If NullDonneZero(rsfse.Fields("SDES_NB_CHARG_TLA")) = 0 Then
                                ListeFS.Rows(row).Cells(6).Value = "TLA / A Charger"
                            Else
                                ListeFS.Rows(row).Cells(6).Value = "TLA / A Recharger"
                            End If
                        Case 1S
                            If NullDonneZero(rsfse.Fields("SDES_NB_CHARG_TLA")) = 1 Then
                                ListeFS.Rows(row).Cells(6).Value = "TLA / Chargée"
                            Else
                                ListeFS.Rows(row).Cells(6).Value = "TLA / Rechargée"
                            End If
                        Case Else
                            ListeFS.Rows(row).Cells(6).Value = "TLA / To do"
                    End Select
                End If
            Else
                'Etat FSE
                If rsfse.Fields("SDES_ANNULEE").Value Then
                    ' Cancelled invoices show manual handling first: already handled manually wins
                    ' over still to handle manually, which wins over a plain cancellation.
                    If rsfse.Fields("SDES_TRAITEMAN").Value Then
                        ListeFS.Rows(row).Cells(6).Value = typesFse & " / Traitée manuellement"
                    ElseIf rsfse.Fields("SDES_ATRAITERMAN").Value Then
                        ListeFS.Rows(row).Cells(6).Value = typesFse & " / A traiter manuellement"
                    Else
                        ListeFS.Rows(row).Cells(6).Value = typesFse & " / Annulée"
                    End If
                Else
                    ' The flags are tested from the most advanced step down and the first true one
                    ' wins, so an invoice that is both signed and transmitted shows "Trans. en
                    ' cours". An acknowledgement splits into accepted or refused.
                    If rsfse.Fields("SDES_ARL").Value Then
                        If rsfse.Fields("SDES_ACCEPTEE").Value Then
                            ListeFS.Rows(row).Cells(6).Value = typesFse & " / Transmise"
                        Else
                            ListeFS.Rows(row).Cells(6).Value = typesFse & " / Refusée"
                        End If
                    ElseIf rsfse.Fields("SDES_TRANSMISE").Value Then
                        ListeFS.Rows(row).Cells(6).Value = typesFse & " / Trans. en cours"
                    ElseIf rsfse.Fields("SDES_TRANS_DEMANDEE").Value Then
                        ListeFS.Rows(row).Cells(6).Value = typesFse & " / Trans. demandée"
                    ElseIf rsfse.Fields("SDES_FSE_SIGNEE").Value Then
                        ' A signed invoice of type "D" shows as pre-signed rather than signed.
                        If rsfse.Fields("SDES_TYPE_FSE").Value = "D" Then
                            ListeFS.Rows(row).Cells(6).Value = typesFse & " / Pré-signée"
                        Else
                            ' "Non Payée" appears only under TELTAREX, and only for an invoice not
                            ' valid for transmission.
                            If Not interface_librairie.fseValidePourTransmission(rsfse.Fields("SDES_CODE").Value) And nomApplication = "TELTAREX" Then
                                ListeFS.Rows(row).Cells(6).Value = typesFse & " / Non Payée"
                            Else
                                ListeFS.Rows(row).Cells(6).Value = typesFse & " / Signée"
                            End If
                        End If
                    Else
                        ListeFS.Rows(row).Cells(6).Value = typesFse & " / Non signée"
                    End If
                End If
            End If

            ' The counter advances together with the recordset so that the next Rows.Add lines up
            ' with the next record.
            row = row + 1

            rsfse.MoveNext()
        Loop

        ' Errors are ignored for the title. RecordCount is read after the loop has reached EOF, so
        ' it counts every record visited.
        On Error Resume Next
        Me.Text = "Préparation des factures [" & rsfse.RecordCount & " facture(s)] - " & Now.ToString("dd MMMM yyyy")

    End Sub

    ''' <summary>
    ''' Fills the practitioner combo after a fixed "(Tous)" entry, preselects a practitioner, leaves
    ''' rsPraticien rewound for other code, then starts Timer1.
    ''' </summary>
    Sub LoadPraticien()
        Dim stm As String
        Dim nbprat As Short
        Dim nbprat2 As Short

        comboPrat.Items.Clear()
        comboPrat.Items.Add("(Tous)")
        comboPrat.SelectedIndex = 0

        nbprat = 0
        nbprat2 = 0

        stm = "SELECT nomps, prenomps, idps, noidentnat, noidentfac, cleidentfac "
        stm = stm & " From praticien ORDER BY nomps, prenomps;"

        rsPraticien = bdd.OpenRecordset(stm, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

        Do While Not rsPraticien.EOF
            comboPrat.Items.Add(rsPraticien.Fields("nomps").Value & " " & rsPraticien.Fields("prenomps").Value & " (" & rsPraticien.Fields("noidentfac").Value & ")")

            ' nbprat2 is incremented after each add, so it equals that practitioner's index in the
            ' combo, with "(Tous)" at 0.
            nbprat2 = nbprat2 + 1
					
            ' A non-zero lDefaultPrat takes precedence over identtableprat. If several rows match,
            ' the last one stays selected; if none match, "(Tous)" stays selected.
            If lDefaultPrat <> 0 Then
                'Sélection du praticien concerné par les FSE en cours de signature
                If rsPraticien.Fields("idps").Value = lDefaultPrat Then
							
                    comboPrat.SelectedIndex = nbprat2
						
                End If
            Else
                'Modification ajout test sur la variable identtableprat qui contient l'identifiant du praticien à sélectionner
                If rsPraticien.Fields("idps").Value = identtableprat Then
						
                    comboPrat.SelectedIndex = nbprat2
						
                End If
            End If
					
            rsPraticien.MoveNext()
        Loop

        ' The rewind is guarded because an empty recordset has no first record to move to.
        If Not (rsPraticien.BOF And rsPraticien.EOF) Then rsPraticien.MoveFirst()

        ' bSelectChange is reset only after the combo's selection has been set, just before the
        ' timer is enabled.
        bSelectChange = 0

        Timer1.Enabled = True

    End Sub
End Class
End Namespace
