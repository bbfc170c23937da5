''' <summary>
''' Language choice shown modally by MainModule.main on the first start.
''' </summary>
Public Class SelectLanguageForm
    Public Sub New()
        InitializeComponent()
        ' Preselect the current language: 4 = English, anything else German.
        If Language = 4 Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' 3 = German, 4 = English.
        If RadioButton2.Checked Then
            Language = 4
        Else
            Language = 3
        End If
        WriteDefaults()
        Me.Close()
    End Sub
End Class
