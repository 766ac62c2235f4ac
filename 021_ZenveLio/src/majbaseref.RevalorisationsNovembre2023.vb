' Applies one fixed batch of tariff changes to the act reference data by calling shared majbase_
' helpers in a set order, with no branching or loop of its own. Most act codes get a block of four
' price rows: one passing 0 and one each passing 96, 97 and 98. Within a block the specialty list,
' start date and far-future end date are the same, so the rows differ only in that number and the
' amount. The amounts are totals, not increments: for G, 26.5 plus the 4.9 supplement named in the
' comment gives the 31.4 sent. VSP, TCS and MOP are first declared through majbase_majprestation,
' then get price, qualifier, miscellaneous and pairing calls in that order. Module-level lists
' such as Liste_Psys stand where other calls pass a literal specialty string.
Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Each statement is an independent call with literal arguments. The only ordering that matters
    ''' is inside a block: an act is declared before its prices, nettoyerPrixprestation runs before
    ''' the APC writes, and a narrower specialty list is written after a broader one for the same
    ''' act.
    ''' </summary>
    Public Sub Revalorisations1erNovembre2023()
        ' Mise à jour base spécialiste selon circulaire DGOS/DSS/CNAM/2023/122 du 16 juin 2023

        ' PCG
        '  COB : 26,5 €
        majbase_majPrixActeListeSpecialites("G", False, "1-85", 0, 26.5, False, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' The rows passing 0 for G, GS, VG and VGS cover specialties 1 to 85. The rows passing 96,
        ' 97 and 98 further down cover only specialty 1. Other specialties in 2 to 85 therefore
        ' get only the 26.5 row here.
        majbase_majPrixActeListeSpecialites("GS", False, "1-85", 0, 26.5, False, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VG", False, "1-85", 0, 26.5, False, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VGS", False, "1-85", 0, 26.5, False, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' Rajout 4,9 € → 31,4 € en secteur 2
        majbase_majPrixActeListeSpecialites("G", False, "1", 96, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' Each of the four codes is written three times with the same 31.4 total, once each for
        ' 96, 97 and 98. Adding a new code to this group means adding all three rows plus the row
        ' passing 0 above.
        majbase_majPrixActeListeSpecialites("GS", False, "1", 96, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VG", False, "1", 96, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VGS", False, "1", 96, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("G", False, "1", 97, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("GS", False, "1", 97, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VG", False, "1", 97, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VGS", False, "1", 97, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("G", False, "1", 98, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("GS", False, "1", 98, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VG", False, "1", 98, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VGS", False, "1", 98, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' MPC :
        majbase_majPrixActeListeSpecialites("MPC", False, "1-16,18-21,24-32,34-99", 0, 3.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout 3,8 €
        majbase_majPrixActeListeSpecialites("MPC", False, "1-16,18-21,24-32,34-99", 96, 3.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' The specialty string mixes single numbers and hyphenated ranges.
        ' "1-16,18-21,24-32,34-99" leaves out 17, 22, 23 and 33, so those specialties get no
        ' general MPC row from these four calls.
        majbase_majPrixActeListeSpecialites("MPC", False, "1-16,18-21,24-32,34-99", 97, 3.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MPC", False, "1-16,18-21,24-32,34-99", 98, 3.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' Majoration dit régulée appliqué aux psychiatres : 4,2 €
        majbase_majPrixActeListeSpecialites("MPC", False, Liste_Psys, 0, 4.2, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' The psychiatrist rows come after the general MPC rows and carry 0.3 more in every case:
        ' 4.2 against 3.5 for the row passing 0, and 4.5 against 3.8 for 96 to 98. Whatever the
        ' helper does when a code in Liste_Psys also falls in the broad range, these calls are the
        ' last MPC writes in the routine.
        majbase_majPrixActeListeSpecialites("MPC", False, Liste_Psys, 96, 4.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MPC", False, Liste_Psys, 97, 4.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MPC", False, Liste_Psys, 98, 4.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB :
        majbase_majPrixActeListeSpecialites("COB", False, Liste_Generalistes, 0, 26.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB avec DMP :
        majbase_majPrixActeListeSpecialites("COD", False, "1,12,22,23", 0, 31.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB :
        majbase_majPrixActeListeSpecialites("COB", False, Liste_Generalistes, 96, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB avec DMP P
        majbase_majPrixActeListeSpecialites("COD", False, "1,12,22,23", 96, 36.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB avec DMP INSC
        majbase_majPrixActeListeSpecialites("COB", False, Liste_Generalistes, 97, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB avec DMP INSC avec DMP
        majbase_majPrixActeListeSpecialites("COD", False, "1,12,22,23", 97, 36.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB avec DMP Abs
        majbase_majPrixActeListeSpecialites("COB", False, Liste_Generalistes, 98, 31.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COB avec DMP Abs avec DMP
        majbase_majPrixActeListeSpecialites("COD", False, "1,12,22,23", 98, 36.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))


        ' PC2 :
        Call nettoyerPrixprestation("APC", CDate("01/11/2023"))
        ' nettoyerPrixprestation gets APC and the same start date as the new rows, and it runs
        ' before them, so nothing it removes can be one of the rows written below. APV shares the
        ' specialty list and amounts but gets no such call first.
        majbase_majPrixActeListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 56.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 56.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout 11,3 € → 67,8 €
        majbase_majPrixActeListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 96, 67.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' 56.5 plus the 11.3 supplement gives the 67.8 passed here. APC and APV stay paired row by
        ' row, so a change to one amount or list should be mirrored on the other.
        majbase_majPrixActeListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 96, 67.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 97, 67.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 97, 67.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APC", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 98, 67.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APV", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 98, 67.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))

        ' COE : 47,5 €
        majbase_majPrixActeListeSpecialites("COE", False, "1,12,22,23", 0, 47.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout = 9,5 € → 57 €
        majbase_majPrixActeListeSpecialites("COE", False, "1,12,22,23", 96, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COE, CCP, ASE, CDE, CSO, CSE, CSM and CBX all use the same pair of amounts: 47.5 for the
        ' row passing 0 and 57 for 96 to 98, i.e. 47.5 plus the 9.5 supplement. Only the specialty
        ' lists differ between these blocks.
        majbase_majPrixActeListeSpecialites("COE", False, "1,12,22,23", 97, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("COE", False, "1,12,22,23", 98, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))

        ' CCP :
        majbase_majPrixActeListeSpecialites("CCP", False, "1,7,12,22,23,70,79", 0, 47.5, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' CCP passes 0 and 0 in the two positions where most blocks pass 35 and 19.06. The same
        ' holds for CSO, CSM, VSP, TCS, MCY and MOP, so a copy-paste from one family to another
        ' must keep those two values as they are.
        majbase_majPrixActeListeSpecialites("CCP", False, "1,7,12,22,23,70,79", 96, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CCP", False, "1,7,12,22,23,70,79", 97, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CCP", False, "1,7,12,22,23,70,79", 98, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))

        ' ASE
        majbase_majPrixActeListeSpecialites("ASE", False, "1,12,22,23", 0, 47.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("ASE", False, "1,12,22,23", 96, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("ASE", False, "1,12,22,23", 97, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("ASE", False, "1,12,22,23", 98, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))

        ' CDE :
        majbase_majPrixActeListeSpecialites("CDE", False, "5", 0, 47.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CDE", False, "5", 96, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CDE", False, "5", 97, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CDE", False, "5", 98, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' CSO
        majbase_majPrixActeListeSpecialites("CSO", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 47.5, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' The CSO list "1-18,20,22,23,31-35,37,38,41-49,69-80" takes in 17, 19 and 33. These codes
        ' are left out of the otherwise similar APC list, so the two lists cannot be shared.
        majbase_majPrixActeListeSpecialites("CSO", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 96, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CSO", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 97, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CSO", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 98, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))

        ' CSE
        majbase_majPrixActeListeSpecialites("CSE", False, "1,12,17,22,23,33,75", 0, 47.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CSE", False, "1,12,17,22,23,33,75", 96, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CSE", False, "1,12,17,22,23,33,75", 97, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CSE", False, "1,12,17,22,23,33,75", 98, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))

        ' VSP
        majbase_majprestation("VSP", False, "Visite Soins Palliatifs", "", False, "A", "NGAP", "", "", False)
        ' 60 € en secteur 1
        majbase_majPrixActeListeSpecialites("VSP", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 60, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' paramétrage des réductions et majorations selon nouvelle nomenclature
        majbase_majprestaqual("VSP", False, True, True, True, True, True, True, True, True,
                             False, False, True, True, True, False, False, False, False,
                             "", "", "", "")
        ' PEC Ent No : permet d'interdire la signature par les médecins remplaçants, avant c'était pas le cas
        majbase_majprestadiv("VSP", False, "O", "O", "O", "N", "N", 1, 1, "O", "N", 70, 70, 70, 85, True, True)
        ' rajout 12 € → 72 € en secteur 2
        majbase_majPrixActeListeSpecialites("VSP", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 96, 72, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' The VSP rows passing 96 to 98 carry 72, that is 60 plus 12. They run after the qualifier
        ' and miscellaneous calls for VSP, so the act already exists with its full setup when
        ' these rows are added. The specialty range here runs to 85, one of the few lists that
        ' does.
        majbase_majPrixActeListeSpecialites("VSP", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 97, 72, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("VSP", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 98, 72, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' The pairing helper takes one code first and a comma-separated list third. Here MD comes
        ' first with VSP alone as the list, and 0 as the last argument, the same value every
        ' pairing call here uses.
        majbase_majprestaassListe("MD", False, "VSP", 0)

        ' TELECONS
        majbase_majprestation("TCS", False, "Téléconsultation Spécialistes", "", False, "A", "NGAP", "TELEMED", "TELECONS", False)
        ' a 30 € en secteur 1
        ' ATTENTION !!! Téléconsultation pour IVG hors cadre forfaitaire 107 € !!!
        majbase_majPrixActeListeSpecialites("TCS", False, "2-18,20,31-35,37,38,41-49,69-85", 0, 30, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))

        ' The broad TCS list above gets only a row passing 0 and no 96 to 98 rows. The
        ' psychiatrist list gets both. 60.24 is exactly 50.2 times 1.2, the same ratio as 64 to
        ' 76.8 for APY and AVY.
        majbase_majPrixActeListeSpecialites("TCS", False, Liste_Psys, 0, 50.2, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' psychiatre secteur 2 = 60,24 €
        majbase_majPrixActeListeSpecialites("TCS", False, Liste_Psys, 96, 60.24, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("TCS", False, Liste_Psys, 97, 60.24, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("TCS", False, Liste_Psys, 98, 60.24, False, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))

        ' rajout de 6,4€ (CSOChir) → 32€ en secteur 1
        majbase_majPrixActeListeSpecialites("TCS", False, "7,70,77,79", 0, 32, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout de 7,6€ (CSOChir) → 38€ en secteur 2
        majbase_majPrixActeListeSpecialites("TCS", False, "7,70,77,79", 96, 38, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' Specialties 7, 70, 77 and 79 already fall inside the broad TCS ranges 2-18 and 69-85.
        ' These narrower calls come after the broad row passing 0, writing 32 and then 38 for the
        ' same specialties.
        majbase_majPrixActeListeSpecialites("TCS", False, "7,70,77,79", 97, 38, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("TCS", False, "7,70,77,79", 98, 38, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' paramétrage des réductions et majorations selon nouvelle nomenclature
        majbase_majprestaqual("TCS", False, True, True, True, True, True, True, True, True,
                             False, False, True, True, True, False, False, False, False,
                             "", "", "", "")
        ' PEC Ent No : permet d'interdire la signature par les médecins remplaçants, avant c'était pas le cas
        majbase_majprestadiv("TCS", False, "O", "O", "O", "N", "N", 1, 1, "N", "O", 70, 70, 70, 85, True, True)
        ' Eleven separate pairing calls each put one code first and TCS alone third. MOP at the
        ' end does the reverse, with one code first and many codes in the list.
        majbase_majprestaassListe("MCE", False, "TCS", 0)
        majbase_majprestaassListe("MEP", False, "TCS", 0)
        majbase_majprestaassListe("MIC", False, "TCS", 0)
        majbase_majprestaassListe("MM", False, "TCS", 0)
        majbase_majprestaassListe("MP", False, "TCS", 0)
        majbase_majprestaassListe("MRT", False, "TCS", 0)
        majbase_majprestaassListe("MSH", False, "TCS", 0)
        majbase_majprestaassListe("MTS", False, "TCS", 0)
        majbase_majprestaassListe("NFE", False, "TCS", 0)
        majbase_majprestaassListe("NFP", False, "TCS", 0)
        majbase_majprestaassListe("MCU", False, "TCS", 0)

        ' actes chirs AVY APY
        majbase_majPrixActeListeSpecialites("APY", False, "17,32,33,75", 0, 64, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' 76.8 is 64 times 1.2. APY and AVY are written as identical blocks over the same four
        ' specialties.
        majbase_majPrixActeListeSpecialites("APY", False, "17,32,33,75", 96, 76.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APY", False, "17,32,33,75", 97, 76.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APY", False, "17,32,33,75", 98, 76.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("AVY", False, "17,32,33,75", 0, 64, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("AVY", False, "17,32,33,75", 96, 76.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("AVY", False, "17,32,33,75", 97, 76.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("AVY", False, "17,32,33,75", 98, 76.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))

        ' Allergologues
        majbase_majPrixActeListeSpecialites("MCY", False, "17,33,75", 96, 102, False, 9, 0, 0, CDate("18/08/2023"), CDate("31/12/3999"))
        ' MCY gets only the rows passing 96 to 98, with no row passing 0. Its start date is
        ' earlier than the one used by every other price call in this routine.
        majbase_majPrixActeListeSpecialites("MCY", False, "17,33,75", 97, 102, False, 9, 0, 0, CDate("18/08/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MCY", False, "17,33,75", 98, 102, False, 9, 0, 0, CDate("18/08/2023"), CDate("31/12/3999"))

        ' Radiologues
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 0, 5.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' MGM, MCC, NFE and NFP, like MPC above, keep a fixed gap of 0.3 between the row passing 0
        ' and the rows passing 96 to 98. For example, 5.5 becomes 5.8 and 4.77 becomes 5.07.
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 96, 5.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 97, 5.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MGM", False, "70,79", 98, 5.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' MCC chirs
        majbase_majPrixActeListeSpecialites("MCC", False, "3", 0, 4.77, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MCC", False, "3", 96, 5.07, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MCC", False, "3", 97, 5.07, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MCC", False, "3", 98, 5.07, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' NFE :
        majbase_majPrixActeListeSpecialites("NFE", False, "12", 0, 6.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' NFE and NFP are limited to specialty 12. Both are also among the codes paired with TCS
        ' above.
        majbase_majPrixActeListeSpecialites("NFE", False, "12", 96, 6.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("NFE", False, "12", 97, 6.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("NFE", False, "12", 98, 6.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' NFP
        majbase_majPrixActeListeSpecialites("NFP", False, "12", 0, 11.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("NFP", False, "12", 96, 11.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("NFP", False, "12", 97, 11.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("NFP", False, "12", 98, 11.8, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))

        'COG : 29,5 €
        majbase_majPrixActeListeSpecialites("COG", False, "1,12,22,23", 0, 29.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout 4,9 €
        majbase_majPrixActeListeSpecialites("COG", False, "1,12,22,23", 96, 34.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' 29.5 plus the 4.9 supplement gives 34.4. COK below follows the same 4.9 step from 33.5
        ' to 38.4, while COH uses 5.7, from 38.5 to 44.2.
        majbase_majPrixActeListeSpecialites("COG", False, "1,12,22,23", 97, 34.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("COG", False, "1,12,22,23", 98, 34.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        'COK : 33,5 €
        majbase_majPrixActeListeSpecialites("COK", False, "12", 0, 33.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout 4,9 €
        majbase_majPrixActeListeSpecialites("COK", False, "12", 96, 38.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COK, COH, COM and CSM are all restricted to specialty 12 alone. COM, written just after
        ' COH, gets only the row passing 0.
        majbase_majPrixActeListeSpecialites("COK", False, "12", 97, 38.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("COK", False, "12", 98, 38.4, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COH
        majbase_majPrixActeListeSpecialites("COH", False, "12", 0, 38.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout 5,7 €
        majbase_majPrixActeListeSpecialites("COH", False, "12", 96, 44.2, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' 38.5 plus 5.7 gives 44.2. These three rows are the only ones in the COH block besides
        ' the row passing 0.
        majbase_majPrixActeListeSpecialites("COH", False, "12", 97, 44.2, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("COH", False, "12", 98, 44.2, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' COM : 36,6 €
        majbase_majPrixActeListeSpecialites("COM", False, "12", 0, 36.6, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' CSM : 47,5 €
        majbase_majPrixActeListeSpecialites("CSM", False, "12", 0, 47.5, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' rajout 9,5 €
        majbase_majPrixActeListeSpecialites("CSM", False, "12", 96, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' CSM passes 0 and 0 in the same two positions as CCP and CSO. This is unlike COE, ASE and
        ' CDE, which share its 47.5 and 57 amounts.
        majbase_majPrixActeListeSpecialites("CSM", False, "12", 97, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CSM", False, "12", 98, 57, True, 9, 0, 0, CDate("01/11/2023"), CDate("31/12/3999"))
        ' dentistes
        majbase_majPrixActeListeSpecialites("CBX", False, Liste_Dentistes, 0, 47.5, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        ' The dentist rows use Liste_Dentistes in the list position. They follow the same 47.5 and
        ' 57 amounts as the COE family.
        majbase_majPrixActeListeSpecialites("CBX", False, Liste_Dentistes, 96, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CBX", False, Liste_Dentistes, 97, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("CBX", False, Liste_Dentistes, 98, 57, True, 9, 35, 19.06, CDate("01/11/2023"), CDate("31/12/3999"))

        'MOP pas de PEC ENT, 5€ depuis 01/01/2024
        majbase_majprestation("MOP", False, "Majoration personnes âgées", "", False, "S", "NGAP", "", "", False)
        ' MOP gets a single row passing 0, with no 96 to 98 rows. It also has a later start date
        ' than the November rows, matching the comment above. The full 1-18 to 69-85 list is the
        ' same as VSP's.
        majbase_majPrixActeListeSpecialites("MOP", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 5, False, 9, 0, 0, CDate("01/01/2024"), CDate("31/12/3999"))
        ' paramétrage des réductions et majorations selon nouvelle nomenclature
        majbase_majprestaqual("MOP", False, True, True, True, True, True, True, True, True,
                             False, False, True, True, True, False, False, False, False,
                             "", "80", "", "")
        ' PEC Ent No : permet d'interdire la signature par les médecins remplaçants, avant c'était pas le cas
        majbase_majprestadiv("MOP", False, "O", "N", "O", "N", "N", 1, 1, "N", "N", 70, 70, 70, 85, True, True)
        ' Here MOP is the first argument and the list holds 28 act codes, among them G, GS, VG,
        ' VGS, CSE, CSO and APC, which are priced above. Renaming any of those codes would require
        ' updating this string as well.
        majbase_majprestaassListe("MOP", False, "APC,APU,APV,APY,ASE,AVY,C,CDE,CGP,CNP,CS,CSC,CSE,CSM,CSO,CTE,EPH,G,GS,MPH,PCV,TC,TCG,V,VS,VG,VGS,VNP", 0)
        ' This is the only majbase_ call in the routine that does not pass False as its second
        ' argument. It takes MOP followed by seven integer flags and runs after MOP's price,
        ' qualifier, miscellaneous and pairing calls.
        majbase_majCompatibilitePrestation("MOP", 1, 1, 0, 0, 0, 1, 1)
        ' consultation sage femme MPA
        Call supprimerPrestationSaisieActes("MPA")


    End Sub


End Module
End Namespace
