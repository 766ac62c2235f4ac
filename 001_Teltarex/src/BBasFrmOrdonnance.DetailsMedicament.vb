' Builds one plain-text report describing a drug record for display, and returns it as a string.
' The function only reads Medicament and appends fixed sections in order: an optional sales-unit
' block, the speciality block, SEMP base dosages, products and their composition, active
' substances, excipients, interactions, allergies, incompatibilities and the K correspondence.
' Most rows pair a label padded by BasChaine.ChaineCadreGauche with a value and end in CrLf.
' Teleservices.fonctionsCommunes.FlgDev adds internal codes and extra rows throughout. Option
' Compare Text makes every string comparison here case-insensitive, so "Comprimé" and "COMPRIMÉ"
' count as equal in the <> tests.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module BBasFrmOrdonnance

    ''' <summary>
    ''' Medicament is passed ByRef, but this function assigns none of its fields. It only reads them
    ''' and hands the record to CorrespondanceK and AffichageK at the end.
    ''' </summary>
    Public Function DetailsMedicament(ByRef Medicament As TypeMedicament) As String

        '***** Traitement ************************

        Dim i As Short
        ' J and k are reused as loop counters by several loops in turn. Each For resets them, so
        ' no value carries from one section to the next.
        Dim J As Short
        Dim k As Short
        ' Debut is the first product index listed in the product line: 1 in DCI mode and 0
        ' otherwise.
        Dim Debut As Integer
        ' NbClasse and TabClasse hold a working copy of the active-substance or excipient table,
        ' so duplicates can be merged without touching the record's own arrays.
        Dim NbClasse As Short
        Dim TabClasse() As TypeClasse
        ' ChaineDev stays empty unless FlgDev is set, so the class codes it carries show up only
        ' in developer output.
        Dim ChaineDev As String = ""

        '***** Initialisations ********************

        Dim ChaineCroix As String = "     -     "
        Dim ChaineCommFinale As String
        ' ChaineCommUcd is a scratch buffer used for several optional groups. It is cleared before
        ' each use, and a group is appended only if it ended up non-empty, which avoids empty
        ' headings.
        Dim ChaineCommUcd As String

        ' The return value is assigned only on the last line. Until then every part is built in
        ' ChaineCommFinale.
        DetailsMedicament = ""

        '***** Traitement ************************

        ChaineCommFinale = BasChaine.CrLf

        ' The whole sales-unit (UV) block depends on a positive NumUv. With 0 or a negative value,
        ' the output goes straight from the opening blank line to the speciality heading.
        If Medicament.NumUv > 0 Then

            '*** Unité de vente ********
            '___________________________
            '*** Traitement ************

            If vidal.interface_vidal.estMedicamentPrisEnChargeAld(Medicament.NumUv) Then
                ' The ALD line and the blank line after it come before the UV heading, so this
                ' mention is the first text a reader sees.
                ChaineCommFinale = ChaineCommFinale & "PRIS EN CHARGE PAR l'ALD" & BasChaine.CrLf & BasChaine.CrLf

            End If

            ChaineCommFinale = ChaineCommFinale & "Détails de l'UNITE DE VENTE: " & Medicament.LibelleUv
            ' The same DateMaj field is also shown in the speciality heading further down.
            If Medicament.DateMaj <> "" Then ChaineCommFinale = ChaineCommFinale & "   ( Date Maj: " & Medicament.DateMaj & " )"
            ' In developer mode the heading ends with the raw NumUv in brackets.
            If Teleservices.fonctionsCommunes.FlgDev Then ChaineCommFinale = ChaineCommFinale & " ( " & Medicament.NumUv & " )"

            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle ", 25, ".", 3, 1) & Medicament.LibelleUv & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle Réduit", 25, ".", 3, 1) & Medicament.LibelleReduitUv & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle Public", 25, ".", 3, 1) & Medicament.LibellePublicUv & BasChaine.CrLf

            ' The 13-character code and the CIP code go on one row, with the CIP in brackets.
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("CIPACL13 ", 25, ".", 3, 1) & Medicament.CIPACL13 & "  ( CIP  : " & Medicament.CIP & " )" & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Classe ATC ", 25, ".", 3, 1) & Medicament.CodeClasseATC & "   " & Medicament.LibelleClasseATC & BasChaine.CrLf

            ' The AMM row is left out entirely when the code is empty, not printed blank.
            If Medicament.CodeAmm <> "" Then ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Code AMM ", 25, ".", 3, 1) & Medicament.CodeAmm & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf

            ' The structural form is shown only when it differs from the unit-of-take label. Under
            ' Option Compare Text a difference in case alone does not count.
            If Medicament.LibelleFormeStructure <> Medicament.UnitePrise.libelle Then
                ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Forme ", 25, ".", 3, 1) & Medicament.LibelleFormeStructure & BasChaine.CrLf
            End If
            ' The UV form row is shown only when it differs from the structural form, so a value
            ' that matches both prints no form row at all.
            If Medicament.LibelleFormeUv <> Medicament.LibelleFormeStructure Then
                ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Forme UV ", 25, ".", 3, 1) & Medicament.LibelleFormeUv & BasChaine.CrLf
            End If

            ' The count comes first, then one space, then the unit label. For example, 30 uses
            ' libellePluriel, while 1 or 0 uses the singular libelle.
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Contenu ", 25, ".", 3, 1) & Medicament.NbUnitePrise & " "
            If Medicament.NbUnitePrise > 1 Then
                ChaineCommFinale = ChaineCommFinale & Medicament.UnitePrise.libellePluriel & BasChaine.CrLf
            Else
                ChaineCommFinale = ChaineCommFinale & Medicament.UnitePrise.libelle & BasChaine.CrLf
            End If
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Detail Contenu ", 25, ".", 3, 1) & Teleservices.StringUtil.MiseEnFormeChaine(Medicament.LibelleContenu, 25) & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf

            ' This generic-group block is repeated almost word for word in the speciality section,
            ' so a drug with a UV lists these rows twice. Here the equivalence comment is labelled
            ' "Commentaire" and there "Equiv. Générique".
            ChaineCommUcd = ""
            If Medicament.LibelleGroupeGenerique <> "" Then
                ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Groupe Générique ", 25, ".", 3, 1) & Medicament.LibelleGroupeGenerique & BasChaine.CrLf
            End If
            If Medicament.LibelleRelationGenerique <> "" Then
                ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Relation avec Génér. ", 25, ".", 3, 1) & Medicament.LibelleRelationGenerique & BasChaine.CrLf
            End If
            ' The referent row needs a non-empty label and a NumRelationGenerique other than 1.
            ' Both conditions are evaluated, because the code uses And.
            If Medicament.LibelleMedReferent <> "" And Medicament.NumRelationGenerique <> 1 Then
                ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Référent. ", 25, ".", 3, 1) & Medicament.LibelleMedReferent & BasChaine.CrLf
            End If
            If Medicament.CommentaireEquivalenceGenerique <> "" Then
                ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Commentaire ", 25, ".", 3, 1) & Medicament.CommentaireEquivalenceGenerique & BasChaine.CrLf
            End If
            If Medicament.CommentaireParticipationGenerique <> "" Then
                ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Partic. Générique ", 25, ".", 3, 1) & Medicament.CommentaireParticipationGenerique & BasChaine.CrLf
            End If
            If Medicament.DateMajGenerique <> "" Then
                ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Date Maj ", 25, ".", 3, 1) & Medicament.DateMajGenerique & BasChaine.CrLf
            End If
            ' The group and its closing blank line are added only if at least one generic row was
            ' produced.
            If ChaineCommUcd <> "" Then ChaineCommFinale = ChaineCommFinale & ChaineCommUcd & BasChaine.CrLf

            ' The restricted-prescription text is indented by three spaces to match the notice
            ' line above it.
            If Medicament.FlgPrescriptionRestreinte Then
                ChaineCommFinale = ChaineCommFinale & "   Medicament à Prescription Restreinte" & BasChaine.CrLf
                ChaineCommFinale = ChaineCommFinale & "   " & Teleservices.StringUtil.MiseEnFormeChaine(Medicament.LibellePrescriptionRestreinte, 0)
                ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
            End If

            ' "0.00 €" prints two decimals, so 3.456 comes out as "3.46 €". The price is then
            ' followed by the regime label, with separators on both sides.
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Prix ", 25, ".", 3, 1) & VB6.Format(Medicament.prix, "0.00 €") & ChaineCroix & Medicament.LibelleRegimePrix & ChaineCroix & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Prix Rmbt ", 25, ".", 3, 1) & VB6.Format(Medicament.PrixRmbt, "0.00 €") & ChaineCroix & Medicament.LibelleModeCalcul & BasChaine.CrLf

            ' The LPPR text gets a line break before it but none after. The CrLf on the next line
            ' ends it, or adds a blank line when no LPPR text exists.
            If Medicament.LibellePrixLppr <> "" Then ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf & Medicament.LibellePrixLppr

            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf

            ' Count, label, price and type of the UCD are printed only when the UCD record is
            ' flagged valid. The UCD price uses four decimals, not the two used for the UV price.
            If Medicament.ucd.FlgValide Then

                ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Nombre Ucd dans l'UV", 25, ".", 3, 1) & Medicament.NbUcdParUv & BasChaine.CrLf

                ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle Ucd ", 25, ".", 3, 1) & Medicament.ucd.LibelleUcd & BasChaine.CrLf
                ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Prix ucd ", 25, ".", 3, 1) & VB6.Format(Medicament.PrixUcdUv, "0.0000 €") & BasChaine.CrLf

                With Medicament.ucd

                    ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Type ucd ", 25, ".", 3, 1) & .LibelleTypeUcd & BasChaine.CrLf
                    ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("CIPACL13 ", 25, ".", 3, 1) & .Ucd13 & "  ( CIP  : " & .Ucd7 & " )" & BasChaine.CrLf

                    ' The dispensation text is pieced together from its parts. A valid unit of 2
                    ' gives libelle & " de 2 " & libellePluriel. If the unit is invalid but the
                    ' quantity is positive, the text starts with " de ".
                    ChaineCommUcd = ""
                    If .UniteDispensation.FlgValide Then ChaineCommUcd = ChaineCommUcd & .UniteDispensation.libelle

                    If .QuantiteDispensation > 0 Then
                        ChaineCommUcd = ChaineCommUcd & " de " & .QuantiteDispensation
                        If .UnitequantiteDispensation.FlgValide Then
                            ' A quantity above 1 uses the plural unit label, and exactly 1 uses
                            ' the singular.
                            If .QuantiteDispensation > 1 Then
                                ChaineCommUcd = ChaineCommUcd & " " & .UnitequantiteDispensation.libellePluriel
                            Else
                                ChaineCommUcd = ChaineCommUcd & " " & .UnitequantiteDispensation.libelle
                            End If
                        End If
                    End If
                    ' The dispensation row is left out when neither the unit nor a positive
                    ' quantity produced any text.
                    If ChaineCommUcd <> "" Then ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Dispensation ", 25, ".", 3, 1) & ChaineCommUcd & BasChaine.CrLf

                End With

            End If


            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Nom du fabricant ", 25, ".", 3, 1) & Medicament.LibelleLabo & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Gamme du fabricant ", 25, ".", 3, 1) & Medicament.LibelleGamme & BasChaine.CrLf
            ' The DCI range row is optional, while the manufacturer name and range rows are always
            ' printed, even when empty.
            If Medicament.LibelleGammeDci <> "" Then
                ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Gamme DCI du fabricant ", 25, ".", 3, 1) & Medicament.LibelleGammeDci & BasChaine.CrLf
            End If

            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Disponibilité ", 25, ".", 3, 1) & Medicament.LibelleDisponiblite & BasChaine.CrLf
            If Medicament.LieuDispensation <> "" Then ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Lieu de Dispensation ", 25, ".", 3, 1) & Medicament.LieuDispensation & BasChaine.CrLf
            If Medicament.LibelleAgrement <> "" Then ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Agrement ", 25, ".", 3, 1) & Medicament.LibelleAgrement & BasChaine.CrLf
            ' The event text goes through MiseEnFormeChaine with 25, the same width the labels are
            ' padded to, as is done for the content detail.
            If Medicament.LibelleEvenement <> "" Then ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Evenement ", 25, ".", 3, 1) & Teleservices.StringUtil.MiseEnFormeChaine(Medicament.LibelleEvenement, 25) & BasChaine.CrLf

            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf

        End If

        '*** Spécialité*************
        '___________________________
        ' Le principe directeur est d'afficher ce qui est demandé sans jugement de valeur. L'information critique doit se trouvé ailleurs car 
        ' ce serait trop lourd visuellement de trop forcer le trait.
        '*** Traitement ************

        If Medicament.FlgSpecialiteDCI Then
            ' DCI mode changes this heading, and further down it also hides the UCD price and the
            ' excipients, lists products from index 1 and shows only the first product's
            ' composition.
            ChaineCommFinale = ChaineCommFinale & "Détails de la SPECIALITE en DENOMINATION COMMUNE (D.C.): "
        Else
            ChaineCommFinale = ChaineCommFinale & "Détails de la SPECIALITE: "
        End If
        ChaineCommFinale = ChaineCommFinale & Medicament.LibelleSpecialite
        If Medicament.DateMaj <> "" Then ChaineCommFinale = ChaineCommFinale & "   ( Date Maj: " & Medicament.DateMaj & " )"
        If Teleservices.fonctionsCommunes.FlgDev Then ChaineCommFinale = ChaineCommFinale & " ( " & Medicament.CodeSpecialiteGlobal & " )"

        ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle ", 25, ".", 3, 1) & Medicament.LibelleSpecialite & BasChaine.CrLf
        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle Réduit", 25, ".", 3, 1) & Medicament.LibelleReduitSpecialite & BasChaine.CrLf
        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle Public", 25, ".", 3, 1) & Medicament.LibellePublicSpecialite & BasChaine.CrLf
        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Libelle D.C. ", 25, ".", 3, 1) & Medicament.LibelleDci & BasChaine.CrLf
        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Classe ATC ", 25, ".", 3, 1) & Medicament.CodeClasseATC & "   " & Medicament.LibelleClasseATC & BasChaine.CrLf

        ' Qualifiers and vigilance appear only when their numeric code is positive. The vigilance
        ' comment goes on its own line, indented by 25 spaces to sit under the value column.
        If Medicament.Qualificatifs > 0 Then
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Qualificatifs ", 25, ".", 3, 1) & Medicament.LibelleQualificatifs & BasChaine.CrLf
        End If

        If Medicament.NumVigilance > 0 Then
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Vigilance ", 25, ".", 3, 1) & Medicament.LibelleVigilance & ChaineCroix & "Niveau :" & Medicament.NiveauVigilance & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & Space(25) & Teleservices.StringUtil.MiseEnFormeChaine(Medicament.CommentaireVigilance, 25) & BasChaine.CrLf
        End If

        ' The flags are joined with ChaineCroix. Psychotrope plus stupéfiant gives "PSYCHOTROPE
        ' -     STUPEFIANT". A lone PSYCHOTROPE or DOPANT keeps its trailing separator, because
        ' only STUPEFIANT is appended without one.
        ChaineCommUcd = ""
        If Medicament.FlgPsychotrope Then ChaineCommUcd = ChaineCommUcd & "PSYCHOTROPE" & ChaineCroix
        If Medicament.FlgDopant Then ChaineCommUcd = ChaineCommUcd & "DOPANT" & ChaineCroix
        If Medicament.FlgStupefiant Then ChaineCommUcd = ChaineCommUcd & "STUPEFIANT"
        If ChaineCommUcd <> "" Then ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Autres ", 25, ".", 3, 1) & ChaineCommUcd & BasChaine.CrLf

        ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Dosage ", 25, ".", 3, 1) & Medicament.LibelleDosage & BasChaine.CrLf
        ' The label is always written, even when there are no routes. Each route with a positive
        ' NumVoie is followed by five spaces, and routes with NumVoie 0 are skipped.
        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Voie administration ", 25, ".", 3, 1)
        For J = 0 To Medicament.NbVoie - 1
            With Medicament.Voie(J)
                If .NumVoie > 0 Then
                    ChaineCommFinale = ChaineCommFinale & .LibelleVoie & "     "
                End If
            End With
        Next J
        ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf & BasChaine.CrLf

        ChaineCommUcd = ""
        If Medicament.LibelleGroupeGenerique <> "" Then
            ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Groupe Générique ", 25, ".", 3, 1) & Medicament.LibelleGroupeGenerique & BasChaine.CrLf
        End If
        If Medicament.LibelleRelationGenerique <> "" Then
            ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Relation avec Génér. ", 25, ".", 3, 1) & Medicament.LibelleRelationGenerique & BasChaine.CrLf
        End If
        If Medicament.LibelleMedReferent <> "" And Medicament.NumRelationGenerique <> 1 Then
            ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Référent. ", 25, ".", 3, 1) & Medicament.LibelleMedReferent & BasChaine.CrLf
        End If
        If Medicament.CommentaireEquivalenceGenerique <> "" Then
            ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Equiv. Générique ", 25, ".", 3, 1) & Medicament.CommentaireEquivalenceGenerique & BasChaine.CrLf
        End If
        If Medicament.CommentaireParticipationGenerique <> "" Then
            ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Partic. Générique ", 25, ".", 3, 1) & Medicament.CommentaireParticipationGenerique & BasChaine.CrLf
        End If
        If Medicament.DateMajGenerique <> "" Then
            ChaineCommUcd = ChaineCommUcd & BasChaine.ChaineCadreGauche("Date Maj ", 25, ".", 3, 1) & Medicament.DateMajGenerique & BasChaine.CrLf
        End If
        If ChaineCommUcd <> "" Then ChaineCommFinale = ChaineCommFinale & ChaineCommUcd & BasChaine.CrLf

        ' Affichage d'information de prix

        If Not Medicament.FlgSpecialiteDCI Then
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Prix Ucd ", 25, ".", 3, 1) & VB6.Format(Medicament.PrixUcdSpecialite, "0.0000 €") & BasChaine.CrLf
            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        End If

        ' Affichage de la posologie de base de la SEMP -------------------------------

        For J = 0 To Medicament.NbPosologieSemp - 1
            With Medicament.PosologieSemp(J)
                ChaineCommFinale = ChaineCommFinale & "   Posologie Base SEMP N°" & (J + 1)
                Select Case .TypePosoSemp_Renamed
                    Case "S"
                        ChaineCommFinale = ChaineCommFinale & " (il faut utiliser la posologie structurée de la table)"
                    Case "A"
                        ChaineCommFinale = ChaineCommFinale & " (Il faut se référer à la posologie AMM)"
                    Case "M"
                        ChaineCommFinale = ChaineCommFinale & "( Il faut utiliser le posologie structurée et se référer à la posologie AMM)"
                    Case ""
                    Case Else
                        Teleservices.fonctionsCommunes.StopDev("")
                End Select
                ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
                ' The criterion label uses an indent argument of 6 instead of 3, which nests the
                ' dosage rows under their heading.
                ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Critère", 25, ".", 6, 1)

                ' StopDev is called when NbEpp is 3 or more. The loop below still prints every
                ' criterion.
                If .NbEpp - 1 > 1 Then Teleservices.fonctionsCommunes.StopDev("")

                For k = 0 To .NbEpp - 1
                    With .Epp(k)
                        If k > 0 Then ChaineCommFinale = ChaineCommFinale & ChaineCroix
                        ChaineCommFinale = ChaineCommFinale & .LibelleType & " : "
                        ' Types 1 to 5 print a range, so BorneInf 12 and BorneSup 18 give "12 à 18
                        ' " followed by the unit label. Type 6 prints the descriptor label
                        ' instead, and other types go to StopDev.
                        Select Case .Type
                            Case 1 To 5
                                ChaineCommFinale = ChaineCommFinale & .BorneInf & " à " & .BorneSup & " " & .LibelleUniteBorne
                            Case 6
                                ChaineCommFinale = ChaineCommFinale & .LibelleTypeDescripteur
                            Case Else
                                Teleservices.fonctionsCommunes.StopDev("")
                        End Select

                    End With

                Next k

                ' Affichage des voies de la SEMP
                If .NbVoieSEmp > 0 Then
                    ChaineCommFinale = ChaineCommFinale & ChaineCroix & " Voie : "

                    For k = 0 To .NbVoieSEmp - 1
                        With .VoieSemp(k)
                            If k > 0 Then ChaineCommFinale = ChaineCommFinale & ChaineCroix
                            If .NumVoie > 0 Then
                                ChaineCommFinale = ChaineCommFinale & .LibelleVoie
                            End If
                        End With
                    Next k
                End If
                ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf

                ' The loop covers every slot of PosoSemp up to UBound, not a count field. The
                ' label for slot k comes from LibellePosoSemp(k), so both must use the same
                ' indexing.
                For k = 0 To UBound(.PosoSemp)
                    If .PosoSemp(k).FlgValide Then
                        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche(LibellePosoSemp(k), 25, ".", 6, 1) & .PosoSemp(k).LibellePosoSempPourMed & BasChaine.CrLf

                    Else
                        ' Invalid slots appear only in developer mode and only with a positive
                        ' QuantitePatient. They are padded to 45 instead of 25, which sets them
                        ' apart from valid rows.
                        If Teleservices.fonctionsCommunes.FlgDev And .PosoSemp(k).QuantitePatient > 0 Then
                            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche(LibellePosoSemp(k), 45, ".", 6, 1) & .PosoSemp(k).LibellePosoSempPourMed & BasChaine.CrLf
                        End If
                    End If
                Next k
            End With

            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        Next J

        ' Affichage de la composition quand ce n'est pas la DCI qui est selectionnée

        If Medicament.FlgSpecialiteDCI Then
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Spécialités meme D.C.", 25, ".", 3, 1)
            ' In DCI mode the list skips product 0 and starts at index 1. With NbProduit 3 it
            ' shows products 1 and 2, and with NbProduit 1 the label is left with no entries.
            Debut = 1
        Else
            ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche("Produits : ", 25, ".", 3, 1)
            Debut = 0
        End If
        For J = Debut To Medicament.NbProduit - 1
            ' Each product after the first goes on a new line indented by 25 spaces, which lines
            ' it up under the first value.
            If J > Debut Then ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf & Space(25)
            ChaineCommFinale = ChaineCommFinale & Medicament.produit(J).LibelleProduit
            If Teleservices.fonctionsCommunes.FlgDev Then ChaineCommFinale = ChaineCommFinale & " ( " & Medicament.produit(J).CodeProduit & " )"
        Next J
        ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf & BasChaine.CrLf

        ' Affichage de la composition des produits
        For i = 0 To Medicament.NbProduit - 1
            With Medicament.produit(i)
                ChaineCommFinale = ChaineCommFinale & Space(3) & "Composition du produit: " & .LibelleProduit
                If Teleservices.fonctionsCommunes.FlgDev Then ChaineCommFinale = ChaineCommFinale & " ( " & .CodeProduit & " )"
                ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
                For J = 0 To .NbSection - 1
                    With .Section(J)
                        ChaineCommFinale = ChaineCommFinale & Space(6) & "- " & .LibelleSection
                        ' A section either says it is per unit of take, or gives its reference
                        ' quantity, but only when FlgQuantite is set and the quantity is positive.
                        ' A positive specific quantity is appended in both cases.
                        If .FlgUniteprise Then
                            ChaineCommFinale = ChaineCommFinale & " Par Unite de Prise : "
                        Else
                            If .FlgQuantite And .Quantite > 0 Then
                                ChaineCommFinale = ChaineCommFinale & " pour " & .Quantite & " " & .UniteQuantite.libelle & " "
                            End If
                        End If
                        If .QuantiteSpecifique > 0 Then
                            ChaineCommFinale = ChaineCommFinale & .QuantiteSpecifique & " " & .UniteQuantiteSpecifique.libelle & " "
                        End If
                        ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf

                        For k = 0 To .NbSubstance - 1
                            With .substance(k)
                                ChaineCommFinale = ChaineCommFinale & Space(9)
                                If .QuantiteSubstance > 0 Then
                                    ChaineCommFinale = ChaineCommFinale & .QuantiteSubstance & " " & .UniteQuantiteSubstance.libelle & " "
                                End If

                                ChaineCommFinale = ChaineCommFinale & .LibelleSubstance
                                ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
                            End With
                        Next k

                    End With
                Next J
                ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
                ' In DCI mode the loop stops after product 0, the only product left out of the
                ' "Spécialités meme D.C." list above.
                If Medicament.FlgSpecialiteDCI Then
                    ' On ne traite qu'un seul produit dans ce cas
                    Exit For
                End If
            End With
        Next i

        ' Affichage de la composition la DCI

        If Medicament.NbSubstanceActive > 0 Then
            ChaineCommFinale = ChaineCommFinale & Space(3) & "Substances Actives " & Space(38) & BasChaine.CrLf

            ' SupprimeClasseIdentique gets the copy from VB6.CopyArray, not the record's array.
            ' The loop reads NbClasse only after that call returns.
            NbClasse = Medicament.NbSubstanceActive
            TabClasse = VB6.CopyArray(Medicament.SubstanceActive)
            SupprimeClasseIdentique(NbClasse, TabClasse)

            For J = 0 To NbClasse - 1
                With TabClasse(J)
                    If Teleservices.fonctionsCommunes.FlgDev Then ChaineDev = "   (NumClasse: " & .NumClasse & "   CodeClasse: " & .CodeClasse & ")"
                    ' Classes with an empty CodeClasse are skipped. In developer mode ChaineDev
                    ' adds the class number and code after the unit.
                    If .CodeClasse <> "" Then
                        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche(.LibelleClasse, 70, ".", 6, 3) & .QuantiteClasse & " " & .LibelleUnite & ChaineDev & BasChaine.CrLf
                    End If
                End With
            Next J

            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        End If

        ' Affichage du tableau des Excipients
        If Not Medicament.FlgSpecialiteDCI And Medicament.NbExcipient > 0 Then
            ChaineCommFinale = ChaineCommFinale & Space(3) & "Excipients à effet notoire " & Space(38) & BasChaine.CrLf

            NbClasse = Medicament.NbExcipient
            TabClasse = VB6.CopyArray(Medicament.Excipient)
            SupprimeClasseIdentique(NbClasse, TabClasse)

            For J = 0 To NbClasse - 1
                With TabClasse(J)
                    If .CodeClasse <> "" Then
                        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche(.LibelleClasse, 70, ".", 6, 3)
                        ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
                    End If
                End With
            Next J

            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        End If

        ' Affichage des interactions du produit
        If Medicament.NbClasseInteractions > 0 Then
            ' This header uses fixed spaces, not ChaineCadreGauche. Changing the width of 70 used
            ' in the rows will therefore not move the "gra." column heading.
            ChaineCommFinale = ChaineCommFinale & Space(3) & "Interaction du Produit" & Space(48) & "gra.   Définition de la classe" & BasChaine.CrLf
            For J = 0 To Medicament.NbClasseInteractions - 1
                With Medicament.ClasseInteraction(J)
                    ' Only classes with a positive NumClasse are printed. The same rule applies to
                    ' the allergy and incompatibility lists below.
                    If .NumClasse > 0 Then
                        ChaineCommFinale = ChaineCommFinale & BasChaine.ChaineCadreGauche(.LibelleClasse, 70, ".", 6, 0) & "    " & .NiveauClasse & "    " & .DefinitionClasse & BasChaine.CrLf
                    End If
                End With
            Next J
            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        End If

        ' Affichage de l'allergie du produit
        If Medicament.NbClasseAllergieMed <> 0 Then
            ChaineCommFinale = ChaineCommFinale & Space(3) & "Allergie du Produit" & BasChaine.CrLf
            For J = 0 To Medicament.NbClasseAllergieMed - 1
                With Medicament.ClasseAllergieMed(J)
                    If .NumClasse > 0 Then
                        ChaineCommFinale = ChaineCommFinale & Space(6) & .LibelleClasse & " ( " & .DefinitionClasse & " )" & BasChaine.CrLf
                    End If
                End With
            Next J
            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        End If

        ' Affichage de l'incompatex Interdit du produit
        If Medicament.NbClasseIncompatexInterdit <> 0 Then
            ChaineCommFinale = ChaineCommFinale & Space(3) & "Incompatex du Produit" & BasChaine.CrLf
            For J = 0 To Medicament.NbClasseIncompatexInterdit - 1
                With Medicament.ClasseIncompatexInterdit(J)
                    If .NumClasse > 0 Then
                        ChaineCommFinale = ChaineCommFinale & Space(6) & .LibelleClasse & BasChaine.CrLf
                    End If
                End With
            Next J
            ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf
        End If

        ' The K correspondence text is always appended, after a blank line. The pseudo-K detail
        ' from AffichageK is added only in developer mode.
        ChaineCommFinale = ChaineCommFinale & BasChaine.CrLf

        ' Correspondance K

        ChaineCommFinale = ChaineCommFinale & CorrespondanceK(Medicament) & BasChaine.CrLf

        ' Affichage Pseudo K du produit

        If Teleservices.fonctionsCommunes.FlgDev Then ChaineCommFinale = ChaineCommFinale & AffichageK(Medicament)

        DetailsMedicament = ChaineCommFinale

    End Function

End Module
