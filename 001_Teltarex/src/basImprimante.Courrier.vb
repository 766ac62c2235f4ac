' Prints an RTF letter page by page and, for five listed document types, adds a patient identity
' data matrix, a header text and a bottom notice to each page. imprCourrier_Pdf picks a free PDF
' file name and sets the printer to write to that file. It sets debutImpression and
' _nouvelleVersion, attaches DocumentToPrintCourrier_PrintPage as the PrintPage handler, and
' prints. On the first page the handler builds the module-level RtfPrinter bu. Each later call
' continues printing with it. The handler and bu share printerY, hauteurRGPD and ImprimanteLoc as
' module state.
Option Compare Text
Imports System.Drawing.Printing
Imports Teleservices.Structures_publiques_services
Imports Teleservices.vidal_structures
Imports System.Management
Imports Teleservices
Imports Teleservices.ImprimanteUtil

Partial Module basImprimante

    ''' <summary>
    ''' Module-level so the page position survives between PrintPage calls. A new one is built only
    ''' while debutImpression is True, so that flag must be set before Print is called.
    ''' </summary>
    Dim bu As RtfPrinter

    '''<summary>
    ''' gère l'impression d'un courrier RTF
    ''' On passe par l'objet RTFimpr pour gérer la pagination si le texte fait + d'1 page
    ''' </summary>
    Public Sub DocumentToPrintCourrier_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim fonteAImprimer As Font = texteLoc_imprimante.Font
        ImprimanteUtil.FlgOrdoDuplicata1page = False 'Impression duplicata pour éditions cencernant le patient
        ' Notice text from the doctor record. It is used only when it starts with "{\rtf1";
        ' otherwise neither the measuring nor the bottom printing happens.
        Dim stRGPD As String = videsinull(tbMedecin.Fields("RGPD"))
        Dim optionImprLN As New clImpressionStandard
        optionImprLN.ev = e
        ' First page only. The notice height is measured before the body is loaded, so hauteurRGPD
        ' is ready for the layout of every page.
        If ImprimanteUtil.debutImpression = True Then

            bu = New RtfPrinter
            bu.printerY = printerY
            If typeDocImpression = "11488-4" Or typeDocImpression = "18761-7" Or typeDocImpression = "75496-0" Or typeDocImpression = "CERT_DECL" Or typeDocImpression = "11490-0" Then
                If stRGPD.Length > 0 Then
                    If Mid(stRGPD, 1, 6) = "{\rtf1" Then
                        hauteurRGPD = bu.getHauteurTexte(optionImprLN, stRGPD)
                    End If
                End If
            End If
            bu.initialiserImpressionRTF(optionImprLN, texteLoc_imprimante.Rtf, fonteAImprimer)
            ' Clearing the flag makes later pages reuse bu, which continues the body where the
            ' previous page stopped.
            ImprimanteUtil.debutImpression = False
        End If

        If typeDocImpression = "11488-4" Or typeDocImpression = "18761-7" Or typeDocImpression = "75496-0" Or typeDocImpression = "CERT_DECL" Or typeDocImpression = "11490-0" Then
            Dim fcourriel As Font
            fcourriel = New Font("Arial", 8)
            Dim textBrush As SolidBrush = New SolidBrush(Color.Black)
            ' impression du QrCode du patient
            Dim n As INDIVIDU_INS = Structures_publiques_services.teleservices_lib_dmp.getInfosINSPatient(patient.NumPatient)

            Dim iLimiteY As Integer
            Dim iLimiteX As Integer
            iLimiteY = 60
            ' The image sits 125 units left of the visible right edge and 60 down. For a width of
            ' 827, X = 702: the 80x80 code spans 702 to 782, the caption is at 784, and the header
            ' box runs from 607 to 817 starting at y 142.
            iLimiteX = e.Graphics.VisibleClipBounds.Width - 125
            If Not n Is Nothing Then
                If n.ins_histo.Count > 0 Then

                    ' Only the first history entry is checked; any status other than VALIDE skips
                    ' the code and caption, but the header text is still drawn.
                    If n.ins_histo(0).statut = statutIdentite.VALIDE Then

                        Dim stDataMatrix As String = Teleservices.INSservice.creerQrCodeINS(n, patient.DateNaissance)
                        ' An empty string from creerQrCodeINS draws neither the image nor the
                        ' caption.
                        If stDataMatrix.Length > 0 Then
                            Dim image As Image = accesINS.RenderDataMatrix(stDataMatrix, iLimiteX, iLimiteY, 15)
                            If Not image Is Nothing Then
                                e.Graphics.DrawImage(image, iLimiteX, iLimiteY, 80, 80)
                            End If

                            Dim format = New StringFormat
                            format.FormatFlags = StringFormatFlags.DirectionVertical
                            e.Graphics.DrawString("INS à Scanner", fcourriel, textBrush, iLimiteX + 82, iLimiteY, format)
                        End If

                    End If

                End If
            End If
            Dim stEnteteINS As String
            stEnteteINS = getTexteEnteteIns()
            e.Graphics.DrawString(stEnteteINS, fcourriel, textBrush, New System.Drawing.Rectangle(iLimiteX - 95, iLimiteY + 82, 210, 300))
        End If

        ' The body is drawn after the header items, onto the same page graphics.
        bu.imprRTF(optionImprLN, fonteAImprimer, False)

        If typeDocImpression = "11488-4" Or typeDocImpression = "18761-7" Or typeDocImpression = "75496-0" Or typeDocImpression = "CERT_DECL" Or typeDocImpression = "11490-0" Then
            ' Space left above the notice, e.g. height 1100, notice 100, bottom margin 40, top
            ' margin 50 gives 910.
            printerY = ImprimanteLoc.hauteur - hauteurRGPD - ImprimanteLoc.MargeBas - ImprimanteLoc.MargeHaut
            If stRGPD.Length > 0 Then
                If Mid(stRGPD, 1, 6) = "{\rtf1" Then
                    Dim fRGPD As Font = New Font("Arial", 6)
                    ' The notice has its own RtfPrinter: bu keeps the rest of the body for the
                    ' next page.
                    Dim buRGPD As New RtfPrinter
                    buRGPD.initialiserImpressionRTF(optionImprLN, stRGPD, fRGPD)
                    ' The notice starts at page height minus its own height minus the bottom
                    ' margin, so it ends at the bottom margin: 1100 - 100 - 40 = 960 with the
                    ' numbers above.
                    buRGPD.printerY = ImprimanteLoc.hauteur - hauteurRGPD - ImprimanteLoc.MargeBas
                    ' Shifts the stored line positions of the notice down by the same offset, so
                    ' its lines are drawn at the foot of the page rather than at the top.
                    For i As Integer = buRGPD.optionsImpressionRTFActuelles.h(0) To buRGPD.optionsImpressionRTFActuelles.h.Length - 1
                        buRGPD.optionsImpressionRTFActuelles.h(i) = buRGPD.optionsImpressionRTFActuelles.h(i) + ImprimanteLoc.hauteur - hauteurRGPD - ImprimanteLoc.MargeBas
                    Next i
                    buRGPD.imprRTF(optionImprLN, fRGPD, False)
                End If
            End If
        End If

        ' Set from imprCourrier_Pdf, so every page of a replacement letter gets the red mark 200
        ' units left of the paper's right edge, 10 from the top.
        If _nouvelleVersion Then
            Dim ecrit As Pen = New Pen(Color.Red, 20)
            e.Graphics.DrawString("Annule et Remplace", ImprimanteUtil.printerFont, ecrit.Brush, ImprimanteUtil._TwipsToPixelsX(ImprimanteLoc.LargeurPapier) - 200, 10)
        End If
    End Sub
    ''' <summary>
    ''' Returns False when the PDF printer is not found by name or no file name can be freed. On
    ''' success, printDocName comes back as the full file name, with ".pdf" and any number suffix
    ''' added.
    ''' </summary>
    Function imprCourrier_Pdf(ByRef printDocName As String, ByVal nouvelleVersion As Boolean,
                              ByRef imprimante As TypeImprimante) As Boolean

        Dim indice As Integer
        Dim printDocument1 As PrintDocument
        indice = RechercheNumImprimanteParNom("Microsoft Print to PDF")
        If (indice >= 0) Then
            printDocument1 = New PrintDocument()
            Dim printerStt As Printing.PrinterSettings = New PrinterSettings()
            ImprimanteLoc = imprimante
            ImprimanteLoc.num = indice

            ' Any failure of InitPrinter_new is ignored; printing still goes ahead with printerStt
            ' as it stands.
            Try
                If InitPrinter_new(printerStt, ImprimanteLoc) = True Then
                End If

            Catch ex As Exception
            End Try

            'Suppression du fichier pdf qui existe avant de lancer le nouvel enregistrement du pdf
            Dim numAuthPdf As Integer = 0
            Dim boolSupAutPdf As Boolean = False

            ' If the old file cannot be deleted, the next suffixed name is tried: "name.pdf", then
            ' "name1.pdf", "name2.pdf", and so on. If the name fails with no file there (missing
            ' folder, invalid path), no name will do: nothing is printed and False is returned.
            While (Not boolSupAutPdf)
                Dim sTmp = printDocName
                Try
                    If (numAuthPdf > 0) Then
                        sTmp = printDocName & numAuthPdf & ".pdf"
                    Else
                        sTmp = printDocName & ".pdf"
                    End If
                    IO.File.Delete(sTmp)
                    boolSupAutPdf = True
                    printDocName = sTmp
                Catch Exp As Exception
                    AjouteJournal("imprCourrier_Pdf " & Exp.Message)
                    If Not IO.File.Exists(sTmp) Then Return False
                    numAuthPdf += 1
                End Try
            End While


            ' Together these three settings send the output to printDocName instead of to paper.
            printerStt.PrinterName = "Microsoft Print to PDF"
            printerStt.PrintFileName = printDocName

            printerStt.PrintToFile = True
            printDocument1.PrinterSettings = printerStt
            ' Both flags must be set before Print, because the PrintPage handler reads them from
            ' its very first call.
            ImprimanteUtil.debutImpression = True
            _nouvelleVersion = nouvelleVersion
            AddHandler printDocument1.PrintPage, AddressOf DocumentToPrintCourrier_PrintPage
            printDocument1.Print()

            ' There is a fixed 1.5 second pause before the file is passed to convertToPdfA1A; True
            ' is returned once that call comes back.
            Sleep(1500)
            ImprimanteUtil.convertToPdfA1A(printDocName)
            Return True
        Else
            Return False
        End If


    End Function


End Module
