Imports System.Windows.Forms

''' <summary>
''' A checked list in which one left click on an item both selects it and toggles its check.
''' </summary>
Public Class ExtendedCheckedListBox
    Inherits CheckedListBox
    Private selectedBeforeClick As Integer = -1
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = &H201 OrElse m.Msg = &H203 Then
            selectedBeforeClick = Me.SelectedIndex
        End If
        MyBase.WndProc(m)
    End Sub
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' Allow the base processing to handle the event.
        MyBase.OnMouseDown(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim index As Integer = Me.IndexFromPoint(e.Location)
            ' If there is no valid index, ignore the click.
            If index >= 0 And index < Me.Items.Count And index <> selectedBeforeClick Then
                ' If the index is valid, select the item and
                ' toggle its checked state.
                Me.SelectedIndex = index ' index is always != -1, therefore setting SelectedIndex.
                ' This runs after the base handling, so the click that selects an item also
                ' toggles it.
                Me.SetItemChecked(index, Not Me.GetItemChecked(index))
            End If
        End If
    End Sub
End Class
