Option Compare Text
Option Strict Off
Option Explicit On

Partial Module BBasFrmOrdonnance

    ' Rang de chaque famille d'interactions dans Medicament.Interaction_Renamed et
    ' LibelleInteraction (rempli par les CalculInteraction* du même nom).
    Public Const CstInteractionMEDICAM As Short = 0
    Public Const CstInteractionInterdit As Short = 1
    Public Const CstInteractionPathologie As Short = 2
    Public Const CstInteractionPhysiologie As Short = 3
    Public Const CstInteractionPosologie As Short = 6
    Public Const CstInteractionRedondance As Short = 7
    Public Const CstInteractionParticularite As Short = 8
    Public Const CstInteractionAllergie As Short = 9
    Public Const CstInteractionPhysioChimique As Short = 10
    Public Const CstInteractionAlimentaire As Short = 11

    ' Médecin d'une ordonnance venue d'un autre prescripteur (num_medecin de docu_data).
    Public Enum enumMed
        AutreMedecin = 1
    End Enum

    ' Ordonnance.IdSubstitution : cases "en Générique" (1) et "en D.C." (2) de FrmOrdonnance.
    Public Enum enumSubstitution
        ParGenerique = 1
        ParDenomination = 2
    End Enum

End Module
