' Builds the 1820 to 2030 segments of the record list fsessv for the current billed line. Each
' mef_ function gets the next slot from ajouteindfsessv, sizes that slot's Fields array and sets
' FieldsCount to match, puts the segment number in Type, and stores the line number noprest in
' Fields(0) before the segment-specific values. Values come from shared module state: the entry
' saisiefse(indfse1), the billed line facfse.prest(saisiefse(indfse1).prestfac(indfse2))
' (deplafse2 in the _IDIK variants), noprest and the montant*1910 amounts. Callers must set these
' indexes before each call, and segments appear in fsessv in call order. The 18xx builders also
' add to nbgroup18xx, while mef_1910 and the 20xx builders do not. Option Compare Text makes the
' string tests here case-insensitive.
Option Compare Text
Imports Teleservices
Imports Teleservices.ChaineProcedure
Imports ZenveLio.RIB
Imports ZenveLio.Globales_pour_fse
Namespace ZenveLio
Partial Public Module ssvfse

#Region "mef"

    ''' <summary>
    ''' Adds one 1820 segment for the current billed line, with its CCAM justification code in
    ''' Fields(1), and bumps nbgroup18xx first.
    ''' </summary>
    Public Function mef_1820CCAM() As Object

        nbgroup18xx += 1
        '   envoyer données cotation
        indfsessv = ajouteindfsessv(indfsessv)

        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1820

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).codjustifCCAM
        ' An empty code skips the Asc test, because Asc raises an error on an empty string; the
        ' empty value already copied into Fields(1) is kept.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).codjustifCCAM = "" Then GoTo 100
        ' A code whose first character is NUL (Asc = 0) is sent as a single space instead.
        If Asc(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).codjustifCCAM) = 0 Then
            fsessv(indfsessv).Fields(1) = " "

        End If
