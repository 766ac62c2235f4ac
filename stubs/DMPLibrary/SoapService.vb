' Stand-in for the DMP client library DMPLibrary.dll (not to be had here): the way its services
' reach the DMP. The DMP is a server that cannot be had here; each operation is sent as one XML
' request by HTTP POST to <domain>/<operation>, and the answer is one XML element:
'   <requete operation="..."><champ nom="...">value</champ>...<parametre nom="...">value</parametre>...</requete>
'   <reponse code="DMPOk" libelle="...">...</reponse>
' The champ elements are the public fields of the service object (patient, practitioner, document).
' The domain addresses are keys of the program's .config appSettings, so a setting points a run at
' another machine.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates

Namespace SoapService

    Public Class SoapServiceBase
        Public Shared DMP_Domain_Release As String = "https://lps.dmp.gouv.fr/services"
        Public Shared DMP_Domain_Debug As String = "https://lps.formation.dmp.gouv.fr/services"
        Public Shared DMP_Domain_Debug_IxraNix As String = "https://lps.formation.dmp.gouv.fr/services-ixranix"
        Public Shared DMP_Domain As String = DMP_Domain_Release

        ''' <summary>
        ''' The certification authorities of the health PKI (IGC-Santé) the DMP certificates are
        ''' issued by; the host loads them before the first call.
        ''' </summary>
        Public Shared certificatACElementaire As X509Certificate2
        Public Shared certificatACElementaireOrganisation As X509Certificate2

        ''' <summary>
        ''' The address in use for url: the appSettings value whose key is url, else url itself.
        ''' </summary>
        Public Shared Function adresse(ByVal url As String) As String
            Dim remplacement As String = ConfigurationManager.AppSettings(url)
            If String.IsNullOrEmpty(remplacement) Then Return url
            Return remplacement
        End Function

        ''' <summary>
        ''' Sends one operation with the fields of this object and the given parameters. A DMP that
        ''' cannot be reached raises an IOException; an answer that is not XML one too.
        ''' </summary>
        Protected Function appeler(ByVal operation As String, ByVal ParamArray parametres As Object()) As XElement
            Dim requete As New XElement("requete", New XAttribute("operation", operation))
            For Each f As FieldInfo In Me.GetType().GetFields(BindingFlags.Public Or BindingFlags.Instance)
                Dim v As Object = f.GetValue(Me)
                If v Is Nothing Then Continue For
                If TypeOf v Is String() Then v = String.Join(",", CType(v, String()))
                If TypeOf v Is Date Then v = CDate(v).ToString("yyyyMMddHHmmss")
                If TypeOf v Is String Or TypeOf v Is Boolean Or TypeOf v Is [Enum] Or v.GetType().IsPrimitive Then
                    requete.Add(New XElement("champ", New XAttribute("nom", f.Name), v.ToString()))
                End If
            Next
            For i As Integer = 0 To parametres.Length - 2 Step 2
                If parametres(i + 1) IsNot Nothing Then requete.Add(New XElement("parametre", New XAttribute("nom", parametres(i)), parametres(i + 1).ToString()))
            Next
            Dim url As String = adresse(DMP_Domain) & "/" & operation
            Dim corps As Byte() = Text.Encoding.UTF8.GetBytes(requete.ToString())
            Try
                Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                req.Method = "POST"
                req.ContentType = "text/xml; charset=utf-8"
                req.ContentLength = corps.Length
                Using flux As Stream = req.GetRequestStream()
                    flux.Write(corps, 0, corps.Length)
                End Using
                Using rep As WebResponse = req.GetResponse()
                    Return lireReponse(rep)
                End Using
            Catch ex As WebException When ex.Response IsNot Nothing
                ' The DMP answers its errors with a status other than 200 and the same XML.
                Using ex.Response
                    Return lireReponse(ex.Response)
                End Using
            Catch ex As WebException
                Throw New IOException("DMP injoignable (" & url & ") : " & ex.Message, ex)
            End Try
        End Function

        Private Shared Function lireReponse(ByVal rep As WebResponse) As XElement
            Using lecteur As New StreamReader(rep.GetResponseStream(), Text.Encoding.UTF8)
                Try
                    Return XElement.Parse(lecteur.ReadToEnd())
                Catch ex As XmlException
                    Throw New IOException("Réponse du DMP illisible : " & ex.Message, ex)
                End Try
            End Using
        End Function

        ''' <summary>
        ''' The error (or DMPOk) an answer carries.
        ''' </summary>
        Protected Shared Function erreurDe(ByVal reponse As XElement) As ServicesDMP.tErreursDMP
            Dim e As New ServicesDMP.tErreursDMP
            e.CodeErreur = If(reponse.@code, "")
            e.LibelleErreur = If(reponse.@libelle, "")
            Return e
        End Function
    End Class

End Namespace

Namespace HabilitationService
    ''' <summary>
    ''' What the patient decided on the practitioner's access to the record.
    ''' </summary>
    Public Enum actionType
        autorisation = 0
        interdiction = 1
    End Enum
End Namespace

Namespace PatientsSpecificService
    ''' <summary>
    ''' Where the one-time password of the patient's web access is sent.
    ''' </summary>
    Public Enum otpChannelTypeEnum
        MAIL
        SMS
    End Enum
End Namespace

Namespace DocumentRegistry_Service2
    ''' <summary>
    ''' What a registry search returns: the full entries, or only their references.
    ''' </summary>
    Public Enum ResponseOptionTypeReturnType
        LeafClass
        ObjectRef
    End Enum
End Namespace
