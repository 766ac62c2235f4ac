' Builds and runs the express entry form for one NGAP act. InitializeComponent creates every
' control in code through placer, and Load fills the lists and sets the defaults of a new act.
' Leaving the code field calls chargerActe, which reads each table through lireActe into the
' controls; Enregistrer calls ecrireActe, which passes the same controls to the majbase helpers.
' enchargement is raised around every fill done by code, so the change handlers leave the five
' modified flags alone; those flags decide whether Nouvel acte asks before clearing, and enquite
' keeps a closing form from loading an act.
Option Strict Off
Option Explicit On

Imports Teleservices.fonctionsCommunes

Namespace ZenveLio

''' <summary>
''' Express creation (or change) of an NGAP act in the tariff tables. The act (Text1, code;
''' Text2, label; Text6, forcing; Text3, price) and its rules on six tabs are written with the
''' majbaseref helpers: prestations, prestadiv, prestaqual, the price of each specialty (Text15)
''' and T153. Leaving Text1 on a known code loads it.
''' Controls: Check1-4,6 natures of insurance (illness, maternity, work accident, SMG) and
''' prescription; Check13-16 coefficient allowed, travel, night supplement, refined coding;
''' Text4/Text5 coefficient min/max. Check7-12,17-19 qualities of the beneficiary; Text11-14
''' theoretical rates (general, AMPI N3, AMPI, CRPCEN). Text15 specialties, Text9/Text10 night and
''' Sunday supplements, Check20 outside the MTM. Combonomenc/Combogfg/Combogfd nomenclature and
''' groups; Option3/Option4 price for all sectors or for sector 1 only (convention); Check28
''' refined coding of the entry rule. Check21/22 prior agreement, requirement; Check23-26 DA, DM,
''' DAED, DMDE; Text7/Text8 ages min/max (years). Check27 not reimbursed, Checksmg SMG, CheckEXCLUPS
''' excluded for replacing practitioners, Check5 travel outside agglomeration. Option1/Option2
''' kind of act (act, fee); Option5/Option6 coefficient typed or not at entry; ComboBox1 tariff zone.
''' </summary>
Partial Friend Class Formcreateacte

    ''' <summary>
    ''' Sets the bounds first and the caption only when texte is given (Nothing keeps the default,
    ''' while an empty string, as for Frame2, clears it), then adds the control to parent, so each
    ''' control of InitializeComponent is placed with one call.
    ''' </summary>
    Private Sub placer(ByVal c As Control, ByVal parent As Control, ByVal x As Integer, ByVal y As Integer, ByVal l As Integer, ByVal h As Integer, Optional ByVal texte As String = Nothing)
        c.SetBounds(x, y, l, h)
        If texte IsNot Nothing Then c.Text = texte
        parent.Controls.Add(c)
    End Sub

    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        ToolTip1 = New ToolTip(components)
        SSTab1 = New TabControl
        _SSTab1_TabPage0 = New TabPage : _SSTab1_TabPage1 = New TabPage : _SSTab1_TabPage2 = New TabPage
        _SSTab1_TabPage3 = New TabPage : _SSTab1_TabPage4 = New TabPage : _SSTab1_TabPage5 = New TabPage
        TabPage1 = New TabPage
        Frame1 = New GroupBox : Frame2 = New GroupBox : Frame3 = New GroupBox : Frame4 = New GroupBox
        Frame5 = New GroupBox : Frame6 = New GroupBox : Frame7 = New GroupBox : Frame8 = New GroupBox
        Framecategorie = New GroupBox
        Check1 = New CheckBox : Check2 = New CheckBox : Check3 = New CheckBox : Check4 = New CheckBox
        Check5 = New CheckBox : Check6 = New CheckBox : Check7 = New CheckBox : Check8 = New CheckBox
        Check9 = New CheckBox : Check10 = New CheckBox : Check11 = New CheckBox : Check12 = New CheckBox
        Check13 = New CheckBox : Check14 = New CheckBox : Check15 = New CheckBox : Check16 = New CheckBox
        Check17 = New CheckBox : Check18 = New CheckBox : Check19 = New CheckBox : Check20 = New CheckBox
        Check21 = New CheckBox : Check22 = New CheckBox : Check23 = New CheckBox : Check24 = New CheckBox
        Check25 = New CheckBox : Check26 = New CheckBox : Check27 = New CheckBox : Check28 = New CheckBox
        Checksmg = New CheckBox : CheckEXCLUPS = New CheckBox
        Option1 = New RadioButton : Option2 = New RadioButton : Option3 = New RadioButton
        Option4 = New RadioButton : Option5 = New RadioButton : Option6 = New RadioButton
        Text1 = New TextBox : Text2 = New TextBox : Text3 = New TextBox : Text4 = New TextBox : Text5 = New TextBox
        Text6 = New TextBox : Text7 = New TextBox : Text8 = New TextBox : Text9 = New TextBox : Text10 = New TextBox
        Text11 = New TextBox : Text12 = New TextBox : Text13 = New TextBox : Text14 = New TextBox : Text15 = New TextBox
        Label1 = New Label : Label2 = New Label : Label3 = New Label : Label4 = New Label : Label5 = New Label
        Label6 = New Label : Label7 = New Label : Label8 = New Label : Label9 = New Label : Label10 = New Label
        Label11 = New Label : Label12 = New Label : Label13 = New Label : Label14 = New Label : Label15 = New Label
        Label16 = New Label : Label17 = New Label : Label18 = New Label : Label19 = New Label : Label20 = New Label
        Combonomenc = New ComboBox : Combogfg = New ComboBox : Combogfd = New ComboBox
        ComboBox1 = New ComboBox : ComboBox2 = New ComboBox : ComboBox3 = New ComboBox
        Command1 = New Button : Command2 = New Button : Command3 = New Button

        SuspendLayout()
        Text = "Création express d'un acte NGAP"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(640, 470)

        placer(Label1, Me, 12, 12, 70, 20, "Code") : placer(Text1, Me, 90, 10, 80, 22)
        Text1.MaxLength = 5
        placer(Label2, Me, 190, 12, 60, 20, "Libellé") : placer(Text2, Me, 255, 10, 370, 22)
        placer(Label3, Me, 12, 42, 70, 20, "Prix") : placer(Text3, Me, 90, 40, 80, 22)
        placer(Label6, Me, 190, 42, 60, 20, "Forçage") : placer(Text6, Me, 255, 40, 60, 22)
        placer(Frame2, Me, 330, 34, 295, 36, "") : placer(Option1, Frame2, 10, 12, 120, 20, "Acte") : placer(Option2, Frame2, 140, 12, 140, 20, "Frais")

        placer(SSTab1, Me, 12, 80, 616, 340)
        For Each p As TabPage In New TabPage() {_SSTab1_TabPage0, _SSTab1_TabPage1, _SSTab1_TabPage2, _SSTab1_TabPage3, _SSTab1_TabPage4, _SSTab1_TabPage5, TabPage1}
            SSTab1.TabPages.Add(p)
        Next
        _SSTab1_TabPage0.Text = "Nature" : _SSTab1_TabPage1.Text = "Bénéficiaires" : _SSTab1_TabPage2.Text = "Tarif"
        _SSTab1_TabPage3.Text = "Nomenclature" : _SSTab1_TabPage4.Text = "Conditions" : _SSTab1_TabPage5.Text = "Divers"
        TabPage1.Text = "Zone"

        placer(Frame1, _SSTab1_TabPage0, 8, 8, 290, 150, "Nature d'assurance")
        placer(Check1, Frame1, 10, 20, 260, 20, "Maladie") : placer(Check2, Frame1, 10, 42, 260, 20, "Maternité")
        placer(Check3, Frame1, 10, 64, 260, 20, "Accident du travail") : placer(Check4, Frame1, 10, 86, 260, 20, "Soins médicaux gratuits (SMG)")
        placer(Check6, Frame1, 10, 108, 260, 20, "Prescription obligatoire")
        placer(Frame4, _SSTab1_TabPage0, 306, 8, 290, 150, "Cotation")
        placer(Check13, Frame4, 10, 20, 260, 20, "Coefficient modifiable") : placer(Check14, Frame4, 10, 42, 260, 20, "Indemnité de déplacement")
        placer(Check15, Frame4, 10, 64, 260, 20, "Majoration de nuit") : placer(Check16, Frame4, 10, 86, 260, 20, "Codage affiné")
        placer(Label4, _SSTab1_TabPage0, 16, 172, 120, 20, "Coefficient minimum") : placer(Text4, _SSTab1_TabPage0, 140, 170, 60, 22)
        placer(Label5, _SSTab1_TabPage0, 220, 172, 120, 20, "Coefficient maximum") : placer(Text5, _SSTab1_TabPage0, 344, 170, 60, 22)

        placer(Frame3, _SSTab1_TabPage1, 8, 8, 290, 240, "Qualité du bénéficiaire")
        Dim y As Integer = 20
        For Each c As KeyValuePair(Of CheckBox, String) In New KeyValuePair(Of CheckBox, String)() {
                New KeyValuePair(Of CheckBox, String)(Check7, "Assuré"), New KeyValuePair(Of CheckBox, String)(Check8, "Conjoint"),
                New KeyValuePair(Of CheckBox, String)(Check9, "Conjoint divorcé"), New KeyValuePair(Of CheckBox, String)(Check10, "Concubin"),
                New KeyValuePair(Of CheckBox, String)(Check11, "Conjoint séparé"), New KeyValuePair(Of CheckBox, String)(Check12, "Conjoint veuf"),
                New KeyValuePair(Of CheckBox, String)(Check17, "Enfant"), New KeyValuePair(Of CheckBox, String)(Check18, "Collatéral"),
                New KeyValuePair(Of CheckBox, String)(Check19, "Autre ayant droit")}
            placer(c.Key, Frame3, 10, y, 260, 20, c.Value)
            y += 22
        Next
        placer(Frame6, _SSTab1_TabPage1, 306, 8, 290, 140, "Taux de remboursement théoriques")
        placer(Label11, Frame6, 10, 22, 170, 20, "Régime général") : placer(Text11, Frame6, 190, 20, 60, 22)
        placer(Label12, Frame6, 10, 50, 170, 20, "AMPI N3") : placer(Text12, Frame6, 190, 48, 60, 22)
        placer(Label13, Frame6, 10, 78, 170, 20, "AMPI") : placer(Text13, Frame6, 190, 76, 60, 22)
        placer(Label14, Frame6, 10, 106, 170, 20, "CRPCEN") : placer(Text14, Frame6, 190, 104, 60, 22)

        placer(Label15, _SSTab1_TabPage2, 16, 18, 200, 20, "Spécialités (ex. 1-18,22)") : placer(Text15, _SSTab1_TabPage2, 220, 16, 360, 22)
        placer(Label7, _SSTab1_TabPage2, 16, 50, 200, 20, "Majoration de nuit") : placer(Text9, _SSTab1_TabPage2, 220, 48, 80, 22)
        placer(Label10, _SSTab1_TabPage2, 16, 80, 200, 20, "Majoration dimanche et fériés") : placer(Text10, _SSTab1_TabPage2, 220, 78, 80, 22)
        placer(Check20, _SSTab1_TabPage2, 16, 112, 400, 20, "Non soumis à la majoration MTM")

        placer(Framecategorie, _SSTab1_TabPage3, 8, 8, 588, 120, "Catégorie")
        placer(Label16, Framecategorie, 10, 24, 160, 20, "Nomenclature") : placer(Combonomenc, Framecategorie, 180, 22, 200, 22)
        placer(Label17, Framecategorie, 10, 54, 160, 20, "Groupe général / détail") : placer(Combogfg, Framecategorie, 180, 52, 190, 22)
        placer(Combogfd, Framecategorie, 380, 52, 190, 22)
        placer(Frame8, _SSTab1_TabPage3, 8, 136, 588, 90, "Prix")
        placer(Option3, Frame8, 10, 20, 260, 20, "Toutes conventions") : placer(Option4, Frame8, 280, 20, 280, 20, "Secteur 1 seulement")
        placer(Check28, Frame8, 10, 50, 400, 20, "Coefficient saisi avec l'acte")

        placer(Frame7, _SSTab1_TabPage4, 8, 8, 290, 80, "Accord")
        placer(Check21, Frame7, 10, 22, 260, 20, "Entente préalable") : placer(Check22, Frame7, 10, 46, 260, 20, "Exigence")
        placer(Frame5, _SSTab1_TabPage4, 306, 8, 290, 120, "Dépassements")
        placer(Check23, Frame5, 10, 22, 260, 20, "DA") : placer(Check24, Frame5, 10, 46, 260, 20, "DM")
        placer(Check25, Frame5, 10, 70, 260, 20, "DA ED") : placer(Check26, Frame5, 10, 94, 260, 20, "DM DE")
        placer(Label8, _SSTab1_TabPage4, 16, 142, 140, 20, "Âge minimum (ans)") : placer(Text7, _SSTab1_TabPage4, 160, 140, 50, 22)
        placer(Label9, _SSTab1_TabPage4, 230, 142, 140, 20, "Âge maximum (ans)") : placer(Text8, _SSTab1_TabPage4, 374, 140, 50, 22)

        placer(Check27, _SSTab1_TabPage5, 16, 16, 400, 20, "Acte non remboursé")
        placer(Checksmg, _SSTab1_TabPage5, 16, 40, 400, 20, "Acte SMG (soins médicaux gratuits)")
        placer(CheckEXCLUPS, _SSTab1_TabPage5, 16, 64, 400, 20, "Exclu pour les remplaçants")
        placer(Check5, _SSTab1_TabPage5, 16, 88, 400, 20, "Déplacement hors agglomération")
        placer(Option5, _SSTab1_TabPage5, 16, 120, 250, 20, "Coefficient saisi") : placer(Option6, _SSTab1_TabPage5, 280, 120, 250, 20, "Coefficient fixe")

        placer(Label18, TabPage1, 16, 18, 200, 20, "Zone tarifaire") : placer(ComboBox1, TabPage1, 220, 16, 120, 22)
        placer(Label19, TabPage1, 16, 48, 200, 20, "Convention") : placer(ComboBox2, TabPage1, 220, 46, 120, 22)
        placer(Label20, TabPage1, 16, 78, 200, 20, "Spécialité du praticien") : placer(ComboBox3, TabPage1, 220, 76, 120, 22)
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox2.DropDownStyle = ComboBoxStyle.DropDownList

        placer(Command3, _SSTab1_TabPage0, 16, 276, 120, 28, "Nouvel acte")
        ToolTip1.SetToolTip(Command3, "Efface la saisie pour créer un autre acte")
        placer(Command1, Me, 430, 430, 95, 28, "Enregistrer")
        placer(Command2, Me, 530, 430, 95, 28, "Annuler")
        AcceptButton = Command1
        CancelButton = Command2
        ResumeLayout(False)
    End Sub

    Private Sub Formcreateacte_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        ' Raised before the lists and Text15 are filled so that their change events set no
        ' modified flag; valeursParDefaut lowers it at the end.
        enchargement = True
        ' Tariff zones 0 to 4; ecrireActe passes the chosen one as an integer.
        For Each z As String In New String() {"0", "1", "2", "3", "4"}
            ComboBox1.Items.Add(z)
        Next
        ComboBox1.SelectedIndex = 0
        ' Conventions, with 9 selected first; ecrireActe uses this value unless Option4 forces 1.
        ComboBox2.Items.AddRange(New Object() {"9", "1", "2"})
        ComboBox2.SelectedIndex = 0
        ' Each list offers the distinct non-empty values already present in prestations.
        remplirCombo(Combonomenc, "typenomenclature")
        remplirCombo(Combogfg, "groupefonctgeneral")
        remplirCombo(Combogfd, "groupefonctdetail")
        Dim specia As String = ""
        ' Specialty of the card in the current CPS situation. Any failure while reading it is
        ' swallowed and leaves specia empty, so Val gives 0 and Text15 becomes "0".
        Try
            specia = CStr(Val(Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(CPS_CODE_SPECIALITE)))
        Catch
        End Try
        If Val(specia) > 0 Then ComboBox3.Items.Add(specia)
        Text15.Text = If(Val(specia) > 0, specia, "0")
        valeursParDefaut()
    End Sub

    ''' <summary>
    ''' A new act: an act (not a fee) for every nature of insurance and quality of beneficiary,
    ''' 70 % theoretical rates, price for all conventions, coefficient typed.
    ''' </summary>
    Private Sub valeursParDefaut()
        ' Sets only the defaults; Command3 clears the other fields before calling it.
        enchargement = True
        Option1.Checked = True
        Option3.Checked = True
        Option5.Checked = True
        Check1.Checked = True : Check2.Checked = True : Check3.Checked = True
        For Each c As CheckBox In New CheckBox() {Check7, Check8, Check9, Check10, Check11, Check12, Check17, Check18, Check19}
            c.Checked = True
        Next
        Text11.Text = "70" : Text12.Text = "70" : Text13.Text = "70" : Text14.Text = "70"
        ' Lowering the flag and then resetting the modified flags makes a freshly defaulted act
        ' count as unchanged.
        enchargement = False
        modifie = False : modifiet = False : modifien = False : modifiec = False : modifiez = False
    End Sub

    Private Sub remplirCombo(ByVal cb As ComboBox, ByVal colonne As String)
        ' Cleared first so a second fill does not duplicate items. The column name is concatenated
        ' into the SQL, so only the fixed names passed by Load belong here.
        cb.Items.Clear()
        Dim rs As DAO.Recordset = bdd.OpenRecordset("select distinct " & colonne & " from prestations where " & colonne & " <> '' order by " & colonne, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        Do While Not rs.EOF
            cb.Items.Add(videsinull(rs.Fields(colonne)))
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>
    ''' Rows of the act code (pCode) and, when given, of one specialty (pSpecia), read-only.
    ''' </summary>
    Private Function lireActe(ByVal requete As String, ByVal code As String, Optional ByVal specia As Integer = -1) As DAO.Recordset
        ' pSpecia is declared only when a specialty is given (-1 by default), so the query must
        ' use pSpecia exactly when specia is 0 or more. Example: chargerActe passes Val of Text15;
        ' for "1-18,22" Val stops at the dash and gives 1, so the prices of specialty 1 are read.
        Dim qd As DAO.QueryDef = bdd.CreateQueryDef("", "PARAMETERS pCode Text(255)" & If(specia >= 0, ", pSpecia Long", "") & "; " & requete)
        qd.Parameters("pCode").Value = code
        If specia >= 0 Then qd.Parameters("pSpecia").Value = specia
        Return qd.OpenRecordset(DAO.RecordsetTypeEnum.dbOpenSnapshot)
    End Function

    ''' <summary>
    ''' Loads the act of Text1 from the tables when it exists.
    ''' </summary>
    Private Sub chargerActe(ByVal code As String)
        ' Fields are filled only from tables holding a row for the code; for an unknown code the
        ' screen keeps what was typed.
        enchargement = True
        rspr = lireActe("SELECT * FROM prestations WHERE code = pCode", code)
        If Not rspr.EOF Then
            Text2.Text = videsinull(rspr.Fields("libelle"))
            Text6.Text = videsinull(rspr.Fields("forcage"))
            ' Type "F" shows a fee (Option2); any other value, null included, shows an act.
            Option2.Checked = videsinull(rspr.Fields("Type")) = "F"
            Option1.Checked = Not Option2.Checked
            Combonomenc.Text = videsinull(rspr.Fields("typenomenclature"))
            Combogfg.Text = videsinull(rspr.Fields("groupefonctgeneral"))
            Combogfd.Text = videsinull(rspr.Fields("groupefonctdetail"))
            Check16.Checked = CBool(zerosinull(rspr.Fields("codageaffine")))
            Check20.Checked = CBool(zerosinull(rspr.Fields("nonsoumisemtm")))
        End If
        rspr.Close()
        rspd = lireActe("SELECT * FROM prestadiv WHERE codeprestation = pCode", code)
        If Not rspd.EOF Then
            ' Natures of insurance stay ticked unless the stored value starts with "N", so empty
            ' or null reads as allowed, while prescription, coefficient, travel and night are
            ' ticked only on "O". Example: actnatass "" leaves Check1 ticked, prescription ""
            ' leaves Check6 unticked.
            Check1.Checked = Microsoft.VisualBasic.Left(videsinull(rspd.Fields("actnatass")), 1) <> "N"
            Check2.Checked = Microsoft.VisualBasic.Left(videsinull(rspd.Fields("actnatasm")), 1) <> "N"
            Check3.Checked = Microsoft.VisualBasic.Left(videsinull(rspd.Fields("actnatasat")), 1) <> "N"
            Check6.Checked = Microsoft.VisualBasic.Left(videsinull(rspd.Fields("prescription")), 1) = "O"
            Check13.Checked = Microsoft.VisualBasic.Left(videsinull(rspd.Fields("coefficient")), 1) = "O"
            Check14.Checked = Microsoft.VisualBasic.Left(videsinull(rspd.Fields("inddepl")), 1) = "O"
            Check15.Checked = Microsoft.VisualBasic.Left(videsinull(rspd.Fields("majnuit")), 1) = "O"
            Text4.Text = videsinull(rspd.Fields("coefmin"))
            Text5.Text = videsinull(rspd.Fields("coefmax"))
            Text11.Text = videsinull(rspd.Fields("trtheorRGA"))
            Text12.Text = videsinull(rspd.Fields("TRtheorAMPIN3"))
            Text13.Text = videsinull(rspd.Fields("TRtheorAMPI"))
            Text14.Text = videsinull(rspd.Fields("trtheorCRPCEN"))
            Checksmg.Checked = CBool(zerosinull(rspd.Fields("SDSMG")))
            Check4.Checked = CBool(zerosinull(rspd.Fields("actnatassmg")))
        End If
        rspd.Close()
        rspq = lireActe("SELECT * FROM prestaqual WHERE codeprestation = pCode", code)
        If Not rspq.EOF Then
            ' champs and cases pair by index, so both arrays must keep the same length and order;
            ' deplanp, the last field, goes to Check5.
            Dim champs As String() = {"assure", "conjoint", "conjointdivorce", "concubin", "conjointsepare", "conjointveuf", "enfant", "collateral", "autreayantdroit", "entente", "exigence", "da", "dm", "daed", "dmde", "nonremb", "deplanp"}
            Dim cases As CheckBox() = {Check7, Check8, Check9, Check10, Check11, Check12, Check17, Check18, Check19, Check21, Check22, Check23, Check24, Check25, Check26, Check27, Check5}
            For k As Integer = 0 To champs.Length - 1
                cases(k).Checked = CBool(zerosinull(rspq.Fields(champs(k))))
            Next
        End If
        rspq.Close()
        ' The table name ends with posteuro. Sorting on finvalid descending puts the row with the
        ' latest end of validity first, and only that row is read.
        rsts = lireActe("SELECT * FROM prixprest" & Teleservices.declare32.posteuro & " WHERE prestation = pCode AND specia = pSpecia ORDER BY finvalid DESC", code, CInt(Val(Text15.Text)))
        If Not rsts.EOF Then
            Text3.Text = videsinull(rsts.Fields("prixconv"))
            Text9.Text = videsinull(rsts.Fields("majornuit"))
            Text10.Text = videsinull(rsts.Fields("majordjf"))
        End If
        rsts.Close()
        rsps = lireActe("SELECT * FROM T153 WHERE prestation = pCode", code)
        ' A row of T153 for the act is what excludes it for the replacing practitioners.
        CheckEXCLUPS.Checked = Not rsps.EOF
        rsps.Close()
        ' Every modified flag is reset after loading, so a loaded act counts as unchanged.
        enchargement = False
        modifie = False : modifiet = False : modifien = False : modifiec = False : modifiez = False
    End Sub

    ''' <summary>
    ''' Turns a box into the "O"/"N" letter that chargerActe tests when reading prestadiv back.
    ''' </summary>
    Private Function on_(ByVal c As CheckBox) As String
        Return If(c.Checked, "O", "N")
    End Function

    ''' <summary>
    ''' Writes the act in every table through the majbaseref helpers.
    ''' </summary>
    Private Sub ecrireActe()
        ' Upper-cased and trimmed like the key chargerActe loads, so saving writes to the same
        ' code that was loaded.
        Dim code As String = UCase(Trim(Text1.Text))
        majbase_majprestation(code, False, Text2.Text, Text6.Text, Check20.Checked, If(Option2.Checked, "F", "A"), Combonomenc.Text, Combogfg.Text, Combogfd.Text, Check16.Checked)
        ' Val gives 0 for an empty field, so empty coefficient bounds and rates are written as 0.
        majbase_majprestadiv(code, False, on_(Check1), on_(Check2), on_(Check3), on_(Check6), on_(Check13), CSng(Val(Text4.Text)), CSng(Val(Text5.Text)), on_(Check14), on_(Check15),
                             CSng(Val(Text11.Text)), CSng(Val(Text12.Text)), CSng(Val(Text13.Text)), CSng(Val(Text14.Text)), Checksmg.Checked, Check4.Checked)
        ' The boxes follow the helper's positional order, which differs from the on-screen order;
        ' swapping two would write a quality into another column.
        majbase_majprestaqual(code, False, Check9.Checked, Check8.Checked, Check10.Checked, Check18.Checked, Check7.Checked, Check11.Checked, Check27.Checked,
                              Check21.Checked, Check22.Checked, Check5.Checked, Check12.Checked, Check17.Checked, Check19.Checked, Check23.Checked, Check24.Checked,
                              Check25.Checked, Check26.Checked, "", Text7.Text, "", Text8.Text)
        ' Commas become dots because Val reads only a dot: "12,50" becomes 12.5. An empty
        ' specialty list is written for specialty 0. Option4 forces convention 1, otherwise
        ' ComboBox2 gives 9, 1 or 2. The typed-coefficient flag is true when Option5 or Check28 is
        ' set, and validity starts today.
        majbase_majPrixActeListeSpecialites(code, False, If(Trim(Text15.Text) = "", "0", Trim(Text15.Text)), CInt(Val(ComboBox1.Text)), Val(Replace(Text3.Text, ",", ".")),
                                            Option5.Checked Or Check28.Checked, If(Option4.Checked, 1, CInt(Val(ComboBox2.Text))), Val(Replace(Text9.Text, ",", ".")),
                                            Val(Replace(Text10.Text, ",", ".")), Today, #12/31/3999#)
        ' CheckEXCLUPS decides the T153 row whose presence chargerActe reads back as the
        ' exclusion.
        majbase_majT153(code, False, CheckEXCLUPS.Checked, False)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        ' Code and label are the only required fields; an empty price is written as 0.
        If Trim(Text1.Text) = "" Or Trim(Text2.Text) = "" Then
            MsgBox("Indiquez le code et le libellé de l'acte.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ecrireActe()
        ' Resetting the flags after the save lets Nouvel acte clear without asking; the form stays
        ' open for another act.
        modifie = False : modifiet = False : modifien = False : modifiec = False : modifiez = False
        MsgBox("L'acte " & UCase(Trim(Text1.Text)) & " est enregistré.", MsgBoxStyle.Information)
    End Sub

    Private Sub Command2_MouseDown(ByVal eventSender As Object, ByVal eventArgs As MouseEventArgs) Handles Command2.MouseDown
        ' Pressing the button happens before Text1 loses the focus: leaving, the act is not loaded.
        enquite = True
    End Sub

    ''' <summary>Closes without writing anything.</summary>
    Private Sub Command2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Click
        ' Set again for the Escape key, which clicks the button through CancelButton without any
        ' MouseDown.
        enquite = True
        Close()
    End Sub

    ''' <summary>Clears the entry for another act (asks first when the current one is not saved).</summary>
    Private Sub Command3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command3.Click
        ' Any one of the five flags counts; answering No keeps the entry unchanged.
        If modifie Or modifiet Or modifien Or modifiec Or modifiez Then
            If MsgBox("Les modifications ne sont pas enregistrées. Les abandonner ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        End If
        enchargement = True
        ' Text11 to Text14 are refilled by valeursParDefaut, and Text15 keeps the specialty for
        ' the next act.
        For Each t As TextBox In New TextBox() {Text1, Text2, Text3, Text4, Text5, Text6, Text7, Text8, Text9, Text10}
            t.Text = ""
        Next
        ' The boxes left out here are exactly those valeursParDefaut ticks again.
        For Each c As CheckBox In New CheckBox() {Check4, Check5, Check6, Check13, Check14, Check15, Check16, Check20, Check21, Check22, Check23, Check24, Check25, Check26, Check27, Check28, Checksmg, CheckEXCLUPS}
            c.Checked = False
        Next
        Combonomenc.Text = "" : Combogfg.Text = "" : Combogfd.Text = ""
        valeursParDefaut()
        SSTab1.SelectedIndex = 0
        ' With Text1 empty, leaving it loads nothing, so the cleared screen stays as it is.
        Text1.Focus()
    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Text1.KeyDown
        ' Enter moves to the label; the focus change fires Text1_Leave, which loads the act when
        ' the code is known.
        If eventArgs.KeyCode = Keys.Return Then
            eventArgs.SuppressKeyPress = True
            Text2.Focus()
        End If
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text1.KeyPress
        ' Upper-cases each typed key; chargerActe and ecrireActe also apply UCase, which covers
        ' pasted text.
        eventArgs.KeyChar = Char.ToUpper(eventArgs.KeyChar)
    End Sub

    Private Sub Text1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text1.Leave
        ' Nothing is loaded for an empty code or while the form is closing.
        If enquite Or Trim(Text1.Text) = "" Then Exit Sub
        chargerActe(UCase(Trim(Text1.Text)))
    End Sub

    ''' <summary>
    ''' Numeric fields: digits, one decimal separator, backspace.
    ''' </summary>
    Private Sub numerique(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text3.KeyPress, Text4.KeyPress, Text5.KeyPress, Text7.KeyPress, Text8.KeyPress, Text11.KeyPress, Text12.KeyPress, Text13.KeyPress, Text14.KeyPress
        ' Shared by the price, coefficient, age and rate fields; ChrW(8) is backspace. A comma or
        ' dot passes only while the field holds neither, so for "12" a comma is accepted, but a
        ' following dot is refused. Handled swallows every other key.
        Dim c As Char = eventArgs.KeyChar
        If Char.IsDigit(c) Or c = ChrW(8) Then Exit Sub
        If (c = ","c Or c = "."c) And Not CStr(eventSender.Text).Contains(",") And Not CStr(eventSender.Text).Contains(".") Then Exit Sub
        eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' The forcing code is typed in capitals like the act code.
    ''' </summary>
    Private Sub Text6_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Text6.KeyPress
        eventArgs.KeyChar = Char.ToUpper(eventArgs.KeyChar)
    End Sub

    ''' <summary>
    ''' Forcing and ages count as changes of the act itself.
    ''' </summary>
    Private Sub Text6_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text6.TextChanged, Text7.TextChanged, Text8.TextChanged
        If Not enchargement Then modifie = True
    End Sub

    ''' <summary>
    ''' Coefficient bounds are tracked by modifiec.
    ''' </summary>
    Private Sub Text4_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text4.TextChanged, Text5.TextChanged
        If Not enchargement Then modifiec = True
    End Sub

    ''' <summary>
    ''' Night and Sunday supplements and the specialty list are tracked by modifiet.
    ''' </summary>
    Private Sub Text9_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text9.TextChanged, Text10.TextChanged, Text15.TextChanged
        If Not enchargement Then modifiet = True
    End Sub

    ''' <summary>
    ''' Theoretical rates are tracked by modifiez.
    ''' </summary>
    Private Sub Text11_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text11.TextChanged, Text12.TextChanged, Text13.TextChanged, Text14.TextChanged
        If Not enchargement Then modifiez = True
    End Sub

    ''' <summary>
    ''' Nomenclature and groups are tracked by modifien.
    ''' </summary>
    Private Sub Combonomenc_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Combonomenc.TextChanged, Combogfg.TextChanged, Combogfd.TextChanged
        If Not enchargement Then modifien = True
    End Sub

    ''' <summary>
    ''' Both buttons are handled, so switching between act and fee fires here twice, each time
    ''' setting modifie.
    ''' </summary>
    Private Sub Option1_CheckedChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Option1.CheckedChanged, Option2.CheckedChanged
        If Not enchargement Then modifie = True
    End Sub

    Private Sub Check_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Check1.CheckStateChanged, Check2.CheckStateChanged, Check3.CheckStateChanged, Check4.CheckStateChanged, Check5.CheckStateChanged, Check6.CheckStateChanged, Check7.CheckStateChanged, Check8.CheckStateChanged, Check9.CheckStateChanged, Check10.CheckStateChanged, Check11.CheckStateChanged, Check12.CheckStateChanged, Check13.CheckStateChanged, Check14.CheckStateChanged, Check15.CheckStateChanged, Check16.CheckStateChanged, Check17.CheckStateChanged, Check18.CheckStateChanged, Check19.CheckStateChanged, Check20.CheckStateChanged, Check21.CheckStateChanged, Check22.CheckStateChanged, Check23.CheckStateChanged, Check24.CheckStateChanged, Check25.CheckStateChanged, Check26.CheckStateChanged, Check27.CheckStateChanged, Check28.CheckStateChanged, Checksmg.CheckStateChanged
        ' Box changes made by loading or defaults return here, before the Text4/Text5 enabling
        ' below is reached.
        If enchargement Then Exit Sub
        modifie = True
        ' The coefficient bounds only apply when the coefficient may change.
        If eventSender Is Check13 Then
            Text4.Enabled = Check13.Checked
            Text5.Enabled = Check13.Checked
        End If
    End Sub

End Class

End Namespace
