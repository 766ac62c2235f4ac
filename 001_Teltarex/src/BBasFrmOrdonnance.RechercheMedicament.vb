' Searches medicine labels and fills a ComboBox or ListBox passed as liste, using the
' vidal.interface_vidal search routines, and returns the number of results they report. Each
' search function repeats its pass while the module flag FlgNewRecherche is True at the end of a
' pass; the flag is reset to False at the start of each pass, so it can only be raised during the
' DoEvents calls or the search itself. AjouteTablesw rewrites a filter string so that certain
' field names carry a table prefix. Option Compare Text makes the string comparisons here
' case-insensitive.
Option Compare Text
Option Explicit On

Imports System.Windows.Forms
Imports TLSi_AssertionLibrary2.Utility
Imports Teleservices.fonctionsCommunes

Partial Module BBasFrmOrdonnance


    ''' <summary>Module en vue de rechercher un médicament vidal selon un libellé</summary>
    ''' <param name="sRecherche">Chaine de caclactére du libellé du médicament</param>
    ''' <param name="liste"></param>
    ''' <param name="IdTypeMed">Id du type de médicament (bayer, trio...)</param>
    ''' <param name="FlgTriPrix"></param>
    ''' <returns>retourne le nombre de médicaments trouvés</returns>
    ''' <remarks>Access vba conservée à l'identique! revoir arguments depuis vba</remarks>
    Public Function RechercheMedicament(ByVal sRecherche As String, ByRef liste As Object, ByRef IdTypeMed As Short,
                                        ByRef FlgTriPrix As Boolean) As Integer

        Dim NbMed As Integer
        Dim NbVal As Integer
        Dim ct As Object
        Dim sRec As String
        Dim ISelLongeur As Short, ISelPosition As Short, strText As String

        ' Repeats until a pass ends with FlgNewRecherche still False, so a search requested while
        ' events were pumped restarts with a cleared list.
        Do While True
            sRec = sRecherche
            Application.DoEvents()

            FlgNewRecherche = False
            NbVal = 0

            ct = liste
            ' Only a ComboBox or ListBox is cleared here. The list is emptied before the
            ' empty-string check, so an empty search leaves it blank.
            Select Case TypeName(liste)
                Case "ComboBox"
                    With ct
                        ' The typed text and selection are saved before Items.Clear and restored
                        ' after it, so the user's entry and caret survive the refresh.
                        ISelPosition = .SelectionStart
                        ISelLongeur = .SelectionLength
                        strText = .Text

                        Call .items.Clear()
                        .Text = strText
                        .SelectionLength = ISelLongeur
                        .SelectionStart = ISelPosition
                    End With
                Case "ListBox"
                    Call ct.items.clear()
                Case Else
                    StopDev()

            End Select

            ct = Nothing

            ' An empty search exits right away, and NbVal stays 0.
            If sRecherche = "" Then
                Exit Do
            End If

            ' A search of 2 characters such as "pa" passes NbMed = 30, while "par" passes 0.
            If Len(sRecherche) < 3 Then
                NbMed = 30
            Else
                NbMed = 0
            End If

            ' IdTypeMed picks the vidal routine. Type 3 searches only when FlgClasseSemp(0) is
            ' True. Any value outside 1 to 4 runs no search and returns 0.
            Select Case IdTypeMed
                Case 3
                    'FlgClasseSemp(0) Médicament
                    If FlgClasseSemp(0) Then
                        Call vidal.interface_vidal.RechercheDcParLibelle(sRec, liste, 1, NbVal, FlgTriPrix, True, NbMed, FlgClasseSemp(2))
                    End If
                Case 2
                    Call vidal.interface_vidal.RechercheProduitParLibelle(sRec, liste, 0, NbVal, FlgTriPrix, False, NbMed, FlgClasseSemp(2))
                Case 1
                    Call vidal.interface_vidal.RechercheUVParLibelle(sRec, liste, NbVal, FlgTriPrix, Nothing, NbMed, FlgClasseSemp(2))
                Case 4
                    Call vidal.interface_vidal.RechercheLPPParLibelle(sRec, liste, NbVal, FlgTriPrix, Nothing, NbMed, FlgClasseSemp(2))

            End Select

            'Cette affectation est sans valeur à ce niveau, mais il semble nécessaire
            '  de rendre le contrôle Requery du tas des ressources dispo.
            Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor

            ' The wait cursor stays set between passes and is restored only after the loop ends.
            If FlgNewRecherche = False Then Exit Do
        Loop

        ' NbVal holds the count filled in by the last pass's search routine.
        RechercheMedicament = NbVal

        Cursor.Current = Cursors.Default

    End Function

    Public Function RechercheDci(ByRef SRecherche As String, ByRef liste As Object) As Integer
        Dim NbMed As Integer
        Dim NbVal As Integer
        Dim ct As Object
        Dim sRec As String
        Dim ISelLongeur As Short, ISelPosition As Short, strText As String


        Do While True
            ' SRecherche is ByRef and is read again on every pass.
            sRec = SRecherche
            Application.DoEvents()

            FlgNewRecherche = False

            NbVal = 0

            ct = liste
            Select Case TypeName(liste)
                Case "ComboBox"
                    With ct
                        ISelPosition = .SelectionStart
                        ISelLongeur = .SelectionLength
                        strText = .Text

                        Call .items.Clear()
                        .Text = strText
                        .SelectionLength = ISelLongeur
                        .SelectionStart = ISelPosition
                    End With
                Case "ListBox"
                    Call ct.items.Clear()
                Case Else
                    StopDev()

            End Select

            ct = Nothing

            If sRec = "" Then
                Exit Do
            End If

            If Len(sRec) < 3 Then
                NbMed = 30
            Else
                NbMed = 0
            End If
            ' The DCI search always calls RechercheProduitParLibelle with mode 8 and no price
            ' sort.
            Call vidal.interface_vidal.RechercheProduitParLibelle(sRec, liste, 8, NbVal, False, Nothing, NbMed, True)

            'Cette affectation est sans valeur à ce niveau, mais il semble nécessaire
            '  de rendre le contrôle Requery du tas des ressources dispo.
            Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor

            If FlgNewRecherche = False Then Exit Do
        Loop

        RechercheDci = NbVal

        Cursor.Current = Cursors.Default

    End Function

    ''' <summary>
    ''' Inserts NomTable and "." before each listed field name found in sw, matching
    ''' case-insensitively. A name is matched only after a space, so a name at the very start of sw
    ''' is left alone.
    ''' </summary>
    Public Function AjouteTablesw(ByRef sw As String, ByRef NomTable As String) As String

        Dim p As Short
        AjouteTablesw = sw
        Do While True

            p = InStr(AjouteTablesw, " fRetire ", CompareMethod.Text)
            If p = 0 Then Exit Do
            ' p points at the leading space, so Left keeps it and Mid restarts at the name. For
            ' example, "WHERE fRetire = 0" with NomTable "T" becomes "WHERE T.fRetire = 0". The
            ' dot now in front of the name stops it matching again, which ends the loop.
            AjouteTablesw = Left(AjouteTablesw, p) & NomTable & "." & Mid(AjouteTablesw, p + 1)
        Loop

        Do While True
            p = InStr(AjouteTablesw, " fHopital ", CompareMethod.Text)
            If p = 0 Then Exit Do
            AjouteTablesw = Left(AjouteTablesw, p) & NomTable & "." & Mid(AjouteTablesw, p + 1)
        Loop

        Do While True
            p = InStr(AjouteTablesw, " fClasseSemp ", CompareMethod.Text)
            If p = 0 Then Exit Do
            AjouteTablesw = Left(AjouteTablesw, p) & NomTable & "." & Mid(AjouteTablesw, p + 1)
        Loop

        Do While True
            ' This pattern has no trailing space, so any word starting with "fcache" gets the
            ' prefix.
            p = InStr(AjouteTablesw, " fcache", CompareMethod.Text)
            If p = 0 Then Exit Do
            AjouteTablesw = Left(AjouteTablesw, p) & NomTable & "." & Mid(AjouteTablesw, p + 1)
        Loop
    End Function
End Module
