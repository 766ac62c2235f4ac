Option Compare Text

Imports Teleservices

Namespace ZenveLio
''' <summary>
''' Keeps the biology acts in saisie_actes in line with the national table tnb, one act per code for
''' the current specialty, priced at the base price of B times coefficientb.
''' </summary>
Module mbiolog

    '''''''''''''''''''''''MISE A JOUR DES TARIFS''' ''''''''''''''''''''''''''''
    '' la nomenclature de biologie est enregistrée en base Access tnb

    Public Sub miseAJourTarifsTableNationaleDeBiologie()

        Dim r As DAO.Recordset
        Dim requete As String
        Dim tarifB As Double

        '' tarif de base de B

        requete = "select acte_saisi, prix_acte from saisie_actes" + posteuro + " where acte_saisi='B'"
        r = bdd.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If r.EOF And r.BOF Then
            MsgBox("On ne connait pas le tarif de base de la prestation B", MsgBoxStyle.OkOnly)
            Exit Sub
        Else
            tarifB = r.Fields("prix_acte").Value
        End If

        '' on ouvre la nomenclature ayant servi aux dernières mises à jour

        requete = "select * from tnb order by code"
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' tnb is read from its own database basetnb, not from bdd. That base stays open for the
        ' act entry checks, so it is opened only once.
        If base_tnbio Is Nothing Then base_tnbio = DAODBEngine_definst.OpenDatabase(basetnb)
        r = base_tnbio.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        If r.EOF And r.BOF Then
            ' The wait cursor was set just above, so it is reset before leaving.
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("La table nationale de biologie est vide ... faire d'abord une mise à jour", MsgBoxStyle.OkOnly)
            r.Close()
            Exit Sub
        End If

        '' on met à jour la table biologie
        '' si la ligne correspodante n'existe pas, on la créé
        '' sinon on modifie le tarif pour le mettre à un tarif égal au tarif de base qu'on vient de lire

        While (Not r.EOF)
            '' est ce que le code existe dans la saisie_actes ?
            requete = "select * from saisie_actes" + posteuro + " where specialite='" + zerosivide(situcps(situec).Fields(CPS_CODE_SPECIALITE)) + "' and acte_saisi='B" + zerosinull(r.Fields("code")).ToString("0000") + "'"
            Dim rbio As DAO.Recordset
            ' A dynaset is needed here so the act can be added or edited in place.
            rbio = bdd.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            '' si EOF alors on doit l'ajouter
            If rbio.EOF And rbio.EOF Then
                rbio.AddNew()
                rbio.Fields("specialite").Value = zerosivide(situcps(situec).Fields(CPS_CODE_SPECIALITE))
                ' The code is padded to four digits, so code 35 gives act B0035.
                rbio.Fields("acte_saisi").Value = "B" + zerosinull(r.Fields("code")).ToString("0000")
                ' For example, a base price of 0.27 with coefficient 20 gives 5.4.
                rbio.Fields("prix_acte").Value = tarifB * r.Fields("coefficientb").Value
                rbio.Fields("acte").Value = "B"
                rbio.Fields("acte_equiv").Value = "B"
                rbio.Fields("coef_autorise").Value = True
                rbio.Update(1, False)
            Else
                '' sinon on la modifie si besoin
                If rbio.Fields("prix_acte").Value <> tarifB * r.Fields("coefficientb").Value Then
                    ' Only acts whose price differs are rewritten, so running this again changes
                    ' nothing.
                    rbio.Edit()
                    rbio.Fields("prix_acte").Value = tarifB * r.Fields("coefficientb").Value
                    rbio.Update(1, False)
                End If
            End If
            rbio.Close()
            r.MoveNext()

        End While
        r.Close()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

End Module
End Namespace
