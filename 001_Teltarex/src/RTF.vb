' Builds formatted text in a RichTextBox and prints it. init_rtf clears the box and sets its base
' font, scaling the size by the caller's KEcran value unless FlgSansK is set. ajout_rtf then
' inserts text at the caret and formats only the inserted run, using that base font for any
' attribute it is not given. The "SansK" wrappers call these with a factor of 1, and debut_rtf
' moves the caret back to the start. Print_RTF hands the whole box to the print control and shows
' any error in a message box.
Option Compare Text

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module RTF

    ''' <summary>
    ''' Errors raised while printing are shown to the user in a critical message box and the
    ''' function then exits normally, so the caller sees no exception.
    ''' </summary>
    Public Function Print_RTF(ByRef f As Form, ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByRef Texte As CTRLTeltarex.RichTextBoxPrintCtrl, ByVal MargeHaut As Integer, ByVal MargeBas As Integer, _
       ByVal MargeGauche As Integer, Optional ByRef bNotAjustScreen As Boolean = False, Optional ByRef orientation As Short = 0) As Short

        On Error GoTo routine_error
        If Not (IsNothing(orientation)) Then
        End If
        ' The range 0 to 9999999 covers any text shorter than that many characters, so the whole
        ' box is printed from its first character.
        Texte.Print(0, 9999999, e) 'Gere aussi les place pour le N° de page

        If bNotAjustScreen = True Then
        End If

        Exit Function

