' Implements Teleservices_interface so the teleservices library can reach the application's DAO
' database, its practitioner and patient records, the current invoice and its user interface. Most
' members forward to interface_librairie or read shared state such as facfse and identtableprat.
' The practitioner lookups query the praticien table directly. appliquerLigneNGAP turns a text
' order of the form name(arguments) into a call on majbaseref. Option Compare Text makes the
' string comparisons below case-insensitive, including the Select Case on order names.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports Teleservices
Imports Teleservices.structures_publiques_generales

Namespace ZenveLio
Public Class Interface_teleservices_entree
    Implements Teleservices_interface

#Region "Enregistrement de la structure avec accessoires"

#Region "PUBLICS"

#Region "Generales"

    ''' <summary>
    ''' Parses ligne as an order name followed by its arguments and dispatches it to majbaseref.
    ''' Split on "(" drops every opening parenthesis, so "majbase_majT21X(12, x, True)" gives ordre
    ''' "majbase_majT21X" and chaineParam "12, x, True)", which mAssistantMaj.getParametres breaks
    ''' into the parameter array. The function returns True in every case, including an empty order
    ''' or a name that matches no Case.
    ''' </summary>
    Private Function Teleservices_interface_appliquerLigneNGAP(ByVal ligne As String) As Boolean Implements Teleservices_interface.appliquerLigneNGAP
        Dim chaineAppliquer() As String
        chaineAppliquer = ligne.Split("(")
        Dim ordre As String
        ordre = Trim(chaineAppliquer(0))
        If ordre.Length = 0 Then
            Return True
        End If
        Dim chaineParam As String
        Dim parametre As String()
        chaineParam = ""
        Dim i As Integer
        ' Rejoins every piece after the first without its "(" character, so nested parentheses
        ' vanish from the arguments.
        For i = 1 To chaineAppliquer.Count - 1
            chaineParam += chaineAppliquer(i)
        Next

        parametre = mAssistantMaj.getParametres(chaineParam)
        ' Prepares each argument for the conversions below. An argument such as CSng1.5)) ends as
        ' 1,5: the point becomes a comma, the closing parentheses and the CSng prefix are removed,
        ' and whitespace and line breaks are stripped.
        If parametre.Count > 0 Then
            Dim j As Integer
            For j = 0 To parametre.Count - 1
                parametre(j) = parametre(j).Replace(".", ",")
                parametre(j) = parametre(j).Replace(")", "")
                parametre(j) = parametre(j).Replace("CSng", "")
                parametre(j) = parametre(j).Replace("CDate", "")
                parametre(j) = Trim(parametre(j))
                parametre(j) = parametre(j).Replace(vbCr, "")
                parametre(j) = parametre(j).Replace(vbLf, "")
                parametre(j) = parametre(j).Replace(vbCrLf, "")
            Next
        End If
        ' Tabs and surrounding spaces are removed from the name so that indented lines still match
        ' a Case.
        ordre = ordre.Replace(vbTab, "")
        ordre = Trim(ordre)
        Select Case ordre
            Case "supprimerPrestationSaisieActes"
                Call majbaseref.supprimerPrestationSaisieActes(parametre(0))
            Case "nettoyerPrixprestation"
                Call majbaseref.nettoyerPrixprestation(parametre(0), CDate(parametre(1)))
            Case "majbase_majprestation"
                Call majbaseref.majbase_majprestation(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), CBool(parametre(4)), parametre(5), parametre(6), parametre(7), parametre(8), CBool(parametre(9)))
            Case "majbase_majsaisieactes"
                ' The number of arguments picks the call. Ten or more pass all ten values, nine
                ' pass the ninth flag, eight pass True in its place, and fewer than eight use the
                ' seven-argument form.
                If parametre.Length > 9 Then
                    Call majbaseref.majbase_majsaisieactes(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), parametre(4), CDbl(parametre(5)), CBool(parametre(6)), CDate(parametre(7)), CBool(parametre(8)), CBool(parametre(9)))
                Else
                    If parametre.Length > 8 Then
                        Call majbaseref.majbase_majsaisieactes(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), parametre(4), CDbl(parametre(5)), CBool(parametre(6)), CDate(parametre(7)), CBool(parametre(8)))
                    Else
                        If parametre.Length > 7 Then
                            Call majbaseref.majbase_majsaisieactes(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), parametre(4), CDbl(parametre(5)), CBool(parametre(6)), CDate(parametre(7)), True)
                        Else
                            Call majbaseref.majbase_majsaisieactes(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), parametre(4), CDbl(parametre(5)), CBool(parametre(6)))
                        End If
                    End If
                End If
            Case "majbase_majprixprest"
                ' The three trailing flags are passed as True whatever the line contains.
                Call majbaseref.majbase_majprixprest(parametre(0), CBool(parametre(1)), CInt(parametre(2)), CInt(parametre(3)), CDbl(parametre(4)), CDbl(parametre(5)), CInt(parametre(6)), CDbl(parametre(7)), CDbl(parametre(8)), CDate(parametre(9)), CDate(parametre(10)), True, True, True)
            Case "majbase_majprestadiv"
                Call majbaseref.majbase_majprestadiv(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), parametre(4), parametre(5), parametre(6), CSng(parametre(7)), CSng(parametre(8)), parametre(9), parametre(10), CSng(parametre(11)), CSng(parametre(12)), CSng(parametre(13)), CSng(parametre(14)), CBool(parametre(15)), CBool(parametre(16)))
            Case "majbase_majprestaqual"
                Call majbaseref.majbase_majprestaqual(parametre(0), CBool(parametre(1)), CBool(parametre(2)), CBool(parametre(3)), CBool(parametre(4)), CBool(parametre(5)), CBool(parametre(6)), CBool(parametre(7)), CBool(parametre(8)), CBool(parametre(9)), CBool(parametre(10)), CBool(parametre(11)), CBool(parametre(12)), CBool(parametre(13)), CBool(parametre(14)), CBool(parametre(15)), CBool(parametre(16)), CBool(parametre(17)), CBool(parametre(18)), parametre(19), parametre(20), parametre(21), parametre(22))
            Case "majbase_majPrixActeListeSpecialites"
                Call majbaseref.majbase_majPrixActeListeSpecialites(parametre(0), CBool(parametre(1)), parametre(2), CInt(parametre(3)), CDbl(parametre(4)), CBool(parametre(5)), CInt(parametre(6)), CDbl(parametre(7)), CDbl(parametre(8)), CDate(parametre(9)), CDate(parametre(10)))
            Case "majbase_majPrixPrestListeSpecialites"
                Call majbaseref.majbase_majprixprestListeSpecialites(parametre(0), CBool(parametre(1)), parametre(2), CInt(parametre(3)), CDbl(parametre(4)), CDbl(parametre(5)), CInt(parametre(6)), CDbl(parametre(7)), CDbl(parametre(8)), CDate(parametre(9)), CDate(parametre(10)))
            Case "majbase_majprestaassListe"
                Call majbaseref.majbase_majprestaassListe(parametre(0), CBool(parametre(1)), parametre(2), parametre(3))
            Case "majbase_majCompatibilitePrestation"
                Call majbaseref.majbase_majCompatibilitePrestation(parametre(0), CInt(parametre(1)), CInt(parametre(2)), CInt(parametre(3)), CInt(parametre(4)), CInt(parametre(5)), CInt(parametre(6)), CInt(parametre(7)))
            Case "majbase_majT153"
                ' An empty fourth argument becomes False, because CBool on an empty string raises
                ' an InvalidCastException.
                If parametre(3).Length = 0 Then
                    parametre(3) = False
                End If
                Call majbaseref.majbase_majT153(parametre(0), CBool(parametre(1)), CBool(parametre(2)), CBool(parametre(3)), parametre(4), parametre(5))
            Case "majbase_majT21X"
                ' The third flag is optional in the line and defaults to False.
                If parametre.Length > 2 Then
                    Call majbaseref.majbase_majT21X(CInt(parametre(0)), parametre(1), CBool(parametre(2)))
                Else
                    Call majbaseref.majbase_majT21X(CInt(parametre(0)), parametre(1), False)
                End If
            Case "majbase_majSaisieActesListeSpecialites"
                ' Nine or more arguments pass the ninth flag, and exactly eight pass True; with
                ' fewer than eight no call is made.
                If parametre.Length > 8 Then
                    Call majbaseref.majbase_majSaisieActesListeSpecialites(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), parametre(4), CDbl(parametre(5)), CBool(parametre(6)), CDate(parametre(7)), CBool(parametre(8)))
                Else
                    If parametre.Length > 7 Then
                        Call majbaseref.majbase_majSaisieActesListeSpecialites(parametre(0), CBool(parametre(1)), parametre(2), parametre(3), parametre(4), CDbl(parametre(5)), CBool(parametre(6)), CDate(parametre(7)), True)
                    End If
                End If
            Case "majbase_majspecialite"
                Call majbaseref.majbase_majspecialite(parametre(0), parametre(1), CBool(parametre(2)), CBool(parametre(3)), CInt(parametre(4)), CInt(parametre(5)), CInt(parametre(6)), CInt(parametre(7)), CInt(parametre(8)))
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Reports whether a coverage code is known. It is true when TAUREMB1 has a row with that
    ''' Codecouverture, or when it has none but the third character from the end is 4. For example,
    ''' with no matching row, a code ending in 412 is accepted while one ending in 312 is rejected.
    ''' Quotes are doubled to keep the value inside the SQL literal.
    ''' </summary>
    Public Function codeAldEtSituationConnus(ByVal codeAldEtSituation As String) As Boolean Implements Teleservices_interface.codeAldEtSituationConnus
        Dim sql As String
        sql = "select * from TAUREMB1 where Codecouverture='" & Replace(codeAldEtSituation, "'", "''") & "'"
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        If rs.EOF And rs.BOF Then
            If Left(Right(codeAldEtSituation, 3), 1) <> "4" Then
                rs.Close()
                Return False
            End If
        End If
        rs.Close()
        Return True
    End Function

    ''' <summary>
    ''' Builds the billing identifier by joining noidentfac and cleidentfac of the first matching
    ''' practitioner. The query excludes rows where either is null, so the result is an empty string
    ''' when the practitioner is absent or incomplete.
    ''' </summary>
    Public Function getIdentifiantPraticienCourant(ByVal identtableprat As Integer) As String Implements Teleservices_interface.getIdentifiantPraticienCourant
        Dim res As String
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select noidentfac, cleidentfac from praticien where idps = " & identtableprat & " and noidentfac is not null and cleidentfac is not null", DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
        If rs.EOF Then
            res = ""
        Else
            res = CStr(rs.Fields("noidentfac").Value & rs.Fields("cleidentfac").Value)
        End If
        rs.Close()
        rs = Nothing
        Return res
    End Function

    Public Function getInfosPatientBaseSelection(ByVal numSecu As String, ByVal dateNaissance As String, ByVal rang As String) As structures_publiques_cartevitale.donnpatass Implements Teleservices_interface.getInfosPatientBaseSelection
        Return interface_librairie.getInfosPatientBaseSelection(numSecu, dateNaissance, rang)
    End Function

    ''' <summary>
    ''' Read from the shared facfse invoice, so the value belongs to the invoice currently being
    ''' processed.
    ''' </summary>
    Public Function getPieceJustificativeAMC() As String Implements Teleservices_interface.getPieceJustificativeAMC
        Return facfse.ident.cc.piecejustif
    End Function

    ''' <summary>
    ''' Hands out the same DAO database object that the queries in this class use.
    ''' </summary>
    Public Function getSesam32() As DAO.Database Implements Teleservices_interface.getSesam32
        Return Bdd
    End Function

    Public Sub fermerApplication() Implements Teleservices_interface.fermerApplication
        Call interface_librairie.fermerApplication()
    End Sub

    Public Function getSerialNumber() As String Implements Teleservices_interface.getSerialNumber
        Return interface_librairie.getSerialNumber
    End Function

    ''' <summary>
    ''' Formats a NIR for display: spaces are removed, letters uppercased, and the characters
    ''' regrouped as 1, 2, 2, 2, 3 and 3 separated by spaces. For 1234567890123 the result is 1 23
    ''' 45 67 890 123, and only the first 13 characters are ever kept. Shorter input yields fewer
    ''' groups, since Mid returns what is left, and an empty string gives an empty result.
    ''' </summary>
    Private Function trtNIRChange(nir As String) As String Implements Teleservices_interface.trtNIRChange
        Dim verif As Integer = 0
        Dim nirTrouve As String = ""

        nir = nir.Replace(" ", "")
        nir = nir.ToUpper()
        nirTrouve &= Left(nir, 1)
        If nir.Length > 1 Then
            nirTrouve &= " "
            nirTrouve &= Mid(nir, 2, 2)
        End If
        If nir.Length > 3 Then
            nirTrouve &= " "
            nirTrouve &= Mid(nir, 4, 2)
        End If
        If nir.Length > 5 Then
            nirTrouve &= " "
            nirTrouve &= Mid(nir, 6, 2)
        End If
        If nir.Length > 7 Then
            nirTrouve &= " "
            nirTrouve &= Mid(nir, 8, 3)
        End If
        If nir.Length > 10 Then
            nirTrouve &= " "
            nirTrouve &= Mid(nir, 11, 3)
        End If
        Return nirTrouve
    End Function

    ''' <summary>
    ''' Label lookup delegated to LibelleSpecialite for the given specialty code.
    ''' </summary>
    Public Function GetLibelleSpecialite(ByVal codespecia As Integer) As String Implements Teleservices_interface.GetLibelleSpecialite
        Return LibelleSpecialite(codespecia)
    End Function

    ''' <summary>
    ''' Reads every practitioner row into infoPraticien values and refills the shared
    ''' listeIdentifiantsPraticiens with their IdPS in the same order, so index n of both lists
    ''' refers to the same practitioner. The shared list is cleared first, so an empty table leaves
    ''' it empty and returns an empty list. The RPPS is noidentnat followed by cleidentnat.
    ''' </summary>
    Public Function getListePraticiens() As List(Of infoPraticien) Implements Teleservices_interface.getListePraticiens
        Dim listeEnRetour As New List(Of infoPraticien)
        listeIdentifiantsPraticiens.Clear()
        ' sqlstr is a shared variable and is overwritten here.
        sqlstr = "select * from praticien"
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, structures_publiques_generales.dbOptions)
        If rs.EOF And rs.BOF Then
            rs.Close()
            Return listeEnRetour
        End If
        rs.MoveFirst()
        Do Until rs.EOF
            Dim praticien As infoPraticien
            praticien = New infoPraticien
            praticien.idPS = rs.Fields("IdPS").Value
            praticien.nomPs = rs.Fields("nomps").Value
            praticien.prenomPs = fonctionsCommunes.videsinull(rs.Fields("prenomps"))
            praticien.identifiantFacturationPs = rs.Fields("noidentfac").Value & rs.Fields("cleidentfac").Value
            praticien.rppsPs = fonctionsCommunes.videsinull(rs.Fields("noidentnat")) & fonctionsCommunes.videsinull(rs.Fields("cleidentnat"))
            praticien.specialite = fonctionsCommunes.videsinull(rs.Fields("specialite"))
            praticien.finess = fonctionsCommunes.videsinull(rs.Fields("noidentstruc"))
            listeEnRetour.Add(praticien)
            listeIdentifiantsPraticiens.Add(rs.Fields("IdPS").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        Return listeEnRetour
    End Function

    ''' <summary>
    ''' Looks up one practitioner by idps. idPraticien must convert with CInt, or the call raises an
    ''' exception. When no row matches, a record with idPS -1 and empty strings is returned instead
    ''' of Nothing, with -1 marking the absence.
    ''' </summary>
    Public Function getInfosPraticien(ByVal idPraticien As String) As infoPraticien Implements Teleservices_interface.getInfosPraticien
        Dim rs As DAO.Recordset
        rs = bdd.OpenRecordset("select * from praticien where idps = " & CInt(idPraticien), DAO.RecordsetTypeEnum.dbOpenDynaset, structures_publiques_generales.dbOptions)
        If rs.EOF Then
            rs.Close()
            rs = Nothing
            Dim retourEnErreur As infoPraticien
            retourEnErreur = New infoPraticien
            retourEnErreur.idPS = -1
            retourEnErreur.nomPs = ""
            retourEnErreur.prenomPs = ""
            retourEnErreur.identifiantFacturationPs = ""
            retourEnErreur.rppsPs = ""
            retourEnErreur.specialite = ""
            retourEnErreur.finess = ""
            Return retourEnErreur
        End If
        Dim praticien As infoPraticien
        praticien = New infoPraticien
        ' idPS is taken from the argument rather than the row and converted implicitly, since
        ' Option Strict is Off. The query filtered on that same value.
        praticien.idPS = idPraticien
        praticien.nomPs = rs.Fields("nomps").Value
        praticien.prenomPs = fonctionsCommunes.videsinull(rs.Fields("prenomps"))
        praticien.identifiantFacturationPs = rs.Fields("noidentfac").Value & rs.Fields("cleidentfac").Value
        praticien.rppsPs = fonctionsCommunes.videsinull(rs.Fields("noidentnat")) & fonctionsCommunes.videsinull(rs.Fields("cleidentnat"))
        praticien.specialite = fonctionsCommunes.videsinull(rs.Fields("specialite"))
        praticien.finess = fonctionsCommunes.videsinull(rs.Fields("noidentstruc"))
        rs.Close()
        rs = Nothing
        Return praticien
    End Function

    ''' <summary>
    ''' identtableprat is shared state; it reaches getInfosPraticien as a string and is converted
    ''' back with CInt there.
    ''' </summary>
    Public Function getInfosPraticienCourant() As infoPraticien Implements Teleservices_interface.getInfosPraticienCourant
        Return getInfosPraticien(structures_publiques_cps.identtableprat)
    End Function

    ''' <summary>
    ''' Returns -1 when interface_librairie has no current patient, and its identPatient otherwise.
    ''' </summary>
    Public Function getIdentifiantPatientCourant() As Integer Implements Teleservices_interface.getIdentifiantPatientCourant
        Dim infosPatient As structures_publiques_cartevitale.donnpatass
        infosPatient = interface_librairie.getInfosPatientBase
        If infosPatient Is Nothing Then
            Return -1
        End If
        Return infosPatient.identPatient
    End Function

    ''' <summary>
    ''' Like the members that follow, this is a pass-through to interface_librairie with no
    ''' processing of its own.
    ''' </summary>
    Public Function getRecordsetPatientCourant() As DAO.Recordset Implements Teleservices_interface.getRecordsetPatientCourant
        Return interface_librairie.getRecordsetPatientCourant()
    End Function

    Public Function getMessageRecu(numMess As Integer) As messageRecuCommun Implements Teleservices_interface.getMessageRecu
        Return interface_librairie.getMessageRecu(numMess)
    End Function

    Public Function getInfosPatientCourant() As structures_publiques_cartevitale.donnpatass Implements Teleservices_interface.getInfosPatientCourant
        Return interface_librairie.getInfosPatientBase()
    End Function

    ''' <summary>
    ''' The message is handed unchanged to the application log in interface_librairie.
    ''' </summary>
    Public Sub ajouteLogApplication(message As String) Implements Teleservices_interface.ajouteLogApplication
        Call interface_librairie.ajouteLogApplication(message)
    End Sub

    Public Function getInfosPatientBaseIdent(identPatient As Integer) As structures_publiques_cartevitale.donnpatass Implements Teleservices_interface.getInfosPatientBaseIdent
        Return interface_librairie.getInfosPatientBaseIdent(identPatient)
    End Function

    ''' <summary>
    ''' When type is omitted, the popup is shown as an error.
    ''' </summary>
    Public Sub afficherPopUp(ByVal message As String, Optional ByVal type As popupErreurType = popupErreurType.erreur) Implements Teleservices_interface.afficherPopUp
        Call interface_librairie.afficherPopUp(message, type)
    End Sub

#End Region

#End Region

#End Region

End Class
End Namespace
