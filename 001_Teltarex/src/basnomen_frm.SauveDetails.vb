' Copies the CCAM coding cells of GridCCAM rows into the facfse.prest entries with the same index,
' then sets the four AMC modifiers equal to the AMO ones.
Imports ZenveLio.Strfse

Partial Module basnomen_frm

    Public Sub sauve_details(ByRef f1 As Object, Optional ByRef Index As Short = 0)

        ' Errors are ignored, so a failing cell read or assignment is skipped and the remaining
        ' fields and rows are still copied.
        On Error Resume Next
        Dim i As Short, k As Integer, deb As Short, fin As Short

        ' Index 0 saves rows 1 to Rows-1 (with Rows = 4, rows 1, 2 and 3); any other value saves
        ' only that row.
        If Index = 0 Then
            deb = 1
            fin = f1.GridCCAM.Rows - 1
        Else
            deb = Index
            fin = Index
        End If

        For i = deb To fin

            'codage CCAM
            facfse.prest(i).activiteCCAM = f1.GridCCAM.textmatrix(i, 6)
            facfse.prest(i).regroupementCCAM = f1.GridCCAM.textmatrix(i, 7)
            facfse.prest(i).extensionCCAM = f1.GridCCAM.textmatrix(i, 8)
            facfse.prest(i).phasetraitementCCAM = f1.GridCCAM.textmatrix(i, 9)
            facfse.prest(i).modCCAM.modAMO(1) = f1.GridCCAM.textmatrix(i, 10) '"mod AMO1 CCAM"";
            facfse.prest(i).modCCAM.modAMO(2) = f1.GridCCAM.textmatrix(i, 11) '"mod AMO2 CCAM"";
            facfse.prest(i).modCCAM.modAMO(3) = f1.GridCCAM.textmatrix(i, 12) '"mod AMO3 CCAM"";
            facfse.prest(i).modCCAM.modAMO(4) = f1.GridCCAM.textmatrix(i, 13) '"mod AMO4 CCAM"";
            facfse.prest(i).associationCCAM = f1.GridCCAM.textmatrix(i, 14)
            facfse.prest(i).remboursementexceptionnelCCAM = f1.GridCCAM.textmatrix(i, 15)
            facfse.prest(i).supplementchargeCCAM = f1.GridCCAM.textmatrix(i, 16)
            ' SeuilTm is overwritten for each row, so after a full pass it holds the last row's
            ' column 18.
            SeuilTm = f1.GridCCAM.textmatrix(i, 18)

            For k = 1 To 4
                facfse.prest(i).modCCAM.modAMC(k) = facfse.prest(i).modCCAM.modAMO(k) '"mod AMC CCAM"";
            Next k

        Next i

    End Sub

End Module
