' Finds and opens the documents received in an exchange folder, and works out the patient's
' identity from a message header. visualiserCDA works from a folder holding Entete.txt. It first
' opens any PDF in that folder. If none opens, it unpacks IHE_XDM.ZIP and opens DOC00001.XML.
' getInformationsPatient reads the identity from the module-level patientCDA when it is set.
' Otherwise it picks a parser by subject or sender pattern and falls back to
' getInformationsPatientStandard, which reads names and birth date from the subject words.
Imports System.IO
Imports System.IO.Compression
Imports System.Runtime.CompilerServices
Imports System.Diagnostics
Imports System.Xml
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Imports Teleservices.Structures_publiques_services

Public Module OutilsCDA

    ' Hands a document to the desktop's application; no parameters nor folder: null pointers (0).
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As Integer, ByVal lpDirectory As Integer, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' When this is not Nothing, getInformationsPatient ignores the header entirely and copies
    ''' every field from it, including nom_utilise and sexe.
    ''' </summary>
    Public patientCDA As CDAReader.clUnePersonne = Nothing
    Public Function formatDateDeNaissanceCDA(ByVal dateNaissanceCDA As String) As String
        ' Input with slashes is reparsed as a date. Any other input is assumed to be compact
        ' year-month-day text of at least 8 characters: characters 6-7 become the day, 4-5 the
        ' month and 0-3 the year.
        If dateNaissanceCDA.Contains("/") Then
            ' Both sides are yyyymmdd strings, so the string comparison orders them
            ' chronologically.
            If VB6.Format(dateNaissanceCDA, "yyyymmdd") > VB6.Format(Today, "yyyymmdd") Then
                ' A parsed birth date later than today is taken to be a two-digit year read into
                ' the wrong century, so the century is forced to 19.
                Return VB6.Format(dateNaissanceCDA, "dd/mm/19yy")
            Else
                Return VB6.Format(dateNaissanceCDA, "dd/mm/yyyy")
            End If
        Else
            formatDateDeNaissanceCDA = dateNaissanceCDA.Substring(6, 2) + "/" + dateNaissanceCDA.Substring(4, 2) + "/" + dateNaissanceCDA.Substring(0, 4)
        End If
    End Function

    Public Sub visualiserCDA(nomFichier As String)
        Dim fichierVisualise As Boolean = False

        'TEST SI NOMFICHIER EST UN REPERTOIRE OU UN XML
        If Not Directory.Exists(nomFichier) Then
            ' A file path is turned into its sibling folder named "__" followed by the file name;
            ' a folder path is used as is.
            nomFichier = Directory.GetParent(nomFichier).FullName + "/__" + Path.GetFileName(nomFichier)
        End If

        'PREMIER COUP : cas où PDF et XML sont déjà présents dans le répertoire
        If File.Exists(nomFichier + "/Entete.txt") Then
            For Each fichier As String In Directory.GetFiles(nomFichier)
                If Path.GetExtension(fichier) = ".pdf" Then

                    ' ShellExecute returns a value of 32 or less on failure, so anything above 32
                    ' counts as opened.
                    If ShellExecute(0, "Open", fichier, 0, 0, 1) <= 32 Then
                        MessageBox.Show("Impossible d'ouvrir le fichier " + fichier)
                    Else
                        fichierVisualise = True
                    End If
                End If
            Next
            ' The archive route is used only when no PDF could be opened above.
            If Not fichierVisualise Then
                'Dezipper le fichier IHE_XDM.ZIP pour retrouver le PDF et le XML
                If Not Directory.Exists(nomFichier + "/IHE_XDM/IHE_XDM/SUBSET01") Then
                    If File.Exists(nomFichier + "/IHE_XDM.ZIP") Then
                        ZipFile.ExtractToDirectory(nomFichier + "/IHE_XDM.ZIP", nomFichier)
                    End If
                End If
                'deuxième coup : Dézippage du répertoire

                If Directory.Exists(nomFichier + "/IHE_XDM/IHE_XDM/SUBSET01") Then
                    For Each fichier As String In Directory.GetFiles(nomFichier + "/IHE_XDM/IHE_XDM/SUBSET01")
                        If Path.GetFileName(fichier.ToUpper()) = "DOC00001.XML" Then


                            'On tente de charger le XML
                            Dim myCDA As New XmlDocument
                            myCDA.Load(fichier)
                            Dim stylesheetTrouve As Boolean = False
                            ' Only the top-level nodes are checked, so a stylesheet processing
                            ' instruction before the root element is found.
                            For Each noeud As XmlNode In myCDA.ChildNodes()
                                If noeud.Name = "stylesheet" Then
                                    stylesheetTrouve = True
                                    Exit For
                                End If
                            Next
                            If Not stylesheetTrouve Then
                                'Ajout de la feuille de style !!!
                                Dim fichierCDA = "C:\teltarex\temp\DOC00001.XML"
                                ' The copy always goes to the same fixed path, so any previous
                                ' copy is deleted first; File.Copy would fail on an existing
                                ' target.
                                If File.Exists(fichierCDA) Then File.Delete(fichierCDA)
                                File.Copy(fichier, fichierCDA)
                                fichier = fichierCDA
                            End If
                            If ShellExecute(0, "Open", fichier, 0, 0, 1) <= 32 Then
                                MessageBox.Show("Impossible d'ouvrir le fichier " + fichier)
                            Else
                                fichierVisualise = True
                            End If
                        End If
                    Next

                End If
            End If
        End If
    End Sub

    Public Function getInformationsPatientStandard(ByRef splEntete As String()) As INDIVIDU_INS
        Dim nom_naissance As String = ""
        Dim prenom As String = ""
        Dim DateNaissance As String = ""

        ' Subject words are read from the end: birth date, then first names, then the
        ' all-uppercase birth name.
        Dim chainePrenBrut = splEntete(2).Split(" ")
        Dim i = chainePrenBrut.Length - 1

        ' The last word stays the date if IsDate accepts it. An 8-digit word is instead read as
        ' yyyymmdd and rebuilt as dd/mm/yyyy. Otherwise the date stays empty, and that word
        ' becomes the first first-name word.
        DateNaissance = chainePrenBrut(i)
        If Not IsDate(DateNaissance) Then
            If IsNumeric(DateNaissance) And DateNaissance.Length = 8 Then
                Dim dateFormatee As String = Microsoft.VisualBasic.Right(DateNaissance, 2) + "/" + Mid(DateNaissance, 5, 2) + "/" + Left(DateNaissance, 4)
                If IsDate(dateFormatee) Then
                    DateNaissance = dateFormatee
                    i -= 1
                Else
                    DateNaissance = ""
                End If
            Else
                DateNaissance = ""
            End If
        Else
            i -= 1
        End If

        Dim mot As String = chainePrenBrut(i)

        ' First-name words are gathered backwards until an all-uppercase word is reached. That
        ' word is not added here and starts the name loop. Example: words Document, De, NOM,
        ' Prenom, 8 digits give prenom "Prenom" and leave i at NOM.
        Do
            i -= 1
            If i < 0 Then Exit Do
            prenom = mot + " " + prenom
            mot = chainePrenBrut(i)
            If StrComp(mot, mot.ToUpper()) = 0 Then Exit Do
        Loop
        prenom = Trim(prenom)
        If i >= 0 Then
            mot = chainePrenBrut(i)

            ' Continuing the example, NOM is added, then "De" contains lowercase and stops the
            ' loop, so nom_naissance is "NOM".
            Do
                i -= 1

                nom_naissance = mot + " " + nom_naissance
                If i < 0 Then Exit Do
                mot = chainePrenBrut(i)
                If StrComp(mot, mot.ToUpper) <> 0 Then Exit Do
            Loop
            nom_naissance = Trim(nom_naissance)
        Else
            ' If no uppercase word was found before the start of the subject, the collected words
            ' serve as both names.
            nom_naissance = prenom
        End If

        Dim d = "Document De"
        ' If "Document De" appears after the start of a long enough subject and fewer than 5
        ' characters remain unaccounted for, the names are cleared. Such a subject leaves too few
        ' characters to hold anything beyond those names.
        If splEntete(2).Length > nom_naissance.Length + prenom.Length + 2 + d.Length + 2 Then

            Dim req As Integer = splEntete(2).IndexOf(d, StringComparison.InvariantCultureIgnoreCase)
            If req > 0 And (splEntete(2).Length - nom_naissance.Length - prenom.Length - d.Length - 2 - req) < 5 Then
                nom_naissance = ""
                prenom = ""
            End If
        End If
        Dim c = New INDIVIDU_INS()
        c.nom_naissance = nom_naissance
        c.prenom = prenom
        c.DateNaissance = DateNaissance
        Return c
    End Function


    'Fonction qui renvoie les informatiosnsur le patient Aristote à partir des informations de base
    Public Function getInformationsPatient(ByRef splEntete() As String) As INDIVIDU_INS
        Dim nom_naissance As String = ""
        Dim prenom As String = ""
        Dim DateNaissance As String = ""
        Dim nom_utilise As String = ""
        Dim sexe As String = ""
        Dim c As INDIVIDU_INS
        ' nom_utilise and sexe are filled only from patientCDA. The header-parsing branches leave
        ' them empty, and the standard parser never sets them.
        If patientCDA IsNot Nothing Then
            nom_naissance = patientCDA.nom
            prenom = patientCDA.prenom
            DateNaissance = patientCDA.dateNaissance.ToString("dd/MM/yyyy")
            nom_utilise = patientCDA.nomUtilise
            sexe = patientCDA.sexe

        Else
            splEntete(2) = splEntete(2).Replace(vbLf, "")
            ' HNET subjects are underscore-separated, with the birth name in field 2 and the first
            ' name in field 3 once the prefix is removed.
            If splEntete(2).Contains("HNET.1/MSG/") Then
                Dim originalSubject As String = splEntete(2).Replace("HNET.1/MSG/", "")
                Dim splTmpSubject = originalSubject.Split("_")
                nom_naissance = splTmpSubject(2)
                prenom = splTmpSubject(3)
            ElseIf splEntete(1).ToUpper().Contains("@APHP.MSSANTE.FR") Then
                Dim j As Integer
                ' Body lines start at index 4, and each is matched against the three labels at its
                ' start.
                For j = 4 To splEntete.Length - 1
                    Dim motRechercheNomPatient = "Nom du patient : "
                    Dim motRecherchePrenomPatient = "Prénom du patient"
                    Dim motRechercheDateNaissancePatient = "Date de naissance :"

                    splEntete(j) = splEntete(j).Replace(vbLf, "")
                    ' The date label is the longest label, so lines at least that long can take a
                    ' label-length Substring without running out of range.
                    If splEntete(j).Length < motRechercheDateNaissancePatient.Length Then Continue For
                    If splEntete(j).Substring(0, motRechercheNomPatient.Length) = motRechercheNomPatient Then
                        nom_naissance = splEntete(j).Substring(motRechercheNomPatient.Length, splEntete(j).Length - motRechercheNomPatient.Length)
                    ElseIf splEntete(j).Substring(0, motRecherchePrenomPatient.Length) = motRecherchePrenomPatient Then
                        prenom = splEntete(j).Substring(motRecherchePrenomPatient.Length, splEntete(j).Length - motRecherchePrenomPatient.Length) 'on cherche tout ce qui reste
                        prenom = Trim(prenom)
                        ' The first-name label has no colon, so a leading colon left after
                        ' trimming is removed.
                        If prenom(0) = ":" Then
                            prenom = prenom.Substring(1, prenom.Length - 1)
                            prenom = Trim(prenom)
                        End If
                    ElseIf splEntete(j).Substring(0, motRechercheDateNaissancePatient.Length) = motRechercheDateNaissancePatient Then
                        DateNaissance = splEntete(j).Substring(motRechercheDateNaissancePatient.Length, splEntete(j).Length - motRechercheDateNaissancePatient.Length) 'date de naissance
                    End If
                Next
                nom_naissance = nom_naissance.Replace(vbTab, "")
                prenom = prenom.Replace(vbTab, "")
                DateNaissance = DateNaissance.Replace(vbTab, "")
            ElseIf splEntete(2).Contains("XDM/1.0/DDM+") Then
                c = getInformationsPatientStandard(splEntete)
                Return c
            ElseIf splEntete(1).ToUpper().Contains("@LIFEN.MSSANTE.FR") Or splEntete(1).ToUpper.Contains("NOREPLY_LIFEN@") Then
                'Les noms complets sont en fin des champs de chaque personne dans la signature du message
                Dim tmpnomPrenomEtMedecin As String = splEntete(2).Split("-")(0)
                tmpnomPrenomEtMedecin = tmpnomPrenomEtMedecin.Replace(vbLf, "")
                Dim nomPrenomEtMedecin = tmpnomPrenomEtMedecin.Split(" ")
                Dim i As Integer = 0

                'Récupération du nom (commence par des mots en majuscule)
                While (StrComp(nomPrenomEtMedecin(i).ToUpper, nomPrenomEtMedecin(i)) = 0)
                    nom_naissance = nom_naissance + " " + nomPrenomEtMedecin(i)
                    i = i + 1
                    ' Stops the uppercase scan when the words run out, so an all-uppercase subject
                    ' gives an empty first name.
                    If i >= nomPrenomEtMedecin.Length Then
                        Exit While
                    End If
                End While


                While (i < nomPrenomEtMedecin.Length)
                    prenom = prenom + " " + nomPrenomEtMedecin(i)
                    i = i + 1
                End While

                nom_naissance = Trim(nom_naissance)
                prenom = Trim(prenom)
            Else
                'Cas général
                c = getInformationsPatientStandard(splEntete)
                Return c
            End If

        End If
        c = New INDIVIDU_INS()
        c.nom_naissance = nom_naissance
        c.prenom = prenom
        c.DateNaissance = DateNaissance
        c.nom_utilise = nom_utilise
        c.sexe = sexe

        Return c
    End Function

End Module
