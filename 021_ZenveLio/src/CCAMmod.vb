' Keeps a local Access copy of the CCAM medical-act referential and answers tariff and validity
' questions by querying the SRT referential through the FISISV_SRT_* functions. Nearly every
' lookup runs the same sequence: FISISV_SRT_CommencerZoneEntree opens an input zone, one or more
' GroupeSV groups are pushed with FISISV_SRT_CompleterZoneEntree, FISISV_SRT_ConsulterDonnee is
' called with a table id and a yyyyMMdd date, and FISISV_RecupStruct copies each result into a
' space-filled buffer that GroupeSV.Champ splits into fields. CCAM_Init must open CCAM_db before
' indexation, parameter, practitioner or keyword calls. CCAM_Indexation rebuilds the tree, act and
' keyword tables and stores the referential version so it can skip later runs. Option Compare Text
' makes every string comparison here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceModel
Imports DAO
Imports ZenveLio.accesbd32
Imports TLSi_AssertionLibrary2.jeton_carte
Imports TLSi_AssertionLibrary2.protocoleEnteteHPRIM
Imports Teleservices.declare32
Imports Teleservices.FeuilleDeSoins
Imports Teleservices.PointeurServeur
Imports ADODB
Imports Teleservices.TLSiConstantes
Imports Teleservices.Fisisv32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cps
Imports Teleservices.fonctionsCommunes
Imports Teleservices.mResources
Imports Teleservices.UpgradeSupport

