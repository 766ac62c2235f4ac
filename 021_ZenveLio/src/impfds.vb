Option Compare Text
Imports Teleservices

Namespace ZenveLio
''' <summary>
''' Option Compare Text makes every string = and &lt;&gt; in this module case-insensitive. This
''' includes the field-name, header-text and section-name comparisons below.
''' </summary>
Module impfds
    Public dateImpFds As Date
    Public nomimpfds As String
    Public prenomimpfds As String
    Public secuimpfds As String
    Public clesecuimpfds As String
    Public Rgimpfds As String
    Public PSimpfds As String
    Public psorienteur As String
    Public psprenomorienteur As String
    Public RCCimpfds As String
    Public duplicataFds As Boolean
    Public colaffcomp As colaff
    ' Pour contenir les rubriques d'affichage d'une fenêtre, par exemple...
    Public chcomp As champaff
    Public triencourscomp As String = ""
    Public descencourscomp As String = ""
    Public triencours2comp As String = ""
    ''' <summary>
    ''' Column layout of one ListView as read from TCLISTES.INI. The arrays are 1-based, and slot 0
    ''' of colno holds the column count used as a loop bound by champdelacolonne, resizeliste and
    ''' inittri.
    ''' </summary>
    Structure colaff
        Dim nbcol As Short
        Dim majcons As Short 'contient 0 si les labels associés à <lstv2liste> doivent être remplis après création ou déletion d'un item, 2 sinon
        Dim focus As Short ' si -1 : aucun label ne renvoie le focus à la liste (lstv2liste)
        Dim colno() As Short
        Dim coltext() As String
        Dim colwidth() As Short
        Dim colalignment() As Short
        Dim coltri1() As String
        Dim coltri2() As String
    End Structure
    Structure champaff
        Dim chnom() As String
        Dim chtype() As Short
        Dim chfmt() As String
    End Structure
    Public Champ() As String
    Public nochamp As Integer

    Public Function rechercheactes(ByRef jour, ByRef moi, ByRef an) As Integer

    End Function
    Sub Bidon()
        ' Sert à verifier que l'on a bien chargé le module
    End Sub
    ''' <summary>
    ''' Returns the definition index i whose colno(i) equals the display position colonne. Returns
    ''' -1 when no definition maps to it and 0 when the layout has never been loaded.
    ''' </summary>
    Public Function champdelacolonne(ByRef tableau As colaff, ByRef colonne As Object) As Short
        Dim i As Short
        If tableau.nbcol = 0 Then
            champdelacolonne = 0
        Else
            ' colno(0) holds the column count set by initliste, so it must be filled before this
            ' loop means anything.
            For i = 1 To tableau.colno(0)
                If tableau.colno(i) = colonne Then
                    champdelacolonne = i
                    Exit Function
                End If
            Next i
            champdelacolonne = -1
        End If
    End Function
    Public Function contenulistview(ByRef liste As Object, ByRef selitem As Object, ByRef tableauc As colaff, ByRef tableau As champaff, ByRef champbase As String) As String
        Dim colcher As Integer

        colcher = colonneduchamp(tableauc, tableau, champbase)
        If colcher < 0 Then
            contenulistview = ""
            Exit Function
        End If
        ' attention (selitem) est la propriété index à autenticité (base 0)
        If colcher = 1 Then
            ' Display column 1 is the item text, and a column n above 1 is subitems(n - 1).
            ' remplirliste uses the same mapping when it fills rows.
            contenulistview = liste.listitems(selitem).text
        Else
            contenulistview = liste.listitems(selitem).subitems(colcher - 1)
        End If
    End Function
    Public Function colonneduchamp(ByRef tableauc As colaff, ByRef tableau As champaff, ByRef champbase As String) As Short
        ' cherche à quelle colonne de liste d'affichage correspond le champ "champbase" de 
        ' Le tableau tableau; exemple : noimedec => retourne 0 si liste non mise en page via 
        ' TCLISTES.INI ou bien 5 si c'est la 5éme colonne

        Dim i As Short
        ' The loop runs over nbcol, so a layout that was never loaded (nbcol 0) falls straight
        ' through to -1. The result is a display position, not a definition index.
        For i = 1 To tableauc.nbcol
            If tableau.chnom(i) = champbase Then
                colonneduchamp = tableauc.colno(i)
                Exit Function
            End If
        Next i
        colonneduchamp = -1
    End Function
    Public Sub charge_ecran_liste(ByRef Champ As Object, ByRef tableauc As colaff, ByRef tableau As champaff, ByRef champbase As String, ByRef lstv As Object)
        ' charge le chmap <champ> avec le contenu de la listview <lstv> dont le champ
        ' est <champbase> en tenant compte de la disposition des colonnes du tableau
        ' <tableauc> qui est alimenté par lecture de TCLISTES.INI

        Dim colcher As Integer
        colcher = colonneduchamp(tableauc, tableau, champbase)
        ' A result of 0 or -1 leaves Champ unchanged. A selected item is required whenever the
        ' field is displayed.
        If colcher > 1 Then
            Champ.Text = lstv.selecteditem.subitems(colcher - 1)
        ElseIf colcher = 1 Then
            Champ.Text = lstv.selecteditem.text
        Else
        End If
    End Sub
    Public Function initliste(ByRef colaffa As colaff, ByRef Ch As champaff, titre As String, ByRef versqui As ListView) As Integer
        ' Initialise une listview <versqui> à partir du fichier de définition TCLISTES.INI
        ' Ce fichier définit l'utilisation des colonnes des ListViews par section [titre_liste]
        ' A chaque section, une rubrique colnb indique le nombre de colonnes
        ' Exemple de colomnes définies pour Champs FDS
        '[lstoldocspa_liste]
        'colnb=7
        'colaff1=1
        'colt1=N°
        'colw1=0
        'cola1=1
        'c1=
        'cols11=nodocspa
        'cols12=
        'f1=
        'colaff2=2
        'colt2=champ - Description
        'colw2=4200
        'cola2=0
        'c2=libdocspa
        'cols21=libdocspa
        'cols22=libdocspa
        'f2=
        'colaff3=3
        'colt3=date de maj
        'colw3=3000
        'cola3=1
        'c3=daterev
        'cols31=daterev
        'cols32=daterev
        'f3=

        ' ATTENTION les sections <titre_liste> du fichier TCLISTES.INI sont créées automatiquement par la procédure majpointinidepuismodele
        ' Si <titre> est modifié, cela entraîne la modification de la section [titre_liste] du fichier TCLISTES.INI

        ' Cette procédure lit <colnb> dans la section [titre_liste] du fichier TCLISTES.INI
        ' Pour chaque colonne <n> (de 1 à colnb) alimente:
        '        colaffa.colno(<n>) par la rubrique "colaff<n>"
        '        colaffa.coltext(<n>) par la rubrique "colt<n>"
        '        colaffa.colwidth(<n>) par la rubrique "colw<n>"
        '        colaffa.colalignment(<n>) par la rubrique "cola<n>"
        '        Ch.chnom(<n>) par la rubrique "c<n>"
        '        colaffa.coltri1(<n>) par la rubrique "cols<n>1"
        '        colaffa.coltri2(<n>) par la rubrique "cols<n>2"
        '        Ch.chfmt(<n>) par la rubrique "f<n>"
        'Si n.vaut 0, i.e le la section n'est pas paramétrée, elle sera alimentée par la procédure majpointinidepuismodele
        ' avec toutes les colonnes du modèle TClistes.ini du répertoire de l'application
        'Si le fichier TCLISTES.INI ne contient pas la section [titre_liste], la procédure 
        ' <majpointinidepuismodele>  recrée la section [titre_liste] à partir de celle du modèle
        '(la section COLNB contiendra le nombre de rubriques, colaff1, ... contiendront 1,2
        'colt1,... contiendront les titres...).
        'colwidth est alimenté à 100 si la section [titre_liste] du fichier TCLISTES.INI ne contient pas de valeurs pour la largeur
        ' des colonnes de <versqui>

        Dim TCiniliste As String
        Dim temp As String
        Dim sect As String
        Dim recupinfo As Integer
        Dim nbcol As Short
        Dim i As Short
        Dim resultat As Integer
        Dim col As Short
        Dim colh() As ColumnHeader

        ' On nettoie la liste <versqui> , c'est à dire que toutes les valeurs et colomnes sont supprimées
        versqui.Items.Clear()

        ' On supprime les définitions de colonnes éventuellement insérées dans la liste par programme
        versqui.Columns.Clear()

        'Arial à 8 c'est la meilleure police  adaptée de manière à apparaitre correctement en multimoniteurs
        versqui.Font = New Font("Arial", 8)

        Dim tamp_arbocf As String = Space(255)

        ' Nom de la section dans TCLISTES.INI
        sect = titre & "_liste"

        ' chemin du fichier d'initialisation
        TCiniliste = TCecini

        ' récupération du nombre de colonnes
        recupinfo = 0
        ' A default of 0 means a missing section or key, which triggers the copy from the template
        ' below.
        nbcol = GetPrivateProfileint(sect, "colnb", 0, TCiniliste)

        If nbcol = 0 Then
            'le fichier ne contient pas d'information sur les colonnes affichées pour la section considérée
            recupinfo = majpointinidepuismodele(sect, TCiniliste)
            ' On this path the list has already been emptied and its columns removed, so the
            ' caller gets a blank ListView and a return of -1.
            If recupinfo < 0 Then
                'la section "titre"_liste n'existe pas dans le fichier modèle TClistes.ini,
                'un message a été affiché à raison d'une fois par section inexistante.
                GoTo fin
            Else
                'On recherche à nouveau le nombre de colonnes, ce coup ci c'est le fichier TCLISTES.INI qui a été mis à jour.
                nbcol = GetPrivateProfileint(sect, "colnb", 1, TCiniliste)
            End If
        End If
        'Il ne reste qu'à afficher les lignes de résultat.

        'Par compatibilité ascendante, on teste si <colaffa> contient bien le nb de colonnes que nous venons de calculer

        If colaffa.nbcol <> nbcol Then
            ' on modifie le nombre de colonne pour le conformer au dernier de celui de TCLISTES.INI
            ' tout réaffecter
            ' on réaffecte <colaffa.colno> , <colaffa.coltext>, <colaffa.colwidth>, <colaffa.colalignment, <Ch.chnom>
            ' et coltri1, <coltri2> et  <Ch.chfmt>.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The arrays are rebuilt only when the stored count differs from colnb. If the INI
            ' changes titles, widths or fields but keeps the same count, a structure already
            ' loaded keeps its old values.
            ReDim colaffa.colno(nbcol)
            ReDim colaffa.coltext(nbcol)
            ReDim colaffa.colwidth(nbcol)
            ReDim colaffa.colalignment(nbcol)
            ReDim colaffa.coltri1(nbcol)
            ReDim colaffa.coltri2(nbcol)
            ReDim Ch.chnom(nbcol)
            ReDim Ch.chfmt(nbcol)
            colaffa.colno(0) = nbcol
            colaffa.nbcol = nbcol

            For i = 1 To nbcol
                ' Defaults when a key is absent: colaff<n> = n, colw<n> = 100, cola<n> = 0 (left),
                ' and cols<n>1 = the field name c<n>. All other strings default to empty.
                colaffa.colno(i) = GetPrivateProfileint(sect, "colaff" & Trim(Str(i)), i, TCiniliste)
                temp = Space(255)
                ' The API writes at most 254 characters plus a terminator into the 255-space
                ' buffer and returns the count copied. Left(temp, resultat) drops the padding, and
                ' longer INI values are cut.
                resultat = GetPrivateProfileString(sect, "colt" & Trim(Str(i)), "", temp, 255, TCiniliste)
                colaffa.coltext(i) = Left(temp, resultat)
                colaffa.colwidth(i) = GetPrivateProfileint(sect, "colw" & Trim(Str(i)), 100, TCiniliste)
                colaffa.colalignment(i) = GetPrivateProfileint(sect, "cola" & Trim(Str(i)), 0, TCiniliste)
                temp = Space(255)
                resultat = GetPrivateProfileString(sect, "c" & Trim(Str(i)), "", temp, 255, TCiniliste)
                Ch.chnom(i) = Left(temp, resultat)
                temp = Space(255)
                resultat = GetPrivateProfileString(sect, "cols" & Trim(Str(i)) & "1", Ch.chnom(i), temp, 255, TCiniliste)
                colaffa.coltri1(i) = Left(temp, resultat)
                temp = Space(255)
                resultat = GetPrivateProfileString(sect, "cols" & Trim(Str(i)) & "2", "", temp, 255, TCiniliste)
                colaffa.coltri2(i) = Left(temp, resultat)
                temp = Space(255)
                resultat = GetPrivateProfileString(sect, "f" & Trim(Str(i)), "", temp, 255, TCiniliste)
                Ch.chfmt(i) = Left(temp, resultat)
            Next i
        End If
        ' Création des colonnes à la volée de la listview versqui.
        For col = 0 To nbcol - 1
            ReDim Preserve colh(col)
            colh(col) = New ColumnHeader
            ' Headers are created in display order, and the definition for position col + 1
            ' supplies text and alignment. resizeliste expects one ListView column for every
            ' position from 1 to colno(0), so each position should appear in exactly one
            ' colaff<n>.
            i = champdelacolonne(colaffa, col + 1)
            If i > 0 Then
                colh(col).Text = colaffa.coltext(i)
                colh(col).TextAlign = colaffa.colalignment(i)
                ' colaffa.colalignment représente le code de cadrage des colonnes de la liste avec la signification
                ' 0 = à gauche, 1 = à droite, 2 = centré
                ' on ajoute la <col> colonne via le header <colh(col)>  à la listview <versqui>
                versqui.Columns.Add(colh(col))
            End If
        Next col
        ' on dimensionne les colonnes de la listview
        resizeliste(colaffa, Ch, versqui)
        versqui.Refresh()
        Cursor.Current = vbnormal
fin:
        initliste = recupinfo

    End Function
    ''' <summary>
    ''' Widths in colw are thousandths of the ListView's current width. They stay in pixels once
    ''' set, so calling this again after the control changes size reapplies the proportions.
    ''' </summary>
    Public Function resizeliste(ByRef colaff As colaff, ByRef Ch As champaff, ByRef versqui As ListView) As Integer
        'redimensionne les colonnes de versqui suivant les tailles définies dans colaff
        Dim col As Short
        Dim i As Integer
        For col = 0 To colaff.colno(0) - 1
            i = champdelacolonne(colaff, col + 1)
            ' Example: colw = 250 on an 800-pixel list gives 250 * 800 / 1000 = 200 pixels. The
            ' default colw of 100 gives a tenth of the width.
            versqui.Columns(col).Width = colaff.colwidth(i) * versqui.Width / 1000
        Next col
        resizeliste = 0

    End Function

    ''' <summary>
    ''' Copies section nf, key by key, from TClistes.ini in the application folder into the INI file
    ''' pi. Returns -1 when the template has no colnb, or a colnb of 0, for that section, and 0
    ''' otherwise.
    ''' </summary>
    Public Function majpointinidepuismodele(ByRef nf, ByRef pi) As Integer
        ' cette procedure extrait du modèle TClistes.ini du répertoire de l'application les renseignements concernant les
        ' colonnes <colnb>, <colaff><1>,... d'une section correspondant à <nf> (par exemple [lstoldocspa_liste])
        ' et les recopie dans le fichier <pi> pour lequel la section n'existe pas 
        Dim j As Integer, recupinfo As Integer, resulta As Integer
        Dim temp As String = Space(255)
        Dim nfseccarte As String = "TClistes"
        ' This is Static, so it remembers only the last section reported. The message is
        ' suppressed for repeated calls on the same section, but it shows again if another missing
        ' section was reported in between.
        Static defauta As String
        ' récupération du nombre de colonnes
        recupinfo = 0

        ' Test si la section est inexistante dans le modèle TClistes.ini
        recupinfo = GetPrivateProfileint(nf, "colnb", 0, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
        If recupinfo = 0 Then
            ' La section <titre_liste> n'existe pas ou bien <titre_liste> ne contient pas de colnb (impossible...).
            ' on teste que cela n'a pas déjà été signalé pour <titre>
            If defauta <> nf Then
                ' Si cela n'a pas été signalé on affiche le message
                MsgBox("Affichage de la liste impossible : " & vbCrLf & "Section [" & nf & "] absente du fichier de définition " & vbCrLf & My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini" & vbCrLf & "Contactez le service technique")
                ' Tout en la consignant pour éviter d'afficher deux fois le message pour la même <titre_liste>
                defauta = nf
            End If
            majpointinidepuismodele = -1
            GoTo fin
        Else
            ' colnb is always written. The per-column keys below are written only when the
            ' template holds a non-empty value, so missing ones fall back to initliste's defaults.
            ' Existing keys of the same name in pi are overwritten.
            resulta = WritePrivateProfileString(nf, "colnb", Trim(Str(recupinfo)), pi)
            For j = 1 To recupinfo
                ' on ajoute la colonne <j> de <titre1>_liste dans TCLISTES.INI
                temp = Space(254)
                ' The buffer holds 254 spaces but its declared size is 250, so values are cut to
                ' 249 characters.
                resulta = GetPrivateProfileString(nf, "colaff" & Trim(Str(j)), "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "colaff<n>" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "colaff" & Trim(Str(j)), Left(temp, resulta), pi)
                End If
                temp = Space(254)
                resulta = GetPrivateProfileString(nf, "colt" & Trim(Str(j)), "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "colt<n>" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "colt" & Trim(Str(j)), Left(temp, resulta), pi)
                End If
                temp = Space(254)
                resulta = GetPrivateProfileString(nf, "colw" & Trim(Str(j)), "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "colw<n>" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "colw" & Trim(Str(j)), Left(temp, resulta), pi)
                End If
                temp = Space(254)
                resulta = GetPrivateProfileString(nf, "cola" & Trim(Str(j)), "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "cola<n>" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "cola" & Trim(Str(j)), Left(temp, resulta), pi)
                End If
                temp = Space(254)
                resulta = GetPrivateProfileString(nf, "c" & Trim(Str(j)), "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "c<n>" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "c" & Trim(Str(j)), Left(temp, resulta), pi)
                End If
                temp = Space(254)
                resulta = GetPrivateProfileString(nf, "cols" & Trim(Str(j)) & "1", "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "cols<n>1" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "cols" & Trim(Str(j)) & "1", Left(temp, resulta), pi)
                End If
                temp = Space(254)
                resulta = GetPrivateProfileString(nf, "cols" & Trim(Str(j)) & "2", "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "cols<n>2" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "cols" & Trim(Str(j)) & "2", Left(temp, resulta), pi)
                End If
                temp = Space(254)
                resulta = GetPrivateProfileString(nf, "f" & Trim(Str(j)), "", temp, 250, My.Application.Info.DirectoryPath & "\" & nfseccarte & ".ini")
                If resulta > 0 Then
                    ' on propage la rubrique "f<n>" dans [<titre<>_liste> de la section équivalente du ficher spécifié par TCECINI
                    resulta = WritePrivateProfileString(nf, "f" & Trim(Str(j)), Left(temp, resulta), pi)
                End If
            Next j
            majpointinidepuismodele = 0
        End If
fin:

    End Function
    ''' <summary>
    ''' Searches mutuelles4 for rows of the current speciality where any of five columns starts with
    ''' critere, and returns the row count. The recordset is left on its first row.
    ''' </summary>
    Public Function recherchecomp(ByRef rsa As DAO.Recordset, ByVal critere As String) As Integer
        Dim NB As Integer
        Dim sql As String = ""

        ' Doubling single quotes keeps critere inside its SQL string literal. "*" is the Jet LIKE
        ' wildcard, so each test is a prefix match.
        critere = Replace(critere, "'", "''")
        ' The primary sort key is triencourscomp followed by descencourscomp (" desc" or empty),
        ' and triencours2comp is appended after it. With no sort set, the rows come back in no
        ' defined order.
        If triencours2comp = "" Then
            If triencourscomp = "" And descencourscomp = "" Then
                sql = "select * from mutuelles4 where (specialite=" & situcps(situec).Fields(CPS_CODE_SPECIALITE) & ") and (numcontrat like '" & critere & "*' or criteresecondaire like '" & critere & "*' or identsignataire like '" & critere & "*' or libellesignataire like '" & critere & "*' or libelleorganisme like '" & critere & "*')"
            Else
                sql = "select * from mutuelles4 where (specialite=" & situcps(situec).Fields(CPS_CODE_SPECIALITE) & ") and (numcontrat like '" & critere & "*' or criteresecondaire like '" & critere & "*' or identsignataire like '" & critere & "*' or libellesignataire like '" & critere & "*' or libelleorganisme like '" & critere & "*') order by " & triencourscomp & descencourscomp
            End If
        Else
            If triencourscomp = "" And descencourscomp = "" Then
                sql = "select * from mutuelles4 where (specialite=" & situcps(situec).Fields(CPS_CODE_SPECIALITE) & ") and (numcontrat like '" & critere & "*' or criteresecondaire like '" & critere & "*' or identsignataire like '" & critere & "*' or libellesignataire like '" & critere & "*' or libelleorganisme like '" & critere & "*') order by " & triencours2comp
            Else
                sql = "select * from mutuelles4 where (specialite=" & situcps(situec).Fields(CPS_CODE_SPECIALITE) & ") and (numcontrat like '" & critere & "*' or criteresecondaire like '" & critere & "*' or identsignataire like '" & critere & "*' or libellesignataire like '" & critere & "*' or libelleorganisme like '" & critere & "*') order by " & triencourscomp & descencourscomp _
                & ", " & triencours2comp
            End If
        End If
        rsa = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rsa.EOF And rsa.EOF Then
            NB = 0
        Else
            ' RecordCount on a dynaset only counts the rows visited so far, so MoveLast is needed
            ' for the full count. MoveFirst then puts the cursor back for remplirliste.
            rsa.MoveLast()
            NB = rsa.RecordCount
            rsa.MoveFirst()
        End If
        recherchecomp = NB

    End Function
    ''' <summary>
    ''' Appends one item per row of rsa, from its current position to EOF, without clearing existing
    ''' items. Returns the number of rows added, and rsa ends at EOF.
    ''' </summary>
    Public Function remplirliste(ByRef colaffa As colaff, ByRef Ch As champaff, titre As String, ByRef versqui As ListView, ByRef rsa As DAO.Recordset) As Integer
        ' remplit une ListView versqui avec titre = nom de la listview ,
        ' les structures colaff et Ch qui contrôlent l'affichage de la liste
        ' et un recordset DAO
        Dim rs As Object
        Dim rstab() As Object
        Dim nbcol As Integer
        Dim sect As String
        Dim NBlignes As Integer
        Dim TCiniliste As String
        Dim j As Integer
        Dim col As Integer


        ReDim rstab(0)

        ' On masque la liste pendant son remplissage
        versqui.Visible = 0

        ' Mise du <Mouse icone> en mode attente (wait cursor)
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' On passe l'ensemble des record de <rsa>
        Do While Not rsa.EOF
            ' on incrémente le nombre de ligne
            NBlignes = NBlignes + 1
            ' on redimensionne la liste provisoire des enregistrements de <rsa>
            ReDim Preserve rstab(NBlignes)
            ' on ajoute un item à la ListView <versqui>
            rs = versqui.Items.Add("")

            ' Nom de la section structure de <titre_liste> dans TCLISTES.INI
            sect = titre & "_liste"
            ' chemin du fichier d'initialisation
            TCiniliste = TCecini
            ' récupération du nombre de colonnes
            nbcol = GetPrivateProfileint(sect, "colnb", 0, TCiniliste)
            ' The layout is read from the INI on every row, and a missing section is copied from
            ' the template here as well.
            If nbcol = 0 Then
                majpointinidepuismodele(sect, TCiniliste)
                'On recherche à nouveau le nombre de colonnes, ce coup ci c'est le fichier TCLISTES.INI qui a été mis à jour.
                nbcol = GetPrivateProfileint(sect, "colnb", 1, TCiniliste)
            End If
            For j = 1 To nbcol
                'on copie le numéro de la définition de la colonne affichée <j> dans col
                col = champdelacolonne(colaffa, j)
                If j > 1 Then rs.subitems.Add("")
                If col >= 0 AndAlso Ch.chnom(col) <> "" Then
                    If j = 1 Then
                        ' This comparison ignores case. The row counter applies only in the first
                        ' column; in any other column this name is looked up as a database field.
                        If Ch.chnom(col) = "numéroligne" Then
                            ' cas particulier le numéro de ligne lui sans lien avec la BDD
                            ' ne peut pas être remplie par une valeur de champ
                            rs.Text = NBlignes
                        Else
                            'cas des autres colonnes remplies par un champ de la BDD
                            If rsa.Fields(Ch.chnom(col)).Type = 0 Then
                                ' PadLeft(6) right-aligns short values within six characters; for
                                ' example, "42" becomes four spaces followed by "42". Longer
                                ' values are unchanged.
                                rs.Text = CStr(zerosinull(rsa.Fields(Ch.chnom(col)))).PadLeft(6, " "c)
                            ElseIf rsa.Fields(Ch.chnom(col)).Type = DAO.DataTypeEnum.dbDate Then
                                ' C'est une date
                                rs.Text = videsinull(rsa.Fields(Ch.chnom(col))).PadLeft(6, " "c)
                            Else
                                rs.Text = videsinull(rsa.Fields(Ch.chnom(col))).PadLeft(6, " "c)
                            End If
                        End If
                    Else
                        ' Every column after the first adds one subitem, even without a field
                        ' name, and subitems(j - 1) is then written. Column j therefore lines up
                        ' with subitem j - 1.
                        If rsa.Fields(Ch.chnom(col)).Type = 0 Then
                            rs.subitems(j - 1).text = CStr(zerosinull(rsa.Fields(Ch.chnom(col)))).PadLeft(6, " "c)
                        ElseIf rsa.Fields(Ch.chnom(col)).Type = DAO.DataTypeEnum.dbDate Then
                            ' C'est une date
                            rs.subitems(j - 1).text = videsinull(rsa.Fields(Ch.chnom(col))).PadLeft(6, " "c)
                        Else
                            rs.subitems(j - 1).text = videsinull(rsa.Fields(Ch.chnom(col))).PadLeft(6, " "c)
                        End If
                    End If
                End If
            Next j
            rsa.MoveNext()
        Loop
        versqui.Visible = 1

        ' Remise du mouse icone à son état d'origine
        Cursor.Current = vbnormal

        remplirliste = NBlignes

    End Function
    ''' <summary>
    ''' Takes the header text of a clicked column. The matching definition gives the primary key
    ''' coltri1 and, when set, the secondary key coltri2 prefixed with ", ".
    ''' </summary>
    Public Sub inittri(ByRef colh As Object, ByRef colaffa As colaff, ByRef triencoursa As Object, ByRef triencours2a As Object, ByRef descencoursa As Object)
        ' détermine le champ de tri fonction de la colonne colh
        Dim i As Short
        Dim Triprecedent As String
        Triprecedent = triencoursa
        For i = 1 To colaffa.colno(0)
            If colh = colaffa.coltext(i) Then
                triencoursa = colaffa.coltri1(i)
                If colaffa.coltri2(i) = "" Then
                    triencours2a = ""
                Else
                    triencours2a = ", " & colaffa.coltri2(i)
                End If
                Exit For
            End If
        Next
        ' Choosing the same primary key again toggles between ascending and descending, and a new
        ' key restarts ascending. If no header text matches, the primary key is unchanged and the
        ' click also toggles. Two columns sharing the same coltri1 count as the same key.
        If Triprecedent = triencoursa Then
            ' on passe en tri descendant ou l'inverse
            If descencoursa = "" Then
                descencoursa = " desc"
            Else
                descencoursa = ""
            End If
        Else
            ' si le tri vient de changer, il est croissant donc pas d'attribut desc
            descencoursa = ""
        End If
    End Sub

End Module
End Namespace
