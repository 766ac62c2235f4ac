Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports Teleservices.Structures_publiques_services

' What the care-sheet engine (021_ZenveLio) calls in Teleservices and 022 did not have yet,
' written from 021's callers (file:line in each summary).

''' <summary>
''' The rights as the ADR service returned them (ADR_*) and as the card gave them (ADR_VITALE_*),
''' so that the engine can switch a care sheet from one to the other (021:
''' interface_entree_vitale.vb:852-930, vbcartevitale.LectureCarte, .MiseAJourAdr, .ForcagesBeneficiaire, choixat.vb).
''' </summary>
Partial Public Module accesAdr

    Public ADR_beneficiaire As SSVBloc
    Public ADR_assure As SSVBloc
    Public ADR_amoFamille As SSVBloc
    Public ADR_nbPerAmo As Short
    Public ADR_perdAmo() As SSVBloc
    Public ADR_accidentTravail As SSVBloc
    Public ADR_nbrufcomp As Short
    Public ADR_rufcomp As SSVBloc
    Public ADR_nbPerCc As Short
    Public ADR_percc() As SSVBloc
    ''' <summary>Reference date of the ADR answer (text convertible by CType to a Date).</summary>
    Public ADR_refDate As String = ""
    Public ADR_organismeAT As String = ""
    Public ADR_nbAt As Integer
    ''' <summary>Proof of AT cover for the three AT slots of choixat (0, 1, 2).</summary>
    Public ADR_codePresentationSupportAmoAT() As String = {"", "", ""}
    ''' <summary>True once the ADR answer has settled the AME question (no confirmation asked).</summary>
    Public ADR_AME_CHECKING As Boolean
    ''' <summary>When the ADR service was last asked; its answer holds for one day (ssvfse.EnregistrementFse.vb:40).</summary>
    Public dateInterrogationADR As Date

    Public ADR_VITALE_beneficiaire As SSVBloc
    Public ADR_VITALE_assure As SSVBloc
    Public ADR_VITALE_amoFamille As SSVBloc
    Public ADR_VITALE_nbPerAmo As Short
    Public ADR_VITALE_perdAmo() As SSVBloc
    Public ADR_VITALE_accidentTravail As SSVBloc
    Public ADR_VITALE_nbPerMutuelle As Short
    Public ADR_VITALE_mutuelles() As SSVBloc
    Public ADR_VITALE_permuts() As SSVBloc
    Public ADR_VITALE_nbrufcomp As Short
    Public ADR_VITALE_rufcomp As SSVBloc
    Public ADR_VITALE_nbPerCc As Short
    Public ADR_VITALE_percc() As SSVBloc
    Public ADR_VITALE_pieceJustifAMC As String = ""

    ''' <summary>"aaaammjj" or "aaaa-mm-jj" as "jj/mm/aaaa" (021 mGestionFse.vb:567, AccesIMT.vb:176).</summary>
    Public Function getDateText_DD_MM_YYYY_FromXMLDate(ByVal xmlDate As String) As String
        Return Vitale_function.cvdatejjmmaaaa(xmlDate)
    End Function

    ''' <summary>
    ''' Keeps the card's own data of the current beneficiary (ADR_VITALE_*) before the ADR answer
    ''' replaces them, so that useADR False can put them back (021 vbcartevitale.ForcagesBeneficiaire.vb:104,231).
    ''' With useADR the ADR copies start from the card's data where the answer left them empty.
    ''' </summary>
    Public Sub initializeADRMutuelleFromVitale(ByVal useADR As Boolean)
        Dim b As Integer = structures_publiques_cartevitale.currentAdrBeneficiaire
        With structures_publiques_cartevitale.VITALE
            If .benef Is Nothing OrElse .cbenef Is Nothing OrElse b < 0 OrElse b > UBound(.benef) Then Exit Sub
            ADR_VITALE_beneficiaire = .benef(b)
            ADR_VITALE_assure = .assure
            ADR_VITALE_amoFamille = .amofamille
            ADR_VITALE_accidentTravail = .accidenttravail
            ADR_VITALE_nbPerAmo = .cbenef(b).nbperdamo
            ADR_VITALE_perdAmo = .cbenef(b).perdamo
            ADR_VITALE_nbPerMutuelle = .cbenef(b).nbpermutuelle
            ADR_VITALE_mutuelles = .cbenef(b).mutuelle
            ADR_VITALE_permuts = .cbenef(b).perdmut
            ADR_VITALE_nbrufcomp = .cbenef(b).nbrufcomp
            ADR_VITALE_rufcomp = .cbenef(b).rufcomp
            ADR_VITALE_nbPerCc = .cbenef(b).nbpercc
            ADR_VITALE_percc = .cbenef(b).percc
            If useADR AndAlso ADR_beneficiaire.Fields Is Nothing Then
                ADR_beneficiaire = ADR_VITALE_beneficiaire
                ADR_assure = ADR_VITALE_assure
                ADR_amoFamille = ADR_VITALE_amoFamille
                ADR_accidentTravail = ADR_VITALE_accidentTravail
                ADR_nbPerAmo = ADR_VITALE_nbPerAmo
                ADR_perdAmo = ADR_VITALE_perdAmo
                ADR_nbrufcomp = ADR_VITALE_nbrufcomp
                ADR_rufcomp = ADR_VITALE_rufcomp
                ADR_nbPerCc = ADR_VITALE_nbPerCc
                ADR_percc = ADR_VITALE_percc
            End If
        End With
    End Sub

    ''' <summary>
    ''' Stops a running ADR request (021 interface_entree_vitale.vb:1502). The calls of 022 run
    ''' in the caller's thread, so there is nothing to stop; kept for the engine's exit path.
    ''' </summary>
    Public Sub killAdrProcess()
    End Sub

End Module

''' <summary>
''' What differs between the card and the ADR answer, by category, with the texts shown to the
''' user (021 vbcartevitale.MiseAJourAdr.vb:156-240 sets them; the windows read them).
''' </summary>
Public Module mDifferencesAdr
    Public differencesGenerales As Boolean
    Public differencesMutuelle As Boolean
    Public differencesAt As Boolean
    Public differencesAssuranceMaladie As Boolean
    Public differencesCouverture As Boolean
    Public differencesCritiques As Boolean
    Public differencesGeneralesText As String = ""
    Public differencesMutuelleText As String = ""
    Public differencesAssuranceMaladieText As String = ""
    Public differencesCouvertureText As String = ""
    Public differencesCritiquesText As String = ""
    Public donneesADRAMOText As String = ""
    Public donneesADRAMCText As String = ""
    ''' <summary>True when the ADR answer has no complementary cover the card had.</summary>
    Public plusDeMutuelle As Boolean

    ''' <summary>
    ''' A change of regime or office through ADR is taken only when the setting allows it
    ''' ([ADR] changementRegimeCaisse=1 in tcsoin.ini) or the user confirms it
    ''' (021 vbcartevitale.MiseAJourAdr.vb:446).
    ''' </summary>
    Public Function accepteUnChangementDeRegimeOuCaisseAvecAdr(ByVal regime As String, ByVal caisse As String) As Boolean
        If GetPrivateProfileint("ADR", "changementRegimeCaisse", 0, tcecini) = 1 Then Return True
        Return MsgBox("Le service ADR indique un autre régime ou une autre caisse (" & regime & " " & caisse & ")." & vbCrLf & "Voulez-vous les prendre en compte ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ADR") = MsgBoxResult.Yes
    End Function
End Module

''' <summary>A commune of the COG with its postcode (021 mResources.vb:370-420 charger_villes).</summary>
Public Class COGville
    Public codeCOG As String = ""
    Public code_postal As String = ""
    Public nom As String = ""
    ''' <summary>"postcode name", the key of dico_villes.</summary>
    Public Overrides Function ToString() As String
        Return code_postal & " " & nom
    End Function
End Class

''' <summary>The communes loaded by charger_villes (021 mResources.vb).</summary>
Public Module villesCOG
    Public dico_villes As Dictionary(Of String, String)
    Public dico_cog As Dictionary(Of String, String)
    Public liste_villes As List(Of COGville)
