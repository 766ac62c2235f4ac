' A contract that gives the teleservice code access to the current practitioner and patient,
' patient records found by card data or by identifier, received messages, the DAO database and
' NGAP lines. It also supplies the user-facing services: pop-up messages, the application log and
' application shutdown. The current patient's identifier is an Integer, while practitioner
' identifiers are returned as String.
Imports DMPLibrary

Public Interface Teleservices_interface
    Function getIdentifiantPraticienCourant(ByVal identtableprat As Integer) As String
    Function getIdentifiantPatientCourant() As Integer
    Function getPieceJustificativeAMC() As String
    Function codeAldEtSituationConnus(ByVal codeAldEtSituation As String) As Boolean
    ''' <summary>
    ''' All three keys are strings. The lookup needs the number, the birth date and the rank
    ''' together to pick one beneficiary sharing an insured's number.
    ''' </summary>
    Function getInfosPatientBaseSelection(ByVal numSecu As String, ByVal dateNaissance As String, ByVal rang As String) As structures_publiques_cartevitale.donnpatass
    Function getInfosPatientCourant() As structures_publiques_cartevitale.donnpatass
    Function getRecordsetPatientCourant() As DAO.Recordset
    Function getMessageRecu(ByVal numMess As Integer) As Structures_publiques_generales.messageRecuCommun
    Function trtNIRChange(ByVal nir As String) As String
    Function getSesam32() As DAO.Database
    Function appliquerLigneNGAP(ByVal ligne As String) As Boolean
    Function GetLibelleSpecialite(codespecia As Integer) As String
    Function getListePraticiens() As List(Of Structures_publiques_generales.infoPraticien)
    Function getInfosPraticien(ByVal idPraticien As String) As Structures_publiques_generales.infoPraticien
    Function getInfosPraticienCourant() As Structures_publiques_generales.infoPraticien
    Function getInfosPatientBaseIdent(ByVal identPatient As Integer) As structures_publiques_cartevitale.donnpatass
    ''' <summary>
    ''' If no type is given, the message shows as popupErreurType.erreur, value 3. Pass another
    ''' member to show a lower or higher severity.
    ''' </summary>
    Sub afficherPopUp(ByVal message As String, Optional ByVal type As popupErreurType = popupErreurType.erreur)
    Sub fermerApplication()
    Sub ajouteLogApplication(ByVal message As String)
    Function getSerialNumber() As String
End Interface
