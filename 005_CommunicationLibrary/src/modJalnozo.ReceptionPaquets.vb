' Receives packets from a byte stream and writes the file they carry to disk, as a state machine
' that is re-entered each time bytes arrive. trtcomin reads the circular input buffer `bufin` from
' read index `indin1` up to write index `indin2`, using `etcomm` as the protocol state and
' `longin` as the count of bytes still expected in the current packet. It reads the start byte,
' the length, the sequence number and the type, then the payload, then the checksum byte. When
' `longin` reaches zero it acts on the finished packet: it acknowledges it, writes data to
' `temp.txt` through file number 1, or validates the header. cheminDansRepertoire checks that a
' received file name stays inside the temporary directory before that file is deleted.
Partial Public Module modJalnozo
    ''' <summary>
    ''' Handles at most one step per entry in most states and returns as soon as the buffer runs
    ''' dry. Module-level state (`etcomm`, `longin`, `charet1`-`charet3`, `databuf`, `ie`,
    ''' `indexent`) carries the position between calls, so callers must keep calling it as bytes
    ''' arrive and must not reset that state in mid-packet.
    ''' </summary>
    Public Sub trtcomin()
        Dim temp As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer

debutrt:
        ' Every jump back to `debutrt` passes here, so UI messages keep being processed and the
        ' current state is reported while a burst of buffered bytes is consumed in one call.
        System.Windows.Forms.Application.DoEvents()
        Outils.Communication_librairie.infoTransmission(Str(etcomm))
        ' Dispatches first on how many bytes of the packet remain: zero means the packet is
        ' complete, one means only the checksum byte is left, and more than one means header or
        ' payload bytes are still expected.
        Select Case longin
            Case 0
                ' The packet is complete, so the action is chosen by the packet type that the type
                ' byte mapped to `etcomm`.
                Select Case etcomm
                    Case 10
                        '* Entete envoyee si packet D
                        charet1 = 0
                        charet2 = 0
                        charet3 = 0
                        sendack()
                        '* Si pas de risque d'abandon
                        If abandon = False Then
                            '* Si c'est un packet d'entete
                            If hprim = True Then
                                ' While `hprim` is set, the first 256 decoded characters form a
                                ' fixed header that may span several packets; `indexent` counts
                                ' characters received so far, so this branch runs until the count
                                ' reaches 256.
                                If indexent < 256 Then
                                    For ie = 1 To Len(databuf)
                                        indexent = indexent + 1
                                        entete = entete & Mid(databuf, ie, 1)
                                        If indexent = 256 Then
                                            Outils.Log("Entete : " & entete)
                                            ' Fixed header layout: characters 1-40 name the
                                            ' sender, 41-80 the practice and 81-120 the doctor,
                                            ' with two-digit numbers at 121-122 and 123-124.
                                            emetin = Mid(entete, 1, 40)
                                            cabin = Mid(entete, 41, 40)
                                            medin = Mid(entete, 81, 40)
                                            notabin = Val(Mid(entete, 121, 2))
                                            versin = Val(Mid(entete, 123, 2))
                                            Outils.Log("          Emetteur : " & emetin)
                                            Outils.Log("          Cabinet : " & cabin)
                                            Outils.Log("          Médecin : " & medin)
                                            clause = "where "
                                            ' Each value is trimmed and has every double quote
                                            ' doubled before being wrapped in double quotes, so a
                                            ' name such as `A"B` becomes the literal `"A""B"`.
                                            clause = clause & "laboratoire=" & Chr(34) & Replace(Trim(emetin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            crsdata2 = Outils.JalnozoDb.OpenRecordset("select * from parametres " & clause, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                            ' An unknown sender, practice or
                                            ' sender/practice/doctor combination raises a distinct
                                            ' error code (2, 3 or 4), closes the output file and
                                            ' jumps back with `etcomm` set to 17. Because `longin`
                                            ' is still zero, that jump runs the error-packet
                                            ' branch, which acknowledges and stops the timer.
                                            If crsdata2.RecordCount = 0 Then
                                                erreur(2)
                                                etcomm = 17
                                                FileClose(1)
                                                GoTo debutrt
                                            End If
                                            clause = "where "
                                            clause = clause & "cabinet=" & Chr(34) & Replace(Trim(cabin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            crsdata2 = Outils.JalnozoDb.OpenRecordset("select * from parametres " & clause, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                            If crsdata2.RecordCount = 0 Then
                                                erreur(3)
                                                FileClose(1)
                                                etcomm = 17
                                                GoTo debutrt
                                            End If
                                            clause = "where "
                                            clause = clause & "laboratoire=" & Chr(34) & Replace(Trim(emetin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            clause = clause & " and cabinet=" & Chr(34) & Replace(Trim(cabin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            clause = clause & " and medecin=" & Chr(34) & Replace(Trim(medin), Chr(34), Chr(34) & Chr(34)) & Chr(34)
                                            crsdata2 = Outils.JalnozoDb.OpenRecordset("select * from parametres " & clause, DAO.RecordsetTypeEnum.dbOpenDynaset)
                                            If crsdata2.RecordCount = 0 Then
                                                FileClose(1)
                                                erreur(4)
                                                etcomm = 17
                                                GoTo debutrt
                                            End If
                                            ' The two numeric header fields are range-checked the
                                            ' same way: a first value above 4 gives error 5 and a
                                            ' second value above 3 gives error 6.
                                            If notabin > 4 Then
                                                FileClose(1)
                                                erreur(5)
                                                etcomm = 17
                                                GoTo debutrt
                                            End If
                                            If versin > 3 Then
                                                erreur(6)
                                                FileClose(1)
                                                etcomm = 17
                                                GoTo debutrt
                                            End If
                                            ' These values come from the row matched on all three
                                            ' names, which is the recordset left in `crsdata2` by
                                            ' the last query.
                                            medpass = crsdata2.Fields("motpas").Value
                                            medbase = crsdata2.Fields("bdd").Value
                                            medrep = crsdata2.Fields("chemdata").Value
                                            medGenererBio = crsdata2.Fields("genererBio").Value
                                            medPrescripteurBio = otlb.VideSiNull(crsdata2.Fields("prescripteurBio"))
                                            ' Ensures a non-empty data directory ends with a
                                            ' backslash so file names can be appended directly; an
                                            ' empty value is left empty.
                                            If medrep <> "" And Right(medrep, 1) <> "\" Then
                                                medrep = medrep & "\"
                                            End If
                                            ' The header is written to file 1 one character at a
                                            ' time through `databrut`, so it lands in the file
                                            ' ahead of the payload that follows it.
                                            k = Len(entete)
                                            For i = 1 To k
                                                databrut.Value = Mid(entete, i, 1)
                                                FilePut(1, databrut.Value)
                                            Next
                                            ' Leaves the loop with `ie` on the position of the
                                            ' 256th header character, so the rest of this packet's
                                            ' text can be written below.
                                            Exit For
                                        End If
                                    Next
                                    ' After `Exit For` this points at the first character after
                                    ' the header. When the header is still incomplete, the loop
                                    ' finished with `ie` at `Len(databuf)+1`, so `ie` becomes
                                    ' `Len+2` and the loop below writes nothing. Example: a
                                    ' 300-character buffer whose 256th header character is at 200
                                    ' gives `ie`=201, so characters 201-300 are written as
                                    ' payload.
                                    ie = ie + 1
                                End If
                                ' Once the header is complete, later packets skip the branch above
                                ' and rely on `ie` having been reset to 1 at the end of the
                                ' previous packet, so the whole buffer is written and counted.
                                l = ie
                                m = Len(databuf)
                                For i = l To m
                                    indexent = indexent + 1
                                    databrut.Value = Mid(databuf, i, 1)
                                    FilePut(1, databrut.Value)
                                Next
                                ' Resets the start position for the next packet; the header branch
                                ' is the only other place that sets `ie`.
                                ie = 1
                            Else
                                ' Without a header, the decoded payload is written as one string.
                                FilePut(1, (databuf))
                            End If
                            ' The payload buffer is emptied after every data packet, so each
                            ' packet's text is written only once.
                            databuf = ""
                        End If
                    Case 11 'MCHIN
                    Case 12
                        'Mphase 2 received
                        sendpak(oldbuf)
                    Case 13
                        'MPHASE 3 received
                        If initok = True Then sendackinit()
                    Case 14
                        ' The end-of-transmission packet hands over to `trtficin` only if more
                        ' characters than the 256-character header were received; otherwise error
                        ' 7 is raised.
                        If indexent > 256 Then
                            sendack()
                            trtficin()
                        Else
                            erreur(7)
                        End If
                    Case 15
                        Outils.Log("     Réception Fichier : " & repertoiretemp & filnam)
                        ' In header mode, only file names starting with RESUTEXT (compared in
                        ' upper case) are accepted, and the stored name is normalized to
                        ' `resutext.dat`. Any other name gives error 1.
                        If hprim Then
                            If Left(UCase(filnam), 8) = "RESUTEXT" Then
                                filnam = "resutext.dat"
                                sendack()
                            Else
                                erreur(1)
                            End If
                        Else
                            sendack()
                        End If
                        ' From here, failures when closing or deleting files are ignored, so a
                        ' missing or locked file does not end the routine before the new output
                        ' file is opened.
                        On Error Resume Next
                        FileClose(1)
                        ' An existing file with the received name is deleted only when that name
                        ' resolves inside `repertoiretemp`.
                        If cheminDansRepertoire(repertoiretemp, filnam) Then
                            If Dir(repertoiretemp & filnam, FileAttribute.Normal) <> "" Then
                                Kill(repertoiretemp & filnam)
                            End If
                        End If
                        If Dir(repertoiretemp & "temp.txt", FileAttribute.Normal) <> "" Then
                            Kill(repertoiretemp & "temp.txt")
                        End If
                        ' Incoming data always goes to `temp.txt` opened as file 1; the received
                        ' name itself is only used for the delete above.
                        FileOpen(1, repertoiretemp & "temp.txt", OpenMode.Binary, OpenAccess.Write)
                        sommedesdataentree = 0
                    Case 16
                        Outils.Log("Fin de fichier. Réception correcte. Reçu : " & Str(indexent) & " caractères.")
                        ' Flushes any payload still held before the file is closed at end of file.
                        If Not databuf = "" Then
                            FilePut(1, (databuf))
                        End If
                        FileClose(1)
                        ' Resets the checksum sum and length counters so the next file starts from
                        ' zero.
                        sommedesdataentree = 0
                        lgdesdataentree = 0
                        databuf = ""
                        sendack()
                        GoTo finindatain
                    Case 17
                        sendack()
                        Outils.Log("Erreur : " & databuf)
                        ' An error packet stops `Timer1`, which was started when the packet's
                        ' start byte was found.
                        Timer1.Enabled = False
                        GoTo finindatain
                    Case 19
                        Outils.Log("Données à afficher : " & databuf)
                        sendack()
                        GoTo finindatain
                    Case 20
                        sendack()
                        GoTo finindatain
                    Case Else
                        sendack()
finindatain:
                End Select
                ' Every completed packet except those that jumped back earlier ends here: `etcomm`
                ' 1 waits for the next start byte, and `longin` 9999 keeps the dispatch above in
                ' the "more than one byte remaining" branch.
                etcomm = 1
                longin = 9999
                Exit Sub
            Case 1
                '*MBYIN
                If indin1 <> indin2 Then
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                    incheck = bufin(indin1)
                    longin = longin - 1
                    '* Accumule pour checksum dans packet D
                    If etcomm = 10 Then
                        If controle_checksum() Then
                            sendnack()
                            etcomm = 1
                            longin = 9999
                            databuf = ""
                            GoTo debutrt
                        End If
                    End If
                    GoTo debutrt
                Else
                    Exit Sub
                End If
            Case Is > 1
                Select Case etcomm
                    Case 0
                        ' State 0 is entered after a protocol error. The next incoming byte clears
                        ' the init progress and `initok`, so the peer must send a new init packet
                        ' before data is accepted again.
                        If indin1 <> indin2 Then
                            'erreur recue de l'hote
                            etinit = 0
                            initok = False
                            etcomm = 1
                            GoTo debutrt
                        Else
                            GoTo sortfine
                        End If
                    Case 1
                        'Init externe end?
                        Do Until indin1 = indin2
                            indin1 = indin1 + 1
                            If indin1 > bufinlen Then indin1 = 1
                            If bufin(indin1) = 10 Then
                                temp = linein
                            ElseIf bufin(indin1) = 13 Then
                                linein = ""
                            Else
                                linein = linein & Chr(bufin(indin1))
                            End If
                            '*Si debut de packet
                            If bufin(indin1) = 1 Then
                                etcomm = 2
                                ' The timer runs from the start byte of a packet until an error
                                ' packet stops it.
                                Timer1.Enabled = True
                                GoTo debutrt
                            End If
                        Loop
                        Exit Sub
                    Case 2
                        If indin1 <> indin2 Then
                            indin1 = indin1 + 1
                            If indin1 > bufinlen Then indin1 = 1
                            ' A zero byte is consumed without changing state, so the routine waits
                            ' for the next byte in the same state.
                            If bufin(indin1) = 0 Then
                                Exit Sub
                                'erreur
                            End If
                            ' The length byte sets how many bytes follow, which includes the
                            ' sequence and type bytes read next, since each state decrements
                            ' `longin`.
                            longin = charisv(bufin(indin1))
                            etcomm = 3
                        End If
                        Exit Sub
                    Case 3
                        If indin1 <> indin2 Then
                            indin1 = indin1 + 1
                            longin = longin - 1
                            If indin1 > bufinlen Then indin1 = 1
                            If bufin(indin1) = 0 Then
                                Exit Sub
                                'erreur
                            End If
                            noseq = charisv(bufin(indin1))
                            ' Sequence numbers wrap after 63: with `prevseq` 63, an incoming 0 is
                            ' accepted, while a gap such as 5 after 3 is rejected unless
                            ' `pasnoseq` disables the check.
                            If noseq = prevseq + 1 Or (noseq = 0 And prevseq = 63) Or pasnoseq Then
                                prevseq = noseq
                                etcomm = 4
                                GoTo debutrt
                            Else
                                Outils.Log("Séquence Incorrecte")
                                erreur(1)
                                ' State 0 makes the next incoming byte reset the init negotiation.
                                etcomm = 0 'send NACK later
                                Exit Sub
                            End If
                        Else
                            Exit Sub
                        End If
                    Case 4
                        'Lecture typpac
                        GoTo fintrtinit
                    Case 5
                        GoTo finfilin
                    Case 6
                        GoTo finfilin
                    Case 7
                        GoTo finfilin
                    Case 8
                        GoTo finfilin
                    Case 9
                        GoTo finfilin
                    Case 10
                        ' Data payload byte: it is added to the running checksum before decoding,
                        ' so prefix characters count towards the sum as well.
                        If indin1 <> indin2 Then
                            longin = longin - 1
                            indin1 = indin1 + 1
                            If indin1 > bufinlen Then indin1 = 1
                            sommedesdataentree = sommedesdataentree + Val(CStr(bufin(indin1)))
                            lgdesdataentree = lgdesdataentree + 1
                            ' `charet1` tracks repeat prefixes (0 none, 1 prefix seen, 2 count
                            ' read). `charet2` marks a pending control-quote prefix and `charet3`
                            ' a pending 8th-bit prefix. A prefix value of 0 disables that kind of
                            ' prefix.
                            Select Case charet1
                                Case 0 'intro
                                    If bufin(indin1) = pacrept And pacrept <> 0 Then
                                        charet1 = 1
                                        GoTo debutrt
                                    End If
                                    Select Case charet3
                                        Case 0
                                            Select Case charet2
                                                Case 0
                                                    ' Example with control quote `#` (35): the pair `#M`
                                                    ' decodes to `M`(77) Xor 64 = 13, a carriage return,
                                                    ' while `##` gives a literal `#`.
                                                    If bufin(indin1) = pacqctl And pacqctl <> 0 Then
                                                        charet2 = 1
                                                        GoTo debutrt
                                                    ElseIf bufin(indin1) = pacqbin And pacqbin <> 0 Then
                                                        charet3 = 1
                                                        GoTo debutrt
                                                    Else
                                                        databuf = databuf & Chr(bufin(indin1))
                                                    End If
                                                Case 1
                                                    If bufin(indin1) = pacqctl And pacqctl <> 0 Then
                                                        databuf = databuf & Chr(bufin(indin1))
                                                    ElseIf bufin(indin1) = pacqbin And pacqbin <> 0 Then
                                                        databuf = databuf & Chr(bufin(indin1))
                                                    Else
                                                        databuf = databuf & Chr(bufin(indin1) Xor 64)
                                                    End If
                                                    charet2 = 0
                                            End Select
                                        Case 1
                                            Select Case charet2
                                                Case 0
                                                    ' With the 8th-bit prefix pending, a plain byte gets
                                                    ' 128 added. Example: with prefix `` ` `` (96), ``
                                                    ' `A `` decodes to 65+128 = 193. A control quote can
                                                    ' still follow, giving `(byte Xor 64)+128`.
                                                    If bufin(indin1) = pacqctl And pacqctl <> 0 Then
                                                        charet2 = 1
                                                        GoTo debutrt
                                                    ElseIf bufin(indin1) = pacqbin And pacqbin <> 0 Then
                                                        databuf = databuf & Chr(bufin(indin1))
                                                    Else
                                                        databuf = databuf & Chr(bufin(indin1) + 128)
                                                    End If
                                                    charet3 = 0
                                                Case 1
                                                    If bufin(indin1) = pacqctl And pacqctl <> 0 Then
                                                        databuf = databuf & Chr(bufin(indin1) + 128)
                                                    ElseIf bufin(indin1) = pacqbin And pacqbin <> 0 Then
                                                        databuf = databuf & Chr(bufin(indin1) + 128)
                                                    Else
                                                        databuf = databuf & Chr((bufin(indin1) Xor 64) + 128)
                                                    End If
                                                    charet2 = 0
                                                    charet3 = 0
                                            End Select
                                    End Select

                                Case 1
                                    'repeat
                                    If bufin(indin1) = pacrept And pacrept <> 0 Then
                                        databuf = databuf & Chr(bufin(indin1))
                                        charet1 = 0
                                    Else
                                        charet1 = 2
                                        ' Example: with repeat prefix `~`, the sequence `~%x`
                                        ' gives a count of 37-32 = 5 and appends `xxxxx`.
                                        repeat = bufin(indin1) - 32
                                    End If
                                Case 2
                                    'repeat counted
                                    If bufin(indin1) = pacqctl And pacqctl <> 0 Then
                                        charet2 = 1
                                        GoTo debutrt
                                    ElseIf bufin(indin1) = pacqbin And pacqbin <> 0 Then
                                        charet3 = 1
                                        GoTo debutrt
                                    End If
                                    ' The repeat state ends before the character is appended, and
                                    ' the quote flags are cleared after the repeated run.
                                    charet1 = 0
                                    Select Case charet3
                                        Case 0
                                            Select Case charet2
                                                Case 0
                                                    For j = 1 To repeat
                                                        databuf = databuf & Chr(bufin(indin1))
                                                    Next
                                                Case 1
                                                    For j = 1 To repeat
                                                        databuf = databuf & Chr(bufin(indin1) Xor 64)
                                                    Next
                                                    charet2 = 0
                                            End Select
                                        Case 1
                                            Select Case charet2
                                                Case 0
                                                    For j = 1 To repeat
                                                        databuf = databuf & Chr(bufin(indin1) + 128)
                                                    Next
                                                    charet3 = 0
                                                Case 1
                                                    For j = 1 To repeat
                                                        databuf = databuf & Chr((bufin(indin1) Xor 64) + 128)
                                                    Next
                                                    charet2 = 0
                                                    charet3 = 0
                                            End Select
                                    End Select

                            End Select
                        End If
                    Case 11
                        ' Acknowledgement and NAK packets carry nothing needed here, so their
                        ' remaining bytes are only skipped.
                        GoTo fintyp1
                    Case 12
                        GoTo fintyp2
                    Case 13
                        GoTo fintyp4
                    Case 14
                        GoTo newfichin
                    Case 15
                        GoTo fintyp3
                    Case 16
                        GoTo fintyp6
                    Case 17
                        GoTo restlecture
                    Case 18
                        GoTo fintyp8
                    Case 19
                        GoTo fintyp9
                    Case 20
                        GoTo fintyp5
                    Case 9999
                        '*Recup Version op?
                        Do Until indin1 = indin2
                            indin1 = indin1 + 1
                            If indin1 > bufinlen Then indin1 = 1
                            If bufin(indin1) = 10 Then
                                temp = linein
                            ElseIf bufin(indin1) = 13 Then
                                If linein = "OK" Then
                                    trouveOK = True
                                Else
                                End If
                                linein = ""
                            Else
                                linein = linein & Chr(bufin(indin1))
                            End If
                        Loop
                        GoTo sortfine
                    Case Else
                        GoTo finfilin
                End Select
                Exit Sub
fintrtinit:
                ' Reads the type byte. Before a valid init packet has set `initok`, any type other
                ' than S is refused and the state falls back to 0.
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                    If bufin(indin1) <> 0 Then
                        typpac.Value = Chr(bufin(indin1))
                        '* si packet init n'est pas recu
                        If initok = False And typpac.Value <> "S" And typpac.Value <> "s" Then
                            Outils.Log("Pas de packet init")
                            etcomm = 0
                            GoTo debutrt
                        End If
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
                Select Case typpac.Value
                    ' A data packet moves to state 10, where its payload is decoded byte by byte.
                    Case "D", "d"
                        If etcomm = 10 Or 15 Or 11 Then
                            etcomm = 10
                        Else
                            etcomm = 1
                        End If
                    Case "Y", "y"
                        etcomm = 11
                    Case "N", "n"
                        etcomm = 12
                    Case "S", "s"
                        etcomm = 13
                        ' A new init packet clears the abandon flag and restarts the counting of
                        ' init fields from the first one.
                        abandon = False
                        etinit = 0
                    Case "B", "b"
                        etcomm = 14
                    Case "F", "f"
                        etcomm = 15
                        ' A file-name packet starts a new file, clearing the name, attributes,
                        ' header text and character count used by the header check.
                        filnam = ""
                        attrib = ""
                        indexent = 0
                        entete = ""
                        databuf = ""
                    Case "Z", "z"
                        ' While an abandon is pending, the end-of-file packet is not treated as a
                        ' normal file end.
                        If abandon = False Then etcomm = 16
                    Case "E", "e"
                        etcomm = 17
                    Case "T", "t"
                        Outils.Log("Recu packet T")
                        ' This type returns to state 0, like a protocol error.
                        etcomm = 0
                    Case "X", "x"
                        etcomm = 19
                    Case "A", "a"
                        etcomm = 20
                    Case Else
                        ' An unknown type leaves `etcomm` at 4, so the next call reads another
                        ' byte as a type byte.
                        Outils.Log("Type de packet inconnu")
                End Select
                Exit Sub
fintyp1:
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                End If
                Exit Sub
fintyp2:
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                End If
                Exit Sub
' Error packet text is collected raw, without prefix decoding, and is logged when the packet ends.
restlecture:
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                    databuf = databuf & Chr(bufin(indin1))
                End If
                Exit Sub
' File-name characters are appended undecoded, one per byte.
fintyp3:
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                    filnam = filnam & Chr(bufin(indin1))
                End If
                Exit Sub
' Init packet fields are taken in a fixed order, counted by `etinit`. Zero bytes are skipped
' without advancing the count.
fintyp4:
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                    If bufin(indin1) <> 0 Then
                        etinit = etinit + 1
                        Select Case etinit
                            Case 1
                                'leng
                                paccapa = 0
                                pacrept = 0
                                ' The first field also resets the capability and repeat values, so
                                ' a peer that sends fewer fields leaves repeat compression off.
                                pacmaxl = charisv(bufin(indin1))
                            Case 2
                                'time
                                pactime = charisv(bufin(indin1))
                            Case 3
                                'npad
                                pacnpad = charisv(bufin(indin1))
                            Case 4
                                'padc
                                pacpadc = charisv(bufin(indin1))
                            Case 5
                                'eol
                                paceol = charisv(bufin(indin1))
                            Case 6
                                'qctl
                                pacqctl = bufin(indin1)
                                initok = True
                            Case 7
                                'qbin
                                If bufin(indin1) <> Asc("Y") And bufin(indin1) <> Asc("N") Then
                                    pacqbin = bufin(indin1)
                                ElseIf bufin(indin1) = Asc("N") Then
                                    pacqbin = 0
                                ElseIf bufin(indin1) = Asc("Y") Then
                                    If pacqctl <> Asc("`") Then
                                        pacqbin = Asc("`")
                                    Else
                                        pacqbin = Asc("-")
                                    End If
                                Else
                                    '*erreur
                                End If
                            Case 8
                                'chkt
                                pacchkt = charisv(bufin(indin1))
                                initok = True
                            Case 9
                                'repeat
                                pacrept = bufin(indin1)
                            Case 10
                                'capas
                                paccapa = charisv(bufin(indin1))
                        End Select
                    End If
                End If
                Exit Sub
' Attribute packet bytes are stored raw in `attrib`.
fintyp5:
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                    attrib = attrib & Chr(bufin(indin1))
                End If
                Exit Sub
fintyp6:
newfichin:
fintyp8:
fintyp9:
finfilin:
                ' Packet types with no payload handling here (end of file, end of transmission,
                ' display and the others routed to this label) only have their bytes counted off.
                If indin1 <> indin2 Then
                    longin = longin - 1
                    indin1 = indin1 + 1
                    If indin1 > bufinlen Then indin1 = 1
                End If
            Case Else
                ' A negative remaining length ends the application after error 9 is reported.
                erreur(9)
                Outils.Communication_librairie.fermerApplication()
        End Select
sortfine:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns True only when `base &amp; nom` resolves to a path inside the directory of `base`.
    ''' Both paths are made absolute, so `..` segments are resolved before the comparison, and names
    ''' with wildcards, empty names and any exception give False.
    ''' </summary>
    Private Function cheminDansRepertoire(ByVal base As String, ByVal nom As String) As Boolean
        Try
            If nom Is Nothing OrElse nom = "" OrElse nom.IndexOfAny(New Char() {"*"c, "?"c}) >= 0 Then Return False
            ' The directory is derived from a dummy file name in `base`, so a `base` ending in a
            ' separator yields that directory itself.
            Dim racine As String = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(base & "temp.txt"))
            ' The trailing separator stops a sibling such as `C:\tmp2\x` from matching a root of
            ' `C:\tmp`.
            If Not racine.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                racine = racine & System.IO.Path.DirectorySeparatorChar
            End If
            Dim complet As String = System.IO.Path.GetFullPath(base & nom)
            ' The comparison ignores case because Windows paths are case-insensitive.
            Return complet.StartsWith(racine, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function
End Module
