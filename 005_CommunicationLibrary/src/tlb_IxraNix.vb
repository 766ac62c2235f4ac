' Writes patient-file rows into a DAO database by opening an updatable Recordset, calling AddNew,
' setting fields and calling Update. It covers consultations, patients, prescriptions, file links
' for letters, reports and correspondence, info objects, colleagues, attending-doctor links and
' specialties. New keys are either one more than the column's current maximum or come from
' RécupererIdentMax in TLB_Outils plus one. The correspondence and letter helpers first put a file
' under chemin, by copying it or by writing RTF text, then record it through CreerLienFichier.
' They can also attach it to a consultation through creerobjetinfoconsult, advancing the caller's
' identobj counter by reference. DernièreModificationDossier reads the data back, returning the
' latest change date across the patient's tables, but only when VersionBaseIxraNix reports a newer
' schema.
Imports DAO
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports CommunicationLibrary.TLB_Outils
Public Class TLB_IxraNix

    ''' <summary>
    ''' Crée un enregistrement de consultation et retourne le nouvel identifiant
    ''' (créée 26/10/2018)
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="identpatient"></param>
    ''' <param name="dateconsult"></param>
    ''' <param name="consultant"></param>
    ''' <param name="motif"></param>
    ''' <param name="texte"></param>
    ''' <param name="rtf"></param>
    ''' <returns></returns>
    Public Function CreerConsultation(ByVal db As Database, identpatient As Integer, dateconsult As Date, consultant As String, motif As String, texte As String, Optional rtf As String = "") As Integer
        Dim requete As Recordset
        Dim nouvelidentkey As Integer

        ' The new key is the current maximum plus one, so a maximum of 41 gives 42. A max
        ' aggregate still returns one row on an empty table, with a DBNull value, so an empty
        ' table takes the DBNull branch and starts at 1; EOF is handled the same way.
        requete = db.OpenRecordset("select max(identconsultation) as max from consultation")
        If requete.EOF Then
            nouvelidentkey = 1
        Else
            If IsDBNull(requete.Fields("max").Value) Then
                nouvelidentkey = 1
            Else
                nouvelidentkey = requete.Fields("max").Value + 1
            End If
        End If
        requete.Close()
        requete = Nothing

        ' The filter on key 0 only yields an updatable recordset to call AddNew on; no matching
        ' row is read or changed.
        requete = db.OpenRecordset("select * from consultation where identconsultation = 0")
        requete.AddNew()
        requete.Fields("identconsultation").Value = nouvelidentkey
        requete.Fields("identifiant").Value = identpatient
        requete.Fields("texte").Value = texte
        ' rtf defaults to an empty string rather than Nothing, so when it is omitted an empty
        ' string is normally stored.
        If Not IsNothing(rtf) Then
            requete.Fields("rtf").Value = rtf
        End If
        requete.Fields("date").Value = dateconsult
        requete.Fields("consultant").Value = consultant
        requete.Fields("motif").Value = motif
        ' datemaj takes the consultation date, not the current time, so
        ' DernièreModificationDossier sees the consultation date as this row's change date.
        requete.Fields("datemaj").Value = dateconsult

        ' The key is returned only after Update succeeds; if the insert raises an error, no key
        ' reaches the caller.
        requete.Update(1, False)
        requete.Close()
        requete = Nothing

        Return nouvelidentkey
    End Function

    ''' <summary>
    ''' Crée un enregistrement de patient et retourne le nouvel identifiant
    ''' (créée 31/10/2018)
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="nom"></param>
    ''' <param name="prenom"></param>
    ''' <param name="dnaiss"></param>
    ''' <param name="numdossier"></param>
    ''' <param name="identifiant"></param>
    ''' <param name="dateMAJ"></param>
    ''' <param name="dateCREATION"></param>
    ''' <param name="NumeroSecu"></param>
    ''' <returns></returns>
    Public Function CreerPatient(ByVal db As Database,
        ByVal nom As String,
        ByVal prenom As String,
        ByVal dnaiss As String,
        ByVal numdossier As String,
        Optional ByVal identifiant As Integer = 0,
        Optional ByVal dateMAJ As Date = Nothing,
        Optional ByVal dateCREATION As Date = Nothing,
        Optional ByVal NumeroSecu As String = "") As Integer

        Dim newid As Integer
        Dim Fpatient As Recordset
        Dim cTlb As New TLB_Outils

        ' This opens an updatable recordset on key 0, used only as the target of AddNew, the same
        ' way as in CreerConsultation.
        Fpatient = db.OpenRecordset("select * from patient where identifiant = 0")
        Fpatient.AddNew()

        ' IsNothing on an Integer is always False, so only the test against 0 decides the branch.
        ' Any nonzero identifiant is stored as given. The default 0 makes the key
        ' RécupererIdentMax plus one.
        If Not IsNothing(identifiant) And identifiant <> 0 Then
            Fpatient.Fields("identifiant").Value = identifiant
        Else
            Fpatient.Fields("identifiant").Value = cTlb.RécupererIdentMax(db, "patient", "identifiant", True) + 1
        End If

        ' Date is a value type, so IsNothing is False here and datemaj is always written. When the
        ' argument is omitted, the stored value is the default Date (01/01/0001).
        If Not IsNothing(dateMAJ) Then
            Fpatient.Fields("datemaj").Value = dateMAJ
        End If
        If Not IsNothing(dateCREATION) Then
            ' An omitted dateCREATION equals the default Date, so the creation date falls back to
            ' Today.
            If dateCREATION <> Nothing Then
                Fpatient.Fields("datecre").Value = dateCREATION
            Else
                Fpatient.Fields("datecre").Value = Today
            End If
        End If

        ' NumeroSecu defaults to an empty string, so secu is written even when omitted.
        If Not IsNothing(NumeroSecu) Then
            Fpatient.Fields("secu").Value = NumeroSecu
        End If

        Fpatient.Fields("nom").Value = nom
        Fpatient.Fields("prenom").Value = prenom
        ' The birth date is stored only when dnaiss is non-empty and parses as a date. It is
        ' stored as a day/month/year string produced by the VB6 Format function.
        If Len(dnaiss) > 0 And IsDate(dnaiss) Then
            Fpatient.Fields("dnaiss").Value = Support.Format(dnaiss, "dd/mm/yyyy")
        End If
        Fpatient.Fields("numdossier").Value = numdossier
        ' Every fc* field gets the same constant, which is also the value CreerMedTraitant stores
        ' as its fallback color.
        Fpatient.Fields("fcnom").Value = -2147483640
        Fpatient.Fields("fcprenom").Value = -2147483640
        Fpatient.Fields("fcdnaiss").Value = -2147483640
        Fpatient.Fields("fclnaiss").Value = -2147483640
        Fpatient.Fields("fctel").Value = -2147483640
        Fpatient.Fields("fctelp").Value = -2147483640
        Fpatient.Fields("fcadresse").Value = -2147483640
        Fpatient.Fields("fcville").Value = -2147483640
        Fpatient.Fields("fccp").Value = -2147483640
        Fpatient.Fields("fcsecu").Value = -2147483640
        ' The key is read back before Update and Close, because the recordset is released right
        ' after. It holds whichever value was set by the branch above.
        newid = Fpatient.Fields("identifiant").Value

        Fpatient.Update(1, False)
        Fpatient.Close()
        Fpatient = Nothing
        Return newid
    End Function

    ''' <summary>
    ''' The value selects the target table and its key column in CreerLienFichier.
    ''' </summary>
    Public Enum eCreerLienFichier
        CreerCourrier = 1
        CreerCRO = 2
        CreerCorrespondance = 3
    End Enum
    ''' <summary>
    ''' Crée un lien fichier dans la table courrier,cro, ou correspondance
    ''' et retourne l'identifiant de l'enregistrement
    ''' (créée 31/10/2018)
    ''' </summary>
    ''' <param name="typ"></param>
    ''' <param name="db"></param>
    ''' <param name="idpatient"></param>
    ''' <param name="nom"></param>
    ''' <param name="nomfichier"></param>
    ''' <param name="datefic"></param>
    ''' <returns></returns>
    Public Function CreerLienFichier(ByVal typ As eCreerLienFichier, db As Database, idpatient As Integer, nom As String, nomfichier As String, Optional datefic As Object = Nothing) As Integer
        Dim newid As Integer
        Dim Frs As Recordset
        Dim cTlb As New TLB_Outils

        Dim nomTable As String = ""
        Dim nomChamp As String = ""
        ' The table name and key column chosen here feed both the SQL text and the field lookups
        ' below.
        Select Case typ
            Case eCreerLienFichier.CreerCourrier
                nomTable = "courrier"
                nomChamp = "identcourrier"
            Case eCreerLienFichier.CreerCRO
                nomTable = "cro"
                nomChamp = "identcro"
            Case eCreerLienFichier.CreerCorrespondance
                nomTable = "correspondance"
                nomChamp = "identcorrespondance"
            Case Else
                newid = 0
        End Select

        Frs = db.OpenRecordset("select * from " & nomTable & " where " & nomChamp & " = 0")
        Frs.AddNew()
        ' Each link gets RécupererIdentMax of the chosen key column plus one.
        Frs.Fields(nomChamp).Value = cTlb.RécupererIdentMax(db, nomTable, nomChamp, True) + 1
        ' The display name is cut to its first 250 characters before it is stored.
        Frs.Fields("nom").Value = Left(nom, 250)
        Frs.Fields("nomfichier").Value = nomfichier
        Frs.Fields("identifiant").Value = idpatient

        ' datefic is an Object that defaults to Nothing. Nothing is not DBNull but fails IsDate,
        ' so an omitted date leaves both date fields unset.
        If Not IsDBNull(datefic) Then

            If IsDate(datefic) Then

                ' The correspondance table only receives datemaj here. The courrier and cro tables
                ' receive both date and datemaj.
                If LCase(nomTable) <> "correspondance" Then

                    Frs.Fields("date").Value = datefic

                End If

                Frs.Fields("datemaj").Value = datefic

            End If

        End If

        ' The key is read before Update, while the new row is still the current record of the open
        ' recordset.
        newid = Frs.Fields(nomChamp).Value
        Frs.Update(1, False)
        Frs.Close()
        Frs = Nothing
        Return newid

    End Function

    ''' <summary>
    ''' Crée un enregistrement d'ordonnance et retourne le nouvel identifiant
    ''' (créée 26/10/2018)
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="identpatient"></param>
    ''' <param name="dateconsult"></param>
    ''' <param name="consultant"></param>
    ''' <param name="texte"></param>
    ''' <param name="rtf"></param>
    ''' <returns></returns>
    Public Function CreerOrdonnance(ByVal db As Database, identpatient As Integer, dateconsult As Date, consultant As String, texte As String, Optional rtf As String = "", Optional texte2 As String = "") As Integer
        Dim requete As Recordset
        Dim nouvelidentkey As Integer

        ' The key is computed as in CreerConsultation. A snapshot recordset is enough for the
        ' read, and a dynaset is opened below for the insert.
        requete = db.OpenRecordset("select max(identOrdonnance) as max from Ordonnance", RecordsetTypeEnum.dbOpenSnapshot)
        If requete.EOF Then
            nouvelidentkey = 1
        Else
            If IsDBNull(requete.Fields("max").Value) Then
                nouvelidentkey = 1
            Else
                nouvelidentkey = requete.Fields("max").Value + 1
            End If
        End If
        requete.Close()
        requete = Nothing

        requete = db.OpenRecordset("select * from Ordonnance where identOrdonnance = 0", RecordsetTypeEnum.dbOpenDynaset)
        requete.AddNew()
        requete.Fields("identOrdonnance").Value = nouvelidentkey
        requete.Fields("identifiant").Value = identpatient
        requete.Fields("texte").Value = texte
        If Not IsNothing(rtf) Then
            requete.Fields("rtf").Value = rtf
        End If
        ' texte2 defaults to an empty string, so it is normally written like rtf.
        If Not IsNothing(texte2) Then
            requete.Fields("texte2").Value = texte2
        End If
        requete.Fields("date").Value = dateconsult
        requete.Fields("datemaj").Value = dateconsult
        requete.Fields("consultant").Value = consultant

        requete.Update(1, False)
        requete.Close()
        requete = Nothing

        Return nouvelidentkey
    End Function

    ''' <summary>
    ''' Adds an "objinfo" row to objet that attaches a file name and folder to consultation
    ''' identconsult. The caller supplies identobj and no key is computed here. dbAppendOnly opens
    ''' the recordset for adding rows only. The function has no Return, so it yields 0.
    ''' </summary>
    Public Function creerobjetinfoconsult(ByRef db As Database, identpatient As Integer, dateconsult As Date, nom As String, chemin As String, identconsult As Integer, identobj As Integer) As Integer
        Dim req As Recordset
        Dim nouvelidentkey As String
        req = db.OpenRecordset("select * from objet", RecordsetTypeEnum.dbOpenDynaset, RecordsetOptionEnum.dbAppendOnly)
        req.AddNew()
        req.Fields("identobjet").Value = identobj
        req.Fields("typeobjet").Value = "objinfo"
        req.Fields("attachobjet").Value = "consultation"
        req.Fields("identattach").Value = identconsult
        req.Fields("identpatient").Value = identpatient
        req.Fields("nomfichier").Value = nom
        req.Fields("dateobjet").Value = dateconsult
        req.Fields("chemin").Value = chemin
        req.Fields("datemaj").Value = dateconsult
        req.Update(1, False)
        req.Close()
        req = Nothing

    End Function

    Public Function Creercorrespondancelienfichier(ByRef db As Database, identpatient As Integer, dateconsult As Date, consultant As String, nom As String, ByVal identc As Integer, ficentree As String, ByVal chemin As String, avecobjinfo As Boolean, Optional ByRef identconsult As Integer = 0, Optional ByRef identobj As Integer = 0) As Integer
        Dim lienobjinfo As Integer
        Dim ext As String
        Dim lienfichier As Integer
        Dim db3 As Database

        'creation lien fichier pour la correspondance
        If ficentree = "" Then
            ' An empty source path ends the function at once with the default result 0, so no copy
            ' and no link are made.
            Exit Function
        End If
        ' The extension is the text after the last dot. For "x.pdf", Len is 5 and InStrRev is 2,
        ' so Right takes 3 characters, giving "pdf". A name without a dot makes InStrRev 0 and the
        ' whole name becomes the extension.
        ext = Right(ficentree, Len(ficentree) - InStrRev(ficentree, "."))
        ' Sources on drive D: or on a UNC path leave the function with 0, so no copy and no link
        ' are made.
        If UCase(Left(ficentree, 2)) = "D:" Or Left(ficentree, 2) = "\\" Then
            Exit Function
        End If
        ' Dir returns an empty string for a missing file. In that case nothing is copied, and the
        ' link points to chemin & "conontrouve.txt" instead. Example: identc 42 with "C:\a\l.pdf"
        ' is copied to chemin & "co000042.pdf".
        If Dir(ficentree) <> "" Then
            FileCopy(ficentree, chemin & "co" & Support.Format(identc, "000000") & "." & ext)
            lienfichier = CreerLienFichier(eCreerLienFichier.CreerCorrespondance, db, identpatient, nom & " " & Support.Format(dateconsult, "dd/mm/yyyy"), chemin & "co" & Support.Format(identc, "000000") & "." & ext, dateconsult)
            ' identobj is ByRef, so the caller's counter advances once per info object. The object
            ' name is "cor" followed by the new link key.
            If avecobjinfo Then identobj = identobj + 1 : lienobjinfo = creerobjetinfoconsult(db, identpatient, dateconsult, "cor" & Support.Format(lienfichier, "#####0"), chemin, identconsult, identobj)
        Else
            lienfichier = CreerLienFichier(eCreerLienFichier.CreerCorrespondance, db, identpatient, nom & " " & Support.Format(dateconsult, "dd/mm/yyyy"), chemin & "conontrouve.txt", dateconsult)
            If avecobjinfo Then identobj = identobj + 1 : lienobjinfo = creerobjetinfoconsult(db, identpatient, dateconsult, "cor" & Support.Format(lienfichier, "#####0"), chemin, identconsult, identobj)
        End If

        ' The result is always 0 on this path, not the link key, which is only used to name the
        ' info object.
        Return 0

    End Function

    Public Function Creercorrespondancedepuisrtf(ByRef db As Database, identpatient As Integer, dateconsult As Date, consultant As String, nom As String, ByVal rtf As String, ByVal identc As Integer, ByVal chemin As String, avecobjinfo As Boolean, Optional ByRef identconsult As Integer = 0, Optional ByRef identobj As Integer = 0) As Integer

        Dim lienobjinfo As Integer
        Dim ext As String
        Dim lienfichier As Integer

        'creer le fichier rtf
        FileOpen(1, chemin & "co" & Support.Format(identc, "000000") & ".rtf", OpenMode.Output)
        ' The RTF text goes to file number 1, which must not already be open elsewhere. PrintLine
        ' adds a line break after the text, and the file is named co plus identc padded to six
        ' digits, followed by .rtf.
        PrintLine(1, rtf)
        FileClose(1)

        lienfichier = CreerLienFichier(eCreerLienFichier.CreerCorrespondance, db, identpatient, nom & " " & Support.Format(dateconsult, "dd/mm/yyyy"), chemin & "co" & Support.Format(identc, "000000") & ".rtf", dateconsult)
        ' Unlike the file-copy variant, the info object is named from identc rather than from the
        ' link key. The function has no Return, so it yields 0.
        If avecobjinfo Then identobj = identobj + 1 : lienobjinfo = creerobjetinfoconsult(db, identpatient, dateconsult, "cor" & Support.Format(identc, "#####0"), chemin, identconsult, identobj)
    End Function

    Public Function Creercourrierdepuisrtf(ByRef db As Database, identpatient As Integer, dateconsult As Date, consultant As String, nom As String, ByVal rtf As String, ByVal identc As Integer, ByVal chemin As String, avecobjinfo As Boolean, Optional ByRef identconsult As Integer = 0, Optional ByRef identobj As Integer = 0) As Integer

        Dim lienobjinfo As Integer
        Dim ext As String
        Dim lienfichier As Integer


        'creer le fichier rtf
        FileOpen(1, chemin & "cr" & Support.Format(identc, "000000") & ".rtf", OpenMode.Output)
        ' The file is named cr plus identc padded to six digits, followed by .rtf, and it is
        ' written through file number 1 as in the correspondence variant.
        PrintLine(1, rtf)
        FileClose(1)

        ' The courrier link uses nom alone as its display name, without the date suffix that the
        ' correspondence helpers append.
        lienfichier = CreerLienFichier(eCreerLienFichier.CreerCourrier, db, identpatient, nom, chemin & "cr" & Support.Format(identc, "000000") & ".rtf", dateconsult)
        If avecobjinfo Then identobj = identobj + 1 : lienobjinfo = creerobjetinfoconsult(db, identpatient, dateconsult, "cou" & Support.Format(identc, "#####0"), chemin, identconsult, identobj)
    End Function

    ''' <summary>
    ''' retoune un identifiant de version , si 770 il n'y a pas les champs fabritant et telechar dans la base DBpatient
    ''' si 780 c'est ok
    ''' </summary>
    ''' <param name="d"></param>
    ''' <returns></returns>
    Public Function VersionBaseIxraNix(ByRef d As Database) As Integer
        Dim rs As Recordset
        Dim p As String
        ' The result starts at 770. It is raised to 780 only if the recordherchetype table can be
        ' opened, which is detected through the error number.
        VersionBaseIxraNix = 770
        ' On Error Resume Next stays active for the rest of the function. It also covers Close on
        ' a recordset that failed to open.
        On Error Resume Next
        rs = d.OpenRecordset("select * from recherchetype")
        If Err.Number = 0 Then
            VersionBaseIxraNix = 780
        End If
        rs.Close()
        rs = Nothing
    End Function

    ''' <summary>
    ''' renvoie le 01/01/1900 si le pat n'existe pas
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="idpat"></param>
    ''' <returns></returns>
    Public Function DernièreModificationDossier(ByRef db As Database, ByVal idpat As Integer) As DateTime
        Dim rs As Recordset = Nothing
        ' This floor is returned when the schema is older, when the patient is missing, or when no
        ' table holds a later date.
        Dim dmax As DateTime = "01/01/1900"
        Dim d As DateTime
        Dim d2 As DateTime

        ' On a base reported as 770 the floor date is returned without any query.
        If VersionBaseIxraNix(db) < 780 Then Return dmax : Exit Function

        'patient
        rs = db.OpenRecordset("select datemaj, datecre from patient where identifiant = " & idpat)
        ' A patient id that does not exist returns the floor before any other table is read.
        If rs.EOF Then
            rs.Close()
            rs = Nothing
            Return dmax
        End If

        d = DateZeroSiNull(rs.Fields("datecre"))
        ' DateZeroSiNull turns a null into the OLE Automation date 0, which falls before the 1900
        ' floor, so null dates never raise dmax.
        d2 = DateZeroSiNull(rs.Fields("datemaj"))
        If d2 > dmax Then dmax = d2
        rs.Close()
        rs = Nothing

        'consultation
        rs = db.OpenRecordset("select max(datemaj) as maxdate from consultation where identifiant = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        'courrier
        rs = db.OpenRecordset("select max(datemaj) as maxdate from courrier where identifiant = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        'cro
        rs = db.OpenRecordset("select max(datemaj) as maxdate from cro where identifiant = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        'correspondance
        rs = db.OpenRecordset("select max(datemaj) as maxdate from correspondance where identifiant = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        'objet
        rs = db.OpenRecordset("select max(dateobjet) as maxdate from objet where identpatient = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        'ordonnance
        rs = db.OpenRecordset("select max(datemaj) as maxdate from ordonnance where identifiant = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        'prescriptionanapath
        rs = db.OpenRecordset("select max(date_presc) as maxdate1, max(date_result) as maxdate2 from bioexamen where id_patient = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate1"))
            If d2 > dmax Then dmax = d2
            d2 = DateZeroSiNull(rs.Fields("maxdate2"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        'bioexamen
        rs = db.OpenRecordset("select max(date_presc) as maxdate1, max(date_result) as maxdate2 from bioexamen where id_patient = " & idpat)
        If Not rs.EOF Then
            d2 = DateZeroSiNull(rs.Fields("maxdate1"))
            If d2 > dmax Then dmax = d2
            d2 = DateZeroSiNull(rs.Fields("maxdate2"))
            If d2 > dmax Then dmax = d2
        End If
        rs.Close()
        rs = Nothing

        Return dmax
    End Function

    ''' <summary>
    ''' entree is a DAO Field read late-bound through .value. A DBNull value gives
    ''' DateTime.FromOADate(0); any other value is returned converted to DateTime.
    ''' </summary>
    Private Function DateZeroSiNull(ByVal entree As Object) As DateTime

        If IsDBNull(entree.value) Then Return DateTime.FromOADate(0) Else Return entree.value

    End Function

    ''' <summary>
    ''' Creer un confrère sans traitant créer identifiant s'il est à 0
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="identifiant"></param>
    ''' <param name="titre"></param>
    ''' <param name="nom"></param>
    ''' <param name="prenom"></param>
    ''' <param name="adresse"></param>
    ''' <param name="cp"></param>
    ''' <param name="ville"></param>
    ''' <param name="telephone"></param>
    ''' <returns></returns>
    Public Function CreerConfrere(ByRef db As Database, identifiant As Integer, titre As String, nom As String, prenom As String, adresse As String, cp As String, ville As String, telephone As String) As Integer

        Dim newid As Integer
        Dim Frs As Recordset
        Dim cTlb As New TLB_Outils


        Frs = db.OpenRecordset("select * from confrere where identconfrere = 0")
        Frs.AddNew()
        ' A nonzero identifiant is stored as given. Zero makes the key RécupererIdentMax of
        ' identconfrere plus one.
        If identifiant <> 0 Then
            Frs.Fields("identconfrere").Value = identifiant
        Else
            Frs.Fields("identconfrere").Value = cTlb.RécupererIdentMax(db, "confrere", "identconfrere", True) + 1
        End If

        Frs.Fields("nom").Value = nom
        Frs.Fields("prenom").Value = prenom
        Frs.Fields("civilite").Value = titre
        Frs.Fields("civilite").Value = titre
        Frs.Fields("adresse").Value = adresse
        ' An empty postcode leaves cp unset instead of storing an empty string.
        If Len(cp) > 0 Then Frs.Fields("cp").Value = cp
        Frs.Fields("ville").Value = ville
        Frs.Fields("tel").Value = telephone

        ' The key is read back before Update, so it is the value assigned just above.
        newid = Frs.Fields("identconfrere").Value
        Frs.Update(1, False)
        Frs.Close()
        Frs = Nothing
        Return newid


    End Function

    ''' <summary>
    ''' créer un traitant dans la FIS (consultant pour frapp)
    ''' </summary>
    ''' <param name="db"></param>
    ''' <param name="identpatient"></param>
    ''' <param name="identconfrere"></param>
    ''' <param name="texte"></param>
    ''' <returns></returns>
    Public Function CreerMedTraitant(ByRef db As Database, identpatient As Integer, identconfrere As Integer, convention As String, Optional ByRef texte As String = "", Optional ByRef color As String = "") As Integer
        Dim requete As Recordset
        Dim nouvelidentkey As Integer

        ' identmedtarit is never assigned here. The value returned is whatever that field holds
        ' after AddNew, read before Update.
        requete = db.OpenRecordset("select * from medtraitant where identmedtarit = 0")
        requete.AddNew()
        requete.Fields("identgene").Value = identpatient
        requete.Fields("identconfrere").Value = identconfrere
        requete.Fields("convention").Value = convention
        ' color defaults to an empty string, which is not Nothing, so an omitted color stores an
        ' empty string. The constant is used only when Nothing is passed explicitly.
        If IsNothing(color) Then

            requete.Fields("color").Value = "-2147483640"

        Else

            requete.Fields("color").Value = color

        End If

        ' texte likewise stores an empty string both when it is omitted and when Nothing is
        ' passed.
        If IsNothing(texte) Then

            requete.Fields("texte").Value = ""

        Else


            requete.Fields("texte").Value = texte

        End If

        nouvelidentkey = requete.Fields("identmedtarit").Value
        requete.Update(1, False)
        requete.Close()
        requete = Nothing
        Return nouvelidentkey
    End Function


    Public Function CreerSpecialite(ByRef db As Database, lib_Renamed As String) As Integer

        Dim r As Recordset

        ' Embedded double quotes are doubled so the name stays one literal. For example, Dr "X"
        ' becomes "Dr ""X""" in the SQL text.
        r = db.OpenRecordset("select * from specialites where specialite = " & """" & Replace(lib_Renamed, """", """""") & """")
        ' A missing specialty is inserted and its new identspe is read after AddNew. An existing
        ' one returns the identspe of the first matching row, so calling this again with the same
        ' name adds no duplicate.
        If r.EOF Then
            'on fait l'insert
            r.AddNew()
            r.Fields("specialite").Value = lib_Renamed
            CreerSpecialite = r.Fields("identspe").Value
            r.Update()
        Else
            CreerSpecialite = r.Fields("identspe").Value
        End If

        r.Close()
        r = Nothing

    End Function

    ''' <summary>
    ''' p is read late-bound through .value, and a DBNull value gives an empty string.
    ''' </summary>
    Private Function myVideSiNull(p As Object) As String
        If IsDBNull(p.value) Then
            Return ""
        Else : Return p.value

        End If
    End Function

End Class
