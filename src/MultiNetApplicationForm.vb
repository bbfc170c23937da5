''' <summary>
''' Composes an application of nets (.dsc) and user modules (.mod): every net after the first takes
''' the outputs of up to three earlier nets, the flagged nets give the total output, and the columns
''' of an input file feed the input net or hold references for the last net's outputs. The
''' application is saved as .mna and predicts its input file.
''' </summary>
Public Class MultiNetApplicationForm
    Private MNA As New NNToolMultiNet

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        MNAFormCounter += 1
        SetLabels()
    End Sub

    Private Sub MultiNetApplicationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        MNAFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Called before Show. A file that cannot be read leaves an empty application.
    ''' </summary>
    Public Sub MNALoad(ByVal FileName As String)
        Try
            MNA.MultiNetLoad(FileName)
        Catch
            FileClose(100)
            MsgBox(All_Labels(3705, Language))
        End Try
        If MNA.MultiNetLoaded Then Anzeigen() Else MNA = New NNToolMultiNet
    End Sub

    ''' <summary>
    ''' The nets as the online form shows them, with the input file in row 0, then each net's input
    ''' sources and output flag to edit; the input file's columns with their types.
    ''' </summary>
    Private Sub Anzeigen()
        Dim i, j As Integer
        OnLineApplicationForm.NetzTabelle(DataGridView1, MNA, MNA.InputFile & "", MNA.InputFileColumnCounts)
        With DataGridView1
            .ColumnCount = 9
            For j = 1 To 3
                .Columns(j + 4).Name = All_Labels(3716, Language) & " " & j
            Next
            .Columns(8).Name = All_Labels(2729, Language)
            For j = 0 To 4
                .Columns(j).ReadOnly = True
            Next
            .Rows(0).ReadOnly = True
            For i = 1 To MNA.NetCounts
                For j = 1 To 3
                    .Rows(i).Cells(j + 4).Value = MNA.InputSource(j, i)
                Next
                .Rows(i).Cells(8).Value = MNA.OutputNetNumber(i)
            Next
        End With
        With DataGridView2
            Spalten(DataGridView2, All_Labels(4033, Language), All_Labels(4036, Language), All_Labels(3717, Language), All_Labels(4034, Language))
            .RowCount = MNA.InputFileColumnCounts
            .Columns(1).Width = 300
            .Columns(3).Width = 300
            For j = 0 To 3
                .Columns(j).ReadOnly = j <> 2
            Next
            For i = 1 To MNA.InputFileColumnCounts
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = MNA.InputFileColumnNames(i)
                .Rows(i - 1).Cells(2).Value = MNA.InputFileColumnTyp(i)
                .Rows(i - 1).Cells(3).Value = Zuordnung(MNA.InputFileColumnTyp(i))
            Next
        End With
    End Sub

    ''' <summary>
    ''' The parameter a column of the input file holds: type t &gt; 0 is input t of the input net,
    ''' t &lt; 0 the reference for output -t of the last net, 0 nothing.
    ''' </summary>
    Private Function Zuordnung(ByVal Typ As Integer) As String
        Zuordnung = ""
        If MNA.NetCounts = 0 Then Exit Function
        If Typ > 0 AndAlso Typ <= MNA.NetInputCounts(MNA.InputNetIndex) Then Zuordnung = MNA.InputNames(MNA.InputNetIndex, Typ)
        If Typ < 0 AndAlso -Typ <= MNA.NetOutputCounts(MNA.NetCounts) Then Zuordnung = MNA.OutputNames(MNA.NetCounts, -Typ)
    End Function

    ''' <summary>
    ''' Takes the input sources, output flags and column types from the grids. A source must be an
    ''' earlier net (or 0); otherwise its message is shown and False returned.
    ''' </summary>
    Private Function Uebernehmen() As Boolean
        Dim i, j As Integer
        For i = 1 To MNA.NetCounts
            For j = 1 To 3
                MNA.InputSource(j, i) = CInt(Val(DataGridView1.Rows(i).Cells(j + 4).Value))
                If MNA.InputSource(j, i) < 0 Or MNA.InputSource(j, i) >= i Then
                    MsgBox(All_Labels(4051, Language) & i)
                    Return False
                End If
            Next
            MNA.OutputNetNumber(i) = CInt(Val(DataGridView1.Rows(i).Cells(8).Value))
        Next
        For i = 1 To MNA.InputFileColumnCounts
            MNA.InputFileColumnTyp(i) = CInt(Val(DataGridView2.Rows(i - 1).Cells(2).Value))
        Next
        Return True
    End Function

    ''' <summary>
    ''' The grids taken over, the chain checked as the online form checks it, an input file chosen.
    ''' </summary>
    Private Function Bereit() As Boolean
        If Not Uebernehmen() OrElse Not OnLineApplicationForm.KetteGeprueft(MNA) Then Return False
        If MNA.InputFile = "" Then MsgBox(All_Labels(4053, Language))
        Return MNA.InputFile <> ""
    End Function

    Private Shared Function Filter(ByVal Endung As String) As String
        Return Endung.ToUpper() & " (*." & Endung & ")|*." & Endung & "|" & If(Language = 4, "All Files", "Alle Dateien") & " (*.*)|*.*"
    End Function

    ''' <summary>
    ''' Button1 adds a net, Button2 a user module. It takes the outputs of the net before it and
    ''' gives its own to the total output.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click, Button2.Click
        Dim Dialog As New OpenFileDialog
        Dim Anzahl As Integer = MNA.NetCounts
        Dialog.Filter = Filter(If(sender Is Button1, "dsc", "mod"))
        If Dialog.ShowDialog(Me) <> DialogResult.OK OrElse Not Uebernehmen() Then Exit Sub
        If sender Is Button1 Then MNA.add_net(Dialog.FileName) Else MNA.add_UserModule(Dialog.FileName)
        If MNA.NetCounts = Anzahl Then
            MsgBox(All_Labels(3701, Language))
            Exit Sub
        End If
        MNA.InputSource(1, Anzahl + 1) = Anzahl
        MNA.OutputNetNumber(Anzahl + 1) = 1
        MNA.MultinetInit()
        Anzeigen()
    End Sub

    ''' <summary>
    ''' Replaces the net of the selected row by another of its type; sources and flag stay.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim Dialog As New OpenFileDialog
        If DataGridView1.CurrentRow Is Nothing OrElse DataGridView1.CurrentRow.Index < 1 Then
            MsgBox(All_Labels(323, Language))
            Exit Sub
        End If
        MNA.NetNumber = DataGridView1.CurrentRow.Index
        Dialog.Filter = Filter(If(MNA.NetType(MNA.NetNumber) = 1, "dsc", "mod"))
        If Dialog.ShowDialog(Me) <> DialogResult.OK OrElse Not Uebernehmen() Then Exit Sub
        If MNA.NetType(MNA.NetNumber) = 1 Then MNA.change_net(Dialog.FileName) Else MNA.change_UserModule(Dialog.FileName)
        MNA.MultinetInit()
        Anzeigen()
    End Sub

    ''' <summary>
    ''' Removes the last net.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If MNA.NetCounts = 0 OrElse Not Uebernehmen() Then Exit Sub
        MNA.delete_net()
        If MNA.NetCounts > 0 Then MNA.MultinetInit()
        Anzeigen()
    End Sub

    ''' <summary>
    ''' Saves the application and loads it back, so the form shows what was written.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim Dialog As New SaveFileDialog
        If Not Bereit() Then Exit Sub
        Dialog.Filter = Filter("mna")
        If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        MNA.MN_save(Dialog.FileName)
        MNALoad(Dialog.FileName)
        Text = Dialog.FileName
    End Sub

    ''' <summary>
    ''' Chooses the input file. A column named like an input of the input net feeds it, one named
    ''' like an output of the last net holds its reference; the types can be changed in the grid.
    ''' The predictions go to name_Output.txt beside it.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim Dialog As New OpenFileDialog
        Dim i, j As Integer
        If MNA.NetCounts = 0 Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        Dialog.Filter = Filter("pat")
        If Dialog.ShowDialog(Me) <> DialogResult.OK OrElse Not Uebernehmen() Then Exit Sub
        CorrectDecimalSeparator(Dialog.FileName)
        With MNA
            .InputFile = Dialog.FileName
            .InputFile_analyse()
            .OutputFile = NNToolNet.pathfile(.InputFile) & "\" & NNToolNet.appfile(.InputFile) & "_Output.txt"
            For i = 1 To .InputFileColumnCounts
                For j = 1 To .NetInputCounts(.InputNetIndex)
                    If .InputFileColumnNames(i) = .InputNames(.InputNetIndex, j) Then .InputFileColumnTyp(i) = j
                Next
                For j = 1 To .NetOutputCounts(.NetCounts)
                    If .InputFileColumnNames(i) = .OutputNames(.NetCounts, j) Then .InputFileColumnTyp(i) = -j
                Next
            Next
        End With
        Anzeigen()
    End Sub

    ''' <summary>
    ''' Predicts the input file into the output file, an Excel sheet and, for the last net's outputs
    ''' with a reference column, the correlation, relative and absolute error and count; the name's
    ''' colour gives the prediction quality.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim j As Integer
        If Not Bereit() Then Exit Sub
        MNA.MNPrognose_OutFile = If(CheckBox1.Checked, 1, 0)
        MNA.MNPrognose_Excel = If(CheckBox2.Checked, 1, 0)
        MNA.MNPrognose_Error = If(CheckBox3.Checked, 1, 0)
        DataGridView3.RowCount = 0
        If Not MNA.MultiNetPrognoseInputfile() Or Not CheckBox3.Checked Then Exit Sub
        With DataGridView3
            Spalten(DataGridView3, All_Labels(4029, Language), All_Labels(936, Language), All_Labels(916, Language),
                All_Labels(917, Language), All_Labels(941, Language), All_Labels(920, Language))
            .RowCount = MNA.NetOutputCounts(MNA.NetCounts)
            .Columns(1).Width = 300
            For j = 1 To .RowCount
                .Rows(j - 1).Cells(0).Value = j
                .Rows(j - 1).Cells(1).Value = MNA.OutputNames(MNA.NetCounts, j)
                .Rows(j - 1).Cells(2).Value = Sformat(MNA.Korr(j), 4)
                .Rows(j - 1).Cells(3).Value = Sformat(MNA.RelErr(j), 4)
                .Rows(j - 1).Cells(4).Value = Sformat(MNA.AbsErr(j), 4)
                .Rows(j - 1).Cells(5).Value = MNA.outcount(j)
                If MNA.PredictionQuality(j) = 1 Then .Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(nonlinfarbe)
                If MNA.PredictionQuality(j) = 2 Then .Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(ausgangsparameterfarbe)
            Next
        End With
    End Sub

    Public Sub SetLabels()
        TabPage1.Text = All_Labels(4010, Language)
        TabPage2.Text = All_Labels(4005, Language)
        TabPage3.Text = All_Labels(4042, Language)
        Button1.Text = All_Labels(4004, Language)
        Button2.Text = All_Labels(3718, Language)
        Button3.Text = All_Labels(4008, Language)
        Button4.Text = All_Labels(4009, Language)
        Button5.Text = All_Labels(4006, Language)
        Button6.Text = All_Labels(4005, Language)
        Button7.Text = All_Labels(2736, Language)
        CheckBox1.Text = All_Labels(3966, Language)
        CheckBox2.Text = All_Labels(2722, Language)
        CheckBox3.Text = All_Labels(4193, Language)
    End Sub
End Class
