Public Class MultiNetApplicationForm
    ' File name of the loaded multinet application; loading itself is not implemented yet.
    Private MNAFileName As String = ""

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        MNAFormCounter += 1
    End Sub

    Private Sub MultiNetApplicationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        MNAFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Called before Show. For now only stores the file name.
    ''' </summary>
    Public Sub MNALoad(ByVal FileName As String)
        MNAFileName = FileName
    End Sub
End Class
