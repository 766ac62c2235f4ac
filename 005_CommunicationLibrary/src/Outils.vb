' Shared helpers for the communication module, which read settings from the INI file named by
' Filenameini and from DAO databases, and keep process-wide state in public fields.
' OuvrirBaseJalnozo must run before LireParametreJalnozo, because it is what opens JalnozoDb.
' InitRepertoires must run before Log writes to disk, because it sets repertoireapp.
' openDatabaseMdbOuSql sets the shared dbOptions, which CreerObjetIxraNixDansConsult then passes
' to its recordsets. Log hands every line to Communication_librairie, and OuvrirBaseJalnozo calls
' it too, so that object must be set before either is used.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DAO
Imports Teleservices

Public Module Outils
    ''' <summary>
    ''' The header is built from space-padded blocks, and each field's place comes from its padding,
    ''' so a new value must keep the same width. Its LABOFISI, CABFISI and FISI values are the same
    ''' three that OuvrirBaseJalnozo looks up in the parametres table.
    ''' </summary>
    Public Const ENTETE_HPRIM_DEFAUT As String = "LABOFISI                                CABFISI                                 " & _
                                        "FISI                                    0000                                    " & _
                                        "                                                                                " & _
                                        "                                                                                "
    Public Const FIN_HPRIM_DEFAUT = "****FINFICHIER****"
    Public Const titre As String = "Module de communication IxraNix"
    Public Const LIB_PATIENT_INCONNU As String = "Patient non trouvé"
    Public Const LIB_PATIENT_NON_SPECIFIE As String = "Patient non spécifié"
    Public Const LIB_NOLIC_SYNCHRO As String = "Pas de licence d'utilisation"
    Public Const LIB_OK As String = "OK"
    ''' <summary>
    ''' These prefixes are followed by a date; CreerObjetIxraNixDansConsult appends today's date as
    ''' dd/mm/yyyy to TITRE_FICHIER_HPRIM.
    ''' </summary>
    Public Const TITRE_FICHIER_HPRIM As String = "Résultat d'examen du "
    Public Const TITRE_FICHIER_NON_HPRIM As String = "Fichier reçu le "
    Public Const TITRE_COURRIER_HPRIM As String = "Courrier reçu le "
    Public Const TITRE_CRO_HPRIM As String = "C.R.O. reçu le "
    ''' <summary>
    ''' These are the ANSI "A" entry points taking String buffers, so callers must pass a buffer
    ''' already filled to the needed length (findexename uses 260 null characters) and cut the
    ''' result at the returned length or the first null.
    ''' </summary>
    Public Declare Function GetTempPath Lib "KERNEL32" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "KERNEL32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFilename As String) As Integer
    Public Declare Function FindExecutable Lib "shell32.dll" Alias "FindExecutableA" (ByVal lpFile As String, ByVal lpDirectory As String, ByVal lpResult As String) As Integer
    Public Declare Function OpenProcess Lib "KERNEL32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer
    Public Declare Function CloseHandle Lib "KERNEL32" (ByVal hObject As Integer) As Integer
    Public Declare Function GetWinPlatform Lib "VB5STKIT.DLL" () As Integer
    Public Declare Function GetWindowsDirectory Lib "KERNEL32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetSystemDirectory Lib "KERNEL32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetDiskFreeSpace Lib "KERNEL32" Alias "GetDiskFreeSpaceA" (ByVal lpRootPathName As String, ByRef lpSectorsPerCluster As Integer, ByRef lpBytesPerSector As Integer, ByRef lpNumberOfFreeClusters As Integer, ByRef lpTotalNumberOfClusters As Integer) As Integer
    ''' <summary>
    ''' The members are numbered from 0, so INACTIF is 0; the mode_hprimnet field holds one of them.
    ''' </summary>
    Public Enum MODE_HPMn
        INACTIF
        SERMENTIS
        WANADOOSANTE
        DOCTEURNET
        DOCTEURNET_HPRIM

    End Enum
    ''' <summary>
    ''' In VB.NET a single As clause types every name in the list, so all six of these are String;
    ''' nothing in this module reads or writes them.
    ''' </summary>
    Public integ_nom, integ_prenom, integ_dnaiss, integ_secu, integ_ct, integ_cd As String
    Public integ_identifiant As Integer
    Public integ_bd As Database
    Public integ_nouveaupatient As Boolean
    Public integ_numMess As String
    ''' <summary>
    ''' This is set by OuvrirBaseJalnozo and read by LireParametreJalnozo, which fails into its
    ''' error handler while it is Nothing.
    ''' </summary>
    Public JalnozoDb As DAO.Database
    Public msg_envoyes As Integer
    ''' <summary>
    ''' This is replaced on every ODBC call to openDatabaseMdbOuSql and is left unchanged on the mdb
    ''' path.
    ''' </summary>
    Public g_ws As DAO.Workspace
    Public Const PROCESS_QUERY_INFORMATION As Short = &H400S
    Public bTraitementEC As Boolean
    Public Communication_librairie As Communication_Interface
    Public mode_hprimnet As MODE_HPMn
    ''' <summary>
    ''' The method reads column param from the first row of the whole table, so it suits single-row
    ''' settings tables. A missing table or column, an empty table or an unopened JalnozoDb all lead
    ''' to L0, which shows a message box and returns "" instead of raising.
    ''' </summary>
    Public Function LireParametreJalnozo(ByRef table As String, ByRef param As String) As Object
        Dim champVal As Object
        Dim crsJalnozo As DAO.Recordset = Nothing
        On Error GoTo L0
        crsJalnozo = JalnozoDb.OpenRecordset("select * from [" & table & "]")
        champVal = videsinull(crsJalnozo.Fields(param))
        If modedebug <> 0 Then Log("[" & table & "]." & param & "=" & champVal)
        crsJalnozo.Close()
        crsJalnozo = Nothing
        Return champVal
