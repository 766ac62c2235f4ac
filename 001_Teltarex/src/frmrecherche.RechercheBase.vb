' Saves and restores the red-or-not colour state of the form's y controls as a separator-delimited
' string, deletes or rejects records of the search table, and tests the current patient against
' the criteria set on the form. recherche_base handles one base number per call: 1 for the
' patient, 2 for the consultation, 3 to 6 for document classes and 7 for variables. It reads the
' records currently positioned in BasCommun.tbPatient and BasCommun.consult and appends one line
' per match to texte_recherche_base. Case 1 sets nb_jours_patient, which cases 2 to 7 subtract
' from, so the patient base is evaluated first for the same patient. Option Compare Text makes
' every string comparison below case-insensitive, and Option Strict Off permits the late-bound
' control members used throughout.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class frmrecherche
    Inherits System.Windows.Forms.Form

    'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx
    '                                                ZONE DES VARIABLES
    'xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx

    '----------------

    Private Function comp_y() As String
        'cette procédure exploite les propriétés de chaque y (vert ou rouge) afin de créer une chaine de car qui pourra ętre écrite dans la base de données
        Dim chaine As String
        ' Loop counter over the form's Controls collection.
        Dim i As Short
        ' Counts the y controls written, and becomes the leading count field of the result.
        Dim nb As Short
        chaine = ""
        ' The late-bound Parent.Index and Index reads below can fail on controls lacking those
        ' members; this keeps the loop going instead of raising.
        On Error Resume Next
        For i = 0 To Controls.Count - 1
            'on prend en compte seulement les entités du formulaire
            If Not CObj(Controls.Item(i)).Parent.Index = NumFrm Then GoTo suivant_ctrl
            If CObj(Controls.Item(i)).Parent.Name = "frm" And CObj(Controls.Item(i)).Name = "y" Then
                'on prend en compte seulement les entités y
                chaine = chaine & CObj(Controls.Item(i)).Index & Teleservices.StringUtil.Sep1
                ' 192 is &HC0, the colour decomp_y writes for state "0"; every other colour is
                ' encoded as "1".
                If CObj(Controls.Item(i)).ForeColor = 192 Then
                    'cette entité est rouge
                    chaine = chaine & "0" & Teleservices.StringUtil.Sep1
                Else
                    'cette entité est verte
                    chaine = chaine & "1" & Teleservices.StringUtil.Sep1
                End If
                nb = nb + 1
            End If
