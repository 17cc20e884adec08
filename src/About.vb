''' <summary>
''' Closes the about window when its close button is clicked.
''' </summary>
Public Class About

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub
End Class
