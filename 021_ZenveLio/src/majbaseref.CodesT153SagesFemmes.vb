' Loads fixed reference data through a set of public procedures that consist only of literal
' arguments passed to the majbase_ helpers. The data covers one batch of T153 codes, then groups
' of billing codes with their labels, per-specialty prices, flag sets, option strings and links to
' other codes. Apart from the shared Liste_Sage_Femmes value, nothing here is read or kept; every
' value is written out in the call. Each code that gets a label follows the same call order:
' majprestation, majPrixActeListeSpecialites, majprestaqual, majprestadiv, then any
' majprestaassListe links. Some procedures add only a price row or an option row for a code that
' gets no label in that procedure.
Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Registers a batch of T153 codes with one call per code. Every call passes the same trailing
    ''' arguments, True, False, True and two empty strings, so only the code string varies. The
    ''' codes are in ascending order, which makes a duplicate or a gap easy to spot; keep that order
    ''' when inserting a code.
    ''' </summary>
    Public Sub maj078v9()
        majbase_majT153("AZQX005", True, False, True, "", "")
        majbase_majT153("BHQX005", True, False, True, "", "")
        majbase_majT153("BKQX004", True, False, True, "", "")
        majbase_majT153("BZQX004", True, False, True, "", "")
        majbase_majT153("DZQX005", True, False, True, "", "")
        majbase_majT153("ENQX011", True, False, True, "", "")
        majbase_majT153("FAQX004", True, False, True, "", "")
        majbase_majT153("FBQX004", True, False, True, "", "")
        majbase_majT153("FCQX004", True, False, True, "", "")
        majbase_majT153("FCQX005", True, False, True, "", "")
        majbase_majT153("FCQX006", True, False, True, "", "")
        majbase_majT153("FCQX007", True, False, True, "", "")
        majbase_majT153("FCQX008", True, False, True, "", "")
        majbase_majT153("FCQX010", True, False, True, "", "")
        majbase_majT153("FCQX011", True, False, True, "", "")
        majbase_majT153("FCQX012", True, False, True, "", "")
        majbase_majT153("FCQX028", True, False, True, "", "")
        majbase_majT153("FDQX007", True, False, True, "", "")
        majbase_majT153("FFQX005", True, False, True, "", "")
        majbase_majT153("GCQX004", True, False, True, "", "")
        majbase_majT153("GCQX005", True, False, True, "", "")
        majbase_majT153("GDQX004", True, False, True, "", "")
        majbase_majT153("GDQX005", True, False, True, "", "")
        majbase_majT153("GDQX008", True, False, True, "", "")
        majbase_majT153("GEQX001", True, False, True, "", "")
        majbase_majT153("GEQX002", True, False, True, "", "")
        majbase_majT153("GFQX004", True, False, True, "", "")
        majbase_majT153("GFQX005", True, False, True, "", "")
        majbase_majT153("GFQX006", True, False, True, "", "")
        majbase_majT153("GFQX007", True, False, True, "", "")
        majbase_majT153("GFQX008", True, False, True, "", "")
        majbase_majT153("GFQX009", True, False, True, "", "")
        majbase_majT153("GFQX010", True, False, True, "", "")
        majbase_majT153("GFQX020", True, False, True, "", "")
        majbase_majT153("GGQX004", True, False, True, "", "")
        majbase_majT153("HAQX004", True, False, True, "", "")
        majbase_majT153("HAQX005", True, False, True, "", "")
        majbase_majT153("HAQX017", True, False, True, "", "")
        majbase_majT153("HCQX004", True, False, True, "", "")
        majbase_majT153("HDQX007", True, False, True, "", "")
        majbase_majT153("HEQX004", True, False, True, "", "")
        majbase_majT153("HEQX005", True, False, True, "", "")
        majbase_majT153("HEQX008", True, False, True, "", "")
        majbase_majT153("HFQX004", True, False, True, "", "")
        majbase_majT153("HFQX005", True, False, True, "", "")
        majbase_majT153("HFQX008", True, False, True, "", "")
        majbase_majT153("HGQX003", True, False, True, "", "")
        majbase_majT153("HGQX005", True, False, True, "", "")
        majbase_majT153("HGQX008", True, False, True, "", "")
        majbase_majT153("HHQX004", True, False, True, "", "")
        majbase_majT153("HHQX005", True, False, True, "", "")
        majbase_majT153("HHQX006", True, False, True, "", "")
        majbase_majT153("HHQX007", True, False, True, "", "")
        majbase_majT153("HHQX008", True, False, True, "", "")
        majbase_majT153("HHQX010", True, False, True, "", "")
        majbase_majT153("HHQX011", True, False, True, "", "")
        majbase_majT153("HJQX004", True, False, True, "", "")
        majbase_majT153("HKQX005", True, False, True, "", "")
        majbase_majT153("HLQX004", True, False, True, "", "")
        majbase_majT153("HLQX005", True, False, True, "", "")
        majbase_majT153("HLQX008", True, False, True, "", "")
        majbase_majT153("HLQX013", True, False, True, "", "")
        majbase_majT153("HMQX004", True, False, True, "", "")
        majbase_majT153("HMQX005", True, False, True, "", "")
        majbase_majT153("HNQX004", True, False, True, "", "")
        majbase_majT153("HNQX006", True, False, True, "", "")
        majbase_majT153("HNQX007", True, False, True, "", "")
        majbase_majT153("HNQX008", True, False, True, "", "")
        majbase_majT153("HPQX005", True, False, True, "", "")
        majbase_majT153("JAQX004", True, False, True, "", "")
        majbase_majT153("JAQX005", True, False, True, "", "")
        majbase_majT153("JAQX006", True, False, True, "", "")
        majbase_majT153("JCQX004", True, False, True, "", "")
        majbase_majT153("JDQX002", True, False, True, "", "")
        majbase_majT153("JDQX004", True, False, True, "", "")
        majbase_majT153("JDQX005", True, False, True, "", "")
        majbase_majT153("JEQX005", True, False, True, "", "")
        majbase_majT153("JFQX004", True, False, True, "", "")
        majbase_majT153("JFQX005", True, False, True, "", "")
        majbase_majT153("JGQX001", True, False, True, "", "")
        majbase_majT153("JGQX004", True, False, True, "", "")
        majbase_majT153("JGQX005", True, False, True, "", "")
        majbase_majT153("JHQX004", True, False, True, "", "")
        majbase_majT153("JHQX005", True, False, True, "", "")
        majbase_majT153("JHQX007", True, False, True, "", "")
        majbase_majT153("JHQX008", True, False, True, "", "")
        majbase_majT153("JJQX004", True, False, True, "", "")
        majbase_majT153("JJQX005", True, False, True, "", "")
        majbase_majT153("JJQX008", True, False, True, "", "")
        majbase_majT153("JKQX001", True, False, True, "", "")
        majbase_majT153("JKQX004", True, False, True, "", "")
        majbase_majT153("JKQX005", True, False, True, "", "")
        majbase_majT153("JKQX006", True, False, True, "", "")
        majbase_majT153("JKQX007", True, False, True, "", "")
        majbase_majT153("JKQX008", True, False, True, "", "")
        majbase_majT153("JKQX015", True, False, True, "", "")
        majbase_majT153("JKQX020", True, False, True, "", "")
        majbase_majT153("JKQX027", True, False, True, "", "")
        majbase_majT153("JKQX147", True, False, True, "", "")
        majbase_majT153("JKQX261", True, False, True, "", "")
        majbase_majT153("JKQX347", True, False, True, "", "")
        majbase_majT153("JKQX426", True, False, True, "", "")
        majbase_majT153("JLQX004", True, False, True, "", "")
        majbase_majT153("JMQX004", True, False, True, "", "")
        majbase_majT153("JMQX005", True, False, True, "", "")
        majbase_majT153("JPQX007", True, False, True, "", "")
        majbase_majT153("JPQX019", True, False, True, "", "")
        majbase_majT153("JQQX002", True, False, True, "", "")
        majbase_majT153("JQQX003", True, False, True, "", "")
        majbase_majT153("JQQX004", True, False, True, "", "")
        majbase_majT153("JQQX005", True, False, True, "", "")
        majbase_majT153("JQQX109", True, False, True, "", "")
        majbase_majT153("KCQX004", True, False, True, "", "")
        majbase_majT153("KCQX005", True, False, True, "", "")
        majbase_majT153("KDQX005", True, False, True, "", "")
        majbase_majT153("KEQX004", True, False, True, "", "")
        majbase_majT153("PAQX004", True, False, True, "", "")
        majbase_majT153("PDQX005", True, False, True, "", "")
        majbase_majT153("PZQX004", True, False, True, "", "")
        majbase_majT153("PZQX005", True, False, True, "", "")
        majbase_majT153("PZQX008", True, False, True, "", "")
        majbase_majT153("QEQX004", True, False, True, "", "")
        majbase_majT153("QEQX005", True, False, True, "", "")
        majbase_majT153("QEQX006", True, False, True, "", "")
        majbase_majT153("QEQX007", True, False, True, "", "")
        majbase_majT153("QEQX008", True, False, True, "", "")
        majbase_majT153("QEQX010", True, False, True, "", "")
        majbase_majT153("QEQX016", True, False, True, "", "")
        majbase_majT153("QEQX037", True, False, True, "", "")
        majbase_majT153("QZQX004", True, False, True, "", "")
        majbase_majT153("QZQX005", True, False, True, "", "")
        majbase_majT153("QZQX014", True, False, True, "", "")
        majbase_majT153("QZQX021", True, False, True, "", "")
        majbase_majT153("QZQX032", True, False, True, "", "")
        majbase_majT153("ZZQX012", True, False, True, "", "")
        majbase_majT153("ZZQX016", True, False, True, "", "")
        majbase_majT153("ZZQX023", True, False, True, "", "")
        majbase_majT153("ZZQX027", True, False, True, "", "")
        majbase_majT153("ZZQX029", True, False, True, "", "")
        majbase_majT153("ZZQX034", True, False, True, "", "")
        majbase_majT153("ZZQX035", True, False, True, "", "")
        majbase_majT153("ZZQX045", True, False, True, "", "")
        majbase_majT153("ZZQX047", True, False, True, "", "")
        majbase_majT153("ZZQX054", True, False, True, "", "")
        majbase_majT153("ZZQX058", True, False, True, "", "")
        majbase_majT153("ZZQX065", True, False, True, "", "")
        majbase_majT153("ZZQX068", True, False, True, "", "")
        majbase_majT153("ZZQX069", True, False, True, "", "")
        majbase_majT153("ZZQX073", True, False, True, "", "")
        majbase_majT153("ZZQX077", True, False, True, "", "")
        majbase_majT153("ZZQX081", True, False, True, "", "")
        majbase_majT153("ZZQX086", True, False, True, "", "")
        majbase_majT153("ZZQX092", True, False, True, "", "")
        majbase_majT153("ZZQX098", True, False, True, "", "")
        majbase_majT153("ZZQX103", True, False, True, "", "")
        majbase_majT153("ZZQX104", True, False, True, "", "")
        majbase_majT153("ZZQX107", True, False, True, "", "")
        majbase_majT153("ZZQX110", True, False, True, "", "")
        majbase_majT153("ZZQX116", True, False, True, "", "")
        majbase_majT153("ZZQX117", True, False, True, "", "")
        majbase_majT153("ZZQX118", True, False, True, "", "")
        majbase_majT153("ZZQX119", True, False, True, "", "")
        majbase_majT153("ZZQX122", True, False, True, "", "")
        majbase_majT153("ZZQX123", True, False, True, "", "")
        majbase_majT153("ZZQX127", True, False, True, "", "")
        majbase_majT153("ZZQX128", True, False, True, "", "")
        majbase_majT153("ZZQX132", True, False, True, "", "")
        majbase_majT153("ZZQX133", True, False, True, "", "")
        majbase_majT153("ZZQX139", True, False, True, "", "")
        majbase_majT153("ZZQX141", True, False, True, "", "")
        majbase_majT153("ZZQX145", True, False, True, "", "")
        majbase_majT153("ZZQX146", True, False, True, "", "")
        majbase_majT153("ZZQX147", True, False, True, "", "")
        majbase_majT153("ZZQX149", True, False, True, "", "")
        majbase_majT153("ZZQX151", True, False, True, "", "")
        majbase_majT153("ZZQX153", True, False, True, "", "")
        majbase_majT153("ZZQX155", True, False, True, "", "")
        majbase_majT153("ZZQX158", True, False, True, "", "")
        majbase_majT153("ZZQX159", True, False, True, "", "")
        majbase_majT153("ZZQX162", True, False, True, "", "")
        majbase_majT153("ZZQX163", True, False, True, "", "")
        majbase_majT153("ZZQX170", True, False, True, "", "")
        majbase_majT153("ZZQX172", True, False, True, "", "")
        majbase_majT153("ZZQX174", True, False, True, "", "")
        majbase_majT153("ZZQX175", True, False, True, "", "")
        majbase_majT153("ZZQX177", True, False, True, "", "")
        majbase_majT153("ZZQX178", True, False, True, "", "")
        majbase_majT153("ZZQX180", True, False, True, "", "")
        majbase_majT153("ZZQX181", True, False, True, "", "")
        majbase_majT153("ZZQX188", True, False, True, "", "")
        majbase_majT153("ZZQX192", True, False, True, "", "")
        majbase_majT153("ZZQX197", True, False, True, "", "")
        majbase_majT153("ZZQX200", True, False, True, "", "")
        majbase_majT153("ZZQX217", True, False, True, "", "")
        majbase_majT153("ZZQX603", True, False, True, "", "")
        majbase_majT153("ZZQX628", True, False, True, "", "")
    End Sub

    ''' <summary>
    ''' Adds IFN with its full set of rows and gives IFS a price row with exactly the same arguments
    ''' as IFN's. It then defines TMI and links it to four existing codes.
    ''' </summary>
    Public Sub maj245_249()
        ' Modif  : 06/01/2023
        ' Version: 8.0

        ' IFN
        majbase_majprestation("IFN", False, "Indemnité Forfaitaire de déplacement Neurologique", "", False, "S", "NGAP", "", "", False)
        ' The third argument is the specialty list, here just "28". CDate parses these literals
        ' with the current culture, so they need a day-first date order. Under a month-first
        ' culture, the end-date literal, whose first field is 31, cannot convert, and CDate throws
        ' at run time.
        majbase_majPrixActeListeSpecialites("IFN", False, "28", 0, 4, True, 9, 35, 19.06, CDate("27/10/2022"), CDate("31/12/3999"))
        majbase_majprestaqual("IFN", False, True, True, True, True, True, True, False, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' IFN passes -1 and -1 as its integer pair, where the other codes in this file pass
        ' non-negative pairs such as 1, 1 or 0, 20. Its last two booleans are both False, as for
        ' TMI.
        majbase_majprestadiv("IFN", False, "O", "O", "O", "N", "N", -1, -1, "O", "N", 70, 70, 70, 85, False, False)

        ' IFS
        majbase_majPrixActeListeSpecialites("IFS", False, "28", 0, 4, True, 9, 35, 19.06, CDate("27/10/2022"), CDate("31/12/3999"))

        ' TMI
        majbase_majprestation("TMI", False, "Télésoins Infirmiers", "", False, "A", "NGAP", "TELEMED", "TELECONS", False)
        ' "24,86" is the specialty list, naming two specialties in the same comma form as
        ' "17,33,75" further down; it is not a decimal amount. The amount is the fifth argument,
        ' 3.15.
        majbase_majPrixActeListeSpecialites("TMI", False, "24,86", 0, 3.15, True, 9, 35, 19.06, CDate("23/09/2022"), CDate("31/12/3999"))
        majbase_majprestaqual("TMI", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("TMI", False, "O", "O", "O", "O", "O", 0, 20, "N", "O", 60, 60, 60, 85, False, False)
        ' Each link passes the existing code first and TMI third, so TMI is attached to four codes
        ' by four separate calls. CStr(0) passes the string "0" as the last argument.
        majbase_majprestaassListe("MAU", False, "TMI", CStr(0))
        majbase_majprestaassListe("MIE", False, "TMI", CStr(0))
        majbase_majprestaassListe("MIP", False, "TMI", CStr(0))
        majbase_majprestaassListe("MM", False, "TMI", CStr(0))
    End Sub

    ''' <summary>
    ''' Writes price rows only, for IK and MD; neither code gets a label, flag or option row in this
    ''' procedure.
    ''' </summary>
    Public Sub majIkMDDomTom()
        ' Date   : 23/06/2022

        ' Modification Note honoraire 01/08/2018 : 13-11 Indemnités kilométriques Art 7.4 Indemnisation ( (0.67) EURO / Ancien (30%) + Geographie
        ' Modification Note honoraire 01/08/2018 : 13-1 Prestation de DOM-TOM IK Art 7. Patient né outremer ( (0.67) EURO / Ancien (FFI+FFF net TTC))

        majbase_majPrixActeListeSpecialites("IK", False, "1", 96, 0.67, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("IK", False, "1", 97, 0.67, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("IK", False, "1", 98, 0.67, True, 9, 35, 19.06, CDate("01/08/2018"), CDate("31/12/3999"))

        ' Modification Note honoraire 22/04/2022 : 2 modification a partir du 01/04/2022 Ancien 0,60 et nouveau tarif 0,67
        ' Modification Note honoraire 22/04/2022 : 13-11-IK Indemnités kilométriques 13-11.1 Déplacements pour actes de télémédecine
        ' Modification Note honoraire 22/04/2022 : 13-14-MD Majoration DOM-TOM  assiette applicable est le tarif de base HT

        majbase_majPrixActeListeSpecialites("MD", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 10, True, 9, 0, 0, CDate("01/04/2022"), CDate("31/12/3999"))
    End Sub

    ''' <summary>
    ''' Sets options for SP and registers BGQP140 with the same arguments as the T153 batch. It then
    ''' defines IMT and links it under MD, MUT and SNP.
    ''' </summary>
    Public Sub maj244_116v4_254()
        ' MAJ : 04/04/2023
        ' VERSION v4

        '247 : Option autres structures, Orthoptiste,Psychologue,Diététicien 
        majbase_majprestadiv("SP", False, "O", "O", "N", "N", "O", 1, 14, "O", "O", 70, 70, 70, 85, False, True)

        ' Uses the same trailing arguments, True, False, True, "", "", as each row of maj078v9.
        majbase_majT153("BGQP140", True, False, True, "", "")

        '116 : Forfait Patient Traite
        'Parcours de soins, consultation incompatible
        'La T153 Specialite Base BGQP140 est gérée à la création du médecin
        majbase_majprestation("IMT", False, "Consultation Initiale Médecin Traitant pour patient avec ALD", "", False, "A", "NGAP", "", "", False)
        ' IMT passes False as the sixth argument, as do TVA, TVB, MCY and the sage-femme forfaits,
        ' while IFN, TMI, IK and MD pass True. The amount is 60.
        majbase_majPrixActeListeSpecialites("IMT", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 60, False, 9, 0, 0, CDate("15/05/2023"), CDate("31/12/3999"))
        ' The boolean flags are positional. IMT, TVA and TVB pass an identical sequence. MCY, FA,
        ' FMN, MS and SFR share another sequence that differs from it in one position only, where
        ' they have True instead of False. Copying a neighbour's row is the simplest way to add a
        ' similar code.
        majbase_majprestaqual("IMT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' Unlike IFN and TMI, IMT ends with True, True. Its integer pair is 1, 1, and its four
        ' percentages, 70, 70, 70, 85, match IFN's.
        majbase_majprestadiv("IMT", False, "O", "O", "O", "N", "N", 1, 1, "O", "N", 70, 70, 70, 85, True, True)

        ' 254 Assurance complémentaire SNP
        majbase_majprestaassListe("MD", False, "IMT", CStr(0))
        ' IMT is the third argument of each of these links, so it is attached to MD, MUT and SNP
        ' by three calls. SNP receives IMT here and a list of three codes in maj238v2_144v4.
        majbase_majprestaassListe("MUT", False, "IMT", CStr(0))
        majbase_majprestaassListe("SNP", False, "IMT", CStr(0))
    End Sub

    ''' <summary>
    ''' Defines TVA and TVB with identical label, flag and specialty layouts but different amounts
    ''' and option values. It then links comma-separated code lists to SNP and MCU, with SNP's link
    ''' passing True as its second argument.
    ''' </summary>
    Public Sub maj238v2_144v4()
        'MAJ  MAJ Version: 2  instruction 238v2, dispensation des services UTS, UTSw,UZY,UZM,UVC

        '144 : Indemnité de télésurveillance
        majbase_majprestation("TVA", False, "Télésurveillance niveau 1", "", False, "A", "NGAP", "", "", False)
        ' TVA is priced at 11 and TVB at 28, on the same specialty list and start date.
        majbase_majPrixActeListeSpecialites("TVA", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 11, False, 9, 0, 0, CDate("01/07/2023"), CDate("31/12/3999"))
        majbase_majprestaqual("TVA", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' The option rows of TVA and TVB differ only in the fifth letter, N against O, and the
        ' integer pair, 1, 1 against 1, 10. Both use 60, 60, 60, 80, where most codes in this file
        ' use 70, 70, 70, 85.
        majbase_majprestadiv("TVA", False, "O", "O", "O", "O", "N", 1, 1, "N", "N", 60, 60, 60, 80, True, True)

        majbase_majprestation("TVB", False, "Télésurveillance niveau 2", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("TVB", False, "1-18,20,22,23,31-35,37,38,41-49,69-85", 0, 28, False, 9, 0, 0, CDate("01/07/2023"), CDate("31/12/3999"))
        majbase_majprestaqual("TVB", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("TVB", False, "O", "O", "O", "O", "O", 1, 10, "N", "N", 60, 60, 60, 80, True, True)

        'Instruction 238V2 : Ajout Uniquement vers les services
        majbase_majprestaassListe("SNP", True, "FIS,PPS,SES", CStr(0))
        ' 369 : Assurance complémentaire MCU : 
        majbase_majprestaassListe("MCU", False, "FFC,FFV,FHV,IC,IG,IPE,IVE,JC,KMO", CStr(0))
    End Sub

    ''' <summary>
    ''' Defines MCY for specialties 17, 33 and 75 and links it under seven existing codes. It then
    ''' adds three more price rows for the same specialties, keyed 96, 97 and 98.
    ''' </summary>
    Public Sub maj255()
        ' version APCX24-435

        ' 326 : Consultation psychiatre suite orientation SAS ou MT
        majbase_majprestation("MCY", False, "Consultation psychiatre suite orientation SAS ou MT", "", False, "A", "NGAP", "", "", False)
        ' The base row passes 0 as the fourth argument with the amount 85. The three rows after
        ' the links repeat every other argument but raise the amount to 102, which is 85 × 1.2.
        majbase_majPrixActeListeSpecialites("MCY", False, "17,33,75", 0, 85, False, 9, 0, 0, CDate("18/08/2023"), CDate("31/12/3999"))
        majbase_majprestaqual("MCY", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MCY", False, "O", "O", "O", "O", "N", 1, 1, "N", "N", 70, 70, 70, 85, True, True)
        ' MCY is the third argument of each of the seven links, one call per existing code.
        majbase_majprestaassListe("MCS", False, "MCY", CStr(0))
        majbase_majprestaassListe("MIS", False, "MCY", CStr(0))
        majbase_majprestaassListe("MM", False, "MCY", CStr(0))
        majbase_majprestaassListe("MP", False, "MCY", CStr(0))
        majbase_majprestaassListe("MPC", False, "MCY", CStr(0))
        majbase_majprestaassListe("MSH", False, "MCY", CStr(0))
        majbase_majprestaassListe("MTS", False, "MCY", CStr(0))

        ' Majoration DOM-TOMS MCY
        majbase_majPrixActeListeSpecialites("MCY", False, "17,33,75", 96, 102, False, 9, 0, 0, CDate("18/08/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MCY", False, "17,33,75", 97, 102, False, 9, 0, 0, CDate("18/08/2023"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("MCY", False, "17,33,75", 98, 102, False, 9, 0, 0, CDate("18/08/2023"), CDate("31/12/3999"))
    End Sub

    ''' <summary>
    ''' Defines four sage-femme codes, FA, FMN, MS and SFR, each with its full set of rows and the
    ''' same start date, and links MS to SF.
    ''' </summary>
    Public Sub maj256_257_258_259()
        '86 : Forfait Astreinte
        majbase_majprestation("FA", False, "Forfait Astreinte sages-femmes", "", False, "A", "NGAP", "", "", False)
        ' The specialties come from the shared Liste_Sage_Femmes value instead of a literal, so
        ' all four codes follow any change to it. The amounts are 80, 150, 30 and 45 for FA, FMN,
        ' MS and SFR.
        majbase_majPrixActeListeSpecialites("FA", False, Liste_Sage_Femmes, 0, 80, False, 9, 0, 0, CDate("29/09/2023"), CDate("31/12/3999"))
        majbase_majprestaqual("FA", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' FA, MS and SFR pass the same option row: N, O, N, N, N with 1, 1. FMN differs only by
        ' having O as the fifth letter and 2 as the second integer.
        majbase_majprestadiv("FA", False, "N", "O", "N", "N", "N", 1, 1, "N", "N", 70, 70, 70, 85, True, True)

        '92 : Forfait Maison de naissance
        majbase_majprestation("FMN", False, "Forfait Maison de Naissance", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("FMN", False, Liste_Sage_Femmes, 0, 150, False, 9, 0, 0, CDate("29/09/2023"), CDate("31/12/3999"))
        majbase_majprestaqual("FMN", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("FMN", False, "N", "O", "N", "N", "O", 1, 2, "N", "N", 70, 70, 70, 85, True, True)

        '91 : Sur-cotation des visites à domicile des sages-femmes ALD et AT
        majbase_majprestation("MS", False, "Majoration visite sages-femmes", "", False, "S", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("MS", False, Liste_Sage_Femmes, 0, 30, False, 9, 0, 0, CDate("29/09/2023"), CDate("31/12/3999"))
        majbase_majprestaqual("MS", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MS", False, "N", "O", "N", "N", "N", 1, 1, "N", "N", 70, 70, 70, 85, True, True)
        ' Unlike the other links in this file, the code defined in the same procedure is the first
        ' argument, and the existing code SF is the third.
        majbase_majprestaassListe("MS", False, "SF", CStr(0))

        ' SFR is the only one of the four codes here with no link call.
        majbase_majprestation("SFR", False, "Forfait Sages-Femmes Référente", "", False, "A", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("SFR", False, Liste_Sage_Femmes, 0, 45, False, 9, 0, 0, CDate("29/09/2023"), CDate("31/12/3999"))
        majbase_majprestaqual("SFR", False, True, True, True, True, True, True, True, True, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("SFR", False, "N", "O", "N", "N", "N", 1, 1, "N", "N", 70, 70, 70, 85, True, True)
    End Sub

End Module
End Namespace
