' Builds one plain-text snapshot of the module-level card, billing and lookup state and writes it
' to a dump file in the log directory, optionally opening it in Notepad. DumpFacture reads the
' globals in a fixed order and appends one labelled line per value to a single string. The private
' helpers format arrays and SSVBloc records into one-line strings and return "null" when they hit
' an error. Nothing is written until the whole string is built, so the file always holds one
' complete pass. The file is opened under number 1 and closed before any viewer is started.
Option Compare Text

Imports ZenveLio.interface_entree_generale_librairie
Imports Teleservices.Structures_publiques_services
Imports ZenveLio.structures_publiques_librairie
Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_cartevitale
Imports ZenveLio.Strfse
Imports ZenveLio.ssvfse

Namespace ZenveLio
Public Module NotesTLB
    ''' <summary>
    ''' Both flags are only read. AvecVisu opens the written file in Notepad; NomAvecDateHeure puts
    ''' a timestamp in the file name so earlier dumps are kept.
    ''' </summary>
    Sub DumpFacture(ByRef AvecVisu As Boolean, ByRef NomAvecDateHeure As Boolean)
        Dim d As Integer
        Dim b As Integer
        Dim t As String = ""
        Dim fname As String

        ' From here until the fsessv section, a statement that fails is skipped and the dump goes
        ' on with the next one. A missing array or a bad index therefore drops a line or a loop
        ' pass instead of the whole dump.
        On Error Resume Next

        ' The text starts with an empty line, and each section below is also preceded by one, so
        ' the sections stand apart in the file.
        t = t & vbCrLf

        'Dump de bloc1cps
        t = t & "bloc1cps:" & DumpSSVbloc(bloc1cps) & vbCrLf

        'Dump des structures
        t = t & vbCrLf
        t = t & "situec:" & situec & vbCrLf
        t = t & "situcps() {SSVbloc}" & vbCrLf
        ' Only indices 1 to 5 are read, so anything stored at index 0 never shows up. Blocks whose
        ' Type is 0 count as empty and are left out.
        For d = 1 To 5
            If situcps(d).Type <> 0 Then
                t = t & VbTab & "situcps(" & d & "):" & DumpSSVbloc(situcps(d)) & vbCrLf
            End If
        Next d
        t = t & vbCrLf
        t = t & "benec:" & benec & vbCrLf
        t = t & "VITALE {cartevitale}" & vbCrLf
        ' The three fixed Vitale blocks follow the same rule: a Type of 0 means absent and prints
        ' nothing, not even the label.
        If VITALE.assure.Type <> 0 Then
            t = t & VbTab & "assure:" & DumpSSVbloc(VITALE.assure) & vbCrLf
        End If
        If VITALE.amofamille.Type <> 0 Then
            t = t & VbTab & "amofamille:" & DumpSSVbloc(VITALE.amofamille) & vbCrLf
        End If
        If VITALE.accidenttravail.Type <> 0 Then
            t = t & VbTab & "accidenttravail:" & DumpSSVbloc(VITALE.accidenttravail) & vbCrLf
        End If
        ' The Nothing test comes before indexing, so an unallocated beneficiary array gives one
        ' marker line instead of nineteen failing statements.
        If VITALE.benef Is Nothing Then
            t = t & VbTab & "benef() {Nothing}" & vbCrLf
        Else
            t = t & VbTab & "benef() {SSVbloc}" & vbCrLf
            For d = 1 To 19
                If VITALE.benef(d).Type <> 0 Then
                    t = t & VbTab & VbTab & "benef(" & d & "):" & DumpSSVbloc(VITALE.benef(d)) & vbCrLf
                End If
            Next d
        End If

        If VITALE.cbenef Is Nothing Then
            t = t & VbTab & VbTab & "cbenef() {Nothing}" & vbCrLf
        Else
            t = t & VbTab & VbTab & "cbenef() {complementbeneficiaire140}" & vbCrLf
            For b = 1 To 19
                ' This flag is reset for each beneficiary, so the "cbenef(b)" heading is written
                ' at most once and only when at least one sub-block has a non-zero Type. For
                ' example, if cbenef(3) holds only a rufcomp block, the output is the heading
                ' followed by a single rufcomp line. A beneficiary with nothing set leaves no
                ' trace at all.
                Dim FormatCbenef As Boolean = False

                'perdamo
                For d = 1 To VITALE.cbenef(b).nbperdamo
                    If VITALE.cbenef(b).perdamo(d).Type <> 0 Then
                        If FormatCbenef = False Then
                            t = t & VbTab & VbTab & VbTab & "cbenef(" & b & ")" & vbCrLf
                            FormatCbenef = True
                        End If
                        t = t & VbTab & VbTab & VbTab & VbTab & "perdamo(" & d & "):" & DumpSSVbloc(VITALE.cbenef(b).perdamo(d)) & vbCrLf
                    End If
                Next d
                'percc
                For d = 1 To VITALE.cbenef(b).nbpercc
                    If VITALE.cbenef(b).percc(d).Type <> 0 Then
                        If FormatCbenef = False Then
                            t = t & VbTab & VbTab & VbTab & "cbenef(" & b & ")" & vbCrLf
                            FormatCbenef = True
                        End If
                        t = t & VbTab & VbTab & VbTab & VbTab & "percc(" & d & "):" & DumpSSVbloc(VITALE.cbenef(b).percc(d)) & vbCrLf
                    End If
                Next d
                'mutuelle
                For d = 1 To VITALE.cbenef(b).nbmutuelle
                    If VITALE.cbenef(b).mutuelle(d).Type <> 0 Then
                        If FormatCbenef = False Then
                            t = t & VbTab & VbTab & VbTab & "cbenef(" & b & ")" & vbCrLf
                            FormatCbenef = True
                        End If
                        t = t & VbTab & VbTab & VbTab & VbTab & "mutuelle(" & d & "):" & DumpSSVbloc(VITALE.cbenef(b).mutuelle(d)) & vbCrLf
                    End If
                Next d
                'perdmut
                For d = 1 To VITALE.cbenef(b).nbpermutuelle
                    If VITALE.cbenef(b).perdmut(d).Type <> 0 Then
                        If FormatCbenef = False Then
                            t = t & VbTab & VbTab & VbTab & "cbenef(" & b & ")" & vbCrLf
                            FormatCbenef = True
                        End If
                        t = t & VbTab & VbTab & VbTab & VbTab & "perdmut(" & d & "):" & DumpSSVbloc(VITALE.cbenef(b).perdmut(d)) & vbCrLf
                    End If
                Next d
                'donneescomp
                For d = 1 To VITALE.cbenef(b).nbdonneescomp
                    If VITALE.cbenef(b).donneescomp(d).Type <> 0 Then
                        If FormatCbenef = False Then
                            t = t & VbTab & VbTab & VbTab & "cbenef(" & b & ")" & vbCrLf
                            FormatCbenef = True
                        End If
                        t = t & VbTab & VbTab & VbTab & VbTab & "donneescomp(" & d & "):" & DumpSSVbloc(VITALE.cbenef(b).donneescomp(d)) & vbCrLf
                    End If
                Next d
                'rufcomp
                If VITALE.cbenef(b).rufcomp.Type <> 0 Then
                    If FormatCbenef = False Then
                        t = t & VbTab & VbTab & VbTab & "cbenef(" & b & ")" & vbCrLf
                        FormatCbenef = True
                    End If
                    t = t & VbTab & VbTab & VbTab & VbTab & "rufcomp:" & DumpSSVbloc(VITALE.cbenef(b).rufcomp) & vbCrLf
                End If

            Next b
        End If
        ' These two values are printed whether or not the beneficiary arrays exist, because they
        ' sit outside both Nothing branches.
        t = t & VbTab & "orgadest:" & VITALE.orgadest & vbCrLf
        t = t & VbTab & "centreinfo:" & VITALE.centreinfo & vbCrLf

        t = t & vbCrLf
        t = t & "facfse {facture}"  & vbCrLf
        t = t & VbTab & "facfse.ident {identfse}"  & vbCrLf
        t = t & VbTab & VbTab & "fsevalid:" & facfse.ident.datfse & vbCrLf
        ' Only posmin is given, so DumpTableauLong lists the array from index 1 up to its upper
        ' bound and leaves index 0 out.
        t = t & VbTab & VbTab & "nofse():" & DumpTableauLong(facfse.ident.nofse, 1) & vbCrLf
        t = t & VbTab & VbTab & "couvfse() {couverturefse}" & vbCrLf
        ' All ten coverage entries are printed, including empty ones, so this part always has
        ' twenty lines.
        For d = 1 To 10
            t = t & VbTab & VbTab & VbTab & "couvfse(" & d & ").ald:" & facfse.ident.couvfse(d).ald & vbCrLf
            t = t & VbTab & VbTab & VbTab & "couvfse(" & d & ").situation:" & facfse.ident.couvfse(d).situation & vbCrLf
        Next d
        t = t & VbTab & VbTab & "nofseann:" & facfse.ident.nofseann & vbCrLf
        t = t & VbTab & VbTab & "datefseann:" & facfse.ident.datefseann & vbCrLf
        t = t & VbTab & VbTab & "ACS:" & facfse.ident.ACS & vbCrLf
        t = t & VbTab & VbTab & "Contrat ACS:" & facfse.ident.ACScontratTPI & vbCrLf
        t = t & VbTab & VbTab & "natop:" & facfse.ident.natop & vbCrLf
        t = t & VbTab & VbTab & "datfse:" & facfse.ident.datfse & vbCrLf
        t = t & VbTab & VbTab & "nbprest:" & facfse.ident.nbprest & vbCrLf
        t = t & VbTab & VbTab & "aldfse:" & facfse.ident.aldfse & vbCrLf
        t = t & VbTab & VbTab & "prevention:" & facfse.ident.prevention & vbCrLf
        t = t & VbTab & VbTab & "matfse:" & facfse.ident.matfse & vbCrLf
        t = t & VbTab & VbTab & "accfse:" & facfse.ident.accfse & vbCrLf
        t = t & VbTab & VbTab & "acctfse:" & facfse.ident.acctfse & vbCrLf
        t = t & VbTab & VbTab & "dateaccmat:" & facfse.ident.dateaccmat & vbCrLf
        t = t & VbTab & VbTab & "noacc:" & facfse.ident.noacc & vbCrLf
        t = t & VbTab & VbTab & "cleacct:" & facfse.ident.cleacct & vbCrLf
        t = t & VbTab & VbTab & "tpamo:" & facfse.ident.tpamo & vbCrLf
        t = t & VbTab & VbTab & "tpcomp:" & facfse.ident.tpcomp & vbCrLf
        t = t & VbTab & VbTab & "lieuexecfse:" & facfse.ident.lieuexecfse & vbCrLf
        t = t & VbTab & VbTab & "carnetm:" & facfse.ident.carnetm & vbCrLf
        t = t & VbTab & VbTab & "atnbjours:" & facfse.ident.atnbjours & vbCrLf
        t = t & VbTab & VbTab & "atdatefin:" & facfse.ident.atdatefin & vbCrLf
        t = t & VbTab & VbTab & "datpres:" & facfse.ident.datpres & vbCrLf
        t = t & VbTab & VbTab & "idprescripteur:" & facfse.ident.idprescripteur & vbCrLf
        t = t & VbTab & VbTab & "speciaprescripteur:" & facfse.ident.speciaprescripteur & vbCrLf
        t = t & VbTab & VbTab & "idprescription:" & facfse.ident.idprescription & vbCrLf
        t = t & VbTab & VbTab & "nomprescrip:" & facfse.ident.nomprescrip & vbCrLf
        t = t & VbTab & VbTab & "mttotal:" & facfse.ident.mttotal & vbCrLf
        t = t & VbTab & VbTab & "mtdu:" & facfse.ident.mtdu & vbCrLf
        t = t & VbTab & VbTab & "mutuelleforcee:" & facfse.ident.mutuelleforcee & vbCrLf
        t = t & VbTab & VbTab & "fsesansvitale:" & facfse.ident.fsesansvitale & vbCrLf
        t = t & VbTab & VbTab & "pourletla:" & facfse.ident.pourletla & vbCrLf
        t = t & VbTab & VbTab & "patientmedecinreferent:" & facfse.ident.patientmedecinreferent & vbCrLf
        t = t & VbTab & VbTab & "topcmu:" & facfse.ident.topcmu & vbCrLf
        t = t & VbTab & VbTab & "tpcoordonne:" & facfse.ident.tpcoordonne & vbCrLf
        t = t & VbTab & VbTab & "abandonpatient:" & facfse.ident.abandonpatient & vbCrLf
        t = t & VbTab & VbTab & "actenouveaune:" & facfse.ident.actenouveaune & vbCrLf
        t = t & VbTab & VbTab & "actionprevention:" & facfse.ident.actionprevention & vbCrLf
        t = t & VbTab & VbTab & "acteexoneranthorsfact:" & facfse.ident.acteexoneranthorsfact & vbCrLf
        ' The complementary-cover sub-structure is printed in full, field by field, with one more
        ' tab of indent to show that it is nested.
        t = t & VbTab & VbTab & "cc {complemebtairemutuelle}" & vbCrLf
        t = t & VbTab & VbTab & VbTab & "modegestion:" & facfse.ident.cc.modegestion & vbCrLf
        t = t & VbTab & VbTab & VbTab & "typecontrat:" & facfse.ident.cc.typecontrat & vbCrLf
        t = t & VbTab & VbTab & VbTab & "contrat:" & facfse.ident.cc.contrat & vbCrLf
        t = t & VbTab & VbTab & VbTab & "contratEDI:" & facfse.ident.cc.contratEDI & vbCrLf
        t = t & VbTab & VbTab & VbTab & "noadherent:" & facfse.ident.cc.noadherent & vbCrLf
        t = t & VbTab & VbTab & VbTab & "identifiantassureAMC:" & facfse.ident.cc.identifiantassureAMC & vbCrLf
        t = t & VbTab & VbTab & VbTab & "indictrt:" & facfse.ident.cc.indictrt & vbCrLf
        t = t & VbTab & VbTab & VbTab & "Routage:" & facfse.ident.cc.Routage & vbCrLf
        t = t & VbTab & VbTab & VbTab & "hote:" & facfse.ident.cc.hote & vbCrLf
        t = t & VbTab & VbTab & VbTab & "domaine:" & facfse.ident.cc.domaine & vbCrLf
        t = t & VbTab & VbTab & VbTab & "aiguillage:" & facfse.ident.cc.aiguillage & vbCrLf
        t = t & VbTab & VbTab & VbTab & "typeservice:" & facfse.ident.cc.typeservice & vbCrLf
        t = t & VbTab & VbTab & VbTab & "service:" & facfse.ident.cc.service & vbCrLf
        t = t & VbTab & VbTab & VbTab & "piecejustif:" & facfse.ident.cc.piecejustif & vbCrLf
        t = t & VbTab & VbTab & VbTab & "nonaccordAMO:" & facfse.ident.cc.nonaccordAMO & vbCrLf
        t = t & VbTab & VbTab & VbTab & "typeconvention:" & facfse.ident.cc.typeconvention & vbCrLf
        t = t & VbTab & VbTab & VbTab & "criteresecondaire:" & facfse.ident.cc.criteresecondaire & vbCrLf
        t = t & VbTab & VbTab & VbTab & "normeretour:" & facfse.ident.cc.normeretour & vbCrLf
        t = t & VbTab & VbTab & VbTab & "desactivationSTS:" & facfse.ident.cc.desactivationSTS & vbCrLf
        t = t & VbTab & VbTab & VbTab & "referencejustif:" & facfse.ident.cc.referencejustif & vbCrLf
        t = t & VbTab & VbTab & VbTab & "operateurreglement:" & facfse.ident.cc.operateurreglement & vbCrLf
        t = t & VbTab & VbTab & "justifcomp:" & facfse.ident.justifcomp & vbCrLf
        ' Unlike the card blocks, these three formula blocks are printed even when their Type is
        ' 0, so the line always appears.
        t = t & VbTab & VbTab & "FormuleSTSfacture:" & DumpSSVbloc(facfse.ident.FormuleSTSfacture) & vbCrLf
        t = t & VbTab & VbTab & "DescFormuleSTSfacture:" & DumpSSVbloc(facfse.ident.DescFormuleSTSfacture) & vbCrLf
        t = t & VbTab & VbTab & "LibFormuleSTSfacture:" & DumpSSVbloc(facfse.ident.LibFormuleSTSfacture) & vbCrLf
        t = t & VbTab & VbTab & "ChoixFormuleSTSacte() {SSVbloc}" & vbCrLf
        ' Driven by the stored count, so a count of 0 prints only the header line above and no
        ' entries.
        For d = 1 To facfse.ident.nbChoixFormuleSTSfacture
            t = t & VbTab & VbTab & VbTab & "ChoixFormuleSTSfacture(" & d & "):" & DumpSSVbloc(facfse.ident.ChoixFormuleSTSfacture(d)) & vbCrLf
        Next d
        t = t & VbTab & VbTab & "STSidentModule:" & facfse.ident.STSidentModule & vbCrLf
        t = t & VbTab & VbTab & "STSversionModule:" & facfse.ident.STSversionModule & vbCrLf
        ' The stored counts are passed as posmax. What DumpTableauString does with a count of 0 is
        ' described at that function.
        t = t & VbTab & VbTab & "forcageFACAMO():" & DumpTableauString(facfse.ident.forcageFACAMO, 1, facfse.ident.nbforcageFACAMO) & vbCrLf
        t = t & VbTab & VbTab & "forcageFACAMC():" & DumpTableauString(facfse.ident.forcageFACAMC, 1, facfse.ident.nbforcageFACAMC) & vbCrLf
        t = t & VbTab & VbTab & "topMT:" & facfse.ident.topMT & vbCrLf
        t = t & VbTab & VbTab & "IPS:" & facfse.ident.IPS & vbCrLf
        t = t & VbTab & VbTab & "majorationok:" & facfse.ident.majorationok & vbCrLf
        t = t & VbTab & VbTab & "signalementmaj:" & facfse.ident.signalementmaj & vbCrLf
        t = t & VbTab & VbTab & "depassementok:" & facfse.ident.depassementok & vbCrLf
        t = t & VbTab & VbTab & "signalementdep:" & facfse.ident.signalementdep & vbCrLf
        t = t & VbTab & VbTab & "modulationtaux:" & facfse.ident.modulationtaux & vbCrLf
        t = t & VbTab & VbTab & "nomorienteur:" & facfse.ident.nomorienteur & vbCrLf
        t = t & VbTab & VbTab & "prenomorienteur:" & facfse.ident.prenomorienteur & vbCrLf

        ' Every billed line from 0 to MAX_LIGNES is checked. A line is dumped only when its
        ' presta_Renamed is non-empty; a string that is Nothing also compares equal to "" here, so
        ' unset slots are skipped.
        For d = 0 To MAX_LIGNES
            If facfse.prest(d).presta_Renamed <> "" Then
                t = t & VbTab & "facfse.prest(" & d & ") {prestation_facturee}" & vbCrLf
                t = t & VbTab & VbTab & "presta:" & facfse.prest(d).presta_Renamed & vbCrLf
                t = t & VbTab & VbTab & "complementp:" & facfse.prest(d).complementp & vbCrLf
                t = t & VbTab & VbTab & "quantite:" & facfse.prest(d).quantite & vbCrLf
                t = t & VbTab & VbTab & "coefficient:" & facfse.prest(d).coefficient & vbCrLf
                t = t & VbTab & VbTab & "prixunitaire:" & facfse.prest(d).prixunitaire & vbCrLf
                t = t & VbTab & VbTab & "qualifdep:" & facfse.prest(d).qualifdep & vbCrLf
                t = t & VbTab & VbTab & "naturemajo:" & facfse.prest(d).naturemajo & vbCrLf
                t = t & VbTab & VbTab & "montantpaye:" & facfse.prest(d).montantpaye & vbCrLf
                t = t & VbTab & VbTab & "tauxremb:" & facfse.prest(d).tauxremb & vbCrLf
                t = t & VbTab & VbTab & "codjustif:" & facfse.prest(d).codjustif & vbCrLf
                t = t & VbTab & VbTab & "codjustifCCAM:" & facfse.prest(d).codjustifCCAM & vbCrLf
                t = t & VbTab & VbTab & "baseremb:" & facfse.prest(d).baseremb & vbCrLf
                t = t & VbTab & VbTab & "rembamo:" & facfse.prest(d).rembamo & vbCrLf
                t = t & VbTab & VbTab & "rembcomp:" & facfse.prest(d).rembcomp & vbCrLf
                t = t & VbTab & VbTab & "rembcompforce:" & facfse.prest(d).rembcompforce & vbCrLf
                t = t & VbTab & VbTab & "denombrement:" & facfse.prest(d).denombrement & vbCrLf
                t = t & VbTab & VbTab & "rmo:" & facfse.prest(d).rmo & vbCrLf
                t = t & VbTab & VbTab & "ep:" & facfse.prest(d).ep & vbCrLf
                t = t & VbTab & VbTab & "datep:" & facfse.prest(d).datep & vbCrLf
                t = t & VbTab & VbTab & "diviseur:" & facfse.prest(d).diviseur & vbCrLf
                t = t & VbTab & VbTab & "actedetail:" & facfse.prest(d).actedetail & vbCrLf
                t = t & VbTab & VbTab & "detaildent:" & facfse.prest(d).detaildent & vbCrLf
                t = t & VbTab & VbTab & "prestaCCAM:" & facfse.prest(d).prestaCCAM & vbCrLf
                t = t & VbTab & VbTab & "extensionCCAM:" & facfse.prest(d).extensionCCAM & vbCrLf
                t = t & VbTab & VbTab & "activiteCCAM:" & facfse.prest(d).activiteCCAM & vbCrLf
                t = t & VbTab & VbTab & "phasetraitementCCAM:" & facfse.prest(d).phasetraitementCCAM & vbCrLf
                t = t & VbTab & VbTab & "associationCCAM:" & facfse.prest(d).associationCCAM & vbCrLf
                t = t & VbTab & VbTab & "remboursementexceptionnelCCAM:" & facfse.prest(d).remboursementexceptionnelCCAM & vbCrLf
                t = t & VbTab & VbTab & "supplementchargeCCAM:" & facfse.prest(d).supplementchargeCCAM & vbCrLf
                t = t & VbTab & VbTab & "DonneesCCAM:" & facfse.prest(d).DonneesCCAM & vbCrLf
                t = t & VbTab & VbTab & "regroupementCCAM:" & facfse.prest(d).regroupementCCAM & vbCrLf
                t = t & VbTab & VbTab & "modCCAM {tableaumodificateursCCAM}" & vbCrLf
                ' Both modifier tables are printed in full for positions 1 to 4, whether or not
                ' they are filled.
                For b = 1 To 4
                    t = t & VbTab & VbTab & VbTab & "modCCAM.modAMO(" & b & "):" & facfse.prest(d).modCCAM.modAMO(b) & vbCrLf
                Next b
                For b = 1 To 4
                    t = t & VbTab & VbTab & VbTab & "modCCAM.modAMC(" & b & "):" & facfse.prest(d).modCCAM.modAMC(b) & vbCrLf
                Next b
                t = t & VbTab & VbTab & "baserembthAMO:" & facfse.prest(d).baserembthAMO & vbCrLf
                t = t & VbTab & VbTab & "baserembhorsforfait:" & facfse.prest(d).baserembhorsforfait & vbCrLf
                t = t & VbTab & VbTab & "montantpersonnelpresta:" & facfse.prest(d).montantpersonnelpresta & vbCrLf
                t = t & VbTab & VbTab & "topexofacture:" & facfse.prest(d).topexofacture & vbCrLf
                t = t & VbTab & VbTab & "forcageCCAM():" & DumpTableauString(facfse.prest(d).forcageCCAM, 1, facfse.prest(d).nbforcageCCAM) & vbCrLf
                ' A zero count is turned into "null" here, so an empty AMO forcing list never
                ' lists the whole backing array.
                If facfse.prest(d).nbforcageAMO = 0 Then
                    t = t & VbTab & VbTab & "forcageAMO():null" & vbCrLf
                Else
                    t = t & VbTab & VbTab & "forcageAMO():" & DumpTableauString(facfse.prest(d).forcageAMO, 1, facfse.prest(d).nbforcageAMO) & vbCrLf
                End If
                t = t & VbTab & VbTab & "forcageAMC():" & DumpTableauString(facfse.prest(d).forcageAMC, 1, facfse.prest(d).nbforcageAMC) & vbCrLf
                ' When this count is 0 the line is left out completely, not printed as "null" or
                ' as an empty list.
                If facfse.prest(d).nbforcageacteNGAP > 0 Then
                    t = t & VbTab & VbTab & "forcageacteNGAP():" & DumpTableauString(facfse.prest(d).forcageacteNGAP, 1, facfse.prest(d).nbforcageacteNGAP) & vbCrLf
                End If
                t = t & VbTab & VbTab & "FormuleSTSacte:" & DumpSSVbloc(facfse.prest(d).FormuleSTSacte) & vbCrLf
                t = t & VbTab & VbTab & "DescFormuleSTSacte:" & DumpSSVbloc(facfse.prest(d).DescFormuleSTSacte) & vbCrLf
                t = t & VbTab & VbTab & "LibFormuleSTSacte:" & DumpSSVbloc(facfse.prest(d).LibFormuleSTSacte) & vbCrLf
                t = t & VbTab & VbTab & "ChoixFormuleSTSacte() {SSVbloc}" & vbCrLf
                ' Same count-driven rule as the invoice-level formula choices:
                ' nbChoixFormuleSTSacte of 0 prints the header and no entries.
                For b = 1 To facfse.prest(d).nbChoixFormuleSTSacte
                    t = t & VbTab & VbTab & VbTab & "ChoixFormuleSTSacte(" & b & "):" & DumpSSVbloc(facfse.prest(d).ChoixFormuleSTSacte(b)) & vbCrLf
                Next b
                ' No posmax is passed, so the list runs from index 1 to whatever upper bound the
                ' array has. The range shown in the label is not checked against that bound.
                t = t & VbTab & VbTab & "donneeforcee(1->5):" & DumpTableauBoolean(facfse.prest(d).donneeforcee, 1) & vbCrLf
                t = t & VbTab & VbTab & "mtm:" & facfse.prest(d).mtm & vbCrLf
            End If
        Next d
        t = t & vbCrLf
        t = t & "saisiefse() {lignesaisie}" & vbCrLf
        ' Entered lines use the same 0 to MAX_LIGNES scan as the billed lines. A slot counts as
        ' used only when prestasaisie is non-empty.
        For d = 0 To MAX_LIGNES
            If saisiefse(d).prestasaisie <> "" Then
                If saisiefse(d).prestasaisie <> "" Then
                    t = t & VbTab & "saisiefse(" & d & ") {lignesaisie}" & vbCrLf
                    t = t & VbTab & VbTab & "datesaisie:" & saisiefse(d).datesaisie & vbCrLf
                    t = t & VbTab & VbTab & "prestasaisie:" & saisiefse(d).prestasaisie & vbCrLf
                    t = t & VbTab & VbTab & "complementp:" & saisiefse(d).complementp & vbCrLf
                    t = t & VbTab & VbTab & "ordo:" & saisiefse(d).ordo & vbCrLf
                    t = t & VbTab & VbTab & "prescri:" & saisiefse(d).prescri & vbCrLf
                    t = t & VbTab & VbTab & "mthono:" & saisiefse(d).mthono & vbCrLf
                    t = t & VbTab & VbTab & "depass:" & saisiefse(d).depass & vbCrLf
                    t = t & VbTab & VbTab & "fraisid:" & saisiefse(d).fraisid & vbCrLf
                    t = t & VbTab & VbTab & "fraisikn:" & saisiefse(d).fraisikn & vbCrLf
                    t = t & VbTab & VbTab & "fraisikm:" & saisiefse(d).fraisikm & vbCrLf
                    t = t & VbTab & VbTab & "totaldu:" & saisiefse(d).totaldu & vbCrLf
                    t = t & VbTab & VbTab & "prestfac() {Integer}" & vbCrLf
                    ' Only non-zero links are printed, and each is shown with its own index b.
                    ' CInt makes the element print as a plain whole number whatever its stored
                    ' width.
                    For b = 0 To MAX_LIGNES
                        If saisiefse(d).prestfac(b) <> 0 Then
                            t = t & VbTab & VbTab & VbTab & "prestfac(" & b & "):" & CInt(saisiefse(d).prestfac(b)) & vbCrLf
                        End If
                    Next b
                    t = t & VbTab & VbTab & "appasaisi:" & saisiefse(d).appasaisi & vbCrLf
                    t = t & VbTab & VbTab & "ald:" & saisiefse(d).ald & vbCrLf
                    t = t & VbTab & VbTab & "wald:" & saisiefse(d).wald & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "couvertureligne.ald:" & saisiefse(d).couvertureligne.ald & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "couvertureligne.situation:" & saisiefse(d).couvertureligne.situation & vbCrLf
                    t = t & VbTab & VbTab & "executantligne {executant}" & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "numident:" & saisiefse(d).executantligne.numident & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "cleident:" & saisiefse(d).executantligne.cleident & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "specia:" & saisiefse(d).executantligne.specia & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "zonetarif:" & saisiefse(d).executantligne.zonetarif & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "condexer:" & saisiefse(d).executantligne.condexer & vbCrLf
                    t = t & VbTab & VbTab & VbTab & "codeconv:" & saisiefse(d).executantligne.codeconv & vbCrLf
                    t = t & VbTab & VbTab & "lieuexercice:" & saisiefse(d).lieuexercice & vbCrLf
                    t = t & VbTab & VbTab & "identreseau:" & saisiefse(d).identreseau & vbCrLf
                    t = t & VbTab & VbTab & "lieuexec:" & saisiefse(d).lieuexec & vbCrLf
                    t = t & VbTab & VbTab & "wlieuexec:" & saisiefse(d).wlieuexec & vbCrLf
                    t = t & VbTab & VbTab & "preventioncommune:" & saisiefse(d).preventioncommune & vbCrLf
                    t = t & VbTab & VbTab & "cpreventionc:" & saisiefse(d).cpreventionc & vbCrLf
                End If
            End If
        Next d
        t = t & vbCrLf
        t = t & "corr_prest(2,) {Int}" & vbCrLf
        ' Columns 1 to 201 are scanned, and a column is printed if either row is non-zero. Column
        ' 1 is always printed so the section is never empty. For example, corr_prest(1,5)=3 and
        ' corr_prest(2,5)=0 give the line "corr_prest(1,5),corr_prest(2,5):3,0".
        For d = 1 To 201
            If corr_prest(1, d) <> 0 Or corr_prest(2, d) <> 0 Or d = 1 Then
                t = t & VbTab & "corr_prest(1," & d & "),corr_prest(2," & d & "):" & corr_prest(1, d) & "," & corr_prest(2, d) & vbCrLf
            End If
        Next d
        t = t & vbCrLf
        t = t & "apparmt {appareil}" & vbCrLf
        t = t & VbTab & "ident:" & apparmt.ident & vbCrLf
        t = t & VbTab & "libelle:" & apparmt.libelle & vbCrLf
        t = t & VbTab & "discipline:" & apparmt.discipline & vbCrLf
        t = t & VbTab & "modetraitement:" & apparmt.modetraitement & vbCrLf
        t = t & VbTab & "identification:" & apparmt.identification & vbCrLf
        t = t & VbTab & "Dateinstallation:" & apparmt.Dateinstallation & vbCrLf
        t = t & VbTab & "Puissance:" & apparmt.Puissance & vbCrLf
        t = t & VbTab & "zoneimplantation:" & apparmt.zoneimplantation & vbCrLf
        t = t & VbTab & "numeroordre:" & apparmt.numeroordre & vbCrLf

        t = t & vbCrLf
        t = t & "SP_PrixPresta() {tSP_PrixPresta}" & vbCrLf
        ' Entries start at index 1, so an array whose upper bound is 0 prints only the header.
        If UBound(SP_PrixPresta) > 0 Then
            For d = 1 To UBound(SP_PrixPresta)
                t = t & VbTab & "SP_PrixPresta(" & d & "): (" & SP_PrixPresta(d).presta_Renamed & "," & SP_PrixPresta(d).prix & ")" & vbCrLf
            Next d
        End If
        ' Fin de structures

        ' Dump du tableau fsessv
        On Error GoTo L0
        t = t & vbCrLf
        t = t & "fsessv() {SSVbloc}" & vbCrLf
        ' Unlike the fixed-size lists above, this loop goes up to the array's real upper bound and
        ' starts at 0. It keeps only blocks with a non-zero Type.
        For d = 0 To UBound(fsessv)
            If fsessv(d).Type <> 0 Then
                t = t & VbTab & "fsessv(" & d & "):" & DumpSSVbloc(fsessv(d)) & vbCrLf
            End If
        Next d
