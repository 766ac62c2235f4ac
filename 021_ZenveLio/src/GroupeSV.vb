' Holds one SSV protocol group as a numeric type plus an ordered list of string fields, and
' converts it to and from a flat text buffer. The Buffer getter writes the type as six digits,
' then each field preceded by the separator, then one trailing separator. The setter rebuilds the
' type and fields from a parsed SSVBloc. All members share m_Fields and m_FieldsCount: only
' indexes below m_FieldsCount are meaningful, and the array may keep a spare slot. Every rule
' breach goes through ErreurGrave, which shows a message box and then throws.
Option Explicit On

Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.Structures_publiques_services
Namespace ZenveLio
Public Class GroupeSV
    Private Const FIELD_SEPAR As String = "<#F>"
    ''' <summary>
    ''' Zero means the type is not yet set; the Buffer getter refuses to serialize in that state.
    ''' </summary>
    Private m_Type As Integer
    Private m_Fields() As String
    ''' <summary>
    ''' Number of valid entries in m_Fields, which can be smaller than the array length.
    ''' </summary>
    Private m_FieldsCount As Integer

    Private Sub Class_Initialize_Renamed()
        m_Type = 0
        SupprimerChamps()
    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub

    Public Property NombreDeChamps() As Integer
        Get
            Return m_FieldsCount
        End Get
        Set(ByVal Value As Integer)
            ' ErreurGrave throws, so a negative value never reaches the ReDim below.
            If Value < 0 Then ErreurGrave("Tentative de définition d'un nombre de champ inférieur à zéro")
            If Value = 0 Then
                ' Zero fields still leaves a two-slot array so m_Fields is never Nothing.
                ReDim m_Fields(1)
            Else
                ReDim Preserve m_Fields(Value - 1)
            End If
            ' Only newly added slots are blanked: growing from 2 to 4 clears indexes 2 and 3,
            ' while shrinking skips the loop and Preserve truncates the array.
            For i As Integer = m_FieldsCount To Value - 1
                m_Fields(i) = ""
            Next
            m_FieldsCount = Value
        End Set
    End Property

    Public Property TypeDeGroupe() As Integer
        Get
            Return m_Type
        End Get
        Set(ByVal Value As Integer)
            m_Type = Value
        End Set
    End Property

    Default Public Property Champ(ByVal index_base0 As Integer) As String
        Get
            ' Only the upper bound is checked here.
            If index_base0 > m_FieldsCount - 1 Then
                ErreurGrave("Tentative de lecture d'un champ non défini dans le groupe : " & m_Type & " Champ num :  " & index_base0 & ", nombre de champs : " & m_FieldsCount)
            End If
            Return m_Fields(index_base0)
        End Get
        Set(ByVal Value As String)
            If index_base0 > m_FieldsCount - 1 Then
                ErreurGrave("Tentative de mise à jour d'un champ non défini dans le groupe : " & m_Type & " Champ num :  " & index_base0 & ", nombre de champs : " & m_FieldsCount)
            End If
            m_Fields(index_base0) = Value
        End Set
    End Property    ' Propriété par défaut (champ de groupe du protocole SSV)

    Public Property Buffer() As String
        Get
            Dim b As String
            Dim i As Short
            If m_Type = 0 Then ErreurGrave("Tentative de lecture du buffer avec un type de structure non défini")
            ' Example: type 12 with fields "A" and "" gives "000012<#F>A<#F><#F>".
            b = m_Type.ToString("000000")
            For i = 0 To m_FieldsCount - 1
                b = b & FIELD_SEPAR & m_Fields(i)
            Next
            b = b & FIELD_SEPAR
            Return b
        End Get
        Set(ByVal Value As String)
            Dim bloc As Teleservices.Structures_publiques_services.SSVBloc
            ' The input is trimmed before parsing, and the type and every field are replaced by
            ' those of the parsed block.
            bloc = InterfaceSSV.SSVBuffer2Bloc(Trim(Value))
            m_Type = bloc.Type
            ' The count is reset before AjouterChamp runs, because AjouterChamp appends at
            ' m_FieldsCount.
            m_FieldsCount = 0
            ReDim m_Fields(0)
            For i As Integer = 0 To bloc.FieldsCount - 1
                AjouterChamp(bloc.Fields(i))
            Next
        End Set
    End Property

    Public ReadOnly Property Taillebuffer() As String
        Get
            Dim b As String
            Dim i As Short
            ' Mirrors the Buffer getter without building the string: 6 for the type digits, plus
            ' separator and field length per field, plus the trailing separator; for the example
            ' above, 6 + 5 + 4 + 4 = 19.
            b = 6
            For i = 0 To m_FieldsCount - 1
                b = b + Len(FIELD_SEPAR & m_Fields(i))
            Next
            b = b + Len(FIELD_SEPAR)
            Return b
        End Get
    End Property

    Public Sub AjouterChamp(ByRef valeur As String)
        ' Grows the array by exactly one slot, so after each append its length equals the count.
        ReDim Preserve m_Fields(m_FieldsCount)
        m_Fields(m_FieldsCount) = valeur
        m_FieldsCount = m_FieldsCount + 1
    End Sub

    Public Sub SupprimerChamp(ByRef index_base0 As Integer)
        Dim i As Integer
        If index_base0 > m_FieldsCount - 1 Then ErreurGrave("Tentative de suppression d'un champ non défini")
        ' Shifts later fields left by one: removing index 1 from A, B, C leaves A, C.
        For i = index_base0 To m_FieldsCount - 2
            m_Fields(i) = m_Fields(i + 1)
        Next
        m_FieldsCount = m_FieldsCount - 1
        If m_FieldsCount = 0 Then
            ' Mirrors the zero case of NombreDeChamps.
            ReDim m_Fields(1)
        Else
            ReDim Preserve m_Fields(m_FieldsCount - 1)
        End If
    End Sub

    Public Sub ExporterPourDebug(ByRef pLib As String, ByRef pFile As String, Optional ByRef numeroGlobalPremierChamp As Integer = 0)
        Dim i As Integer
        ' Appends to pFile through fixed file number 69 and closes it at the end.
        FileOpen(69, pFile, OpenMode.Append)
        PrintLine(69, pLib & CStr(m_Type))
        For i = 0 To m_FieldsCount - 1
            ' Global numbering only applies when the caller passes a positive start. Because the
            ' start is ByRef, the caller receives the next number and can keep numbering across
            ' successive groups.
            If numeroGlobalPremierChamp > 0 Then
                ' Reads an integer from section FORCAGE_DEBUG, key export_pasdenum, of the file
                ' named by tcecini, defaulting to 1. Only an explicit 0 prints the global number.
                If GetPrivateProfileint("FORCAGE_DEBUG", "export_pasdenum", 1, tcecini) = 0 Then
                    PrintLine(69, vbTab & (i + 1).ToString("000") & " / " & numeroGlobalPremierChamp.ToString("00000") & " > " & m_Fields(i) & " [" & Len(m_Fields(i)) & "]")
                Else
                    PrintLine(69, vbTab & (i + 1).ToString("000") & " > " & m_Fields(i) & " [" & Len(m_Fields(i)) & "]")
                End If
                numeroGlobalPremierChamp = numeroGlobalPremierChamp + 1
            Else
                PrintLine(69, vbTab & (i + 1).ToString("000") & " > " & m_Fields(i) & " [" & Len(m_Fields(i)) & "]")
            End If
        Next
        FileClose(69)
    End Sub

    Public Function AfficherPourDebug(Optional ByRef message As String = "", Optional ByRef Boutons As Short = 0, Optional ByRef titre As String = "", Optional ByRef numeroGlobalPremierChamp As Integer = 0) As Short
        Dim mess As String
        mess = message & " [" & m_Type & "]" & vbCrLf & vbCrLf
        For i As Integer = 0 To m_FieldsCount - 1
            Dim bufferBrut As String
            ' Fields over 300 characters are shown as the first 150 and last 150 characters joined
            ' by ".../...". The bracketed length is still the full original length.
            If Len(m_Fields(i)) > 300 Then
                bufferBrut = Left$(m_Fields(i), 150) & ".../..." & Right$(m_Fields(i), 150)
            Else
                bufferBrut = m_Fields(i)
            End If
            Dim bufferPropre As String = ""
            For j As Integer = 1 To Len(bufferBrut)
                Dim ch As String = Mid$(bufferBrut, j, 1)
                ' NUL characters are shown as "_" so the message box text is not cut short.
                Select Case Asc(ch)
                    Case 0
                        bufferPropre = bufferPropre & "_"
                    Case Else
                        bufferPropre = bufferPropre & ch
                End Select
            Next
            If numeroGlobalPremierChamp > 0 Then
                mess = mess & (i + 1).ToString("000") & " / " & numeroGlobalPremierChamp.ToString("00000") & " > " & bufferPropre & " [" & CStr(Len(m_Fields(i))) & "]" & vbCrLf
                numeroGlobalPremierChamp = numeroGlobalPremierChamp + 1
            Else
                mess = mess & (i + 1).ToString("000") & " > " & bufferPropre & " [" & CStr(Len(m_Fields(i))) & "]" & vbCrLf
            End If
        Next
        ' Because Boutons and titre are ByRef, the defaults filled in here are also written back
        ' to the caller.
        If Boutons = 0 Then Boutons = MsgBoxStyle.Information
        If Len(titre) = 0 Then titre = "Affichage d'un GroupeSV"
        Return MsgBox(mess, Boutons, titre)
    End Function

    Private Function extract_blocs_FSE(ByRef iNumFSE As Short, ByRef i_session As Short, ByVal ssvBlocs As String) As Integer
        ' NON UTILISEE
    End Function

    Private Sub ErreurGrave(ByRef msg As String)
        ' The message box appears before the exception, so the user sees the error even if a
        ' caller catches it.
        MsgBox("Erreur rencontrée dans la classe GroupeSV : " & vbCrLf & msg, MsgBoxStyle.Critical, "Erreur dans GroupeSV")
        Throw New Exception("Erreur rencontrée dans la classe GroupeSV : " & vbCrLf & msg)
    End Sub

    Public Sub SupprimerChamps()
        m_FieldsCount = 0
        ' Leaves a one-slot array with no valid fields, ready for AjouterChamp.
        ReDim m_Fields(0)
    End Sub
End Class
End Namespace
