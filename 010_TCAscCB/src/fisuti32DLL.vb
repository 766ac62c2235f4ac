Option Strict Off
Option Explicit On

Imports VB = Microsoft.visualBasic
Imports Microsoft.visualBasic.compatibility
Imports System.runtime.InteropServices
Module fisuti32DLL

    ' DLL
    Declare Function fisuti32_VersionNumber Lib "fisuti32.DLL" () As Integer
    Declare Function fisuti32_ListeFenetres Lib "fisuti32.DLL" (ByVal pbuf As String, ByVal lbuf As Integer, ByVal lWithCaptionOnly As Integer, ByVal lAppOnly As Integer) As Integer

    'Structure pour la fonction fu32_STaskList
    '    L'utilisation de cette structure donne lieu à des limitations par rapport au BasicVb.
    'Le VB interdit l'utilisation de chaine de bytes de longueur variables dans une structure.
    Structure fu32_TypeTaskList
        Dim pAppCaption As String
        Dim pAppClass As String
    End Structure

    Const FU32_SEPAR As String = "<#F>"
    ' Resultat de la derniere instruction fu32_TaskList
    Public fu32_TabTaskList() As fu32_TypeTaskList

    ''' <summary>
    ''' Fills fu32_TabTaskList(1..n) and returns n; element 0 holds a summary text, not a window. On
    ''' a DLL error it returns 0 and the previous array stays as it was.
    ''' </summary>
    Function fu32_TaskList() As Integer
        ' The DLL writes into this fixed buffer, so the size passed must match it. Positions stay
        ' at or below 30000, which keeps the Short indexes in range.
        Dim iTaskList As New VB6.FixedLengthString(30000) 'array de bytes en structure passée en paramètre de fisuti32
        Dim lNbSeparFound As Short
        Dim lSeparIdx As Short
        Dim lNextSeparIdx As Short
        Dim lTaskIdx As Short
        Dim lTaskOk As Boolean 'lCharOk detecte si c'est le pAppClass ou le pAppCaption
        Dim lRetour As Integer ' code retour

        ' Both flags are -1, the Visual Basic value of True; a negative return is treated as
        ' failure.
        lRetour = fisuti32_ListeFenetres(iTaskList.Value, 30000, -1, -1)

        If lRetour < 0 Then
            fu32_TaskList = 0
            Exit Function
        Else
            ReDim fu32_TabTaskList(0)

            lNbSeparFound = 0
            lTaskIdx = 1 'le tableau commence à 1 (tache en cours)
            lTaskOk = False
            lSeparIdx = InStr(iTaskList.Value, FU32_SEPAR)

            If lSeparIdx = 0 Then
                fu32_TaskList = 0
            Else

                Do While True

                    lNextSeparIdx = InStr(lSeparIdx + Len(FU32_SEPAR), iTaskList.Value, FU32_SEPAR)
                    ' Fields alternate class then caption between separators, and text after the
                    ' last separator is dropped. "<#F>ClassA<#F>CaptionA<#F>" gives one entry.
                    If lNextSeparIdx = 0 Then

                        Exit Do
                    End If
                    ReDim Preserve fu32_TabTaskList(lTaskIdx)
                    'La structure UserTask
                    If lTaskOk = False Then
                        fu32_TabTaskList(lTaskIdx).pAppClass = Mid(iTaskList.Value, lSeparIdx + Len(FU32_SEPAR), lNextSeparIdx - (lSeparIdx + Len(FU32_SEPAR)))
                        lTaskOk = True
                    Else
                        fu32_TabTaskList(lTaskIdx).pAppCaption = Mid(iTaskList.Value, lSeparIdx + Len(FU32_SEPAR), lNextSeparIdx - (lSeparIdx + Len(FU32_SEPAR)))
                        lTaskOk = False
                        ' A trailing class with no caption stays in the array but is not counted.
                        lTaskIdx = lTaskIdx + 1
                    End If
                    lSeparIdx = lNextSeparIdx
                Loop

                fu32_TabTaskList(0).pAppClass = "La liste des taches a été chargée de fu32_TabTaskList(1) à fu32_TabTaskList(" & (lTaskIdx - 1) & ")"
                fu32_TabTaskList(0).pAppCaption = fu32_TabTaskList(0).pAppClass
                fu32_TaskList = lTaskIdx - 1
            End If
        End If
    End Function

End Module
