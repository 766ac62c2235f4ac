' Builds a plain-text report on the acknowledgment (ARL) received for one stored invoice and opens
' it in a text viewer. ImprimerARL reads one row from a DAO query that joins the stored invoice to
' its batch, practitioner, ARL and reception rows. It writes that row section by section to a log
' file in a Log folder under the application directory. It then appends the sent batch file and
' the received ARL file in 50-character chunks, each cleaned by ConvertirARLpourImpression. Option
' Compare Text makes the string comparisons and Select Case tests below case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Teleservices.FSE
Imports Teleservices.HPRIMXML

Namespace ZenveLio
Partial Public Class SignFSE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If no row matches nofse but a log from an earlier run exists, that log is opened instead.
    ''' Otherwise a message box is shown and no file is written.
    ''' </summary>
    Public Sub ImprimerARL(ByVal nofse As Integer)
        ' From here on, a statement that raises an error is skipped and execution goes on with the
        ' next one, so a null field or a missing file does not stop the method.
        On Error Resume Next

        Dim SQL As String = ""
        Dim TableFSE As DAO.Recordset
        Dim ChaineTypeFacture As String = ""
        Dim TempDir As String = ""
        Dim Etat As String = ""
        Dim Erreur As String = ""
        Dim Descriptif As String = ""
        Dim TempString As String = ""

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Affichage du paramétrage
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        TempDir = My.Application.Info.DirectoryPath
        ' Ensures exactly one separator before "Log", so "C:\App" and "C:\App\" both give
        ' "C:\App\Log".
        If Strings.Right(TempDir, 1) <> "\" Then TempDir = TempDir & "\"
        TempDir = TempDir & "Log"
        ' Dir returns an empty string when the folder does not exist, and only then is it created.
        If Dir(TempDir, FileAttribute.Directory) = "" Then MkDir(TempDir)
        ' LEFT JOINs keep the stored invoice row even when it has no batch, practitioner, ARL or
        ' reception row, so those columns can come back null. The Null helpers used below exist
        ' for that case.
        SQL = "SELECT DISTINCTROW stockage_DES.*, ENVOI_LOT.ENV_CODE, ENVOI_LOT.ENV_RSS_DEST, ENVOI_LOT.ENV_RSS_SUJET, ENVOI_LOT.ENV_ARL_NO_LOT, ENVOI_LOT.ENV_ARL_NO_LOT_DRE, praticien.nomps, praticien.prenomps, praticien.noidentnat, praticien.noidentfac, praticien.cleidentfac, ENVOI_LOT.ENV_ETAT, ENVOI_LOT.ENV_DATE_ENVOI, ENVOI_LOT.ENV_DATE_ARL, ENVOI_LOT.ENV_DATE_RECEPT_ARL, ENVOI_LOT.ENV_BAL, ENVOI_LOT.ENV_FICHIER, ARL.ARL_TYPE_CODE_TRAIT, ARL.ARL_CODE_TRAIT, ARL.ARL_LIBELLE_TRAIT, RECEPTION_ARL.REC_CHEMIN_FICHIER " & _
              "FROM (((stockage_DES LEFT JOIN ENVOI_LOT ON stockage_DES.SDES_NO_LOT = ENVOI_LOT.ENV_CODE) LEFT JOIN praticien ON stockage_DES.SDES_CODE_PRATICIEN = praticien.idps) LEFT JOIN ARL ON ENVOI_LOT.ENV_CODE_ARL = ARL.ARL_CODE) LEFT JOIN RECEPTION_ARL ON ARL.ARL_CODE_RECEPTION = "
        SQL = SQL & "RECEPTION_ARL.REC_CODE " & _
            "Where (((stockage_DES.SDES_CODE) = " & nofse & "))"
        ' A snapshot is a read-only static copy; the method only reads fields from it.
        TableFSE = bdd.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenSnapshot, Teleservices.structures_publiques_generales.dbOptions)
        ' EOF right after opening means no stored invoice has this number, so the ElseIf and Else
        ' branches handle that case.
        If Not TableFSE.EOF Then
            ' File number 1 stays open for the whole report until it is closed just before the
            ' viewer starts. Output mode overwrites any earlier log, and the name is zero-padded,
            ' e.g. 42 gives ARL_00000042.log.
            FileOpen(1, TempDir & "\ARL_" & nofse.ToString("00000000") & ".log", OpenMode.Output)
            PrintLine(1, "TransCAM " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision & " : Compte-rendu de réception d'un ARL")
            PrintLine(1, "Compte-rendu généré le : " & Now)
            ' The invoice-type suffix comes from SDES_TYPE_FLUX when that field is non-empty.
            ' Otherwise it is the 21st character of SDES_REGROUP_LOT, kept only if it is D or T; a
            ' shorter or null value yields an empty suffix.
            If Len(TableFSE.Fields("SDES_TYPE_FLUX").Value) > 0 Then
                ChaineTypeFacture = TableFSE.Fields("SDES_TYPE_FLUX").Value
            Else
                Select Case UCase(Mid(NullDonneVide(TableFSE.Fields("SDES_REGROUP_LOT")), 21, 1))
                    Case "D" : ChaineTypeFacture = "D"
                    Case "T" : ChaineTypeFacture = "T"
                    Case Else : ChaineTypeFacture = "" 'FSL
                End Select
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Affichage du paramétrage
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            PrintLine(1, vbNewLine & "Praticien")
            PrintLine(1, "     Praticien : " & Trim(TableFSE.Fields("nomps").Value) & " " & Trim(TableFSE.Fields("prenomps").Value))
            PrintLine(1, "     No praticien : " & Trim(TableFSE.Fields("noidentnat").Value))
            PrintLine(1, "     No de facturation praticien : " & Trim(TableFSE.Fields("noidentfac").Value) & Trim(TableFSE.Fields("cleidentfac").Value))
            PrintLine(1, vbNewLine & "Facture  ")
            ' A non-zero FSE batch number takes precedence. The DRE number is checked only when it
            ' is zero, and when neither is set no Type line is written.
            If NullDonneZero(TableFSE.Fields("ENV_ARL_NO_LOT")) <> 0 Then
                PrintLine(1, "     Type : Feuille de Soins Electronique (FSE)")
            ElseIf NullDonneVide(TableFSE.Fields("ENV_ARL_NO_LOT_DRE")) <> "" Then
                PrintLine(1, "     Type : Demande de Remboursement Electronique (DRE)")
            End If
            ' The TLA invoice number replaces SDES_CODE when it is non-zero, and the suffix is
            ' appended, e.g. 1234 with suffix D prints 1234D.
            If NullDonneZero(TableFSE.Fields("SDES_NO_FACT_TLA")) = 0 Then
                PrintLine(1, "     Numéro de facture : " & TableFSE.Fields("SDES_CODE").Value & ChaineTypeFacture)
            Else
                PrintLine(1, "     Numéro de facture : " & TableFSE.Fields("SDES_NO_FACT_TLA").Value & ChaineTypeFacture)
            End If
            PrintLine(1, "     Date de la facture : " & Teleservices.fonctionsCommunes.videsinulldate(TableFSE.Fields("SDES_DATFSE")).ToString("dd/MM/yyyy"))
            ' Known mode letters are spelled out. Any other value is printed trimmed and
            ' upper-cased, or as empty when null.
            Select Case Trim(UCase(NullDonneVide(TableFSE.Fields("SDES_TYPE_FSE"))))
                Case "E" : PrintLine(1, "     Mode : Electronique")
                Case "S" : PrintLine(1, "     Mode : SESAM sans Vitale")
                Case "I" : PrintLine(1, "     Mode : Non Sécurisé")
                Case "G" : PrintLine(1, "     Mode : Dégradé")
                Case "D" : PrintLine(1, "     Mode : Désynchronisé")
                Case "T" : PrintLine(1, "     Mode : A sécuriser TLA")
                Case Else : PrintLine(1, "     Mode : " & Trim(UCase(NullDonneVide(TableFSE.Fields("SDES_TYPE_FSE")))))
            End Select
            PrintLine(1, "     Patient : " & Trim(TableFSE.Fields("SDES_NOMPATIENT").Value) & " " & Trim(TableFSE.Fields("SDES_PRENOMPATIENT").Value))
            PrintLine(1, "     Numéro de sécurité sociale : " & Trim(TableFSE.Fields("SDES_NOSECU").Value))
            PrintLine(1, vbNewLine & "Lot")
            ' Uses the same FSE-then-DRE precedence as the Type line above. The TransCAM batch
            ' number is printed in every branch, showing 0 when the invoice has no batch row.
            If NullDonneZero(TableFSE.Fields("ENV_ARL_NO_LOT")) <> 0 Then
                PrintLine(1, "     Numéro de lot de FSE : " & NullDonneVide(TableFSE.Fields("ENV_ARL_NO_LOT")))
                PrintLine(1, "     Numéro de lot TransCAM : " & NullDonneZero(TableFSE.Fields("ENV_CODE")) & ChaineTypeFacture)
            ElseIf NullDonneVide(TableFSE.Fields("ENV_ARL_NO_LOT_DRE")) <> "" Then
                PrintLine(1, "     Numéro de lot de DRE : " & NullDonneVide(TableFSE.Fields("ENV_ARL_NO_LOT_DRE")))
                PrintLine(1, "     Numéro de lot TransCAM : " & NullDonneZero(TableFSE.Fields("ENV_CODE")) & ChaineTypeFacture)
            Else
                PrintLine(1, "     Numéro de lot TransCAM : " & NullDonneZero(TableFSE.Fields("ENV_CODE")) & ChaineTypeFacture)
            End If
            PrintLine(1, vbNewLine & "Envoi du lot")
            PrintLine(1, "     Date envoi du lot : " & NullDonneVide(TableFSE.Fields("ENV_DATE_ENVOI")))
            ' The mailbox and file name are joined with nothing between them. The same
            ' concatenation is used later to locate the file for the detail section.
            PrintLine(1, "     Fichier contenant le lot : " & NullDonneVide(TableFSE.Fields("ENV_BAL")) & NullDonneVide(TableFSE.Fields("ENV_FICHIER")))
            PrintLine(1, "     Sujet du message envoyé : ")
            PrintLine(1, "          " & NullDonneVide(TableFSE.Fields("ENV_RSS_SUJET")))
            PrintLine(1, "     Destinataire du message envoyé : " & NullDonneVide(TableFSE.Fields("ENV_RSS_DEST")))
            PrintLine(1, vbNewLine & "ARL")
            PrintLine(1, "     Date de constitution de l'ARL : " & NullDonneVide(TableFSE.Fields("ENV_DATE_ARL")))
            PrintLine(1, "     Date de réception de l'ARL : " & NullDonneVide(TableFSE.Fields("ENV_DATE_RECEPT_ARL")))
            PrintLine(1, "     Fichier contenant l'ARL : " & NullDonneVide(TableFSE.Fields("REC_CHEMIN_FICHIER")))
            ' A null processing type means the batch was accepted. A code not listed leaves Etat
            ' at its initial empty string.
            If IsDBNull(TableFSE.Fields("ARL_TYPE_CODE_TRAIT").Value) Then
                Etat = "Accepté"
            Else
                Select Case TableFSE.Fields("ARL_TYPE_CODE_TRAIT").Value
                    Case "1" : Etat = "Structure lot incorrecte"
                    Case "2" : Etat = "Problème d'intégrité"
                    Case "3" : Etat = "Carte PS en opposition"
                    Case "4" : Etat = "Agrément ou homologation TLA incorrect"
                    Case "9" : Etat = "9"
                    Case "999" : Etat = "Accepté"
                End Select
            End If
            ' Same pattern as Etat: null gives "Accepté", and an unlisted code leaves Erreur
            ' empty.
            If IsDBNull(TableFSE.Fields("ARL_CODE_TRAIT").Value) Then
                Erreur = "Accepté"
            Else
                Select Case TableFSE.Fields("ARL_CODE_TRAIT").Value
                    Case "1001" : Erreur = "1001 (Structure lot incorrecte)"
                    Case "1002" : Erreur = "1002 (Structure FSE incorrecte)"
                    Case "2001" : Erreur = "2001 (Certificat lot incorrect)"
                    Case "2002" : Erreur = "2002 (Contenu lot incorrect)"
                    Case "2003" : Erreur = "2003 (Enregistrement fin de lot non intègre)"
                    Case "2004" : Erreur = "2004 (Fin de lot incorrecte)"
                    Case "2501" : Erreur = "2501 (FSE ou DRE avec chiffrement erroné)"
                    Case "3001" : Erreur = "3001 (Contenu de FSE incorrect)"
                    Case "3002" : Erreur = "3002 (CPS en opposition)"
                    Case "4001" : Erreur = "4001 (Agrément logiciel non précisé)"
                    Case "4002" : Erreur = "4002 (Progiciel de santé non agréé)"
                    Case "4003" : Erreur = "4003 (Agrément logiciel périmé)"
                    Case "4004" : Erreur = "4004 (Date de validité du logiciel non atteinte)"
                    Case "4005" : Erreur = "4005 (TLA non homologué)"
                    Case "4006" : Erreur = "4006 (Date de validité du TLA dépassée)"
                    Case "4007" : Erreur = "4007 (Date de validité du TLA non atteinte)"
                    Case "5001" : Erreur = "5001 (Lot créé depuis plus de 90 jours)"
                    Case "5002" : Erreur = "5002 (Lot postdaté de plus de 2 jours)"
                End Select
            End If
            Descriptif = NullDonneVide(TableFSE.Fields("ARL_LIBELLE_TRAIT"))
            PrintLine(1, "     Etat : " & Etat)
            PrintLine(1, "     Type de traitement : " & Erreur)
            PrintLine(1, "     Description du traitement : ")
            PrintLine(1, "          " & Descriptif)
            ' The sent file is appended only when its combined path is non-empty and Dir finds a
            ' file there.
            If Len(NullDonneVide(TableFSE.Fields("ENV_BAL")) & NullDonneVide(TableFSE.Fields("ENV_FICHIER"))) > 0 And Dir(NullDonneVide(TableFSE.Fields("ENV_BAL")) & NullDonneVide(TableFSE.Fields("ENV_FICHIER")), FileAttribute.Normal) <> "" Then
                PrintLine(1, vbNewLine & "Détail du fichier envoyé")
                ' File number 2 is shared by this section and the received-ARL section below. Each
                ' closes it before the next opens it.
                FileOpen(2, NullDonneVide(TableFSE.Fields("ENV_BAL")) & NullDonneVide(TableFSE.Fields("ENV_FICHIER")), OpenMode.Input)
                Do
                    TempString = ""
                    ' Reads one character at a time until 50 are collected or the file ends, so a
                    ' 120-character file prints lines of 50, 50 and 20. An empty file prints
                    ' nothing and ends the outer loop at once.
                    Do While Len(TempString) < 50 And Not EOF(2)
                        TempString = TempString & InputString(2, 1)
                    Loop
                    If Len(TempString) > 0 Then
                        ' Control characters such as line breaks are turned into spaces, so each
                        ' chunk stays on a single report line.
                        PrintLine(1, "     " & ConvertirARLpourImpression(TempString))
                    End If
                Loop Until EOF(2)
                FileClose(2)
            End If
            ' Same chunked dump, here for the received ARL file at REC_CHEMIN_FICHIER.
            If Len(NullDonneVide(TableFSE.Fields("REC_CHEMIN_FICHIER"))) > 0 And Dir(NullDonneVide(TableFSE.Fields("REC_CHEMIN_FICHIER")), FileAttribute.Normal) <> "" Then
                PrintLine(1, vbNewLine & "Détail de l'ARL reçu")
                FileOpen(2, NullDonneVide(TableFSE.Fields("REC_CHEMIN_FICHIER")), OpenMode.Input)
                Do
                    TempString = ""
                    Do While Len(TempString) < 50 And Not EOF(2)
                        TempString = TempString & InputString(2, 1)
                    Loop
                    If Len(TempString) > 0 Then
                        PrintLine(1, "     " & ConvertirARLpourImpression(TempString))
                    End If
                Loop Until EOF(2)
                FileClose(2)
            End If
            ' The log is closed before the viewer is launched, so the viewer opens the finished
            ' file.
            FileClose(1)
            ' FISIpad.exe in the application folder is preferred, with Notepad as the fallback.
            ' Shell is called without waiting, so this method returns while the viewer is still
            ' open.
            If Dir(My.Application.Info.DirectoryPath & "\FISIpad.exe", FileAttribute.Normal) <> "" Then
                Shell(My.Application.Info.DirectoryPath & "\FISIpad.exe " & TempDir & "\ARL_" & nofse.ToString("00000000") & ".log", AppWinStyle.MaximizedFocus, False)
            Else
                Shell("notepad.exe " & TempDir & "\ARL_" & nofse.ToString("00000000") & ".log", AppWinStyle.MaximizedFocus, False)
            End If
        ElseIf Dir(TempDir & "\ARL_" & nofse.ToString("00000000") & ".log", FileAttribute.Normal) <> "" Then
            ' No row was found, but a log from an earlier run exists, so it is shown as it was
            ' last written.
            If Dir(My.Application.Info.DirectoryPath & "\FISIpad.exe", FileAttribute.Normal) <> "" Then
                Shell(My.Application.Info.DirectoryPath & "\FISIpad.exe " & TempDir & "\ARL_" & nofse.ToString("00000000") & ".log", AppWinStyle.MaximizedFocus, False)
            Else
                Shell("notepad.exe " & TempDir & "\ARL_" & nofse.ToString("00000000") & ".log", AppWinStyle.MaximizedFocus, False)
            End If
        Else
            ' A zero invoice number gets a generic message. Otherwise the message states that the
            ' invoice is no longer in the database, quoting the number held in
            ' Teleservices.Vitale_declaration.lFSEvisuARL.
            If nofse <> 0 Then
                MsgBox("Impossible d'imprimer le détail de l'accusé de réception :" & Chr(13) & "La facture numéro " & Teleservices.Vitale_declaration.lFSEvisuARL & " n'existe plus dans votre base TransCAM.", MsgBoxStyle.Exclamation, "TransCAM")
            Else
                MsgBox("Informations de la base de données insuffisantes pour imprimer le détail de l'accusé de réception.", MsgBoxStyle.Exclamation, "TransCAM")
            End If
        End If
        ' Reached on all three branches, so the recordset is released whether or not a report was
        ' produced.
        TableFSE.Close()
        TableFSE = Nothing
    End Sub
    ''' <summary>
    ''' Returns a copy of p in which every character with a code below 32 (tab, CR, LF and so on)
    ''' becomes a space. The length is preserved, e.g. "AB"+CR+LF+"C" gives "AB  C", and an empty
    ''' string gives an empty result.
    ''' </summary>
    Public Function ConvertirARLpourImpression(ByRef p As String) As String
        Dim i As Short
        Dim c As Integer
        ConvertirARLpourImpression = ""
        For i = 1 To Len(p)
            c = Asc(Mid(p, i, 1))
            If c < 32 Then ConvertirARLpourImpression = ConvertirARLpourImpression & " " Else ConvertirARLpourImpression = ConvertirARLpourImpression & Mid(p, i, 1)
        Next i
    End Function


End Class
End Namespace
