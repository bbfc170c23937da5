''' <summary>
''' Two dialog forms: a progress window whose button sets a public Cancel flag and closes it, and a
''' form that joins several semicolon-separated .pat files into one. Each file picked in the open
''' dialog is measured by CheckPatFileSize, stored from index 1 of AllPatFiles and shown in the grid
''' by Ausgabe, which also proposes an output path and sums the data rows. Button2 removes the
''' selected entry and Button3 writes the combined file. Once a write has succeeded, Button4 hands
''' that file to model1 for loading. Captions come from All_Labels for the current Language.
''' </summary>
Public Class ProgressForm

    Public Sub New()
        InitializeComponent()
        Button1.Text = All_Labels(3981, Language)
    End Sub

    ''' <summary>
    ''' Set only by Button1 before the form closes, and public so that other code can read it.
    ''' </summary>
    Public Cancel As Boolean
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Cancel = True
        Close()
    End Sub
    Private Sub ProgressForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        WindowState = FormWindowState.Normal
    End Sub

End Class

Public Class PatFilesVerkettenForm
    ''' <summary>
    ''' AllPatFiles is 1-based: slot 0 is never filled, and PatFileCount equals the highest used
    ''' index.
    ''' </summary>
    Private AllPatFiles() As PatFile, PatFileCount As Integer
    Private NewPatfileName As String

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        PFVFormCounter += 1
        SetLabels()
    End Sub
    Private Structure PatFile
        Dim FileName As String
        Dim DataSetCount As Integer
        Dim ParameterCount As Integer
    End Structure
    Private Sub PatFilesVerkettenForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        PFVFormCounter -= 1
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Fileopd As OpenFileDialog = New OpenFileDialog()
        Fileopd.Filter = "NNTool-Datenfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
        ' Language 4 switches the filter text from German to English.
        If Language = 4 Then Fileopd.Filter = "NNTool-Data Files (*.pat)|*.pat|All Files (*.*)|*.*"
        If Fileopd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim Filename As String = Fileopd.FileName
            PatFileCount += 1
            ' ReDim Preserve grows the array by one slot and keeps the earlier entries.
            ReDim Preserve AllPatFiles(PatFileCount)
            With AllPatFiles(PatFileCount)
                .FileName = Filename
                CheckPatFileSize(.FileName, .DataSetCount, .ParameterCount)
            End With
            Ausgabe()
        End If
    End Sub
    Sub Ausgabe()
        With DGV1
            ' The grid has one row per file, and row i-1 shows AllPatFiles(i).
            .RowCount = PatFileCount
            .ColumnCount = 4
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .Columns(0).Name = All_Labels(3968, Language)
            .Columns(1).Name = "Patfile"
            .Columns(2).Name = All_Labels(3969, Language)
            .Columns(3).Name = All_Labels(3970, Language)

            .Columns(0).Width = 100
            .Columns(1).Width = 600
            For i = 2 To .ColumnCount - 1
                .Columns(i).Width = 100
            Next i

            For datei = 1 To PatFileCount
                .Rows(datei - 1).Cells(0).Value = datei
                .Rows(datei - 1).Cells(1).Value = AllPatFiles(datei).FileName
                .Rows(datei - 1).Cells(2).Value = AllPatFiles(datei).DataSetCount
                .Rows(datei - 1).Cells(3).Value = AllPatFiles(datei).ParameterCount
            Next datei
        End With
        TextBox1.Text = ""
        ' The proposed output goes into the first file's folder, named after it with "_exp.pat"
        ' added.
        If PatFileCount > 0 Then TextBox1.Text = pathfile(AllPatFiles(1).FileName) & "\" & appfile(AllPatFiles(1).FileName) & "_exp.pat"

        Dim s As Integer = 0
        For Datei = 1 To PatFileCount
            s += AllPatFiles(Datei).DataSetCount
        Next Datei
        TextBox2.Text = s
    End Sub
    Private Sub CheckPatFileSize(Filename As String, ByRef DatenZeilen As Integer, ByRef Spalten As Integer)
        Dim FI As New IO.StreamReader(Filename)
        'Get the sizes for this file
        Dim e As String, fields() As String
        Dim FirstLine = ""
        Try
            DatenZeilen = 0
            ' Counts every line, header included, and keeps the first as the header.
            Do
                e = FI.ReadLine
                If DatenZeilen = 0 Then FirstLine = e
                DatenZeilen += 1
            Loop Until FI.EndOfStream
            FI.Close()
            ' Removes the header from the count. For example, a header "a;b;c" followed by 10 data
            ' lines gives 11 lines read, so DatenZeilen is 10 and Spalten is 3.
            DatenZeilen -= 1
            fields = Split(FirstLine, ";")
            Spalten = fields.GetUpperBound(0) + 1
        Catch

        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If PatFileCount = 0 Then Exit Sub
        Dim pos As Integer
        With DGV1
            For Zeile = 0 To .RowCount - 1
                ' Takes the first selected row from the top, and pos becomes its 1-based array
                ' index. pos stays 0 when nothing is selected.
                If .SelectedRows.Contains(.Rows(Zeile)) Then
                    pos = Zeile + 1
                    Exit For
                End If
            Next Zeile
            If pos = 0 Then Exit Sub

            ' Shifts later entries down one slot. With 3 files and row 1 selected, pos is 2, file
            ' 3 moves to slot 2 and the count drops to 2.
            For Datei = pos To PatFileCount - 1
                AllPatFiles(Datei) = AllPatFiles(Datei + 1)
            Next Datei
            PatFileCount -= 1
            ReDim Preserve AllPatFiles(PatFileCount)
        End With
        Ausgabe()
    End Sub
    Private Sub CreateNewPatFile()
        Dim fo As IO.StreamWriter = Nothing, FI As IO.StreamReader = Nothing
        Try
            fo = New IO.StreamWriter(TextBox1.Text)
            NewPatfileName = ""
            With fo
                For Datei = 1 To PatFileCount
                    FI = New IO.StreamReader(AllPatFiles(Datei).FileName)
                    Dim e As String, FirstLine As String
                    ' The header of the first file is written once, and the headers of later files
                    ' are read and dropped, so only data lines are appended.
                    FirstLine = FI.ReadLine()
                    If Datei = 1 Then .WriteLine(FirstLine)
                    Do While Not FI.EndOfStream

                        e = FI.ReadLine()
                        .WriteLine(e)

                    Loop
                    FI.Close()

                Next Datei
            End With
            fo.Close()
            MsgBox(All_Labels(3971, Language))
            ' The path is recorded only after a successful write. Until then NewPatfileName stays
            ' empty and Button4 is not enabled by this form.
            NewPatfileName = TextBox1.Text
            Button4.Enabled = True
        Catch
            If FI IsNot Nothing Then FI.Close()
            If fo IsNot Nothing Then fo.Close()
            MsgBox(All_Labels(3972, Language))
        End Try
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        CreateNewPatFile()
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The path must be set on model1 before LoadPatfile and DatenBlatt run.
        model1.PatFile = NewPatfileName
        Me.Close()
        model1.LoadPatfile()
        model1.DatenBlatt()
    End Sub

    Public Sub SetLabels()
        Me.Text = All_Labels(3961, Language)
        Button1.Text = All_Labels(3962, Language)
        Button2.Text = All_Labels(3963, Language)
        Button3.Text = All_Labels(3964, Language)
        Button4.Text = All_Labels(3965, Language)
        GroupBox1.Text = All_Labels(3966, Language)
        Label1.Text = All_Labels(3967, Language)
    End Sub
End Class
