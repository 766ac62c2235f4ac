Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices
Imports Teleservices.Fisisv32

Namespace ZenveLio
Partial Module mControlesCCAM

    ''' <summary>
    ''' Rule RC1: the activity code must be one of the act's activities in the CCAM reference on
    ''' DateReference (SRT "CCAM-2", one group per activity: code, label). libelle gets the label
    ''' of the activity found.
    ''' </summary>
    Public Function RC1(ByVal DateReference As Object, ByVal acte As String, ByVal activite As String, ByRef libelle As String) As Boolean
        Dim buffer As String
        Dim ret As Integer
        Dim i As Integer = 0
        ret = FISISV_SRT_CommencerZoneEntree()
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3100
        gsvmotcle.AjouterChamp(acte)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        ret = FISISV_SRT_ConsulterDonnee("CCAM-2", CDate(DateReference).ToString("yyyyMMdd"))
        If TrapSSVError(ret, 0) <> 0 Then Return False
        Do
            buffer = Space(1000)
            ret = FISISV_RecupStruct(i, buffer, 1000)
            If ret = -4 Then Exit Do
            gsvmotcle.Buffer = buffer
            If Trim(gsvmotcle.Champ(0)) = Trim(activite) Then
                libelle = gsvmotcle.Champ(1)
                Return True
            End If
            i += 1
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Rule RC2: the highest phase allowed for the act and activity (SRT "CCAM-4a", field 0 the
    ''' number of phases, numbered from 0). 0 when the reference gives none.
    ''' </summary>
    Public Function RC2(ByVal DateReference As Object, ByVal acte As String, ByVal activite As String) As Integer
        Dim buffer As String = Space(1000)
        Dim ret As Integer
        ret = FISISV_SRT_CommencerZoneEntree()
        gsvmotcle.SupprimerChamps()
        gsvmotcle.TypeDeGroupe = 3101
        gsvmotcle.AjouterChamp(acte)
        gsvmotcle.AjouterChamp(activite)
        ret = FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        ret = FISISV_SRT_ConsulterDonnee("CCAM-4a", CDate(DateReference).ToString("yyyyMMdd"))
        If TrapSSVError(ret, 0) <> 0 Then Return 0
        ret = FISISV_RecupStruct(0, buffer, 1000)
        If ret = -4 Then Return 0
        gsvmotcle.Buffer = buffer
        If Not IsNumeric(gsvmotcle.Champ(0)) Then Return 0
        Return System.Math.Max(0, CInt(gsvmotcle.Champ(0)) - 1)
    End Function

    ''' <summary>
    ''' Rules TC4/TC5 for the work line being checked: they are applied to the acts of the sheet
    ''' for the convention code (see TC4TC5).
    ''' </summary>
    Public Function TC4TC5_LigneWork(ByVal ligneWork As Integer, ByVal datePrestation As Object, ByVal complement As String, ByVal codeconvention As String) As Boolean
        Return TC4TC5(codeconvention)
    End Function

End Module
End Namespace
