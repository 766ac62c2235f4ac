' Decodes a scrambled result file, turns empty values into DBNull, attaches APICRYPT attachment
' files to a patient, checks a packet's checksum and validates an HPRIM file header. The routines
' share module-level state. TraitementEnteteFichierHPRIM reads emitter, cabinet and doctor from
' entete256 and loads the doctor's settings, including medpass. convertfile uses medpass as its
' XOR key, together with the counters inddec and etahdec. controle_checksum consumes the running
' sums sommedesdataentree and lgdesdataentree and resets them. convertfile needs file numbers 1
' and 2 already open.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Public Module modJalnozo

	'***************************************************************
	'- Nom.........:convertfile
	'- Objet.......:Cette fonction ouvre le fichier temp.txt pour le décrypter et l'ouvrir.
	'- Unit........:modJalnozo
	'***************************************************************
	Public Sub convertfile()
		
        ' These locals are late-bound Objects, so comparisons and Asc calls on them are resolved
        ' at run time.
        Dim ind As Object
        Dim lgdecrypt As Object
        Dim ii As Object
        Dim abc As Object
        Dim dcgarde As Object
        Dim chretou As Object
		
        Dim lecaractere As New VB6.FixedLengthString(1)

        '- Initialisation
        inddec = 0

        '- On lit une entete qui n'est pas encodée
        For ind = 1 To 256
            ' The 256 header bytes are read by absolute position from file 1 and written at file
            ' 2's current position with no decoding.
            FileGet(1, databrut.Value, ind)
            FilePut(2, databrut.Value)
        Next ind

        '- On convertit les caracteres pour le reste du fichier, a partir de l'entete
        For lgdecrypt = 257 To FileLen(repertoiretemp & "temp.txt") Step 1

            '- lire dans repertoiretemp & "temp.txt" un octet
            FileGet(1, databrut.Value, lgdecrypt)

            '- depcrypter lecaractere
            inddec = inddec + 1
            ' The key index wraps, so each byte uses the next key character. With a
            ' three-character medpass, positions 257, 258 and 259 use characters 1, 2 and 3, and
            ' 260 uses character 1 again. Marker and count bytes also advance the key.
            If inddec > Len(medpass) Then
                inddec = 1
            End If
            ' The key is XORed with each byte, so the same medpass both scrambles and unscrambles.
            lecaractere.Value = Chr(Asc(databrut.Value) Xor Asc(Mid(medpass, inddec, 1)))

            ' etahdec is not set anywhere in this routine, so decoding starts in whatever state
            ' the module field already holds.
            Select Case etahdec

                '--------------------------------
                '- Etat normal - aucun controle
                '--------------------------------
                Case 0
                    ' Chr(2) opens a run of three decoded bytes: the marker, the character to
                    ' repeat, and a repeat count. Nothing is written for the marker itself.
                    If lecaractere.Value = Chr(2) Then
                        etahdec = 1
                    Else
                        ' datafinal still holds the last character written. A LF that does not
                        ' follow a CR is written as CR then LF, while every other character goes
                        ' through convtab.
                        If (lecaractere.Value <> vbLf) Or (datafinal.Value = vbCr) Then
                            datafinal.Value = convtab(lecaractere.Value)
                            FilePut(2, datafinal.Value)
                        Else
                            datafinal.Value = convtab(lecaractere.Value)
                            datafinal.Value = vbCr
                            FilePut(2, datafinal.Value)
                            datafinal.Value = vbLf
                            FilePut(2, datafinal.Value)

                        End If
                    End If
                    '--------------------------------
                    'verifie que le caractere est une garde
                    '--------------------------------
                Case 1
                    ' The character to repeat is kept until the count byte arrives.
                    dcgarde = lecaractere.Value
                    etahdec = 2

                    '----------------------------------
                    'verifie que le caractere est un /n
                    '----------------------------------
                Case 2
                    etahdec = 0
                    ' The same bare-LF rule applies to runs. A bare LF repeated n times gives n
                    ' CR+LF pairs.
                    If dcgarde <> ControlChars.Lf Or datafinal.Value = vbCr Then
                        datafinal.Value = convtab(dcgarde)
                        ' The count is the decoded byte's code. For example, Chr(2), "A", Chr(5)
                        ' writes convtab("A") five times, and a count of 0 writes nothing.
                        For ii = 1 To Asc(lecaractere.Value)
                            FilePut(2, datafinal.Value)
                        Next ii
                    Else
                        datafinal.Value = convtab(dcgarde)
                        For abc = 1 To Asc(lecaractere.Value)
                            datafinal.Value = vbCr
                            FilePut(2, datafinal.Value)
                            datafinal.Value = vbLf
                            FilePut(2, datafinal.Value)
                        Next abc

                    End If
            End Select
        Next lgdecrypt
	End Sub

	
    '- Retourne un Null si la valeur de la variable entree est vide sinon valeur de cette variable.
    Public Function NullSiVide(ByVal entree As Object) As Object
        ' Nothing also has length 0, so it gives DBNull too. A non-empty value is returned as it
        ' is.
        If IsDBNull(entree) Or Len(entree) = 0 Then
            Return DBNull.Value
        Else
            Return entree
        End If
    End Function

	''' <summary>
	''' Runs only when the INI has Messagerie = 0 and IntegrerPJ = 1 under APICRYPT. Each file in
	''' DossierApimail\Entree\&lt;fichier&gt;\PJ\ is copied into the data folder and recorded as a
	''' new correspondance row for nopatient.
	''' </summary>
	Public Sub TraitementToutesPiecesJointesAPICRYPT(ByRef fichier As String, ByRef dbixranix As DAO.Database, ByRef nopatient As Integer, ByRef ModObjCons As Short)
		
        '*******************************************************************
        'Si apicrypt est utilisé et s'il y a des pièces jointes jointures
        'alors on les associes
        '
        'Feu N°268
        '*******************************************************************
        On Error GoTo Erreur
        Dim DossierApicrypt As New VB6.FixedLengthString(255)
        Dim CheminApicrypt As String
        Dim longueurchaine As Integer
        Dim jointures_set As DAO.Recordset
        Dim identcorrespondance As Integer


        'Si Apicrypt est utilisé alors récupération de la pièce jointe

        If Teleservices.declare32.GetPrivateProfileint("APICRYPT", "Messagerie", 1, Teleservices.Vitale_declaration.Filenameini) = 0 And Teleservices.declare32.GetPrivateProfileint("APICRYPT", "IntegrerPJ", 0, Teleservices.Vitale_declaration.Filenameini) = 1 Then

            Outils.Log("          Recherche des pièces jointes APICRYPT")

            'Recherche du répertoire des pièces jointes
            longueurchaine = Teleservices.declare32.GetPrivateProfileString("APICRYPT", "DossierApimail", "", DossierApicrypt.Value, 255, Teleservices.Vitale_declaration.Filenameini)
            'suppression des blancs en fin de chaine de caractère
            CheminApicrypt = Trim(Left(DossierApicrypt.Value, longueurchaine))

            ' If the APIMAIL folder is missing, the problem is logged and the routine returns with
            ' nothing attached.
            If Dir(CheminApicrypt, FileAttribute.Directory) = "" Then
                Outils.Log("*********************************************************************************************************")
                Outils.Log("          ERREUR : Dossier APIMAIL non trouvé")
                Outils.Log("                   (" & CheminApicrypt & ")")
                Outils.Log("                   Impossible de vérifier les pièces jointes de ce fichier")
                Outils.Log("*********************************************************************************************************")
                Exit Sub
            Else
                If Right(CheminApicrypt, 1) <> "\" Then CheminApicrypt = CheminApicrypt & "\"

                '*****************************************************************************************************
                '* tableau de stockage des fichiers
                '*****************************************************************************************************
                Dim TabVecteur As String()
                Dim ind As Integer
                Dim unfichier As String
                ReDim TabVecteur(0)
                ' After the Dir loop, ind is the index of the last name collected, or -1 when
                ' there is none. The For below evaluates its bound once, so it covers every name
                ' and runs zero times for an empty folder.
                ind = -1

                '*****************************************************************************************************
                '* récupération du nom de fichier et ajout dans un array 
                '*****************************************************************************************************
                Dim cheminixranix As String

                cheminixranix = CheminApicrypt & "Entree\" & fichier & "\PJ\"
                unfichier = Dir(cheminixranix & "*.*")
                While unfichier <> ""
                    ind = ind + 1
                    ReDim Preserve TabVecteur(ind)
                    TabVecteur(ind) = unfichier
                    unfichier = Dir()
                End While
                '*****************************************************************************************************
                '* Parcours de l'array et transfert des pj dans le dossier data normalement  
                '*****************************************************************************************************
                For ind = 0 To ind
                    'Pas de doublon à vérifier donc on copie et on associe systématiquement
                    Outils.Log("              Traitement de : " & TabVecteur(ind))
                    ' The recordset is reopened for each file so that the next id counts the row
                    ' added on the previous pass.
                    jointures_set = dbixranix.OpenRecordset("select * from correspondance order by identcorrespondance", DAO.RecordsetTypeEnum.dbOpenDynaset, Teleservices.structures_publiques_generales.dbOptions)

                    If (jointures_set.EOF) Then
                        identcorrespondance = 1
                    Else
                        jointures_set.MoveLast()
                        ' The id is one more than the highest existing id. For example, a last id
                        ' of 41 gives 42, and an empty table gives 1.
                        identcorrespondance = jointures_set.Fields("identcorrespondance").Value + 1
                    End If

                    Dim nomFichierSsExtension, nomfichierSsLecteur, Extensionfichier As String

                    ' Only the extension is used afterwards. A file with no extension gives an
                    ' empty extension, so the target name ends in a bare dot.
                    otlb.DecomposerChemin(cheminixranix & TabVecteur(ind), nomFichierSsExtension, nomfichierSsLecteur, Extensionfichier)

                    '*******************************************************
                    'CREATION D'UNE NOUVELLE CORRESPONDANCE AVEC LA PJ
                    '*******************************************************
                    jointures_set.AddNew()
                    Dim nomfichiercible As String
                    ' For id 42 and "resultat.pdf", the target is aj_repertoire_data &
                    ' "FH000042.pdf".
                    nomfichiercible = aj_repertoire_data & "FH" & VB6.Format(identcorrespondance, "000000") & "." & Extensionfichier

                    ' If the copy throws, control jumps to Erreur, which closes the recordset and
                    ' leaves any remaining files unprocessed.
                    FileCopy(cheminixranix & TabVecteur(ind), nomfichiercible)

                    jointures_set.Fields("identcorrespondance").Value = identcorrespondance
                    jointures_set.Fields("identifiant").Value = nopatient
                    jointures_set.Fields("nomfichier").Value = nomfichiercible
                    ' The label combines the original name with today's date, cut to 50
                    ' characters.
                    jointures_set.Fields("nom").Value = Left(TabVecteur(ind) & " - " & VB6.Format(Today, "dd/mm/yyyy"), 50)

                    jointures_set.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
                    jointures_set.Close()
                    jointures_set = Nothing

                    'renvoied identcorrespondance
                    Call Outils.CreerObjetIxraNixDansConsult(ModObjCons, dbixranix, nopatient, identcorrespondance)

                Next ind
                Outils.Log("          Fin de recherche des pièces jointes APICRYPT")
            End If
        End If

        Exit Sub
' The error is logged and the open recordset is closed. The routine then ends, so later
' attachments are not attached.
Erreur:

        Outils.Log("*********************************************************************************************************")
        Outils.Log("          ERREUR : " & ErrorToString() & " (" & Err.Number & ")")
        Outils.Log("*********************************************************************************************************")

        If Not jointures_set Is Nothing Then
            jointures_set.Close()
            jointures_set = Nothing
        End If

    End Sub

    '- variables de controle

	'- Variable scope Stp Module

    '***********************************************************************************************************************
    'Feu N° 860
    'Adaptation de Jalnozo pour la création de fiche patient Suite demande sur le forum de ma part modifiée en ce sens
    '***********************************************************************************************************************

	'-----------------------------------------------------------------
	' Vérifie s'il y a une erreur de checksum et génère le message
	'-----------------------------------------------------------------
	Function controle_checksum() As Boolean
		
		Dim c As Short
		Dim d As Object
		
		' The sum covers the length character, the sequence character, the constant 68 and the
		' accumulated data codes.
		c = charosv((lgdesdataentree + 2 + 1))
		c = c + charosv(noseq)
		
		c = c + 68 'ajout code controle messsage 01
		c = c + sommedesdataentree
		' Fermer le calcul de la somme de controle
		d = charosv(c + (c And &HC0S) / 64 And &H3FS)
		' The sum is folded as (c + (c And 192) / 64) And 63. For example, c = 200 gives 200 + 3 =
		' 203, and 203 And 63 = 11, so d = charosv(11). The result is inverted: False means the
		' checksums match, and True means a mismatch.
		If incheck = d Then
			controle_checksum = False
		Else
			controle_checksum = True
		End If
		' Both accumulators are cleared whatever the result, so the next packet starts from zero.
		sommedesdataentree = 0
		lgdesdataentree = 0
		
	End Function

	''' <summary>
	''' The log lists the trimmed emitter, cabinet and doctor so that the missing association can be
	''' created.
	''' </summary>
	Public Sub ErreurEntete()
		Outils.Log("*********************************************************************************************************")
		Outils.Log("          ERREUR : Association non définie")
		Outils.Log("               Vérifiez l'existence de l'émetteur : " & Trim(emetin))
		Outils.Log("               Vérifiez l'existence du cabinet : " & Trim(cabin))
		Outils.Log("               Vérifiez l'existence du médecin : " & Trim(medin))
		Outils.Log("               Vérifiez l'existence de l'association : " & Trim(emetin) & "/" & Trim(cabin) & "/" & Trim(medin))
		Outils.Log("*********************************************************************************************************")
	End Sub

	'------------------------------------------------------------
	' Traitement de l'entête
	' Teste la table
	'------------------------------------------------------------
    Public Function TraitementEnteteFichierHPRIM() As Boolean
        ' The header is parsed from fixed positions, then checked against parametres. Any failing
        ' check returns False, and only a full pass loads the doctor's settings into module
        ' fields.
        On Error GoTo Erreur

        Dim circ As String = "parametres"

        ' Fixed columns: emitter 1-40, cabinet 41-80, doctor 81-120, table number 121-122, version
        ' 123-124.
        emetin = Mid(entete256.Value, 1, 40)

        ' A blank emitter is looked up under DEFAUT.
        If Trim(emetin) = "" Then emetin = "DEFAUT"
        'traiter le cabinet
        cabin = Mid(entete256.Value, 41, 40)

        medin = Mid(entete256.Value, 81, 40)

        ' Val stops at the first non-numeric character. Two non-numeric characters therefore give
        ' 0, which passes both range checks below.
        notabin = CShort(Val(Mid(entete256.Value, 121, 2)))
        versin = CShort(Val(Mid(entete256.Value, 123, 2)))

        Outils.Log("          Emetteur : " & emetin)
        Outils.Log("          Cabinet : " & cabin)
        Outils.Log("          Médecin : " & medin)
        ' CreerLCMauto is called with the trimmed values before any lookup is made.
        Call CreerLCMauto(Outils.JalnozoDb, Trim(emetin), Trim(cabin), Trim(medin))

        clause = "where "
        ' Double quotes inside the value are doubled to keep the SQL literal intact. For example,
        ' emitter A"B becomes "A""B".
        clause = clause & "laboratoire=" & Chr(34) & Replace(Trim(emetin), Chr(34), Chr(34) & Chr(34)) & Chr(34)

        crsdata2 = Outils.JalnozoDb.OpenRecordset("Select * from parametres " & clause, DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' A dynaset opened on a query reports RecordCount 0 only when no row matched.
        If crsdata2.RecordCount = 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Afficher un message         
            Outils.Log("Laboratoire émetteur invalide : " & Trim(emetin))
            Call ErreurEntete()
            Exit Function
        End If


        '----------------+
        ' Traite cabinet |
        '----------------+
        crsdata2 = Nothing
        clause = "where "
        clause = clause & "cabinet=" & Chr(34) & Replace(Trim(cabin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
        '******************************************************************
        crsdata2 = Outils.JalnozoDb.OpenRecordset("select * from parametres " & clause, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If crsdata2.RecordCount = 0 Then
            Outils.Log("Cabinet invalide : " & Trim(cabin))
            Call ErreurEntete()
            Exit Function
        End If
        '******************************************************************

        '----------------+
        ' Traite médecin |
        '----------------+
        clause = "where "
        ' Only this third query, on all three values together, supplies the settings row read
        ' below.
        clause = clause & "laboratoire=" & Chr(34) & Replace(Trim(emetin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
        clause = clause & " and cabinet=" & Chr(34) & Replace(Trim(cabin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
        clause = clause & " and medecin=" & Chr(34) & Replace(Trim(medin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
        '-------------------------
        crsdata2 = Outils.JalnozoDb.OpenRecordset("select * from parametres " & clause, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If crsdata2.RecordCount = 0 Then
            Outils.Log("Médecin invalide : " & Trim(medin))
            Call ErreurEntete()
            Exit Function
        End If

        '--Verifier la table passee dans le fichier??

        If notabin > 3 And notabin <> 10 Then
            ' The accepted table numbers are 3 or below, and 10.
            Outils.Log("*********************************************************************************************************")
            Outils.Log("          ERREUR : Numéro de table invalide (" & notabin & ")")
            Outils.Log("*********************************************************************************************************")
            Return False
        End If

        '--Verifier la version passee dans le fichier??
        If versin > 3 Then
            Outils.Log("*********************************************************************************************************")
            Outils.Log("          ERREUR : Version de fichier invalide (" & versin & ")")
            Outils.Log("*********************************************************************************************************")
            Return False

        End If


        ' The settings come from the first row matching all three values. medpass is the key that
        ' convertfile uses.
        medpass = crsdata2.Fields("motpas").Value
        medbase = crsdata2.Fields("bdd").Value
        medrep = crsdata2.Fields("chemdata").Value
        medGenererBio = crsdata2.Fields("genererBio").Value
        medPrescripteurBio = otlb.VideSiNull(crsdata2.Fields("prescripteurBio"))

        medModeObjetConsult = Outils.LireParametreLCM(Trim(emetin), Trim(cabin), Trim(medin), "ModeObjetConsult", "0")

        ' A trailing backslash is added unless medrep is empty, so file names can be appended
        ' directly.
        If medrep <> "" And Right(medrep, 1) <> "\" Then
            medrep = medrep & "\"
        End If

        Return True

' The error is logged and crsdata2 is released. The function then returns its default False.
Erreur:
        Outils.Log("*********************************************************************************************************")
        Outils.Log("          ERREUR : Erreur de traitement de l'entête du fichier")
        Outils.Log("          ERREUR : " & ErrorToString() & " (" & Err.Number & ")")
        Outils.Log("*********************************************************************************************************")


        crsdata2 = Nothing

    End Function

End Module
