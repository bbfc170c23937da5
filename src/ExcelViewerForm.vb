''' <summary>
''' Opens an Excel workbook as data: File › Open creates it for an .xls/.xlsx file and never
''' shows it. The workbook is converted to &lt;name&gt;.pat (ChangeXlsPat asks for the sheet
''' when there are several), which is then loaded like a .pat file.
''' </summary>
Public Class ExcelViewerForm
    Private ExcelFileName As String

    Public Sub New(ByVal filename As String)
        InitializeComponent()
        ExcelFileName = filename
        If ChangeXlsPat(ExcelFileName) Then
            model1.PatFile = ExcelFileName
            model1.LoadPatfile()
            model1.DatenBlatt()
        End If
    End Sub
End Class
