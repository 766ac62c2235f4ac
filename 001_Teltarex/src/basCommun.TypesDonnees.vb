' Holds shared version flags, the record layouts used across the program, and init_version_aux,
' which sets the version flags from the practitioner's row. The layouts cover templates, payments,
' patients, documents, practitioners and search criteria. init_version_aux reads the medecin_base
' row whose num matches the given number and uses its auxiliaire and num_specialite columns to
' decide which mode flags it sets. It then checks that choice against Medecin.flg_cps.
' type_maquette, type_montant and TypePatient expose Initialize, which must be called on a new
' instance before its arrays are indexed, because a declared structure starts with those arrays
' set to Nothing.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Partial Module BasCommun
    'Option version prescripteur
    Public FlgVersionPrescripteur As Boolean

    'Option version  auxiliaire
    'Option version  infirmiere, kiné
    Public FlgVersionInfirmiere As Boolean
    ''' <summary>
    ''' Like FlgVersionInfirmiere, this is only ever set to True by init_version_aux and never
    ''' cleared there, so a True from an earlier call persists.
    ''' </summary>
    Public FlgVersionKine As Boolean

    ''' <summary>
    ''' When the structure is written with VB file I/O, the fixed-size attributes make couleur one
    ''' character and Item an array of eleven strings.
    ''' </summary>
    Public Structure type_maquette
        Dim num As Integer
        Dim num_var_ext As Integer
        Dim libelle As String
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Dim couleur() As Char
        Dim Texte As String
        Dim iIndex As Short
        Dim Type As Short
        Dim saisie As Short
        Dim calcul As Short
        Dim traitement As Short
        Dim flag As Short
        Dim modif As Boolean
        Dim nbitem As Short
        <VBFixedArray(10)> Dim Item() As String
        Public Sub Initialize()
            ' ReDim Item(10) gives indexes 0 to 10, which matches the VBFixedArray(10) bound;
            ' couleur is not allocated here.
            ReDim Item(10)
        End Sub
    End Structure
    Public Structure type_montant
        Dim mode As Short
        Dim montant As Integer 'Montant 1 : conserve la value du montant apayer
        Dim paye As Boolean
        Dim num_cheque As String 'Numero du cheque
        <VBFixedArray(5)> Dim s() As String 'Libelle total en lettres
        Dim montantrecette As Integer
        Public Sub Initialize()
            ' ReDim s(5) allocates indexes 0 through 5, six strings, which matches
            ' VBFixedArray(5).
            ReDim s(5)
        End Sub
    End Structure
    ''' <summary>
    ''' Each TypeClasse list is paired with its own Nb counter, which is kept apart from the array
    ''' length. Assigning one TypePatient to another copies the array references, so both copies
    ''' share the same arrays until one of them is ReDimmed.
    ''' </summary>
    Public Structure TypePatient
        Dim NumPatient As Integer
        Dim nom As String
        Dim prenom As String
        Dim prenomUtilise As String
        Dim sexe As Short
        Dim DateNaissance As Date
        Dim LieuNaissance As String
        Dim nomNaissance As String
        Dim age As String
        Dim SurfaceCorporelle As Double
        Dim taille As Short
        Dim DateTaille As Date
        Dim Poids As Single
        Dim SPoids As String
        Dim DatePoids As Date
        Dim Amenorrhee As Single
        Dim DateAmenorrhee As Date
        Dim Allaitement As Single
        Dim DateAllaitement As Date
        Dim ClairanceCreatinine As Integer
        Dim DateClairanceCreatinine As Date
        Dim DebitFiltrationGlomerulaire As Integer
        Dim DateDebitFiltrationGlomerulaire As Date
        Dim NbClassePhysio As Integer
        Dim ClassePhysio() As TypeClasse
        Dim NbClassePatho As Integer
        Dim ClassePatho() As TypeClasse
        Dim NbUvAllergieEcran As Integer
        Dim UvAllergieEcran() As TypeClasse
        Dim NbMedicamentAllergieEcran As Integer
        Dim MedicamentAllergieEcran() As TypeClasse
        Dim NbSubstanceAllergieEcran As Integer
        Dim SubstanceAllergieEcran() As TypeClasse
        Dim NbClasseAllergieEcran As Integer
        Dim ClasseAllergieEcran() As TypeClasse
        Dim NbClasseAllergiePatient As Integer
        Dim ClasseAllergiePatient() As TypeClasse
        Dim NbClasseAllergieSubstance As Integer
        Dim ClasseAllergieSubstance() As TypeClasse
        Dim NbSubstanceAllergiePatient As Integer
        Dim SubstanceAllergiePatient() As TypeClasse
        Dim NbMedicamentInterdit As Integer
        Dim MedicamentInterdit() As TypeClasse
        Dim NbSubstanceInterdit As Integer
        Dim SubstanceInterdit() As TypeClasse
        Dim NbVoieInterdit As Integer
        Dim VoieInterdit() As TypeClasse
        Dim NbMedicamentAlimentaire As Integer
        Dim MedicamentAlimentaire() As TypeClasse
        Public NbClasseObselete As Integer
        Public ClasseObselete() As TypeClasse
        Public SClasseObselete As String
        Public NbRmo As Integer
        Public ClasseRmo() As TypeClasse
        Dim TempsOuvertureDossier As Decimal
        Dim CriterePatient As String
        Public Sub Initialize()
            ' Each of the fifteen TypeClasse arrays gets one element at index 0. The Nb counters
            ' are not touched, so they are 0 only on a fresh instance.
            ReDim ClassePhysio(0)
            ReDim ClassePatho(0)
            ReDim UvAllergieEcran(0)
            ReDim MedicamentAllergieEcran(0)
            ReDim SubstanceAllergieEcran(0)
            ReDim ClasseAllergieEcran(0)
            ReDim ClasseAllergiePatient(0)
            ReDim ClasseAllergieSubstance(0)
            ReDim SubstanceAllergiePatient(0)
            ReDim MedicamentInterdit(0)
            ReDim SubstanceInterdit(0)
            ReDim VoieInterdit(0)
            ReDim MedicamentAlimentaire(0)
            ReDim ClasseObselete(0)
            ReDim ClasseRmo(0)
        End Sub
    End Structure
    ''' <summary>
    ''' Element type for every class list in TypePatient; it holds no arrays, so it needs no
    ''' Initialize.
    ''' </summary>
    Public Structure TypeClasse
        Dim NumClasse As Integer
        Dim LibelleClasse As String
        Dim NiveauClasse As Integer
        Dim DefinitionClasse As String
        Dim CodeClasse As String
        Dim QuantiteClasse As Single
        Dim LibelleUnite As String
    End Structure
    ''' <summary>
    ''' A Const inside a structure belongs to the type rather than to each instance, so it is read
    ''' as TypeDocument.Prescription and takes no space in a record.
    ''' </summary>
    Public Structure TypeDocument
        ' Classe docu_data des ordonnances.
        Public Const Prescription As Short = 12
        Dim num As Integer
        Dim ald As Boolean
        Dim num_poso As Integer
        Dim nb_boite As Short
        Dim Posologie As String
        Dim nom_poso As String
        Dim renouv As Short ' 0=pas de renouvellement possible
        Dim tpat As String
        Dim tmed As String
        Dim tcontexte As String 'contre-indication au pathologique
        Dim tiammed As String
        Dim inter_med As Short 'médicament
        Dim inter_interdit As Short 'voie,médicament,substance
        Dim inter_terrain As Integer 'liées au terrain avec code
        Dim inter_rmo As Short 'liées au rmo
        Dim prix As Integer
        Dim PrixSS As Integer
        Dim nr As Boolean
        Dim NS As Boolean
        Dim HN As Boolean
        Dim ligneEprescription As Boolean 'True dans le cas où la ligne correspond à une prescription électronique
        Dim ligneAjoutee As Boolean
        Dim Dosage As String
        Dim NomOrdo As String
        Dim Bloc As Boolean
    End Structure
    Public Structure TypeEditionDocument  'édition du Document(Ordonnance,Courrier,Certificat)
        Dim pt As Short
        Dim Top As Single
        Dim hauteur As Single
    End Structure
    ''' <summary>
    ''' Unlike the structures above, this one has no Initialize, so Situations stays Nothing until
    ''' it is ReDimmed before use.
    ''' </summary>
    Public Structure TypeMedecin
        Dim NumMedecin As Integer
        Dim nom As String
        Dim prenom As String
        Dim Initiale As String
        Dim situation As String
        Dim NumPatientEnCours As Integer
        Dim adr As String
        Dim Raisonsociale As String
        Dim Siren As String
        Dim FlgAutorisationCpe As Boolean
        Dim FlgAutorisationINS As Boolean
        Dim NumMedecinTitulaire As Integer
        Dim CarteCps As String
        Dim CarteCpsDemo As String
        Dim type_carte As String
        Dim type_identification_national As String
        Dim num_identification_national As String
        Dim cle_num_identification_national As String
        Dim code_civilite As String
        Dim nom_titulaire As String
        Dim prenom_titulaire As String
        Dim nom_remplacant As String
        Dim prenom_remplacant As String
        Dim num_situation_ps As String
        Dim mode_exercice As String
        Dim statut_exercice As String
        Dim secteur_activite As String
        Dim type_identification_structure As String
        Dim num_identification_structure As String
        Dim cle_num_identification_structure As String
        Dim raison_sociale_structure As String
        Dim NumIdFacture As String
        Dim num_identification_ps As String
        Dim cle_num_identification_ps As String
        Dim num_identification_ps_remplacant As String
        Dim cle_num_identification_remplacant As String
        Dim code_convention As String
        Dim code_specialite As String
        Dim code_zone_tarif As String
        Dim code_zone_ik As String
        Dim code_agrement_1 As String
        Dim code_agrement_2 As String
        Dim code_agrement_3 As String
        Dim habilitation_signer_fse As String
        Dim habilitation_signer_lot As String
        Dim caisse_PS As String
        Dim indicateur_signature As String
        Dim condition_exercice As String
        Dim NumSituation As Short
        Dim Situations() As TypeSituation
        Dim tampon As String
        Dim flg_cps As Boolean
        Dim AgrementRatp As Boolean
        Dim NumMedDesynchro As Integer
        Dim OptionCoord As Boolean
    End Structure
    ''' <summary>
    ''' Every field here also appears under the same name in TypeMedecin, which additionally carries
    ''' NumIdFacture among them.
    ''' </summary>
    Public Structure TypeSituation
        Dim num_situation_ps As String
        Dim mode_exercice As String
        Dim statut_exercice As String
        Dim secteur_activite As String
        Dim type_identification_structure As String
        Dim num_identification_structure As String
        Dim cle_num_identification_structure As String
        Dim raison_sociale_structure As String
        Dim num_identification_ps As String
        Dim cle_num_identification_ps As String
        Dim num_identification_ps_remplacant As String
        Dim cle_num_identification_remplacant As String
        Dim code_convention As String
        Dim code_specialite As String
        Dim code_zone_tarif As String
        Dim code_zone_ik As String
        Dim code_agrement_1 As String
        Dim code_agrement_2 As String
        Dim code_agrement_3 As String
        Dim habilitation_signer_fse As String
        Dim habilitation_signer_lot As String
    End Structure
    'nomenclature est un tableau de lignes qui est proposé à l'utilisateur pour un choix
    Public Structure type_nomenclature
        Dim Texte As String
        Dim Valeur As Single
        Dim valeur_ss As Single
    End Structure
    ''' <summary>
    ''' type_var_critere, type_base_critere and type_consult_critere share one layout but are
    ''' distinct types, so a value of one cannot be assigned to another; fields have to be copied
    ''' one by one.
    ''' </summary>
    Public Structure type_var_critere
        Dim Enabled As Boolean
        Dim date_min As Date
        Dim date_max As Date
        Dim age_min As Integer
        Dim age_max As Integer
    End Structure
    Public Structure type_base_critere
        Dim Enabled As Boolean
        Dim date_min As Date
        Dim date_max As Date
        Dim age_min As Integer
        Dim age_max As Integer
    End Structure
    Public Structure type_consult_critere
        Dim Enabled As Boolean
        Dim date_min As Date
        Dim date_max As Date
        Dim age_min As Integer
        Dim age_max As Integer
    End Structure
    ''' <summary>
    ''' Unlike the other criteria structures, it has no Enabled flag and adds ranges for
    ''' modification date and child count.
    ''' </summary>
    Public Structure type_patient_critere
        Dim date_min As Date
        Dim date_max As Date
        Dim date_modif_min As Date ' ajout de date_modif
        Dim date_modif_max As Date
        Dim age_min As Integer
        Dim age_max As Integer
        Dim nb_enfant_min As Short
        Dim nb_enfant_max As Short
    End Structure

    ''' <summary>
    ''' Sets the version flags from the practitioner's medecin_base row. lNumMed is passed ByRef but
    ''' is only read.
    ''' </summary>
    Public Sub init_version_aux(ByRef lNumMed As Integer)
        Dim Cadre As DAO.Recordset
        ' The where clause is built by concatenating the Integer lNumMed into the text.
        Cadre = basSQL.SqlSelect(db_com, "medecin_base", "where num = " & lNumMed, "", "", "", "", 0, False)

        ' When no row matches, no flag is set and the method only closes the recordset.
        If Cadre.RecordCount > 0 Then
            ' Option Strict Off lets the column value convert to Boolean at run time. Unlike the
            ' other flags, this one is assigned on every matching row, so it can also become
            ' False.
            FlgVersionAuxiliaire = Cadre.Fields("auxiliaire").Value

            If FlgVersionAuxiliaire Then
                'On vérifie si l'on choisit la version infirmière ou kiné
                If (Cadre.Fields("num_specialite").Value = 24) Then
                    FlgVersionInfirmiere = True
                ElseIf (Cadre.Fields("num_specialite").Value = 26) Then
                    FlgVersionKine = True
                Else
                    'Si Teltarex n'est pas en démo et que Sherpa n'est pas utilisé
                    If Not BasSysteme.flg_demo And Not BasSysteme.flg_sherpa Then
                        ' Reached when num_specialite is neither 24 nor 26 and neither demo nor
                        ' Sherpa mode is on. In those modes the Else branch sets
                        ' FlgVersionInfirmiere instead; for example, specialty 30 with flg_demo
                        ' True.
                        MsgBox("Teltarex est agréé pour les infirmières et les masseurs kinésithérapeutes pour la famille des auxilaires médicaux", MsgBoxStyle.Critical)
                        FinPgm()
                    Else
                        'sinon on laisse passer..
                        FlgVersionInfirmiere = True
                    End If
                End If

                'On teste la carte en cas de mise en place de CPS
                If (Medecin.flg_cps) Then
                    ' This runs after the specialty choice, so the demo fallback still reaches
                    ' this message. Specialty 30 with flg_demo True and flg_cps True first sets
                    ' FlgVersionInfirmiere and then shows this error.
                    If (Cadre.Fields("num_specialite").Value <> 24 And Cadre.Fields("num_specialite").Value <> 26) Then
                        MsgBox("Votre carte CPS correspond à un prescripteur alors qu'Teltarex a été paramétré pour un auxiliaire médical !", MsgBoxStyle.Critical)
                        FinPgm()
                    End If
                End If
            Else
                ' Any row whose auxiliaire value is False takes this branch, whatever its
                ' specialty.
                FlgVersionPrescripteur = True

                If (Medecin.flg_cps) Then
                    If (Cadre.Fields("num_specialite").Value = 24 Or Cadre.Fields("num_specialite").Value = 26) Then
                        MsgBox("Votre carte CPS correspond à un auxiliaire médical alors qu'Teltarex a été paramétré pour un  prescripteur !", MsgBoxStyle.Critical)
                        ' When FlgDev is True, the mismatch is only reported and
                        ' FlgVersionPrescripteur stays True.
                        If Not Teleservices.fonctionsCommunes.FlgDev Then
                            FinPgm()
                        End If
                    End If
                End If
            End If
        End If

        ' Closed on both paths, including when no row matched.
        Cadre.Close()
    End Sub

End Module