suivant_ctrl:
        Next
        ' The count goes in front because it is only known after the loop. Two y controls, index 3
        ' red and index 5 not red, give Sep1 "2" Sep1 "3" Sep1 "0" Sep1 "5" Sep1 "1" Sep1.
        chaine = Teleservices.StringUtil.Sep1 & CStr(nb) & Teleservices.StringUtil.Sep1 & chaine
        '
        comp_y = chaine
    End Function
    Public Function CompareNum(ByRef t As Short(,), ByRef Index1 As Short, ByRef num As Short) As Boolean
        Dim I As Short
        Dim nb As Short
        nb = t(Index1, 0)
        I = 1
        Do While I <= nb
            '
            If t(Index1, I) = num Then Exit Do
            '
            I = I + 1
        Loop
        CompareNum = (I <= t(Index1, 0))
    End Function

    ''' <summary>
    ''' DefaultButton2 makes No the default answer, so pressing Enter keeps the files.
    ''' </summary>
    Public Sub EffacerRecherche()
        'cette procédure efface tous les fichier *rec* existant dans le répertoire de recherche
        If MsgBox("confirmez vous la suppression de toutes les recherches précédentes ?", MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The pattern is *.*, so every file in RepertoireRecherche matches, not only those
            ' containing rec.
            BasFichier.EffaceFichiers(BasCommun.RepertoireRecherche & "*.*")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when record n can be selected and is neither among the first ones
    ''' (n&lt;=1) nor the record numbered by the table property sep_demo. For example, n=1 gives
    ''' False whatever the selection result.
    ''' </summary>
    Public Function ctrl_eff_enr(ByRef n As Integer) As Boolean
        'cette fonction teste si un enregsitrement de la base de recherche a été validé ou non
        ctrl_eff_enr = True
        ' A separate recordset is opened for the check and closed before returning.
        Dim TbClone As DAO.Recordset = Nothing
        BasBase.OuvertureTableClone(TbClone, recherche)
        'si cet enregistrement ne respecte pas les conditions de controle il est effacé
        If BasBase.SelEnrTb(n, TbClone, IdErreurSelEnrTbMessageEtEnr0, "") Then
        Else
            ctrl_eff_enr = False
        End If
        ' This test runs after the selection and overrides it, so records 0, 1 and the sep_demo
        ' record are never reported as deletable.
        If n <= 1 Or n = TbClone.Properties("sep_demo").Value Then
            ctrl_eff_enr = False 'on ne se sert pas les 1er enregistrement
        End If
        TbClone.Close()
        TbClone = Nothing
    End Function
    ''' <summary>
    ''' Reverse of comp_y: the fields are read in the order comp_y writes them, first the count,
    ''' then one index and state pair per y control.
    ''' </summary>
    Private Sub decomp_y(ByVal s As String)
        'cette procédure lit la chaine s pour interpréter l'état des y (rouge ou vert)
        Dim nb, i, index As Short
        Dim val As String
        i = 0
        ' The count read here bounds the loop; a count of 0 leaves every colour unchanged.
        nb = Teleservices.StringUtil.ExtrNum(s, i)
        For i = 1 To nb
            index = Teleservices.StringUtil.ExtrNum(s, 0)
            val = Teleservices.StringUtil.Extr(s, 0)
            ' Any state other than "0" sets &H808080, and "0" sets &HC0, the value comp_y tests
            ' for as 192.
            If val <> "0" Then
                y(index).ForeColor = System.Drawing.ColorTranslator.FromOle(&H808080)
            Else
                y(index).ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0) 'rouge
            End If
        Next
    End Sub


    ''' <summary>
    ''' Deletes record n only when it can be selected and ctrl_eff_enr also accepts it. The return
    ''' value says whether the deletion was requested, so a False result means the record was left
    ''' in place.
    ''' </summary>
    Public Function eff_enr(ByRef n As Integer) As Boolean
        'cette fonction controle si un enregsitrement de la base de recherche est pertinent
        'elle supprime l'enregistrement si besoin
        eff_enr = False
        Dim TbClone As DAO.Recordset = Nothing
        BasBase.OuvertureTableClone(TbClone, recherche)
        ' ctrl_eff_enr opens its own recordset and selects n again, independently of TbClone here.
        If BasBase.SelEnrTb(n, TbClone, IdErreurSelEnrTbMessageEtEnr0, "") Then eff_enr = ctrl_eff_enr(n)
        ' The deletion goes through TbClone, which was positioned on n by the selection just
        ' above.
        If eff_enr Then BasBase.DeleteEnr(TbClone, n, Nothing)
        TbClone.Close()
        TbClone = Nothing
    End Function
    ''' <summary>
    ''' Returns -1 when the base number is not handled or its criteria block is disabled, 0 when it
    ''' is active but nothing matches, and otherwise the number of matching records; the patient
    ''' base gives at most 1.
    ''' </summary>
    Private Function recherche_base(ByRef num_base As Object) As Short
        'Cette fonction recherche si le patient en cours répond aux CTRL_CRITERIE de la base en cours (patient, consultation...)

        Dim ctrl, nb_var, pays As String
        Dim Index, IndexSexe As Short
        Dim resultat As String = ""
        Dim i, i1, i2, classe, ctrl_classe As Short
        Dim nbm, nb_jours As Integer
        Dim valeur As Double
        Dim classe_ctrl() As String
        ReDim classe_ctrl(1)

        ' -1 stays the result for any path that never reaches an active criteria block.
        recherche_base = -1
        texte_recherche_base = ""

        Select Case num_base
            Case 1
                'base patient
                ctrl = BasCommun.tbPatient.Fields("profession").Value
                ' The profession field holds up to two values; each Extr call with 0 returns the
                ' next one.
                classe_ctrl(0) = Teleservices.StringUtil.Extr(ctrl, 0)
                classe_ctrl(1) = Teleservices.StringUtil.Extr(ctrl, 0)
                ' A non-numeric or missing enfant value falls back to 0 children.
                Try
                    classe = BasCommun.tbPatient.Fields("enfant").Value
                Catch ex As Exception
                    classe = 0
                End Try
                Index = BasCommun.tbPatient.Fields("situation").Value
                ' Situation codes above 5 are mapped to 0 before being used as an index into
                ' situation.
                If Index > 5 Then Index = 0
                IndexSexe = BasCommun.tbPatient.Fields("sexe").Value
                ' Sexe codes 3 and 5 fold into 2 and code 4 into 1; 0 stays 0 and fails the sexe
                ' criterion below.
                If IndexSexe = 3 Or IndexSexe = 5 Then IndexSexe = 2
                If IndexSexe = 4 Then IndexSexe = 1
                pays = BasCommun.tbPatient.Fields("pays_nais").Value
                ' Reset to 0 so that an empty birth date, which skips age_calcul, leaves 0 and
                ' fails the age test at 160.
                BasSysteme.nb_jours_age_patient = 0
                If BasCommun.tbPatient.Fields("date_nais").Value <> "" Then BasCalcul.age_calcul(BasCommun.tbPatient.Fields("date_nais").Value, 2, 3, Nothing)
                nb_jours_patient = BasSysteme.nb_jours_age_patient
                '
                '
                recherche_base = 0
                ' Each enabled criterion either jumps to pas_patient, leaving the result at 0, or
                ' overwrites resultat; only the last passing criterion's text reaches
                ' texte_recherche_base.
                With patient_critere
                    ' Tag is converted to Boolean late-bound; a true Tag means this criterion is
                    ' applied.
                    If y.Item(0).Tag Then 'sexe
                        If IndexSexe = 0 Then GoTo pas_patient
                        If sexe.Item(IndexSexe).CheckState = System.Windows.Forms.CheckState.Unchecked Then GoTo pas_patient
                        resultat = "sexe: " & CStr(IndexSexe)
                    End If
                    '
                    If y.Item(1).Tag Then 'nb enfant
                        ' An empty enfant field fails the criterion even if classe fell back to 0
                        ' and 0 is within range.
                        If BasCommun.tbPatient.Fields("enfant").Value = "" Then GoTo pas_patient
                        If classe < .nb_enfant_min Or classe > .nb_enfant_max Then GoTo pas_patient
                        resultat = "Nb d'enfants: " & CStr(classe)
                    End If
                    '
                    If y.Item(2).Tag Then 'age
                        If BasSysteme.nb_jours_age_patient = 0 Or BasSysteme.nb_jours_age_patient < .age_min Or BasSysteme.nb_jours_age_patient > .age_max Then GoTo pas_patient
                        resultat = "Age du patient: " & BasCalcul.age_calcul(BasCommun.tbPatient.Fields("date_nais").Value, 0, 0, Nothing)
                    End If
                    '
                    If y.Item(3).Tag Then 'profession
                        ' When either profession list has no selection, a match of either patient
                        ' profession in either list is enough.
                        If lprofession.Item(0).SelectedItem Is Nothing Or lprofession.Item(1).SelectedItem Is Nothing Then
                            'il y a un seul choix de profession
                            If Not (bascombo.cherche_item(classe_ctrl(0), lprofession.Item(0)) Or bascombo.cherche_item(classe_ctrl(1), lprofession.Item(1)) Or bascombo.cherche_item(classe_ctrl(1), lprofession.Item(0)) Or bascombo.cherche_item(classe_ctrl(0), lprofession.Item(1))) Then
                                GoTo pas_patient
                            End If
                        Else
                            'le patient a deux profession, il faut considerer 4 possibiltés
                            If Not (bascombo.cherche_item(classe_ctrl(0), lprofession.Item(0)) And bascombo.cherche_item(classe_ctrl(1), lprofession.Item(1)) Or bascombo.cherche_item(classe_ctrl(1), lprofession.Item(0)) And bascombo.cherche_item(classe_ctrl(0), lprofession.Item(1))) Then
                                GoTo pas_patient
                            End If
                        End If

                        resultat = "Profession: " & lprofession.Item(0).Text & "      " & lprofession.Item(1).Text
                    End If
                    '
                    If y(4).Tag Then 'situation
                        If Not situation.Item(Index).Checked Then GoTo pas_patient
                        resultat = "Situation: " & CStr(Index)
                    End If
                    '
                    If y(5).Tag Then 'pays de naissance
                        If Not bascombo.cherche_item(pays, lpays) Then GoTo pas_patient
                        resultat = "Pays: " & pays
                    End If
                    '
                    If y(6).Tag Then 'date de creation
                        ' Both bounds are inclusive; a value equal to date_min or date_max passes.
                        If BasCommun.tbPatient.Fields("date_creation").Value < .date_min Or BasCommun.tbPatient.Fields("date_creation").Value > .date_max Then GoTo pas_patient
                        resultat = "Date création: " & BasCommun.tbPatient.Fields("date_creation").Value
                    End If
                    '
                    If y(7).Tag Then 'date de modification
                        If BasCommun.tbPatient.Fields("date_modif").Value < .date_modif_min Or BasCommun.tbPatient.Fields("date_modif").Value > .date_modif_max Then GoTo pas_patient
                        resultat = "Date modification: " & BasCommun.tbPatient.Fields("date_modif").Value
                    End If
                    'le patient a repondu à tous les criteres ici -> recherche positive
                    recherche_base = 1
                    texte_recherche_base = texte_recherche_base & resultat & BasChaine.CrLf
                End With
                '
            Case 2
                'base consult
                If consult_critere.Enabled Then
                    recherche_base = 0
                    With consult_critere
                        ' Consultations whose num is 1 or less are never evaluated and leave the
                        ' result at 0.
                        If BasCommun.consult.Fields("num").Value > 1 Then
                            BasCalcul.age_calcul(BasCommun.consult.Fields("date").Value, 2, 3, Nothing)
                            ' Age at the consultation in days is the patient's day count minus the
                            ' value age_calcul produced for the consultation date; 12000 minus 500
                            ' gives 11500, which is then checked against age_min and age_max.
                            nb_jours = nb_jours_patient - BasSysteme.nb_jours_age_patient
                            ctrl = BasCommun.consult.Fields("motif").Value
                            ctrl_classe = -1
                            With consult_critere
                                If .Enabled Then
                                    If y.Item(10).Tag Then
                                        'si cette entité n'est pas inactive on test les dates de consultation
                                        If BasCommun.consult.Fields("date").Value < .date_min Or BasCommun.consult.Fields("date").Value > .date_max Then GoTo pas_consult
                                    End If
                                    'si cette entité n'est pas inactive on test les ages de consultation
                                    If y.Item(8).Tag AndAlso (nb_jours < .age_min Or nb_jours > .age_max) Then GoTo pas_consult
                                    'si cette entité n'est pas inactive on test le motif de consultation
                                    If y.Item(9).Tag Then
                                        '
                                        nbm = Teleservices.StringUtil.ExtrNum(ctrl, 0)
                                        ' The motif field starts with a count followed by that
                                        ' many items; the loop stops at the first item found in
                                        ' the motif list.
                                        For Index = 1 To nbm
                                            If bascombo.cherche_item(Teleservices.StringUtil.Extr(ctrl, 0), motif) Then
                                                Exit For
                                            End If
                                        Next
                                        ' After a full loop without a match, Index equals nbm+1.
                                        ' With nbm=0 the loop never runs, Index is 1, and the
                                        ' consultation fails.
                                        If Index > nbm Then GoTo pas_consult
                                    End If
                                End If

                            End With
                            'ici la consultation répond aux criteres
                            recherche_base = recherche_base + 1
                            texte_recherche_base = texte_recherche_base & "Consultation du " & BasCommun.consult.Fields("date").Value & " " + BasCommun.consult.Fields("nom").Value + BasChaine.CrLf
                        End If
                    End With
                End If
                '
            Case 3, 4, 5, 6
                'base document
                Index = num_base - 3
                Select Case num_base
                    Case 3
                        NumClasseDoc = 12
                        resultat = "Prescription(s) de médicament"
                    Case 4
                        NumClasseDoc = 13
                        resultat = "Prescription(s) de biologie"
                    Case 5
                        NumClasseDoc = 16
                        resultat = "Prescription(s) de imagerie"
                    Case 6
                        NumClasseDoc = 14
                        resultat = "Prescription(s) de paramédical"
                End Select
                With base_critere(num_base - 3)
                    If .Enabled Then
                        'la base de criteres est active
                        recherche_base = 0
                        ' The seek positions on the first document for this consultation and
                        ' patient; the loop below stops as soon as either key differs.
                        Teleservices.BaseUtil.IndexEnr(BasCommun.docu, "num_consult-num_patient")
                        Teleservices.BaseUtil.SeekEnr(BasCommun.docu, "=", BasCommun.consult.Fields("num").Value, BasCommun.tbPatient.Fields("num").Value, Nothing, Nothing, Nothing)
                        Do While Not (BasCommun.docu.EOF Or BasCommun.docu.NoMatch)
                            If BasCommun.docu.Fields("num_patient").Value <> BasCommun.tbPatient.Fields("num").Value Or BasCommun.docu.Fields("num_consult").Value <> BasCommun.consult.Fields("num").Value Then
                                Exit Do
                            End If
                            If BasCommun.docu.Fields("classe").Value = NumClasseDoc Then
                                BasCalcul.age_calcul(BasCommun.docu.Fields("date").Value, 2, 3, Nothing)
                                nb_jours = nb_jours_patient - BasSysteme.nb_jours_age_patient
                                Dim mots() As Integer
                                ' The decoded document yields mots, whose element 0 is the word
                                ' count and elements 1 onward the word numbers.
                                frmdocument.decomp_ordo_t(BasChaine.DeCompresseChaine(BasCommun.docu.Fields("texte").Value), mots)
                                With base_critere(num_base - 3)
                                    If .Enabled Then
                                        If BasCommun.docu.Fields("date").Value < .date_min Or BasCommun.docu.Fields("date").Value > .date_max Then GoTo pas_doc
                                        If nb_jours < .age_min Or nb_jours > .age_max Then GoTo pas_doc
                                        'compare la liste de mots du document en cours avec le tableau t(,,) . t(,,) a été calculé avec une autre procedure appelée par "Rechercher"
                                        'index repésente l'index du control arbre et donne une réferece angulaire pour le comparateur de t
                                        If t(Index, 0, 0) = 0 And t(Index, 1, 0) = 0 And t(Index, 2, 0) = 0 Then GoTo pas_doc 'aucun item n'est coché
                                        ' t(Index,i,0) is the count of keywords in group i. A
                                        ' group with at least one keyword must find one of them in
                                        ' mots, otherwise ctrl_classe becomes 0 and the document
                                        ' is rejected.
                                        ctrl_classe = -1
                                        For i = 0 To 2
                                            For i1 = 1 To t(Index, i, 0) 'on compare tous les mots clés (i1) de l'itérum i de chaque paragraphe de la classe i2
                                                For i2 = 1 To CShort(mots(0))
                                                    If mots(i2) > 0 And t(Index, i, i1) = mots(i2) Then Exit For
                                                Next
                                                ' When the inner loop finished without Exit For, i2
                                                ' is mots(0)+1; a smaller i2 means the word was
                                                ' found, and zeroing it stops it from also
                                                ' satisfying a later group.
                                                If i2 <= mots(0) Then
                                                    mots(i2) = 0 'on vide le mot trouvé de la liste
                                                    Exit For
                                                End If
                                            Next
                                            ' Example: group 0 {4, 9}, group 1 empty, group 2 {7},
                                            ' mots {2, 9, 3}. Group 0 finds 9 and zeroes it, group
                                            ' 1 has count 0 and is skipped, and group 2 ends with
                                            ' i1=2 > 1, so the document is rejected.
                                            If t(Index, i, 0) > 0 And i1 > t(Index, i, 0) Then
                                                'arret dès que 2 conditions sont vérifiées
                                                ctrl_classe = 0
                                                Exit For
                                            End If
                                        Next
                                        'si un it_rum de la classe n'a pas été fixé on considère que le document n'est pas pertinent pour la recherche
                                        If ctrl_classe = 0 Then GoTo pas_doc
                                    End If
                                    'on sort ici avec les 3 ctrl_classe d'une classe vrai
                                    recherche_base = recherche_base + 1
                                    texte_recherche_base = texte_recherche_base & resultat & " du " & BasCommun.docu.Fields("date").Value & " : " + BasCommun.docu.Fields("nom").Value + BasChaine.CrLf

                                End With
                            End If
