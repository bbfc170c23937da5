Public Class ParameterGlaettenForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        PGFormCounter += 1
    End Sub

    Private Sub ParameterGlaettenForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        PGFormCounter -= 1
    End Sub
End Class
