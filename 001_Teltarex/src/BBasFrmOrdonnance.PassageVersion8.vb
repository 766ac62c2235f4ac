' Migrates stored data to the version 8 format, and holds the serializers and parsers for
' substances, products, units and posology sub-structures. Each migration routine opens its own
' DAO bases and maps old medication numbers to new ones through the nummedv8 column of the "cor"
' table in the medication base. Columns change type by copying through a temporary field, and old
' prescription and prohibition strings are recognised by a leading "¤". The parsers dispatch on a
' leading version number. When FlgControleDecomp is set, they recompose their result to compare it
' with the input. Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text
Imports System.Math
Imports CtrlTeltarex
Imports DMPLibrary
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports TeleB2V
Imports Teleservices
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports Teleservices.fonctionsCommunes

Partial Module BBasFrmOrdonnance
    ''' <summary>
    ''' Only rows whose posologie starts with "|" are touched. A num_med of 1 or less clears the
    ''' row, an unknown num_med or a nummedv8 of 1 or less deletes it, and an invalid loaded
    ''' medication leaves it unchanged.
    ''' </summary>
    Public Sub MajV8MedPosologie(ByVal NomBase As String)
        Dim db As DAO.Database
        Dim rs As DAO.Recordset
        Dim dbMed As DAO.Database
        Dim rsMed As DAO.Recordset
        Dim sPoso As String
        Dim Medicament As TypeMedicament : Medicament.Initialize()
        db = Nothing
        rs = Nothing
        dbMed = Nothing
        rsMed = Nothing
        CheckChamp(db_loc, "med_posologie", "NumMed", DAO.DataTypeEnum.dbText, 13)
        OuvertureBase(db, NomBase)
        OuvertureTable(db, rs, "Med_posologie")
        OuvertureBase(dbMed, NomCompletBaseMed)
        OuvertureTable(dbMed, rsMed, "cor")
        ' Seek on the cor recordset needs the "num" index set first; without it every lookup below
        ' would fail.
        IndexEnr(rsMed, "num")
        ' The reset patient is passed to TransfertMedicamentBaseMemoire for every row.
        patient = RazPatient
        Do Until rs.EOF
            If Mid(rs.Fields("posologie").Value, 1, 1) = "|" Then
                ' The Seek runs before the num_med test, but NoMatch is only read in the branch
                ' where num_med exceeds 1.
                rsMed.Seek("=", rs.Fields("num_med").Value)
                If rs.Fields("num_med").Value <= 1 Then
                    EditEnr(rs)
                    rs.Fields("nummed").Value = 0
                    rs.Fields("posologie").Value = ""
                    UpdateEnr(rs)
                Else
                    If rsMed.NoMatch Then
                        DeleteEnr(rs)
                    Else
                        If rsMed.Fields("nummedv8").Value > 1 Then
                            Medicament = TransfertMedicamentBaseMemoire(rsMed.Fields("nummedv8").Value, patient)
                            If Medicament.FlgValide Then
                                sPoso = rs.Fields("posologie").Value
                                ' The old string fills Medicament.Posologie, which is then
                                ' converted in the context of the freshly loaded medication.
                                ' com_med is copied back afterwards, so the conversion does not
                                ' replace it.
                                DecompAncPoso(sPoso, Medicament.Posologie)
                                PassageNouvellePosologie(Medicament.Posologie, Medicament)
                                Medicament.Posologie.ComMed = rs.Fields("com_med").Value
                                ' The result is recomposed with sep0 and stored alongside the new
                                ' medication key.
                                sPoso = CompPosologie(Medicament.Posologie, sep0)
                                EditEnr(rs)
                                rs.Fields("nummed").Value = rsMed.Fields("nummedv8").Value
                                rs.Fields("posologie").Value = sPoso
                                UpdateEnr(rs)
                            End If
                        Else
                            DeleteEnr(rs)
                        End If
                    End If
                End If
            End If
            rs.MoveNext()
            ' DoEvents keeps the window responsive during long tables, and the wait cursor is set
            ' again after it on each pass.
            System.Windows.Forms.Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
        Loop
        rs.Close()
        rs = Nothing
        rsMed.Close()
        rsMed = Nothing
        db.Close()
        db = Nothing
        dbMed.Close()
        dbMed = Nothing
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Rebuilds Num_Identification as a 20-character text column in two passes. Values are copied
    ''' to NumIdentification, the column is dropped and re-added, values are copied back, and the
    ''' temporary column is dropped. Dropping before the first copy would lose every value.
    ''' </summary>
    Public Sub MajV8Traitant(ByVal NomBase As String)
        Dim db As DAO.Database
        Dim rs As DAO.Recordset
        Dim medicament As TypeMedicament : medicament.Initialize()
        ' A missing pat_b_traitant table is reported through StopDev before any column is added.
        If Not TestPresenceTable_NomBase(NomBase, "pat_b_traitant") Then StopDev()
        ' {b_traitant}
        AjouteChamp_NomBase(NomBase, "pat_b_traitant", "NumIdentification", DAO.DataTypeEnum.dbText, 20, "")
        OuvertureBase(db, NomBase)
        OuvertureTable(db, rs, "pat_b_traitant")
        Do Until rs.EOF
            EditEnr(rs)
            rs.Fields("numidentification").Value = rs.Fields("num_identification").Value
            UpdateEnr(rs)
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        ' The first recordset is closed before this point, because the table structure cannot
        ' change while it is open.
        SupprimeChamp(db, "pat_b_traitant", "Num_Identification")
        AjouteChamp(db, "pat_b_traitant", "Num_Identification", DAO.DataTypeEnum.dbText, 20, "")
        OuvertureTable(db, rs, "pat_b_traitant")
        Do Until rs.EOF
            EditEnr(rs)
            rs.Fields("num_identification").Value = rs.Fields("numidentification").Value
            UpdateEnr(rs)
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        SupprimeChamp(db, "pat_b_traitant", "NumIdentification")
        db.Close()
        db = Nothing
    End Sub
    ''' <summary>
    ''' Replaces ant_variable in the common base with a fresh copy from basecom.mdb in
    ''' RepertoireEtalon. Any local rows in that table are discarded.
    ''' </summary>
    Public Sub MajV8Antecedent()
        Dim SourceBase As String
        Dim SourceTable As String
        Dim DestinationBase As String
        Dim DestinationTable As String
        Dim sql As Short
        SupprimeTable_NomBase(NomCompletBaseCom, "ant_variable")
        ' {ant_variable}
        SourceBase = RepertoireEtalon & "basecom.mdb"
        SourceTable = "ant_variable"
        DestinationBase = NomCompletBaseCom
        DestinationTable = "ant_variable"
        ' The value 3 is passed unchanged as the last argument of DupliqueTable_NomBase.
        sql = 3
        DupliqueTable_NomBase(SourceBase, SourceTable, DestinationBase, DestinationTable, sql)
    End Sub
    ''' <summary>
    ''' Version 8 : med_bis_base reçoit NumMed, la clé du médicament dans t00 de la base médicaments
    ''' telle que MajMedBis l'écrit (num * 10, plus 5 pour l'agrément 1).
    ''' </summary>
    Public Sub MajV8MedBis()
        Dim db As DAO.Database = Nothing
        Dim rs As DAO.Recordset = Nothing
        AjouteChamp_NomBase(NomCompletBaseCom, "med_bis_base", "NumMed", DAO.DataTypeEnum.dbText, 13, "")
        OuvertureBase(db, NomCompletBaseCom)
        OuvertureTable(db, rs, "med_bis_base")
        Do Until rs.EOF
            EditEnr(rs)
            ' Worked example: num 1234 with agrement 1 gives "12345", and with an empty agrement
            ' gives "12340", because "" & turns a Null into "" and Val("") is 0.
            rs.Fields("NumMed").Value = CStr(rs.Fields("num").Value * 10 + If(Val("" & rs.Fields("agrement").Value) = 1, 5, 0))
            UpdateEnr(rs)
            rs.MoveNext()
        Loop
        rs.Close()
        db.Close()
    End Sub
    ''' <summary>
    ''' Rows of any num_classe other than 12 are deleted. num_tb values of 1 or less, or exactly
    ''' 100000, get NumMed 0, and unmatched ones are deleted. Unlike MajV8MedPosologie, a nummedv8
    ''' of 1 or less leaves the row as it was.
    ''' </summary>
    Public Sub MajV8MedCache(ByRef NomBaseLoc As String)
        Dim db As DAO.Database
        Dim rs As DAO.Recordset
        Dim dbMed As DAO.Database
        Dim rsMed As DAO.Recordset
        Dim Medicament As TypeMedicament : Medicament.Initialize()
        db = Nothing
        rs = Nothing
        dbMed = Nothing
        rsMed = Nothing
        AjouteChamp_NomBase(NomBaseLoc, "cache_base", "NumMed", DAO.DataTypeEnum.dbLong, Nothing, 0)
        OuvertureBase(db, NomBaseLoc)
        OuvertureTable(db, rs, "Cache_base")
        OuvertureBase(dbMed, NomCompletBaseMed)
        OuvertureTable(dbMed, rsMed, "cor")
        IndexEnr(rsMed, "num")
        Do Until rs.EOF
            If rs.Fields("num_classe").Value = 12 Then
                rsMed.Seek("=", rs.Fields("num_tb"))
                If rs.Fields("num_tb").Value <= 1 Or rs.Fields("num_tb").Value = 100000 Then
                    EditEnr(rs)
                    rs.Fields("nummed").Value = 0
                    UpdateEnr(rs)
                Else
                    If rsMed.NoMatch Then
                        DeleteEnr(rs)
                    Else
                        If rsMed.Fields("nummedv8").Value > 1 Then
                            EditEnr(rs)
                            rs.Fields("nummed").Value = rsMed.Fields("nummedv8").Value
                            UpdateEnr(rs)
                        End If
                    End If
                End If
            Else
                DeleteEnr(rs)
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        rs = Nothing
        rsMed.Close()
        rsMed = Nothing
        db.Close()
        db = Nothing
        dbMed.Close()
        dbMed = Nothing
    End Sub
    ''' <summary>
    ''' Converts in place each entry that is not yet flagged version 8 and has NumMed above 1. The
    ''' fresh medication record keeps the old posology and replaces the entry; other entries are
    ''' left untouched.
    ''' </summary>
    Public Sub MajOrdonnanceEnVersion8(ByRef Ordonnance As TypeOrdonnance, ByRef patient As TypePatient)
        Dim i As Short
        Dim m As TypeMedicament : m.Initialize()
        For i = 0 To Ordonnance.NbMedicament - 1
            With Ordonnance.Medicament(i)
                If Not .FlgMedEnVersion8 And .NumMed > 1 Then
                    m = TransfertMedicamentBaseMemoire(.NumMed, patient)
                    m.Posologie = .Posologie
                    ' UniteQuantite is given one element when unallocated, so the old entry passed
                    ' as context below is never Nothing there.
                    If Ordonnance.Medicament(i).UniteQuantite Is Nothing Then
                        ReDim Ordonnance.Medicament(i).UniteQuantite(0)
                    End If
                    PassageNouvellePosologie(m.Posologie, Ordonnance.Medicament(i))
                    MajMedicament(m, patient)
                    ' The whole entry is overwritten, so fields of the old entry not carried over
                    ' by the calls above are lost.
                    Ordonnance.Medicament(i) = m
                End If
            End With
        Next i
    End Sub
    ''' <summary>
    ''' texte is decompressed to test for the "¤" marker. Only marked documents are decomposed with
    ''' the shared patient and recomposed with sep0.
    ''' </summary>
    Public Sub MajOrdoVersion8(ByRef r As DAO.Recordset, Optional ByVal FlgForceEnVersion8 As Boolean = False)
        Dim sOrdo As String
        Dim Ordonnance As TypeOrdonnance
        If Left(DeCompresseChaine(r.Fields("texte").Value), 1) = "¤" Then
            DecompAncOrdo(r, Ordonnance, patient, FlgForceEnVersion8)
            sOrdo = CompOrdo(Ordonnance, StringUtil.sep0)
            ' Above 60000 characters the text is written through the open recordset. Otherwise it
            ' goes through an SQL update on docu_data in db_docu, keyed by the record's num.
            If Len(sOrdo) > 60000 Then
                EditEnr(r)
                r.Fields("texte").Value = CompresseChaine(sOrdo, FlgCompresseTexteDeDocuData)
                UpdateEnr(r)
            Else
                SqlInit()
                SqlAjout("texte", CompresseChaine(sOrdo, FlgCompresseTexteDeDocuData))
                SqlUpdate(db_docu, "docu_data", "num = " & CLng(r.Fields("num").Value))
            End If
        End If
    End Sub
    ''' <summary>
    ''' sInterdit is taken ByVal, so rewriting it does not change the caller's string. Unmarked
    ''' strings produce no update.
    ''' </summary>
    Public Sub MajInterditVersion8(ByVal sInterdit As String, ByRef patient As TypePatient)
        If Left(sInterdit, 1) = "¤" Then
            DecompAncInterdit(sInterdit, patient)
            sInterdit = CompInterditPatient(patient, StringUtil.sep0)
            SqlInit()
            SqlAjout("Interdit", sInterdit)
            SqlUpdate(db_pat, "patient_data", "num = " & patient.NumPatient)
        End If
    End Sub
    ''' <summary>
    ''' The first field is the format version. Version 1 stores the unit as an embedded string and
    ''' skips one field; version 2 stores only the unit number and reads the unit from the Vidal
    ''' interface.
    ''' </summary>
    Public Sub DecompSubstance(ByRef sSubstance As String, ByRef substance As TypeSubstance)
        Dim chaine As String
        Dim s As Short
        Dim sUnite As String
        ' Outside development mode, any error jumps to LInv and leaves the substance partly filled
        ' from RazSubstance.
        If Not FlgDev Then On Error GoTo LInv
        substance = RazSubstance()
        chaine = sSubstance
        s = ExtrNum(chaine)
        Select Case s
            Case 1
                substance.CodeSubstance = Extr(chaine)
                substance.LibelleSubstance = Extr(chaine)
                Extr(chaine)
                substance.QuantiteSubstance = ExtrNum(chaine)
                sUnite = Extr(chaine)
                DecompUnite(sUnite, substance.UniteQuantiteSubstance)
                substance.NumUniteQuantiteSubstance = substance.UniteQuantiteSubstance.NumUnite
            Case 2
                substance.CodeSubstance = Extr(chaine)
                substance.LibelleSubstance = Extr(chaine)
                substance.NumUniteQuantiteSubstance = ExtrNum(chaine)
                substance.QuantiteSubstance = ExtrNum(chaine)
                substance.UniteQuantiteSubstance = vidal.interface_vidal.LectureUniteParNum(substance.NumUniteQuantiteSubstance)
            Case Else
                StopDev("Erreur Case dans DecompSubstance: " & s)
        End Select
LInv:
        ' The first character of the input serves as the separator for recomposition. The control
        ' compares the rebuilt string with the original.
        If FlgControleDecomp Then stopdevDifferenceString(sSubstance, CompSubstance(substance, Left(sSubstance, 1)))
    End Sub
    ''' <summary>
    ''' Only version 1, made of a code and a label, is accepted; other versions go to StopDev.
    ''' </summary>
    Public Sub DeCompProduit(ByRef sProduit As String, ByRef produit As TypeProduit)
        Dim chaine As String
        Dim s As Short
        If Not FlgDev Then On Error GoTo LInv
        produit = RazProduit()
        chaine = sProduit
        s = ExtrNum(chaine)
        Select Case s
            Case 1
                produit.CodeProduit = Extr(chaine)
                produit.LibelleProduit = Extr(chaine)
            Case Else
                StopDev("Erreur Case dans DeCompProduit: " & s)
        End Select
