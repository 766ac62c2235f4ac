' Reads serial and modem settings from the parametres table, opens and initialises a serial link,
' and provides helpers for the character-based packet protocol used by the LAP or ASTM exchanges.
' get_param must run before open_comm, because open_comm builds the port name, speed, parity, data
' bits and stop bits from the module-level values that get_param fills. The character helpers
' shift a byte value by 32 or toggle its bit 6; sendackinit uses the shift to encode its numeric
' fields. AjoutFichierHPRIMPatientNonTrouve logs an unmatched patient in the historique table and
' copies the current patient block from file 1 into a new text file, written as file number 4.
Imports System.Data.OleDb
Imports System.IO.Ports
Imports System.IO.Stream
Imports System.Data.SqlClient
Imports Teleservices
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Partial Public Module modJalnozo

    'Déclaration des variables utilisées pour Accès à la base FIMSimed

#Region " Procedures et fonctions utilisées également dans les protocoles LAP ou Astm "


    Public Sub get_param()

        ' The database and the parametres recordset are kept in the shared fields dbjc and
        ' crsdata2 and stay open after this sub returns; every setting below is read from the
        ' "general" section.
        dbjc = DAODBEngine_definst.OpenDatabase(cheminbase, False, False)
        crsdata2 = dbjc.OpenRecordset("parametres", DAO.RecordsetTypeEnum.dbOpenDynaset)
        port = LireParametreJalnozo("general", "port")
        vitesse = LireParametreJalnozo("general", "vitesse")
        parite = LireParametreJalnozo("general", "parite")
        bits = LireParametreJalnozo("general", "bits")
        nstop = LireParametreJalnozo("general", "arret")
        ' Only the password is trimmed; the init strings keep any surrounding spaces.
        motpass = Trim(LireParametreJalnozo("general", "motpas"))
        chinit1 = LireParametreJalnozo("general", "chaine1")
        chinit2 = LireParametreJalnozo("general", "chaine2")
        chinit3 = LireParametreJalnozo("general", "chaine3")

    End Sub

    Public Sub open_comm()

        Dim ret As Object
        Dim nb As Integer
        ' Closing the port first lets open_comm be called again to apply new settings.
        If SerialPort1.IsOpen = True Then SerialPort1.Close()

        ' The trailing digits of port are used, so the setting must end in the port number; e.g.
        ' "COM3" gives "COM3".
        SerialPort1.PortName = "COM" & Trim(Str(CShort(System.Text.RegularExpressions.Regex.Match(CStr(port), "\d+$").Value)))
        Dim tpara As Object = vitesse & "," & parite & "," & bits & "," & nstop

        If hands <> "aucune" And hands <> "" Then
            tpara = tpara + "," + hands
        End If


        SerialPort1.BaudRate = vitesse
        ' Only the letters E, N and O are recognised; any other value leaves Parity as it was.
        Select Case parite
            Case "E"
                SerialPort1.Parity = Parity.Even
            Case "N"
                SerialPort1.Parity = Parity.None
            Case "O"
                SerialPort1.Parity = Parity.Odd
        End Select

        SerialPort1.DataBits = bits
        ' The stop-bit count is cast straight to the StopBits enum, so an "arret" setting of 1
        ' gives StopBits.One and 2 gives StopBits.Two.
        SerialPort1.StopBits = CInt(nstop)
        ' Only "XON" turns on software flow control; "aucune", an empty value or anything else
        ' gives no handshake.
        Select Case hands
            Case "XON"
                SerialPort1.Handshake = Handshake.XOnXOff
            Case Else 'PAS DE GESTION DE FLUX
                SerialPort1.Handshake = Handshake.None
        End Select

        SerialPort1.Open()
        ' Stale input bytes are dropped before the first command, so any reply comes from the AT
        ' sent next.
        SerialPort1.DiscardInBuffer()
        SerialPort1.RtsEnable = True

        SerialPort1.Write("AT" & Chr(13))
        Timer1.Interval = 1000
        Timer1.Enabled = True
        ' In modem mode the loop waits until trouveOK or timeout is set outside this sub. DoEvents
        ' lets the timer and serial events run in the meantime. On timeout the port is closed, the
        ' parameter screen is shown and the init strings are never sent.
        If modem = True Then
            Do
                System.Windows.Forms.Application.DoEvents()

                If timeout = True Then
                    MsgBox("Erreur de communication vérifiez le modem", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Module de communication IxraNix")
                    SerialPort1.Close()
                    Timer1.Enabled = False
                    Communication_librairie.showParam()
                    Exit Sub
                End If

            Loop Until trouveOK = True
        End If
        ' This busy loop of 10000 DoEvents calls serves as the pause between commands, so its
        ' length depends on the machine's speed.
        For nb = 1 To 10000
            System.Windows.Forms.Application.DoEvents()
        Next
        Timer1.Enabled = False
        ' Each init string gets an "AT" prefix when it lacks one, so a stored "E0" is sent as
        ' "ATE0".
        If Left(chinit1, 2) <> "AT" Then chinit1 = "AT" & chinit1
        If Left(chinit2, 2) <> "AT" Then chinit2 = "AT" & chinit2
        If Left(chinit3, 2) <> "AT" Then chinit3 = "AT" & chinit3

        SerialPort1.Write(chinit1 & Chr(13))
        For nb = 1 To 10000
            System.Windows.Forms.Application.DoEvents()
        Next
        If chinit2 <> "" Then SerialPort1.Write(chinit2 & Chr(13))
        For nb = 1 To 10000
            System.Windows.Forms.Application.DoEvents()
        Next
        If chinit3 <> "" Then SerialPort1.Write(chinit3 & Chr(13))
        For nb = 1 To 10000
            System.Windows.Forms.Application.DoEvents()
        Next
        ' etcomm is reset to 0 only after the init strings have gone out; an early exit on timeout
        ' leaves it unchanged.
        etcomm = 0


    End Sub

    Public Function charai(ByRef entree) As Object

        Dim fish As Object
        fish = VarType(entree)

        ' Xor 64 toggles bit 6, so 65 becomes 1 and 1 becomes 65; applying it twice returns the
        ' original value.
        charai = entree Xor 64
        Exit Function

    End Function

    Public Function charosv(ByRef entree) As Object

        Dim fish As Object
        fish = VarType(entree)


        ' Adding 32 turns a small number into a printable character code, e.g. 94 becomes 126;
        ' charisv undoes it.
        charosv = entree + 32
        Exit Function

    End Function

    Public Function charisv(ByRef entree) As Object

        Dim fish As Object
        fish = VarType(entree)


        charisv = entree - 32
        Exit Function

    End Function

    Public Function convtab(ByRef entree) As String

        'Convertion d'une table respectant la norme IS 646 en caractères Ansi
        '1-32-64-96
        '8=162 !=160 :=171  "=163  #=253 %=254 (=165 -=184 .=185 <=188 =189 >=190 
        '@=175 [=168 \=169 ]=170 _=187
        '{=172 |=177 }=173 `=136 ~=187
        '  =219

        If IsNothing(entree) = False Then

            ' notabin selects which of four 256-entry translation tables maps the character's
            ' code; any value other than 0 to 3 falls back to tab1, and Nothing yields "".
            Select Case notabin
                Case 0
                    convtab = Chr(tab1(Asc(entree)))
                Case 1
                    convtab = Chr(tab2(Asc(entree)))
                Case 2
                    convtab = Chr(tab3(Asc(entree)))
                Case 3
                    convtab = Chr(tab4(Asc(entree)))
                Case Else
                    convtab = Chr(tab1(Asc(entree)))
            End Select

        Else
            convtab = ""
        End If
        Exit Function
    End Function

    Public Sub sendack()

        ' Acknowledgment and negative acknowledgment are single-letter packets ("Y" and "N")
        ' passed to sendpak.
        sendpak("Y")

    End Sub

    Public Sub sendnack()

        sendpak("N")

    End Sub

    Public Sub sendackinit()

        ' outseq is set to -1 before sendpak runs. The fields follow "Y" in a fixed order: numeric
        ' ones are encoded with charosv (a pacmaxl of 94 is sent as "~"), while pacqctl, pacqbin
        ' and pacrept are sent as raw character codes.
        outseq = -1
        sendpak("Y" & Chr(charosv(pacmaxl)) & Chr(charosv(pactime)) & Chr(charosv(pacnpad)) & Chr(charosv(pacpadc)) & Chr(charosv(paceol)) & Chr(pacqctl) & Chr(pacqbin) & Chr(charosv(pacchkt)) & Chr(pacrept) & Chr(charosv(paccapa)))

    End Sub

    Public Sub ecritsor(ByRef texte)
        Dim n As Integer
        Dim k As New VB6.FixedLengthString(1)
        ' Each character is written separately as a one-character string to file 4, which the
        ' caller must already have opened in Binary mode.
        For n = 1 To Len(texte)


            k.Value = Mid(texte, n, 1)

            FilePut(4, k.Value)
        Next
    End Sub

    Public Sub AjoutFichierHPRIMPatientNonTrouve()
        Dim numfic As Object
        Dim chemin As String

        Dim i As Integer
        Dim j As String
        Dim texte As Object


        mydbh = DAODBEngine_definst.OpenDatabase(cheminbase)
        Dim crsdata5 As DAO.Recordset
        ' The historique recordset is opened on the shared mydbh, which remains open when the sub
        ' ends.
        crsdata5 = mydbh.OpenRecordset("historique", DAO.RecordsetTypeEnum.dbOpenDynaset)


        crsdata5.AddNew()

        crsdata5.Fields("Date").Value = Today
        crsdata5.Fields("heure").Value = TimeOfDay
        crsdata5.Fields("emetteur").Value = Left(emetin, 30)
        crsdata5.Fields("ldest").Value = Left(cabin, 30)
        crsdata5.Fields("mdest").Value = Left(medin, 30)
        crsdata5.Fields("statut").Value = "Patient non trouvé"
        ' When all three message identifiers are empty, id_sujet_auto and the original file's name
        ' and extension, cut to 100 characters, fill those columns.
        If id_sujet = "" And id_ct = "" And id_cd = "" Then
            crsdata5.Fields("sujetmessage").Value = id_sujet_auto
            crsdata5.Fields("contentType").Value = Left(nom_fichier_origine, 100)
            crsdata5.Fields("contentdescription").Value = Left(ext_fichier_origine, 100)
        Else
            crsdata5.Fields("sujetmessage").Value = id_sujet
            crsdata5.Fields("contentType").Value = id_ct
            crsdata5.Fields("contentdescription").Value = id_cd
        End If
        crsdata5.Fields("etat").Value = 1
        crsdata5.Fields("DansFM").Value = False
        crsdata5.Fields("baseixranix").Value = medbase
        crsdata5.Fields("dataixranix").Value = medrep

        Log("          Résultat de l'intégration dans IxraNix : Patient non trouvé")

        ' Patient 0 together with the "Patient non trouvé" status marks a row whose patient was
        ' not matched.
        crsdata5.Fields("patient").Value = 0
        crsdata5.Fields("Type").Value = "Résultat d'examen"
        crsdata5.Fields("nompatient").Value = Left(Trim(nompat), 50)
        crsdata5.Fields("prenompatient").Value = Left(Trim(prepat), 50)
        If IsDate(dnaipat) Then crsdata5.Fields("dnaisspatient").Value = dnaipat
        crsdata5.Fields("secupatient").Value = Left(Trim(secupat), 50)

        ' These values are read from the edit buffer before Update and copied into the shared aj_
        ' fields, which each call overwrites.
        aj_numero_historique = crsdata5.Fields("numero").Value
        aj_emetteur = crsdata5.Fields("emetteur").Value
        aj_ldest = crsdata5.Fields("ldest").Value
        aj_mdest = crsdata5.Fields("mdest").Value
        aj_nom_patient = crsdata5.Fields("nompatient").Value
        aj_prenom_patient = crsdata5.Fields("prenompatient").Value
        aj_secu_patient = crsdata5.Fields("secupatient").Value
        aj_dnaiss_patient = crsdata5.Fields("dnaisspatient").Value


        ' A single space fills the file column so the row can be saved before its file path
        ' exists; the real path is stored after the file is written.
        crsdata5.Fields("fichier").Value = " "
        crsdata5.Update(DAO.UpdateTypeEnum.dbUpdateRegular)

        ' The number of the saved row names the file, so numero 42 gives repertoiretemp &
        ' "FH000042.txt".
        crsdata5.MoveLast()
        numfic = crsdata5.Fields("numero").Value

        chemin = repertoiretemp & "FH" & VB6.Format(numfic, "000000") & ".txt"

        FileOpen(4, chemin, OpenMode.Binary, OpenAccess.Write)

        ecritsor(entete & vbCrLf)
        ecritsor(nompat & vbCrLf)
        ecritsor(prepat & vbCrLf)
        ecritsor(adr1pat & vbCrLf)
        ecritsor(adr2pat & vbCrLf)
        ecritsor(cpvilpat & vbCrLf)
        ecritsor(dnaipat & vbCrLf)
        ecritsor(secupat & vbCrLf)
        ecritsor(dospat & vbCrLf)
        ecritsor(datdospat & vbCrLf)
        ecritsor(corespat & vbCrLf)
        ecritsor(prespat & vbCrLf)


        patientsuivant = False

        ' Lines are read from file 1 until end of file or the "****FIN****" marker. Ordinary lines
        ' are copied with CR LF. TEX| and RES| segments go to BioStockerSegmentHPRIM only when
        ' medGenererBio is set, and are not copied themselves. Marker lines starting with *** are
        ' also left out.
        Do While Not EOF(1) And Not patientsuivant
            texte = getligne()

            If Mid(texte, 1, 4) <> "TEX|" And Mid(texte, 1, 4) <> "RES|" And Mid(texte, 1, 3) <> "***" Then
                For i = 1 To Len(texte)
                    j = Mid(texte, i, 1)
                    FilePut(4, j)
                Next
                j = Chr(13)
                FilePut(4, j)
                j = Chr(10)
                FilePut(4, j)
            Else
                If UCase(Left(texte, 4)) = "TEX|" Or UCase(Left(texte, 4)) = "RES|" Then
                    If medGenererBio = True Then BioStockerSegmentHPRIM(mydbh, crsdata5.Fields("numero").Value, texte)
                End If
                ' A bare TEX segment adds an empty line to the output file.
                If UCase(texte) = "TEX" Or UCase(texte) = "TEX|" Then 'AJOUT DU CARRIAGE RETURN ET LINE FEED
                    j = Chr(13)
                    FilePut(4, j)
                    j = Chr(10)
                    FilePut(4, j)
                End If

                ' "****FINFICHIER****" clears encoreresul to signal the end of the whole input,
                ' but the loop still runs until "****FIN****" or end of file.
                If Not Len(texte) < 18 Then
                    If Mid(texte, 1, 18) = "****FINFICHIER****" Then
                        encoreresul = False
                    End If
                End If

                If Not Len(texte) < 11 Then
                    If Mid(texte, 1, 11) = "****FIN****" Then
                        patientsuivant = True
                    End If
                End If

            End If
        Loop

        j = ""
        FilePut(4, j)

        FileClose(4)

        ' After MoveLast the recordset is still on the new row, so Edit stores the real file path
        ' in that same record.
        crsdata5.Edit()
        crsdata5.Fields("fichier").Value = chemin
        crsdata5.Update(DAO.UpdateTypeEnum.dbUpdateRegular)
        crsdata5.Close()
        crsdata5 = Nothing

        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region " Variables diverses "

#End Region

#Region " Dans cette variable, mettre la valeur de l'id_sujet_auto (permet de différencier les fichiers traités automatiquement) "

#End Region

#Region " Variables supplémentaires pour informations complémentaires "

#End Region

#Region " Variables importance de la base HPRIM "

    '#Nouveaux champs permettants d’enrichir l’historique
    Public aj_emetteur, aj_ldest, aj_mdest, aj_nom_patient, aj_prenom_patient, aj_secu_patient, aj_dnaiss_patient As Object
    '#Variables pour export fichier BIO


#End Region

End Module
