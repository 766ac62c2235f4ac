' Prints the header of a prescription page onto the supplied Graphics: the prescriber's
' letterhead, the patient identity, the fund line, an INS DataMatrix code and the prescription
' date. The letterhead comes from the current doctor record, or from the titular doctor's record
' when a substitute has none. Every later block is placed through the module-level printerX,
' printerY and printerFont, which each step reads and advances. Coordinates are read from an INI
' section chosen by s1, so "non_ald" and "ald" pages use different anchor keys. Identity text is
' drawn first and the date last, and any exception ends the run with a message box and a False
' result.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports Teleservices
Imports Teleservices.ImprimanteUtil
Imports Teleservices.structures_publiques_cartevitale
Imports ZenveLio
Imports ZenveLio.Strfse

Partial Module basImprimante

    ''' <summary>
    ''' Returns True unless an exception occurs. s1 selects both the letterhead field and the INI
    ''' layout keys; any other value leaves entete empty and keeps printerX and printerY at their
    ''' previous values. sansEntete skips the letterhead and forces a fixed identity position.
    ''' </summary>
    Public Function imprime_entete_new(ByRef ev As PrintPageEventArgs,
                                       ByRef graphic As Graphics,
                                       ByRef s1 As String,
                                       ByVal datePrescription As String,
                                       ByRef Imprimante As Teleservices.ImprimanteUtil.TypeImprimante,
                                       ByRef defaultFont As Font,
                                       ByVal sansEntete As Boolean) As Boolean

        ' Static, so one RtfPrinter instance lives across calls. Its printerY is resynchronised
        ' from ImprimanteUtil on the next line before each use.
        Static rtfprinter As Teleservices.RtfPrinter = New Teleservices.RtfPrinter
        Dim entete As String = ""
        Dim age As String
        Dim amo As String
        Dim mois_age As Short
        Dim margeGauche As Short

        rtfprinter.printerY = Teleservices.ImprimanteUtil.printerY

        ' Wraps the page event arguments so the RTF printer draws on the same page as the rest of
        ' the header.
        Dim cImpression As New Teleservices.clImpressionStandard
        cImpression.ev = ev

        Try
            imprime_entete_new = True
            margeGauche = 65

            ' Loads the current doctor into tbMedecin. The fallback below may reload it with the
            ' titular doctor, so afterwards tbMedecin does not always hold the current doctor.
            SelEnrTb(Medecin.NumMedecin, tbMedecin)

            Select Case s1
                Case "non_ald"
                    entete = tbMedecin.Fields("entete_ordo_printer").Value
                Case "ald"
                    entete = tbMedecin.Fields("entete_ordo_ald_printer").Value
            End Select

            ' Prise en compte de l'en-tête du titulaire pour un remplaçant -> 27/11/08

            If FlgMedecinRemplacant(Medecin.NumMedecin) And Trim(entete) = "" Then

                ' Only reached for a substitute whose own letterhead for this s1 is blank or
                ' spaces; the titular's letterhead is used instead.
                SelEnrTb(Medecin.NumMedecinTitulaire, tbMedecin)

                If s1 = "non_ald" Then
                    entete = tbMedecin.Fields("entete_ordo_printer").Value
                ElseIf s1 = "ald" Then
                    entete = tbMedecin.Fields("entete_ordo_ald_printer").Value
                End If

            End If

            ' A birth date that IsDate rejects is repaired when positions 7 to 10 hold a numeric
            ' year, so "00/00/1985" becomes "01/01/1985". Otherwise the value is passed on
            ' unchanged.
            Dim ddn As String
            ddn = tbPatient.Fields("date_nais").Value
            If Not IsDate(ddn) Then
                Dim annee As String
                annee = Mid(ddn, 7, 4)
                If IsNumeric(annee) Then
                    ddn = "01/01/" & annee
                End If
            End If

            ' Age in whole calendar months between the birth date and sDateJour, used only for the
            ' weight decision below. CShort throws if the difference exceeds Short range, which
            ' lands in the Catch.
            mois_age = CShort(DateDiff(DateInterval.Month, CDate(complete_date_nais(ddn)), CDate(sDateJour)))

            Dim num_var As Integer
            Dim v As Object

            'Le 08/04/2020 : rajout du controle sur la présence non null de la variable "poids" appelé depuis la palette outil du template ordo
            If bpref(iPref_AffichePoids) Then
                ' With the weight preference on, the weight variable is read at any age and a zero
                ' value is kept as it is.
                num_var = calcul_num_var_ext(9, 5)
                v = valeur_variable(num_var, True)
            Else

                ' Otherwise weight is read only for patients at or under vpref(2) months. A
                ' numeric zero is turned into DBNull so no "Poids : 0 kg" line appears, and older
                ' patients get DBNull directly.
                If mois_age <= vpref(2) Then
                    num_var = calcul_num_var_ext(9, 5)
                    v = valeur_variable(num_var, True)

                    If Not IsDBNull(v) Then
                        If Val(v) = 0 Then v = DBNull.Value
                    End If

                Else
                    v = DBNull.Value

                End If

            End If


            If Not sansEntete Then
                ' Letterhead text starting with "{\rtf1" goes through the RTF printer. Anything
                ' else is handed to imprATX45 with the printer's left offset converted from twips
                ' to pixels.
                If Mid(entete, 1, 6) = "{\rtf1" Then
                    rtfprinter.initialiserImpressionRTF(cImpression, entete, defaultFont, False)
                    rtfprinter.imprRTF(cImpression, defaultFont, False)
                Else
                    imprATX45(ev, graphic, entete, _TwipsToPixelsX(Imprimante.ScaleLeft), defaultFont)
                End If
            End If

            ' The identity block uses size 8 in the configured printer font; it is replaced by a
            ' size 12 font before the date.
            printerFont = New Font(Parametres.Imprimante.NamePolice, 8)

            Select Case s1
                Case "non_ald"
                    ' INI values are scaled by 56.7 into the twip units that printerX and printerY
                    ' hold. For example, an X3 of 115 gives CInt(6520.5) = 6520, since CInt rounds
                    ' halves to even.
                    printerX = CInt(LecIniVal("Ordonnance", "X3") * 56.7)
                    printerY = CInt(LecIniVal("Ordonnance", "Y3") * 56.7)
                Case "ald"
                    printerX = CInt(LecIniVal("Ordonnance_ald", "X7") * 56.7)     'X7 1ère ligne adresse assuré
                    printerY = CInt(LecIniVal("Ordonnance_ald", "Y7") * 56.7)     'Y7 1ère ligne adresse assuré
            End Select

            ' Without a letterhead the INI position is ignored and the identity starts at the
            ' fixed twip coordinates below.
            If sansEntete Then
                printerX = 6520
                printerY = 1701
            End If

            printerY = CInt(printerY + _PixelsToTwipsY(10))


            ' imprimer l'identité
            Dim yTmp As Single

            ' Keeps the block's starting X despite the variable name, so later lines can realign
            ' at a fixed indent after the civility text has moved printerX.
            yTmp = printerX

            'Le 15/03/2019
            'il ne faut pas reinitialiser la positionY de l'impression partielle du homoncule
            'mais conserver cette position
            If FlgOrdoDuplicata1page Then
                printerY = printerY + iSauvePositionY
            End If

            ' INS data is fetched once here and used both for the social security line and for the
            ' DataMatrix code further down.
            Dim expectedDMP As Structures_publiques_services.INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(patient.NumPatient)

            'historique pour ne pas venir Patient en base a chaque impression
            Dim sexeTmp As String
            ' This branch runs when fseAnonyme is zero or positive. It prints a fixed anonymous
            ' identity and reads none of the patient record fields used in the Else branch.
            If Not facfse.ident.fseAnonyme < 0 Then
                graphic.DrawString("<< PATIENT ANONYME >>", printerFont, printerBrush,
                                          _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                          _TwipsToPixelsY(printerY))
                printerY = CInt(printerY + _PixelsToTwipsY(printerFont.Height - 1))

                'Le 18/06/2019
                graphic.DrawString("N° SS : 2 55 55 55 " & Convert.ToString(Interface_entree_cps.getCaisseExecutant()).PadLeft(3, "0"c) & " 042",
                                          printerFont, printerBrush,
                                          _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                          _TwipsToPixelsY(printerY))

            Else
                ' bpref(22) prints a civility for sexe codes 1 to 3 and an empty string for other
                ' codes. printerX is then shifted right by the measured width so the next text
                ' follows on the same line.
                If bpref(22) = True Then
                    sexeTmp = ""
                    If tbPatient.Fields("sexe").Value = 1 Then
                        sexeTmp = "Monsieur "
                    ElseIf tbPatient.Fields("sexe").Value = 2 Then
                        sexeTmp = "Madame "
                    ElseIf tbPatient.Fields("sexe").Value = 3 Then
                        sexeTmp = "Mademoiselle "
                    End If
                    graphic.DrawString(sexeTmp, printerFont, printerBrush,
                                               _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                               _TwipsToPixelsY(printerY))
                    printerX = CInt(printerX + _PixelsToTwipsX(graphic.MeasureString(sexeTmp, printerFont).Width))
                End If

                AjouteJournal("Avant nom", True)

                Dim prenomNaissance As String = ""
                ' bpref(23) decides whether the birth first name or the birth name comes first.
                ' Both lines go in one string separated by vbNewLine and are drawn by
                ' ImprimeChaineNewPrinter.
                If bpref(23) = True Then
                    prenomNaissance = "1er Prénom de Naissance : " + tbPatient.Fields("prenom").Value + vbNewLine +
                        "Nom de Naissance : " + tbPatient.Fields("nom_fille").Value
                Else
                    prenomNaissance = "Nom de Naissance : " + tbPatient.Fields("nom_fille").Value + vbNewLine +
                        "1er Prénom de Naissance : " + tbPatient.Fields("prenom").Value
                End If
                ImprimeChaineNewPrinter(ev, graphic, prenomNaissance, Imprimante, False, 0, 0, 0, False)

                'Le 10/07/2024 : rajout impression du nom et prénom actuellement utilisé par la patient qui a déjà été modifié dans sa fiche patient via l'INSI
                If (((Teleservices.fonctionsCommunes.videsinull(tbPatient.Fields("prenomUtilise"))).Length > 0) Or
                    ((Teleservices.fonctionsCommunes.videsinull(tbPatient.Fields("nom"))).Length > 0)) _
                    And bpref(iPref_TestNomPrenomUtiliseOrdo) Then

                    ' The used-name block prints when its preference is on and either
                    ' prenomUtilise or nom is non-empty. An empty used first name falls back to
                    ' the birth first name, while an empty nom prints blank after its label.
                    prenomNaissance = ""
                    Dim prenomActuel As String = Teleservices.fonctionsCommunes.videsinull(tbPatient.Fields("prenomUtilise"))
                    If prenomActuel.Length = 0 Then
                        prenomActuel = tbPatient.Fields("prenom").Value
                    End If
                    Dim nomActuel As String = Teleservices.fonctionsCommunes.videsinull(tbPatient.Fields("nom"))
                    If bpref(23) = True Then
                        prenomNaissance = "Prénom Utilisé : " + prenomActuel + vbNewLine +
                            "Nom Utilisé :" + nomActuel
                    Else
                        prenomNaissance = "Nom Utilisé :" + nomActuel + vbNewLine +
                        "Prénom Utilisé :" + prenomActuel
                    End If
                    ImprimeChaineNewPrinter(ev, graphic, prenomNaissance, Imprimante, False, 0, 0, 0, False)
                End If


                'Le 20/05/2020
                'impression de la date de naissance que si elle est renseignée
                'impression de l'age que si date de naissance renseignée, idem si sexe indiquée
                'impression du mot né ou née (sauf pour les bébés anonymes car on ne connait pas leur sexe)
                age = ""
                ' For sexe codes below 4, the raw birth date is printed only when bpref(31) is
                ' set. Codes 4 and above go through age_calcul with the date reformatted as
                ' dd/mm/yy. An empty result gets no prefix.
                If tbPatient.Fields("sexe").Value < 4 Then
                    If bpref(31) Then age = tbPatient.Fields("date_nais").Value
                Else
                    age = age_calcul(VB6.Format(tbPatient.Fields("date_nais").Value, "dd/mm/yy"), 0, 3, Nothing)
                End If

                If age.Length > 0 Then
                    ' Codes 1 and 4 take the masculine "Né le", and codes 2, 3 and 5 take the
                    ' feminine "Née le"; any other code leaves the text without a prefix.
                    Select Case tbPatient.Fields("sexe").Value
                        Case 1, 4
                            age = "Né le " & age
                        Case 2, 3, 5
                            age = "Née le " & age
                    End Select
                End If

                ImprimeChaineNewPrinter(ev, graphic, age, Imprimante, False, 0, 0, 0, False)
                ' Realigns at yTmp plus 6 × 56.7 = 340.2 twips, rounded by CInt. With the fixed
                ' start of 6520 this gives 6860.
                printerX = CInt(yTmp + 6 * 56.7)

                ' The weight line appears only when v still carries a value after the age rule
                ' above. printerY then advances by one font height less one pixel.
                If TestPasNull(v) Then
                    graphic.DrawString("Poids : " & v & " kg", printerFont, printerBrush,
                                               _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                               _TwipsToPixelsY(printerY))
                    printerY = CInt(printerY + _PixelsToTwipsY(printerFont.Height - 1))
                End If

                age = ""
                printerX = CInt(yTmp + 6 * 56.7)

                ' The sex line appears when the code is 4 or above, or when no civility was
                ' printed. Because age was just cleared, it holds only the sex label.
                If tbPatient.Fields("sexe").Value >= 4 Or bpref(22) = False Then

                    If age <> "" Then
                        age = age & " "
                    End If

                    Select Case tbPatient.Fields("sexe").Value
                        Case 1, 4
                            age = age & "Sexe: Masculin"
                        Case 2, 3, 5
                            age = age & "Sexe: Féminin"
                    End Select
                End If

                If age <> "" Then

                    graphic.DrawString(age, printerFont, printerBrush,
                                               _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                               _TwipsToPixelsY(printerY))
                    printerY = CInt(printerY + _PixelsToTwipsY(printerFont.Height - 1))
                End If

                ' ====================================================================
                ' 27/04/2006 - numéro de sécurité sociale issu du calcul de la clé
                ' 13/07/2017 : ajout caractère supplementaire
                ' ====================================================================

                AjouteJournal("Après sexe", True)

                printerX = CInt(yTmp + 6 * 56.7)


                ' With no INS history, or when the latest entry is not qualified, the plain num_ss
                ' field is printed; only a qualified identity prints the INS matricule.
                If expectedDMP.ins_histo.Count = 0 Then
                    graphic.DrawString("N° SS : " + tbPatient.Fields("num_ss").Value, printerFont, printerBrush,
                                                 _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                                 _TwipsToPixelsY(printerY))


                ElseIf expectedDMP.ins_histo(0).statut <> Structures_publiques_services.statutIdentite.qualifiee Then
                    graphic.DrawString("N° SS : " + tbPatient.Fields("num_ss").Value, printerFont, printerBrush,
                                                 _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                                 _TwipsToPixelsY(printerY))

                Else

                    Dim libelleTmp As String = ""
                    ' The label is "NIR" only when the OID equals the production NIR OID; every
                    ' other OID is labelled "NIA".
                    If expectedDMP.ins_histo(0).OID = DMPLibrary.ServicesDMP.BaseService.oidNIR_Prod Then
                        libelleTmp = "NIR"
                    Else
                        libelleTmp = "NIA"
                    End If

                    Dim lieuNaissance As String = ""
                    ' The birthplace code is appended only when it is present and its preference
                    ' is enabled.
                    If Teleservices.fonctionsCommunes.videsinothing(expectedDMP.LieuNaissance).Length > 0 And bpref(iPref_TestLieuNaissOrdo) Then
                        lieuNaissance = ", INSEE.Nais. : " + expectedDMP.LieuNaissance
                    End If

                    graphic.DrawString("Matricule INS : " + expectedDMP.ins_histo(0).num_identifiant + expectedDMP.ins_histo(0).cle + " (" + libelleTmp + ")" + lieuNaissance, printerFont, printerBrush,
                                         _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                         _TwipsToPixelsY(printerY))

                    'Le 21/05/2021 : réintroduction des prénoms de naissance si HDSi initialisé (pref(82)
                    If Teleservices.fonctionsCommunes.videsinothing(expectedDMP.prenoms).Length > 0 And bpref(82) Then
                        ' Birth first names go on their own line below the matricule, so printerY
                        ' advances before drawing.
                        printerY = CInt(printerY + _PixelsToTwipsY(printerFont.Height - 1))
                        graphic.DrawString("Prénoms de Naissance : " + expectedDMP.prenoms, printerFont, printerBrush,
                                                     _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                                     _TwipsToPixelsY(printerY))
                    End If

                End If
            End If


            ' Closes the identity block. A value extracted from amo seeds the fund label, and the
            ' Vitale fund and centre replace it when both are non-empty.
            printerY = CInt(printerY + _PixelsToTwipsY(printerFont.Height - 1))
            amo = tbPatient.Fields("amo").Value
            age = StringUtil.Extr(amo, 0)
            age = StringUtil.Extr(amo, 0)

            ' No fund line is drawn and printerY does not advance when en_SMG is set.
            If facfse.ident.en_SMG Then
            Else
                If VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) <> "" And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) <> "" Then
                    age = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & " - " & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
                End If

                'Le 16/06/2019
                printerX = CInt(yTmp + 6 * 56.7)

                graphic.DrawString("Caisse : " + age, printerFont, printerBrush,
                                   _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                   _TwipsToPixelsY(printerY))
                printerY = CInt(printerY + _PixelsToTwipsY(printerFont.Height - 1))
            End If


            'Le 16/06/2019 : Pb de superposition
            If expectedDMP IsNot Nothing Then
                ' The code is drawn only for a qualified INS that yields a non-empty encoded
                ' string from creerQrCodeINS.
                If expectedDMP.ins_histo.Count > 0 Then
                    If expectedDMP.ins_histo(0).statut = Structures_publiques_services.statutIdentite.qualifiee Then

                        'Création du QR Code si INS récupérable
                        Dim drawFont As New System.Drawing.Font("Arial", 8)
                        Dim drawBrush As New System.Drawing.SolidBrush(System.Drawing.Color.Black)

                        'test d'ajout
                        Dim result As String = INSservice.creerQrCodeINS(expectedDMP, patient.DateNaissance)

                        If result.Length > 0 Then

                            ' The image sits 125 units left of the visible right edge at y = 60
                            ' and is drawn 80 by 80. For example, a width of 827 gives x = 702,
                            ' the image ends at 782, and the vertical caption sits at 784.
                            Dim datam As Integer = CInt(graphic.VisibleClipBounds.Width - 125)
                            Dim taillequrcode As Integer = 60

                            '  Appel à la fonction de création de QR Code
                            Dim imagearenvoyer As Image = accesINS.RenderDataMatrix(result, datam, taillequrcode, 15)
                            '  Application de l'image

                            If imagearenvoyer IsNot Nothing Then

                                graphic.DrawImage(imagearenvoyer, datam, taillequrcode, 80, 80)
                                ' The image, string format, font and brush are disposed right
                                ' after drawing, because each page call creates new ones.
                                imagearenvoyer.Dispose()

                            End If

                            Dim FormatVertical As New StringFormat
                            FormatVertical.FormatFlags = StringFormatFlags.DirectionVertical

                            graphic.DrawString("INS à Scanner", drawFont, drawBrush, datam + 82, taillequrcode, FormatVertical)
                            FormatVertical.Dispose()

                        End If

                        drawFont.Dispose()
                        drawBrush.Dispose()

                    End If
                End If
            End If

            ' The date uses the same font family at size 12. Its position comes from X1/Y1 or
            ' X5/Y5, again scaled by 56.7 and moved down 10 pixels.
            printerFont = New Font(printerFont.FontFamily, 12, FontStyle.Regular)

            Select Case s1
                Case "non_ald"
                    printerX = CInt(LecIniVal("Ordonnance", "X1") * 56.7)
                    printerY = CInt(LecIniVal("Ordonnance", "Y1") * 56.7)
                Case "ald"
                    printerX = CInt(LecIniVal("Ordonnance_ald", "X5") * 56.7)
                    printerY = CInt(LecIniVal("Ordonnance_ald", "Y5") * 56.7)
            End Select

            printerY = CInt(printerY + _PixelsToTwipsY(10))

            'Le 16/03/2019
            'il ne faut pas reinitialiser la positionY de l'impression partielle du homoncule
            'mais conserver cette position
            If FlgOrdoDuplicata1page Then
                ' Applies the same saved offset as the identity block, so both stay aligned on a
                ' duplicate page.
                printerY = printerY + iSauvePositionY
            End If

            ' An empty datePrescription prints no date line.
            If datePrescription.Length > 0 Then
                graphic.DrawString("Le " & datePrescription, printerFont, printerBrush,
                                                               _TwipsToPixelsX(printerX) + _TwipsToPixelsX(Imprimante.ScaleLeft),
                                                               _TwipsToPixelsY(printerY))
            End If


        Catch ex As Exception
            ' Any failure, such as a date conversion or a missing field, shows the message and
            ' stack trace and returns False. Anything drawn before the failure stays on the page.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "imprime_entete")
            imprime_entete_new = False
        End Try

    End Function


End Module
