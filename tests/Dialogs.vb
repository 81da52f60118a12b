Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that a click opens: a WinForms timer, started before the click, finds
''' each form that was not open at the start in Application.OpenForms and hands it to the next
''' answer, or closes it when no answer is left.
''' </summary>
Friend NotInheritable Class Dialogs
    Implements IDisposable

    Private ReadOnly timer As New Timer With {.Interval = 100}
    Private ReadOnly before As Form()
    Private ReadOnly answers As Action(Of Form)()
    Public ReadOnly Seen As New List(Of Form)

    Public Sub New(ByVal ParamArray answers As Action(Of Form)())
        Me.answers = answers
        before = Application.OpenForms.Cast(Of Form)().ToArray()
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog In Application.OpenForms.Cast(Of Form)().ToArray()
            If dialog.Visible AndAlso Not before.Contains(dialog) AndAlso Not Seen.Contains(dialog) Then
                Seen.Add(dialog)
                ' Answered after the tick, since Mono's timer does not tick while its handler runs a
                ' nested dialog.
                dialog.BeginInvoke(If(Seen.Count <= answers.Length, answers(Seen.Count - 1), Sub(f As Form) f.Close()), dialog)
            End If
        Next
    End Sub

    ''' <summary>The text of a message box, which Mono's form only paints.</summary>
    Public Shared Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
    End Function

    ''' <summary>Clicks the dialog's default button.</summary>
    Public Shared Sub Accept(ByVal dialog As Form)
        dialog.AcceptButton.PerformClick()
    End Sub

    ''' <summary>Types a path into a save dialog's file name box and accepts it.</summary>
    Public Shared Function SaveAs(ByVal path As String) As Action(Of Form)
        Return Sub(dialog)
                   dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Accept(dialog)
               End Sub
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
