' Selects the drug-reference interface. initDorroRo waits for ini-configured delays and asks
' DorroRo for the Expert product. On success it installs a VidalOrdonnanceLibrary as
' interface_vidal and sets VidalLibrary; on error it logs and may show a dismissible warning.
' testVidal instead installs VidalOrdonnanceIntegre and stores the same instance in
' interface_vidal_old.
Option Compare Text

Imports System.Threading
Imports DorroRo

Module vidal
Public VidalLibrary As Boolean = False
Public interface_vidal As Vidal_interface
Public interface_vidal_old As Vidal_interface
Public threadVidal As Thread
Public vapi As ProductLine = Nothing

''' <summary>
''' Waits vecart seconds while pumping Windows messages with DoEvents so the UI keeps responding;
''' True converts to Short as -1.
''' </summary>
Function minute2(ByRef vecart As Short) As Short
    Dim time As Date
    time = DateAdd(DateInterval.Second, vecart, Now)
    While Now < time
        System.Windows.Forms.Application.DoEvents()
    End While
    Return True
End Function

Public Sub initDorroRo()
    Dim tps As Integer
    Dim nbMS As Short
    Dim erreurVidal As DorroRoError

    ' A positive StaticMessage value adds one second before the temps_init wait.
    If LectureFichierIni("vidal", "StaticMessage", 1, Nothing) > 0 Then
        minute2(1)
    End If
    tps = CInt(LectureFichierIni("vidal", "temps_init", 1, Nothing))
    ' Values above 32767 overflow CShort and raise an exception.
    nbMS = CShort(tps)
    minute2(nbMS)
    tps = nbMS
    erreurVidal = CType(0, DorroRoError)
    ''### 09/09/2014 Nouveaute vidal.API
    vapi = ProductLine.GetProduct(DorroRo.ProductLineID.Expert, erreurVidal)
    If erreurVidal <> 0 Then
        VidalLibrary = False
        Call AjouteJournal("Erreur d'initialisation du VIDAL", True)
        If erreurVidal = DorroRoError.SUBSCRIPTION_EXPIRED Then
            ' Each warning shows only while its ini flag is "0"; ticking the checkbox writes "1"
            ' to suppress it afterwards.
            If LectureFichierIni("general", "AfficherVidalAbonnementExpire", "0", Nothing) = "0" Then
                If MsgBoxCheckboxFrm.MsgBoxCheckbox("", "Attention votre Abonnement au Vidal est Expiré", "Ne plus afficher ce message") Then
                    EcritureFichierIni("1", "general", "AfficherVidalAbonnementExpire", Nothing)
                End If
            End If
        End If
        If erreurVidal = DorroRoError.DATA_OBSOLETE Then
            If LectureFichierIni("general", "AfficherVidalObsolete", "0", Nothing) = "0" Then
                If MsgBoxCheckboxFrm.MsgBoxCheckbox("", "Attention les Données du Vidal sont Obsolètes" & vbCrLf &
                                  "Vous devez mettre à jour votre Vidal Expert pour Satisfaire aux Exigences de la HAS", "Ne plus afficher ce message") Then
                    EcritureFichierIni("1", "general", "AfficherVidalObsolete", Nothing)
                End If
            End If
        End If
    Else
        ' Units are loaded before VidalLibrary becomes True and the interface is published.
        Dim vidalLib As New VidalOrdonnanceLibrary
        vidalLib.chargerDictionnaireUnites()
        VidalLibrary = True
        interface_vidal = vidalLib
    End If
End Sub

Public Sub testVidal()


    VidalLibrary = False

    interface_vidal = New VidalOrdonnanceIntegre

    interface_vidal_old = interface_vidal

End Sub

End Module
