' Declares the native entry points of FISISV32.DLL and turns the integer status codes they return
' into readable French messages. A caller passes a call's return value to TrapSSVError. It lets 0
' and -99 through silently. Any other code gets a message, taken from an explicit table of codes
' or else from ranges of the code's first three hexadecimal digits, padded by HexaSur4. The
' message is logged, stored in SSV_LibelleDerniereErreur, optionally shown and optionally appended
' to FISIsv32.log, and the code is returned unchanged. LibererResourcesAvantFermeture ends the
' library session through FISISV_TermLIB.
Option Compare Text

Imports System.Windows.Forms
''' <summary>
''' Every member is a shared module member, so the Declare functions, the two status strings and the
''' error translator can be reached from anywhere in the program without qualification. TrapSSVError
''' still calls HexaSur4 through the module name. String parameters in these Declare statements have
''' no Ansi/Unicode/Auto modifier, so they are marshalled as null-terminated ANSI text, which is the
''' Declare default.
''' </summary>
Public Module Fisisv32

    ''' <summary>
    ''' Holds the text of the most recent error translated by TrapSSVError. It is overwritten for
    ''' every code other than 0 and -99, whether or not the message box is shown. It is left
    ''' untouched on success, so after a later successful call it can still describe an older
    ''' failure.
    ''' </summary>
    Public SSV_LibelleDerniereErreur As String
    ''' <summary>
    ''' Folder that receives the optional FISIsv32.log written by TrapSSVError. When left unset it
    ''' is Nothing, and VB's = operator treats Nothing like the empty string, so the log then goes
    ''' to the root of drive C. A non-empty value has a backslash and the file name appended to it.
    ''' </summary>
    Public fisisvdossierlog As String
    ''' <summary>
    ''' Takes a Boolean and returns an integer status. Like every Declare below, it binds by name to
    ''' an export of FISISV32.DLL that is resolved on the first call. A missing DLL or export
    ''' therefore shows up as an exception at that call, not when the program starts.
    ''' </summary>
    Public Declare Function FISISV_Test Lib "FISISV32.DLL" _
                                    (ByVal b As Boolean) As Integer
    ''' <summary>
    ''' Takes a reader resource name, an application type, an application version and a file name,
    ''' all as ANSI strings. TrapSSVError's text for &amp;HF088 names ChargerApplication and its
    ''' group 51 fields. Its &amp;HF091 to &amp;HF097 texts deal with refused updates and with
    ''' software that is too large, not authentic or in the wrong format.
    ''' </summary>
    Public Declare Function FISISV_ChargerApplication Lib "FISISV32.DLL" _
                                    (ByVal pResLecteur As String,
                                    ByVal pTypeAppli As String,
                                    ByVal pVersionAppli As String,
                                    ByVal pFileName As String) As Integer
    ''' <summary>
    ''' Begins the DATABLOC family. Only this call takes a structure type, and none of the later
    ''' DATABLOC calls receives a handle, so the block they add to or read back from is state kept
    ''' inside the DLL. TrapSSVError's -4, -6 and -7 texts cover a missing structure, a wrong
    ''' structure type and a faulty structure.
    ''' </summary>
    Public Declare Function FISISV_DATABLOC_Creer Lib "FISISV32.DLL" _
                                    (ByVal lTypeStructure As Integer) As Integer
    ''' <summary>
    ''' Adds one text field. The field travels as a null-terminated ANSI string, so it cannot carry
    ''' embedded zero bytes. Byte content goes through FISISV_DATABLOC_AjouterChampBinaire, which
    ''' passes an explicit length.
    ''' </summary>
    Public Declare Function FISISV_DATABLOC_AjouterChamp Lib "FISISV32.DLL" _
                                    (ByVal pChamp As String) As Integer
    ''' <summary>
    ''' The byte array is marshalled as a pointer to its first element, so lLongChamp is the only
    ''' bound the DLL has. It must not exceed pChamp's length.
    ''' </summary>
    Public Declare Function FISISV_DATABLOC_AjouterChampBinaire Lib "FISISV32.DLL" _
                                    (ByVal pChamp() As Byte,
                                    ByVal lLongChamp As Integer) As Integer
    ''' <summary>
    ''' Reads the block back into a byte array that the caller allocates, with lbuf giving its
    ''' capacity. TrapSSVError's -1 and -2 texts describe a wrong or too-small buffer size, and its
    ''' -8 text describes a block larger than 64 Ko.
    ''' </summary>
    Public Declare Function FISISV_DATABLOC_RecupererBufferSSV Lib "FISISV32.DLL" _
                                    (ByVal pbuf() As Byte,
                                    ByVal lbuf As Integer) As Integer
    ''' <summary>
    ''' String counterpart of FISISV_DATABLOC_RecupererBufferSSV. The caller supplies pbuf and
    ''' states its length in lbuf.
    ''' </summary>
    Public Declare Function FISISV_DATABLOC_RecupererBufferVB Lib "FISISV32.DLL" _
                                    (ByVal pbuf As String,
                                    ByVal lbuf As Integer) As Integer
    ''' <summary>
    ''' Loads a whole block from one string with no length argument. Its extent is therefore
    ''' wherever the null-terminated ANSI marshalling ends it.
    ''' </summary>
    Public Declare Function FISISV_DATABLOC_ChargerBufferSSV Lib "FISISV32.DLL" _
                                    (ByVal pbuf As String) As Integer
    ''' <summary>
    ''' Takes compressed bytes and their count and returns an integer. The name ties that integer to
    ''' the decompressed size, which a caller needs in order to size the dest array for
    ''' FISISV_ZLIB_Decompresser_buffer_GZIP.
    ''' </summary>
    Public Declare Function FISISV_ZLIB_Get_Taille_Decompressee_buffer_GZIP Lib "FISISV32.DLL" _
                                   (ByVal source() As Byte,
                                    ByVal sourceLen As Integer) As Integer
    ''' <summary>
    ''' dest is allocated by the caller. destLen is ByRef, so the DLL gets a pointer to it: it
    ''' carries dest's capacity in and can carry a new value back. sourceLen bounds the read from
    ''' source. TrapSSVError's -9 to -11 texts concern loading ZLIB.DLL and failures during
    ''' compression and decompression.
    ''' </summary>
    Public Declare Function FISISV_ZLIB_Decompresser_buffer_GZIP Lib "FISISV32.DLL" _
                                    (ByVal dest() As Byte,
                                    ByRef destLen As Integer,
                                    ByVal source() As Byte,
                                    ByVal sourceLen As Integer) As Integer
    ''' <summary>
    ''' Uses the same buffer convention as the GZIP decompression call. Caller-owned dest, an in/out
    ''' ByRef destLen, and source with its explicit sourceLen.
    ''' </summary>
    Public Declare Function FISISV_ZLIB_Compresser_buffer_GZIP Lib "FISISV32.DLL" _
                                    (ByVal dest() As Byte,
                                    ByRef destLen As Integer,
                                    ByVal source() As Byte,
                                    ByVal sourceLen As Integer) As Integer
    ''' <summary>
    ''' Identical to FISISV_ZLIB_Compresser_buffer_GZIP apart from a fifth argument, the pName
    ''' string.
    ''' </summary>
    Public Declare Function FISISV_ZLIB_Compresser_buffer_GZIP_Name Lib "FISISV32.DLL" _
                                    (ByVal dest() As Byte,
                                    ByRef destLen As Integer,
                                    ByVal source() As Byte,
                                    ByVal sourceLen As Integer,
                                    ByVal pName As String) As Integer
    ''' <summary>
    ''' File-to-file compression declared as a Sub. No status comes back, so there is nothing to
    ''' hand to TrapSSVError.
    ''' </summary>
    Public Declare Sub FISISV_ZLIB_Compresser_GZIP Lib "FISISV32.DLL" _
                                    (ByVal pFile As String,
                                    ByVal outFile As String)
    ''' <summary>
    ''' Takes only the archive path. Any output location is decided inside the DLL.
    ''' </summary>
    Public Declare Function FISISV_ZLIB_Decompresser_GZIP Lib "FISISV32.DLL" _
                                    (ByVal pZipFile As String) As Long
    ''' <summary>
    ''' The two ZIP calls order their paths differently. Compression takes the source file and then
    ''' the archive; decompression takes the archive and then the target file.
    ''' </summary>
    Public Declare Function FISISV_ZLIB_Compresser_ZIP Lib "FISISV32.DLL" _
                                    (ByVal pFile As String,
                                    ByVal pZipFile As String) As Integer
    Public Declare Function FISISV_ZLIB_Decompresser_ZIP Lib "FISISV32.DLL" _
                                    (ByVal pZipFile As String,
                                    ByVal pFile As String) As Integer
    ''' <summary>
    ''' Works on a single file path and returns an integer. FISISV_VerifCRCFichier further down has
    ''' the same shape.
    ''' </summary>
    Public Declare Function FISISV_CalculCRCFichier Lib "FISISV32.DLL" _
                                    (ByVal pFile As String) As Integer
    ''' <summary>
    ''' General library start-up. FISISV_TermLIB is the counterpart that
    ''' LibererResourcesAvantFermeture calls. TrapSSVError's &amp;HF600 text covers a call made
    ''' before initialisation or after termination, and its &amp;HF388 text covers initialising
    ''' twice.
    ''' </summary>
    Public Declare Function FISISV_InitLIB Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' A separate termination entry for the SSV part, distinct from FISISV_TermLIB and not called
    ''' anywhere in this module.
    ''' </summary>
    Public Declare Function FISISV_SSV_TermLIB Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_TermLIB Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' The SRT functions have their own initialisation, which takes a convention integer, and their
    ''' own FISISV_SRT_TermLIB. TrapSSVError's &amp;HD6xx texts cover this stage, including access
    ''' to, the version of, the checksum of and the structure of tablebin.srt and modifref.srt, and
    ''' a faulty sesam.ini.
    ''' </summary>
    Public Declare Function FISISV_SRT_InitLIB Lib "FISISV32.DLL" _
                                    (ByVal convention As Integer) As Integer
    Public Declare Function FISISV_SRT_TermLIB Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Takes no arguments; any version value is the returned integer itself.
    ''' </summary>
    Public Declare Function FISISV_SRT_LireVersion Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Takes a comment string. TrapSSVError's &amp;HD700 text reports a save refused for lack of
    ''' write access.
    ''' </summary>
    Public Declare Function FISISV_SRT_SauvegarderReferentiel Lib "FISISV32.DLL" _
                                    (ByVal pCommentaire As String) As Integer
    ''' <summary>
    ''' Keyword search within a scope given by lCadreRecherche. TrapSSVError uses &amp;HD001 for no
    ''' matching act and &amp;HD002 for data absent from the electronic reference.
    ''' </summary>
    Public Declare Function FISISV_SRT_RechercherParMotCle Lib "FISISV32.DLL" _
                                    (ByVal pMotCle As String,
                                    ByVal lCadreRecherche As Integer) As Integer
    ''' <summary>
    ''' Filter-based search that takes a single filter string.
    ''' </summary>
    Public Declare Function FISISV_SRT_RechercherParFiltre Lib "FISISV32.DLL" _
                                    (ByVal pFiltre As String) As Integer
    ''' <summary>
    ''' The SRT, STS and TLA families each declare a Commencer and Completer input-zone pair. Each
    ''' Completer takes one block string plus its length in pBlocLen, and SRT and STS also declare
    ''' an Afficher.
    ''' </summary>
    Public Declare Function FISISV_SRT_CommencerZoneEntree Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' pBlocLen states the block size explicitly, so it should match the data in pBloc.
    ''' TrapSSVError's -3 text is for an incorrect block size.
    ''' </summary>
    Public Declare Function FISISV_SRT_CompleterZoneEntree Lib "FISISV32.DLL" _
                                    (ByVal pBloc As String,
                                    ByVal pBlocLen As Integer) As Integer
    Public Declare Function FISISV_SRT_AfficherZoneEntree Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' The identifier plus a reference date written as AAAAMMJJ text, as the parameter names show.
    ''' TrapSSVError uses &amp;HD003 for no value at the reference date and &amp;HD103 for an
    ''' invalid input date.
    ''' </summary>
    Public Declare Function FISISV_SRT_ConsulterDonnee Lib "FISISV32.DLL" _
                                    (ByVal pIdentifiant As String,
                                    ByVal pDateReferenceAAAAMMJJ As String) As Integer
    ''' <summary>
    ''' Takes an effective date in the same AAAAMMJJ form. TrapSSVError's &amp;HD004 text covers an
    ''' effective date outside the history, and &amp;HD005 covers data the user may not modify.
    ''' </summary>
    Public Declare Function FISISV_SRT_ModifierDonnee Lib "FISISV32.DLL" _
                                    (ByVal pIdentifiant As String,
                                    ByVal pDateEffetAAAAMMJJ As String) As Integer
    ''' <summary>
    ''' Takes only the identifier whose modification is to be cancelled.
    ''' </summary>
    Public Declare Function FISISV_SRT_AnnulerModification Lib "FISISV32.DLL" _
                                    (ByVal pIdentifiant As String) As Integer
    ''' <summary>
    ''' Same argument pair as FISISV_SRT_ConsulterDonnee. Rule outcomes are reported as &amp;HD121
    ''' for a rule that can be overridden and &amp;HD122 for an imposed rule.
    ''' </summary>
    Public Declare Function FISISV_SRT_ControlerDonnees Lib "FISISV32.DLL" _
                                    (ByVal pIdentifiant As String,
                                    ByVal pDateReferenceAAAAMMJJ As String) As Integer
    Public Declare Function FISISV_SRT_AppliquerRegle Lib "FISISV32.DLL" _
                                    (ByVal pIdentifiant As String) As Integer
    ''' <summary>
    ''' Takes no arguments, so it works on state already held by the DLL.
    ''' </summary>
    Public Declare Function FISISV_SRT_ControleComplet Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' The STS functions have their own init and term pair. TrapSSVError's &amp;HD600 text includes
    ''' a module not yet initialised, and &amp;HD670 an already-initialised one.
    ''' </summary>
    Public Declare Function FISISV_STS_InitLIB Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_STS_TermLIB Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_STS_LireVersion Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_STS_CommencerZoneEntree Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_STS_CompleterZoneEntree Lib "FISISV32.DLL" _
                                    (ByVal pBloc As String,
                                    ByVal pBlocLen As Integer) As Integer
    Public Declare Function FISISV_STS_AfficherZoneEntree Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Takes a call reason string and an integer scope, both passed through unchanged.
    ''' </summary>
    Public Declare Function FISISV_STS_Assistance Lib "FISISV32.DLL" _
                                    (ByVal pMotifAppel As String,
                                    ByVal lPorteeAppel As Integer) As Integer
    ''' <summary>
    ''' Tarification takes only the call reason string.
    ''' </summary>
    Public Declare Function FISISV_STS_Tarification Lib "FISISV32.DLL" _
                                    (ByVal pMotifAppel As String) As Integer
    ''' <summary>
    ''' TLA operations identify devices by resource-name strings. A name absent from the
    ''' configuration is reported by TrapSSVError as 8192 or &amp;HF101, and &amp;HC200 is the text
    ''' for an invalid conformity certificate number.
    ''' </summary>
    Public Declare Function FISISV_TLA_IdentifierTLA Lib "FISISV32.DLL" _
                                    (ByVal pResLecteur As String,
                                     ByVal pNumVersionCDC As String) As Integer
    ''' <summary>
    ''' All the unloading calls take the same four strings in the same order: CPS resource, reader
    ''' resource, holder code and billing number.
    ''' </summary>
    Public Declare Function FISISV_TLA_DechargerFseTLA Lib "FISISV32.DLL" _
                                    (ByVal pResCPS As String,
                                    ByVal pResLecteur As String,
                                    ByVal pCodePorteur As String,
                                    ByVal pNumFacturation As String) As Integer
    ''' <summary>
    ''' Same signature as FISISV_TLA_DechargerFseTLA, bound to its own export.
    ''' </summary>
    Public Declare Function FISISV_TLA_DechargerFseTLA_NC Lib "FISISV32.DLL" _
                                   (ByVal pResCPS As String,
                                   ByVal pResLecteur As String,
                                   ByVal pCodePorteur As String,
                                   ByVal pNumFacturation As String) As Integer
    ''' <summary>
    ''' Unloads beneficiaries using the same four strings as the other unloading calls.
    ''' </summary>
    Public Declare Function FISISV_TLA_DechargerBeneficiaires Lib "FISISV32.DLL" _
                                    (ByVal pResCPS As String,
                                    ByVal pResLecteur As String,
                                    ByVal pCodePorteur As String,
                                    ByVal pNumFacturation As String) As Integer
    ''' <summary>
    ''' Adds a fifth string, pTypeDonnees, after the usual four.
    ''' </summary>
    Public Declare Function FISISV_TLA_EffacerTLA Lib "FISISV32.DLL" _
                                    (ByVal pResCPS As String,
                                    ByVal pResLecteur As String,
                                    ByVal pCodePorteur As String,
                                    ByVal pNumFacturation As String,
                                    ByVal pTypeDonnees As String) As Integer
    ''' <summary>
    ''' TLA input-zone pair with no Afficher counterpart declared.
    ''' </summary>
    Public Declare Function FISISV_TLA_CommencerZoneEntree Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_TLA_CompleterZoneEntree Lib "FISISV32.DLL" _
                                    (ByVal pBloc As String,
                                    ByVal pBlocLen As Integer) As Integer
    ''' <summary>
    ''' Takes only the reader resource. &amp;HF040, TLA memory insufficient, is one of the related
    ''' texts in TrapSSVError.
    ''' </summary>
    Public Declare Function FISISV_TLA_ChargerDonneesTLA Lib "FISISV32.DLL" _
                                    (ByVal pResLecteur As String) As Integer
    ''' <summary>
    ''' Loads into the reader named by pResLecteur for one billing number.
    ''' </summary>
    Public Declare Function FISISV_TLA_ChargerFacturesPdT Lib "FISISV32.DLL" _
                                    (ByVal pResLecteur As String,
                                    ByVal pNumFacturation As String) As Integer
    ''' <summary>
    ''' Uses the same four-string signature as the other TLA unloading calls.
    ''' </summary>
    Public Declare Function FISISV_TLA_DechargerFacturesPdT Lib "FISISV32.DLL" _
                                    (ByVal pResCPS As String,
                                    ByVal pResLecteur As String,
                                    ByVal pCodePorteur As String,
                                    ByVal pNumFacturation As String) As Integer
    ''' <summary>
    ''' Takes no arguments, so it translates whatever FSE state the DLL already holds.
    ''' </summary>
    Public Declare Function FISISV_TLA_TraduireFSE Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Puts pNoLogSituation before pNumFacturation, an order that differs from the four-string
    ''' unloading calls. Swapping them compiles silently, because both are String.
    ''' </summary>
    Public Declare Function FISISV_TLA_SecuriserFacture Lib "FISISV32.DLL" _
                                    (ByVal pResCPS As String,
                                    ByVal pResLecteur As String,
                                    ByVal pCodePorteur As String,
                                    ByVal pNoLogSituation As String,
                                    ByVal pNumFacturation As String) As Integer

    ''' <summary>
    ''' The SSV functions below take their readers by resource string. With the default ANSI
    ''' character set, a Char parameter such as noSituation is marshalled as a single byte.
    ''' TrapSSVError's &amp;HF025 text covers a situation number not found on the card.
    ''' </summary>
    Public Declare Function FISISV_SSV_ChiffrerFacture Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Takes only the Vitale reader resource.
    ''' </summary>
    Public Declare Function FISISV_SSV_SignerFactureVitale Lib "FISISV32.DLL" _
                                    (ByVal pLecteurVIT As String) As Integer
    ''' <summary>
    ''' Takes one numSerie string and returns a status.
    ''' </summary>
    Public Declare Function FISISV_SSV_CalculerHashFactureAssure Lib "FISISV32.DLL" _
                                    (ByVal numSerie As String) As Integer
    ''' <summary>
    ''' Takes no arguments, so it works on a hash or signature state already in the DLL.
    ''' </summary>
    Public Declare Function FISISV_SSV_AjouterSignatureAssureFacture Lib "FISISV32.DLL" _
                                   () As Integer
    ''' <summary>
    ''' The CPS reader, the Vitale reader, the holder code and a one-character situation number.
    ''' &amp;HF003 reports a wrong holder code, and &amp;HF026 reports incompatible test and real
    ''' cards.
    ''' </summary>
    Public Declare Function FISISV_SSV_SignerFactureCPS Lib "FISISV32.DLL" _
                                   (ByVal pLecteurCPS As String,
                                    ByVal pLecteurVIT As String,
                                    ByVal pCodePorteur As String,
                                    ByVal noSituation As Char) As Integer
    ''' <summary>
    ''' Takes no arguments, unlike the three-string FISISV_TerminerLot further down.
    ''' </summary>
    Public Declare Function FISISV_SSV_TerminerLot Lib "FISISV32.DLL" _
                                   () As Integer
    ''' <summary>
    ''' mFactureACreer and lModeSecur are integers and typeFlux is a single ANSI byte. &amp;HFB06 is
    ''' the text for an incorrect securing mode.
    ''' </summary>
    Public Declare Function FISISV_SSV_FormaterFactures Lib "FISISV32.DLL" _
                                    (ByVal mFactureACreer As Integer,
                                     ByVal lModeSecur As Integer,
                                     ByVal typeFlux As Char) As Integer
    ''' <summary>
    ''' Same parameter list and order as FISISV_SSV_SignerFactureCPS.
    ''' </summary>
    Public Declare Function FISISV_SSV_SignerLotCPS Lib "FISISV32.DLL" _
                                   (ByVal pLecteurCPS As String,
                                    ByVal pLecteurVIT As String,
                                    ByVal pCodePorteur As String,
                                    ByVal noSituation As Char) As Integer


    ''' <summary>
    ''' Takes the two reader resources, the holder code, and the same two integers as
    ''' FISISV_SSV_FormaterFactures.
    ''' </summary>
    Public Declare Function FISISV_TerminerFSE Lib "FISISV32.DLL" _
                                   (ByVal pLecteurCPS As String,
                                    ByVal pLecteurVIT As String,
                                    ByVal pCodePorteur As String,
                                    ByVal mFactureACreer As Integer,
                                    ByVal lModeSecur As Integer) As Integer

    ''' <summary>
    ''' Takes a reader and two date strings. &amp;HF011, &amp;HF014 and &amp;HF015 are the
    ''' Vitale-card-absent, communication-fault and card-removed texts.
    ''' </summary>
    Public Declare Function FISISV_LireCarteVITALE Lib "FISISV32.DLL" _
                                    (ByVal pLecteur As String,
                                    ByVal pDateJour As String,
                                    ByVal pDatePres As String) As Integer
    ''' <summary>
    ''' Loads a file into the reader named by pResLecteur. TrapSSVError's &amp;HF032 to &amp;HF035
    ''' texts cover reader loading, version and size failures.
    ''' </summary>
    Public Declare Function FISISV_ChargerLecteur Lib "FISISV32.DLL" _
                                    (ByVal pResLecteur As String,
                                    ByVal pFileName As String) As Integer
    ''' <summary>
    ''' btLen is ByRef, so it goes in with the array's capacity and can come back changed by the
    ''' DLL.
    ''' </summary>
    Public Declare Function FISISV_DATABLOC_ChargerBlocsDeBytes Lib "FISISV32.DLL" _
                                    (ByVal btBlocs() As Byte,
                                     ByRef btLen As Integer) As Integer
    ''' <summary>
    ''' The date is passed as AAAAMMJJ text, like the SRT dates. &amp;HF0F0 reports simultaneous
    ''' mutual and AMC rights periods.
    ''' </summary>
    Public Declare Function FISISV_LireDroitsVitale Lib "FISISV32.DLL" _
                                    (ByVal pRessourcePS As String,
                                    ByVal pRessourceLecteur As String,
                                    ByVal pCodePorteur As String,
                                    ByVal pDateJourAAAAMMJJ As String) As Integer
    ''' <summary>
    ''' Reads the reader's date into a caller-supplied string of length lbuf.
    ''' </summary>
    Public Declare Function FISISV_LireDateLecteur Lib "FISISV32.DLL" _
                                    (ByVal pLecteur As String,
                                    ByVal pbuf As String,
                                    ByVal lbuf As Integer) As Integer
    ''' <summary>
    ''' Writes a date from pbuf to the reader. &amp;HF088 covers an invalid date here.
    ''' </summary>
    Public Declare Function FISISV_MajDateLecteur Lib "FISISV32.DLL" _
                                    (ByVal pLecteur As String,
                                    ByVal pbuf As String,
                                    ByVal lbuf As Integer) As Integer
    Public Declare Function FISISV_VerifCRCFichier Lib "FISISV32.DLL" _
                                    (ByVal pFile As String) As Integer
    ''' <summary>
    ''' Takes no arguments. TrapSSVError's &amp;HD200 and &amp;HD201 texts concern an unknown module
    ''' to trace and a trace file that cannot be opened.
    ''' </summary>
    Public Declare Function FISISV_ActiverTrace Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Version as the returned integer.
    ''' </summary>
    Public Declare Function FISISV_VersionNumber Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Version as text, written into a caller-provided string sized by lbuf.
    ''' </summary>
    Public Declare Function FISISV_VersionString Lib "FISISV32.DLL" _
                                    (ByVal pbuf As String,
                                    ByVal lbuf As Integer) As Integer
    ''' <summary>
    ''' Reads structure number iIndex into a string buffer of length lbuf. &amp;H20 (32) is the text
    ''' for a nonexistent block number.
    ''' </summary>
    Public Declare Function FISISV_RecupStruct Lib "FISISV32.DLL" _
                                    (ByVal iIndex As Integer,
                                    ByVal pbuf As String,
                                    ByVal lbuf As Integer) As Integer
    ''' <summary>
    ''' The Alias binds this name to the same export, FISISV_RecupStruct. The buffer is declared as
    ''' a byte array instead, so binary content is not pushed through ANSI string marshalling.
    ''' </summary>
    Public Declare Function FISISV_RecupStruct_bt Lib "FISISV32.DLL" Alias "FISISV_RecupStruct" _
                                    (ByVal iIndex As Integer,
                                    ByVal pbuf() As Byte,
                                    ByVal lbuf As Integer) As Integer
    ''' <summary>
    ''' &amp;HF001 to &amp;HF007 are the CPS-card texts that TrapSSVError shows for this kind of
    ''' call.
    ''' </summary>
    Public Declare Function FISISV_LireCartePS Lib "FISISV32.DLL" _
                                    (ByVal pLecteurCPS As String,
                                    ByVal pLecteurVIT As String,
                                    ByVal pCodePorteur As String) As Integer
    ''' <summary>
    ''' Takes no arguments. TrapSSVError's -5 text reports functions called in the wrong order.
    ''' </summary>
    Public Declare Function FISISV_CommencerFSE Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Adds one block of pBlocLen characters.
    ''' </summary>
    Public Declare Function FISISV_CompleterFSE Lib "FISISV32.DLL" _
                                    (ByVal pBloc As String,
                                    ByVal pBlocLen As Integer) As Integer
    ''' <summary>
    ''' Byte-array alias of the same export, FISISV_CompleterFSE, for binary blocks. pBlocLen must
    ''' not exceed the array length.
    ''' </summary>
    Public Declare Function FISISV_CompleterFSE_bt Lib "FISISV32.DLL" Alias "FISISV_CompleterFSE" _
                                    (ByVal pBloc() As Byte,
                                    ByVal pBlocLen As Integer) As Integer
    ''' <summary>
    ''' Opens a lot, which is then completed block by block.
    ''' </summary>
    Public Declare Function FISISV_CommencerLot Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Block-and-length call for the current lot.
    ''' </summary>
    Public Declare Function FISISV_CompleterLot Lib "FISISV32.DLL" _
                                    (ByVal pBloc As String,
                                    ByVal pBlocLen As Integer) As Integer
    ''' <summary>
    ''' Closes the lot with the CPS and Vitale readers and the holder code. The &amp;HFB00 to
    ''' &amp;HFB07 texts cover lot inconsistencies such as invoice count and totals overflow.
    ''' </summary>
    Public Declare Function FISISV_TerminerLot Lib "FISISV32.DLL" _
                                    (ByVal pLecteurCPS As String,
                                    ByVal pLecteurVIT As String,
                                    ByVal pCodePorteur As String) As Integer
    ''' <summary>
    ''' Takes a buffer and its length. TrapSSVError uses &amp;HFD00 for no ARL found, and &amp;HFDxx
    ''' or &amp;HFDFF for an incorrect ARL or too many of them.
    ''' </summary>
    Public Declare Function FISISV_TraduireARL Lib "FISISV32.DLL" _
                                    (ByVal pBufferARL As String,
                                    ByVal lBufARLLen As Integer) As Integer
    ''' <summary>
    ''' Copies the lot into a caller-supplied string of length lBufLen.
    ''' </summary>
    Public Declare Function FISISV_RecupererLot Lib "FISISV32.DLL" _
                                    (ByVal pBuffer As String,
                                    ByVal lBufLen As Integer) As Integer
    ''' <summary>
    ''' Takes no arguments and returns a status.
    ''' </summary>
    Public Declare Function FISISV_LireConfiguration Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Three buffers, each followed by its own length, in fixed positional order.
    ''' </summary>
    Public Declare Function FISISV_FormaterFichier Lib "FISISV32.DLL" _
                                    (ByVal pBuffer10 As String,
                                    ByVal lBuf10Len As Integer,
                                    ByVal pBuffer12 As String,
                                    ByVal lBuf12Len As Integer,
                                    ByVal pBuffer14 As String,
                                    ByVal lBuf14Len As Integer) As Integer
    ''' <summary>
    ''' Messaging family: init, login by professional identifier, send, logout, close and receive.
    ''' The INTERNET family below splits login and logout into SMTP and POP variants. The third
    ''' family repeats this family's shape exactly.
    ''' </summary>
    Public Declare Function FISISV_RSSinit Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_RSSlogin Lib "FISISV32.DLL" _
                                    (ByVal pIdNatPS As String) As Integer
    ''' <summary>
    ''' The five strings are sender, recipient, subject, file type and file path, in that order.
    ''' They are all String, so swapping any two still compiles.
    ''' </summary>
    Public Declare Function FISISV_RSSsend Lib "FISISV32.DLL" _
                                    (ByVal pAdExp As String,
                                    ByVal pAdDest As String,
                                    ByVal pSujet As String,
                                    ByVal pTypeFichier As String,
                                    ByVal pfichier As String) As Integer
    Public Declare Function FISISV_RSSlogout Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_RSSclose Lib "FISISV32.DLL" _
                                    () As Integer
    ''' <summary>
    ''' Takes an inbox path, an error path and a subject selector.
    ''' </summary>
    Public Declare Function FISISV_RSSreceive Lib "FISISV32.DLL" _
                                    (ByVal pInPath As String,
                                    ByVal pErrPath As String,
                                    ByVal pSelectSujet As String) As Integer
    ''' <summary>
    ''' Same calls as the first family, with separate SMTP and POP login and logout.
    ''' </summary>
    Public Declare Function FISISV_INTERNETinit Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_INTERNETloginSMTP Lib "FISISV32.DLL" _
                                    (ByVal pIdNatPS As String) As Integer
    Public Declare Function FISISV_INTERNETloginPOP Lib "FISISV32.DLL" _
                                    (ByVal pIdNatPS As String) As Integer
    Public Declare Function FISISV_INTERNETsend Lib "FISISV32.DLL" _
                                    (ByVal pAdExp As String,
                                    ByVal pAdDest As String,
                                    ByVal pSujet As String,
                                    ByVal pTypeFichier As String,
                                    ByVal pfichier As String) As Integer
    Public Declare Function FISISV_INTERNETlogoutSMTP Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_INTERNETlogoutPOP Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_INTERNETclose Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_INTERNETreceive Lib "FISISV32.DLL" _
                                    (ByVal pInPath As String,
                                    ByVal pErrPath As String,
                                    ByVal pSelectSujet As String) As Integer
    ''' <summary>
    ''' Same six-call shape and argument order as the first messaging family.
    ''' </summary>
    Public Declare Function FISISV_WANADOOinit Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_WANADOOlogin Lib "FISISV32.DLL" _
                                    (ByVal pIdNatPS As String) As Integer
    Public Declare Function FISISV_WANADOOsend Lib "FISISV32.DLL" _
                                    (ByVal pAdExp As String,
                                    ByVal pAdDest As String,
                                    ByVal pSujet As String,
                                    ByVal pTypeFichier As String,
                                    ByVal pfichier As String) As Integer
    Public Declare Function FISISV_WANADOOlogout Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_WANADOOclose Lib "FISISV32.DLL" _
                                    () As Integer
    Public Declare Function FISISV_WANADOOreceive Lib "FISISV32.DLL" _
                                    (ByVal pInPath As String,
                                    ByVal pErrPath As String,
                                    ByVal pSelectSujet As String) As Integer
    ''' <summary>
    ''' Public Boolean starting at False and shared with the rest of the program.
    ''' </summary>
    Public fermeForms As Boolean = False
    ''' <summary>
    ''' Returns err_Renamed unchanged, so a native call can be wrapped inline, for example r =
    ''' TrapSSVError(FISISV_LireCartePS(...), 1, "LireCartePS"). For any code other than 0 and -99
    ''' it calls Log, sets SSV_LibelleDerniereErreur, may show a modal box, and may append to a
    ''' file. bDisplay and Fnct are declared ByRef but are only read.
    ''' </summary>
    Function TrapSSVError(ByVal err_Renamed As Integer, Optional ByRef bDisplay As Short = 1, Optional ByRef Fnct As String = "") As Integer

        ' Gestion centralisée de l'affichage des erreurs
        ' Si le résultat ne fait pas état d'une erreur,
        ' on n'est pas concerné

        Dim chaine As String, Titre, msg_err, vVraiFaux As Object, cursorsave As Cursor
        ' Both 0 and -99 bypass everything: nothing is logged, stored or shown, and
        ' SSV_LibelleDerniereErreur keeps its previous text.
        If err_Renamed = 0 Or err_Renamed = -99 Then
            TrapSSVError = err_Renamed
        Else

            ' Each branch below replaces this value. All branches build the same shape: a family
            ' label, 0x plus Hex of the code, the decimal code in parentheses, CR LF, then the
            ' description.
            chaine = ""
            ' Explicit cases are tested before Case Else, so a listed code never reaches the range
            ' classification even when its prefix falls in a range. For example, &HFE00 gets
            ' "Champ de données incorrect" rather than the certificate list.
            Select Case err_Renamed

                Case -1
                    ' Negative codes are labelled FISISV. Hex of a negative Integer gives its
                    ' 32-bit two's-complement digits, so -1 displays as 0xFFFFFFFF (-1).
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Taille de buffer incorrecte"
                Case -2
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Buffer trop petit"
                Case -3
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Taille de bloc incorrecte"
                Case -4
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Structure non existante"
                Case -5
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Ordre d'appel des fonctions incorrect"
                Case -6
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Mauvais type de structure passé en argument"
                Case -7
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Problème dans la structure passée en argument"
                Case -8
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le bloc renvoyé est plus grand que 64 Ko"
                Case -9
                    ' Codes -9 to -11 concern ZLIB.DLL, on which the compression declarations
                    ' above depend.
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Impossible de charger la bibliothèque de compression ZLIB.DLL." & chr(13) & chr(10) & "Cette bibliothèque n'existe pas sur votre système ou n'est pas de la bonne version."
                Case -10
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur rencontrée pendant la compression d'un fichier avec ZLIB.DLL."
                Case -11
                    chaine = "Erreur FISISV " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur rencontrée pendant la décompression d'un fichier avec ZLIB.DLL."
                Case 1
                    ' Powers of two from 1 to 8192 are each matched as an exact value. A
                    ' combination such as 3 is not split into bits: it pads to "0003", gets the
                    ' prefix "000" and ends with the bare code text.
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur interne au Gestionnaire d'Accès au Lecteur Santé Social (GALSS)"
                Case 2
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nombre de sessions demandées trop important par rapport à la mémoire disponible"
                Case 4
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Pose d'exclusivité impossible : une autre application monopolise le canal qui permet d'accéder à la ressource"
                Case 8
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Pose d'exclusivité impossible : une autre application a déjà posé une exclusivité via la même fonction rendant un lecteur inaccessible"
                Case 16
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Allocation de mémoire insuffisante pour y copier le contexte de la Carte de Professionnel de Santé"
                Case 32
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Bloc ou contexte inexistant : Numéro de bloc incorrect ou pas de donnée de contexte"
                Case 64
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Echange abandonné par le lecteur (lecteur réinitialisé)."
                Case 128
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Abandon de l'échange par la station"
                Case 256
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le temps de traitement maximal alloué par l'application au protocole est dépassé"
                Case 512
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de protocole lors d'un échange avec le lecteur."
                Case 1024
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le lecteur de cartes SESAM-Vitale ne répond pas."
                Case 2048
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Ouverture de session impossible : une session liant la ressource à une autre application est déjà ouverte par la même fonction"
                Case 4096
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Numéro de session inconnu"
                Case 8192
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nom de ressource absent du fichier galss.ini"
                ' A four-digit hexadecimal literal such as &H8001 fits in a positive Integer, so
                ' it equals 32769, not a negative number. It only matches a code returned as that
                ' positive value.
                Case &H8001
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Fichier GALSS.INI non trouvé ou illisible"
                Case &H8002
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Serveur des fonctions du GALSS non trouvé"
                Case &H8003
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nombre de canaux incorrect dans le GALSS.INI ou Trop de ressources dans le GALSS.INI par rapport à la mémoire disponible"
                Case &H8004
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Section [CANAL] ou valeur 'Protocole' absentes du GALSS.INI"
                Case &H8005
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Valeur 'Protocole' incorrecte dans le GALSS.INI"
                Case &H8006
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Section [Protocole0] ou valeur 'NomLib' incorrecte dans le GALSS.INI"
                Case &H8007
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Valeurs 'Tcanal' ou 'Index' incorrectes dans le GALSS.INI"
                Case &H800A
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La fonction d'initialisation du PSS signale une erreur"
                Case &H800C
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La fonction d'initialisation du PSS signale une erreur ou valeurs 'Tcanal' et 'Caractéristiques' incorrectes dans le GALSS.INI"
                Case &H800D
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Section [CONFIG] ou valeur 'NbCanaux' absentes du GALSS.INI ou fichier GALSS.INI bloqué par une autre application"
                Case &H800E
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Versions des fichiers relatifs au GALSS et au PSS incompatibles"
                Case &H800F
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Valeur PAD incorrecte dans le GALSS.INI"
                Case &H8010
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Valeur LAD incorrecte dans le GALSS.INI"
                Case &H8011
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nom ou alias de LAD incorrect dans le GALSS.INI"
                Case &H8012
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La fonction de déconnexion du port série du PSS a provoqué une erreur"
                Case &H8014
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "L'appel d'une fonction du PSS reste impossible"
                Case &H8FFF
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Fonctionnalités du GALSS inaccessibles."
                ' &HA000 is caught here before Case Else would place it in the A00 to A7F range.
                Case &HA000
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Taille de mémoire en entrée inattendue : aucune donnée n'est attendue en entrée"
                Case &HC100
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le numéro d'identification facturation du PS figurant dans une des factures est différent de celui passé en paramètre"
                Case &HC200
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le numéro du certificat de conformité du logiciel TLA est invalide"
                Case &HC300
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le chargement d'une DRE est impossible avec ce lecteur"
                Case &HD000
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & chr(13) & chr(10) & "du service inconnu de la fonction"
                Case &HD001
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Aucun acte ne correspond au critère de recherche"
                Case &HD002
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Donnée absente du référentiel électronique"
                Case &HD003
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Pas de valeur à la date de référence"
                Case &HD004
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Date d'effet de la modification hors historique"
                Case &HD005
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Donnée exempte de tout modification par le PS"
                Case &HD006
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Numéro de caisse invalide"
                Case &HD007
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Code regroupement invalide à la date d'effet"
                Case &HD008
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Code regroupement figurant déjà dans le référentiel"
                Case &HD009
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Code regroupement = lettre clé de la NGAP"
                Case &HD100
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Identifiant du service inconnu de la fonction"
                Case &HD102
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur d'exécution inhérente à des données incorrectes en entrée"
                Case &HD103
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Date invalide en entrée"
                Case &HD106
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Date de déplacement différente de la date d'exécution de l'acte"
                Case &HD107
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Renseignement des codes modificateurs erroné"
                Case &HD108
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Renseignement des numéros de dents erroné"
                Case &HD109
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nombre de groupes 151x incorrect en entrée"
                Case &HD110
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le code prestation est renseigné par un code regroupement"
                Case &HD111
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Actes incompatibles entre eux"
                Case &HD112
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Groupe 3430 incohérent"
                Case &HD113
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Date de référence antérieure à le date de naissance"
                Case &HD114
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Groupe 2020 manquant"
                Case &HD115
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Groupe 3430 incohérent"
                Case &HD121
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur détectée sur une règle qui peut être outrepassée"
                Case &HD122
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur détectée sur une règle imposée"
                Case &HD200
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Numéro du module à tracer inconnu"
                Case &HD201
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur à l'ouverture du fichier de trace"
                Case &HD600
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Image du référentiel électronique déjà en mémoire OU module STS non encore initialisé"
                Case &HD610
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Accès au fichier tablebin.srt impossible OU un des fichiers de tables STS est introuvable"
                Case &HD611
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Accès au fichier modifref.srt impossible(droit d’accès manquant en lecture)"
                Case &HD620
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Version du fichier tablebin.srt incompatible avec la bibliothèque de fonctions"
                Case &HD621
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Version du fichier modifref.srt incompatible avec la bibliothèque de fonctions"
                Case &HD630
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de checksum sur le fichier tablebin.srt"
                Case &HD631
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de checksum sur le fichier modifref.srt"
                Case &HD640
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de structure du fichier tablebin.srt"
                Case &HD641
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de structure du fichier modifref.srt"
                Case &HD650
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Contenu du fichier tablebin.srt incorrect"
                Case &HD651
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Contenu du fichier modifref.srt incorrect"
                Case &HD670
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Les modules STS sont déjà initialisés"
                Case &HD680
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Fichier sesam.ini illisible ou incorrect, ou chemin des fichiers de tables externes incorrect (vérifiez RepertoireTable)"
                Case &HD700
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Sauvegarde du référentiel impossible : pas d'accès en écriture"
                Case &HD7F0
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le lecteur est en mode de sécurisation de lots en série"
                Case &HD800
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "STS : l n'y a pas de fichier de tables externes pour la famille du PS ayant éléboré la facture"
                Case &HDF00
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Impossible de charger le référentiel CCAM"
                Case &HDF01
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Référentiel en cours d'utilisation"
                Case &HDFEF
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Saturation de la mémoire vive"
                Case &HDFFC
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Saturation de la mémoire vive"
                Case &HDFFE
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur interne au référentiel électronique"
                Case &HDFFF
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur interne aux SRT"
                Case &HE100
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nombre trop important de groupes de données de type 1610, 1620, 1630, 1710 ou 1720 dans la facture."
                Case &HE300
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La désynchronisation n'est pas utilisable avec cette version de lecteur"
                Case &HE310
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La DRE est non sécurisée car un lecteur de version antérieure à la 1.40 est branché sur le poste de travail" & chr(10) & chr(13) & "Elle est néanmoins transmise et recevable par l'AMC"
                Case &HF001
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte de Professionnel de Santé absente du lecteur"
                Case &HF002
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte de Professionnel de Santé bloquée."
                Case &HF003
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Opération impossible : le code porteur que vous avez saisi est faux."
                Case &HF004
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte de Professionnel de Santé non valide."
                Case &HF005
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte de Professionnel de Santé retirée du lecteur."
                Case &HF006
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte de Professionnel de Santé non autorisée à formater une facture ou un lot de factures." & chr(13) & chr(10) & "Si vous souhaitez formater une facture, vous pouvez utiliser le mode désynchronisé."
                Case &HF007
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte de Professionnel de Santé inaccessible"
                Case &HF011
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte Vitale absente du lecteur"
                Case &HF014
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Défaut de communication avec la carte Vitale."
                Case &HF015
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte Vitale retirée du lecteur."
                Case &HF016
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Code du régime d'assurance maladie inscrit sur la carte Vitale non géré par le lecteur."
                Case &HF017
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Anomalie de la date d'exonération du ticket modérateur de l'assuré"
                Case &HF018
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Anomalie de la date d'exonération du ticket modérateur du bénéficiaire"
                Case &HF019
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Incohérence des données mutuelles et AMC situées en carte"
                Case &HF022
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Sécurisation d'une série de lots en cours ou version du logiciel lecteur incorrecte (< 2.0) pour cette opération"
                Case &HF023
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Numéro d'immatriculation transmis différent de celui de la carte Vitale."
                Case &HF024
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Carte Professionnel de Santé ne correspondant pas à l'operation demandée."
                Case &HF025
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le numéro de situation fourni en entrée ne figure pas sur la CPS."
                Case &HF026
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Les deux cartes introduites dans le lecteur sont incompatibles : l'une est une carte de test alors que l'autre est une carte réelle ou type de CPS présente incompatible avec les lots à traiter"
                Case &HF030
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur du lecteur de cartes à puces."
                Case &HF031
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Délai de saisie du code porteur atteint"
                Case &HF032
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Problème de chargement interne au lecteur"
                Case &HF033
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Version logiciel déjà hébergée ou obsolète"
                Case &HF034
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le format du logiciel lecteur est incorrect"
                Case &HF035
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La taille du logiciel lecteur est trop importante par rapport à la mémoire du lecteur"
                Case &HF040
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La mémoire du TLA est insuffisante"
                ' &HF052 and the neighbouring &HF0xx codes fall under the F prefix, but as
                ' explicit cases they never reach the F-range tests.
                Case &HF052
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Entête FSE non initialisée sur le TLA"
                Case &HF082
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le délai de confirmation est atteint"
                Case &HF084
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Problème de chargement interne au lecteur"
                Case &HF088
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Date invalide lors de la mise à jour de la date du lecteur ou champs du groupe 51 incorrects dans ChargerApplication"
                Case &HF091
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le lecteur de cartes a refusé la mise à jour"
                Case &HF092
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "L'utilisateur a refusé la mise à jour"
                Case &HF093
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La version du logiciel est déjà hébergée ou obsolète"
                Case &HF094
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La mise à jour de l'application TLA est impossible car des données sont mémorisées dans le TLA"
                Case &HF095
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Taille du logiciel trop importante par rapport à la mémoire du lecteur"
                Case &HF096
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "L'application à charger n'est pas authentique"
                Case &HF097
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le format du logiciel est incorrect"
                Case &HF0F0
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Présence simultanée de périodes de droits mutuelles et AMC"
                Case &HF0FF
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Message du lecteur incohérent."
                Case &HF100
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de synchronisation dans les échanges entre le lecteur et l'ordinateur"
                Case &HF101
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nom de ressource inexistant dans le fichier de configuration GALSS.INI ou ressources incompatibles."
                Case &HF600
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La fonction InitialiserBibliothèque n'est pas encore appelée ou la fonction Terminer a déjà été appelée"
                Case &HF388
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "La fonction InitialiserBibliothèque a déjà été appelée"
                Case &HF398
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le chemin des tables binaires des SSV est absent du fichier sesam.ini"
                Case &HF6F1
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Chemin d'accès aux fichiers des FSV absent du fichier sesam.ini"
                Case &HF6F2
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Accès aux fichiers des FSV impossible"
                Case &HF800
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Zone de mémoire non allouée en sortie"
                Case &HF801
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur d'allocation de la zone mémoire en sortie."
                Case &HF802
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Un des paramètres obligatoires d'entrée est non alloué ou invalide"
                Case &HF803
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Zone mémoire d'entrée non valide."
                Case &HF807
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "No de session inconnu ou pas de zone de mémoire associée en entrée"
                Case &HF810
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de format de zone mémoire d'entrée"
                Case &HFB00
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Nombre de factures incorrect"
                Case &HFB01
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Incohérence entre les factures et leur CRL"
                Case &HFB02
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Dépassement de capacité du cumul des totaux des FSE ou DRE du lot"
                Case &HFB03
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Une facture est signée avec un numéro d'identification de facturation différent de celui du lot"
                Case &HFB04
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Les données de la ou des factures fournies en entrée sont incohérentes"
                Case &HFB05
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Formatage de la série de lots en cours interrompu"
                Case &HFB06
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Mode de sécurisation incorrect"
                Case &HFB07
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Version Terminal Lecteur incompatible"
                Case &HFC01
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur caractéristique regroupement fichier."
                Case &HFC02
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Incohérence entre le nombre de lots et la taille de l'ensemble des lots"
                Case &HFD00
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Pas d'ARL dans le fichier de retour."
                Case &HFDFF
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Contenu du 255ème ARL incorrect ou nombre d'ARL trop important dans le fichier de retour"
                Case &HFE00
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Champ de données incorrect."
                Case &HFF00
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Le lecteur est en mode de sécurisation des lots en série."
                Case &HFF22
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Section MGC absente, ou clé RepertoireConfigTrace absente, ou fichier log4crc.xml non trouvé à l’emplacement indiqué par la clé RepertoireConfigTrace."
                Case &HFF23
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Fonctionnalité non gérée par les lecteurs PC/SC."
                Case &HFF24
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Interface Full PC/SC : Ressource CPS déjà prise en exclusivité par cette instance de SSV."
                Case &HFF25
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Interface Full PC/SC : Problème de chargement de la librairie cryptographique ou erreur retournée par la librairie cryptographique."
                Case &HFF26
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Les certificats de chiffrement utilisés sont révoqués, vous devez les remplacer." & chr(13) & chr(10) & "Veuillez contacter votre éditeur"
                Case &HFF27
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Type de lecteur incorrect : le lecteur, utilisé pour sécuriser la facture en mode désynchronisé avec CPS, est de type (PC/SC, Terminal Lecteur) différent de celui utilisé pour réaliser la première sécurisation (avec la carte Vitale)."
                Case &HFF28
                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur lors de la signature." & chr(13) & chr(10) & "Vérifiez l’habilitation à signer et la validité du certificat de signature." & chr(13) & chr(10) & "Verifiez que la carte utilisée est toujours en cours de validité"
                ' Matched as a decimal value. This is the only text that omits the hexadecimal
                ' form.
                Case 99999
                    chaine = "Erreur SESAM-Vitale " & err_Renamed & " : " & chr(13) & chr(10) & "Fonction inexistante dans la bibliothèque SSVW32.DLL"

                ' Remaining codes are classified by the first three hex digits of their padded
                ' form. Example: 0x9012 gives Hex "9012" and prefix "901", which lies within 900
                ' to 9FF, so the format-error text is chosen. 0xC400 gives prefix "C40", matches
                ' no range and ends with the bare code text.
                Case Else
                    Dim clef As String
                    Dim tmp_err_hexa As String
                    Dim err_num As Boolean
                    ' HexaSur4 pads short hex strings to four digits so the prefix is aligned.
                    ' Longer strings keep all their digits: 0x1F001 gives prefix "1F0" and the
                    ' bare text. A negative code outside -1 to -11 renders as eight digits
                    ' starting with F, gives prefix "FFF" and lands on the internal-services text.
                    clef = Left(Fisisv32.HexaSur4(Hex(err_Renamed)), 3)

                    ' These are string comparisons on three-character prefixes. Hex emits
                    ' uppercase, and digits sort before A to F, so string order matches numeric
                    ' order for these values. Option Compare Text also makes the tests
                    ' case-insensitive.
                    err_num = clef >= "900" AndAlso clef <= "9FF" ' Condition vérifiée si erreur de format sur les données en entrée 
                    If err_num Then
                        chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "9iii : Format du iiième champ de l'ensemble des groupes mémoires fournis en entrée non valide"
                    Else
                        ' This range ends at prefix A7F, so 0xA7FF is the last code here. 0xA800
                        ' opens the next range, whose text gives the group index as the code minus
                        ' A800: 0xA803 means group 3.
                        err_num = clef >= "A00" AndAlso clef <= "A7F" ' Condition vérifiée si identifiant du ième groupe des groupes mémoires fournis en entrée non géré par la fonction  
                        If err_num Then
                            chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Aiii : Identifiant du iiième groupe des groupes mémoires fournis en entrée non géré par la fonction"
                        Else
                            err_num = clef >= "A80" AndAlso clef <= "AFF" ' Condition vérifiée si nombre de champs incorrect dans le ième groupe de la zone mémoire présentée en entrée   
                            If err_num Then
                                chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "A??? - A800 = i : Nombre de champs incorrect dans le ième groupe de la zone mémoire présentée en entrée"
                            Else
                                ' Covers all of 0xB000 to 0xBFFF. In the displayed hex, the last
                                ' three digits are the group nnn named by the text.
                                err_num = clef >= "B00" AndAlso clef <= "BFF" 'Condition vérifiée si le groupe nnn de la zone présentée en entrée manque ou est présent plusieurs fois
                                If err_num Then
                                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Bnnn : Le groupe nnn de la zone présentée en entrée manque ou est présent plusieurs fois"
                                Else
                                    ' D61 to D66 and DFE are single prefixes, with the fourth hex
                                    ' digit as the module number i: 0xD623 reports module 3. The
                                    ' explicit cases &HD610, &HD611, &HD620, &HD621, &HD630,
                                    ' &HD631, &HD640, &HD641, &HD650 and &HD651 win first, so only
                                    ' the other fourth digits arrive here.
                                    err_num = clef = "D61"      ' Condition vérifiée si un fichier de tables externes du module STS no i est inaccessible  
                                    If err_num Then
                                        chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "D61i : Un fichier de tables externes du module STS no i est inaccessible"
                                    Else
                                        err_num = clef = "D62"      'Condition vérifiée si la version d’un fichier de tables externes est incompatible avec la version du module STS no i  
                                        If err_num Then
                                            chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "D62i : La version d'un fichier de tables externes est incompatible avec la version du module STS no i"
                                        Else
                                            err_num = clef = "D63"      'Condition vérifiée si un fichier de tables externes du module STS no i n'est pas intègre  
                                            If err_num Then
                                                chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "D63i : Un fichier de tables externes du module STS no i n'est pas intègre"
                                            Else
                                                err_num = clef = "D64"          ' Condition vérifiée si un fichier de tables externes du module STS no i n'est pas valide
                                                If err_num Then
                                                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "D64i : Un fichier de tables externes du module STS no i n'est pas valide"
                                                Else
                                                    err_num = clef = "D65"      ' Condition vérifiée si un fichier de tables externes du module STS no i n'est pas complet 
                                                    If err_num Then
                                                        chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "D65i : Un fichier de tables externes du module STS no i n'est pas complet"
                                                    Else
                                                        err_num = clef = "D66"          ' Condition vérifiée si le nom d’un fichier de tables externes du module STS no i est différent de celui indiqué dans son entête              
                                                        If err_num Then
                                                            chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "D66i : Le nom d'un fichier de tables externes du module STS no i est différent de celui indiqué dans son entête"
                                                        Else
                                                            ' &HDFEF is matched earlier as memory saturation, so
                                                            ' this text covers 0xDFE0 to 0xDFEE.
                                                            err_num = clef = "DFE"          ' Condition vérifiée si erreur interne du module STS no i                   
                                                            If err_num Then
                                                                chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "DFEi : Erreur interne du module STS no i"
                                                            Else
                                                                ' Covers 0xE000 to 0xE0FF, with ii being the last
                                                                ' two digits. &HE100, &HE300 and &HE310 are
                                                                ' explicit. Other E1xx and E3xx codes match no range
                                                                ' and end with the bare code text.
                                                                err_num = clef >= "E00" AndAlso clef <= "E0F"   ' Condition vérifiée si groupe 1610 de la prestation ii présentée en entrée incorrect OU incompatibilité 1610/1620/1810 en entrée des STS   
                                                                If err_num Then
                                                                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "E0ii : Groupe 1610 de la prestation ii présentée en entrée incorrect OU incompatibilité 1610/1620/1810 en entrée des STS"
                                                                Else
                                                                    ' Covers 0xE200 to 0xE2FF. The field index is the
                                                                    ' last two hex digits.
                                                                    err_num = clef >= "E20" AndAlso clef <= "E2F"       'Condition vérifiée si Valeur du iième champ incorrecte 
                                                                    If err_num Then
                                                                        chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "E2ii : Valeur du iième champ incorrecte"
                                                                    Else
                                                                        ' F61 to F66 mirror the STS D61 to D66 checks for
                                                                        ' the SSV tables files, with the fourth digit as i.
                                                                        err_num = clef = "F61" ' Condition vérifiée si le fichier contenant les tables SSV, identifié par i est inaccessible 
                                                                        If err_num Then
                                                                            chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "F61i : Le fichier contenant les tables SSV, identifié par i est inaccessible"
                                                                        Else
                                                                            err_num = clef = "F62"          ' Condition vérifiée si le fichier contenant les tables SSV, identifié par i est incompatible avec la bibliothèque 
                                                                            If err_num Then
                                                                                chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "F62i : Le fichier contenant les tables SSV, identifié par i est incompatible avec la bibliothèque"
                                                                                ' Only the F62 text gets these extra lines, each
                                                                                ' joined with vbCrLf. They map the values 0 to 3 of
                                                                                ' the last digit to a file name.
                                                                                chaine = chaine & vbCrLf & "Si n=0, le fichier concerné par l’erreur est tablebin.smc"
                                                                                chaine = chaine & vbCrLf & "Si n=1, le fichier concerné par l’erreur est scripts.sms"
                                                                                chaine = chaine & vbCrLf & "Si n=2, le fichier concerné par l’erreur est tablebin.ssv"
                                                                                chaine = chaine & vbCrLf & "Si n=3, le fichier concerné par l’erreur est script.ssv"
                                                                            Else
                                                                                err_num = clef = "F63"          ' Condition vérifiée si le fichier contenant les tables SSV, identifié par i est non intègre 
                                                                                If err_num Then
                                                                                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "F63i : Le fichier contenant les tables SSV, identifié par i est non intègre"
                                                                                Else
                                                                                    err_num = clef = "F64"          ' Condition vérifiée si le fichier contenant les tables SSV, identifié par i a une structure interne incorrecte 
                                                                                    If err_num Then
                                                                                        chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "F64i : Le fichier contenant les tables SSV, identifié par i a une structure interne incorrecte"
                                                                                    Else
                                                                                        err_num = clef = "F65"          ' Condition vérifiée si des tables du fichier contenant les tables SSV identifié par i n'ont pas pu être chargée  
                                                                                        If err_num Then
                                                                                            chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "F65i : Des tables du fichier contenant les tables SSV identifié par i n'ont pas pu être chargée"
                                                                                        Else
                                                                                            err_num = clef = "F66"          ' Condition vérifiée si le nom du fichier contenant les tables SSV identifié par i présent dans son entête est incorrect 
                                                                                            If err_num Then
                                                                                                chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "F66i : Le nom du fichier contenant les tables SSV identifié par i est incorrect"
                                                                                            Else
                                                                                                ' The explicit &HF800 to &HF810 cases win first. A
                                                                                                ' code such as 0xF805 reaches this range and gets
                                                                                                ' the generic parameter text.
                                                                                                err_num = clef >= "F80" AndAlso clef <= "F8F"           ' Condition vérifiée si erreur de paramètre          
                                                                                                If err_num Then
                                                                                                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur de paramètre"
                                                                                                Else
                                                                                                    ' The text gives i as the code minus F900. For
                                                                                                    ' example, 0xF912 leaves 0x12, so i is group 18.
                                                                                                    err_num = clef >= "F90" AndAlso clef <= "FAF"           ' Condition vérifiée si le ième groupe de données non valide ou mal positionné dans la zone d'entrée
                                                                                                    If err_num Then
                                                                                                        chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "F??? - F900 = i : ième groupe de données non valide ou mal positionné dans la zone d'entrée"
                                                                                                    Else
                                                                                                        ' &HFD00 and &HFDFF are explicit cases, so only
                                                                                                        ' 0xFD01 to 0xFDFE get the iième ARL text.
                                                                                                        err_num = clef >= "FD0" AndAlso clef <= "FDF"           ' Condition vérifiée si le Contenu du iième ARL incorrect ou nombre d'ARL trop important dans le fichier de retour  
                                                                                                        If err_num Then
                                                                                                            chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "FDii : Contenu du iième ARL incorrect"
                                                                                                        Else
                                                                                                            ' The low byte is read as a bitmask of certificates.
                                                                                                            ' Example: 0xFE05 gives "05", so 5 sets bits 1 and 4
                                                                                                            ' and lists AC Root and AMO. 0xFE81 gives 129 and
                                                                                                            ' lists AC Root and "autre certificat". 0xFE00 never
                                                                                                            ' arrives here because an explicit case catches it.
                                                                                                            err_num = clef >= "FE0" AndAlso clef <= "FEF"           ' Condition vérifiée si le si erreur concernant le certificat de chiffrement    
                                                                                                            If err_num Then
                                                                                                                chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Les certificats de chiffrements suivants sont invalides ou périmés :" & vbCrLf
                                                                                                                tmp_err_hexa = Hex(err_Renamed)
                                                                                                                ' HexaSur4 keeps the two-digit slice aligned even
                                                                                                                ' when Hex drops leading zeros.
                                                                                                                Dim hexa_byte As String = Right(Fisisv32.HexaSur4(tmp_err_hexa), 2)
                                                                                                                ' Parses the two hex digits as base 16, giving a
                                                                                                                ' value from 0 to 255.
                                                                                                                Dim num_err As Integer = Convert.ToInt32(hexa_byte, 16)
                                                                                                                ' num_err And 1 yields an Integer, which If converts
                                                                                                                ' to Boolean as nonzero means True. Each test with a
                                                                                                                ' single-bit mask therefore checks exactly that one
                                                                                                                ' bit, and the tests are independent, so several
                                                                                                                ' lines can be added.
                                                                                                                If num_err And 1 Then
                                                                                                                    chaine = chaine & vbTab & "certificat AC Root" & vbCrLf
                                                                                                                End If
                                                                                                                If num_err And 2 Then
                                                                                                                    chaine = chaine & vbTab & "certificat AC Intermédiaire" & vbCrLf
                                                                                                                End If
                                                                                                                If num_err And 4 Then
                                                                                                                    chaine = chaine & vbTab & "certificat AMO" & vbCrLf
                                                                                                                End If
                                                                                                                If num_err And 8 Then
                                                                                                                    chaine = chaine & vbTab & "certificat AMC" & vbCrLf
                                                                                                                End If
                                                                                                                If num_err And 16 Then
                                                                                                                    chaine = chaine & vbTab & "certificat AMO-AMC" & vbCrLf
                                                                                                                End If
                                                                                                                If num_err And 32 Then
                                                                                                                    chaine = chaine & vbTab & "certificat GIE" & vbCrLf
                                                                                                                End If
                                                                                                                If num_err And 64 Then
                                                                                                                    chaine = chaine & vbTab & "certificat Babusiaux" & vbCrLf
                                                                                                                End If
                                                                                                                If num_err And 128 Then
                                                                                                                    chaine = chaine & vbTab & "autre certificat" & vbCrLf
                                                                                                                End If
                                                                                                                ' The certificate list ends with a fixed SSV folder
                                                                                                                ' to inspect and a request to contact the software
                                                                                                                ' publisher.
                                                                                                                chaine = chaine & "voir le dossier : 'C:\Program Files (x86)\santesocial\fsv\1.40.14\ssv'" & vbCrLf
                                                                                                                chaine = chaine & "Veuillez contacter votre éditeur" & vbCrLf
                                                                                                            Else
                                                                                                                ' Every prefix from FF0 to FFF lands here, except
                                                                                                                ' the explicit &HFF00 and &HFF22 to &HFF28 cases,
                                                                                                                ' which were matched earlier.
                                                                                                                err_num = clef >= "FF0" AndAlso clef <= "FFF"           ' Condition vérifiée si erreur interne aux services SESAM-Vitale
                                                                                                                If err_num Then
                                                                                                                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ") : " & chr(13) & chr(10) & "Erreur interne aux services SESAM-Vitale"
                                                                                                                Else
                                                                                                                    ' Fallback when no case or range applies: the label
                                                                                                                    ' and the code in hex and decimal, with no
                                                                                                                    ' description.
                                                                                                                    chaine = "Erreur SESAM-Vitale " & "0x" & Hex(err_Renamed) & " (" & err_Renamed & ")"
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                    End If
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
            End Select
            ' Fnct becomes both the dialog title and the prefix of the file-log line. An empty or
            ' omitted Fnct gives a fixed generic title.
            If Len(Fnct) > 0 Then
                Titre = Fnct
            Else
                Titre = "Une Erreur SESAM-Vitale a été rencontrée"
            End If

            ' Log receives the message on every error path, before the display choice and the
            ' optional file log.
            Call Log(chaine)
            ' bDisplay is a Short converted to Boolean, so any nonzero value shows the dialog.
            ' Pass 0 to only record the text.
            If bDisplay Then
                vVraiFaux = MsgBoxStyle.Exclamation
                ' The caller's cursor is saved and swapped for the default arrow while the modal
                ' box is open, then restored after the user dismisses it.
                cursorsave = Cursor.Current
                Cursor.Current = Cursors.Default
                ' Stored before the modal box opens, so the text is already available when MsgBox
                ' returns.
                SSV_LibelleDerniereErreur = chaine
                ' vVraiFaux holds only the Exclamation style, so the box shows a single OK button.
                msg_err = MsgBox(chaine, vVraiFaux, Titre)
                Cursor.Current = cursorsave
            Else
                ' Silent mode still records the message for later reading through
                ' SSV_LibelleDerniereErreur.
                SSV_LibelleDerniereErreur = chaine
            End If
            ' Any exception from the settings read, opening the file, writing or closing is caught
            ' here, so the file log never stops the code from being returned.
            Try
                ' The extra file log is written only when the LogErreurSV integer in the Options
                ' section of the file named by tcecini reads 1. Default 0 applies when the key is
                ' missing.
                If GetPrivateProfileint("Options", "LogErreurSV", 0, tcecini) = 1 Then
                    If fisisvdossierlog = "" Then
                        ' File number 69 is opened in Append mode, which creates the file if
                        ' needed and adds to its end. It is closed right after writing, so each
                        ' error opens and closes the file once.
                        FileOpen(69, "C:\FISIsv32.log", OpenMode.Append)
                    Else
                        FileOpen(69, fisisvdossierlog & "\FISIsv32.log", OpenMode.Append)
                    End If
                    ' PrintLine adds its own line end, so with the extra vbCrLf each entry is
                    ' followed by a blank line. Multi-line messages keep their own CR LF breaks.
                    PrintLine(69, Titre & " : " & chaine & vbCrLf)

                    FileClose(69)
                End If
            Catch excep As Exception

            End Try
            ' The original code is returned unchanged, so callers can compare the result with 0
            ' just as they would the raw return value.
            TrapSSVError = (err_Renamed)
        End If
    End Function
    ''' <summary>
    ''' Left-pads a hex string with "0" until it has at least four characters: "A3" becomes "00A3"
    ''' and an empty string becomes "0000". Longer inputs, such as the eight digits of a negative
    ''' code, come back unchanged. p is ByRef but never assigned, so the caller's string is not
    ''' altered.
    ''' </summary>
    Function HexaSur4(ByRef p As String) As String
        Dim ret As String
        ret = p
        ' Each pass adds one zero. The loop stops as soon as the length reaches four, so it runs
        ' at most four times.
        While Len(ret) < 4
            ret = "0" & ret
        End While
        HexaSur4 = ret
    End Function
    ''' <summary>
    ''' Calls FISISV_TermLIB and discards its status, so a termination error is neither logged nor
    ''' shown. The SRT, STS and SSV termination entries are not called here.
    ''' </summary>
    Sub LibererResourcesAvantFermeture()

        FISISV_TermLIB()

    End Sub
End Module
