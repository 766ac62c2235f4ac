' Helpers for the transmission side of the program. They build mailbox folder paths from settings
' in the tcecini ini file and read the current practitioner's billing identifier from the bdd
' database. They open and close a dial-up or custom connection through shell commands, open a
' download page once when a flag is set, and report unflagged RSP processing errors from
' base_envoi. Most routines share tcecini. The connection routine also shares the attenteconnexion
' value with whatever code runs while it yields to the message loop.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Imports OpenPop.Pop3
Imports OpenPop.Mime

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports System.Data.SqlClient
Imports Teleservices

Namespace ZenveLio
Partial Public Module Transmit

    ''' <summary>
    ''' Chooses which folder TransRecupererCheminBAL returns: racine_ is the general root,
    ''' racine_medecin the per-billing-identifier folder, and the others are subfolders of that
    ''' folder.
    ''' </summary>
    Public Enum eBAL
        racine_ = 0
        racine_medecin
        in_
        out_
        err_
        conv_
        div_

    End Enum

    ''' <summary>
    ''' Rebuilds every path from the ini on each call. Example: balpath "D:\BAL" with identifier
    ''' "123456789" and no inbox key gives root "D:\BAL\", billing folder "D:\BAL\12345678\" and in_
    ''' "D:\BAL\12345678\In\".
    ''' </summary>
    Public Function TransRecupererCheminBAL(ByRef IdentFacturation As String, ByRef TypeBAL As eBAL) As String
        Dim chemin As String = ""
        Dim chaine As String
        Dim Rep As Integer
        Dim CheminBALGeneral As String
        Dim CheminBALFacturation As String
        Dim CheminBALLocal As String
        Dim CheminBAL_IN As String
        Dim CheminBALOutBox As String
        Dim CheminBAL_ERR As String
        Dim cheminBAL_DIV As String
        Dim cheminBAL_CONV As String
        'Recuperation du chemin de base de la BAL, dans le .ini de Transcam
        chaine = Space(255)
        Rep = GetPrivateProfileString("general", "balpath", "C:\TransCAM\BAL\", chaine, 255, tcecini)
        chaine = Trim(Left(chaine, Rep))
        ' Forces a trailing backslash so the next concatenation forms a valid path; the check is
        ' case-insensitive under Option Compare Text.
        If Right(chaine, 1) <> "\" Then chaine = chaine & "\"
        CheminBALGeneral = chaine
        ' Only the first eight characters of the identifier name the folder; a shorter identifier
        ' is used whole.
        CheminBALFacturation = chaine & Left(IdentFacturation, 8) & "\"

        'Recuperation du chemin local de la BAL, dans le .ini de Transcam
        chaine = Space(255)
        Rep = GetPrivateProfileString("inbox", "balinpath", "In\", chaine, 255, tcecini)
        chaine = Trim(Left(chaine, Rep))
        If Right(chaine, 1) <> "\" Then chaine = chaine & "\"

        ' Subfolder values are appended to the billing folder, so the ini entries are expected to
        ' be relative names.
        CheminBAL_IN = CheminBALFacturation & chaine
        chaine = Space(255)
        ' The outbox folder is read from a key named balinpath in the [outbox] section.
        Rep = GetPrivateProfileString("outbox", "balinpath", "Out\", chaine, 255, tcecini)
        chaine = Trim(Left(chaine, Rep))
        If Right(chaine, 1) <> "\" Then chaine = chaine & "\"
        CheminBALOutBox = CheminBALFacturation & chaine

        chaine = Space(255)
        Rep = GetPrivateProfileString("RSS", "balerrpath", "Err\", chaine, 255, tcecini)
        chaine = Trim(Left(chaine, Rep))
        If Right(chaine, 1) <> "\" Then chaine = chaine & "\"
        CheminBAL_ERR = CheminBALFacturation & chaine

        chaine = Space(255)
        Rep = GetPrivateProfileString("RSS", "baldivpath", "Div\", chaine, 255, tcecini)
        chaine = Trim(Left(chaine, Rep))
        If Right(chaine, 1) <> "\" Then chaine = chaine & "\"
        cheminBAL_DIV = CheminBALFacturation & chaine

        chaine = Space(255)
        Rep = GetPrivateProfileString("RSS", "balconvpath", "Conv\", chaine, 255, tcecini)
        chaine = Trim(Left(chaine, Rep))
        If Right(chaine, 1) <> "\" Then chaine = chaine & "\"
        cheminBAL_CONV = CheminBALFacturation & chaine

        ' A TypeBAL value not listed here leaves chemin as "".
        Select Case TypeBAL
            Case eBAL.racine_
                chemin = CheminBALGeneral
            Case eBAL.racine_medecin
                chemin = CheminBALFacturation
            Case eBAL.in_
                chemin = CheminBAL_IN
            Case eBAL.out_
                chemin = CheminBALOutBox
            Case eBAL.err_
                chemin = CheminBAL_ERR
            Case eBAL.conv_
                chemin = cheminBAL_CONV
            Case eBAL.div_
                chemin = cheminBAL_DIV
        End Select
        Return chemin

    End Function

    ''' <summary>
    ''' Takes the first praticien row for identtableprat that has both noidentfac and cleidentfac
    ''' set and returns noidentfac. When no row matches, it reports a fatal error and returns "".
    ''' </summary>
    Public Function TransRecupererIdentFacturation() As String
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select * from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", , dbOptions)
        If rs.EOF Then
            erreur("Erreur grave : Impossible de récupérer l'identification de facturation du praticien en cours")
            TransRecupererIdentFacturation = ""
        Else
            TransRecupererIdentFacturation = rs.Fields("noidentfac").Value
        End If
        rs.Close()
        rs = Nothing
    End Function

    ''' <summary>
    ''' Dials only when RASconnexion=1, then optionally runs the chaineconnexion command, then
    ''' yields. If attenteconnexion is positive, it enables the timer and waits.
    ''' </summary>
    Public Sub RASconnexion(ByRef timerConnection As System.Windows.Forms.Timer)
        Dim Rep As Integer
        Dim numeroConnexion As String
        Dim userconnect As String
        Dim passconnect As String
        Dim chaineConnect As String


        If GetPrivateProfileint("ParamEnv", "RASconnexion", 0, tcecini) = 1 Then
            numeroConnexion = Space(255)
            Rep = GetPrivateProfileString("ParamEnv", "RASconnexiona", "", numeroConnexion, 255, tcecini)
            numeroConnexion = Left(numeroConnexion, Rep)

            userconnect = Space(255)
            Rep = GetPrivateProfileString("ParamEnv", "rasconnexionuser", "", userconnect, 255, tcecini)
            userconnect = Left(userconnect, Rep)

            passconnect = Space(255)
            Rep = GetPrivateProfileString("ParamEnv", "rasconnexionpass", "", passconnect, 255, tcecini)
            passconnect = Left(passconnect, Rep)

            ' Rep holds the length of the password just read, so rasdial is skipped when the
            ' password is empty, even if the entry name and user are set.
            If Rep > 0 Then
                Rep = Shell("rasdial " & numeroConnexion & " " & userconnect & " " & passconnect, vbNormalNoFocus)

            End If
        End If
        chaineConnect = Space(255)
        Rep = GetPrivateProfileString("ParamEnv", "chaineconnexion", "", chaineConnect, 255, tcecini)
        If Rep > 0 Then
            ' Errors from Shell, such as a missing program, are ignored here, and normal error
            ' raising resumes right after.
            On Error Resume Next
            Rep = Shell(Left(chaineConnect, Rep))
            On Error GoTo 0
        End If

        ' Keeps the window responsive while the started processes run; the delay depends on
        ' machine speed rather than a fixed time.
        For Rep = 1 To 10000
            System.Windows.Forms.Application.DoEvents()
        Next

        attenteconnexion = GetPrivateProfileint("ParamEnv", "attenteconnexion", 0, tcecini)
        If attenteconnexion > 0 Then
            timerConnection.Enabled = True
        End If
        ' This loop never changes attenteconnexion, so it ends only when code run during DoEvents
        ' lowers it to zero or below.
        Do While attenteconnexion > 0

            System.Windows.Forms.Application.DoEvents()
        Loop
    End Sub

    ''' <summary>
    ''' Mirrors RASconnexion but needs only the entry name for rasdial /disconnect. A failing
    ''' chainedeconnexion command is not trapped and raises to the caller.
    ''' </summary>
    Public Sub RASdeconnexion()
        Dim Rep As Integer
        Dim numeroConnexion As String
        Dim chaineConnect As String

        If GetPrivateProfileint("ParamEnv", "RASconnexion", 0, tcecini) = 1 Then
            numeroConnexion = Space(255)
            Rep = GetPrivateProfileString("ParamEnv", "RASconnexiona", "", numeroConnexion, 255, tcecini)
            If Rep > 0 Then
                Rep = Shell("rasdial " & Left(numeroConnexion, Rep) & " /disconnect", vbNormalNoFocus)
            End If
        End If

        chaineConnect = Space(255)
        Rep = GetPrivateProfileString("ParamEnv", "chainedeconnexion", "", chaineConnect, 255, tcecini)
        If Rep > 0 Then
            Rep = Shell(Left(chaineConnect, Rep))
        End If

        For Rep = 1 To 10000
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub


    Public Sub transvoirfichiersamettreajour()
        Dim Rep As Integer
        If GetPrivateProfileint("telechargement", "orgadest", 0, tcecini) = 1 Then
            On Error Resume Next
            Rep = ShellExecute(0, "open", "iexplore.exe", "www.editeur.example/download/orgadest_actuel.exe", My.Application.Info.DirectoryPath, 1)
            res = WritePrivateProfileString("telechargement", "orgadest", "0", tcecini)
        End If


    End Sub


    ''' <summary>
    ''' The implicit values run PDT_ANNULEE=0 to PDT_NONSIGNEE=7 and TLA_ACHARGER=8 to
    ''' TLA_ANNULEE=12; with the explicit 13 and 14 the states fill 0–14 without overlap.
    ''' </summary>
    Public Enum ETATFSE
        PDT_ANNULEE
        PDT_TRANSMISE
        PDT_REFUSEE
        PDT_TRANSENCOURS
        PDT_TRANSDEMANDEE

        PDT_PRESIGNEE
        PDT_SIGNEE
        PDT_NONSIGNEE
        PDT_ATRAITERMAN = 13
        PDT_TRAITEEMAN = 14

        TLA_ACHARGER = 8
        TLA_ARECHARGER
        TLA_CHARGEE
        TLA_RECHARGEE
        TLA_ANNULEE

        INCONNU = 99
    End Enum

    ''' <summary>
    ''' Returns p.value when NullDonneZero(p) yields a string or a nonzero value, and "?" when it
    ''' yields zero; Option Strict Off allows the late-bound .value access.
    ''' </summary>
    Public Function PointInterro(p) As String
        If TypeOf NullDonneZero(p) Is String Then
            PointInterro = p.value
        Else
            If NullDonneZero(p) = 0 Then
                PointInterro = "?"
            Else
                PointInterro = p.value
            End If
        End If
    End Function


    ''' <summary>
    ''' First offers to generate cancellation DREs when RSP flags them as needed. It then marks
    ''' every unflagged ERREURS_RSP row as flagged and offers to show the error list. Any error
    ''' jumps to the handler, which reports through erreur.
    ''' </summary>
    Public Sub RSPAfficherRejets()
        'Afficher erreurs entre crochet lors d'une récupération RSP,
        On Error GoTo errRSPAfficherRejets
        Dim rs_erreur As DAO.Recordset

        Dim txt As String
        If RSP.RSP_dre_annulation_a_generer Then
            txt = "Vous avez reçu des erreurs de traitement de la part AMO." & vbCr & _
                   "Voulez-vous générer maintenant les DRE d'annulation ? "
            If MsgBox(txt, vbYesNo + vbQuestion, "TransCAM") = MsgBoxResult.Yes Then
                EV79genererDREannulation()
            End If
        End If

        rs_erreur = base_envoi.OpenRecordset("SELECT * From ERREURS_RSP WHERE (((ERREURS_RSP.ERSP_SIGNALEE)=False));", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        If Not rs_erreur.EOF Then
            Do Until rs_erreur.EOF
                ' Rows are marked before the question is asked, so declining still stops them from
                ' being announced again.
                rs_erreur.Edit()
                rs_erreur.Fields("ERSP_SIGNALEE").Value = True
                ' The timestamp is built as text from the current date and time in the system
                ' format.
                rs_erreur.Fields("ERSP_DATE_SIGN").Value = Today & " " & TimeOfDay
                rs_erreur.Update()
                rs_erreur.MoveNext()
            Loop
            txt = "Vous avez reçu des erreurs de traitement. Voulez-vous visualiser maintenant la liste des erreurs ? " & vbCr & vbCr & _
                  "Vous pouvez accéder à cette liste à tout moment par le menu 'Transmission', option 'Erreurs de traitement'."
            If MsgBox(txt, vbYesNo + vbQuestion, "TransCAM") = MsgBoxResult.Yes Then
                interface_librairie.AfficherErreursTransmission()
            End If
        Else

        End If
        rs_erreur.Close()
        rs_erreur = Nothing
        Exit Sub
errRSPAfficherRejets:
        Call erreur("Erreur dans la procédure RSPAfficherRejets")
    End Sub

End Module
End Namespace
