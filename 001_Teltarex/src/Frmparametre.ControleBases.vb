' Loads the Teltarex settings, then runs the required-file check on each database path in turn:
' the common, medical, patient, consultation, document and variable bases always, and the local
' base only when its path is set.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility.VB6

Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports CTRLTeltarexDotNet
Imports VB = Microsoft.VisualBasic
Imports CTRLTeltarex

Partial Friend Class Frmparametre
    Inherits System.Windows.Forms.Form

#Region "Code Utilisateur"
    Private Sub ControleTeltarex()
        Dim lRes As Boolean

        ' The ini file is read before the checks, which use the NomCompletBase paths.
        lec_teltarex_ini()

        lRes = TestPresenceFichierObligatoire(NomCompletBaseCom)
        ' Unlike the others, an empty local base path skips its check.
        If NomCompletBaseLoc <> "" Then lRes = TestPresenceFichierObligatoire(NomCompletBaseLoc)
        lRes = TestPresenceFichierObligatoire(NomCompletBaseMed)
        lRes = TestPresenceFichierObligatoire(NomCompletBasePat)
        lRes = TestPresenceFichierObligatoire(NomCompletBaseConsult)
        lRes = TestPresenceFichierObligatoire(NomCompletBaseDocu)
        lRes = TestPresenceFichierObligatoire(NomCompletBaseVar)

    End Sub
#End Region
End Class
