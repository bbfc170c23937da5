Public Class DynaSimForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        DSFormCounter += 1
    End Sub

    Private Sub DynaSimForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DSFormCounter -= 1
    End Sub
End Class
