Partial Class frmMenuInstallation
    ''' <summary>
    ''' Starts the program of the entry in myarray column col and waits for its end. The checked
    ''' specialities and the entry's objet go first to fisetup2.ini, where DradaVio reads them. An
    ''' entry with lancedradavio=yes starts DradaVio, which gets the entry's logiciel, the
    ''' destination folder (from, else the entry's dossier) and args. With g_connect the network
    ''' drives are saved before and mapped again after, since an installer may drop them.
    ''' </summary>
    Sub installerApplication(ByVal col As Integer, ByVal from As String, ByVal args As String)
        savespecia()
        savenameobjet(myarray(4, col))
        If myarray(5, col) = "yes" Then
            args = Trim(myarray(7, col) & " """ & IIf(from <> "", from, myarray(6, col)) & """ " & args)
        End If
        If g_connect Then win8prepareNetDrives()
        Dim programme As Process = Process.Start(myarray(0, col), args)
        If programme IsNot Nothing Then programme.WaitForExit()
        If g_connect Then win8reconnectnetdrives()
    End Sub
End Class
