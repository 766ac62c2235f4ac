' Holds the practitioner-card state in module-wide variables, together with the field positions
' used to read it. The first block is kept in bloc1cps/bloc1cps2 and up to eleven situation blocks
' in situcps/situcps2. The CPS_* constants give positions 0 to 7 in the first block and 0 to 20 in
' a situation block. estCarteCentreDeSante reads those shared variables directly, so they must be
' filled before it is called. Option Compare Text makes every string = and <> in this file a
' case-insensitive, locale-based text comparison.
Option Compare Text

Public Module structures_publiques_cps
    Public carte_de_test As Boolean = False
    ''' <summary>
    ''' Declaring situcps(10) gives eleven slots, indexes 0 to 10; situcps2 is the same size.
    ''' </summary>
    Public situcps(10) As Structures_publiques_services.SSVBloc
    Public codepin As String
    Public codepinOK As Boolean
    Public situec As Short = 0
    Public situcps2(10) As Structures_publiques_services.SSVBloc
    Public situec2 As Short
    Public indbcps As Integer
    Public bloc1cps As Structures_publiques_services.SSVBloc
    Public bloc1cps2 As Structures_publiques_services.SSVBloc

    Public cpspresente As Short
    Public identtableprat As Integer

    Public moderemplacement As Short
    Public identremplacant As String
    Public cleidentremplacant As String
    Public identremplace As String
    Public speremplace As String
    Public NumeroAM As String
    Public cleidentremplace As String
    Public identNatRemplace As String
    Public modecentredesante As Boolean

    Public enlecturecps As Short
    Public enlecturecps2 As Short

    Public gestionCCAM As Boolean
    Public gestionNGAP As Boolean
    Public gestionExecutant As Boolean

    ''' <summary>
    ''' Values are all explicit: 0 to 3, then 10 to 12, then 4 to 6.
    ''' optionsPraticien.optionCoordination therefore defaults to NonDefini (0).
    ''' </summary>
    Public Enum etypeOptionCoordination
        NonDefini = 0
        Aucun = 1
        Optam = 2
        OptamCo = 3
        ' Coordination option of the practitioner's settings (021): N, O, C
        eNormale = 10
        eOsteopathe = 11
        eChiropracteur = 12
        ' Names Teltarex (001) uses
        GENERAL = 4
        Activee = 5
        Inactive = 6
    End Enum

    Public Class optionsPraticienStr
        Public gestionCCAM As Boolean
        Public gestionNGAP As Boolean
        Public utilisationSTS As Boolean
        Public stsassistanceauto As Boolean
        Public stsaffichageinformation As Boolean
        Public gestionexecutant As Boolean
        Public caisseexecutant As String
        Public detailoptionRechCCAM As Integer
        Public detailcadrerechccam As Integer
        Public defautcodeactivite As Integer
        Public defautcodephase As Integer
    End Class

    ''' <summary>
    ''' There are four values, 0 to 3, each with an eTarif* alias of the same number; a default
    ''' optionsPraticien has Metropole (0).
    ''' </summary>
    Public Enum eTarifsOutreMer
        Metropole
        Antilles
        Guyane_Reunion
        Mayotte
        eTarifMetropole = Metropole
        eTarifAntilles = Antilles
        eTarifGuyaneReunion = Guyane_Reunion
        eTarifMayotte = Mayotte
    End Enum

    Public Structure optionsPraticien
        Dim idPs As String
        Dim nomPs As String
        Dim prenomPs As String
        Dim codeCivilite As String
        Dim noIdentFact As String
        Dim cleIdentFact As String
        Dim codeConventionnel As String
        Dim specialite As String
        Dim zoneTarifaire As String
        Dim zoneIk As String
        Dim agrement1 As String
        Dim agrement2 As String
        Dim agrement3 As String
        Dim depassementCMU As Boolean
        Dim referent As Boolean
        Dim motDePasse As String
        Dim telephone As String
        Dim mail As String
        Dim optionCoordination As etypeOptionCoordination
        Dim dateGeneralisteNouveau As String
        Dim dateZoneSousMedicalisee As String
        Dim tarifsOutreMer As eTarifsOutreMer
        Dim caisseexecutant As String
        Dim desactive As Boolean
    End Structure

    ''' <summary>
    ''' estCPE is 5 even though it is declared after CPX (14), so numeric order differs from
    ''' declaration order.
    ''' </summary>
    Public Enum typeCps
        NonDefini = 0
        Prescripteur = 1
        Auxiliaire = 2
        Biologiste = 3
        Pharmacien = 4
        ' Card types of the care-sheet engine (021, from dettypps)
        Generaliste = 10
        ActeDepense = 11
        AutresActes = 12
        Honoraires = 13
        CPX = 14
        estCPE = 5
    End Enum

    Public cps_values As Vitale_declaration.cps = Nothing

    ''' <summary>
    ''' These form two index spaces. 0 to 7 are positions in the first block, as CPS_NOM is read
    ''' from bloc1cps. The run that restarts at 0 and goes up to 20 gives positions in a situation
    ''' block read from situcps.
    ''' </summary>
    Public Const CPS_TYPE_CARTE As Int16 = 0
    Public Const CPS_TYPE_IDENT As Int16 = 1
    Public Const CPS_NUMERO_IDENT As Int16 = 2
    Public Const CPS_CLE_IDENT As Int16 = 3
    Public Const CPS_CIVILITE As Int16 = 4
    Public Const CPS_NOM As Int16 = 5
    Public Const CPS_PRENOM As Int16 = 6
    Public Const CPS_CATEGORIE As Int16 = 7
    Public Const CPS_NUMERO_SITUATION As Int16 = 0
    Public Const CPS_MODE_EXERCICE As Int16 = 1
    Public Const CPS_STATUT_EXERCICE As Int16 = 2
    Public Const CPS_SECTEUR_ACTIVITE As Int16 = 3
    Public Const CPS_TYPE_IDENT_STRUCTURE As Int16 = 4
    Public Const CPS_IDENT_STRUCTURE As Int16 = 5
    Public Const CPS_CLE_IDENT_STRUCTURE As Int16 = 6
    Public Const CPS_RAISON_SOCIALE_STRUCTURE As Int16 = 7
    Public Const CPS_IDENT_FACTURATION As Int16 = 8
    Public Const CPS_CLE_IDENT_FACTURATION As Int16 = 9
    Public Const CPS_IDENT_REMPLACE As Int16 = 10
    Public Const CPS_CLE_IDENT_REMPLACE As Int16 = 11
    Public Const CPS_CODE_CONVENTION As Int16 = 12
    Public Const CPS_CODE_SPECIALITE As Int16 = 13
    Public Const CPS_ZONE_TARIFAIRE As Int16 = 14
    Public Const CPS_ZONE_IK As Int16 = 15
    Public Const CPS_AGREMENT1 As Int16 = 16
    Public Const CPS_AGREMENT2 As Int16 = 17
    Public Const CPS_AGREMENT3 As Int16 = 18
    Public Const CPS_HABILITATION_FSE As Int16 = 19
    Public Const CPS_HABILITATION_LOT As Int16 = 20


    ''' <summary>
    ''' Returns True only when every nested test passes; any failed test falls through to False. The
    ''' tests are: specialty "99", tariff zone "99", convention "9", IK zone "09", third character
    ''' of the billing identifier "0" with a blank replaced identifier, and a non-empty name in
    ''' bloc1cps. situation must be 0 to 10, or the situcps access raises IndexOutOfRangeException.
    ''' </summary>
    Public Function estCarteCentreDeSante(ByVal situation As Short) As Boolean

        If (situcps(situation).Fields(CPS_CODE_SPECIALITE) = "99") Then
            If (situcps(situation).Fields(CPS_ZONE_TARIFAIRE) = "99") Then
                'normalement 06 , si 09 alors version plus ancienne et c'est un "01", voir "09" quand la dernière version sera dispo
                If (situcps(situation).Fields(CPS_CODE_CONVENTION) = "9") Then


                    'tpl262 >31
                    If (situcps(situation).Fields(CPS_ZONE_IK) = "09") Then

                        'situcps(situation).Fields(8) = le 3°caract doit etre a "0"
                        'si c'est a 1 alors c'est un struc
                        'si c'est a 0 alors c'est un prat
                        'situcps(situation).Fields(10) = le 4° caracte est le type d'identification
                        '0-FINESS et 1-ADELI
                        If (Mid(situcps(situation).Fields(CPS_IDENT_FACTURATION), 3, 1) = "0" And Trim(situcps(situation).Fields(CPS_IDENT_REMPLACE)) = "") Then
                            ' The name is read from bloc1cps, not from situcps(situation), so this
                            ' last test does not depend on the situation argument.
                            If (bloc1cps.Fields(CPS_NOM) <> "") Then
                                Return True
                            End If
                        End If

                    End If

                End If
            End If
        End If
        Return False
    End Function


    ''' <summary>
    ''' A bare DAO.Recordset reference that nothing in this module opens or closes.
    ''' </summary>
    Public rsPraticien As DAO.Recordset

End Module
