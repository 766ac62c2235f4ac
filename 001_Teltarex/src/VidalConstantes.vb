Option Compare Text

''' <summary>
''' Constantes de la base de médicaments que le code nomme, valeurs prises de leurs emplois dans
''' Teltarex : patient.sexe suit LibelleSexe (1 et 4 masculin ; 2, 3 et 5 féminin), Medicament.TypeBase
''' est le dernier chiffre de NumMed dans la base locale (0 et 5 : t00 ; 1, 2, 3 : t0G, t0H, t0I,
''' l'homéopathie ; 4 : médicament venu du dossier, mVSMTeltarex).
''' </summary>
Module VidalConstantes

    Public Enum TypeSexe As Short
        kaNonPrecise = 0
        kaHomme = 1
        kaFemme = 2
        kaFille = 3
        kaGarcon = 4
        kaBebe = 5
    End Enum

    Public Enum eSexe As Short
        undefined = 0
        homme = 1
        femme = 2
        femmeEnceinte = 3
        hermaphrodite = 4
        asexue = 5
    End Enum

    ' Classe des variables physiologiques (calcul_num_var_ext(9, ...), BBasFrmOrdonnance)
    Public Enum VidalCriteresDeSearch As Short
        knNumSpecial = 9
    End Enum

    ' Rang de l'interaction dans Medicament.Interaction_Renamed
    Public Enum VidalAbstractCriteres As Short
        Interaction_Physiochimique = BBasFrmOrdonnance.IdInteractionPhysicoChimique
    End Enum

    Public Enum BaseDeCalculMedicament As Short
        VidalQuotidien = 0
        VidalAlphabetique = 5
    End Enum

    Public Enum CategorieMedicament As Short
        kaMedicamentHomeo = BBasFrmOrdonnance.IdTypeBaseT0g
    End Enum

    Public Enum TypeBaseMedicament As Short
        SEMP = BBasFrmOrdonnance.IdTypeBaseT00
    End Enum

    Public Enum typeBDM As Short
        appliDPI = 4
    End Enum

End Module
