''' <summary>
''' Window that closes itself when its Close button is clicked.
''' </summary>
Public Class formLog

    Private Sub btClose_Click(sender As Object, e As EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
End Class
