' Loads dental-surgeon billing codes and a prevention-appointment code into the reference data by
' calling the majbase_ helpers with literal arguments; nothing is read or computed here. Each NGAP
' consultation or visit code goes through four calls in a fixed sequence: majbase_majprestation
' with its label and nomenclature, majbase_majPrixActeListeSpecialites with a price for a list of
' specialties, majbase_majprestaqual with a row of flags, and majbase_majprestadiv with further
' options. The CCAM forfait codes get only the first and last of these calls, and a long run of
' later codes gets only majbase_majprestadiv. Association calls then attach modifier codes to
' comma-separated lists of base codes. maj_FR263_264_265 and maj_FR260 pass disjoint sets of codes
' and share no state in this module.
Namespace ZenveLio
Partial Module majbaseref

    ' Mise à jour des données socles 2023 (FR264) et suivantes (FR265 et FR266) 
    ' Mise à jour major_Version FR263
    Public Sub maj_FR263_264_265()

        ' ACD opens the dental block; its four calls match those of CD below except for the label
        ' and a price of 53.54 instead of 23.0.
        majbase_majprestation("ACD", False, "Avis ponctuel de consultation Chirurgien-Dentiste", "", False, "A", "NGAP", "", "", False)

        ' Price row for every specialty in Liste_Dentistes, with the same 9 and two zero amounts
        ' used by all dental prices here; the upper date bound is open-ended, so the rate has no
        ' practical expiry.
        majbase_majPrixActeListeSpecialites("ACD", False, Liste_Dentistes, False, 53.54, False, 9, 0.0, 0.0, CDate("15/10/2023"), CDate("31/12/3999"))

        ' The flag row is identical for all seven dental NGAP codes (ACD, CD, CSD, CXD, IDD, VD,
        ' VSD), so a change to one usually means changing all of them together.
        majbase_majprestaqual("ACD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")

        ' The tenth argument is "N" for the consultation-type codes (ACD, CD, CSD, CXD, IDD) and
        ' "O" for the visit codes and the CCAM forfaits; the rest of this row is shared.
        majbase_majprestadiv("ACD", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 60, 60, 60, 75, True, True)

        ' CD - CONSULTATION CHIRURGIEN DENTISTE
        majbase_majprestation("CD", False, "Consultation Chirurgien-Dentiste", "", False, "A", "NGAP", "", "", False)

        ' CD at 23.0 is the base amount: CSD, VD and VSD reuse the same amount, and CXD is exactly
        ' twice it (2 × 23.0 = 46.0).
        majbase_majPrixActeListeSpecialites("CD", False, Liste_Dentistes, False, 23.0, False, 9, 0.0, 0.0, CDate("15/10/2023"), CDate("31/12/3999"))

        majbase_majprestaqual("CD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")


        majbase_majprestadiv("CD", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 60, 60, 60, 75, True, True)

        ' CSD - CONSULTATION CHIRURGIEN DENTISTE SPECIALISTE
        majbase_majprestation("CSD", False, "Consultation spécialiste Chirurgien-Dentiste", "", False, "A", "NGAP", "", "", False)

        ' The specialist consultation is priced identically to CD, so in these calls only the code
        ' and label tell them apart.
        majbase_majPrixActeListeSpecialites("CSD", False, Liste_Dentistes, False, 23.0, False, 9, 0.0, 0.0, CDate("15/10/2023"), CDate("31/12/3999"))

        majbase_majprestaqual("CSD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")

        majbase_majprestadiv("CSD", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 60, 60, 60, 75, True, True)

        ' CXD - CONSULTATION COMPLEXE CHIRURGIEN DENTISTE
        majbase_majprestation("CXD", False, "Consultation complexe Chirurgien-Dentiste", "", False, "A", "NGAP", "", "", False)

        ' Complex consultation at 46.0, double the CD amount, with the same specialties,
        ' coefficient and validity window.
        majbase_majPrixActeListeSpecialites("CXD", False, Liste_Dentistes, False, 46.0, False, 9, 0.0, 0.0, CDate("15/10/2023"), CDate("31/12/3999"))

        majbase_majprestaqual("CXD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")


        majbase_majprestadiv("CXD", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 60, 60, 60, 75, True, True)

        ' IDD - FORFAIT DEPLACEMENT CHIRURGIEN DENTISTE
        majbase_majprestation("IDD", False, "Indemnité forfaitaire de Déplacement Chirurgien-Dentiste", "", False, "A", "NGAP", "", "", False)

        ' IDD, the travel allowance at 2.74, goes through the same four calls. Unlike CD, CSD, VD
        ' and VSD, it is not in the MCD association list below, and neither are ACD and CXD.
        majbase_majPrixActeListeSpecialites("IDD", False, Liste_Dentistes, False, 2.74, False, 9, 0.0, 0.0, CDate("15/10/2023"), CDate("31/12/3999"))

        majbase_majprestaqual("IDD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")

        majbase_majprestadiv("IDD", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 60, 60, 60, 75, True, True)

        ' VD - VISITE CHIRURGIEN DENTISTE
        majbase_majprestation("VD", False, "Visite Chirurgien-Dentiste", "", False, "A", "NGAP", "", "", False)

        majbase_majPrixActeListeSpecialites("VD", False, Liste_Dentistes, False, 23.0, False, 9, 0.0, 0.0, CDate("15/10/2023"), CDate("31/12/3999"))

        majbase_majprestaqual("VD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")

        ' The visit codes are the first dental NGAP rows with "O" in the tenth position, where the
        ' consultation codes above pass "N".
        majbase_majprestadiv("VD", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        ' VSD - VISITE CHIRURGIEN DENTISTE SPECIALISTE
        majbase_majprestation("VSD", False, "Visite spécialiste Chirurgien-Dentiste", "", False, "A", "NGAP", "", "", False)

        majbase_majPrixActeListeSpecialites("VSD", False, Liste_Dentistes, False, 23.0, False, 9, 0.0, 0.0, CDate("15/10/2023"), CDate("31/12/3999"))

        majbase_majprestaqual("VSD", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")

        majbase_majprestadiv("VSD", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        ' MAJORATIONS CONSULTATION ET VISITE	
        majbase_majprestaassListe("MCD", False, "CD,CSD,VSD,VD", CStr(0))

        ' ACTES CCAM chirurgien DENTAIRE - FORFAITS TECHNIQUES
        majbase_majprestation("ADM", False, "Acte médical de Chirurgien-Dentiste", "", False, "A", "CCAM", "", "", False)

        ' ADM, AID and ASC each get a CCAM label and an options row, but this routine gives them
        ' no price row and no flag row.
        majbase_majprestadiv("ADM", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestation("AID", False, "Acte d’imagerie Dentaire", "", False, "A", "CCAM", "", "", False)

        majbase_majprestadiv("AID", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestation("ASC", False, "Acte de chirurgie Dentaire", "", False, "A", "CCAM", "", "", False)

        majbase_majprestadiv("ASC", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        ' Assiociations utiles
        majbase_majprestaassListe("FDA", False, "ADM,AID,ASC", CStr(0))

        ' FDA, FDC, FDR, FPC and MCD each receive the same list of the three CCAM forfait codes.
        ' The list is one comma-separated string without spaces, in the same form as the MCD list
        ' above.
        majbase_majprestaassListe("FDC", False, "ADM,AID,ASC", CStr(0))

        majbase_majprestaassListe("FDR", False, "ADM,AID,ASC", CStr(0))

        majbase_majprestaassListe("FPC", False, "ADM,AID,ASC", CStr(0))

        ' MCD is passed a second list here, after its consultation and visit list above. How the
        ' two lists combine is decided inside majbase_majprestaassListe.
        majbase_majprestaassListe("MCD", False, "ADM,AID,ASC", CStr(0))

        ' Champ ZARUSS
        majbase_majprestadiv("CBX", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 60, 60, 60, 75, True, True)

        ' Champ ZARUSS
        majbase_majprestadiv("MCD", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 60, 60, 60, 75, True, True)

        ' Champ ZARUSS ET hors rma07
        majbase_majprestadiv("ORT", False, "O", "O", "O", "N", "N", 1, 200, "N", "O", 60, 60, 60, 75, True, True)

        ' Champ ZARUSS ET hors rma07
        majbase_majprestadiv("TO", False, "O", "O", "O", "N", "O", 0, 200, "N", "O", 60, 60, 60, 75, True, True)

        ' Champ ZARUSS ET hors rma07
        majbase_majprestadiv("Z", False, "O", "O", "O", "N", "O", 1, 35, "N", "O", 60, 60, 60, 75, True, True)

        ' From here to the end of the routine, each code gets only an options row, and the row is
        ' the same for all of them, with "O" in the tenth position. The ORT, TO and Z rows above
        ' differ from it: TO and Z pass "O" as the fifth argument, and their two counts are 1/200,
        ' 0/200 and 1/35.
        majbase_majprestadiv("AXI", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("BR1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("CM0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("CT0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("CT1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("CZ0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("CZ1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("END", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("IC0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("IC1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("ICO", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("IMP", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("IN1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("INO", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PA0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PA1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PAM", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PAR", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PDT", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PF0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PF1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PFC", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PFM", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("PT0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("RA0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("RE1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("RF0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("RPN", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("RS0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("SDE", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("SU0", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        majbase_majprestadiv("SU1", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

        ' Last options row of the block; another code of this kind would follow the same
        ' single-call pattern.
        majbase_majprestadiv("TDS", False, "O", "O", "O", "N", "N", 1, 1, "O", "O", 60, 60, 60, 75, True, True)

    End Sub

    ' Mise à jour de la base de Référence RDV DE PREVENTION PRESCRIPTEURS
    ' Mise à jour major_Version FR260
    Public Sub maj_FR260()

        ' RDV follows the same four-call sequence as the dental codes, but with its own price,
        ' flag and options values.
        majbase_majprestation("RDV", False, "Rendez-Vous de Prévention Prescripteurs", "", False, "A", "NGAP", "", "", False)

        ' Specialties are given as a literal range string instead of Liste_Dentistes. The single
        ' amount of 30.0 applies to every specialty in that string, with the same coefficient and
        ' zero amounts as the dental rows.
        majbase_majPrixActeListeSpecialites("RDV", False, "1-18,20-23,31-38,41-49,69-85", False, 30.0, False, 9, 0.0, 0.0, CDate("01/10/2023"), CDate("31/12/3999"))

        ' Unlike the dental rows, two of the four trailing strings are filled, "45" and "51"; the
        ' boolean flags match the dental pattern exactly.
        majbase_majprestaqual("RDV", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "45", "", "51")

        ' This options row differs from the dental one: the second and third arguments are "N",
        ' the eleventh is "N", all four counts are 100 instead of 60, 60, 60, 75, and both final
        ' booleans are False.
        majbase_majprestadiv("RDV", False, "O", "N", "N", "N", "N", 1, 1, "O", "N", 100, 100, 100, 100, False, False)

        ' RECEPTEUR DEPART 45
        majbase_majprestaassListe("MD", False, "RDV", CStr(0))

    End Sub

End Module
End Namespace
