Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Windows.Forms


Namespace ZenveLio
''' <summary>
''' Shared results of getCanal: the channel numbers and identifiers found for the practitioner card
''' and the health card. A failed or partial lookup leaves earlier values in place.
''' </summary>
Module InfosLecteurGalss
    Public identifiantActuelVitale As String
    Public identifiantActuelCPS As String
    Public canal_cps_id As Integer
    Public canal_vitale_id As Integer


    ' getCanal
    ' fonction  appelé lors du main pour avoir le canal et l'identifiant du lecteur
    '
    ' PARAMETRE - fisiSvIni              - [in]  - Chaine de caractères: chemin d'accès du fichier fisisv.ini
    ' PARAMETRE - showError              - [in]  - Booleen: affichage message erreur
    ' PARAMETRE - resCPS                 - [in]  - Chaine de caractères: de l'interface de la CPS
    ' PARAMETRE - resVitale             - [in]  - Chaine de caractères: de l'interface de la Vitae
    ' PARAMETRE - canal_cps_id          - [out] - Valeur numérique: canal de la CPS
    ' PARAMETRE - canal_vitale_id       - [out] - Valeur numérique: canal de la Vitale
    ' PARAMETRE - identifiantActuelCPS  - [out] - Chaine de caractères: identifiant ANTEURO de la CPS
    ' PARAMETRE - identifiantActuelVitale  - [out] - Chaine de caractères: identifiant ANTEURO de la Vitale
    '
    ' return      - True si OK / False en erreur
    ' besoin : un fichier GALSS.INI installé dans le repertoire du lecteur
    Function getCanal(ByVal fisiSvIni As String, ByVal showError As Boolean, _
                             ByVal resCPS As String, _
                             ByVal resVitale As String) As Boolean

        Dim taille As Integer

        Dim retour As String
        Dim nbGalls As Integer
        ' Every read passes 255 as the size, one less than this 256-character buffer. The returned
        ' count trims the result with Left, because the buffer keeps stale characters from earlier
        ' reads.
        retour = New String(" "c, 256)
        Dim isPCSC As Boolean = False

        ' A missing NbCanaux key falls back to 0 and so fails the same way as an explicit 0.
        nbGalls = GetPrivateProfileint("CONFIG", "NbCanaux", 0, "galss.ini")
            If nbGalls = 0 Then
                If showError Then
                    MessageBox.Show("erreur dans le fichier Galls.ini")
                End If
                Return False
            End If
        Dim canalCPSTrouve As Boolean = False
        Dim canalVTLTrouve As Boolean = False
        For canal As Integer = 1 To nbGalls
            Dim strCanal As String = "CANAL" + canal.ToString()
            Dim isCanalPCSC As Boolean = False

            ' The channel's Protocole number picks its protocol section. For example, Protocole=2
            ' reads PROTOCOLE2.
            Dim idProto As Integer = GetPrivateProfileint(strCanal, "Protocole", 0, "galss.ini")
            Dim sectionProto As String = "PROTOCOLE" + idProto.ToString

            taille = GetPrivateProfileString(sectionProto, "NomLib", "", retour, 255, "galss.ini")
            Dim nomLib As String = Left(retour, taille)
            ' Option Compare Text makes this prefix test and the card-name comparisons below
            ' case-insensitive.
            If Left(nomLib, 4) = "PCSC" Then
                isCanalPCSC = True         ' indique si le canal courant est sur pcsc
                isPCSC = True              ' une case pcsc existe donc cela indique l'utilisation du mode pcsc
            End If

            ' trouve CPS ou Vitale
            If isCanalPCSC Then
                taille = GetPrivateProfileString(strCanal, "Caracteristiques", "", retour, 255, "galss.ini")
                Dim carCanal As String = Left(retour, taille)
                If carCanal = resCPS Then
                    canalCPSTrouve = True
                    canal_cps_id = canal
                    identifiantActuelCPS = carCanal  ' trouve la carte cps
                ElseIf carCanal = resVitale Then
                    canalVTLTrouve = True
                    canal_vitale_id = canal
                    identifiantActuelVitale = carCanal ' trouve la carte vitale
                End If
            End If

            ' Even PC/SC channels must declare at least one PAD. A missing or zero NbPAD aborts
            ' the whole lookup.
            Dim nbPADs As Integer = GetPrivateProfileint(strCanal, "NbPAD", 0, "galss.ini")
            If nbPADs = 0 Then
                If showError Then
                    MessageBox.Show("erreur dans le fichier Galls.ini")
                End If
                Return False
            End If

            For Pad As Integer = 1 To nbPADs
                Dim sectionGalss As String
                ' Builds names such as CANAL1.PAD2, and CANAL1.PAD2.LAD1 for the LAD sections.
                sectionGalss = strCanal & ".PAD" & Pad
                Dim nbLADs As Integer = GetPrivateProfileint(sectionGalss, "NbLAD", 0, "galss.ini")
                If nbLADs = 0 Then
                    If showError Then
                        MessageBox.Show("erreur dans le fichier Galls.ini")
                    End If
                    Return False
                End If

                ' Si la structure étudiée est en pcsc on est pas obligé de lire les LAD
                ' donc on ne le fait pas (cf conf out)
                If Not (isCanalPCSC) Then
                    For Lad As Integer = 1 To nbLADs
                        taille = GetPrivateProfileString(sectionGalss & ".LAD" & Lad, "NomLAD", "", retour, 255, "galss.ini")
                        Dim nomLAD As String = Left(retour, taille)
                        If nomLAD = resCPS Then
                            canalCPSTrouve = True
                            canal_cps_id = canal
                            ' The identifier comes from the channel's index key, not from the LAD
                            ' section.
                            taille = GetPrivateProfileString(strCanal, "index", "", retour, 255, "galss.ini")
                            Dim id As String = Left(retour, taille)
                            identifiantActuelCPS = id
                        ElseIf nomLAD = resVitale Then
                            canalVTLTrouve = True
                            canal_vitale_id = canal
                            taille = GetPrivateProfileString(strCanal, "index", "", retour, 255, "galss.ini")
                            Dim id As String = Left(retour, taille)
                            identifiantActuelVitale = id
                        End If
                    Next
                End If

            Next
            ' The found flags carry over across channels. On a non-PC/SC channel, both cards must
            ' already be found when this channel ends, once either one has been found.
            If (canalVTLTrouve And (Not canalCPSTrouve)) Or (canalCPSTrouve And (Not canalVTLTrouve)) Then
                If Not (isCanalPCSC) Then ' on ne lit pas les LAD si on est en pcsc
                    If showError Then
                        MessageBox.Show("cAs non géré dans le fichier Galls.ini")
                    End If
                    Return False
                End If
            End If
        Next canal
        ' Returns True even when neither card was found.
        Return True
    End Function

End Module
End Namespace
