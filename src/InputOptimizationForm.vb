Public Class InputOptimizationForm
    ' Optimization state read and written by InputOptimizer and the Excel export.
    ' The IO arrays are 1-based and indexed (output, input), like NNIOZuordnung.
    Public IOFix(,) As Integer              ' 1 = pair is fixed and never switched off
    Public IOSwitchOffHistory(,) As Integer ' step in which the pair was switched off
    Public IOInitial(,) As Integer          ' NNIOZuordnung before the optimization
    Public CrossCorrMatrix(,) As Double     ' indexed by parameter number (InputParentIndex)
    Public StepNumber As Integer
    Public ResultField(,) As String         ' row 0 unused; column 0 holds the row label
    Public OptConfigCorr() As Integer       ' best step per output by correlation
    Public OptConfigErr() As Integer        ' best step per output by error
    Public Transposed As Boolean
    Public TotalSwitchOff As Boolean
    Public InitialActiveInputs As Integer
    Public InpReduCount As Integer
    Public RemainingActiveInputs As Integer
    Public InputCorrGew As Double
    Public DataCountGew As Double

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        InpOptFormCounter += 1
        SetLabels()
        With model1.Netz1
            ReDim IOFix(.OutputCount, .InputCount)
            ReDim IOSwitchOffHistory(.OutputCount, .InputCount)
        End With
        ZuordnungAusgabe()
    End Sub

    Private Sub InputOptimizationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        InpOptFormCounter -= 1
    End Sub

    Private Sub SetLabels()
        Text = All_Labels(225, Language)
        Label1.Text = All_Labels(3314, Language)
        Label2.Text = All_Labels(3315, Language)
        GroupBox1.Text = All_Labels(3311, Language)
        RadioButton1.Text = All_Labels(3317, Language)
        RadioButton2.Text = All_Labels(3316, Language)
        Label3.Text = All_Labels(3313, Language) & " " & All_Labels(3318, Language)
        Label4.Text = All_Labels(3313, Language) & " " & All_Labels(3319, Language)
        Button1.Text = All_Labels(3300, Language)
        TabPage1.Text = All_Labels(3301, Language)
        TabPage2.Text = All_Labels(3308, Language)
    End Sub

    ''' <summary>
    ''' The net's input assignment, outputs by inputs: X, M or "-" (with the step that switched
    ''' the pair off); fixed pairs are blue.
    ''' </summary>
    Private Sub ZuordnungAusgabe()
        Dim i, j As Integer
        With model1.Netz1
            DataGridView1.ColumnCount = .InputCount
            DataGridView1.RowCount = .OutputCount
            For i = 1 To .InputCount
                DataGridView1.Columns(i - 1).Name = .InputNames(i)
            Next
            For j = 1 To .OutputCount
                DataGridView1.Rows(j - 1).HeaderCell.Value = .OutputNames(j)
                For i = 1 To .InputCount
                    With DataGridView1.Rows(j - 1).Cells(i - 1)
                        .Value = If(model1.Netz1.NNIOZuordnung(j, i) = 0, "-", If(model1.Netz1.NNIOZuordnung(j, i) = 2, "M", "X"))
                        If IOSwitchOffHistory(j, i) > 0 And .Value = "-" Then .Value = "- (" & IOSwitchOffHistory(j, i) & ")"
                        .Style.BackColor = If(IOFix(j, i) = 1, Color.LightBlue, Color.White)
                    End With
                Next
            Next
        End With
        DataGridView1.RowHeadersWidth = 150
        DataGridView1.ClearSelection()
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        IOFix(e.RowIndex + 1, e.ColumnIndex + 1) = 1 - IOFix(e.RowIndex + 1, e.ColumnIndex + 1)
        ZuordnungAusgabe()
    End Sub

    ''' <summary>
    ''' Step 0 trains the net as it is; each further step switches off the inputs of least
    ''' influence and trains again. ResultField holds one row per output and step, the best step
    ''' of each output by test correlation and by test error is kept, and the run is written to
    ''' a workbook.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim i, j, s, Zeile As Integer
        StepNumber = CInt(TextBox1.Text)
        InpReduCount = CInt(TextBox2.Text)
        TotalSwitchOff = RadioButton2.Checked
        InputCorrGew = CDbl(TextBox3.Text)
        DataCountGew = CDbl(TextBox4.Text)
        Cursor = Cursors.WaitCursor
        With model1.Netz1
            ReDim IOInitial(.OutputCount, .InputCount)
            ReDim IOSwitchOffHistory(.OutputCount, .InputCount)
            For j = 1 To .OutputCount
                For i = 1 To .InputCount
                    IOInitial(j, i) = .NNIOZuordnung(j, i)
                Next
            Next
            InitialActiveInputs = AktiveEingaenge()
            Dim CC As New CrossCorrelationsForm
            CrossCorrMatrix = CC.R
            CC.Dispose()

            Dim Optimizer As New InputOptimizer
            Optimizer.TotalSwitchOff = TotalSwitchOff
            Optimizer.InputCorrGew = InputCorrGew
            Optimizer.DataCountGew = DataCountGew
            ReDim ResultField(.OutputCount * (StepNumber + 1), 9)
            Dim Korr(.OutputCount, StepNumber), Fehler(.OutputCount, StepNumber) As Double
            For s = 0 To StepNumber
                If s > 0 Then
                    Optimizer.SwitchOffStep = s
                    Optimizer.SwitchOff(InpReduCount)
                End If
                Optimizer.Learn()
                For j = 1 To .OutputCount
                    Zeile = (j - 1) * (StepNumber + 1) + s + 1
                    Korr(j, s) = Optimizer.TestCorr(j)
                    Fehler(j, s) = Optimizer.TestErr(j)
                    ResultField(Zeile, 0) = .OutputNames(j)
                    ResultField(Zeile, 1) = CStr(s)
                    ResultField(Zeile, 2) = CStr(Optimizer.LernSetCounts(j))
                    ResultField(Zeile, 3) = Sformat(Optimizer.LernCorr(j), 4)
                    ResultField(Zeile, 4) = Sformat(Optimizer.LernErr(j), 4)
                    ResultField(Zeile, 5) = CStr(Optimizer.TestSetCounts(j))
                    ResultField(Zeile, 6) = Sformat(Korr(j, s), 4)
                    ResultField(Zeile, 7) = Sformat(Fehler(j, s), 4)
                    ResultField(Zeile, 8) = CStr(Optimizer.ASwitchedOff(j))
                    ResultField(Zeile, 9) = CStr(.InputCount - Optimizer.ASwitchedOff(j))
                Next
            Next
            ReDim OptConfigCorr(.OutputCount)
            ReDim OptConfigErr(.OutputCount)
            For j = 1 To .OutputCount
                For s = 1 To StepNumber
                    If Korr(j, s) > Korr(j, OptConfigCorr(j)) Then OptConfigCorr(j) = s
                    If Fehler(j, s) < Fehler(j, OptConfigErr(j)) Then OptConfigErr(j) = s
                Next
            Next
            RemainingActiveInputs = AktiveEingaenge()
        End With
        ZuordnungAusgabe()
        ErgebnisAusgabe()
        Cursor = Cursors.Default
        InpOptRunDoku()
    End Sub

    ''' <summary>
    ''' The inputs that still enter at least one output.
    ''' </summary>
    Private Function AktiveEingaenge() As Integer
        With model1.Netz1
            Return Enumerable.Range(1, .InputCount).Count(Function(i) Enumerable.Range(1, .OutputCount).Any(Function(j) .NNIOZuordnung(j, i) > 0))
        End With
    End Function

    ''' <summary>
    ''' ResultField as the workbook shows it; the best step of each output is green.
    ''' </summary>
    Private Sub ErgebnisAusgabe()
        Dim i, j As Integer
        With DataGridView2
            .ColumnCount = 10
            .RowCount = ResultField.GetUpperBound(0)
            .Columns(0).Name = All_Labels(2729, Language)
            For j = 1 To 9
                .Columns(j).Name = All_Labels({0, 3323, 3324, 3325, 3326, 3327, 3328, 3326, 3329, 3307}(j), Language)
            Next
            For i = 1 To ResultField.GetUpperBound(0)
                For j = 0 To 9
                    .Rows(i - 1).Cells(j).Value = ResultField(i, j)
                Next
                Dim Ausgang As Integer = (i - 1) \ (StepNumber + 1) + 1, Schritt As Integer = (i - 1) Mod (StepNumber + 1)
                If Schritt = OptConfigCorr(Ausgang) Then .Rows(i - 1).Cells(6).Style.BackColor = Color.LightGreen
                If Schritt = OptConfigErr(Ausgang) Then .Rows(i - 1).Cells(7).Style.BackColor = Color.LightGreen
            Next
            .ClearSelection()
        End With
        TabControl1.SelectedIndex = 1
    End Sub
End Class
