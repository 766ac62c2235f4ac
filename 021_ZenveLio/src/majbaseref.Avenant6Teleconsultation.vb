Namespace ZenveLio
Partial Module majbaseref

    'Version 1.40.11 Ajout de la FR 49V4 Maj des Actes multiples (en particulier la radiologie)
    Public Sub majbase_majCompatibilitePrestations_1_40_11(Optional silencieux As Boolean = False)
        ' Every call in this set passes 1 for the first two numbers. Only the last five vary, and
        ' only between 0, 1 and 2.
        majbase_majCompatibilitePrestation("CGP", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("COE", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("CPM", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("CSM", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("CSO", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("EPH", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("G", 1, 1, 0, 0, 0, 2, 1)
        majbase_majCompatibilitePrestation("GS", 1, 1, 0, 0, 0, 2, 1)
        majbase_majCompatibilitePrestation("IGR", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MAV", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MCA", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MCT", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MEG", 1, 1, 0, 0, 0, 0, 0)
        majbase_majCompatibilitePrestation("MEP", 1, 1, 0, 0, 0, 2, 1)
        majbase_majCompatibilitePrestation("MIS", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MMF", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MMM", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MPB", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MPS", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MPT", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("MSP", 1, 1, 0, 0, 2, 1, 1)
        majbase_majCompatibilitePrestation("NFE", 1, 1, 0, 0, 0, 2, 1)
        majbase_majCompatibilitePrestation("NFP", 1, 1, 0, 0, 0, 0, 0)
        majbase_majCompatibilitePrestation("PEG", 1, 1, 0, 0, 2, 1, 1)
        majbase_majCompatibilitePrestation("PIV", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("POG", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("PPN", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("PPR", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("PTG", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("SGE", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("SLA", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("TCA", 1, 1, 0, 0, 0, 1, 1)
        majbase_majCompatibilitePrestation("VG", 1, 1, 0, 0, 0, 2, 1)
        majbase_majCompatibilitePrestation("VGS", 1, 1, 0, 0, 0, 2, 1)
        ' Only the message depends on silencieux; the updates run either way.
        If Not silencieux Then
            MsgBox("Mise à jour terminée")
        End If
    End Sub

    'version 1.42.12
    'MAJ 20/05/2018
    'FR 48 - Maj des APC 
    'Nouveau Prix
    Public Sub majbase_maj20180601()
        ' nb is incremented after each pricing call whatever that call did, so the closing message
        ' reads 4 whenever the routine finishes.
        Dim nb As Integer = 0

        ' CDate parses these strings with the current thread culture. Under a day-first culture
        ' "01/06/2018" is 1 June 2018. Under a month-first culture it becomes 6 January, and
        ' "31/12/3999" cannot be parsed and throws. Every date in this module has the same
        ' dependency.
        nettoyerPrixprestation("APC", CDate("01/06/2018"))
        majbase_majPrixActeListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 50.0, True, 9, 35.0, 19.06, CDate("01/06/2018"), CDate("31/12/3999"))
        nb += 1
        ' Each cleanup call is paired with the pricing call for the same code and receives the
        ' same start date as that price.
        nettoyerPrixprestation("APV", CDate("01/06/2018"))
        ' This list matches the APC list except that 78 is dropped from the 76-80 span.
        majbase_majPrixActeListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76,77,79,80", 0, 50.0, True, 9, 35.0, 19.06, CDate("01/06/2018"), CDate("31/12/3999"))
        nb += 1

        nettoyerPrixprestation("APY", CDate("01/06/2018"))
        ' APY and AVY price exactly the four specialties that the APC and APV lists leave out (17,
        ' 32, 33 and 75), at 62.5 instead of 50.
        majbase_majPrixActeListeSpecialites("APY", False, "17,32,33,75", 0, 62.5, True, 9, 35.0, 19.06, CDate("01/06/2018"), CDate("31/12/3999"))
        nb += 1

        nettoyerPrixprestation("AVY", CDate("01/06/2018"))
        majbase_majPrixActeListeSpecialites("AVY", False, "17,32,33,75", 0, 62.5, True, 9, 35.0, 19.06, CDate("01/06/2018"), CDate("31/12/3999"))
        nb += 1


        ' MD is called with False for APV, COE, VG and VGS, and with True for CGP and EPH.
        majbase_majprestaassListe("MD", False, "APV,COE,VG,VGS", 0)
        majbase_majprestaassListe("MD", True, "CGP,EPH", 0)

        ' Unlike the 1.40.11 routine, this message cannot be silenced.
        MsgBox("Mise à jour terminée" & vbNewLine & "Nombre d'actes traités : " & nb)

    End Sub


    'Version 1.69.4 départ 1 69V4 du 09/04/2019 reporté 1.73
    'Version 1.71 du 10/06/2019
    'Ajout du FOH, du FPH et du FIS.
    Public Sub majbase_maj169v4_173_171()

        'Ajout de la FOH
        majbase_majprestation("FOH", False, "Forfait Handicap Orthophonie", "", False, "A", "NGAP", "", "", False)

        'Ajout de la FPH
        majbase_majprestation("FPH", False, "Forfait Post Hospitalisation Orthophonie", "", False, "A", "NGAP", "", "", False)

        'Prix du forfait Handicap
        majbase_majPrixActeListeSpecialites("FOH", True, "1", 0, 50, True, 9, 35, 19.06, CDate("01/07/2019"), CDate("31/12/3999"))

        'Prix du forfait Hospit
        majbase_majPrixActeListeSpecialites("FPH", True, "1", 0, 100, True, 9, 35, 19.06, CDate("01/07/2019"), CDate("31/12/3999"))

        'Majoration MEO
        majbase_majPrixActeListeSpecialites("MEO", True, "1", 0, 6, True, 9, 35, 19.06, CDate("01/07/2019"), CDate("31/12/3999"))


        'Prix du Forfait Handicap ENFANT
        majbase_majPrixActeListeSpecialites("FOH", False, "28", 0, 50, True, 9, 35, 19.06, CDate("01/07/2019"), CDate("31/12/3999"))

        'Prix du forfait Hospit ENFANT
        majbase_majPrixActeListeSpecialites("FPH", False, "28", 0, 100, True, 9, 35, 19.06, CDate("01/07/2019"), CDate("31/12/3999"))

        'Majoration MEO ENFANT
        majbase_majPrixActeListeSpecialites("MEO", False, "28", 0, 6, True, 9, 35, 19.06, CDate("01/07/2019"), CDate("31/12/3999"))


        'Cablage de l'assistance du FOH
        majbase_majprestaassListe("FOH", True, "AMO", 0)
        ' This line targets FOT and AMY, not the FOH and AMO pair handled around it.
        majbase_majprestaassListe("FOT", True, "AMY", 0)
        'Cablage de l'assistance du FPH
        majbase_majprestaassListe("FPH", True, "AMO", 0)
        majbase_majprestaassListe("MEO", False, "AMO", 0)


        'Ajout de la FIS
        majbase_majprestation("FIS", False, "Forfait Innovation Santé", "", False, "A", "NGAP", "", "", False)
        'Prix du forfait Innovation
        majbase_majPrixActeListeSpecialites("FIS", False, "1-80", 0, 1000, True, 9, 35, 19.06, CDate("01/04/2019"), CDate("31/12/3999"))

        'Cablage de la FIS sur manuel
        majbase_majprestaqual("FIS", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("FIS", False, "O", "O", "O", "N", "N", 1, 1, "N", "N", 100, 100, 100, 100, False, True)
        majbase_majT153("FIS", False, True, False, "", "M")

        'Ajout des examens obligatoires enfant
        majbase_majprestation("COB", False, "Examen Obligatoire enfant 100% B", "", False, "A", "NGAP", "", "", False)
        majbase_majprestation("COD", False, "Examen Obligatoire enfant 100% D", "", False, "A", "NGAP", "", "", False)
        majbase_majprestation("COG", False, "Examen Obligatoire enfant 100% G", "", False, "A", "NGAP", "", "", False)
        majbase_majprestation("COH", False, "Examen Obligatoire enfant 100% H", "", False, "A", "NGAP", "", "", False)
        majbase_majprestation("COM", False, "Examen Obligatoire enfant 100% M", "", False, "A", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("COB", False, Liste_Generalistes, 0, 25, True, 9, 35, 19.06, CDate("01/09/2019"), CDate("31/12/3999"))
        ' COD's specialties are the Liste_Generalistes codes plus 12. COG, COH and COM are priced
        ' for 12 alone.
        majbase_majPrixActeListeSpecialites("COD", False, "1,12,22,23", 0, 30, True, 9, 35, 19.06, CDate("01/09/2019"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("COG", False, "12", 0, 28, True, 9, 35, 19.06, CDate("01/09/2019"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("COH", False, "12", 0, 32, True, 9, 35, 19.06, CDate("01/09/2019"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("COM", False, "12", 0, 32.3, True, 9, 35, 19.06, CDate("01/09/2019"), CDate("31/12/3999"))
        'Cablage Compatibilité
        majbase_majCompatibilitePrestation("COB", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("COD", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("COG", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("COH", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("COM", 1, 1, 2, 2, 2, 2, 2)
        'Cablage manuel
        majbase_majprestaqual("COB", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "6", "", "16")
        majbase_majprestaqual("COD", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "16")
        majbase_majprestaqual("COG", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "6", "", "16")
        majbase_majprestaqual("COH", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "16")
        majbase_majprestaqual("COM", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "6", "", "16")
        majbase_majprestadiv("COB", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100, False, True)
        majbase_majprestadiv("COD", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100, False, True)
        majbase_majprestadiv("COG", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100, False, True)
        majbase_majprestadiv("COH", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100, False, True)
        majbase_majprestadiv("COM", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100, False, True)
        'Cablage Assistance
        majbase_majprestaassListe("MD", False, "COB,COD", 0)

        'Saisie des actes ENFANT
        majbase_majsaisieactes("AMO", False, "AMO", "28", "AMO", 2.5, True, Date.MinValue, True, False, False, "", "", "")
        ' AMO passes Date.MinValue where IFA passes 01/07/2019.
        majbase_majsaisieactes("IFA", False, "IFA", "28", "IFA", 2.5, True, CDate("01/07/2019"), False, False, False, "", "", "")

    End Sub

    Public Sub majbase_majFR164_MCS_MPC_MTS()

        'FR 164 - Version 1.69.3
        '- Revalorisation de la MCS à 5€ au 1er janvier
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("MCS", False, "1", 0, 5, True, 9, 35, 19.06, CDate("01/01/2019"), CDate("31/12/3999"))
        '- Revalorisation de la MPC à 2€ au 1ér janvier
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("MPC", False, "1", 0, 2, True, 9, 35, 19.06, CDate("01/01/2019"), CDate("31/12/3999"))
        '- Revalorisation de la MTS à 2€ au 1er janvier 2019
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("MTS", False, "1", 96, 2, True, 9, 35, 19.06, CDate("01/01/2019"), CDate("31/12/3999"))

    End Sub

    'MAJ nouvel MTS
    'FR 81 - Version 1.2 MTS
    Public Sub majbase_majFR81v2_MTS()
        '- créer le tarif et la composition de la nouvelle MTS à 96EUROS au 1er août 2018
        nettoyerPrixprestation("MTS", CDate("01/08/2018"))
        ' MTS is created with type "S", like MIE, DSP and MSF. Most other codes in this module use
        ' "A".
        majbase_majprestation("MTS", False, "Majoration Transitoire Spécifique", "", False, "S", "NGAP", "", "", False)
        ' This list is the broad list used elsewhere minus 22, 23 and 69. Compared with FFC:
        ' "1-18,20,22,23,31-35,37,38,41-49,69-80".
        majbase_majPrixActeListeSpecialites("MTS", False, "1-18,20,31-35,37,38,41-49,70-80", 96, 2, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majprestaqual("MTS", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "16", "", "")
        ' The rate set 70, 85, 85, 85 is shared with MSF. Most other codes here pass 100 four
        ' times.
        majbase_majprestadiv("MTS", False, "O", "O", "O", "N", "N", 1, 1, "N", "N", 70, 85, 85, 85, False, True)
        majbase_majprestaassListe("MTS", False, "CNP,CS,VNP,VS", 0)
    End Sub

    'FR 174 Indemnité déplacement externalisé
    'FR 175 Forfait bilan de soins + déplacements
    Public Sub majbase_majAvenant6_FR174_FR175()

        'Lot 7 Tarifs Forfait de soins externalisés et bilans de soins
        majbase_majprestation("AMX", False, "Soins Infirmiers Externalisés", "", False, "A", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("AMX", False, "24", 0, 3.15, True, 9, 35, 8.5, CDate("01/01/2020"), CDate("31/12/3999"))
        'Cablage manuel
        majbase_majprestaqual("AMX", False, True, True, True, True, True, True, True, False, True, True, True, True, True, False, False, False, False, "", "", "", "")
        ' The two numbers vary across this routine: AMX 0 and 32, BSA 1 and 32, BSB and BSC 1 and
        ' 1, IFI 0 and 1.
        majbase_majprestadiv("AMX", False, "O", "O", "O", "O", "O", 0, 32, "O", "O", 60, 80, 80, 80, False, True)



        majbase_majprestation("BSA", False, "Forfait Bilan de Soins Légers", "", False, "A", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("BSA", False, "24", 0, 13, True, 9, 35, 8.5, CDate("01/01/2020"), CDate("31/12/3999"))
        'Cablage manuel
        majbase_majprestaqual("BSA", False, True, True, True, True, True, True, True, False, True, True, True, True, True, False, False, False, False, "", "85", "", "")
        majbase_majprestadiv("BSA", False, "O", "O", "O", "O", "N", 1, 32, "N", "O", 60, 80, 80, 80, False, True)

        majbase_majprestation("BSB", False, "Forfait Bilan de Soins Intermédiaires", "", False, "A", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("BSB", False, "24", 0, 18.2, True, 9, 35, 8.5, CDate("01/01/2020"), CDate("31/12/3999"))
        'Cablage manuel
        majbase_majprestaqual("BSB", False, True, True, True, True, True, True, True, False, True, True, True, True, True, False, False, False, False, "", "85", "", "")
        majbase_majprestadiv("BSB", False, "O", "O", "O", "O", "N", 1, 1, "N", "O", 60, 80, 80, 80, False, True)

        majbase_majprestation("BSC", False, "Forfait Bilan de Soins Lourds", "", False, "A", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("BSC", False, "24", 0, 28.7, True, 9, 35, 8.5, CDate("01/01/2020"), CDate("31/12/3999"))
        'Cablage manuel
        majbase_majprestaqual("BSC", False, True, True, True, True, True, True, True, False, True, True, True, True, True, False, False, False, False, "", "85", "", "")
        majbase_majprestadiv("BSC", False, "O", "O", "O", "O", "N", 1, 1, "N", "O", 60, 80, 80, 80, False, True)


        'Remise en forme de la IFI
        majbase_majprestation("IFI", False, "Forfait de Déplacement Infirmiers", "", False, "A", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("IFI", False, "24", 0, 2.5, True, 9, 35, 8.5, CDate("01/01/2020"), CDate("31/12/3999"))
        'Cablage manuel
        majbase_majprestaqual("IFI", False, True, True, True, True, True, True, True, False, True, True, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("IFI", False, "O", "O", "O", "O", "O", 0, 1, "O", "O", 60, 80, 80, 80, False, True)


        'Ajout MCI (IFI)
        majbase_majprestaassListe("MCI", False, "AIS,AMI,AMX,BSA,BSB,BSC,IFI", 0)

        'FIF ne remplace pas la MM elle-même
        'FR 175v3 MM Majoration indemnité déplacement
        majbase_majprestaassListe("MM", False, "AMX,BSA,BSB,BSC,IFI", 0)

        'Remise en forme de la MIE
        majbase_majprestation("MIE", False, "Majoration Infirmier Enfant", "", False, "S", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("MIE", False, "24", 0, 3.15, True, 9, 35, 8.5, CDate("01/01/2020"), CDate("31/12/3999"))
        'Cablage manuel
        majbase_majprestaqual("MIE", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "7")
        ' MIE passes "7" as the last qualification text, unlike the other nursing codes here.
        majbase_majprestadiv("MIE", False, "O", "N", "N", "N", "N", 1, 1, "N", "N", 60, 80, 80, 80, False, True)
        'Vérification assitance
        majbase_majprestaassListe("MIE", False, "AMI,AMX,AIS,DI,TLD,TLL,TLS", 0)

    End Sub

    Public Sub majbase_majFR161_FFC_FFV()
        'FR 161 Forfait Fausse Couche (FFC) et FFV (sans échographie)
        'Remise en forme de la FFC Avenant 41
        '- Le forfait en ville avec échographie est de 65,45 euros (au lieu de 60 ou 55 euros selon que l'intervention a lieu dans un établissement public ou privé 
        '- le forfait en ville sans échographie est de 54,80 euros. Cette facturation intervient quelque soit le lieu de l'intervention (art 2 de l'arrêté).

        majbase_majprestation("FFC", False, "Forfait Fausse Couche Ville", "", False, "A", "NGAP", "", "", False)
        majbase_majprestation("FFV", False, "Forfait Fausse Couche Ville Sans Echographie", "", False, "A", "NGAP", "", "", False)
        'Forfait Fausse Couche
        majbase_majPrixActeListeSpecialites("FFC", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 65.45, True, 9, 35, 19.06, CDate("01/03/2018"), CDate("31/12/3999"))
        'Forfait Fausse Couche Sans Echographie
        majbase_majPrixActeListeSpecialites("FFV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 54.8, True, 9, 35, 19.06, CDate("01/03/2018"), CDate("31/12/3999"))
        '- On conservera le code M.1 pour facturer les forfaits « fausse couche »
        'Cablage SPE
        majbase_majCompatibilitePrestation("FFC", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("FFV", 1, 1, 2, 2, 2, 2, 2)

        '- le médecin peut pratiquer dans le même patient l’injection IM de vaccin anti-D
        'Cablage manuel avec IG et VAA et Echo AMO
        '- l’endroit où l’IVG est réalisée (établissement public, privé à but lucratif ou non)
        'Cablage manuel
        majbase_majprestaqual("FFC", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("FFC", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)


        'FFV
        'Definition des qualifications et du contexte
        majbase_majprestaqual("FFV", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("FFV", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)

    End Sub

    Public Sub majbase_majFR142V3_FR163()

        'FR 142 Forfait de sortie précoce

        'Suppression de la FSP par en la FSPF
        majbase_majprestation("DSP", False, "Forfait Sortie Précoce", "", False, "S", "NGAP", "", "", False)
        'Ajout de la MSF (Majoration de sages)
        majbase_majprestation("MSF", False, "Majoration Sage-Femme", "", False, "S", "NGAP", "", "", False)
        'Cablage SPE
        majbase_majPrixActeListeSpecialites("DSP", False, Liste_Sage_Femmes, 0, 25, True, 9, 0, 0, CDate("10/02/2019"), CDate("31/12/3999"))
        ' DSP and MSF pass 0 and 0 where most prices here pass 35 and 19.06.
        majbase_majPrixActeListeSpecialites("MSF", False, Liste_Sage_Femmes, 0, 2, True, 9, 0, 0, CDate("10/02/2019"), CDate("31/12/3999"))
        'Cablage manuel
        majbase_majprestaqual("DSP", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' DSP starts with "N" where every other call in this module starts with "O".
        majbase_majprestadiv("DSP", False, "N", "O", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)
        'Cablage manuel
        majbase_majprestaqual("MSF", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MSF", False, "O", "O", "N", "N", "N", -1, -1, "N", "N", 70, 85, 85, 85, False, True)
        'Cablage Assistance
        majbase_majprestaassListe("DSP", False, "SF", 0)
        ' MSF is linked to C and V, while DSP is linked to SF alone.
        majbase_majprestaassListe("MSF", False, "C,V", 0)
    End Sub
    Public Sub ajout_actes_teleconsultation()
        'Règles
        'On contrôle la cohérence TIP Patient -->TPE Uniquement téléconsult
        'Un Acte seul doit maintenant suivre ce principe TLE, TC, TCG, TE1 & TE2

        'acte eligible à MIE,MIS
        'Médecin Eche+Consult+NS à 2Secteur

        'Spécialitées Autorisées Télémedecine purs
        '  1 Généraliste secteur 1
        ' 21 Sage-Femme
        ' 12 Gynéco sect 1
        '  9 Gynecologie Médicale
        'On Supprime TLC et TTE
        supprimerPrestationSaisieActes("TLC")
        ' TLC and TTE are removed before any teleconsultation code is priced.
        supprimerPrestationSaisieActes("TTE")

        'Ajout de l'acte TLE (telereunion)
        'FR 149 - Prix de la TDT en spé de base seule France Entière Secteur1/2
        nettoyerPrixprestation("TDT", CDate("01/12/2018"))
        ' TDT and TLE are priced from 01/12/2018 to 01/02/2019, the same date TE1 and TE2 start
        ' below. Each of the two has a cleanup call first; RNM, TC, TCG, TE1 and TE2 do not.
        majbase_majPrixActeListeSpecialites("TDT", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 15, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("01/02/2019"))

        'Ajout Acte AMO 1
        nettoyerPrixprestation("TLE", CDate("01/12/2018"))
        majbase_majPrixActeListeSpecialites("TLE", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 1, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("01/02/2019"))

        'Ajout du RNM2
        majbase_majPrixActeListeSpecialites("RNM", False, "15,29", 0, 50, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("31/12/3999"))

        '- La téléconsultation (TC), la téléexpertise (TCG ou TCU)
        'FR 148 Preparer l'ajout des teleconsultations AMO (Generaliste, sage-femme) définir le nouveau tarif de base TC
        majbase_majPrixActeListeSpecialites("TC", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 23, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("31/12/3999"))

        'Ajout TCG 
        majbase_majPrixActeListeSpecialites("TCG", False, "1,21,22,23", 0, 25, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("31/12/3999"))

        'FR 153 Ajout des teleconsultations AMO Secteur 1 & 2 
        'ajouter le tarif (voir FR146) et le cablage des actes TE1 & TE2 en secteur 1 & 2
        majbase_majPrixActeListeSpecialites("TE1", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 12, True, 9, 35, 19.06, CDate("01/02/2019"), CDate("31/12/3999"))
        ' TE1 at 12 and TE2 at 20 share the same specialty list and start date.
        majbase_majPrixActeListeSpecialites("TE2", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 20, True, 9, 35, 19.06, CDate("01/02/2019"), CDate("31/12/3999"))

        'Cablage TC pour la TSA
        majbase_majprestadiv("TSA", False, "O", "O", "N", "O", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)

        'créer la règle d'assistance. Pour la TC AMO: C ,V
        majbase_majprestaassListe("CRD", False, "TC,TCG", 0)
        majbase_majprestaassListe("CRM", False, "TC,TCG", 0)
        majbase_majprestaassListe("CRN", False, "TC,TCG", 0)
        majbase_majprestaassListe("CRS", False, "TC,TCG", 0)
        majbase_majprestaassListe("MCG", False, "TC,TCG", 0)
        majbase_majprestaassListe("MCS", False, "TC", 0)
        majbase_majprestaassListe("MCU", False, "TC,TCG", 0)
        majbase_majprestaassListe("MEG", False, "TC,TCG", 0)
        majbase_majprestaassListe("MEP", False, "TC", 0)
        majbase_majprestaassListe("MM", False, "TC,TCG", 0)
        majbase_majprestaassListe("MPC", False, "TC", 0)
        majbase_majprestaassListe("MRT", False, "TC,TCG", 0)
        majbase_majprestaassListe("MTS", False, "TC", 0)
        majbase_majprestaassListe("MUT", False, "TC,TCG", 0)
        majbase_majprestaassListe("NFE", False, "TC", 0)
        majbase_majprestaassListe("NFP", False, "TC", 0)

    End Sub

End Module
End Namespace
