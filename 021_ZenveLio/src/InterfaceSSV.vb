' Converts FISISV text blocs to and from SSVBloc records, and writes this workstation's
' SESAM-Vitale configuration to a file in one of two formats. SSVBuffer2Bloc splits a buffer whose
' first six characters hold the bloc type and whose fields are framed by FISISV_SEPAR;
' SSVBloc2Buffer rebuilds that layout. Each writer calls FISISV_LireConfiguration, then
' FISISV_RecupStruct for structure 0 and then structure 1, parses each result with SSVBuffer2Bloc,
' and opens its output file only once all three calls return the expected codes.
' CréerFichierConfiguration writes fixed FCx records, while CréerFichierMIF writes a text of
' groups, attributes and tables. Option Compare Text makes the module's string comparisons
' case-insensitive.
Option Compare Text

Imports System.Windows.Forms
Imports Teleservices
Imports Teleservices.Structures_publiques_services
Imports Teleservices.declare32
Imports Teleservices.Fisisv32
Namespace ZenveLio
Module InterfaceSSV

#Region "Constantes"

    ''' <summary>
    ''' Field delimiter of FISISV buffers; because the searches use CompareMethod.Text, a lowercase
    ''' "&lt;#f&gt;" matches as well.
    ''' </summary>
    Public Const FISISV_SEPAR As String = "<#F>"

    'Fichier Configuration
    Public Const FCC_EMETTEUR As String = "000000"
    ''' <summary>
    ''' Closes the FC0 record and is quoted in the success message of CréerFichierConfiguration.
    ''' </summary>
    Public Const FCC_VERSION As String = "01.01"
    Public Const FCC_OS As String = "07"
    ''' <summary>
    ''' Eight-digit count appended to both the FC1 and FC2 records.
    ''' </summary>
    Public Const FCC_QUANTITE1 As String = "00000001"

    'Fichier MIF
    Public Const MIF_EMETTEUR As String = "000000"
    ''' <summary>
    ''' Used only in the final message of CréerFichierMIF; the VersionMIF attribute is written from
    ''' its own literal.
    ''' </summary>
    Public Const MIF_VERSION As String = "02.00"
    Public Const MIF_OS As String = "07"
    Public Const MIF_QUANTITE1 As String = "00000001"

    'Format fichier configuration
    Public Const TABUL As String = "    "

#End Region

