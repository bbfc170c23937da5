Public Class UserModuleApplicationForm
    ' File name of the loaded user module; loading itself is not implemented yet.
    Private UMFileName As String = ""

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        UMAFormCounter += 1
    End Sub

    Private Sub UserModuleApplicationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        UMAFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Called before Show. For now only stores the file name.
    ''' </summary>
    Public Sub UMLoad(ByVal FileName As String)
        UMFileName = FileName
    End Sub
End Class
