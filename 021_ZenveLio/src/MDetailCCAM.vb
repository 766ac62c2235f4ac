' Reads, edits and cancels CCAM tariff data through the FISISV_SRT calls, and copies CCAM act
' lines from the work arrays into the billing structures of facfse. Module-level GroupeSV groups
' hold the lookup context. setDonneesActe, setDonneesGenerales, setTypeModificateurs and
' setTypeAssociations fill them, and getGroupe1CCAM and getGroupe2CCAM pick the ones a given data
' code needs, so the setters must run before getValeurCCAM, miseAJourManuelleValeurCCAM or the
' cancel functions. Each request follows the same order: start an input zone, append context group
' buffers, then consult, modify or cancel a code at a yyyyMMdd date; after a consultation, result
' structures are read by index with FISISV_RecupStruct. DETCCAM_AjouterPrestationManuel appends a
' hand-entered CCAM act to facfse.wprestCCAM, and DET_StockageTravail later transfers all work
' lines into facfse.prest and the entry table. Option Compare Text makes string comparisons with =
' and Select Case in this module case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.OleDb
Imports Teleservices

Namespace ZenveLio
''' <summary>
''' Module members are global, so the context groups below keep their values across calls until one
''' of the set routines rewrites them.
''' </summary>
Module mdetailCCAM
    Public wmaxLign_origine As Integer
    ''' <summary>
    ''' Count of CCAM work lines that already had a slot in facfse.prest; DET_StockageTravail treats
    ''' every line above this index as new and finds it a free slot.
    ''' </summary>
    Public wmaxLignCCAM_origine As Integer
    ''' <summary>
    ''' Scratch group shared by modificateur_autoriseCCAM and taux_modificateurCCAM; each clears and
    ''' retypes it before use, and after a call it holds the last structure assigned to its buffer.
    ''' </summary>
    Public gsvmotcle As GroupeSV = New GroupeSV
    ''' <summary>
    ''' Group returned by getGroupe1CCAM and getGroupe2CCAM for codes with no context; nothing in
    ''' this module configures it, and getValeurCCAM only appends a group whose TypeDeGroupe is not
    ''' 0.
    ''' </summary>
    Private g0000 As New GroupeSV
    ''' <summary>
    ''' Act context with one field, the act code, filled by setDonneesActe.
    ''' </summary>
    Private g3100 As New GroupeSV
    ''' <summary>
    ''' Act code plus the first character of the activity, filled by setDonneesActe.
    ''' </summary>
    Private g3101 As New GroupeSV
    ''' <summary>
    ''' Act code, activity and phase, first character each for the last two, filled by
    ''' setDonneesActe.
    ''' </summary>
    Private g3102 As New GroupeSV
    ''' <summary>
    ''' Tariff context from contextetarifairePS and contextetarifaireBS at the reference date,
    ''' rebuilt by setDonneesGenerales.
    ''' </summary>
    Private g3103 As New GroupeSV
    ''' <summary>
    ''' Caisse value, set by setDonneesGenerales; read and cancel requests for CCAM-47a and TB07-1
    ''' send it first.
    ''' </summary>
    Private g3120 As New GroupeSV
    ''' <summary>
    ''' Modifier code, the text before the first space, set by setTypeModificateurs.
    ''' </summary>
    Private g3121 As New GroupeSV
    ''' <summary>
    ''' Association code produced by CCAMmod.CCAM_RenvoyerCodeCombo, set by setTypeAssociations.
    ''' </summary>
    Private g3122 As New GroupeSV
    Public listeIdentifiantsAppareils As New List(Of Short)

    ''' <summary>
    ''' Fixed-length 129-character line; VBFixedString and the ByValArray size keep its length
    ''' constant for file I/O and marshalling.
    ''' </summary>
    Structure record
        <VBFixedString(129), MarshalAs(UnmanagedType.ByValArray, SizeConst:=129)> Public ligne() As Char
    End Structure

    ''' <summary>
    ''' Single code/label pair of strings.
    ''' </summary>
    Structure tcodelib
        Dim code As String
        Dim libelle As String
    End Structure
    ''' <summary>
    ''' Codes and labels kept as two separate string arrays rather than an array of pairs.
    ''' </summary>
    Public Structure tablibccam
        Dim code() As String
        Dim libelle() As String
    End Structure

    ''' <summary>
    ''' Looks up the label of a generic modifier in TB11-3 under today's tariff context. Each
    ''' structure read back is scanned as consecutive (code, label) field pairs: fields 0 and 1,
    ''' then 2 and 3, and so on. On the first code equal to the argument, case-insensitively under
    ''' Option Compare Text, libelle receives the paired field and True is returned; when no
    ''' structure matches, libelle is left untouched and False is returned.
    ''' </summary>
    Function modificateur_autoriseCCAM(ByRef code As String, ByRef libelle As String) As Boolean
        'fonction pour avoir le libelle avec le code des modif génériques

        Dim buf As String
        buf = Space(1000)
        Dim i As Integer
        Dim coderet As Integer
        Dim Handle, ind As Integer
        ' Results of TrapSSVError are not tested in this function, so the steps go on after a
        ' reported error; the read loop ends on the first FISISV_RecupStruct result of 0 or less.
        Handle = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(Handle)
        'Ajout des paramètres relatifs à la récupération des modifs génériques valables
        gsvmotcle.SupprimerChamps()
        ' Type 3103 group holding the PS and BS tariff contexts, the same shape
        ' setDonneesGenerales builds in g3103, but always dated with the current time.
        gsvmotcle.TypeDeGroupe = 3103
        gsvmotcle.AjouterChamp(contextetarifairePS(Now))
        gsvmotcle.AjouterChamp(contextetarifaireBS(Now))
        coderet = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(coderet)
        ' TB11-3 is consulted at today's date, whatever reference date the other context groups
        ' were set for.
        coderet = FISISV_SRT_ConsulterDonnee("TB11-3", Now.ToString("yyyyMMdd"))
        TrapSSVError(coderet)
        ind = 0
        Do
            ' A fresh null-filled buffer on each pass, so no characters of the previous structure
            ' stay behind the new one.
            buf = New String(ChrW(0), 1000)
            coderet = FISISV_RecupStruct(ind, buf, 1000)
            If coderet > 0 Then
                ind += 1
                gsvmotcle.Buffer = buf
                ' Step 2 walks the (code, label) pairs: field i is the code and field i+1 its
                ' label.
                For i = 0 To gsvmotcle.NombreDeChamps - 1 Step 2
                    If code = gsvmotcle.Champ(i) Then
                        libelle = gsvmotcle.Champ(i + 1)
                        Return True
                    End If
                Next
            End If
        Loop While coderet > 0
        Return False
    End Function

    ''' <summary>
    ''' Cancels a manual change made to a TB value. Each code sends the leading context group that
    ''' miseAJourManuelleValeurCCAM sends for it, without the tariff group g3103. TB12 and TB11
    ''' codes cancel under the table name only, so TB12-1 and TB12-2 send the same request, as do
    ''' TB11-1 and TB11-2, while TB07-1 and TB02-1 cancel the exact code. Returns False for an
    ''' unknown code or when TrapSSVError returns non-zero at any step.
    ''' </summary>
    Function annulerModificationDonneeTB(ByVal code_ccam) As Boolean
        Dim currentReturnValue As Integer, handle As Integer, err As Short, errcall As String, newcode As String
        Select Case code_ccam
            Case "TB07-1"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3120.Buffer, g3120.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification(code_ccam)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            ' No context group: TB12 values are cancelled with only the started zone.
            Case "TB12-1", "TB12-2"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification("TB12")
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            Case "TB11-1", "TB11-2"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3121.Buffer, g3121.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification("TB11")
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            Case "TB02-1"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3122.Buffer, g3122.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification(code_ccam)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Writes a manually entered value for a data code, effective from effet. The value goes into a
    ''' one-field group g1 whose type depends on the code (3110, 3117 or 3114), and g1 is appended
    ''' among the same context groups that getGroupe1CCAM and getGroupe2CCAM return for that code,
    ''' in a fixed order per code. effet is parsed with CDate only at the modify step, so an
    ''' unparseable date raises an exception after the zone has been filled. An unknown code makes
    ''' no SRT call, and any step TrapSSVError flags ends the routine without telling the caller.
    ''' </summary>
    Sub miseAJourManuelleValeurCCAM(ByVal code_ccam As String, ByVal valeur As String, ByVal effet As String)
        Dim g1 As New GroupeSV
        Dim currentReturnValue As Integer, err As Short, errcall As String, newcode As String
        Select Case code_ccam
            Case "CCAM-42"
                g1.TypeDeGroupe = 3110
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3101.Buffer, g3101.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            Case "CCAM-37", "CCAM-39"
                g1.TypeDeGroupe = 3117
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3102.Buffer, g3102.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                ' CCAM-37 also needs the tariff context g3103 while CCAM-39 does not, the same
                ' split getGroupe2CCAM makes.
                If code_ccam = "CCAM-37" Then
                    currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3103.Buffer, g3103.Taillebuffer)
                    If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                End If
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            ' TB12 values are written with no context group, only the value group itself.
            Case "TB12-1"
                g1.TypeDeGroupe = 3117
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            Case "TB12-2"
                g1.TypeDeGroupe = 3114
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            Case "TB11-1"
                g1.TypeDeGroupe = 3117
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                ' Order for TB11 codes: modifier group g3121, then the value, then the tariff
                ' context g3103.
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3121.Buffer, g3121.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3103.Buffer, g3103.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            Case "TB11-2"
                g1.TypeDeGroupe = 3114
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3121.Buffer, g3121.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3103.Buffer, g3103.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            Case "CCAM-47a"
                g1.TypeDeGroupe = 3114
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                ' CCAM-47a sends the caisse group before the act/activity/phase group, the same
                ' order getValeurCCAM uses when reading it.
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3120.Buffer, g3120.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3102.Buffer, g3102.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            Case "TB07-1"
                g1.TypeDeGroupe = 3117
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3120.Buffer, g3120.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
            Case "TB02-1"
                g1.TypeDeGroupe = 3114
                g1.NombreDeChamps = 1
                g1.Champ(0) = valeur
                currentReturnValue = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3122.Buffer, g3122.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3103.Buffer, g3103.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
                currentReturnValue = FISISV_SRT_ModifierDonnee(code_ccam, CDate(effet).ToString("yyyyMMdd"))
                If TrapSSVError(currentReturnValue) <> 0 Then Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Reads CCAM-4a for the act and activity held in g3101 at dateReference and returns Val of
    ''' field 0 of the first structure. Returns -1 when TrapSSVError flags a setup or consult step;
    ''' Val turns a non-numeric or empty field into 0, e.g. "3" gives 3 and "" gives 0.
    ''' </summary>
    Function getNbPhasesDeTraitement(ByVal dateReference As String) As Integer
        Dim currentReturnValue As Integer, buf As String, ret As Integer, g1 As GroupeSV
        currentReturnValue = FISISV_SRT_CommencerZoneEntree()
        If TrapSSVError(currentReturnValue) <> 0 Then Return -1
        currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3101.Buffer, g3101.Taillebuffer)
        If TrapSSVError(currentReturnValue) <> 0 Then Return -1

        currentReturnValue = FISISV_SRT_ConsulterDonnee("CCAM-4a", CDate(dateReference).ToString("yyyyMMdd"))
        If TrapSSVError(currentReturnValue) <> 0 Then Return -1
        ' The buffer is pre-filled with 10000 spaces and that same length is passed as the size
        ' limit of the retrieval.
        buf = New String(" "c, 10000)
        ret = FISISV_RecupStruct(0, buf, 10000)

        g1 = New GroupeSV
        g1.Buffer = buf
        Return Val(g1.Champ(0))
    End Function

    ''' <summary>
    ''' Maps a data code to the context group appended first when that code is read, written or
    ''' cancelled; codes not listed get g0000, which getValeurCCAM skips. Matching is
    ''' case-insensitive under Option Compare Text, so "tb07-1" also selects g3120.
    ''' </summary>
    Function getGroupe1CCAM(ByVal codeccam As String) As GroupeSV
        Select Case codeccam
            Case "CCAM-1", "CCAM-2", "CCAM-5", "CCAM-7", "CCAM-8", "CCAM-9", "CCAM-9.1", "CCAM-10", "CCAM-11", "CCAM-14", "CCAM-15", "CCAM-16a", "CCAM-18", "CCAM-19", "CCAM-22", "CCAM-24", "CCAM-25", "CCAM-30.1", "CCAM-41"
                Return g3100
            Case "CCAM-3", "CCAM-4a", "CCAM-6", "CCAM-12", "CCAM-13", "CCAM-20", "CCAM-32a", "CCAM-40a", "CCAM-42"
                Return g3101
            Case "CCAM-37", "CCAM-39", "CCAM-43a", "CCAM-44", "CCAM-45", "CCAM-46"
                Return g3102
            Case "CCAM-47a", "TB07-1"
                Return g3120
            Case "TB06-1", "TB06-2", "TB10-1", "TB10-2", "TB11-1", "TB11-2", "TB15-1"
                Return g3121
            Case "TB02-1"
                Return g3122
            Case Else
                Return g0000
        End Select
    End Function

    ''' <summary>
    ''' Second context group, appended after the one from getGroupe1CCAM: CCAM-47a needs g3120 then
    ''' g3102, and CCAM-37, TB02-1, TB11-1 and TB11-2 need the tariff context g3103.
    ''' </summary>
    Function getGroupe2CCAM(ByVal codeccam As String) As GroupeSV
        Select Case codeccam
            Case "CCAM-37", "TB02-1", "TB11-1", "TB11-2"
                Return g3103
            Case "CCAM-47a"
                Return g3102
            Case Else
                Return g0000
        End Select
    End Function

    ''' <summary>
    ''' Reads a data code at dateReference and returns its raw first field, while valeur receives a
    ''' display text built from every retrieved structure. The context groups come from
    ''' getGroupe1CCAM then getGroupe2CCAM, so the set routines must have filled them first. erreur
    ''' is set True on every failure or missing-value path and False only on the successful read.
    ''' modifieele receives dd/MM/yyyy text from a type 3130 structure and is left unchanged on
    ''' early returns; multilignes is True only for the two bracketed messages.
    ''' </summary>
    Function getValeurCCAM(ByVal codeccam As String, ByVal dateReference As String, ByRef erreur As Boolean, ByRef valeur As String, ByRef multilignes As Boolean, ByRef modifieele As String) As String
        Dim g1 As GroupeSV = getGroupe1CCAM(codeccam)
        Dim g02 As GroupeSV = getGroupe2CCAM(codeccam)

        Dim currentReturnValue As Integer, buf As String, ret As Integer, g2 As New GroupeSV, l As Integer, ll As Integer, nlignes As Integer
        multilignes = False
        valeur = ""

        ' g0 starts with type 0 and serves as a marker: while its type stays 0, the next retrieved
        ' structure is taken as the source of the return value.
        Dim g0 As New GroupeSV
        g0.TypeDeGroupe = 0

        ' Each setup step returns "" with erreur set when TrapSSVError flags it.
        currentReturnValue = FISISV_SRT_CommencerZoneEntree()
        If TrapSSVError(currentReturnValue) <> 0 Then erreur = True : Return ""
        If g1.TypeDeGroupe <> 0 Then
            currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
            If TrapSSVError(currentReturnValue) <> 0 Then erreur = True : Return ""
        End If
        If g02.TypeDeGroupe <> 0 Then
            currentReturnValue = FISISV_SRT_CompleterZoneEntree(g02.Buffer, g02.Taillebuffer)
            If TrapSSVError(currentReturnValue) <> 0 Then erreur = True : Return ""
        End If
        currentReturnValue = FISISV_SRT_ConsulterDonnee(codeccam, CDate(dateReference).ToString("yyyyMMdd"))
        ' These return codes are tested before any call to TrapSSVError, so they never reach it.
        ' 36865 for CCAM-1 is checked first because 36865 also lies in the 36865 to 36870 range
        ' below; a missing CCAM-1 yields raw value "N" and text "Non", with erreur still set True.
        If currentReturnValue = 36865 And codeccam = "CCAM-1" Then
            'par défaut, l'acte CCAM-1 s'il n'est pas saisi est facturé
            g0.TypeDeGroupe = 3116
            g0.NombreDeChamps = 1
            g0.Champ(0) = "N"
            valeur = "Non"
            erreur = True
            Return g0.Champ(0)
        ElseIf currentReturnValue >= 36865 And currentReturnValue <= 36870 Then
            '36869 : donnee inexistante a la date de reference
            erreur = True
            Return ""
        ElseIf currentReturnValue = 53254 And codeccam = "CCAM-47a" Then
            ' 53254 is handled here only for CCAM-47a; for any other code it falls into the Else
            ' branch and through TrapSSVError.
            valeur = "[Valeur inexistante pour cette caisse]"
            multilignes = True
            erreur = True
            Return ""
        ElseIf currentReturnValue = 53251 Then
            valeur = "[Pas de valeur à la date de référence]"
            multilignes = True
            erreur = True
            Return ""
        Else
            ' Any other result goes through TrapSSVError, and the read continues only when it
            ' returns 0.
            If TrapSSVError(currentReturnValue) <> 0 Then erreur = True : Return ""
            l = 0
            valeur = "" : modifieele = ""
            erreur = False
            Do
                ' Each structure gets a fresh 30000-space buffer; index l starts at 0 and the loop
                ' stops on the first FISISV_RecupStruct result of 0 or less.
                buf = New String(" "c, 30000)
                ret = FISISV_RecupStruct(l, buf, 30000)
                If ret > 0 Then
                    g2.Buffer = buf
                    If g0.TypeDeGroupe = 0 Then g0 = g2
                    ' Types 3114, 3116, 3115 and 3113 replace valeur, so only the last such
                    ' structure is shown, while 3118, 3119, 3110 and unlisted types append to it;
                    ' 3130 sets only modifieele.
                    Select Case g2.TypeDeGroupe
                        Case 3114 '%0
                            ' 3114 holds thousandths and the last digit becomes the decimal of the
                            ' percentage, e.g. Champ(0) = "125" gives "125 millièmes (12.5%)".
                            valeur = g2.Champ(0) & " millièmes (" & Left(g2.Champ(0), Len(g2.Champ(0)) - 1) & "." & Right(g2.Champ(0), 1) & "%)"
                        Case 3116
                            ' Only "O", or "o" under Option Compare Text, shows as Oui; any other
                            ' value, including an empty one, shows Non.
                            If g2.Champ(0) = "O" Then
                                valeur = "Oui"
                            Else
                                valeur = "Non"
                            End If
                        Case 3118
                            ' Entries are joined with "; ", and a missing second field leaves a
                            ' trailing space, e.g. fields "A","x" then "B","" give "A (x); B ".
                            If Len(valeur) Then valeur = valeur & "; "
                            valeur = valeur & g2.Champ(0)
                            If Len(g2.Champ(1)) Then valeur = valeur & " (" & g2.Champ(1) & ")" Else valeur = valeur & " "
                        Case 3119
                            ' Field 0 is the line count and fields 1 to n are the lines, joined
                            ' with CrLf, e.g. "2","L1","L2" adds L1 and L2 on two lines; a count
                            ' of 0 or non-numeric text adds nothing.
                            nlignes = Val(g2.Champ(0))
                            For ll = 1 To nlignes
                                If Len(valeur) Then valeur = valeur & vbCrLf
                                valeur = valeur & g2.Champ(ll)
                            Next
                        Case 3115
                            ' Field 0 is years and field 1 days; the four tests cover each
                            ' zero/non-zero combination, e.g. "0","30" gives "30 Jour(s)" and
                            ' "2","15" gives "2 Année(s) / 15 Jour(s)".
                            If Val(g2.Champ(0)) = 0 And Val(g2.Champ(1)) <> 0 Then valeur = g2.Champ(1) & " Jour(s)"
                            If Val(g2.Champ(0)) <> 0 And Val(g2.Champ(1)) = 0 Then valeur = g2.Champ(0) & " Année(s)"
                            If Val(g2.Champ(0)) = 0 And Val(g2.Champ(1)) = 0 Then valeur = ""
                            If Val(g2.Champ(0)) <> 0 And Val(g2.Champ(1)) <> 0 Then valeur = g2.Champ(0) & " Année(s) / " & g2.Champ(1) & " Jour(s)"
                        Case 3130 ':date
                            ' yyyyMMdd is reordered into dd/MM/yyyy by taking characters 7-8, 5-6
                            ' and 1-4; an empty field leaves the previous text in place.
                            If Len(g2.Champ(0)) Then modifieele = Mid(g2.Champ(0), 7, 2) & "/" & Mid(g2.Champ(0), 5, 2) & "/" & Left(g2.Champ(0), 4)
                        Case 3113 ':date
                            If Len(g2.Champ(0)) Then valeur = Mid(g2.Champ(0), 7, 2) & "/" & Mid(g2.Champ(0), 5, 2) & "/" & Left(g2.Champ(0), 4)
                        Case 3110 '%1
                            If Len(valeur) Then valeur = valeur & "; "
                            ' The field passes through zerosivide before CInt and is shown with
                            ' two digits, e.g. 5 becomes "05".
                            valeur = valeur & CInt(zerosivide(g2.Champ(0))).ToString("00")
                        Case Else
                            If Len(valeur) Then valeur = valeur & "; "
                            valeur = valeur & g2.Champ(0)
                    End Select
                End If
                l = l + 1
            Loop While ret > 0
            ' The raw return is field 0 of g0, or "" when g0 has no fields.
            If g0.NombreDeChamps > 0 Then
                Return g0.Champ(0)
            Else
                Return ""
            End If
        End If
    End Function

    ''' <summary>
    ''' Asks TB09-1 at dateReference whether code is accepted with the modifier held in g3121: the
    ''' zone carries g3121 followed by a second type 3121 group holding code. A first structure
    ''' whose field 0 is "N" gives False, and any other value gives True. A step flagged by
    ''' TrapSSVError also returns False, so a failed step and an "N" answer give the same result.
    ''' </summary>
    Function getCompatibiliteActe(ByVal code As String, ByVal dateReference As String, ByRef erreur As Boolean) As Boolean
        Dim currentReturnValue As Integer, ret As Integer, buf As String, g1 As New GroupeSV
        g1.TypeDeGroupe = 3121
        g1.NombreDeChamps = 1
        g1.Champ(0) = code
        currentReturnValue = FISISV_SRT_CommencerZoneEntree()
        If TrapSSVError(currentReturnValue) <> 0 Then Return False
        currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3121.Buffer, g3121.Taillebuffer)
        If TrapSSVError(currentReturnValue) <> 0 Then Return False
        currentReturnValue = FISISV_SRT_CompleterZoneEntree(g1.Buffer, g1.Taillebuffer)
        If TrapSSVError(currentReturnValue) <> 0 Then Return False
        currentReturnValue = FISISV_SRT_ConsulterDonnee("TB09-1", CDate(dateReference).ToString("yyyyMMdd"))
        If TrapSSVError(currentReturnValue) <> 0 Then Return False
        buf = New String(" "c, 1000)
        ret = FISISV_RecupStruct(0, buf, 1000)
        ' Only a retrieval result of -4 is singled out and answers True; other results go on to
        ' parse field 0.
        If ret <> -4 Then
            Dim g2 As New GroupeSV
            g2.Buffer = buf
            If g2.Champ(0) = "N" Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function


    ''' <summary>
    ''' Consults TB08-1 for the caisse in g3120 at dateReference: field 0 of the first structure
    ''' equal to "N" gives False, and anything else gives True. A retrieval result of -4, or any
    ''' step flagged by TrapSSVError, sets erreur and returns False, so a False result needs erreur
    ''' to tell an answer from a failure.
    ''' </summary>
    Function estJourFerie(ByVal dateReference As String, ByRef erreur As Boolean) As Boolean
        Dim currentReturnValue As Integer, ret As Integer, buf As String, g1 As New GroupeSV
        erreur = False
        currentReturnValue = FISISV_SRT_CommencerZoneEntree()
        If TrapSSVError(currentReturnValue) <> 0 Then erreur = True : Return False
        currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3120.Buffer, g3120.Taillebuffer)
        If TrapSSVError(currentReturnValue) <> 0 Then erreur = True : Return False
        currentReturnValue = FISISV_SRT_ConsulterDonnee("TB08-1", CDate(dateReference).ToString("yyyyMMdd"))
        If TrapSSVError(currentReturnValue) <> 0 Then erreur = True : Return False
        buf = New String(" "c, 1000)
        ret = FISISV_RecupStruct(0, buf, 1000)
        If ret <> -4 Then
            g1.Buffer = buf
            If g1.Champ(0) = "N" Then
                Return False
            Else
                Return True
            End If
        Else
            erreur = True
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reads CCAM-2 for the act in g3100 at dateReference and turns each retrieved structure into
    ''' an infosAssociation, with field 0 as code and field 1 as label, in retrieval order. Returns
    ''' Nothing when a setup or consult step is flagged, and an empty list when the consultation
    ''' passes but no structure comes back.
    ''' </summary>
    Function getListeAssociationsActe(ByVal dateReference As String) As List(Of interface_entree_CCAM.infosAssociation)
        Dim currentReturnValue As Integer, buf As String, ret As Integer, g1 As GroupeSV
        currentReturnValue = FISISV_SRT_CommencerZoneEntree()
        If TrapSSVError(currentReturnValue) <> 0 Then Return Nothing
        currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3100.Buffer, g3100.Taillebuffer)
        If TrapSSVError(currentReturnValue) <> 0 Then Return Nothing

        currentReturnValue = FISISV_SRT_ConsulterDonnee("CCAM-2", CDate(dateReference).ToString("yyyyMMdd"))
        If TrapSSVError(currentReturnValue, 0) <> 0 Then Return Nothing
        Dim l As List(Of interface_entree_CCAM.infosAssociation)
        l = New List(Of interface_entree_CCAM.infosAssociation)
        Dim i As Integer = 0
        ' One GroupeSV serves every structure; its two fields are read into a new infosAssociation
        ' before the next buffer replaces them.
        g1 = New GroupeSV
        Do
            buf = New String(" "c, 10000)
            ret = FISISV_RecupStruct(i, buf, 10000)
            If ret > 0 Then
                g1.Buffer = buf
                Dim i2 As New interface_entree_CCAM.infosAssociation
                i2.code = g1.Champ(0)
                i2.libelle = g1.Champ(1)
                l.Add(i2)
            End If
            i += 1
        Loop While ret > 0
        Return l
    End Function

    ''' <summary>
    ''' Fills the three act context groups from one act: g3100 gets the code, g3101 adds the
    ''' activity and g3102 adds the phase. Only the first character of activite and phase is kept,
    ''' e.g. "12" stores "1" and an empty string stores "". Must run before any read, write or
    ''' cancel whose code maps to these groups.
    ''' </summary>
    Sub setDonneesActe(ByVal codeActe As String, ByVal activite As String, ByVal phase As String)
        g3100.TypeDeGroupe = 3100
        g3100.NombreDeChamps = 1
        g3100.Champ(0) = codeActe

        g3101.TypeDeGroupe = 3101
        g3101.NombreDeChamps = 2
        g3101.Champ(0) = codeActe
        g3101.Champ(1) = Left(activite, 1)

        g3102.TypeDeGroupe = 3102
        g3102.NombreDeChamps = 3
        g3102.Champ(0) = codeActe
        g3102.Champ(1) = Left(activite, 1)
        g3102.Champ(2) = Left(phase, 1)
    End Sub

    ''' <summary>
    ''' Sets the caisse group g3120 and rebuilds the tariff context g3103 for dateReference;
    ''' SupprimerChamps runs before the two AjouterChamp calls so that each call builds g3103
    ''' afresh.
    ''' </summary>
    Sub setDonneesGenerales(ByVal caisse As String, ByVal dateReference As Date)
        g3120.TypeDeGroupe = 3120
        g3120.NombreDeChamps = 1
        g3120.Champ(0) = caisse

        g3103.SupprimerChamps()
        g3103.TypeDeGroupe = 3103
        g3103.AjouterChamp(contextetarifairePS(dateReference))
        g3103.AjouterChamp(contextetarifaireBS(dateReference))

    End Sub

    ''' <summary>
    ''' Keeps the text before the first space as the modifier code in g3121, e.g. "F xyz" gives "F";
    ''' with no space the whole string is kept, and a leading space gives "".
    ''' </summary>
    Sub setTypeModificateurs(ByVal codeModificateur As String)
        Dim dblanc As Short
        dblanc = InStr(1, codeModificateur, " ")
        Dim tmod As String
        If dblanc = 0 Then
            tmod = codeModificateur
        Else
            tmod = Left(codeModificateur, dblanc - 1)
        End If


        g3121.TypeDeGroupe = 3121
        g3121.NombreDeChamps = 1
        g3121.Champ(0) = tmod
    End Sub

    ''' <summary>
    ''' Stores in g3122 the code that CCAMmod.CCAM_RenvoyerCodeCombo returns for codeAssociation;
    ''' TB02-1 reads, writes and cancels send this group.
    ''' </summary>
    Sub setTypeAssociations(ByVal codeAssociation As String)
        g3122.TypeDeGroupe = 3122
        g3122.NombreDeChamps = 1

        g3122.Champ(0) = CCAMmod.CCAM_RenvoyerCodeCombo(codeAssociation)

    End Sub

    ''' <summary>
    ''' Cancels a manual change for CCAM codes, sending the same leading context groups that
    ''' miseAJourManuelleValeurCCAM sends for each, without the tariff group g3103; CCAM-47a needs
    ''' g3120 then g3102 in that order, and TB13-1 sends no group. Returns True only when every step
    ''' passes TrapSSVError; unknown codes return False with no SRT call.
    ''' </summary>
    Function annulerModificationDonnee(ByVal code_ccam) As Boolean
        Dim currentReturnValue As Integer, handle As Integer, err As Short, errcall As String, newcode As String
        Select Case code_ccam
            Case "CCAM-37", "CCAM-39"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3102.Buffer, g3102.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification(code_ccam)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            Case "CCAM-47a"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3120.Buffer, g3120.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3102.Buffer, g3102.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification(code_ccam)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            Case "CCAM-42"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_CompleterZoneEntree(g3101.Buffer, g3101.Taillebuffer)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification(code_ccam)
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            Case "TB13-1"
                handle = FISISV_SRT_CommencerZoneEntree()
                If TrapSSVError(handle) <> 0 Then Return False
                currentReturnValue = FISISV_SRT_AnnulerModification("TB13-1")
                If TrapSSVError(currentReturnValue) <> 0 Then Return False
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Reads TB11-2 for modifier "A" under today's tariff context and returns, through taux, field
    ''' 0 of the first structure when its type is 3130 or 3114. The loop returns on its first pass,
    ''' so only field 0 is used; with no fields or another type the result is False and taux is
    ''' unchanged. gsvmotcle is rebuilt twice, first as the 3121 modifier group and then as the 3103
    ''' tariff group, each appended to the zone before it is overwritten.
    ''' </summary>
    Function taux_modificateurCCAM(ByRef code, ByRef taux) As Boolean
        'fonction pour avoir le taux de modif MODIFIT et TP

        'Codé en dur tant que la base de donnée sera trop délicate à bidouiller
        Dim buf As String
        buf = Space(10000)
        Dim i As Integer
        Dim coderet As Integer
        Dim Handle, ind As Integer
        Handle = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(Handle)
        'Code modificateur demandé
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3121
        gsvmotcle.AjouterChamp("A")
        coderet = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(coderet)

        'Taux des modifications dans TB11-2
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3103
        gsvmotcle.AjouterChamp(contextetarifairePS(Now))
        gsvmotcle.AjouterChamp(contextetarifaireBS(Now))
        coderet = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(coderet)
        coderet = FISISV_SRT_ConsulterDonnee("TB11-2", Now.ToString("yyyyMMdd"))
        TrapSSVError(coderet)
        ' Only the first structure is read, and assigning it to gsvmotcle replaces the tariff
        ' group it held.
        coderet = FISISV_RecupStruct(0, buf, 10000)

        gsvmotcle.Buffer = buf

        If gsvmotcle.TypeDeGroupe = 3114 Then
            'Si TP est un % retourné sous forme de millièmes
        End If

        If gsvmotcle.TypeDeGroupe = 3130 Or gsvmotcle.TypeDeGroupe = 3114 Then
            For i = 0 To gsvmotcle.NombreDeChamps - 1
                taux = gsvmotcle.Champ(i)
                Return True
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Maps the flags of facfse.ident to a two-letter code, first match wins in this order: acctfse
    ''' gives "AT", matfse "MA", prevention "PM", SMGfse "SG", and otherwise "AS". E.g. with both
    ''' acctfse and matfse at "O" the result is "AT"; under Option Compare Text "o" also counts.
    ''' </summary>
    Function CodeNatureAssurance() As String
        If facfse.ident.acctfse = "O" Then
            Return "AT"
        ElseIf facfse.ident.matfse = "O" Then
            Return "MA"
        ElseIf facfse.ident.prevention = "O" Then
            Return "PM"
        ElseIf facfse.ident.SMGfse = "O" Then
            Return "SG"
        Else : Return "AS"
        End If
    End Function


    ''' <summary>
    ''' Returns -1, the numeric value of True, for the listed prestation codes and 0 otherwise;
    ''' comparisons follow Option Compare Text, so "cs" also returns -1.
    ''' </summary>
    Function prestationrmoCCAM(ByRef rpresta) As Short
        If rpresta = "C" Or rpresta = "CS" Or rpresta = "CSC" Or rpresta = "CNP" Or rpresta = "K" Or rpresta = "KA" Or rpresta = "KC" Or rpresta = "KE" Or rpresta = "SCM" Or rpresta = "VA" Or rpresta = "V" Or rpresta = "VS" Or rpresta = "VNP" Or rpresta = "Z" Or rpresta = "ZN" Then
            'si prestation intéressante pour le rapport mensuel
            prestationrmoCCAM = -1
        Else
            prestationrmoCCAM = 0
        End If
    End Function

    ''' <summary>
    ''' Returns True only when presta, trimmed, is numeric and a row with that code exists in the
    ''' tnb table of base_tnbio. Non-numeric text returns False before any query is built, and a
    ''' snapshot at both BOF and EOF is empty and gives False.
    ''' </summary>
    Function controleexistetnbCCAM(ByRef presta) As Boolean
        Dim dbW As String
        Dim dbsnap As DAO.Recordset

        controleexistetnbCCAM = True
        If Not IsNumeric(Trim(presta)) Then Return False
        ' The trimmed numeric text goes directly into the query, e.g. " 12 " gives a filter
        ' code=12.
        dbW = "select * from tnb where code=" & Trim(presta) & " order by code"
        dbsnap = base_tnbio.OpenRecordset(dbW, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If dbsnap.EOF And dbsnap.BOF Then controleexistetnbCCAM = False
        dbsnap.Close()
    End Function


    ''' <summary>
    ''' Checks a list of prestation codes against the incompatibility lists in tnb. l_Tab(0).code
    ''' holds the count n and entries 1 to n the codes; entry i is marked when it has no tnb row, or
    ''' when its codesincompatibles text contains any entry from i to n written with four digits,
    ''' its own code included. A null list marks nothing. E.g. codes 12 and 45, with row 12 listing
    ''' "0045", mark entry 1; every entry is checked, and True is returned when any is marked.
    ''' </summary>
    Function EstCeIncompatibleCCAM(ByRef l_Tab() As MDetail.tableaupresta, ByRef Based As DAO.Database) As Boolean
        Dim i
        Dim i_c As Short
        Dim i_j As Integer
        Dim i_i As Integer
        Dim db_W As DAO.Recordset
        Dim insertion
        Dim listeincomp As String
        Dim Position

        EstCeIncompatibleCCAM = False
        i_c = CShort(l_Tab(0).code)
        For i = 1 To i_c
            i_i = Val(l_Tab(i).code)
            ' One dynaset per entry, closed at the end of each pass before the next is opened.
            db_W = Based.OpenRecordset("select code, codesincompatibles from tnb where tnb.code =" & Trim(i_i) & ";", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If db_W.EOF Then
                EstCeIncompatibleCCAM = True
                l_Tab(i).incompatibilite = True
            Else
                If IsDBNull(db_W.Fields("codesincompatibles").Value) Then
                    listeincomp = ""
                Else
                    listeincomp = db_W.Fields("codesincompatibles").Value
                    ' Only entries from i onward are tested, so each pair is checked once from the
                    ' lower index, and the later entry of a clashing pair is not marked by this
                    ' test.
                    For i_j = i To i_c
                        ' Val then "0000" formatting, e.g. "7" becomes "0007"; InStr finds it
                        ' anywhere in the list text, including inside a longer digit run.
                        insertion = Val(l_Tab(i_j).code).ToString("0000")
                        Position = InStr(1, listeincomp, insertion, CompareMethod.Text)
                        If Position <> 0 Then
                            EstCeIncompatibleCCAM = True
                            l_Tab(i).incompatibilite = True
                        End If
                    Next
                End If
            End If
            db_W.Close()
        Next
    End Function

    ''' <summary>
    ''' Validates a "+"-separated detail string, only when the current CPS speciality field equals
    ''' 37 and detail is not empty; otherwise it returns True. Every part must be numeric and pass
    ''' controleexistetnb; the parts are then stored in tableau(1..n), with the count in
    ''' tableau(0).code, and checked with EstCeIncompatible against base_tnbio. A detail with no "+"
    ''' is checked only for being numeric and existing.
    ''' </summary>
    Function controleprestadetCCAM(ByRef detail As String) As Boolean
        Dim i As Short
        Dim pos1, pos2 As Short

        'détail CCAM

        If situcps(situec).Fields(CPS_CODE_SPECIALITE) = 37 And detail <> "" Then
            ReDim tableau(1)
            i = 0
            pos2 = 1
            ' Trace of "12+34": pos1 = 3 and the part Mid(1,2) = "12" is stored, pos2 becomes 4,
            ' the next InStr returns 0 so the loop ends, and the tail Mid(4,2) = "34" becomes
            ' entry 2. An empty part, as in "+12" or "12++34", fails IsNumeric.
            pos1 = InStr(pos2, detail, "+")

            If pos1 > 0 Then
                ' pos1 < Len(detail) keeps a trailing "+" out of the loop: for "12+", pos1 = 3 =
                ' Len, so the loop does not run, pos1 stays non-zero and the Else below returns
                ' False.
                Do While pos1 > 0 And pos1 < Len(detail)
                    If Not IsNumeric(Mid(detail, pos2, pos1 - pos2)) Then
                        controleprestadetCCAM = False
                        Exit Function
                    Else
                        If Not controleexistetnb(Mid(detail, pos2, pos1 - pos2)) Then
                            controleprestadetCCAM = False
                            Exit Function
                        Else
                            i = i + 1
                            ReDim Preserve tableau(i + 1)
                            tableau(i).code = Mid(detail, pos2, pos1 - pos2)
                            pos2 = pos1 + 1
                            pos1 = InStr(pos2, detail, "+")
                        End If
                    End If
                Loop
                If pos1 = 0 Then
                    If Not IsNumeric(Mid(detail, pos2, Len(detail) - pos2 + 1)) Then
                        controleprestadetCCAM = False
                        Exit Function
                    Else
                        If Not controleexistetnb(Mid(detail, pos2, Len(detail) - pos2 + 1)) Then
                            controleprestadetCCAM = False
                            Exit Function
                        Else
                            i = i + 1
                            ReDim Preserve tableau(i + 1)
                            tableau(i).code = Mid(detail, pos2, Len(detail) - pos2 + 1)
                        End If
                    End If
                Else
                    controleprestadetCCAM = False
                    Exit Function
                End If
                ' Entry 0 carries the count as text, the same layout EstCeIncompatibleCCAM reads,
                ' e.g. "2" for "12+34".
                tableau(0).code = CStr(i)
                If EstCeIncompatible(tableau, base_tnbio) Then
                    controleprestadetCCAM = False
                    Exit Function
                End If
            Else
                If Not IsNumeric(detail) Then
                    controleprestadetCCAM = False
                    Exit Function
                End If
                If Not controleexistetnb(detail) Then
                    controleprestadetCCAM = False
                    Exit Function
                End If
            End If
        End If
        controleprestadetCCAM = True
    End Function
    ''' <summary>
    ''' Copies the work lines back into facfse.prest. Regular lines wprest(1..wmaxlign) overwrite
    ''' the fields of the prest slot they point to, and CCAM lines wprestCCAM(1..wmaxLignCCAM) do
    ''' the same. CCAM lines above wmaxLignCCAM_origine first get a free prest slot, a free entry in
    ''' saisiefse(indc).prestfac, a new DecSP1 record and a place in the prestasaisie text.
    ''' Forced-control rules are then rebuilt into each slot's forcageCCAM, and the act frequency is
    ''' increased for every CCAM line. A full table shows a message and leaves, keeping the lines
    ''' already copied.
    ''' </summary>
    Sub DET_StockageTravail()
        Dim a, l, posi As Integer
        Dim g As Short

        posi = 0
        With facfse
            For a = 1 To wmaxlign
                If utilisationSTS Then
                    If .prest(.wprest(a).wnoprestfac).rembcompforce Then
                    End If
                    ' With utilisationSTS, rembcomp is reset to 0 on every regular line that is
                    ' copied.
                    .prest(.wprest(a).wnoprestfac).rembcomp = 0
                End If
                .prest(.wprest(a).wnoprestfac).qualifdep = .wprest(a).wqualifdep
                .prest(.wprest(a).wnoprestfac).complementp = .wprest(a).wcomplementp
                .prest(.wprest(a).wnoprestfac).montantpaye = .wprest(a).wmontantpaye
                .prest(.wprest(a).wnoprestfac).rmo = .wprest(a).wrmo
                .prest(.wprest(a).wnoprestfac).codjustif = .wprest(a).wcodjustif
                .prest(.wprest(a).wnoprestfac).ep = .wprest(a).wep
                .prest(.wprest(a).wnoprestfac).datep = .wprest(a).wdatep
                .prest(.wprest(a).wnoprestfac).detaildent = .wprest(a).wdetaildent
                .prest(.wprest(a).wnoprestfac).denombrement = .wprest(a).wdenombrement
            Next
            For a = 1 To wmaxLignCCAM
                ' ald and lieuexec are copied from their work values inside the CCAM loop, so with
                ' no CCAM line (wmaxLignCCAM = 0) they are not copied here.
                saisiefse(indc).ald = saisiefse(indc).wald
                saisiefse(indc).lieuexec = saisiefse(indc).wlieuexec
                'rajout prestation c
                If a > wmaxLignCCAM_origine Then
                    ' First prest slot whose presta_Renamed is empty; when none is free, l ends at
                    ' MAX_LIGNES + 1 after the For, which the test below catches.
                    For l = 1 To MAX_LIGNES
                        If .prest(l).presta_Renamed = "" Then Exit For
                    Next l
                    If l > MAX_LIGNES Then
                        MsgBox("DET_StockageTravail : Impossible de trouver une place dans le tableau des prestations pour l'acte " & .wprestCCAM(a).wacteCCAM, MsgBoxStyle.Critical, "TransCAM")
                        Exit Sub
                    End If
                    .wprestCCAM(a).wnoprestfac = l
                    ' First prestfac entry equal to 0, searched from index 0; like l above, posi
                    ' ends at MAX_LIGNES + 1 when none is free.
                    For posi = 0 To MAX_LIGNES
                        If saisiefse(indc).prestfac(posi) = 0 Then Exit For
                    Next posi
                    If posi > MAX_LIGNES Then
                        MsgBox("DET_StockageTravail : Impossible de trouver une place dans le tableau de saisie pour l'acte " & .wprestCCAM(a).wacteCCAM, MsgBoxStyle.Critical, "TransCAM")
                        Exit Sub
                    End If
                    ' DecSP1 grows by one record per new act, with quantity and coefficient "1"
                    ' and price 0.
                    NDecSP1 = NDecSP1 + 1
                    ReDim Preserve DecSP1(NDecSP1)
                    DecSP1(NDecSP1).acte = .wprestCCAM(a).wacteCCAM
                    DecSP1(NDecSP1).acte_equiv = ""
                    DecSP1(NDecSP1).coef = "1"
                    DecSP1(NDecSP1).complement_prest = ""
                    ' pos is the 1-based start of the act in prestasaisie after the "+" join
                    ' below, e.g. prestasaisie "C" (length 1) gives pos 3, and the text becomes
                    ' "C+" followed by the act.
                    If Len(saisiefse(indc).prestasaisie) = 0 Then ' testé avant sur prestation
                        DecSP1(NDecSP1).pos = 1
                    Else
                        DecSP1(NDecSP1).pos = Len(saisiefse(indc).prestasaisie) + 2
                    End If
                    DecSP1(NDecSP1).prix_acte = 0
                    DecSP1(NDecSP1).qte = "1"
                    DecSP1(NDecSP1).qualif_depense = ""
                    ' The entry table now points at the new prest slot l, and the work line keeps
                    ' l in wnoprestfac for the copies below.
                    saisiefse(indc).prestfac(posi) = l
                    If Len(saisiefse(indc).prestasaisie) = 0 Then
                        saisiefse(indc).prestasaisie = .wprestCCAM(a).wacteCCAM
                    Else
                        saisiefse(indc).prestasaisie = saisiefse(indc).prestasaisie & "+" & .wprestCCAM(a).wacteCCAM
                    End If
                    .prest(l).quantite = 1 : .prest(l).coefficient = 1 : .prest(l).diviseur = 1
                End If
                If utilisationSTS Then
                    .prest(.wprestCCAM(a).wnoprestfac).rembcomp = 0
                    If .prest(.wprestCCAM(a).wnoprestfac).rembcompforce Then
                    End If
                End If
                ' Every CCAM line overwrites each listed field of its prest slot and marks it
                ' prestaCCAM; the forcing flags 0 to 5 are copied one by one.
                .prest(.wprestCCAM(a).wnoprestfac).prestaCCAM = True
                .prest(.wprestCCAM(a).wnoprestfac).presta_Renamed = .wprestCCAM(a).wacteCCAM
                .prest(.wprestCCAM(a).wnoprestfac).qualifdep = .wprestCCAM(a).wqualifdep
                .prest(.wprestCCAM(a).wnoprestfac).complementp = .wprestCCAM(a).wcomplementp
                .prest(.wprestCCAM(a).wnoprestfac).montantpaye = .wprestCCAM(a).wmontantpaye
                .prest(.wprestCCAM(a).wnoprestfac).rmo = .wprestCCAM(a).wrmo
                .prest(.wprestCCAM(a).wnoprestfac).codjustifCCAM = .wprestCCAM(a).wcodjustifccam
                .prest(.wprestCCAM(a).wnoprestfac).ep = .wprestCCAM(a).wep
                .prest(.wprestCCAM(a).wnoprestfac).datep = .wprestCCAM(a).wdatep
                .prest(.wprestCCAM(a).wnoprestfac).detaildent = .wprestCCAM(a).wdetaildent
                .prest(.wprestCCAM(a).wnoprestfac).activiteCCAM = .wprestCCAM(a).wactiviteCCAM
                .prest(.wprestCCAM(a).wnoprestfac).associationCCAM = .wprestCCAM(a).wassociationCCAM
                .prest(.wprestCCAM(a).wnoprestfac).DonneesCCAM = .wprestCCAM(a).wDonneesCCAM
                .prest(.wprestCCAM(a).wnoprestfac).extensionCCAM = .wprestCCAM(a).wextensionCCAM
                .prest(.wprestCCAM(a).wnoprestfac).modCCAM = .wprestCCAM(a).wmodCCAM
                .prest(.wprestCCAM(a).wnoprestfac).phasetraitementCCAM = .wprestCCAM(a).wphasetraitementCCAM
                .prest(.wprestCCAM(a).wnoprestfac).regroupementCCAM = Trim(.wprestCCAM(a).wregroupementCCAM)
                .prest(.wprestCCAM(a).wnoprestfac).remboursementexceptionnelCCAM = .wprestCCAM(a).wremboursementexceptionnelCCAM
                .prest(.wprestCCAM(a).wnoprestfac).supplementchargeCCAM = .wprestCCAM(a).wsupplementchargeCCAM
                .prest(.wprestCCAM(a).wnoprestfac).detaildent = .wprestCCAM(a).wdetaildent
                .prest(.wprestCCAM(a).wnoprestfac).montantpersonnelpresta = .wprestCCAM(a).wmontantpersonnelpresta
                For g = 0 To 5
                    .prest(.wprestCCAM(a).wnoprestfac).donneeforcee(g) = .wprestCCAM(a).wdonneeforcee(g)
                Next
                ' Forced rules are reset here and rebuilt from tForcages in the next loop; the new
                ' one-element array leaves index 0 empty, since rules are stored from index 1.
                .prest(.wprestCCAM(a).wnoprestfac).nbforcageCCAM = 0
                .prest(.wprestCCAM(a).wnoprestfac).forcageCCAM = New String(0) {}
                ' Unit price is copied only when flag 3 is set; otherwise the slot keeps its
                ' current prixunitaire.
                If .wprestCCAM(a).wdonneeforcee(3) Then .prest(.wprestCCAM(a).wnoprestfac).prixunitaire = .wprestCCAM(a).wprixunitaire
                .prest(.wprestCCAM(a).wnoprestfac).baseremb = .wprestCCAM(a).wbaseremb
                .prest(.wprestCCAM(a).wnoprestfac).baserembhorsforfait = .wprestCCAM(a).wbaserembhorsforfait
                .prest(.wprestCCAM(a).wnoprestfac).baserembthAMO = .wprestCCAM(a).wbaserembthAMO
                .prest(.wprestCCAM(a).wnoprestfac).tauxremb = .wprestCCAM(a).wtauxremb
                ' Without flag 4 the AMO refund is recomputed as arrondi1(arrondi1(baseremb) ×
                ' tauxremb / 100); with flag 4 the forced amount wrembamoforce is used instead.
                If Not .prest(.wprestCCAM(a).wnoprestfac).donneeforcee(4) Then
                    .prest(.wprestCCAM(a).wnoprestfac).rembamo = arrondi1(arrondi1(.prest(.wprestCCAM(a).wnoprestfac).baseremb) * .prest(.wprestCCAM(a).wnoprestfac).tauxremb / 100)
                Else
                    .prest(.wprestCCAM(a).wnoprestfac).rembamo = .wprestCCAM(a).wrembamoforce
                End If
                ' When the rate is above 100, the refund is capped at the amount paid, e.g. a
                ' refund of 60 against 50 paid becomes 50.
                If .prest(.wprestCCAM(a).wnoprestfac).tauxremb > 100 And _
                    .prest(.wprestCCAM(a).wnoprestfac).rembamo > .prest(.wprestCCAM(a).wnoprestfac).montantpaye Then _
                        .prest(.wprestCCAM(a).wnoprestfac).rembamo = .prest(.wprestCCAM(a).wnoprestfac).montantpaye
            Next a
            ' Each tForcages entry names a work line (Wligne) and a control index; only controls
            ' whose Force is set add their Regle to that line's prest slot, growing forcageCCAM by
            ' one each time.
            For a = 1 To nForcages
                'en tables, nForcages > 0
                If .wprestCCAM(tForcages_Renamed(a).Wligne).tControles_Renamed(tForcages_Renamed(a).controle).Force Then
                    With .prest(.wprestCCAM(tForcages_Renamed(a).Wligne).wnoprestfac)
                        .nbforcageCCAM = .nbforcageCCAM + 1
                        ReDim Preserve .forcageCCAM(.nbforcageCCAM)
                        .forcageCCAM(.nbforcageCCAM) = facfse.wprestCCAM(tForcages_Renamed(a).Wligne).tControles_Renamed(tForcages_Renamed(a).controle).Regle
                    End With
                End If
            Next
            ' Runs once all copies are done, so every CCAM line, new or old, is counted on each
            ' call; calling this routine twice counts each act twice.
            For a = 1 To wmaxLignCCAM
                Call CCAM_AugmenterFrequenceActe(CCAM_db, identtableprat, .wprestCCAM(a).wacteCCAM, CDec(.wprestCCAM(a).wmontantpersonnelpresta), .wprestCCAM(a).wactiviteCCAM, .wprestCCAM(a).wphasetraitementCCAM)
            Next a
        End With
    End Sub

    ''' <summary>
    ''' Appends a hand-entered CCAM act as a new work line wprestCCAM(wmaxLignCCAM + 1) and fills it
    ''' from the CCAM database: exceptional refund and charge supplement flags, grouping code,
    ''' optional Z or Y modifier, paid amount and, for an unknown act, base and unit price. It then
    ''' runs BC1_LigneWork and CalculBaseTauxRembW_140_CCAM on the new line and reconciles paid and
    ''' personal amounts of every CCAM work line. The line gets a prest slot in DET_StockageTravail
    ''' when its index is above wmaxLignCCAM_origine; this function always returns True.
    ''' </summary>
    Function DETCCAM_AjouterPrestationManuel(ByRef ligne As Integer, ByVal datePrestation As String, ByVal en_AME As Boolean, ByVal auCabinet As Boolean, ByRef pActe As String, ByRef montant As Decimal, ByRef activite As String, ByRef phase As String, ByRef acteInconnu As Boolean) As Boolean
        Dim position As Integer
        Dim message As String
        Dim montantActe As Decimal
        Dim montantDefautTP As Decimal
        Dim listeModificateurs As List(Of Interface_entree_librairie.tModificateurs)

        message = ""
        'ajout d'un acte au niveau des prestations facturées
        'puis au niveau du tableau de saisie

        wmaxLignCCAM = wmaxLignCCAM + 1
        ' ReDim Preserve keeps the earlier lines; Initialize prepares the new element before its
        ' modifier arrays are sized 0 to 4, of which indexes 1 to 4 are used.
        ReDim Preserve facfse.wprestCCAM(wmaxLignCCAM)

        facfse.wprestCCAM(wmaxLignCCAM).Initialize()
        ReDim facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMO(4)
        ReDim facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMC(4)

        'Nouvelle version avec base access
        If CCAMmod.CCAM_RecupRemboursementExceptionnel(pActe, activite, phase, CDate(datePrestation), montantDefautTP) = False Then
            ' "O" when CCAM_RecupRemboursementExceptionnel returns True, a single space otherwise.
            facfse.wprestCCAM(wmaxLignCCAM).wremboursementexceptionnelCCAM = " "
        Else
            facfse.wprestCCAM(wmaxLignCCAM).wremboursementexceptionnelCCAM = "O"
        End If
        'Nouvelle version avec base access
        If CCAMmod.CCAM_RecupSupplementCharge(pActe, activite, phase, CDate(datePrestation)) > 0 And auCabinet = True Then
            ' "C" only when a supplement above 0 exists for the act and auCabinet is True.
            facfse.wprestCCAM(wmaxLignCCAM).wsupplementchargeCCAM = "C"
        Else
            facfse.wprestCCAM(wmaxLignCCAM).wsupplementchargeCCAM = ""
        End If


        facfse.wprestCCAM(wmaxLignCCAM).wacteCCAM = pActe
        facfse.wprestCCAM(wmaxLignCCAM).wnoprestfac = 0

        facfse.wprestCCAM(wmaxLignCCAM).wqualifdep = ""
        facfse.wprestCCAM(wmaxLignCCAM).wcomplementp = ""
        facfse.wprestCCAM(wmaxLignCCAM).wrmo = ""
        facfse.wprestCCAM(wmaxLignCCAM).wcodjustifccam = ""
        facfse.wprestCCAM(wmaxLignCCAM).wep = ""
        facfse.wprestCCAM(wmaxLignCCAM).wdatep = ""
        facfse.wprestCCAM(wmaxLignCCAM).wdetaildent = ""
        facfse.wprestCCAM(wmaxLignCCAM).wactiviteCCAM = activite
        facfse.wprestCCAM(wmaxLignCCAM).wassociationCCAM = ""
        facfse.wprestCCAM(wmaxLignCCAM).wDonneesCCAM = ""
        facfse.wprestCCAM(wmaxLignCCAM).wextensionCCAM = ""

        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMO(1) = ""
        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMO(2) = ""
        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMO(3) = ""
        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMO(4) = ""
        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMC(1) = ""
        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMC(2) = ""
        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMC(3) = ""
        facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMC(4) = ""

        facfse.wprestCCAM(wmaxLignCCAM).wphasetraitementCCAM = phase

        If en_AME Then
            ' AME
            facfse.wprestCCAM(wmaxLignCCAM).wqualifdep = "N"
        End If

        ' Unknown acts take their grouping from the HR lookup, which uses the act alone; known
        ' acts use act, activity and date.
        If acteInconnu = True Then
            facfse.wprestCCAM(wmaxLignCCAM).wregroupementCCAM = CCAM_RecupCodeRegroupementHR(pActe)
        Else
            facfse.wprestCCAM(wmaxLignCCAM).wregroupementCCAM = CCAMmod.CCAM_RecupCodeRegroupement(pActe, activite, CDate(datePrestation))
        End If


        'Nouvelle version avec base access
        listeModificateurs = mControlesCCAM.getModificateursCompatibles(Now, facfse.wprestCCAM(wmaxLignCCAM).wacteCCAM, facfse.wprestCCAM(wmaxLignCCAM).wactiviteCCAM)
        ' Each option read from the tcecini profile file adds its modifier only when both
        ' modificateur_autoriseCCAM and RC3 accept it; And evaluates both calls every time, and
        ' both receive message by reference. Y is tested after Z, so with both options on and both
        ' accepted, modAMO(1) ends as Y.
        If GetPrivateProfileInt("options", "modificateurz", 0, structures_publiques_generales.tcecini) = 1 Then
            If modificateur_autoriseCCAM("Z", message) And RC3(listeModificateurs, "Z", message) Then
                facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMO(1) = "Z"
            End If
        End If
        If GetPrivateProfileInt("options", "modificateury", 0, structures_publiques_generales.tcecini) = 1 Then
            If modificateur_autoriseCCAM("Y", message) And RC3(listeModificateurs, "Y", message) Then
                facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM.modAMO(1) = "Y"
            End If
        End If


        ' For a known act, an amount equal to the catalogue price is stored as the marker -1 with
        ' flag 1 off, to be replaced by the computed base in the loop below, while a different
        ' amount is kept and flagged as forced; e.g. catalogue 30 with montant 30 gives -1,
        ' montant 35 gives 35 forced. Unknown acts always keep montant as forced.
        If acteInconnu = False Then
            montantActe = CCAMmod.CCAM_RecupMontant(pActe, activite, phase, CDate(datePrestation), False)
            If montantActe = montant Then
                facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(1) = False
                facfse.wprestCCAM(wmaxLignCCAM).wmontantpaye = -1
            Else
                facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(1) = True
                facfse.wprestCCAM(wmaxLignCCAM).wmontantpaye = montant
            End If
        Else
            montantActe = CCAM_RecupMontantHR(pActe)
            facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(1) = True
            facfse.wprestCCAM(wmaxLignCCAM).wmontantpaye = montant
        End If

        mControlesCCAM.InitTableauControlesDansWork(wmaxLignCCAM, False)

        facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(0) = False ' pour ne pas modifier à la réception

        ' recherche de la base de remboursement

        If acteInconnu = False Then
            ' Known acts leave base and unit price to the rules (flags 2 and 3 off); unknown acts
            ' force both to the amount from CCAM_RecupMontantHR.
            facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(2) = False 'pour ne pas modifier à la réception
            facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(3) = False 'prix unitaire
        Else
            facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(2) = True 'pour ne pas modifier à la réception
            facfse.wprestCCAM(wmaxLignCCAM).wbaseremb = montantActe
            facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(3) = True 'prix unitaire
            facfse.wprestCCAM(wmaxLignCCAM).wprixunitaire = montantActe
        End If

        ' The rules run on the new line only, with the convention code of the current CPS
        ' situation and the prestation date.
        BC1_LigneWork(situcps(situec).Fields(CPS_CODE_CONVENTION), wmaxLignCCAM, CDate(datePrestation))

        CalculBaseTauxRembW_140_CCAM(wmaxLignCCAM, datePrestation)
        ' pour fausser le quant

        If CC11(datePrestation, facfse.wprestCCAM(wmaxLignCCAM).wacteCCAM) = 2 Then
            ' When CC11 returns 2 for the act at that date, the expense qualifier becomes a single
            ' space, replacing any "N" set for AME.
            facfse.wprestCCAM(wmaxLignCCAM).wqualifdep = " "
        End If

        ' Reconciles every CCAM work line, not only the new one: a -1 marker or an unforced amount
        ' takes wbaseremb as paid and wbaserembhorsforfait as personal amount, while a forced
        ' amount is copied into the personal amount. E.g. a new line with marker -1 and a computed
        ' base of 30 ends with 30 paid and flag 1 off.
        For position = 1 To wmaxLignCCAM
            If facfse.wprestCCAM(position).wmontantpaye = -1 Then
                'Des règles ont changé le TP
                facfse.wprestCCAM(position).wmontantpaye = facfse.wprestCCAM(position).wbaseremb
                facfse.wprestCCAM(position).wmontantpersonnelpresta = facfse.wprestCCAM(position).wbaserembhorsforfait
                'On force la donnée TF
                facfse.wprestCCAM(position).wdonneeforcee(1) = False
            ElseIf facfse.wprestCCAM(position).wdonneeforcee(1) = False Then
                'les règles ont changé le montant de la base de remboursement
                facfse.wprestCCAM(position).wmontantpaye = facfse.wprestCCAM(position).wbaseremb
                facfse.wprestCCAM(position).wmontantpersonnelpresta = facfse.wprestCCAM(position).wbaserembhorsforfait
            Else
                'On a forcé les données
                facfse.wprestCCAM(position).wmontantpersonnelpresta = facfse.wprestCCAM(position).wmontantpaye
            End If
        Next

        Return True
    End Function

End Module
End Namespace
