Public Class OptionsForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        Options1Counter += 1
    End Sub

    Private Sub OptionsForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Options1Counter -= 1
    End Sub
End Class
