' Holds shared state for the Teltarex and accounting executables and provides helpers for them. It
' loads licence data for the doctor's holder account into public fields: serial, name, edition
' numbers, option flags, demo mode and edition labels. It checks that a database's "version" table
' matches the software version and the licence serial. It also serialises the doctor's card data
' into a delimited string and sums one patient's unpaid amounts. ctrl_num_serie reads num_serie,
' which maj_numero_teltarex fills, and the version checks read Version_soft, Sous_Version_soft and
' Version_soft_complet, which must be set first. Option Compare Text makes every string comparison
' here case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Reflection
Imports System.IO.Compression
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports vb = Microsoft.VisualBasic

Imports Teleservices.BaseUtil
Imports Teleservices.CarteCpsUtil
Imports Teleservices.StringUtil

Partial Module BasCommun
   Public Const NomExeTeltarex As String = "Teltarex"
   Public Const NomExeCompta As String = "Compta"
   Public Const NomExeComptaDotnet As String = "Comptabilite"

   ''' <summary>
   ''' Version_soft is written into the first row of a base's version table and Sous_Version_soft
   ''' into the last row; Version_soft_complet is compared with first*10000 + last.
   ''' </summary>
   Public Version_soft As Single
   Public Sous_Version_soft As Short
   Public Version_soft_complet As Integer

   ''' <summary>
   ''' Edition numbers read from the licence record; -1 means no edition and leads to demo mode for
   ''' the matching executable.
   ''' </summary>
   Public VersionTeltarex As Short
   Public VersionCompta As Short

   Public option_tla As Boolean
   Public option_stock As Boolean

   Public nom_Version_Teltarex As String
   Public nom_version_compta As String

   Public num_serie As String
   Public nom_serie As String
   Public num_code_key As String

   ''' <summary>
   ''' Compared with the three executable name constants to decide which edition number governs demo
   ''' mode.
   ''' </summary>
   Public NomExe As String
   Public KeyCode As Short
   Public FlgPasTestVersion As Boolean

   Public Medecin As TypeMedecin

   ''' <summary>
   ''' Must already be open and indexable on num_patient before calcul_impaye_perso clones it.
   ''' </summary>
   Public impaye As DAO.Recordset

   Public Sub maj_numero_teltarex(ByRef NumMedecin As Integer, ByRef tb As DAO.Recordset)
      Dim NumCompte As Integer
      Dim x As String
      ' The licence record is the one of the holder account derived from the doctor number,
      ' selected into tb.
      NumCompte = CalculNumMedecinTitulaire(NumMedecin)

      SelEnrTb(NumCompte, tb, IdErreurSelEnrTbMessageEtEnr0, "")

      num_serie = tb.Fields("num_compte").Value
      nom_serie = tb.Fields("nom").Value + " " + tb.Fields("prenom").Value
      num_code_key = ""
      ' If reading code_key fails, num_code_key stays empty and is then replaced by "¤", which
      ' later forces demo mode.
      On Error Resume Next
      num_code_key = tb.Fields("code_key").Value
      If num_code_key = "" Then
         num_code_key = "¤"
      End If
      On Error GoTo 0

      option_tla = False
      option_stock = False
      ' num_radiation has two layouts: a delimited list starting with "¤" or sep0, whose four
      ' calls read successive fields (Teltarex edition, accounting edition, TLA option, stock
      ' option) in stored order; or a plain number giving only the Teltarex edition, with
      ' VersionCompta set to -1.
      If Mid(tb.Fields("num_radiation").Value, 1, 1) = "¤" Or Mid(tb.Fields("num_radiation").Value, 1, 1) = sep0 Then
         x = tb.Fields("num_radiation").Value
         VersionTeltarex = ExtrNum(x, 0)
         VersionCompta = ExtrNum(x, 0)
         option_tla = ExtrBool(x, 0)
         option_stock = ExtrBool(x, 0)
      Else
         VersionTeltarex = Val(tb.Fields("num_radiation").Value)
         VersionCompta = -1
      End If

      ' Uses the demo flag as it stood on entry, before it is reset just below.
      If flg_demo Then
         option_tla = True
      End If

      flg_demo = False
      If VersionTeltarex = -1 And NomExe = NomExeTeltarex Then
         flg_demo = True
         ' The Teltarex demo edition comes from the hundreds of the global Medecin.NumMedecin, not
         ' the parameter: 250 gives Int(2.5) = 2, so edition 3; hundreds outside 1..6 leave -1.
         Select Case Int(Medecin.NumMedecin / 100)
            Case 1 : VersionTeltarex = 4
            Case 2 : VersionTeltarex = 3
            Case 3 : VersionTeltarex = 1
            Case 4 : VersionTeltarex = 2
            Case 5 : VersionTeltarex = 0
            Case 6 : VersionTeltarex = -1
         End Select
      ElseIf VersionCompta = -1 And (NomExe = NomExeCompta Or NomExe = NomExeComptaDotnet) Then
         flg_demo = True
      End If

      ' Always true here, since an empty key was replaced by "¤" above.
      If Len(num_code_key) > 0 Then
         If num_code_key = "¤" Or num_code_key = "¤¤¤¤¤¤" Then
            flg_demo = True
         Else
            ' A valid key must equal calcul_code_key built from the key's own first character;
            ' otherwise a warning is shown and demo mode is forced.
            If num_code_key <> calcul_code_key(Left(num_code_key, 1)) Then
               MsgBox("       ATTENTION  !  !  !  !" & CrLf & CrLf & "Le code d'TELTAREX n'est pas correct" & CrLf & "TELTAREX fonctionne en version de Démonstration" & CrLf & CrLf & "Entrez un nouveau code", MsgBoxStyle.Exclamation, "Erreur de code")
               flg_demo = True
            End If
         End If
      End If

      ' Label precedence is maintenance flag, then demo mode, then edition number; an edition
      ' outside 0..4 leaves the previous label unchanged.
      If flg_sherpa Then
         nom_Version_Teltarex = "Version de maintenance"
      ElseIf flg_demo Then
         nom_Version_Teltarex = "Version de démonstration"
      Else
         Select Case VersionTeltarex
            Case 0 : nom_Version_Teltarex = "Version Secrétaire"
            Case 1 : nom_Version_Teltarex = "Version Standard"
            Case 2 : nom_Version_Teltarex = "Version Major"
            Case 3 : nom_Version_Teltarex = "Version Express"
            Case 4 : nom_Version_Teltarex = "Version Micro"
         End Select
      End If

      If flg_sherpa Then
         nom_version_compta = "Version de maintenance"
      ElseIf flg_demo Then
         nom_version_compta = "Version de démonstration"
      Else
         nom_version_compta = "Version Standard"
      End If

   End Sub

   ''' <summary>
   ''' Interleaves six copies of sep with five "1234" blocks, e.g. "-" gives
   ''' "-1234-1234-1234-1234-1234-".
   ''' </summary>
   Public Function calcul_code_key(ByRef sep As String) As String
      calcul_code_key = sep & "1234" & sep & "1234" & sep & "1234" & sep & "1234" & sep & "1234" & sep
   End Function

   ''' <summary>
   ''' Emits three groups, each closed by sep, after a leading sep: the identity fields, then the
   ''' situation fields twice with identical content. Inside a group, every field is preceded and
   ''' followed by nul, the separator SepSuivant derives from sep.
   ''' </summary>
   Public Function CompCarteCpsMedecin(ByRef Medecin As TypeMedecin, ByRef sep As String) As String
      Dim carte_pp As String

      Dim nul As String
      nul = SepSuivant(sep)
      CompCarteCpsMedecin = sep

      carte_pp = nul
      carte_pp = carte_pp & Medecin.type_carte & nul
      carte_pp = carte_pp & Medecin.type_identification_national & nul
      carte_pp = carte_pp & Medecin.num_identification_national & nul
      carte_pp = carte_pp & Medecin.cle_num_identification_national & nul
      carte_pp = carte_pp & Medecin.code_civilite & nul
      carte_pp = carte_pp & Medecin.nom_titulaire & nul
      carte_pp = carte_pp & Medecin.prenom_titulaire & nul
      CompCarteCpsMedecin = CompCarteCpsMedecin & carte_pp & sep

      carte_pp = nul
      carte_pp = carte_pp & Medecin.num_situation_ps & nul
      carte_pp = carte_pp & Medecin.mode_exercice & nul
      carte_pp = carte_pp & Medecin.statut_exercice & nul
      carte_pp = carte_pp & Medecin.secteur_activite & nul
      carte_pp = carte_pp & Medecin.type_identification_structure & nul
      carte_pp = carte_pp & Medecin.num_identification_structure & nul
      carte_pp = carte_pp & Medecin.cle_num_identification_structure & nul
      carte_pp = carte_pp & Medecin.raison_sociale_structure & nul
      carte_pp = carte_pp & Medecin.num_identification_ps & nul
      carte_pp = carte_pp & Medecin.cle_num_identification_ps & nul
      carte_pp = carte_pp & Medecin.num_identification_ps_remplacant & nul
      carte_pp = carte_pp & Medecin.cle_num_identification_remplacant & nul
      carte_pp = carte_pp & Medecin.code_convention & nul
      carte_pp = carte_pp & Medecin.code_specialite & nul
      carte_pp = carte_pp & Medecin.code_zone_tarif & nul
      carte_pp = carte_pp & Medecin.code_zone_ik & nul
      carte_pp = carte_pp & Medecin.code_agrement_1 & nul
      carte_pp = carte_pp & Medecin.code_agrement_2 & nul
      carte_pp = carte_pp & Medecin.code_agrement_3 & nul
      carte_pp = carte_pp & Medecin.habilitation_signer_fse & nul
      carte_pp = carte_pp & Medecin.habilitation_signer_lot & nul
      CompCarteCpsMedecin = CompCarteCpsMedecin & carte_pp & sep

      carte_pp = nul
      carte_pp = carte_pp & Medecin.num_situation_ps & nul
      carte_pp = carte_pp & Medecin.mode_exercice & nul
      carte_pp = carte_pp & Medecin.statut_exercice & nul
      carte_pp = carte_pp & Medecin.secteur_activite & nul
      carte_pp = carte_pp & Medecin.type_identification_structure & nul
      carte_pp = carte_pp & Medecin.num_identification_structure & nul
      carte_pp = carte_pp & Medecin.cle_num_identification_structure & nul
      carte_pp = carte_pp & Medecin.raison_sociale_structure & nul
      carte_pp = carte_pp & Medecin.num_identification_ps & nul
      carte_pp = carte_pp & Medecin.cle_num_identification_ps & nul
      carte_pp = carte_pp & Medecin.num_identification_ps_remplacant & nul
      carte_pp = carte_pp & Medecin.cle_num_identification_remplacant & nul
      carte_pp = carte_pp & Medecin.code_convention & nul
      carte_pp = carte_pp & Medecin.code_specialite & nul
      carte_pp = carte_pp & Medecin.code_zone_tarif & nul
      carte_pp = carte_pp & Medecin.code_zone_ik & nul
      carte_pp = carte_pp & Medecin.code_agrement_1 & nul
      carte_pp = carte_pp & Medecin.code_agrement_2 & nul
      carte_pp = carte_pp & Medecin.code_agrement_3 & nul
      carte_pp = carte_pp & Medecin.habilitation_signer_fse & nul
      carte_pp = carte_pp & Medecin.habilitation_signer_lot & nul
      CompCarteCpsMedecin = CompCarteCpsMedecin & carte_pp & sep

   End Function

   ''' <summary>
   ''' Keeps "" and "-" as typed; any other text becomes its leading numeric value converted back to
   ''' a string, e.g. "12abc" gives "12".
   ''' </summary>
   Public Function cnt_saisie(ByRef s As String) As String
      If s = "" Or s = "-" Then
         cnt_saisie = s
      Else
         cnt_saisie = Val(s)
      End If
   End Function

   ''' <summary>
   ''' Looks up printer s only when a default printer index is set (greater than -1).
   ''' </summary>
   Public Sub controle_imprimante(s As String)
      Dim i As Integer
      If basImprimante.NumImprimanteParDefaut > -1 Then
         i = basImprimante.RechercheNumImprimante(s, False)

      End If

   End Sub

   ''' <summary>
   ''' db is ByRef and is closed and set to Nothing for the caller; tb is ByVal, so the table opened
   ''' here stays local.
   ''' </summary>
   Public Sub ctrl_sous_Version_soft(ByRef db As DAO.Database, ByVal s As String, ByVal tb As DAO.Recordset)
      Dim bd_vers As Integer

      OuvertureBase(db, s, db_exclusif, False, False, "")
      OuvertureTable(db, tb, "version", 0, False, "")
      tb.MoveFirst()

      ' The version of the first row weighs 10000 and the last row's is added: 3 and 12 give
      ' 30012.
      bd_vers = CInt(Val(tb.Fields("version").Value) * 10000)
      tb.MoveLast()
      bd_vers = CInt(bd_vers + Val(tb.Fields("version").Value))

      ' On mismatch, unless maintenance or the skip flag is set, an error is shown and FinPgm is
      ' called; both rows are then rewritten with the current versions, and any error is ignored.
      If bd_vers <> Version_soft_complet Then
         If Not flg_sherpa And Not FlgPasTestVersion Then
            MsgDefaut("La version de la base " & s & " est différente de la version du logiciel " & CrLf & "( Version de la base = " & edit_version(bd_vers, 0) & "      Version du logiciel = " & edit_version(Version_soft_complet, 0) & " )" & CrLf & CrLf & "Teltarex ne peut pas continuer", "", "Erreur Logiciel " & NomExeTeltarex, True, True, True, False)
            communTeltarex.FinPgm()
         End If

         Try
            tb.MoveFirst()
            EditEnr(tb, Nothing)
            tb.Fields("version").Value = Version_soft
            UpdateEnr(tb, False)
            tb.MoveLast()
            EditEnr(tb, Nothing)
            tb.Fields("version").Value = Sous_Version_soft
            UpdateEnr(tb, False)
         Catch ex As Exception
         End Try

      End If

      tb.Close()
      tb = Nothing
      db.Close()
      db = Nothing

   End Sub

   ''' <summary>
   ''' Only bases whose first row (by "num" index) has a version above 0 are checked or initialised.
   ''' </summary>
   Public Sub ctrl_num_serie(ByVal db As DAO.Database, ByVal s As String, ByVal tb As DAO.Recordset)

      OuvertureBase(db, s, db_exclusif, False, False, "")
      OuvertureTable(db, tb, "version", 0, False, "")
      IndexEnr(tb, "num")
      tb.MoveFirst()

      If Val(tb.Fields("version").Value) > 0 Then
         ' The stored serial passes if it equals num_serie, "Démo" or is empty; flg_debug skips
         ' the check. On failure the program ends unless in maintenance, then the licence serial
         ' is stamped into the row.
         If Not (tb.Fields("commentaire").Value = num_serie Or tb.Fields("commentaire").Value = "Démo" Or tb.Fields("commentaire").Value = "") And Not flg_debug Then
            MsgDefaut("Le numéro de série de la Base " & s & " n'est pas compatible avec la licence d'" & NomExeTeltarex & CrLf & "( Numéro de série de la base = " + tb.Fields("commentaire").Value + "   Numéro de série de la licence = " + num_serie + CrLf + CrLf + "Teltarex ne peut pas continuer", "", "Erreur Logiciel " & NomExeTeltarex, True, True, True, False)
            If Not flg_sherpa Then
               communTeltarex.FinPgm()
            End If
            EditEnr(tb, Nothing)
            tb.Fields("commentaire").Value = num_serie
            UpdateEnr(tb, False)
         End If
         ' A single-row table is rewritten as row 0 holding the main version and a blank comment,
         ' then row 1 is added with the sub-version, giving the first/last layout
         ' ctrl_sous_Version_soft reads.
         If tb.RecordCount = 1 Then
            EditEnr(tb, Nothing)
            tb.Fields("num").Value = 0
            tb.Fields("version").Value = Version_soft
            MajDateEtHeureJour()
            tb.Fields("date").Value = CDate(sDateJourHeure)
            tb.Fields("commentaire").Value = ""
            UpdateEnr(tb, False)
            AddNewEnr(tb, 0)

            tb.Fields("num").Value = 1
            tb.Fields("version").Value = Sous_Version_soft
            tb.Fields("commentaire").Value = "Init sous version"
            tb.Fields("date").Value = CDate(sDateJourHeure)
            UpdateEnr(tb, False)
         End If
      Else
      End If

      tb.Close()
      tb = Nothing
      db.Close()
      db = Nothing

   End Sub

   Public Sub gestion_clavier(ByRef KeyCode As Short, ByRef f As Form)

      Dim ctrl, shift, alt As Boolean

   End Sub

   Public Sub ajout_warning(ByRef s As String)
      On Error Resume Next
   End Sub

   Public Sub ajouTMessage(ByRef s As String, Optional ByRef f As Object = Nothing)
      On Error Resume Next

   End Sub

   ''' <summary>
   ''' Seeks the first row for the patient in index order and sums montant over rows whose
   ''' num_recette is 0, stopping at the first row of another patient; returns 0 when nothing
   ''' matches.
   ''' </summary>
   Public Function calcul_impaye_perso(ByRef NumPatient As Integer) As Integer
      Dim tb_bis As DAO.Recordset = Nothing

      OuvertureTableClone(tb_bis, impaye)
      IndexEnr(tb_bis, "num_patient")
      SeekEnr(tb_bis, "=", NumPatient, Nothing, Nothing, Nothing, Nothing)

      Do While Not (tb_bis.EOF Or tb_bis.NoMatch)
         If tb_bis.Fields("num_patient").Value <> NumPatient Then Exit Do
         If tb_bis.Fields("num_recette").Value = 0 Then
            calcul_impaye_perso = calcul_impaye_perso + tb_bis.Fields("montant").Value
         End If
         tb_bis.MoveNext()
      Loop

      tb_bis.Close()
      tb_bis = Nothing
   End Function

   ''' <summary>
   ''' Maj les parties de type ¤ pour les logos
   ''' </summary>
   Public Function MajCheminAvec(ByVal s As String) As String
      ' First drops the backslash of the first "¤\" (keeping "¤"), then replaces the first "¤"
      ' with RepertoireLoocal: "¤\logo.bmp" becomes "¤logo.bmp", then RepertoireLoocal &
      ' "logo.bmp".
      Dim p As Short
      MajCheminAvec = s
      p = InStr(MajCheminAvec, "¤\")
      If p > 0 Then
         MajCheminAvec = Mid(MajCheminAvec, 1, p) & Mid(MajCheminAvec, p + 2)
      End If
      p = InStr(MajCheminAvec, "¤")
      If p > 0 Then
         MajCheminAvec = Mid(MajCheminAvec, 1, p - 1) & RepertoireLoocal & Mid(MajCheminAvec, p + 1)
      End If
   End Function

   ''' <summary>
   ''' Classe s'il s'agit d'un document ou d'une image
   ''' </summary>
   ''' <param name="num">le num du document ou de l'image</param>
   Public Function calcul_classe_doc(ByRef num As Integer) As Short
      ' Pads num to at least four digits and takes the first two: 1234 gives 12, 56 gives "0056"
      ' hence 0, 123456 gives 12.
      calcul_classe_doc = Val(Mid(VB6.Format(num, "#0000"), 1, 2))
   End Function

End Module
