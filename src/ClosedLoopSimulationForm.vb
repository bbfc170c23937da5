Public Class ClosedLoopSimulationForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        CLSFormCounter += 1
    End Sub

    Private Sub ClosedLoopSimulationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        CLSFormCounter -= 1
    End Sub
End Class
