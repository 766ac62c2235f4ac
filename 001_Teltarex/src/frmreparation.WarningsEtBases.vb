' Builds indented warning lines that describe payment, unpaid, doctor and consultation records,
' and runs per-base maintenance steps: compaction, structuring against a template base, and a
' record-count comparison between two copies of a base. The warning helpers append through
' ajout_warning and look up related rows into the shared tbPatient and tbMedecin recordsets, so
' calling them moves those recordsets' current record. Compaction and structuring set
' entete_warning before they work. The base checkboxes r_base are saved to and restored from the
' ini section "reparation", and t_base holds the base paths at the same indexes as r_base.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Teleservices.FonctionsDates
Imports Teleservices.BaseUtil

Partial Friend Class frmreparation
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists the payment's table name, deposit date, patient, doctor and amount. Patient and doctor
    ''' names are found by positioning tbPatient and tbMedecin with SelEnrTb on the payment's
    ''' num_patient and num_medecin.
    ''' </summary>
    Sub warning_paiement(ByVal tbpaiement As DAO.Recordset)

        '*** 26/04/2011: la procedure a ete refaite

        ajout_warning(s_tab1 & s_nom_table(tbpaiement) & CrLf, flg_warning_complet)
        ajout_warning(s_tab1 & s_tab1 & "Date depot: " & Reduc(tbpaiement.Fields("date_depot")) & CrLf, flg_warning_complet)

        SelEnrTb(tbpaiement.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbEnr0)
        ajout_warning(s_tab1 & s_tab1 & "Patient: " & Reduc(tbPatient.Fields("nom").Value) & "   " & _
                                            Reduc(tbPatient.Fields("prenom").Value) & CrLf, flg_warning_complet)

        SelEnrTb(tbpaiement.Fields("num_medecin").Value, tbMedecin, IdErreurSelEnrTbEnr0)
        ajout_warning(s_tab1 & s_tab1 & "Medecin: " & tbMedecin.Fields("nom").Value & "   " & tbMedecin.Fields("prenom").Value & "   " & _
                                            tbMedecin.Fields("Initiale").Value & CrLf, flg_warning_complet)


        ' The amount is stored in hundredths, so 1250 becomes 12.5 before PrixCadre formats it
        ' with the deposit date.
        ajout_warning(s_tab1 & s_tab1 & "Montant : " & PrixCadre(Reduc(tbpaiement.Fields("montant").Value) / 100, , , tbpaiement.Fields("date_depot").Value) & CrLf, flg_warning_complet)

    End Sub

    Sub warning_impaye(ByVal tbimpaye As DAO.Recordset)

        ' A missing field or a failed lookup skips only that line, and the remaining lines are
        ' still appended.
        On Error Resume Next
        ajout_warning(s_tab1 & s_nom_table(tbimpaye) & CrLf, flg_warning_complet)
        ajout_warning(s_tab1 & s_tab1 & "Date: " & Reduc(tbimpaye.Fields("date").Value) & CrLf, flg_warning_complet)

        SelEnrTb(tbimpaye.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbEnr0)
        ajout_warning(s_tab1 & s_tab1 & "Patient: " & Reduc(tbPatient.Fields("nom").Value) & "   " & _
                                            Reduc(tbPatient.Fields("prenom")) & CrLf, flg_warning_complet)

        SelEnrTb(tbimpaye.Fields("num_medecin").Value, tbMedecin, IdErreurSelEnrTbEnr0)
        ajout_warning(s_tab1 & s_tab1 & "Medecin: " & tbMedecin.Fields("nom").Value & "   " & tbMedecin.Fields("prenom").Value & "   " & _
                                            tbMedecin.Fields("Initiale").Value & CrLf, flg_warning_complet)


        ajout_warning(s_tab1 & s_tab1 & "Num origine: " & tbimpaye.Fields("num_origine").Value & CrLf, flg_warning_complet)
        ajout_warning(s_tab1 & s_tab1 & "Num recette: " & tbimpaye.Fields("num_recette").Value & CrLf, flg_warning_complet)

        ajout_warning(s_tab1 & s_tab1 & "Montant: " & PrixCadre(Reduc(tbimpaye.Fields("montant").Value) / 100, , , tbimpaye.Fields("date").Value) & CrLf, flg_warning_complet)
        ' Restores normal error handling so it does not carry past this procedure's own lines.
        On Error GoTo 0

    End Sub

    ''' <summary>
    ''' Reads whatever record tbMedecin is on, so the caller must position it first.
    ''' </summary>
    Sub warning_medecin()

        ajout_warning(s_tab1 & s_nom_table(tbMedecin) & CrLf, flg_warning_complet)
        ajout_warning(s_tab1 & "Nom: " & tbMedecin.Fields("nom").Value & "   " & _
                                             tbMedecin.Fields("prenom").Value & "   " & _
                                             tbMedecin.Fields("Initiale").Value & CrLf, flg_warning_complet)


    End Sub

    ''' <summary>
    ''' Describes a consultation-like record: title, date, patient, doctor, consultation number,
    ''' then total and unpaid amounts, both stored in hundredths.
    ''' </summary>
    Sub warning_commun(ByVal tb2 As DAO.Recordset)

        On Error Resume Next
        ajout_warning(s_tab1 & s_nom_table(tb2) & CrLf, flg_warning_complet)
        ajout_warning(s_tab1 & s_tab1 & "Titre: " & Reduc(tb2.Fields("nom").Value) & CrLf, flg_warning_complet)
        ajout_warning(s_tab1 & s_tab1 & "Date: " & Reduc(tb2.Fields("date").Value) & CrLf, flg_warning_complet)

        SelEnrTb(tb2.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbEnr0)
        ajout_warning(s_tab1 & s_tab1 & "Patient: " & Reduc(tbPatient.Fields("nom").Value) & "   " & _
                                            Reduc(tbPatient.Fields("prenom").Value) & CrLf, flg_warning_complet)

        SelEnrTb(tb2.Fields("num_medecin").Value, tbMedecin, IdErreurSelEnrTbEnr0)
        ajout_warning(s_tab1 & s_tab1 & "Medecin: " & tbMedecin.Fields("nom").Value & "   " & tbMedecin.Fields("prenom").Value & "   " & _
            tbMedecin.Fields("Initiale").Value & CrLf, flg_warning_complet)

        ajout_warning(s_tab1 & s_tab1 & "Numéro de la consultation: " & tb2.Fields("num_consult").Value & CrLf, flg_warning_complet)

        ajout_warning(s_tab1 & s_tab1 & "Montant total: " & PrixCadre(Reduc(tb2.Fields("montant").Value) / 100, , , tb2.Fields("date").Value) & CrLf, flg_warning_complet)
        ajout_warning(s_tab1 & s_tab1 & "Montant impaye: " & PrixCadre(Reduc(tb2.Fields("impaye").Value) / 100, , , tb2.Fields("date").Value) & CrLf, flg_warning_complet)
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Returns True whenever CompacteBase returns without raising.
    ''' </summary>
    Private Function Compacte(ByRef NomCompletBase As String) As Boolean

        compacte = False

        entete_warning = "Compactage de la base " & NomCompletBase
        ajouTMessage(s_tab1 & entete_warning & CrLf)
        CompacteBase(NomCompletBase)

        Compacte = True

    End Function

    Private Sub Structure_Renamed(ByRef NomCompletBase As String)

        entete_warning = "Structuration de la base " & NomCompletBase
        ajouTMessage(s_tab1 & entete_warning & CrLf)

        ' With flg_sherpa set, the base is left unstructured and the user is warned twice instead.
        If flg_sherpa = True Then
            ajout_warning("Pas de structuration avec ce code d'acces !!!!" & CrLf)
            ajout_warning(s_tab1 & "ATTENTION : La base n'est pas structurée ! ! ! !" & CrLf & CrLf)

        Else 'If flg_sherpa Then

            ' The template copy of the same base is looked up in RepertoireEtalon, and t_table and
            ' ProgressBar are passed through to StructureBase.
            StructureBase(NomCompletBase, RechercheNomCompletBaseDansEtalon(NomCompletBase, RepertoireEtalon), , , , t_table, ProgressBar)

            ' Under Option Compare Text, this path comparison ignores case. Only the common base
            ' gets the MajMedBis update, and only after it has been structured.
            If NomCompletBase = NomCompletBaseCom Then
                MajMedBis()
            End If

        End If 'If flg_sherpa Then

    End Sub

    ''' <summary>
    ''' Returns False if any non-system table ends up with a different count of records above its
    ''' sep_demo threshold in the two bases. Tables are paired by TableDefs index, so both bases
    ''' need their tables in the same order.
    ''' </summary>
    Private Function compare_num_enr(ByRef nom_db1 As String, ByRef nom_db2 As String) As Boolean

        Dim idtb As Short, nb1, nb2 As Integer
        Dim db1 As DAO.Database
        Dim db2 As DAO.Database
        Dim tb1 As DAO.Recordset
        Dim tb2 As DAO.Recordset

        db1 = Nothing
        db2 = Nothing
        tb1 = Nothing
        tb2 = Nothing

        compare_num_enr = True

        entete_warning = "Comparaison des bases"

        OuvertureBase(db1, nom_db1)
        OuvertureBase(db2, nom_db2)

        For idtb = 0 To db1.TableDefs.Count - 1

            'Comparaison du nombre d'enregistrements des tables
            If (db1.TableDefs(idtb).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = False Then
                OuvertureTable(db1, tb1, db1.TableDefs(idtb).Name)
                OuvertureTable(db2, tb2, db2.TableDefs(idtb).Name)
                ' A table without a "num" index jumps to pas_num and is left out of the
                ' comparison.
                On Error GoTo pas_num
                IndexEnr(tb1, "num")
                On Error GoTo 0
                IndexEnr(tb1, "num")
                ' Records are walked in num order, and every record whose num is at or below
                ' sep_demo is subtracted. For example, 10 records numbered 1 to 10 with sep_demo 3
                ' give 10 - 3 = 7.
                nb1 = tb1.RecordCount
                While Not tb1.EOF()
                    If tb1.Fields("num").Value > tb1.Properties("sep_demo").Value Then
                        Exit While
                    Else
                        nb1 = nb1 - 1
                        tb1.MoveNext()
                    End If
                End While

                IndexEnr(tb2, "num")
                nb2 = tb2.RecordCount
                While Not tb2.EOF()
                    If tb2.Fields("num").Value > tb2.Properties("sep_demo").Value Then
                        Exit While
                    Else
                        nb2 = nb2 - 1
                        tb2.MoveNext()
                    End If
                End While
                ' A mismatch is reported with both counts, and the loop continues so that every
                ' table is checked.
                If nb1 <> nb2 Then
                    ajout_warning(s_tab1 & "La table " & db1.TableDefs(idtb).Name & " n'a plus le même nombre d'enregistrement" & CrLf)
                    ajout_warning(s_tab1 & s_tab1 & "Avant: " & nb1 & "   Apres: " & nb2 & CrLf)
                    compare_num_enr = False
                End If
pas_num:
                ' The error is ended, so the next table without "num" is skipped the same way.
                On Error GoTo -1
            End If
        Next idtb
        ' Cleanup ignores errors, such as a recordset still Nothing when no table was opened.
        On Error Resume Next
        tb1.Close()
        db1.Close()
        tb2.Close()
        db2.Close()

    End Function

    ''' <summary>
    ''' Saves checkboxes 0 and 2 to 7 under keys that lec_selection_base reads back. Checkbox 1, the
    ''' doctor base, is never saved, and the ini write results are discarded.
    ''' </summary>
    Private Sub enr_selection_base()
        Dim tmp As Short

        tmp = EcritureFichierIni(r_base(0).Checked, "reparation", "base_pat")
        tmp = EcritureFichierIni(r_base(2).Checked, "reparation", "base_com")
        tmp = EcritureFichierIni(r_base(3).Checked, "reparation", "base_loc")
        tmp = EcritureFichierIni(r_base(4).Checked, "reparation", "base_compta")
        tmp = EcritureFichierIni(r_base(5).Checked, "reparation", "base_consult")
        tmp = EcritureFichierIni(r_base(6).Checked, "reparation", "base_docu")
        tmp = EcritureFichierIni(r_base(7).Checked, "reparation", "base_var")

    End Sub

    Private Sub lec_selection_base()

        ' Index 4 holds the truncated compta name, while the other entries hold full paths.
        t_base(0) = BasCommun.NomCompletBasePat
        t_base(1) = BasCommun.NomCompletBaseMed
        t_base(2) = BasCommun.NomCompletBaseCom
        t_base(3) = BasCommun.NomCompletBaseLoc
        t_base(4) = BasCommun.NomTronqueBaseCompta
        t_base(5) = BasCommun.NomCompletBaseConsult
        t_base(6) = BasCommun.NomCompletBaseDocu
        t_base(7) = BasCommun.NomCompletBaseVar

        ' On a client machine only the loc and compta bases stay visible, and the doctor base at
        ' index 1 is never shown.
        r_base(0).Visible = Not FlgMachineClient
        r_base(1).Visible = False
        r_base(2).Visible = Not FlgMachineClient
        r_base(3).Visible = True
        r_base(4).Visible = True
        r_base(5).Visible = Not FlgMachineClient
        r_base(6).Visible = Not FlgMachineClient
        r_base(7).Visible = Not FlgMachineClient

        'Positionnement du checkbox des bases (la règle d'affichage ci-dessus : tout reste caché
        ' jusqu'à la fin de factivate, Visible y est faux)
		r_base(0).Checked = LecIniBool("reparation", "base_pat", , , ) And Not FlgMachineClient
		' As with the patient base, hidden bases are forced unchecked on a client machine, so a
		' stale ini value cannot select them.
		r_base(2).Checked = LecIniBool("reparation", "base_com", , , ) And Not FlgMachineClient
		r_base(3).Checked = LecIniBool("reparation", "base_loc", , , )
		r_base(4).Checked = LecIniBool("reparation", "base_compta", , , )
		r_base(5).Checked = LecIniBool("reparation", "base_consult", , , ) And Not FlgMachineClient
        r_base(6).Checked = LecIniBool("reparation", "base_docu", , , ) And Not FlgMachineClient
        r_base(7).Checked = LecIniBool("reparation", "base_var", , , ) And Not FlgMachineClient

    End Sub
End Class