routine_error:
        MsgBox("Erreur d'impression n° " & Err.Number & " : " & Err.Description, MsgBoxStyle.Critical)
        Exit Function

    End Function
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------

    Public Sub initrtfsansK(ByRef f As Form, ByRef c As System.Windows.Forms.RichTextBox, Optional ByRef FontName As Object = Nothing, Optional ByRef FontSize As Object = Nothing, Optional ByRef FontGras As Object = Nothing, Optional ByRef Gauche As Object = Nothing, Optional ByRef Droite As Object = Nothing, Optional ByRef PremierGauche As Object = Nothing, Optional ByRef Largeur As Object = Nothing, Optional ByRef protect As Object = Nothing, Optional ByRef hauteur As Object = Nothing, Optional ByRef FontItalic As Object = Nothing)
        ' Passing True for FlgSansK makes init_rtf use K = 1, so the given font size is applied
        ' unscaled and the form's KEcran member is never read.
        init_rtf(f, c, FontName, FontSize, FontGras, Gauche, Droite, PremierGauche, Largeur, protect, hauteur, FontItalic, True)
    End Sub
    Public Sub AjoutRtfSansK(ByRef c As System.Windows.Forms.RichTextBox, ByRef s As String, Optional ByRef FontName As Object = Nothing, Optional ByRef FontSize As Object = Nothing, Optional ByRef FontGras As Object = Nothing, Optional ByRef Gauche As Object = Nothing, Optional ByRef Droite As Object = Nothing, Optional ByRef PremierGauche As Object = Nothing, Optional ByRef FontItalic As Object = Nothing)
        ' K is passed as 1.0, so a positive FontSize is used exactly as given.
        ajout_rtf(c, s, FontName, FontSize, FontGras, Gauche, Droite, PremierGauche, FontItalic, 1.0)
    End Sub
    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub init_rtf(ByRef f As Object, ByRef c As System.Windows.Forms.RichTextBox, Optional ByVal name_ As String = Nothing, Optional ByVal size_ As Object = Nothing, Optional ByVal gras_ As Object = Nothing, Optional ByVal gauche_ As Object = Nothing, Optional ByVal droite_ As Object = Nothing, Optional ByVal premier_gauche_ As Object = Nothing, Optional ByVal largeur_ As Object = Nothing, Optional ByVal protect_ As Object = Nothing, Optional ByVal hauteur_ As Object = Nothing, Optional ByVal italic_ As Object = Nothing, Optional ByVal FlgSansK As Boolean = False)
        Dim fontname As String
        Dim fontsize As Short
        Dim fontbold, fontitalic As Boolean
        Dim left_, right_, first_ As Integer
        Dim width_ As Integer
        Dim protect As Short
        Dim height_ As Integer
        Dim K As Double

        c.Clear()

        If FlgSansK = True Then
            K = 1 'caractère spéciaux pas de k
        Else
            ' f is typed Object, so KEcran is resolved by late binding at run time and must exist
            ' on the object passed in.
            K = f.KEcran
        End If

        If IsNothing(name_) Then
            fontname = c.Font.Name
        Else
            fontname = name_
        End If

        If IsNothing(size_) Then
            ' SizeInPoints is a Single and is narrowed to Short here, so a size of 8.25 becomes 8.
            fontsize = c.Font.SizeInPoints
        Else
            If size_ > 0 Then
                ' A positive size is multiplied by K and rounded into a Short; for example, 10
                ' with K = 1.25 gives 12.5, which VB rounds to the even value 12. A size of zero
                ' or less keeps the box's current size.
                fontsize = size_ * K
            Else
                fontsize = c.Font.SizeInPoints
            End If
        End If

        If IsNothing(gras_) Then
            fontbold = c.Font.Bold
        Else
            fontbold = gras_
        End If

        If IsNothing(gauche_) Then
        Else
            left_ = gauche_
        End If

        If IsNothing(droite_) Then
        Else
            right_ = droite_
        End If

        If IsNothing(premier_gauche_) Then
        Else
            first_ = premier_gauche_
        End If

        If IsNothing(largeur_) Then
        Else
            width_ = largeur_
        End If

        If IsNothing(protect_) Then
        Else
            protect = protect_
        End If

        If IsNothing(hauteur_) Then
        Else
            height_ = hauteur_
        End If
        If IsNothing(italic_) Then
            fontitalic = c.Font.Italic
        Else
            fontitalic = italic_
        End If
        ' DoEvents lets the window messages queued by Clear be handled before the font is
        ' replaced.
        System.Windows.Forms.Application.DoEvents()
        c.Clear()
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Application.DoEvents()

        ' Each VB6 FontChange call returns a new Font built from the current one, so the four
        ' calls must be chained through c.Font to combine name, size, bold and italic.
        c.Font = VB6.FontChangeName(c.Font, fontname)
        System.Windows.Forms.Application.DoEvents()


        c.Font = VB6.FontChangeSize(c.Font, fontsize)
        c.Font = VB6.FontChangeBold(c.Font, fontbold)
        c.Font = VB6.FontChangeItalic(c.Font, fontitalic)
        System.Windows.Forms.Application.DoEvents()


        c.Font = VB6.FontChangeName(c.Font, fontname)

        c.Font = VB6.FontChangeSize(c.Font, fontsize)
        c.Font = VB6.FontChangeBold(c.Font, fontbold)
        c.Font = VB6.FontChangeItalic(c.Font, fontitalic)

        On Error Resume Next

        System.Windows.Forms.Application.DoEvents()
    End Sub

    '-----------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub ajout_rtf(ByRef c As System.Windows.Forms.RichTextBox, ByRef s As String, Optional ByRef name_ As Object = Nothing, Optional ByRef size_ As Object = Nothing, Optional ByRef gras_ As Object = Nothing, Optional ByRef gauche_ As Object = Nothing, Optional ByRef droite_ As Object = Nothing, Optional ByRef premier_gauche_ As Object = Nothing, Optional ByRef italic_ As Object = Nothing, Optional ByRef K As Double = 1.0)
        Dim fontitalic, fontbold As Boolean
        Dim left_, right_, first_ As Integer
        Dim start_ As Integer
        Dim fontsize As Short
        Dim fontname As String

        ' Defaults come from c.Font, the box's base font set by init_rtf, and not from the
        ' formatting at the caret. Any attribute left as Nothing therefore reverts to the base
        ' style.
        If IsNothing(size_) Then
            fontsize = c.Font.SizeInPoints
        Else
            If size_ > 0 Then
                ' K defaults to 1.0, so the size is only scaled when a caller passes a factor.
                fontsize = size_ * K
            Else
                fontsize = c.Font.SizeInPoints
            End If
        End If
        If IsNothing(gras_) Then
            fontbold = c.Font.Bold
        Else
            fontbold = gras_
        End If
        If IsNothing(name_) Then
            fontname = c.Font.Name
        Else
            fontname = name_
        End If

        If IsNothing(gauche_) Then
        Else
            left_ = gauche_
        End If

        If IsNothing(droite_) Then
        Else
            right_ = droite_
        End If

        If IsNothing(premier_gauche_) Then
        Else
            first_ = premier_gauche_
        End If

        If IsNothing(italic_) Then
            fontitalic = c.Font.Italic
        Else
            fontitalic = italic_
        End If
        ' When s is empty, nothing is inserted and neither the selection nor the formatting
        ' changes.
        If s <> "" Then
            start_ = c.SelectionStart
            ' Setting SelectedText replaces any current selection with s and leaves the caret just
            ' after the inserted text.
            c.SelectedText = s
            ' The box may store a CR-LF pair as one character, so the length is taken from the caret.
            Dim longueur As Integer = c.SelectionStart - start_
            If Not c.SelectionStart = start_ Then
                c.SelectionStart = start_
            End If
            ' For example, with start_ = 5 and s = "abc", the caret ends at 8, so longueur is 3
            ' and characters 5 to 7 are reselected.
            c.SelectionLength = longueur
            '5/04/2012
            System.Windows.Forms.Application.DoEvents()
            ' The selection is first reset to the base font so that no formatting from
            ' neighbouring text carries over, and the chosen attributes are then applied on top of
            ' it.
            c.SelectionFont = c.Font
            c.SelectionFont = VB6.FontChangeName(c.SelectionFont, fontname)
            c.SelectionFont = VB6.FontChangeSize(c.SelectionFont, fontsize)
            c.SelectionFont = VB6.FontChangeBold(c.SelectionFont, fontbold)
            c.SelectionFont = VB6.FontChangeItalic(c.SelectionFont, fontitalic)
            ' The caret is placed after the new run with an empty selection, so the next ajout_rtf
            ' call appends after it; in the example above, the caret moves to 8.
            c.SelectionStart = c.SelectionStart + longueur
            c.SelectionLength = 0
            System.Windows.Forms.Application.DoEvents()
            ' s is passed ByRef, so the caller's string is emptied once it has been inserted.
            s = ""
        End If

    End Sub

    ''' <summary>
    ''' Moving the caret to 0 with an empty selection makes later ajout_rtf calls insert their text
    ''' before the existing content.
    ''' </summary>
    Public Sub debut_rtf(ByRef Texte As System.Windows.Forms.RichTextBox)

        Texte.SelectionStart = 0
        Texte.SelectionLength = 0

    End Sub

    Public Function Print_RTF(ByRef f As Object, ByVal Texte As CTRLTeltarex.RichTextBoxPrintCtrl, ByVal MargeHaut As Integer, ByVal MargeBas As Integer, _
   ByVal MargeGauche As Integer, Optional ByRef bNotAjustScreen As Boolean = False, Optional ByRef orientation As Short = 0) As Short
        Dim pagedim As New Rectangle
        Dim margin As New Rectangle
        'pas implémenté en DOTNET

    End Function


    Public Function print_rtf2(ByRef f As Object, ByVal Texte As CtrTeltarexDotnet.AdvRichTextBox, ByVal MargeHaut As Integer, ByVal MargeBas As Integer, _
 ByVal MargeGauche As Integer, Optional ByRef bNotAjustScreen As Boolean = False, Optional ByRef orientation As Short = 0) As Short
        Dim pagedim As New Rectangle
        Dim margin As New Rectangle
        'pas implémenté en DOTNET

    End Function
End Module
