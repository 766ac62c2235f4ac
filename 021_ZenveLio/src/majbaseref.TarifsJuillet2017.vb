' Runs one fixed reference-data update for a list of prestation codes, all sharing one start-date
' literal and one end-date literal. Most code blocks open with nettoyerPrixprestation. They then
' call majbase_majsaisieactes for each numeric index of that code and majbase_majprixprest for the
' same index with the same amount. DDT, DLT and DHT also get majbase_majprestation,
' majbase_majprestaqual and majbase_majprestadiv calls, plus a list of majbase_majprestaass links
' to other codes. BDC, BR2 and BR4 only receive majbase_majsaisieactes calls. A local counter goes
' up once after each block, and a final message box reports it.
Namespace ZenveLio
Partial Module majbaseref
    ''' <summary>
    ''' Takes no input and returns nothing. Every code, index and amount is a literal, so changing a
    ''' tariff means editing these calls. Calls run strictly in source order with no error handling,
    ''' so an exception from any callee stops the routine before the later blocks and before the
    ''' message box.
    ''' </summary>
    Public Sub majbase_maj20170701()
        ' Counts blocks, not individual calls. It starts at 0 and goes up once after each block,
        ' reaching 12 by the final message: MCS 1, CNP 2, VNP 3, CSC 4, MCG 5, DDT 6, DLT 7, DHT
        ' 8, qualifiers 9, then BDC, BR2 and BR4.
        Dim Jncpt As Integer
        ' Loop variable for the index ranges; as a Short it holds every bound used here, the
        ' largest being 80.
        Dim JncptIndice As Short

        ' Each code's block opens with this call for the same code and start date, before any
        ' entry or price call for that code. The BDC, BR2 and BR4 blocks near the end have no such
        ' call.
        nettoyerPrixprestation("MCS", CDate("01/07/2017"))

        ' MCS index ranges are 2 to 18 here, then 20, 31 to 37, 41 to 49 and 70 to 80. That gives
        ' 17 + 1 + 7 + 9 + 11 = 45 indices; 19 and 21 to 30 are skipped. Each index gets one
        ' majbase_majsaisieactes call and two majbase_majprixprest calls.
        For JncptIndice = 2 To 18
            majbase_majsaisieactes("MCS", False, "MCS", JncptIndice, "MCS", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
            ' CDate converts these literals using the current culture's date order. The end-date
            ' literal has a first field above 12, so under a month-first culture this conversion
            ' throws instead of returning a date. The two price calls for an index differ only in
            ' the seventh argument, 1 then 2.
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 1, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 2, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        ' Index 20 is handled alone, outside the loops, with the same three calls as the loop
        ' bodies.
        majbase_majsaisieactes("MCS", False, "MCS", 20, "MCS", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majprixprest("MCS", False, 20, 0, 5, 0, 1, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MCS", False, 20, 0, 5, 0, 2, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        For JncptIndice = 31 To 37
            majbase_majsaisieactes("MCS", False, "MCS", JncptIndice, "MCS", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 1, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 2, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        For JncptIndice = 41 To 49
            majbase_majsaisieactes("MCS", False, "MCS", JncptIndice, "MCS", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 1, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 2, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        For JncptIndice = 70 To 80
            majbase_majsaisieactes("MCS", False, "MCS", JncptIndice, "MCS", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 1, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
            majbase_majprixprest("MCS", False, JncptIndice, 0, 5, 0, 2, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        ' Five more MCS price rows with seventh argument 9 and no matching majbase_majsaisieactes
        ' call. Index 0 appears only here. Indices 17, 32, 33 and 75 already have rows with 1 and
        ' 2 from the loops above, so they end with three rows each. MCS totals 45 × 2 + 5 = 95
        ' price calls.
        majbase_majprixprest("MCS", False, 0, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MCS", False, 17, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MCS", False, 32, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MCS", False, 33, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MCS", False, 75, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)

        ' Closes the MCS block; Jncpt becomes 1.
        Jncpt = Jncpt + 1

        nettoyerPrixprestation("CNP", CDate("01/07/2017"))

        ' CNP uses the five indices 10, 17, 32, 33 and 75 at amount 39, with the seventh argument
        ' False where MCS passes True. All five entry calls run before any of the price calls.
        majbase_majsaisieactes("CNP", False, "CNP", 10, "CNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("CNP", False, "CNP", 17, "CNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("CNP", False, "CNP", 32, "CNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("CNP", False, "CNP", 33, "CNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("CNP", False, "CNP", 75, "CNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        ' One price row per CNP index, each with seventh argument 9 rather than the 1 and 2 pair
        ' used for MCS.
        majbase_majprixprest("CNP", False, 10, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("CNP", False, 17, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("CNP", False, 32, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("CNP", False, 33, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("CNP", False, 75, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)

        Jncpt = Jncpt + 1

        ' VNP repeats the CNP block call for call, with the same indices, amount and flags; only
        ' the code changes. Editing one of the two blocks leaves the other as it is.
        nettoyerPrixprestation("VNP", CDate("01/07/2017"))

        majbase_majsaisieactes("VNP", False, "VNP", 10, "VNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("VNP", False, "VNP", 17, "VNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("VNP", False, "VNP", 32, "VNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("VNP", False, "VNP", 33, "VNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("VNP", False, "VNP", 75, "VNP", 39, False, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majprixprest("VNP", False, 10, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("VNP", False, 17, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("VNP", False, 32, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("VNP", False, 33, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("VNP", False, 75, 0, 39, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)

        Jncpt = Jncpt + 1

        ' CSC has two indices, 3 and 9, both at the decimal amount 47.73 in the entry and the
        ' price calls.
        nettoyerPrixprestation("CSC", CDate("01/07/2017"))
        majbase_majsaisieactes("CSC", False, "CSC", 3, "CSC", 47.73, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("CSC", False, "CSC", 9, "CSC", 47.73, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majprixprest("CSC", False, 3, 0, 47.73, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("CSC", False, 9, 0, 47.73, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)

        Jncpt = Jncpt + 1

        ' MCG covers indices 1, 22 and 23 at amount 5. Each gets a single price row with 9, unlike
        ' the paired 1 and 2 rows MCS gets.
        nettoyerPrixprestation("MCG", CDate("01/07/2017"))

        majbase_majsaisieactes("MCG", False, "MCG", 1, "MCG", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("MCG", False, "MCG", 22, "MCG", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("MCG", False, "MCG", 23, "MCG", 5, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majprixprest("MCG", False, 1, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MCG", False, 22, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("MCG", False, 23, 0, 5, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)

        Jncpt = Jncpt + 1

        nettoyerPrixprestation("DDT", CDate("01/07/2017"))

        ' DDT, DLT and DHT each begin with this header call carrying a literal label. It is
        ' followed by majbase_majprestaqual and majbase_majprestadiv, before any index or link
        ' calls for that code.
        majbase_majprestation("DDT", False, "Dépassement dentaire en Tiers Payant", "", False, "S", "NGAP", "", "", False)
        ' DDT, DLT and DHT get the same boolean pattern and four empty strings, and so do MCG, MCS
        ' and MPC further down. A change to one of these calls must be repeated in each to keep
        ' them alike.
        majbase_majprestaqual("DDT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' DDT and DLT share these arguments: the numeric run 70, 70, 70, 85 and last flags False,
        ' True. DHT passes 100 in all four slots and False, False instead.
        majbase_majprestadiv("DDT", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' DDT indices are 18, 19, 36 and 45, all at amount 16.17, matching the price calls further
        ' down.
        majbase_majsaisieactes("DDT", False, "DDT", 18, "DDT", 16.17, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("DDT", False, "DDT", 19, "DDT", 16.17, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("DDT", False, "DDT", 36, "DDT", 16.17, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("DDT", False, "DDT", 45, "DDT", 16.17, True, CDate("01/07/2017"), True, False, False, "", "", "")

        ' Twenty links from DDT to other codes, each with 0 as the last argument. Here the links
        ' come before the price calls, whereas DLT adds its links after its price rows.
        majbase_majprestaass("DDT", False, "ATM", 0)
        majbase_majprestaass("DDT", False, "AXI", 0)
        majbase_majprestaass("DDT", False, "C", 0)
        majbase_majprestaass("DDT", False, "CS", 0)
        majbase_majprestaass("DDT", False, "D", 0)
        majbase_majprestaass("DDT", False, "DC", 0)
        majbase_majprestaass("DDT", False, "END", 0)
        majbase_majprestaass("DDT", False, "ICO", 0)
        majbase_majprestaass("DDT", False, "IMP", 0)
        majbase_majprestaass("DDT", False, "INO", 0)
        majbase_majprestaass("DDT", False, "ORT", 0)
        majbase_majprestaass("DDT", False, "PAM", 0)
        majbase_majprestaass("DDT", False, "PAR", 0)
        majbase_majprestaass("DDT", False, "PDT", 0)
        majbase_majprestaass("DDT", False, "PFC", 0)
        majbase_majprestaass("DDT", False, "PFM", 0)
        majbase_majprestaass("DDT", False, "RPN", 0)
        majbase_majprestaass("DDT", False, "SDE", 0)
        majbase_majprestaass("DDT", False, "TDS", 0)
        majbase_majprestaass("DDT", False, "TO", 0)

        ' Price rows for the same four DDT indices and amount as the entries above, each with
        ' seventh argument 9.
        majbase_majprixprest("DDT", False, 18, 0, 16.17, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("DDT", False, 19, 0, 16.17, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("DDT", False, 36, 0, 16.17, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("DDT", False, 45, 0, 16.17, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)

        ' Closes DDT; Jncpt becomes 6, and the DLT block starts straight away with its own cleanup
        ' call.
        Jncpt = Jncpt + 1
        nettoyerPrixprestation("DLT", CDate("01/07/2017"))

        majbase_majprestation("DLT", False, "Dépassement LPP en Tiers Payant", "", False, "S", "NGAP", "", "", False)
        majbase_majprestaqual("DLT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestadiv("DLT", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 70, 70, 70, 85, False, True)
        ' DLT has indices 27, 50 and 51 here plus 60 to 68 in the loop, so 12 indices, all at
        ' amount 455. For the first three, all entries are written before their price rows; the
        ' loop pairs entry and price per index.
        majbase_majsaisieactes("DLT", False, "DLT", 27, "DLT", 455, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("DLT", False, "DLT", 50, "DLT", 455, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("DLT", False, "DLT", 51, "DLT", 455, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majprixprest("DLT", False, 27, 0, 455, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("DLT", False, 50, 0, 455, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        majbase_majprixprest("DLT", False, 51, 0, 455, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        For JncptIndice = 60 To 68
            majbase_majsaisieactes("DLT", False, "DLT", JncptIndice, "DLT", 455, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("DLT", False, JncptIndice, 0, 455, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        ' Twenty links from DLT, each with 0 as the last argument, added only after all DLT price
        ' rows.
        majbase_majprestaass("DLT", False, "AAD", 0)
        majbase_majprestaass("DLT", False, "AAR", 0)
        majbase_majprestaass("DLT", False, "ARO", 0)
        majbase_majprestaass("DLT", False, "COR", 0)
        majbase_majprestaass("DLT", False, "DVO", 0)
        majbase_majprestaass("DLT", False, "LEN", 0)
        majbase_majprestaass("DLT", False, "LUN", 0)
        majbase_majprestaass("DLT", False, "MAC", 0)
        majbase_majprestaass("DLT", False, "MAD", 0)
        majbase_majprestaass("DLT", False, "OPC", 0)
        majbase_majprestaass("DLT", False, "OPT", 0)
        majbase_majprestaass("DLT", False, "ORP", 0)
        majbase_majprestaass("DLT", False, "PA", 0)
        majbase_majprestaass("DLT", False, "PAN", 0)
        majbase_majprestaass("DLT", False, "PAU", 0)
        majbase_majprestaass("DLT", False, "PEX", 0)
        majbase_majprestaass("DLT", False, "PII", 0)
        majbase_majprestaass("DLT", False, "POC", 0)
        majbase_majprestaass("DLT", False, "VER", 0)
        majbase_majprestaass("DLT", False, "VEH", 0)

        ' Closes DLT; Jncpt becomes 7.
        Jncpt = Jncpt + 1

        nettoyerPrixprestation("DHT", CDate("01/07/2017"))

        ' The DHT header uses the same flags and strings as DDT and DLT; only the code and label
        ' differ.
        majbase_majprestation("DHT", False, "Dépassement d'Honoraires en Tiers Payant", "", False, "S", "NGAP", "", "", False)
        majbase_majprestaqual("DHT", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' DHT differs from DDT and DLT here: 100 in all four numeric slots and both final flags
        ' False.
        majbase_majprestadiv("DHT", False, "O", "O", "O", "N", "N", -1, -1, "N", "N", 100, 100, 100, 100, False, False)
        ' DHT ranges 1 to 18, 20 to 35, 37 to 51 and 69 to 80 give 18 + 16 + 15 + 12 = 61 indices,
        ' skipping 19, 36 and 52 to 68. Every DHT entry and price row uses amount 0.
        For JncptIndice = 1 To 18
            majbase_majsaisieactes("DHT", False, "DHT", JncptIndice, "DHT", 0, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("DHT", False, JncptIndice, 0, 0, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        For JncptIndice = 20 To 35
            majbase_majsaisieactes("DHT", False, "DHT", JncptIndice, "DHT", 0, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("DHT", False, JncptIndice, 0, 0, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        For JncptIndice = 37 To 51
            majbase_majsaisieactes("DHT", False, "DHT", JncptIndice, "DHT", 0, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("DHT", False, JncptIndice, 0, 0, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        For JncptIndice = 69 To 80
            majbase_majsaisieactes("DHT", False, "DHT", JncptIndice, "DHT", 0, True, CDate("01/07/2017"), True, False, False, "", "", "")
            majbase_majprixprest("DHT", False, JncptIndice, 0, 0, 0, 9, 0, 0, CDate("01/07/2017"), CDate("31/12/3999"), True, True, True)
        Next JncptIndice
        ' Thirty-nine links from DHT, all with 0 as the last argument. They include CSC, CNP and
        ' VNP, whose blocks earlier in this routine have already run when these links are added.
        majbase_majprestaass("DHT", False, "ACO", 0)
        majbase_majprestaass("DHT", False, "ADA", 0)
        majbase_majprestaass("DHT", False, "ADC", 0)
        majbase_majprestaass("DHT", False, "ADE", 0)
        majbase_majprestaass("DHT", False, "ADI", 0)
        majbase_majprestaass("DHT", False, "AIS", 0)
        majbase_majprestaass("DHT", False, "AMI", 0)
        majbase_majprestaass("DHT", False, "AMC", 0)
        majbase_majprestaass("DHT", False, "AMK", 0)
        majbase_majprestaass("DHT", False, "AMO", 0)
        majbase_majprestaass("DHT", False, "AMP", 0)
        majbase_majprestaass("DHT", False, "AMS", 0)
        majbase_majprestaass("DHT", False, "AMY", 0)
        majbase_majprestaass("DHT", False, "ATM", 0)
        majbase_majprestaass("DHT", False, "B", 0)
        majbase_majprestaass("DHT", False, "C", 0)
        majbase_majprestaass("DHT", False, "CDE", 0)
        majbase_majprestaass("DHT", False, "CSC", 0)
        majbase_majprestaass("DHT", False, "CNP", 0)
        majbase_majprestaass("DHT", False, "CS", 0)
        majbase_majprestaass("DHT", False, "G", 0)
        majbase_majprestaass("DHT", False, "GS", 0)
        majbase_majprestaass("DHT", False, "K", 0)
        majbase_majprestaass("DHT", False, "KB", 0)
        majbase_majprestaass("DHT", False, "KC", 0)
        majbase_majprestaass("DHT", False, "KMB", 0)
        majbase_majprestaass("DHT", False, "KMO", 0)
        majbase_majprestaass("DHT", False, "PB", 0)
        majbase_majprestaass("DHT", False, "SES", 0)
        majbase_majprestaass("DHT", False, "SF", 0)
        majbase_majprestaass("DHT", False, "SFI", 0)
        majbase_majprestaass("DHT", False, "SP", 0)
        majbase_majprestaass("DHT", False, "TB", 0)
        majbase_majprestaass("DHT", False, "V", 0)
        majbase_majprestaass("DHT", False, "VG", 0)
        majbase_majprestaass("DHT", False, "VGS", 0)
        majbase_majprestaass("DHT", False, "VL", 0)
        majbase_majprestaass("DHT", False, "VNP", 0)
        majbase_majprestaass("DHT", False, "VS", 0)

        ' Closes DHT; Jncpt becomes 8 before the qualifier step.
        Jncpt = Jncpt + 1

        ' ajouter les qualifiants GSM
        majbase_majprestaqual("MCG", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        ' Same qualifier arguments as the three new codes. MPC gets only this call in the whole
        ' routine, with no entry or price change.
        majbase_majprestaqual("MCS", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")
        majbase_majprestaqual("MPC", False, True, True, True, True, True, True, True, False, False, False, True, True, True, False, False, False, False, "", "", "", "")

        ' Closes the qualifier step; Jncpt becomes 9, and each of the next three blocks adds one
        ' more.
        Jncpt = Jncpt + 1
        ' BDC, BR2 and BR4 share indices 45, 53, 54 and 69, with amounts 25, 36 and 47 in that
        ' order. They only get majbase_majsaisieactes calls, with no nettoyerPrixprestation or
        ' majbase_majprixprest call for them.
        majbase_majsaisieactes("BDC", False, "BDC", 45, "BDC", 25, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BDC", False, "BDC", 53, "BDC", 25, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BDC", False, "BDC", 54, "BDC", 25, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BDC", False, "BDC", 69, "BDC", 25, True, CDate("01/07/2017"), True, False, False, "", "", "")
        Jncpt = Jncpt + 1
        ' BR2 repeats the BDC index list with amount 36; the other arguments are unchanged.
        majbase_majsaisieactes("BR2", False, "BR2", 45, "BR2", 36, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BR2", False, "BR2", 53, "BR2", 36, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BR2", False, "BR2", 54, "BR2", 36, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BR2", False, "BR2", 69, "BR2", 36, True, CDate("01/07/2017"), True, False, False, "", "", "")
        Jncpt = Jncpt + 1
        ' BR4 repeats the same index list with amount 47.
        majbase_majsaisieactes("BR4", False, "BR4", 45, "BR4", 47, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BR4", False, "BR4", 53, "BR4", 47, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BR4", False, "BR4", 54, "BR4", 47, True, CDate("01/07/2017"), True, False, False, "", "", "")
        majbase_majsaisieactes("BR4", False, "BR4", 69, "BR4", 47, True, CDate("01/07/2017"), True, False, False, "", "", "")
        Jncpt = Jncpt + 1

        ' Jncpt is 12 here whenever the routine reaches this line, because it counts blocks rather
        ' than rows. MsgBox keeps the routine waiting until the user dismisses the box.
        MsgBox("Mise à jour terminée" & vbCrLf & "Nombre d'actes traités : " & Jncpt)
    End Sub
End Module
End Namespace
