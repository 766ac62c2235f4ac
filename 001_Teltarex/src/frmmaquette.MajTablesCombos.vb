Option Compare Text

Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmmaquette
    Inherits System.Windows.Forms.Form
    ' Modes de SelEnrTb employés ici.
    Private Const NoIndex As Short = IdErreurSelEnrTbMessageEtEnr0
    Private Const ChampIndex As Short = IdErreurSelEnrTb
    '----------------------------------------------------------------
    'frmMaquette - gestion des modèles de la base patient ------------
    '----------------------------------------------------------------
    '
    '
    'DESCRIPTION
    '-----------
    'Cette feuille est une variante de la feuille de saisie expérience
    'apparaissant sous deux formats : 1 ligne = 2 écrans ou 1 ligne = 1 écran.
    '
    'TABLES UTILISEES EN SAISIE PERMANENTE
    '-------------------------------------
    '- "maquette.bd4" la table de lecture qui est utilisée pour lire
    '  la structure du "modèle patient".
    '
    '- "feuillet.bd4" la table d'écriture qui contient les écrans saisi
    '  par le système. Cette table est scanée pour récuperer les données
    '  qu'elle contient
    '


    'numéro de la ligne de référence
    ' en mode création de maquette : n_data = num dernier enr utile


    ' numéro du feuillet en cours


    'n° de la dernière maquette

    'tableau des types de maquette

    'contenu du champ commentaire dossier

    'n° de la courbe associée à une variable

    ' numéro du premier feuillet de demo à la fin du protocole

    'tables de données

    Public WithEvents cfeuillet As System.Windows.Forms.ComboBox
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents nb_feuillets As System.Windows.Forms.Label
    Public WithEvents label_nb_feuillets As System.Windows.Forms.Label
    Public WithEvents com_dossier As System.Windows.Forms.TextBox

    '------------------------------------------------------------------------
    'FONCTIONS & SUBs
    '------------------------------------------------------------------------


    Public Function item_combo(ByRef c As System.Windows.Forms.ComboBox) As String


        '=== Gérer le texte à afficher dans le combo click (contrôle le mode maquette xor dossier)
        Select Case c.Name

            Case "cnom"

                If flg_creation_maquette Then

                    'en mode MAQUETTE
                    item_combo = CStr(maquette.Fields("nom").Value)

                    ' Templates numbered below num_sep_demo are shown in lower case and followed
                    ' by "    <=> ".
                    If maquette.Fields("num").Value < num_sep_demo Then
                        item_combo = LCase(item_combo) & "    <=> "
                    End If

                    If flg_debug Then item_combo = item_combo & maquette.Fields("num").Value

                Else

                    'en mode DOSSIER
                    item_combo = Dossier.Fields("nom").Value
                    If flg_debug Then item_combo = item_combo & Dossier.Fields("num").Value

                End If

            Case "cfeuillet"

                ' Rang du feuillet : entrée existante => son rang, sinon le suivant.
                Dim rang_feuillet As Integer = cfeuillet.Items.Count + 1
                For idx_feuillet As Integer = 0 To cfeuillet.Items.Count - 1
                    If VB6.GetItemData(cfeuillet, idx_feuillet) = Feuillet.Fields("num").Value Then
                        rang_feuillet = cfeuillet.Items.Count - idx_feuillet
                        Exit For
                    End If
                Next idx_feuillet

                'Ajout du 18/03/1999 - Mettre la date au format européen
                item_combo = VB6.Format(Feuillet.Fields("date").Value, "dd/mm/yy",
                                    Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) &
                             " " +
                             Dossier.Fields("nom").Value +
                             " feuillet: " +
                             VB6.Format(rang_feuillet, "#",
                                    Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)

                If flg_debug Then item_combo = item_combo & Feuillet.Fields("num").Value

            Case Else

                ' An unexpected combo is reported and gets an empty label.
                sp_arret(1, "item_combo")
                item_combo = ""

        End Select

    End Function


    Public Function eff_enr(ByRef n As Integer, Optional ByRef s As System.Object = Nothing) As Boolean
        '....................................................................
        'Objet: Effacer un enr dossier/maquette par son num
        '       Retourne "true" si nombre d'enreg >1
        '....................................................................
        'E/ n: valeur du champ "num"
        '   s: Si donné, permet de préciser
        '         - la nature de la table (dossier/maquette/feuillet)
        '....................................................................
        Dim type_table As String
        Dim tb_clone As DAO.Recordset = Nothing
        Dim ok As Boolean

        'ajouté le 04/09/18.
        If IsNothing(s) Then
            type_table = ""
        Else
            type_table = s
        End If


        ' With no table given, the form mode decides: template in creation mode, otherwise file.
        If type_table = "" Then

            If flg_creation_maquette Then
                type_table = "maquette"
            Else
                type_table = "dossier"
            End If

        End If


        Select Case type_table

            Case "dossier"

                '...Dossiers sélectionnés :

                '....demande de confirmation
                OuvertureTableClone(tb_clone, Dossier)

                ' ok stays False when the record is not found or when ctrl_eff_enr refuses. The
                ' check uses the same table kind as the deletion.
                If SelEnrTb(n, tb_clone, NoIndex) Then ok = ctrl_eff_enr(n, type_table)


                If ok Then

                    'Effacement des feuillets
                    OuvertureTableClone(tb_clone, Feuillet)

                    BaseUtil.IndexEnr(tb_clone, "num_dossier")
                    BaseUtil.SeekEnr(tb_clone, "=", n)

                    ' The seek lands on the first sheet of file n; sheets of one file are
                    ' contiguous in this index, so the loop stops at the first record whose
                    ' num_dossier differs. Sheets are deleted before the file itself.
                    Do While Not (tb_clone.NoMatch Or tb_clone.EOF)

                        'Si enr suiv. est <> dossier
                        If tb_clone.Fields("num_dossier").Value <> n Then Exit Do

                        'Effacement de l'enr sélectionné
                        Call DeleteEnr(tb_clone)

                        tb_clone.MoveNext()

                    Loop

                    'effacmt de l'enr dossier lui-même
                    'Effacement Du Dossier
                    OuvertureTableClone(tb_clone, Dossier)

                    SelEnrTb(n, tb_clone, NoIndex)

                    Call DeleteEnr(tb_clone, n)

                End If

            Case "maquette"

                OuvertureTableClone(tb_clone, maquette)

                If SelEnrTb(n, tb_clone, NoIndex) Then ok = ctrl_eff_enr(n, type_table)

                If ok Then Call DeleteEnr(tb_clone, n)

            Case "feuillet"

                OuvertureTableClone(tb_clone, Feuillet)

                If SelEnrTb(n, tb_clone, NoIndex) Then ok = ctrl_eff_enr(n, type_table)

                If ok Then

                    Call DeleteEnr(tb_clone, n)

                End If


            Case Else

                ' An unknown table kind is reported, and False is returned.
                sp_arret(1, "eff_enr")

        End Select

        Return ok


    End Function


    Public Function ctrl_eff_enr(ByRef n As Integer, Optional ByRef s As System.Object = Nothing) As Boolean
        '....................................................................
        'objet:verifie que l'enregistrement est effacable
        'e / s : Si donné, permet de préciser
        '         - la nature de la table (dossier/maquette/feuillet)
        '....................................................................
        Dim num_dossier As Integer
        Dim type_table As String
        Dim nb_enr_fils As Integer
        Dim tb_clone As DAO.Recordset = Nothing



        'type_table eff_enr 04/09/18 ajouté "pour prendre en compte le formalisme utilisé dans la fct eff_enr
        If IsNothing(s) Then
            If flg_creation_maquette Then
                type_table = "maquette"
            Else
                type_table = "dossier"
            End If
        Else
            ' Unlike eff_enr, an empty string in s is not replaced by the mode default. No case
            ' then matches and the result is False.
            type_table = s
        End If


        Select Case type_table

            Case "feuillet"

                'Un feuillet ne doit pas être effacé si :
                '- feuillet unique pour le dossier
                '- il existe un seul feuillet valide pour le
                '  protocole

                OuvertureTableClone(tb_clone, Feuillet)

                If SelEnrTb(n, tb_clone, ChampIndex) Then

                    ctrl_eff_enr = ctrl_medecin(tb_clone, n, True)

                Else
                    MsgBox("Le feuillet est introuvable")
                End If

                If ctrl_eff_enr Then
                    'recherche le nombre de feuillets dans le dossier associé
                    num_dossier = tb_clone.Fields("num_dossier").Value
                    nb_enr_fils = 0

                    BaseUtil.IndexEnr(tb_clone, "num_dossier")
                    BaseUtil.SeekEnr(tb_clone, "=", num_dossier)

                    With tb_clone

                        Do While Not (.NoMatch Or .EOF)

                            'Compté le nombre d enr correspondant à ce num de patient
                            If .Fields("num_dossier").Value <> num_dossier Then
                                Exit Do
                            Else
                                nb_enr_fils = nb_enr_fils + 1
                            End If
                            .MoveNext()
                        Loop
                    End With



                    ' Numbers 1 and below, the table's "sep_demo" number and the only sheet of a
                    ' file are never deletable. The message below appears only in the last case.
                    If n <= 1 Or n = tb_clone.Properties("sep_demo").Value Or nb_enr_fils <= 1 Then
                        ctrl_eff_enr = False
                    End If

                    If nb_enr_fils = 1 Then
                        MsgBox("Ce feuillet est le seul dans le protocole" & CrLf &
                               "Pour effacer ce feuillet, supprimer le protocole", MsgBoxStyle.Exclamation, "Suppression d'un feuillet")
                    End If

                End If

            Case "dossier"

                OuvertureTableClone(tb_clone, Dossier)

                If SelEnrTb(n, tb_clone, NoIndex) Then ctrl_eff_enr = ctrl_medecin(tb_clone, n, True)

                If ctrl_eff_enr Then

                    ' This relies on cfeuillet listing the sheets of the file being deleted; the
                    ' count comes from the combo, not from the table.
                    If cfeuillet.Items.Count > 1 Then

                        ctrl_eff_enr = False
                        MsgBox("Impossible de supprimer ce protocole" & CrLf &
                               "Vous devez préalablement supprimer tous les feuillets, sauf un", MsgBoxStyle.Exclamation, "Suppression de protocole")

                    ElseIf (n <= 1) Or (n = tb_clone.Properties("sep_demo").Value) Then

                        ctrl_eff_enr = False

                    End If

                End If


            Case "maquette"

                ' No record lookup is done for a template. The limit is the form's num_sep_demo,
                ' not the table property used for files and sheets.
                If (n > 1) And Not (n = num_sep_demo) Then
                    ctrl_eff_enr = True
                Else
                    ctrl_eff_enr = False
                End If

        End Select

    End Function


    Private Sub maj_saisie(Optional ByRef s1 As System.Object = Nothing)
        '................................................................................
        '/bo
        '   Objet : Mettre à jour la saisie de l'écran (composante objets ActiveX).
        'E/ s1 : chaîne contenant le préfix de l'ecran a mettre à jour
        '/be
        '................................................................................
        'révision : 02-02-96
        'révision : 03/05/16 -  p_url
        '...............................................................................
        Dim i As Short
        Dim type_ecran As String
        Dim cur_ptr As System.Windows.Forms.Cursor
        '...............................................................................

        cur_ptr = System.Windows.Forms.Cursor.Current

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'début de la fonction :

        If IsNothing(s1) Then
            type_ecran = ""
        Else
            type_ecran = s1
        End If

        Select Case type_ecran

            Case ""

                'appel récursif
                maj_saisie("dossier")
                maj_saisie("feuillet")

            Case "dossier"
                ' Indexes 0 to 8 are the file fields, and 9 to 35 the sheet fields.
                For i = 0 To 8
                    Call init_saisie(i)
                Next i
                com_dossier.Text = ts_com_dossier

            Case "feuillet"


                For i = 9 To 35

                    Call init_saisie(i)

                Next i

            Case Else

                sp_arret(1, "maj_saisie")

        End Select

        System.Windows.Forms.Cursor.Current = cur_ptr

    End Sub


    Private Sub maj_table(Optional ByRef s1 As System.Object = Nothing)
        '................................................................................
        'objet:Lire les données correspondant aux écrans à afficher.
        '      selon le contexte, lire une maquette ou un dossier/feuillet
        'e/: type écran : chaîne exprimant la forme de l'écran à lire.
        '    si la variable n'est pas renseignée.
        '   TypeEcran = "" :  appel d'un mélange d'écranfor
        '................................................................................
        'révision : 02-02-96
        '...............................................................................
        Dim type_ecran As String
        Dim cur_ptr As System.Windows.Forms.Cursor
        '...............................................................................

        cur_ptr = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' déclarer le type d'écran
        If IsNothing(s1) Then
            type_ecran = ""
        Else
            type_ecran = s1
        End If

        ' In template mode the screen type is ignored. Number 0 selects record 1, but decomp_maq
        ' still receives n_data.
        If flg_creation_maquette Then

            '*****************************************************
            '******************MODE SISIE***********************
            '............Traiter tous les modèles...................
            '****************************************************

            If n_data = 0 Then
                SelEnrTb(1, maquette, NoIndex)
            Else
                SelEnrTb(n_data, maquette, NoIndex)
            End If

            decomp_maq(n_data, Nothing)


        Else

            Select Case type_ecran

                Case ""

                    maj_table("dossier")
                    maj_table("feuillet")

                Case "dossier"


                    ' 0 means nothing chosen yet, so record 1 is read instead.
                    If n_data = 0 Then
                        SelEnrTb(1, Dossier, NoIndex)
                    Else
                        SelEnrTb(n_data, Dossier, NoIndex)
                    End If

                    decomp("dossier")

                Case "feuillet"


                    If n_feuillet = 0 Then
                        SelEnrTb(1, Feuillet, NoIndex)
                    Else
                        SelEnrTb(n_feuillet, Feuillet, NoIndex)
                    End If

                    decomp("feuillet")

                Case Else

                    sp_arret(1, "maj_table")

            End Select

        End If

        System.Windows.Forms.Cursor.Current = cur_ptr

    End Sub


    Private Sub maj_variables_feuillet()
        '................................................................
        'objet:  initialise le tableau des champs/variables du feuillet
        'cette initialisation sert principalement pour gerer la gestion de
        'l'affichage des tableaux ts() et tl()
        'on associe à chaque id_champ la variable associée
        '...............................................................


        ' modif. 23/02/2001
        BaseUtil.IndexEnr(Variable, "num_patient-num_var-date")
        'Initialisation des variables : tableaux ts() et tl()
        Dim i As Short

        ' Fields 9 to 89 are reset. Colour "9" and empty text apply to every field, even where no
        ' stored value is found.
        For i = 9 To 89

            '>>Modif 04/06/2007. Initialisation de la couleur des champs

            ts(i).couleur = "9"

            '<<
            BaseUtil.SeekEnr(Variable, "<=", patient.NumPatient, ts(i).num_var_ext, sDateJour)

            'init. data
            ts(i).Texte = ""

            'si le pointeur est dans la base des données
            '(i.e le code fonctionnel a été saisi) &
            'si le num_var est valide
            If Not NoMatch(Variable) And ts(i).num_var_ext > 1 Then

                'Si le num patient est donné
                If (Variable.Fields("num_patient").Value = patient.NumPatient) And
                   (Variable.Fields("num_var").Value = ts(i).num_var_ext) Then

                    ts(i).Texte = Variable.Fields("valeur").Value

                End If

            End If

        Next i
    End Sub


    Private Function selvar(ByRef num As Integer, ByRef tb As DAO.Recordset) As Boolean
        '......................................................
        'objet: sélectionner l'enregistrement d'une variable
        '
        '......................................................
        'e/ num: numéro de la variable (interne).
        '   tb chaine de caractère) table dans lequel on trouve la variable
        '......................................................
        'rev. 20-02-95
        '......................................................
        Dim num_var As Integer
        Dim num_classe As Short

        ' The class picks the table: 4 biology, 9 standard variables, 2 parameters, 3 images.
        ' Class 0 is forced to 9.
        num_classe = calcul_classe_var(num)
        num_var = calcul_num_var(num)

        If num_classe = 0 Then
            'dev:
            'ERREUR si un argument de la chaine n'est pas détectée commme telle
            num_classe = 9
            num_var = 1
            ' num is ByRef, so the caller's number is replaced by the external number of class 9,
            ' variable 1.
            num = calcul_num_var_ext(num_classe, num_var)

            'dev:
            'expérimental
            'on force un tableau pour éviter le bug de l'agenda
            'of 3/1/1998
            gestion_arret(Form.ActiveForm.Name, "selvar - 1", "num_classe: " & num_classe)
            'fin expérimental
        End If


        Select Case num_classe

            Case 4

                ' si c'est une variable biologique :
                tb = bio_base

            Case 9

                ' si c'est une variable classique
                ' on clone la table de variable
                OuvertureTableClone(tb, var_base)

            Case 2

                OuvertureTableClone(tb, para_base)

            Case 3

                OuvertureTableClone(tb, image_base)

            Case Else

                'modif le 25/03/02
                gestion_arret(Form.ActiveForm.Name, "selvar - 2", "num_classe: " & num_classe)
        End Select

        selvar = SelEnrTb(num_var, tb, NoIndex)

    End Function


    Public Sub maj_combo(ByVal n As Integer, Optional ByRef s1 As System.Object = Nothing)
        '................................................................................
        'objet:mettre à jour le combo et la zone de saisie associée
        '    en fonction du mode maquette/dossier les zones ne sont pas les mêmes
        'e/ n: valeur du numéro  de l'enregistrement à afficher
        '   s' si donné, ne gère une table que  par son nom symbolique
        '................................................................................
        'révision : 02-02-96
        '
        '...............................................................................
        Dim index As Short
        Dim reponse As String
        Dim cur_ptr As System.Windows.Forms.Cursor
        '...............................................................................

        'on ne met jamais à jour l'entrée 1
        'c'est toujours le feuillet ou la maquette vierge

        If n <= 1 Then Exit Sub

        cur_ptr = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        If IsNothing(s1) Then
            reponse = ""
        Else
            reponse = s1
        End If


        Select Case reponse

            Case ""

                If flg_debug Then sp_arret(1, "")
                ' Both recursive calls use the same n, so the current file and the current sheet
                ' must share that number, or sp_arret is called.
                maj_combo(n, "dossier")
                maj_combo(n, "feuillet")

            Case "maquette"

                ' item_combo reads the current record, so the recordset must already sit on record
                ' n. A mismatch is reported, but execution continues.
                If Not (n = maquette.Fields("num").Value) Then

                    sp_arret(1, "maj_combo : maquette(" & Chr(34) & "num" & Chr(34) & ") = " & maquette.Fields("num").Value & "<> n = " & n)

                End If

                '       b)-s'il s'agit d'ajouter un nouvel enregistrement / modifier un numéro
                'r cherche si n existe ou non
                'r recherche le rang du combo associé à l'enregistrement de numéro n
                For index = 0 To cnom.Items.Count - 1 Step 1

                    If VB6.GetItemData(cnom, index) = n Then Exit For

                Next index

                'si dernier index => Item inexistant
                'REMARQUE: index = Cnom.ListCount => Erreur (allez savoir pourquoi ????)
                '          index = Cnom.ListCount - 1 => bon fonctionnement
                If index = cnom.Items.Count Then

                    'n a donc changé
                    'on l'ajoute au combo
                    cnom.Items.Insert(0, New VB6.ListBoxItem(item_combo(cnom), maquette.Fields("num").Value))

                    'maj du n de l'enregistrement actuellement sélectionné
                    n_data = -1

                    'selection de l'enr correspondant à n.
                    SelItem(n, cnom, -1)

                Else

                    'index correspond à un enr. valide

                    'mise à jour du combobox uniquement
                    VB6.SetItemString(cnom, index, item_combo(cnom))

                End If

            Case "dossier"

                If Not (n = Dossier.Fields("num").Value) Then

                    sp_arret(1, "maj_combo : Dossier(" & Chr(34) & "num" & Chr(34) & ") = " & Dossier.Fields("num").Value & "<> n = " & n)

                End If

                For index = 0 To cnom.Items.Count - 1 Step 1

                    If VB6.GetItemData(cnom, index) = n Then Exit For

                Next index

                'si dernier index => Item inexistant
                'REMARQUE: index = Cnom.ListCount => Erreur (allez savoir pourquoi ????)
                '          index = Cnom.ListCount - 1 => bon fonctionnement
                If index = cnom.Items.Count Then

                    'n a donc changé
                    'on l'ajoute au combo
                    VB6.SetItemData(cnom, cnom.Items.Add(item_combo(cnom)), Dossier.Fields("num").Value)

                    'maj du n de l'enregistrement actuellement sélectionné
                    n_data = -1

                    'selection de l'enr correspondant à n.
                    SelItem(n, cnom, -1)

                Else

                    'index correspond à un enr. valide

                    'mise à jour du combobox uniquement
                    VB6.SetItemString(cnom, index, item_combo(cnom))

                End If


                ' The file selection handler is run whether the entry was added or only
                ' relabelled.
                CNom_SelectionChangeCommitted(cnom, New System.EventArgs())

            Case "feuillet"

                If Not (n = Feuillet.Fields("num").Value) Then

                    sp_arret(1, "maj_combo : Feuillet(" & Chr(34) & "num" & Chr(34) & ") = " & Feuillet.Fields("num").Value & "<> n = " & n)

                End If

                For index = 0 To cfeuillet.Items.Count - 1 Step 1

                    If VB6.GetItemData(cfeuillet, index) = n Then Exit For

                Next index

                'si dernier index => Item inexistant
                'REMARQUE: index = Cnom.ListCount => Erreur (allez savoir pourquoi ????)
                '          index = Cnom.ListCount - 1 => bon fonctionnement
                If index = cfeuillet.Items.Count Then

                    'n a donc changé
                    'on l'ajoute au combo
                    cfeuillet.Items.Insert(0, item_combo(cfeuillet))
                    VB6.SetItemData(cfeuillet, 0, Feuillet.Fields("num").Value)

                    'maj du n de l'enregistrement actuellement sélectionné
                    n_feuillet = -1

                    'selection de l'enr correspondant à n.
                    SelItem(n, cfeuillet, -1)

                Else

                    'index correspond à un enr. valide

                    'mise à jour du combobox uniquement
                    VB6.SetItemString(cfeuillet, index, item_combo(cfeuillet))

                End If

            Case Else

                sp_arret(1, "maj_combo")

        End Select

        System.Windows.Forms.Cursor.Current = cur_ptr


    End Sub


    Private Sub maj_bouton()
        'MajBouton a été modifiée le 28/2/2000.
        'Elle ne tient pas compte des flg_chg comme avant, ni des mode_form comme avant
        'On a isolé les cas en se basant sur l'index du combobox patient idem feuillet.
        '-------------------------------------------------------------------------------

        'Rgarde si la maj ecran est active (ne pas maj les bouton)
        If flg_maj_ecran Then Exit Sub

        'appelle la mise à jour des boutons standars
        CommunMajBoutonsFrm(Me)


        'on force certains boutons en fonction du mode création ou non
        If flg_creation_maquette Then

            'mode création de maquette

            enregistre.Enabled = True


            '27/04/2000 : ajout de la possiblilité d'effacer tous les champs
            'moins le premier

            ajoute.Enabled = (n_data > 1)

            ' Only templates numbered above num_dernier_maquette can be erased from here.
            efface.Enabled = (n_data > num_dernier_maquette)


        Else

            'mode dossier

            'Gérer l'engagement / dégagement de sommaise (nom patient / num dossier)
            com_dossier.Enabled = (cnom.SelectedIndex > -1)

            nb_feuillets.Visible = (cnom.SelectedIndex > -1)

            label_nb_feuillets.Visible = (cnom.SelectedIndex > -1)

            cfeuillet.Enabled = (cnom.SelectedIndex > -1)

            'Gérer l'engagement / dégagement du bouton ajoute patient
            ajoute.Enabled = True

            'Gérer l'engagement / dégagement toute la partie feuillet
            enregistre.Enabled = (cnom.SelectedIndex > -1 And cfeuillet.SelectedIndex > -1)
            ' These buttons copy enregistre.Enabled, so it must be set first.
            ajoute_feuillet.Enabled = enregistre.Enabled
            duplic_feuillet.Enabled = enregistre.Enabled
            efface_feuillet.Enabled = enregistre.Enabled
            administration.Enabled = enregistre.Enabled
            synthese.Enabled = enregistre.Enabled
            efface.Enabled = enregistre.Enabled
            label_page.Visible = enregistre.Enabled


            'Si aucune courbe ne correspond à la variable, alors
            'désactiver le bouton
            If id_courbe < 0 Then
                courbe.Enabled = False
            End If



        End If

        'modification du label du nb de feuillet
        nb_feuillets.Text = cfeuillet.Items.Count

        '31/08/18 / inhibition bouton "imprime"
        imprime.Enabled = False

    End Sub


    Public Sub administration_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles administration.Click
        '-------------------------------------------------
        'objet:      Administration du feuillet
        '-------------------------------------------------


        If Not administration.Enabled Then Exit Sub


        '- pre-traitement
        With My.Forms.frmadmin

            .action = ""
            .Sdate = Feuillet.Fields("date").Value
            .NumMedecin = Feuillet.Fields("num_medecin").Value
            .commentaire = ""
            .Detail = 0

            .Numconsult = Feuillet.Fields("num_consult").Value

            'Appel form

            AffichageFrm(My.Forms.frmadmin, Nothing, False)

            ' With ModeForm = 3 the dialog is shown, but nothing is written back.
            If .retour = "ok" And
               Not ModeForm = 3 Then

                Call SqlInit()

                SqlAjout("date", CDate(.Sdate), False)

                ' CShort throws if NumMedecin is outside -32768..32767.
                SqlAjout("num_medecin", CShort(.NumMedecin), False)

                SqlAjout("num_consult", .Numconsult, False)

                ' The update targets n_feuillet, while the dialog was prefilled from the current
                ' Feuillet record; both must be the same sheet.
                SqlUpdate(db_pat, "feuillet_data", "where num = " & n_feuillet, NoIndex, False)

                ' maj_combo needs the Feuillet recordset to still be on n_feuillet, otherwise
                ' sp_arret is called.
                maj_combo(n_feuillet, "feuillet")

                maj_ecran(Nothing)

            End If

        End With

    End Sub


    Private Sub ajoute_feuillet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute_feuillet.Click
        '......................................................................

        If Not ajoute_feuillet.Enabled Then Exit Sub

        ' Adding a sheet goes through the combo's Insert-key handler, so both paths behave the
        ' same.
        Call cfeuillet_KeyDown(cfeuillet, New System.Windows.Forms.KeyEventArgs(Keys.Insert))

    End Sub


    Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
        '--------------------------------------------------------------------------
        'objet:initialisation de l'écran
        '      dans tous les cas, on annule toute opération.
        '--------------------------------------------------------------------------
        '


        maj_table()
        maj_ecran(Nothing)

    End Sub


    Private Sub calcul_champ(ByRef i As Short)
        '.......................................................
        'objet: affecter la valeur du récordset tss() selon les cas.
        '  calcul en fonction de la table
        '.......................................................
        '


        If ts(i).Type = code_numerique Then

            'variable numérique
            ts(i).Texte = calcul_num(i)

        Else

            'variable date
            ts(i).Texte = calcul_date(i)

        End If

    End Sub


    Private Function calcul_date(ByRef id As Short) As String
        '...........................................................
        'objet: affecter la valeur du récordset ds, selon les cas.
        '  calcul en fonction de la table
        '...........................................................
        '


        Dim total As Double
        Dim op As Double
        Dim i As Short

        ' Item(1) is the first operand. Then each even index holds an operator and the next index
        ' its operand. With nbitem = 5: (Item1 op2 Item3) op4 Item5, evaluated left to right with
        ' no precedence.
        total = val_item(ts(id).Item(1))

        For i = 2 To ts(id).nbitem Step 2

            op = val_item(ts(id).Item(i + 1))
            total = operation(total, op, ts(id).Item(i))

        Next i

        ' total is an OLE Automation date: whole days, with the fraction as time of day, so adding
        ' 7 moves the result one week.
        calcul_date = VB6.Format(DateTime.FromOADate(total), "dd/mm/yy", FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

    End Function

End Class
