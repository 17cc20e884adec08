''' <summary>
''' Handles the base class's Load event with a handler whose body is empty.
''' </summary>
Public Class Settings

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
