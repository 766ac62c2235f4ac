' Fills one row of a form's CCAM grid with the details of a single billed act, taken from the
' current claim held in module state (facfse, saisiefse). Columns 6 to 19 come straight from the
' act record; columns 20 and 22 to 27 are written only when situec is positive. Before reading
' values back through getValeurCCAM, the method first passes the claim's general data, the act,
' its first modifier and its association code to the interface_entree_CCAM setters. Option Compare
' Text makes the string comparisons below case-insensitive.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports TLSi_AssertionLibrary2.Assertion

Imports Teltarex.Export_tables
Imports System.Drawing.Imaging

Imports Teltarex.modtrans
Imports ZenveLio
Imports ZenveLio.Strtarification
Imports ZenveLio.Strfse
Imports ZenveLio.Const_RL_IK
Imports ZenveLio.const_ss
Imports ZenveLio.interface_entree_CCAM
Imports ZenveLio.Interface_entree_cps

Partial Module basnomen_frm

    ''' <summary>
    ''' f1 is late-bound, so its GridCCAM and set_textmatrix are resolved at run time, whatever
    ''' their casing. Index selects the act through saisiefse(0).prestfac, and iLine is the grid row
    ''' that gets written.
    ''' </summary>
    Public Sub affiche_details(ByRef f1 As Object, ByRef Index As Short, ByVal iLine As Integer)


        ' When b_flag is True, nothing is written and the row keeps whatever it already holds.
        If b_flag = False Then
            f1.GridCCAM.set_textmatrix(iLine, 6, facfse.prest(saisiefse(0).prestfac(Index)).activiteCCAM)
            f1.GridCCAM.set_textmatrix(iLine, 7, facfse.prest(saisiefse(0).prestfac(Index)).regroupementCCAM)
            f1.GridCCAM.set_textmatrix(iLine, 8, facfse.prest(saisiefse(0).prestfac(Index)).extensionCCAM)
            f1.GridCCAM.set_textmatrix(iLine, 9, facfse.prest(saisiefse(0).prestfac(Index)).phasetraitementCCAM)
            f1.GridCCAM.set_textmatrix(iLine, 10, facfse.prest(saisiefse(0).prestfac(Index)).modCCAM.modAMO(1))
            f1.GridCCAM.set_textmatrix(iLine, 11, facfse.prest(saisiefse(0).prestfac(Index)).modCCAM.modAMO(2))
            f1.GridCCAM.set_textmatrix(iLine, 12, facfse.prest(saisiefse(0).prestfac(Index)).modCCAM.modAMO(3))
            f1.GridCCAM.set_TextMatrix(iLine, 13, facfse.prest(saisiefse(0).prestfac(Index)).modCCAM.modAMO(4))
            f1.GridCCAM.set_textmatrix(iLine, 14, facfse.prest(saisiefse(0).prestfac(Index)).associationCCAM)
            f1.GridCCAM.set_textmatrix(iLine, 15, facfse.prest(saisiefse(0).prestfac(Index)).remboursementexceptionnelCCAM)
            f1.GridCCAM.set_textmatrix(iLine, 16, facfse.prest(saisiefse(0).prestfac(Index)).supplementchargeCCAM)
            ' Column 16 gets the raw supplement value, and column 17 gets the same value passed
            ' through PrixCadreDroite. Column 18 takes SeuilTm, a module value rather than a field
            ' of the act.
            f1.GridCCAM.set_textmatrix(iLine, 17, PrixCadreDroite(facfse.prest(saisiefse(0).prestfac(Index)).supplementchargeCCAM, 11, 0))
            f1.GridCCAM.set_textmatrix(iLine, 18, PrixCadreDroite(SeuilTm, 11, 0))
            ' Because of Trim, a detaildent made only of spaces counts as empty and gives "N".
            If Trim(facfse.prest(saisiefse(0).prestfac(Index)).detaildent) <> "" Then
                f1.GridCCAM.set_textmatrix(iLine, 19, "O")
            Else
                f1.GridCCAM.set_textmatrix(iLine, 19, "N")
            End If
            If Teleservices.structures_publiques_cps.situec > 0 Then
                Call setDonneesGenerales(Trim(Str(getCaisseExecutant())), facfse.ident.datfse)
                Call setDonneesActePrestation(facfse.prest(saisiefse(0).prestfac(Index)))
                ' Only modAMO(1) goes to setTypeModificateurs, even though columns 10 to 13 show
                ' modifiers 1 to 4.
                Call setTypeModificateurs(facfse.prest(saisiefse(0).prestfac(Index)).modCCAM.modAMO(1))
                Call setTypeAssociations(facfse.prest(saisiefse(0).prestfac(Index)).associationCCAM)
                f1.GridCCAM.set_textmatrix(iLine, 20, facfse.prest(saisiefse(0).prestfac(Index)).topexofacture)
                ' Under Option Compare Text, "o" also passes this test. Column 21 is never written
                ' here.
                If interface_entree_CCAM.getValeurCCAM("CCAM-1") = "O" Then
                    f1.GridCCAM.set_textmatrix(iLine, 22, interface_entree_CCAM.getValeurCCAM("CCAM-47a"))
                    f1.GridCCAM.set_textmatrix(iLine, 23, interface_entree_CCAM.getValeurCCAM("TB02-1"))
                    f1.GridCCAM.set_textmatrix(iLine, 24, interface_entree_CCAM.getValeurCCAM("TB11-1"))
                    f1.GridCCAM.set_textmatrix(iLine, 25, interface_entree_CCAM.getValeurCCAM("TB11-2"))
                    f1.GridCCAM.set_textmatrix(iLine, 26, interface_entree_CCAM.getValeurCCAM("TB12-1"))
                    f1.GridCCAM.set_textmatrix(iLine, 27, interface_entree_CCAM.getValeurCCAM("TB12-2"))
                End If
            End If

        End If
    End Sub

End Module
