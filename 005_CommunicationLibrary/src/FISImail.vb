' Binds entry points of FISIMAIL.DLL as module functions. They cover mail configuration and
' connection, preparing messages and attachments, sending, deleting and receiving messages, HTTP
' file copies, internet connection, and an HPRIM channel with init, login, send, receive, logout
' and close calls. Each is a Declare with no charset modifier, so the DLL is loaded and each
' export is resolved by name at its first call. String arguments are marshaled as ANSI char*, as
' in the C prototypes quoted in the comments. The module holds no state of its own.
Imports System.Runtime.InteropServices
Public Module FISImail


#Region "Partie courriels FISImail-pop3"

    Public Declare Function FISIMAIL_VersionNumber Lib "FISIMAIL.DLL" () As Integer
    Public Declare Function FISIMAIL_Configure Lib "FISIMAIL.DLL" () As Integer
    ''' <summary>
    ''' A separate export from FISIMAIL_Configure with the same empty parameter list.
    ''' </summary>
    Public Declare Function FISIMAIL_Configure2 Lib "FISIMAIL.DLL" () As Integer
    Public Declare Function FISIMAIL_Connecter Lib "FISIMAIL.DLL" () As Integer
    Public Declare Function FISIMAIL_Deconnecter Lib "FISIMAIL.DLL" () As Integer
    Public Declare Function FISIMAIL_PreparerMessage Lib "FISIMAIL.DLL" ( _
              ByVal pAdresseDestinataire As String, ByVal pSujetMessage As String, _
                     ByVal pTexteMessage As String) As Integer
    ''' <summary>
    ''' Takes the same Integer message number type as FISIMAIL_SupprimerMessages, followed by four
    ''' strings in the native parameter order.
    ''' </summary>
    Public Declare Function FISIMAIL_PreparerPieceJointe Lib "FISIMAIL.DLL" ( _
              ByVal lNoMessage As Integer, ByVal pTypeFichier As String, _
                 ByVal pFichier As String, ByVal pNomFichier As String, _
                     ByVal pDescritionFichier As String) As Integer
    Public Declare Function FISIMAIL_SupprimerMessages Lib "FISIMAIL.DLL" (ByVal lNoMessage As Integer) As Integer
    Public Declare Function FISIMAIL_EnvoyerMessages Lib "FISIMAIL.DLL" () As Integer
    'seule cette fonction a changé la signature passe en retour le nombre de messages recus
    'le nouveau format de la fonction Recevoir:
    'BOOL _stdcall FISIMAIL_RecevoirMessages(char *sujet,char *pChemin);
    Public Declare Function FISIMAIL_RecevoirMessages Lib "FISIMAIL.DLL" ( _
              ByVal pSujet As String, ByVal pChemin As String) As Integer

    'int _stdcall FISIMAIL_CopierFichierHttp(char *url,char *FichierDest,char *Erreur);
    Public Declare Function FISIMAIL_CopierFichierHttp Lib "FISIMAIL.DLL" ( _
              ByVal pURL As String, ByVal pFichierDest As String, ByVal pErreur As String) As Integer
    ''' <summary>
    ''' Same parameters as FISIMAIL_CopierFichierHttp; the two are told apart only by export name.
    ''' </summary>
    Public Declare Function FISIMAIL_CopierFichierBinaireHttp Lib "FISIMAIL.DLL" ( _
              ByVal pURL As String, ByVal pFichierDest As String, ByVal pErreur As String) As Integer

    'fonctions Internet
    Public Declare Function FISIMAIL_ConnecterInternet Lib "FISIMAIL.DLL" () As Integer
    ''' <summary>
    ''' Paired with FISIMAIL_ConnecterInternet above; neither takes arguments.
    ''' </summary>
    Public Declare Function FISIMAIL_DeconnecterInternet Lib "FISIMAIL.DLL" () As Integer
    'Integer FISIMAIL_HPRIM_WANADOOinit();
    'Integer FISIMAIL_HPRIM_WANADOOlogin();
    'Integer FISIMAIL_HPRIM_WANADOOlogout();
    'Integer FISIMAIL_HPRIM_WANADOOclose();
    'Integer FISIMAIL_HPRIM_WANADOOenvoyerCertificat(char *pTo,char *pCc,char *pIdentifiantUnique);
    'Integer FISIMAIL_HPRIM_WANADOOrecevoir();
    'Integer FISIMAIL_HPRIM_WANADOOenvoyerFichier(char *pTo,char *pCc,char *pSujet,char *pFile,char *pContentType,char *pContentDescription);
    Public Declare Function FISIMAIL_HPRIM_WANADOOinit Lib "FISIMAIL.DLL" () As Integer
    Public Declare Function FISIMAIL_HPRIM_WANADOOlogin Lib "FISIMAIL.DLL" () As Integer
    Public Declare Function FISIMAIL_HPRIM_WANADOOlogout Lib "FISIMAIL.DLL" () As Integer
    Public Declare Function FISIMAIL_HPRIM_WANADOOclose Lib "FISIMAIL.DLL" () As Integer
    ''' <summary>
    ''' Three strings, matching the char* prototype of envoyerCertificat listed above.
    ''' </summary>
    Public Declare Function FISIMAIL_HPRIM_WANADOOenvoyerCertificat Lib "FISIMAIL.DLL" ( _
             ByVal pTo As String, ByVal pCc As String, ByVal pIdentifiantUnique As String _
             ) As Integer
    Public Declare Function FISIMAIL_HPRIM_WANADOOrecevoir Lib "FISIMAIL.DLL" () As Integer
    ''' <summary>
    ''' Six strings passed by position, so their order must match the native prototype listed above
    ''' exactly.
    ''' </summary>
    Public Declare Function FISIMAIL_HPRIM_WANADOOenvoyerFichier Lib "FISIMAIL.DLL" ( _
             ByVal pTo As String, ByVal pCc As String, ByVal pSujet As String, _
             ByVal pFile As String, ByVal pContentType As String, _
             ByVal pContentDescription As String _
             ) As Integer


#End Region

End Module