#Region "SSVBuffer2Bloc"
    ''' <summary>
    ''' The type is Val of the first six characters, so "000060..." gives 60 and non-numeric text
    ''' gives 0. Each field is the text between two consecutive separators:
    ''' "000060&lt;#F&gt;0102&lt;#F&gt;0304&lt;#F&gt;" yields Fields = {"0102","0304"} with
    ''' FieldsCount 2. Text after the last separator is dropped, including the space padding of a
    ''' 32000-character buffer.
    ''' </summary>
    Function SSVBuffer2Bloc(ByVal buf As String) As SSVBloc
        Dim varBloc As SSVBloc
        Dim v As Short
        Dim pos1, pos2 As Integer

        varBloc.Type = 0
        ' Fields always has at least one element, so a bloc with FieldsCount 0 still has a
        ' Fields(0) that holds Nothing.
        ReDim varBloc.Fields(0)
        varBloc.FieldsCount = 0

        varBloc.Type = CInt(Val(Left(buf, 6)))

        v = 0
        pos1 = InStr(buf, FISISV_SEPAR, CompareMethod.Text)
        ' With no separator at all, the bloc keeps its type and has no fields.
        If pos1 = 0 Then
            GoTo fin
        End If

        Do 'loop Until pos2 = 0
            ' The search restarts just past the current separator. If no later separator exists,
            ' the trailing text is not a field.
            pos2 = InStr(pos1 + Len(FISISV_SEPAR), buf, FISISV_SEPAR, CompareMethod.Text)
            If pos2 = 0 Then Exit Do

            ' Preserve keeps the fields read so far. The first field reuses the element created by
            ' ReDim Fields(0).
            ReDim Preserve varBloc.Fields(varBloc.FieldsCount)
            varBloc.Fields(varBloc.FieldsCount) = Mid(buf, pos1 + Len(FISISV_SEPAR), pos2 - (pos1 + Len(FISISV_SEPAR)))
            varBloc.FieldsCount += 1

            ' This field's closing separator opens the next field, so two adjacent separators
            ' produce an empty field.
            pos1 = pos2
        Loop

        ' Type-specific clean-up uses fixed field positions, so the bloc must hold enough fields
        ' for its type.
        Select Case varBloc.Type
            Case 1
                varBloc.Fields(2) = Trim(varBloc.Fields(2))
                varBloc.Fields(5) = Trim(varBloc.Fields(5))
                varBloc.Fields(6) = Trim(varBloc.Fields(6))

            Case 2
                varBloc.Fields(7) = Trim(varBloc.Fields(7))

            Case 105
                ' An 11-character field 1 gets a trailing "0" and becomes 12 characters long.
                ' Fields of any other length are left unchanged.
                If Len(varBloc.Fields(1)) = 11 Then
                    varBloc.Fields(1) &= "0"
                End If

        End Select

' Both the no-separator case and the normal end of parsing return from here.
fin:
        SSVBuffer2Bloc = varBloc

    End Function
#End Region

#Region "SSVBloc2Buffer"
    ''' <summary>
    ''' Reverses the layout of SSVBuffer2Bloc. Type 60 with fields {"0102","0304"} gives
    ''' "000060&lt;#F&gt;0102&lt;#F&gt;0304&lt;#F&gt;", which parses back to the same fields; the
    ''' type-specific trims are not undone. FieldsCount, not the array length, bounds the loop, so a
    ''' FieldsCount of 0 gives "000060&lt;#F&gt;".
    ''' </summary>
    Function SSVBloc2Buffer(ByRef pBloc As SSVBloc) As String
        Dim buf As String
        Dim j As Short
        buf = pBloc.Type.ToString("000000")
        For j = 0 To pBloc.FieldsCount - 1
            buf &= FISISV_SEPAR & pBloc.Fields(j)
        Next
        buf &= FISISV_SEPAR

        SSVBloc2Buffer = buf
    End Function
#End Region

#Region "CréerFichierConfigurationTexte"
    Sub CréerFichierConfigurationTexte(ByRef pFileName As String)
    End Sub
#End Region

#Region "CréerFichierConfiguration"
    ''' <summary>
    ''' Writes four records to pFileName: FC0 header, FC1 versions, FC2 reader, and FC9. No file is
    ''' opened unless the three library calls return 0, 60 and 61 in turn.
    ''' </summary>
    Sub CréerFichierConfiguration(ByRef pFileName As String)
        Dim rf As String
        Dim cr As Integer
        Dim SSVBuffer As String = Space(32000)
        Dim varBloc As SSVBloc

        Dim sPSS_Num As String = Space(5)
        Dim sPSS_Vers As String = Space(5)
        Dim sSV_Vers As String = Space(5)
        Dim sCodeLCDU As String = Space(15)
        Dim sTypeLecteur As String = Space(30)
        Dim sNoSerieLecteur As String = Space(2)
        Dim sRaisonSociale As String = Space(30)
        Dim sVersionLogicielLect As String = Space(5)

        Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the blocking library calls run.
        System.Windows.Forms.Application.DoEvents()

        cr = FISISV_LireConfiguration()

        'SECTION [HEADER]
        If cr = 0 Then
            ' The buffer is refilled with 32000 spaces, the same size passed to
            ' FISISV_RecupStruct, which writes the bloc into it.
            SSVBuffer = New String(" ", 32000)
            cr = FISISV_RecupStruct(0, SSVBuffer, 32000)
            ' Code 60 means bloc 60 came back. Fields 0 to 2 are turned into XX.YY from their
            ' first and last two characters, so "0102" becomes "01.02".
            If cr = 60 Then
                '000060/<#F>/960816/1030/100/
                varBloc = SSVBuffer2Bloc(SSVBuffer)
                '01       .02        3
                sPSS_Num = Left(varBloc.Fields(0), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(0), 2)
                sPSS_Vers = Left(varBloc.Fields(1), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(1), 2)
                sSV_Vers = Left(varBloc.Fields(2), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(2), 2)
            Else
                GoTo Erreur
            End If

            'SECTION [CARTE_PROFESSIONNEL_SANTE]
            cr = FISISV_RecupStruct(1, SSVBuffer, 32000)
            ' Structure 1 must return bloc 61. Field 4 counts the name/version pairs, and pair x1
            ' sits at fields 3+2*x1 and 4+2*x1: pair 1 is fields 5 and 6, and pair 2 is fields 7
            ' and 8.
            If cr = 61 Then
                varBloc = SSVBuffer2Bloc(SSVBuffer)
                sCodeLCDU = varBloc.Fields(0)
                sTypeLecteur = varBloc.Fields(1)
                sNoSerieLecteur = varBloc.Fields(3)
                ' These stay empty if no pair name starts with "EI", and FC2 is then that much
                ' shorter.
                sRaisonSociale = ""
                sVersionLogicielLect = ""
                ' Val turns a non-numeric count into 0, which skips the loop.
                Dim n1 As Short = Val(varBloc.Fields(4))
                Dim x1 As Short
                For x1 = 1 To n1
                    ' The first pair whose name starts with "EI", in any case, supplies the name
                    ' and its XX.YY version. Later matches are ignored.
                    If Left(UCase(varBloc.Fields(3 + 2 * x1)), 2) = "EI" Then
                        sRaisonSociale = varBloc.Fields(3 + 2 * x1)
                        sVersionLogicielLect = Left(varBloc.Fields(4 + 2 * x1), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(4 + 2 * x1), 2)
                        Exit For
                    End If
                Next
            Else
                GoTo Erreur
            End If
        Else
' This is reached when LireConfiguration fails or when either structure returns an unexpected
' code. The user gets one message, the cursor is reset, and no file is created.
Erreur:
            MsgBox("Impossible d'accéder au lecteur SESAM-Vitale :" & vbCrLf & _
                    "Le fichier de configuration n'a pas été généré...", MsgBoxStyle.Exclamation, "TransCAM")
            Cursor.Current = declare32.vbnormal
            Exit Sub
        End If
        ' Output mode creates the file or overwrites an existing one. File number 1 must not
        ' already be open elsewhere.
        FileOpen(1, pFileName, OpenMode.Output)

        ' The record is "FC0", the 6-character emitter, today's date as eight digits, and "01.01":
        ' 3+6+8+5 = 22 characters.
        rf = "FC0" & FCC_EMETTEUR & Today.ToString("yyyyMMdd") & FCC_VERSION
        PrintLine(1, rf)

        ' The fixed literal is followed by the three XX.YY versions and the count. With
        ' 5-character versions the record is 3+14+15+8 = 40 characters.
        rf = "FC1" & "ATSW1G0I090407" & sPSS_Num & sPSS_Vers & sSV_Vers & FCC_QUANTITE1
        PrintLine(1, rf)

        ' The values are joined without padding, because the Space defaults declared above were
        ' overwritten. FC2's layout therefore follows the lengths of the values the reader
        ' returned.
        rf = "FC2" & sCodeLCDU & sTypeLecteur & sNoSerieLecteur & sRaisonSociale & sVersionLogicielLect & FCC_QUANTITE1
        PrintLine(1, rf)

        rf = "FC9" & "0004000100010000"
        PrintLine(1, rf)

        ' The file is closed before the message, so it is complete when the user is told.
        FileClose(1)

        MsgBox("La configuration de ce poste a été enregistrée au format " & FCC_VERSION & " dans le fichier " & pFileName & ".", MsgBoxStyle.Information, "TransCAM")
        Cursor.Current = declare32.vbnormal

    End Sub
#End Region

#Region "CréerFichierMIF"
    ''' <summary>
    ''' Reads the configuration exactly as CréerFichierConfiguration does and shows the same error.
    ''' It also keeps field 2 and a numeric copy of field 3 from bloc 61. It then writes a MIF
    ''' description in which a header group, a software group, and the module, reader and
    ''' reader-software groups are each followed by a table of the values read.
    ''' </summary>
    Sub CréerFichierMIF(ByRef pFileName As String)
        Dim cr As Integer
        Dim SSVBuffer As String = Space(32000)
        Dim varBloc As SSVBloc

        Dim sPSS_Num As String = Space(5)
        Dim sPSS_Vers As String = Space(5)
        Dim sSV_Vers As String = Space(5)
        Dim CodeLCDU As String = Space(15)
        Dim TypeLecteur As String = Space(30)
        Dim NoSerieLecteur As String = Space(2)
        Dim RaisonSociale As String = Space(30)
        Dim LectVers As String = Space(5)
        Dim NumeroOrdre As String = Space(20)
        Dim EI As Short

        Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        cr = FISISV_LireConfiguration()

        'SECTION [HEADER]
        If cr = 0 Then
            SSVBuffer = New String(" ", 32000)
            cr = FISISV_RecupStruct(0, SSVBuffer, 32000)
            If cr = 60 Then
                '000060/<#F>/960816/1030/100/
                varBloc = SSVBuffer2Bloc(SSVBuffer)
                '01       .02        3
                sPSS_Num = Left(varBloc.Fields(0), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(0), 2)
                sPSS_Vers = Left(varBloc.Fields(1), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(1), 2)
                sSV_Vers = Left(varBloc.Fields(2), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(2), 2)
            Else
                GoTo Erreur
            End If

            'SECTION [CARTE_PROFESSIONNEL_SANTE]
            cr = FISISV_RecupStruct(1, SSVBuffer, 32000)
            If cr = 61 Then
                varBloc = SSVBuffer2Bloc(SSVBuffer)
                CodeLCDU = varBloc.Fields(0)
                TypeLecteur = varBloc.Fields(1)
                NoSerieLecteur = varBloc.Fields(3)
                NumeroOrdre = varBloc.Fields(2)
                ' Field 3 is used twice: as text for NoSerieLecteur and as a Short for EI, which
                ' is printed with two digits (3 becomes "03"). CShort throws on non-numeric text,
                ' and this method has no handler; the file is not yet open at that point.
                EI = CShort(varBloc.Fields(3))
                RaisonSociale = ""
                LectVers = ""
                Dim n1 As Short = Val(varBloc.Fields(4))
                Dim x1 As Short
                For x1 = 1 To n1
                    If Left(UCase(varBloc.Fields(3 + 2 * x1)), 2) = "EI" Then
                        RaisonSociale = varBloc.Fields(3 + 2 * x1)
                        LectVers = Left(varBloc.Fields(4 + 2 * x1), 2) & "." & Microsoft.VisualBasic.Right(varBloc.Fields(4 + 2 * x1), 2)
                        Exit For
                    End If
                Next
            Else
                GoTo Erreur
            End If
        Else
Erreur:
            MsgBox("Impossible d'accéder au lecteur SESAM-Vitale :" & vbCrLf & _
                   "Le fichier de configuration n'a pas été généré...", MsgBoxStyle.Exclamation, "TransCAM")
            Cursor.Current = declare32.vbnormal
            Exit Sub
        End If

        ' The file is created or overwritten and uses file number 1, as in
        ' CréerFichierConfiguration.
        FileOpen(1, pFileName, OpenMode.Output)

        ' Component, Group, Attribute, Table and Enum blocks open with Start and close with End.
        ' Every Start written below has its matching End, so edits must keep the pairs balanced.
        PrintLine(1, "Start Component")
        PrintLine(1, "Name= ""MIF SESAM-Vitale""")
        PrintLine(1, "Description= ""Ce composant decrit une configuration SESAM-Vitale.""")
        PrintLine(1, "")

        PrintLine(1, "Start Group")
        PrintLine(1, "Name = ""Entete MIF""")
        PrintLine(1, "ID = 1")
        PrintLine(1, "Class = ""MIF SESAM-Vitale|Entete MIF|1000""")
        PrintLine(1, "Description = ""Ce groupe decrit les attributs techniques du fichier MIF.""")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""VersionMIF""")
        PrintLine(1, "ID = 1")
        PrintLine(1, "Description = ""Version de la MIF.""")
        PrintLine(1, "Type = String(4)")
        PrintLine(1, "Value = ""2.00""")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""DateHeureMIF""")
        PrintLine(1, "ID = 2")
        PrintLine(1, "Description = ""Date et heure de creation du fichier MIF""")
        PrintLine(1, "Type = String(12)")
        ' The yyyyMMddHHmm format gives 12 characters, matching the String(12) type declared
        ' above.
        PrintLine(1, "Value = """ & Now.ToString("yyyyMMddHHmm") & """")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""IdEmetteurMIF""")
        PrintLine(1, "ID = 3")
        PrintLine(1, "Description = ""Identifiant emetteur du fichier de configuration""")
        PrintLine(1, "Type = Integer(6)")
        PrintLine(1, "Value = " & MIF_EMETTEUR)
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""IdProprietaire""")
        PrintLine(1, "ID = 4")
        PrintLine(1, "Description = ""Identifiant du proprietaire du fichier de configuration""")
        PrintLine(1, "Type = String(20)")
        ' The two trailing spaces pad the value to exactly 20 characters, matching String(20).
        PrintLine(1, "Value = """ & "FISI TransCAM 1.00  " & """")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""TypeOS""")
        PrintLine(1, "ID = 5")
        PrintLine(1, "Description = ""Code du systeme d'exploitation du poste de travail""")
        PrintLine(1, "Type = Start Enum")
        PrintLine(1, "0 = ""Autre""")
        PrintLine(1, "1 = "" DOS à partir de la version 3.3""")
        PrintLine(1, "2 = "" MAC OS versions 7 pour Mac 68000 et PowerPC """)
        PrintLine(1, "3 = "" OS/2, de la version 2 à Warp 4""")
        PrintLine(1, "4 = "" SCO version 5 et compatibles """)
        PrintLine(1, "5 = "" AiX version 4 et compatibles """)
        PrintLine(1, "6 = "" Win16 : Windows 3.1, Windows 3.11 et Windows pour WorkGroup """)
        PrintLine(1, "7 = "" Win32 : Windows 95, Windows NT 3.5, Windows NT 4.0""")
        PrintLine(1, "8 = ""PROLOGUE TwinServer """)
        PrintLine(1, "End Enum")
        ' The value 7 selects the Win32 entry of the enum just written.
        PrintLine(1, "Value = 7")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "End Group")
        PrintLine(1, "")

        PrintLine(1, "Start Group")
        PrintLine(1, "Name = ""Progiciel de Sante""")
        PrintLine(1, "Id = 2")
        PrintLine(1, "Class = ""MIF SESAM-Vitale|Progiciel de Sante|2000""")
        PrintLine(1, "Description = "" Ce groupe decrit les attributs identifiant le progiciel implanté sur le poste de travail utilisant les modules SESAM-Vitale.""")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""AgrementProgiciel""")
        PrintLine(1, "ID = 1")
        PrintLine(1, "Description = ""Numero d'agrement du progiciel du professionnel de sante implante sur le poste de travail""")
        PrintLine(1, "Type = String(12)")
        ' The value is twelve characters long, matching String(12).
        PrintLine(1, "Value = ""ATSW1G0I0904""")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "End Group")
        PrintLine(1, "")

        PrintLine(1, "Start Group")
        PrintLine(1, "Name = ""Bibliotheque SV""")
        PrintLine(1, "Key = 1")
        PrintLine(1, "Class = ""Progiciel de Sante|Bibliotheque SV|2100""")
        PrintLine(1, "Description = ""Ce groupe decrit les attributs d'une bibliotheque SESAM-Vitale.""")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""NomModuleSV""")
        PrintLine(1, "ID = 1")
        PrintLine(1, "Description = ""Nom du module de la bibliotheque SESAM-Vitale.""")
        PrintLine(1, "Type = Start Enum")
        PrintLine(1, "1 = ""SSV""")
        PrintLine(1, "2 = ""GALSS""")
        PrintLine(1, "3 = ""PSS""")
        PrintLine(1, "End Enum")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""VersionModuleSV""")
        PrintLine(1, "ID = 2")
        PrintLine(1, "Description = ""Version du module de la bibliotheque SESAM-Vitale.""")
        PrintLine(1, "Type = String(5)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "End Group")
        PrintLine(1, "")

        ' In each row, the first number is the NomModuleSV code from the enum above (1, 2, 3). The
        ' second is the XX.YY version built from fields 0, 1 and 2 of bloc 60.
        PrintLine(1, "Start Table")
        PrintLine(1, "Name = ""Table Bibliotheque SV""")
        PrintLine(1, "ID =3")
        PrintLine(1, "Class = ""Progiciel de Sante|Bibliotheque SV|2100""")
        PrintLine(1, "{1,""" & sPSS_Num & """}")
        PrintLine(1, "{2,""" & sPSS_Vers & """}")
        PrintLine(1, "{3,""" & sSV_Vers & """}")
        PrintLine(1, "End Table")
        PrintLine(1, "")

        PrintLine(1, "Start Group")
        PrintLine(1, "Name = ""Lecteur Physique""")
        PrintLine(1, "Key = 1, 3")
        PrintLine(1, "Class = ""Progiciel de Sante|Lecteur Physique|2200""")
        PrintLine(1, "Description = ""Ce groupe decrit les attributs d'un lecteur physique.""")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""Constructeur""")
        PrintLine(1, "ID = 1")
        PrintLine(1, "Description = ""Constructeur du lecteur physique.""")
        PrintLine(1, "Type = String(15)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""TypeLecteur""")
        PrintLine(1, "ID = 2")
        PrintLine(1, "Description = ""Libelle du type de lecteur physique.""")
        PrintLine(1, "Type = String(30)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""NoSerieLecteur""")
        PrintLine(1, "ID = 3")
        PrintLine(1, "Description = ""Numero de serie du lecteur physique.""")
        PrintLine(1, "Type = String(20)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""NoLecteur""")
        PrintLine(1, "ID = 4")
        PrintLine(1, "Description = ""Numero d'ordre identifiant le lecteur physique au sein du poste de travail.""")
        PrintLine(1, "Type = Integer(2)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""OSLecteur""")
        PrintLine(1, "ID = 5")
        PrintLine(1, "Description = ""OS du lecteur physique.""")
        PrintLine(1, "Type = Integer(2)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "End Group")
        PrintLine(1, "")

        PrintLine(1, "Start Table")
        PrintLine(1, "Name = ""Table Lecteur Physique""")
        PrintLine(1, "ID  =4")
        PrintLine(1, "Class = ""Progiciel de Sante|Lecteur Physique|2200""")
        ' The columns follow attribute IDs 1 to 5. Constructeur gets field 0, TypeLecteur gets
        ' field 1, NoSerieLecteur gets NumeroOrdre (field 2), NoLecteur gets the literal 01, and
        ' OSLecteur gets EI.
        PrintLine(1, "{""" & CodeLCDU & """,""" & TypeLecteur & """, """ & NumeroOrdre & """,01," & EI.ToString("00") & "}")
        PrintLine(1, "End Table")
        PrintLine(1, "")

        PrintLine(1, "Start Group")
        PrintLine(1, "Name = ""Logiciel Lecteur""")
        PrintLine(1, "Class = ""Lecteur Physique|Logiciel Lecteur|2210""")
        PrintLine(1, "Key = 1,2")
        PrintLine(1, "Description = ""Ce groupe decrit les attributs d'identification du logiciel SESAM-Vitale implante dans le lecteur physique.""")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""NoLecteurLog""")
        PrintLine(1, "ID = 1")
        PrintLine(1, "Description = ""Numero d'ordre identifiant le lecteur physique au sein du poste de travail.""")
        PrintLine(1, "Type = Integer(2)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""NomLogicielLecteur""")
        PrintLine(1, "ID = 2")
        PrintLine(1, "Description = ""Nom du logiciel implante dans le lecteur physique.""")
        PrintLine(1, "Type = String(30)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "Start Attribute")
        PrintLine(1, "Name = ""VersionLogicielLecteur""")
        PrintLine(1, "ID = 3")
        PrintLine(1, "Description = ""Version du logiciel implante dans le lecteur physique.""")
        PrintLine(1, "Type = String(5)")
        PrintLine(1, "End Attribute")
        PrintLine(1, "")

        PrintLine(1, "End Group")
        PrintLine(1, "")

        PrintLine(1, "Start Table")
        PrintLine(1, "Name = ""Logiciel Lecteur""")
        PrintLine(1, "ID  = 5")
        PrintLine(1, "Class = ""Lecteur Physique|Logiciel Lecteur|2210""")
        ' Reader number 01 matches the NoLecteur in the reader table. The name and version come
        ' from the first "EI" pair, or are empty strings when none was found.
        PrintLine(1, "{01,""" & RaisonSociale & """,""" & LectVers & """}")
        PrintLine(1, "End Table")
        PrintLine(1, "")

        PrintLine(1, "End Component")
        FileClose(1)

        ' The message shows MIF_VERSION, while VersionMIF was written as "2.00". Changing the
        ' format version means updating both.
        MsgBox("La configuration de ce poste a été enregistrée au format MIF version " & MIF_VERSION & " dans le fichier " & pFileName & ".", MsgBoxStyle.Information, "TransCAM")
        Cursor.Current = declare32.vbnormal

    End Sub
#End Region

End Module
End Namespace
