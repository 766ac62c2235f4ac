' Handlers for the main MDI window's menu items, all running on the UI thread. Several handlers
' open fixed or configured web addresses through the shell, and others show modal dialogs or hand
' off to DMP, INS, APCV and messaging routines. Most DMP entries first check that the INI value
' activationDMP in section logiciel equals 1. The CCAM repricing handler relies on shared state:
' DecompNomenFse fills the global facfse from a record's detail string, the loop edits
' facfse.prest in place, and CompNomenFse serialises it back before the record is updated.
Option Compare Text

Imports Teleservices.structures_publiques_cps
Imports Teleservices.structures_publiques_generales
Imports Teleservices
Imports Teleservices.ApcvService
Imports DMP
Imports DMP.dmpInterface
Imports ZenveLio

Partial Class FrmMdi
    Inherits System.Windows.Forms.Form

    'Demande d'AccordPrealable
    Private Sub DemandeDAccordPréalableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemandeDAccordPréalableToolStripMenuItem.Click
        Dim ret As Integer
        Dim buffer As String
        Dim ress As String
        Dim URLKey = Space(255)
        Dim URL As String
        ress = "general"
        buffer = "siteTS"
        ' GetPrivateProfileString copies the siteTS value from section general of the tcecini file
        ' into the 255-character buffer and returns the number of characters copied, so Left keeps
        ' only the real value and drops the space padding.
        ret = GetPrivateProfileString(ress, buffer,
                                      "", URLKey, 255, tcecini)
        URL = Strings.Left(URLKey, ret)
        ' In agreement mode (encoursagrement = 1) or with a test card, the configured site is
        ' replaced by a fixed demonstration address.
        If encoursagrement = 1 Or carte_de_test Then URL = "https://espaceprodemo.ameli.fr"
        If ret > 10 Then
            buffer = "Open"
            ress = URL & "/accord-prealable/bariatrique/web/index.html"
            ' The Open verb hands the address to the default handler, and show flag 1 opens a
            ' normal window. The return code is not checked.
            ret = ShellExecute(Handle.ToInt32, buffer, ress, vbNullString, vbNullString, 1)
        End If
    End Sub
    ''' <summary>
    ''' Opens a fixed PDF document with the shell's default handler, in the same way as the handler
    ''' above but with no INI lookup.
    ''' </summary>
    Private Sub ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem.Click
        Dim ret As Integer
        Dim buffer As String
        Dim ress As String
        buffer = "Open"
        ress = "https://www.ameli.fr/sites/default/files/Documents/4074/document/information-antibiotiques-non-prescrits_assurance-maladie.pdf"
        ret = ShellExecute(Handle.ToInt32, buffer, ress, vbNullString, vbNullString, 1)
    End Sub


    Private Sub GestionDesMessagesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GestionDesMessagesToolStripMenuItem.Click
        ' The list form is shown modally and disposed as soon as it closes.
        Dim fListe As New frmListeDeTravail
        fListe.ShowDialog()
        fListe.Dispose()

    End Sub

    ''' <summary>
    ''' This entry and the MsSanté entry below both call nouveauMail with NumMedecinSaisie.
    ''' </summary>
    Private Sub NouveauCourrierToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NouveauCourrierToolStripMenuItem.Click
        nouveauMail(NumMedecinSaisie)
    End Sub

    Private Sub NouveauMailMsSantéToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NouveauMailMsSantéToolStripMenuItem.Click
        nouveauMail(NumMedecinSaisie)
    End Sub
    Private Sub TableauDeBordToolStripMenuItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TableauDeBordToolStripMenuItemToolStripMenuItem.Click
        Dim f As New TableauDeBordTeltarex
        f.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens a fixed web page through the shell without any configuration lookup.
    ''' </summary>
    Private Sub RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem.Click
        Dim ret As Integer
        Dim buffer As String
        Dim ress As String
        buffer = "Open"
        ress = "https://sesali.fr/ncpehfr-gui/index.html"
        ret = ShellExecute(Handle.ToInt32, buffer, ress, vbNullString, vbNullString, 1)
    End Sub

    ''' <summary>
    ''' Reprices stored CCAM entries in the nomen_base table of db_loc: each matching record's
    ''' detail string is decoded, every act is repriced at the reference rate for its invoice date,
    ''' and the string is re-encoded and written back.
    ''' </summary>
    Private Sub RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem.Click
        Dim Patients As DAO.Recordset = Nothing
        OuvertureTable(db_loc, Nomen, "nomen_base")
        ' Works on a clone of the Nomen recordset, indexed on nom, so the shared Nomen recordset
        ' is not moved by the loop.
        OuvertureTableClone(Patients, Nomen)
        IndexEnr(Patients, "nom")
        Dim tarifSpecifique As Boolean
        While Not Patients.EOF _
            And Not Patients.NoMatch

            ' Records whose num is below 5 are skipped.
            If Patients.Fields("num").Value >= 5 Then
                ' Only CCAM records whose nurse and physiotherapist flags match the running
                ' version's flags are rewritten.
                If Patients.Fields("ccam").Value = True And
                    Patients.Fields("infirmier").Value = FlgVersionInfirmiere And Patients.Fields("kine").Value = FlgVersionKine Then

                    Dim detailFacture As String = Patients.Fields("detail").Value

                    Dim debut = True
                    Dim ordo As Boolean = Nothing
                    Dim ald As Boolean = Nothing
                    Dim codeAssu As Boolean = True
                    Dim Infos As Boolean = Nothing
                    Dim asuplus As Boolean = Nothing
                    ' Fills the global facfse (ident and prest(1..99)) from the detail string. The
                    ' Boolean arguments are passed in and may be set by the call.
                    DecompNomenFse(detailFacture, debut, ordo, ald, codeAssu, Infos, asuplus)

                    For j = 1 To 99
                        ' Only slots with a positive num_prestation hold an act.
                        If facfse.prest(j).num_prestation > 0 Then
                            Dim prestation = facfse.prest(j).presta_Renamed
                            Dim infoActe As New infoActeCCAM
                            ' The grouping code is looked up from the act code, activity and
                            ' invoice date. When the lookup returns an empty string, the code
                            ' already stored on the act is kept.
                            infoActe.codeRegroupement = CCAMmod.CCAM_RecupCodeRegroupement(prestation, videsinothing(facfse.prest(j).activiteCCAM),
                                                                                           (facfse.ident.datfse))
                            If infoActe.codeRegroupement = "" Then infoActe.codeRegroupement = videsinothing(facfse.prest(j).regroupementCCAM)
                            infoActe.prixUnitaire = interface_entree_CCAM.CCAM_RecupMontant(prestation, videsinothing(facfse.prest(j).activiteCCAM),
                                                                      videsinothing(facfse.prest(j).phasetraitementCCAM), facfse.ident.datfse, tarifSpecifique)
                            facfse.prest(j).regroupementCCAM = infoActe.codeRegroupement
                            ' The stored unit price is only ever raised, never lowered.
                            If infoActe.prixUnitaire > facfse.prest(j).prixunitaire Then
                                facfse.prest(j).prixunitaire = infoActe.prixUnitaire
                            End If
                            ' Manual modifiers are applied to the reference price, and the result
                            ' is rounded with arrondi1.
                            Dim montantfact = ssvfse.appliqueModificateursManuel(facfse.prest(j).modCCAM, infoActe.prixUnitaire)
                            montantfact = arrondi1(montantfact)
                            ' With association code "2" the amount is halved and rounded to cents,
                            ' e.g. 50.00 gives 25.00, and 33.45 gives 16.725 and then 16.73.
                            If videsinothing(facfse.prest(j).associationCCAM) = "2" Then
                                montantfact = (MontantPoint2Virgule(montantfact)) / 2
                                montantfact = Math.Round(montantfact * 100) / 100
                            End If
                            ' Both reimbursement bases take the recomputed amount, even when it is
                            ' lower than before, while montantpaye, like the unit price, is only
                            ' raised.
                            facfse.prest(j).baseremb = montantfact
                            facfse.prest(j).baserembhorsforfait = montantfact
                            If montantfact > facfse.prest(j).montantpaye Then
                                facfse.prest(j).montantpaye = montantfact
                            End If
                        End If
                    Next
                    ' Re-serialises every prest slot, including slots left unchanged, into the
                    ' detail format.
                    Dim detailsFact = CompNomenFse(facfse.prest, True)

                    Patients.Edit()
                    Patients.Fields("detail").Value = detailsFact
                    Patients.Update()

                End If
            End If

            ' MoveNext runs for skipped records too, so the loop always advances.
            Patients.MoveNext()
        End While

        ' Only the clone is closed here.
        Patients.Close()
    End Sub

    Private Sub ListeDeTravailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListeDeTravailToolStripMenuItem.Click
        Dim frml As New DMP.frmListeDeTravailINS
        frml.ShowDialog()
    End Sub

    Private Sub TracesINSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TracesINSToolStripMenuItem.Click
        Dim fTraces As New Teleservices.frmTracesINS
        fTraces.ShowDialog()
    End Sub

    Private Sub RécupererContexteAPCVToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RécupererContexteAPCVToolStripMenuItem.Click
        ' After the APCV authentication call, the callback runs only when lastContextAPCV has been
        ' set.
        Teleservices.accesAPCV.appelAUTH_APCV("")

        If Not lastContextAPCV Is Nothing Then
            frmmenu.callBack_retourAPCV()
        End If
    End Sub

    Private Sub RechercheAvancéeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RechercheAvancéeToolStripMenuItem.Click
        Dim frmRech As New RechercheHas
        frmRech.ShowDialog()
    End Sub

    Private Sub RécupérerSurLeDMPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RécupérerSurLeDMPToolStripMenuItem.Click
        ' Calls integrerVSM with False and 0.
        frmfpatient.integrerVSM(False, 0)
    End Sub

    Private Sub LireQRVitaleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LireQRVitaleToolStripMenuItem.Click
        ' The cip and tokenVitale values are cleared before the QR form is shown, so values from
        ' an earlier reading are not carried over. The form is shown modelessly, so this handler
        ' returns at once.
        frmLectQrCode.frmQrCode.cip = ""
        frmLectQrCode.frmQrCode.tokenVitale = ""
        frmLectQrCode.frmQrCode.Show()
    End Sub

    Private Sub IntégrerFluxIdentitéToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IntégrerFluxIdentitéToolStripMenuItem.Click
        Teleservices.INSservice.integrerFluxIdentite()
    End Sub

    Private Sub InterrogerINSToolStripMenuItem_Click_1(sender As Object, e As EventArgs) Handles InterrogerINSToolStripMenuItem.Click
        appelINS_preparation()
    End Sub


    Private Sub VérifierINSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VérifierINSToolStripMenuItem.Click
        verifINS_preparation()
    End Sub

    Private Sub AccèsWebToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccèsWebToolStripMenuItem.Click
        ' The web access routine is called only when activationDMP equals 1. Otherwise the menu
        ' item does nothing and shows no message.
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            dmpInterface.accesDirectWebPs()
        End If
    End Sub

    Private Sub StatutDMPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatutDMPToolStripMenuItem.Click
        ' Gated on activationDMP like the other DMP entries.
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            dmpInterface.AfficheAutorisationsDmpPatient()
        End If
    End Sub

    Private Sub AutorisationsDMPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AutorisationsDMPToolStripMenuItem.Click
        ' Gated on activationDMP like the other DMP entries.
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            dmpInterface.MajAutorisationDAccesAuDmp()
        End If
    End Sub

    Private Sub DiagnosticTransmissionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DiagnosticTransmissionToolStripMenuItem.Click
        ' Opens the diagnostic form modally.
        Dim fdiag As New ZenveLio.FormDiag
        fdiag.ShowDialog()
    End Sub

    Private Sub VerifierPatientDMPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerifierPatientDMPToolStripMenuItem.Click
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            ' A confirmation message appears only when verifierPatientDMP returns True. Otherwise
            ' no message is shown here.
            If verifierPatientDMP() Then MessageBox.Show("Les Informations Patient sont Valides pour l'appel au DMP")
        End If
    End Sub

    Private Sub RechercherDocumentsDMPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RechercherDocumentsDMPToolStripMenuItem.Click
        ' This DMP search is called without the activationDMP check used by the other DMP entries.
        mCommunication.RechercherDocumentsDMP()
    End Sub

    Private Sub CréerAccèsPatientDMPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CréerAccèsPatientDMPToolStripMenuItem.Click
        ' Gated on activationDMP like the other DMP entries.
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            CreerAccesPatientDMP()
        End If
    End Sub

    Private Sub ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem.Click
        ' This entry and the one below are separate menu items that run the same gated call.
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            dmpInterface.afficheListeDerniersPatientsDMP()
        End If
    End Sub

    Private Sub ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1.Click
        If LectureFichierIni("logiciel", "activationDMP") = 1 Then
            dmpInterface.afficheListeDerniersPatientsDMP()
        End If
    End Sub

End Class