Namespace ZenveLio
Public Module CCAMmod

    ''' <summary>
    ''' Shared Access database opened once by CCAM_Init; every CCAM_* table access in this module
    ''' goes through it and stays Nothing until CCAM_Init succeeds.
    ''' </summary>
    Public CCAM_db As DAO.Database
    ''' <summary>
    ''' Ini file path passed to the first successful CCAM_Init call.
    ''' </summary>
    Public CCAM_ini As String
    ''' <summary>
    ''' Dynaset on CCAM_Acte, opened by CCAM_Indexation; CCAM_CreerActe depends on it being open, so
    ''' that helper works only during indexation.
    ''' </summary>
    Public CCAM_acte As DAO.Recordset
    ''' <summary>
    ''' Dynaset on CCAM_Arborescence, opened by CCAM_Indexation and used by CCAM_CreerArborescence
    ''' to look up or add tree nodes.
    ''' </summary>
    Public CCAM_arbo As DAO.Recordset
    ''' <summary>
    ''' Size of the buffer that receives the full list of act codes returned by the empty-filter
    ''' search.
    ''' </summary>
    Public Const CCAM_TAILLE_BUFFER_LISTE_ACTE As Integer = 100000
    Public Const CCAM_TAILLE_BUFFER_LISTE_MC As Integer = 100000
    ''' <summary>
    ''' Buffer size for one act's tree, short label or long label during indexation; notes get the
    ''' larger size below.
    ''' </summary>
    Public Const CCAM_TAILLE_BUFFER_LECTURE_ACTE As Short = 20000
    Public Const CCAM_TAILLE_BUFFER_LECTURE_NOTES As Short = 30000
    Public Const CCAM_TITRE As String = "Gestion de la CCAM"

    ''' <summary>
    ''' Rebuilds the local CCAM tables from the SRT referential. Without bForcerReindexation it
    ''' first compares the referential and CCAM versions with those stored in ccam_parametres,
    ''' returning True when both match or when the user declines. It returns False after any SRT or
    ''' database error, and True once a full run has finished.
    ''' </summary>
    Public Function CCAM_Indexation(ByVal bForcerReindexation As Boolean, ByVal bAvecFenetre As Boolean) As Boolean
        Dim s_ref As Integer
        Dim buffer_ref As String
        Dim gsvmc As New GroupeSV
        Dim gsvacte As New GroupeSV
        Dim gsvacteCCAM As New GroupeSV
        Dim gsvacteTB21 As New GroupeSV
        Dim gsvcourant As New GroupeSV
        Dim idparent As Integer
        Dim libelle As String
        Dim libelle_court As String
        Dim notes As String
        Dim index_pile As Integer
        Dim rsmc As DAO.Recordset
        Dim i As Integer
        Dim courant As String = Space(255)
        Dim ver_ref As String
        Dim ver_ccam As String
        Dim dte_mdf As String
        Dim nid_varref As String
        Dim ncomment As String
        Dim nver_log As String
        Dim fRefInd As CCAMreindex = Nothing

        ' L1 is the target here because no progress window exists yet; L0 additionally closes it
        ' and is armed only once the window may be open.
        On Error GoTo L1
        ' FISISV_SRT_LireVersion leaves the version record in the library; the RecupStruct call
        ' below reads it back.
        s_ref = FISISV_SRT_LireVersion
        ' A status of &HDF00 gets its own message naming the referential files; any other error
        ' status is handled by TrapSSVError on the next line.
        If s_ref = &HDF00 Then MsgBox("Erreur SESAM Vitale DF00 : Impossible de charger le référentiel CCAM" & vbCrLf & vbCrLf & "Causes possibles : " & vbCrLf & vbCrLf & "- Le référentiel CCAM (table_v2.srt) a été mis à jour sur votre ordinateur et le fichier des modifications (modrefv2.srt) n'est plus compatible. Ce fichier doit être supprimé." & vbCrLf & vbCrLf & "- Le référentiel CCAM n'est pas installé correctement." & vbCrLf & vbCrLf, MsgBoxStyle.Critical, CCAM_TITRE) : Cursor.Current = vbNormal : Return False
        If TrapSSVError(s_ref) Then Cursor.Current = vbNormal : Return False

        buffer_ref = New String(" "c, 500)
        ' Structure 0 holds at least three fields: referential version, CCAM version and
        ' modification date, in that order.
        s_ref = FISISV_RecupStruct(0, buffer_ref, 500)
        If s_ref < 0 Then TrapSSVError(s_ref)
        gsvacteTB21.Buffer = buffer_ref
        ver_ref = gsvacteTB21.Champ(0)
        ver_ccam = gsvacteTB21.Champ(1)
        dte_mdf = gsvacteTB21.Champ(2)

        ' Only the two version fields decide whether reindexing is needed; the stored
        ' DateModification is read but never compared.
        If bForcerReindexation = False Then
            nid_varref = CCAM_LireParametre("VersionReferentiel")
            ncomment = CCAM_LireParametre("VersionCCAM")
            nver_log = CCAM_LireParametre("DateModification")

            If (ver_ref = nid_varref And ver_ccam = ncomment) Then
                Return True
            Else
                ' Answering No keeps the current tables and still returns True, so callers go on
                ' with the old index.
                If MsgBox("Le référentiel CCAM a été mis à jour sur votre ordinateur." & vbCrLf & "TransCAM doit procéder à une réindexation de la base de données CCAM." & vbCrLf & "Ce traitement peut durer de 1 à 5 minutes selon la puissance de votre ordinateur." & vbCrLf & vbCrLf & "Voulez-vous démarrer l'indexation maintenant ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, CCAM_TITRE) = MsgBoxResult.No Then Return True
            End If
        End If


        Cursor.Current = Cursors.WaitCursor
        If bAvecFenetre Then
            fRefInd = New CCAMreindex
            fRefInd.Show()
            fRefInd.Label1.Text = "Préparation de l'indexation..."
            ' parentRect is defined outside this module; the progress form is placed 20 pixels
            ' right and down from its corner.
            fRefInd.Left = parentRect.Left + 20
            fRefInd.Top = parentRect.Top + 20
            fRefInd.Activate()
        End If
        ' DoEvents lets the new form paint before the long loop starts.
        System.Windows.Forms.Application.DoEvents()

        'Gestion anti-clignotement
        Cursor.Current = Cursors.WaitCursor

        On Error GoTo L0

        'Considérer que l'indexation est tjs à faire
        s_ref = CCAM_EcrireParametre("VersionReferentiel", "")
        s_ref = CCAM_EcrireParametre("VersionCCAM", "")
        s_ref = CCAM_EcrireParametre("DateModification", "")

        'Mise à vide de la table des actes
        CCAM_db.Execute("delete from CCAM_Arborescence")
        CCAM_db.Execute("delete from CCAM_Acte")
        CCAM_arbo = CCAM_db.OpenRecordset("select * from CCAM_Arborescence", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        CCAM_acte = CCAM_db.OpenRecordset("select * from CCAM_Acte", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' An empty filter selects every act; the matching code list is read from structure 0
        ' below.
        s_ref = FISISV_SRT_RechercherParFiltre("")
        If TrapSSVError(s_ref) Then
            Cursor.Current = vbNormal
            If bAvecFenetre Then fRefInd.Close()
            Return False
        End If

        buffer_ref = New String(" "c, CCAM_TAILLE_BUFFER_LISTE_ACTE)
        ' In the returned group, field 0 holds the number of acts and fields 1 to N hold the act
        ' codes, which is why the loop below runs from 1 to Champ(0).
        s_ref = FISISV_RecupStruct(0, buffer_ref, CCAM_TAILLE_BUFFER_LISTE_ACTE)
        If s_ref < 0 Then TrapSSVError(s_ref)
        gsvacte.Buffer = buffer_ref
        buffer_ref = ""


        If bAvecFenetre Then
            fRefInd.Gauge1.Minimum = 0
            ' The count is converted to Short, so the gauge maximum is limited to 32767 acts.
            fRefInd.Gauge1.Maximum = CType(gsvacte.Champ(0), Short)
            fRefInd.Label1.Text = ""
        End If
        System.Windows.Forms.Application.DoEvents()
        'Gestion anti-clignotement
        Cursor.Current = Cursors.WaitCursor

        ' Group 3100 carries a single act code; it is built once here, and only its field 0 is
        ' changed for each act inside the loop.
        gsvacteCCAM.SupprimerChamps()
        gsvacteCCAM.TypeDeGroupe = 3100
        gsvacteCCAM.AjouterChamp("")

        For index_pile = 1 To CInt(gsvacte.Champ(0))
            If bAvecFenetre Then
                fRefInd.Gauge1.Value = index_pile
                fRefInd.Label1.Text = "Indexation de la CCAM en cours, acte " & CStr(fRefInd.Gauge1.Value) & "/" & CStr(fRefInd.Gauge1.Maximum)
                fRefInd.Activate()
            End If
            System.Windows.Forms.Application.DoEvents()

            'Gestion anti-clignotement
            Cursor.Current = Cursors.WaitCursor

            ' Each act needs a fresh input zone holding only its own code, so Commencer and
            ' Completer are called again on every pass.
            gsvacteCCAM.Champ(0) = gsvacte.Champ(index_pile)

            s_ref = FISISV_SRT_CommencerZoneEntree
            If TrapSSVError(s_ref) Then
                Cursor.Current = vbNormal
                If bAvecFenetre Then fRefInd.Close()
                Return False
            End If

            s_ref = FISISV_SRT_CompleterZoneEntree(gsvacteCCAM.Buffer, gsvacteCCAM.Taillebuffer)
            If TrapSSVError(s_ref) Then
                Cursor.Current = vbNormal
                If bAvecFenetre Then fRefInd.Close()
                Return False
            End If

            ' Lookups use today's date. A status of &HD003 skips this act completely: no tree node
            ' and no CCAM_Acte row are written. Any other error ends the indexation.
            s_ref = FISISV_SRT_ConsulterDonnee("CCAM-16a", Now.ToString("yyyyMMdd"))
            If s_ref <> &HD003 Then
                If TrapSSVError(s_ref) Then
                    Cursor.Current = vbNormal
                    If bAvecFenetre Then fRefInd.Close()
                    Return False
                End If

                buffer_ref = New String(" "c, CCAM_TAILLE_BUFFER_LECTURE_ACTE)
                s_ref = FISISV_RecupStruct(0, buffer_ref, CCAM_TAILLE_BUFFER_LECTURE_ACTE)
                If s_ref < 0 Then TrapSSVError(s_ref)
                ' The CCAM-16a group lists the act's chapter headings; CCAM_CreerArborescence
                ' turns them into nested CCAM_Arborescence rows and returns the id of the
                ' innermost node, which becomes the act's parent.
                gsvcourant.Buffer = buffer_ref

                idparent = CCAM_CreerArborescence(gsvcourant, 1)

                s_ref = FISISV_SRT_ConsulterDonnee("CCAM-7", Now.ToString("yyyyMMdd"))
                If TrapSSVError(s_ref) Then
                    Cursor.Current = vbNormal
                    If bAvecFenetre Then fRefInd.Close()
                    Return False
                End If

                buffer_ref = New String(" "c, CCAM_TAILLE_BUFFER_LECTURE_ACTE)
                s_ref = FISISV_RecupStruct(0, buffer_ref, CCAM_TAILLE_BUFFER_LECTURE_ACTE)
                If s_ref < 0 Then TrapSSVError(s_ref)
                gsvacteTB21.Buffer = buffer_ref
                ' The short label (CCAM-7) is cut to 70 characters before it is stored.
                libelle_court = Left(gsvacteTB21.Champ(0), 70)

                s_ref = FISISV_SRT_ConsulterDonnee("CCAM-8", Now.ToString("yyyyMMdd"))
                If TrapSSVError(s_ref) Then
                    Cursor.Current = vbNormal
                    If bAvecFenetre Then fRefInd.Close()
                    Return False
                End If

                buffer_ref = New String(" "c, CCAM_TAILLE_BUFFER_LECTURE_ACTE)
                s_ref = FISISV_RecupStruct(0, buffer_ref, CCAM_TAILLE_BUFFER_LECTURE_ACTE)
                If s_ref < 0 Then TrapSSVError(s_ref)
                gsvacteTB21.Buffer = buffer_ref
                libelle = gsvacteTB21.Champ(0)

                s_ref = FISISV_SRT_ConsulterDonnee("CCAM-11", Now.ToString("yyyyMMdd"))
                If TrapSSVError(s_ref) Then
                    Cursor.Current = vbNormal
                    If bAvecFenetre Then fRefInd.Close()
                    Return False
                End If

                buffer_ref = New String(" "c, CCAM_TAILLE_BUFFER_LECTURE_NOTES)
                s_ref = FISISV_RecupStruct(0, buffer_ref, CCAM_TAILLE_BUFFER_LECTURE_NOTES)
                If s_ref < 0 Then TrapSSVError(s_ref)
                gsvacteTB21.Buffer = buffer_ref
                ' Notes use the larger 30000-character read buffer.
                notes = gsvacteTB21.Champ(0)

                ' Passes the code, labels, notes and parent id gathered above; CCAM_CreerActe
                ' either adds the act or re-parents an existing row with the same code.
                CCAM_CreerActe(gsvacte.Champ(index_pile), libelle_court, libelle, notes, idparent)
            End If
        Next index_pile

        'Recherche des MC
        Dim gsvmctb211 As New GroupeSV

        ' The keyword list is read in its own input zone. Errors here are only reported by
        ' TrapSSVError and do not stop the run.
        s_ref = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(s_ref)

        gsvmctb211.SupprimerChamps()

        s_ref = FISISV_SRT_ConsulterDonnee("TB21-1", Now.ToString("yyyyMMdd"))
        TrapSSVError(s_ref)

        buffer_ref = New String(" "c, CCAM_TAILLE_BUFFER_LISTE_MC)
        ' The status of this read is not tested, so a failed read leaves the space-filled buffer
        ' to be parsed.
        s_ref = FISISV_RecupStruct(0, buffer_ref, CCAM_TAILLE_BUFFER_LISTE_MC)

        gsvmctb211.Buffer = buffer_ref

        If bAvecFenetre Then
            fRefInd.Label1.Text = "Indexation de la CCAM en cours, récupération de la liste des mots-clés"
            fRefInd.Activate()
            'Gestion anti-clignotement
            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
        End If

        ' Keywords are fully replaced on every run.
        CCAM_db.Execute("delete from CCAM_MotsCles")
        rsmc = CCAM_db.OpenRecordset("select * from CCAM_MotsCles", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' Field 0 is skipped and fields 1 to NombreDeChamps-1 are inserted, each cut to 50
        ' characters.
        For i = 1 To gsvmctb211.NombreDeChamps - 1
            rsmc.AddNew()
            rsmc.Fields("mc").Value = Left(gsvmctb211.Champ(i), 50)
            rsmc.Update()
        Next i

        ' The new versions are stored only after every table has been rebuilt, so a later call
        ' skips indexation only after a complete run.
        s_ref = CCAM_EcrireParametre("VersionReferentiel", ver_ref)
        s_ref = CCAM_EcrireParametre("VersionCCAM", ver_ccam)
        s_ref = CCAM_EcrireParametre("DateModification", dte_mdf)
        If bAvecFenetre Then fRefInd.Close()
        Cursor.Current = vbNormal
        Return True

' L0 closes the progress window and then falls through into L1, which restores the cursor, shows
' the error number and text, and returns False.
L0:
        If bAvecFenetre Then fRefInd.Close()
L1:
        Cursor.Current = vbNormal
        MsgBox("Une erreur " & Err.Number & " a été rencontrée pendant l'indexation de la base CCAM :" & vbCrLf & ErrorToString() & vbCrLf & vbCrLf & "L'indexation n'a pas été effectuée.", MsgBoxStyle.Critical, CCAM_TITRE)
        Return False
    End Function
    ''' <summary>
    ''' Returns the characters of p before the first CR or LF, dropping the line break itself. For
    ''' example, "Tete" &amp; vbCrLf &amp; "Cou" gives "Tete". A string with no CR or LF comes back
    ''' whole.
    ''' </summary>
    Private Function CCAM_RecupererPremiereLigne(ByRef p As String) As String
        Dim tempo As String
        Dim i As Integer
        Dim code As Short

        tempo = ""

        i = 1
        Do
            code = CShort(Asc(Mid(p, i, 1)))
            If code <> 10 And code <> 13 Then tempo = tempo & Chr(code)
            i = i + 1
        Loop While i <= Len(p) And code <> 10 And code <> 13

        Return tempo
    End Function

    ''' <summary>
    ''' Keeps only ASCII letters and digits, so "Acte, Cou 2" becomes "ActeCou2". Accented letters,
    ''' spaces and punctuation are dropped. The result is the search key used to match tree
    ''' headings.
    ''' </summary>
    Private Function CCAM_Compress(ByRef p As String) As String
        Dim tempo As String
        Dim i As Integer
        Dim code As Short

        tempo = ""

        For i = 1 To Len(p)
            code = CShort(Asc(Mid(p, i, 1)))
            If (code >= 65 And code <= 90) Or (code >= 97 And code <= 122) Or (code >= 48 And code <= 57) Then tempo = tempo & Chr(code)
        Next i

        Return tempo
    End Function

    ''' <summary>
    ''' Adds an act row with its labels, notes and parent node, or, if a row with the same code
    ''' already exists, only moves it under the new parent. The function always returns an empty
    ''' string.
    ''' </summary>
    Private Function CCAM_CreerActe(ByRef acte As String, ByRef libelle_court As String, ByRef libelle As String, ByRef notes As String, ByRef parent As Integer) As Object

        CCAM_CreerActe = ""

        ' Quotes in the code are doubled for the FindFirst criteria. The search is skipped on an
        ' empty set, and the test below then relies on RecordCount instead of NoMatch.
        If CCAM_acte.RecordCount > 0 Then CCAM_acte.FindFirst("acte = '" & Replace(acte, "'", "''") & "'")

        If CCAM_acte.NoMatch Or CCAM_acte.RecordCount <= 0 Then
            CCAM_acte.AddNew()
            CCAM_acte.Fields("acte").Value = acte
            CCAM_acte.Fields("libelle_court").Value = libelle_court
            CCAM_acte.Fields("libelle").Value = libelle
            CCAM_acte.Fields("notes").Value = notes
            CCAM_acte.Fields("parent").Value = parent
            CCAM_acte.Update()
        Else
            ' An existing row keeps its first labels and notes; only the parent link is changed.
            If CCAM_acte.Fields("parent").Value <> parent Then
                CCAM_acte.Edit()
                CCAM_acte.Fields("parent").Value = parent
                CCAM_acte.Update()
            End If
        End If

    End Function
    ''' <summary>
    ''' Keeps the largest trimmed length seen so far in a Static that survives between calls; no
    ''' code in this module reads it.
    ''' </summary>
    Private Sub DebugTailleBufferMax(ByRef p As String)
        Static v_max As Integer
        If Len(Trim(p)) > v_max Then v_max = Len(Trim(p))
    End Sub
    ''' <summary>
    ''' Walks the heading list of one act from the outermost heading inward, creating or reusing one
    ''' CCAM_Arborescence row per level, and returns the id of the node at Index. Field 0 holds the
    ''' number of headings; the highest index is the root.
    ''' </summary>
    Private Function CCAM_CreerArborescence(ByRef gsvarbo As GroupeSV, ByRef Index As Integer) As Integer
        Dim libelle As String
        Dim libelle_recherche As String
        Dim notes As String
        Dim tempo As String
        Dim idparent As Integer

        ' The recursion goes down to the last heading first, so each node's parent id is already
        ' known when the node is written. With Champ(0) = "3", index 3 gets parent 0 and niveau 1,
        ' index 2 gets niveau 2, and index 1 gets niveau 3; the id returned for index 1 becomes
        ' the act's parent.
        If Index < Val(gsvarbo.Champ(0)) Then
            idparent = CCAM_CreerArborescence(gsvarbo, Index + 1)
        Else
            idparent = 0
        End If

        ' A heading's first line is its title, cut to 255 characters. Everything after that title
        ' becomes the node's notes, with surrounding spaces and leading line breaks removed.
        tempo = CCAM_RecupererPremiereLigne(gsvarbo.Champ(Index))
        libelle = Left(tempo, 255)
        libelle_recherche = CCAM_Compress(libelle)
        tempo = Trim(Right(gsvarbo.Champ(Index), (Len(gsvarbo.Champ(Index)) - Len(libelle))))
        notes = CCAM_EnleverPremiersCRLF(tempo)

        ' Nodes are shared between acts: a heading with the same compressed title under the same
        ' parent reuses the existing row, so acts from one chapter end up under one node.
        If CCAM_arbo.RecordCount > 0 Then CCAM_arbo.FindFirst("libelle_recherche = '" & libelle_recherche & "' and parent = " & idparent)
        If Not CCAM_arbo.NoMatch And CCAM_arbo.RecordCount > 0 Then
            idparent = CType(CCAM_arbo.Fields("id").Value, Integer)
        Else
            CCAM_arbo.AddNew()
            CCAM_arbo.Fields("libelle").Value = libelle
            CCAM_arbo.Fields("libelle_recherche").Value = libelle_recherche
            CCAM_arbo.Fields("notes").Value = notes
            ' Levels count from the root: niveau = heading count - Index + 1.
            CCAM_arbo.Fields("niveau").Value = CDbl(gsvarbo.Champ(0)) - Index + 1
            CCAM_arbo.Fields("parent").Value = idparent
            ' The new row's id is read before Update, while the record being added is still
            ' current, so it can be returned to the caller.
            idparent = CType(CCAM_arbo.Fields("id").Value, Integer)
            CCAM_arbo.Update()
        End If

        Return idparent
    End Function
    ''' <summary>
    ''' Removes the leading CR and LF characters. p is ByRef, so the caller's string is changed as
    ''' well. A string made only of CR/LF characters comes back empty.
    ''' </summary>
    Private Function CCAM_EnleverPremiersCRLF(ByRef p As String) As String
        If Len(p) = 0 Then Return ""
        Do While Len(p) > 0 AndAlso (Asc(Left(p, 1)) = 10 Or Asc(Left(p, 1)) = 13)
            p = Right(p, Len(p) - 1)
        Loop
        Return p
    End Function

    ''' <summary>
    ''' Opens CCAM_db once; later calls return True without doing anything. The database path is
    ''' looked up under [section] Champ, first in FISIccam.ini, then in tcecini, then in fichierini.
    ''' Only that last lookup has a default: bd\CCAM.mdb under the application folder.
    ''' </summary>
    Public Function CCAM_Init(ByRef fichierini As String, ByRef section As String, ByRef Champ As String) As Boolean
        Dim Var As String = Space(255)
        Dim k As Integer

        If CCAM_db Is Nothing Then
            ' FISIccam.ini has no folder, so GetPrivateProfileString looks for it in the Windows
            ' directory. k is the number of characters copied; 0 means the key was not found or
            ' was empty.
            k = GetPrivateProfileString(section, Champ, "", Var, 255, "FISIccam.ini")
            If k = 0 Then k = GetPrivateProfileString(section, Champ, "", Var, 255, tcecini)
            If k = 0 Then k = GetPrivateProfileString(section, Champ, My.Application.Info.DirectoryPath & "\bd\CCAM.mdb", Var, 255, fichierini)
            On Error GoTo L0
            ' Left(Var, k) removes the space padding and the terminating character from the fixed
            ' 255-character buffer.
            CCAM_db = DAODBEngine_definst.OpenDatabase(Left(Var, k))
            CCAM_ini = fichierini
        End If
        Return True
