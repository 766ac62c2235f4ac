' Loads, saves and displays the laboratory result lines of one exam, stored as rows of
' bioLigneexamen. On load, a row whose id_lign_ex_liee is 0 or null starts a new variable, and
' every row adds one unit and value to the latest variable. The save routines delete every row of
' the exam and write them again inside one DBEngine transaction, rolled back on any error. A
' preference table keeps the preferred unit per LOINC code, labels and input types come from a
' LOINC base opened on first use, and the remaining routines fill a TextBox and its labels from
' one variable. Option Compare Text makes every "=" and "<>" on strings here case-insensitive.
Option Compare Text

Imports VB = Microsoft.VisualBasic
Imports System.Collections
Imports System.Collections.Generic
Imports DMPLibrary.Tools

Public Module CommunBiologie

    ''' <summary>
    ''' One biology variable of an exam: its label, LOINC code and list of units, plus the display
    ''' state (colour, selected unit, items) used by the entry screen routines.
    ''' </summary>
    Public Class type_biologie
        Public IdLigneEx As Integer

        Public IdExType As Integer

        Public num_var_ext As Integer

        ''' <summary>
        ''' One-character colour code. init_saisie turns it into a color8 index with Val, so an
        ''' empty array gives index 0.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1), VBFixedString(1)> Public couleur() As Char

        Public iIndex As Short
        Public Comment As String
        Public Etat As String
        Public id_exam As Integer
        ''' <summary>
        ''' Index into variable.uniteVariable of the unit that is shown and edited.
        ''' chargeTypeBiologieDeDataBase moves it to the preferred unit when it finds one.
        ''' </summary>
        Public indexParcoursLie As Short

        ''' <summary>
        ''' Number of entries of Item filled by maj_var_interne. Case 4 there loops from 1 to this
        ''' count.
        ''' </summary>
        Public nbitem As Short
        Public variable As CDAReader.var_biologie
        Public couleurLibelle As Char

        <VBFixedArray(nb_item_max_biologie)> Public Item() As String

        ''' <summary>
        ''' Must run before use, because variable and its unit list start as Nothing. ReDim Item(10)
        ''' gives slots 0 to 10, and the code uses slots from 1.
        ''' </summary>
        Public Sub Initialize()
            indexParcoursLie = 0
            variable = New CDAReader.var_biologie
            variable.uniteVariable = New Generic.List(Of CDAReader.uneUniteVariable)
            ReDim Item(nb_item_max_biologie)
        End Sub
    End Class

    ''' <summary>
    ''' Upper bound of Item, so at most ten items fit at indices 1 to 10.
    ''' </summary>
    Public Const nb_item_max_biologie As Short = 10

    ''' <summary>
    ''' Colour codes are digit strings. Val turns them into indexes into color8, and color_gris
    ''' stops init_saisie from overwriting the colour.
    ''' </summary>
    Public Const color_noir As String = "0"
    Public Const color_rouge As String = "1"
    Public Const color_blanc As String = "7"
    Public Const color_gris As String = "9"
    ''' <summary>
    ''' Table of OLE colours indexed by colour digit (0 to 20). ColorTranslator.FromOle turns an
    ''' entry into a foreground colour.
    ''' </summary>
    Public color8(20) As Integer
    ''' <summary>
    ''' Builds a variable from the current row only, without moving the recordset and without
    ''' reading its units. The caller adds units with ChargeUniteTypeBiologieDeRS. IdExType is fixed
    ''' at 1 so the display routines treat the variable as a filled slot.
    ''' </summary>
    Public Function ChargeTypeBiologieDeRS(ByRef BioPs As DAO.Recordset) As type_biologie


        ChargeTypeBiologieDeRS = New type_biologie()
        ChargeTypeBiologieDeRS.Initialize()

        ChargeTypeBiologieDeRS.IdExType = 1
        ChargeTypeBiologieDeRS.variable.libelleVariable = videsinull(BioPs.Fields("libelle_lign_ex"))
        ChargeTypeBiologieDeRS.variable.codeVariable = videsinull(BioPs.Fields("code_loinc"))
        ChargeTypeBiologieDeRS.couleur = "".ToCharArray()

        ChargeTypeBiologieDeRS.iIndex = 0
        ChargeTypeBiologieDeRS.Comment = videsinull(BioPs.Fields("comment_lign_ex"))

        ChargeTypeBiologieDeRS.indexParcoursLie = 0
        ChargeTypeBiologieDeRS.IdLigneEx = BioPs.Fields("id_lign_ex").Value

        ChargeTypeBiologieDeRS.Etat = "R"

    End Function

    ''' <summary>
    ''' Reads the value, unit and reference range of the current row. Dots become commas so decimals
    ''' use the comma separator, e.g. "5.2" becomes "5,2". numForme is left at 0 for the caller to
    ''' set.
    ''' </summary>
    Public Function ChargeUniteTypeBiologieDeRS(ByRef BioPs As DAO.Recordset) As CDAReader.uneUniteVariable

        ChargeUniteTypeBiologieDeRS = New CDAReader.uneUniteVariable()
        ChargeUniteTypeBiologieDeRS.numForme = 0


        ChargeUniteTypeBiologieDeRS.valeurVariable = videsinull(BioPs.Fields("valeur_lign_ex")).Replace(".", ",")
        ChargeUniteTypeBiologieDeRS.uniteVariable = videsinull(BioPs.Fields("unite_lign_ex"))

        ChargeUniteTypeBiologieDeRS.lowRef = videsinull(BioPs.Fields("min_lign_ex")).Replace(".", ",")
        ChargeUniteTypeBiologieDeRS.highRef = videsinull(BioPs.Fields("max_lign_ex")).Replace(".", ",")

    End Function

    ''' <summary>
    ''' Returns the stored preferred unit for a LOINC code in upper case, or "" when the code is
    ''' empty or has no row.
    ''' </summary>
    Public Function getUnitePreferee(ByRef BioBd As DAO.Database, codeLoinc As String) As String
        Dim rsUnite As DAO.Recordset

        If codeLoinc.Length = 0 Then
            getUnitePreferee = ""
            Exit Function
        Else
            ' Doubling quotes keeps the code inside the SQL literal, e.g. a'b is sent as 'a''b'.
            rsUnite = BioBd.OpenRecordset("select * from BioPreferencesVariables where loinc_code = '" & codeLoinc.Replace("'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rsUnite.EOF Then
                getUnitePreferee = ""
            Else
                rsUnite.MoveFirst()
                getUnitePreferee = rsUnite.Fields("unite_lign_ex").Value
                getUnitePreferee = getUnitePreferee.ToUpper
            End If

            rsUnite.Close()
        End If

    End Function

    ''' <summary>
    ''' Inserts or updates the preference. A new row is added when the code has none, otherwise the
    ''' first matching row is edited. An empty code writes nothing.
    ''' </summary>
    Public Sub setUnitePreferee(ByRef BioBd As DAO.Database, codeLoinc As String, unite As String)
        Dim rsUnite As DAO.Recordset

        If codeLoinc.Length = 0 Then Exit Sub

        rsUnite = BioBd.OpenRecordset("select * from BioPreferencesVariables where loinc_code = '" & codeLoinc.Replace("'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        If rsUnite.EOF Then
            rsUnite.AddNew()
            rsUnite.Fields("loinc_code").Value = codeLoinc
        Else
            rsUnite.MoveFirst()
            rsUnite.Edit()
        End If

        rsUnite.Fields("unite_lign_ex").Value = unite

        rsUnite.Update()
        rsUnite.Close()
    End Sub

    ''' <summary>
    ''' Rows are read in id_lign_ex order so that each linked row follows the row that starts its
    ''' variable. The first row must be a starting row, otherwise Biologie(indx_var - 2) reads index
    ''' -1.
    ''' </summary>
    Public Function chargeTypeBiologieDeDataBase(ByRef BioBd As DAO.Database, idExam As Integer) As Generic.List(Of type_biologie)
        Dim BioPs As DAO.Recordset
        Dim Biologie As Generic.List(Of type_biologie)
        Dim type_var_bio As type_biologie
        Dim indx_var As Integer
        Dim type_forme As Short

        Biologie = New Generic.List(Of type_biologie)

        BioPs = BioBd.OpenRecordset("select * from bioLigneexamen where bioLigneexamen.id_exam = " & idExam & " order by bioLigneexamen.id_lign_ex ;", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' indx_var is one more than the list count after each Add, so indx_var - 2 is the last
        ' added variable. After the first Add it is 2, giving index 0.
        indx_var = 1
        type_forme = 0
        ' An empty recordset has both EOF and BOF set, so the loop does not run and an empty list
        ' is returned.
        While Not (BioPs.EOF Or BioPs.BOF)

            ' zerosinull makes a null link count as 0, so rows written without a link by
            ' sauvegardeBiologie also start a new variable.
            If zerosinull(BioPs.Fields("id_lign_ex_liee")) = 0 Then
                type_var_bio = ChargeTypeBiologieDeRS(BioPs)

                type_forme = getTypeFromLoinc(type_var_bio.variable.codeVariable)
                If type_var_bio.variable.libelleVariable.Length = 0 Then type_var_bio.variable.libelleVariable = getLibelleLoinc(type_var_bio.variable.codeVariable)
                Biologie.Add(type_var_bio)
                indx_var += 1
            End If

            ' type_forme keeps the value from the starting row, so every linked row gets the input
            ' type of its variable's LOINC code.
            Dim unite As CDAReader.uneUniteVariable = ChargeUniteTypeBiologieDeRS(BioPs)
            unite.numForme = type_forme

            Biologie(indx_var - 2).variable.uniteVariable.Add(unite)


            ' Only the second and later units are compared with the preference, because
            ' indexParcoursLie already defaults to 0. Example: with units mg/L then mmol/L and a
            ' stored preference MMOL/L, the count reaches 2 and the index becomes 1.
            If Biologie(indx_var - 2).variable.uniteVariable.Count > 1 Then
                Dim pref = getUnitePreferee(BioBd, Biologie(indx_var - 2).variable.codeVariable)
                If pref = unite.uniteVariable.ToUpper() Then Biologie(indx_var - 2).indexParcoursLie = Biologie(indx_var - 2).variable.uniteVariable.Count - 1
            End If

            BioPs.MoveNext()
        End While

        BioPs.Close()
        chargeTypeBiologieDeDataBase = Biologie
    End Function

    Public Function getLibellePlusLisibleVarBio(libelleOrigine As String) As String
        Dim posCrochet1 As Integer
        Dim posCrochet2 As Integer
        Dim posSlash As Integer

        ' dans cas du resume patient, dans base 2 syst,eme de libelle
        '     le libelle etendu : "1 Canal Carpien oui non [Rechercher le signe de Tinel] / C28280"
        '     le libellé plus simpe "1 Canal Carpien oui non"
        ' n veut garder que que le libellé simple
        posCrochet1 = libelleOrigine.IndexOf("[")
        ' A "[" at position 0, or no "[" at all, returns the label unchanged. A "[" without a
        ' matching "]" returns "".
        If posCrochet1 > 0 Then
            posCrochet2 = libelleOrigine.IndexOf("]", posCrochet1)
            If posCrochet2 > 0 Then
                posSlash = libelleOrigine.IndexOf("/", posCrochet2)
                ' posSlash is searched from the "]" position, so it is either -1 or beyond it, and
                ' this test holds whenever "]" was found.
                If posSlash < 0 OrElse posSlash > posCrochet2 Then
                    ' IndexOf is zero-based while Left takes a count, so posCrochet1 - 1 drops the
                    ' character before "[". Trim removes the remaining spaces. Example: "1 Canal
                    ' Carpien oui non [x] / C1" gives "1 Canal Carpien oui non".
                    Return Trim(Left(libelleOrigine, posCrochet1 - 1))
                End If
            End If
        Else
            Return libelleOrigine
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Writes CDA variables as one row per unit. The first unit's row gets link 0, and later units
    ''' get indexse as their link. Loading only tests the link for zero, so the exact linked id is
    ''' not read back.
    ''' </summary>
    Public Sub sauvegardeBiologieDeCDA(ByRef BioBd As DAO.Database, ByRef ts As Generic.List(Of CDAReader.var_biologie), id_exam As Integer)

        Dim rsPs As DAO.Recordset
        Dim i As Integer, col As Integer
        Dim ivar As Integer
        Dim indexse As Integer = 0

        ' The deletes and inserts share one transaction, so a failure part-way restores the exam's
        ' previous rows.
        UpgradeSupport.DAODBEngine_definst.BeginTrans()
        rsPs = BioBd.OpenRecordset("SELECT * FROM BioLigneExamen WHERE id_exam = " & id_exam)

        Try
            ' Every existing row of the exam is removed first, then the same recordset is reused
            ' for AddNew.
            While rsPs.EOF = False
                rsPs.Delete()
                rsPs.MoveNext()
            End While

            For i = 0 To ts.Count - 1
                indexse = 0
                For col = 0 To ts.Item(i).uniteVariable.Count - 1


                    rsPs.AddNew()
                    rsPs.Fields("id_exam").Value = id_exam
                    ' Both the prescription date and the result date are set to the day of saving.
                    rsPs.Fields("presc_lign_ex").Value = Today
                    rsPs.Fields("result_lign_ex").Value = Today
                    rsPs.Fields("libelle_lign_ex").Value = getLibellePlusLisibleVarBio(ts.Item(i).libelleVariable)
                    rsPs.Fields("code_loinc").Value = ts.Item(i).codeVariable
                    ' Values longer than 50 characters keep their first 50 characters in
                    ' valeur_lign_ex and the full text in comment_lign_ex.
                    If Len(ts.Item(i).uniteVariable(col).valeurVariable) > 50 Then
                        rsPs.Fields("valeur_lign_ex").Value = VB.Mid(ts.Item(i).uniteVariable(col).valeurVariable, 1, 50)
                        rsPs.Fields("comment_lign_ex").Value = ts.Item(i).uniteVariable(col).valeurVariable
                    Else
                        rsPs.Fields("valeur_lign_ex").Value = ts.Item(i).uniteVariable(col).valeurVariable
                    End If

                    rsPs.Fields("unite_lign_ex").Value = ts.Item(i).uniteVariable(col).uniteVariable
                    ' Empty reference bounds leave the min and max fields unset.
                    If ts.Item(i).uniteVariable(col).lowRef.Length > 0 Then rsPs.Fields("min_lign_ex").Value = ts.Item(i).uniteVariable(col).lowRef
                    If ts.Item(i).uniteVariable(col).highRef.Length > 0 Then rsPs.Fields("max_lign_ex").Value = ts.Item(i).uniteVariable(col).highRef
                    If col = 0 Then
                        ' ivar holds the id of the previously inserted row, so ivar + 1 is the id
                        ' expected for this starting row. For the very first row ivar is 0, and
                        ' indexse is corrected after the table is read.
                        indexse = ivar + 1
                        rsPs.Fields("id_lign_ex_liee").Value = 0
                    Else
                        rsPs.Fields("id_lign_ex_liee").Value = indexse
                    End If

                    rsPs.Update()

                    ' recuperer id de la 1ere ligne
                    If ivar = 0 Then
                        ' After the first insert, the id of the last row of the whole table is
                        ' read and taken as this row's id. Example: if it is 500, rows linked to
                        ' the first variable get 500, and the next starting row expects 502 after
                        ' one linked row.
                        Dim listeLigneEx As Object = BioBd.OpenRecordset("select * from bioligneexamen")
                        listeLigneEx.MoveLast()
                        Try
                            ivar = listeLigneEx.Fields("id_lign_ex").Value
                            indexse = ivar
                        Catch ex As Exception

                        End Try

                        listeLigneEx.Close()
                    Else
                        ' Each later insert is counted by adding one to ivar, so ids are expected
                        ' to follow one another.
                        ivar = ivar + 1
                    End If

                Next
            Next

        Catch ex As Exception


            ' On error the recordset is closed, the transaction undone, and the message and stack
            ' trace are logged and shown to the user.
            rsPs.Close()
            UpgradeSupport.DAODBEngine_definst.Rollback()
            Structures_publiques_services.teleservices_librairie.ajouteLogApplication(ex.Message & vbNewLine & ex.StackTrace)
            Structures_publiques_services.teleservices_librairie.afficherPopUp(ex.Message & vbNewLine & ex.StackTrace, popupErreurType.erreur)
            Exit Sub
        End Try

        rsPs.Close()
        UpgradeSupport.DAODBEngine_definst.CommitTrans()

    End Sub

    ''' <summary>
    ''' Accepts a CDA timestamp cut to 12 characters. It tries yyyyMMddHHmm first, then yyyyMMdd.
    ''' Seconds and time zone are dropped, and a 10-character input matches neither format. Failure
    ''' returns the default DateTime.
    ''' </summary>
    Public Function convertDateCDAToDate(dateCDA As String) As DateTime

        Dim cda As DateTime = New DateTime()

        Dim dateCda2 = dateCDA
        If dateCda2.Length > 12 Then
            dateCda2 = dateCda2.Substring(0, 12)
        End If

        If Not DateTime.TryParseExact(dateCda2, "yyyyMMddHHmm", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, cda) Then
            If Not DateTime.TryParseExact(dateCda2, "yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, cda) Then
                cda = New DateTime()
            End If
        End If

        convertDateCDAToDate = cda
    End Function

    Public Function convertDateCDAToDateStr(dateCDA As String) As String
        Dim cda As DateTime = convertDateCDAToDate(dateCDA)

        ' The default DateTime serves as the "no date" marker, so an unreadable input gives ""
        ' rather than the year 1.
        If cda = New DateTime Then
            convertDateCDAToDateStr = ""
        Else
            convertDateCDAToDateStr = cda.ToString("dd/MM/yyyy")
        End If
    End Function

    ''' <summary>
    ''' Same delete-then-insert cycle as sauvegardeBiologieDeCDA, but from type_biologie variables.
    ''' The label is cut to 50 characters, and the reference bounds are written even when empty.
    ''' </summary>
    Public Sub sauvegardeBiologie(ByRef BioBd As DAO.Database, ByRef ts As Generic.List(Of type_biologie), nb_var_total As Integer, id_exam As Integer)

        Dim rsPs As DAO.Recordset
        Dim i As Integer, col As Integer

        UpgradeSupport.DAODBEngine_definst.BeginTrans()

        rsPs = BioBd.OpenRecordset("SELECT * FROM BioLigneExamen WHERE id_exam = " & id_exam)

        Try
            While rsPs.EOF = False
                rsPs.Delete()
                rsPs.MoveNext()
            End While


            For i = 0 To ts.Count - 1
                For col = 0 To ts.Item(i).variable.uniteVariable.Count - 1
                    rsPs.AddNew()
                    rsPs.Fields("id_lign_ex_type").Value = ts.Item(i).IdExType


                    rsPs.Fields("libelle_lign_ex").Value = VB.Left(getLibellePlusLisibleVarBio(ts.Item(i).variable.libelleVariable), 50)
                    rsPs.Fields("valeur_lign_ex").Value = ts.Item(i).variable.uniteVariable(col).valeurVariable
                    rsPs.Fields("unite_lign_ex").Value = ts.Item(i).variable.uniteVariable(col).uniteVariable
                    rsPs.Fields("min_lign_ex").Value = ts.Item(i).variable.uniteVariable(col).lowRef
                    rsPs.Fields("max_lign_ex").Value = ts.Item(i).variable.uniteVariable(col).highRef
                    ' The first unit's row gets no link (null), and the unit at position col gets
                    ' link col. On load, null counts as a new variable and any nonzero value as a
                    ' linked row.
                    If col > 0 Then
                        rsPs.Fields("id_lign_ex_liee").Value = col
                    End If
                    rsPs.Fields("code_loinc").Value = ts.Item(i).variable.codeVariable
                    rsPs.Fields("id_exam").Value = id_exam
                    rsPs.Update()
                Next
            Next

        Catch ex As Exception


            rsPs.Close()
            UpgradeSupport.DAODBEngine_definst.Rollback()
            Structures_publiques_services.teleservices_librairie.ajouteLogApplication(ex.Message & vbNewLine & ex.StackTrace)
            Structures_publiques_services.teleservices_librairie.afficherPopUp(ex.Message & vbNewLine & ex.StackTrace, popupErreurType.erreur)
            Exit Sub
        End Try

        rsPs.Close()
        UpgradeSupport.DAODBEngine_definst.CommitTrans()
    End Sub

    ''' <summary>
    ''' Shows the selected unit's value in the TextBox. Nothing changes when IdExType is 0, which
    ''' marks an empty slot.
    ''' </summary>
    Public Sub init_saisie(ByRef saisie As TextBox, ByRef ts As type_biologie)
        Dim nouveau_contenu As String

        If ts.IdExType > 0 Then
            ' A selected item holds a colour digit followed by the value. Example: "112,5" sets
            ' the colour to "1" unless it is grey, and sets the value to "12,5".
            If ts.iIndex > 0 Then
                nouveau_contenu = ts.Item(ts.iIndex)
                If New String(ts.couleur) <> color_gris Then
                    ts.couleur = VB.Left(nouveau_contenu, 1).ToCharArray
                End If
                ts.variable.uniteVariable(ts.indexParcoursLie).valeurVariable = VB.Mid(nouveau_contenu, 2)
            End If
            saisie.Text = ts.variable.uniteVariable(ts.indexParcoursLie).valeurVariable
            ' Val of the colour string picks the color8 entry, and Val("") gives entry 0.
            saisie.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(New String(ts.couleur)))))
        End If
    End Sub

    ''' <summary>
    ''' Empty slots show a dash and a disabled silver box. Otherwise the selected unit's numForme
    ''' decides: 1 hides the box, 2 or 4 make it editable white with black text, and any other value
    ''' shows it read-only silver.
    ''' </summary>
    Public Sub maj_masque_champ_interne(ByRef libelle As Object, ByRef saisie As TextBox, ByRef unite As Object, ByRef ts As type_biologie)
        If ts.IdExType = 0 Then
            libelle.Text = "-    "
            libelle.ForeColor = System.Drawing.Color.Black
            saisie.BackColor = System.Drawing.Color.Silver
            saisie.Visible = True
            saisie.Enabled = False
            saisie.Text = ""
            unite.Text = ""
        Else
            libelle.Text = ts.variable.libelleVariable
            libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(ts.couleurLibelle)))
            Select Case ts.variable.uniteVariable(ts.indexParcoursLie).numForme
                Case 1
                    If saisie.Visible Then
                        saisie.Visible = False
                    End If
                Case 2, 4
                    If saisie.Visible = False Then saisie.Visible = True
                    saisie.BackColor = System.Drawing.Color.White
                    saisie.Enabled = True
                    saisie.ForeColor = System.Drawing.Color.Black
                    saisie.Text = ts.variable.uniteVariable(ts.indexParcoursLie).valeurVariable
                Case Else
                    If saisie.Visible = False Then saisie.Visible = True
                    saisie.BackColor = System.Drawing.Color.Silver
                    saisie.Enabled = False
                    saisie.Text = ts.variable.uniteVariable(ts.indexParcoursLie).valeurVariable
            End Select
            unite.Text = ts.variable.uniteVariable(ts.indexParcoursLie).uniteVariable
        End If
    End Sub

    ''' <summary>
    ''' Fills the label, colour, input type and items of a variable. When a LOINC code is set, the
    ''' label comes from the LOINC base. Otherwise it comes from the bio_var row, whose num replaces
    ''' IdExType. Returns False only for an unknown numForme.
    ''' </summary>
    Public Function maj_var_interne(ByRef ts As type_biologie, ByRef bio_var As DAO.Recordset) As Boolean
        Dim chaine As String
        Dim itemc As Short

        Dim loincCode As String

        If ts.IdExType = 0 Then
            ts.variable.uniteVariable(ts.indexParcoursLie).numForme = 0
            ts.variable.libelleVariable = "- - - - -"
            ts.couleurLibelle = color_noir
        Else
            If Not videsinothing(ts.variable.codeVariable).Length = 0 Then
                ' Leading zeros are removed before the lookup, e.g. "0123-4" becomes "123-4".
                loincCode = ts.variable.codeVariable.TrimStart("0")

                ts.variable.uniteVariable(ts.indexParcoursLie).numForme = 0
                ts.variable.libelleVariable = getLibelleLoinc(loincCode)
                ts.couleurLibelle = color_noir
            Else
                ts.IdExType = bio_var.Fields("num").Value

                ts.variable.uniteVariable(ts.indexParcoursLie).numForme = bio_var.Fields("num_forme").Value
                ts.variable.libelleVariable = bio_var.Fields("nom").Value

                ts.couleurLibelle = Reduc(bio_var.Fields("couleur").Value, 0)
                ts.variable.uniteVariable(ts.indexParcoursLie).uniteVariable = Reduc(bio_var.Fields("unite").Value, 0)
            End If
        End If

        ' Items are parsed from param1 only for empty slots or variables without a code. bio_var
        ' must therefore be on a valid row even when IdExType is 0.
        If ts.IdExType = 0 Or videsinothing(ts.variable.codeVariable).Length = 0 Then
            Select Case ts.variable.uniteVariable(ts.indexParcoursLie).numForme
                Case 0, 1, 5
                    ts.variable.uniteVariable(ts.indexParcoursLie).uniteVariable = "groupe"
                    ts.Item(1) = Reduc(bio_var.Fields("param1").Value, 0)
                    ts.nbitem = 0
                Case 2, 3
                    chaine = Reduc(bio_var.Fields("param1").Value, 0)
                    ts.nbitem = 2
                    ts.Item(1) = StringUtil.Extr(chaine, 0)
                    ts.Item(2) = StringUtil.Extr(chaine, 0)
                    ' Each reference bound is its item without the first character, which is the
                    ' colour digit in the format read by init_saisie.
                    ts.variable.uniteVariable(ts.indexParcoursLie).lowRef = Mid(ts.Item(1), 2)
                    ts.variable.uniteVariable(ts.indexParcoursLie).highRef = Mid(ts.Item(2), 2)
                Case 4
                    chaine = Reduc(bio_var.Fields("param1").Value, 0)
                    ' The item count comes first in param1, and then that many items are read.
                    ' Counts above 10 do not fit in Item.
                    ts.nbitem = StringUtil.ExtrNum(chaine, 0)
                    For itemc = 1 To ts.nbitem
                        ts.Item(itemc) = StringUtil.Extr(chaine, 0)
                    Next

                Case Else
                    Return False
            End Select
        End If

        maj_var_interne = True
    End Function


    ''' <summary>
    ''' The French label of a LOINC code ("12345-4"), from the LOINC base; "" when unknown.
    ''' </summary>
    Public Function getLibelleLoinc(ByVal codeLoinc As String) As String
        Dim rs As DAO.Recordset = lireLoinc(codeLoinc)
        If rs Is Nothing Then Return ""
        ' The recordset comes from lireLoinc and is closed here once the label has been read.
        Dim libelle As String = videsinull(rs.Fields("Composant_francais"))
        rs.Close()
        Return libelle
    End Function

    ''' <summary>
    ''' How a result of this LOINC code is entered: 1 for a text (scale Nom or Nar), 0 for a value.
    ''' </summary>
    Public Function getTypeFromLoinc(ByVal codeLoinc As String) As Integer
        Dim rs As DAO.Recordset = lireLoinc(codeLoinc)
        If rs Is Nothing Then Return 0
        Dim type As Integer = 0
        ' Looping over the fields instead of indexing "Echelle" means a base without that column
        ' returns 0 instead of failing. Under Option Compare Text, names and values also match in
        ' any case.
        For Each f As DAO.Field In rs.Fields
            If f.Name = "Echelle" AndAlso (videsinull(f) = "Nom" Or videsinull(f) = "Nar") Then type = 1
        Next
        rs.Close()
        Return type
    End Function

    ''' <summary>
    ''' Returns the LOINC row for a code, or Nothing when the code is empty, the base name is empty,
    ''' the base cannot be opened, or no row matches. The base is opened once into db_Loinc and kept
    ''' open. The caller must close a returned recordset.
    ''' </summary>
    Private Function lireLoinc(ByVal codeLoinc As String) As DAO.Recordset
        If videsinothing(codeLoinc) = "" Then Return Nothing
        If db_Loinc Is Nothing Then
            If NomCompletBaseLoinc = "" OrElse Not BaseUtil.OuvertureBase(db_Loinc, NomCompletBaseLoinc, False, False, False, "") Then Return Nothing
        End If
        ' The code is passed as a query parameter rather than joined into the SQL, so quotes need
        ' no escaping. A snapshot gives a read-only copy.
        Dim qd As DAO.QueryDef = db_Loinc.CreateQueryDef("", "PARAMETERS pCode Text(255); SELECT * FROM TableLoinc WHERE CodeLOINC = [pCode]")
        qd.Parameters("pCode").Value = codeLoinc
        Dim rs As DAO.Recordset = qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rs.EOF Then
            rs.Close()
            Return Nothing
        End If
        Return rs
    End Function

End Module