L0:
        MsgBox("Erreur " & Err.Number & " dans la fonction LireParametreJalnozo pendant la lecture du paramètre [" & table & "]." & param & vbCrLf & ErrorToString, MsgBoxStyle.Critical, "Erreur du module de communication")
        If crsJalnozo IsNot Nothing Then
            crsJalnozo.Close()
            crsJalnozo = Nothing
        End If
        Return ""
    End Function
    ''' <summary>
    ''' Quotes in the three keys are doubled before being put in SQL, so labo L'AB becomes 'L''AB'.
    ''' With no matching row the method returns defaut; otherwise it returns the field from the
    ''' first match. There is no error handler, so a bad column name raises to the caller.
    ''' </summary>
    Public Function LireParametreLCMJalnozo(ByRef dbkermed As DAO.Database, ByRef labo As String, ByRef cab As String, ByRef med As String, ByRef nom As String, ByRef defaut As String) As String
        Dim crs As DAO.Recordset = Nothing
        Dim valeur As String
        crs = dbkermed.OpenRecordset("SELECT * from parametres WHERE laboratoire='" & Replace(labo, "'", "''") & "' AND medecin='" & Replace(med, "'", "''") & "' AND cabinet='" & Replace(cab, "'", "''") & "'")
        If crs.EOF Then
            valeur = defaut
        Else
            valeur = crs.Fields(nom).Value
        End If
        crs.Close()
        crs = Nothing
        Return valeur
    End Function
    ''' <summary>
    ''' The key is built as labo_cab_med_nom in section LCM; labo L1, cab C2, med M3 and nom port
    ''' give key L1_C2_M3_port. The API returns the number of characters copied, and Left trims the
    ''' 1000-space buffer to that, so values longer than 999 characters are cut off.
    ''' </summary>
    Public Function LireParametreLCM(ByRef labo As String, ByRef cab As String, ByRef med As String, ByRef nom As String, ByRef defaut As String) As String
        Dim nb As Integer
        Dim sectionkermed As String
        Dim chainevaleur As String
        sectionkermed = labo & "_" & cab & "_" & med & "_"
        chainevaleur = New String(" "c, 1000)
        nb = GetPrivateProfileString("LCM", sectionkermed & nom, defaut, chainevaleur, 1000, Filenameini)
        Return Left(chainevaleur, nb)
    End Function
    ''' <summary>
    ''' The key format must match LireParametreLCM's for written values to be read back; the API's
    ''' return value is kept in nb but never checked.
    ''' </summary>
    Public Sub EcrireParametreLCM(ByRef labo As String, ByRef cab As String, ByRef med As String, ByRef nom As String, ByRef valeur As String)
        Dim nb As Integer, sectionkermed As String
        sectionkermed = labo & "_" & cab & "_" & med & "_"
        nb = WritePrivateProfileString("LCM", sectionkermed & nom, valeur, Filenameini)
    End Sub
    ''' <summary>
    ''' The table must exist, because TableDefs(table) raises on a missing name instead of letting
    ''' the method return False.
    ''' </summary>
    Public Function FieldExist(ByVal database As DAO.Database, ByVal table As String, ByVal field_name As String) As Boolean
        For Each fld As DAO.Field In database.TableDefs(table).Fields
            If fld.Name = field_name Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Startup runs in this order: read the database path from the INI file, wait for the file,
    ''' open it, check the fixed association, and make sure patientCorresp exists.
    ''' </summary>
    Public Sub OuvrirBaseJalnozo()
        Dim result As Integer
        Dim chainebase As New VB6.FixedLengthString(255)
        chainebase.Value = Space(255)
        ' This first read uses an empty default only to detect a missing key (result 0). The
        ' warning does not stop the code; the second read falls back to c:\Ixranix\bd.
        result = GetPrivateProfileString("database", "chemin", "", chainebase.Value, 255, Filenameini)
        If result = 0 Then MsgBox("Le fichier fhprim.ini passé en argument ne semble pas valide..." & vbCrLf & _
                "Vérifiez votre configuration...", MsgBoxStyle.Critical, titre)
        result = GetPrivateProfileString("database", "chemin", "c:\Ixranix\bd", chainebase.Value, 255, Filenameini)
        cheminbase = Left(chainebase.Value, result)
        ' A folder path ending in "bd" becomes the path of jalnozo.mdb inside it, but only if that
        ' file exists.
        If Right(cheminbase, 2) = "bd" Then
            If Dir(cheminbase & "\jalnozo.mdb") <> "" Then cheminbase = cheminbase & "\jalnozo.mdb"
        End If
        ' The loop polls up to 90000 times, calling DoEvents between checks, and stops as soon as
        ' the file appears. There is no sleep, so how long the wait lasts depends on how fast
        ' those iterations run.
        If Dir(cheminbase) = "" Then
            Dim j As Integer
            For j = 1 To 90000
                Application.DoEvents()
                If Dir(cheminbase) <> "" Then Exit For
            Next
        End If
        If Dir(cheminbase) = "" Then
            MsgBox("Chemin de la base de données JALNOZO invalide : fichier " & cheminbase & " introuvable." & vbCrLf & vbCrLf & "Vérifiez le fichier fhprim.ini utilisé...", MsgBoxStyle.Critical, titre)
            Communication_librairie.fermerApplication()
        End If
        ' crsdata2 is left open here as a shared dynaset over parametres; this method never closes
        ' it.
        JalnozoDb = DAODBEngine_definst.OpenDatabase(cheminbase)
        crsdata2 = JalnozoDb.OpenRecordset("select * from parametres", RecordsetTypeEnum.dbOpenDynaset)

        Dim crs_labofichehtml As DAO.Recordset
        ' Three checks run in turn: the row exists, its bdd file exists, and its chemdata folder
        ' exists. Only the first failing check gives a warning, and none of them stops startup.
        crs_labofichehtml = JalnozoDb.OpenRecordset("SELECT parametres.* from parametres WHERE laboratoire='" & "LABOFISI" & "' AND medecin='" & "FISI" & "' AND cabinet='" & "CABFISI" & "'")
        If crs_labofichehtml.EOF Then
            MsgBox("ATTENTION : l'association " & "LABOFISI" & "/" & "CABFISI" & "/" & "FISI" & " n'existe pas." & vbCrLf & _
                "Vérifiez votre configuration dans Paramètres/Paramètres du module de communication/Mots de passe." & vbCrLf & vbCrLf & _
                "Vous ne devez pas utiliser le module de communication avant d'avoir résolu ce problème...", MsgBoxStyle.Exclamation, titre)
        ElseIf Dir(crs_labofichehtml.Fields("bdd").Value) = "" Then
            MsgBox("ATTENTION : le chemin de la base de données correspondant à " & "LABOFISI" & "/" & "CABFISI" & "/" & "FISI" & " est incorrect." & vbCrLf & _
                "Vérifiez votre configuration dans Paramètres/Paramètres du module de communication/Mots de passe." & vbCrLf & vbCrLf & _
                "Vous ne devez pas utiliser le module de communication avant d'avoir résolu ce problème...", MsgBoxStyle.Exclamation, titre)
        Else
            If Not Directory.Exists(crs_labofichehtml.Fields("chemdata").Value) Then
                MsgBox("ATTENTION : le chemin des données correspondant à " & "LABOFISI" & "/" & "CABFISI" & "/" & "FISI" & " est incorrect." & vbCrLf & _
                    "Vérifiez votre configuration dans Paramètres/Paramètres du module de communication/Mots de passe." & vbCrLf & vbCrLf & _
                    "Vous ne devez pas utiliser le module de communication avant d'avoir résolu ce problème...", MsgBoxStyle.Exclamation, titre)
            End If
        End If
        crs_labofichehtml.Close()
        crs_labofichehtml = Nothing


        Try
            ' The table is created with an auto-increment num, nom_pat_labo as text of up to 100
            ' characters, and num_pat_IxraNix, all three required. The primary unique index on num
            ' is added after the table is appended to the database. Any exception is caught and
            ' ignored, so startup goes on either way.
            If Not checkExistTable(JalnozoDb, "patientCorresp", False) Then ' il faut creer la table
                Dim table As TableDef
                Dim field As DAO.Field
                table = JalnozoDb.CreateTableDef("patientCorresp")
                field = table.CreateField("num", DataTypeEnum.dbLong)
                field.Attributes = field.Attributes Or DAO.FieldAttributeEnum.dbAutoIncrField
                field.Required = True
                table.Fields.Append(field)
                field = table.CreateField("nom_pat_labo", DataTypeEnum.dbText, 100)
                field.Required = True
                table.Fields.Append(field)
                field = table.CreateField("num_pat_IxraNix", DataTypeEnum.dbLong)
                field.Required = True
                table.Fields.Append(field)
                JalnozoDb.TableDefs.Append(table)

                Dim Index As DAO.Index
                Index = table.CreateIndex("num")
                Index.Fields.Append(Index.CreateField("num"))
                Index.Primary = True
                Index.Unique = True
                table.Indexes.Append(Index)
            End If
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' For an application folder C:\App this gives C:\App\Temp\ and C:\App\HPRIM (with no trailing
    ''' backslash) and C:\App\. A folder that cannot be created only raises a message box, and the
    ''' path variable is still set.
    ''' </summary>
    Public Sub InitRepertoires()
        repertoiretemp = My.Application.Info.DirectoryPath
        If Right(repertoiretemp, 1) <> "\" Then repertoiretemp = repertoiretemp & "\"
        repertoiretemp = repertoiretemp & "Temp\"
        If Not Directory.Exists(repertoiretemp) Then
            Try
                MkDir(repertoiretemp)
            Catch ex As Exception
                MsgBox("impossible de creer le repertoire :  " & repertoiretemp)
            End Try

        End If

        repertoirehprim = My.Application.Info.DirectoryPath
        If Right(repertoirehprim, 1) <> "\" Then repertoirehprim = repertoirehprim & "\"
        repertoirehprim = repertoirehprim & "HPRIM"
        If Not Directory.Exists(repertoirehprim) Then
            Try
                MkDir(repertoirehprim)
            Catch ex As Exception
                MsgBox("impossible de creer le repertoire : " & repertoirehprim)
            End Try
        End If
        repertoireapp = My.Application.Info.DirectoryPath
        If Right(repertoireapp, 1) <> "\" Then repertoireapp = repertoireapp & "\"
    End Sub
    ''' <summary>
    ''' Only non-blank text gets the date and time prefix; blank text is passed on unchanged.
    ''' Because chaine is ByRef, the caller's variable ends up holding the prefixed text. File
    ''' number 3 is fixed, so it must not already be open elsewhere when genererlog is non-zero.
    ''' </summary>
    Public Sub Log(ByRef chaine As Object)
        If Len(Trim(chaine)) > 0 Then chaine = Today & " " & TimeOfDay & " : " & chaine
        Communication_librairie.addLog(chaine)
        Application.DoEvents()
        If genererlog <> 0 Then
            FileOpen(3, repertoireapp & "FISI_HPRIMnet.log", OpenMode.Append)
            PrintLine(3, chaine)
            FileClose(3)
        End If
    End Sub
    ''' <summary>
    ''' Opening for Append creates the file when it is missing, so a free path gives False and
    ''' leaves an empty file behind. Any failure, such as a sharing violation, a missing folder or
    ''' denied access, gives True.
    ''' </summary>
    Public Function EnCoursUtilisation(ByRef p As Object) As Boolean
        On Error GoTo L0
        FileOpen(69, p, OpenMode.Append)
        FileClose(69)
        Return False
L0:
        Return True
    End Function
    ''' <summary>
    ''' Each quote, bracket or double quote becomes one space, so the length stays the same; for
    ''' example d'Arc [x] becomes d Arc  x . Because j is a Short, input longer than 32767
    ''' characters overflows.
    ''' </summary>
    Public Function PreparerPourSQL(ByRef p As String) As String
        Dim car As String, chainetemp As String = ""
        Dim j As Short
        For j = 1 To Len(p) Step 1
            car = Mid(p, j, 1)
            Select Case car
                Case "'"
                    chainetemp = chainetemp & " "
                Case "["
                    chainetemp = chainetemp & " "
                Case "]"
                    chainetemp = chainetemp & " "
                Case """"
                    chainetemp = chainetemp & " "
                Case Else
                    chainetemp = chainetemp & Mid(p, j, 1)
            End Select
        Next
        Return chainetemp
    End Function
    ''' <summary>
    ''' Shell returns the new process id. The loop then calls DoEvents and opens a query handle on
    ''' that id again and again, closing each handle it gets, and stops only when OpenProcess
    ''' returns 0. So this call blocks, while the UI still responds, and returns the pid afterwards.
    ''' </summary>
    Public Function ShellSynchrone(ByRef pathname As String, ByRef windowsstyle As Integer) As Integer
        Dim pid As Integer, hproc As Integer
        pid = Shell(pathname, windowsstyle)
        Do
            Application.DoEvents()
            hproc = OpenProcess(PROCESS_QUERY_INFORMATION, 1, pid)
            If hproc Then
                CloseHandle(hproc)
            End If
        Loop While hproc <> 0
        Return pid
    End Function
    ''' <summary>
    ''' Le programme qui ouvre ce fichier (FindExecutable), "" quand il n'y en a pas.
    ''' </summary>
    Public Function findexename(ByVal fichier As String) As String
        ' 260 characters is the standard Windows maximum path buffer. FindExecutable reports
        ' success with a value above 32, and the result ends at the first null character.
        Dim resultat As String = New String(Chr(0), 260)
        If FindExecutable(fichier, "", resultat) <= 32 Then Return ""
        Return Left(resultat, InStr(resultat, Chr(0)) - 1)
    End Function
    ''' <summary>
    ''' Only a strictly positive result from the licence check counts as licensed; zero or any
    ''' negative value returns False.
    ''' </summary>
    Public Function LicenceSynchro() As Boolean
        Dim ret As Integer
        ret = Flic32c_VerifLicence(1, 11, 0, -1)
        If ret > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' For a base name a, the method always deletes a.xml, deletes a.cab, a_EXPORT.log and
    ''' a_IMPORT.log unless their keep flag is True, and then removes the a_fichiers folder. On
    ''' Error Resume Next lets each step fail on its own without stopping the rest.
    ''' </summary>
    Public Sub KillOldFiles(ByRef newfile As String, ByRef conservercab As Boolean, ByRef conserverlogexp As Boolean, ByRef conserverlogimp As Boolean)
        Dim cheminfichier As String, rep As String, nomf As String, ext As String
        On Error Resume Next
        otlb.DecomposerChemin(newfile, rep, nomf, ext)
        cheminfichier = rep & nomf & ".xml"
        If Dir(cheminfichier) <> "" Then Kill(cheminfichier)
        If Not conservercab Then
            cheminfichier = rep & nomf & ".cab"
            If Dir(cheminfichier) <> "" Then Kill(cheminfichier)
        End If
        If Not conserverlogexp Then
            cheminfichier = rep & nomf & "_EXPORT.log"
            If Dir(cheminfichier) <> "" Then Kill(cheminfichier)
        End If
        If Not conserverlogimp Then
            cheminfichier = rep & nomf & "_IMPORT.log"
            If Dir(cheminfichier) <> "" Then Kill(cheminfichier)
        End If
        otlb.SuppressionDossier(rep & nomf & "_fichiers\")
    End Sub
    ''' <summary>
    ''' A password is asked for only when motpass is non-blank, and both sides are trimmed before
    ''' they are compared. An empty entry or Cancel leaves without opening anything. If
    ''' FISIMAIL_Configure2 raises, FISIMAIL_Configure is called instead, and result is never
    ''' checked.
    ''' </summary>
    Public Sub AppelerConfigurationFISimail()
        Dim result As Integer
        Dim motrentre As String
        Dim bouton As Object
        If Len(Trim(motpass)) Then
            motrentre = InputBox("Entrez le mot de passe d'accès à l'écran de paramétrage")
            If motrentre = "" Then Exit Sub
            While Trim(motrentre) <> Trim(motpass)
                bouton = MsgBox("Mot de passe INVALIDE", MsgBoxStyle.OkCancel, titre)
                If bouton <> MsgBoxResult.Ok Then Exit Sub
                motrentre = InputBox("Entrez le mot de passe d'accès à l'écran de paramétrage")
                If motrentre = "" Then Exit Sub
            End While
        End If
        On Error GoTo L0
        result = FISIMAIL_Configure2()
        Exit Sub
L0:
        result = FISIMAIL_Configure()
    End Sub
    ''' <summary>
    ''' ModObjCons chooses the target consultation: 0 does nothing, 1 uses the latest and exits if
    ''' there is none, 2 uses the latest or creates one, and 3 always creates one. Any other value
    ''' leaves identconslt at 0. Because the query is sorted ascending, MoveLast gives the highest
    ''' id, so consultations 4, 7 and 9 give 9. The icon path starts with the database name's first
    ''' character taken as a drive letter, and it is used only when the file exists.
    ''' </summary>
    Public Sub CreerObjetIxraNixDansConsult(ByRef ModObjCons As Short, ByRef mydbf As Database, ByVal nopat As Integer, ByRef nocorres As Integer)
        Dim crs As DAO.Recordset = Nothing
        Dim tlbfsm As New TLB_IxraNix
        Dim tlb As New TLB_Outils
        Dim Icone As String
        Dim iconeObjet As String = Nothing
        Dim identconslt As Integer, maxident As Integer
        Dim nomobjet As String, objet1 As String, objet2 As String
        On Error GoTo L0
        If ModObjCons = 0 Then Exit Sub
        Icone = Left(mydbf.Name, 1) & ":\IxraNix\corres.ico"
        If Dir(Icone) <> "" Then
            iconeObjet = Icone
        End If
        crs = mydbf.OpenRecordset("select * from consultation where identifiant = " & nopat & " order by identconsultation", RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If crs.EOF Then
            maxident = 0
        Else
            crs.MoveLast()
            maxident = crs.Fields("identconsultation").Value
        End If
        crs.Close()
        crs = Nothing
        nomobjet = TITRE_FICHIER_HPRIM & VB6.Format(Now, "dd/mm/yyyy")
        objet1 = ""
        objet2 = ""
        Select Case ModObjCons
            Case 1 'objet dans la derniere consultation
                If maxident = 0 Then Exit Sub
                identconslt = maxident
            Case 2 'objet dans la derniere consultation, sinon nouvelle consultation
                If maxident = 0 Then
                    identconslt = tlbfsm.CreerConsultation(mydbf, nopat, Today, medPrescripteurBio, nomobjet, objet1, objet2)
                Else
                    identconslt = maxident
                End If
            Case 3 'nouvelle consultation
                identconslt = tlbfsm.CreerConsultation(mydbf, nopat, Today, medPrescripteurBio, nomobjet, objet1, objet2)
        End Select
        'cree l'objet
        crs = mydbf.OpenRecordset("select * from objet where identobjet = 0", RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        ' The query on identobjet 0 only opens the table for AddNew. The new id is one more than
        ' RécupererIdentMax returns, so 41 gives 42, and nocorres 15 gives nomfichier cor15. On
        ' error the method logs and closes the recordset, but a consultation it has already
        ' created stays.
        crs.AddNew()
        crs.Fields("identobjet").Value = tlb.RécupererIdentMax(mydbf, "objet", "identobjet", True) + 1
        crs.Fields("typeobjet").Value = "objinfo"
        crs.Fields("attachobjet").Value = "consultation"
        crs.Fields("identattach").Value = identconslt
        crs.Fields("identpatient").Value = nopat
        crs.Fields("nomfichier").Value = "cor" & nocorres
        crs.Fields("dateobjet").Value = Today
        ' When medrep is unset, the object path defaults to c:\ixranix\data\.
        If medrep Is Nothing Then medrep = "c:\ixranix\data\"
        crs.Fields("chemin").Value = medrep
        crs.Fields("nomicone").Value = iconeObjet
        crs.Fields("datemaj").Value = Today
        crs.Update()
        crs.Close()
        crs = Nothing
        Exit Sub
L0:
        Dim msg As Object = "ERREUR " & Err.Number & " (" & ErrorToString() & ") pendant la création d'un objet dans IxraNix"
        Log(msg)
        If crs IsNot Nothing Then
            crs.Close()
            crs = Nothing
        End If
    End Sub
    Public Function openDatabaseMdbOuSql(ByVal wname As String, Optional ByVal woptions As Boolean = False, Optional ByVal wreadonly As Boolean = False) As DAO.Database
        ' dbOptions is shared state reset on every call, and later OpenRecordset calls such as the
        ' one in CreerObjetIxraNixDansConsult pass it on. For ODBC sources DAO needs dbSeeChanges
        ' on tables with identity columns.
        dbOptions = 0
        ' A name starting with ODBC is treated as a connect string: a new MainWS workspace for
        ' user admin replaces g_ws, and the name goes in as the connect argument with an empty
        ' database name. Any other name is opened as an mdb file, with woptions and wreadonly
        ' passed straight to DAO.
        If Left(wname, 4) = "ODBC" Then 'c'est en sql
            dbOptions = RecordsetOptionEnum.dbSeeChanges
            DAODBEngine_definst.DefaultUser = "admin"
            DAODBEngine_definst.DefaultPassword = Nothing
            g_ws = DAODBEngine_definst.CreateWorkspace("MainWS", "admin", Nothing)
            Return g_ws.OpenDatabase("", False, False, wname)
        Else ' c'est en mdb
            Return DAODBEngine_definst.OpenDatabase(wname, woptions, wreadonly)
        End If
    End Function

End Module
