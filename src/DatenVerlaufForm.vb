Public Class DatenVerlaufForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        DVFormCounter += 1
    End Sub

    Private Sub DatenVerlaufForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DVFormCounter -= 1
    End Sub
End Class
