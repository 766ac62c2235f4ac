Option Compare Text
Option Strict Off

Imports System.IO
Imports System.Threading
Imports Teleservices.Structures_publiques_services

''' <summary>
''' The update assistant: the list of updates the editor publishes (one a line, tab-separated: id,
''' type, priority, label, automatic 0/1, content), those not yet applied here, and the automatic
''' ones applied (tariff orders through the host, health directory refreshed).
''' </summary>
Partial Public Module mAssistantMaj

    Public Enum tPriorite
        Addition = 0
        information = 1
        Moyenne = 2
        avecRedemarrage = 3
        Urgente = 4
    End Enum

    Public Enum typeMaj
        Logiciel = 0
        Tarifs = 1
        Annuaire = 2
        Firmware = 3
        DocPortail = 4
    End Enum

    Public Class ligneMaj
        Public id As String = ""
        Public type As typeMaj
        Public priorite As tPriorite
        Public libelle As String = ""
        Public auto As Boolean
        ''' <summary>
        ''' Tariffs: the orders separated by "|"; other types: the address of the file.
        ''' </summary>
        Public contenu As String = ""
    End Class

    Public listeApplicables As New List(Of ligneMaj)
    Public erreurMaj As Boolean = False
    ''' <summary>
    ''' Run once the health directory was refreshed (the host updates its practitioners).
    ''' </summary>
    Public onMajPsBase As BasicCallbackMethode = Nothing

    ''' <summary>
    ''' The ids of the updates applied on this machine (TLSI/majAppliquees.txt).
    ''' </summary>
    Private Function fichierAppliquees() As String
        Return Path.Combine(My.Application.Info.DirectoryPath, "TLSI", "majAppliquees.txt")
    End Function

    ''' <summary>
    ''' Reads the editor's list and keeps in listeApplicables the updates not applied yet.
    ''' </summary>
    Public Sub chargerListeMaj(ByVal texte As String)
        Dim appliquees As New List(Of String)
        If File.Exists(fichierAppliquees()) Then appliquees.AddRange(File.ReadAllLines(fichierAppliquees()))
        Dim liste As New List(Of ligneMaj)
        For Each ligne As String In texte.Split(ControlChars.Lf)
            Dim champs() As String = ligne.Replace(ControlChars.Cr, "").Split(ControlChars.Tab)
            If champs.Length < 6 OrElse appliquees.Contains(champs(0)) Then Continue For
            liste.Add(New ligneMaj With {.id = champs(0), .type = CInt(Val(champs(1))), .priorite = CInt(Val(champs(2))), .libelle = champs(3), .auto = champs(4) = "1", .contenu = champs(5)})
        Next
        listeApplicables = liste
    End Sub

    ''' <summary>
    ''' Fetches the list in the background, then runs retour on the thread of frm (erreurMaj tells
    ''' whether the list could be had).
    ''' </summary>
    Public Sub rechercherMaj(ByVal retour As BasicCallbackMethode, ByVal frm As Form)
        Dim t As New Thread(Sub()
                                Try
                                    Using web As New Net.WebClient()
                                        chargerListeMaj(Text.Encoding.UTF8.GetString(web.DownloadData(ServiceCommon.adresseService("https://www.editeur.example/majTeltarex.cli"))))
                                    End Using
                                    erreurMaj = False
                                Catch ex As Exception
                                    interneTeleservice.Log("rechercherMaj : " & ex.Message)
                                    erreurMaj = True
                                End Try
                                Try
                                    If retour IsNot Nothing Then frm.Invoke(retour)
                                Catch ex As Exception
                                    interneTeleservice.Log("rechercherMaj : " & ex.Message)
                                End Try
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>
    ''' Applies, in the background, the automatic updates not applied yet: tariff orders through
    ''' the host (appliquerLigneNGAP), the health directory (then onMajPsBase on the thread of frm).
    ''' The others are left to the user. Each one applied is recorded.
    ''' </summary>
    Public Sub executerMajAuto(ByVal frm As Form)
        Dim aAppliquer As List(Of ligneMaj) = listeApplicables.FindAll(Function(m) m.auto AndAlso (m.type = typeMaj.Tarifs OrElse m.type = typeMaj.Annuaire))
        If aAppliquer.Count = 0 Then Exit Sub
        Dim t As New Thread(Sub()
                                For Each maj As ligneMaj In aAppliquer
                                    Dim faite As Boolean = False
                                    If maj.type = typeMaj.Tarifs AndAlso teleservices_librairie IsNot Nothing Then
                                        For Each ordre As String In maj.contenu.Split("|"c)
                                            teleservices_librairie.appliquerLigneNGAP(ordre)
                                        Next
                                        faite = True
                                    ElseIf maj.type = typeMaj.Annuaire AndAlso ePrescription.chargerFichierAnnuaire(False) Then
                                        If onMajPsBase IsNot Nothing Then frm.Invoke(onMajPsBase)
                                        faite = True
                                    End If
                                    If faite Then
                                        Directory.CreateDirectory(Path.GetDirectoryName(fichierAppliquees()))
                                        File.AppendAllText(fichierAppliquees(), maj.id & vbNewLine)
                                        listeApplicables.Remove(maj)
                                    End If
                                Next
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>
    ''' True while the support contract of this installation (mAssistantSupport) runs.
    ''' </summary>
    Public Function licenceOK() As Boolean
        Dim contrat = mAssistantSupport.maCorrespondance
        Return contrat IsNot Nothing AndAlso IsDate(contrat.finPeriode) AndAlso CDate(contrat.finPeriode) >= Date.Today
    End Function

End Module
