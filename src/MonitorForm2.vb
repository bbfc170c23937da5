''' <summary>
''' Training progress monitor. TrainingManagerForm.RunMonitor creates it on a background thread
''' and fills the grid, text box and progress bar itself, so nothing here may touch mdi or any
''' other form.
''' </summary>
Public Class MonitorForm2
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
