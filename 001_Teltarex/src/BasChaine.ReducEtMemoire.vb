Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Suite de BasChaine : modes de Reduc, copies de mémoire et contrôles de codage.
''' </summary>
Partial Module BasChaine

    ' Modes de Reduc : une casse (0 à 4) à laquelle s'ajoutent des options, retirées de la plus
    ' grande à la plus petite (21 = ModifAvRight + Majus).
    Public Enum enumModifChaine As Short
        NePasModifier = 0
        Majus = 1
        Mins = 2
        InitMaj = 3
        SupprAccent = 4
        ModifUnderscore = 10
        ModifAvRight = 20
        EnleverNullChar = 40
    End Enum

    Public Declare Sub CopyMemString Lib "kernel32" Alias "RtlMoveMemory" (ByVal Destination As String, ByVal Source As Integer, ByVal Longueur As Integer)
    Public Declare Sub CopyMemTableauByte Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As Byte, ByVal Source As Integer, ByVal Longueur As Integer)

    ' Contrôle aller-retour de la compression en développement.
    Public Sub CompareStringDev(ByVal sOrigine As String, ByVal sRecalcule As String)
        stopdevDifferenceString(sOrigine, sRecalcule)
    End Sub

    ' Phase de facturation d'une date : IdPhaseEuro à partir de DateEuro, IdPhaseFranc avant.
    Public Function CalculIdPhase(ByVal VDate As Object) As Short
        If IsDate(VDate) AndAlso CDate(VDate) < CDate(DateEuro) Then Return IdPhaseFranc
        Return IdPhaseEuro
    End Function

End Module
