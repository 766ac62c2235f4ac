' Applies one fixed tariff update to the billing reference data by calling shared update helpers
' once per act code, then reports how many code sections it handled. Six existing codes are
' repriced by calling nettoyerPrixprestation with the code and the effective start and then
' majbase_majPrixActeListeSpecialites. Each new code is built in a fixed sequence:
' majbase_majprestation, majbase_majprestaqual, majbase_majprestadiv, one or more price calls and,
' for most of them, association calls linking it to other codes. The codes CCE, CCX, MCX and MTX,
' which many of the new codes name when they are created, are cleaned and then removed only after
' every creation call has run. The only state kept is a local counter, which is shown in a message
' box at the end.
Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Every step runs in sequence with no error handling here. If a helper throws, the exception
    ''' leaves this method, the message box is never shown, and nothing in this method reverts the
    ''' changes that earlier helper calls already made. Running it again repeats the same helper
    ''' calls with the same arguments, so whether a second run is harmless depends on how those
    ''' helpers treat codes and prices that already exist.
    ''' </summary>
    Public Sub majbase_maj20171101()
        ' Counts code sections, not database rows. It rises by one per section, so TTE adds one
        ' even though it makes two price calls, and the final cleanup of CCE, CCX, MCX and MTX
        ' adds nothing. Tracing the increments gives 6 repriced codes + 28 new codes + 1 for the
        ' MD association list = 35, the number the closing message shows.
        Dim nbactes As Integer = 0

        'COE
        '***
        nettoyerPrixprestation("COE", CDate("01/11/2017"))
        ' nettoyerPrixprestation runs first with the same code and the same start value as the
        ' price call, so whatever it does to this code's prices from that point is finished before
        ' the new price is written. The same pairing repeats for MAF, MCE, MPF, MTA and VL. The
        ' date literals are written day first, and CDate follows the current culture, so they need
        ' a day/month/year culture; under a month-first culture the end literal has no valid month
        ' and the conversion throws.
        majbase_majPrixActeListeSpecialites("COE", False, "1,12,22,23", 0, 46, True, 9, 35, 19.06, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'MAF
        '***
        nettoyerPrixprestation("MAF", CDate("01/11/2017"))
        ' MAF and VL are the only calls in this method whose specialty argument is the single
        ' value "0" instead of a list of numbered specialties.
        majbase_majPrixActeListeSpecialites("MAF", False, "0", 0, 20, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'MCE
        '***
        nettoyerPrixprestation("MCE", CDate("01/11/2017"))
        majbase_majPrixActeListeSpecialites("MCE", False, "42", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'MPF
        '***
        nettoyerPrixprestation("MPF", CDate("01/11/2017"))
        ' The same four specialties, 17, 32, 33 and 75, get their own separate price call for TTE
        ' further down.
        majbase_majPrixActeListeSpecialites("MPF", False, "17,32,33,75", 0, 20, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'MTA
        '***
        nettoyerPrixprestation("MTA", CDate("01/11/2017"))
        majbase_majPrixActeListeSpecialites("MTA", False, "31", 0, 23, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'VL
        '***
        nettoyerPrixprestation("VL", CDate("01/11/2017"))
        majbase_majPrixActeListeSpecialites("VL", False, "0", 0, 60, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'Création des prestations du code NGAP non nomenclaturées
        'Création des nouvelles prestations
        'Création des associations prestation/actes d'admission
        '*******************************************************
        'Consultation de prévention en santé sexuelle
        majbase_majprestation("CCP", False, "Consultation Prévention santé sexuelle", "", False, "A", "NGAP", "", "", False)
        ' None of the new codes is preceded by nettoyerPrixprestation. The qualification call
        ' takes eighteen Booleans and then four strings. In this method only CCP, CGP and MSP fill
        ' the last string, CSO fills the second and the last, CSM fills only the third, and every
        ' other code passes four empty strings.
        majbase_majprestaqual("CCP", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "18")
        ' The three non-nomenclature codes CCP, TDT and TTE pass 100 for all four numeric
        ' arguments. Every code created after them passes 70, 70, 70 and 85, and all of them pass
        ' -1 for the two values after the first five flags.
        majbase_majprestadiv("CCP", False, "O", "N", "N", "N", "O", -1, -1, "N", "N", 100, 100, 100, 100, False, False)
        ' CCP is priced for seven specialties, but like TDT it gets no association call, so this
        ' method does not link it to any other code.
        majbase_majPrixActeListeSpecialites("CCP", False, "1,7,12,22,23,70,79", 0, 46, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'Téléexpertise Dossier Traitant
        majbase_majprestation("TDT", False, "Télé expertise Dossier Traitant", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("TDT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("TDT", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)
        ' TDT and TTE are the only codes whose prices start earlier than the common effective
        ' start used everywhere else. The list mixes single numbers and hyphenated spans. If the
        ' spans are inclusive it covers 18 + 1 + 2 + 5 + 2 + 9 + 12 = 49 specialty numbers. CSO,
        ' MIS, PIV and PTG reuse the same string.
        majbase_majPrixActeListeSpecialites("TDT", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 15, True, 9, 0, 0, CDate("29/10/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'Téléconsultation médecin Traitant avec EHPAD
        majbase_majprestation("TTE", False, "Téléconsultation médecin Traitant avec EHPAD", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("TTE", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("TTE", False, "O", "N", "N", "N", "N", -1, -1, "N", "O", 100, 100, 100, 100, False, True)
        ' TTE is priced in two calls over disjoint lists. This one is the shared 49-number list
        ' without 17, 32, 33 and 75, and the next call gives exactly those four a different
        ' amount, 41.7 instead of 25. This call and the COE call are the only price calls in the
        ' method that pass non-zero values, 35 and 19.06, in the two arguments after the 9.
        majbase_majPrixActeListeSpecialites("TTE", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 25, True, 9, 35, 19.06, CDate("29/10/2017"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("TTE", False, "17,32,33,75", 0, 41.7, True, 9, 0, 0, CDate("29/10/2017"), CDate("31/12/3999"))
        ' Associations here run the other way from the majbase_majprestaassListe calls below. TTE
        ' is the third argument and each existing code, CRD, CRM, CRN, CRS and MM, is the first,
        ' with one call per code.
        majbase_majprestaass("CRD", False, "TTE", 0)
        majbase_majprestaass("CRM", False, "TTE", 0)
        majbase_majprestaass("CRN", False, "TTE", 0)
        majbase_majprestaass("CRS", False, "TTE", 0)
        majbase_majprestaass("MM", False, "TTE", 0)
        nbactes = nbactes + 1

        'Consultation Grand Prématuré
        majbase_majprestation("CGP", False, "Consultation Grand Prématuré", "", False, "A", "NGAP", "RESPS", "CCE", False)
        ' CGP, CSM, CSO and EPH are created with category "A" and get no association list of their
        ' own. They are attached instead through the MD list near the end, which names exactly
        ' these four codes.
        majbase_majprestaqual("CGP", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "7")
        majbase_majprestadiv("CGP", False, "O", "O", "N", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85, False, True)
        ' The amount follows the code named as the last creation argument: CGP and EPH name CCE
        ' and are priced 60, while CSM and CSO name CCX and are priced 46.
        majbase_majPrixActeListeSpecialites("CGP", False, "12", 0, 60, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'Majoration pour Consultation Pédiatrique de Malformation
        majbase_majprestation("CPM", False, "Majoration pour Consultation Pédiatrique Malformation", "", False, "S", "NGAP", "RESPS", "MTX", False)
        majbase_majprestaqual("CPM", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("CPM", False, "O", "O", "N", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, False)
        ' Among the "S" codes the amount follows the code named as the last creation argument.
        ' CPM, IGR, MAV, MIS, MMM, MPB and PIV name MTX and are priced 30. Every "S" code naming
        ' MCX is priced 16.
        majbase_majPrixActeListeSpecialites("CPM", False, "4,10,16,41,43-49,69", 0, 30, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        ' Every code created with category "S" in this method ends with one such call, which lists
        ' in a single comma-separated string the existing codes it is associated with. Most use
        ' C,CS,V,VS. MCT, PPN and SLA add CNP and VNP, and MIS, PIV and PTG use the ten-code list
        ' that also includes G, GS, VG and VGS.
        majbase_majprestaassListe("CPM", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Consultation de Sortie Maternité
        majbase_majprestation("CSM", False, "Consultation de Sortie Maternité", "", False, "A", "NGAP", "RESPS", "CCX", False)
        majbase_majprestaqual("CSM", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "1", "")
        majbase_majprestadiv("CSM", False, "O", "O", "N", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("CSM", False, "12", 0, 46, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'Consultation Suivi de l'Obésité
        majbase_majprestation("CSO", False, "Consultation Suivi de l'Obésité", "", False, "A", "NGAP", "RESPS", "CCX", False)
        majbase_majprestaqual("CSO", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "3", "", "13")
        majbase_majprestadiv("CSO", False, "O", "O", "N", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("CSO", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 46, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'Enfant Pathologie Handicap
        majbase_majprestation("EPH", False, "Enfant Pathologie Handicap", "", False, "A", "NGAP", "RESPS", "CCE", False)
        majbase_majprestaqual("EPH", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("EPH", False, "O", "O", "O", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("EPH", False, "12", 0, 60, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        nbactes = nbactes + 1

        'Insuffisance Greffe Rénale
        majbase_majprestation("IGR", False, "Insuffisance Greffe Rénale", "", False, "S", "NGAP", "RESPS", "MTX", False)
        majbase_majprestaqual("IGR", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("IGR", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("IGR", False, "35", 0, 30, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("IGR", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Maladie Atteinte Vasculaire
        majbase_majprestation("MAV", False, "Maladie Atteinte Vasculaire", "", False, "S", "NGAP", "RESPS", "MTX", False)
        majbase_majprestaqual("MAV", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MAV", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MAV", False, "5,9,14", 0, 30, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MAV", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration pour Pathologie Asthme Déstabilisé
        majbase_majprestation("MCA", False, "Majoration Consultation Asthme Déstabilisé", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("MCA", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MCA", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MCA", False, "12,13", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MCA", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration pour Prise en Charge Pathologie Cérébro-lésés ou Traumatisés
        majbase_majprestation("MCT", False, "Majoration Patients Cérébro-lésés ou Traumatisés", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("MCT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MCT", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MCT", False, "12,17,31,32", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        ' This list differs from the usual four codes by CNP and VNP, the same six-code list that
        ' PPN and SLA use below.
        majbase_majprestaassListe("MCT", False, "C,CS,V,VS,CNP,VNP", 0)
        nbactes = nbactes + 1

        'Majoration pour Information Initiale et Mise en Place de la Stratégie Thérapeutique
        majbase_majprestation("MIS", False, "Majoration pour Information Initiale et Mise en Place de la Stratégie Thérapeutique", "", False, "S", "NGAP", "RESPS", "MTX", False)
        majbase_majprestaqual("MIS", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MIS", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MIS", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 30, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MIS", False, "C,CNP,CS,G,GS,V,VG,VGS,VS,VNP", 0)
        nbactes = nbactes + 1

        'Majoration pour Prise en Charge Pathologie Mycose ou Fibrose Pulmonaire
        majbase_majprestation("MMF", False, "Majoration Prise en Charge Mycose ou Fibrose Pulmonaire", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("MMF", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MMF", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MMF", False, "13", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MMF", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration pour Prise en Charge Malformation Congénitale et Maladie Grave du Foetus
        majbase_majprestation("MMM", False, "Majoration pour Prise en Charge Malformation congénitale et Maladie grave du foetus", "", False, "S", "NGAP", "RESPS", "MTX", False)
        majbase_majprestaqual("MMM", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MMM", False, "O", "O", "N", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MMM", False, "7,70,77,79", 0, 30, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MMM", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration pour Traitement par Biothérapie Anti-TNF Alpha
        majbase_majprestation("MPB", False, "Majoration pour Traitement Par Biothérapie Anti-TNF Alpha", "", False, "S", "NGAP", "RESPS", "MTX", False)
        majbase_majprestaqual("MPB", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MPB", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MPB", False, "8,9,14", 0, 30, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MPB", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration pour Prise en Charge de la Stérilité
        majbase_majprestation("MPS", False, "Majoration pour Prise en Charge de la Stérilité", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("MPS", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MPS", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' MPS reuses MMM's specialty list 7,70,77,79 but at the MCX amount of 16 instead of MMM's
        ' 30. PEG below uses the same list with 42 added.
        majbase_majPrixActeListeSpecialites("MPS", False, "7,70,77,79", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MPS", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration pour Prise en Charge de la Tuberculose
        majbase_majprestation("MPT", False, "Majoration pour Prise en Charge de la Tuberculose", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("MPT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MPT", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("MPT", False, "13", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MPT", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration Suivi Prématurés
        majbase_majprestation("MSP", False, "Majoration Suivi Prématurés", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("MSP", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "7")
        ' CCP, CPM and MSP are the only codes in this method whose last majprestadiv argument is
        ' False. Every other code passes True there.
        majbase_majprestadiv("MSP", False, "O", "O", "N", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, False)
        ' MSP shares both its qualification string "7" and its single specialty 12 with CGP, but
        ' it is priced at the MCX amount of 16 instead of CGP's 60.
        majbase_majPrixActeListeSpecialites("MSP", False, "12", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("MSP", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Majoration Pathologie Endocrinienne de la Grossesse
        majbase_majprestation("PEG", False, "Majoration Pathologie Endocrinienne de la Grossesse", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("PEG", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("PEG", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("PEG", False, "7,42,70,77,79", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("PEG", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Prise en Charge Infection VIH
        majbase_majprestation("PIV", False, "Prise en Charge Infection VIH", "", False, "S", "NGAP", "RESPS", "MTX", False)
        majbase_majprestaqual("PIV", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("PIV", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' PIV shares MIS's 49-number specialty list, its amount of 30 and its ten-code association
        ' list. The only creation argument that separates them is the label.
        majbase_majPrixActeListeSpecialites("PIV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 30, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("PIV", False, "C,CNP,CS,G,GS,V,VG,VGS,VS,VNP", 0)
        nbactes = nbactes + 1

        'Pathologie Oculaire Grave
        majbase_majprestation("POG", False, "Pathologie Oculaire Grave", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("POG", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("POG", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("POG", False, "15", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("POG", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Prise en Charge Pathologie Neurologiques
        majbase_majprestation("PPN", False, "Prise en Charge Pathologies Neurologiques", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("PPN", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("PPN", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("PPN", False, "12,17,32", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("PPN", False, "C,CS,V,VS,CNP,VNP", 0)
        nbactes = nbactes + 1

        'Prise en Charge Polyarthrite Rhumatoïde
        majbase_majprestation("PPR", False, "Prise en Charge Polyarthrite Rhumatoïde", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("PPR", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("PPR", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("PPR", False, "14", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("PPR", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Première Consultation Thrombophilie Grave
        majbase_majprestation("PTG", False, "Première Consultation Thrombophilie Grave", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("PTG", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("PTG", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' PTG uses the same specialty and association lists as MIS and PIV. It names MCX instead
        ' of MTX, so it is priced 16 instead of 30.
        majbase_majPrixActeListeSpecialites("PTG", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("PTG", False, "C,CNP,CS,G,GS,V,VG,VGS,VS,VNP", 0)
        nbactes = nbactes + 1

        'Scoliose Grave de l'Enfant
        majbase_majprestation("SGE", False, "Scoliose Grave de l'Enfant", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("SGE", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("SGE", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("SGE", False, "4,10,14,16,31,41,43-49,69", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("SGE", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'Séquelles Lourds AVC
        majbase_majprestation("SLA", False, "Séquelles Lourds AVC", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("SLA", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("SLA", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("SLA", False, "17,31,32", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("SLA", False, "C,CS,V,VS,CNP,VNP", 0)
        nbactes = nbactes + 1

        'Trouble du Comportement Alimentaire
        majbase_majprestation("TCA", False, "Trouble du Comportement Alimentaire", "", False, "S", "NGAP", "RESPS", "MCX", False)
        majbase_majprestaqual("TCA", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("TCA", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("TCA", False, "12,42", 0, 16, True, 9, 0, 0, CDate("01/11/2017"), CDate("31/12/3999"))
        majbase_majprestaassListe("TCA", False, "C,CS,V,VS", 0)
        nbactes = nbactes + 1

        'modification association prestations pour le MD
        majbase_majprestaassListe("MD", False, "CGP,CSM,CSO,EPH", 0)
        ' The MD section creates no code and makes no price call, but it still adds one to the
        ' counter. It links MD to the four "A" codes that name CCE or CCX.
        nbactes = nbactes + 1

        '' Suppression des prestations divers de facturation (actes CCAM ou NGAP)
        '' ---------------------------------------------------------------------
        nettoyerPrixprestation("CCE", CDate("01/11/2017"))
        ' These cleanups run only after every creation call that names CCE, CCX, MCX or MTX as an
        ' argument, so those creation calls see the four codes before any cleanup or removal
        ' touches them. Each cleanup uses the same start value as the repricing at the top.
        nettoyerPrixprestation("CCX", CDate("01/11/2017"))
        nettoyerPrixprestation("MCX", CDate("01/11/2017"))
        nettoyerPrixprestation("MTX", CDate("01/11/2017"))

        ''Suppression des prestations définies entièrement divers de facturation (actes CCAM ou NGAP)
        supprimerPrestationSaisieActes("CCE")
        ' Each of the four codes is removed only after its price cleanup, in the same
        ' cleanup-then-change order used for the repriced codes. Neither step changes the counter.
        supprimerPrestationSaisieActes("CCX")
        supprimerPrestationSaisieActes("MCX")
        supprimerPrestationSaisieActes("MTX")

        ' MsgBox is modal, so the caller waits until the user closes the dialog. Given the
        ' sections above, the count it shows is always 35 whenever the method reaches this point.
        MsgBox("Mise à jour terminée" & vbCrLf & "Nombre d'actes traités : " & nbactes)
    End Sub
End Module
End Namespace
