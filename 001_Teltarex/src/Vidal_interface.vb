' Declares the contract a drug database backend fulfils for the rest of the program. It covers
' free-text searches that fill caller-supplied lists or controls, and conversions between internal
' product numbers and CIP, CIP13, LPP, CIS and CIM-10 codes. It also covers label lookups, and
' interaction, allergy and price calculations over medicine, prescription and patient structures
' from BBasFrmOrdonnance and BasCommun. Most searches take the target list As Object, so each
' implementation decides which kind of control it fills. Many results come back through ByRef
' parameters rather than return values.
Imports System.Runtime.InteropServices

Interface Vidal_interface
    Sub initialiserVidal()
    Function getVersion() As String
    Function getDateVersion() As Date
    ''' <summary>
    ''' Besides filling liste, idproduit and the optional counters are ByRef, so an implementation
    ''' can write values back into them. FlgTriPrix defaults to False and FlgAvecHomeo to True, and
    ''' the two following searches share this parameter list.
    ''' </summary>
    Sub RechercheProduitParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True)
    Sub RechercheDcParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True)
    Sub RechercheLPPParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True)
    ''' <summary>
    ''' Code conversions go in both directions; getCIP13parNumProduit takes a Long where the other
    ''' three use String or Integer.
    ''' </summary>
    Function getNumProduitParLPP(lpp As Integer) As Integer
    Function getNumProduitParCIP(cip As String) As Integer
    Function getNumProduitParCIP13(cip As String) As Integer
    Function getCIP13parNumProduit(numMed As Long) As String
    Sub RechercheUVParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True)
    ''' <summary>
    ''' These pathology members work on Windows Forms TreeNode and TreeView, which ties
    ''' implementations to that UI library.
    ''' </summary>
    Sub addNodesPathologie(ByRef no As TreeNode)
    Sub OpenNodePathologie(key As String, ByRef patho As TreeView)
    Sub RechercheNodesPathologie(ByRef SRecherche As String, ByRef mems As String, ByRef no As TreeNode, ByRef patho As TreeView)
    Sub RecherchePathologieParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0)
    Function getCim10ParId(id As Integer) As String
    Function getIdParCim10(cim10 As String) As Integer
    Function getCim10ParCode(code As String) As String
    ''' <summary>
    ''' Returns an untyped ArrayList, so callers must cast its items themselves.
    ''' </summary>
    Function getAllCim10ParCode(code As String) As ArrayList
    Function getCim10Id(code As String) As Integer
    ''' <summary>
    ''' Fills a ComboBox directly instead of an Object list.
    ''' </summary>
    Sub rechercheCimParNom(ByRef SRecherche As String, ByRef patho As System.Windows.Forms.ComboBox)
    Sub RechercheSubstanceParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0)
    Sub RechercheClasseAtcParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0)
    Sub RechercheMotifParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0)
    ''' <summary>
    ''' Medicament is ByRef so the implementation can update the caller's structure in place. IdType
    ''' defaults to 0, and the next member follows the same shape.
    ''' </summary>
    Function MajUvDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean
    Function MajSpecialiteDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean
    ''' <summary>
    ''' All three unit lookups return a TypeUnite; LectureUniteParNum accepts any Object as the
    ''' number.
    ''' </summary>
    Function LectureUniteParSymbole(ByRef LibelleSymbole As String) As BBasFrmOrdonnance.TypeUnite
    Function LectureUniteParLibelle(LibelleUnite As String) As BBasFrmOrdonnance.TypeUnite
    Function LectureUniteParNum(NumUnite As Object) As BBasFrmOrdonnance.TypeUnite
    ''' <summary>
    ''' These searches fill a ListBox and return an Integer. Sorting is an optional ByRef flag in
    ''' the first two and a required ByVal triParPrixUCD in the two class searches.
    ''' </summary>
    Function RechercheMedicamentParSubstance(ByRef NumSubstance As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer
    Function RechercheMedicamentParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer
    Function RechercheMedicamentParClasse(ByRef classe As String, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer
    Function RechercheMedicamentParClasseId(ByRef classeId As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer
    Function RechercheIntentionTherapeutique(sRecherche As String, ByRef liste As Object) As Integer
    Sub RechercheSubstancePourAllergie(ByRef SRecherche As String, ByRef liste As Object)
    Sub RechercheClassePourAllergie(ByRef SRecherche As String, ByRef liste As Object)
    ''' <summary>
    ''' Returns a String while also passing prix, prixBase and codeLPP back through ByRef
    ''' parameters; getInfosLPP does the same from a regroupement code.
    ''' </summary>
    Function getInfosLppNum(NumMed As Integer, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String
    Function getInfosLPP(ByRef CodeRegroupement As String, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String
    Function CompareSubstance(ByRef CodeSubstance1 As String, ByRef CodeSubstance2 As String) As Boolean
    Function CompareClasseAllergie(ByRef NumClasse1 As Integer, ByRef NumClasse2 As Integer) As Boolean
    ''' <summary>
    ''' Takes the whole prescription, with iMedicament selecting the medicine, and returns a Short.
    ''' </summary>
    Function CalculInteractionSubstances(ByRef Ordonnance As BBasFrmOrdonnance.TypeOrdonnance, ByRef iMedicament As Short, ByRef FlgComparaisonSuivantSeulement As Boolean) As Short
    Sub CalculClasseAllergiePatient(ByRef patient As BasCommun.TypePatient)
    Function CalculInteractionPatho(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short
    ''' <summary>
    ''' The Recordset parameter binds implementations to the DAO library.
    ''' </summary>
    Sub MajV8Physio(ByRef tb As DAO.Recordset)
    Sub zzzCalculUniteContenu(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament)
    Sub CalculInteractionEntreTousMedicaments(ByRef OrdonnanceTotal As BBasFrmOrdonnance.TypeOrdonnance)
    Sub initPatientPhysio(ByRef patient As BasCommun.TypePatient)
    Function getCodeMedicamentVirtuel(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament) As String
    ''' <summary>
    ''' As a Sub, it can hand the price, reimbursed price and box count back only through its ByRef
    ''' parameters.
    ''' </summary>
    Sub CalculPrixProduit(ByRef CodeProduit As String, ByRef NbUcd As Single, ByRef prix As Single, ByRef PrixRmbt As Single, ByRef NbBoiteCalcule As Integer)
    ''' <summary>
    ''' Count and array are both ByRef, so an implementation can grow ClasseAllergie and keep
    ''' NbClasseAllergie in step.
    ''' </summary>
    Function AjouteClasseAllergieDeSubstance(CodeSubstance As String, libelle As String, NiveauClasse As Short, ByRef NbClasseAllergie As Integer, ByRef ClasseAllergie() As BasCommun.TypeClasse) As Boolean
    Sub RechercheInteractionAlimentaire(ByRef comboInteraction As ComboBox, ByVal s As String)
    ''' <summary>
    ''' Like the other CalculInteraction members, it returns a Short and offers an optional ByRef
    ''' libelle for accompanying text.
    ''' </summary>
    Function CalculInteractionPhysicoChimique(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short
    Function CalculInteractionAlimentaire(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short

    ''' <summary>
    ''' n and FlgPassageMedEnVersion8 are ByVal, so only the medicine structure can change in the
    ''' caller.
    ''' </summary>
    Function getBaseInfosMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, ByVal n As Integer, ByVal FlgPassageMedEnVersion8 As Boolean) As Boolean

    Function CalculInteractionPhysio(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short

    Function CalculInteractionPosologie(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short
    Function CalculInteractionsComplet(ByRef OrdonnanceTraitement As BBasFrmOrdonnance.TypeOrdonnance, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short
    Function molecule_produit(ByRef n As Integer) As String
    Function getListeLibelleClasseSemp() As List(Of String)
    Sub InitCClasse(ByRef tcclasse() As Object, ByRef iClasse As Short)
    Function getIdForAtcClass(atcName As String) As Integer
    Sub ajoutListeProduitsPourLibelle(ByRef eventSender As Object, s As String)
    Sub ajoutListeSubstancePourLibelle(ByRef eventSender As Object, s As String)
    Sub ajoutListeVoiePourLibelle(ByRef eventSender As Object, s As String)

    Function getLibelleMedicamentDeCIP(cip As String) As String
    Function getLibelleMedicamentDeCIS(cis As String) As String
    Function getLibelleMedicamentDeCodeSpecialite(codeSpecialite As String) As String
    Function getLibelleClasse(numClasse As Integer, flgPasEnr As Boolean) As String
    Function getLibelleSubstance(CodeSubstance As String, flgPasEnr As Boolean) As String
    Function getLibelleAllergieSubstance(CodeSubstance As String) As String
    Function getLibelleClasseMedicament(CodeClasse As String) As String
    Function getLibelleClasseMedicamentDeNum(numClasse As String) As String
    Function getLibelleClasseUVAllergie(NumClasse As Integer) As String
    Function getLibelleVoie(NumClasse As Integer) As String
    Function getLibelleUnite(NumUniteQuantite As Integer) As String
    Function getCodeCIS_CodeSpecialiteGlobale(codeSpecialiteGlobale As String) As Integer


    ''' <summary>
    ''' All five code lookups share the (class number, Boolean flag) signature and return a String.
    ''' </summary>
    Function getCodeClasseUVAllergie(numClasse As Integer, pasEnrAutorise As Boolean) As String
    Function getCodeSpecialiteUVAllergie(numClasse As Integer, pasEnrAutorise As Boolean) As String
    Function getCodeClasseMedicament(numClasse As Integer, pasEnrAutorise As Boolean) As String
    Function getCodeClasseMedicamentPourRecherche(numClasse As Integer, pasEnrAutorise As Boolean) As String
    Function getCodeClasseSubstance(numClasse As Integer, pasEnrAutorise As Boolean) As String
    Function getInfosSemp(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Boolean
    Sub ajoutElementCache(n As Integer, reqValue As Boolean)
    ''' <summary>
    ''' id is optional and defaults to -1.
    ''' </summary>
    Function InitWebBrowser(ByRef CodeProduitGlobal As String, ByRef WebBrowser As System.Windows.Forms.WebBrowser, Optional ByRef id As Short = -1) As Boolean
    Function getInfosBiosimilaires(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Short
    ''' <summary>
    ''' Returns pairs of an Integer key and a String.
    ''' </summary>
    Function getListeMedicamentsBiosimilaires(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As List(Of KeyValuePair(Of Integer, String))
    Sub recupereInfosGenerique(ByRef medicament As BBasFrmOrdonnance.TypeMedicament)
    Function estMedicamentPrisEnChargeAld(NumMed As Integer) As Boolean
    ' Retourne l'effet indésirable correspondant au numéro spécifié
    Function getEffetIndesirable(numEffet As Integer) As String

    ''' <summary>
    ''' Maps one side-effect number and a list of medicine numbers to a list of strings.
    ''' </summary>
    Function getEffetsIndesirablesPourProduits(numEffetIndesirable As Integer, NumMed As List(Of Integer)) As List(Of String)

    ' Retourne le numéro de l'effet dont le libellé correspond à sRecherche et le remplit dans la liste passée 
    Function RechercheEffetsIndesirable(sRecherche As String, ByRef liste As ComboBox) As Integer


    ''' <summary>
    ''' Returns an Integer and fills liste, passed As Object like the other searches.
    ''' </summary>
    Function RechercheCISP2(sRecherche As String, ByRef liste As Object) As Integer

    Sub remplirInfosMedDeNumMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, NumMed As Integer)
End Interface
