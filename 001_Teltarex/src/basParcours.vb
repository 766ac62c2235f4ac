' Holds the care-pathway state of the current invoice in the shared iEtatParcours, together with
' the flags that exclude a patient or an invoice. comp_parcours packs the new-install or
' under-served-area situation into a stored field. decomp_parcours reads that field back and sets
' iEtatParcours, so it must run before maj_labParcours builds the on-screen label or
' parcours_saisie decides whether the user must still enter the pathway. Option Compare Text makes
' the module's string comparisons case-insensitive.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports ZenveLio
Module basParcours
    'Modulation des FSE
    Public iEtatParcours As Short

    'Constantes de Situation / Parcours de soins
    Public Const iEtatNouvelleInstall As Short = -1
    ''' <summary>
    ''' The two negative states are stored as their absolute digit by comp_parcours and turned
    ''' negative again by decomp_parcours.
    ''' </summary>
    Public Const iEtatZoneSousMedicalise As Short = -2
    Public Const iEtatNouveauMedTraitant As Short = 1
    Public Const iEtatMedTraitant As Short = 2
    Public Const iEtatOrienteMedTraitant As Short = 3
    Public Const iEtatOrienteAutreMed As Short = 4
    Public Const iEtatAccessDirect As Short = 5
    Public Const iEtatHorsAccessDirect As Short = 6
    Public Const iEtatRemplacant As Short = 7
    Public Const iEtatHorsResidence As Short = 8
    Public Const iEtatHorsParcours As Short = 9
    Public Const iEtatUrgence As Short = 10

    Public FlgPatientDANSParcours As Boolean 'vrai si le patient semble correctement inscrit sur la billette
    Public FlgPatientHORSParcours As Boolean 'vrai si le patient semble sur un autre billette
    Public FlgMedecinNCParcours As Boolean 'vrai quand le nom du médecin ne correspond à aucun des médecins autorisés par la carte
    Public FlgPatientExcluParcours As Boolean 'patient exclu par entity_acs_exclusion
    Public FlgActeExcluParcours As Boolean 'vrai pour un acte non soumis au parcours de soins
    Public FlgExcluParcours As Boolean 'patient ou facture exclus au parcours
    Public iDeclareTraitant As Short '1 par defaut si vrai, médecin traitant
    Public FlgRuptureFacture As Boolean
    ''' <summary>
    ''' Builds "digit;start date" only for the two installation situations and returns an empty
    ''' string otherwise. With a new install and a start date D, Abs(-1) gives "1;D". On a runtime
    ''' error it shows a message and returns Nothing.
    ''' </summary>
    Public Function comp_parcours(ByRef FlgNouvelleInstall As Boolean, ByRef FlgZoneSousMedicalise As Boolean, ByRef sDateDeb As String) As String
        On Error GoTo erreur_comp_parcours
        Dim sData As String
        Dim sArg As String

        sData = ""

        ' When both flags are set, the new install wins, giving 1 rather than 2.
        If FlgNouvelleInstall = True Or FlgZoneSousMedicalise = True Then
            If FlgNouvelleInstall = True Then
                sArg = Math.Abs(iEtatNouvelleInstall)
            Else
                sArg = Math.Abs(iEtatZoneSousMedicalise)
            End If

            sData = sArg & ";"
            sData = sData & sDateDeb
        End If

        comp_parcours = sData
        Exit Function

erreur_comp_parcours:
        MsgBox(Err.Number & " : " & Err.Description, vbExclamation, "comp_parcours")
    End Function

    ''' <summary>
    ''' Sets iEtatParcours from the first character and returns the rest after the separator. "2;D"
    ''' gives state -2 and returns "D". An empty field or a non-digit first character leaves the
    ''' state at 0 and returns Nothing.
    ''' </summary>
    Public Function decomp_parcours(ByVal sFieldParcours As String) As String
        On Error GoTo erreur_decomp_parcours

        iEtatParcours = 0
        If sFieldParcours = "" Then Exit Function
        If Not IsNumeric(Left(sFieldParcours, 1)) Then Exit Function
        ' Only one digit is read, so "5;..." gives -5, which matches no constant and falls to the
        ' default label.
        iEtatParcours = -Val(Left(sFieldParcours, 1))
        ' Starts at character 3 to skip the digit and its one-character separator.
        decomp_parcours = Mid(sFieldParcours, 3)

        Exit Function