L0:
        ' Errors 3044 and 3024 mean the database file could not be opened, so the message shows
        ' the path and the ini key to check; any other error gets a general message.
        If Err.Number = 3044 Or Err.Number = 3024 Then   '3044  : Impossible d'ouvrir la base de données
            MsgBox("Erreur " & Err.Number & " : " & ErrorToString() & vbCrLf & vbCrLf & "Impossible d'ouvrir la base de données CCAM (" & Left(Var, k) & ")" & vbCrLf & "Vérifiez la présence de la base et le paramètre [" & section & "/" & Champ & "] du fichier '" & fichierini & "'", MsgBoxStyle.Critical, CCAM_TITRE)
        Else
            MsgBox("Erreur " & Err.Number & " : " & ErrorToString() & vbCrLf & vbCrLf & "Impossible d'initialiser les fonctions CCAM", MsgBoxStyle.Critical, CCAM_TITRE)
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads a value from the ccam_parametres key-value table, returning "" when the key is
    ''' missing. The key is inserted into the SQL unescaped, so it must not contain a quote.
    ''' </summary>
    Private Function CCAM_LireParametre(ByRef param As String) As String
        Dim rs_par As DAO.Recordset

        rs_par = CCAM_db.OpenRecordset("select * from ccam_parametres where parametre = '" & param & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If rs_par.EOF Then
            CCAM_LireParametre = ""
        Else
            CCAM_LireParametre = rs_par.Fields("valeur").Value
        End If
        rs_par.Close()
    End Function
    ''' <summary>
    ''' Writes a key-value pair to ccam_parametres, adding the row if it is missing or overwriting
    ''' it if present. Always returns True; DAO errors propagate to the caller.
    ''' </summary>
    Private Function CCAM_EcrireParametre(ByRef param As String, ByRef valeur As String) As Boolean
        Dim rs_par As DAO.Recordset

        rs_par = CCAM_db.OpenRecordset("select * from ccam_parametres where parametre = '" & param & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs_par.EOF Then
            rs_par.AddNew()
            rs_par.Fields("parametre").Value = param
            rs_par.Fields("valeur").Value = valeur
            rs_par.Update()
        Else
            rs_par.Edit()
            rs_par.Fields("valeur").Value = valeur
            rs_par.Update()
        End If
        rs_par.Close()


        Return True
    End Function

    ''' <summary>
    ''' Shows the referential version details (version, CCAM version, modification date, variant,
    ''' comment, library version) from fields 0 to 5 of the structure that FISISV_SRT_LireVersion
    ''' leaves behind.
    ''' </summary>
    Public Sub CCAM_AffichageVersionReferentiel()
        Dim s_ref As Integer
        Dim gsvtb214 As New GroupeSV
        Dim buffer_ref As String
        Dim msg As String


        s_ref = FISISV_SRT_LireVersion
        TrapSSVError(s_ref)

        buffer_ref = New String(" "c, 10000)
        s_ref = FISISV_RecupStruct(0, buffer_ref, 10000)
        gsvtb214.Buffer = buffer_ref

        msg = "Version de la CCAM utilisée : " & vbCrLf & vbCrLf

        msg = msg & "Version du réferentiel : " & gsvtb214.Champ(0) & vbCrLf
        msg = msg & "Version base CCAM : " & gsvtb214.Champ(1) & vbCrLf
        ' A 12-character date is taken as yyyyMMdd followed by four time digits and shown as
        ' dd/MM/yyyy, dropping the time; any other length is shown unchanged.
        If Len(gsvtb214.Champ(2)) = 12 Then 'cas où date modif renvoyée avec HH:MM
            msg = msg & "Date de modification : " & Mid(gsvtb214.Champ(2), 7, 2) & "/" & Mid(gsvtb214.Champ(2), 5, 2) & "/" & Left(gsvtb214.Champ(2), 4) & vbCrLf
        Else
            msg = msg & "Date de modification : " & gsvtb214.Champ(2) & vbCrLf
        End If

        msg = msg & "Variante référentiel : " & gsvtb214.Champ(3) & vbCrLf
        msg = msg & "Commentaire : " & gsvtb214.Champ(4) & vbCrLf
        msg = msg & "Version partie logicielle : " & gsvtb214.Champ(5) & vbCrLf

        MsgBox(msg, MsgBoxStyle.Information, CCAM_TITRE)

    End Sub

    ''' <summary>
    ''' Returns the text before the first space, trimmed, so an item such as "ABCD123 label" gives
    ''' "ABCD123". Text without a space is returned trimmed.
    ''' </summary>
    Public Function CCAM_RenvoyerCodeCombo(ByRef p As String) As String
        Dim i As Short
        i = CShort(InStr(1, p, " ", CompareMethod.Text))
        If i = 0 Then
            CCAM_RenvoyerCodeCombo = Trim(p)
        Else
            CCAM_RenvoyerCodeCombo = Trim(Left(p, i - 1))
        End If
    End Function

    ''' <summary>
    ''' Checks whether the act and activity pair is allowed for a specialty by reading the CCAM-32a
    ''' specialty list one structure at a time.
    ''' </summary>
    Public Function OBSOLETE_CCAM_ActeCompatibleSpecialite(ByRef pDate As Date, ByRef pActe As String, ByRef pSpecialite As String, ByRef pActivite As String) As Boolean
        Dim s_ref As Integer
        Dim G As New GroupeSV
        Dim j As Integer
        Dim buffer_ref As String

        G.SupprimerChamps()
        G.TypeDeGroupe = 3101
        G.AjouterChamp(pActe)
        G.AjouterChamp(pActivite)

        s_ref = FISISV_SRT_CommencerZoneEntree
        If TrapSSVError(s_ref) Then
            Return False
        End If

        s_ref = FISISV_SRT_CompleterZoneEntree(G.Buffer, G.Taillebuffer)
        If TrapSSVError(s_ref) Then Return False

        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-32a", pDate.ToString("yyyyMMdd"))
        ' Any status other than 0 means the act is not compatible, without calling TrapSSVError.
        If s_ref <> 0 Then Return False

        j = 0
        ' Reads structures 0, 1, 2... while RecupStruct returns &HC26, and stops at the first
        ' other status. Each specialty code is left-padded to two digits, so "1" matches "01".
        Do
            buffer_ref = New String(" "c, 1000)
            s_ref = FISISV_RecupStruct(j, buffer_ref, 1000)
            If s_ref = &HC26 Then
                G.Buffer = buffer_ref
                If G.Champ(0).PadLeft(2, "0"c) = pSpecialite Then Return True
            End If
            j = j + 1
        Loop While s_ref = &HC26
        Return False
    End Function

    ''' <summary>
    ''' Converts an amount in cents from the referential to a Decimal: "12345" gives 123.45. Val
    ''' reads only the leading numeric part, so "" gives 0.
    ''' </summary>
    Public Function CCAM_Montant2Currency(ByRef mt As String) As Decimal

        Return CDec(Val(mt) / 100)
    End Function

    ''' <summary>
    ''' Reads the unit price of an act from the local ActesCCAM table in bdd, returning 0 for an
    ''' unknown code.
    ''' </summary>
    Public Function CCAM_RecupMontantHR(acte As String) As Decimal
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select PrixUnitaire from ActesCCAM where CodeActeCCAM = '" & Replace(acte, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            CCAM_RecupMontantHR = 0
        Else
            CCAM_RecupMontantHR = rs.Fields("PrixUnitaire").Value
        End If
        rs.Close()
    End Function

    ''' <summary>
    ''' Same lookup on ActesCCAM for the label; a missing row or a null field gives "".
    ''' </summary>
    Public Function CCAM_RecupLibelleHR(acte As String) As String
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select Libelle from ActesCCAM where CodeActeCCAM = '" & Replace(acte, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            CCAM_RecupLibelleHR = ""
        Else
            CCAM_RecupLibelleHR = videsinull(rs.Fields("Libelle"))
        End If
        rs.Close()
    End Function

    ''' <summary>
    ''' Same lookup on ActesCCAM for the grouping code; a missing row or a null field gives "".
    ''' </summary>
    Public Function CCAM_RecupCodeRegroupementHR(acte As String) As String
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select CodeRegroupement from ActesCCAM where CodeActeCCAM = '" & Replace(acte, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            CCAM_RecupCodeRegroupementHR = ""
        Else
            CCAM_RecupCodeRegroupementHR = videsinull(rs.Fields("CodeRegroupement"))
        End If
        rs.Close()
    End Function

    ''' <summary>
    ''' Returns the act's base amount for an activity and phase at pDateRef, and sets outActeModifie
    ''' from the second result structure. If [general] tarifOM is 1 in tcecini, the amount is then
    ''' multiplied by the factor from getPourcentModificationCCAM_DOM.
    ''' </summary>
    Public Function CCAM_RecupMontant(ByVal acte As String, ByVal activite As String, ByVal phase As String, ByVal pDateRef As Date, ByRef outActeModifie As Boolean) As Decimal
        Dim s_ref As Integer
        Dim gsvmontant As New GroupeSV
        Dim buffer_ref As String

        CCAM_RecupMontant = 0

        gsvmontant.SupprimerChamps()
        gsvmontant.TypeDeGroupe = 3102
        gsvmontant.AjouterChamp(acte)
        gsvmontant.AjouterChamp(activite)
        gsvmontant.AjouterChamp(phase)

        ' Two groups go into one input zone: 3102 (act, activity, phase), then 3103 (tariff
        ' contexts for the date). The Commencer and first Completer statuses are overwritten
        ' without being checked.
        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_CompleterZoneEntree(gsvmontant.Buffer, gsvmontant.Taillebuffer)

        gsvmontant.SupprimerChamps()
        gsvmontant.TypeDeGroupe = 3103
        gsvmontant.AjouterChamp(contextetarifairePS(pDateRef))
        gsvmontant.AjouterChamp(contextetarifaireBS(pDateRef))
        s_ref = FISISV_SRT_CompleterZoneEntree(gsvmontant.Buffer, gsvmontant.Taillebuffer)

        ' Only the status of the last Completer call reaches TrapSSVError.
        TrapSSVError(s_ref)
        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-37", pDateRef.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            ' Structure 0 holds the amount in cents only when RecupStruct returns &HC2D; otherwise
            ' the amount stays 0.
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2D Then
                gsvmontant.Buffer = buffer_ref
                CCAM_RecupMontant = CCAM_Montant2Currency(gsvmontant.Champ(0))
            End If
            ' Structure 1 is read into the same buffer; a status of &HC3A sets outActeModifie to
            ' True and any other status sets it to False.
            If FISISV_RecupStruct(1, buffer_ref, 30000) = &HC3A Then outActeModifie = True Else outActeModifie = False

        Else
            CCAM_RecupMontant = 0
            outActeModifie = False
        End If

        If GetPrivateProfileint("general", "tarifOM", 0, tcecini) = 1 Then
            ' récupérer le % de modif des OM par rapport à la métropole
            Dim modifOMDOM As Double = getPourcentModificationCCAM_DOM(acte, activite, phase, pDateRef)
            ' With a factor of 1.15, an amount of 100.00 becomes 115.00. The product is a Double
            ' and is narrowed back to Decimal because Option Strict is Off.
            CCAM_RecupMontant = CCAM_RecupMontant * modifOMDOM
        End If

    End Function

    ''' <summary>
    ''' Returns the multiplier that turns a mainland amount into the amount used when tarifOM is on.
    ''' It reads CCAM-47a for the act, activity and phase with the fixed value 971 as group 3120,
    ''' divides the value by 1000 ("1150" gives 1.15), and returns 1.0 when the lookup fails.
    ''' </summary>
    Public Function getPourcentModificationCCAM_DOM(acte As String, activite As String, phase As String, pDateRef As Date) As Double
        Dim s_ref As Integer
        Dim buffer_ref As String
        Dim result As Double = 1.0
        ' la base donne le mt hors métropole pour un montant lu sur la feuille de soins

        Dim gsv As New GroupeSV
        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3120
        gsv.AjouterChamp(CStr(971))
        s_ref = FISISV_SRT_CommencerZoneEntree()
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3102
        gsv.AjouterChamp(acte)
        gsv.AjouterChamp(activite)
        gsv.AjouterChamp(phase)
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        ' Only the status of the second Completer call is checked.
        TrapSSVError(s_ref)

        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-47a", pDateRef.ToString("yyyyMMdd"))

        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2A Then
                gsv.Buffer = buffer_ref
                result = CDbl(gsv.Champ(0)) / 1000
            End If

        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns the short label (CCAM-7) or, when libLong is True, the long label (CCAM-8) of an
    ''' act. It always uses today's date, and returns "" unless the lookup succeeds and RecupStruct
    ''' returns &amp;HC28.
    ''' </summary>
    Public Function CCAM_RecupLibelle(ByRef libLong As Boolean, ByRef acte As String) As String
        Dim s_ref As Integer
        Dim g As New GroupeSV
        Dim buffer_ref As String
        Dim libelle As String
        Dim idtable As String

        libelle = ""
        If libLong = False Then
            idtable = "CCAM-7"
        Else
            idtable = "CCAM-8"
        End If
        g.SupprimerChamps()
        g.TypeDeGroupe = 3100
        g.AjouterChamp(acte)
        s_ref = FISISV_SRT_CommencerZoneEntree()
        s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)
        s_ref = FISISV_SRT_ConsulterDonnee(idtable, Today.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC28 Then
                g.Buffer = buffer_ref

                libelle = g.Champ(0)
            End If
        Else
            libelle = ""
        End If
        Return libelle
    End Function


    ''' <summary>
    ''' Searches the loaded listeCCAM_HorsCabinet for the act with activity "1". On the first match
    ''' it opens FormCreateActeCCAM modally to create the act and returns the form's okRetour; with
    ''' no match, or with no list loaded, it returns False.
    ''' </summary>
    Public Function CCAM_ActeExiste_HorsCabinet(acte As String) As Boolean
        If listeCCAM_HorsCabinet Is Nothing Then
            ' pas de liste chargée sur un poste satellite
            Return False
        End If

        For i As Integer = 0 To listeCCAM_HorsCabinet.Count - 1
            If listeCCAM_HorsCabinet(i).code = acte And listeCCAM_HorsCabinet(i).codeActivite = "1" Then
                Dim form As New FormCreateActeCCAM()
                form.creationALaVolee = True
                form.ligneActe = listeCCAM_HorsCabinet(i)
                form.ShowDialog()
                Dim result As Boolean = form.okRetour
                form = Nothing
                Return result
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' True when the code exists in the local ActesCCAM table in bdd.
    ''' </summary>
    Public Function CCAM_ActeExisteHorsReferentiel(acte As String) As Boolean
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select * from ActesCCAM where CodeActeCCAM = '" & Replace(acte, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        CCAM_ActeExisteHorsReferentiel = Not rs.EOF
        rs.Close()
        rs = Nothing
    End Function
    ''' <summary>
    ''' Asks the referential (table CCAM-1) whether an act code exists at the given date, using the
    ''' module-wide gsvmotcle group, whose fields and type this call overwrites.
    ''' </summary>
    Public Function CCAM_ActeExiste(DateReference As Date, ByVal acte As String) As Boolean
        Dim c As String = Space(10000)
        Dim i As Integer
        Dim s_ref As Integer

        s_ref = FISISV_SRT_CommencerZoneEntree
        TrapSSVError(s_ref)

        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3100
        gsvmotcle.AjouterChamp(acte)
        s_ref = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(s_ref)

        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-1", DateReference.ToString("yyyyMMdd"))
        ' These two statuses give False directly; every other status, including other errors, goes
        ' on to read structure 0.
        If s_ref = &HD002 Or s_ref = &H9001 Then 'Error caused by a bad SRTLIB.DLL,9001=36865
            CCAM_ActeExiste = False
        Else
            s_ref = FISISV_RecupStruct(0, c, 10000)
            gsvmotcle.Buffer = c

            ' The answer counts only when the returned group has type 3116. i is never assigned,
            ' so field 0 is the one tested against "O".
            If gsvmotcle.TypeDeGroupe = 3116 Then
                'Code Retour. Retour standard d'une fonction logique. Format : 'O','N','E'. Ce code donne une information explicite si non 'O'.

                If gsvmotcle.Champ(i) = "O" Then
                    CCAM_ActeExiste = True
                    Exit Function
                End If
            End If
            CCAM_ActeExiste = False

        End If
    End Function

    ''' <summary>
    ''' Records how often a practitioner bills an act, in CCAM_Praticien. Rows are keyed by
    ''' practitioner, code, amount, activity and phase, so the same act at a different amount gets
    ''' its own row. Amounts of zero or below are not recorded.
    ''' </summary>
    Public Sub CCAM_AugmenterFrequenceActe(ByRef db As DAO.Database, ByRef IdPS As Integer, ByRef act As String, ByRef montant As Decimal, ByRef activite As String, ByRef phase As String)
        Dim rs As DAO.Recordset = Nothing

        If montant > 0 Then
            rs = db.OpenRecordset("select * from CCAM_Praticien " & _
            " where idps = " & IdPS & _
            " and code_acte = '" & Replace(act, "'", "''") & "'" & _
            " and montant = " & Mt2SQl(montant) & _
            " and activite = '" & Replace(activite, "'", "''") & "'" & _
            " and phase = '" & Replace(phase, "'", "''") & "' " & _
            "", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs.EOF Then
                ' A new row gets both referential labels and a frequency of 1; acteperso False
                ' marks it as created by use rather than by the user.
                rs.AddNew()
                rs.Fields("idps").Value = IdPS
                rs.Fields("code_acte").Value = act
                rs.Fields("activite").Value = activite
                rs.Fields("phase").Value = phase
                rs.Fields("libelle").Value = CCAM_RecupLibelle(False, act)
                rs.Fields("libelle_long").Value = CCAM_RecupLibelle(True, act)
                rs.Fields("montant").Value = montant
                rs.Fields("acteperso").Value = False    'l'acte est créé par l'utilisation
                rs.Fields("frequence").Value = 1
                rs.Update()
            Else
                rs.Edit()
                ' An existing row only has its frequency raised by one.
                rs.Fields("frequence").Value = rs.Fields("frequence").Value + 1
                rs.Update()
            End If
            rs.Close()
            rs = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Turns a Decimal into a SQL numeric literal by replacing every comma from the
    ''' culture-formatted CStr with a dot: 12,5 becomes "12.5". A dot-formatted string passes
    ''' through unchanged.
    ''' </summary>
    Public Function Mt2SQl(ByRef mt As Decimal) As String
        Dim i As Short
        Dim tempo As String
        Dim p As String

        tempo = ""
        p = CStr(mt)
        For i = 1 To Len(p)
            If Mid(p, i, 1) = "," Then
                tempo = tempo & "."
            Else
                tempo = tempo & Mid(p, i, 1)
            End If
        Next i
        Return tempo
    End Function

    ''' <summary>
    ''' Returns the trimmed grouping code of an act and activity from CCAM-42, or "" when the lookup
    ''' fails or RecupStruct does not return &amp;HC2E.
    ''' </summary>
    Public Function CCAM_RecupCodeRegroupement(ByVal pActe As String, ByVal activite As String, ByRef pDateRef As Date) As String
        Dim s_ref As Integer
        Dim g As New GroupeSV
        Dim buffer_ref As String

        CCAM_RecupCodeRegroupement = ""

        g.SupprimerChamps()
        g.TypeDeGroupe = 3101
        g.AjouterChamp(pActe)
        g.AjouterChamp(activite)
        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)
        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-42", pDateRef.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2E Then
                g.Buffer = buffer_ref
                CCAM_RecupCodeRegroupement = Trim(g.Champ(0))
            Else
                CCAM_RecupCodeRegroupement = ""
            End If
        Else
            CCAM_RecupCodeRegroupement = ""
        End If
    End Function

    ''' <summary>
    ''' Returns the CCAM-39 amount for the act, activity and phase converted from cents, or 0.
    ''' Unlike CCAM_RecupMontant, no tariff-context group is pushed.
    ''' </summary>
    Public Function CCAM_RecupSupplementCharge(ByRef acte As String, ByRef activite As String, ByRef phase As String, ByRef pDateRef As Date) As Decimal
        Dim s_ref As Integer
        Dim gsvmontant As New GroupeSV
        Dim buffer_ref As String

        CCAM_RecupSupplementCharge = 0

        gsvmontant.SupprimerChamps()
        gsvmontant.TypeDeGroupe = 3102
        gsvmontant.AjouterChamp(acte)
        gsvmontant.AjouterChamp(activite)
        gsvmontant.AjouterChamp(phase)

        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_CompleterZoneEntree(gsvmontant.Buffer, gsvmontant.Taillebuffer)

        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-39", pDateRef.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2D Then
                gsvmontant.Buffer = buffer_ref
                CCAM_RecupSupplementCharge = CCAM_Montant2Currency(gsvmontant.Champ(0))
            End If
        Else
            CCAM_RecupSupplementCharge = 0
        End If
    End Function

    ''' <summary>
    ''' Returns True with oMontant set only for acts whose CCAM-22 field 0 is "3" and that have a
    ''' CCAM-39 amount. Any other CCAM-22 value returns False at once. A failed CCAM-22 query also
    ''' returns False.
    ''' </summary>
    Public Function CCAM_RecupRemboursementExceptionnel(ByRef acte As String, ByRef activite As String, ByRef phase As String, ByRef pDateRef As Date, ByRef oMontant As Decimal) As Boolean
        Dim s_ref As Integer
        Dim gsvmontant As New GroupeSV
        Dim buffer_ref As String

        CCAM_RecupRemboursementExceptionnel = False
        oMontant = 0

        'Vérifier d'abord que l'acte est automatiquement facturable. Si non => PRISE EN CHARGE PARTICULIERE
        gsvmontant.SupprimerChamps()
        gsvmontant.TypeDeGroupe = 3100
        gsvmontant.AjouterChamp(acte)

        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_CompleterZoneEntree(gsvmontant.Buffer, gsvmontant.Taillebuffer)

        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-22", pDateRef.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            ' If CCAM-22 succeeds but RecupStruct does not return &HC2E, the code value is not
            ' checked and the amount lookup still runs.
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2E Then
                gsvmontant.Buffer = buffer_ref
                If gsvmontant.Champ(0) <> "3" Then     'remboursement automatique
                    CCAM_RecupRemboursementExceptionnel = False
                    Exit Function
                End If
            End If
        Else
            CCAM_RecupRemboursementExceptionnel = False
            Exit Function
        End If

        'Ensuite, récupérer le montant exceptionnel, si existant

        gsvmontant.SupprimerChamps()
        gsvmontant.TypeDeGroupe = 3102
        gsvmontant.AjouterChamp(acte)
        gsvmontant.AjouterChamp(activite)
        gsvmontant.AjouterChamp(phase)

        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_CompleterZoneEntree(gsvmontant.Buffer, gsvmontant.Taillebuffer)

        s_ref = FISISV_SRT_ConsulterDonnee("CCAM-39", pDateRef.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2D Then
                gsvmontant.Buffer = buffer_ref
                oMontant = CCAM_Montant2Currency(gsvmontant.Champ(0))
                CCAM_RecupRemboursementExceptionnel = True
            End If
        Else
            CCAM_RecupRemboursementExceptionnel = False
        End If
    End Function

    ''' <summary>
    ''' Asks TB10-2 whether a modifier may be used more than once. mod1 is passed ByRef and is
    ''' trimmed in the caller too. A blank modifier, a failed query, or a result status other than
    ''' &amp;HC2C gives False.
    ''' </summary>
    Public Function CCAM_ModificateurMultiple(ByRef mod1 As String, ByRef pDateRef As Date) As Boolean
        Dim s_ref As Integer
        Dim gsv As New GroupeSV
        Dim buffer_ref As String

        mod1 = Trim(mod1)
        If Len(mod1) = 0 Then Return False

        'Vérifier d'abord si le modificateur est multiple
        s_ref = FISISV_SRT_CommencerZoneEntree
        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3121
        gsv.AjouterChamp(mod1)
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        s_ref = FISISV_SRT_ConsulterDonnee("TB10-2", pDateRef.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2C Then
                gsv.Buffer = buffer_ref
                'Code Retour. Retour standard d'une fonction logique. Format : 'O','N','E'. Ce code donne une information explicite si non 'O'.

                If gsv.Champ(0) = "O" Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Asks TB09-1 whether two modifiers can be used together, sending both as separate 3121 groups
    ''' in one input zone. If either modifier is blank the answer is True without a query.
    ''' </summary>
    Public Function CCAM_ModificateursCompatibles(ByVal mod1 As String, ByVal mod2 As String, ByVal pDateRef As Date) As Boolean
        Dim s_ref As Integer
        Dim buffer_ref As String
        Dim gsv As New GroupeSV

        mod1 = Trim(mod1)
        mod2 = Trim(mod2)
        If Len(mod1) = 0 Or Len(mod2) = 0 Then Return True

        'Vérifier que les 2 modificateurs ne sont pas différents
        s_ref = FISISV_SRT_CommencerZoneEntree
        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3121
        gsv.AjouterChamp(mod1)
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3121
        gsv.AjouterChamp(mod2)
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        s_ref = FISISV_SRT_ConsulterDonnee("TB09-1", pDateRef.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC2C Then
                gsv.Buffer = buffer_ref
                'Code Retour. Retour standard d'une fonction logique. Format : 'O','N','E'. Ce code donne une information explicite si non 'O'.

                If gsv.Champ(0) = "O" Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks that an activity code exists for an act at a date. A blank code is accepted. A code
    ''' longer than one character after trimming is rejected without a query. Otherwise the CCAM-2
    ''' list is scanned for a match.
    ''' </summary>
    Public Function CCAM_CodeActiviteExiste(ByRef dateref As Date, ByRef code As String, ByRef acte As String) As Boolean
        Dim s_ref As Integer
        Dim j As Short
        Dim g As New GroupeSV
        Dim buffer_ref As String

        CCAM_CodeActiviteExiste = False
        If Len(code) = 0 Then
            CCAM_CodeActiviteExiste = True
            Exit Function
        Else
            If Len(Trim(code)) > 1 Then
                Exit Function
            End If

            g.SupprimerChamps()
            g.TypeDeGroupe = 3100
            g.AjouterChamp(acte)
            s_ref = FISISV_SRT_CommencerZoneEntree
            s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)

            s_ref = FISISV_SRT_ConsulterDonnee("CCAM-2", dateref.ToString("yyyyMMdd"))
            If TrapSSVError(s_ref, 0) Then Exit Function

            j = 0
            ' Reads structures 0, 1, 2... until RecupStruct returns &HFFFFFFFC, comparing field 0
            ' of each with the trimmed code; the first match ends the loop.
            Do Until s_ref = &HFFFFFFFC
                buffer_ref = New String(" "c, 1000)
                s_ref = FISISV_RecupStruct(j, buffer_ref, 1000)
                If s_ref <> &HFFFFFFFC Then
                    g.Buffer = buffer_ref
                    If g.Champ(0) = Trim(code) Then
                        CCAM_CodeActiviteExiste = True
                        Exit Do
                    End If
                    j = j + 1
                End If
            Loop
        End If

    End Function
    ''' <summary>
    ''' Checks a phase code for an act and activity, with the same blank and length rules as
    ''' activities, by comparing it with CCAM-4a field 0.
    ''' </summary>
    Public Function CCAM_CodePhaseExiste(ByRef dateref As Date, ByRef code As String, ByRef acte As String, ByRef activite As String) As Boolean
        Dim s_ref As Integer
        Dim j As Short
        Dim g As New GroupeSV
        Dim buffer_ref As String

        CCAM_CodePhaseExiste = False
        If Len(code) = 0 Then
            CCAM_CodePhaseExiste = True
            Exit Function
        Else
            If Len(Trim(code)) > 1 Then
                Exit Function
            End If

            g.SupprimerChamps()
            g.TypeDeGroupe = 3101
            g.AjouterChamp(acte)
            g.AjouterChamp(activite)
            s_ref = FISISV_SRT_CommencerZoneEntree
            s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)

            s_ref = FISISV_SRT_ConsulterDonnee("CCAM-4a", dateref.ToString("yyyyMMdd"))
            If TrapSSVError(s_ref, 0) Then Exit Function

            buffer_ref = New String(" "c, 1000)
            ' j is never assigned, so structure 0 is read.
            s_ref = FISISV_RecupStruct(j, buffer_ref, 1000)
            If s_ref = &HFFFFFFFC Then
            Else
                g.Buffer = buffer_ref
                ' Field 0 of CCAM-4a is the number of phases, numbered from 0 (as in RC2).
                If (g.Champ(0) > Trim(code)) Then
                    CCAM_CodePhaseExiste = True
                Else
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks that a grouping code exists in the TB13-1 list. No input group is pushed, and a blank
    ''' code is accepted.
    ''' </summary>
    Public Function CCAM_CodeRegroupementExiste(ByRef code As String, ByRef dateref As Date) As Boolean
        Dim s_ref As Integer
        Dim buffer_ref As String
        Dim j As Short
        Dim g As New GroupeSV

        CCAM_CodeRegroupementExiste = False
        If Len(code) = 0 Then
            CCAM_CodeRegroupementExiste = True
            Exit Function
        End If

        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_ConsulterDonnee("TB13-1", dateref.ToString("yyyyMMdd"))
        If TrapSSVError(s_ref) Then Exit Function

        j = 0
        Do Until s_ref = &HFFFFFFFC
            buffer_ref = New String(" "c, 1000)
            s_ref = FISISV_RecupStruct(j, buffer_ref, 1000)
            If s_ref <> &HFFFFFFFC Then
                g.Buffer = buffer_ref
                If g.Champ(0) = Trim(code) Then
                    CCAM_CodeRegroupementExiste = True
                    Exit Do
                End If
                j = j + 1
            End If
        Loop
    End Function

    ''' <summary>
    ''' Checks that an association code exists in the TB02-2 list for the tariff contexts at the
    ''' date; a blank code is accepted.
    ''' </summary>
    Public Function CCAM_CodeAssociationExiste(ByRef code As String, ByRef dateref As Date) As Boolean
        Dim s_ref As Integer
        Dim buffer_ref As String
        Dim j As Short
        Dim g As New GroupeSV

        CCAM_CodeAssociationExiste = False
        If Len(code) = 0 Then
            CCAM_CodeAssociationExiste = True
            Exit Function
        End If

        s_ref = FISISV_SRT_CommencerZoneEntree
        g.SupprimerChamps()
        g.TypeDeGroupe = 3103
        g.AjouterChamp(contextetarifairePS(dateref))
        g.AjouterChamp(contextetarifaireBS(dateref))
        s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)

        g.SupprimerChamps()
        s_ref = FISISV_SRT_ConsulterDonnee("TB02-2", dateref.ToString("yyyyMMdd"))
        If TrapSSVError(s_ref) Then Exit Function

        j = 0
        Do Until s_ref = &HFFFFFFFC
            buffer_ref = New String(" "c, 1000)
            s_ref = FISISV_RecupStruct(j, buffer_ref, 1000)
            If s_ref <> &HFFFFFFFC Then
                g.Buffer = buffer_ref
                If g.Champ(0) = Trim(code) Then
                    CCAM_CodeAssociationExiste = True
                    Exit Do
                End If
                j = j + 1
            End If
        Loop
    End Function

    ''' <summary>
    ''' Reads the fixed amount of a modifier (TB11-1) for the tariff contexts at the date into
    ''' forfait, taking Val of field 0 as is, without the cents conversion used for act amounts.
    ''' Returns True only when the query status is 0.
    ''' </summary>
    Public Function CCAM_getForfaitModificateur(ByVal DateReference As Date, ByVal modif As String, ByRef forfait As Decimal) As Boolean
        Dim c As String = Space(1000)
        Dim semp As String
        Dim s_ref As Integer
        Dim gsv As New GroupeSV

        s_ref = FISISV_SRT_CommencerZoneEntree
        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3121
        gsv.AjouterChamp(modif)
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3103
        gsv.AjouterChamp(contextetarifairePS(DateReference))
        gsv.AjouterChamp(contextetarifaireBS(DateReference))
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        semp = DateReference.ToString("yyyyMMdd")
        s_ref = FISISV_SRT_ConsulterDonnee("TB11-1", semp)
        TrapSSVError(s_ref, 0)

        If s_ref = 0 Then
            ' The RecupStruct status is not checked before the buffer is parsed.
            s_ref = FISISV_RecupStruct(0, c, 1000)
            gsv.Buffer = c

            forfait = CDec(Val(gsv.Champ(0)))

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads the rate of a modifier (TB11-2) into taux as an integer, with the same group sequence
    ''' and status rule as the fixed-amount lookup.
    ''' </summary>
    Public Function CCAM_getTauxModificateur(ByVal DateReference As Date, ByVal modif As String, ByRef taux As Integer) As Boolean
        Dim c As String = Space(1000)
        Dim s_ref As Integer
        Dim gsv As New GroupeSV

        s_ref = FISISV_SRT_CommencerZoneEntree
        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3121
        gsv.AjouterChamp(modif)
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        gsv.SupprimerChamps()
        gsv.TypeDeGroupe = 3103
        gsv.AjouterChamp(contextetarifairePS(DateReference))
        gsv.AjouterChamp(contextetarifaireBS(DateReference))
        s_ref = FISISV_SRT_CompleterZoneEntree(gsv.Buffer, gsv.Taillebuffer)

        s_ref = FISISV_SRT_ConsulterDonnee("TB11-2", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(s_ref, 0)

        If s_ref = 0 Then
            s_ref = FISISV_RecupStruct(0, c, 1000)
            gsv.Buffer = c

            taux = CInt(Val(gsv.Champ(0)))

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' A modifier counts as tariff-changing when both lookups succeed and it does not combine a
    ''' fixed amount of 0 with a rate of exactly 1000. If either lookup fails, the answer is False.
    ''' </summary>
    Public Function CCAM_ModificateurTarifant(ByVal DateReference As Date, ByRef modif As String) As Boolean
        Dim forfait As Decimal
        Dim taux As Integer

        If CCAM_getForfaitModificateur(DateReference, modif, forfait) = False Then Return False
        If CCAM_getTauxModificateur(DateReference, modif, taux) Then
            If forfait = 0 And taux = 1000 Then Return False
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the TB15-2 count as a Short; the result stays 0 unless the query succeeds and
    ''' RecupStruct returns &amp;HC27.
    ''' </summary>
    Public Function CCAM_NbreModificateursAMC(ByRef ref As Date) As Short
        Dim s_ref As Integer
        Dim c As String = Space(1000)
        Dim gsv As New GroupeSV

        CCAM_NbreModificateursAMC = 0

        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_ConsulterDonnee("TB15-2", ref.ToString("yyyyMMdd"))
        TrapSSVError(s_ref)

        If s_ref = 0 Then
            s_ref = FISISV_RecupStruct(0, c, 1000)
            If s_ref = &HC27 Then
                gsv.Buffer = c
                CCAM_NbreModificateursAMC = CShort(Val(gsv.Champ(0)))
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks a tooth list written as up to 16 slots of three characters: two digits then one
    ''' separator. The first digit must be 0 to 8. The second must be 1 to 8, or 0 when the first is
    ''' 4 or less. The separator must be one of , ; + space - /. Empty positions pass, and
    ''' characters after position 48 are ignored.
    ''' </summary>
    Public Function CCAM_DentOK(ByRef dent As String) As Boolean
        Dim cl1 As String
        Dim cl2 As String
        Dim sep As String
        Dim i As Integer
        Dim n As Short
        Dim k As Short
        ' tdent holds the pairs already seen, starting at index 1; index 0 is never used.
        Dim tdent(0) As String

        CCAM_DentOK = True
        n = 0
        For i = 1 To 16
            cl1 = Mid(dent, (i - 1) * 3 + 1, 1)
            Select Case cl1
                ' For example, "50" fails because a second digit of 0 is allowed only when the
                ' first is 4 or less.
                Case "0" To "8", ""
                Case Else
                    CCAM_DentOK = False
                    Exit Function
            End Select

            cl2 = Mid(dent, (i - 1) * 3 + 2, 1)

            Select Case cl2
                Case "1" To "8", ""
                Case "0"
                    If Convert.ToInt32(cl1) > 4 Then
                        CCAM_DentOK = False
                        Exit Function
                    End If
                Case Else
                    CCAM_DentOK = False
                    Exit Function
            End Select

            'Vérification des doublons
            If Mid(dent, (i - 1) * 3 + 1, 2) <> "" Then
                For k = 1 To n
                    If tdent(k) = Mid(dent, (i - 1) * 3 + 1, 2) Then
                        CCAM_DentOK = False
                        Exit Function
                    End If
                Next k
                n = n + 1
                ReDim Preserve tdent(n)
                tdent(n) = Mid(dent, (i - 1) * 3 + 1, 2)
            End If

            sep = Mid(dent, (i - 1) * 3 + 3, 1)
            Select Case sep
                Case ",", ";", "+", " ", "-", "/", ""
                Case Else
                    CCAM_DentOK = False
                    Exit Function
            End Select
        Next i
    End Function

    ''' <summary>
    ''' Returns the rate of an association code from TB02-1 for the tariff contexts at the date,
    ''' dividing the value by 1000 ("500" gives 0.5). A blank code, a query error, or status
    ''' &amp;HFFFFFFFC on the read leaves the default of 1.
    ''' </summary>
    Public Function CCAM_RecupTauxAssociation(ByRef dateref As Date, ByRef assoc As String) As Double
        Dim s_ref As Integer
        Dim semp As String
        Dim c As String
        Dim g As New GroupeSV

        CCAM_RecupTauxAssociation = 1
        If Len(assoc) = 0 Then Exit Function

        s_ref = FISISV_SRT_CommencerZoneEntree
        g.SupprimerChamps()
        g.TypeDeGroupe = 3122
        g.AjouterChamp(assoc)
        s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)

        g.SupprimerChamps()
        g.TypeDeGroupe = 3103
        g.AjouterChamp(contextetarifairePS(dateref))
        g.AjouterChamp(contextetarifaireBS(dateref))
        s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)

        semp = dateref.ToString("yyyyMMdd")
        s_ref = FISISV_SRT_ConsulterDonnee("TB02-1", semp)
        If TrapSSVError(s_ref) Then Exit Function
        c = New String(" "c, 1000)
        s_ref = FISISV_RecupStruct(0, c, 1000)

        If s_ref = &HFFFFFFFC Then
        Else
            g.Buffer = c
            CCAM_RecupTauxAssociation = CDbl(g.Champ(0)) / 1000
        End If

    End Function

    ''' <summary>
    ''' Loads a practitioner's CCAM settings from CCAM_InfosPraticien. On Error Resume Next covers a
    ''' failed open or field read, and a missing row returns the structure with default field
    ''' values.
    ''' </summary>
    Public Function CCAM_ChargerPraticien(ByRef id As Integer) As CCAM_InfosPraticien
        On Error Resume Next
        Dim rs As DAO.Recordset

        rs = CCAM_db.OpenRecordset("select * from CCAM_InfosPraticien where idps = " & id, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If Not rs.EOF Then
            CCAM_ChargerPraticien.CadreRecherche = rs.Fields("CadreRecherche").Value
            CCAM_ChargerPraticien.IdPS = rs.Fields("IdPS").Value
            CCAM_ChargerPraticien.NomPrenom = rs.Fields("NomPrenom").Value
            CCAM_ChargerPraticien.specialite = rs.Fields("specialite").Value
            CCAM_ChargerPraticien.codeconvention = rs.Fields("codeconvention").Value
            CCAM_ChargerPraticien.IdentificationPS = rs.Fields("identps").Value
            CCAM_ChargerPraticien.CleIdentificationPS = rs.Fields("cleidentps").Value
            CCAM_ChargerPraticien.CaisseExecutant = rs.Fields("CaisseExecutant").Value
            CCAM_ChargerPraticien.OptionParDefaut = rs.Fields("OptionParDefaut").Value
            CCAM_ChargerPraticien.CadreRecherche = rs.Fields("CadreRecherche").Value
            CCAM_ChargerPraticien.NombreMinimumLettres = rs.Fields("NombreMinimumLettres").Value
            CCAM_ChargerPraticien.DefautActivite = rs.Fields("DefautActivite").Value
            CCAM_ChargerPraticien.DefautPhase = rs.Fields("DefautPhase").Value
        End If
    End Function

    ''' <summary>
    ''' Builds the current practitioner's CCAM settings from the praticien table in bdd, keyed by
    ''' identtableprat. The specialty defaults to "01" when no row exists, and the CCAM database is
    ''' opened on the way. Returns False only when it cannot be opened.
    ''' </summary>
    Public Function CCAM_ChargerPraticienCourantDeTablePraticien(ByRef specialite As String, ByRef ip As CCAM_InfosPraticien) As Boolean

        Dim rs As DAO.Recordset

        rs = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            specialite = "01"
        Else
            specialite = rs.Fields("specialite").Value
        End If

        If (Not CCAM_Init(tcecini, "general", "baseccam")) Then
            MsgBox("Erreur d'ouverture de la base CCAM.", vbCritical, "TransCAM")
            Return False
        End If

        ip.IdPS = identtableprat
        ip.specialite = specialite
        ip.CaisseExecutant = CaisseExecutant
        If Not rs.EOF Then
            ip.NomPrenom = videsinull(rs.Fields("nomps")) + " " + videsinull(rs.Fields("prenomps"))
            ip.codeconvention = videsinull(rs.Fields("codconventionnel"))
            ' The national identifier is cut to 8 characters, matching the fixed length of
            ' IdentificationPS.
            ip.IdentificationPS = Left(rs.Fields("noidentnat").Value, 8)
            ip.CleIdentificationPS = videsinull(rs.Fields("cleidentnat"))
            ip.OptionParDefaut = zerosinull(rs.Fields("detailOptionRechCCAM"))
            ip.CadreRecherche = zerosinull(rs.Fields("detailCadreRechCCAM"))
            ip.NombreMinimumLettres = zerosinull(rs.Fields("detailMinLettresRechCCAM"))
            ip.DefautActivite = videsinull(rs.Fields("defautCodeActivite"))
            ip.DefautPhase = videsinull(rs.Fields("defautCodePhase"))
        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves practitioner settings to CCAM_InfosPraticien: inserts a missing row, or overwrites an
    ''' existing one unless SeulementSiPasExiste is set. Blank default activity and phase are stored
    ''' as "1" and "0". The function returns True even when On Error Resume Next has skipped a
    ''' failing step.
    ''' </summary>
    Public Function CCAM_StockerPraticien(ByRef infosprat As CCAM_InfosPraticien, ByRef SeulementSiPasExiste As Boolean, ByRef VerifierDernier As Boolean) As Boolean
        On Error Resume Next
        ' idPS_dernier survives between calls. With VerifierDernier, a second call for the same
        ' practitioner returns False and writes nothing. The value is updated before the write,
        ' even if the write later fails.
        Static idPS_dernier As Integer
        Dim rs As DAO.Recordset

        If VerifierDernier And infosprat.IdPS = idPS_dernier Then Return False
        idPS_dernier = infosprat.IdPS

        rs = CCAM_db.OpenRecordset("select * from CCAM_InfosPraticien where idps = " & infosprat.IdPS, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("CadreRecherche").Value = infosprat.CadreRecherche
            rs.Fields("IdPS").Value = infosprat.IdPS
            rs.Fields("NomPrenom").Value = infosprat.NomPrenom
            rs.Fields("specialite").Value = infosprat.specialite
            rs.Fields("codeconvention").Value = infosprat.codeconvention
            rs.Fields("identps").Value = infosprat.IdentificationPS
            rs.Fields("cleidentps").Value = infosprat.CleIdentificationPS
            rs.Fields("CaisseExecutant").Value = infosprat.CaisseExecutant
            rs.Fields("OptionParDefaut").Value = infosprat.OptionParDefaut
            rs.Fields("CadreRecherche").Value = infosprat.CadreRecherche
            rs.Fields("NombreMinimumLettres").Value = infosprat.NombreMinimumLettres
            rs.Fields("DefautActivite").Value = IIf(Trim(infosprat.DefautActivite) = "", "1", infosprat.DefautActivite)
            rs.Fields("DefautPhase").Value = IIf(Trim(infosprat.DefautPhase) = "", "0", infosprat.DefautPhase)
            rs.Update()
        Else
            If Not SeulementSiPasExiste Then
                rs.Edit()
                rs.Fields("CadreRecherche").Value = infosprat.CadreRecherche
                rs.Fields("NomPrenom").Value = infosprat.NomPrenom
                rs.Fields("specialite").Value = infosprat.specialite
                rs.Fields("codeconvention").Value = infosprat.codeconvention
                rs.Fields("identps").Value = infosprat.IdentificationPS
                rs.Fields("cleidentps").Value = infosprat.CleIdentificationPS
                rs.Fields("CaisseExecutant").Value = infosprat.CaisseExecutant
                rs.Fields("OptionParDefaut").Value = infosprat.OptionParDefaut
                rs.Fields("CadreRecherche").Value = infosprat.CadreRecherche
                rs.Fields("NombreMinimumLettres").Value = infosprat.NombreMinimumLettres
                rs.Fields("DefautActivite").Value = IIf(Trim(infosprat.DefautActivite) = "", "1", infosprat.DefautActivite)
                rs.Fields("DefautPhase").Value = IIf(Trim(infosprat.DefautPhase) = "", "0", infosprat.DefautPhase)
                rs.Update()
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Refills a combo box with stored keywords that start with the text typed so far, using Jet's
    ''' * wildcard. Empty text only clears the list, and any error also leaves the list empty.
    ''' </summary>
    Public Sub CCAM_ChargerMC(ByRef c As System.Windows.Forms.ComboBox)
        On Error GoTo L0
        Dim rs As DAO.Recordset
        Dim tempo As String
        Dim tempo2 As String

        If Len(c.Text) > 0 Then
            Cursor.Current = Cursors.WaitCursor

            tempo = PrepareForSQL((c.Text))
            ' The typed text is saved before the list is cleared and put back after it is
            ' refilled, so the user's input survives the new item list.
            tempo2 = c.Text

            rs = CCAM_db.OpenRecordset("select * from CCAM_MotsCles where mc like '" & tempo & "*'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            c.Items.Clear()
            While Not rs.EOF
                c.Items.Add(Trim(rs.Fields("mc").Value))
                rs.MoveNext()
            End While

            c.Text = tempo2

            Cursor.Current = vbNormal
        Else
            c.Items.Clear()
        End If

        Exit Sub
L0:
        c.Items.Clear()
    End Sub

    ''' <summary>
    ''' Returns field 0 of CCAM-10 for an act at today's date, or "" when the lookup fails or
    ''' RecupStruct does not return &amp;HC28.
    ''' </summary>
    Public Function CCAM_Rembourse(ByRef acte As String) As String
        Dim s_ref As Integer
        Dim idtable As String
        Dim buffer_ref As String
        Dim g As New GroupeSV

        CCAM_Rembourse = ""

        idtable = "CCAM-10"
        g.SupprimerChamps()
        g.TypeDeGroupe = 3100
        g.AjouterChamp(acte)
        s_ref = FISISV_SRT_CommencerZoneEntree
        s_ref = FISISV_SRT_CompleterZoneEntree(g.Buffer, g.Taillebuffer)

        s_ref = FISISV_SRT_ConsulterDonnee(idtable, Today.ToString("yyyyMMdd"))
        If s_ref = 0 Then
            buffer_ref = New String(" "c, 30000)
            If FISISV_RecupStruct(0, buffer_ref, 30000) = &HC28 Then
                g.Buffer = buffer_ref

                CCAM_Rembourse = g.Champ(0)
            End If
        Else
            CCAM_Rembourse = ""
        End If
    End Function

    ''' <summary>
    ''' Opens CCAM_db from the baseccam key of tcecini and then calls
    ''' interface_entree_CCAM.ouvrirBaseCCAM; returns False without that second call if the database
    ''' cannot be opened.
    ''' </summary>
    Public Function initialiserCCAM() As Boolean

        If Not CCAM_Init(tcecini, "general", "baseccam") Then
            Return False
        End If
        interface_entree_CCAM.ouvrirBaseCCAM()

        Return True


    End Function

    ''' <summary>
    ''' Rebuilds the display text of one entry line. Without a grouping code it joins the quantity
    ''' (only if above 1), the act code, the coefficient (only if above 0 and not 1, with a decimal
    ''' point) and "/divisor" (only if not 1): quantity 2, code "C", coefficient 1.5 and divisor 2
    ''' give "2C1.5/2". With a grouping code, only the act code is returned.
    ''' </summary>
    Public Function ReconstituerActe(ByRef rs As DAO.Recordset) As String
        ReconstituerActe = ""
        If Trim(NullDonneVide(rs.Fields("regroupement"))) = "" Then
            If Not IsDBNull(rs.Fields("qte").Value) Then
                If rs.Fields("qte").Value > 1 Then
                    ReconstituerActe = ReconstituerActe & rs.Fields("qte").Value
                End If
            End If
            ReconstituerActe = ReconstituerActe & rs.Fields("acte").Value
            If Not IsDBNull(rs.Fields("coefficient").Value) Then
                If rs.Fields("coefficient").Value > 0 And rs.Fields("coefficient").Value <> 1 Then ReconstituerActe = ReconstituerActe & MontantVirgule2Point(rs.Fields("coefficient").Value)
            End If
            If Not IsDBNull(rs.Fields("diviseur").Value) Then
                If rs.Fields("diviseur").Value <> 1 Then ReconstituerActe = ReconstituerActe & "/" & rs.Fields("diviseur").Value
            End If
        Else
            ' acte réduit avec regroupement (ex frais de deplacement UD)
            ReconstituerActe = rs.Fields("acte").Value
        End If
    End Function

    ''' <summary>
    ''' Decides whether an act's rules changed. A 7-character code is taken as CCAM and counts as
    ''' changed when its entry in listeCCAM_HorsCabinet has a later dateModification than
    ''' dateOldCCAM. Any other code counts as changed when it appears in the comma-separated
    ''' [general] actesNGAPModifies list of tcecini. Any exception gives False.
    ''' </summary>
    Public Function acteModifie(acte As String, dateOldCCAM As Date, ByRef valeurAnciennePAV As String) As Boolean
        Try

            'acte ccam modifié si HorsCab dans nouvel exe est plus récent que dans ancien exe
            If acte.Length = 7 Then
                ' Nothing is the Date default value, so callers that omit dateOldCCAM get no CCAM
                ' act reported as changed.
                If dateOldCCAM <> Nothing Then
                    For i As Integer = 0 To listeCCAM_HorsCabinet.Count - 1
                        If listeCCAM_HorsCabinet(i).code = acte Then
                            If listeCCAM_HorsCabinet(i).dateModification.CompareTo(dateOldCCAM) > 0 Then
                                ' acte modifié
                                Return True
                            End If
                            ' Only the first list entry with this code is considered, whether or
                            ' not it is newer.
                            Exit For
                        End If
                    Next
                End If
            Else
                Dim s As String = Space(255)
                Dim i As Integer = GetPrivateProfileString("general", "actesNGAPModifies", "", s, 255, tcecini)
                Dim ls As String = Trim(Left(s, i))
                If ls.Length > 0 Then
                    Dim t() As String = ls.Split(","c)
                    For j As Integer = 0 To t.Count - 1
                        Dim lt As String = t(j)
                        ' Entries starting with "PAV" are compared as plain "PAV", and the text
                        ' between their parentheses is copied into valeurAnciennePAV. This happens
                        ' for every PAV entry passed during the scan, even when the act being
                        ' checked is not PAV.
                        If Left(lt, 3) = "PAV" Then
                            lt = "PAV"
                            ' Recherche de la valeur de l'ancienne PAV dans les actes modifiés [03/06/2021]
                            ' Compte tenu de la complexité de la saisie des actes, je ne peux que réduire le risque : 
                            ' Lci, ce sera la première trouvée, et elle sera bonne si la personne a été conventionnée et il n'y a pas eu de changement en cours de journée
                            Dim posDebutAncPAV As Integer = t(j).IndexOf("(")
                            Dim nbcar As Integer = t(j).IndexOf(")") - posDebutAncPAV - 1
                            If nbcar > 0 Then
                                ' With "PAV(5.00)", IndexOf gives 3 for "(" and 8 for ")", so
                                ' nbcar is 4 and Mid from position 5 returns "5.00".
                                valeurAnciennePAV = Mid(t(j), posDebutAncPAV + 2, t(j).IndexOf(")") - posDebutAncPAV - 1)
                            End If
                        End If
                        If lt = acte Then Return True
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Retourne une liste d'actes CCAM
    ''' </summary>
    ''' <returns>
    ''' La clé = l'identifiant technique de l'enreg dans CCAMSaisieLigne
    ''' La valeur est une chaîne de caractères correspondant à une ligne affichée sur l'écran
    ''' </returns>
    Public Function getListeSaisies(ModifieesSeulement As Boolean, ByRef valeurAnciennePAV As String, Optional dateOldCCAM As Date = Nothing) As Dictionary(Of Integer, String)
        ' Loads the act list first, so acteModifie has listeCCAM_HorsCabinet filled, then opens
        ' the CCAM database before reading saved entries.
        chargerListeCCAM()

        If Not CCAM_Init(tcecini, "general", "baseccam") Then
            MsgBox("Erreur d'ouverture de la base CCAM.", vbCritical, "TransCAM")
            Return New Dictionary(Of Integer, String)
        End If

        Dim CodeListeActes As New Dictionary(Of Integer, String)
        Dim modifiee As Boolean
        Dim ActeFactureTmp As String

        Dim filtreModifiees As String
        filtreModifiees = "select * from CCAM_SaisieLigne order by idsaisie"

        ' Rows are ordered by idsaisie so all lines of one entry come one after another; the inner
        ' loop gathers one entry at a time and stops at the next idsaisie or at EOF.
        rs = CCAM_db.OpenRecordset(filtreModifiees, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        While Not rs.EOF
            modifiee = False
            ActeFactureTmp = ""
            Dim idsaisie As Long = rs.Fields("idsaisie").Value
            While rs.Fields("idsaisie").Value = idsaisie
                Dim acte As String
                acte = rs.Fields("acte").Value
                If ModifieesSeulement Then
                    ' Or evaluates both sides, so acteModifie runs for every line, and a PAV value
                    ' it finds is recorded even after an earlier line has already marked the entry
                    ' as changed.
                    modifiee = modifiee Or acteModifie(acte, dateOldCCAM, valeurAnciennePAV)
                Else
                    modifiee = True
                End If

                If Len(ActeFactureTmp) > 0 Then ActeFactureTmp = ActeFactureTmp & "+"
                ' Lines are joined with "+", so an entry of two lines gives something like
                ' "C+2C1.5/2".
                ActeFactureTmp = ActeFactureTmp & ReconstituerActe(rs)

                rs.MoveNext()
                If rs.EOF Then Exit While
            End While

            If modifiee Then
                ' The dictionary key is the entry's idsaisie, and the value is the joined text
                ' shown on screen; entries with no changed line are left out when
                ' ModifieesSeulement is set.
                CodeListeActes.Add(idsaisie, ActeFactureTmp)
            End If
            If rs.EOF Then Exit While
        End While
        rs.Close()

        Return CodeListeActes
    End Function

    ''' <summary>
    ''' Practitioner settings passed between the praticien table, CCAM_InfosPraticien and the CCAM
    ''' screens. The four string fields with fixed-length attributes are marshalled as byte arrays
    ''' of 1, 8, 1 and 3 characters.
    ''' </summary>
    Public Structure CCAM_InfosPraticien

        Public IdPS As Integer
        Public NomPrenom As String
        Public specialite As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=1)> Public codeconvention As String
        <VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=8)> Public IdentificationPS As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=1)> Public CleIdentificationPS As String
        <VBFixedString(3), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=3)> Public CaisseExecutant As String
        Public OptionParDefaut As Short
        Public CadreRecherche As Short
        Public NombreMinimumLettres As Short
        ''' <summary>
        ''' Stored as "1" when blank by CCAM_StockerPraticien.
        ''' </summary>
        Public DefautActivite As String
        ''' <summary>
        ''' Stored as "0" when blank by CCAM_StockerPraticien.
        ''' </summary>
        Public DefautPhase As String
    End Structure

End Module
End Namespace