100:
        Return CShort(1)

    End Function

    ''' <summary>
    ''' Looks up the device chosen for this entry (appasaisi) in the appareils table; when a row is
    ''' found, it copies the row into apparmt and then into an eight-field 1830 segment.
    ''' </summary>
    Public Function mef_1830() As Object

        ' Str puts a leading space before a positive number, so Trim is needed to build the WHERE
        ' clause: 12 gives ident=12 rather than ident= 12.
        majcsv.sqlstr = "select * from appareils where ident=" & Trim(Str(saisiefse(indfse1).appasaisi))

        snapcont = bdd.OpenRecordset(majcsv.sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot,
                                     dbOptions)
        ' EOF and BOF both true means no row, so the snapshot is closed and 1 is returned without
        ' counting a group or adding a segment.
        If snapcont.EOF And snapcont.BOF Then
            mef_1830 = 1
            snapcont.Close()
            snapcont = Nothing
            Exit Function
        End If
        snapcont.MoveFirst()
        ' The group counter moves only once a device row exists.
        nbgroup18xx += 1

        apparmt.discipline = videsinull(snapcont.Fields("discipline"))
        apparmt.modetraitement = videsinull(snapcont.Fields("modetraitement"))

        apparmt.identification = videsinull(snapcont.Fields("identification"))

        ' The installation date becomes twelve digits: four-digit year, month, day, 24-hour hour
        ' and minute.
        apparmt.Dateinstallation = videsinulldate(snapcont.Fields("Dateinstallation")).ToString("yyyyMMddHHmm")
        apparmt.Puissance = videsinull(snapcont.Fields("Puissance"))
        apparmt.zoneimplantation = videsinull(snapcont.Fields("zoneimplantation"))
        apparmt.numeroordre = videsinull(snapcont.Fields("numeroordre"))

        ' The snapshot is closed before the segment is built, since everything needed is now held
        ' in apparmt.
        snapcont.Close()
        snapcont = Nothing

        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(7) {}
        fsessv(indfsessv).FieldsCount = 8
        fsessv(indfsessv).Type = 1830

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = apparmt.discipline
        fsessv(indfsessv).Fields(2) = apparmt.modetraitement

        fsessv(indfsessv).Fields(3) = apparmt.identification

        fsessv(indfsessv).Fields(4) = apparmt.Dateinstallation
        fsessv(indfsessv).Fields(5) = apparmt.Puissance

        fsessv(indfsessv).Fields(6) = apparmt.zoneimplantation
        fsessv(indfsessv).Fields(7) = apparmt.numeroordre

        Return 1

    End Function


    ''' <summary>
    ''' Adds a 1840 segment holding the line's ep value and its datep converted to Date and
    ''' formatted; Fields(3) is always an empty string.
    ''' </summary>
    Public Function mef_1840() As Object

        nbgroup18xx += 1
        '   envoyer données cotation
        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(3) {}
        fsessv(indfsessv).FieldsCount = 4
        fsessv(indfsessv).Type = 1840

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).ep
        fsessv(indfsessv).Fields(2) = CType(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).datep, Date).ToString("yyyyMMddmmss")
        fsessv(indfsessv).Fields(3) = ""

        Return CShort(1)

    End Function

    ''' <summary>
    ''' Adds a 1850 segment whose second field is the constant 0, stored in the string array as "0".
    ''' </summary>
    Public Function mef_1850() As Object

        nbgroup18xx += 1
        '   envoyer données cotation
        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1850

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = 0

        Return CShort(1)

    End Function

    ''' <summary>
    ''' Adds a 1860 segment in which detaildent goes through CInt and a two-digit format, so 3
    ''' becomes "03"; a non-numeric value makes CInt throw.
    ''' </summary>
    Public Function mef_1860() As Object

        nbgroup18xx += 1
        '   envoyer données cotation
        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1860

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent).ToString("00")
        Return CShort(1)

    End Function

    ''' <summary>
    ''' Adds a 1870 segment from the entry's executantligne: numident, cleident, specia, zonetarif,
    ''' condexer, codeconv, RPPS split in two, and structure_Renamed.
    ''' </summary>
    Public Function mef_1870() As Object

        nbgroup18xx += 1
        '   envoyer données cotation
        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(9) {}
        fsessv(indfsessv).FieldsCount = 10
        fsessv(indfsessv).Type = 1870

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")

        ' Numeric identifiers are left-padded with zeros to 8 characters, so "1234567" becomes
        ' "01234567"; a non-numeric identifier is sent unchanged, and one of 8 or more characters
        ' is not cut.
        If IsNumeric(saisiefse(indfse1).executantligne.numident) Then
            fsessv(indfsessv).Fields(1) = saisiefse(indfse1).executantligne.numident.PadLeft(8, "0")
        Else
            fsessv(indfsessv).Fields(1) = saisiefse(indfse1).executantligne.numident
        End If

        fsessv(indfsessv).Fields(2) = zerosivide(saisiefse(indfse1).executantligne.cleident)
        ' specia and zonetarif both go through CInt and a two-digit format, so "7" becomes "07";
        ' both must be numeric.
        fsessv(indfsessv).Fields(3) = CInt(saisiefse(indfse1).executantligne.specia).ToString("00")
        fsessv(indfsessv).Fields(4) = CInt(saisiefse(indfse1).executantligne.zonetarif).ToString("00")
        fsessv(indfsessv).Fields(5) = saisiefse(indfse1).executantligne.condexer
        fsessv(indfsessv).Fields(6) = zerosivide(saisiefse(indfse1).executantligne.codeconv)

        ' RPPS is split into its first 10 characters and its last one, so "12345678901" gives
        ' "1234567890" and "1"; an empty RPPS gives two empty fields.
        fsessv(indfsessv).Fields(7) = Left(saisiefse(indfse1).executantligne.RPPS, 10)
        fsessv(indfsessv).Fields(8) = Right(saisiefse(indfse1).executantligne.RPPS, 1)
        fsessv(indfsessv).Fields(9) = saisiefse(indfse1).executantligne.structure_Renamed

        Return 1

    End Function


    ''' <summary>
    ''' Adds a 1880 segment carrying the entry's lieuexercice.
    ''' </summary>
    Public Function mef_1880() As Object

        nbgroup18xx += 1
        '   envoyer données cotation
        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1880

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = saisiefse(indfse1).lieuexercice
        Return CShort(1)

    End Function


    ''' <summary>
    ''' Adds a 1890 segment carrying the entry's identreseau.
    ''' </summary>
    Public Function mef_1890() As Object

        nbgroup18xx += 1
        '   envoyer données cotation
        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 1890

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = saisiefse(indfse1).identreseau

        Return CShort(1)

    End Function

    ''' <summary>
    ''' Adds a 1910 segment of five amounts taken from the montant*1910 module variables. Each
    ''' amount is multiplied by 100 and converted with CInt, so 23.5 becomes 2350; CInt rounds half
    ''' to even, so 0.125 becomes 12, not 13.
    ''' </summary>
    Public Function mef_1910() As Object

        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(5) {}
        fsessv(indfsessv).FieldsCount = 6
        fsessv(indfsessv).Type = 1910

        fsessv(indfsessv).Fields(0) = noprest
        fsessv(indfsessv).Fields(1) = CInt(montantf1910 * 100)
        fsessv(indfsessv).Fields(2) = CInt(montantr1910 * 100)
        fsessv(indfsessv).Fields(3) = CInt(montanta1910 * 100)
        fsessv(indfsessv).Fields(4) = CInt(montantc1910 * 100)
        fsessv(indfsessv).Fields(5) = CInt(montanttf1910 * 100)

        Return CShort(1)

    End Function


    ''' <summary>
    ''' Adds the 2000 segments of the billed line. How many segments there are, and which code goes
    ''' in Fields(1), depend on whether the line is CCAM, on donneeforcee(4),
    ''' forcagePlafondDesHonoraires and forcagePanachageProtheseDentaire, and on the AMO or NGAP
    ''' forcing counts.
    ''' </summary>
    Public Function mef_2000() As Object

        Dim i As Short


        '   envoyer données cotation
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM = True Then
            ' With donneeforcee(4) set, Fields(1) is "7" when forcagePlafondDesHonoraires is on
            ' and "5" otherwise. There is one segment when nbforcageAMO is 0, otherwise one
            ' segment per AMO forcing, all carrying the same code.
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).donneeforcee(4) = True Then
                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMO = 0 Then
                    indfsessv = ajouteindfsessv(indfsessv)
                    fsessv(indfsessv).Fields = New String(1) {}
                    fsessv(indfsessv).FieldsCount = 2
                    fsessv(indfsessv).Type = 2000

                    fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcagePlafondDesHonoraires Then
                        fsessv(indfsessv).Fields(1) = "7"
                    Else
                        fsessv(indfsessv).Fields(1) = "5"
                    End If

                Else

                    For i = 1 To facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMO
                        indfsessv = ajouteindfsessv(indfsessv)
                        fsessv(indfsessv).Fields = New String(1) {}
                        fsessv(indfsessv).FieldsCount = 2
                        fsessv(indfsessv).Type = 2000

                        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcagePlafondDesHonoraires Then
                            fsessv(indfsessv).Fields(1) = "7"
                        Else
                            fsessv(indfsessv).Fields(1) = "5"
                        End If
                    Next i
                End If

            ElseIf facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcagePlafondDesHonoraires And (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMO = 0 Or forcagePanachageProtheseDentaire) Then
                ' This branch is reached with donneeforcee(4) off, forcagePlafondDesHonoraires
                ' set, and either no AMO forcing or forcagePanachageProtheseDentaire set; it adds
                ' a single segment with "6" whatever nbforcageAMO is.
                indfsessv = ajouteindfsessv(indfsessv)
                fsessv(indfsessv).Fields = New String(1) {}
                fsessv(indfsessv).FieldsCount = 2
                fsessv(indfsessv).Type = 2000
                fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                fsessv(indfsessv).Fields(1) = "6"

            ElseIf facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMO > 0 Then
                ' Otherwise one segment is added per AMO forcing, indexed from 1. Fields(1) is "6"
                ' when forcagePlafondDesHonoraires is on, else forcageAMO(i); for example,
                ' nbforcageAMO = 2 with the flag off gives two segments holding forcageAMO(1) and
                ' forcageAMO(2). A CCAM line with no forcing at all gets no segment.
                For i = 1 To facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMO
                    indfsessv = ajouteindfsessv(indfsessv)
                    fsessv(indfsessv).Fields = New String(1) {}
                    fsessv(indfsessv).FieldsCount = 2
                    fsessv(indfsessv).Type = 2000
                    fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcagePlafondDesHonoraires Then
                        fsessv(indfsessv).Fields(1) = "6"
                    Else
                        fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcageAMO(i)
                    End If
                Next i
            End If

        Else

            ' A non-CCAM line adds a single 2000 segment, and only when NGAP forcings exist. Its
            ' Fields(1) comes from forcagePlafondDesHonoraires ("6") or from forcageacteNGAP(i).
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageacteNGAP > 0 Then
                indfsessv = ajouteindfsessv(indfsessv)
                fsessv(indfsessv).Fields = New String(1) {}
                fsessv(indfsessv).FieldsCount = 2
                fsessv(indfsessv).Type = 2000
                fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                For i = 1 To facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageacteNGAP
                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcagePlafondDesHonoraires Then
                        fsessv(indfsessv).Fields(1) = "6"
                    Else
                        fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcageacteNGAP(i)
                    End If
                Next i
            End If

        End If

        Return CShort(1)

    End Function

    ''' <summary> Version MASTER de ID IK version 3.10 pour gérer le double remboursement AMO/AMC
    ''' </summary>
    Public Function mef_2000_IDIK() As Object

        ' Adds the same segment type as mef_2000, but for the line at prestfac(deplafse2). A CCAM
        ' line yields one 2000 segment per AMO forcing, carrying forcageAMO(i) directly with no
        ' donneeforcee or forcagePlafondDesHonoraires handling, so nbforcageAMO = 0 adds nothing.
        Dim i As Short
        '   envoyer données cotation
        If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).prestaCCAM = True Then
            For i = 1 To facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).nbforcageAMO
                indfsessv = ajouteindfsessv(indfsessv)
                fsessv(indfsessv).Fields = New String(1) {}
                fsessv(indfsessv).FieldsCount = 2
                fsessv(indfsessv).Type = 2000
                fsessv(indfsessv).Fields(0) = noprest.ToString("0000")

                '-----------------------------  code (02) regle particuliere 
                fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).forcageAMO(i)
            Next i

        Else
            ' On the non-CCAM side, one segment is added only when NGAP forcings exist.
            If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).nbforcageacteNGAP > 0 Then
                indfsessv = ajouteindfsessv(indfsessv)
                fsessv(indfsessv).Fields = New String(1) {}
                fsessv(indfsessv).FieldsCount = 2
                fsessv(indfsessv).Type = 2000
                fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
                For i = 1 To facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).nbforcageacteNGAP
                    fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).forcageacteNGAP(i)
                Next i
            End If
        End If
        Return CShort(1)

    End Function

    ''' <summary>
    ''' Adds one 2010 segment per AMC forcing of the billed line, with forcageAMC(i) in Fields(1);
    ''' nbforcageAMC = 0 adds none.
    ''' </summary>
    Public Function mef_2010() As Object

        Dim i As Short
        ' A single AMC forcing that is just a space means nothing to send, so no segment is added;
        ' with two or more forcings, blank codes are still emitted.
        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMC = 1 Then
            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcageAMC(1) = " " Then Return CShort(1)
        End If
        '   envoyer données cotation
        For i = 1 To facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMC
            indfsessv = ajouteindfsessv(indfsessv)
            fsessv(indfsessv).Fields = New String(1) {}
            fsessv(indfsessv).FieldsCount = 2
            fsessv(indfsessv).Type = 2010

            fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
            fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcageAMC(i)

        Next i

        Return CShort(1)

    End Function

    ''' <summary>
    ''' Does the same work as mef_2010, but for the line at prestfac(deplafse2) instead of indfse2,
    ''' with the same skip for a single blank forcing.
    ''' </summary>
    Public Function mef_2010_IDIK() As Object

        Dim i As Short
        If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).nbforcageAMC = 1 Then
            If facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).forcageAMC(1) = " " Then Return CShort(1)
        End If
        '   envoyer données cotation
        For i = 1 To facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).nbforcageAMC
            indfsessv = ajouteindfsessv(indfsessv)
            fsessv(indfsessv).Fields = New String(1) {}
            fsessv(indfsessv).FieldsCount = 2
            fsessv(indfsessv).Type = 2010

            fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
            fsessv(indfsessv).Fields(1) = facfse.prest(saisiefse(indfse1).prestfac(deplafse2)).forcageAMC(i)

        Next i

        Return CShort(1)

    End Function
    ''' <summary>
    ''' Bug de l'api qui factures les actes NGAP avec une REM AMC
    ''' Cette fonction a pour but de corriger cette erreur
    ''' </summary>
    Public Function mef_2020_NGAP_SPECIALBUG(ByRef afaire As Object) As Object
        ' The result is 1 whether or not a segment is written; afaire only decides whether the
        ' 2020 segment is added.
        mef_2020_NGAP_SPECIALBUG = CShort(1) ' 29-04-2014
        ' afaire is an Object tested as a Boolean, so it must convert to True or False, such as a
        ' Boolean or a number where 0 is False.
        If afaire Then


            '   envoyer données cotation
            indfsessv = ajouteindfsessv(indfsessv)
            fsessv(indfsessv).Fields = New String(1) {}
            fsessv(indfsessv).FieldsCount = 2
            fsessv(indfsessv).Type = 2020

            fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
            ' baseremb is scaled by 100 and converted with CInt, so 16.5 becomes 1650.
            fsessv(indfsessv).Fields(1) = CInt(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).baseremb * 100.0#)
            'fin 29/04/2014
            mef_2020_NGAP_SPECIALBUG = CShort(1)
        End If
    End Function

    ''' <summary>
    ''' Adds a 2020 segment from an amount supplied by the caller, scaled by 100 with CInt; baseRemb
    ''' is ByRef but is left unchanged.
    ''' </summary>
    Public Function mef_2020_Direct(ByRef baseRemb As Double) As Short

        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 2020
        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = CInt(baseRemb * 100.0#)
        Return 1

    End Function
    ''' <summary>
    ''' Adds a 2020 segment for the line chosen by the explicit indexes i1 and i2 rather than
    ''' indfse1 and indfse2. It uses baserembthAMO times 100, so 7.2 becomes 720.
    ''' </summary>
    Public Function mef_2020(ByRef i1 As Short, ByRef i2 As Short) As Short


        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 2020

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = CInt(facfse.prest(saisiefse(i1).prestfac(i2)).baserembthAMO * 100.0#)
        Return 1


    End Function
    ''' <summary>
    ''' Adds a 2020 segment from a prestation_facturee passed in, using its baserembthAMO times 100,
    ''' so no index into facfse is needed.
    ''' </summary>
    Public Function mef_2020SMG(ByRef lignefacture As prestation_facturee) As Short


        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(1) {}
        fsessv(indfsessv).FieldsCount = 2
        fsessv(indfsessv).Type = 2020

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = CInt(lignefacture.baserembthAMO * 100.0#)
        Return 1


    End Function
    ''' <summary>
    ''' segment 2030 mode de tarification de l'acte le oui cotation
    ''' </summary>
    Public Function mef_2030() As Short


        ' Fields(1) is fixed to "O", and Fields(2) is the entry's cpreventionc passed through
        ' StringUtil.ucasejc.
        indfsessv = ajouteindfsessv(indfsessv)
        fsessv(indfsessv).Fields = New String(2) {}
        fsessv(indfsessv).FieldsCount = 3
        fsessv(indfsessv).Type = 2030

        fsessv(indfsessv).Fields(0) = noprest.ToString("0000")
        fsessv(indfsessv).Fields(1) = "O" ' cotation oui
        fsessv(indfsessv).Fields(2) = StringUtil.ucasejc(saisiefse(indfse1).cpreventionc)
        Return 1


    End Function
#End Region



End Module
End Namespace
