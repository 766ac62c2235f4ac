' Module-level constants and shared arrays: a euro rate, numeric code lists written as
' comma-separated values and dash ranges, and correction storage.
Namespace ZenveLio
Partial Module majbaseref
    Public Const tauxeuro As Double = 6.55957


    Dim CorrectionsV2BIS() As String
    Dim nbCorrectionsV2BIS As Integer

''' <summary>
''' Lists mix single codes and ranges such as "2-16"; 33 appears in two lists.
''' </summary>
Private Const Liste_Generalistes As String = "1,22,23"
    Private Const Liste_Specialistes As String = "2-16,18,20,31-35,41-49,69-80"
    Private Const Liste_Auxiliaires As String = "24,26-29"
    Private Const Liste_Sage_Femmes As String = "21"
    Private Const Liste_Dentistes As String = "19,36,53,54"
    Private Const Liste_Psys As String = "17,33"
    Private Const Liste_Labos As String = "37-40"
    Private Const Liste_Pharmaciens As String = "50,51"
    Private Const Liste_Prestataires As String = "60-67"
    ''' <summary>
    ''' Bounds are upper indices, so this holds 2 rows by 101 columns.
    ''' </summary>
    Private aCorrigerV2BIS(,) As String = New String(1, 100) {}


End Module
End Namespace
