' Sends framed packets over SerialPort1 and reports numbered protocol errors. sendpak advances the
' shared outseq counter and, when typchk is 1, wraps the data with a start byte, length, sequence
' number, checksum and end byte; erreur sends error text through sendpak, then flags abandon.
Option Explicit On

Imports System.IO.Ports

Partial Public Module modJalnozo

  ''''''''''''''''''''''' TRANSMISSION DU PAQUET '''''''''''''''''''''''''

  Public Sub sendpak(ByRef buffer)
    Dim chaine As String
    Dim numseq, numchk As Object

    ' The sequence number cycles 0 to 63 and advances before each packet.
    outseq = outseq + 1
    If outseq = 64 Then outseq = 0
    Select Case typchk
      Case 1 ' checksum simple

        oldbuf = buffer

        ' calcul du checksum
        numchk = charosv(Len(buffer) + 2)
        numseq = charosv(outseq)

        ' The sum starts from the encoded length and sequence, then adds each data character's
        ' code.
        outchk = numchk + numseq
        For i As Integer = 1 To Len(buffer)
          outchk = outchk + Asc(Mid(buffer, i, 1))
        Next

        ' Bits 6 and 7 are folded back before six bits are kept; sum 200 gives 3 added, then 203
        ' And 63 = 11.
        Dim resultat As Long = outchk + ((outchk And 192) / 64)
        numchk = Chr(charosv(resultat And 63))
        ' The length counts the data plus two.
        chaine = Chr(1) + Chr(charosv(Len(buffer) + 2))
        numseq = charosv(outseq)
        chaine = chaine & Chr(numseq) + buffer + numchk + Chr(paceol)

        'envoi
        SerialPort1.Write(chaine)

      Case 2 ' CRC

      Case 3 ' type 3

    End Select
  End Sub

  Public Sub erreur(ByRef code)
    Select Case code
      Case 1
        sendpak("E01 Le nom du fichier transmis n'est pas correct, n'est pas RESUTEXT")
      Case 2
        sendpak("E02 Le nom de l'emetteur n'est pas repertorie")
      Case 3
        sendpak("E03 Le nom du cabinet n'est pas valide")
      Case 4
        sendpak("E04 Le nom du medecin destinataire n'est pas valide")
      Case 5
        sendpak("E05 La table ASCII utilisee n'est pas connue")
      Case 6
        sendpak("E06 La version du logiciel de reception ne permet pas de recevoir ces resultats")
      Case 7
        sendpak("E07 L'identification ne comporte pas 256 octets")
      Case 8
        sendpak("E08 Tentative d'envoyer un deuxieme fichier au cours de la meme communication")
      Case 9
        sendpak("E09 Erreur de transmission")
      Case 10
        sendpak("E10 Probleme local")
      Case 11
        sendpak("E11 Erreur de disque sur l'ordinateur recepteur")
      Case Else
        sendpak("E")
    End Select
    ' Every code, including unknown ones, is logged, then abandon is set and longin reset.
    Outils.Log("Erreur : " & Str(code))
    abandon = True
    longin = 0
  End Sub

End Module
