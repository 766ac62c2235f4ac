Option Compare Text

Imports Teleservices.Structures_publiques_services

''' <summary>
''' The INSi calls made from a patient record (no Vitale card): the search of the INS by the
''' identity traits, and the check of the INS stored for the patient.
''' </summary>
Partial Public Module accesINS

    ''' <summary>
    ''' The traits of the patient as the INSi services take them (sexe "M", "F" or "").
    ''' </summary>
    Private Sub preparerTraits(ByVal numPatient As Integer, ByVal nom As String, ByVal prenom As String, ByVal dateNaissance As Date, ByVal sexe As String, ByVal lieuNaissance As String)
        ' No card data: the practitioner of the CPS card only (the call's issuer, the traces' practitioner).
        initialiserServiceDeStructure(New appelTeleserviceStructure)
        INSservice.numPatientBase = CStr(numPatient)
        INSservice.useVitale = False
        INSservice.prenoms = Trim(prenom).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
        INSservice.insBENEC = New ServiceICIR.TraitsDIdentite1 With {.NomNaissance = Trim(nom), .Sexe = sexe, .DateNaissance = dateNaissance.ToString("yyyy-MM-dd"),
                                                                    .LieuNaissance = If(String.IsNullOrEmpty(lieuNaissance), Nothing, lieuNaissance)}
    End Sub

    ''' <summary>
    ''' Searches the INS of the patient by his traits (the user confirms them first); methode runs
    ''' once an identity is found, callback_valide when the user validates it without a call.
    ''' nomUtilise is the name the patient uses, when it differs.
    ''' </summary>
    Public Sub appelINS_preparation(ByVal numPatient As Integer, ByVal nom As String, ByVal prenom As String, ByVal dateNaissance As Date, ByVal sexe As String, ByVal lieuNaissance As String,
                                    ByVal methode As BasicCallbackMethode, ByVal frmSync As Form, ByVal callback_valide As BasicCallbackMethode, ByVal nomUtilise As String, ByVal bar As ProgressBar)
        preparerTraits(numPatient, nom, prenom, dateNaissance, sexe, lieuNaissance)
        ServiceCommon.nom_Usuel = If(nomUtilise, "")
        INSservice.interrogerINS(methode, frmSync, callback_valide, bar)
    End Sub

    ''' <summary>
    ''' Checks the INS stored for the patient with the INSi service.
    ''' </summary>
    Public Sub verifINS_preparation(ByVal numPatient As Integer, ByVal nom As String, ByVal prenom As String, ByVal dateNaissance As Date, ByVal sexe As String,
                                    ByVal methode As BasicCallbackMethode, ByVal frmSync As Form, ByVal bar As ProgressBar)
        preparerTraits(numPatient, nom, prenom, dateNaissance, sexe, "")
        ' The stored identity of this patient only (initVerifPatientINS fills it from his rows): none of the previous one's.
        INSservice.ins_verif = New ServiceIDIR.Individu
        ' The stored identity (the DMP base's StatutINS) has no birth date: the patient file's.
        INSservice.ins_verif.TraitsIdentiteIndividu.DateNaissance = INSservice.insBENEC.DateNaissance
        INSservice.verifierINS(methode, frmSync, bar)
    End Sub

End Module
