' Adds and updates billing act codes in the reference base, one public Sub per batch of changes,
' by calling shared majbase_ helpers with literal arguments. A new code is usually declared first
' with majbase_majprestation and then given flags (majprestaqual), div settings (majprestadiv),
' price rows per specialty (majPrixActeListeSpecialites), entry rules (majsaisieactes), associated
' codes (majprestaassListe) and group entries (majT21X). Besides these helpers, the Subs read only
' module-level lists such as Liste_Sage_Femmes. The order of the follow-up calls differs from one
' Sub to another. Specialty arguments are strings of comma-separated numbers and hyphenated ranges
' such as "1-18,20".
Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Adds MGM and MP with the same sequence of helper calls; the two differ in label, specialty
    ''' list, price, start date, the last majprestaqual string and the associated codes.
    ''' </summary>
    Public Sub maj230()

        'ajout MGM/MP délégation droit accès GM/P

        'MGM
        majbase_majprestation("MGM", False, "Majoration Gynécologie Médicale", "", False, "S", "NGAP", "", "", False)

        ' Base price row, with 0 as fourth argument: amount 5.5 for specialties 70 and 79, with
        ' the open-ended end date used by every price row in this module.
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 0, 5.5, True, 9, 35, 19.06, "01/11/2023", "31/12/3999")

        'qualifiant :
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 96, 5.8, True, 9, 35, 19.06, "01/11/2023", "31/12/3999")
        ' These rows differ from the base row only in the fourth argument (96, 97, 98) and in the
        ' amount, 5.8 instead of 5.5, so each of these values has its own row.
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 97, 5.8, True, 9, 35, 19.06, "01/11/2023", "31/12/3999")
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 98, 5.8, True, 9, 35, 19.06, "01/11/2023", "31/12/3999")

        ' Same flag pattern as the MP call below; only the final string differs, empty here and
        ' "16" for MP.
        majbase_majprestaqual("MGM", False, True, True, True, True, True, True, True, False, True, False,
                                True, True, True, False, False, False, False, "", "", "", "")

        ' Identical to the MP call further down except for the code.
        majbase_majprestadiv("MGM", False, "O", "O", "O",
                             "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)

        ' The associated codes are passed as one comma-separated string; the trailing 0 is passed
        ' the same way for MP.
        majbase_majprestaassListe("MGM", False, "CS,TC,VS", 0)

        'MP
        majbase_majprestation("MP", False, "Majoration Psychiatres pour enfants", "", False, "S", "NGAP", "", "", False)

        ' MP gets a single price row, with 0 as fourth argument and amount 3. MGM also gets the
        ' rows with 96 to 98.
        majbase_majPrixActeListeSpecialites("MP", False, "17,33,75", 0, 3, True, 9, 35, 19.06, "01/04/2022", "31/12/3999")

        majbase_majprestaqual("MP", False, True, True, True, True, True, True, True, False, True, False,
                                True, True, True, False, False, False, False, "", "", "", "16")

        majbase_majprestadiv("MP", False, "O", "O", "O",
                             "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)

        ' MP is linked to CNP and VNP where MGM is linked to CS and VS; TC is common to both.
        majbase_majprestaassListe("MP", False, "CNP,TC,VNP", 0)

    End Sub

    ''' <summary>
    ''' Registers codes through majT21X under four first arguments, 1, 2, 8 and 11. Each group is
    ''' introduced by its own comment.
    ''' </summary>
    Public Sub maj210()

        'ajout CCMI auprès des médecins généralistes
        majbase_majT21X(1, "ACO", True)
        ' In group 1 only ACO, just above, gets True as third argument; every other code here gets
        ' False.
        majbase_majT21X(1, "CCP", False)
        majbase_majT21X(1, "COA", False)
        majbase_majT21X(1, "COB", False)
        majbase_majT21X(1, "COD", False)
        majbase_majT21X(1, "COE", False)
        majbase_majT21X(1, "COG", False)
        majbase_majT21X(1, "COH", False)
        majbase_majT21X(1, "COM", False)
        majbase_majT21X(1, "DAD", False)
        majbase_majT21X(1, "DAP", False)
        majbase_majT21X(1, "DAT", False)
        majbase_majT21X(1, "DDT", False)
        majbase_majT21X(1, "DHT", False)
        majbase_majT21X(1, "DSP", False)
        majbase_majT21X(1, "FFC", False)
        majbase_majT21X(1, "FFV", False)
        majbase_majT21X(1, "FHV", False)
        majbase_majT21X(1, "FIS", False)
        majbase_majT21X(1, "FMV", False)
        majbase_majT21X(1, "IC", False)
        majbase_majT21X(1, "ICS", False)
        majbase_majT21X(1, "IG", False)
        majbase_majT21X(1, "IPD", False)
        majbase_majT21X(1, "IPE", False)
        majbase_majT21X(1, "IVE", False)
        majbase_majT21X(1, "PPS", False)
        majbase_majT21X(1, "RNM", False)
        majbase_majT21X(1, "SES", False)
        majbase_majT21X(1, "SGA", False)
        majbase_majT21X(1, "TDT", False)
        majbase_majT21X(1, "TE1", False)
        majbase_majT21X(1, "TE2", False)
        majbase_majT21X(1, "TLC", False)
        majbase_majT21X(1, "TLE", False)
        majbase_majT21X(1, "TSA", False)
        majbase_majT21X(1, "TSM", False)
        majbase_majT21X(1, "TTE", False)

        'ajout CCMI auprès des médecins spécialistes
        majbase_majT21X(2, "ACO", False)
        ' ACO was passed with 1 and True above and is passed again with 2 and False. The same code
        ' can appear under several first arguments with different flags.
        majbase_majT21X(2, "AXI", False)
        majbase_majT21X(2, "END", False)
        majbase_majT21X(2, "FSD", False)
        majbase_majT21X(2, "ICO", False)
        majbase_majT21X(2, "IMP", False)
        majbase_majT21X(2, "INO", False)
        majbase_majT21X(2, "PAM", False)
        majbase_majT21X(2, "PAR", False)
        majbase_majT21X(2, "PDT", False)
        majbase_majT21X(2, "PFC", False)
        majbase_majT21X(2, "PFM", False)
        majbase_majT21X(2, "RNP", False)
        majbase_majT21X(2, "SDE", False)
        majbase_majT21X(2, "TDS", False)

        'ajout CCMI auprès des chirurgiens-dentistes
        majbase_majT21X(8, "ATL", False)
        ' DAP, DAT, DHT, FIS, PPS, RNM, SGA and TSA were already passed under group 1 and are
        ' passed again here under 8.
        majbase_majT21X(8, "DAP", False)
        majbase_majT21X(8, "DAT", False)
        majbase_majT21X(8, "DCC", False)
        majbase_majT21X(8, "DHT", False)
        majbase_majT21X(8, "DLT", False)
        majbase_majT21X(8, "DPS", False)
        majbase_majT21X(8, "FIS", False)
        majbase_majT21X(8, "FPB", False)
        majbase_majT21X(8, "FUB", False)
        majbase_majT21X(8, "PPS", False)
        majbase_majT21X(8, "RNM", False)
        majbase_majT21X(8, "SGA", False)
        majbase_majT21X(8, "SGN", False)
        majbase_majT21X(8, "SGS", False)
        majbase_majT21X(8, "TSA", False)

        'ajout CCMI auprès des autres Auxiliaires médicaux
        majbase_majT21X(11, "AKI", False)
        majbase_majT21X(11, "AKS", False)
        majbase_majT21X(11, "AOI", False)
        majbase_majT21X(11, "AOS", False)
        majbase_majT21X(11, "ASI", False)
        majbase_majT21X(11, "ASS", False)
        majbase_majT21X(11, "ATD", False)
        majbase_majT21X(11, "BMI", False)
        majbase_majT21X(11, "BMS", False)
        majbase_majT21X(11, "BMT", False)
        majbase_majT21X(11, "DAD", False)
        majbase_majT21X(11, "DAT", False)
        majbase_majT21X(11, "DLT", False)
        majbase_majT21X(11, "DPS", False)
        majbase_majT21X(11, "FIS", False)
        majbase_majT21X(11, "M01", False)
        majbase_majT21X(11, "M02", False)
        majbase_majT21X(11, "M03", False)
        majbase_majT21X(11, "M04", False)
        majbase_majT21X(11, "MS1", False)
        majbase_majT21X(11, "MS2", False)
        ' ORC is the only True entry under 11.
        majbase_majT21X(11, "ORC", True)
        majbase_majT21X(11, "PPH", False)
        majbase_majT21X(11, "S01", False)
        majbase_majT21X(11, "SGN", False)
        majbase_majT21X(11, "SGS", False)
        majbase_majT21X(11, "SV1", False)
        majbase_majT21X(11, "SV2", False)
        majbase_majT21X(11, "SV3", False)
        majbase_majT21X(11, "SV4", False)
        majbase_majT21X(11, "TAC", False)
        majbase_majT21X(11, "TLM", False)
        majbase_majT21X(11, "TSA", False)
        majbase_majT21X(11, "TSF", False)
        majbase_majT21X(11, "V01", False)
        majbase_majT21X(11, "V02", False)
        majbase_majT21X(11, "V03", False)
        majbase_majT21X(11, "V04", False)
        majbase_majT21X(11, "VM1", False)
        majbase_majT21X(11, "VM2", False)
        majbase_majT21X(11, "VM3", False)
        majbase_majT21X(11, "VM4", False)
        majbase_majT21X(11, "VM5", False)
        majbase_majT21X(11, "VM6", False)
        majbase_majT21X(11, "VM7", False)
        majbase_majT21X(11, "VU1", False)
        majbase_majT21X(11, "VU2", False)
        majbase_majT21X(11, "VU3", False)
        majbase_majT21X(11, "VU4", False)
        majbase_majT21X(11, "VU5", False)
        majbase_majT21X(11, "VU6", False)
        majbase_majT21X(11, "VU7", False)
    End Sub

    ''' <summary>
    ''' FAD and FRD go through identical calls except for the label and the price amount, 20 for FAD
    ''' against 100 for FRD.
    ''' </summary>
    Public Sub majbase_majFR160_FAD_FRD()

        majbase_majprestation("FAD", False, "Forfait retour à domicile post chirurgie orthopédique", "", False, "A", "NGAP", "", "", False)
        majbase_majprestation("FRD", False, "Forfait retour à domicile post AVC", "", False, "A", "NGAP", "", "", False)

        majbase_majprestaqual("FAD", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestaqual("FRD", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")

        ' All five flags before the -1, -1 pair are "O" here, where SNP and MGM pass "N" for the
        ' fourth and fifth. The percentages are 60, 60, 60, 80.
        majbase_majprestadiv("FAD", False, "O", "O", "O", "O", "O", -1, -1, "O", "N", 60, 60, 60, 80, False, True)
        majbase_majprestadiv("FRD", False, "O", "O", "O", "O", "O", -1, -1, "O", "N", 60, 60, 60, 80, False, True)

        ' Both price rows target specialty 26 only and pass 0 for the two numbers before the
        ' dates.
        majbase_majPrixActeListeSpecialites("FAD", False, "26", 0, 20, True, 9, 0, 0, "01/07/2018", "31/12/3999")
        majbase_majPrixActeListeSpecialites("FRD", False, "26", 0, 100, True, 9, 0, 0, "01/07/2018", "31/12/3999")

        ' IFA entry rule for the same specialty 26 with amount 2.5. In every majsaisieactes call
        ' in this module, a date string is followed by False and a Nothing date by True.
        majbase_majsaisieactes("IFA", False, "IFA", "26", "IFA", 2.5, True, "01/07/2018", False, False, False, "", "", "")

    End Sub

    ''' <summary>
    ''' SNP is set up entirely in this Sub: declaration, price, flags, div settings, a group 1 entry
    ''' and associations.
    ''' </summary>
    Public Sub majbase_majFR225_v5()
        majbase_majprestation("SNP", False, "Soins Non Programmés", "", False, "S", "NGAP", "", "", False)
        ' The list mixes ranges such as 1-18 and 69-74 with single values such as 20 and 76.
        majbase_majPrixActeListeSpecialites("SNP", False, "1-18,20,22,23,31,32,34,35,37,38,41-49,69-74,76-85", 0, 15, True, 9, 35, 19.06, "01/04/2022", "31/12/3999")
        ' SNP passes True in more flag positions than the other codes: the eighth to tenth and the
        ' fourteenth flags are True, where FAD, for example, has False.
        majbase_majprestaqual("SNP", False, True, True, True, True, True, True, True, True, True, True,
                                True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("SNP", False, "O", "O", "O",
                             "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' True third argument, as for ACO and ORC in maj210.
        majbase_majT21X(1, "SNP", True)
        ' Twenty-three codes are associated in one call, with 0 as last argument.
        majbase_majprestaassListe("SNP", False, "C,CCP,CNP,CS,FFC,FFV,FHV,G,GS,IC,IG,IPE,IVE,JC,KMO,TC,TCG,V,VAC,VG,VGS,VL,VS", 0)

    End Sub
    ''' <summary>
    ''' JC and JCS get identical flags and div settings and split the specialties: JC gets 1, 21, 22
    ''' and 23, and JCS gets 2-18, 20 and the remaining ranges.
    ''' </summary>
    Public Sub majbase_majFR236_v2()
        'Modif : téléconsultation IVG
        majbase_majprestation("JC", False, "Téléconsultation généraliste IVG", "", False, "A", "NGAP", "IVG", "", False)
        majbase_majPrixActeListeSpecialites("JC", False, "1,21,22,23", 0, 25, True, 9, 35, 19.06, "21/02/2022", "31/12/3999")
        majbase_majprestaqual("JC", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' The pair before the last two "N" strings is 1, 1 and all four percentages are 100. The
        ' last argument is False, where SNP passes -1, -1 and True.
        majbase_majprestadiv("JC", False, "O", "N", "N", "N", "N", 1, 1, "N", "N", 100, 100, 100, 100, False, False)

        majbase_majprestation("JCS", False, "Téléconsultation spécialiste IVG", "", False, "A", "NGAP", "IVG", "", False)
        majbase_majPrixActeListeSpecialites("JCS", False, "2-18,20,31-35,37,38,41-49,69-85", 0, 25, True, 9, 35, 19.06, "21/02/2022", "31/12/3999")
        majbase_majprestaqual("JCS", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("JCS", False, "O", "N", "N", "N", "N", 1, 1, "N", "N", 100, 100, 100, 100, False, False)

        ' Both new codes get False in group 1.
        majbase_majT21X(1, "JC", False)
        majbase_majT21X(1, "JCS", False)
    End Sub
    ''' <summary>
    ''' IFV passes numbers (0, 60, 0, 0) instead of empty strings as the last four majprestaqual
    ''' arguments, and False as the sixth price argument.
    ''' </summary>
    Public Sub majbase_majFR177_IFV()
        majbase_majprestation("IFV", False, "Indemnité Forfaitaire Déplacement pour personne âgée", "", False, "D", "NGAP", "ID", "FORFAIT", False)
        majbase_majprestaqual("IFV", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, 0, 60, 0, 0)
        majbase_majprestadiv("IFV", False, "O", "N", "O", "N", "N", 1, 1, "N", "N", 60, 60, 60, 80, False, True)
        majbase_majPrixActeListeSpecialites("IFV", False, "26", 0, 4, False, 9, 0, 0, "01/07/2019", "31/12/3999")

        ' AMK uses Nothing in the date slot, followed by True, and leaves the fifth argument empty
        ' where IFA repeats its code.
        majbase_majsaisieactes("AMK", False, "AMK", "26", "", 2.15, True, Nothing, True, False, False, "", "", "")
    End Sub
    ''' <summary>
    ''' TMO is priced for specialty 28, and every association call below passes 28 as its last
    ''' argument.
    ''' </summary>
    Public Sub majbase_majFR208_TMO()
        majbase_majprestation("TMO", False, "Télésoin Orthophonistes", "", False, "A", "NGAP", "TELEMED", "TELESOIN", False)
        majbase_majprestaqual("TMO", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, 0, 0, 0, 0)
        ' The pair 2.5, 40 takes the place of the -1, -1 used by most codes; 2.5 is also the TMO
        ' price amount.
        majbase_majprestadiv("TMO", False, "O", "O", "O", "O", "O", 2.5, 40, "N", "N", 60, 60, 60, 80, False, True)
        majbase_majPrixActeListeSpecialites("TMO", False, "28", 0, 2.5, True, 9, 0, 0, "29/03/2021", "31/12/3999")

        ' DHT and MEO are called with False in second position and FOH and FPH with True. FOH and
        ' FPH are each linked to both AMO and TMO.
        majbase_majprestaassListe("DHT", False, "TMO", 28)
        majbase_majprestaassListe("FOH", True, "AMO", 28)
        majbase_majprestaassListe("FOH", True, "TMO", 28)
        majbase_majprestaassListe("FPH", True, "AMO", 28)
        majbase_majprestaassListe("FPH", True, "TMO", 28)
        majbase_majprestaassListe("MEO", False, "TMO", 28)
    End Sub

    ''' <summary>
    ''' FOT's price row and the AMY entry rule both use specialty 29. The price row passes False
    ''' where most rows pass True.
    ''' </summary>
    Public Sub majbase_majFR154_FOT()
        majbase_majprestation("FOT", False, "Forfait Evaluation Domicile Handicap", "", False, "S", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("FOT", False, "29", 0, 33, False, 9, 0, 0, "24/12/2017", "31/12/3999")
        majbase_majprestadiv("FOT", False, "O", "O", "O", "O", "N", -1, -1, "N", "N", 60, 60, 60, 80, False, True)
        majbase_majprestaqual("FOT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majsaisieactes("AMY", False, "AMY", "29", "AMY", 2.6, True, Nothing, True, False, False, "", "", "")
    End Sub

    ''' <summary>
    ''' RNO gets the numeric tail 0, 6, 0, 51 in majprestaqual and is priced for specialties 15 and
    ''' 29.
    ''' </summary>
    Public Sub majbase_majFR123_RNO()
        majbase_majprestation("RNO", False, "Renouvellement d’Optique", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("RNO", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, 0, 6, 0, 51)
        majbase_majprestadiv("RNO", False, "O", "O", "N", "N", "N", 1, 1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majPrixActeListeSpecialites("RNO", False, "15,29", 0, 28, False, 9, 0, 0, "01/05/2015", "31/12/3999")
    End Sub
    ''' <summary>
    ''' No majprestation call here: only the div settings of AMP and POD and the IFA and IK entry
    ''' rules for specialty 27 are written.
    ''' </summary>
    Public Sub majbase_majFR223_AMP_POD()
        majbase_majprestadiv("AMP", False, "O", "O", "O",
                             "O", "O", 0, 20.5, "O", "O",
                             60, 60, 50, 80, False, True)
        ' POD passes 1 and 1.19 where AMP passes 0 and 20.5, and "O","N" after that pair where AMP
        ' passes "O","O".
        majbase_majprestadiv("POD", False, "O", "O", "O",
                             "O", "O", 1, 1.19, "O", "N", 60,
                             60, 50, 80, False, True)
        ' IFA is passed again, for specialty 27 and with Nothing as date; majbase_majFR160_FAD_FRD
        ' gives it specialty 26 and a date string.
        majbase_majsaisieactes("IFA", False, "IFA", "27", "IFA", 2.5, False, Nothing, True, False, False, "", "", "")
        majbase_majsaisieactes("IK", False, "IK", "27", "IK", 0.35, True, Nothing, True, False, False, "", "", "")
    End Sub

    ''' <summary>
    ''' The three dental codes share the category strings and the specialty list; they differ in
    ''' label and amount.
    ''' </summary>
    Public Sub majbase_majFR043_BDC_BR2_BR4()

        majbase_majprestation("BDC", False, "Examen bucco-dentaire", "", False, "A", "NGAP", "DENT",
                              "", False)

        majbase_majprestation("BR2", False, "Examen bucco-dentaire plus 1 ou 2 clichés radios", "", False,
                              "A",
                              "NGAP", "DENT", "", False)

        majbase_majprestation("BR4", False, "Examen bucco-dentaire plus 3 ou 4 clichés radios", "", False,
                              "A",
                              "NGAP", "DENT", "", False)

        ' Only BDC passes True after its amount of 30; BR2 (54) and BR4 (42) pass False.
        majbase_majSaisieActesListeSpecialites("BDC", False, "BDC", "18,19,36,45,53,54,69", "BDC", 30, True, "07/02/2020", False)

        majbase_majSaisieActesListeSpecialites("BR2", False, "BR2", "18,19,36,45,53,54,69", "BR2", 54, False, "07/02/2020", False)

        majbase_majSaisieActesListeSpecialites("BR4", False, "BR4", "18,19,36,45,53,54,69", "BR4", 42, False, "07/02/2020", False)

        ' Group 1 receives the three new codes plus FTN, FTR, IK, IKM and IKS.
        majbase_majT21X(1, "FTN", False)
        majbase_majT21X(1, "BDC", False)
        majbase_majT21X(1, "BR2", False)
        majbase_majT21X(1, "BR4", False)
        majbase_majT21X(1, "FTR", False)
        majbase_majT21X(1, "IK", False)
        majbase_majT21X(1, "IKM", False)
        majbase_majT21X(1, "IKS", False)

        ' Group 4 receives the three new codes plus ORT and TO.
        majbase_majT21X(4, "BDC", False)
        majbase_majT21X(4, "BR2", False)
        majbase_majT21X(4, "BR4", False)
        majbase_majT21X(4, "ORT", False)
        majbase_majT21X(4, "TO", False)

    End Sub

    ''' <summary>
    ''' Configures VAC and INJ, then the IF and IK rules for Liste_Sage_Femmes.
    ''' </summary>
    Public Sub maj214v7_217v5()

        'VAC
        majbase_majprestaqual("VAC", False, True, True, True, True, True, True, True, False, False,
                              False, True,
                              True, True, False, False, False, False, "", "", "", "")
        ' VAC and INJ use the same div arguments, with 100 for all four percentages.
        majbase_majprestadiv("VAC", False, "O", "O", "N", "N", "N", 1, 1, "O", "O", 100, 100, 100, 100, False, True)
        majbase_majprestaassListe("MEG", False, "VAC", 0)
        majbase_majprestaassListe("MEP", False, "VAC", 0)
        majbase_majprestaassListe("NFE", False, "VAC", 0)

        'gestion des différents tarifs des actes VAC suivant la spécialité et la date
        majbase_majPrixActeListeSpecialites("VAC", False, Liste_Sage_Femmes, 0, 25, False, 9, 35, 21, "15/03/2021", "31/12/3999")
        majbase_majPrixActeListeSpecialites("VAC", False, Liste_Dentistes, 0, 23, False, 9, 35, 19.06, "09/11/2021", "31/12/3999")

        ' The VAC entry rule covers the wide general specialty list with amount 25. The price rows
        ' above are limited to the two module lists.
        majbase_majSaisieActesListeSpecialites("VAC", False, "VAC", "1-18,20,22,23,31-35,37,38,41-49,69-85", "VAC", 25, False, "04/01/2021", False)

        'INJ
        majbase_majprestaqual("INJ", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("INJ", False, "O", "O", "N", "N", "N", 1, 1, "O", "O", 100, 100, 100, 100, False, True)
        majbase_majprestaassListe("MDD", False, "INJ", 0)
        majbase_majprestaassListe("MIE", False, "INJ", 0)
        majbase_majT21X(11, "INJ", False)

        ' One INJ entry rule per specialty value, each with True as second argument, amount 6.3
        ' and the same start date. Liste_Sage_Femmes is passed in the same slot as the single
        ' numbers.
        majbase_majsaisieactes("INJ", True, "INJ", "19", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", Liste_Sage_Femmes, "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", "24", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", "36", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", "50", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", "51", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", "53", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", "54", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")
        majbase_majsaisieactes("INJ", True, "INJ", "86", "INJ", 6.3, False, "04/01/2021", False, False, False, "", "", "")

        ' INJ prices are tiered: 6.3 for 24 and 86, 7.9 for Liste_Pharmaciens and 9.6 for 19, 21,
        ' 36, 53 and 54. For example, specialty 36 has an entry rule at 6.3 but a price row at
        ' 9.6.
        majbase_majPrixActeListeSpecialites("INJ", False, "24,86", 0, 6.3, False, 9, 35, 8.5, "04/01/2021", "31/12/3999")
        majbase_majPrixActeListeSpecialites("INJ", False, Liste_Pharmaciens, 0, 7.9, False, 9, 35, 19.06, "04/01/2021", "31/12/3999")
        majbase_majPrixActeListeSpecialites("INJ", False, "19,21,36,53,54", 0, 9.6, False, 9, 35, 19.06, "04/01/2021", "31/12/3999")

        'IF/IK Sages Femmes
        majbase_majsaisieactes("IF", False, "IF", Liste_Sage_Femmes, "IF", 4, False, Nothing, True, False, False, "", "", "")
        majbase_majsaisieactes("IK", False, "IK", Liste_Sage_Femmes, "IK", 0.45, False, Nothing, True, False, False, "", "", "")

    End Sub


    Public Sub maj235()
        'ajout TFS
        'modif fichier T157_PRESTATION
        majbase_majprestation("TFS", False, "Télésoins Sages-Femmes", "", False, "A", "NGAP", "TELEMED", "TELESOIN", False)
        majbase_majprestaqual("TFS", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "")

        ' The pair here is 0, 151.2, and the fourth flag is "N" while the fifth is "O".
        majbase_majprestadiv("TFS", False, "O", "O", "O",
                             "N", "O", 0, 151.2, "N", "N", 70, 70, 70, 85, False, True)

        ' Price amount 2.8 for Liste_Sage_Femmes, with 0 and 0 before the dates.
        majbase_majPrixActeListeSpecialites("TFS", False, Liste_Sage_Femmes, 0, 2.8, True, 9, 0, 0, "05/03/2022", "31/12/3999")
    End Sub
    ''' <summary>
    ''' BTC and STC go through identical calls except for the label and the price, 80 against 110.
    ''' </summary>
    Public Sub maj239()

        'modif fichier T157_PRESTATION
        majbase_majprestation("BTC", False, "Bilan Mission Retrouve Ton Cap", "", False, "A", "NGAP", "", "", False)
        majbase_majprestation("STC", False, "Suivi Mission Retrouve Ton Cap", "", False, "A", "NGAP", "", "", False)

        ' Both codes pass "3" and "13" in the second and fourth string slots.
        majbase_majprestaqual("BTC", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "3", "", "13")
        majbase_majprestaqual("STC", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "3", "", "13")

        majbase_majprestadiv("BTC", False, "O", "N", "N", "N", "N", 1, 1, "N", "N", 100, 100, 100, 100, False, True)
        majbase_majprestadiv("STC", False, "O", "N", "N", "N", "N", 1, 1, "N", "N", 100, 100, 100, 100, False, True)

        ' Both price rows use the same wide list, which includes the range 20-28, and 0 and 0
        ' before the dates.
        majbase_majPrixActeListeSpecialites("BTC", False, "1-18,20-28,31-35,37,38,40-49,69-86", 0, 80, True, 9, 0, 0, "01/09/2022", "31/12/3999")
        majbase_majPrixActeListeSpecialites("STC", False, "1-18,20-28,31-35,37,38,40-49,69-86", 0, 110, True, 9, 0, 0, "01/09/2022", "31/12/3999")

        ' Both codes are entered under groups 1 and 8 with False.
        majbase_majT21X(1, "BTC", False)
        majbase_majT21X(1, "STC", False)
        majbase_majT21X(8, "BTC", False)
        majbase_majT21X(8, "STC", False)

    End Sub
    ''' <summary>
    ''' Adds only a TE2 price row for Liste_Sage_Femmes and a group 1 entry, with no majprestation
    ''' call.
    ''' </summary>
    Public Sub maj243()
        'ajout tarif sage femme TE2 prévention MPA
        majbase_majPrixActeListeSpecialites("TE2", False, Liste_Sage_Femmes, 0, 20, True, 9, 35, 19.06, "01/02/2019", "31/12/3999")

        majbase_majT21X(1, "TE2", False)
    End Sub

    Public Sub maj231()
        majbase_majprestation("FTD", False, "Forfait Troubles neuro-Développement", "", False, "A", "NGAP", "", "", False)
        majbase_majprestaqual("FTD", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "13")
        ' The percentages are 60, 80, 80, 80 here, instead of the 60, 60, 60, 80 used by FAD and
        ' TMO.
        majbase_majprestadiv("FTD", False, "O", "O", "O", "O", "N", 1, 1, "N", "N", 60, 80, 80, 80, False, True)
        ' Priced at 50 for specialty 28 only, the same specialty as TMO.
        majbase_majPrixActeListeSpecialites("FTD", False, "28", 0, 50, False, 9, 0, 0, "06/04/2022", "31/12/3999")
    End Sub

    Public Sub maj215()
        'CBX Bucco dentaire complexe
        majbase_majprestation("CBX", False, "Consultation Bucco-Dentaire complexe", "", False, "A", "NGAP", "RESPS", "CCX", False)
        majbase_majPrixActeListeSpecialites("CBX", False, "18,19,36,45,53,54,69", 0, 46, True, 9, 35, 19.06, "08/08/2020", "31/12/3999")
        ' CBX passes False as seventh flag; every other majprestaqual call in this module passes
        ' True there.
        majbase_majprestaqual("CBX", False, True, True, True, True, True, True, False, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' The last argument is False, as for JC and JCS.
        majbase_majprestadiv("CBX", False, "O", "O", "O",
                             "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, False)

        ' This Sub is the only one here that calls majCompatibilitePrestation and majT153.
        majbase_majCompatibilitePrestation("CBX", 1, 1, 2, 2, 2, 2, 2)
        majbase_majT153("CBX", False, True, False, "", "")

        'FMV Forfait de Mobilisation Vaccinale

        majbase_majPrixActeListeSpecialites("FMV", False, "0", 0, 96.53, False, 9, 0, 0, "01/04/2022", "31/12/3999")

    End Sub
End Module
End Namespace
