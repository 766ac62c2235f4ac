' Walks Windows Forms control trees to enable controls, find a control or strip item by name, and
' show, hide or reset fields inside groups. The walkers descend only through TabControl, TabPage
' and GroupBox, matched by exact type name, while the name search enters every child and then the
' items of ToolStrip and MenuStrip. Option Compare Text makes all string tests here
' case-insensitive. maj_y_allControls finds controls under "_y" parents and passes their children
' to maj_yAllSubControls, which applies the parent's Tag.
Option Compare Text
Option Explicit On
Option Strict Off

Imports Microsoft.VisualBasic.Compatibility.VB6

Module controlsUtil
    ''' <summary>
    ''' Enables each control. Children of other container kinds, such as a Panel, are not reached.
    ''' </summary>
    Public Sub switchAllControls(ByVal ctrls As Control.ControlCollection)

        Dim i As Integer
        For i = 0 To ctrls.Count - 1
            ctrls.Item(i).Enabled = True
            If ctrls.Item(i).GetType.Name = "TabControl" Then
                With CType(ctrls.Item(i), TabControl)
                    switchAllControls(.Controls)
                End With
            ElseIf ctrls.Item(i).GetType.Name = "TabPage" Then
                With CType(ctrls.Item(i), TabPage)
                    switchAllControls(.Controls)
                End With
            ElseIf ctrls.Item(i).GetType.Name = "GroupBox" Then
                With CType(ctrls.Item(i), GroupBox)
                    switchAllControls(.Controls)
                End With
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Depth-first search of DropDownItems that only recurses into ToolStripMenuItem children. A
    ''' hit stores the item in resultControl and returns True up the chain. With no match the
    ''' function ends without a Return, giving False and leaving resultControl unchanged.
    ''' </summary>
    Public Function chercherControleToolStripItem(ByVal nomControleAChercher As String, ByRef ctrl As Object, ByRef resultControl As Object) As Boolean

        Dim j As Short
        Dim nom, [GetType] As String
        For j = 0 To ctrl.DropDownItems.Count - 1
            nom = ctrl.DropDownItems(j).name
            If nom = nomControleAChercher Then
                resultControl = ctrl.DropDownItems(j)
                Return True
            End If
            [GetType] = ctrl.DropDownItems(j).GetType.name
            If [GetType] = "ToolStripMenuItem" Then
                If chercherControleToolStripItem(nomControleAChercher, ctrl.DropDownItems(j), resultControl) Then
                    Return True
                End If
            End If
        Next j


    End Function

    ''' <summary>
    ''' Same search started from a strip's top-level Items. Each menu item's drop-downs are searched
    ''' before the next top-level item is checked.
    ''' </summary>
    Public Function chercherControleToolStrip(ByVal nomControleAChercher As String, ByRef ctrl As Object, ByRef resultControl As Object) As Boolean

        Dim j As Short
        Dim nom, [GetType] As String
        For j = 0 To ctrl.Items.Count - 1
            nom = ctrl.Items(j).name
            If nom = nomControleAChercher Then
                resultControl = ctrl.Items(j)
                Return True
            End If
            [GetType] = ctrl.Items(j).GetType.name
            If [GetType] = "ToolStripMenuItem" Then
                If chercherControleToolStripItem(nomControleAChercher, ctrl.Items(j), resultControl) Then
                    Return True
                End If
            End If
        Next j


    End Function


    ''' <summary>
    ''' Searches the children of ctrl, not ctrl itself. Each child's name is tested, then its
    ''' subtree, before the next sibling, so the first depth-first match wins.
    ''' </summary>
    Public Function chercherControle(ByVal nomControleAChercher As String, ByRef ctrl As Control, ByRef resultControl As Object) As Boolean
        Dim j As Short
        Dim classe As String

        For j = 0 To ctrl.Controls.Count - 1
            If ctrl.Controls(j).Name = nomControleAChercher Then
                resultControl = ctrl.Controls(j)
                Return True
            End If
            Dim res As Boolean = chercherControle(nomControleAChercher, ctrl.Controls(j), resultControl)
            If res Then
                Return True
            End If
        Next j

        ' Strip items are not Controls, so they are reached only here, after a strip's ordinary
        ' children.
        classe = ctrl.GetType.Name

        If classe = "ToolStrip" Or classe = "MenuStrip" Then
            If chercherControleToolStrip(nomControleAChercher, ctrl, resultControl) Then
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Uses each control's parent Tag, read as a Short. With Tag 1, all children are shown. With
    ''' Tag 0, all are hidden and, except "x", TextBoxes are emptied, NumericUpDowns set to 0 and
    ''' "liste" cleared.
    ''' </summary>
    Public Sub maj_yAllSubControls(ByVal ctrls As Control.ControlCollection)

        Dim tag As Short
        Dim i As Integer
        For i = 0 To ctrls.Count - 1
            tag = ctrls.Item(i).Parent.Tag
            ' Shown first so that a "cvariable" control skipped by the next test stays visible
            ' when the Tag is non-zero.
            ctrls.Item(i).Visible = True
            If ctrls.Item(i).Name <> "cvariable" Or tag = 0 Then
                ' Converting the Short makes 0 False and any other value True.
                ctrls.Item(i).Visible = tag
            End If
            If tag = 0 And ctrls.Item(i).Name <> "x" Then
                If ctrls.Item(i).GetType.Name = "TextBox" Or ctrls.Item(i).GetType.Name = "NumericUpDown" Then
                    If ctrls.Item(i).GetType.Name = "TextBox" AndAlso CObj(ctrls.Item(i)).SelectionLength > 0 Then
                        ' A TextBox with selected text goes to deselected_item before its text is
                        ' wiped.
                        Call deselected_item(ctrls.Item(i), Nothing)
                    End If
                    If ctrls.Item(i).GetType.Name = "TextBox" Then
                        ctrls.Item(i).text = ""
                    Else
                        ' Late-bound through CObj because Control has no Value or Clear. Option
                        ' Strict Off permits this.
                        CObj(ctrls.Item(i)).Value = 0
                    End If
                End If
                If ctrls.Item(i).Name = "liste" Then
                    CObj(ctrls.Item(i)).Clear()
                End If
            End If
            If ctrls.Item(i).GetType.Name = "TabControl" Then
                With CType(ctrls.Item(i), TabControl)
                    maj_yAllSubControls(.Controls)
                End With
            ElseIf ctrls.Item(i).GetType.Name = "TabPage" Then
                With CType(ctrls.Item(i), TabPage)
                    maj_yAllSubControls(.Controls)
                End With
            ElseIf ctrls.Item(i).GetType.Name = "GroupBox" Then
                With CType(ctrls.Item(i), GroupBox)
                    maj_yAllSubControls(.Controls)
                End With
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Handles every control whose parent name starts with "_y". It shows the control and three
    ''' ancestors, resets the control when the parent Tag is 0, then applies the Tag rules to the
    ''' control's children. The control itself stays visible whatever the Tag.
    ''' </summary>
    Public Sub maj_y_allControls(ByVal ctrls As Control.ControlCollection, ByRef y As GroupBoxArray)

        Dim tag As Short
        Dim i As Integer
        For i = 0 To ctrls.Count - 1
            If Left(ctrls.Item(i).Parent.Name, 2) = "_y" Then
                tag = ctrls.Item(i).Parent.Tag
                ctrls.Item(i).Parent.parent.parent.Visible = True
                ctrls.Item(i).Parent.parent.Visible = True
                ctrls.Item(i).Parent.Visible = True
                ctrls.Item(i).Visible = True
                If tag = 0 And ctrls.Item(i).Name <> "x" Then
                    If ctrls.Item(i).GetType.Name = "TextBox" Or ctrls.Item(i).GetType.Name = "NumericUpDown" Then
                        If ctrls.Item(i).GetType.Name = "TextBox" AndAlso CObj(ctrls.Item(i)).SelectionLength > 0 Then
                            Call deselected_item(ctrls.Item(i), Nothing)
                        End If
                        If ctrls.Item(i).GetType.Name = "TextBox" Then
                            ctrls.Item(i).text = ""
                        Else
                            CObj(ctrls.Item(i)).Value = 0
                        End If
                    End If
                    If ctrls.Item(i).Name = "liste" Then
                        CObj(ctrls.Item(i)).Clear()
                    End If
                End If
                ' Exceptions are swallowed, so the loop moves to the next control even if the
                ' child reset stops partway.
                Try
                    maj_yAllSubControls(ctrls.Item(i).controls)
                Catch ee As Exception
                End Try

            End If
            ' Descent continues after the "_y" handling, so containers below a matched control are
            ' walked here as well.
            If ctrls.Item(i).GetType.Name = "TabControl" Then
                With CType(ctrls.Item(i), TabControl)
                    maj_y_allControls(.Controls, y)
                End With
            ElseIf ctrls.Item(i).GetType.Name = "TabPage" Then
                With CType(ctrls.Item(i), TabPage)
                    maj_y_allControls(.Controls, y)
                End With
            ElseIf ctrls.Item(i).GetType.Name = "GroupBox" Then
                With CType(ctrls.Item(i), GroupBox)
                    maj_y_allControls(.Controls, y)
                End With
            End If
        Next i
    End Sub
End Module
