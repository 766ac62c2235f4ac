Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing.Printing

''' <summary>
''' Values start at 1; info to erreurCritique rise with severity. afficherPopUp defaults to erreur.
''' </summary>
Public Enum popupErreurType
    info = 1
    avertissemnt = 2
    erreur = 3
    erreurCritique = 4
    information_ok = 5
        ' Names the care-sheet engine (021) uses
        AUCUN = 0
        information = info
        informationnelle = info
        popUpInfo = info
        clibre = info
        MsgBoxOK = information_ok
        attention = avertissemnt
        Avertissement = avertissemnt
        warning = avertissemnt
        AvertissementAvecValidation = avertissemnt
        popError = erreur
        ERREUR_BLOQUANTE = erreurCritique
        popupErreurbloquant = erreurCritique
        gravissime = erreurCritique
        Critique = erreurCritique
        Fatale = erreurCritique
End Enum
