' Connects the XML invoice entry to the trfsexml routines. Loading a line is handed to trfsexml,
' and chargerLigneXML_Fin then completes that line with prices, agreement data, night and holiday
' supplements and detail. set_complementaire_xml copies the complementary contract of an XML
' invoice into the shared facfse invoice.
Option Strict Off
Option Explicit On

Imports Teleservices

Namespace ZenveLio
Public Module Interface_entree_xml

    Public Sub chargerLigneXML(ByVal indexLigne As Integer)

        Call trfsexml.chargerLigneXML(indexLigne)

    End Sub
    Public Sub chargerLigneXML_Fin(ByVal indexLigne As Integer, ByVal dans_ecran As Boolean)

        ' The saisiexml entry is read at indexLigne + 1, while each helper below receives
        ' indexLigne itself.
        With saisiexml(indexLigne + 1)

            If dans_ecran Then

                Call trfsexml.chargeprixxml(indexLigne)
                ' Prices are loaded first. The shared prestaentente array is then cut back to one
                ' element before the agreement data are loaded.
                ReDim prestaentente(0)

            End If

            Call chargeententexml(indexLigne)

            If .nuit Then

                Call ajoutenuitxml(indexLigne)

            End If

            If .ferie Then

                Call donfds.ajoutenuitferie(indexLigne, 0)

            End If
            If dans_ecran Or .ferie Then
                Call chargedetailxml(indexLigne)
            End If
        End With

    End Sub

    Public Function exportXML(parametresExportXML As parametresExportXMLStr) As retourExportXMLStr

        exportXML = trfsexml.exportXML(parametresExportXML)

    End Function

    Public Sub inixml(ByRef txml As System.Windows.Forms.Timer)
        Call trfsexml.inixml(txml)
    End Sub

    Public Sub set_complementaire_xml(facxml As facturexml, ByVal en_AME As Boolean)
        Call vbcartevitale.razcontratcomp()

        ' The contract is reset first. The management mode is 2 when the XML invoice is flagged
        ' DRE or dressfse, and 1 otherwise.
        If facxml.ident.DRE Or facxml.ident.dressfse Then
            facfse.ident.cc.modegestion = 2
        Else
            facfse.ident.cc.modegestion = 1
        End If
        Call trfsexml.forcecontratcompxml(structures_publiques_cartevitale.benec, facxml.ident.contratcomp, facxml.ident.DateFSE)
        Call trfsexml.chargecontratcompxml()
        facfse.ident.contratCompXML = facxml.ident.contratcomp
        ' en_AME is copied only when widentct is positive; otherwise facfse keeps its previous
        ' value.
        If widentct > 0 Then
            facfse.ident.en_AME = en_AME
        End If
    End Sub

End Module

End Namespace
