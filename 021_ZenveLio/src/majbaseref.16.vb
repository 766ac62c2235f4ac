Namespace ZenveLio
Partial Module majbaseref

    ' Mise à jour des données socles 2023 (FR264) et suivantes (FR265 et FR266) 
    ' Mise à jour major_Version FR263
    Public Sub maj_FR263_264_265()

        majbase_majprestation(code:="ACD", ens_utilisateur:=False, Libelle:="Avis ponctuel de consultation Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="ACD", ens_utilisateur:=False, ListeSpecialites:=Liste_Dentistes, remplacement:=False, Base_remboursement:=53.54, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("15/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="ACD", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="", qualif_3988:="", qualif_4018:="")

        majbase_majprestadiv(code:="ACD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' CD - CONSULTATION CHIRURGIEN DENTISTE
        majbase_majprestation(code:="CD", ens_utilisateur:=False, Libelle:="Consultation Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="CD", ens_utilisateur:=False, ListeSpecialites:=Liste_Dentistes, remplacement:=False, Base_remboursement:=23.0, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("15/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="CD", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="", qualif_3988:="", qualif_4018:="")


        majbase_majprestadiv(code:="CD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' CSD - CONSULTATION CHIRURGIEN DENTISTE SPECIALISTE
        majbase_majprestation(code:="CSD", ens_utilisateur:=False, Libelle:="Consultation spécialiste Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="CSD", ens_utilisateur:=False, ListeSpecialites:=Liste_Dentistes, remplacement:=False, Base_remboursement:=23.0, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("15/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="CSD", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="", qualif_3988:="", qualif_4018:="")

        majbase_majprestadiv(code:="CSD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' CXD - CONSULTATION COMPLEXE CHIRURGIEN DENTISTE
        majbase_majprestation(code:="CXD", ens_utilisateur:=False, Libelle:="Consultation complexe Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="CXD", ens_utilisateur:=False, ListeSpecialites:=Liste_Dentistes, remplacement:=False, Base_remboursement:=46.0, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("15/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="CXD", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="", qualif_3988:="", qualif_4018:="")


        majbase_majprestadiv(code:="CXD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' IDD - FORFAIT DEPLACEMENT CHIRURGIEN DENTISTE
        majbase_majprestation(code:="IDD", ens_utilisateur:=False, Libelle:="Indemnité forfaitaire de Déplacement Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="IDD", ens_utilisateur:=False, ListeSpecialites:=Liste_Dentistes, remplacement:=False, Base_remboursement:=2.74, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("15/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="IDD", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="", qualif_3988:="", qualif_4018:="")

        majbase_majprestadiv(code:="IDD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' VD - VISITE CHIRURGIEN DENTISTE
        majbase_majprestation(code:="VD", ens_utilisateur:=False, Libelle:="Visite Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="VD", ens_utilisateur:=False, ListeSpecialites:=Liste_Dentistes, remplacement:=False, Base_remboursement:=23.0, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("15/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="VD", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="", qualif_3988:="", qualif_4018:="")

        majbase_majprestadiv(code:="VD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' VSD - VISITE CHIRURGIEN DENTISTE SPECIALISTE
        majbase_majprestation(code:="VSD", ens_utilisateur:=False, Libelle:="Visite spécialiste Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="VSD", ens_utilisateur:=False, ListeSpecialites:=Liste_Dentistes, remplacement:=False, Base_remboursement:=23.0, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("15/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="VSD", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="", qualif_3988:="", qualif_4018:="")

        majbase_majprestadiv(code:="VSD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' MAJORATIONS CONSULTATION ET VISITE	
        majbase_majprestaassListe(code:="MCD", ens_utilisateur:=False, ListeCodes:="CD,CSD,VSD,VD", remplacement:=CStr(0))

        ' ACTES CCAM chirurgien DENTAIRE - FORFAITS TECHNIQUES
        majbase_majprestation(code:="ADM", ens_utilisateur:=False, Libelle:="Acte médical de Chirurgien-Dentiste", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="CCAM", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majprestadiv(code:="ADM", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestation(code:="AID", ens_utilisateur:=False, Libelle:="Acte d’imagerie Dentaire", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="CCAM", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majprestadiv(code:="AID", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestation(code:="ASC", ens_utilisateur:=False, Libelle:="Acte de chirurgie Dentaire", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="CCAM", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majprestadiv(code:="ASC", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' Assiociations utiles
        majbase_majprestaassListe(code:="FDA", ens_utilisateur:=False, ListeCodes:="ADM,AID,ASC", remplacement:=CStr(0))

        majbase_majprestaassListe(code:="FDC", ens_utilisateur:=False, ListeCodes:="ADM,AID,ASC", remplacement:=CStr(0))

        majbase_majprestaassListe(code:="FDR", ens_utilisateur:=False, ListeCodes:="ADM,AID,ASC", remplacement:=CStr(0))

        majbase_majprestaassListe(code:="FPC", ens_utilisateur:=False, ListeCodes:="ADM,AID,ASC", remplacement:=CStr(0))

        majbase_majprestaassListe(code:="MCD", ens_utilisateur:=False, ListeCodes:="ADM,AID,ASC", remplacement:=CStr(0))

        ' Champ ZARUSS
        majbase_majprestadiv(code:="CBX", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' Champ ZARUSS
        majbase_majprestadiv(code:="MCD", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' Champ ZARUSS ET hors rma07
        majbase_majprestadiv(code:="ORT", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=200, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' Champ ZARUSS ET hors rma07
        majbase_majprestadiv(code:="TO", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="O", taux_typereg_1:=0, taux_typereg_2:=200, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        ' Champ ZARUSS ET hors rma07
        majbase_majprestadiv(code:="Z", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="O", taux_typereg_1:=1, taux_typereg_2:=35, accord_prealable:="N", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="AXI", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="BR1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="CM0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="CT0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="CT1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="CZ0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="CZ1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="END", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="IC0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="IC1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="ICO", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="IMP", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="IN1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="INO", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PA0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PA1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PAM", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PAR", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PDT", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PF0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PF1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PFC", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PFM", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="PT0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="RA0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="RE1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="RF0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="RPN", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="RS0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="SDE", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="SU0", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="SU1", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

        majbase_majprestadiv(code:="TDS", ens_utilisateur:=False, PASS:="O", DPT:="O", CMUT:="O", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="O", ZONE1:=60, ZONE2:=60, ZONE3:=60, ZONE4:=75, est_acte_droit_dentaire:=True, SuperieureA70ans:=True)

    End Sub

    ' Mise à jour de la base de Référence RDV DE PREVENTION PRESCRIPTEURS
    ' Mise à jour major_Version FR260
    Public Sub maj_FR260()

        majbase_majprestation(code:="RDV", ens_utilisateur:=False, Libelle:="Rendez-Vous de Prévention Prescripteurs", Info_interne:="", est_sans_valeur:=False, Code_remuneration:="A", Code_referentiel:="NGAP", code_comptable:="", code_comptable_irsi:="", majbase_cotation_pour_508:=False)

        majbase_majPrixActeListeSpecialites(code:="RDV", ens_utilisateur:=False, ListeSpecialites:="1-18,20-23,31-38,41-49,69-85", remplacement:=False, Base_remboursement:=30.0, utilisation_ngap:=False, opposabilite:=9, complement_accident:=0.0, complement_ccam:=0.0, dateeffetNouveauTarif:=CDate("01/10/2023"), dateFinValidite:=CDate("31/12/3999"))

        majbase_majprestaqual(code:="RDV", ens_utilisateur:=False, public:=True, MCS:=True, MCSE:=True, OPTAM:=True, OPTAMCO:=True, MEP:=True, CANCERO:=True, CANCERO_CONSENTEMENT:=True, est_acte_masso:=False, denture_a_remplacer:=False, MSP:=True, MSPE:=True, enregistre_pour_forfait:=True, frais_fixes:=False, action_sq:=False, pharmacien:=False, conseillerclinique:=False, qualif_depart:="", qual_3897:="45", qualif_3988:="", qualif_4018:="51")

        majbase_majprestadiv(code:="RDV", ens_utilisateur:=False, PASS:="O", DPT:="N", CMUT:="N", couvrecomp:="N", validenat:="N", taux_typereg_1:=1, taux_typereg_2:=1, accord_prealable:="O", urgence:="N", ZONE1:=100, ZONE2:=100, ZONE3:=100, ZONE4:=100, est_acte_droit_dentaire:=False, SuperieureA70ans:=False)

        ' RECEPTEUR DEPART 45
        majbase_majprestaassListe(code:="MD", ens_utilisateur:=False, ListeCodes:="RDV", remplacement:=CStr(0))

    End Sub

End Module
End Namespace
