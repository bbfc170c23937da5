Public Class PatFilesReduzierenForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        PRFormCounter += 1
    End Sub

    Private Sub PatFilesReduzierenForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        PRFormCounter -= 1
    End Sub
End Class
