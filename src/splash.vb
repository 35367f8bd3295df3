''' <summary>
''' Its Load handler is empty, so the form adds no behavior of its own.
''' </summary>
Public Class splash

    Private Sub splash_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
