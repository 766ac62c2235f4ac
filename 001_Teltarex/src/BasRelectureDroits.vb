Option Strict Off
Option Explicit On

''' <summary>
''' Droits de la carte Vitale relus pour une série dont la date de prescription a changé
''' (frmSeance) : la date de référence AMO devient date_prescription et les paramètres de la carte
''' sont validés à nouveau, comme à l'ouverture du dossier (InitPatient).
''' </summary>
Module BasRelectureDroits

    ''' <summary>
    ''' Vrai quand les droits ont été relus ; faux sans carte lue, sans date de prescription ou
    ''' quand la validation est refusée.
    ''' </summary>
    Public Function RelectureDroitsVitale(ByVal f As Form) As Boolean
        If Not vitale_presente Or Not IsDate(date_prescription) Then Return False
        f.Cursor = Cursors.WaitCursor
        date_de_reference_AMO = CDate(date_prescription)
        Dim parametres As parametresVitaleStructure = interface_generale_TransCAM.charger_parametres_vitale()
        RelectureDroitsVitale = interface_entree_vitale.valider_parametres_vitale(benec, parametres, ssv_ecrans.parametresComplementaire.parametres, False, False)
        If RelectureDroitsVitale Then ssv_ecrans.mise_a_jour_formsoin(parametres)
        f.Cursor = Cursors.Default
    End Function

End Module
