Option Compare Text

Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cartevitale

Namespace ZenveLio

''' <summary>
''' Small helpers the library's modules share: the holiday, text and specialty helpers, the
''' export of the beneficiary to the "vivarais" file, the XML log of a request, and the codes
''' of the TLA refusals.
''' </summary>
Public Module fonctions_librairie

    Public Const ProjectName As String = "TransCAM"

    ''' <summary>
    ''' [options] aldParPrestation: the ALD indicator is given per act instead of per sheet.
    ''' </summary>
    Public aldParPrestation As Boolean

    ''' <summary>
    ''' Refusals of TLA_CreerNouveau and of the TLA loading (negative, apart from the
    ''' FISISV codes).
    ''' </summary>
    Public Enum TrapTLAError
        TRAPTLA_MAUVAIS_LECTEUR = -101
        TRAPTLA_ENTETENUMFSE_NONINITIALISEE = -102
        TRAPTLA_SERIETLA_NONDEFINI = -103
        TRAPTLA_LOGICIEL_CHANGE = -104
        TRAPTLA_TLA_DEJA_CONFIGURE = -105
        TRAPTLA_ENTETENUMFSE_DEJA_ATTRIBUE = -106
        TRAPTLA_VERSIONLOGICIEL_INSUFFISANTE = -107
    End Enum

    ''' <summary>
    ''' Easter Sunday of the year of d (Gregorian computus).
    ''' </summary>
    Public Function DateDePaques(ByVal d As Date) As Date
        Dim y As Integer = d.Year
        Dim a As Integer = y Mod 19
        Dim b As Integer = y \ 100
        Dim c As Integer = y Mod 100
        Dim dd As Integer = b \ 4
        Dim e As Integer = b Mod 4
        Dim f As Integer = (b + 8) \ 25
        Dim g As Integer = (b - f + 1) \ 3
        Dim h As Integer = (19 * a + b - dd - g + 15) Mod 30
        Dim i As Integer = c \ 4
        Dim k As Integer = c Mod 4
        Dim l As Integer = (32 + 2 * e + 2 * i - h - k) Mod 7
        Dim m As Integer = (a + 11 * h + 22 * l) \ 451
        Dim mois As Integer = (h + l - 7 * m + 114) \ 31
        Dim jour As Integer = ((h + l - 7 * m + 114) Mod 31) + 1
        Return New Date(y, mois, jour)
    End Function

    ''' <summary>
    ''' A name as the returns store it: trimmed, in capitals, without accents.
    ''' </summary>
    Public Function normalizenomprenom(ByVal nom As String) As String
        Dim d As String = Trim(nom).Normalize(System.Text.NormalizationForm.FormD)
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In d
            If System.Globalization.CharUnicodeInfo.GetUnicodeCategory(c) <> System.Globalization.UnicodeCategory.NonSpacingMark Then sb.Append(c)
        Next
        Return UCase(sb.ToString)
    End Function

    ''' <summary>
    ''' s left-padded with zeros to n characters.
    ''' </summary>
    Public Function padazerogauche(ByVal s As String, ByVal n As Integer) As String
        Return Trim(s).PadLeft(n, "0"c)
    End Function

    ''' <summary>
    ''' False, with a message, when the specialty of the card is not in table specialites.
    ''' </summary>
    Public Function verifspecialitevalide(ByVal specialite As Integer) As Boolean
        Dim rs As DAO.Recordset = ouvrirRequete(bdd, "select code from specialites where code=[p0]", DAO.RecordsetTypeEnum.dbOpenSnapshot, specialite)
        verifspecialitevalide = Not rs.EOF
        rs.Close()
        If Not verifspecialitevalide Then teleservices_librairie.afficherPopUp("La spécialité " & specialite & " de la carte n'est pas prise en charge.", popupErreurType.erreur)
    End Function

    ''' <summary>
    ''' Writes objet as XML to fichier (the requests logged in TLSI\).
    ''' </summary>
    Public Sub exporterVersLog(ByVal fichier As String, ByVal objet As Object, ByVal type As System.Type, ByVal espaceDeNoms As String)
        Try
            Using w As New System.IO.StreamWriter(fichier)
                Dim s As New System.Xml.Serialization.XmlSerializer(type, espaceDeNoms)
                s.Serialize(w, objet)
            End Using
        Catch ex As Exception
            Log("exporterVersLog " & fichier & " : " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' [vivarais] export of the current beneficiary, to the folders set in tcsoin.ini.
    ''' </summary>
    Public Sub exporterDossierVivarais()
        Dim pathtravail As String = getjcprivateprofilestring("vivarais", "dossiertemp", "c:\transcam", 255, tcecini)
        Dim pathdossier As String = getjcprivateprofilestring("vivarais", "dossier", "c:\transcam", 255, tcecini)
        Dim fichier As String = getjcprivateprofilestring("vivarais", "fichiertemp", "test.ini", 255, tcecini)
        If Right(pathtravail, 1) <> "\" Then pathtravail &= "\"
        If Right(pathdossier, 1) <> "\" Then pathdossier &= "\"
        donnpatient.exportdossiervitale(pathtravail, pathdossier, fichier, benec)
    End Sub

    ''' <summary>
    ''' Opens sql on db with valeurs as its parameters, written [p0], [p1]... in sql. Each one is
    ''' declared from its value: Long, Double, DateTime, else Text (255).
    ''' </summary>
    Public Function ouvrirRequete(ByVal db As DAO.Database, ByVal sql As String, ByVal type As DAO.RecordsetTypeEnum, ByVal ParamArray valeurs() As Object) As DAO.Recordset
        Return requeteParametree(db, sql, valeurs).OpenRecordset(type)
    End Function

    ''' <summary>Runs an update or delete sql on db with valeurs as [p0], [p1]...</summary>
    Public Sub executerRequete(ByVal db As DAO.Database, ByVal sql As String, ByVal ParamArray valeurs() As Object)
        requeteParametree(db, sql, valeurs).Execute()
    End Sub

    Private Function requeteParametree(ByVal db As DAO.Database, ByVal sql As String, ByVal valeurs() As Object) As DAO.QueryDef
        Dim declarations As New List(Of String)
        For i As Integer = 0 To valeurs.Length - 1
            Dim type As String = "Text (255)"
            If TypeOf valeurs(i) Is Integer OrElse TypeOf valeurs(i) Is Short OrElse TypeOf valeurs(i) Is Long OrElse TypeOf valeurs(i) Is Boolean Then
                type = "Long"
            ElseIf TypeOf valeurs(i) Is Double OrElse TypeOf valeurs(i) Is Decimal OrElse TypeOf valeurs(i) Is Single Then
                type = "Double"
            ElseIf TypeOf valeurs(i) Is Date Then
                type = "DateTime"
            End If
            declarations.Add("p" & i & " " & type)
        Next
        Dim qd As DAO.QueryDef = db.CreateQueryDef("", If(declarations.Count = 0, "", "PARAMETERS " & String.Join(", ", declarations) & "; ") & sql)
        For i As Integer = 0 To valeurs.Length - 1
            qd.Parameters("p" & i).Value = If(TypeOf valeurs(i) Is Boolean, CInt(valeurs(i)), valeurs(i))
        Next
        Return qd
    End Function

End Module

End Namespace