L0:
        ' The timestamp goes down to the second, so two dumps made within the same second still
        ' write to the same file name.
        If NomAvecDateHeure = True Then
            fname = GetTCLogDir() & "TC_dump_" & Now.ToString("yyyy-MM-dd_HH-mm-ss") & ".txt"
        Else
            ' The fixed name means each dump replaces the previous one.
            fname = GetTCLogDir() & "TC_dump.txt"
        End If
        ' The directory and the file name are joined with no separator, so GetTCLogDir must return
        ' a path that already ends with one. Output mode truncates an existing file, and file
        ' number 1 is used without asking for a free number.
        FileOpen(1, fname, OpenMode.Output)
        ' The whole text is written in one call, and PrintLine adds a final line break after it.
        PrintLine(1, t)
        FileClose(1)
        If AvecVisu = True Then
            ' Shell starts Notepad and returns at once, so DumpFacture does not wait for the
            ' window to close.
            Shell("notepad.exe " & fname, AppWinStyle.MaximizedFocus)
        End If
    End Sub

    ''' <summary>
    ''' Returns the elements from posmin to posmax joined by commas inside brackets. Any error, such
    ''' as a Nothing array or an index out of range, makes the whole result "null" and drops any
    ''' elements already joined. Example: with t(1..3) = "a","b","c", posmin 1 and posmax 0, the
    ''' result is "[a,b,c]".
    ''' </summary>
    Private Function DumpTableauString(ByRef t() As String, Optional ByRef posmin As Integer = 0, Optional ByVal posmax As Integer = 0) As String
        Dim i As Integer
        Dim s As String
        On Error GoTo L1
        s = "["
        ' A count of 0 passed as posmax does not give an empty list. It dumps the whole array from
        ' posmin, so callers that want "null" for a zero count test it first, as forcageAMO does
        ' below. posmax is ByVal, so the claim's count passed here keeps its value.
        If posmax = 0 Then
            ' An array whose only slot is index 0 is reported as "null" rather than listed.
            If UBound(t) = 0 Then GoTo L1
            posmax = UBound(t)
        End If
        For i = posmin To posmax
            ' A comma is added only once the text has grown past "[". Leading empty strings add
            ' nothing, so the next element follows without a comma: "", "", "A" gives "[A]".
            If s <> "[" Then
                s = s & "," & t(i)
            Else
                s = s & t(i)
            End If
        Next i
        DumpTableauString = s & "]"
        Exit Function
