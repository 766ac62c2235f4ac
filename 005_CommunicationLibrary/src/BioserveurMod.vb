' Runs one automatic retrieval from the lab site when the ini file enables it. It sets the shared
' flag modJalnozo.ReceptionBioserveurEC, creates a minimized BioserveurForm, and shows it when
' RecupVisible is nonzero. Then it pumps Windows messages until the form clears the flag. Any
' error is logged.
Imports Teleservices
Imports DMPLibrary

Public Module BioserveurMod

	Public Sub ReceptionBIOSERVEUR()
        On Error GoTo BIOSERVEUR_Error

        Dim i As Integer
        Dim visible As Boolean
        Dim f As BioserveurForm

        ' LienActif defaults to 0, so the retrieval is off when the key is missing.
        If declare32.GetPrivateProfileint("BioServeur", "LienActif", 0, Vitale_declaration.Filenameini) <> 0 Then
            Outils.Log("Démarrage de la réception BIOSERVEUR")
            modJalnozo.ReceptionBioserveurEC = True

            i = declare32.GetPrivateProfileint("BioServeur", "RecupVisible", 1, Vitale_declaration.Filenameini)
            visible = (i <> 0)

            f = New BioserveurForm
            f.WindowState = System.Windows.Forms.FormWindowState.Minimized
            If visible Then
                f.Show()
            End If

            'attente de la fin de la lecture des pages
            Do
                ' DoEvents lets the browser and form events run on this thread; without it the
                ' flag could never be cleared.
                System.Windows.Forms.Application.DoEvents()
            Loop While modJalnozo.ReceptionBioserveurEC

            f.Close()
            f = Nothing

            Outils.Log("Fin de la réception automatique BIOSERVEUR")
        End If
        Exit Sub

BIOSERVEUR_Error:
        Outils.Log("     ERREUR No " & Err.Number & " (" & ErrorToString() & ")")

    End Sub
End Module
