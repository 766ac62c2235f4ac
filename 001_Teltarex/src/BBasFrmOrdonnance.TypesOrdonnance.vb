' Declares the value types that hold a prescription in memory, plus one callback signature. The
' types nest by composition: TypeOrdonnance holds an array of TypeMedicament, each medicament
' holds one TypePosologie, which holds TypePoso entries that each hold TypePrise entries, and
' TypeUnite is embedded wherever a quantity, frequency or duration needs its unit. Product
' composition nests the same way, through TypeProduit, TypeSection and TypeSubstance. Array fields
' start as Nothing, so callers must size them, and the two Initialize methods must run before the
' fixed-size arrays they ReDim are indexed.
Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Any Sub that takes two Integer parameters matches this delegate, so it can be built with
    ''' AddressOf and passed where a ChargeOrdoCallbackMethode is expected.
    ''' </summary>
    Public Delegate Sub ChargeOrdoCallbackMethode(ident As Integer, total As Integer)

    ''' <summary>
    ''' All fields are public by default (Dim inside a Structure), and a new value has zeros, False
    ''' and Nothing strings, so FlgValideCritere is False until code sets it.
    ''' </summary>
    Public Structure TypeEpp
        Dim Type As Integer
        Dim BorneInf As Integer
        Dim BorneSup As Integer
        Dim CodeUniteBorne As Integer
        Dim TypeDescripteur As String
        Dim LibelleTypeDescripteur As String
        Dim LibelleUniteBorne As String
        Dim LibelleType As String
        Dim LibelleEppSemp As String
        Dim FlgValideCritere As Boolean
        Dim LibelleErreurEppSemp As String
    End Structure

    ''' <summary>
    ''' A value-type record; copying it into a local gives an independent copy, so changes to the
    ''' copy do not reach the array element it came from.
    ''' </summary>
    Public Structure TypeVoie
        Dim NumVoie As Integer
        Dim CodeVoie As String
        Dim LibelleVoie As String
        Dim FlgValideCritere As Boolean
        Dim LibelleErreurVoieSemp As String
    End Structure

    ''' <summary>
    ''' Embedded by value in many other structures, so each holder carries its own copy; updating
    ''' one unit record never updates another holder's copy.
    ''' </summary>
    Public Structure TypeUnite
        Dim FlgValide As Boolean
        Dim NumUnite As Integer
        Dim libelle As String
        Dim libellePluriel As String
        Dim Symbole As String
        Dim NumUniteReference As Integer
        ''' <summary>
        ''' Single holds about seven significant digits, so very large or very small factors stored
        ''' here lose precision compared with the Double table k in TypeMedicament.
        ''' </summary>
        Dim OrdreGrandeur As Single
        Dim libelleReference As String
        Dim LibelleReferencePluriel As String
        Dim SymboleUniteReference As String
        Dim LibelleContenance As String
        Dim feminin As Boolean
        Dim FlgAvecUnite As Boolean
        Dim tag As String
    End Structure

    ''' <summary>
    ''' A duration stores its count, unit number, full unit record and a value converted to days
    ''' side by side; nothing here keeps them in agreement when one is changed.
    ''' </summary>
    Public Structure TypeDuree
        Dim NbDuree As Short
        Dim NumUniteDuree As Integer
        Dim UniteDuree As TypeUnite
        Dim LibelleDuree As String
        Dim DureePosoEnJours As Single
    End Structure

    ''' <summary>
    ''' One intake line: quantity and frequency each come with a unit number and an embedded
    ''' TypeUnite, plus derived totals held as Single.
    ''' </summary>
    Public Structure TypePrise
        Dim numVersionNorme As Integer
        Dim QuantitePrise As Single
        Dim LibelleQuantitePriseSaisie As String
        Dim NumUniteQuantite As Integer
        Dim FrequencePrise As Short
        Dim NumUniteFrequence As Integer
        Dim UniteQuantite As TypeUnite
        Dim LibelleQuantite As String
        Dim UniteFrequence As TypeUnite
        Dim LibelleFrequence As String
        Dim FrequencePriseEnJours As Single
        Dim QuantiteTotalePrise As Single
        Dim QuantiteTotalePriseParHeure As Single
        Dim LibellePrise As String
        Dim FlgPriseCompatibleHas As Boolean
    End Structure

    ''' <summary>
    ''' NbPrise and the Prise array are separate fields; the structure does not ensure NbPrise
    ''' matches the array length, and Prise is Nothing until it is sized.
    ''' </summary>
    Public Structure TypePoso
        Dim numVersionNorme As Integer
        Dim NbPrise As Short
        ''' <summary>
        ''' Arrays are reference types, so copying a TypePoso copies this reference only, and both
        ''' copies then share and modify the same TypePrise elements.
        ''' </summary>
        Dim Prise() As TypePrise
        Dim Duree As TypeDuree
        Dim ComPatient As String
        Dim DateDebutModifie As String
        Dim DateFinModifie As String
        Dim FlgValide As Boolean
        Dim QuantiteTotalePrises As Single
        Dim QuantiteTotalePrisesParHeure As Single
        Dim QuantiteTotalPoso As Single
        Dim QuantiteTotaleAbsolu As Single
        Dim LibellePoso As String
        Dim FlgPosoCompatibleHas As Boolean
        ''' <summary>
        ''' Unset DateTime fields hold DateTime.MinValue, not Nothing, so "no date" shows up as that
        ''' minimum value.
        ''' </summary>
        Dim DateDebut As DateTime
        Dim DateFin As DateTime
    End Structure

    ''' <summary>
    ''' Parallel to TypePoso but with Single frequency and duration, and with separate patient-side
    ''' quantity fields next to the reference ones.
    ''' </summary>
    Public Structure TypePosoSemp
        Dim QuantitePosoSemp As Single
        Dim NumUniteQuantite As Integer
        Dim FrequencePosoSemp As Single
        Dim NumUniteFrequence As Integer
        Dim LibelleFrequenceSemp As String
        Dim DureePosoSemp As Single
        Dim NumUniteDuree As Integer
        Dim IdPosoSemp As Short
        Dim FlgValide As Boolean
        Dim UniteQuantite As TypeUnite
        Dim UniteQuantitePatient As TypeUnite
        Dim LibelleQuantitePatient As String
        Dim LibelleQuantitePatientPluriel As String
        Dim DebutLibelleUniteQuantite As String
        Dim FinLibelleUniteQuantite As String
        Dim UniteFrequence As TypeUnite
        Dim FrequenceSempEnJours As Single
        Dim UniteDuree As TypeUnite
        Dim DureeSempEnJours As Single
        Dim FlgControlable As Boolean
        Dim LibelleNonControlable As String
        Dim QuantitePatient As Single
        Dim QuantitePatientAbsolu As Single
        Dim QuantitePatientEnJours As Single
        Dim QuantitePatientParHeure As Single
        Dim LibellePosoSemp As String
        Dim LibellePosoSempPourMed As String
    End Structure

    ''' <summary>
    ''' Aucun is -1 rather than 0, so a field of this type left at its default value reads as MTE
    ''' (0), not Aucun.
    ''' </summary>
    Public Enum eTypeNS
        Aucun = -1
        MTE = 0
        EFG = 1
        CIF = 2
    End Enum

    ''' <summary>
    ''' A TypePosologie with no explicit assignment has typeNS = MTE because enum fields default to
    ''' 0; code that means "none" must set eTypeNS.Aucun explicitly.
    ''' </summary>
    Public Structure TypePosologie
        Dim NumPosologie As Integer
        Dim NumVersionNorme As Integer
        Dim LibelleNumPosologie As String
        Dim NbPoso As Short
        ''' <summary>
        ''' Indexed together with NbPoso; poso stays Nothing until it is ReDimmed, so reading
        ''' poso(0) on a fresh value throws.
        ''' </summary>
        Dim poso() As TypePoso
        Dim NbBoite As Integer
        Dim ComMed As String
        Dim ComContexte As String
        Dim Dosage As String
        Dim FlgNr As Boolean 'Non Remboursable
        Dim FlgNs As Boolean 'Non substituable
        ''' <summary>
        ''' Kept next to the Boolean FlgNs; both are stored independently and neither is derived
        ''' from the other here.
        ''' </summary>
        Dim typeNS As eTypeNS
        Dim NbRenouvellement As Short
        ''' <summary>
        ''' NuumVoie sits next to LibelleVoie, and both are plain fields with no link to the
        ''' TypeVoie array on the medicament.
        ''' </summary>
        Dim NuumVoie As Integer
        Dim LibelleVoie As String
        Dim ComPatient As String
        Dim FlgValide As Boolean
        Dim FlgPosologieCompatibleHas As Boolean
        Dim LibellePosologie As String
        Dim QuantiteTotalPosologie As Single
        Dim DureeEnJours As Single
        Dim UniteQuantitePrescription As TypeUnite
        Dim DateDebut As DateTime
        Dim DateFin As DateTime
        Dim FlgsStupefiant As Boolean
        Dim FlgTSO As Boolean
        Dim FlgPharmaciePossible As Boolean
        Dim Duree As TypeDuree
    End Structure
    ''' <summary>
    ''' NbSection counts Section entries but is a Short stored apart from the array, so the two can
    ''' drift apart.
    ''' </summary>
    Public Structure TypeProduit
        Dim CodeProduit As String
        Dim LibelleProduit As String
        Dim NbSection As Short
        Dim Section() As TypeSection
    End Structure
    Public Structure TypeSection
        ''' <summary>
        ''' Byte limits CodeNature to 0 through 255; assigning a larger Integer to it raises an
        ''' overflow exception.
        ''' </summary>
        Dim CodeNature As Byte
        Dim CodeSection As Integer
        Dim CodeLibelleSection As Integer
        Dim LibelleSection As String
        Dim FlgUniteprise As Boolean
        Dim FlgQuantite As Boolean
        Dim Quantite As Single
        Dim NumUniteQuantite As Integer
        Dim QuantiteSpecifique As Single
        Dim NumUniteQuantiteSpecifique As Integer
        Dim ValeurCalorique As Single
        Dim numUniteValeurCalorique As Integer
        Dim NbSubstance As Short
        Dim substance() As TypeSubstance
        Dim UniteQuantite As TypeUnite
        Dim UniteQuantiteSpecifique As TypeUnite
        Dim UniteValeurCalorique As TypeUnite
    End Structure
    Public Structure TypeSubstance
        Dim CodeSubstance As String
        Dim QuantiteSubstance As Single
        Dim NumUniteQuantiteSubstance As Integer
        Dim LibelleSubstance As String
        Dim UniteQuantiteSubstance As TypeUnite
    End Structure
    ''' <summary>
    ''' Indicateur and TypeIndicateur are two separate String arrays, both Nothing by default.
    ''' </summary>
    Public Structure TypeUcd
        Dim FlgValide As Boolean
        Dim CodeUcd As String
        Dim LibelleUcd As String
        Dim Ucd7 As String
        Dim Ucd13 As String
        Dim LibelleTypeUcd As String
        Dim UniteDispensation As TypeUnite
        ''' <summary>
        ''' Integer here, whereas other quantities in these types are Single, so fractional
        ''' dispensation amounts cannot be stored.
        ''' </summary>
        Dim QuantiteDispensation As Integer
        Dim UnitequantiteDispensation As TypeUnite
        Dim PrixT2A As Single
        Dim PrixRetrocession As Single
        Dim TauxPriseEnCharge As Single
        Dim CodeNatureT2A As String
        Dim CodeNatureRetrocession As String
        Dim LibellePrixT2A As String
        Dim LibellePrixRetrocession As String
        Dim commentaire As String
        Dim PrixMin As Single
        Dim PrixMax As Single
        Dim Indicateur() As String
        Dim TypeIndicateur() As String
        Dim PrixUcd As Single
    End Structure

    ''' <summary>
    ''' Aucun is -1, so the default 0 of a TypeMedicament field reads as Normal; -1 has to be
    ''' assigned to mean none.
    ''' </summary>
    Public Enum eTypeMedicamentSpecial
        Aucun = -1
        Normal = 0
        horsAMM = 1
        RTU = 2
        MEX = 3
        ANTIBIO = 4
        AAC = 5
        BIO = 6
        PRO = 7
        AAP = 8
        ABS = 9
    End Enum

    ''' <summary>
    ''' Large record that mixes drug reference data, the chosen posology, computed prices and
    ''' display layout (Top, hauteur). Its arrays are Nothing until Initialize or explicit ReDim,
    ''' and copying the structure shares those arrays between copies.
    ''' </summary>
    Public Structure TypeMedicament
        Dim FlgValide As Boolean
        Dim FlgMedEnVersion8 As Boolean
        Dim numVersionNorme As Integer
        Dim FlgcChronique As Boolean
        Dim NumMed As Integer
        Dim TypeBase As Short
        Dim LibelleMed As String
        Dim LibellePublicMed As String
        Dim Posologie As TypePosologie
        Dim NbBoiteCalcule As Integer
        Dim PrixPosologie As Single
        Dim PrixRmbtPosologie As Single
        Dim IdSubstitution As Short
        Dim BaseMed As String

        Dim NumUv As Integer
        Dim CodeRegroupement As String
        Dim CodeUniteVente As String
        Dim CIP As String
        Dim LibelleUv As String
        Dim LibelleReduitUv As String
        Dim LibellePublicUv As String
        Dim UnitePrise As TypeUnite
        Dim NbUnitePrise As Integer
        Dim NumGamme As Integer
        Dim CodeVignette As String
        Dim CIPACL13 As String
        Dim CodeAmm As String
        Dim CodeFormeStructure As String
        Dim LibelleFormeStructure As String
        Dim CodeSempUv As String
        Dim LibelleClasseSempUv As String
        Dim LibelleAgrement As String
        Dim prix As Single
        Dim PrixRmbt As Single
        Dim PrixBase As Single
        Dim LibellePrixLppr As String
        Dim RegimePrix As Integer
        Dim LibelleRegimePrix As String
        Dim LibelleModeRmbt As String
        Dim ModeCalcul As Short
        Dim LibelleModeCalcul As String
        Dim TauxA As Single
        Dim TauxB As Single
        Dim Pourcentage As Integer
        Dim PrixUcdUv As Single
        Dim NbUcdParUv As Integer
        Dim ucd As TypeUcd
        Dim FlgPrescriptionRestreinte As Boolean 'si le médicament est sous prescription restreinte faut il alerter prescripteur
        Dim LibellePrescriptionRestreinte As String 'message si alerte
        Dim CodeGroupeGenerique As String
        Dim LibelleGroupeGenerique As String
        Dim CodeSpecialiteGlobalReferent As String
        Dim LibelleMedReferent As String
        Dim NumRelationGenerique As Integer
        Dim LibelleRelationGenerique As String
        Dim CommentaireEquivalenceGenerique As String
        Dim CommentaireParticipationGenerique As String
        Dim DateMajGenerique As String
        Dim NumRelationBiosimilaire As Short
        Dim NumGroupBiosimilaire As String
        Dim LibelleGroupeBiosimilaire As String

        Dim LibelleFormeUv As String
        Dim LibelleGamme As String
        Dim LibelleGammeDci As String
        Dim LibelleLabo As String
        Dim LieuDispensation As String
        Dim LibelleDisponiblite As String
        Dim FlgRetire As Boolean
        Dim LibelleContenu As String
        Dim LibelleEvenement As String
        Dim CodeSpecialiteGlobal As String
        Dim LibelleSpecialite As String
        Dim LibelleReduitSpecialite As String
        Dim LibellePublicSpecialite As String
        Dim FlgSurveillanceRenforcee As Boolean
        Dim FlgSpecialiteDCI As Boolean
        Dim CodeSpecialiteGlobalSiDci() As String
        Dim LibelleDci As String
        Dim NumForme As Integer

        Dim DateMaj As String
        Dim NbVoie As Integer
        Dim Voie() As TypeVoie
        Dim CodeClasseATC As String
        Dim LibelleClasseATC As String
        Dim CodeClasseSemp As String
        Dim LibelleClasseSemp As String
        Dim NbProduit As Short
        Dim produit() As TypeProduit
        Dim NbSubstanceActive As Integer
        ''' <summary>
        ''' Each Nb field before an array of BasCommun.TypeClasse is its count; the arrays
        ''' themselves start as Nothing.
        ''' </summary>
        Dim SubstanceActive() As BasCommun.TypeClasse
        Dim NbExcipient As Integer
        Dim Excipient() As BasCommun.TypeClasse
        Dim NbClasseInteractions As Integer
        Dim ClasseInteraction() As BasCommun.TypeClasse
        Dim NbClasseAllergieMed As Integer
        Dim ClasseAllergieMed() As BasCommun.TypeClasse
        Dim NbSubstanceAllergieMed As Integer
        Dim SubstanceAllergieMed() As BasCommun.TypeClasse
        Dim NbUniteQuantite As Integer
        Dim UniteQuantite() As TypeUnite
        Dim Nbk As Integer
        ''' <summary>
        ''' VBFixedArray only describes the size for VB file I/O and does not allocate; bounds 20,20
        ''' mean indexes 0 to 20 in each dimension, so 21 x 21 = 441 Doubles once Initialize has
        ''' ReDimmed k.
        ''' </summary>
        <VBFixedArray(20, 20)> Dim k(,) As Double 'tables de transformation d'unité
        Dim NbPosologieSemp As Integer
        Dim PosologieSemp() As TypePosologieSemp
        Dim FlgPsychotrope As Boolean 'peut être rajouté logique mais pour l'instant au cas où non implémente
        Dim FlgDopant As Boolean 'peut être rajouté logique mais pour l'instant au cas où non implémente
        Dim FlgPasDonneeTherapeutique As Boolean
        Dim FlgStupefiant As Boolean
        Dim FlgTSO As Boolean
        Dim FlgPharmaciePossible As Boolean
        Dim PrixUcdSpecialite As Single
        Dim NbClasseIncompatexInterdit As Integer
        Dim ClasseIncompatexInterdit() As BasCommun.TypeClasse
        Dim NumRmo() As Integer
        Dim Qualificatifs As Short
        Dim LibelleQualificatifs As String
        Dim NumDosage As Integer
        Dim LibelleDosage As String
        Dim NumVigilance As Integer
        Dim LibelleVigilance As String
        Dim NiveauVigilance As Integer
        Dim CommentaireVigilance As String
        Dim Smr() As TypeSmr
        Dim NumPoso As Integer
        Dim FlgInteraction As Boolean

        ''' <summary>
        ''' Upper bound 11 gives twelve entries, indexes 0 through 11, matching the ReDim done in
        ''' Initialize.
        ''' </summary>
        <VBFixedArray(11)> Dim Interaction_Renamed() As Short
        <VBFixedArray(11)> Dim LibelleInteraction() As String
        Dim LibelleTraitement As String
        Dim NumOrdoTraitement As Integer
        Dim NumMedicamentTraitement As Integer
        Dim FlgordoEnCours As Boolean
        Dim FlgOrdoChronique As Boolean
        Dim FlgOrdoAutreMedecin As Boolean
        Dim pt As Short 'lorsqu'ilnya pas de douleur le pt vaut -1
        Dim Top As Single
        Dim hauteur As Single

        Dim NbUniteQuantiteAutre As Integer
        Dim UniteQuantiteAutre() As TypeUnite
        Dim FlgPosologieSempControlable As Boolean
        Dim FlgPosologieSempValidePatient As Boolean
        Dim LibellePosologieSemp As String
        Dim FlgAlerte As Boolean

        Dim UniteForme As TypeUnite
        Dim CodeSpecialiteGlobalPourAbstract As String
        Dim TypeMedicamentSpecial As eTypeMedicamentSpecial
        Dim codeMedicamentVirtuel As String
        Dim ligneAjoutee As Boolean
        Dim forceNbBoite As Boolean
        Dim CodeRef13 As String
        Dim CodeMedicabase As String
        Dim FlgLie As Boolean
        Dim FlgSuivant As Boolean
        ''' <summary>
        ''' Must be called on a new value before k, Interaction_Renamed, LibelleInteraction or
        ''' PosologieSemp are indexed. Calling it on a filled medicament also discards their
        ''' contents, because ReDim without Preserve makes new arrays.
        ''' </summary>
        Public Sub Initialize()
            ' ReDim k(20, 20) allocates 21 by 21 elements, every one 0.0.
            ReDim k(20, 20)
            ReDim Interaction_Renamed(11)
            ReDim LibelleInteraction(11)
            ' Creates a one-element array (index 0) while NbPosologieSemp stays 0, so the slot
            ' exists before any posology is counted.
            ReDim PosologieSemp(0)
            ' Redundant on a fresh value, but resets the flag when Initialize is reused on an
            ' existing medicament.
            ligneAjoutee = False
        End Sub
    End Structure

    ''' <summary>
    ''' DateSmr defaults to DateTime.MinValue, and Etat is a Short whose values are not restricted
    ''' here.
    ''' </summary>
    Public Structure TypeSmr
        Dim FlgValide As Boolean
        Dim NumSmr As Integer
        Dim Indication As String
        Dim niveau As String
        Dim LibelleNiveau As String
        Dim IndicationHas As String
        Dim DateSmr As DateTime
        Dim Url As String
        Dim Etat As Short
        Dim Note As String
    End Structure

    ''' <summary>
    ''' sexe and niveau are Short codes with no enum, so any Short value can be stored.
    ''' </summary>
    Public Structure TypeTerrainInterdit
        Dim num As Integer
        Dim niveau As Short
        Dim NumInteraction As Integer
        Dim sexe As Short
        Dim NumRmo As Integer
        Dim libelle As String 'En-dessous des terrains à risques une ancienne version de contrindication terrain.
    End Structure


    ''' <summary>
    ''' Root of the hierarchy: Medicament holds every line of the prescription, with NbMedicament as
    ''' its separately stored count; layout fields such as TopAld and HauteurAld sit alongside the
    ''' clinical data.
    ''' </summary>
    Public Structure TypeOrdonnance
        Dim FlgValide As Boolean
        Dim FlgOrdoAValiderALaSortie As Boolean
        Dim NumMedecin As Integer
        Dim Numconsult As Integer
        Dim NumPatient As Integer
        Dim NumOrdo As Integer
        Dim NomOrdo As String
        Dim DatePrescription As DateTime
        Dim DateVersion As DateTime
        Dim FlgStandard As Boolean
        Dim FlgChronique As Boolean
        Dim FlgAutreMedecin As Boolean
        Dim FlgAncien As Boolean
        Dim FlgEnCours As Boolean
        Dim FlgOrdoModifiee As Boolean
        Dim NbAld As Short
        Dim NbRenouvellement As Short
        Dim IdSubstitution As Short
        Dim NbMedicament As Short
        ''' <summary>
        ''' Elements are structures, so writing through Medicament(i).Field changes the array
        ''' element directly, but assigning Medicament(i) to a local variable and editing that
        ''' changes only the copy.
        ''' </summary>
        Dim Medicament() As TypeMedicament
        Dim LibelleAllergieControle As String
        Dim prix As Single
        Dim PrixRmbt As Single
        Dim TopAld As Single
        Dim TopNonAld As Single
        Dim TopTitre As Single
        Dim TopBasPage As Single
        Dim HauteurTitre As Single
        Dim hauteurSeparateurAld As Single
        Dim HauteurNonAld As Single
        Dim HauteurAld As Single
        Dim hauteurBasPage As Single
        Dim PtAscenseur As Short
        Dim ascenseur As Single
        Dim FlgModifiee As Boolean
        ''' <summary>
        ''' A Short index into Medicament; nothing here keeps it within the array bounds.
        ''' </summary>
        Dim NumMedicamentSelectionne As Short

        ''' <summary>
        ''' Same twelve-entry layout (indexes 0 to 11) as the per-medicament interaction arrays.
        ''' </summary>
        <VBFixedArray(11)> Dim Interaction_Renamed() As Short
        <VBFixedArray(11)> Dim LibelleInteraction() As String
        ''' <summary>
        ''' Unsized until code ReDims it; no VBFixedArray is attached.
        ''' </summary>
        Dim NumInteractionRmo() As Integer
        Dim NiveauAlerte As Short
        Dim AncienNumOrdoChronique As Integer
        Dim AncienNumOrdoStandard As Integer
        Dim AncienLibelleOrdoStandard As String
        Dim FlgUneSpecialiteDci As Boolean
        Dim FlgToutesLesAlertes As Boolean
        Dim ePrescriptionChargee As Boolean
        Dim AutreMedecin As String
        ''' <summary>
        ''' Allocates LibelleInteraction with twelve Nothing strings and clears
        ''' ePrescriptionChargee; Medicament and the other arrays are left as they are.
        ''' </summary>
        Public Sub Initialize()
            ReDim LibelleInteraction(11)
            ePrescriptionChargee = False
        End Sub
    End Structure

End Module
