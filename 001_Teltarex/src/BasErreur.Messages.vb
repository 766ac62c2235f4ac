Option Strict Off
Option Explicit On

''' <summary>
''' Suite de BasErreur : zone de messages, message d'arrêt.
''' </summary>
Partial Module BasErreur

    ' Zone de texte où ajout_tmessage écrit les messages (Nothing : aucune).
    Public TMessageBox As Control

    Public Function SupprimeVirgule(ByVal s As String) As String
        Return Replace(s, ",", "")
    End Function

    ' Message bloquant ; FlgJournal le garde aussi dans le journal.
    Public Sub MsgStop(ByVal Message As String, Optional ByVal Titre As String = "", Optional ByVal FlgJournal As Boolean = False)
        If FlgJournal Then AjouteJournal(Titre & " : " & Message, True)
        MsgBox(Message, MsgBoxStyle.Critical, Titre)
    End Sub

End Module
