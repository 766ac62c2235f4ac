' Builds the working line tables for the current entered invoice, saisiefse(indc), by splitting
' the prestations it references into CCAM and non-CCAM work arrays. It also supplies helpers that
' classify a prestation code and check codes against the tnb table. DET_ChargementTravail reads
' the shared facfse and saisiefse state and rewrites facfse.wprest, facfse.wprestCCAM and their
' counters, so indc must point at the right entry before the call. prestationrmo matches a fixed
' code list, controleexistetnb looks a numeric code up in base_tnbio, and EstCeIncompatible checks
' a counted tableaupresta array against the codesincompatibles column of the database it is given.
Option Compare Text
Imports DAO
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Exception
Imports System
Imports Strfse
Imports Microsoft.VisualBasic.DateAndTime

Namespace ZenveLio
Partial Module mControlesCCAM
    '------------------------------------------------------------------------------------------------------------
    Public Sub DET_ChargementTravail(ByRef selCCAM As String, posErreurDebut As Short, posErreurFin As Short)
        ' Both work arrays are rebuilt from index 1 upward and index 0 is only the reset slot, so
        ' at the end wmaxlign and wmaxLignCCAM hold the number of non-CCAM and CCAM lines. When
        ' posErreurDebut is positive, the entered text is cut at that position and the cut part
        ' goes to selCCAM.
        Dim i As Integer
        '    init/calcul des compteurs
        ReDim facfse.wprest(0)
        wmaxlign = 0
        wmaxLignCCAM = 0
        ReDim facfse.wprest(wmaxlign)
        ReDim facfse.wprestCCAM(wmaxLignCCAM)
        facfse.wprestCCAM(wmaxLignCCAM).Initialize()

        '---Calcul du nombre de lignes CCAM et TNB séparées CCAM et non séparées
        If posErreurDebut > 0 Then
            ' posErreurFin is passed to Mid$ as a length, not an end position: with posErreurDebut
            ' 5 and posErreurFin 3, characters 5 to 7 go to selCCAM.
            selCCAM = Mid$(saisiefse(indc).prestasaisie, posErreurDebut, posErreurFin)
            If posErreurDebut > 0 Then
                ' Keeps only the characters before posErreurDebut; for "A+B+CCAM" with
                ' posErreurDebut 5 this leaves "A+B+".
                saisiefse(indc).prestasaisie = Left$(saisiefse(indc).prestasaisie, (posErreurDebut - 1))
            End If
            ' Strips every trailing "+" so the shortened entry does not end on a separator; "A+B+"
            ' becomes "A+B", and an entry of only "+" signs becomes empty.
            Do While Right$(saisiefse(indc).prestasaisie, 1) = "+"
                saisiefse(indc).prestasaisie = Left$(saisiefse(indc).prestasaisie, (Len(saisiefse(indc).prestasaisie) - 1))
            Loop
        End If
        saisiefse(indc).wald = saisiefse(indc).ald
        ' prestfac is a zero-terminated list of indexes into facfse.prest: the first 0 ends the
        ' scan, so at most MAX_LIGNES+1 entries are read.
        For i = 0 To MAX_LIGNES
            If saisiefse(indc).prestfac(i) = 0 Then Exit For

            ' Lines flagged prestaCCAM are copied field by field into the next wprestCCAM slot and
            ' the others into wprest; ReDim Preserve grows the chosen array by one per line,
            ' keeping the lines already copied.
            If facfse.prest(saisiefse(indc).prestfac(i)).prestaCCAM Then
                wmaxLignCCAM = wmaxLignCCAM + 1
                ReDim Preserve facfse.wprestCCAM(wmaxLignCCAM)
                facfse.wprestCCAM(wmaxLignCCAM).Initialize()
                facfse.wprestCCAM(wmaxLignCCAM).wacteCCAM = facfse.prest(saisiefse(indc).prestfac(i)).presta_Renamed
                facfse.wprestCCAM(wmaxLignCCAM).wnoprestfac = saisiefse(indc).prestfac(i)
                facfse.wprestCCAM(wmaxLignCCAM).wqualifdep = facfse.prest(saisiefse(indc).prestfac(i)).qualifdep
                facfse.wprestCCAM(wmaxLignCCAM).wcomplementp = facfse.prest(saisiefse(indc).prestfac(i)).complementp
                facfse.wprestCCAM(wmaxLignCCAM).wmontantpaye = facfse.prest(saisiefse(indc).prestfac(i)).montantpaye
                facfse.wprestCCAM(wmaxLignCCAM).wrmo = facfse.prest(saisiefse(indc).prestfac(i)).rmo
                facfse.wprestCCAM(wmaxLignCCAM).wcodjustifccam = facfse.prest(saisiefse(indc).prestfac(i)).codjustifCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wep = facfse.prest(saisiefse(indc).prestfac(i)).ep
                facfse.wprestCCAM(wmaxLignCCAM).wdatep = facfse.prest(saisiefse(indc).prestfac(i)).datep
                facfse.wprestCCAM(wmaxLignCCAM).wdetaildent = facfse.prest(saisiefse(indc).prestfac(i)).detaildent

                facfse.wprestCCAM(wmaxLignCCAM).wactiviteCCAM = facfse.prest(saisiefse(indc).prestfac(i)).activiteCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wassociationCCAM = facfse.prest(saisiefse(indc).prestfac(i)).associationCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wDonneesCCAM = facfse.prest(saisiefse(indc).prestfac(i)).DonneesCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wextensionCCAM = facfse.prest(saisiefse(indc).prestfac(i)).extensionCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wmodCCAM = facfse.prest(saisiefse(indc).prestfac(i)).modCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wphasetraitementCCAM = facfse.prest(saisiefse(indc).prestfac(i)).phasetraitementCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wregroupementCCAM = facfse.prest(saisiefse(indc).prestfac(i)).regroupementCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wremboursementexceptionnelCCAM = facfse.prest(saisiefse(indc).prestfac(i)).remboursementexceptionnelCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wsupplementchargeCCAM = facfse.prest(saisiefse(indc).prestfac(i)).supplementchargeCCAM
                facfse.wprestCCAM(wmaxLignCCAM).wprixunitaire = facfse.prest(saisiefse(indc).prestfac(i)).prixunitaire

                facfse.wprestCCAM(wmaxLignCCAM).wbaseremb = facfse.prest(saisiefse(indc).prestfac(i)).baseremb
                facfse.wprestCCAM(wmaxLignCCAM).wbaserembhorsforfait = facfse.prest(saisiefse(indc).prestfac(i)).baserembhorsforfait
                facfse.wprestCCAM(wmaxLignCCAM).wbaserembthAMO = facfse.prest(saisiefse(indc).prestfac(i)).baserembthAMO
                facfse.wprestCCAM(wmaxLignCCAM).wtauxremb = facfse.prest(saisiefse(indc).prestfac(i)).tauxremb
                facfse.wprestCCAM(wmaxLignCCAM).wmontantpersonnelpresta = facfse.prest(saisiefse(indc).prestfac(i)).montantpersonnelpresta
                ' The prest field rembamo is stored under a different name, wrembamoforce, in the
                ' work line.
                facfse.wprestCCAM(wmaxLignCCAM).wrembamoforce = facfse.prest(saisiefse(indc).prestfac(i)).rembamo

                ' Only the six donneeforcee entries 0 to 5 are copied.
                For iDonneeforcee As Short = 0 To 5
                    facfse.wprestCCAM(wmaxLignCCAM).wdonneeforcee(iDonneeforcee) = facfse.prest(saisiefse(indc).prestfac(i)).donneeforcee(iDonneeforcee)
                Next

                ' Called once the line is filled and before the forcing loop below reads
                ' tControles_Renamed for the same line index.
                Call InitTableauControlesDansWork(wmaxLignCCAM, False)

                Dim iBoucle As Integer
                With facfse.prest(saisiefse(indc).prestfac(i))
                    ' Each rule code in forcageCCAM(1 to nbforcageCCAM) sets Force on every one of
                    ' the 42 controls, 0 to 41, whose Regle equals it. A rule matching no control
                    ' changes nothing, and an nbforcageCCAM of 0 skips the loop.
                    For iBoucleLignes As Integer = 1 To .nbforcageCCAM
                        For iBoucle = 0 To 41
                            If facfse.wprestCCAM(wmaxLignCCAM).tControles_Renamed(iBoucle).Regle = .forcageCCAM(iBoucleLignes) Then
                                facfse.wprestCCAM(wmaxLignCCAM).tControles_Renamed(iBoucle).Force = True
                            End If
                        Next
                    Next
                End With
            Else
                wmaxlign = wmaxlign + 1
                ReDim Preserve facfse.wprest(wmaxlign)
                facfse.wprest(wmaxlign).wnoprestfac = saisiefse(indc).prestfac(i)
                facfse.wprest(wmaxlign).wqualifdep = facfse.prest(saisiefse(indc).prestfac(i)).qualifdep
                facfse.wprest(wmaxlign).wcomplementp = facfse.prest(saisiefse(indc).prestfac(i)).complementp
                facfse.wprest(wmaxlign).wmontantpaye = facfse.prest(saisiefse(indc).prestfac(i)).montantpaye
                facfse.wprest(wmaxlign).wrmo = facfse.prest(saisiefse(indc).prestfac(i)).rmo
                facfse.wprest(wmaxlign).wcodjustif = facfse.prest(saisiefse(indc).prestfac(i)).codjustif
                facfse.wprest(wmaxlign).wep = facfse.prest(saisiefse(indc).prestfac(i)).ep
                facfse.wprest(wmaxlign).wdatep = facfse.prest(saisiefse(indc).prestfac(i)).datep
                facfse.wprest(wmaxlign).wdetaildent = facfse.prest(saisiefse(indc).prestfac(i)).detaildent

                ' A denombrement of 0 is replaced by 1 in facfse.prest itself and not only in the
                ' work line, so the source prestation is changed as a side effect.
                If facfse.prest(saisiefse(indc).prestfac(i)).denombrement = 0 Then facfse.prest(saisiefse(indc).prestfac(i)).denombrement = 1
                facfse.wprest(wmaxlign).wdenombrement = facfse.prest(saisiefse(indc).prestfac(i)).denombrement
            End If
        Next i
        ' The counts as loaded are kept in the _origine variables, apart from wmaxlign and
        ' wmaxLignCCAM.
        wmaxLign_origine = wmaxlign
        wmaxLignCCAM_origine = wmaxLignCCAM
        '---Calcul du nombre de lignes CCAM et TNB séparées CCAM et non séparées
    End Sub

