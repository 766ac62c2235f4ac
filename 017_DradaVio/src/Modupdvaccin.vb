' Copies reference data from one DAO database into another, matching rows by their name columns
' rather than by their numeric idents. Simple lookup tables (risk professions, diseases,
' countries, vaccines) are handled first, inserting names that are missing and, for diseases only,
' refreshing observations and the obligatoire flag. The link tables planning_injection,
' vaccin_pour and reco_pays are then rebuilt: the target's rows for each parent are deleted and
' the reference rows are rewritten with idents resolved through names in the target. The link
' steps look names up in the target, so they depend on the lookup steps having run first. Every
' step keeps its cursors in the module-level recordset fields, and trtsql escapes each name before
' it is placed in a query.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Module Modupdvaccin

    ''' <summary>
    ''' Inside update_base_vaccin_ref, parameters with these same names hide these fields, so the
    ''' sub works on the databases passed to it and not on these fields.
    ''' </summary>
    Public dbref As DAO.Database
    Public db As DAO.Database
    ''' <summary>
    ''' rsf1 to rsf4 are always opened on the reference database as read-only snapshots. The sub
    ''' reuses them across sections, closing and clearing each one before it is opened again.
    ''' </summary>
    Public rsf1 As DAO.Recordset
    Public rsf2 As DAO.Recordset
    Public rsf3 As DAO.Recordset
    Public rsf4 As DAO.Recordset
    ''' <summary>
    ''' rsu1 to rsu3 are opened on the target database, as dynasets when rows are added, edited or
    ''' deleted, and as snapshots when they only look up an ident by name.
    ''' </summary>
    Public rsu1 As DAO.Recordset
    Public rsu2 As DAO.Recordset
    Public rsu3 As DAO.Recordset
    Public rsu4 As DAO.Recordset

    ''' <summary>
    ''' The vaccin flag controls only the personne_risque step; every later section always runs. The
    ''' section order matters: diseases, countries and vaccines must already exist in db before the
    ''' link tables resolve their names.
    ''' </summary>
    Public Sub update_base_vaccin_ref(ByRef dbref As DAO.Database, ByRef db As DAO.Database, ByRef vaccin As Boolean)
        'Update all vaccin tables in db database from reference tables in dbref database
        If vaccin Then
            'Metiers (verifie abcense seulement)
            rsf1 = dbref.OpenRecordset("select * from personne_risque", DAO.RecordsetTypeEnum.dbOpenSnapshot)
            ' EOF and BOF are both true only on an empty recordset, so an empty reference table
            ' skips the loop.
            If rsf1.EOF And rsf1.BOF Then
            Else
                Do While Not rsf1.EOF
                    ' Keeps the form responsive while the loop runs over every profession row.
                    System.Windows.Forms.Application.DoEvents()
                    ' A row with a null name has no key to match on, so it is skipped.
                    If Not IsDBNull(rsf1.Fields("professionnel").Value) Then
                        ' The profession is matched with = rather than like, so no character in
                        ' the name acts as a pattern. Existing professions are left as they are,
                        ' and autre is only written for new ones.
                        rsu1 = db.OpenRecordset("select * from personne_risque where professionnel = '" & trtsql(rsf1.Fields("professionnel").Value) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
                        ' No match means the profession is missing from db, so a new row is added
                        ' with professionnel and autre copied from the reference row.
                        If rsu1.EOF And rsu1.EOF Then
                            rsu1.AddNew()
                            rsu1.Fields("professionnel").Value = rsf1.Fields("professionnel").Value
                            rsu1.Fields("autre").Value = rsf1.Fields("autre").Value
                            rsu1.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                        End If
                        ' A fresh lookup recordset is opened for each reference row and closed
                        ' here before the next row.
                        rsu1.Close()
                    End If
                    rsf1.MoveNext()
                Loop
            End If
            rsf1.Close()
            rsf1 = Nothing
        End If
        'Maladie (verifie existence de l'enregistrement et les observations)
        rsf1 = dbref.OpenRecordset("select * from maladie", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rsf1.EOF And rsf1.BOF Then
        Else
            Do While Not rsf1.EOF
                ' Diseases with a null name are skipped, because the name is the only key used to
                ' pair the two databases.
                If Not IsDBNull(rsf1.Fields("nom_maladie").Value) Then
                    rsu1 = db.OpenRecordset("select * from maladie where nom_maladie='" & trtsql(rsf1.Fields("nom_maladie").Value) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
                    ' A missing disease is inserted with all three columns; an existing one takes
                    ' the Edit branch.
                    If rsu1.EOF And rsu1.EOF Then
                        rsu1.AddNew()
                        rsu1.Fields("nom_maladie").Value = rsf1.Fields("nom_maladie").Value
                        rsu1.Fields("observations").Value = rsf1.Fields("observations").Value
                        rsu1.Fields("obligatoire").Value = rsf1.Fields("obligatoire").Value
                        rsu1.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                    Else
                        ' For an existing disease, observations and obligatoire are overwritten
                        ' from the reference, so the target always ends with the reference values
                        ' for these two columns.
                        rsu1.Edit()
                        rsu1.Fields("observations").Value = rsf1.Fields("observations").Value
                        rsu1.Fields("obligatoire").Value = rsf1.Fields("obligatoire").Value
                        rsu1.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                    End If
                    rsu1.Close()
                End If
                rsf1.MoveNext()
            Loop
        End If
        rsf1.Close()
        rsf1 = Nothing
        'Pays (verifie existence de l'enregistrement)
        rsf1 = dbref.OpenRecordset("select * from pays", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rsf1.EOF And rsf1.BOF Then
        Else
            Do While Not rsf1.EOF
                If Not IsDBNull(rsf1.Fields("nom_pays").Value) Then
                    rsu1 = db.OpenRecordset("select * from pays where nom_pays='" & trtsql(rsf1.Fields("nom_pays").Value) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
                    ' Countries are insert-only: a name already present in db is left unchanged.
                    If rsu1.EOF And rsu1.EOF Then
                        rsu1.AddNew()
                        rsu1.Fields("nom_pays").Value = rsf1.Fields("nom_pays").Value
                        rsu1.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                    End If
                    rsu1.Close()
                End If
                rsf1.MoveNext()
            Loop
        End If
        rsf1.Close()
        rsf1 = Nothing
        'Vaccin (verifie existence de l'enregistrement)
        rsf1 = dbref.OpenRecordset("select * from vaccin", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rsf1.EOF And rsf1.BOF Then
        Else
            Do While Not rsf1.EOF
                If Not IsDBNull(rsf1.Fields("nom_vaccin").Value) Then
                    rsu1 = db.OpenRecordset("select * from vaccin where nom_vaccin='" & trtsql(rsf1.Fields("nom_vaccin").Value) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
                    ' Vaccines are insert-only as well; only nom_vaccin is copied, and db gives
                    ' the new row its own ident.
                    If rsu1.EOF And rsu1.EOF Then
                        rsu1.AddNew()
                        rsu1.Fields("nom_vaccin").Value = rsf1.Fields("nom_vaccin").Value
                        rsu1.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                    End If
                    rsu1.Close()
                End If
                rsf1.MoveNext()
            Loop
        End If
        rsf1.Close()
        rsf1 = Nothing
        'Planning_injection
        rsf1 = dbref.OpenRecordset("select * from maladie order by ident_maladie", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rsf1.EOF And rsf1.BOF Then
        Else
            Do While Not rsf1.EOF
                'Etablir le recordset des injections pour cette maladie
                rsf2 = dbref.OpenRecordset("select * from planning_injection where ident_maladie=" & rsf1.Fields("ident_maladie").Value & "", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                If Not IsDBNull(rsf1.Fields("nom_maladie").Value) Then
                    rsu1 = db.OpenRecordset("select * from maladie where nom_maladie='" & trtsql(rsf1.Fields("nom_maladie").Value) & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
                    If rsu1.EOF And rsu1.EOF Then
                        ' A disease missing from db is reported in a modal box, and the loop
                        ' continues with the next disease.
                        MsgBox("Maladie non trouvée : " & rsf1.Fields("nom_maladie").Value)
                    Else
                        ' Every db row with this disease name is processed.
                        Do While Not rsu1.EOF
                            'Mettre à jour toutes les enregistrements correspondant aux injections de cette maladie dans la base d'Edition
                            rsu2 = db.OpenRecordset("select * from planning_injection where ident_maladie=" & rsu1.Fields("ident_maladie").Value & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
                            If rsu2.EOF And rsu2.BOF Then
                            Else
                                'D'abord faire tout disparaître (pas de recopie progressive
                                Do While Not rsu2.EOF
                                    ' Each existing plan row for this disease is deleted first, so
                                    ' the copy below replaces the plan instead of merging with it.
                                    rsu2.Delete()
                                    rsu2.MoveNext()
                                Loop
                            End If
                            If rsf2.EOF And rsf2.BOF Then
                            Else
                                Do While Not rsf2.EOF
                                    ' rsu2 is the same dynaset the deletes just ran on; new rows
                                    ' are added to it after it is emptied.
                                    rsu2.AddNew()
                                    ' The ident is taken from the db disease row so the injection
                                    ' points to the right parent; the other columns are copied as
                                    ' they are.
                                    rsu2.Fields("ident_maladie").Value = rsu1.Fields("ident_maladie").Value
                                    rsu2.Fields("num_inject").Value = rsf2.Fields("num_inject").Value
                                    rsu2.Fields("age_min").Value = rsf2.Fields("age_min").Value
                                    rsu2.Fields("age_max").Value = rsf2.Fields("age_max").Value
                                    rsu2.Fields("delai_futurinjec").Value = rsf2.Fields("delai_futurinjec").Value
                                    rsu2.Fields("num_prochinjec").Value = rsf2.Fields("num_prochinjec").Value
                                    rsu2.Fields("delai_avant").Value = rsf2.Fields("delai_avant").Value
                                    rsu2.Fields("delai_apres").Value = rsf2.Fields("delai_apres").Value
                                    rsu2.Fields("sEXE").Value = rsf2.Fields("sEXE").Value
                                    rsu2.Fields("obligatoire").Value = rsf2.Fields("obligatoire").Value
                                    rsu2.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                                    rsf2.MoveNext()
                                Loop
                            End If
                            rsu2.Close()
                            rsu2 = Nothing
                            rsu1.MoveNext()
                        Loop
                    End If
                    rsu1.Close()
                End If
                'Fermer les recordset temporaires
                rsf2.Close()
                rsf2 = Nothing
                rsf1.MoveNext()
            Loop
        End If
        rsf1.Close()
        rsf1 = Nothing

        'Vaccin pour
        rsf1 = dbref.OpenRecordset("select * from vaccin order by ident_vaccin", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        ' No separate empty check is needed here, because the loop condition alone handles an
        ' empty vaccine table.
        Do While Not rsf1.EOF
            'Etablir le recordset des vaccin_pour
            rsf2 = dbref.OpenRecordset("select * from vaccin_pour where ident_vaccin=" & rsf1.Fields("ident_vaccin").Value, DAO.RecordsetTypeEnum.dbOpenSnapshot)
            If rsf2.EOF And rsf2.BOF Then
            Else
                ' Only the first link row is used here, to check that its vaccine and disease both
                ' exist in the reference database.
                rsf4 = dbref.OpenRecordset("select * from vaccin where ident_vaccin=" & rsf2.Fields("ident_vaccin").Value & "", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                rsf3 = dbref.OpenRecordset("select * from maladie where ident_maladie=" & rsf2.Fields("ident_maladie").Value & "", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                ' If either lookup in the reference database comes back empty, the whole vaccine
                ' is skipped and its links in db are left as they are.
                If rsf3.EOF Or rsf4.EOF Then
                    'rien
                    rsf4.Close()
                    rsf4 = Nothing
                    rsf3.Close()
                    rsf3 = Nothing
                Else
                    'Trouver l'ident_vaccin voyulu dans la nouvelle base
                    rsu1 = db.OpenRecordset("select * from vaccin where nom_vaccin='" & trtsql(rsf4.Fields("nom_vaccin").Value) & "'", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                    ' The vaccine must already exist in db under the same name; otherwise it is
                    ' reported and none of its links are touched.
                    If rsu1.EOF And rsu1.EOF Then
                        MsgBox("Vaccin non trouvé : " & rsf4.Fields("nom_vaccin").Value)
                        rsf4.Close()
                        rsf4 = Nothing
                        rsf3.Close()
                        rsf3 = Nothing
                    Else
                        rsf4.Close()
                        rsf4 = Nothing
                        'Trouver l'ident_maladie voyulu dans la nouvelle base
                        rsu2 = db.OpenRecordset("select * from maladie where nom_maladie='" & trtsql(rsf3.Fields("nom_maladie").Value) & "'", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                        ' The first link's disease must exist in db before anything is deleted; a
                        ' miss is reported and the existing links are kept.
                        If rsu2.EOF And rsu2.EOF Then
                            MsgBox("Maladie non trouvée : " & rsf3.Fields("nom_maladie").Value)
                            rsu2.Close()
                            rsu2 = Nothing
                            rsf3.Close()
                            rsf3 = Nothing
                        Else
                            rsu2.Close()
                            rsu2 = Nothing
                            'Préparer le recordset d'update
                            rsu3 = db.OpenRecordset("select * from vaccin_pour where ident_vaccin=" & rsu1.Fields("ident_vaccin").Value & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
                            ' Pour des raisons de cohérence, détruire les Vaccin pour  pour ce vaccin puis lescrire
                            If rsu3.EOF And rsu3.BOF Then
                            Else
                                ' Once both checks pass, all of this vaccine's links in db are
                                ' deleted, and the loop below writes them again.
                                Do While Not rsu3.EOF
                                    rsu3.Delete()
                                    rsu3.MoveNext()
                                Loop
                            End If
                            ' rsf3 is closed here because the loop below reopens it once per link
                            ' row.
                            rsf3.Close()
                            rsf3 = Nothing

                            ' Each reference link is rewritten by resolving its disease by name,
                            ' first in the reference database and then in db.
                            Do While Not rsf2.EOF
                                'Lire le nom de la maladie dans la base de reference
                                rsf3 = dbref.OpenRecordset("select * from maladie where ident_maladie=" & rsf2.Fields("ident_maladie").Value & "", DAO.RecordsetTypeEnum.dbOpenSnapshot)

                                ' A link whose disease ident has no row in the reference database
                                ' is skipped silently.
                                If rsf3.EOF Or rsf3.BOF Then
                                Else
                                    'Trouver l'ident_maladie voyulu dans la nouvelle base
                                    rsu2 = db.OpenRecordset("select * from maladie where nom_maladie='" & trtsql(rsf3.Fields("nom_maladie").Value) & "'", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                                    ' A disease that is absent from db is also skipped silently,
                                    ' so the new link set can hold fewer rows than the reference
                                    ' set.
                                    If rsu2.EOF Or rsu2.BOF Then
                                    Else
                                        'Écrire l'enregistrement dans la nouvelle table
                                        rsu3.AddNew()
                                        ' Both idents come from db: the disease from rsu2 and the
                                        ' vaccine from rsu1, which stays open for the whole loop.
                                        rsu3.Fields("ident_maladie").Value = rsu2.Fields("ident_maladie").Value
                                        rsu3.Fields("ident_vaccin").Value = rsu1.Fields("ident_vaccin").Value
                                        rsu3.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)
                                    End If
                                    rsu2.Close()
                                    rsu2 = Nothing
                                End If
                                'Fermer les recordset temporaires
                                rsf3.Close()
                                rsf3 = Nothing
                                rsf2.MoveNext()
                            Loop
                            ' The update recordset is closed only after every link of this vaccine
                            ' has been written.
                            rsu3.Close()
                            rsu3 = Nothing
                        End If
                    End If
                    rsu1.Close()
                    rsu1 = Nothing
                End If
            End If
            rsf2.Close()
            rsf2 = Nothing
            rsf1.MoveNext()
        Loop
        rsf1.Close()
        rsf1 = Nothing

        'Recommandation Pays
        rsf1 = dbref.OpenRecordset("select * from pays order by ident_pays", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        ' Same pattern as vaccin_pour, applied per country: check, map names, delete the country's
        ' recommendations in db, then rewrite them.
        Do While Not rsf1.EOF
            'Etablir le recordset des reco_pays
            'méthode: essayer de retrouver les éléments à ajouter dans la base d'Edition 

            rsf2 = dbref.OpenRecordset("select * from reco_pays where ident_pays=" & rsf1.Fields("ident_pays").Value, DAO.RecordsetTypeEnum.dbOpenSnapshot)
            ' A country with no reco_pays rows in the reference database leaves db unchanged for
            ' that country.
            If rsf2.EOF And rsf2.BOF Then
            Else
                rsf3 = dbref.OpenRecordset("select * from maladie where ident_maladie=" & rsf2.Fields("ident_maladie").Value & "", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                rsf4 = dbref.OpenRecordset("select * from pays where ident_pays=" & rsf2.Fields("ident_pays").Value & "", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                ' The checks use only the first recommendation row; a missing disease or country
                ' there skips the whole country.
                If rsf3.EOF Or rsf4.EOF Then
                    rsf4.Close()
                    rsf4 = Nothing
                    rsf3.Close()
                    rsf3 = Nothing
                Else
                    'Trouver l'ident_pays voyulu dans la nouvelle base
                    rsu1 = db.OpenRecordset("select * from pays where nom_pays='" & trtsql(rsf4.Fields("nom_pays").Value) & "'", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                    ' The country is resolved by name in db; rsu1 then supplies the target
                    ' ident_pays for every row written below.
                    If rsu1.EOF And rsu1.EOF Then
                        MsgBox("Pays non trouvé : " & rsf4.Fields("nom_pays").Value)
                        rsf4.Close()
                        rsf4 = Nothing
                        rsf3.Close()
                        rsf3 = Nothing
                    Else
                        rsf4.Close()
                        rsf4 = Nothing
                        'Trouver l'ident_maladie voyulu dans la nouvelle base
                        rsu2 = db.OpenRecordset("select * from maladie where nom_maladie='" & trtsql(rsf3.Fields("nom_maladie").Value) & "'", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                        ' The first row's disease must exist in db, or the country is reported and
                        ' its existing recommendations are kept.
                        If rsu2.EOF And rsu2.EOF Then
                            rsu2.Close()
                            rsu2 = Nothing
                            MsgBox("Maladie non trouvée : " & rsf3.Fields("nom_maladie").Value)
                            rsf3.Close()
                            rsf3 = Nothing
                        Else
                            rsu2.Close()
                            rsu2 = Nothing
                            rsf3.Close()
                            rsf3 = Nothing
                            'Préparer le recordset d'update
                            rsu3 = db.OpenRecordset("select * from reco_pays where ident_pays=" & rsu1.Fields("ident_pays").Value & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
                            ' essayer de détruire toutes les enregistrement maladie/zone correspondants
                            If rsu3.EOF And rsu3.BOF Then
                            Else
                                ' All recommendations for this country in db are removed before
                                ' the reference rows are written.
                                Do While Not rsu3.EOF
                                    rsu3.Delete()
                                    rsu3.MoveNext()
                                Loop
                            End If
                            ' Each reference recommendation is copied with its priorite and
                            ' observations, under the db idents for the disease and the country.
                            Do While Not rsf2.EOF

                                ' The disease is looked up by reference ident here, to get the
                                ' name that is then searched for in db.
                                rsf3 = dbref.OpenRecordset("select * from maladie where ident_maladie=" & rsf2.Fields("ident_maladie").Value & "", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                                If rsf3.EOF And rsf3.BOF Then
                                    ' Str puts a leading space before a positive number, and Trim
                                    ' removes it: Str(12) gives " 12", so the message shows "12".
                                    MsgBox("Maladie non trouvée : " & Trim(Str(rsf2.Fields("ident_maladie").Value)))
                                Else
                                    'Trouver l'ident_maladie voyulu dans la nouvelle base
                                    rsu2 = db.OpenRecordset("select * from maladie where nom_maladie='" & trtsql(rsf3.Fields("nom_maladie").Value) & "'", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                                    'Écrire l'enregistrement dans la nouvelle table
                                    rsu3.AddNew()
                                    ' The disease ident comes from rsu2 and the country ident from
                                    ' rsu1, so the new row points to db's own records.
                                    rsu3.Fields("ident_maladie").Value = rsu2.Fields("ident_maladie").Value
                                    rsu3.Fields("ident_pays").Value = rsu1.Fields("ident_pays").Value
                                    rsu3.Fields("priorite").Value = rsf2.Fields("priorite").Value
                                    rsu3.Fields("observations").Value = rsf2.Fields("observations").Value
                                    rsu3.Update(DAO.UpdateCriteriaEnum.dbUpdateRegular, False)

                                    rsu2.Close()
                                    rsu2 = Nothing
                                End If
                                'Fermer les recordset temporaires
                                rsf3.Close()
                                rsf3 = Nothing
                                rsf2.MoveNext()
                            Loop
                            rsu3.Close()
                            rsu3 = Nothing
                        End If
                    End If
                    rsu1.Close()
                    rsu1 = Nothing
                End If
            End If
            rsf2.Close()
            rsf2 = Nothing
            rsf1.MoveNext()
        Loop
        ' This closes the last reference cursor after all countries have been processed.
        rsf1.Close()

    End Sub

    ''' <summary>
    ''' Doubles every single quote so a name can sit inside a quoted SQL literal: Côte d'Ivoire
    ''' becomes Côte d''Ivoire, and the query reads nom_pays='Côte d''Ivoire'.
    ''' </summary>
    Public Function trtsql(ByVal entree As String) As String
        'Traitement des caracteres speciaux pour sql (ne marche que pour un seul caractere a la fois)
        trtsql = Replace(entree, "'", "''")
    End Function
End Module
