' Applies two fixed batches of tariff data. Each public Sub calls the module's majbase_ helper
' routines with hard-coded act codes, labels, flag sets, specialty numbers, amounts and validity
' dates. For each act code the calls run in one order: majbase_majprestation with the code and its
' label, then the qualification flags (majprestaqual), then the settings block (majprestadiv),
' then per-specialty entry and price rows, then links to other codes. Nothing is read back or
' tested between calls, so a batch always runs to its final message box. The two Subs share no
' state and each keeps its own counter.
Namespace ZenveLio
Partial Module majbaseref

    ''' <summary>
    ''' Handles three act codes, each in a block of five or six calls. Here specialties and
    ''' associated codes go in as comma lists through the ...Liste variants, not one call per item.
    ''' </summary>
    Public Sub majbase_maj20180101()
        ' Counts act codes, not helper calls. It is incremented once per block whatever the
        ' helpers do, so the message reports blocks run, not rows changed.
        Dim nbMaj As Integer = 0
        ' The second argument is False in every call in both Subs. Keep it the same when adding
        ' acts, unless the helper's meaning for it is known.
        majbase_majprestation("MCU", False, "Majoration Correspondant Urgence", "", False, "S", "NGAP", "", "", False)
        ' The qualification flag pattern here is the same for all three codes in this Sub. Each
        ' ends with four empty strings, unlike several of the 2017 codes.
        majbase_majprestaqual("MCU", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' The four numbers 70, 70, 70, 85 recur for most acts in this file. The acts that use 100
        ' throughout are COE, TCP, TEP, FHV and FMV.
        majbase_majprestadiv("MCU", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' Specialties are given as a range string, where "a-b" is inclusive. This list skips 17,
        ' 32, 33 and 75, which the MRT and MUT lists include: 1-18 and 31-35 against 1-16,18 and
        ' 31,34,35, and 69-80 against 69-74,76-80. The amount and start date are the same for MCU
        ' and MRT.
        majbase_majPrixActeListeSpecialites("MCU", False, "1-16,18,20,22,23,31,34,35,37,38,41-49,69-74,76-80", 0, 15.0, True, 9, 0, 0, CDate("01/01/2018"), CDate("31/12/3999"))
        ' Two list calls for MCU split the associated codes into two strings. The helper receives
        ' each string separately, so both groups end up linked.
        majbase_majprestaassListe("MCU", False, "APC,APU,APV,APY,AVY,C,CDE,CS,CSC,G,GS,V,VG,VGS,VL,VS", 0)
        ' The same four codes are also linked to MUT. MRT, by contrast, gets only a single list.
        majbase_majprestaassListe("MCU", False, "CGP,CSM,CSO,EPH", 0)
        ' Incremented after the block for this act, whereas the 2017 Sub increments right after
        ' the majprestation call. Either way the count grows by one per act.
        nbMaj += 1
        majbase_majprestation("MRT", False, "Majoration Médecin Traitant Régulation", "", False, "S", "NGAP", "", "", False)
        majbase_majprestaqual("MRT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MRT", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' Same specialty list as MUT. Only the amount differs: 15.0 here, 5.0 for MUT.
        majbase_majPrixActeListeSpecialites("MRT", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 15.0, True, 9, 0, 0, CDate("01/01/2018"), CDate("31/12/3999"))
        majbase_majprestaassListe("MRT", False, "C,CNP,CS,G,GS,V,VG,VGS,VNP,VS", 0)
        nbMaj += 1
        majbase_majprestation("MUT", False, "Majoration d’Urgence du Médecin Traitant", "", False, "S", "NGAP", "", "", False)
        majbase_majprestaqual("MUT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("MUT", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' The start date and far-future end date match the other two 2018 acts. CDate reads these
        ' strings with the current culture's date order, so the day/month reading depends on the
        ' machine's settings.
        majbase_majPrixActeListeSpecialites("MUT", False, "1-18,20,22,23,31-35,37,38,41-49,69-80", 0, 5.0, True, 9, 0, 0, CDate("01/01/2018"), CDate("31/12/3999"))
        majbase_majprestaassListe("MUT", False, "C,CDE,CNP,CS,CSC,G,GS,V,VG,VGS,VL,VNP,VS", 0)
        majbase_majprestaassListe("MUT", False, "CGP,CSM,CSO,EPH", 0)
        nbMaj += 1

        ' MsgBox blocks until the user closes it. The count shown here is always 3.
        MsgBox("Mise à jour terminée" & vbCrLf & "Nombre d'actes traités : " & CStr(nbMaj))
    End Sub

    ''' <summary>
    ''' Handles thirteen codes. Entry and price rows go in one call per specialty, with the
    ''' specialty passed as CStr(n) to majsaisieactes and as a number to majprixprest. For each act
    ''' the amount passed to both is the same (for example 5.0 for MEG), so an amount change must be
    ''' made in both calls.
    ''' </summary>
    Public Sub majbase_maj20170501()

        majbase_majprestation("MEG", False, "Majoration Enfant Généraliste", "", False, "S", "NGAP", "", "", False)
        ' Declared after the first helper call. An Integer with no initializer starts at 0 in VB,
        ' so the first increment yields 1.
        Dim nbMaj As Integer
        nbMaj += 1
        ' Unlike the 2018 acts, the last string argument is filled ("6"). NFE, NFP and COE fill
        ' other positions of these four strings.
        majbase_majprestaqual("MEG", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "6")
        majbase_majprestadiv("MEG", False, "O", "O", "N", "N", "O", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("MEG", False, "MEG", CStr(1), "MEG", 5.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("MEG", False, "MEG", CStr(22), "MEG", 5.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("MEG", False, "MEG", CStr(23), "MEG", 5.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("MEG", False, "C", 0)
        majbase_majprestaass("MEG", False, "CS", 0)
        majbase_majprestaass("MEG", False, "G", 0)
        majbase_majprestaass("MEG", False, "GS", 0)
        majbase_majprestaass("MEG", False, "V", 0)
        majbase_majprestaass("MEG", False, "VG", 0)
        majbase_majprestaass("MEG", False, "VGS", 0)
        majbase_majprestaass("MEG", False, "VS", 0)
        majbase_majprixprest("MEG", False, 1, 0.0#, 5.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MEG", False, 22, 0.0#, 5.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MEG", False, 23, 0.0#, 5.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("MEP", False, "Majoration Enfant Pédiatre", "", False, "S", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("MEP", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "6")
        majbase_majprestadiv("MEP", False, "O", "O", "N", "N", "O", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("MEP", False, "MEP", CStr(12), "MEP", 4.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("MEP", False, "C", 0)
        majbase_majprestaass("MEP", False, "CS", 0)
        majbase_majprestaass("MEP", False, "V", 0)
        majbase_majprestaass("MEP", False, "VS", 0)
        majbase_majprixprest("MEP", False, 12, 0.0#, 4.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("NFE", False, "Nouveau Forfait Enfant", "", False, "S", "NGAP", "", "", False)
        nbMaj += 1
        ' NFE fills two of the trailing strings ("2" and "16"), where MEG and MEP fill only the
        ' last.
        majbase_majprestaqual("NFE", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "2", "", "16")
        majbase_majprestadiv("NFE", False, "O", "O", "O", "N", "O", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("NFE", False, "NFE", CStr(12), "NFE", 5.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("NFE", False, "C", 0)
        majbase_majprestaass("NFE", False, "CS", 0)
        majbase_majprestaass("NFE", False, "V", 0)
        majbase_majprestaass("NFE", False, "VS", 0)
        majbase_majprixprest("NFE", False, 12, 0.0#, 5.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("NFP", False, "Nouveau Forfait Pédiatrique", "", False, "S", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("NFP", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "2")
        majbase_majprestadiv("NFP", False, "O", "O", "N", "N", "O", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("NFP", False, "NFP", CStr(12), "NFP", 5.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("NFP", False, "C", 0)
        majbase_majprestaass("NFP", False, "CS", 0)
        majbase_majprestaass("NFP", False, "V", 0)
        majbase_majprestaass("NFP", False, "VS", 0)
        majbase_majprixprest("NFP", False, 12, 0.0#, 5.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("COE", False, "Consultation Obligatoire Enfant", "", False, "A", "NGAP", "", "", False)
        nbMaj += 1
        ' COE fills the third trailing string ("25") and leaves the last empty.
        majbase_majprestaqual("COE", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "25", "")
        ' Uses 100 in all four positions, where MEG–NFP use 70, 70, 70, 85.
        majbase_majprestadiv("COE", False, "O", "O", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)
        majbase_majsaisieactes("COE", False, "COE", CStr(1), "COE", 39.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("COE", False, "COE", CStr(12), "COE", 39.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("COE", False, "COE", CStr(22), "COE", 39.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("COE", False, "COE", CStr(23), "COE", 39.0, True, Date.MinValue, True, False, False, "", "", "")
        ' The argument order is reversed relative to MEG: COE is the third argument and the
        ' existing codes MD, MDD and MPP are first. The helper call is the same, but the link is
        ' recorded from the other side. G, GS, VG and VGS follow this same reversed form.
        majbase_majprestaass("MD", False, "COE", 0)
        majbase_majprestaass("MDD", False, "COE", 0)
        majbase_majprestaass("MPP", False, "COE", 0)
        ' COE, G and GS pass 35.0 and 19.06 in the eighth and ninth positions, where every other
        ' majprixprest call in this file passes 0.
        majbase_majprixprest("COE", False, 1, 0.0#, 39.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("COE", False, 12, 0.0#, 39.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("COE", False, 22, 0.0#, 39.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("COE", False, 23, 0.0#, 39.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("G", False, "Consultation Médecine Générale", "", False, "A", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("G", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("G", False, "O", "O", "O", "N", "N", -1, -1, "N", "O", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("G", False, "G", CStr(1), "G", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("CRD", False, "G", 0)
        majbase_majprestaass("CRM", False, "G", 0)
        majbase_majprestaass("CRN", False, "G", 0)
        majbase_majprestaass("CRS", False, "G", 0)
        majbase_majprestaass("FPE", False, "G", 0)
        majbase_majprestaass("MEG", False, "G", 0)
        majbase_majprestaass("MGE", False, "G", 0)
        majbase_majprestaass("MIC", False, "G", 0)
        majbase_majprestaass("MM", False, "G", 0)
        majbase_majprestaass("MNO", False, "G", 0)
        majbase_majprestaass("MSH", False, "G", 0)
        majbase_majprestaass("MCG", False, "G", 0)
        majbase_majprixprest("G", False, 1, 0.0#, 25.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("GS", False, "Consultation Spécialiste Médecine Générale", "", False, "A", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("GS", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("GS", False, "O", "O", "O", "N", "N", -1, -1, "N", "O", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("GS", False, "GS", CStr(1), "GS", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("GS", False, "GS", CStr(22), "GS", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("GS", False, "GS", CStr(23), "GS", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("CRD", False, "GS", 0)
        majbase_majprestaass("CRM", False, "GS", 0)
        majbase_majprestaass("CRN", False, "GS", 0)
        majbase_majprestaass("CRS", False, "GS", 0)
        majbase_majprestaass("FPE", False, "GS", 0)
        majbase_majprestaass("MEG", False, "GS", 0)
        majbase_majprestaass("MGE", False, "GS", 0)
        majbase_majprestaass("MIC", False, "GS", 0)
        majbase_majprestaass("MM", False, "GS", 0)
        majbase_majprestaass("MNO", False, "GS", 0)
        majbase_majprestaass("MSH", False, "GS", 0)
        majbase_majprestaass("MCG", False, "GS", 0)
        majbase_majprixprest("GS", False, 1, 0.0#, 25.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("GS", False, 22, 0.0#, 25.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("GS", False, 23, 0.0#, 25.0, 0, 9, 35.0, 19.06, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("VG", False, "Visite Médecine Générale", "", False, "A", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("VG", False, True, True, True, True, True, True, True, False, True, False, True, True, True, False, False, False, False, "", "", "", "")
        ' VG differs from G here: the second-to-last "O"/"N" pair is "O","O" instead of "N","O".
        majbase_majprestadiv("VG", False, "O", "O", "O", "N", "N", -1, -1, "O", "O", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("VG", False, "VG", CStr(1), "VG", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("VRD", False, "VG", 0)
        majbase_majprestaass("VRM", False, "VG", 0)
        majbase_majprestaass("VRN", False, "VG", 0)
        majbase_majprestaass("VRS", False, "VG", 0)
        majbase_majprestaass("MD", False, "VG", 0)
        majbase_majprestaass("MDD", False, "VG", 0)
        majbase_majprestaass("MU", False, "VG", 0)
        majbase_majprestaass("CRS", False, "VG", 0)
        majbase_majprestaass("FPE", False, "VG", 0)
        majbase_majprestaass("MEG", False, "VG", 0)
        majbase_majprestaass("MGE", False, "VG", 0)
        majbase_majprestaass("MIC", False, "VG", 0)
        majbase_majprestaass("MM", False, "VG", 0)
        majbase_majprestaass("MNO", False, "VG", 0)
        majbase_majprestaass("MSH", False, "VG", 0)
        ' VG and VGS pass 0 for the two values that G and GS set to 35.0 and 19.06. VG is priced
        ' for specialty 1 only, matching its single entry row.
        majbase_majprixprest("VG", False, 1, 0.0#, 25.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("VGS", False, "Visite Spécialiste Médecine Générale", "", False, "A", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("VGS", False, True, True, True, True, True, True, True, False, True, False, True, True, True, True, False, False, False, "", "", "", "")
        majbase_majprestadiv("VGS", False, "O", "O", "O", "N", "N", -1, -1, "N", "O", 70, 70, 70, 85, False, True)
        majbase_majsaisieactes("VGS", False, "VGS", CStr(1), "VGS", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("VGS", False, "VGS", CStr(22), "VGS", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("VGS", False, "VGS", CStr(23), "VGS", 25.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majprestaass("VRD", False, "VGS", 0)
        majbase_majprestaass("VRM", False, "VGS", 0)
        majbase_majprestaass("VRN", False, "VGS", 0)
        majbase_majprestaass("VRS", False, "VGS", 0)
        majbase_majprestaass("MD", False, "VGS", 0)
        majbase_majprestaass("MDD", False, "VGS", 0)
        majbase_majprestaass("MU", False, "VGS", 0)
        majbase_majprestaass("FPE", False, "VGS", 0)
        majbase_majprestaass("MEG", False, "VGS", 0)
        majbase_majprestaass("MGE", False, "VGS", 0)
        majbase_majprestaass("MIC", False, "VGS", 0)
        majbase_majprestaass("MM", False, "VGS", 0)
        majbase_majprestaass("MNO", False, "VGS", 0)
        majbase_majprestaass("MSH", False, "VGS", 0)
        majbase_majprixprest("VGS", False, 1, 0.0#, 25.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("VGS", False, 22, 0.0#, 25.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("VGS", False, 23, 0.0#, 25.0, 0, 9, 0, 0, CDate("01/05/2017"), CDate("31/12/3999"), True, True, True)

        majbase_majprestation("TCP", False, "Acte de téléconsultation", "", False, "A", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("TCP", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' TCP and TEP use "O" only in the first of the five code letters and 100 throughout.
        majbase_majprestadiv("TCP", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)
        Dim i As Int16
        ' Int16 loop variable. The set covered by these loops and single calls is 1–18, 20, 22,
        ' 23, 31–35, 37, 38, 41–49 and 70–80. That is the 2018 MRT list without 69.
        For i = 1 To 18
            majbase_majsaisieactes("TCP", False, "TCP", CStr(i), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        majbase_majsaisieactes("TCP", False, "TCP", CStr(20), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("TCP", False, "TCP", CStr(22), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("TCP", False, "TCP", CStr(23), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        ' i is reused for each range. A For loop resets it at the start, so no prior value carries
        ' over.
        For i = 31 To 35
            majbase_majsaisieactes("TCP", False, "TCP", CStr(i), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        majbase_majsaisieactes("TCP", False, "TCP", CStr(37), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("TCP", False, "TCP", CStr(38), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        For i = 41 To 49
            majbase_majsaisieactes("TCP", False, "TCP", CStr(i), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        ' Starts at 70. Specialty 69 gets no TCP entry row.
        For i = 70 To 80
            majbase_majsaisieactes("TCP", False, "TCP", CStr(i), "TCP", 28.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        ' Unlike the other acts, only one price row is written, with specialty 0 instead of one
        ' per entered specialty. The start date is a plain string, converted implicitly with the
        ' current culture.
        majbase_majprixprest("TCP", False, 0, 0.0#, 28.0, 0, 9, 0, 0, "15/02/2015", CDate("31/12/3999"), True, True, True)

        majbase_majprestation("TEP", False, "Acte de télé-expertise", "", False, "A", "NGAP", "", "", False)
        nbMaj += 1
        majbase_majprestaqual("TEP", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("TEP", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, True)
        ' TEP reuses the TCP specialty set, loop for loop, with the amount 14.0.
        For i = 1 To 18
            majbase_majsaisieactes("TEP", False, "TEP", CStr(i), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        majbase_majsaisieactes("TEP", False, "TEP", CStr(20), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("TEP", False, "TEP", CStr(22), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("TEP", False, "TEP", CStr(23), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        For i = 31 To 35
            majbase_majsaisieactes("TEP", False, "TEP", CStr(i), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        majbase_majsaisieactes("TEP", False, "TEP", CStr(37), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        majbase_majsaisieactes("TEP", False, "TEP", CStr(38), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        For i = 41 To 49
            majbase_majsaisieactes("TEP", False, "TEP", CStr(i), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        For i = 70 To 80
            majbase_majsaisieactes("TEP", False, "TEP", CStr(i), "TEP", 14.0, True, Date.MinValue, True, False, False, "", "", "")
        Next
        ' Like TCP, this is a single price row with specialty 0 and a string start date.
        majbase_majprixprest("TEP", False, 0, 0.0#, 14.0, 0, 9, 0, 0, "15/02/2015", CDate("31/12/3999"), True, True, True)

        'Dispositifs médicaux
        'Forfait d'Hébergement Vaccinal
        nbMaj += 1
        ' FHV and FMV go only through majprestadiv, with no definition, qualification, entry,
        ' price or link calls in this Sub. They are the only calls in the file whose final boolean
        ' is False.
        majbase_majprestadiv("FHV", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, False)
        'FMV
        nbMaj += 1
        ' Counted like the others. These last two blocks account for 2 of the 13 reported.
        majbase_majprestadiv("FMV", False, "O", "N", "N", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, False)
        ' Reports 13, one per nbMaj increment in this Sub.
        MsgBox("Mise à jour terminée" & vbCrLf & "Nombre d'actes traités : " & CStr(nbMaj))
    End Sub

End Module
End Namespace
