' Part of the biology results form: it turns a saved record's composition string into the BioTab
' list of slot entries, fills the record selector for the current patient, and places or clears
' variables in screen slots on label clicks. BioTab is the shared state: decomp, addVariable and
' libelle_MouseUp write it, maj_var and maj_masque_champ/maj_masque push it to the screen, and
' duplic_Click and maj_bouton read it. n_data holds the selected record number; factivate and
' duplic_Click park it at -2 or -1 while the selector is rebuilt, then set it from the chosen
' item. Slots are laid out 33 to a page.
Option Compare Text
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports DMPLibrary
Imports Teleservices
Imports Teleservices.BaseUtil
Imports Teleservices.ImprimanteUtil
Imports Teleservices.CommunBiologie
Imports Teleservices.CDA.CDAConstante
Imports Teleservices.CDAReader
Imports Teleservices.CommunVariablesTrans
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmbio
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds BioTab from the current bio record when s is "composition"; any other value goes to
    ''' gestion_arret with this method's name.
    ''' </summary>
    Public Sub decomp(ByRef s As String)
        Dim i As Short
        Dim j As Short
        Dim z As String

        Dim nb_line As Short
        Dim k As Short
        Dim o As Short
        Dim pge As Short
        Dim index_var As Integer

        Dim commentaire As String
        Dim unVarBio As CDAReader.var_biologie
        Dim unVal As CDAReader.uneUniteVariable

        Select Case s

            Case "composition"
                commentaire = bio.Fields("composition").Value

                num_page = 0
                nb_page_util = 0

                BioTab.Clear()
                j = 0
                ' The composition string starts with the entry count; each loop pass then pulls
                ' the next entry z from it.
                nb_line = StringUtil.ExtrNum(commentaire, j)
                For i = 1 To nb_line
                    'variable valeur
                    j = 0
                    z = StringUtil.Extr(commentaire, j)


                    Dim VarBio As New type_biologie
                    VarBio.Initialize()

                    Dim valeurVariable As New uneUniteVariable
                    VarBio.variable.uniteVariable.Add(valeurVariable)
                    'calcul du numéro de page de l'enregistrement courant
                    o = Val(Mid(z, 1, 2))
                    ' Page of slot o is o/33 truncated: slot 40 gives Int(1.21) = 1, and
                    ' nb_page_util keeps the highest page seen.
                    pge = Int(o / 33)
                    If nb_page_util < pge Then nb_page_util = pge

                    ' k shifts every later field by 3 when a local code is present, because a
                    ' local code uses 7 characters instead of 4.
                    k = 0
                    'vérification présence de données perso
                    If Mid(z, 8, 1) = "-" Then 'variable locale
                        ' Local entry, e.g. "05ABCD-12" + rest: code is characters 3-9, IdExType
                        ' is fixed at 1, and couleur, iIndex and the value start at 10, 11 and 13.
                        VarBio.IdExType = 1
                        VarBio.variable.codeVariable = Mid(z, 3, 7)
                        VarBio.num_var_ext = calcul_num_var_ext(6, VarBio.variable.codeVariable.Replace("-", ""))
                        k = k + 3
                    Else
                        ' Standard entry, e.g. "0501231" + "07" + "12,5": slot 5, IdExType 123,
                        ' couleur "1", iIndex 7, value "12,5".
                        VarBio.IdExType = Val(Mid(z, 3, 4))
                        VarBio.variable.codeVariable = ""
                        VarBio.num_var_ext = calcul_num_var_ext(4, VarBio.IdExType)
                    End If

                    maj_var(VarBio, o)

                    'le code de la variable dans la base est traitée pour avoir la numérotation
                    'de l'index du tableau qui la contiendra
                    VarBio.couleur = Mid(z, 7 + k, 1)
                    VarBio.iIndex = Val(Mid(z, 8 + k, 2))

                    ' Values of form 2 go through VerifSepDeci before being stored; other forms
                    ' keep the raw text.
                    If VarBio.variable.uniteVariable.Item(VarBio.indexParcoursLie).numForme = 2 Then
                        VarBio.variable.uniteVariable.Item(VarBio.indexParcoursLie).valeurVariable = StringUtil.VerifSepDeci(Mid(z, 10 + k))
                    Else
                        VarBio.variable.uniteVariable.Item(VarBio.indexParcoursLie).valeurVariable = Mid(z, 10 + k)
                    End If
                    VarBio.Etat = "R"
                    BioTab.Add(VarBio)

                Next
                'affichage le contenu du masque
                maj_masque()

            Case Else
                gestion_arret(Me.ActiveForm.Name, "decomp", s)
        End Select
    End Sub

    ''' <summary>
    ''' Saves the current record, then reuses its variable layout with empty values and no sampling
    ''' date as a new record, and selects that new record in cnom.
    ''' </summary>
    Public Sub duplic_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles duplic.Click
        Dim index As Short
        Dim res_n_data As Integer
        Dim cnom_new_index As Integer

        If Not duplic.Enabled Then Exit Sub

        enregistre_Click() 'sauvegarde de l'enregistrement courant
        date_preleve.Text = "" 'efface la date de prélèvement
        ' Keeps each slot's variable but empties its value, so the copy carries the layout only.
        For index = 0 To BioTab.Count - 1 'purge des valeurs de variable
            BioTab(index).variable.uniteVariable.Item(BioTab(index).indexParcoursLie).valeurVariable = ""
            BioTab(index).Etat = "R"
        Next index

        n_data = 1 'pos sur le nouvel enregistrement (le num_data doit être 1)
        maj_enr()
        commun_maj_combo_cnom(Me, Nothing)
        ' After maj_enr, n_data holds the number of the record just written; it is captured before
        ' n_data is parked at -1 for the reselection.
        res_n_data = n_data 'recuperer l'index de la nouvelle version dans la base
        n_data = -1

        ' If the new record is not found in cnom, n_data falls back to 0.
        cnom_new_index = SelItemNew(res_n_data, cnom, 0)
        If cnom_new_index > -1 Then n_data = VB6.GetItemData(cnom, cnom_new_index) Else n_data = 0

    End Sub

    Public Sub config_impri()
        Dim Printer As New PowerPacks.Printing.Compatibility.VB6.Printer

        ' frmconfig works on ImprimanteConfig, so the settings are copied there first and copied
        ' back once the form returns.
        ImprimanteConfig = Imprimante
        AffichageFrm(frmconfig, Nothing, False)
        Imprimante = ImprimanteConfig
        InitPrinter(Printer, Imprimante)

    End Sub

    ''' <summary>
    ''' Runs when the form is activated: fills the MDI client area, reloads the selector and picks
    ''' the record and mode from tampon(0)/tampon(1).
    ''' </summary>
    Public Sub factivate()
        Dim n_data_courant As Integer

        Top = 0
        Left = 0
        Width = Parent.ClientRectangle.Width
        Height = Parent.ClientRectangle.Height

        DebutFormActivate(Me)

        FlgMajEnr = False
        ' Opens bio_base into bio_var, which addVariable reads variable definitions from.
        OuvertureTable(db_com, bio_var, "bio_base", 4, False, "")
        n_data_courant = n_data
        ' n_data is held at -2 while init_combo refills cnom and at -1 until a record is selected.
        n_data = -2

        ' On a new session an empty request is treated as "init", so the form opens on the blank
        ' entry.
        If mem_session <> session Then
            mem_session = session
            If tampon(0) = "" Then tampon(0) = "init"
        End If



        init_combo()
        n_data = -1

        protection.Enabled = True
        '311211 PB génération AN tampon(0) ="" hors analyse certainement d'un clic précédent lors dun débor des actions ici 
        Select Case tampon(0)
            Case ""
                ModeForm = IdModeFormInit
            Case "init"
                ' Record 1 is the blank " " entry that init_combo puts at the top of cnom.
                n_data_courant = 1
                num_page = 0
                ModeForm = IdModeFormInit
            Case "modif"
                n_data_courant = CInt(tampon(1))
                num_page = 0
                ModeForm = IdModeFormModif
            Case "edit"
                n_data_courant = CInt(tampon(1))
                num_page = 0
                ModeForm = IdModeFormEdit
            Case "direct"
                n_data_courant = CInt(tampon(1))
                num_page = 0
                ModeForm = IdModeFormEdit

            Case Else


        End Select

        NumFrmRetour = FrmMdi.maj_frm(Me, -1, FrmMdi.menu_document_bio.Enabled, True)
        ' "direct" displays the requested record at once with maj_ecran instead of going through
        ' the selector; NumFrmRetour 98 is used only on this path.
        If tampon(0) = "direct" Then
            n_data = n_data_courant
            NumFrmRetour = 98
            maj_ecran()

        Else
            ' Selecting the item in cnom sets n_data from its item data, or 0 when n_data_courant
            ' is not in the list.
            n_data = -1 'on force a rafraichir le cnom
            Dim cnom_new_index As Integer
            cnom_new_index = SelItemNew(n_data_courant, cnom, 0)
            If cnom_new_index > -1 Then n_data = VB6.GetItemData(cnom, cnom_new_index) Else n_data = 0
        End If

        FinFormActivate(Me, True)
        Me.BringToFront()


        cnom.Focus()

    End Sub

    Public Sub _Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        FinFormDeactivate(Me, FrmMdi.menu_document_bio.Enabled)
    End Sub
    Private Sub frmbio_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        gestion_clavier(KeyCode, Me)

    End Sub

    Public Sub frmbio_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Short
        Dim j As Integer


        Dim fg_trouve As Boolean

        ' Every unite button is drawn flat, without border and disabled.
        DebutFormLoad(Me, False)
        InitImprimante(Imprimante, Me.Name)
        BioTab = New List(Of type_biologie)

        For j = 0 To unite.Count() - 1
            unite(j).FlatStyle = Windows.Forms.FlatStyle.Flat
            unite(j).FlatAppearance.BorderSize = 0
            unite(j).Enabled = False
        Next

        mem_session = 0
        ModeForm = IdModeFormNonDefini
        n_data = 0

        ' Label controls are found by walking containers whose name starts with "tout" down to
        ' their "x_resultats" child.
        For Each objcontrol As Control In Me.Controls
            If Mid(objcontrol.Name, 1, 4) = "tout" Then
                For Each co As Control In objcontrol.Controls
                    If co.Name = "x_resultats" Then
                        For Each c As Control In co.Controls
                            If Mid(c.Name, 1, 9) = "_libelle_" Then
                                ' The slot number follows the "_libelle_" prefix: "_libelle_12"
                                ' gives Mid from 10 over 3 characters, i.e. 12.
                                i = CShort(Mid(c.Name, 10, Len(c.Name) - 8))
                                libelle(i) = c
                                AddHandler c.Click, AddressOf libelle_Click
                                AddHandler c.MouseUp, AddressOf libelle_MouseUp
                            ElseIf Mid(c.Name, 1, 7) = "_unite_" Then
                                AddHandler c.MouseUp, AddressOf _unite_Click
                            End If
                        Next
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the variable with record number data into screen slot index; a variable of form 1 is a
    ''' group whose param1 lists a count then member ids, which go into the following slots, one
    ''' level of nested groups included.
    ''' </summary>
    Public Sub addVariable(ByVal data As Integer, ByVal index As Integer)
        Dim ind As Short
        Dim i As Short
        Dim ind2 As Short
        Dim idx As Short
        Dim idx2 As Short
        Dim ret As Boolean
        Dim param As String
        Dim idx3 As Short
        Dim param2 As String
        Dim ind3 As Short

        ind = calcul_index(index)
        ret = False
        ' BioTab grows with blank entries until the target slot exists; ret records that growth
        ' and is passed to the first maj_masque_champ call.
        While ind >= BioTab.Count
            Dim varBio As New type_biologie
            varBio.Initialize()
            Dim vals As New uneUniteVariable
            varBio.variable.uniteVariable.Add(vals)
            BioTab.Add(varBio)
            ret = True
        End While
        ' Loads the definition of data into bio_var; its num_forme, param1 and num drive the rest.
        SelEnrTb(data, bio_var, IdErreurSelEnrTbMessageEtEnr0, "")
        If bio_var.Fields("num_forme").Value = 1 Then
            param = bio_var.Fields("param1").Value
            i = 0
            idx = StringUtil.ExtrNum(param, i)
            BioTab(ind).IdExType = bio_var.Fields("num").Value
            BioTab(ind).num_var_ext = calcul_num_var_ext(4, BioTab(ind).IdExType)
            BioTab(ind).couleur = "0"
            BioTab(ind).variable.uniteVariable.Item(BioTab(ind).indexParcoursLie).valeurVariable = ""
            maj_var(BioTab(ind), ind)
            maj_masque_champ(index, ret)
            ind2 = 1
            ' Walks the group members; idx is the last relative slot to fill and grows when a
            ' nested group adds its own members.
            While ind2 <= idx
                i = index + ind2
                ind = calcul_index(i)
                While ind >= BioTab.Count
                    Dim varBio As New type_biologie
                    varBio.Initialize()
                    Dim vals As New uneUniteVariable
                    varBio.variable.uniteVariable.Add(vals)
                    BioTab.Add(varBio)
                    ret = True
                End While
                i = 0
                BioTab(ind).IdExType = StringUtil.ExtrNum(param, i)
                BioTab(ind).num_var_ext = calcul_num_var_ext(4, BioTab(ind).IdExType)

                SelEnrTb(BioTab(ind).IdExType, bio_var, IdErreurSelEnrTbMessageEtEnr0, "")
                If bio_var.Fields("num_forme").Value = 1 Then
                    param2 = bio_var.Fields("param1").Value
                    i = 0
                    idx2 = StringUtil.ExtrNum(param2, i)
                    i = index + ind2 + 1
                    idx3 = calcul_index(i)
                    i = index + ind2 + idx2
                    ' A nested group needs its member slots free: if any of them already holds a
                    ' variable with IdExType above 1, the method beeps and stops, leaving earlier
                    ' slots already filled.
                    For ind3 = idx3 To calcul_index(i)
                        If ind3 > BioTab.Count - 1 Then Exit For
                        If BioTab(ind3).IdExType > 1 Then
                            sp_beep()
                            Exit Sub
                        End If
                    Next

                    i = index + ind2
                    ind = calcul_index(i)
                    BioTab(ind).IdExType = bio_var.Fields("num").Value
                    BioTab(ind).num_var_ext = calcul_num_var_ext(4, BioTab(ind).IdExType)
                    BioTab(ind).couleur = "0"
                    BioTab(ind).variable.uniteVariable.Item(BioTab(ind).indexParcoursLie).valeurVariable = ""
                    maj_var(BioTab(ind), ind)
                    maj_masque_champ(index + ind2, False)
                    For ind3 = 1 To idx2
                        i = index + ind2 + ind3
                        ind = calcul_index(i)
                        If ind > BioTab.Count - 1 Then Exit For
                        i = 0
                        BioTab(ind).IdExType = StringUtil.ExtrNum(param2, i)
                        BioTab(ind).num_var_ext = calcul_num_var_ext(4, BioTab(ind).IdExType)
                        BioTab(ind).couleur = "0"
                        BioTab(ind).variable.uniteVariable.Item(BioTab(ind).indexParcoursLie).valeurVariable = ""
                        maj_var(BioTab(ind), ind)
                        ' Members at slot 33 or beyond are stored in BioTab but not drawn.
                        If index + ind2 + ind3 < 33 Then
                            maj_masque_champ(index + ind2 + ind3, False)
                        End If
                    Next
                    ' Example: group at slot 5 with 3 members, member 2 a group of 2: slots 6, 7,
                    ' 8, 9 are filled, ind2 becomes 4 and idx 5, so after the +1 below the third
                    ' outer member lands in slot 10.
                    ind2 = ind2 + idx2
                    idx = idx + idx2
                Else
                    BioTab(ind).couleur = "0"
                    BioTab(ind).variable.uniteVariable.Item(BioTab(ind).indexParcoursLie).valeurVariable = ""
                    maj_var(BioTab(ind), ind)
                    If index + ind2 < 33 Then
                        maj_masque_champ(index + ind2, False)
                    End If
                End If
                ind2 = ind2 + 1
            End While
        Else
            ' A single variable fills only its own slot; index is passed on unchanged to
            ' maj_masque_champ.
            i = index
            ind = calcul_index(i)
            index = i
            BioTab(ind).IdExType = bio_var.Fields("num").Value
            BioTab(ind).num_var_ext = calcul_num_var_ext(4, BioTab(ind).IdExType)
            BioTab(ind).couleur = "0"
            BioTab(ind).variable.uniteVariable.Item(BioTab(ind).indexParcoursLie).valeurVariable = ""
            maj_var(BioTab(ind), ind)
            maj_masque_champ(index, False)
        End If
    End Sub
    Private Sub libelleClick(Index As Integer)
        If Not enregistre.Enabled Then
            message_bio()
        Else
            ' With a variable chosen in cvariable it is placed at once; otherwise cvariableLoc is
            ' shown over the clicked label and the slot is remembered in indexCVariableLoc.
            If (cvariable.SelectedIndex > -1) Then
                addVariable(VB6.GetItemData(cvariable, cvariable.SelectedIndex), Index)
            Else
                Me.indexCVariableLoc = Index
                cvariableLoc.Visible = True
                Dim r As Rectangle = libelle(Index).Bounds
                cvariableLoc.SetBounds(r.X, r.Y, r.Width, r.Height)
            End If
            ' The selection is reset so each placement needs a fresh choice.
            cvariable.SelectedIndex = -1
        End If
    End Sub
    Private Sub libelle_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim nom As String = Sender.name
        Dim tab() As String = nom.Split("_")
        ' The slot number is the last "_"-separated part of the control name.
        Dim Index As Short = CShort(tab(tab.Length - 1))
        libelleClick(Index)
    End Sub

    Private Sub libelle_MouseUp(ByVal Sender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' MouseButtons.Right is &H200000, so this division gives 2, the VB6 right-button value
        ' compared below.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim x As Single = _PixelsToTwipsX(eventArgs.X)
        Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
        Dim s As String = Sender.name
        Dim tab() As String = s.Split("_")
        Dim index As Short
        Dim bioindex As Short

        index = CShort(tab(tab.Length - 1))


        ' Nothing to clear when no slots exist yet.
        If BioTab.Count() = 0 Then Exit Sub
        If Not enregistre.Enabled And Button = VB6.MouseButtonConstants.RightButton Then
            message_bio()
        Else
            ' A right-click with no variable chosen empties the slot by setting IdExType and
            ' num_var_ext to 0.
            If Button = VB6.MouseButtonConstants.RightButton And cvariable.SelectedIndex = -1 Then
                bioindex = calcul_index(index)
                BioTab(bioindex).IdExType = 0
                BioTab(bioindex).num_var_ext = 0
                maj_var(BioTab(bioindex), bioindex)
                maj_masque_champ(index, False)
            End If
        End If
    End Sub
    Private Sub maj_bouton()
        ' Skipped while flg_maj_ecran is set.
        If flg_maj_ecran Then Exit Sub

        CommunMajBoutonsFrm(Me) 'Mod ZOO2 08012015

        ' A record cannot be saved without a sampling date.
        If date_preleve.Text = "" Then enregistre.Enabled = False
        imprime.Enabled = enregistre.Enabled

        ' The curve button needs id_courbe to be inside BioTab and its slot to carry a variable
        ' with num_var_ext above 0.
        If id_courbe < BioTab.Count() Then
            If BioTab(id_courbe).num_var_ext > 0 Then
                courbe.Enabled = True
            Else
                courbe.Enabled = False
            End If
        Else
            courbe.Enabled = False
        End If

        ' Duplicating needs a saved record (n_data above the blank entry 1) and is off in edit
        ' mode.
        If n_data > 1 And ModeForm <> IdModeFormEdit Then
            duplic.Enabled = True
        Else
            duplic.Enabled = False
        End If


        ' The comment box and date follow the protection checkbox's read-only state.
        bio_com.ReadOnly() = protection.value
        date_preleve.ReadOnly() = protection.value
        imprime.Enabled = False 'Impression Document à l'intérieur


    End Sub

    ''' <summary>
    ''' Fills cnom with this patient's records in two passes over the num_patient-date_preleve
    ''' index, seeking the first entry at or after the patient number.
    ''' </summary>
    Private Sub init_combo()
        cnom.Items.Clear()
        IndexEnr(bio, "num_patient-date_preleve")

        SeekEnr(bio, ">=", patient.NumPatient, "", Nothing, Nothing, Nothing)

        While bio.EOF = False And bio.NoMatch = False
            ' Index order groups records by patient, so the first other patient ends the pass.
            If (bio.Fields("num_patient").Value <> patient.NumPatient) Then Exit While
            ' With bpref(30) set, records whose titular doctor differs from the current one are
            ' skipped.
            If bpref(30) And CalculNumMedecinTitulaire(bio.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire Then GoTo fin_enreg
            If Reduc(bio.Fields("date_preleve").Value, 0) <> "" And Reduc(bio.Fields("date_preleve").Value, 0) <> "01/01/1900" Then

                ' Insert at position 0 reverses index order, so with the index ascending on date
                ' the latest sampling comes first.
                cnom.Items.Insert(0, New VB6.ListBoxItem(item_combo(cnom), bio.Fields("num").Value))

            End If
fin_enreg:
            bio.MoveNext()
        End While

        IndexEnr(bio, "num_patient-date_preleve")

        SeekEnr(bio, ">=", patient.NumPatient, "", Nothing, Nothing, Nothing)

        While bio.EOF = False And bio.NoMatch = False

            If (bio.Fields("num_patient").Value <> patient.NumPatient) Then Exit While
            If bpref(30) And CalculNumMedecinTitulaire(bio.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire Then GoTo fin_enreg2
            ' Second pass adds records with no date or the 01/01/1900 placeholder; being inserted
            ' last, they end up above the dated ones.
            If Reduc(bio.Fields("date_preleve").Value, 0) = "" Or Reduc(bio.Fields("date_preleve").Value, 0) = "01/01/1900" Then
                cnom.Items.Insert(0, New VB6.ListBoxItem(item_combo(cnom), bio.Fields("num").Value))

            End If

fin_enreg2:
            bio.MoveNext()
        End While
        ' The blank entry with data 1 goes on top; factivate selects it for a new record.
        cnom.Items.Insert(0, New VB6.ListBoxItem(" ", 1))
    End Sub

End Class
