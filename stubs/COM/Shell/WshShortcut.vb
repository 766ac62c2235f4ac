' Stand-in for the Windows Script Host shell (IWshRuntimeLibrary.WshShell and WshShortcut), written
' from its one caller: CreateShortcut then Save writes a shortcut file (.lnk) in the Shell Link
' format, naming the target, its working folder and its icon.
Namespace IWshRuntimeLibrary

    Public Class WshShell
        Public Function CreateShortcut(pathLink As String) As WshShortcut
            Return New WshShortcut(pathLink)
        End Function
    End Class

    Public Class WshShortcut
        Public Sub New(fullName As String)
            Me.FullName = fullName
        End Sub

        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""
        Public Property WorkingDirectory As String = ""
        Public Property IconLocation As String = ""

        Public Sub Save()
            Const HasLinkInfo = &H2, HasWorkingDir = &H10, HasIconLocation = &H40, IsUnicode = &H80
            Using flux As New FileStream(FullName, FileMode.Create), w As New BinaryWriter(flux)
                ' Header: size, class id of a shell link, flags, attributes, three times, size,
                ' icon index, show normal, no hot key, reserved.
                w.Write(&H4C)
                w.Write(New Guid("00021401-0000-0000-C000-000000000046").ToByteArray())
                w.Write(HasLinkInfo Or HasWorkingDir Or HasIconLocation Or IsUnicode)
                w.Write(0) : w.Write(0L) : w.Write(0L) : w.Write(0L) : w.Write(0)
                w.Write(0) : w.Write(1) : w.Write(CShort(0)) : w.Write(CShort(0)) : w.Write(0) : w.Write(0)
                ' Link info: a local volume and the target's path.
                Dim chemin = Text.Encoding.Default.GetBytes(TargetPath)
                Const Entete = &H1C, Volume = 17
                w.Write(Entete + Volume + chemin.Length + 1 + 1)
                w.Write(Entete) : w.Write(1) : w.Write(Entete) : w.Write(Entete + Volume) : w.Write(0) : w.Write(Entete + Volume + chemin.Length + 1)
                w.Write(Volume) : w.Write(3) : w.Write(0) : w.Write(&H10) : w.Write(CByte(0))
                w.Write(chemin) : w.Write(CByte(0)) : w.Write(CByte(0))
                ' Strings, counted, in UTF-16: working folder, icon; then the closing block.
                For Each s In {WorkingDirectory, IconLocation}
                    w.Write(CShort(s.Length)) : w.Write(Text.Encoding.Unicode.GetBytes(s))
                Next
                w.Write(0)
            End Using
        End Sub
    End Class
End Namespace
