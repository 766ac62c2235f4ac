Imports System.ServiceModel

''' <summary>
''' Les fautes SOAP de la plateforme des téléservices telles que les services les lisent.
''' </summary>
<TestFixture>
Public Class FautesLpsTests

    ' Une faute SOAP 1.1 n'a pas de sous-code : son propre code nomme l'erreur.
    <Test>
    Public Sub GetMessageFault_lit_une_faute_sans_sous_code()
        Dim faute As New FaultException(New FaultReason("Aucune ePrescription n° 1"), New FaultCode("PR_INCONNUE", "urn:siram"))
        Dim code As String = ""
        Dim texte As String = ServiceCommon.GetMessageFault(faute, code)
        Assert.AreEqual("PR_INCONNUE", code)
        StringAssert.Contains("erreur lors de l'appel : (PR_INCONNUE)", texte)
        StringAssert.Contains("Aucune ePrescription n° 1", texte)
    End Sub

End Class
