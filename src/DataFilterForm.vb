Public Class DataFilterForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        DataFilterFormCounter += 1
    End Sub

    Private Sub DataFilterForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DataFilterFormCounter -= 1
    End Sub
End Class
