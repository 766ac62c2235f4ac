' Finds the complementary-cover guarantees for the current beneficiary (index benec) as of the AMC
' reference date. For read type 2 it first searches the per-mutuelle periods and returns the
' guarantees of the first period that covers that date. When there are no such periods, it
' searches the complementary data records instead and returns a fixed marker string if one of them
' is valid. Any other read type returns the beneficiary's own guarantees field as it is.
Imports System.Net.Mail
Imports System.Net.Mime.MediaTypeNames
Imports ZenveLio.ServeurCamTool
Imports System.Web
Imports System.Data.Common

Imports Fisigrille.FSG_ADO.FSG_ADO
Imports System.Data.SqlTypes
Imports System.Web.Services.Description
Imports System.ServiceModel.Channels
Imports System.Data.SqlClient
Imports Teleservices
Imports ADODB
Namespace ZenveLio
Partial Module vbcartevitale
#Region "Fonctions de retour de donnees benef"
    Function garantiesComplementaireEnCours() As String
        garantiesComplementaireEnCours = ""
        Dim i As Integer = benec
        ' This value is read up front but used only in the final branch, for read types other than
        ' 2.
        Dim vardonneescompdebit As String = VITALE.benef(benec).Fields(VITALE_COMPL_GARANTIES)
        Dim dtReference As Date = date_de_reference_AMC
        Dim datedebut As String
        Dim datefin As String
        Dim dtdebut As Date
        Dim dtFin As Date
        Dim k As Short
        If VITALE_TYPE_LECTURE = 2 Then
            If VITALE.cbenef(i).nbpermutuelle > 0 Then
                For k = 1 To VITALE.cbenef(i).nbpermutuelle
                    ' The field is stored as YYYYMMDD and rebuilt as DD/MM/YYYY, so "20240315"
                    ' becomes "15/03/2024". IsDate and CDate parse it with the current culture, so
                    ' a day-first culture is assumed.
                    datedebut = Mid(VITALE.cbenef(i).perdmut(k).Fields(VITALE_MUT_DEBUTDROITS), 7, 2) + "/" + Mid(VITALE.cbenef(i).perdmut(k).Fields(VITALE_MUT_DEBUTDROITS), 5, 2) + "/" + Mid(VITALE.cbenef(i).perdmut(k).Fields(VITALE_MUT_DEBUTDROITS), 1, 4)
                    ' One unreadable date ends the whole search, not just this period, and the
                    ' result stays "".
                    If IsDate(datedebut) = False Then GoTo finsubgarantiesComplementaireEnCours
                    dtdebut = CDate(datedebut)
                    datefin = Mid(VITALE.cbenef(i).perdmut(k).Fields(VITALE_MUT_FINDROITS), 7, 2) + "/" + Mid(VITALE.cbenef(i).perdmut(k).Fields(VITALE_MUT_FINDROITS), 5, 2) + "/" + Mid(VITALE.cbenef(i).perdmut(k).Fields(VITALE_MUT_FINDROITS), 1, 4)
                    If IsDate(datefin) = False Then GoTo finsubgarantiesComplementaireEnCours
                    dtFin = CDate(datefin)
                    ' The guarantees are taken from mutuelle(k), using the same index k as
                    ' perdmut(k). This assumes the two lists are parallel.
                    If VITALE.cbenef(i).nbmutuelle > 0 Then
                        ' Both bounds are inclusive. With a reference of 10/05, a start of 01/05
                        ' and an end of 31/12, the differences are -9 and 235, so the period
                        ' matches.
                        If DateDiff(DateInterval.Day, dtReference, dtdebut) <= 0 And DateDiff(DateInterval.Day, dtReference, dtFin) >= 0 Then
                            garantiesComplementaireEnCours = VITALE.cbenef(i).mutuelle(k).Fields(VITALE_MUT_GARANTIES)
                            GoTo finsubgarantiesComplementaireEnCours
                        End If
                    End If
                Next
                ' Reached only when no period covers the reference date.
                garantiesComplementaireEnCours = ""
            Else
                'carte vitale v2 il faut donc aller dans les données complémentaires car rien à trouver dans la permutuelle
                If VITALE.cbenef(i).nbdonneescomp > 0 Then
                    For k = 1 To VITALE.cbenef(i).nbdonneescomp
                        'on lance les vérifications sur les dates
                        datedebut = Mid(VITALE.cbenef(i).donneescomp(k).Fields(VITALE_COMPL_DEBUTVALID), 7, 2) + "/" + Mid(VITALE.cbenef(i).donneescomp(k).Fields(VITALE_COMPL_DEBUTVALID), 5, 2) + "/" + Mid(VITALE.cbenef(i).donneescomp(k).Fields(VITALE_COMPL_DEBUTVALID), 1, 4)
                        If IsDate(datedebut) = False Then GoTo finsubgarantiesComplementaireEnCours
                        dtdebut = CDate(datedebut)
                        datefin = Mid(VITALE.cbenef(i).donneescomp(k).Fields(VITALE_COMPL_FINVALID), 7, 2) + "/" + Mid(VITALE.cbenef(i).donneescomp(k).Fields(VITALE_COMPL_FINVALID), 5, 2) + "/" + Mid(VITALE.cbenef(i).donneescomp(k).Fields(VITALE_COMPL_FINVALID), 1, 4)
                        If IsDate(datefin) = False Then GoTo finsubgarantiesComplementaireEnCours
                        dtFin = CDate(datefin)
                        'on est bien dans une période valable
                        If DateDiff(DateInterval.Day, dtReference, dtdebut) <= 0 And DateDiff(DateInterval.Day, dtReference, dtFin) >= 0 Then
                            ' A covering record gives a fixed nine-character string of O instead
                            ' of data read from the record.
                            garantiesComplementaireEnCours = "OOOOOOOOO"
                            GoTo finsubgarantiesComplementaireEnCours
                        End If
                    Next
                    'aucune date trouvée : on retourne vide
                    garantiesComplementaireEnCours = ""
                Else
                    garantiesComplementaireEnCours = ""
                End If
            End If
        Else
            ' Here the guarantees field is returned without any check against dates.
            garantiesComplementaireEnCours = vardonneescompdebit
        End If
' Every early exit jumps here, and the function returns whatever was assigned before the jump.
finsubgarantiesComplementaireEnCours:
    End Function

#End Region

End Module
End Namespace
