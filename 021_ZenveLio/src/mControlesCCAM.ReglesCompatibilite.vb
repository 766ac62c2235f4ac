' Checks CCAM act data against a reference database reached through the Teleservices FISISV calls.
' Each function follows the same sequence: it opens an input zone, clears and refills a group with
' a group type and key fields, submits it, and queries one named table for the reference date
' formatted yyyyMMdd. It then pulls result groups by index with FISISV_RecupStruct and reads them
' back through the group object. Most functions treat a query return of 0 as a hit, and CC7 and
' CC13 also hand results back through ByRef arguments. The module-wide gsvmotcle, used by all but
' ModificateurAMO2AMC, holds only the most recent call's data, and Option Compare Text makes every
' string = and <> here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports TLSi_AssertionLibrary2
Imports Teleservices
Imports Teleservices.Fisisv32
Imports Teleservices.Vitale_function

Namespace ZenveLio
Partial Module mControlesCCAM
    ''' <summary>
    ''' Sends the speciality and prestation, in that field order, as group 3200 to
    ''' FISISV_SRT_ControlerDonnees rather than to a lookup, so no output group is read; the result
    ''' is True exactly when that call returns 0.
    ''' </summary>
    Public Function CC6(ByRef DateReference As Date, ByRef specialite As String, ByRef prestationngap As String) As Boolean
        ' Specialite CIS OK
        ' 011 01 
        ' NGAP 001 if O ou K ou V 
        ' NGAP 002 if C
        ' NGAP non 000
        'clé 000 = NGAP 
        'clé 0 001 à 555 = CCAM
        Dim bufferlocal As String
        bufferlocal = Space(10000)
        Dim ret As Integer
        ret = FISISV_SRT_CommencerZoneEntree()
        CC6 = True
        TrapSSVError(ret, -1, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3200
        gsvmotcle.AjouterChamp(specialite)
        gsvmotcle.AjouterChamp(prestationngap)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(ret, -1, "")
        ret = FISISV_SRT_ControlerDonnees("C-Ccam", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(ret, -1, "")
        If ret = 0 Then
            CC6 = True
        Else
            CC6 = False
        End If
    End Function
    ''' <summary>
    ''' Looks up the act and activity as group 3101 and, on a hit, expects output group 0 of type
    ''' 3118 and group 1 of type 3130; only when both match does it return True with both ByRef
    ''' outputs filled. If group 0 matches but group 1 does not, regroupement has already been
    ''' overwritten while the function returns False.
    ''' </summary>
    Public Function CC7(ByRef DateReference As Date, ByRef acte As String, ByRef activite As String, ByRef regroupement As String,
                        ByRef datemodification As Object) As Boolean
        Dim bufferlocal As String
        bufferlocal = Space(10000)
        Dim ret As Integer
        ret = FISISV_SRT_CommencerZoneEntree()
        CC7 = True
        TrapSSVError(ret, -1, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3101
        gsvmotcle.AjouterChamp(acte)
        gsvmotcle.AjouterChamp(activite)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(ret, -1, "")
        ret = FISISV_SRT_ConsulterDonnee("CCAM-42", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(ret, 0, "")
        If ret = 0 Then
            ret = FISISV_RecupStruct(0, bufferlocal, 10000)
            gsvmotcle.Buffer = bufferlocal
            If gsvmotcle.TypeDeGroupe = 3118 Then
                regroupement = Trim$(gsvmotcle.Champ(0))
                ret = FISISV_RecupStruct(1, bufferlocal, 10000)
                gsvmotcle.Buffer = bufferlocal
                If gsvmotcle.TypeDeGroupe = 3130 Then
                    ' Reorders an eight-character year-month-day field into dd/mm/yyyy text, for
                    ' instance 12345678 gives 78/56/1234; datemodification is an Object, so it
                    ' receives a String.
                    datemodification = Mid$(gsvmotcle.Champ(0), 7, 2) & "/" & Mid$(gsvmotcle.Champ(0), 5, 2) & "/" & Mid$(gsvmotcle.Champ(0), 1, 4)
                    CC7 = True
                    Exit Function
                End If
            End If
        End If
        CC7 = False
    End Function
    ''' <summary>
    ''' Makes two lookups on group 3100. A first result of type 3113 whose field holds a date later
    ''' than DateReference gives False. A second query, dated with the current date instead of
    ''' DateReference, gives False when DateReference is after the date it returns. An empty field
    ''' in the second result or a non-3113 group leaves True, and a failed first query returns
    ''' False.
    ''' </summary>
    Public Function CC8(ByRef DateReference As Date, ByRef acte As String) As Boolean
        Dim bufferlocal As String
        bufferlocal = Space(10000)
        ' numchampif is never assigned, so every Champ(numchampif) read below uses field 0.
        Dim ret As Integer, numchampif As Integer
        ret = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(ret, -1, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3100
        gsvmotcle.AjouterChamp(acte)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(ret, -1, "")
        ret = FISISV_SRT_ConsulterDonnee("CCAM-18", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(ret, 0, "")
        If ret = 0 Then
            ret = FISISV_RecupStruct(0, bufferlocal, 10000)
            gsvmotcle.Buffer = bufferlocal
            If gsvmotcle.TypeDeGroupe = 3113 Then
                If Len(gsvmotcle.Champ(numchampif)) > 0 Then
                    ' CDate throws an InvalidCastException if the converted field text is not a
                    ' valid date.
                    If gsvmotcle.Champ(numchampif) = "" Or DateReference < CDate(cvdatejjmmaaaa(gsvmotcle.Champ(numchampif))) Then
                        Return False
                    End If
                End If
            End If
            ' This second query is issued without reopening or refilling the input zone, and its
            ' result is again read from index 0.
            ret = FISISV_SRT_ConsulterDonnee("CCAM-19", Now().ToString("yyyyMMdd"))
            TrapSSVError(ret, -1, "")
            ret = FISISV_RecupStruct(0, bufferlocal, 10000)
            gsvmotcle.Buffer = bufferlocal
            If gsvmotcle.TypeDeGroupe = 3113 Then
                If Len(gsvmotcle.Champ(numchampif)) = 0 Then Return True 'probablement correct
                If DateReference > CDate(cvdatejjmmaaaa(gsvmotcle.Champ(numchampif))) Then Return False
            End If
        Else
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds group 3103 from contextetarifairePS and contextetarifaireBS for the reference date,
    ''' then scans the returned groups from index 0 upward for one whose field 0 equals modif. The
    ''' loop stops at the first match or when FISISV_RecupStruct returns 0 or less, so an empty
    ''' result gives False; the query's own return code is not tested.
    ''' </summary>
    Public Function CC9(ByRef DateReference As Date, ByRef modif As String) As Boolean
        Dim bufferlocal As String
        bufferlocal = Space(1000)
        Dim ret As Integer, i As Integer
        Dim trouve As Boolean
        ret = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(ret, -1, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3103
        gsvmotcle.AjouterChamp(contextetarifairePS(DateReference))
        gsvmotcle.AjouterChamp(contextetarifaireBS(DateReference))
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(ret, -1, "")
        ret = FISISV_SRT_ConsulterDonnee("TB11-3", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(ret, -1, "")
        i = 0
        trouve = False
        Do
            ' Resetting the buffer to 1000 null characters before each read keeps text from an
            ' earlier, longer group out of the next one.
            bufferlocal = New String(Chr(0), 1000)
            ret = FISISV_RecupStruct(i, bufferlocal, 1000)
            If ret > 0 Then
                i += 1
                gsvmotcle.Buffer = bufferlocal
                If gsvmotcle.Champ(0) = modif Then                  'compte rendu pur ce pourcentage pour cet acte
                    trouve = True
                    Exit Do
                End If
            End If
        Loop Until ret <= 0
        CC9 = trouve
    End Function
    ''' <summary>
    ''' Returns field 0 of the first result as a Short when the act lookup succeeds and that group
    ''' has type 3118, otherwise -1. Val yields 0 for non-numeric text, so 0 can be a real value or
    ''' an unreadable field, and CShort throws an OverflowException beyond the Short range, such as
    ''' 40000.
    ''' </summary>
    Public Function CC11(ByRef DateReference As Date, ByRef acte As String) As Short
        ' Acte forfait radiologique
        Dim bufferlocal As String
        bufferlocal = Space(10000)
        Dim ret As Integer, numchampif As Integer
        ret = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(ret, -1, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3100
        gsvmotcle.AjouterChamp(acte)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(ret, -1, "")
        ret = FISISV_SRT_ConsulterDonnee("CCAM-22", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(ret, 0, "")
        If ret = 0 Then
            ret = FISISV_RecupStruct(0, bufferlocal, 10000)
            gsvmotcle.Buffer = bufferlocal
            If gsvmotcle.TypeDeGroupe = 3118 Then
                CC11 = CShort(Val(gsvmotcle.Champ(numchampif)))
            Else
                CC11 = -1
            End If
        Else
            CC11 = -1
        End If
    End Function
    ''' <summary>
    ''' Translates one AMO modifier through group 3121, returning field 0 of the first result or an
    ''' empty string when the lookup fails. It builds its own GroupeSV instead of using gsvmotcle,
    ''' so calling it leaves the shared group untouched.
    ''' </summary>
    Public Function ModificateurAMO2AMC(ByRef DateReference As Date, ByRef modAMO As String) As String
        Dim ret As Integer
        Dim GSVindb As New GroupeSV
        ret = FISISV_SRT_CommencerZoneEntree()
        GSVindb.SupprimerChamps()
        GSVindb.TypeDeGroupe = 3121
        GSVindb.AjouterChamp(modAMO)                            'C‚page de la valeur de l'‚lment de donn‚e du groupe de donn‚es
        ret = FISISV_SRT_CompleterZoneEntree(GSVindb.Buffer, GSVindb.Taillebuffer)
        ret = FISISV_SRT_ConsulterDonnee("TB15-1", DateReference.ToString("yyyyMMdd"))          'Consultation de la base de donn‚es
        TrapSSVError(ret, -1, "")
        If ret = 0 Then
            Dim bufferlocal As String 'bufferlocal contient le dernier groupe de donn‚es lu, appel de la Fonction de r‚cup‚ration du 1er groupe de donn‚es dans le buffer de sortie:
            bufferlocal = New String(" ", 10000)
            'Alimentation de bufferlocal avec le groupe de donn‚e lu:
            ret = FISISV_RecupStruct(0, bufferlocal, 10000)
            GSVindb.Buffer = bufferlocal
            ModificateurAMO2AMC = GSVindb.Champ(0)
        Else
            ModificateurAMO2AMC = ""
        End If
    End Function
    ''' <summary>
    ''' Performs the same translation for positions 1 to nombreAMC of the modifier table through the
    ''' shared gsvmotcle, writing each result into the matching modAMC slot. Blank or single-space
    ''' AMO entries are skipped. The first failed lookup returns False at once, leaving earlier
    ''' slots filled and later ones empty; with nombreAMC of 0 nothing is looked up and the result
    ''' is True.
    ''' </summary>
    Public Function CC13(ByRef DateReference As Date, ByRef tableaudemodificateurs As Strfse.tableaumodificateursCCAM, ByRef nombreAMC As Integer) As Boolean
        Dim bufferlocal As String
        bufferlocal = Space(10000)
        Dim ret As Integer, i As Short
        ' Clearing first means a slot that is skipped or never reached reads as empty rather than
        ' keeping a value from a previous call.
        tableaudemodificateurs.modAMC(1) = ""                   'Regroupement AMC retourné par l'index => purge avant de commencer
        tableaudemodificateurs.modAMC(2) = ""
        tableaudemodificateurs.modAMC(3) = ""
        tableaudemodificateurs.modAMC(4) = ""
        CC13 = True
        For i = 1 To nombreAMC
            If tableaudemodificateurs.modAMO(i) <> " " And tableaudemodificateurs.modAMO(i) <> "" Then
                ret = FISISV_SRT_CommencerZoneEntree()
                gsvmotcle.SupprimerChamps()
                gsvmotcle.TypeDeGroupe = 3121
                gsvmotcle.AjouterChamp(tableaudemodificateurs.modAMO(i))        'C‚page de la valeur de l'‚lement de donn‚e du groupe de donn‚es
                With gsvmotcle
                    ret = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
                End With
                ret = FISISV_SRT_ConsulterDonnee("TB15-1", DateReference.ToString("yyyyMMdd"))          'Consultation de la base de donn‚es
                TrapSSVError(ret, -1, "")
                If ret = 0 Then
                    ret = FISISV_RecupStruct(0, bufferlocal, 10000)         'bufferlocal contient le dernier groupe de donn‚es lu, appel de la Fonction de r‚cup‚ration du 1er groupe de donn‚es dans le buffer de sortie:
                    gsvmotcle.Buffer = bufferlocal                                        'Alimentation de bufferlocal avec le groupe de donn‚e lu:
                    tableaudemodificateurs.modAMC(i) = gsvmotcle.Champ(0)
                Else
                    CC13 = False
                    Exit Function
                End If
            End If
        Next i
    End Function
    ''' <summary>
    ''' Declared Boolean but assigned 1 and 0, which convert to True and False. It returns False
    ''' only when the act, activity and phase lookup (group 3102) succeeds, the first result is
    ''' group 3117 with a nonzero field 0, and SC is not C; every other path, including a failed
    ''' lookup or another group type, gives True.
    ''' </summary>
    Public Function CC14(ByRef DateReference As Date, ByRef acte As String, ByRef activite As String, ByRef phase As String, ByRef SC As String) As Boolean
        Dim bufferlocal As String
        bufferlocal = Space(10000)
        Dim ret As Integer
        ret = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(ret, -1, "")
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3102
        gsvmotcle.AjouterChamp(acte)
        gsvmotcle.AjouterChamp(activite)
        gsvmotcle.AjouterChamp(phase)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        TrapSSVError(ret, -1, "")
        ret = FISISV_SRT_ConsulterDonnee("CCAM-39", DateReference.ToString("yyyyMMdd"))
        TrapSSVError(ret, 0, "")
        If ret = 0 Then
            ret = FISISV_RecupStruct(0, bufferlocal, 10000)
            gsvmotcle.Buffer = bufferlocal
            If gsvmotcle.TypeDeGroupe = 3117 Then
                ' gsvmotcle(0) indexes the group through its default member to read field 0; Val
                ' turns empty or non-numeric text into 0, which takes the True branch.
                If Val(gsvmotcle(0)) = 0 Then
                    CC14 = 1
                Else
                    If SC = "C" Then
                        CC14 = 1                                                           'inutilis‚ car c‚page = 1 dans gsvcodeccambase
                    Else
                        CC14 = 0
                    End If
                End If
            Else
                CC14 = 1
            End If
        Else
            CC14 = True
        End If
    End Function
End Module
End Namespace
