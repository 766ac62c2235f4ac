' Each procedure here writes billing-code reference data to the shared DAO database `bdd` by
' building SQL in the module-level `sqlstr` and opening recordsets with `dbOptions`. The
' fixed-update procedures apply one change set each by calling the module's keyed helpers with
' literal codes, range strings, amounts and validity dates; several of them run the same five-call
' sequence once for each new code. The lower procedures query T153, T21X, prestaass, prixprest and
' saisie_actes and then add, edit or delete rows. Option Compare Text makes VB string comparisons
' in this module case-insensitive; it has no effect on the SQL, which the database engine
' evaluates.
Option Compare Text
Imports DAO
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales


Namespace ZenveLio
Partial Module majbaseref
    ''' <summary>
    ''' Sets up code "MTJ" with five calls, all keyed on the same code and each passing False as the
    ''' second argument; the price validity runs from 24/08/2018 to 31/12/3999, the open-ended end
    ''' date used throughout this module.
    ''' </summary>
    Public Sub majbase_majFR162_MTJ()
        majbase_majprestation("MTJ", False,
                              "Majoration Transitoire Jeune Mayotte", "",
                              False, "S", "NGAP", "", "", False)

        majbase_majPrixActeListeSpecialites("MTJ", False,
                                            "1-18,20,32-35,37,38,41-49,69-80",
                                            96, 3.0, True,
                                            9, 35.0, 19.06,
                                            CDate("24/08/2018"), CDate("31/12/3999"))

        majbase_majprestadiv("MTJ", False, "O", "O",
                             "O", "N",
                             "N", 1, 1,
                             "N", "N",
                             70.0, 85.0, 85.0, 85.0, False, True)

        majbase_majprestaqual("MTJ", False,
                              True, True, True, True, True, True, True,
                              False, False, False,
                              True, True,
                              True,
                              False, False, False, False,
                              "", "", "", "16")

        majbase_majprestaassListe("MTJ", False,
                                  "CNP,CS,VNP,VS", 0)
    End Sub

    ''' <summary>
    ''' Order matters: nettoyerPrixprestation runs first, so an MTJ price row spanning
    ''' 24/08/2018–31/12/3999 has its finvalid cut to 30/08/2019 before the price call is repeated
    ''' with 31/08/2019 as its end date.
    ''' </summary>
    Public Sub majbase_majFR162_MTJv2()
        nettoyerPrixprestation("MTJ", CDate("31/08/2019"))
        majbase_majPrixActeListeSpecialites("MTJ", False,
                                        "1-18,20,32-35,37,38,41-49,69-80",
                                        96, 3.0, True,
                                        9, 35.0, 19.06,
                                        CDate("24/08/2018"), CDate("31/08/2019"))
        ' The second argument here is True, whereas every other helper call in this module passes
        ' False in that position.
        majbase_majSaisieActesListeSpecialites("MTJ", True,
                                           "MTJ",
                                           "1-18,20,32-35,37,38,41-49,69-80",
                                               "MTJ", 3, True,
                                               CDate("24/08/2018"), False)
    End Sub

    ''' <summary>
    ''' AIS and AMI share the range string "24", the start date 01/08/2018 and the trailing amounts
    ''' 9.15 and 8.5; FERIE is given the same 8.5.
    ''' </summary>
    Public Sub majbase_majInfirmieresAout2018()
        majbase_majPrixActeListeSpecialites("AIS", False,
                                        "24",
                                        0, 2.65, True,
                                        9, 9.15, 8.5,
                                        CDate("01/08/2018"), CDate("31/12/3999"))

        majbase_majPrixActeListeSpecialites("AMI", False,
                                        "24",
                                        0, 3.15, True,
                                        9, 9.15, 8.5,
                                        CDate("01/08/2018"), CDate("31/12/3999"))
        majbase_majsaisieactes("FERIE", False, "FERIE",
                               "24", "", 8.5, False, Nothing, True, False, False,
                               "", "", "")
    End Sub

    ''' <summary>
    ''' The APC and APV range strings are identical except around 78: APC has "76-80", which
    ''' includes 78, while APV lists "76,77,79,80", which leaves it out.
    ''' </summary>
    Public Sub majbase_majChirurgiensEtOrthophonistes()
        majbase_majPrixActeListeSpecialites("APC", False,
                                        "1-16,18,20,22,23,31,34,35,37,38,41-49,53,54,69-74,76-80",
                                        0, 50.0, True,
                                        9, 35.0, 19.06,
                                        CDate("01/04/2019"), CDate("31/12/3999"))
        majbase_majPrixActeListeSpecialites("APV", False,
                                        "1-16,18,20,22,23,31,34,35,37,38,41-49,53,54,69-74,76,77,79,80",
                                        0, 50.0, True,
                                        9, 35.0, 19.06,
                                        CDate("01/04/2019"), CDate("31/12/3999"))
        '---> Forfait Handicap en Orthophonie 27/08/2019
        majbase_majprestation("FOH", False, "Forfait Handicap Orthophonie", "",
                              False, "A", "NGAP", "", "", False)
        ' The three codes created below (FOH, FPH and MEO) all use the range string "28" and the
        ' start date 01/07/2019, and they differ only in amount: 50.0, 100.0 and 6.0.
        majbase_majPrixActeListeSpecialites("FOH", False,
                                        "28",
                                        0, 50.0, True,
                                        9, 35.0, 19.06,
                                        CDate("01/07/2019"), CDate("31/12/3999"))
        ' FOH and FPH pass "O" as the fourth flag, while MEO below and MTJ above pass "N"; the
        ' remaining arguments, including 60/80/80/80, are the same for all three orthophony codes.
        majbase_majprestadiv("FOH", False, "O", "O",
                             "O", "O",
                             "N", 1, 1,
                             "N", "N",
                             60.0, 80.0, 80.0, 80.0, False, True)
        majbase_majprestaqual("FOH", False,
                              True, True, True, True, True, True, True,
                              False, False, False,
                              True, True,
                              True,
                              False, False, False, False,
                              "", "", "", "")
        majbase_majprestaassListe("FOH", False, "AMO", 0)

        '---> Forfait Post Hospitalisation en Orthophonie le 27/08/2019
        majbase_majprestation("FPH", False, "Forfait Post Hospitalisation Orthophonie", "",
                              False, "S", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("FPH", False,
                                        "28",
                                        0, 100.0, True,
                                        9, 35.0, 19.06,
                                        CDate("01/07/2019"), CDate("31/12/3999"))
        majbase_majprestadiv("FPH", False, "O", "O",
                             "O", "O",
                             "N", 1, 1,
                             "N", "N",
                             60.0, 80.0, 80.0, 80.0, False, True)
        majbase_majprestaqual("FPH", False,
                              True, True, True, True, True, True, True,
                              False, False, False,
                              True, True,
                              True,
                              False, False, False, False,
                              "", "", "", "")
        majbase_majprestaassListe("FPH", False, "AMO", 0)

        '---> Majoration Enfant - Orthophonie le 27/08/2019
        majbase_majprestation("MEO", False, "Majoration Enfant Orthophonie", "",
                              False, "S", "NGAP", "", "", False)
        majbase_majPrixActeListeSpecialites("MEO", False,
                                        "28",
                                        0, 6.0, True,
                                        9, 35.0, 19.06,
                                        CDate("01/07/2019"), CDate("31/12/3999"))
        majbase_majprestadiv("MEO", False, "O", "O",
                             "O", "N",
                             "N", 1, 1,
                             "N", "N",
                             60.0, 80.0, 80.0, 80.0, False, True)
        ' The last string argument is "3" for MEO and "16" for MTJ, but empty for FOH and FPH.
        majbase_majprestaqual("MEO", False,
                              True, True, True, True, True, True, True,
                              False, False, False,
                              True, True,
                              True,
                              False, False, False, False,
                              "", "", "", "3")
        majbase_majprestaassListe("MEO", False,
                                  "AMO", 0)
    End Sub

    ''' <summary>
    ''' Sets compatibility values in three argument patterns, and then gives CNP and VNP entries at
    ''' 39.0 from 01/04/2018. Passing silencieux = True suppresses the closing message box, so the
    ''' procedure can run without user interaction.
    ''' </summary>
    Public Sub majbase_maj20180401(Optional silencieux As Boolean = False)
        majbase_majCompatibilitePrestation("G", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("GS", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("MCC", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("MCG", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("MCS", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("MEP", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("MPC", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("NFE", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("VG", 1, 1, 0, 0, 0, 2, 2)
        majbase_majCompatibilitePrestation("VGS", 1, 1, 0, 0, 0, 2, 2)

        ' CCP keeps 2 in the last two positions, whereas MSP and PEG use 1 there; the codes above
        ' all use 0,0,0 in the middle positions.
        majbase_majCompatibilitePrestation("CCP", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("MSP", 1, 1, 2, 2, 2, 1, 1)
        majbase_majCompatibilitePrestation("PEG", 1, 1, 2, 2, 2, 1, 1)
        'modif Informations ATTES version 8
        majbase_majsaisieactes("CNP", False, "CNP",
                                    75, "CNP", 39.0,
                                    False, CDate("01/04/2018"),
                                    True, False, False, "", "", "")
        majbase_majprixprest("CNP", False, 75, 0, 39.0, 0,
                                 9, 0, 0, CDate("01/04/2018"), CDate("31/12/3999"),
                                 True, True, True)

        majbase_majsaisieactes("VNP", False, "VNP",
                                    75, "VNP", 39.0,
                                    False, CDate("01/04/2018"),
                                    True, False, False, "", "", "")
        majbase_majprixprest("VNP", False, 75, 0, 39.0, 0,
                                 9, 0, 0, CDate("01/04/2018"), CDate("31/12/3999"),
                                 True, True, True)
        If Not silencieux Then
            MsgBox("Mise à jour terminée")
        End If

    End Sub

    Public Sub majbase_maj20180101_compatibilite()
        ' All three codes get the same pattern as CCP: 1,1,2,2,2,2,2.
        majbase_majCompatibilitePrestation("MCU", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("MRT", 1, 1, 2, 2, 2, 2, 2)
        majbase_majCompatibilitePrestation("MUT", 1, 1, 2, 2, 2, 2, 2)
    End Sub

    ''' <summary>
    ''' With exclups True, the procedure makes sure a T153 row exists for the code: it adds one only
    ''' when no row with that code exists at all. With exclups False, it removes the first row for
    ''' the code whose justifexo and natureassu are both empty or null. acteCCAM decides whether the
    ''' code is matched against the acteccam column or the prestation column. In every other
    ''' combination the table is left unchanged.
    ''' </summary>
    Public Sub majbase_majT153(ByVal prestation As String, _
                               ByVal sup As Boolean, _
                               ByVal exclups As Boolean, _
                               ByVal acteCCAM As Boolean, _
                               Optional ByVal justifexo As String = "", _
                               Optional ByVal natureassu As String = "")

        If acteCCAM = True Then
            ' Doubling each apostrophe keeps a code that contains a quote inside the SQL literal.
            ' The justifexo and natureassu arguments are never part of the query; only empty or
            ' null values of those columns match.
            sqlstr = "select * from T153 where acteccam='" & Replace(prestation, "'", "''") & "' and (justifexo='' or justifexo is null) and (natureassu='' or natureassu is null)"
        Else
            sqlstr = "select * from T153 where prestation='" & Replace(prestation, "'", "''") & "' and (acteccam='' or acteccam is null) and (justifexo='' or justifexo is null) and (natureassu='' or natureassu is null)"

        End If
        Dim mod153 As Recordset
        mod153 = bdd.OpenRecordset(sqlstr, _
                                       RecordsetTypeEnum.dbOpenSnapshot, _
                                       dbOptions)
        If (mod153.EOF = True) And (mod153.BOF = True) Then
            If exclups = True Then
                mod153.Close()
                mod153 = Nothing

                ' The query is widened to the code alone, so a row that already carries a
                ' justifexo or natureassu also prevents the insert.
                If acteCCAM = True Then
                    sqlstr = "select * from T153 where acteccam='" & Replace(prestation, "'", "''") & "'"
                Else
                    sqlstr = "select * from T153 where prestation='" & Replace(prestation, "'", "''") & "'"
                End If

                mod153 = bdd.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenSnapshot, dbOptions)

                If (mod153.EOF = True) And (mod153.BOF = True) Then
                    mod153.Close()
                    mod153 = Nothing

                    ' A snapshot cannot be edited, so the same code-only query is reopened as a
                    ' dynaset; it is known to be empty, and AddNew creates the only row for the
                    ' code.
                    mod153 = bdd.OpenRecordset(sqlstr, _
                                                RecordsetTypeEnum.dbOpenDynaset, _
                                                dbOptions)

                    mod153.AddNew()

                    ' The row stores the code in exactly one of the two columns and an empty
                    ' string in the other, which matches what the next lookup's "= '' or is null"
                    ' test expects.
                    If acteCCAM = True Then
                        mod153.Fields("prestation").Value = ""
                        mod153.Fields("acteCCAM").Value = prestation
                    Else
                        mod153.Fields("prestation").Value = prestation
                        mod153.Fields("acteCCAM").Value = ""

                    End If

                    mod153.Fields("justifexo").Value = justifexo

                    mod153.Fields("natureassu").Value = natureassu
                    mod153.Update(UpdateCriteria:=DAO.UpdateCriteriaEnum.dbCriteriaAny, _
                                  forceUpdate:=False)
                Else

                End If
            Else

            End If

        Else
            If exclups = False Then
                mod153.Close()
                mod153 = Nothing
                ' At this point sqlstr still holds the first, empty-qualifier query, so Delete
                ' removes only the first matching row even if several exist.
                mod153 = bdd.OpenRecordset(sqlstr, _
                                           RecordsetTypeEnum.dbOpenDynaset, _
                                           dbOptions)
                mod153.Delete()

            Else

            End If

        End If

        ' This closes whichever recordset is current at the end: the first snapshot, or the
        ' reopened snapshot or dynaset.
        mod153.Close()
        mod153 = Nothing
    End Sub

    ''' <summary>
    ''' Looks up the pair (noTable, presta) in T21X. When no row matches, one is added regardless of
    ''' sup; when rows match, the first one is deleted only if sup is True. noTable is an Integer,
    ''' so it is concatenated into the SQL without quotes.
    ''' </summary>
    Sub majbase_majT21X(ByVal noTable As Integer, ByVal presta As String, Optional ByVal sup As Boolean = False)
        Dim majT21Xb As Recordset
        majT21Xb = bdd.OpenRecordset("select * from T21X " _
                             & " where noTable = " & noTable & " and presta='" & Replace(presta, "'", "''") & "'",
                             RecordsetTypeEnum.dbOpenDynaset,
                             dbOptions)
        If majT21Xb.BOF And majT21Xb.EOF Then
            majT21Xb.AddNew()
            majT21Xb.Fields("notable").Value = noTable
            majT21Xb.Fields("presta").Value = presta
            majT21Xb.Update(updatecriteria:=DAO.UpdateCriteriaEnum.dbCriteriaAny)

        Else
            If sup Then
                majT21Xb.Delete()

            Else

            End If
        End If
        majT21Xb.Close()
    End Sub


    ''' <summary>
    ''' Rows are keyed by the triple presta/associe/specia. A missing triple is inserted whatever
    ''' sup is, and an existing one loses its first matching row only when sup is True.
    ''' </summary>
    Public Sub majbase_majprestaass(ByVal prestaSecondaire As String, _
                                  ByVal sup As Boolean, _
                                  ByVal prestaSupport As String, _
                                  ByVal specia As Integer)
        Dim majpr As Recordset
        sqlstr = "select * from prestaass where presta='" & Replace(prestaSecondaire, "'", "''") & "' and associe='" & Replace(prestaSupport, "'", "''") & "' and specia=" & specia
        majpr = bdd.OpenRecordset(sqlstr, _
                                   RecordsetTypeEnum.dbOpenDynaset, _
                                   dbOptions)
        If Not ((majpr.EOF = True) And (majpr.BOF = True)) Then
            If sup = True Then
                majpr.Delete()
            Else
            End If
        Else
            majpr.AddNew()
            majpr.Fields("presta").Value = prestaSecondaire
            majpr.Fields("associe").Value = prestaSupport
            majpr.Fields("specia").Value = specia
            majpr.Update(UpdateCriteria:=DAO.UpdateCriteriaEnum.dbCriteriaAny, _
                          forceUpdate:=False)
        End If
        majpr.Close()
        majpr = Nothing

    End Sub

    ''' <summary>
    ''' Trims price validity windows for a code so that none of them overlaps a new start date. The
    ''' table name is suffixed with posteuro, so it reads the same prixprest variant as the other
    ''' tariff tables.
    ''' </summary>
    Public Sub nettoyerPrixprestation(ByVal presta As String, _
                                      ByVal debutvaliditeNouvelleDate As Date)
        interface_entree_tarifs.majActesModifies(presta)
        sqlstr = "select * from prixprest" & posteuro & " where prestation='" & Replace(presta, "'", "''") & "'"
        Dim majprixpresta As Recordset

        majprixpresta = bdd.OpenRecordset(sqlstr, _
                    RecordsetTypeEnum.dbOpenDynaset, _
                    dbOptions)
        If (majprixpresta.BOF = True And majprixpresta.EOF = True) Then
        Else
            Do Until majprixpresta.EOF = True
                ' A row whose start is later than its end is first given the start date
                ' 01/07/2005. The next test reads the field after this rewrite, so a row from
                ' 01/09/2020 to 31/12/2019 is then treated as running from 01/07/2005.
                If CDate(majprixpresta.Fields("debutvalid").Value) > CDate(majprixpresta.Fields("finvalid").Value) Then
                    majprixpresta.Edit()
                    majprixpresta.Fields("debutvalid").Value = CDate("01/07/2005")
                    majprixpresta.Update(UpdateCriteria:=DAO.UpdateCriteriaEnum.dbCriteriaAny, _
                              forceUpdate:=False)
                End If
                ' The comparisons are strict: with a new date of 31/08/2019, a row from 24/08/2018
                ' to 31/12/3999 ends on 30/08/2019. A row that starts on 31/08/2019 or later, or
                ' ends on or before it, keeps its dates.
                If (debutvaliditeNouvelleDate > majprixpresta.Fields("debutvalid").Value And _
                    debutvaliditeNouvelleDate < majprixpresta.Fields("finvalid").Value) Then

                    majprixpresta.Edit()
                    majprixpresta.Fields("finvalid").Value = DateAdd(DateInterval.Day, -1, debutvaliditeNouvelleDate)
                    majprixpresta.Update(UpdateCriteria:=DAO.UpdateCriteriaEnum.dbCriteriaAny, _
                              forceUpdate:=False)

                End If
                majprixpresta.MoveNext()
            Loop
        End If
        majprixpresta.Close()

    End Sub


    ''' <summary>
    ''' Removes every saisie_actes row, in the posteuro-suffixed table, whose acte_saisi equals the
    ''' code, after the same majActesModifies call made by nettoyerPrixprestation.
    ''' </summary>
    Public Sub supprimerPrestationSaisieActes(ByVal presta As String)
        interface_entree_tarifs.majActesModifies(presta)
        sqlstr = "select * from saisie_actes" & posteuro & " where acte_saisi='" & Replace(presta, "'", "''") & "'"
        Dim majsaisieactes As Recordset
        majsaisieactes = bdd.OpenRecordset(sqlstr, _
                    RecordsetTypeEnum.dbOpenDynaset, _
                    dbOptions)
        If (majsaisieactes.BOF = True And majsaisieactes.EOF = True) Then
        Else
            Do Until majsaisieactes.EOF = True
                Dim prix_acte As Double = majsaisieactes.Fields("prix_acte").Value
                ' After a DAO Delete the current record is no longer valid, so MoveNext is needed
                ' to reach the next row; the loop stops at EOF once every matching row is gone.
                majsaisieactes.Delete()
                majsaisieactes.MoveNext()
            Loop
        End If
        majsaisieactes.Close()

    End Sub



End Module
End Namespace
