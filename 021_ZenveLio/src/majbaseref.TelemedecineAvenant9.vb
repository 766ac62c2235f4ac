' Each routine in this module updates the reference tables for a few prestation codes by calling
' majbase_* helpers, nearly always with the code as the first argument. A code usually goes
' through the same sequence of calls. It gets its label and values through majbase_majprestation,
' a price for a specialty list, a long row of qualification flags and a row of miscellaneous
' values. Links to other codes and numbered entries through majbase_majT21X follow. The routines
' take no arguments, and apart from Liste_Sage_Femmes every argument is a literal or Nothing, so
' which routines run and in what order is left to the caller. Where a routine clears prices or
' captured acts, that call comes before the writes for the same code.
Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Sets up VAC and INJ through the same sequence. Apart from label and price, they differ in
    ''' the last range of the specialty list (85 against 86), the codes linked to them and INJ's
    ''' extra majT21X call for 11.
    ''' </summary>
    Sub maj214v2()
        majbase_majprestation("VAC", False, "Acte de Vaccination COVID-19", "", False, "A", "NGAP", "", "", False)
        ' The fourth argument 0 goes with a price of 25 here, while the three calls further down
        ' write 29.6 for 96, 97 and 98 with the same list. The gap of 4.6 is the same one COJ, COK
        ' and COH use in maj171v7.
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 25, False, 9, 35, 19.06, "04/01/2021")
        majbase_majprestaqual("VAC", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False)
        majbase_majprestadiv("VAC", False, "O", "O", "N", "N", "N", 1.0, 1.0, "O", "O", 100, 100, 100, 100)

        ' Here the existing codes come first and VAC third. MIP and PAI in maj192v3_228 are
        ' written the other way round, with the new code first.
        majbase_majprestaassListe("MD", False, "VAC")
        majbase_majprestaassListe("MDD", False, "VAC")
        majbase_majprestaassListe("MEG", False, "VAC")
        majbase_majprestaassListe("MEP", False, "VAC")
        majbase_majprestaassListe("NFE", False, "VAC")

        ' The fifth argument is left out, so the optional parameter's default applies, and "M"
        ' goes in sixth position.
        majbase_majT153("VAC", False, True, False, , "M")

        ' majT21X is called with 1 and 8 only for VAC, while INJ below also gets 11.
        majbase_majT21X(1, "VAC", False)
        majbase_majT21X(8, "VAC", False)

        ' Same specialty list and trailing values as the price written with 0, with only the
        ' fourth argument and the price changed. Each of 96, 97 and 98 needs its own call.
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 96, 29.6, False, 9, 35, 19.06, "04/01/2021")
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 97, 29.6, False, 9, 35, 19.06, "04/01/2021")
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 98, 29.6, False, 9, 35, 19.06, "04/01/2021")

        ' INJ's list ends at 86 rather than 85, so 86 is included for INJ but not for VAC.
        majbase_majprestation("INJ", False, "Acte d’injection du Vaccin COVID-19", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("INJ", False, "1-18,20,22,23,31-35,37,38,41-49,69-86", 0, 9.6, False, 9, 35, 19.06, "04/01/2021")
        majbase_majprestaqual("INJ", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False)
        majbase_majprestadiv("INJ", False, "O", "O", "N", "N", "N", 1.0, 1.0, "O", "O", 100, 100, 100, 100)

        ' INJ is linked from MD, MDD and MIE, whereas VAC is linked from MD, MDD, MEG, MEP and
        ' NFE.
        majbase_majprestaassListe("MD", False, "INJ")
        majbase_majprestaassListe("MDD", False, "INJ")
        majbase_majprestaassListe("MIE", False, "INJ")

        majbase_majT153("INJ", False, True, False, , "M")

        majbase_majT21X(1, "INJ", False)
        majbase_majT21X(8, "INJ", False)
        majbase_majT21X(11, "INJ", False)

    End Sub

    ''' <summary>
    ''' NGAP du 11/04/2020 (Avenant 7) : 
    ''' - Forfait Pratique Avancée Infirmier (PAI OPERATIONNEL)
    ''' - Majoration Infirmier Pratique Avancée (MIP OPERATIONNEL)
    ''' + maj 228v2
    ''' </summary>
    Sub maj192v3_228()
        ' Seven arguments are given, against ten in maj214v2, so the last optional parameters keep
        ' their defaults.
        majbase_majprestation("PAI", False, "Forfait Pratique Avancée Infirmier", "", False, "A", "NGAP")
        ' PAI and MIP are priced for "24,86" only, and the same two specialties are then passed
        ' one at a time to majsaisieactes.
        majbase_majPrixActeListeSpecialites("PAI", False, "24,86", 0, 32.7, True, 9, 0, 0, "10/04/2020")
        majbase_majprestaqual("PAI", False, True, True, True, True, True, True, True, False, True, True, True, True, True, False, False, False, False)
        majbase_majprestadiv("PAI", False, "O", "O", "O", "N", "O", 1.6, 6, "O", "O", 60, 60, 60, 80)
        ' One call per item of "24,86", each with the list call's price of 32.7. maj220 does the
        ' same for GCO in a single call through majbase_majSaisieActesListeSpecialites.
        majbase_majsaisieactes("PAI", False, "PAI", "24", "PAI", 32.7, True, "10/04/2020")
        majbase_majsaisieactes("PAI", False, "PAI", "86", "PAI", 32.7, True, "10/04/2020")

        ' The sixth argument is "S" where PAI has "A".
        majbase_majprestation("MIP", False, "Majoration Infirmier Pratique avancée", "", False, "S", "NGAP")
        majbase_majPrixActeListeSpecialites("MIP", False, "24,86", 0, 3.9, False, 9, 0, 0, "10/04/2020")
        majbase_majprestaqual("MIP", False, True, True, True, True, True, True, True, False, True, True, True, True, True, False, False, False, False)
        ' Compared with PAI, the fifth flag is "N" instead of "O", and the numeric pair is 1.0,
        ' 1.0 instead of 1.6, 6.
        majbase_majprestadiv("MIP", False, "O", "O", "O", "N", "N", 1.0, 1.0, "O", "O", 60, 60, 60, 80)
        majbase_majprestaassListe("MIP", False, "PAI")

        ' Only AIS's qualification row is rewritten, not its label or price. Several positions are
        ' skipped so that "90" lands last.
        majbase_majprestaqual("AIS", False, False, True, True, False, True, False, True, False, True, True, False, True, True, False, False, False, False, , , , "90")

    End Sub

    ''' <summary>
    ''' Arrêté du 29 décembre 2020 modifiant la nomenclature générale des actes professionnels 
    ''' Article 1
    ''' A l’article 1 du même arrêté, le 2° est abrogé.
    ''' </summary>
    Sub maj219()
        ' Only MU's price and a link from MU to VNP are written, and nothing else about either
        ' code changes here.
        majbase_majPrixActeListeSpecialites("MU", False, "17,33,34,75", 0, 22.6, True, 9, 35, 19.06, "01/01/2021")
        majbase_majprestaassListe("MU", False, "VNP")
    End Sub

    ''' <summary>
    ''' Création nouvelle prestation TCG -"Téléconsultation Généraliste" 
    ''' et modification prestation TC ( partie G )
    ''' </summary>
    Sub maj222v2()
        ' majprestadiv runs for TC and TCG before their majprestation calls. TC differs from TCG
        ' in the fifth flag ("O" against "N") and the second number (2.5 against 1.0). Both pass a
        ' trailing True that most other majprestadiv calls here omit.
        majbase_majprestadiv("TC", False, "O", "O", "O", "N", "O", 1.0, 2.5, "N", "O", 100, 100, 100, 100, True)
        majbase_majprestadiv("TCG", False, "O", "O", "O", "N", "N", 1.0, 1.0, "N", "O", 100, 100, 100, 100, True)

        majbase_majT21X(1, "TC", False)
        majbase_majT21X(1, "TCG", False)

        ' Both codes pass True as fifth argument and the same values TELEMED and TELECONS, so they
        ' differ only in code and label.
        majbase_majprestation("TC", False, "Téléconsultation", "", True, "A", "NGAP", "TELEMED", "TELECONS", False)
        majbase_majprestation("TCG", False, "Téléconsultation Généraliste", "", True, "A", "NGAP", "TELEMED", "TELECONS", False)

    End Sub

    ''' <summary>
    ''' Arrêté du 19 juin 2020 modifiant la nomenclature générale des actes professionnels : 
    ''' "5. Il est inséré à l’article 3.1 du même chapitre, après le tarif du forfait pour autres specialistes, un 4ème alinéa 
    ''' ainsi rédigé : 
    ''' « Les montants déterminés ci-dessus s’entendent pour la consultation réalisée par le médecin coopérant, dans 
    ''' les conditions d’exercice prévues par les articles L. 4011-3 et L. 4011-4 du code de la santé publique.
    ''' Lorsque le médecin correspondant intervient, le montant de 25 € s’entend en ajout de la participation respective 
    ''' du médecin coopérant et du médecin correspondant.
    ''' Le médecin coopérant bénéficie des majorations visées aux alinéas 1er et 2 du présent article. 
    ''' Le médecin correspondant bénéficie des majorations prévues aux alinéas 1er et 2 pour les spécialistes. »."
    ''' 
    ''' Précisions concernant la limitation du nombre de consultations
    ''' https://www.ameli.fr/assure/covid-19/teleconsultation-vos-questions/definition-teleconsultation#Les-telemedecins-sont-ils-limites-dans-le-nombre-de-teleconsultations-facturables
    ''' 
    ''' </summary>
    Sub maj220()
        ' Prestation GCO
        majbase_majprestation("GCO", False, "Consultation protocole coopératif", "", False, "A", "NGAP", "", "", False)
        ' This list includes 22-26 and runs to 86. 24 is left out of most other lists in this
        ' module and appears elsewhere only in the "24,86" of PAI and MIP.
        majbase_majPrixActeListeSpecialites("GCO", False, "1-18,20,22-26,31-35,37,38,41-49,69-86", 0, 25, True, 9, 0, 0, "01/07/2020")
        majbase_majprestaqual("GCO", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False)
        ' The two empty positions at the end are treated by VB like omitted optional arguments.
        majbase_majprestadiv("GCO", False, "O", "O", "O", "N", "O", 0.8, 1, "N", "N", 100, 100, 100, 100, , )

        majbase_majT21X(1, "GCO", False)
        ' Captures GCO for the whole list in one call, with the same list and price of 25 as the
        ' pricing call above.
        majbase_majSaisieActesListeSpecialites("GCO", False, "GCO", "1-18,20,22-26,31-35,37,38,41-49,69-86", "GCO", 25, True, "01/07/2020")
    End Sub

    ''' <summary>
    ''' Modification de la prestation TMY pour l'interlocuteur télémédical (ajout code télésoin) FIN TÉLÉMÉDECINE
    ''' L'arrêté du 16 septembre 2021 modifiant la nomenclature générale des actes professionnels introduit une 
    ''' nouvelle catégorie de professionnels pratiquant la téléexpertise et le télésoin : les orthoptistes.
    ''' </summary>
    Public Sub maj226v2()
        ' TELEMED and TELESOIN are given, but the trailing argument, passed as False in maj214v2,
        ' is left to its default.
        majbase_majprestation("TMY", False, "Télésoin Orthoptistes", "", False, "A", "NGAP", "TELEMED", "TELESOIN")
        ' Only specialty 29 is priced, and the majsaisieactes call at the end repeats the same 29
        ' and 2.6.
        majbase_majPrixActeListeSpecialites("TMY", False, "29", 0, 2.6, True, 9, 0, 0, "18/09/2021")
        majbase_majprestaqual("TMY", False, True, True, True, True, True, True, True, False, True, False, True, True, True)
        ' The numeric pair is 2.0 and 30.5, larger than the 1.0 pair most codes here receive.
        majbase_majprestadiv("TMY", False, "O", "O", "O", "O", "O", 2.0, 30.5, "N", "N", 60, 60, 60, 80)

        majbase_majT21X(1, "TMY", False)

        majbase_majsaisieactes("TMY", False, "TMY", "29", "TMY", 2.6, True, "18/09/2021")

    End Sub

    ''' <summary>
    ''' Modification de la prestation CCP
    ''' </summary>
    Public Sub maj142v5()

        ' The list comes from Liste_Sage_Femmes instead of a literal range string, so its content
        ' is set outside this routine.
        majbase_majPrixActeListeSpecialites("CCP", False, Liste_Sage_Femmes, 0, 46, True, 9, 0, 0, "01/11/2017")

        majbase_majprestation("CCP", False, "Consultation Prévention santé sexuelle", "", False, "A", "NGAP")
        ' Several positions are skipped so that "26" is the last argument.
        majbase_majprestaqual("CCP", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, , , , "26")

    End Sub

    ''' <summary>
    ''' Création de la prestation CTE ; modification de la prestation MIA
    ''' </summary>
    Public Sub maj153v6()

        ' CSE 
        majbase_majprestation("CSE", False, "Consultation Annuelle de Suivi de l'Enfant Autiste", "", False, "A", "NGAP", "RESPS", "CCX")

        ' CTE, ASE and MPH below pass exactly this qualification row too.
        majbase_majprestaqual("CSE", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False)

        ' Every code in this routine passes -1 in both numeric positions, instead of the positive
        ' pairs used in the other routines.
        majbase_majprestadiv("CSE", False, "O", "O", "N", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85)

        ' CSE is priced for seven specialties, and CTE below for four of them: 1, 12, 22 and 23.
        majbase_majPrixActeListeSpecialites("CSE", False, "1,12,17,22,23,33,75", 0, 46, True, 9, 35, 19.06, "10/02/2019")

        ' CTE 
        majbase_majprestation("CTE", False, "Consultation de Repérage", "", False, "A", "NGAP", "RESPS", "CCE")

        majbase_majprestaqual("CTE", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False)

        majbase_majprestadiv("CTE", False, "O", "O", "N", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85)

        majbase_majPrixActeListeSpecialites("CTE", False, "1,12,22,23", 0, 60, True, 9, 35, 19.06, "10/02/2019")

        'MIA
        majbase_majprestation("MIA", False, "Majoration pour Consultation Initiale Anisocorie Diplopie", "", False, "S", "NGAP", "RESPS", "MTX")

        majbase_majprestaqual("MIA", False, True, True, True, True, True, True, True, False, False, False, True, True, True)

        majbase_majprestadiv("MIA", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85)

        majbase_majPrixActeListeSpecialites("MIA", False, "15,17,32", 0, 30, True, 9, 35, 19.06, "10/02/2019")
        ' MIA gets 2 in five of the seven positions, whereas COJ and COK in maj171v7 use 0 in
        ' three of them.
        majbase_majCompatibilitePrestation("MIA", 1, 1, 2, 2, 2, 2, 2)

        ' With True as second argument, MIA is linked to six codes given in one comma-separated
        ' string.
        majbase_majprestaassListe("MIA", True, "C,CNP,CS,V,VNP,VS")

        'MPB
        majbase_majPrixActeListeSpecialites("MPB", False, "5,8,9,14", 0, 30, True, 9, 0, 0, "10/02/2019")

        'ASE
        majbase_majprestation("ASE", False, "Consultation Aide Sociale Enfance", "", False, "A", "NGAP", "RESPS", "CCX")
        majbase_majPrixActeListeSpecialites("ASE", False, "1,12,22,23", 0, 46, True, 9, 35, 19.06, "01/04/2022")
        majbase_majprestaqual("ASE", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False)
        majbase_majprestadiv("ASE", False, "O", "O", "N", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85)

        'MPH
        majbase_majprestation("MPH", False, "Consultation personne souffrant de handicap", "", False, "A", "NGAP", "RESPS", "CCE")
        ' MPH's list skips 80, reading 69-79,81-85 where other broad lists read 69-85.
        majbase_majPrixActeListeSpecialites("MPH", False, "1-18,20,22,23,31-35,37,38,41-49,69-79,81-85", 0, 60, True, 9, 35, 19.06, "01/04/2022")
        majbase_majprestaqual("MPH", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False)
        majbase_majprestadiv("MPH", False, "O", "O", "O", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85)

        ' ASE and MPH, created just above, are linked from MD and MUT through comma-separated
        ' strings.
        majbase_majprestaassListe("MD", False, "ASE,MPH")
        majbase_majprestaassListe("MUT", False, "ASE,MPH")

    End Sub

    ''' <summary>
    ''' Four prices share one list and differ only in code and amount (10, 22.6, 43.5, 38.5). All
    ''' pass 0, 0 where many other calls pass 35 and 19.06.
    ''' </summary>
    Public Sub maj234v2()
        majbase_majPrixActeListeSpecialites("MD", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 10, True, 9, 0, 0, "01/04/2022")
        majbase_majPrixActeListeSpecialites("MDD", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 22.6, True, 9, 0, 0, "01/04/2022")
        majbase_majPrixActeListeSpecialites("MDI", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 43.5, True, 9, 0, 0, "01/04/2022")
        majbase_majPrixActeListeSpecialites("MDN", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 38.5, True, 9, 0, 0, "01/04/2022")
    End Sub

    Public Sub maj171v7()
        ' Prestations COJ et COK
        majbase_majprestation("COJ", False, "Examen Obligatoire enfant 100% J", "", False, "A", "NGAP", "COx")
        ' Base price 33 with 0, while majprixprest below writes 37.6 for 96, 98 and 97. The gap of
        ' 4.6 is repeated by COK (32 to 36.6) and COH (37 to 41.6).
        majbase_majPrixActeListeSpecialites("COJ", False, "12", 0, 33, True, 9, 35, 19.06, "01/04/2022")
        majbase_majCompatibilitePrestation("COJ", 1, 1, 0, 0, 0, 2, 2)
        ' Empty strings fill the skipped positions explicitly, and "3" ends up last. COK passes
        ' "2" in the second of those positions and "7" last.
        majbase_majprestaqual("COJ", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "3")
        majbase_majprestadiv("COJ", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100)
        majbase_majprestaassListe("MD", False, "COJ")

        ' Written one specialty (12) at a time through majprixprest rather than through a list.
        ' The order 96, 98, 97 is the same for all three codes.
        majbase_majprixprest("COJ", False, 12, 96, 37.6, , , , , "01/04/2022")
        majbase_majprixprest("COJ", False, 12, 98, 37.6, , , , , "01/04/2022")
        majbase_majprixprest("COJ", False, 12, 97, 37.6, , , , , "01/04/2022")

        majbase_majprestation("COK", False, "Examen Obligatoire enfant 100% K", "", False, "A", "NGAP", "COx")
        majbase_majPrixActeListeSpecialites("COK", False, "12", 0, 32, True, 9, 35, 19.06, "01/04/2022")
        majbase_majCompatibilitePrestation("COK", 1, 1, 0, 0, 0, 2, 2)
        majbase_majprestaqual("COK", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "2", "", "7")
        majbase_majprestadiv("COK", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100)
        majbase_majprestaassListe("MD", False, "COK")

        majbase_majprixprest("COK", False, 12, 96, 36.6, , , , , "01/04/2022")
        majbase_majprixprest("COK", False, 12, 98, 36.6, , , , , "01/04/2022")
        majbase_majprixprest("COK", False, 12, 97, 36.6, , , , , "01/04/2022")

        ' Prestation COH
        majbase_majPrixActeListeSpecialites("COH", False, "12", 0, 37, True, 9, 35, 19.06, "01/04/2022")
        majbase_majprixprest("COH", False, 12, 96, 41.6, , , , , "01/04/2022")
        majbase_majprixprest("COH", False, 12, 98, 41.6, , , , , "01/04/2022")
        majbase_majprixprest("COH", False, 12, 97, 41.6, , , , , "01/04/2022")

    End Sub

    Public Sub revalorisationsTarifsAvenant9()

        ' Prestation CNP

        ' Correction d'une erreur de tarif historique
        nettoyerPrixprestation("CNP", "24/08/2018")
        ' Captured acts for CNP are removed after its prices are cleared and before the new prices
        ' are written. No majsaisieactes call follows for CNP in this routine.
        supprimerPrestationSaisieActes("CNP")

        ' 42.5 with 0, 0 against 46.8 for specialty 17 with 96, 98 and 97 gives a gap of 4.3, not
        ' 4.6. These writes pass the same date argument as the clean-up above.
        majbase_majprixprest("CNP", False, 0, 0, 42.5, , , , , "24/08/2018")
        majbase_majprixprest("CNP", False, 17, 96, 46.8, , , , , "24/08/2018")
        majbase_majprixprest("CNP", False, 17, 98, 46.8, , , , , "24/08/2018")
        majbase_majprixprest("CNP", False, 17, 97, 46.8, , , , , "24/08/2018")
        majbase_majPrixActeListeSpecialites("CNP", False, "17,32,33", 0, 42.5, True, 9, 35, 19.06, "24/08/2018")
        ' TC receives the same list and price as CNP.
        majbase_majPrixActeListeSpecialites("TC", False, "17,32,33", 0, 42.5, True, 9, 35, 19.06, "01/04/2022")

        ' Prestation APC - Avenant 11 - La valorisation tarifaire de l’APC prévoit l’utilisation de la cotation APC pour valoriser les forfaits architecture soins primaires
        nettoyerPrixprestation("APC", "01/04/2022")
        ' 55 for the list with 0 and 66 for 96, 97 and 98 gives a gap of 11. The list leaves out
        ' 17, 32 and 33, which are CNP's specialties, and also 75.
        majbase_majPrixActeListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 55, True, 9, 35, 19.06, "01/04/2022")
        ' This helper takes the list plus a closing date literal set far in the future. Each of
        ' 96, 97 and 98 is its own call.
        majbase_majprixprestListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 96, 66, 0, 9, 0, 0, "01/04/2022", #12/31/3999#)
        majbase_majprixprestListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 97, 66, 0, 9, 0, 0, "01/04/2022", #12/31/3999#)
        majbase_majprixprestListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 98, 66, 0, 9, 0, 0, "01/04/2022", #12/31/3999#)

        ' Prestation APV
        nettoyerPrixprestation("APV", "01/04/2022")
        ' APV gets exactly the same list, prices and order of calls as APC.
        majbase_majPrixActeListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 55, True, 9, 35, 19.06, "01/04/2022")
        majbase_majprixprestListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 96, 66, 0, 9, 0, 0, "01/04/2022", #12/31/3999#)
        majbase_majprixprestListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 97, 66, 0, 9, 0, 0, "01/04/2022", #12/31/3999#)
        majbase_majprixprestListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 98, 66, 0, 9, 0, 0, "01/04/2022", #12/31/3999#)

        ' Prestation NFP
        majbase_majsaisieactes("NFP", False, "NFP", 12, "NFP", 10, True, Nothing, True)
        ' The capture call above runs before this price. It passes 12 as a number rather than a
        ' string and Nothing for the date, plus an extra trailing True.
        majbase_majPrixActeListeSpecialites("NFP", False, "12", 0, 10, True, 9, 35, 19.06, "01/04/2022")

        ' Prestation MCE
        nettoyerPrixprestation("MCE", "01/04/2022")
        ' MCE is priced for specialty 42 only, after its clean-up, with zeros where many other
        ' calls pass 35 and 19.06.
        majbase_majPrixActeListeSpecialites("MCE", False, "42", 0, 22, True, 9, 0, 0, "01/04/2022")

    End Sub

End Module
End Namespace
