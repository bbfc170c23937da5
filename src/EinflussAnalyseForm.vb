Public Class EinflussAnalyseForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        EFluAnaFormCounter += 1
    End Sub

    Private Sub EinflussAnalyseForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        EFluAnaFormCounter -= 1
    End Sub
End Class
