Option Compare Text

Namespace ZenveLio

''' <summary>
''' Settings read at start (contract numbers of the CMU, ACS and AME schemes from tcsoin.ini), the
''' controls of the act being checked (prescont, loaded from prestations and prestaqual) and the
''' PIN typed for signing the sheets.
''' </summary>
Public Module Declarat

    Public NO_CONTRAT_CMU As String = "99999997"
    Public NO_CONTRAT_CMU_BIS As String = "88888888"
    Public NO_CONTRAT_CMU_TER As String = "55555551"
    Public NO_CONTRAT_AME As String = "75500017"
    Public NO_CONTRAT_ACS_A As String = "11111119"
    Public NO_CONTRAT_ACS_B As String = "22222228"
    Public NO_CONTRAT_ACS_C As String = "33333337"

    ''' <summary>
    ''' Practitioner options read from the base: referring doctor, excess fees allowed for CMU.
    ''' </summary>
    Public medecinreferent As Boolean
    Public medecinavecdepassementpourCMU As Boolean

    ''' <summary>
    ''' PIN of the CPS typed for signing (Chr(0) when the typing was cancelled).
    ''' </summary>
    Public codepinFSE As String = ""

    ''' <summary>
    ''' Controls of one act (table prestations, then prestaqual for the beneficiary qualities).
    ''' </summary>
    Public Structure controleprestation
        Public presta_Renamed As String
        Public typenomenclature As String
        Public groupefonctgeneral As String
        Public groupefonctdetail As String
        Public codageaffine As Boolean
        Public prescription As Boolean
        Public coefficient As Boolean
        Public inddepl As Boolean
        Public actegratuit As Boolean
        Public entente As Boolean
        Public exigence As Boolean
        Public nonremb As Boolean
        Public deplanp As Boolean
        Public majnuit As Boolean
        Public coefmin As Double
        Public coefmax As Double
        Public agemaxm As Double
        Public agemaxa As Double
        Public ageminm As Double
        Public agemina As Double
        Public assure As Boolean
        Public collateral As Boolean
        Public conjoint As Boolean
        Public conjointdivorce As Boolean
        Public concubin As Boolean
        Public conjointsepare As Boolean
        Public enfant As Boolean
        Public conjointveuf As Boolean
        Public autreayantdroit As Boolean
        Public actnatassmg As Boolean
        Public actnatasm As Boolean
        Public actnatasat As Boolean
        Public actnatass As Boolean
        Public SDSMG As Object
        Public da As Boolean
        Public dm As Boolean
        Public daed As Boolean
        Public dmde As Boolean
        Public t2bis_nc_bs_cmu_acs As Integer
        Public t2bis_nc_bs_autres As Integer
        Public t2bis_s1_contrat_aucun As Integer
        Public t2bis_s1_contrat_optam As Integer
        Public t2bis_s2_contrat_optam As Integer
        Public t2bis_s2_contrat_aucun_bs_autres As Integer
        Public t2bis_s2_contrat_aucun_bs_cmu_acs As Integer
    End Structure

    Public prescont As controleprestation

End Module

End Namespace
