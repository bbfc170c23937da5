''' <summary>
''' Cleans a raw .pat data file: the user opens it, runs filters on it and writes the kept
''' parameters and records to a new file. All handlers share the one DataFilter held in Filter, and
''' Button1 replaces it with a fresh one for each file opened. Each filter button passes through
''' Filtern, which checks its text fields, runs the filter, runs Analyse again so the statistics
''' reflect the result, and redraws the grid through ParameterAusgabe. Button8 writes the clean file
''' under the name in TextBox10, which Button1 proposes.
''' </summary>
Public Class DataFilterForm
    ''' <summary>
    ''' The engine that reads the raw file, holds its statistics and applies the filters.
    ''' </summary>
    Private Filter As New DataFilter

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        DataFilterFormCounter += 1
        Text = All_Labels(256, Language)
        Button1.Text = All_Labels(257, Language)
        CheckBox1.Text = All_Labels(258, Language)
        GroupBox1.Text = All_Labels(274, Language)
        ' Labels 1 to 6 get the consecutive texts 259 to 264, and Buttons 2 to 7 all get text 265.
        ' The search includes child containers because the controls sit inside group boxes.
        For k As Integer = 0 To 5
            Controls.Find("Label" & (k + 1), True)(0).Text = All_Labels(259 + k, Language)
            Controls.Find("Button" & (k + 2), True)(0).Text = All_Labels(265, Language)
        Next
        Button8.Text = All_Labels(266, Language)
    End Sub

    Private Sub DataFilterForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DataFilterFormCounter -= 1
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim OFD As New OpenFileDialog
        OFD.Filter = "NNTool-Datenfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
        If Language = 4 Then OFD.Filter = "NNTool Data Files (*.pat)|*.pat|All Files (*.*)|*.*"
        If OFD.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ' The engine is replaced before opening, so a failed open also discards the previously
        ' loaded file.
        Filter = New DataFilter
        Filter.RawDataFileName = OFD.FileName
        Filter.RecordIdent = CheckBox1.Checked
        ' OrElse means Analyse runs only if the file opened; either failure shows the engine's
        ' message and leaves the text boxes and grid as they were.
        If Not Filter.OpenRawDatafile() OrElse Not Filter.Analyse() Then
            MsgBox(Filter.ErrorMessage)
            Exit Sub
        End If
        TextBox1.Text = OFD.FileName
        TextBox10.Text = pathfile(OFD.FileName) & "\" & appfile(OFD.FileName) & "_clean.pat"
        ComboBox1.Items.Clear()
        For j As Integer = 1 To Filter.RawDataParameterCount
            ComboBox1.Items.Add(Filter.RawDataParameters(j).Name)
        Next
        ' Index + 1 of this list is the parameter number that Button2_Click passes to
        ' ValidRecordFilter.
        ComboBox1.SelectedIndex = 0
        ParameterAusgabe()
    End Sub

    ''' <summary>
    ''' One row per raw parameter: its statistics, its largest correlation with its partner
    ''' (once the correlation filter has run) and whether it stays in the clean file.
    ''' </summary>
    Private Sub ParameterAusgabe()
        ' The 0 entries for Min. and Max. are looked up too, then overwritten with fixed names
        ' just below.
        Dim Spalten() As Integer = {3968, 936, 0, 0, 508, 509, 271, 272, 273, 267}
        With DataGridView1
            .ColumnCount = Spalten.Length
            .RowCount = Filter.RawDataParameterCount
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            For k As Integer = 0 To Spalten.Length - 1
                .Columns(k).Name = All_Labels(Spalten(k), Language)
            Next
            .Columns(2).Name = "Min."
            .Columns(3).Name = "Max."
            For j As Integer = 1 To Filter.RawDataParameterCount
                With Filter.RawDataParameters(j)
                    Dim Zeile As DataGridViewRow = DataGridView1.Rows(j - 1)
                    Zeile.Cells(0).Value = j
                    Zeile.Cells(1).Value = .Name
                    ' A parameter with no complete values leaves its statistics cells empty.
                    If .CompleteCount > 0 Then
                        Zeile.Cells(2).Value = Sformat(.Min, 4)
                        Zeile.Cells(3).Value = Sformat(.Max, 4)
                        Zeile.Cells(4).Value = Sformat(.Mean, 4)
                        Zeile.Cells(5).Value = Sformat(.StdDev, 4)
                    End If
                    Zeile.Cells(6).Value = .CompleteCount
                    ' Rows are reused between calls, so the correlation cells are cleared before
                    ' they are filled again.
                    Zeile.Cells(7).Value = ""
                    Zeile.Cells(8).Value = ""
                    If Filter.CorrMatrix IsNot Nothing Then
                        ' The partner is the other parameter with the largest absolute
                        ' correlation. Example: correlations of -0.9 with 2 and 0.5 with 3 pick 2;
                        ' ties keep the lower number. FirstOrDefault gives 0 only when there is no
                        ' other parameter.
                        Dim Partner As Integer = Enumerable.Range(1, Filter.RawDataParameterCount).Where(Function(k) k <> j).
                            OrderByDescending(Function(k) Math.Abs(Filter.CorrMatrix(j, k))).FirstOrDefault()
                        Zeile.Cells(7).Value = Sformat(.MaxAbsCorr, 4)
                        If Partner > 0 Then Zeile.Cells(8).Value = Filter.RawDataParameters(Partner).Name
                    End If
                    ' Status 0 shows text 268 on white; any other status shows 269 on red.
                    Zeile.Cells(9).Value = All_Labels(If(.Status = 0, 268, 269), Language)
                    Zeile.Cells(9).Style.BackColor = If(.Status = 0, Color.White, Color.Red)
                End With
            Next
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Runs a filter on the opened file, then shows the parameters anew; a field that is not a
    ''' number gives the program's message instead.
    ''' </summary>
    Private Sub Filtern(ByVal Felder() As TextBox, ByVal Lauf As Action(Of Double()))
        ' Without an opened file the button does nothing and shows no message.
        If Filter.RawData Is Nothing Then Exit Sub
        If Felder.Any(Function(t) Not IsNumeric(t.Text)) Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If
        ' Values reach the filter in field order, so w(0) is the first text box given.
        Lauf(Felder.Select(Function(t) CDbl(t.Text)).ToArray())
        Filter.Analyse()
        ParameterAusgabe()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Filtern({TextBox2, TextBox3}, Sub(w) Filter.ValidRecordFilter(ComboBox1.SelectedIndex + 1, w(0), w(1)))
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Filtern({TextBox4}, Sub(w) Filter.PeakFilter(w(0)))
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Filtern({TextBox5}, Sub(w) Filter.VarianceFilter(w(0)))
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        Filtern({TextBox6}, Sub(w) Filter.IntegralFilter(w(0)))
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        ' CInt rounds the entered count to a whole number.
        Filtern({TextBox7}, Sub(w) Filter.CompleteCountFilter(CInt(w(0))))
    End Sub

    Private Sub Button7_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button7.Click
        Filtern({TextBox8, TextBox9}, Sub(w) Filter.CorrelationFilter(CInt(w(0)), CInt(w(1))))
    End Sub

    ''' <summary>
    ''' Writes the kept parameters and records; the engine then closes the windows and opens the
    ''' clean file.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button8.Click
        ' Without an opened file there is nothing to write.
        If Filter.RawData Is Nothing Then Exit Sub
        Filter.WriteCleanFile(TextBox10.Text)
    End Sub
End Class
