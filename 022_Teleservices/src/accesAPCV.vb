' Starts APCV authentication and signs invoices against the resulting context. appelAUTH_APCV
' checks an ini activation flag, keeps the token, prepares the teleservice structure and instance
' number, then calls AuthentifierAPCV. appel_signatureAPCV builds a FactureAPCV, signs it while
' lastContextAPCV is still valid, and otherwise asks the user whether to re-authenticate. If the
' user agrees, it reuses the token saved by appelAUTH_APCV and signs once more.
Imports Teleservices.ApcvService
Imports Teleservices.ServiceSignAPCV
Public Module accesAPCV

    ''' <summary>
    ''' Holds the last token given to appelAUTH_APCV, so appel_signatureAPCV can re-authenticate
    ''' without the caller passing it again.
    ''' </summary>
    Public _tokenVitale As String = ""

    Public Sub appelAUTH_APCV(tokenVitale As String, Optional parentForm As System.Windows.Forms.Form = Nothing, Optional retour_apcv As Structures_publiques_services.BasicCallbackMethode = Nothing, Optional ByVal sansRetour As Boolean = False, Optional ByVal reconnect As Boolean = False)

        ' A missing "appel_APCV" key in section "general" reads as 0, which blocks authentication
        ' below.
        Dim n As Integer = GetPrivateProfileint("general", "appel_APCV", 0, tcecini)
        Dim cheminStockage As String = My.Application.Info.DirectoryPath & "\TLSI"
        Dim teleservice As appelTeleserviceStructure

        ' The folder is created before the activation check, so it exists even when APCV is off.
        If Not IO.Directory.Exists(cheminStockage) Then
            IO.Directory.CreateDirectory(cheminStockage)
        End If

        If n = 0 Then
            teleservices_librairie.afficherPopUp("APCV non Activé, veuillez activer l'APCV avec le support technique avant de l'utiliser", popupErreurType.erreur)
            Exit Sub
        End If

        ' Saved before authenticating, so a later relaunch reuses it even if AuthentifierAPCV
        ' fails.
        _tokenVitale = tokenVitale

        teleservice = New appelTeleserviceStructure
        teleservice = initialiserStructureTeleservice(benec, False)
        initialiserServiceDeStructure(teleservice)

        numerodinstancelps = getInstanceTransCAM(tcecini)

        AuthentifierAPCV(tokenVitale, sansRetour, reconnect)

    End Sub


    Public Enum CodeStatutSignerVitaleTypeComprehensible
        OK = 0
        ContexteNonValide = 1
        NIR_OD_Incoherent = 2
        MarquageIncoherent = 3
        NombreMaximalDeFactureAtteint = 4
    End Enum


    Public Function appel_signatureAPCV(dateFac As DateTime, montantFac As Decimal, montantPaye As Decimal, numeroFac As Integer, numeroAMC As String, donneeFSE() As Byte, donneeDRE() As Byte, prest As List(Of Tuple(Of String, Double, DateTime))) As SignatureFactureType

        Dim teleservice As New appelTeleserviceStructure
        teleservice = initialiserStructureTeleservice(benec, False)
        initialiserServiceDeStructure(teleservice)
        numerodinstancelps = getInstanceTransCAM(tcecini)

        Dim facture As New FactureAPCV
        facture.dateFacture = dateFac
        facture.montantFacture = montantFac
        facture.montantPaye = montantPaye
        ' Str puts a leading space before non-negative numbers and Trim removes it; PadLeft then
        ' zero-fills to 9 characters, e.g. 123 gives "000000123". Longer numbers are kept whole.
        facture.numeroFacture = Trim(Str(numeroFac)).PadLeft(9, "0"c)
        facture.numeroAMC = numeroAMC
        facture.donneeDRE = donneeDRE
        facture.donneeFSE = donneeFSE
        facture.prest = prest

        Dim relancer As Boolean = False
        Dim ret As SignerVitaleRepType = Nothing

        'verification de la validité du contexte
        If lastContextAPCV IsNot Nothing AndAlso (DateAndTime.DateDiff(DateInterval.Second, DateTime.UtcNow, lastContextAPCV.DateFinValidite) > 0) Then

            ret = SignerAPCV(facture)

            If ret Is Nothing Then
                If MsgBox("Erreur Inconnue, voulez vous recommencer l'authentification ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    relancer = True
                End If
            Else
                ' Only statuses Item4 and Item1 offer a retry; any other status returns its
                ' signature as is.
                If ret.CodeStatut = CodeStatutSignerVitaleType.Item4 Then
                    If MsgBox("Nombre de signatures maximales autorisées atteint, voulez vous recommencer l'authentification ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        relancer = True
                    End If
                End If
                If ret.CodeStatut = CodeStatutSignerVitaleType.Item1 Then
                    If MsgBox("Contexte Non valide, voulez vous recommencer l'authentification ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        relancer = True
                    End If
                End If
            End If
        Else
            If MsgBox("Données de l'ApCV périmées, voulez vous recommencer l'authentification ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                relancer = True
            End If
        End If

        ' Retrying refreshes the context only if the form reports success, and then signs once
        ' more with no further prompt.
        If relancer Then
            Dim relance As New FrmAuthentificationAppliCarteVitale
            relance.ShowDialog()
            If relance.succes = True Then
                Call appelAUTH_APCV(_tokenVitale, Nothing, Nothing, True, False) 'Actualisation du contexte pour éviter les déconnexions forcées, on vire le retour pour cette occasions
                ret = SignerAPCV(facture)
            Else
                Return Nothing
            End If
        End If

        ' A declined prompt after a null result ends here with Nothing.
        If ret Is Nothing Then Return Nothing

        Return ret.SignatureFacture

    End Function

End Module
