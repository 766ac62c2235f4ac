' Stand-in for BrasaVel, the ActiveX control of the Ascom bank-card payment terminal (its wrappers
' are 002_AxJalriTia and 008_JalriTia): it drives the terminal on a reader link, with a ticket
' printer and a modem that sends the payments. Written from its one caller, 010_TCAscCB's
' FISI_CB.vb (late-bound), with only the members it calls.
' - The configuration (link, printer, modem) is kept per application name in BrasaVel.ini in the
'   Windows folder (the control kept it in the registry); the setup dialogs ask for each name.
' - A session opens on a configured link.
' - Like every payment stand-in it answers unpaid: a transaction is always refused by the bank
'   (ACBS_ERR_TRANSACTION) unless a test's own call sets AccepterPaiements. The terminal offers
'   no function here (Function answers ACBS_ERR_NOACTION).
Imports System.Runtime.InteropServices
Imports System.Text

Namespace BrasaVelOcx

    Public Class BrasaVel
        Private Const ERR_OK As Integer = 0
        Private Const ERR_CANCEL As Integer = -1
        Private Const ERR_PARAM2 As Integer = -3
        Private Const ERR_PARAM3 As Integer = -4
        Private Const ERR_LIAISON As Integer = -14
        Private Const ERR_SESSIONSTART As Integer = -23
        Private Const ERR_SESSIONSTOP As Integer = -24
        Private Const ERR_NOACTION As Integer = -26
        Private Const ERR_TRANSACTION As Integer = -27
        Private Const MAX_MONTANT As Double = 1000000.0#
        Private Const FICHIER As String = "BrasaVel.ini"

        <DllImport("kernel32", CharSet:=CharSet.Ansi)>
        Private Shared Function GetPrivateProfileStringA(section As String, cle As String, defaut As String, valeur As StringBuilder, taille As Integer, fichier As String) As Integer
        End Function
        <DllImport("kernel32", CharSet:=CharSet.Ansi)>
        Private Shared Function WritePrivateProfileStringA(section As String, cle As String, valeur As String, fichier As String) As Integer
        End Function

        Private m_parent As Integer
        Private m_liaison As String = ""
        Private m_imprimante As String = ""
        Private m_modem As String = ""
        Private m_session As Boolean
        Private m_erreur As Integer

        ''' <summary>Only a test sets this: the bank then accepts the transactions.</summary>
        Public Property AccepterPaiements As Boolean

        Public Function SetParentWnd(hParentWnd As Integer) As Boolean
            m_parent = hParentWnd
            Return Resultat(ERR_OK)
        End Function

        Public Function LoadConfig(appName As String) As Boolean
            m_liaison = Lire(appName, "Liaison")
            m_imprimante = Lire(appName, "Imprimante")
            m_modem = Lire(appName, "Modem")
            Return Resultat(ERR_OK)
        End Function

        Public Function SaveConfig(appName As String) As Boolean
            WritePrivateProfileStringA(appName, "Liaison", m_liaison, FICHIER)
            WritePrivateProfileStringA(appName, "Imprimante", m_imprimante, FICHIER)
            WritePrivateProfileStringA(appName, "Modem", m_modem, FICHIER)
            Return Resultat(ERR_OK)
        End Function

        Public Function IsSetupLiaison() As Boolean
            Return m_liaison <> ""
        End Function

        Public Function IsSetupPrinter() As Boolean
            Return m_imprimante <> ""
        End Function

        Public Function IsSetupModem() As Boolean
            Return m_modem <> ""
        End Function

        Public Function SetupLiaisonDlg(hParentWnd As Integer) As Boolean
            Return Choisir("Ressource lecteur de la liaison avec le terminal :", "Liaison", If(m_liaison = "", "Log_SV", m_liaison), m_liaison)
        End Function

        Public Function SetupPrinterDlg(hParentWnd As Integer) As Boolean
            Return Choisir("Imprimante des tickets :", "Imprimante", If(m_imprimante = "", New Drawing.Printing.PrinterSettings().PrinterName, m_imprimante), m_imprimante)
        End Function

        Public Function SetupModemDlg(hParentWnd As Integer) As Boolean
            Return Choisir("Modem de transmission des paiements :", "Modem", m_modem, m_modem)
        End Function

        Public Function StartSession() As Boolean
            If m_liaison = "" Then Return Resultat(ERR_LIAISON)
            m_session = True
            Return Resultat(ERR_OK)
        End Function

        Public Function IsStartSession() As Boolean
            Return m_session
        End Function

        Public Function StopSession() As Boolean
            If Not m_session Then Return Resultat(ERR_SESSIONSTOP)
            m_session = False
            Return Resultat(ERR_OK)
        End Function

        Public Function GetLastError() As Integer
            Return m_erreur
        End Function

        Public Function GetErrorMessage(lErrCode As Integer) As String
            Select Case lErrCode
                Case ERR_OK : Return "Opération effectuée."
                Case ERR_CANCEL : Return "Opération annulée."
                Case ERR_PARAM2 : Return "Montant invalide."
                Case ERR_PARAM3 : Return "Devise invalide."
                Case ERR_LIAISON : Return "La liaison avec le lecteur de cartes n'est pas configurée."
                Case ERR_SESSIONSTART : Return "La session avec le terminal n'est pas ouverte."
                Case ERR_SESSIONSTOP : Return "La session avec le terminal n'a pas pu être fermée."
                Case ERR_NOACTION : Return "Aucune fonction n'est disponible sur le terminal."
                Case ERR_TRANSACTION : Return "Paiement refusé : la transaction n'a pas été acceptée."
                Case Else : Return "Erreur " & lErrCode & " du terminal de paiement."
            End Select
        End Function

        Public Function Transaction(hParentWnd As Integer, dMontant As Double, lDevise As Integer) As Boolean
            If Not m_session Then Return Resultat(ERR_SESSIONSTART)
            If dMontant <= 0 OrElse dMontant > MAX_MONTANT Then Return Resultat(ERR_PARAM2)
            If lDevise <> 0 AndAlso lDevise <> 1 Then Return Resultat(ERR_PARAM3)
            If Not AccepterPaiements Then Return Resultat(ERR_TRANSACTION)
            Return Resultat(ERR_OK)
        End Function

        Public Function [Function](hParentWnd As Integer) As Boolean
            If Not m_session Then Return Resultat(ERR_SESSIONSTART)
            Return Resultat(ERR_NOACTION)
        End Function

        Private Function Resultat(code As Integer) As Boolean
            m_erreur = code
            Return code = ERR_OK
        End Function

        Private Shared Function Lire(appName As String, cle As String) As String
            Dim valeur As New StringBuilder(256)
            Dim n As Integer = GetPrivateProfileStringA(appName, cle, "", valeur, valeur.Capacity, FICHIER)
            Return valeur.ToString(0, n)
        End Function

        ' A setup dialog: the name typed (OK) or nothing (Cancel).
        Private Function Choisir(question As String, titre As String, defaut As String, ByRef valeur As String) As Boolean
            Dim reponse As String = Interaction.InputBox(question, "BrasaVel - " & titre, defaut)
            If reponse = "" Then Return Resultat(ERR_CANCEL)
            valeur = reponse
            Return Resultat(ERR_OK)
        End Function
    End Class

End Namespace
