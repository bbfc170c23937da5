Public Class PatFilesReduzierenForm
    Private Zeilen() As String
    Private NewPatfileName As String

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        PRFormCounter += 1
        Text = All_Labels(221, Language)
        Button1.Text = All_Labels(275, Language)
        Button2.Text = All_Labels(3964, Language)
        Button3.Text = All_Labels(3965, Language)
        Label1.Text = All_Labels(3967, Language)
        Label2.Text = All_Labels(276, Language)
        Label3.Text = All_Labels(277, Language)
        Label4.Text = All_Labels(278, Language)
        Label5.Text = All_Labels(3966, Language)
    End Sub

    Private Sub PatFilesReduzierenForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        PRFormCounter -= 1
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim Fileopd As New OpenFileDialog
        Fileopd.Filter = "NNTool-Datenfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
        If Language = 4 Then Fileopd.Filter = "NNTool-Data Files (*.pat)|*.pat|All Files (*.*)|*.*"
        If Fileopd.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Zeilen = IO.File.ReadAllLines(Fileopd.FileName)
        TextBox1.Text = Fileopd.FileName
        ' The record count leaves out the header line, and it is also the default end of the
        ' range.
        TextBox2.Text = Zeilen.Length - 1
        TextBox3.Text = "1"
        TextBox4.Text = Zeilen.Length - 1
        TextBox5.Text = "1"
        TextBox6.Text = pathfile(Fileopd.FileName) & "\" & appfile(Fileopd.FileName) & "_red.pat"
    End Sub

    ''' <summary>
    ''' Writes the header and every n-th record of the range, starting with its first record.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        If Zeilen Is Nothing Then Exit Sub
        If Not IsNumeric(TextBox3.Text) Or Not IsNumeric(TextBox4.Text) Or Not IsNumeric(TextBox5.Text) Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If
        ' The range is clamped to the records: with a 100-line file, a start of 0 becomes 1 and an
        ' end of 500 becomes 99.
        Dim Von As Integer = Math.Max(1, CInt(TextBox3.Text)), Bis As Integer = Math.Min(Zeilen.Length - 1, CInt(TextBox4.Text))
        Dim Schritt As Integer = Math.Max(1, CInt(TextBox5.Text))
        NewPatfileName = ""
        Try
            Dim Auswahl As New List(Of String) From {Zeilen(0)}
            ' With Von 1, Bis 10 and Schritt 3, records 1, 4, 7 and 10 are written; a step below 1
            ' has already been raised to 1.
            For Satz As Integer = Von To Bis Step Schritt
                Auswahl.Add(Zeilen(Satz))
            Next
            IO.File.WriteAllLines(TextBox6.Text, Auswahl)
            MsgBox(All_Labels(3971, Language))
            NewPatfileName = TextBox6.Text
            Button3.Enabled = True
        Catch
            MsgBox(All_Labels(3972, Language))
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        model1.PatFile = NewPatfileName
        Close()
        model1.LoadPatfile()
        model1.DatenBlatt()
    End Sub
End Class
