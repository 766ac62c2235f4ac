''' <summary>
''' Values are spaced by tens, 10 to 90. Vaccins and DMPdocOrdonnance alias Vaccin and Ordonnance.
''' </summary>
Public Enum typeDocumentDMP
    Courrier = 10
    Ordonnance = 20
    Correspondance = 30
    ResultatBio = 40
    Vaccin = 50
    VSM = 60
    CRO = 70
    MessageSimple = 80
    Certificat = 90
    Vaccins = Vaccin
    DMPdocOrdonnance = Ordonnance
End Enum
