' Declares module-level state: a public Int16 value, private string arrays with a counter, and a
' public Double constant.
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.Security.Cryptography


Partial Module majbaseref
    Public specialitepspourmajbaseref As Int16


    ''' <summary>
    ''' Bounds are inclusive, so this array holds 2 rows by 101 columns.
    ''' </summary>
    Private aCorrigerV2BIS(,) As String = New String(1, 100) {}
    Private CorrectionsV2BIS() As String
    Private nbCorrectionsV2BIS As Integer
    Public Const tauxeuro As Double = 6.55957

End Module