L1:
        DumpTableauString = "null"
    End Function

    ''' <summary>
    ''' Same pattern as DumpTableauString, and the values print as True or False. There is no
    ''' upper-bound-0 check here, so a one-slot array gives "[False]" from posmin 0, or "[]" from
    ''' posmin 1. posmax is ByRef, so a variable passed as 0 comes back holding UBound(t).
    ''' </summary>
    Private Function DumpTableauBoolean(ByRef t() As Boolean, Optional ByRef posmin As Integer = 0, Optional ByRef posmax As Integer = 0) As String
        Dim i As Integer, s As String
        On Error GoTo L0
        s = "["
        If posmax = 0 Then
            posmax = UBound(t)
        End If
        For i = posmin To posmax
            If s <> "[" Then
                s = s & "," & t(i)
            Else
                s = s & t(i)
            End If
        Next i
        DumpTableauBoolean = s & "]"
        Exit Function
L0:
        DumpTableauBoolean = "null"
    End Function

    ''' <summary>
    ''' Same joining rules as the other array helpers, applied to a Short array. Each element goes
    ''' through CInt so it prints as a plain whole number. Any error gives "null".
    ''' </summary>
    Private Function DumpTableauInteger(ByRef t() As Short, Optional ByRef posmin As Integer = 0, Optional ByRef posmax As Integer = 0) As String
        Dim i As Integer, s As String
        On Error GoTo L0
        s = "["
        If posmax = 0 Then
            posmax = UBound(t)
        End If
        For i = posmin To posmax
            If s <> "[" Then
                s = s & "," & CInt(t(i))
            Else
                s = s & CInt(t(i))
            End If
        Next i
        DumpTableauInteger = s & "]"
        Exit Function
L0:
        DumpTableauInteger = "null"
    End Function


    ''' <summary>
    ''' Writes a record as its Type, then each field, with "&lt;#F&gt;" after each part. For
    ''' example, Type 2 with fields "a" and "b" gives "2&lt;#F&gt;a&lt;#F&gt;b&lt;#F&gt;", and zero
    ''' fields give "2&lt;#F&gt;&lt;#F&gt;". Any error while reading the record yields "null".
    ''' </summary>
    Private Function DumpSSVbloc(ByRef S As SSVBloc) As String
        Dim d As Integer
        Dim t As String

        On Error GoTo L0

        t = CStr(S.Type) & "<#F>"
        For d = 0 To S.FieldsCount - 1
            ' A separator is added before a field only when the text has grown past the Type
            ' prefix. An empty first field therefore leaves no separator before the second one:
            ' fields "" and "b" give "2<#F>b<#F>".
            If t <> CStr(S.Type) & "<#F>" Then
                t = t & "<#F>"
            End If
            t = t & S.Fields(d)
        Next d

        DumpSSVbloc = t & "<#F>"
        Exit Function
L0:
        DumpSSVbloc = "null"
    End Function


    ''' <summary>
    ''' Same bracket-and-comma format as the other array helpers, for an Integer array. With posmax
    ''' left at 0 it runs up to the array's upper bound, and any error returns "null".
    ''' </summary>
    Private Function DumpTableauLong(ByRef t() As Integer, Optional ByRef posmin As Integer = 0, Optional ByRef posmax As Integer = 0) As String
        Dim i As Integer, s As String
        On Error GoTo L0
        s = "["
        If posmax = 0 Then
            posmax = UBound(t)
        End If
        For i = posmin To posmax
            If s <> "[" Then
                s = s & "," & t(i)
            Else
                s = s & t(i)
            End If
        Next i
        DumpTableauLong = s & "]"
        Exit Function
L0:
        DumpTableauLong = "null"
    End Function

End Module
End Namespace