End Module

Module MDetail
    Public tableau() As tableaupresta
    ''' <summary>
    ''' Returns -1, which is True as a Short, when the code is one of the fifteen listed, else 0;
    ''' under Option Compare Text "cs" matches as "CS".
    ''' </summary>
    Public Function prestationrmo(ByRef rpresta As Object) As Short
        If rpresta = "C" Or
           rpresta = "CS" Or
           rpresta = "CSC" Or
           rpresta = "CNP" Or
           rpresta = "K" Or
           rpresta = "KA" Or
           rpresta = "KC" Or
           rpresta = "KE" Or
           rpresta = "SCM" Or
           rpresta = "VA" Or
           rpresta = "V" Or
           rpresta = "VS" Or
           rpresta = "VNP" Or
           rpresta = "Z" Or
           rpresta = "ZN" Then

            prestationrmo = -1
            Exit Function
        Else
            prestationrmo = 0
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Returns True only when the trimmed code is numeric and the tnb table in base_tnbio has at
    ''' least one row with that code. The numeric test runs first, so a non-numeric value is
    ''' rejected without building a query, and the concatenated where clause always compares against
    ''' a number.
    ''' </summary>
    Function controleexistetnb(ByRef presta As Object) As Boolean
        Dim requ As String
        Dim option_tnbio As DAO.Recordset

        controleexistetnb = True

        If Not IsNumeric(Trim(presta)) Then
            controleexistetnb = False
            Exit Function
        End If

        requ = "select * from tnb" & " where code=" & Trim(presta) & " order by code"
        option_tnbio = base_tnbio.OpenRecordset(requ, RecordsetTypeEnum.dbOpenSnapshot, RecordsetOptionEnum.dbSeeChanges)

        ' EOF and BOF both true means the snapshot has no rows.
        If option_tnbio.EOF And option_tnbio.BOF Then
            controleexistetnb = False
        End If
        option_tnbio.Close()
    End Function

    '________________________________________________________________________________________
    '| FONCTION : EstCeIncompatible                                                           |
    '| DESCRIPTION : indique si la prestation s'avère incompatible avec les informations com- |
    '| munes déjà renseignées en 6.2                                                          |
    '| PARAMETRE : l_Tab -> tableau de Prestations                                            |
    '| RETOUR : réussite ou incompatibilité (booleen)                                         |
    '|________________________________________________________________________________________|
    Public Function EstCeIncompatible(ByRef l_Tab() As tableaupresta, ByRef Based As DAO.Database) As Boolean
        EstCeIncompatible = False
        Dim l_Requete As String
        Dim iter1 As Object, iter2 As Integer, nbcodesTNB As Short, l_codepresta As Integer, incomp_codepresta As Object, esttrouve As Object, incomp_str As String
        Dim l_rectnb As DAO.Recordset
        'Bouclage liste du tableau pour contrôle de non incompatibilité
        nbcodesTNB = l_Tab(0).code
        For iter1 = 1 To nbcodesTNB
            'récupération du code prestation
            l_codepresta = Val(l_Tab(iter1).code)
            l_Requete = "select code, codesincompatibles from tnb" &
                        " where tnb.code =" & Trim(l_codepresta) & ";"
            l_rectnb = Based.OpenRecordset(l_Requete, RecordsetTypeEnum.dbOpenDynaset,
                                           RecordsetOptionEnum.dbSeeChanges)
            'si la prestation est inexistante dans TNB
            If l_rectnb.EOF Then
                EstCeIncompatible = True
                l_Tab(iter1).incompatibilite = True
                GoTo suite1
            End If
            ' A null codesincompatibles leaves the entry unflagged.
            If IsDBNull(l_rectnb.Fields("codesincompatibles").Value) Then
                incomp_str = ""
            Else
                'récupération des codes prestations incompatibles
                incomp_str = l_rectnb.Fields("codesincompatibles").Value
                'contrôle des incompatibilités
                For iter2 = (iter1) To nbcodesTNB
                    ' Codes are padded to four digits before the search, so code 12 is looked for
                    ' as "0012" in the incompatible list text.
                    incomp_codepresta = CInt(l_Tab(iter2).code).ToString("0000")
                    esttrouve = InStr(1, incomp_str, incomp_codepresta, 1)
                    If esttrouve <> 0 Then
                        EstCeIncompatible = True
                        l_Tab(iter1).incompatibilite = True
                    End If
                Next iter2
            End If
suite1:
            ' Every path, including the not-found jump, closes the recordset before the next
            ' entry. The loop keeps going after a hit, so all incompatible entries get flagged.
            l_rectnb.Close()
        Next iter1
    End Function
    ''' <summary>
    ''' One entry of the array given to EstCeIncompatible: the caller fills code, and the check only
    ''' ever sets incompatibilite to True, never back to False.
    ''' </summary>
    Public Structure tableaupresta
        ''' <summary>
        ''' Prestation code as text; in element 0 it holds the entry count instead.
        ''' </summary>
        Dim code As String
        Dim incompatibilite As Boolean '09/02/2017
    End Structure

End Module
End Namespace
