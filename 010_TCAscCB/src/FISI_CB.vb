' Wraps a late-bound card-payment object, passed as Object, in start, stop, payment and functions
' routines; Option Strict Off is what lets these member calls compile. AscomCB_Demarrer must run
' first: it ties the object to the parent form's window, loads the configuration under AppName,
' offers a setup dialog for each unconfigured link and then starts the session. The other three
' routines act only while IsStartSession is True, so they do nothing before a successful start or
' after a stop.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports VB = Microsoft.visualBasic
Module FISI_CB
    ''' <summary>
    ''' Caption shared by the configuration message boxes.
    ''' </summary>
    Public Const cTitre As String = "FISI - Paiement Carte Bancaire (Ascom)"

    ''' <summary>
    ''' The result is read from IsStartSession after StartSession, because StartSession's own return
    ''' value is ignored.
    ''' </summary>
    Public Function AscomCB_Demarrer(ByRef pParent As Form, ByRef BrasaVel As Object, ByRef AppName As String) As Boolean

        ' Changement de l'objet pour faire apparaitre A CBSante au premier plan
        Call BrasaVel.SetParentWnd(pParent.Handle.ToInt32)

        ' Chargement de la configuration de A CBSante dans la base de registre
        Call BrasaVel.LoadConfig(AppName)

        ' The three link checks are independent. If a dialog returns False, the configuration is
        ' not saved and startup still goes on to the session.
        If BrasaVel.IsSetupLiaison = False Then
            VB.MsgBox("La liaison avec le lecteur de cartes n'est pas configurée." & vbCr & vbCr & "Dans l'écran suivant, choisissez la ressource lecteur à utiliser. En cas de doute, choisissez 'Log_SV' et appuyez sur le bouton 'Détection automatique'.", MsgBoxStyle.Information, cTitre)
            If BrasaVel.SetupLiaisonDlg(pParent.Handle.ToInt32) Then
                Call BrasaVel.SaveConfig(AppName)
            End If
        End If

        'Dans le cadre d'une utilisation sans imprimante
        If BrasaVel.IsSetupPrinter = False Then
            VB.MsgBox("La liaison avec l'imprimante n'est pas configurée." & vbCr & vbCr & "Dans l'écran suivant, choisissez l'imprimante à utiliser pour imprimer les tickets de carte bancaire.", MsgBoxStyle.Information, cTitre)
            If BrasaVel.SetupPrinterDlg(pParent.Handle.ToInt32) Then
                Call BrasaVel.SaveConfig(AppName)
            End If
        End If

        If BrasaVel.IsSetupModem = False Then
            VB.MsgBox("La liaison avec le modem n'est pas configurée." & vbCr & vbCr & "Dans l'écran suivant, choisissez le modem à utiliser pour transmettre les paiements carte bancaire effectués.", MsgBoxStyle.Information, cTitre)
            If BrasaVel.SetupModemDlg(pParent.Handle.ToInt32) Then
                Call BrasaVel.SaveConfig(AppName)
            End If
        End If

        ' Démarrage session
        Call BrasaVel.StartSession()
        AscomCB_Demarrer = BrasaVel.IsStartSession

    End Function

    Public Sub AscomCB_Arreter(ByRef BrasaVel As Object)

        ' StopSession is called only for a started session. A failed stop only shows a message;
        ' the caller gets no failure code.
        If BrasaVel.IsStartSession Then
            ' Arrêt de la session de BrasaVel
            If BrasaVel.StopSession = False Then
                ' The text shown is looked up from the last error code.
                VB.MsgBox(BrasaVel.GetErrorMessage(BrasaVel.GetLastError))
            End If
        End If

    End Sub

    Public Sub AscomCB_Payer(ByRef pParent As Form, ByRef BrasaVel As Object, ByRef dMontant As Double, ByRef lDevise As Integer)

        ' Without an open session the payment request is skipped with no message, and
        ' Transaction's result is not checked.
        If BrasaVel.IsStartSession Then
            ' Lancement du paiement
            Call BrasaVel.Transaction(pParent.Handle.ToInt32, dMontant, lDevise)
        End If

    End Sub

    Public Sub AscomCB_Fonctions(ByRef pParent As Form, ByRef BrasaVel As Object)

        If BrasaVel.IsStartSession Then
            ' The brackets are needed because Function is a reserved word in Visual Basic.
            Call BrasaVel.[Function](pParent.Handle.ToInt32)
        End If

    End Sub

End Module
