''' <summary>
''' Declares the data shapes for an insured person (ssv_assure) and the beneficiaries attached to
''' them (ssv_beneficiaire), almost all as strings. It also keeps module-wide instances and a set of
''' Short status codes. VBFixedArray marks each array's upper bound, but a Structure cannot size
''' arrays at declaration. Initialize must therefore be called on each new instance before its
''' arrays are indexed. ssv_assure carries its own beneficiary array, and the module also keeps a
''' separate BeneficiaireSsv array next to AssureSsv.
''' </summary>
Module structuresGeneralesTeltarexTranscam
    Public Structure ssv_beneficiaire
        Public nom_usuel As String
        Public nom_patro As String
        Public prenom As String
        Public Adresse As String
        Public date_naissance As String
        Public rang_gemellaire As String
        Public qualite As String
        Public identification_mutuelle As String
        Public garanties_effectives As String
        Public nb_periode_droits_amo As String
        ''' <summary>
        ''' An upper bound of 2 means three elements, 0 to 2, matching the ReDim in Initialize. The
        ''' period counters stay strings, and nothing here checks them against that bound.
        ''' </summary>
        <VBFixedArray(2)> Public date_debut_droits_amo() As String
        <VBFixedArray(2)> Public date_fin_droits_amo() As String
        Public nb_periode_droits_amc As String
        <VBFixedArray(2)> Public date_debut_droits_mutuelle() As String
        <VBFixedArray(2)> Public date_fin_droits_mutuelle() As String
        Public nb_periode_couverture As String
        ''' <summary>
        ''' These four coverage arrays each hold eight elements, 0 to 7, one slot per coverage
        ''' period at the same index.
        ''' </summary>
        <VBFixedArray(7)> Public date_debut_couverture() As String
        <VBFixedArray(7)> Public date_fin_couverture() As String
        <VBFixedArray(7)> Public code_ald_couverture() As String
        <VBFixedArray(7)> Public code_situation_couverture() As String
        Public Adresse1 As String
        Public Adresse2 As String
        Public Adresse3 As String
        Public Adresse4 As String
        Public Adresse5 As String
        Public NIR_certifie As String
        Public cle_NIR_certifie As String
        Public date_certification_NIR As String
        Public code_service_AMO As String
        Public date_debut_service_AMO As String
        Public date_fin_service_AMO As String
        Public datas_RUF_AMO As String
        Public type_service_associe As String
        Public service_associe As String
        Public code_aiguillage_STS As String
        Public num_complementaire_B2 As String
        Public num_complementaire_EDI As String
        Public num_adherent As String
        Public indicateur_traitement_AMC As String
        Public date_debut_validite_AMC As String
        Public date_fin_validite_AMC As String
        Public code_routage_flux_AMC As String
        Public id_hote As String
        Public nom_domaine_AMC As String
        Public date_lecture_vitale As String
        Public type_contexte_facturation As String
        Public accident_droit_commun As String
        Public date_accident_droit_commun As String
        Public date_maternite As String
        Public date_accident_travail As String
        Public num_accident_travail_cle As String
        Public zone_AMC As String
        Public datas_RUF_AMC As String 'En commentaire. Ce numéro correspond à la donnée 1331
        Public code_ald As String
        Public code_situation As String
        Public IndicateurOuvertureDroitsAmo As String    '1=l'assuré a le droit de facturer cet acte
        Public IndicateurOuvertureDroitsMutuelleCarte As String    '1=l'assuré a le droit de facturer cet acte à fin_validite_carte
        Public NumPatient As String

        ''' <summary>
        ''' ReDim without Preserve replaces the arrays, so calling this again on a filled instance
        ''' clears all dates and codes.
        ''' </summary>
        Public Sub Initialize()
            ReDim date_debut_droits_amo(2)
            ReDim date_fin_droits_amo(2)
            ReDim date_debut_droits_mutuelle(2)
            ReDim date_fin_droits_mutuelle(2)
            ReDim date_debut_couverture(7)
            ReDim date_fin_couverture(7)
            ReDim code_ald_couverture(7)
            ReDim code_situation_couverture(7)
        End Sub
    End Structure
    Public Structure ssv_assure
        Public date_prestation As String
        Public LireDroitsVitale As Boolean
        Public type_carte_vitale As String
        Public num_serie_carte_vitale As String
        Public type_identification As String
        Public num_national_immatriculation As String
        Public cle_num_national_immatriculation As String
        Public Code_regime As String
        Public Caisse_gestionnaire As String
        Public Centre_gestionnaire As String
        Public code_gestion As String
        Public date_fin_validite As String
        Public data_admin_RUF1 As String
        Public data_admin_RUF2 As String
        Public data_admin_RUF As String 'En commentaire. Ce numéro correspond à la donnée 1331
        Public data_RUF_famille As String
        Public code_service_AMO_famille As String
        Public date_debut_service_AMO_famille As String
        Public date_fin_service_AMO_famille As String
        <VBFixedArray(3)> Public organisme_destinataire_AT() As String
        <VBFixedArray(3)> Public code_AT_BGDH() As String
        <VBFixedArray(3)> Public identifiant_AT() As String
        ''' <summary>
        ''' Initialize does not allocate this array, so it must be sized separately before use.
        ''' </summary>
        Public BeneficiaireSsvTLA() As ssv_beneficiaire

        Public Sub Initialize()
            ReDim organisme_destinataire_AT(3)
            ReDim code_AT_BGDH(3)
            ReDim identifiant_AT(3)
        End Sub
    End Structure
    Public flg_ssv_ini As Boolean
    Public entreeSansCodePin As Boolean
    Public AssureSsv As ssv_assure
    ''' <summary>
    ''' Holds no data until it is ReDim'd, and each element needs its own Initialize call.
    ''' </summary>
    Public BeneficiaireSsv() As ssv_beneficiaire
    Public enr_fse As Short
    ''' <summary>
    ''' The negative codes sit outside the 0 to 7 sequence of processing states below. id_fse_papier
    ''' and id_fse_non_valide share -1, so a stored -1 cannot tell those two apart.
    ''' </summary>
    Public Const id_fse_en_attente As Short = -3
    Public Const id_fse_ancienne_version As Short = -2
    Public Const id_fse_papier As Short = -1
    Public Const id_fse_non_valide As Short = -1
    ''' <summary>
    ''' Status value that the id_fse constants below are meant to be compared against.
    ''' </summary>
    Public code_fse As Short
    ''' <summary>
    ''' Codes 0 to 7 are consecutive, so the states can be compared numerically in order.
    ''' </summary>
    Public Const id_fse_en_creation As Short = 0
    Public Const id_fse_en_attente_recette As Short = 1
    Public Const id_fse_en_attente_lot As Short = 2
    Public Const id_fse_en_attente_emis As Short = 3
    Public Const id_fse_en_attente_arl As Short = 4
    Public Const id_fse_en_attente_signe As Short = 5
    Public Const id_fse_en_attente_charge_tla As Short = 6
    Public Const id_fse_en_attente_decharge_tla As Short = 7
End Module
