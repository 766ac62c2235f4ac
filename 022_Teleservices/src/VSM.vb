' Shows a patient's stored medical summary beside the one carried by an incoming CDA document,
' lets the user tick what to keep, and writes the kept new items into a DAO database. On load, the
' stored data (green rows) goes into nine list views before the incoming data (white rows), and
' incoming entries that match a row already shown are left out. On Integrer, the checked rows are
' turned back into a fresh CDAFile. That file goes to IntegrerMethode if one was set, otherwise to
' IntegrerVSM_IxraNix. The caller sets cda before the form loads, and sets integ_bd and dbOptions
' whenever the built-in database routines run. okIntegration then tells the caller whether
' integration happened. Option Compare Text makes every = between strings here case-insensitive,
' and the duplicate checks rely on that.
Option Compare Text

Imports DMPLibrary.Tools
Imports DMPLibrary
Imports DAO

Public Class VSM

    ''' <summary>
    ''' Incoming document; VSM_Load shows its pathologies as white rows.
    ''' </summary>
    Public cda As CDAReader.CDAFile
    ''' <summary>
    ''' The patient's current summary, set in VSM_Load and shown as green rows; IntegrerVSM_IxraNix
    ''' reads it again.
    ''' </summary>
    Public oldPatho As CDAReader.clPathologies
    ''' <summary>
    ''' Database used by the built-in IxraNix routines; it is not touched when both callbacks are
    ''' set.
    ''' </summary>
    Public integ_bd As DAO.Database
    ''' <summary>
    ''' Passed unchanged as the Options argument of every OpenRecordset call in this form.
    ''' </summary>
    Public dbOptions
    ''' <summary>
    ''' Patient identifier written into every inserted row; 0 means not set yet.
    ''' </summary>
    Public num_patient As Integer = 0
    ''' <summary>
    ''' Set True only at the end of btIntegrer_Click; it stays False when the form is closed any
    ''' other way.
    ''' </summary>
    Public okIntegration As Boolean = False

    ' Callback des fonctions associees a la VSM
    Delegate Sub IntegrerCallBackMethode(ByRef cda As CDAReader.CDAFile)
    ''' <summary>
    ''' The two callbacks let a caller replace how the current summary is read and how the result is
    ''' written; VSM_Load and btIntegrer_Click fall back to the IxraNix routines when they are
    ''' Nothing.
    ''' </summary>
    Delegate Function creerStructureDonneesVSM_CallBackMethode() As CDAReader.clPathologies

    ' Déclaration des variables
    Public IntegrerMethode As IntegrerCallBackMethode = Nothing
    Public creerStructureDonneesVSM_Methode As creerStructureDonneesVSM_CallBackMethode = Nothing

    ''' <summary>
    ''' Appends each pathology as a checked row in colour bColor unless the list already holds a
    ''' matching row; the flag below is set when such a row exists, so only unmatched entries are
    ''' added.
    ''' </summary>
    Private Sub ajouterPathologiesListeView(ByRef listePatho As List(Of CDAReader.clUnePathologie), ByRef l As ListView, ByRef bColor As Color)
        For Each p As CDAReader.clUnePathologie In listePatho
            Dim notFound As Boolean = False
            For Each li As ListViewItem In l.Items
                ' A row matches on the same label, or on the same code when the code is not empty.
                ' Example: an existing row "Asthme"/"J45" hides an incoming "ASTHME" with no code
                ' (label, case-insensitive) and an incoming "Asthme allergique"/"J45" (code).
                If (li.SubItems(1).Text = p.nomPatho) Or ((li.SubItems(2).Text = p.codePatho And p.codePatho.Length > 0)) Then
                    notFound = True
                End If
            Next
            If Not notFound Then
                Dim ap As New ListViewItem
                ap.BackColor = bColor
                ' SubItems(0) is the item's own text, left empty under the Activé column, so
                ' label, code and date land at indexes 1 to 3; ajouterListeViewPathologies reads
                ' them back by these same indexes.
                ap.SubItems.Add(p.nomPatho)
                ap.SubItems.Add(p.codePatho)
                ap.SubItems.Add(p.datePatho)
                ap.Checked = True
                l.Items.Add(ap)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills all nine lists from one summary, using the same match-then-add pattern with a
    ''' different key per list. It is called twice, stored data first, so a duplicate keeps the
    ''' colour of the first call. Allergies and treatments match only on a non-empty code, so
    ''' uncoded ones are always added; the text lists match on the whole non-empty text.
    ''' </summary>
    Private Sub chargerVSM(ByRef vsm As CDAReader.clPathologies, bColor As Color)
        ajouterPathologiesListeView(vsm.antecedantsMedicaux, lATCDMed, bColor)
        ajouterPathologiesListeView(vsm.antecedantsChirurgicaux, lATCDChir, bColor)
        ajouterPathologiesListeView(vsm.pathologies, lPatho, bColor)
        ajouterPathologiesListeView(vsm.antecedantsFamiliaux, lATCDFamil, bColor)

        For Each v As CDAReader.clUneAllergie In vsm.allergies
            Dim notFound As Boolean = False
            For Each li As ListViewItem In lAll.Items
                If (li.SubItems(2).Text = v.codeCis And v.codeCis.Length > 0) Then
                    notFound = True
                End If
            Next

            If Not notFound Then
                Dim aa As New ListViewItem
                aa.BackColor = bColor
                aa.SubItems.Add(v.agent)
                aa.SubItems.Add(v.codeCis)
                aa.SubItems.Add(v.manifestation)
                aa.SubItems.Add(v.dateDebut)
                aa.Checked = True
                lAll.Items.Add(aa)
            End If
        Next


        For Each v As CDAReader.clTraitementAuLongCours In vsm.traitementAuLongCours
            Dim notFound As Boolean = False
            For Each li As ListViewItem In lALD.Items
                If (li.SubItems(2).Text = v.code And v.code.Length > 0) Then
                    notFound = True
                End If
            Next

            If Not notFound Then
                Dim ai As New ListViewItem
                ai.BackColor = bColor
                ai.SubItems.Add(v.medicament)
                ai.SubItems.Add(v.code)
                ai.SubItems.Add(v.posologie)
                ai.SubItems.Add(v.dateDebut)
                ai.Checked = True
                ' Keeping the source treatment lets btIntegrer_Click recover the fields the list
                ' does not display.
                ai.Tag = v
                lALD.Items.Add(ai)
            End If
        Next
        For Each f As String In vsm.facteursDeRisqueProfessionnels
            ' Line breaks are stripped from professional risk factors before comparing and
            ' display; lifestyle factors and vigilance points below are compared as they are.
            f = f.Replace(vbCrLf, "")
            Dim notFound As Boolean = False
            For Each li As ListViewItem In lFactRisquesPro.Items
                If (li.SubItems(1).Text = f And f.Length > 0) Then
                    notFound = True
                End If
            Next

            If Not notFound Then
                Dim af As New ListViewItem
                af.BackColor = bColor
                af.SubItems.Add(f)
                af.Checked = True
                lFactRisquesPro.Items.Add(af)
            End If
        Next
        For Each f As String In vsm.facteursDeRisqueModeDeVie
            Dim notFound As Boolean = False
            For Each li As ListViewItem In lFactRisquesFamil.Items
                If (li.SubItems(1).Text = f And f.Length > 0) Then
                    notFound = True
                End If
            Next

            If Not notFound Then
                Dim fi As New ListViewItem
                fi.BackColor = bColor
                fi.SubItems.Add(f)
                fi.Checked = True
                lFactRisquesFamil.Items.Add(fi)
            End If
        Next
        For Each pt As String In vsm.pointsDeVigilance
            Dim notFound As Boolean = False
            For Each li As ListViewItem In lPtVigilance.Items
                If (li.SubItems(1).Text = pt And pt.Length > 0) Then
                    notFound = True
                End If
            Next

            If Not notFound Then
                Dim pti As New ListViewItem
                pti.BackColor = bColor
                pti.SubItems.Add(pt)
                pti.Checked = True
                lPtVigilance.Items.Add(pti)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Clear removes both items and columns, so each list's columns are rebuilt from scratch before
    ''' any data is loaded. The current summary is obtained from the callback or from the database,
    ''' then both summaries are loaded.
    ''' </summary>
    Private Sub VSM_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Creation de la listview des pathologies

        lATCDMed.Clear()
        lATCDMed.View = View.Details
        lATCDMed.Font = New Font("Arial", 12, FontStyle.Regular)
        lATCDMed.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        ' Widths are integer percentages of the list width. For a 400 px list, 75, 10 and 15
        ' percent give 300, 40 and 60 px beside the fixed 20 px check column.
        lATCDMed.Columns.Add("Libellé", lATCDMed.Width * 75 \ 100, HorizontalAlignment.Center)
        lATCDMed.Columns.Add("Code", lATCDMed.Width * 10 \ 100, HorizontalAlignment.Center)
        lATCDMed.Columns.Add("Date", lATCDMed.Width * 15 \ 100, HorizontalAlignment.Center)

        lATCDChir.Clear()
        lATCDChir.View = View.Details
        lATCDChir.Font = New Font("Arial", 12, FontStyle.Regular)
        lATCDChir.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        lATCDChir.Columns.Add("Libellé", lATCDChir.Width * 75 \ 100, HorizontalAlignment.Center)
        lATCDChir.Columns.Add("Code", lATCDChir.Width * 10 \ 100, HorizontalAlignment.Center)
        lATCDChir.Columns.Add("Date", lATCDChir.Width * 15 \ 100, HorizontalAlignment.Center)

        lATCDFamil.Clear()
        lATCDFamil.View = View.Details
        lATCDFamil.Font = New Font("Arial", 12, FontStyle.Regular)
        lATCDFamil.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        lATCDFamil.Columns.Add("Libellé", lATCDFamil.Width * 75 \ 100, HorizontalAlignment.Center)
        lATCDFamil.Columns.Add("Code", lATCDFamil.Width * 10 \ 100, HorizontalAlignment.Center)
        lATCDFamil.Columns.Add("Date", lATCDFamil.Width * 15 \ 100, HorizontalAlignment.Center)

        lPatho.Clear()
        lPatho.View = View.Details
        lPatho.Font = New Font("Arial", 12, FontStyle.Regular)
        lPatho.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        lPatho.Columns.Add("Libellé", lPatho.Width * 75 \ 100, HorizontalAlignment.Center)
        lPatho.Columns.Add("Code", lPatho.Width * 10 \ 100, HorizontalAlignment.Center)
        lPatho.Columns.Add("Date", lPatho.Width * 15 \ 100, HorizontalAlignment.Center)

        lAll.Clear()
        lAll.View = View.Details
        lAll.Font = New Font("Arial", 12, FontStyle.Regular)
        lAll.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        lAll.Columns.Add("Libellé", lAll.Width * 75 \ 100, HorizontalAlignment.Center)
        lAll.Columns.Add("Code", lAll.Width * 10 \ 100, HorizontalAlignment.Center)
        lAll.Columns.Add("Manifestation", lAll.Width * 10 \ 100, HorizontalAlignment.Center)
        lAll.Columns.Add("Date", lAll.Width * 15 \ 100, HorizontalAlignment.Center)

        lALD.Clear()
        lALD.View = View.Details
        lALD.Font = New Font("Arial", 12, FontStyle.Regular)
        lALD.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        lALD.Columns.Add("Libellé", lALD.Width * 75 \ 100, HorizontalAlignment.Center)
        lALD.Columns.Add("Code", lALD.Width * 10 \ 100, HorizontalAlignment.Center)
        lALD.Columns.Add("Posologie", lALD.Width * 10 \ 100, HorizontalAlignment.Center)
        lALD.Columns.Add("Date", lALD.Width * 15 \ 100, HorizontalAlignment.Center)


        lPtVigilance.Clear()
        lPtVigilance.View = View.Details
        lPtVigilance.Font = New Font("Arial", 12, FontStyle.Regular)
        lPtVigilance.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        ' The text-only lists have a single label column spanning the list width.
        lPtVigilance.Columns.Add("Libellé", lPtVigilance.Width, HorizontalAlignment.Center)

        lFactRisquesFamil.Clear()
        lFactRisquesFamil.View = View.Details
        lFactRisquesFamil.Font = New Font("Arial", 12, FontStyle.Regular)
        lFactRisquesFamil.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        lFactRisquesFamil.Columns.Add("Libellé", lFactRisquesFamil.Width, HorizontalAlignment.Center)

        lFactRisquesPro.Clear()
        lFactRisquesPro.View = View.Details
        lFactRisquesPro.Font = New Font("Arial", 12, FontStyle.Regular)
        lFactRisquesPro.Columns.Add("Activé", 20, HorizontalAlignment.Center)
        lFactRisquesPro.Columns.Add("Libellé", lFactRisquesPro.Width, HorizontalAlignment.Center)

        ' Récupération des données de la VSM actuelles
        If IsNothing(creerStructureDonneesVSM_Methode) Then
            ' A num_patient of 0 means the caller did not set it, so the patient is looked up from
            ' the CDA. IntegrerVSM_IxraNix later relies on the value set here.
            If num_patient = 0 Then
                Dim rsPatient As DAO.Recordset = getRsPatientIxranix(cda, integ_bd)
                num_patient = rsPatient.Fields("identifiant").Value
                rsPatient.Close()
                rsPatient = Nothing
            End If
            oldPatho = creerStructureDonneesVSM_IxraNix(num_patient, integ_bd, dbOptions)
        Else
            oldPatho = creerStructureDonneesVSM_Methode()
        End If


        ' Stored data is loaded first so that incoming duplicates of it are skipped; this order
        ' decides which copy the user sees and which colour marks it.
        chargerVSM(oldPatho, Color.LightGreen)
        chargerVSM(cda.pathologies, Color.White)

    End Sub

    ''' <summary>
    ''' For each pathology, finds or creates its S_Dictionnaire row, then appends to rs an
    ''' S_DonneePatient row linking num_patient, the category and the dictionary id. rsDico must be
    ''' an updatable recordset on S_Dictionnaire. The label is cut to 100 characters in both lookup
    ''' and insert, so the reread finds the row just added.
    ''' </summary>
    Public Sub ajoutListePathologies(ByRef rs As DAO.Recordset, ByRef rsDico As DAO.Recordset, liste As List(Of CDAReader.clUnePathologie), categorie As Integer)
        For Each p As CDAReader.clUnePathologie In liste
            ' An empty code makes ouvrirDictionnaire match on code and label together.
            Dim rsEx As DAO.Recordset = ouvrirDictionnaire(integ_bd, p.codePatho, Strings.Left(p.nomPatho, 100), Len(p.codePatho) = 0, dbOptions)
            If rsEx.EOF Then
                rsDico.AddNew()
                rsDico.Fields("code").Value = p.codePatho
                rsDico.Fields("libelle").Value = Strings.Left(p.nomPatho, 100)
                ' Code length alone picks the classification: a 7-character code is filed as CCAM,
                ' and any other length, empty included, as CIM10; for example J45 (3 characters)
                ' gives CIM10.
                If p.codePatho.Length = 7 Then
                    rsDico.Fields("Classification").Value = "CCAM"
                Else
                    rsDico.Fields("Classification").Value = "CIM10"
                End If
                rsDico.Fields("type").Value = "PATHOLOGIE"
                rsDico.Fields("BdM").Value = ""
                ' Update(1, False) is a regular DAO update that does not force over concurrent
                ' changes.
                rsDico.Update(1, False)
                rsEx.Close()
                ' The new dictionary id is only known after the insert, so the row is read back by
                ' code (and label when the code is empty) before being referenced.
                rsEx = ouvrirDictionnaire(integ_bd, p.codePatho, Strings.Left(p.nomPatho, 100), Len(p.codePatho) = 0, dbOptions)
            End If
            ' numero 1 and couleur 0 are the same for every inserted row; dateajout takes the
            ' pathology's date text as given.
            rs.AddNew()
            rs.Fields("idcategorie").Value = categorie
            rs.Fields("idPatient").Value = num_patient
            rs.Fields("iddictionnaire").Value = rsEx.Fields("id").Value
            rs.Fields("numero").Value = 1
            rs.Fields("couleur").Value = 0
            rs.Fields("dateajout").Value = p.datePatho
            rs.Update(1, False)
            rsEx.Close()
        Next
    End Sub

    ''' <summary>
    ''' Turns each lower-case e and c into a Jet LIKE character class so the pattern also matches
    ''' accented spellings, e.g. "medicaux" becomes "m[eéèêë]di[cç]aux". Only lower-case letters are
    ''' replaced, which is why getNumCategorie lower-cases first; replacing e first is harmless
    ''' because its class contains no c.
    ''' </summary>
    Private Function PrepaSQLaccents(l_str As String) As String
        Dim strRes As String = l_str
        strRes = strRes.Replace("e", "[eéèêë]")
        strRes = strRes.Replace("c", "[cç]")
        Return strRes
    End Function

    ''' <summary>
    ''' Opens the S_Dictionnaire rows of code. An entry without code (sansCode) must match on its
    ''' label too, or it would take the row of another entry without code.
    ''' </summary>
    Public Shared Function ouvrirDictionnaire(mydb As DAO.Database, code As String, libelle As String, sansCode As Boolean, dbOptions As Object) As DAO.Recordset
        ' With a code, the label is ignored and every row carrying that code is returned; callers
        ' use the first one.
        If Not sansCode Then Return mydb.OpenRecordset("Select * from S_Dictionnaire where code='" & Replace(code, "'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' A temporary unnamed QueryDef passes code and label as parameters, so the label text
        ' needs no quote escaping.
        Dim qd As DAO.QueryDef = mydb.CreateQueryDef("", "PARAMETERS pCode Text(255), pLibelle Text(255); Select * from S_Dictionnaire where code=[pCode] AND libelle=[pLibelle]")
        qd.Parameters("pCode").Value = code
        qd.Parameters("pLibelle").Value = libelle
        Return qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
    End Function

    ''' <summary>
    ''' Returns the id of the S_Categorie row whose label matches strCat, ignoring accents, and
    ''' creates that category at position numero when none matches. The label is stored lower-cased
    ''' as prepared. The recursive call reads back the new id through the same pattern, since the id
    ''' is known only after the insert. Later calls find the stored row and ignore numero.
    ''' </summary>
    Public Function getNumCategorie(strCat As String, numero As Integer) As Integer
        Dim tmpCat As String
        Dim res As Integer

        tmpCat = strCat.ToLower()
        tmpCat = SupprimeTousLesAccents(tmpCat)

        ' The pattern holds no wildcards, so it must match the whole label.
        Dim rsCat As DAO.Recordset = integ_bd.OpenRecordset("Select * from S_Categorie WHERE libelle LIKE '" & PrepaSQLaccents(tmpCat) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If rsCat.EOF Then
            rsCat.AddNew()
            rsCat.Fields("libelle").Value = tmpCat
            rsCat.Fields("modifiable").Value = 0
            rsCat.Fields("peutcontenir").Value = "PATHOLOGIE"
            rsCat.Fields("supprime").Value = 0
            rsCat.Fields("numero").Value = numero
            rsCat.Update(1, False)
            rsCat.Close()
            res = getNumCategorie(tmpCat, numero)
        Else
            res = rsCat.Fields("id").Value
            rsCat.Close()
        End If

        Return res
    End Function

    ''' <summary>
    ''' Writes a summary for num_patient. Coded pathologies and allergies go into S_DonneePatient
    ''' through S_Dictionnaire, the three text lists overwrite fields of the patient row, and
    ''' treatments are appended to S_LigneOrdo. Coded data is only inserted, never updated or
    ''' removed, which is why btIntegrer_Click passes only new rows for those lists. num_patient
    ''' must match an existing patient row, since Edit needs a current record.
    ''' </summary>
    Public Sub IntegrerVSM_IxraNix(ByRef cda As CDAReader.CDAFile)
        Dim req As String = "SELECT * FROM  patient WHERE identifiant=" & num_patient
        Dim rsPatient As DAO.Recordset = integ_bd.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

        ' These whole-table dynasets serve only to append rows; their existing content is not read
        ' here.
        Dim rsDonneesPatient As DAO.Recordset = integ_bd.OpenRecordset("Select * from S_DonneePatient", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Dim rsDico As DAO.Recordset = integ_bd.OpenRecordset("Select * from S_Dictionnaire", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' Each list takes its category id from getNumCategorie; the plain pathologies list is
        ' filed under "Antécédents pathologiques" at position 1.
        ajoutListePathologies(rsDonneesPatient, rsDico, cda.pathologies.antecedantsMedicaux, getNumCategorie("Antécédents Médicaux", 6))
        ajoutListePathologies(rsDonneesPatient, rsDico, cda.pathologies.antecedantsChirurgicaux, getNumCategorie("Antécédents Chirurgicaux", 7))
        ajoutListePathologies(rsDonneesPatient, rsDico, cda.pathologies.antecedantsFamiliaux, getNumCategorie("Antécédents Familiaux", 8))
        ajoutListePathologies(rsDonneesPatient, rsDico, cda.pathologies.pathologies, getNumCategorie("Antécédents pathologiques", 1))
        rsPatient.Edit()

        ' Each list is joined with a CR LF after every entry, so [a, b] gives "a CRLF b CRLF", and
        ' an empty list blanks the field.
        Dim pv As String = ""
        For Each s As String In cda.pathologies.pointsDeVigilance
            pv = pv & s & vbCrLf
        Next
        rsPatient.Fields("ante5").Value = pv
        Dim fv As String = ""
        For Each s As String In cda.pathologies.facteursDeRisqueModeDeVie
            fv = fv & s & vbCrLf
        Next
        rsPatient.Fields("antefa").Value = fv
        Dim fvp As String = ""
        For Each s As String In cda.pathologies.facteursDeRisqueProfessionnels
            fvp = fvp & s & vbCrLf
        Next
        rsPatient.Fields("antetrans").Value = fvp
        rsPatient.Update(1, False)

        ' Treatments become standalone long-term lines: tlc True, idordo 0 and typecode cip, with
        ' period and unit taken from the treatment object.
        Dim print_rs As DAO.Recordset = integ_bd.OpenRecordset("Select * from S_LigneOrdo", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        Dim nbPrepa As Integer = oldPatho.traitementAuLongCours.Count
        For Each ald As CDAReader.clTraitementAuLongCours In cda.pathologies.traitementAuLongCours
            print_rs.AddNew()
            print_rs.Fields("tlc").Value = True
            print_rs.Fields("idPatient").Value = num_patient
            print_rs.Fields("libelle").Value = ald.medicament
            print_rs.Fields("dateDebut").Value = ald.dateDebut
            print_rs.Fields("idordo").Value = 0
            print_rs.Fields("code").Value = ald.code
            print_rs.Fields("posologie").Value = ald.posologie
            print_rs.Fields("typecode").Value = "cip"
            print_rs.Fields("duree").Value = ald.period
            print_rs.Fields("duree_en").Value = ald.periodUnit
            print_rs.Update(1, False)
            nbPrepa += 1
        Next

        rsPatient.Close()
        rsPatient = Nothing


        ' Allergies use the same find-or-create dictionary step as pathologies, classified AMM and
        ' typed SUBSTANCE, keyed by codeCis or, when it is empty, by codeCis with the agent label.
        For Each a As CDAReader.clUneAllergie In cda.pathologies.allergies
            Dim rsEx As DAO.Recordset = ouvrirDictionnaire(integ_bd, a.codeCis, Strings.Left(a.agent, 100), Len(a.codeCis) = 0, dbOptions)
            If rsEx.EOF Then
                rsDico.AddNew()
                rsDico.Fields("code").Value = a.codeCis
                rsDico.Fields("libelle").Value = Strings.Left(a.agent, 100)
                rsDico.Fields("Classification").Value = "AMM"
                rsDico.Fields("type").Value = "SUBSTANCE"
                rsDico.Fields("BdM").Value = ""
                rsDico.Update(1, False)
                rsEx.Close()
                rsEx = ouvrirDictionnaire(integ_bd, a.codeCis, Strings.Left(a.agent, 100), Len(a.codeCis) = 0, dbOptions)
            End If
            rsDonneesPatient.AddNew()
            ' Allergies use the fixed category id 3 rather than getNumCategorie.
            rsDonneesPatient.Fields("idcategorie").Value = 3
            rsDonneesPatient.Fields("idPatient").Value = num_patient
            rsDonneesPatient.Fields("iddictionnaire").Value = rsEx.Fields("id").Value
            rsDonneesPatient.Fields("numero").Value = 1
            rsDonneesPatient.Fields("couleur").Value = 0
            rsDonneesPatient.Fields("dateajout").Value = a.dateDebut
            rsDonneesPatient.Update(1, False)
            rsEx.Close()
        Next
        rsDonneesPatient.Close()
        rsDico.Close()
        print_rs.Close()
    End Sub

    ''' <summary>
    ''' Replaces the target list with the checked white rows of l, rebuilt from subitems 1 to 3.
    ''' ByRef is what carries the new list back into the caller's member. Green rows are left out
    ''' because their data is already stored.
    ''' </summary>
    Private Sub ajouterListeViewPathologies(ByRef listePatho As List(Of CDAReader.clUnePathologie), ByRef l As ListView)
        listePatho = New List(Of CDAReader.clUnePathologie)
        For Each li As ListViewItem In l.Items
            If li.Checked Then
                If li.BackColor = Color.White Then
                    Dim p As New CDAReader.clUnePathologie
                    p.nomPatho = li.SubItems(1).Text
                    p.codePatho = li.SubItems(2).Text
                    p.datePatho = li.SubItems(3).Text
                    listePatho.Add(p)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a fresh CDAFile from the lists rather than reusing cda, so only what the user kept
    ''' reaches the integration routine.
    ''' </summary>
    Private Sub btIntegrer_Click(sender As Object, e As EventArgs) Handles btIntegrer.Click
        Dim cdaVSM As New CDAReader.CDAFile
        cdaVSM.pathologies = New CDAReader.clPathologies
        ajouterListeViewPathologies(cdaVSM.pathologies.antecedantsMedicaux, lATCDMed)
        ajouterListeViewPathologies(cdaVSM.pathologies.antecedantsChirurgicaux, lATCDChir)
        ajouterListeViewPathologies(cdaVSM.pathologies.pathologies, lPatho)
        ajouterListeViewPathologies(cdaVSM.pathologies.antecedantsFamiliaux, lATCDFamil)

        cdaVSM.pathologies.pointsDeVigilance = New List(Of String)
        ' Unlike the coded lists, checked rows of both colours are kept here. IntegrerVSM_IxraNix
        ' rewrites the whole patient text field from this list, so unticking a green row drops it
        ' from the stored text.
        For Each li As ListViewItem In lPtVigilance.Items
            If li.Checked Then
                cdaVSM.pathologies.pointsDeVigilance.Add(li.SubItems(1).Text)
            End If
        Next

        cdaVSM.pathologies.facteursDeRisqueModeDeVie = New List(Of String)
        For Each li As ListViewItem In lFactRisquesFamil.Items
            If li.Checked Then
                cdaVSM.pathologies.facteursDeRisqueModeDeVie.Add(li.SubItems(1).Text)
            End If
        Next

        cdaVSM.pathologies.facteursDeRisqueProfessionnels = New List(Of String)
        For Each li As ListViewItem In lFactRisquesPro.Items
            If li.Checked Then
                cdaVSM.pathologies.facteursDeRisqueProfessionnels.Add(li.SubItems(1).Text)
            End If
        Next

        cdaVSM.pathologies.allergies = New List(Of CDAReader.clUneAllergie)
        For Each li As ListViewItem In lAll.Items
            If li.Checked Then
                ' As with pathologies, only new (white) allergies are sent, read back from
                ' subitems 1 to 4 in column order.
                If li.BackColor = Color.White Then
                    Dim p As New CDAReader.clUneAllergie
                    p.agent = li.SubItems(1).Text
                    p.codeCis = li.SubItems(2).Text
                    p.manifestation = li.SubItems(3).Text
                    p.dateDebut = li.SubItems(4).Text
                    cdaVSM.pathologies.allergies.Add(p)
                End If
            End If
        Next

        cdaVSM.pathologies.traitementAuLongCours = New List(Of CDAReader.clTraitementAuLongCours)
        For Each li As ListViewItem In lALD.Items
            If li.Checked Then
                If li.BackColor = Color.White Then
                    Dim p As New CDAReader.clTraitementAuLongCours
                    ' The row's treatment keeps the fields the list does not show (period, form, quantity).
                    If TypeOf li.Tag Is CDAReader.clTraitementAuLongCours Then p = li.Tag
                    p.medicament = li.SubItems(1).Text
                    p.code = li.SubItems(2).Text
                    p.posologie = li.SubItems(3).Text
                    p.dateDebut = li.SubItems(4).Text
                    cdaVSM.pathologies.traitementAuLongCours.Add(p)
                End If
            End If
        Next

        ' A caller-supplied IntegrerMethode replaces the database writes entirely.
        If (IsNothing(IntegrerMethode)) Then
            IntegrerVSM_IxraNix(cdaVSM)
        Else
            IntegrerMethode(cdaVSM)
        End If

        ' Set before Close so the caller can read it once the form has closed.
        okIntegration = True
        Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything; okIntegration stays False.
    ''' </summary>
    Private Sub btAnnuler_Click(sender As Object, e As EventArgs) Handles btAnnuler.Click
        Close()
    End Sub
End Class
