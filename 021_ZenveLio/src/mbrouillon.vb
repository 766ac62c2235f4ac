Option Compare Text

Imports Teleservices.Structures_publiques_services
Imports Teleservices.structures_publiques_cps

Namespace ZenveLio

''' <summary>
''' Drafts of a sheet being typed: its entry lines are kept in the draft tables (brouillon_DES
''' and brouillon_FSE, through Stockage), one block a line, and typed in again when the draft is
''' loaded.
''' </summary>
Public Module mbrouillon

    ''' <summary>
    ''' Block type of one entry line in the draft.
    ''' </summary>
    Public Const TYPE_BLOC_LIGNE_BROUILLON As Integer = 9001

    Private blocsBrouillon() As SSVBloc

    ''' <summary>
    ''' Stores the lines typed (prestasaisie not empty) as a new draft of the current patient and
    ''' practitioner. Returns the draft's number, 0 when it could not be stored.
    ''' </summary>
    Public Function stockage_saisie_brouillon() As Integer
        Dim ds As New descsto
        ds.datfse = facfse.ident.datfse
        ds.nopatient = interface_librairie.getIdentifiantPatientCourantBase()
        ds.codepraticien = identtableprat
        ds.typefs = "B"
        Dim code As Integer = CreerStockage(base_brouillon, ractable, ds)
        If code = 0 Then Return 0
        Dim blocs As New List(Of SSVBloc)
        For i As Integer = 0 To MAX_LIGNES
            With saisiefse(i)
                If .prestasaisie <> "" Then
                    Dim b As New SSVBloc
                    b.Type = TYPE_BLOC_LIGNE_BROUILLON
                    b.Fields = New String() {CStr(i), .datesaisie, .prestasaisie, .complementp, .ordo, .prescri, .ald, CStr(.lieuexec),
                                             .executantligne.numident, .executantligne.cleident, .executantligne.specia, .executantligne.zonetarif,
                                             .executantligne.condexer, .executantligne.codeconv}
                    b.FieldsCount = b.Fields.Length
                    blocs.Add(b)
                End If
            End With
        Next
        blocs.Add(New SSVBloc)
        If Stocker(base_brouillon, ractable, code, blocs.ToArray) = 0 Then Return 0
        Return code
    End Function

    ''' <summary>
    ''' Reads the blocks of draft codeb.
    ''' </summary>
    Public Sub lire_brouillon(ByVal codeb As Integer)
        ReDim blocsBrouillon(MAX_LIGNES + 1)
        RecupererStockage(base_brouillon, ractable, codeb, blocsBrouillon)
    End Sub

    ''' <summary>
    ''' Puts the lines of the draft read by lire_brouillon back into the sheet; the host types
    ''' each one in again.
    ''' </summary>
    Public Sub charger_fse_brouillon(ByVal codeb As Integer)
        If blocsBrouillon Is Nothing Then Exit Sub
        For Each b As SSVBloc In blocsBrouillon
            If b.Type <> TYPE_BLOC_LIGNE_BROUILLON Then Continue For
            Dim i As Integer = CInt(b.Fields(0))
            With saisiefse(i)
                .datesaisie = b.Fields(1)
                .prestasaisie = b.Fields(2)
                .complementp = b.Fields(3)
                .ordo = b.Fields(4)
                .prescri = b.Fields(5)
                .ald = b.Fields(6)
                .lieuexec = CShort(Val(b.Fields(7)))
                .executantligne.numident = b.Fields(8)
                .executantligne.cleident = b.Fields(9)
                .executantligne.specia = b.Fields(10)
                .executantligne.zonetarif = b.Fields(11)
                .executantligne.condexer = b.Fields(12)
                .executantligne.codeconv = b.Fields(13)
            End With
            interface_librairie.mise_a_jour_ligne_prestation_charger_fse_brouillon(i)
        Next
    End Sub

    ''' <summary>
    ''' Deletes the draft found for the patient (rsbr, opened by enregistrement_fse).
    ''' </summary>
    Public Sub suppression_brouillon()
        If rsbr Is Nothing OrElse rsbr.EOF Then Exit Sub
        SupprimerStockage(base_brouillon, ractable, rsbr.Fields("SDES_CODE").Value)
    End Sub

End Module

End Namespace
