Option Compare Text

Namespace ZenveLio

''' <summary>
''' Tables read from the files of tables/ (annex 10 codes of the RSP, CCAM acts done outside the
''' practice, LPP codes and prices, ceilings of the dental baskets) and the rows that hold them.
''' </summary>
Partial Module mResources

    Public Class codeAnnexe10RSP
        Public code As String = ""
        Public libelle As String = ""
        Public dateDebut As Date
        Public dateFin As Date
        Public commentaire As String = ""
    End Class

    Public Class ligneCCAM
        Public code As String = ""
        Public codeActivite As String = ""
        Public codeRegroupement As String = ""
        Public tarifSecteur1 As Double
        Public tarifSecteur2 As Double
        Public libelle As String = ""
        Public dateModification As Date
        Public dateDebut As Date
    End Class

    Public Class ligneLPP
        Public code As Long
        Public codePresta As String = ""
        Public tarif As Double
        Public dateDebut As Date
        Public dateFin As Date
        Public libelle As String = ""
    End Class

    Public Class ligneTablePlafonds
        Public code As String = ""
        Public panier As String = ""
        Public forfaitCMUc As String = ""
        Public dateDebut As Date
        Public dateFin As Date
        Public plafond As Double
    End Class

    Public listeCodesAnnexe10RSP As List(Of codeAnnexe10RSP)
    Public listeCCAM_HorsCabinet As List(Of ligneCCAM)
    Public listeLPP As List(Of ligneLPP)
    Public listeTablePlafonds As Dictionary(Of String, List(Of ligneTablePlafonds))

    ''' <summary>
    ''' Line of the file being read, for the error log.
    ''' </summary>
    Public ligneAnalysee As Integer

End Module

End Namespace
