' Loads a series of billing acts into the reference base. Each Public Sub is one update step that
' calls shared majbase_ helpers with literal codes, labels, specialty ranges, amounts and validity
' dates. A new act follows the same chain: majbase_majprestation declares it,
' majbase_majprestaqual and majbase_majprestadiv set its flags, and
' majbase_majPrixActeListeSpecialites adds price rows. majbase_majprestaass,
' majbase_majprestaassListe or majbase_majCompatibilitePrestation then tie it to other codes. The
' routines share no state and only majbase_maj20171001 reports to the user; some, such as
' majbase_maj200v2, re-issue earlier calls with changed arguments, so the run order decides which
' arguments were passed last.
Imports ZenveLio.gestionbase
Imports System.Data.Odbc
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports ZenveLio.Chiffrement

Namespace ZenveLio
Partial Module majbaseref

    ' MAJ du 01/10/2017
    Public Sub majbase_maj20171001()

        ' Avis Ponctuel de Consultant du Médecin
        majbase_majprestation("APC", False, "Avis Ponctuel de Consultant du Medecin", "", False, "A", "NGAP", "", "", False)
        ' APV, APY, AVY and APU below repeat this exact flag pattern, and PCV and VAC differ from
        ' it at only two boolean positions, so compare position by position when copying a block.
        majbase_majprestaqual("APC", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        ' The tenth argument is "N" here and "O" in the visit twins APV and AVY; the visit twins
        ' also get an extra majbase_majprestaass call from MD.
        majbase_majprestadiv("APC", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 50, 85, False, True)
        ' The specialty string mixes single codes and inclusive ranges, such as 1 to 16, then 18,
        ' then 20. Only a row with fourth argument 0 is given for these acts, unlike PCV and TCG,
        ' which also get rows for 96, 97 and 98.
        majbase_majPrixActeListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 48, True, 9, 35, 19.06, CDate("01/10/2017"), CDate("31/12/3999"))
        ' An Integer local starts at 0, and the counter goes up once after each act block.
        Dim results As Integer
        ' The increment does not look at the calls above, so after the five blocks the final
        ' message reads 5 whenever the Sub reaches its end.
        results = results + 1

        ' Avis Ponctuel de Consultant du Médecin en Visite
        majbase_majprestation("APV", False, "Avis Ponctuel de Consultant du Medecin en Visite", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("APV", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("APV", False, "O", "O", "O", "N", "N", -1, -1, "O", "N", 70, 70, 50, 85, False, True)
        majbase_majprestaass("MD", False, "APV", 0)
        ' Same rate of 48 and same dates as APC; the specialty list is APC's without 78.
        majbase_majPrixActeListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76,77,79,80", 0, 48, True, 9, 35, 19.06, CDate("01/10/2017"), CDate("31/12/3999"))
        results = results + 1

        ' Avis Ponctuel de Consultant Réalisé par un Psychiatre, Neuropsychiatre ou Neurologue
        majbase_majprestation("APY", False, "Avis Ponctuel de Consultant Réalisé par un Psychiatre, Neuropsychiatre ou Neurologue", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("APY", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("APY", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 50, 85, False, True)
        ' The APY/AVY pair is priced at 60 for specialties 17, 32, 33 and 75 only, against 48 for
        ' APC/APV and 69 for APU.
        majbase_majPrixActeListeSpecialites("APY", False, "17,32,33,75", 0, 60, True, 9, 35, 19.06, CDate("01/10/2017"), CDate("31/12/3999"))
        results = results + 1

        ' Avis Ponctuel de Consultant Réalisé par un Psychiatre, Neuropsychiatre ou Neurologue en Visite
        majbase_majprestation("AVY", False, "Avis Ponctuel de Consultant Réalisé par un Psychiatre, Neuropsychiatre ou Neurologue en Visite", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("AVY", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("AVY", False, "O", "O", "O", "N", "N", -1, -1, "O", "N", 70, 70, 50, 85, False, True)
        majbase_majprestaass("MD", False, "AVY", 0)
        majbase_majPrixActeListeSpecialites("AVY", False, "17,32,33,75", 0, 60, True, 9, 35, 19.06, CDate("01/10/2017"), CDate("31/12/3999"))
        results = results + 1

        ' Avis Ponctuel de Consultant Réalisé par les Professeurs des Universités-Praticiens Hospitaliers
        majbase_majprestation("APU", False, "Avis Ponctuel de Consultant Réalisé par les Professeurs des Universités-Praticiens Hospitaliers", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("APU", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("APU", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 50, 85, False, True)
        ' APU's list is the union of APC's and APY's: 1-18 adds 17, 31-35 adds 32 and 33, and
        ' 69-80 adds 75.
        majbase_majPrixActeListeSpecialites("APU", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 69, True, 9, 35, 19.06, CDate("01/10/2017"), CDate("31/12/3999"))
        results = results + 1

        ' The + operators join the literals first, then & appends the Integer, giving "Nombre
        ' d'actes traités : 5" on the second line.
        MsgBox("Mise à jour terminée" + vbCrLf + "Nombre d'actes traités : " & results)


    End Sub

    ''' <summary>
    ''' Declares three teleconsultation acts in one pass, all limited to specialty 24 except TLL,
    ''' which also covers 26. Their amounts rise 10, 12, 15 for TLS, TLL and TLD.
    ''' </summary>
    Public Sub majbase_maj203v2()

        ' Here the price call runs before majbase_majprestaqual and majbase_majprestadiv, the
        ' reverse of the other blocks, and the two trailing amounts are 0 and 0 instead of 35 and
        ' 19.06.
        majbase_majprestation("TLS", False, "Téléconsultation Soin Prévu", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("TLS", False, "24", 0, 10, True, 9, 0, 0, CDate("01/01/2020"), CDate("31/12/3999"))
        majbase_majprestaqual("TLS", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        ' The four rates are 60, 60, 60, 80 instead of the 70, 70, 50, 85 used by the 2017 acts;
        ' TLL and TLD set the tenth argument to "O", TLS to "N".
        majbase_majprestadiv("TLS", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 60, 60, 60, 80, False, True)
        majbase_majprestation("TLL", False, "Téléconsultation Lieu Dédié", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("TLL", False, "24,26", 0, 12, True, 9, 0, 0, CDate("01/01/2020"), CDate("31/12/3999"))
        majbase_majprestaqual("TLL", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("TLL", False, "O", "O", "O", "N", "N", -1, -1, "O", "N", 60, 60, 60, 80, False, True)
        majbase_majprestation("TLD", False, "Téléconsultation Domicile", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("TLD", False, "24", 0, 15, True, 9, 0, 0, CDate("01/01/2020"), CDate("31/12/3999"))
        majbase_majprestaqual("TLD", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("TLD", False, "O", "O", "O", "N", "N", -1, -1, "O", "N", 60, 60, 60, 80, False, True)

    End Sub
    ''' <summary>
    ''' Adds TCG price rows from 01/12/2018 for specialties 1, 21, 22 and 23: 25 with fourth
    ''' argument 0, and 29.6 for each of 96, 97 and 98.
    ''' </summary>
    Public Sub majbase_maj202v2()

        ' MAJ Prix Bilan Contraception
        majbase_majPrixActeListeSpecialites("TCG", False, "1,21,22,23", 0, 25, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("31/12/3999"))
        ' Rows 96 to 98 repeat every other argument of the line above; only the fourth argument
        ' and the amount change.
        majbase_majPrixActeListeSpecialites("TCG", False, "1,21,22,23", 96, 29.6, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("TCG", False, "1,21,22,23", 97, 29.6, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("TCG", False, "1,21,22,23", 98, 29.6, True, 9, 35, 19.06, CDate("01/12/2018"), CDate("31/12/3999"))

    End Sub

    ''' <summary>
    ''' Prices MCU at 15 from 01/01/2018, lists the codes it may go with, and gives MCU, MRT and MUT
    ''' the same compatibility arguments.
    ''' </summary>
    Public Sub majbase_maj144v3()

        ' Same list as APC's, except that 1-18 also takes in 17.
        majbase_majPrixActeListeSpecialites("MCU", False, "1-18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 15, True, 9, 0, 0, CDate("01/01/2018"), CDate("31/12/3999"))
        ' The comma list holds twenty codes, among them APC, APU, APV, APY and AVY from
        ' majbase_maj20171001.
        majbase_majprestaassListe("MCU", False, "APC,APU,APV,APY,AVY,C,CDE,CNP,CS,CSC,G,GS,TC,TCG,V,VG,VGS,VL,VNP,VS", 0)
        ' The pattern 1,1,2,2,2,2,2 recurs for MRT, MUT, PCV and CBX, while MIS in majbase_maj204
        ' uses 1,1,0,0,0,2,2.
        majbase_majCompatibilitePrestation("MCU", 1, 1, 2, 2, 2, 2, 2)

        majbase_majCompatibilitePrestation("MRT", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("MUT", 1, 1, 2, 2, 2, 2, 2)

    End Sub


    ''' <summary>
    ''' Rewrites the association lists of many supplement codes in one pass; each call names one
    ''' code, then the comma-separated consultation codes it goes with.
    ''' </summary>
    Public Sub majbase_maj204()
        'patch surbrillance prestation C cumulable avec C_
        majbase_majprestaassListe("MCA", False, "C,CS,TC,V,VS", 0)
        majbase_majprestaassListe("MCE", False, "CS,TC", 0)
        majbase_majprestaassListe("MCT", False, "C,CNP,CS,TC,V,VNP,VS", 0)

        ' MIC, MSH, PTG and MIS carry the longer lists that add the G and VG families, and MSH
        ' alone also names CSC.
        majbase_majprestaassListe("MIC", False, "C,CNP,CS,G,GS,TC,TCG,V,VG,VGS,VNP,VS", 0)
        majbase_majprestaassListe("MMF", False, "C,CS,TC,V,VS", 0)

        ' MPC names no C or V code, only CS, CNP, TC and TCG.
        majbase_majprestaassListe("MPC", False, "CS,CNP,TC,TCG", 0)
        ' MPS is the only list in this routine that includes COE, which majbase_maj190 declares.
        majbase_majprestaassListe("MPS", False, "C,COE,CS,TC,V,VS", 0)
        majbase_majprestaassListe("MPT", False, "C,CS,TC,V,VS", 0)
        majbase_majprestaassListe("MSH", False, "C,CNP,CS,CSC,G,GS,TC,TCG,V,VG,VGS,VNP,VS", 0)
        majbase_majprestaassListe("MSP", False, "C,CS,TC,V,VS", 0)
        majbase_majprestaassListe("PEG", False, "C,CS,TC,V,VS", 0)
        majbase_majprestaassListe("POG", False, "C,CS,TC,V,VS", 0)
        majbase_majprestaassListe("PPN", False, "C,CNP,CS,TC,V,VNP,VS", 0)
        majbase_majprestaassListe("PPR", False, "C,CS,TC,V,VS", 0)
        majbase_majprestaassListe("PTG", False, "C,CNP,CS,G,GS,TC,V,VG,VGS,VNP,VS", 0)
        majbase_majprestaassListe("SGE", False, "C,CS,TC,V,VS", 0)


        majbase_majprestaassListe("SLA", False, "C,CNP,CS,TC,V,VNP,VS", 0)
        majbase_majprestaassListe("TCA", False, "C,CS,TC,V,VS", 0)


        'Incompatibilité MIS
        majbase_majprestaassListe("MIS", False, "C,CNP,CS,G,GS,TC,TCG,V,VG,VGS,VS,VNP", 0)
        ' MIS gets the 1,1,0,0,0,2,2 pattern also used by COB, COD, COH and COM, not the
        ' 1,1,2,2,2,2,2 given to MCU.
        majbase_majCompatibilitePrestation("MIS", 1, 1, 0, 0, 0, 2, 2)


        ' Unlike the list calls above, majbase_majprestaass takes a single code, with MD first and
        ' MU second.
        majbase_majprestaass("MD", False, "MU", 0)


    End Sub

    ''' <summary>
    ''' Creates PCV valid from 29/05/2020: a declaration, flags, four price rows, a compatibility
    ''' pattern and a link from MD.
    ''' </summary>
    Public Sub majbase_maj200()

        ' Nouveautés consultation post-confinement
        majbase_majprestation("PCV", False, "Consultation Post-Confinement", "", False, "A", "NGAP", "RESPS", "CCX", False)
        ' The flags differ from APC's at two boolean positions, both False here.
        majbase_majprestaqual("PCV", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' Compared with APC, the fifth argument is "N", the tenth is "O", the rates are 70, 70,
        ' 70, 85, and the first trailing flag becomes True.
        majbase_majprestadiv("PCV", False, "O", "O", "N", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85, True, True)
        ' The base row is 46; rows 96 to 98 below use 55.2, which is 46 times 1.2.
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 46, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 96, 55.2, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 97, 55.2, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 98, 55.2, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("31/12/3999"))

        majbase_majCompatibilitePrestation("PCV", 1, 1, 2, 2, 2, 2, 2)
        majbase_majprestaass("MD", False, "PCV", 0)

    End Sub

    ' avenant 8 ajustement prestation PCV
    Public Sub majbase_maj200v2()

        ' Repeats the four rows of majbase_maj200 with an end date of 15/09/2020 instead of
        ' 31/12/3999; every other argument matches.
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 46, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("15/09/2020"))
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 96, 55.2, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("15/09/2020"))
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 97, 55.2, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("15/09/2020"))
        majbase_majPrixActeListeSpecialites("PCV", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 98, 55.2, True, 9, 35, 19.06, CDate("29/05/2020"), CDate("15/09/2020"))

        ' The only call in this module with True as second argument; it repeats the code PCV three
        ' times with amount 46, the base price above, and ends with False where the maj214 calls
        ' pass True.
        majbase_majSaisieActesListeSpecialites("PCV", True, "PCV", "1-18,20,22,23,31-35,37,38,41-49,69-80", "PCV", 46, True, CDate("29/05/2020"), False)

    End Sub

    ''' <summary>
    ''' Adds rows 96, 97 and 98 for specialty 1 only, from 01/08/2018, for MU, VL and MSH. MU is
    ''' 23.26 on 96 and 97 but 22.91 on 98, while VL and MSH keep one amount each.
    ''' </summary>
    Public Sub majbase_majTarifsDomTom()
        majbase_majPrixActeListeSpecialites("MU", False, "1", 96, 23.26, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MU", False, "1", 97, 23.26, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MU", False, "1", 98, 22.91, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))

        majbase_majPrixActeListeSpecialites("VL", False, "1", 96, 72, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VL", False, "1", 97, 72, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VL", False, "1", 98, 72, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))

        majbase_majPrixActeListeSpecialites("MSH", False, "1", 96, 27.6, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MSH", False, "1", 97, 27.6, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MSH", False, "1", 98, 27.6, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))

    End Sub
    ''' <summary>
    ''' Changes TC alone: the seventh argument becomes "O", the pair that other blocks set to -1, -1
    ''' becomes 1 and 2.5, the eleventh becomes "O", and both trailing flags are True.
    ''' </summary>
    Public Sub maj205()

        'modif du paramétrage du 153A (2 ou +) pour le rendre identique à celui du 153B (Prestards PC50360 & 361)
        majbase_majprestadiv("TC", False, "O", "O", "O", "N", "O", 1, 2.5, "N", "O", 70, 70, 70, 85, True, True)

    End Sub

    ''' <summary>
    ''' Declares three dental codes from 08/08/2020, all priced for the specialty list held in
    ''' Liste_Dentistes: BDX at 23, BRP at 54 and CBX at 46.
    ''' </summary>
    Public Sub maj187v2_CBX()

        '------------------------- SUPPLEMENT BRP (PC50895) ------------------------
        majbase_majprestation("BDX", False, "Supplément Examen Bucco-Dentaire Complexe", "", False, "S", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("BDX", False, Liste_Dentistes, 0, 23, True, 9, 35, 19.06, CDate("08/08/2020"), CDate("31/12/3999"))
        ' This pattern has one fewer leading True than the 2017 acts, and BRP and CBX use it too.
        majbase_majprestaqual("BDX", False, True, True, True, True, True, True, False, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' Rates of 100 and both trailing flags False; CBX below uses 70, 70, 70, 85.
        majbase_majprestadiv("BDX", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, False)
        ' BRP is named here before its own majbase_majprestation call further down.
        majbase_majprestaassListe("BDX", False, "BDC,BR2,BR4,BRP", 0)

        '------------------------- EXAMEN BDT AVEC RADIO (PC49570) ------------------------
        majbase_majprestation("BRP", False, "Examen Bucco-dentaire avec Radio Panoramique", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("BRP", False, Liste_Dentistes, 0, 54, True, 9, 35, 19.06, CDate("08/08/2020"), CDate("31/12/3999"))
        majbase_majprestaqual("BRP", False, True, True, True, True, True, True, False, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("BRP", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, False)

        '------------------------- CONSULTATION BUCCO DENTAIRE COMPLEXE (PC50894) ------------------------
        majbase_majprestation("CBX", False, "Consultation Bucco-Dentaire complexe", "", False, "A", "NGAP", "RESPS", "CCX", False)
        majbase_majPrixActeListeSpecialites("CBX", False, Liste_Dentistes, 0, 46, True, 9, 35, 19.06, CDate("08/08/2020"), CDate("31/12/3999"))
        majbase_majprestaqual("CBX", False, True, True, True, True, True, True, False, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("CBX", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, False)
        majbase_majCompatibilitePrestation("CBX", 1, 1, 2, 2, 2, 2, 2)

    End Sub


    ''' <summary>
    ''' Declares the COx family. COA gets a declaration, price, compatibility pattern, flags,
    ''' divisions and a link from MD. COB, COD, COE, COG, COH and COM each get a declaration, flags
    ''' and a compatibility pattern, and among them only COG also gets a price.
    ''' </summary>
    Public Sub maj190()

        'AJout COP PC52804
        'Examens obligatoires enfant
        majbase_majprestation("COA", False, "Examen Obligatoire enfant 100% A", "", False, "A", "NGAP", "COx", "", False)
        ' COA is priced at 23 from 01/04/2020, and COG at 28 from 01/09/2019, both for specialties
        ' 1, 12, 22 and 23.
        majbase_majPrixActeListeSpecialites("COA", False, "1,12,22,23", 0, 23, True, 9, 35, 19.06, CDate("01/04/2020"), CDate("31/12/3999"))
        ' COA's pattern 0,0,1,1,1,0,0 appears nowhere else in this module.
        majbase_majCompatibilitePrestation("COA", 0, 0, 1, 1, 1, 0, 0)
        ' The last strings vary across the family: COA has "2" and "17", COB and COM "6" and "18",
        ' COD and COG "" and "18", COE "3", and COH "7".
        majbase_majprestaqual("COA", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "2", "", "17")
        majbase_majprestadiv("COA", False, "O", "N", "N", "N", "N", -1, -1, "O", "N", 100, 100, 100, 100, False, True)

        ' The list form is called with one code, so MD gains COA alone; majbase_maj214 uses the
        ' same form for VAC.
        majbase_majprestaassListe("MD", False, "COA", 0)
        majbase_majprestation("COB", False, "Examen Obligatoire enfant 100% B", "", False, "A", "NGAP", "COx", "", False)
        majbase_majprestation("COD", False, "Examen Obligatoire enfant 100% D", "", False, "A", "NGAP", "COx", "", False)
        majbase_majprestation("COE", False, "Consultation Obligatoire Enfant", "", False, "A", "NGAP", "COx", "", False)
        majbase_majprestation("COG", False, "Examen Obligatoire enfant 100% G", "", False, "A", "NGAP", "COx", "", False)
        majbase_majprestation("COH", False, "Examen Obligatoire enfant 100% H", "", False, "A", "NGAP", "COx", "", False)
        majbase_majprestation("COM", False, "Examen Obligatoire enfant 100% M", "", False, "A", "NGAP", "COx", "", False)

        majbase_majprestaqual("COB", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "6", "", "18")
        majbase_majprestaqual("COD", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "18")
        majbase_majprestaqual("COE", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "3")
        majbase_majprestaqual("COG", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "18")
        majbase_majprestaqual("COH", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "7")
        majbase_majprestaqual("COM", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "6", "", "18")

        majbase_majCompatibilitePrestation("COB", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("COD", 1, 1, 0, 0, 0, 2, 2)
        ' COE is the only member starting with 0,0, and COG the only one ending with 0,0.
        majbase_majCompatibilitePrestation("COE", 0, 0, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("COG", 1, 1, 0, 0, 0, 0, 0)
        majbase_majCompatibilitePrestation("COH", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("COM", 1, 1, 0, 0, 0, 2, 2)

        majbase_majPrixActeListeSpecialites("COG", False, "1,12,22,23", 0, 28, True, 9, 35, 19.06, CDate("01/09/2019"), CDate("31/12/3999"))


    End Sub

    ''' <summary>
    ''' Declares RQD from 01/04/2022 at 10 and registers it with majbase_majT153 and
    ''' majbase_majT21X, the same steps later reused for VAC.
    ''' </summary>
    Public Sub maj209v8()

        'AREF 7 PC60401
        majbase_majprestation("RQD", False, "Demande téléexpertise", "", False, "A", "NGAP", "TELE", "TELEEXP", False)
        ' The argument after the amount is False, as for VAC, and the trailing amounts are 0.
        ' Compared with PCV, the range list adds 21, 24, 28, 53, 54 and 81-86.
        majbase_majPrixActeListeSpecialites("RQD", False, "1-18,20-24,28,31-35,37,38,41-49,53,54,69-86", 0, 10, False, 9, 0, 0, CDate("01/04/2022"), CDate("31/12/3999"))
        majbase_majprestaqual("RQD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' 1,1 replaces the -1,-1 pair, and all four rates are 100.
        majbase_majprestadiv("RQD", False, "O", "O", "O", "N", "N", 1, 1, "O", "N", 100, 100, 100, 100, False, True)
        majbase_majT153("RQD", False, True, False, "", "M")

        ' Only the first argument 1 is passed here, whereas VAC also passes 8 and 11.
        majbase_majT21X(1, "RQD", False)

    End Sub


    ' MAJ de la base de données pour la création de l'acte de vaccin COVID
    Public Sub maj214()

        ' Nouveautés acte vaccin COVID
        majbase_majprestation("VAC", False, "Acte de Vaccination COVID-19", "", False, "A", "NGAP", "", "", False)


        '28€ jusqu'au 3 janvier 2021 puis 44.06€ à la création de l'acte
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-86", 0, 44.06, False, 9, 0, 0, CDate("04/01/2021"), CDate("31/12/3999"))
        ' These flags are identical to PCV's in majbase_maj200.
        majbase_majprestaqual("VAC", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' Starts "O","O","N" like PCV, with the 1,1 pair of RQD and "O","O" where RQD has "O","N".
        majbase_majprestadiv("VAC", False, "O", "O", "N", "N", "N", 1, 1, "O", "O", 100, 100, 100, 100, False, True)
        ' ajout de la prest vaccination en assurance lié - PC71784
        majbase_majprestaassListe("MD", False, "VAC", 0)
        ' ajout de la prest vaccination en assurance lié - ASALEE PC72570
        majbase_majprestaassListe("MDD", False, "VAC", 0)
        ' Same single-code list form as the MD and MDD calls above, repeated for MEG, MEP and NFE.
        majbase_majprestaassListe("MEG", False, "VAC", 0)
        majbase_majprestaassListe("MEP", False, "VAC", 0)
        majbase_majprestaassListe("NFE", False, "VAC", 0)
        ' Same majbase_majT153 arguments as RQD, after which majbase_majT21X is called for 1, 8
        ' and 11.
        majbase_majT153("VAC", False, True, False, "", "M")
        majbase_majT21X(1, "VAC", False)
        majbase_majT21X(8, "VAC", False)
        majbase_majT21X(11, "VAC", False)


        ' Ajout spécialités pharmaciens
        ' Supplément pour le pharmacien / pharmacien préleveur ou pratique dérogatoire avec codes règles 21(+8)
        ' Tarif 11.20€ jusqu'au 3 janvier 2021 puis 25€ à la création de l'acte lié (ainsi que le supplément infirmier)
        ' Prix à l'acte 11.20€ jusqu'au 3 janvier 2021 puis 25€ à la création de l'acte lié (ainsi que le supplément infirmier)
        ' Prix à l'acte France 22.91 jusqu'au 3 janvier 2021 puis 25 à la création de l'acte lié (ainsi que le supplément infirmier)
        ' Outre-mer tarif à 14.40 jusqu'au 3 janvier 2021 à 25.8 à la création de l'acte lié (ainsi que le supplément infirmier)
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-86", 96, 48.66, False, 9, 35, 23.26, CDate("04/01/2021"), CDate("31/12/3999"))
        ' Rows 96 and 97 end in 23.26 and row 98 in 22.91, the same split majbase_majTarifsDomTom
        ' gives MU; the amount 48.66 is the same on all three.
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-86", 97, 48.66, False, 9, 35, 23.26, CDate("04/01/2021"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VAC", False, "1-18,20,22,23,31-35,37,38,41-49,69-86", 98, 48.66, False, 9, 35, 22.91, CDate("04/01/2021"), CDate("31/12/3999"))


        'Ajout pour les infirmier(e)s 
        majbase_majPrixActeListeSpecialites("VAC", False, "24", 0, 14.8, False, 9, 9.15, 8.5, CDate("04/01/2021"), CDate("31/12/3999"))

        ' The amounts line up with the price rows: 25 plus 19.06 is 44.06, the VACF amount on the
        ' next line and the base VAC price, so edit them together.
        majbase_majSaisieActesListeSpecialites("VAC", False, "VAC", "1-18,20,22,23,31-35,37,38,41-49,69-86", "VAC", 25, False, CDate("04/01/2021"), True)
        majbase_majSaisieActesListeSpecialites("VACF", False, "VACF", "1-18,20,22,23,31-35,37,38,41-49,69-86", "VAC", 44.06, False, CDate("04/01/2021"), True)


        ' Ajout spécialités infirmier(e)s
        ' Supplément pour l'infirmier / infirmier préleveur ou pratique dérogatoire avec codes règles 24(+8) 
        ' Tarif 5.10€ jusqu'au 3 janvier 2021 puis 9.15€ à la création de l'acte lié (ainsi que le supplément infirmier)
        ' Prix à l'acte 8.50€ jusqu'au 3 janvier 2021 puis 8.50€ à la création de l'acte lié 
        ' Prix à l'acte France 4.90 jusqu'au 3 janvier 2021 puis 14.8 à la création de l'acte lié
        ' Outre-mer tarif à 22.80 jusqu'au 3 janvier 2021 à 40.68 à la création de l'acte lié (ainsi que le supplément infirmier)

        majbase_majSaisieActesListeSpecialites("VAC", False, "VAC", "24", "VAC", 6.3, False, CDate("04/01/2021"), True)
        ' For specialty 24 the same relation holds: 6.3 plus 8.5, the last amount of the price row
        ' for 24, gives 14.8, the VACF amount and that row's price.
        majbase_majSaisieActesListeSpecialites("VACF", False, "VACF", "24", "VAC", 14.8, False, CDate("04/01/2021"), True)

        'Ajouter un tarif à (infirmier) de 19.30€ au lieu de 14.80€ lorsque l’acte est pratiqué en zone à valeur ajoutée (codes de facturation ”VACSEULE” avec 14.8*130%=19.3 et ”VACSEULEF” avec 28.66€ )
        majbase_majSaisieActesListeSpecialites("VACSEULE", False, "VACSEULE", "1-18,20,22,23,31-35,37,38,41-49,69-86", "VAC", 9.6, False, CDate("04/01/2021"), True)
        ' VACSEULE at 9.6 and VACSEULEF at 28.66 also differ by 19.06; both use the wide specialty
        ' list, not 24.
        majbase_majSaisieActesListeSpecialites("VACSEULEF", False, "VACSEULEF", "1-18,20,22,23,31-35,37,38,41-49,69-86", "VAC", 28.66, False, CDate("04/01/2021"), True)

    End Sub

End Module
End Namespace
