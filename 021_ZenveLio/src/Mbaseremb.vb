' Computes the reimbursement base for a billed act and returns it through ByRef arguments, with a
' non-negative Short for success and a negative code for failure. baseremb checks the coded
' inputs, can override the tariff zone from the tcecini profile, and dispatches on the
' professional type to baserembpres or baserembaux. Those routines set the base date (traitB1 or
' traitB1bis), read the unit price through traitB2 and liretarifss, work out a supplement
' (majoration with traitB6 to traitB12, or traitB6bis with traitB8 or traitB11), and finish in
' traitB13 or traitB14, where the billed fee caps the computed amount. Codes 035 and 753 for
' specialties 6 and 76 go instead to traitB4 or traitB5, which read the APPAREILS table. Option
' Compare Text makes every string comparison and string Select Case in the file case-insensitive,
' so "r" routes like "R".
Option Compare Text
Namespace ZenveLio
Module Mbaseremb
    ''' <summary>
    ''' Status of the most recent step, shared by baserembaux, baserembpres and majoration. Each
    ''' caller tests it straight after assigning it, so another step must not run between the
    ''' assignment and the test.
    ''' </summary>
    Public resul As Short
    Public snapcle As DAO.Recordset
    ''' <summary>
    ''' Opened and closed within one call of traitB5; traitB4 uses snapsca in the same way.
    ''' </summary>
    Public snapirm As DAO.Recordset
    Public snapsca As DAO.Recordset

    ''' <summary>
    ''' Entry point. It returns the first validation error it finds, or the code from the routine
    ''' chosen by typrof1. majorfin and base1 receive the supplement and the base.
    ''' </summary>
    Public Function baseremb(ByRef dateact1 As Object, ByRef datderpreta1 As Object, ByRef datbas1 As Object, ByRef datinstal1 As Object, ByRef typrof1 As Object, ByRef speciaps1 As Object, ByRef codconvent1 As Object, ByRef codpresta1 As Object, _
    ByRef coefK1 As Object, ByRef cprestacompl1 As Object, ByRef clasapar1 As Object, ByVal zonetarif1 As Object, ByRef zonimplant1 As Object, ByRef numexam1 As Object, ByRef prixuni1 As Double, ByRef qte1 As Object, _
    ByRef monthono1 As Object, ByRef natmajo1 As Object, ByRef majorfin As Object, ByRef base1 As Object, ByRef denombrement1 As Object) As Short

        Dim majop7 As Single
        Dim majop8, majop9, majop10, majop11, majop12 As Single
        ' Cleared first so that paths computing no supplement (an empty complement code, or
        ' specialty 27 in baserembaux) report 0 instead of a value left over from the caller.
        majorfin = 0
        baseremb = 0

        ' 21/03/2017
        If donfds.typenomenclature(codpresta1) <> "LPP" Then
            ' For LPP codes the caller's base1 is kept because baserembaux uses a non-zero base1
            ' as the base. For every other nomenclature it starts at 0.
            base1 = 0
        End If

        ' The checks run in order and the first one that fails sets the code: -6 specialty, -17
        ' convention outside 0 to 3, -16 fee, -19 quantity, -20 coefficient, -13 empty tariff
        ' zone.
        If speciaps1 = 0 Or speciaps1 > 80 Then
            baseremb = -6
        ElseIf Not IsNumeric(speciaps1) Then
            baseremb = -6
        ElseIf Not IsNumeric(codconvent1) Then
            baseremb = -17
        ElseIf codconvent1 <> 0 And codconvent1 <> 1 And codconvent1 <> 2 And codconvent1 <> 3 Then
            baseremb = -17
        ElseIf Not IsNumeric(monthono1) Then
            baseremb = -16
        ElseIf Not IsNumeric(qte1) Then
            baseremb = -19
        ElseIf Not IsNumeric(coefK1) Then
            baseremb = -20
        ElseIf zonetarif1 = "" Then
            baseremb = -13
        Else
            'IF POUR antilles guyane reunion mayott 
            If Teleservices.declare32.GetPrivateProfileint("general", "tarifOM", 0, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                ' The overrides apply only when tarifOM is 1, and they are tested in sequence, so
                ' the last flag set wins. For example, tarifantilles and tarifmayotte both at 1
                ' give zone 96. zonetarif1 is ByVal, so the caller's zone does not change.
                If Teleservices.declare32.GetPrivateProfileint("general", "tarifantilles", 0, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                    zonetarif1 = 98
                End If
                If Teleservices.declare32.GetPrivateProfileint("general", "tarifguyanereunion", 0, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                    zonetarif1 = 97
                End If
                If Teleservices.declare32.GetPrivateProfileint("general", "tarifmayotte", 0, Teleservices.structures_publiques_generales.tcecini) = 1 Then
                    zonetarif1 = 96
                End If
            End If

            'fin traitements adaptatation OM
            Select Case typrof1
                Case "R"
                    ' Type R runs the full path, including dental base dates, device codes and
                    ' supplements, with the local majop7 to majop12 as scratch outputs.
                    baseremb = baserembpres(dateact1, datderpreta1, datbas1, datinstal1, typrof1, speciaps1, codconvent1, codpresta1, _
                    coefK1, cprestacompl1, clasapar1, zonetarif1, zonimplant1, numexam1, prixuni1, qte1, _
                    monthono1, natmajo1, majop7, majop8, majop9, majop10, majop11, majop12, majorfin, base1)
                Case "A"
                    ' Le 13/07/2018
                    baseremb = baserembaux(dateact1, datbas1, speciaps1, codconvent1, codpresta1, coefK1, cprestacompl1, _
                    zonetarif1, prixuni1, qte1 * denombrement1, monthono1, natmajo1, majop8, majop11, majorfin, base1)

                Case "H"
                    baseremb = monthono1
                    ' Type H returns 1 without computing a base. base1 and majorfin keep the
                    ' values set above.
                    baseremb = 1
                Case "B"
                    ' Same path as type A, but with the raw quantity.
                    baseremb = baserembaux(dateact1, datbas1, speciaps1, codconvent1, codpresta1, coefK1, cprestacompl1, _
                    zonetarif1, prixuni1, qte1, monthono1, natmajo1, majop8, majop11, majorfin, base1)
                Case Else
                    ' Any other professional type is rejected with -2.
                    baseremb = -2
            End Select
        End If
    End Function

    ''' <summary>
    ''' Computes the base for types A and B. There is no dental date handling and no device codes,
    ''' and the supplement comes from the table only (traitB8 or traitB11), never from a percentage
    ''' of the price.
    ''' </summary>
    Public Function baserembaux(ByRef datactaux As Object, ByRef datebaseaux As Object, ByRef speciaux As Object, ByRef conventaux As Object, ByRef prestaux As Object, ByRef coefaux As Object, ByRef prestacomplaux As Object, _
    ByRef zontarifaux As Object, ByRef prixuaux As Double, ByRef qteaux As Object, ByRef monthonoaux As Object, ByRef natmajaux As Object, _
    ByRef Majo8 As Object, ByRef Majo11 As Object, ByRef Majofin As Object, ByRef baseaux As Object)

        baserembaux = 0

        resul = traitB1(datactaux, datebaseaux)
        If resul < 0 Then
            baserembaux = resul
            Exit Function
        End If

        ' The tariff lookup runs before the ATD/ATL exit. A code with no tariff therefore fails
        ' with the lookup's error, even though its base would just be the fee.
        resul = traitB2(datebaseaux, speciaux, conventaux, prestaux, zontarifaux, prixuaux)
        If resul < 0 Then
            baserembaux = resul
            Exit Function
        End If

        ' Ajout pour la prise en charge des interventions d'AMO 07/2019
        If prestaux = "ATD" Or prestaux = "ATL" Then
            ' For ATD and ATL the billed fee is the base, with no supplement or cap.
            baserembaux = CShort(1)
            baseaux = monthonoaux
            Exit Function
        End If


        ' 21/03/2017
        If donfds.typenomenclature(prestaux) = "LPP" Then
            ' An LPP base supplied by the caller takes priority; 0 means none was given, and then
            ' the fee is used. The unit price is also overwritten with that base.
            If baseaux = 0 Then
                baseaux = monthonoaux
            Else
            End If
            prixuaux = baseaux
            baserembaux = CShort(1)
            Exit Function
        End If

        ' Specialty 27 skips the supplement step entirely. Majofin keeps its incoming value, which
        ' baseremb has set to 0.
        If speciaux = 27 Then  ' mise en oeuvre et renouvellement sang placenataire
        Else
            ' traitB6bis returns 0, not a negative code, for complements other than N and F. The
            ' Select below then accepts "" and rejects the rest.
            resul = traitB6bis(prestaux, prestacomplaux, natmajaux)
            If resul < 0 Then
                baserembaux = resul
                Exit Function
            End If

            Select Case prestacomplaux
                Case ""
                Case "N"
                    resul = traitB8(datebaseaux, speciaux, conventaux, prestaux, zontarifaux, Majo8)
                    ' Majofin is assigned before the status is tested. On a failed lookup
                    ' liretarifss has already zeroed the output, so the rounded supplement is 0.
                    Majofin = donfds.arrondi1(Majo8)
                    If resul < 0 Then
                        baserembaux = resul
                        Exit Function
                    End If
                Case "F"
                    resul = traitB11(datebaseaux, speciaux, conventaux, prestaux, zontarifaux, Majo11)
                    Majofin = donfds.arrondi1(Majo11)
                    If resul < 0 Then
                        baserembaux = resul
                        Exit Function
                    End If
                Case Else
                    ' Unknown complement code.
                    baserembaux = CShort(-15)
                    Exit Function
            End Select
        End If

        ' Quantity × coefficient × price + supplement, capped by the fee.
        resul = traitB13(coefaux, prixuaux, qteaux, monthonoaux, Majofin, baseaux)
        If resul < 0 Then
            ' On this path a successful traitB13 leaves the return value at 0. The ATD/ATL and LPP
            ' exits above return 1.
            baserembaux = resul
        Else
        End If

    End Function

    ''' <summary>
    ''' Computes the base for type R and fills Majop7 to Majop12 with the intermediate supplements
    ''' from majoration.
    ''' </summary>
    Public Function baserembpres(ByRef dateact As Object, ByRef datderpresta As Object, ByRef datbas As Object, ByRef datinstal As Object, ByRef profsant As Object, ByRef speciaps As Object, ByRef codconvent As Object, ByRef codpresta As Object, _
    ByRef coefK As Object, ByRef cprestacompl As Object, ByRef clasapar As Object, ByRef zonetarif As Object, ByRef zonimplant As Object, ByRef numexam As Object, ByRef prixuni As Double, ByRef qte As Object, _
    ByRef monthono As Object, ByRef natmajo As Object, ByRef Majop7 As Object, ByRef Majop8 As Object, ByRef Majop9 As Object, ByRef Majop10 As Object, _
    ByRef Majop11 As Object, ByRef Majop12 As Object, ByRef Majopfin As Object, ByRef basepres As Object) As Short

        ' And binds tighter than Or. traitB1 is used when the specialty is not 18, 19 or 36, or
        ' when soinsdentaires is off. Only dental specialties with the flag on get the
        ' last-service date logic of traitB1bis.
        If speciaps <> 18 And speciaps <> 19 And speciaps <> 36 Or Not Teleservices.declare32.soinsdentaires Then
            resul = traitB1(dateact, datbas)
            If resul < 0 Then
                baserembpres = resul
                Exit Function
            End If
        Else
            resul = traitB1bis(dateact, datderpresta, datbas, speciaps, codpresta)
            If resul < 0 Then
                baserembpres = resul
                Exit Function
            End If
        End If

        'Prise en charge specifiques
        If (speciaps = 6 Or speciaps = 76) And (codpresta = "035" Or codpresta = "753") Then
            ' Device codes return straight from traitB4 or traitB5. They skip the tariff lookup,
            ' the supplements and the fee-capped formula below.
            If codpresta = "035" Then
                baserembpres = traitB4(datinstal, clasapar, zonimplant, numexam, monthono, basepres)
                Exit Function
            End If
            If codpresta = "753" Then
                baserembpres = traitB5(datinstal, clasapar, zonimplant, numexam, monthono, basepres)
                Exit Function
            End If
        End If

        If codpresta <> "A" And codpresta <> "AM" Then
            ' A and AM skip this lookup because traitB14 reads the tariff itself. For every other
            ' code, prixuni is loaded here for traitB13 and the percentage supplements.
            resul = traitB2(datbas, speciaps, codconvent, codpresta, zonetarif, prixuni)
            If resul < 0 Then
                baserembpres = resul
                Exit Function
            End If
        End If

        If codpresta = "ATD" Or codpresta = "ATL" Then
            ' ATD and ATL take the fee as base. Like baserembaux, they first need a tariff to
            ' exist.
            baserembpres = 1
            basepres = monthono
            Exit Function
        End If

        If cprestacompl = "N" Or cprestacompl = "F" Or cprestacompl = "" Then
            ' N, F and an empty complement go through majoration. With "" neither of its branches
            ' runs, so Majopfin stays at the 0 set by baseremb.
            resul = majoration(datbas, speciaps, codconvent, codpresta, coefK, _
            cprestacompl, zonetarif, prixuni, natmajo, Majop7, Majop8, _
            Majop9, Majop10, Majop11, Majop12, Majopfin)
            If resul < 0 Then
                baserembpres = resul
                Exit Function
            End If
        Else
            ' U takes its supplement from complementprestationurgence. Any other complement code
            ' returns -15.
            If cprestacompl = "U" Then Majopfin = complementprestationurgence Else Return (-15)
        End If

        If codpresta = "A" Or codpresta = "AM" Then
            ' A and AM use the tariff price plus supplement, capped by the fee, with no quantity
            ' or coefficient. Every other code uses traitB13.
            baserembpres = traitB14(datbas, speciaps, codconvent, codpresta, zonetarif, prixuni, monthono, Majopfin, basepres)
            Exit Function
        Else
            baserembpres = traitB13(coefK, prixuni, qte, monthono, Majopfin, basepres)
        End If
    End Function


    ''' <summary>
    ''' Sets natmaj through traitB6, then for complement N or F combines a percentage supplement
    ''' with a table supplement into Majofin. On success it returns 0.
    ''' </summary>
    Public Function majoration(ByRef mdatebase As Object, ByRef mspecia As Object, ByRef mconvent As Object, ByRef mpresta As Object, ByRef mcoef As Object, ByRef mprestacompl As Object, ByRef mzontarif As Object, ByRef prixumaj As Double, ByRef natmaj As Object, ByRef majob7 As Object, ByRef majob8 As Object, _
    ByRef MajoB9 As Object, ByRef MajoB10 As Object, ByRef MajoB11 As Object, ByRef MajoB12 As Object, ByRef Majofin As Object)

        Dim resul7 As Short
        Dim resul8 As Short
        Dim resul10 As Short
        Dim resul11 As Short

        majoration = 0

        resul = traitB6(mspecia, mpresta, mcoef, mprestacompl, natmaj)
        If resul < 0 Then
            majoration = resul
            Exit Function
        End If

        If mprestacompl = "N" Then
            Select Case natmaj
                Case "P"
                    resul7 = 0
                    ' For natmaj P both candidates are computed. The status codes from traitB7 and
                    ' traitB8 go into resul7 and resul8 and are not tested, so a missing table
                    ' value only shows up as a 0 supplement.
                    resul7 = traitB7(mcoef, prixumaj, majob7)
                    resul8 = 0
                    resul8 = traitB8(mdatebase, mspecia, mconvent, mpresta, mzontarif, majob8)
                Case "F"
                    resul = traitB8(mdatebase, mspecia, mconvent, mpresta, mzontarif, majob8)
            End Select

            ' traitB9 chooses between the percentage supplement and the table one. Its status is
            ' not checked either.
            resul = traitB9(prixumaj, natmaj, majob7, majob8, MajoB9)
            Majofin = MajoB9

        End If

        If mprestacompl = "F" Then
            Select Case natmaj
                Case "P"
                    resul10 = 0
                    ' Same pattern for complement F, with 5 % of coefficient × price against the
                    ' Majordjf column.
                    resul10 = traitB10(mcoef, prixumaj, MajoB10)
                    resul11 = 0
                    resul11 = traitB11(mdatebase, mspecia, mconvent, mpresta, mzontarif, MajoB11)
                Case "F"
                    resul = traitB11(mdatebase, mspecia, mconvent, mpresta, mzontarif, MajoB11)
            End Select
            resul = traitB12(prixumaj, natmaj, MajoB10, MajoB11, MajoB12)
            Majofin = MajoB12
        End If

    End Function

    ''' <summary>
    ''' The base date is the date of the act. This routine always returns 1.
    ''' </summary>
    Public Function traitB1(ByRef datacte, ByRef datebase)

        datebase = datacte
        Return CShort(1)

    End Function


    Public Function traitB10(ByRef coef10, ByRef prixuB2, ByRef MajoB10) As Short

        ' 27/07/2015  Avenant AC 25

        MajoB10 = coef10 * 5 * prixuB2 / 100
        ' 5 % of coefficient × price. For example, coefficient 20 and price 25 give 20 × 5 × 25 /
        ' 100 = 25.
        Return (1)
    End Function

    ''' <summary>
    ''' Reads the unit price and the Majordjf and Majornuit values valid on datebase from the
    ''' prixprest table for posteuro. It widens the search step by step until a row is found, takes
    ''' the row with the latest debutvalid, and returns 1, -14, -22 or -17.
    ''' </summary>
    Public Function liretarifss(ByVal datebase As Date, ByVal specia%, ByVal convention%, ByVal zonetarif%, ByVal prestation As String, _
        ByRef prixprest!, ByRef majodjf!, ByRef majonuit!) As Integer

        Dim sql As String
        Dim snapprix As DAO.Recordset
        liretarifss = 1
        ' The first query is the most specific: specialty, code, zone and convention. Double
        ' quotes in the code are doubled for the SQL literal, and dates are written as
        ' #MM/dd/yyyy# literals for Jet.
        sql = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=" & specia & " and prestation=""" & Replace(prestation, """", """""") & """ and " & _
              "zonetarif=" & zonetarif & "  and convention = " & convention & _
            " AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "# order by debutvalid desc"
        snapprix = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)

        ' Appel ....60XY : enregistré en 60X, 60Y, 60Z
        ' pour zonesss >= 91, pas de parallele restitution avec zonetarif <= 90
        If snapprix.EOF And snapprix.BOF Then
            ' The second query depends on the zone. Zones above 90 drop the convention, for
            ' example zone 97, specialty 5, any convention. Zones up to 90 fall back to zone 0 for
            ' the same specialty.
            If zonetarif > 90 Then
                sql = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=" & specia & " and prestation=""" & Replace(Trim(prestation), """", """""") & """ and " & _
                "zonetarif=" & zonetarif & " AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "# order by debutvalid desc"
            Else
                sql = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=" & specia & " and zonetarif=0 and prestation=""" & Replace(Trim(prestation), """", """""") & """ AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "# order by debutvalid desc"
            End If
            snapprix.Close()
            snapprix = Nothing
            snapprix = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        End If

        ' Appel ....39XY : enregistré en 39X ET 39Y 
        ' appel 4XY (XY different de 60) : enregistre en 49, 4z tous zonetarif<=90
        ' appel 4XY (XY different de 60) : enregistre en 49, 42,45,46,47,4k tous zonetarif>90
        If snapprix.EOF And snapprix.BOF Then
            ' Only zones above 90 get this extra specialty-with-zone-0 query, which the branch
            ' above already ran for lower zones. From here on the prestation code is trimmed.
            If zonetarif > 90 Then
                sql = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=" & specia & " and zonetarif=0 and prestation=""" & Replace(Trim(prestation), """", """""") & """ AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "# order by debutvalid desc"
                snapprix.Close()
                snapprix = Nothing
                snapprix = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            End If
        End If

        If snapprix.EOF And snapprix.BOF Then
            ' parallele restitution zonetarif ou bien =0 
            sql = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=0 and zonetarif=" & zonetarif & " and prestation=""" & Replace(Trim(prestation), """", """""") & """ AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "# order by debutvalid desc"
            snapprix.Close()
            snapprix = Nothing
            snapprix = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        End If
        If snapprix.EOF And snapprix.BOF Then
            'nouvelle requete pour recup tarif nem
            sql = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=0 and zonetarif=0 and prestation=""" & Replace(Trim(prestation), """", """""") & """ AND debutvalid <= #" & Format(datebase, "MM/dd/yyyy") & "# and finvalid >= #" & Format(datebase, "MM/dd/yyyy") & "# order by debutvalid desc"
            snapprix.Close()
            snapprix = Nothing
            snapprix = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        End If
        If snapprix.EOF And snapprix.BOF Then
            ' Correctif du 18/03/2011 : si pas de tarif à la date de base, chercher le tarif le plus récent pour la prestation
            prixprest = 0
            majonuit = 0
            majodjf = 0

            ' The final check has no date filter. With no row at all the result is -14. If the
            ' latest finvalid is before datebase, the tariff has expired and the result is -22.
            ' Otherwise, for example when the tariff starts later, the result is -14.
            sql = "select * from prixprest" & Teleservices.declare32.posteuro & " where specia=0 and zonetarif=0 and prestation=""" & Replace(Trim(prestation), """", """""") & """ order by finvalid desc"
            snapprix.Close()
            snapprix = Nothing
            snapprix = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            If snapprix.EOF And snapprix.BOF Then
                ' Pas de tarif pour cette prestation
                liretarifss = -14
            Else
                If snapprix.Fields("finvalid").Value < datebase Then
                    ' le tarif le plus recent est caduc ...
                    liretarifss = -22
                Else
                    liretarifss = -14
                End If
            End If
            snapprix.Close()
            snapprix = Nothing
            Exit Function
        End If
        snapprix.MoveFirst()
        Select Case convention
            ' Conventions 1 to 3 read prixconv and convention 0 reads prixauto. Both read the same
            ' Majornuit and Majordjf columns.
            Case 1, 2, 3
                prixprest = snapprix.Fields("prixconv").Value
                majonuit = snapprix.Fields("Majornuit").Value
                majodjf = snapprix.Fields("Majordjf").Value
                snapprix.Close()
                snapprix = Nothing
            Case 0
                prixprest = snapprix.Fields("prixauto").Value
                majonuit = snapprix.Fields("Majornuit").Value
                majodjf = snapprix.Fields("Majordjf").Value
                snapprix.Close()
                snapprix = Nothing
            Case Else
                ' baseremb already rejects other conventions, so this case is only reached by
                ' direct callers.
                liretarifss = -17
        End Select
    End Function

    ''' <summary>
    ''' Returns the Majordjf value for the act in MajoB11, or 0 after a failed lookup, along with
    ''' the lookup status.
    ''' </summary>
    Public Function traitB11(ByRef datebase11 As Date, ByRef speciaB11 As Object, ByRef conventB11 As Object, ByRef prestaB11 As Object, ByRef zontarifB11 As Object, ByRef MajoB11 As Object) As Short

        Dim prixuB11 As Single
        Dim majodjf11 As Single
        Dim majonuit11 As Single
        Dim codres As Short
        prixuB11 = 0
        majodjf11 = MajoB11
        majonuit11 = 0
        codres = liretarifss(datebase11, speciaB11, conventB11, zontarifB11, prestaB11, prixuB11, majodjf11, majonuit11)
        MajoB11 = majodjf11
        Return (codres)
    End Function

    ''' <summary>
    ''' For F the table value is kept. For P the larger of the two is kept, with the percentage
    ''' capped at 8 × price. For example, price 25, MajoB10 25 and MajoB11 20 give 25. When the cap
    ''' of 200 itself is kept, MajoB12 is set but the function returns 0.
    ''' </summary>
    Public Function traitB12(ByRef prixuB2, ByRef natmajB6, ByRef MajoB10, ByRef MajoB11, ByRef MajoB12) As Short
        ' A/C nTO26 du 29/03/2009
        If natmajB6 = "F" Then
            MajoB12 = MajoB11
            Return (1)
        ElseIf natmajB6 = "P" Then
            If MajoB10 <= MajoB11 Then
                MajoB12 = MajoB11
                Return (1)
            ElseIf MajoB10 < prixuB2 * 8 Then
                MajoB12 = MajoB10
                Return (1)
            Else
                MajoB12 = prixuB2 * 8
                If MajoB12 < MajoB11 Then
                    MajoB12 = MajoB11
                    Return (1)
                End If
            End If
        End If
        Return (0)
    End Function

    ''' <summary>
    ''' Example: quantity 1, coefficient 2, price 12.5 and supplement 5 give px 30. A fee of 25
    ''' gives a base of 25, while a fee of 0 or 40 gives 30. This routine always returns 1.
    ''' </summary>
    Public Function traitB13(ByRef coef13 As Object, ByRef prixuB2 As Double, ByRef qte13 As Object, ByRef honorB13 As Object, ByRef Majofin As Object, ByRef base13 As Object) As Short

        Dim px As Double
        px = qte13 * coef13 * prixuB2 + Majofin
        If honorB13 < px And honorB13 <> 0 Then
            base13 = honorB13
            Return (1)
        Else
            base13 = px
            Return (1)
        End If

    End Function

    ''' <summary>
    ''' The base is the tariff price plus the supplement, capped by the fee. Unlike traitB13, a fee
    ''' of 0 gives a base of 0 for any non-negative price. This function returns 1, or the lookup's
    ''' error code when no tariff is found.
    ''' </summary>
    Public Function traitB14(ByRef datebase14 As Object, ByRef speciaB14 As Object, ByRef conventB14 As Object, ByRef prestaB14 As Object, ByRef zontarifB14 As Object, ByRef prixuB14 As Double, ByRef honorB14 As Object, ByRef Majofin As Object, ByRef baseB14 As Object) As Short
        Dim codres As Short
        Dim datebase As Date
        Dim specia As Integer
        Dim convention As Integer
        Dim zonetarif As Integer
        Dim prestation As String
        Dim prixprest As Single
        Dim majodjf As Single
        Dim majonuit As Single
        ' The Object arguments are copied into typed locals to match the ByVal Date/Integer/String
        ' and ByRef Single parameters of liretarifss. The incoming prixuB14 is not read.
        datebase = datebase14
        specia = speciaB14
        convention = conventB14
        zonetarif = zontarifB14
        prestation = prestaB14
        codres = liretarifss(datebase, specia, convention, zonetarif, prestation, prixprest, majodjf, majonuit)
        If codres < 0 Then
            Return (codres)
        End If
        ' Example: a tariff of 23 plus a supplement of 5 gives 28. A fee of 30 gives a base of 28,
        ' and a fee of 25 gives 25.
        prixprest = prixprest + Majofin
        If prixprest < honorB14 Then
            baseB14 = prixprest
            codres = 1
        Else
            baseB14 = honorB14
            codres = 1
        End If

        Return (codres)
    End Function

    ''' <summary>
    ''' For dental specialties, certain codes are dated from the last service instead of the act:
    ''' SPR, SC and TO for 19 and 36, and PRO, SCM and ORT for 18. For other specialties datebase is
    ''' left unchanged.
    ''' </summary>
    Public Function traitB1bis(ByRef datacte, ByRef datderpres, ByRef datebase, ByRef spezia, ByRef Prestation)

        Select Case spezia

            Case 19, 36
                If Prestation = "SPR" Or Prestation = "SC" Or Prestation = "TO" Then
                    datebase = datderpres
                Else
                    datebase = datacte
                End If
            Case 18
                ' traitement différent si prestation = PRO, ORT et SCM
                If Prestation = "PRO" Or Prestation = "SCM" Or Prestation = "ORT" Then
                    datebase = datderpres
                Else
                    datebase = datacte
                End If
        End Select

        Return CShort(1)
    End Function
    Public Function traitB2(ByVal datebase2 As Date, ByVal speciab2%, ByRef conventB2%, ByVal prestab2 As String, ByVal zontarifb2%, ByRef prixuB2 As Double) As Short
        Dim codres As Integer

        ' Only the price is wanted here. The literal zeros take the two supplement outputs, so
        ' those results are discarded.
        codres = liretarifss(datebase2, speciab2, conventB2, zontarifb2, prestab2, prixuB2, 0, 0)
        Return (codres)
    End Function
    ''' <summary>
    ''' Base for code 035 comes from APPAREILS, taking FTN or FTR by age or by exam count, capped by
    ''' the fee. If no row matches, baseB4 keeps its incoming value.
    ''' </summary>
    Public Function traitB4(ByRef datinstalB4, ByRef clasaparB4, ByRef zonimplanB4, ByRef numexamB4, ByRef honorB4, ByRef baseB4) As Short
        'traitement base spécite des scannographie justifiée par le sfr
        'datinstal =0 cela implique que l'on calcul le dixdu sfr en utilisant le palier le plus ancien

        Dim sqlsca As String

        ' 1 / 8 / 1991 is evaluated as a division, so the threshold is the OLE date of that small
        ' quotient, seconds after the 30 Dec 1899 epoch. Only zero or near-zero installation dates
        ' take this branch, as the comment above expects.
        If datinstalB4 < Date.FromOADate(1 / 8 / 1991) Then
            sqlsca = (" select * from APPAREILS where classe = '" & Replace(Trim(clasaparB4), "'", "''") & "'")
            snapsca = bdd.OpenRecordset(sqlsca, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            If Not (snapsca.EOF And snapsca.BOF) Then
                snapsca.MoveFirst()
                ' DateDiff by year counts calendar-year boundaries crossed, not full years
                ' elapsed. Under 7 selects FTN.
                If DateDiff(DateInterval.Year, datinstalB4, Now) < 7 Then
                    baseB4 = snapsca.Fields("FTN").Value
                Else
                    baseB4 = snapsca.Fields("FTR").Value
                End If
            End If
        Else
            sqlsca = (" select * from APPAREILS where classe = '" & Replace(Trim(clasaparB4), "'", "''") & "'" & "AND zone = '" & Replace(Trim(zonimplanB4), "'", "''") & "'")
            snapsca = bdd.OpenRecordset(sqlsca, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
            If Not (snapsca.EOF And snapsca.BOF) Then
                snapsca.MoveFirst()
                ' Above the threshold for the class and zone the FTR amount applies. At or below
                ' it, FTN applies.
                If numexamB4 > snapsca.Fields("seuil").Value Then  ' la valeur du seuil doit etre un multiple de 50
                    baseB4 = snapsca.Fields("FTR").Value
                Else
                    baseB4 = snapsca.Fields("FTN").Value
                End If
            End If
        End If

        snapsca.Close()
        snapsca = Nothing

        ' The base is the smaller of the device amount and the fee. With equal values the fee is
        ' used.
        If baseB4 < honorB4 Then  ' prix à la base pour cet appareil
            baseB4 = baseB4
        Else                       'prix base fixé en entrée
            baseB4 = honorB4
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Base for code 753. The threshold is read from the first row for the class, and FTN from the
    ''' row for the class and zone. If nothing is found the amount stays 0, so a positive fee gives
    ''' a base of 0.
    ''' </summary>
    Public Function traitB5(ByRef datinstalB5, ByRef clasaparB5, ByRef zonimplanB5, ByRef numexamB5, ByRef honorB5, ByRef baseB5) As Short
        Dim sqlirm As String
        Dim ftrspirm As Single

        sqlirm = (" select * from APPAREILS where classe = '" & Replace(Trim(clasaparB5), "'", "''") & "'")
        snapirm = bdd.OpenRecordset(sqlirm, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        If Not (snapirm.EOF And snapirm.BOF) Then
            snapirm.MoveFirst()
            If numexamB5 > snapirm.Fields("seuil").Value Then  ' la valeur du seuil doit etre un multiple de 50
                ftrspirm = snapirm.Fields("FTR").Value
            Else
                sqlirm = (" select * from APPAREILS where classe = '" & Replace(Trim(clasaparB5), "'", "''") & "'" & "AND zone = '" & Replace(Trim(zonimplanB5), "'", "''") & "'")
                snapirm.Close()
                snapirm = Nothing
                snapirm = bdd.OpenRecordset(sqlirm, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
                If Not (snapirm.EOF And snapirm.BOF) Then
                    snapirm.MoveFirst()
                    ftrspirm = snapirm.Fields("FTN").Value
                End If
            End If
        End If
        snapirm.Close()
        snapirm = Nothing
        If ftrspirm < honorB5 Then  ' prix à la base pour cet appareil
            baseB5 = ftrspirm
        Else                       'prix base fixé en entrée
            baseB5 = honorB5
        End If
        Return 1
    End Function


    ''' <summary>
    ''' Decides whether the supplement is fixed only (F) or may be a percentage (P). For example, K
    ''' with coefficient 20 gives P, and with coefficient 10 gives F. This routine always returns 1.
    ''' </summary>
    Public Function traitB6(ByRef speciaB6, ByRef prestaB6, ByRef coef6, ByRef prestacompl6, ByRef natmajB6) As Short
        Select Case prestaB6
            Case "V", "VS", "VNP", "C", "CS", "CNP", "A", "AM", "SFI"
                natmajB6 = "F"
            Case "K", "KA", "KC", "KE", "Z", "ZN", "D", "DC", "SC", "SCM", "SF"
                If coef6 < 15 Then
                    natmajB6 = "F"
                Else
                    natmajB6 = "P"
                End If
            Case Else
                natmajB6 = "F"
        End Select
        Return 1
    End Function

    ''' <summary>
    ''' Used by baserembaux, where only table supplements apply. N and F give natmaj F and return 1.
    ''' Other codes return 0 and leave natmaj unchanged.
    ''' </summary>
    Public Function traitB6bis(ByRef prestaB6b, ByRef prestacompl6b, ByRef natmajB6bis) As Short
        traitB6bis = 0
        Select Case prestacompl6b
            Case "N", "F"
                natmajB6bis = "F"
                Return (1)
            Case Else

        End Select
    End Function
    Public Function traitB7(ByRef coef7, ByRef prixuB2, ByRef majob7) As Short
        ' 10 % of coefficient × price. For example, coefficient 20 and price 25 give 50.
        majob7 = coef7 * 10 * prixuB2 / 100
        Return (1)
    End Function

    Public Function traitB8(ByRef datebase8, ByRef speciaB8, ByRef conventB8, ByRef prestaB8, ByRef zontarifB8, ByRef majob8) As Short
        Dim datebase As Date
        Dim specia As Integer
        Dim convention As Integer
        Dim zonetarif As Integer
        Dim prestation As String
        Dim prixgeneric As Single
        Dim majodjf8 As Single
        Dim majonuit8 As Single

        datebase = datebase8
        specia = speciaB8
        convention = conventB8
        zonetarif = zontarifB8
        prestation = prestaB8
        prixgeneric = 0
        majodjf8 = 0
        ' The caller's value is passed as the Majornuit output, but liretarifss overwrites it on
        ' success and zeroes it when no tariff is found.
        majonuit8 = majob8
        traitB8 = liretarifss(datebase, specia, convention, zonetarif, prestation, prixgeneric, majodjf8, majonuit8)
        majob8 = majonuit8
        Return (traitB8)
    End Function
    Public Function traitB9(ByRef prixuB2, ByRef natmajB6, ByRef majob7, ByRef majob8, ByRef MajoB9) As Short
        'Majoration retenues le plus fovorable 
        'Ps majoration retenue pour chir qui pratique l actepour laquel il y a dépassement sans qu il ait entreprie la demarche conventionnelle
        traitB9 = 0

        If natmajB6 = "F" Then
            MajoB9 = majob8
            Return (1)
        End If
        If natmajB6 = "P" Then
            ' Keeps the larger supplement, with the percentage capped at 15 × price. For example,
            ' price 25, percentage 50 and table 35 give 50, since 50 is below 375. When natmaj is
            ' neither F nor P, the function returns 0 and leaves MajoB9 unchanged.
            If majob7 <= majob8 Then
                MajoB9 = majob8
                Return (1)
            Else
                ' 08/02/2010 : nouveau calcul de la majo
                If majob7 < prixuB2 * 15 Then
                    MajoB9 = majob7
                    Return (1)
                Else
                    MajoB9 = prixuB2 * 15
                    Return (1)
                End If
            End If
        End If
    End Function
End Module
End Namespace
