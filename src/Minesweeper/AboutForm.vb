Namespace minesweeper
Public Class AboutForm
    ''' <summary>
    ''' Closing here removes the box from Application.OpenForms once OK is pressed.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub
End Class
End Namespace