End Module

Partial Public Module structures_publiques_generales
    ''' <summary>GALSS resource of the CPS reader for the TLA (021 mmain.vb:1121, TLAmod.vb:308).</summary>
    Public G_resCPSGalss As String = ""
End Module

Partial Public Module ServiceCommon
    ''' <summary>
    ''' The reader resources to use by default (021 mmain.vb:1110): those named in the settings
    ''' (serialCPS, serialVitale); empty when none is named.
    ''' </summary>
    Public Sub getDefaultCards(ByRef serialCPS As String, ByRef serialVitale As String, ByVal cpsStr As String, ByVal vitaleStr As String)
        If Not String.IsNullOrEmpty(cpsStr) Then serialCPS = cpsStr
        If Not String.IsNullOrEmpty(vitaleStr) Then serialVitale = vitaleStr
        If serialCPS Is Nothing Then serialCPS = ""
        If serialVitale Is Nothing Then serialVitale = ""
    End Sub
End Module

Partial Public Module fonctionsCommunes
    ''' <summary>
    ''' Loads the tariff currency (021 mmain.vb:794): [general] devisetarif in tcsoin.ini, euros (1)
    ''' by default; posteuro is the suffix of the tariff tables ("e" for euros).
    ''' </summary>
    Public Sub chgconvc()
        declare32.devisetarif = GetPrivateProfileint("general", "devisetarif", 1, tcecini)
        declare32.posteuro = If(declare32.devisetarif = 1, "e", "")
    End Sub
End Module

Partial Public Module mAssistantMaj
    ''' <summary>The engine's database, where the update assistant keeps its history (021 mmain.vb:97).</summary>
    Public bddHistorique As DAO.Database

    ''' <summary>
    ''' The parameters of a call written "f(a,b,c)" once the "f(" is cut off (021
    ''' Interface_teleservices_entree.vb:42): split on commas outside quotes, trimmed.
    ''' </summary>
    Public Function getParametres(ByVal chaine As String) As String()
        Dim retour As New List(Of String)
        If String.IsNullOrEmpty(chaine) Then Return retour.ToArray()
        Dim courant As New System.Text.StringBuilder()
        Dim entreGuillemets As Boolean = False
        For Each c As Char In chaine
            If c = """"c Then
                entreGuillemets = Not entreGuillemets
            ElseIf c = ","c AndAlso Not entreGuillemets Then
                retour.Add(courant.ToString().Trim())
                courant.Clear()
            Else
                courant.Append(c)
            End If
        Next
        If courant.Length > 0 OrElse retour.Count > 0 Then retour.Add(courant.ToString().Trim())
        Return retour.ToArray()
    End Function

    ''' <summary>Accepts any server certificate (021 PopInterface.vb:34, when the user forces it).</summary>
    Public Function AcceptAllCertifications(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
        Return True
    End Function
End Module
