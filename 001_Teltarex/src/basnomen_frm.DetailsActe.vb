' Holds an act-detail record and two screen helpers for the fee form. One helper blanks the amount
' cells of one row, and the other fills the association combo box with its fixed codes. Both
' helpers reach the form's controls by late binding on an Object parameter, allowed by Option
' Strict Off, so control names are checked only at run time.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module basnomen_frm

    ''' <summary>
    ''' Per-act details. Most fields are strings, so numeric values are kept as text.
    ''' </summary>
    Public Structure T_details
        Dim num_acte As Integer
        Dim activite As String
        Dim regroupement As String
        Dim ext_docu As String
        Dim phase As String
        ''' <summary>
        ''' VBFixedArray(4) declares bounds 0 to 4, which is five modifier slots.
        ''' </summary>
        <VBFixedArray(4)> Dim modif() As String
        Dim association As String
        Dim remboursement_exeptionnel As String
        Dim supplement_charge As String
        Dim supplement_charge_val As String
        Dim SeuilTm As String
        Dim num_dent As Boolean
        Dim prix_dom As String
        Dim regle_tarif As String
        Dim forfait_modif As String
        Dim taux_modif As String
        Dim forfait_BR As String
        Dim taux_BR As String
        Dim new_regroupe As String
        Dim acte As String
        Dim montant As String
        Dim taux As String
        Dim base_rbmt As String
        Dim AMC As String
        Dim formuleAMC As String
        Dim prix As String '02/03/01
        Dim exo_fact As String
        Dim code_justif As String
        Dim num_qualif As Integer
        Dim montant_amo As String

        ''' <summary>
        ''' A structure's array field starts as Nothing, so call this before writing to modif. ReDim
        ''' modif(4) allocates indexes 0 to 4.
        ''' </summary>
        Public Sub Initialize()
            ReDim modif(4)

        End Sub
    End Structure

    ''' <summary>
    ''' Clears the four amount boxes of row i, clears that row's overrun box, then locks and greys
    ''' the row's amount box. Row i must exist in each control array, or the late-bound call fails
    ''' at run time.
    ''' </summary>
    Public Sub maj_montant_blanc2(ByRef f As Object, ByVal i As Integer, ByVal j As Integer)
        '--- création le 28/02/02
        '--- fonction qui blanchit les cases après le "i" passé en paramètre
        '--- dans la fenetre "f" passée en paramètre
        ' j pour montant de référence hors dépassement


        f.montant(i).Text = ""
        f.montant_amo(i).Text = ""
        f.montant_rmbt_amo(i).Text = ""
        f.montant_rmbt_amc(i).Text = ""

        ' The overrun boxes are separate named controls rather than an array. Only rows 0 to 13
        ' are handled, and any other i leaves the overrun boxes as they are.
        Select Case i
            Case 0
                f._montant_depassement_0.text = ""
            Case 1
                f._montant_depassement_1.text = ""
            Case 2
                f._montant_depassement_2.text = ""
            Case 3
                f._montant_depassement_3.text = ""
            Case 4
                f._montant_depassement_4.text = ""
            Case 5
                f._montant_depassement_5.text = ""
            Case 6
                f._montant_depassement_6.text = ""
            Case 7
                f._montant_depassement_7.text = ""
            Case 8
                f._montant_depassement_8.text = ""
            Case 9
                f._montant_depassement_9.text = ""
            Case 10
                f._montant_depassement_10.text = ""
            Case 11
                f._montant_depassement_11.text = ""
            Case 12
                f._montant_depassement_12.text = ""
            Case 13
                f._montant_depassement_13.text = ""


        End Select
        ' Disabling the box stops the user from typing into a row that has just been blanked.
        f.montant(i).enabled = False

        f.montant(i).BackColor = &HE0E0E0

    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch, so calling it again does not add duplicate entries.
    ''' </summary>
    Public Sub init_cassociation(ByRef CAssociation As ComboBox)

        Dim val As Integer
        With CAssociation
            .Items.Clear()

            ' Items.Add returns the new item's index, and SetItemData attaches the numeric
            ' association code to that index. For example, the "3 = traumatismes" entry carries 3,
            ' and the default first entry carries 0.
            val = .Items.Add(" Association prévue (défaut)")
            VB6.SetItemData(CAssociation, val, 0)
            val = .Items.Add("1 = association non répertoriée même mode d'accès/technique/sextant")
            VB6.SetItemData(CAssociation, val, 1)
            val = .Items.Add("2 = association non répertoriée mode d'accèss/tehcnique/sextant différents")
            VB6.SetItemData(CAssociation, val, 2)
            val = .Items.Add("3 = traumatismes multiples (plus de 4 actes)")
            VB6.SetItemData(CAssociation, val, 3)
            val = .Items.Add("4 = anesthésie")
            VB6.SetItemData(CAssociation, val, 4)
            val = .Items.Add("5 = actes pratiqués à des moments différents et discontinus dans une même journée")
            VB6.SetItemData(CAssociation, val, 5)
        End With
    End Sub

End Module
