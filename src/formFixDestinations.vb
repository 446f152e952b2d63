''' <summary>
''' Dialog that reports the user's choice through DialogResult: OK and Cancel each set it, then
''' close the form.
''' </summary>
Public Class formFixDestinations

    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btOk_Click(sender As Object, e As EventArgs) Handles btOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub formFixDestinations_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Resets the result on each showing, so a reused instance does not start with a previous
        ' choice.
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub
End Class
