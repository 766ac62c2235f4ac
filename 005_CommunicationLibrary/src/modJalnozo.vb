' Keeps the receiving side's shared state in module-level fields and turns one patient block, read
' line by line from file number 1, into database records. When the caller has matched a patient,
' AjoutFichierHPRIMPatientTrouve writes a numbered text file with the header, the patient fields
' and the block's ordinary lines. It then saves a correspondence row and a history row and passes
' them on to CreerObjetIxraNixDansConsult and, optionally, BioIntegerDansIxraNix. When no patient
' matched, AjoutHistoriquePatientNonTrouve saves only a history row marked as not found. Both
' routines read sender and patient fields such as emetin, medin and nompat, which must be filled
' before either is called.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Teleservices
Imports Teleservices.structures_publiques_generales
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.IO.Ports
Imports VB = Microsoft.VisualBasic

Partial Public Module modJalnozo

    ''' <summary>
    ''' Native entry point that returns an Integer status; both strings are passed ByRef, so the
    ''' library may write back into them.
    ''' </summary>
    Private Declare Function APICdecrypter2 Lib "dllapi.dll" (ByRef FileName As String, ByRef KeyFolderPath As String, ByVal verbose As Integer) As Integer

    ''' <summary>
    ''' Status codes for the native call. Some values are shared: kHdlNil and
    ''' kNonApicryptedAttachement are both -11, and kEncapsulationFailed and kDEJATRANSITE are both
    ''' -12, so a returned -11 or -12 alone does not tell which meaning applies.
    ''' </summary>
    Private Const kNoErr As Integer = 0
    Private Const kFrameTooShort As Integer = -4 ' The Header of END Attachement was not present
    Private Const KeyNotFoundErr As Integer = -5 ' Unable to find a proper key for decryption
    Private Const kBadKeyHeader As Integer = -6 ' Decrypted code seems invalid
    Private Const kMemErr As Integer = -7 ' Memory Shortage
    Private Const kOffsetOutOfRangeErr As Integer = -8
    Private Const kFrameTooLong As Integer = -9 ' Attachement To long
    Private Const kAttachmentToBig As Integer = -10
    Private Const kHdlNil As Integer = -11
    Private Const kEncapsulationFailed As Integer = -12 ' Unable to Encrypt the Attachement
    Private Const kOtherErr As Integer = -1

    Private Const kNonApicryptedAttachement As Integer = -11
    Private Const kDEJATRANSITE As Integer = -12
    Private Const kErrFileCantBeCreated As Integer = -13
    Private Const kErrLZOCompress As Integer = -14 ' Error during compressing the attachement to be encrypted
    Private Const kErrLZOInit As Integer = -15 ' Error during initialising LZO library
    Private Const kFormatNonDisponible As Integer = -16

    Private Const sUnlockCodeMail As String = "MAIL_UNLOCK_CODE_PLACEHOLDER"
    Private m_varChemin_apicrypt As String
    <VBFixedString(256)> Public wentete256 As String
    Public otlb As New TLB_Outils
    Public rsjc As DAO.Recordset
    Public dbjc As DAO.Database
    Public prsdata1 As DAO.Recordset
    Public prsdata2 As DAO.Recordset
    Public prsdata3 As DAO.Recordset
    Public prsdata5 As DAO.Recordset
    Public crsdata2 As DAO.Recordset
    Public crsdata3 As DAO.Recordset
    Public encoreresul As Boolean
    Public premfois As Boolean
    Public cheminbase As String
    Public entete256 As New VB6.FixedLengthString(256)
    Public patientsuivant As Boolean
    ''' <summary>
    ''' In VB.NET the trailing As type applies to every name in the list, so both are Integer; the
    ''' same holds for the String and Short lists that follow.
    ''' </summary>
    Public sommedesdataentree, lgdesdataentree As Integer
    Public port, parite, bits, nstop, hands, vitesse, motpass As String
    Public initok As Boolean    ' vrai si configuration ok
    Public pacmaxl, pactime, pacnpad, pacpadc, paceol, pacqctl, pacqbin As Short
    Public pacchkt, pacrept As Short
    Public paccapa As Byte
    Public typchk As Short
    Public etinit As Short
    Public fileok As Boolean
    Public filnam As String
    Public pasnoseq As Boolean
    Public outseq As Short
    Public outchk As Short
    Public incheck As Short
    Public attrib As String
    ' canaux de communication

    Public Const bufinlen As Short = 10000
    Public trouveOK As Boolean
    Public modem As Boolean
    Public etcomm As Short
    ''' <summary>
    ''' The bound is the upper index, so with bufinlen = 10000 the buffer holds 10001 bytes, indices
    ''' 0 to 10000.
    ''' </summary>
    Public bufin(bufinlen) As Byte
    Public linein As String
    Public longin As Double
    Public timeout2 As Boolean
    Public noseq As Short
    Public prevseq As Short
    Public typpac As New VB6.FixedLengthString(1)
    ''' <summary>
    ''' Indices 0 to 50, so 51 entries.
    ''' </summary>
    Public Nommed(50) As String
    Public oldbuf As String, databuf As String
    Public charet1, charet2, charet3 As Short
    Public repeat As Short
    'orientation des fichiers
    Public controlfic As Boolean
    Public repertoire As String
    Public repertoiretemp As String
    Public repertoireapp As String
    Public repertoirehprim As String
    Public ixranixini As String
    Public hprim As Boolean

    ' Declaration des variables liées au lecteur d'entete

    Public entete As String
    Public indexent As Integer

    Public ie As Short   'bytes du buffer d'entrée
    Public emetin, cabin, medin As String
    Public notabin As Short
    Public versin As Short
    Public restein As String
    Public databrut As New VB6.FixedLengthString(1)
    Public datafinal As New VB6.FixedLengthString(1)
    Public inddec As Short
    Public etahdec As Short
    Public paraction As Short

    Public sel2, sel3, sel4 As String
    ''' <summary>
    ''' Each table is indexed 0 to 255.
    ''' </summary>
    Public tab1(255) As Short, tab2(255) As Short, tab3(255) As Short, tab4(255) As Short
    Public abandon As Boolean
    Public clause As String
    Public mydbf As DAO.Database
    Public mydbh As DAO.Database
    Public codpat As String
    Public chinit1 As String
    Public chinit2 As String
    Public chinit3 As String
    Public dernierereception As DateTime
    Public dernieranalyserep As DateTime
    Public derniererecupbioserveur As DateTime
    Public ReceptionBioserveurEC As Boolean


    Public modeaff As Short
    Public genererlog As Short
    Public modedebug As Short

    Public Const id_sujet_auto As String = "AUTO"

    Public id_sujet As String
    Public id_ct As String
    Public id_cd As String

    Public nom_fichier_origine As String
    Public ext_fichier_origine As String

    Public mydynaf1 As DAO.Recordset      'pour cherche clé patient
    Public mydynaf2 As DAO.Recordset      'pour enrgistrer clé patient
    Public nompat As String
    Public prepat As String
    Public adr1pat As String
    Public adr2pat As String
    Public cpvilpat As String
    Public dnaipat As String
    Public secupat As String
    Public dospat As String
    Public datdospat As String
    Public corespat As String
    Public prespat As String


    'variables pour le connecteur de documents scannés
    Public aj_numero_historique As Integer
    Public aj_repertoire_data As String


    Public medpass As String
    Public medbase As String
    Public medrep As String
    Public medGenererBio As Boolean
    Public medPrescripteurBio As String
    Public medModeObjetConsult As Short


    Public depla As Integer

    Public fichiers_a_traiter() As String
    Public nb_fichiers_a_traiter As Integer

    Public fichiers_a_supprimer() As String
    Public nb_fichiers_a_supprimer As Integer

    ''' <summary>
    ''' Incremented before each use, so the first file written in a run is numbered 2, giving
    ''' FH000002.txt.
    ''' </summary>
    Public identcorrespondance As Integer = 1

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to the port's and the timer's events.
    ''' </summary>
    Public WithEvents SerialPort1 As New SerialPort
    Public WithEvents Timer1 As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Preconditions: mydbf is open, mydynaf1 is positioned on the matched patient, whose
    ''' identifiant is stored in both rows, and file number 1 is open at this patient's lines.
    ''' medrep must end with a path separator, because the file name is appended to it directly.
    ''' </summary>
    Public Sub AjoutFichierHPRIMPatientTrouve()
        Dim fichier As String
        Dim mavar As Object
        Dim rshist As DAO.Recordset
        Dim i As Integer
        Dim c As String
        Dim lg As Integer

        ' Opened first, but the new correspondence row is added only after the file is complete.
        mydynaf2 = mydbf.OpenRecordset("correspondance", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' This shared counter becomes both the file name suffix and the identcorrespondance
        ' column, which keeps the two in step.
        identcorrespondance = identcorrespondance + 1

        ' A missing folder is replaced by the fixed path.
        If Not IO.Directory.Exists(medrep) Then medrep = "c:\ixranix\data\"
        aj_repertoire_data = medrep
        ' Six digits with zero padding: a medrep of c:\data\ and a counter of 42 give
        ' c:\data\FH000042.txt.
        fichier = medrep & "FH" & VB6.Format(identcorrespondance, "000000") & ".txt"

        ' Opened as file number 4; the loop below writes to it one character at a time.
        FileOpen(4, fichier, OpenMode.Binary, OpenAccess.Write)


        Try
            ' The header and each of the eleven patient fields are passed to ecritsor with CR LF
            ' appended, in a fixed order.
            mavar = entete & vbCrLf
            ecritsor(mavar)
            mavar = nompat & vbCrLf
            ecritsor(mavar)
            mavar = prepat & vbCrLf
            ecritsor(mavar)
            mavar = adr1pat & vbCrLf
            ecritsor(mavar)
            mavar = adr2pat & vbCrLf
            ecritsor(mavar)
            mavar = cpvilpat & vbCrLf
            ecritsor(mavar)
            mavar = dnaipat & vbCrLf
            ecritsor(mavar)
            mavar = secupat & vbCrLf
            ecritsor(mavar)
            mavar = dospat & vbCrLf
            ecritsor(mavar)
            mavar = datdospat & vbCrLf
            ecritsor(mavar)
            mavar = corespat & vbCrLf
            ecritsor(mavar)
            mavar = prespat & vbCrLf
            ecritsor(mavar)

            patientsuivant = False
            ' Cleared so the loop runs for this patient; it is set again only when the patient end
            ' marker is read.
            mydbh = DAODBEngine_definst.OpenDatabase(cheminbase)
            ' AddNew starts the history row here so its numero can go to BioStockerSegmentHPRIM
            ' while lines are read; the row is saved only at the Update further down.
            rshist = mydbh.OpenRecordset("historique", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rshist.AddNew()

            ' Reads until file number 1 runs out or the patient end marker appears.
            While Not EOF(1) And patientsuivant = False
                mavar = getligne()
                ' Ordinary lines are copied character by character and end with CR LF; lines
                ' starting with TEX, RES or *** are never copied. This test is case-sensitive, so
                ' a line starting with tex is copied.
                If Mid(mavar, 1, 3) <> "TEX" And Mid(mavar, 1, 3) <> "RES" And Mid(mavar, 1, 3) <> "***" Then
                    lg = Len(mavar)
                    For i = 1 To lg
                        c = Mid(mavar, i, 1)
                        FilePut(4, c)
                    Next i
                    c = vbCr   'retour chariot
                    FilePut(4, c)
                    c = vbLf
                    FilePut(4, c)
                Else
                    'v 19.4.2
                    'enregistrement résultats + intégration Biologie
                    If UCase(VB.Left(mavar, 3)) = "TEX" Or UCase(VB.Left(mavar, 3)) = "RES" Then
                        If medGenererBio = True Then
                            BioStockerSegmentHPRIM(mydbh, ZeroSiNull(rshist.Fields!numero), mavar)
                        End If
                    End If

                    ' The end-of-file marker only clears encoreresul and does not stop the loop.
                    ' Its first 11 characters are ****FINFICH, not ****FIN****, so reading goes on
                    ' until EOF or a later patient end marker.
                    If Len(mavar) >= 18 Then
                        If Mid(mavar, 1, 18) = "****FINFICHIER****" Then
                            encoreresul = False
                        End If
                    End If
                    If Len(mavar) >= 11 Then
                        ' Only this marker ends the current patient, leaving the remaining lines
                        ' for the next call.
                        If Mid(mavar, 1, 11) = "****FIN****" Then patientsuivant = True
                    End If
                End If
            End While
            c = ""

        Catch ex As Exception
            ' On any failure file 4 is closed before the exception is rethrown, so a later call
            ' can reuse the same file number.
            FileClose(4)
            Throw
        End Try

        FilePut(4, c)
        FileClose(4)

        mydynaf2.AddNew()
        mydynaf2.Fields("identcorrespondance").Value = identcorrespondance
        ' The same identifiant is written to the history row's patient column below.
        mydynaf2.Fields("identifiant").Value = mydynaf1.Fields("identifiant").Value    ''correspondance au destinataire car le medecin traitant n'est pas le destinataire ???
        mydynaf2.Fields("nom").Value = "Résultat d'examen du " & VB6.Format(Now, "dd/mm/yyyy")
        mydynaf2.Fields("nomfichier").Value = fichier
        rshist.Fields("Date").Value = Today
        rshist.Fields("heure").Value = TimeOfDay
        rshist.Fields("emetteur").Value = VB.Left(emetin, 30)
        rshist.Fields("ldest").Value = VB.Left(cabin, 30)
        rshist.Fields("mdest").Value = VB.Left(medin, 30)

        ' When no subject or content identifiers are set, the row is marked AUTO and the original
        ' file name and extension fill the content columns, cut to 100 characters; otherwise the
        ' three identifiers are stored as they are.
        If id_sujet = "" And id_ct = "" And id_cd = "" Then
            rshist.Fields("sujetmessage").Value = id_sujet_auto
            rshist.Fields("contentType").Value = VB.Left(nom_fichier_origine, 100)
            rshist.Fields("contentdescription").Value = VB.Left(ext_fichier_origine, 100)
        Else
            rshist.Fields("sujetmessage").Value = id_sujet
            rshist.Fields("contentType").Value = id_ct
            rshist.Fields("contentdescription").Value = id_cd
        End If


        ' etat 0 and DansFM True mark the matched case; the not-found routine writes etat 1 and
        ' DansFM False.
        rshist.Fields("etat").Value = 0
        rshist.Fields("DansFM").Value = True
        rshist.Fields("baseixranix").Value = medbase
        rshist.Fields("dataixranix").Value = medrep
        rshist.Fields("patient").Value = mydynaf1.Fields("identifiant").Value
        rshist.Fields("Type").Value = "Résultat d'examen"
        rshist.Fields("nompatient").Value = VB.Left(Trim(nompat), 50)
        rshist.Fields("prenompatient").Value = VB.Left(Trim(prepat), 50)
        ' A birth date that is not a valid date leaves the column unset instead of being assigned.
        If IsDate(dnaipat) Then
            rshist.Fields("dnaisspatient").Value = dnaipat
        End If
        rshist.Fields("secupatient").Value = VB.Left(Trim(secupat), 50)
        rshist.Fields("fichier").Value = fichier

        ' The status names biology only when medGenererBio is set, the same condition that runs
        ' BioIntegerDansIxraNix below.
        If medGenererBio = True Then
            rshist.Fields("statut").Value = "OK (Biologie, Corresp.)"
        Else
            rshist.Fields("statut").Value = "OK (Correspondances)"
        End If

        ' The aj_ variables are copied from the pending row before Update, so they hold the
        ' trimmed and truncated values just assigned.
        aj_numero_historique = rshist.Fields("numero").Value
        aj_emetteur = rshist.Fields("emetteur").Value
        aj_ldest = rshist.Fields("ldest").Value
        aj_mdest = rshist.Fields("mdest").Value
        aj_nom_patient = rshist.Fields("nompatient").Value
        aj_prenom_patient = rshist.Fields("prenompatient").Value
        aj_secu_patient = rshist.Fields("secupatient").Value
        aj_dnaiss_patient = rshist.Fields("dnaisspatient").Value

        Dim reponse As Boolean
        ' Both rows are saved before CreerObjetIxraNixDansConsult and BioIntegerDansIxraNix run.
        mydynaf2.Update(DAO.UpdateCriteria.dbUpdateRegular)
        rshist.Update(DAO.UpdateCriteria.dbUpdateRegular)

        Try

        Catch ex As Exception
        End Try

        ' Receives the same identcorrespondance number that names the file and the correspondence
        ' row.
        CreerObjetIxraNixDansConsult(medModeObjetConsult, mydbf, mydynaf1.Fields("identifiant").Value, identcorrespondance)

        If medGenererBio = True Then
            'MaJ statut – IntégrationBio
            reponse = BioIntegerDansIxraNix(mydbh, mydbf, aj_numero_historique, mydynaf2.Fields("identcorrespondance").Value, medPrescripteurBio)
            mavar = "          Résultat de l'intégration dans IxraNix : OK (Biologie, Corresp.)"
            Outils.Log(mavar)
        Else
            mavar = "          Résultat de l'intégration dans IxraNix : OK (Correspondances)"
            Outils.Log(mavar)
        End If

        Try

        Catch ex As Exception
        End Try

        ' mydynaf1 is closed here even though the caller opened it, so it cannot be used after
        ' this call; mydbf stays open, while mydbh is closed and cleared.
        mydynaf1.Close()
        mydynaf2.Close()
        rshist.Close()
        rshist = Nothing
        mydbh.Close()
        mydbh = Nothing
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub

    End Sub

    ''' <summary>
    ''' Saves one history row for a block whose patient could not be matched; no file and no
    ''' correspondence row are written. It opens mydbh on cheminbase and fills the sender,
    ''' identifier and patient columns the same way as the matched routine.
    ''' </summary>
    Public Sub AjoutHistoriquePatientNonTrouve(ByVal fichier As String)
        mydbh = DAODBEngine_definst.OpenDatabase(cheminbase)

        Dim rshist As DAO.Recordset
        rshist = mydbh.OpenRecordset("historique", DAO.RecordsetTypeEnum.dbOpenDynaset)

        rshist.AddNew()
        rshist.Fields("Date").Value = Today
        rshist.Fields("heure").Value = TimeOfDay
        rshist.Fields("emetteur").Value = VB.Left(emetin, 30)
        rshist.Fields("ldest").Value = VB.Left(cabin, 30)
        rshist.Fields("mdest").Value = VB.Left(medin, 30)
        rshist.Fields("statut").Value = "Patient non trouvé"

        If id_sujet = "" And id_ct = "" And id_cd = "" Then
            rshist.Fields("sujetmessage").Value = id_sujet_auto
            rshist.Fields("contentType").Value = VB.Left(nom_fichier_origine, 100)
            rshist.Fields("contentdescription").Value = VB.Left(ext_fichier_origine, 100)
        Else
            rshist.Fields("sujetmessage").Value = id_sujet
            rshist.Fields("contentType").Value = id_ct
            rshist.Fields("contentdescription").Value = id_cd
        End If

        ' etat 1, DansFM False and patient 0 set this row apart from the matched case.
        rshist.Fields("etat").Value = 1
        rshist.Fields("DansFM").Value = False
        rshist.Fields("baseixranix").Value = medbase
        rshist.Fields("dataixranix").Value = medrep
        ' The log line is written before the row is saved, so it appears even if the Update later
        ' fails.
        Dim resultat As Object = "          Résultat de l'intégration dans IxraNix : Patient non trouvé"
        Outils.Log(resultat)

        rshist.Fields("patient").Value = 0
        rshist.Fields("Type").Value = "Résultat d'examen"
        rshist.Fields("nompatient").Value = VB.Left(Trim(nompat), 50)
        rshist.Fields("prenompatient").Value = VB.Left(Trim(prepat), 50)
        If IsDate(dnaipat) Then
            rshist.Fields("dnaisspatient").Value = dnaipat
        End If
        rshist.Fields("secupatient").Value = VB.Left(Trim(secupat), 50)
        ' echappee le fichier ou il a été vu rejete en cas de traitement spécial

        If fichier.Length > 0 Then
            rshist.Fields("fichier").Value = fichier
        End If

        ' The recordset is closed here, while mydbh is left open.
        rshist.Update(DAO.UpdateCriteria.dbUpdateRegular)
        rshist.Close()
        rshist = Nothing
        Exit Sub

    End Sub

End Module
