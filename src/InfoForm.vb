''' <summary>
''' Shows a fixed title and the Version value in two labels, and closes when the button is clicked.
''' </summary>
Public Class InfoForm
    Public Sub New()
        InitializeComponent()
        Label1.Text = "NN-Tool 2024"
        Label2.Text = Version
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
