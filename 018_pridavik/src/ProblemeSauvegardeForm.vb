Imports System.IO
Imports System.Management
Imports System.Management.ManagementObject

''' <summary>
''' The caller sets save_path and useCompressedFormat before showing the form. On close,
''' form_validated tells whether OK was used with a drive selected. custom_path set to True means
''' the new save_path was not written to the settings file.
''' </summary>
Public Class ProblemeSauvegardeForm
    Public form_validated As Boolean
    Public useCompressedFormat As Boolean
    Public custom_path As Boolean
    Public save_path As String
    Public drives() As String

    Private Sub ProblemeSauvegardeForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        form_validated = False
        custom_path = False   ' lien d'un chemin pour une sauvegardde enregistree
        UniteLbl.Text = RacineChemin(save_path)

        maj_lecteurs()

    End Sub

    ''' <summary>
    ''' Follows each USB disk to its partitions and then to their logical disks through WMI,
    ''' returning names like "E:". Failures are swallowed, so the list may be partial or empty but
    ''' never raises.
    ''' </summary>
    Function testDisqueUSB() As List(Of String)

        Dim UsbGetPartition As ManagementObjectSearcher
        Dim ListUsbDiskDrive As ManagementObject
        Dim Disk_drive, Disk_drive_bis As String
        Dim UsbListPartition As ManagementObjectSearcher
        Dim ListUsbPartition As ManagementObject
        Dim queryDisk As String
        Dim UsbListLogicalDisk As ManagementObjectSearcher
        Dim varUsbListLogicalDisk As ManagementObject


        Dim UsbPathList As New List(Of String)

        Try
            UsbGetPartition = New ManagementObjectSearcher("SELECT * FROM Win32_DiskDrive WHERE InterfaceType='USB'")
            For Each ListUsbDiskDrive In UsbGetPartition.Get
                Disk_drive = ListUsbDiskDrive("DeviceID")
                Disk_drive_bis = Replace(Disk_drive, "", "\")
                'Execute the queries in case the same USB device has many partitions.
                Try
                    queryDisk = "ASSOCIATORS OF {Win32_DiskDrive.DeviceID='" & Disk_drive_bis & "'}  WHERE AssocClass = Win32_DiskDriveToDiskPartition"

                    UsbListPartition = New ManagementObjectSearcher(queryDisk)
                    For Each ListUsbPartition In UsbListPartition.Get
                        queryDisk = "ASSOCIATORS OF {Win32_DiskPartition.DeviceID='" & ListUsbPartition("DeviceID") & "'}  WHERE AssocClass = Win32_LogicalDiskToPartition"

                        UsbListLogicalDisk = New ManagementObjectSearcher(queryDisk)
                        If UsbListLogicalDisk.Get.Count > 0 Then
                            For Each varUsbListLogicalDisk In UsbListLogicalDisk.Get()
                                UsbPathList.Add(varUsbListLogicalDisk("DeviceID"))
                            Next
                        End If
                    Next
                Catch err As ManagementException
                End Try
            Next
        Catch ex As Exception
        End Try
        Return UsbPathList
    End Function

    Private Sub maj_lecteurs()

        '-- On commence par vider la liste des supports de sauvegarde
        SupportsSauvegardeCb.Items.Clear()
        ' drives is rebuilt together with the combo items so that drives(i) always matches item i.
        drives = Nothing

        Dim UsbPathList As List(Of String)


        UsbPathList = testDisqueUSB()

        '-- Le reste du code met à jour la liste des supports de sauvegarde
        Dim lecteur As LecteurWindows
        Dim lecteur_name As String
        For Each lecteur In LecteursMachine()

            If lecteur.DriveType = IO.DriveType.CDRom Then
                Continue For
            End If
            ' The USB test compares the first two characters, such as "E:", so shorter names
            ' cannot match.
            If lecteur.Name.Length < 2 Then
                Continue For
            End If
            ' A drive is kept if it is removable, is a USB logical disk, or local drives were
            ' requested.
            If lecteur.DriveType <> IO.DriveType.Removable And Not LecteursLocauxCb.Checked _
                        And Not UsbPathList.Contains(Strings.Left(lecteur.Name, 2)) Then
                Continue For
            End If

            lecteur_name = lecteur.Name
            If drives Is Nothing Then
                ReDim drives(0) 'la quantité de lecteur ici est egale a 1
            Else
                ReDim Preserve drives(drives.Length) ' incrémentation du nombre de lecteur
            End If
            drives(drives.Length - 1) = lecteur_name

            ' IsReady is checked first because reading VolumeLabel on a drive without media
            ' throws. The label only changes the displayed text, never drives().
            If lecteur.IsReady AndAlso lecteur.VolumeLabel.Length > 0 Then  'on verifie si il y a un etiquette de volume
                lecteur_name = lecteur_name & " (" & lecteur.VolumeLabel & ")"  'si il y en a une (C:,mon disque)
            End If
            SupportsSauvegardeCb.Items.Add(lecteur_name)
        Next

        If SupportsSauvegardeCb.Items.Count > 0 Then
            SupportsSauvegardeCb.SelectedIndex = 0
        End If

    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Close()
    End Sub

    Private Sub RefreshButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshButton.Click
        maj_lecteurs()
    End Sub

    ''' <summary>
    ''' "backupfile" is used only when both compression options are 0 or missing.
    ''' </summary>
    Private Function get_current_backup_option() As String

        ' Tout d'abord on vérifie si la compression est activée ou non.
        If GetPrivateProfileint("options", "compressionbackup", 0, Filenameini) = 0 _
        And GetPrivateProfileint("options", "compressionzip", 0, Filenameini) = 0 Then
            Return "backupfile"
        Else
            Return "compressionbackupfile"
        End If

    End Function

    Public Function get_Current_Backup_File() As String

        Dim buff As New Microsoft.VisualBasic.Compatibility.VB6.FixedLengthString(255)
        Dim retour As String = ""

        Dim x As Integer
        ' x is the number of characters copied into the 255-character buffer. A value of 0 means
        ' the key is missing or empty, and "" is returned.
        x = GetPrivateProfileString("options", get_current_backup_option(), "", buff.Value, 255, Filenameini)

        '-- On ne lit la valeur que si elle a été trouvée
        If x > 0 Then
            retour = Strings.Left(buff.Value, x)
            retour = Trim(retour)
        End If

        Return retour

    End Function

    Public Sub set_Current_Backup_File(ByVal backup_file As String)
        WritePrivateProfileString("options", get_current_backup_option(), backup_file, Filenameini)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click

        '-- Seulement si un support est sélectionné
        If Not SupportsSauvegardeCb.SelectedIndex < 0 Then

            form_validated = True

            Dim backupbdi_drive As String
            Dim backupbdi_path As String
            backupbdi_drive = RacineChemin(save_path)
            ' Keeps the part after the root. For example, "D:\Sauv\bd" with root "D:\" gives
            ' "Sauv\bd", and picking "E:\" makes "E:\Sauv\bd".
            backupbdi_path = Mid(save_path, backupbdi_drive.Length + 1, save_path.Length - backupbdi_drive.Length)

            '-- Maintenant on gère le chemin de sauvegarde prévu.
            Dim compress_string As String = ""

            ' Si l'utilisateur demande une compression lors de la précédente sauvegarde, il y a un formatage ajouté en debut de chaine
            ' qu'il faut conserver pour pouvoir détecter que le chemin de sauvegarde est a utiliser avec la compression
            If useCompressedFormat Then
                compress_string = "/F "
            End If
            ' Relies on drives being aligned with the combo items.
            save_path = compress_string + drives(SupportsSauvegardeCb.SelectedIndex) & backupbdi_path

            '-- On enregistre le chemin seulement si l'utilisateur a coché...
            '-- ... mais même s'il demande à ne pas garder le chemin modifié,
            '-- on met aussitôt à jour l'emplacement actuel de sauvegarde.
            If SaveDriveCb.Checked Then
                set_Current_Backup_File(save_path)
            Else
                custom_path = True
            End If

        End If

        Close()

    End Sub

    Private Sub LecteursLocauxCb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LecteursLocauxCb.CheckedChanged

        If LecteursLocauxCb.Checked Then
            MessageBox.Show("attention, il est déconseillé d'effectuer une sauvegarde sur un dossier local", "")
        End If

        ' The list is rebuilt because the filter above depends on this box.
        maj_lecteurs()

    End Sub

End Class
