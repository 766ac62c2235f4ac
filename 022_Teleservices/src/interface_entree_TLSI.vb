' Entry points for declarationMedecinTraitant and historiqueDesRemboursements, plus two
' initialisers that store the host's interface objects in teleservices_librairie and
' teleservices_lib_dmp. The initialiser must run first, because both entry points call
' teleservices_librairie for the practitioner identifier and error pop-ups. Both entry points
' refuse to go on without a chosen beneficiary. The declaration also checks demonstration mode or
' the licence before handing off to DMTiService, and the history opens the modal HRForm.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility
Public Module interface_entree_TLSI
    Public Sub declarationMedecinTraitant(ByVal avecAPCV As Boolean)
        Dim identifiantPraticien As String = teleservices_librairie.getIdentifiantPraticienCourant(identtableprat)
        Dim reponse As Integer
        ' In demonstration mode, only identifiers starting with "99" or "00" may continue.
        ' Otherwise the licence check must return a value of zero or more.
        If G_modedemonstration Then
            If Left(identifiantPraticien, 2) <> "99" And Left(identifiantPraticien, 2) <> "00" Then
                Cursor.Current = Cursors.Default
                teleservices_librairie.afficherPopUp("Version de démonstration : vous ne pouvez pas accéder à la déclaration médecin traitant.", popupErreurType.erreur)
                Exit Sub
            End If
        Else
            reponse = Flic32c_VerifLicence(2, 6, 1, 0) ' verification de la licence du client
            If reponse < 0 Then
                teleservices_librairie.afficherPopUp("Version de démonstration : vous ne pouvez pas accéder à la déclaration médecin traitant.", popupErreurType.erreur)
                Exit Sub ' AU CAS OU
            End If
        End If

        ' A beneficiary must be selected (benec not 0) and the card flag must be set; the CPS
        ' surname and first name are passed on.
        If benec = 0 Or VITALE_PRESENTE = False Then
            teleservices_librairie.afficherPopUp("Choisissez d'abord un patient en lisant sa carte VITALE avant d'accéder à la déclaration médecin traitant", popupErreurType.erreur)
        Else
            DMTiService.AppelerDMT(bloc1cps.Fields(CPS_NOM), bloc1cps.Fields(CPS_PRENOM), Nothing, avecAPCV)
        End If
    End Sub


    Public Sub historiqueDesRemboursements(ByVal avecAPCV As Boolean)
        Dim identifiantPraticien As String = teleservices_librairie.getIdentifiantPraticienCourant(identtableprat)
        ' Without the card flag, history is allowed only when encoursagrement is 1 and avecAPCV is
        ' True.
        If benec = 0 Or (VITALE_PRESENTE = False And Not (encoursagrement = 1 And avecAPCV)) Then
            teleservices_librairie.afficherPopUp("Choisissez d'abord un patient en lisant sa carte VITALE avant de demander l'historique", popupErreurType.erreur)
        Else
            'pour les invalides admes demander l'historique avec l'APCV
            'si APCV participe ou pas. Mais auto si bénéficiaire de l'historique participe
            Dim laut As String
            Dim ddn16ans As String
            ' Beneficiary 1 skips the age test. Any other beneficiary is refused when the birth
            ' field sorts as a string before the yyyymmdd0000 value for today minus 16 years.
            If benec = 1 Then
                laut = ""
            Else
                ddn16ans = VB6.Format(DateAdd(DateInterval.Year, -16, Now), "yyyymmdd0000")
                If VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) < ddn16ans Then
                    teleservices_librairie.afficherPopUp("Bénéficiaire invalide pour accès à l'historique" & vbCrLf & "Accès réservé au propriétaire de la carte et aux moins de 16 ans", popupErreurType.erreur)
                    Exit Sub
                End If
            End If
            Dim istcinfoterm As String
            Dim X As Integer
            Dim version As String
            Dim fen As HRForm
            istcinfoterm = Space(255)
            ' X is the count of characters read. When it is 0 the key is absent or empty, so a new
            ' GUID is written to tcecini and reused by later calls.
            X = GetPrivateProfileString("general", "instanceTranscam", "", istcinfoterm, 255, tcecini)
            If X = 0 Then
                istcinfoterm = Guid.NewGuid.ToString
                WritePrivateProfileString("general", "instanceTranscam", istcinfoterm, tcecini)
            Else
                istcinfoterm = Left(istcinfoterm, X)
            End If

            ' Major and minor are each padded to two digits, so 3.7 gives 03.07.
            version = VB6.Format(Val(My.Application.Info.Version.Major), "00") & "." & VB6.Format(Val(My.Application.Info.Version.Minor), "00")
            If Not System.IO.Directory.Exists(My.Application.Info.DirectoryPath & "\TLSI\") Then
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\TLSI\")
            End If
            fen = New HRForm
            fen.avecAPCV = avecAPCV
            ' ShowDialog is modal, so disposal happens only after the user closes the form.
            fen.ShowDialog()
            fen.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Stores the host interface and always returns True.
    ''' </summary>
    Public Function initialiser_librairie(ByVal interfaceParente As Teleservices_interface) As Boolean
        teleservices_librairie = interfaceParente
        Return True
    End Function

    Public Function initialiser_acces_dmp(ByVal interfaceParente As Teleservice_interface_acces_dmp) As Boolean
        teleservices_lib_dmp = interfaceParente
        Return True
    End Function
End Module
