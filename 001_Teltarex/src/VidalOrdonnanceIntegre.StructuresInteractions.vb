' Holds interaction records as value types: pairs of class indices with header and text labels,
' grouped under a medication index and update date, and classes listing their medication indices.
Partial Class VidalOrdonnanceIntegre
    Implements Vidal_interface

    Structure interactions
        Dim indiceClasse0 As Short
        Dim indiceClasse1 As Short
        Dim enteteLibelle As String
        Dim chaineLibelle As String
    End Structure
    Structure interactionsMedicament
        Dim indiceMedicament As Short
        Dim dateMaj As String

        ''' <summary>
        ''' This list is Nothing in a new structure value until a List is assigned to it.
        ''' </summary>
        Dim listeInteractions As List(Of interactions)
    End Structure
    Structure dictClasses
        Dim classeMedicament As Short
        Dim libelleClasse As String
        Dim indicesMedicaments As List(Of Short)
    End Structure
End Class
