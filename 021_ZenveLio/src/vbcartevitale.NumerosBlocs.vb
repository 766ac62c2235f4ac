Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices

Namespace ZenveLio
Partial Module vbcartevitale

    ' Block numbers of the 1.40 card layout, under the names the reading loop of
    ' charger_carte_vitale_xml_lib (vbcartevitale.ChargementCarteXml) tests. The values are the group codes 022
    ' declares (structures_publiques_cartevitale.*_TYPE), where VITALE_NO_BLOC_ASSURE and
    ' VITALE_NO_BLOC_BENEFICIAIRE already take 101 and 104. 022 has no code for the attending
    ' doctor's group; 110 is the one left between 109 and 111.
    Public Const VITALE_NO_BLOC_AMONON_FAMILLE As Integer = structures_publiques_cartevitale.AMO_FAMILLE_TYPE
    Public Const VITALE_NO_BLOC_AT As Integer = structures_publiques_cartevitale.AT_TYPE
    Public Const VITALE_NO_BLOC_PERMANENTS_DROITS_AMO As Integer = structures_publiques_cartevitale.PER_AMO_TYPE
    Public Const VITALE_NO_BLOC_COMPLEMENTAIRE As Integer = structures_publiques_cartevitale.PER_CC_TYPE
    Public Const VITALE_NO_BLOC_MUTUELLE As Integer = structures_publiques_cartevitale.MUTUELLE_TYPE
    Public Const VITALE_NO_BLOC_PERMANENTS_DROITS_MUTUELLE As Integer = structures_publiques_cartevitale.PERIODE_MUTUELLE_TYPE
    Public Const VITALE_NO_BLOC_COMPLEMENT_BENEFICIAIRE As Integer = structures_publiques_cartevitale.DONNEES_COMP_TYPE
    Public Const VITALE_NO_BLOC_MEDECIN_TRAITANT As Integer = 110
    Public Const VITALE_NO_BLOC_REFERENT_PORTE_ENTREE_UNIQUE As Integer = structures_publiques_cartevitale.RUF_TYPE

End Module
End Namespace