LInv:
        If FlgControleDecomp Then stopdevDifferenceString(sProduit, CompProduit(produit, Left(sProduit, 1)))
    End Sub
    Public Function CompUnite(ByRef unite As TypeUnite, ByRef sep As String) As String
        ' Writes version 1 framed by sep, so the leading character is also the separator.
        ' FlgValide concatenates as "True" or "False".
        CompUnite = sep & 1 & sep & unite.NumUniteReference & sep & unite.FlgValide & sep & unite.libelle & sep & unite.libellePluriel & sep & unite.NumUnite & sep & unite.OrdreGrandeur & sep & unite.Symbole & sep
    End Function
    ''' <summary>
    ''' Reads the PosoDuree row by number and signals through StopDev unless exactly one row
    ''' matches. UniteJour is copied directly as OrdreGrandeur.
    ''' </summary>
    Public Sub getInfosUnitePosoDuree(ByRef unite As TypeUnite, numUnite As Integer)
        Dim rs As DAO.Recordset = SelEnrNum(db_med, "PosoDuree", numUnite)
        If rs.RecordCount <> 1 Then StopDev()
        If rs.RecordCount > 0 Then
            unite.NumUnite = rs.Fields("num").Value
            unite.libelle = rs.Fields("nom_edition").Value
            unite.OrdreGrandeur = rs.Fields("UniteJour").Value
        End If
        rs.Close()
        rs = Nothing
    End Sub
    Public Sub getInfosUnitePosoFrequence(ByRef unite As TypeUnite, numUnite As Integer)
        Dim rs As DAO.Recordset = SelEnrNum(db_med, "PosoFrequence", numUnite)
        If rs.RecordCount <> 1 Then StopDev()
        ' Unit numbers of 1 or less are skipped even when a row exists, so unite keeps its
        ' previous values.
        If rs.RecordCount > 0 And numUnite > 1 Then
            unite.NumUnite = rs.Fields("num").Value
            unite.libelle = rs.Fields("nom_edition").Value
            ' OrdreGrandeur is the inverse of UniteJour, rounded to the nearest integer only above
            ' 1. UniteJour 0.25 gives 4, 0.3 gives Int(3.33 + 0.5) = 3, and 2 gives 0.5 unrounded.
            unite.OrdreGrandeur = (1 / rs.Fields("UniteJour").Value)
            If unite.OrdreGrandeur > 1 Then
                unite.OrdreGrandeur = Int(unite.OrdreGrandeur + 0.5)
            End If
            unite.FlgAvecUnite = rs.Fields("FlgAvecUnite").Value
        End If
        rs.Close()
        rs = Nothing
    End Sub
    Public Function posoExiste(posoId As Integer) As Boolean
        ' Returns the row's flgAvecUnite value read by SelChampAvecNum, converted to Boolean.
        Return SelChampAvecNum(db_med, "PosoFrequence", "flgAvecUnite", posoId)
    End Function
    ''' <summary>
    ''' Writes version 3: FlgValide, NumPosologieSemp, FlgPosoFixe and TypePosoSemp_Renamed, then
    ''' the Epp, Voie and PosoSemp tables. Each table is built with SepSuivant(sep), so nested
    ''' separators do not split outer fields. This order must match Case 3 in DeCompPosologieSemp.
    ''' </summary>
    Public Function CompPosologieSemp(ByRef PosologieSemp As TypePosologieSemp, ByRef sep As String) As String
        CompPosologieSemp = sep & 3 & sep
        CompPosologieSemp = CompPosologieSemp & PosologieSemp.FlgValide & sep & PosologieSemp.NumPosologieSemp & sep & PosologieSemp.FlgPosoFixe & sep & PosologieSemp.TypePosoSemp_Renamed & sep
        CompPosologieSemp = CompPosologieSemp & CompTableauEpp(PosologieSemp.NbEpp, PosologieSemp.Epp, SepSuivant(sep)) & sep
        CompPosologieSemp = CompPosologieSemp & CompTableauVoie(PosologieSemp.NbVoieSEmp, PosologieSemp.VoieSemp, SepSuivant(sep)) & sep
        CompPosologieSemp = CompPosologieSemp + CompTableauPosoSemp(PosologieSemp.PosoSemp, SepSuivant(sep)) + sep
    End Function
    Public Sub DeCompPosologieSemp(ByRef sPosologieSemp As String, ByRef PosologieSemp As TypePosologieSemp)
        Dim chaine As String
        Dim sRet As String
        Dim i As Short
        Dim s As Short
        ' Unlike the other parsers, errors are trapped here even in development mode.
        On Error GoTo LInv
        PosologieSemp = RazPosologieSemp()
        chaine = sPosologieSemp
        s = ExtrNum(chaine)
        If s = 1 Then
            ' A version 1 string gets the separator appended, giving a closing separator after its
            ' last field, TypePosoSemp_Renamed.
            chaine = chaine & Left(sPosologieSemp, 1)
        End If
        Select Case s
            Case 1, 2
                PosologieSemp.FlgValide = ExtrBool(chaine)
                PosologieSemp.NumPosologieSemp = ExtrNum(chaine)
                PosologieSemp.FlgPosoFixe = ExtrBool(chaine)
                sRet = Extr(chaine)
                DeCompTableauEpp(sRet, PosologieSemp.NbEpp, PosologieSemp.Epp)
                sRet = Extr(chaine)
                DeCompTableauVoie(sRet, PosologieSemp.NbVoieSEmp, PosologieSemp.VoieSemp)
                ' Versions 1 and 2 store the nine PosoSemp entries inline, indices 0 to 8,
                ' followed by the type. Version 3 moves the type to fourth place and packs the
                ' entries into one table field.
                For i = 0 To 8
                    sRet = Extr(chaine)
                    DeCompPosoSemp(sRet, PosologieSemp.PosoSemp(i))
                Next i
                PosologieSemp.TypePosoSemp_Renamed = Extr(chaine)
            Case 3
                PosologieSemp.FlgValide = ExtrBool(chaine)
                PosologieSemp.NumPosologieSemp = ExtrNum(chaine)
                PosologieSemp.FlgPosoFixe = ExtrBool(chaine)
                PosologieSemp.TypePosoSemp_Renamed = Extr(chaine)
                sRet = Extr(chaine)
                DeCompTableauEpp(sRet, PosologieSemp.NbEpp, PosologieSemp.Epp)
                sRet = Extr(chaine)
                DeCompTableauVoie(sRet, PosologieSemp.NbVoieSEmp, PosologieSemp.VoieSemp)
                sRet = Extr(chaine)
                DeCompTableauPosoSemp(sRet, PosologieSemp.PosoSemp)
            Case Else
                StopDev()
        End Select
LInv:
        If FlgControleDecomp Then stopdevDifferenceString(sPosologieSemp, CompPosologieSemp(PosologieSemp, Left(sPosologieSemp, 1)))
    End Sub
End Module