erreur_decomp_parcours:
        MsgBox(Err.Number & " : " & Err.Description, vbExclamation, "comp_parcours")
    End Function

    ''' <summary>
    ''' Maps iEtatParcours to a French sentence. Any state without its own case, 0 included, gets
    ''' the "not identified" text.
    ''' </summary>
    Public Function maj_labParcours() As String
        On Error GoTo erreur_maj_labParcours
        Dim sTexte As String

        sTexte = ""

        Select Case iEtatParcours
            Case iEtatNouveauMedTraitant
                sTexte = "Vous êtes le nouveau médecin traitant du patient"
            Case iEtatMedTraitant
                sTexte = "Vous êtes le médecin traitant régulier du patient"
            Case iEtatOrienteMedTraitant
                sTexte = "Le Patient a été orienté par son médecin traitant"
            Case iEtatOrienteAutreMed
                sTexte = "Le Patient a été orienté par un autre médecin que son médecin traitant"
            Case iEtatAccessDirect
                sTexte = "Le Patient est en accès direct"
            Case iEtatHorsAccessDirect
                sTexte = "Le Patient est Hors accès direct"
            Case iEtatRemplacant
                sTexte = "Vous êtes le médecin traitant de substitution (remplaçant) du patient"
            Case iEtatHorsResidence
                sTexte = "Le Patient n'est pas dans sa résidence habituelle"
            Case iEtatHorsParcours
                sTexte = "Le Patient est en dehors du parcours de soins"
            Case iEtatUrgence
                sTexte = "Cas d'urgence, la facture n'est pas concernée par le parcours de soins"
            Case iEtatNouvelleInstall
                sTexte = "Vous vous êtes récemment installé, vous n'êtes pas concerné par le parcours de soins"
            Case iEtatZoneSousMedicalise
                sTexte = "Vous vous êtes installé en zone sous médicalisée, vous n'êtes pas concerné par le parcours de soins"
            Case Else
                sTexte = "Vous n'avez pas identifié le parcours de soins du patient"
        End Select
        ' An excluded patient or invoice overrides whatever state was found.
        If FlgExcluParcours Then
            sTexte = "Vous n'êtes pas concerné par le parcours de soins"
        End If
        maj_labParcours = sTexte
        Exit Function

erreur_maj_labParcours:
        MsgBox(Err.Number & " : " & Err.Description, vbExclamation, "maj_labParcours")
    End Function

    ''' <summary>
    ''' True when the pathway still has to be entered. It never returns True unless flg_deb is set,
    ''' the prescriber version is active, the patient is not excluded and the FSE patient mode is
    ''' positive.
    ''' </summary>
    Public Function parcours_saisie(ByRef flg_deb As Boolean) As Boolean
        parcours_saisie = False

        If flg_deb And
           BasCommun.FlgVersionPrescripteur And
           Not FlgPatientExcluParcours And
           ssv_ecrans.mode_fse_patient > 0 Then

            ' Needs entry when no state is known (0) or when the state is oriented by another
            ' doctor, outside direct access, outside the pathway or an emergency.
            parcours_saisie = iEtatParcours = 0 Or iEtatParcours = iEtatOrienteAutreMed Or iEtatParcours = iEtatHorsAccessDirect Or iEtatParcours = iEtatHorsParcours Or iEtatParcours = iEtatUrgence

            ' A replacement doctor must enter the pathway unless the replacement state is already
            ' chosen.
            If BasCommun.FlgMedecinRemplacant(BasCommun.Medecin.NumMedecin) And Not iEtatParcours = iEtatRemplacant Then
                parcours_saisie = True
            End If
            ' An installation exemption still requires entry when the patient has no treating
            ' doctor.
            If (iEtatParcours = iEtatNouvelleInstall Or iEtatParcours = iEtatZoneSousMedicalise) And Not interface_entree_vitale.possedeUnMedecinTraitant Then
                parcours_saisie = True
            End If
        End If
    End Function
End Module
