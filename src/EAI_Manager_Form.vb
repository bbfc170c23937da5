Public Class EAI_Manager_Form
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        EAIManagerFormCounter += 1
    End Sub

    Private Sub EAI_Manager_Form_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        EAIManagerFormCounter -= 1
    End Sub
End Class
