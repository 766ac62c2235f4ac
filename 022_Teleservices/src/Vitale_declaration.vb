Option Compare Text

''' <summary>
''' State of the care-sheet engine that its screens share: the practitioner's parameters
''' (snappass), the reader, the INI file of the host and the patient of the sheet being made.
''' </summary>
Public Module Vitale_declaration

    ''' <summary>
    ''' The host's INI file (fisim32.ini, fhprim.ini...), set by the host at start.
    ''' </summary>
    Public Filenameini As String = ""
    ''' <summary>
    ''' Row of the current practitioner in the parameters table.
    ''' </summary>
    Public snappass As DAO.Recordset = Nothing
    ''' <summary>
    ''' 1 when the practice works without a card reader.
    ''' </summary>
    Public pasdelecteur As Short = 0
    Public lecteurunquarante As Boolean = False
    Public identpatient As Integer = 0
    Public lFSEvisuARL As Integer = 0
    Public forclost As Integer = 0

    ''' <summary>
    ''' The situations read on the practitioner's CPS card.
    ''' </summary>
    Public Class cps
        Public situcps As New List(Of Structures_publiques_services.SSVBloc)
    End Class

End Module