pas_doc:
                            ' Reached both after a match and through pas_doc, so every document of
                            ' the consultation is visited once.
                            BasCommun.docu.MoveNext()
                        Loop
                    End If
                End With
                '
            Case 7
                'base variable
                If var_critere.Enabled Then
                    'la base de criteres est active
                    recherche_base = 0
                    ' The variable records of the patient are walked from the seek position until
                    ' num_patient changes.
                    Teleservices.BaseUtil.IndexEnr(BasCommun.Variable, "num_patient")
                    Teleservices.BaseUtil.SeekEnr(BasCommun.Variable, "=", BasCommun.tbPatient.Fields("num"), Nothing, Nothing, Nothing, Nothing)
                    Do While Not (BasCommun.Variable.EOF Or BasCommun.Variable.NoMatch)
                        If BasCommun.Variable.Fields("num_patient").Value <> BasCommun.tbPatient.Fields("num").Value Then
                            Exit Do
                        End If
                        BasCalcul.age_calcul(BasCommun.Variable.Fields("date").Value, 2, 3, Nothing)
                        nb_jours = nb_jours_patient - BasSysteme.nb_jours_age_patient
                        ' Records with an empty valeur are skipped and never counted.
                        If BasCommun.Variable.Fields("valeur").Value <> "" Then
                            valeur = 0
                            Try
                                ' If converting the value returned by VerifSepDeci to Double
                                ' fails, valeur stays 0 and is still tested against the ranges.
                                nb_var = Teleservices.StringUtil.VerifSepDeci(BasCommun.Variable.Fields("valeur").Value)
                                valeur = nb_var
                            Catch ex As Exception
                                valeur = 0
                            End Try
                            'la variable de la base_variable a une valeur
                            ctrl_classe = -1
                            resultat = ""
                            With var_critere
                                If .Enabled Then
                                    ' A date or age outside range only marks the record as
                                    ' failing; the loop below still runs.
                                    If BasCommun.Variable.Fields("date").Value < .date_min Or BasCommun.Variable.Fields("date").Value > .date_max Then ctrl_classe = 0
                                    If nb_jours < .age_min Or nb_jours > .age_max Then ctrl_classe = 0
                                    ' Each row i of tvar with a non-zero column 0 holds a variable
                                    ' number, a minimum in column 1 and a maximum in column 2;
                                    ' rows with 0 are ignored, and a failing row ends the checks
                                    ' for this record.
                                    For i = 0 To 2
                                        If tvar(i, 0) > 0 Then
                                            If BasCommun.Variable.Fields("num_var").Value <> tvar(i, 0) Or valeur < tvar(i, 1) Or valeur > tvar(i, 2) Then
                                                ctrl_classe = 0
                                                Exit For
                                            Else
                                                resultat = resultat & BasCommun.Variable.Fields("date").Value & " " & BasChaine.Reduc(cvariable.Item(i).Text, 0) & " = " & BasCommun.Variable.Fields("valeur").Value & "  -  "
                                            End If
                                        End If
                                    Next
                                End If
                            End With
                            ' ctrl_classe is -1, which is True, unless a test above set it to 0.
                            If ctrl_classe Then
                                recherche_base = recherche_base + 1
                                texte_recherche_base = texte_recherche_base & resultat & BasChaine.CrLf
                            End If
                        End If
                        ' Advances in every case, including records with an empty value.
                        BasCommun.Variable.MoveNext()
                    Loop
                End If

        End Select

        ' Keeps the normal path from reaching the labels below.
        Exit Function
' pas_patient and pas_consult both lead to fin, so a failed criterion returns the 0 set earlier.
pas_patient:
        GoTo fin
pas_consult:
        GoTo fin
fin:
    End Function


    ''' <summary>
    ''' Filters the keys typed into the age boxes through bascontrole.num_keypress.
    ''' </summary>
    Private Sub age_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles age.KeyPress
        Dim numInt As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = age.GetIndex(eventSender)
        ' numInt is read back after this call, so a value changed there replaces the typed
        ' character.
        bascontrole.num_keypress(age.Item(Index), numInt, False)
        eventArgs.KeyChar = Chr(numInt)
        ' A code of 0 marks the key as rejected, and Handled stops it from reaching the box.
        If numInt = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
