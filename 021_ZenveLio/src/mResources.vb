' Loads reference tables from text files under the tables folder next to the executable, and
' writes the edited lists back. Each loader replaces its module-level collection, decodes the file
' bytes, splits them into lines on LF, removes CR characters and splits each line on semicolons.
' Lines with too few fields or failing numeric checks are skipped. Each exporter rebuilds the
' semicolon format with CRLF endings and hands the UTF-8 bytes to exporterDataDansFichier.
' getLignePlafond queries the dictionary built by chargerTableDesPlafonds, so that loader must run
' first. charger_villes fills the city list and the two city lookup dictionaries held in
' Teleservices.
Option Compare Text
Imports System.IO

Imports System.Runtime.Serialization.Formatters.Binary
Imports TLSi_AssertionLibrary2
Imports DMPLibrary
Imports System.text
Imports Teleservices


Namespace ZenveLio
''' <summary>
''' Module permettant de lire ou de reconstruire à partir de la base de registre et  du
''' fichier de configuration les structures de données pour des traitements côte Serveur
''' ou côte Client
''' </summary>
''' <remarks></remarks>
Module mResources


    'méthodes de chargement et déchargement de la table CCAM annexe 10

    Public Sub chargerListeCodesAnnexe10RSP()
        ' The list is recreated here, so reloading discards earlier entries; if opening the file
        ' throws, the list stays empty.
        listeCodesAnnexe10RSP = New List(Of codeAnnexe10RSP)
        Dim fsCCAM As System.IO.FileStream = System.IO.File.Open(Application.StartupPath & "/tables/ListeCodesAnnexe10RSP.tab", IO.FileMode.Open, IO.FileAccess.Read)
        Dim btA() As Byte = getBytesFromStream(fsCCAM)
        fsCCAM.Close()
        Dim str As String
        ' The first three bytes are skipped without checking them, so the file must start with the
        ' UTF-8 byte order mark; getLignesFichier checks for it instead.
        str = System.Text.Encoding.UTF8.GetString(btA, 3, btA.Length - 3)
        Dim DelimChar As Char = Chr(10)
        Dim lignes = str.Split(DelimChar)
        For i = 0 To lignes.Length - 1
            DelimChar = ";"
            Dim ligneStr As String = lignes(i).Replace(vbCr, "")
            Dim fields = ligneStr.Split(DelimChar)
            ' Lines with fewer than five fields, such as the empty entry after a final LF, are
            ' ignored.
            If Not fields.Length < 5 Then
                Dim ligneCCAMactuelle As New codeAnnexe10RSP
                ligneCCAMactuelle.code = fields(0)
                ligneCCAMactuelle.libelle = fields(1)
                Dim dateObj = Convert.ToDateTime(fields(2))
                ' dateDebut is set only for years above 1000; otherwise it keeps its default
                ' value.
                If dateObj.Year > 1000 Then
                    ligneCCAMactuelle.dateDebut = dateObj
                End If
                Dim dateFin As Date = Nothing
                If fields(3).Length = 0 Then
                    ' An empty end date stands for an open period. CDate uses the current culture,
                    ' so this literal is read as 31 December only under a day-first format.
                    dateFin = CDate("31/12/2999")
                Else
                    dateFin = Convert.ToDateTime(fields(3))
                End If
                If dateFin.Year > 1000 Then
                    ligneCCAMactuelle.dateFin = dateFin
                End If
                ligneCCAMactuelle.commentaire = fields(4)
                listeCodesAnnexe10RSP.Add(ligneCCAMactuelle)
            End If

        Next

    End Sub


    Public Sub exporterListeCodesAnnexe10RSP()
        If listeCodesAnnexe10RSP Is Nothing Then Exit Sub
        Dim contenuTableau As String = ""
        For i = 0 To listeCodesAnnexe10RSP.Count - 1
            Dim delim = ";"
            Dim ligneStr As String = ""
            ligneStr = ligneStr & listeCodesAnnexe10RSP(i).code & delim
            ligneStr = ligneStr & listeCodesAnnexe10RSP(i).libelle & delim
            ' Concatenating a Date formats it with the current culture.
            ligneStr = ligneStr & listeCodesAnnexe10RSP(i).dateDebut & delim
            ' A default end date is written as an empty field, which chargerListeCodesAnnexe10RSP
            ' reads back as 31/12/2999.
            If listeCodesAnnexe10RSP(i).dateFin = Nothing Then
                ligneStr = ligneStr & delim
            Else
                ligneStr = ligneStr & listeCodesAnnexe10RSP(i).dateFin & delim
            End If
            ligneStr = ligneStr & listeCodesAnnexe10RSP(i).commentaire
            ligneStr = ligneStr & vbCrLf
            contenuTableau = contenuTableau & ligneStr
        Next
        Dim byteArr As Byte()
        byteArr = System.Text.Encoding.UTF8.GetBytes(contenuTableau)
        exporterDataDansFichier(byteArr, Application.StartupPath + "/tables/ListeCodesAnnexe10RSP.tab")
    End Sub

    ''' <summary>
    ''' Fields 0 to 4 are fixed. The label may itself contain semicolons, so from field 5 the loop
    ''' rejoins fields to the label until it reaches what looks like the trailing data. For example,
    ''' with "C;1;R;10;Lib;01/01/2020;01/02/2020", the loop stops at index 5 because two dates
    ''' follow each other. No second tariff is found, so dateModification becomes field 5 and
    ''' dateDebut becomes field 6.
    ''' </summary>
    Public Sub chargerListeCCAM()
        listeCCAM_HorsCabinet = New List(Of ligneCCAM)
        Dim fsCCAM As System.IO.FileStream = System.IO.File.Open(Application.StartupPath & "/tables/CcamHorsCabinet.tab", IO.FileMode.Open, IO.FileAccess.Read)
        Dim btA() As Byte = getBytesFromStream(fsCCAM)
        fsCCAM.Close()
        Dim str As String
        str = System.Text.Encoding.UTF8.GetString(btA, 3, btA.Length - 3)
        Dim DelimChar As Char = Chr(10)
        Dim lignes = str.Split(DelimChar)
        For i = 0 To lignes.Length - 1

            ' Records in the shared ligneAnalysee the index of the line being parsed.
            ligneAnalysee = i
            DelimChar = ";"
            Dim ligneStr As String = lignes(i).Replace(vbCr, "")
            Dim fields = ligneStr.Split(DelimChar)
            If fields.Length < 5 Then
            Else
                ' Only lines whose activity code and sector-1 tariff are numeric become entries.
                If IsNumeric(fields(1)) And IsNumeric(fields(3)) Then
                    ' il y a au moins 4 champs à la ligne , le code , le code activité , le code regroupement et le tarif secteur 1
                    Dim ligneCCAMactuelle As New ligneCCAM
                    ligneCCAMactuelle.code = fields(0)
                    ligneCCAMactuelle.codeActivite = fields(1)
                    ligneCCAMactuelle.codeRegroupement = fields(2)
                    ligneCCAMactuelle.tarifSecteur1 = Convert.ToDouble(fields(3))
                    ligneCCAMactuelle.libelle = fields(4)

                    Dim boucleCourante As Integer
                    For boucleCourante = 5 To fields.Length - 1
                        ' on prend chaque segment défini par un point virgule
                        If fields(boucleCourante).Length < 1 Then
                            '  on ne fait rien
                        Else

                            ' Two consecutive dates mark the end of the label. A date followed by
                            ' anything else is text inside the label, so it is rejoined with the
                            ' semicolon that Split removed.
                            If IsDate(fields(boucleCourante)) And boucleCourante < fields.Length - 1 Then
                                If IsDate(fields(boucleCourante + 1)) Then
                                    Exit For
                                Else
                                    ' il ce peut que dans le libellé des dates soient utilisées, par exemple (code 302).
                                    ' Dans ce cas , on reconstitue artificiellement les points virgules manquant
                                    ligneCCAMactuelle.libelle = ligneCCAMactuelle.libelle & ";" & fields(boucleCourante)
                                End If
                            Else
                                ' A value with a decimal comma, or exactly "0", is taken as the
                                ' sector-2 tariff only if a date follows it. The index check keeps
                                ' boucleCourante + 1 within the array before IsDate reads it;
                                ' otherwise the value stays part of the label.
                                If (IsNumeric(fields(boucleCourante)) And fields(boucleCourante).Contains(",")) Or fields(boucleCourante) = "0" Then
                                    '-----------------attention cas du code technique 8061 sans tarif secteur 2-------------------
                                    If boucleCourante + 1 < fields.Length - 1 Then
                                        If IsDate(fields(boucleCourante + 1)) Then
                                            Exit For
                                        End If
                                    End If

                                    ligneCCAMactuelle.libelle = ligneCCAMactuelle.libelle & ";" & fields(boucleCourante)
                                Else
                                    ligneCCAMactuelle.libelle = ligneCCAMactuelle.libelle & ";" & fields(boucleCourante)
                                End If
                            End If
                        End If
                    Next
                    ' If the loop ran to the end, boucleCourante equals fields.Length and neither
                    ' block below runs. Otherwise it points at the field where the scan stopped.
                    If boucleCourante < fields.Length Then
                        If IsNumeric(fields(boucleCourante)) Then
                            ligneCCAMactuelle.tarifSecteur2 = Convert.ToDouble(fields(boucleCourante))
                            boucleCourante = boucleCourante + 1
                        End If
                    End If
                    ' The two dates need two remaining fields, modification date first and start
                    ' date second.
                    If boucleCourante < fields.Length - 1 Then
                        ligneCCAMactuelle.dateModification = fields(boucleCourante)
                        ligneCCAMactuelle.dateDebut = fields(boucleCourante + 1)
                    End If
                    listeCCAM_HorsCabinet.Add(ligneCCAMactuelle)
                End If
            End If
        Next
    End Sub

    Public Sub exporterListeCCAM()
        If listeCCAM_HorsCabinet Is Nothing Then Exit Sub
        Dim contenuTableau As String = ""
        For i = 0 To listeCCAM_HorsCabinet.Count - 1
            Dim delim = ";"
            Dim ligneStr As String = ""
            ligneStr = ligneStr & listeCCAM_HorsCabinet(i).code & delim
            ligneStr = ligneStr & listeCCAM_HorsCabinet(i).codeActivite & delim
            ligneStr = ligneStr & listeCCAM_HorsCabinet(i).codeRegroupement & delim
            ligneStr = ligneStr & listeCCAM_HorsCabinet(i).tarifSecteur1 & delim
            ligneStr = ligneStr & listeCCAM_HorsCabinet(i).libelle & delim
            ligneStr = ligneStr & listeCCAM_HorsCabinet(i).tarifSecteur2
            ' The two dates are written only when the modification year is after 2000. Otherwise
            ' the line ends after the sector-2 tariff, matching a loaded line that had no dates.
            If listeCCAM_HorsCabinet(i).dateModification.Year > 2000 Then
                ligneStr = ligneStr & delim & listeCCAM_HorsCabinet(i).dateModification & delim
                ligneStr = ligneStr & listeCCAM_HorsCabinet(i).dateDebut
            End If
            ligneStr = ligneStr & vbCrLf
            contenuTableau = contenuTableau & ligneStr
        Next

        Dim byteArr As Byte()
        byteArr = System.Text.Encoding.UTF8.GetBytes(contenuTableau)
        exporterDataDansFichier(byteArr, Application.StartupPath + "/tables/CcamHorsCabinet.tab")
    End Sub

    ''' <summary>
    ''' The file must hold at least three bytes, since the first three are indexed. With the UTF-8
    ''' byte order mark, decoding skips it; otherwise the text is read as ISO-8859-1. The returned
    ''' lines still carry any CR.
    ''' </summary>
    Public Function getLignesFichier(ByVal cheminFichier As String) As String()
        Dim fsCCAM As System.IO.FileStream = System.IO.File.Open(cheminFichier, IO.FileMode.Open, IO.FileAccess.Read)
        Dim btA() As Byte = getBytesFromStream(fsCCAM)
        fsCCAM.Close()
        Dim str As String

        If btA(0) = 239 And btA(1) = 187 And btA(2) = 191 Then
            str = System.Text.Encoding.UTF8.GetString(btA, 3, btA.Length - 3)
        Else
            Dim iso As Encoding = Encoding.GetEncoding("iso8859-1")
            str = iso.GetString(btA)
        End If

        Dim DelimChar As Char = Chr(10)
        Return str.Split(DelimChar)

    End Function

    Public Sub chargerListeLpp()
        listeLPP = New List(Of ligneLPP)

        Dim lignes As String()
        lignes = getLignesFichier(Application.StartupPath & "/tables/LppCodes.tab")

        Dim DelimChar As Char = Chr(59)
        For i = 0 To lignes.Length - 1

            Dim ligneStr As String = lignes(i).Replace(vbCr, "")
            Dim fields = ligneStr.Split(DelimChar)
            If fields.Length < 5 Then
            Else
                ' Lines whose tariff is not numeric, including a header line, are skipped. A kept
                ' line also needs a code that converts to Int64.
                If IsNumeric(fields(2)) Then
                    ' il y a au moins 5 champs à la ligne , le code , 'le code prestation' le tarif, la date de début , la date de fin
                    Dim ligneLppActuelle As New ligneLPP

                    ligneLppActuelle.code = Convert.ToInt64(fields(0))
                    ligneLppActuelle.codePresta = fields(1)
                    ligneLppActuelle.tarif = Convert.ToDouble(fields(2))
                    ' The String fields are converted implicitly to Date using the current
                    ' culture.
                    ligneLppActuelle.dateDebut = fields(3)
                    ligneLppActuelle.dateFin = fields(4)
                    ' Only entries ending after 2016 are kept; for example, an end date of
                    ' 31/12/2015 drops the line.
                    If ligneLppActuelle.dateFin.Year > 2016 Then
                        listeLPP.Add(ligneLppActuelle)
                    End If


                End If
            End If
        Next
    End Sub

    Public Sub chargerTableDesPlafonds()
        listeTablePlafonds = New Dictionary(Of String, List(Of ligneTablePlafonds))

        Dim lignes As String()
        lignes = getLignesFichier(Application.StartupPath & "/tables/plafonds.tab")

        Dim DelimChar As Char = Chr(59)
        ' Starts at index 1 because the first line is a header.
        For i = 1 To lignes.Length - 1

            Dim ligneStr As String = lignes(i).Replace(vbCr, "")
            Dim fields = ligneStr.Split(DelimChar)
            If fields.Length >= 6 Then
                Dim ligneCourante As ligneTablePlafonds = New ligneTablePlafonds
                ligneCourante.code = fields(0)
                ligneCourante.panier = fields(1)
                ligneCourante.forfaitCMUc = fields(2)
                ligneCourante.dateDebut = fields(3)
                If fields(4).Length > 0 Then
                    ligneCourante.dateFin = fields(4)
                Else
                    ' An empty end date leaves dateFin at Nothing, which getLignePlafond treats as
                    ' an open-ended period.
                    ligneCourante.dateFin = Nothing
                End If

                ligneCourante.plafond = fields(5)

                Dim lignesPlafondMemeCode As List(Of ligneTablePlafonds) = Nothing
                Try
                    ' Item throws when the code is absent, and the empty Catch leaves the list at
                    ' Nothing.
                    lignesPlafondMemeCode = listeTablePlafonds.Item(ligneCourante.code)
                Catch ex As Exception

                End Try
                If lignesPlafondMemeCode Is Nothing Then
                    lignesPlafondMemeCode = New List(Of ligneTablePlafonds)
                Else
                    ' The existing list is removed and added again under the same key, so the net
                    ' effect is to append this line. For example, two lines with code "A" give one
                    ' key whose list holds both, in file order.
                    listeTablePlafonds.Remove(ligneCourante.code)
                End If
                lignesPlafondMemeCode.Add(ligneCourante)
                listeTablePlafonds.Add(ligneCourante.code, lignesPlafondMemeCode)

            End If
        Next

    End Sub
    ''' <summary>
    ''' Returns the first row, in file order, for the act whose forfaitCMUc equals acteCMU and whose
    ''' period contains dateActe, with both ends inclusive and a Nothing end date counted as open.
    ''' For example, with rows 01/01/2020 to 31/12/2021 and 01/01/2022 with no end, a date of
    ''' 15/03/2022 returns the second row. It returns Nothing for an unknown act or when no period
    ''' matches.
    ''' </summary>
    Public Function getLignePlafond(ByVal acte As String, ByVal acteCMU As String, ByVal dateActe As String) As ligneTablePlafonds
        Dim lesLignes As List(Of ligneTablePlafonds) = Nothing
        Try
            lesLignes = listeTablePlafonds.Item(acte)
        Catch ex As Exception
        End Try
        If Not lesLignes Is Nothing Then
            For i = 0 To lesLignes.Count - 1
                If lesLignes(i).forfaitCMUc = acteCMU Then
                    ' dateActe is parsed with CDate under the current culture each time it is
                    ' compared.
                    If lesLignes(i).dateDebut.CompareTo(CDate(dateActe)) <= 0 Then
                        If lesLignes(i).dateFin = Nothing Then
                            Return lesLignes(i)
                        Else
                            If lesLignes(i).dateFin.CompareTo(CDate(dateActe)) >= 0 Then
                                Return lesLignes(i)
                            End If
                        End If
                    End If
                End If

            Next
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' Writes to Lpp2.tab, not to LppCodes.tab, which chargerListeLpp reads. Dates use a fixed
    ''' dd/MM/yyyy format, and a libelle column is added that chargerListeLpp does not fill.
    ''' </summary>
    Public Sub exporterListeLpp()
        Dim contenuTableau As String = ""

        For i = 0 To listeLPP.Count - 1
            Dim delim = ";"
            Dim ligneStr As String = ""
            ligneStr = ligneStr & listeLPP(i).code & delim
            ligneStr = ligneStr & listeLPP(i).codePresta & delim
            ligneStr = ligneStr & listeLPP(i).tarif & delim
            ligneStr = ligneStr & listeLPP(i).dateDebut.ToString("dd/MM/yyyy") & delim
            ligneStr = ligneStr & listeLPP(i).dateFin.ToString("dd/MM/yyyy") & delim
            ligneStr = ligneStr & listeLPP(i).libelle
            ligneStr = ligneStr & vbCrLf
            contenuTableau = contenuTableau & ligneStr
        Next
        Dim byteArr As Byte()
        byteArr = System.Text.Encoding.UTF8.GetBytes(contenuTableau)
        exporterDataDansFichier(byteArr, Application.StartupPath + "/tables/Lpp2.tab")
    End Sub

    ''' <summary>
    ''' Ramasse les villes en mémoire, utilisé pour la phase dite de service de Prise de rendez vous en ligne
    ''' </summary>
    ''' <remarks></remarks>

    Public Sub charger_villes()
        ' All three city collections are recreated, so a reload starts from empty.
        Teleservices.dico_villes = New Dictionary(Of String, String)
        Teleservices.dico_cog = New Dictionary(Of String, String)
        Teleservices.liste_villes = New List(Of Teleservices.COGville)

        Dim fscog As System.IO.FileStream = System.IO.File.Open(Application.StartupPath & "/tables/villes_laposte.csv", IO.FileMode.Open, IO.FileAccess.Read)
        Dim bytes As Byte() = getBytesFromStream(fscog)
        fscog.Close()

        ' The bytes are decoded as UTF-8 without removing a byte order mark, so any mark ends up
        ' in the header line, which is skipped.
        Dim str As String = System.Text.Encoding.UTF8.GetString(bytes)

        ' Splitting on both CR and LF with RemoveEmptyEntries means that CRLF endings and blank
        ' lines produce no empty entries.
        Dim lignes = str.Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)

        'lignes(0) = champs
        For i As Integer = 1 To lignes.Length - 1 ' 1er champs est le header

            '0 :  CODE INSEE
            '1 : Nom Commune
            '2 : Cle Ligne Routage
            '3 : Libelle Acheminement

            Dim values = lignes(i).Split(";")
            Dim ville As New COGville

            ville.codeCOG = values(0)
            ville.code_postal = values(2)
            ' An empty routing label falls back to the commune name.
            If values(3) = "" Then
                ville.nom = values(1)
            Else
                ville.nom = values(3)
            End If

            ' liste_villes keeps every row, while each dictionary below keeps only the first row
            ' for a given key.
            Teleservices.liste_villes.Add(ville)
            If Not dico_villes.ContainsKey(ville.ToString) Then
                dico_villes.Add(ville.ToString, ville.codeCOG)
            End If
            If Not dico_cog.ContainsKey(ville.codeCOG) Then
                dico_cog.Add(ville.codeCOG, ville.ToString)
            End If

        Next

    End Sub

End Module
End Namespace
