Public Class ExcelViewerForm
    ' Excel file to show; reading and displaying it is not implemented yet.
    Private ExcelFileName As String = ""

    Public Sub New(ByVal filename As String)
        InitializeComponent()
        ExcelFileName = filename
    End Sub
End Class
