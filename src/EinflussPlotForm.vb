Public Class EinflussPlotForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        EFluFormCounter += 1
    End Sub

    Private Sub EinflussPlotForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        EFluFormCounter -= 1
    End Sub
End Class
