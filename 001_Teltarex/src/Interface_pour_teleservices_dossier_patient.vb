Option Compare Text
Option Strict Off
Option Explicit On

''' <summary>
''' Le dossier patient de Teltarex tel que les téléservices le lisent
''' (Structures_publiques_services.teleservices_dossier_patient, donné au démarrage) : le dossier
''' du logiciel de la base patients (TLSI\ des traces INS), les fiches patients, les envois au DMP.
''' </summary>
Public Class Interface_pour_teleservices_dossier_patient
    Implements Teleservices_interface_dossier_patient

    ''' <summary>
    ''' Le dossier du logiciel de la base patients : celui du programme, où ses téléservices
    ''' écrivent leurs traces (TLSI\).
    ''' </summary>
    Public Function getBasePatientSoftwareDirectory() As String Implements Teleservices_interface_dossier_patient.getBasePatientSoftwareDirectory
        Return Application.StartupPath
    End Function

    ''' <summary>
    ''' La fiche patient_data du patient, Nothing s'il n'y est pas.
    ''' </summary>
    Public Function getRecordsetPatient(ByVal idPatient As String) As DAO.Recordset Implements Teleservices_interface_dossier_patient.getRecordsetPatient
        Dim tb As DAO.Recordset = Nothing
        If Not IsNumeric(idPatient) Then Return Nothing
        OuvertureTable(db_pat, tb, "patient_data", 0, False, "")
        If SelEnrTb(CInt(idPatient), tb, IdErreurSelEnrTb) Then Return tb
        tb.Close()
        Return Nothing
    End Function

    Public Sub EnvoyerVSM_DMP_Patient(ByVal idPatient As String) Implements Teleservices_interface_dossier_patient.EnvoyerVSM_DMP_Patient
        Dim tb As DAO.Recordset = getRecordsetPatient(idPatient)
        If tb IsNot Nothing Then mCommunication.EnvoyerVSM_DMP_Patient(tb)
    End Sub

    Public Function getConfigIniMsSante() As String Implements Teleservices_interface_dossier_patient.getConfigIniMsSante
        Return accesMSSante.getConfigIniMsSante()
    End Function

    ''' <summary>
    ''' Teltarex classe les documents reçus dès leur arrivée : aucun n'attend l'identité qualifiée.
    ''' </summary>
    Public Sub validerDocumentsRecusPatient(ByVal idPatient As String) Implements Teleservices_interface_dossier_patient.validerDocumentsRecusPatient
    End Sub

    ''' <summary>
    ''' La lecture de la carte CPS avec son code, faite par la bibliothèque Sesam Vitale.
    ''' </summary>
    Public Function LireCPS_DossierPatient(ByVal codePin As String) As Boolean Implements Teleservices_interface_dossier_patient.LireCPS_DossierPatient
        ServiceCommon.lireCartePS(G_resCPS, G_resVitale, codePin)
        Return ServiceCommon.getCPS_Status() = TLSi_AssertionLibrary.AssertionFactory.CPS_Status.CPS_ACTIVE
    End Function

    ''' <summary>
    ''' Aucun envoi de fichier CDA au DMP ne passe par les téléservices dans Teltarex : ses écrans
    ''' envoient leurs documents eux-mêmes (DMP.dmp.envoyerDocumentCDADansDMP).
    ''' </summary>
    Public Sub Envoyer_FichierCDA_DMP(ByVal nomFichier As String, ByVal titreDocument As String, ByVal typeDocDmp As typeDocumentDMP, ByVal id_doc As Integer, ByVal typeDocument As DMPLibrary.VIHF.Role, ByVal idPatient As String) Implements Teleservices_interface_dossier_patient.Envoyer_FichierCDA_DMP
    End Sub

    Public Function getInfosDocument(ByVal id_table As Integer, ByVal id_dans_table As Integer) As Structures_publiques_services.infosDocument Implements Teleservices_interface_dossier_patient.getInfosDocument
        Return New Structures_publiques_services.infosDocument
    End Function

    Public Function getNomFichierCorrespondance(ByVal idFichier As Integer) As String Implements Teleservices_interface_dossier_patient.getNomFichierCorrespondance
        Return ""
    End Function

    ''' <summary>
    ''' Teltarex ne met pas à jour de lui-même la synthèse médicale d'un patient.
    ''' </summary>
    Public Function estPatientMajAutoVSM(ByVal idPatient As String, ByRef diffInterval As Integer) As Boolean Implements Teleservices_interface_dossier_patient.estPatientMajAutoVSM
        diffInterval = 0
        Return False
    End Function

End Class
