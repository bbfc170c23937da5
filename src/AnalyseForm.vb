Public Class AnalyseForm
    ' The grids are filled by the callers (ModelCreator.ShowAnalyseResults and the forms that
    ' change parameters) through DatenAnalyseAusgabe and IOAusgabe.
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        Analyseformcounter += 1
        SetLabels()
    End Sub

    Private Sub AnalyseForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Analyseformcounter -= 1
    End Sub

    ''' <summary>
    ''' One row per parameter 1..NNParamsges: number, name, role, active/passive, statistics,
    ''' count, class count and transform. Rebuilt completely on every call.
    ''' </summary>
    Public Sub DatenAnalyseAusgabe()
        Dim i As Integer
        Dim Netz As NNToolNet = model1.Netz1
        Dim Row As DataGridViewRow

        With DataGridView1
            .RowCount = 0
            If Netz Is Nothing Then Exit Sub

            .ColumnCount = 12
            If Language = 4 Then
                .Columns(0).HeaderText = "No." : .Columns(1).HeaderText = "Parameter"
                .Columns(2).HeaderText = "I/O/M" : .Columns(3).HeaderText = "A/P"
                .Columns(4).HeaderText = "Minimum" : .Columns(5).HeaderText = "Maximum"
                .Columns(6).HeaderText = "Mean" : .Columns(7).HeaderText = "Std. Dev."
                .Columns(8).HeaderText = "Median" : .Columns(9).HeaderText = "Count"
                .Columns(10).HeaderText = "Classes" : .Columns(11).HeaderText = "Transform."
            Else
                .Columns(0).HeaderText = "Nr." : .Columns(1).HeaderText = "Parameter"
                .Columns(2).HeaderText = "E/A/K" : .Columns(3).HeaderText = "A/P"
                .Columns(4).HeaderText = "Minimum" : .Columns(5).HeaderText = "Maximum"
                .Columns(6).HeaderText = "Mittelwert" : .Columns(7).HeaderText = "Std.-Abw."
                .Columns(8).HeaderText = "Median" : .Columns(9).HeaderText = "Anzahl"
                .Columns(10).HeaderText = "Klassen" : .Columns(11).HeaderText = "Transform."
            End If
            .Columns(0).Width = 40 : .Columns(1).Width = 250
            For i = 2 To 3
                .Columns(i).Width = 50
            Next i
            For i = 4 To 11
                .Columns(i).Width = 80
            Next i

            .RowCount = Netz.NNParamsges

            ' Grid rows are 0-based and parameters 1-based, so parameter i sits in row i - 1.
            For i = 1 To Netz.NNParamsges
                Row = .Rows(i - 1)
                Row.Cells(0).Value = i
                Row.Cells(1).Value = Netz.ParameterNames(i)
                ' NNIO gives E/A/K in German and I/O/M otherwise.
                Row.Cells(2).Value = Netz.NNIO(i)
                Row.Cells(3).Value = Netz.NNAP(i)

                ' Identifiers and class parameters have no numeric statistics. Min/Max
                ' sentinels (+/-1E+38) mean no numeric value was found.
                If Netz(i) <> "K" And Netz.NNClnum(i) = 0 Then
                    If Netz.NNMin(i) < 1.0E+30 Then Row.Cells(4).Value = Sformat(Netz.NNMin(i), 4)
                    If Netz.NNMax(i) > -1.0E+30 Then Row.Cells(5).Value = Sformat(Netz.NNMax(i), 4)
                    Row.Cells(6).Value = Sformat(Netz.NNMittel(i), 4)
                    Row.Cells(7).Value = Sformat(Netz.NNStdabw(i), 4)
                    Row.Cells(8).Value = Sformat(Netz.NNMedian(i), 4)
                End If
                Row.Cells(9).Value = Netz.NNAnzahl(i)
                Row.Cells(10).Value = Netz.NNClnum(i)
                Row.Cells(11).Value = Netz.TrafoType(i)

                ' Same highlighting as the Excel export: active inputs and active outputs.
                If Netz(i) = "E" And Netz.NNAP(i) = "A" Then Row.Cells(1).Style.BackColor = Color.LightCyan
                If Netz(i) = "A" And Netz.NNAP(i) = "A" Then Row.Cells(1).Style.BackColor = Color.LightGreen
            Next i
        End With
    End Sub

    ''' <summary>
    ''' Output x input matrix of NNIOZuordnung(output, input): 0 = "-", 2 = "M", anything else
    ''' "X" (as in the Excel export). Rows are outputs, columns inputs.
    ''' </summary>
    Public Sub IOAusgabe()
        Dim i, j As Integer
        Dim Netz As NNToolNet = model1.Netz1
        Dim Cols() As DataGridViewColumn
        Dim Col As DataGridViewTextBoxColumn
        Dim Zuord As Integer
        Dim Zeichen As String

        With DataGridView2
            .RowCount = 0
            .Columns.Clear()
            If Netz Is Nothing Then Exit Sub
            If Netz.InputCount < 1 Or Netz.OutputCount < 1 Then Exit Sub

            ' Columns are added with a small FillWeight: the default of 100 each would exceed the
            ' grid's FillWeight limit of 65535 for more than 655 inputs.
            ReDim Cols(Netz.InputCount - 1)
            For j = 1 To Netz.InputCount
                Col = New DataGridViewTextBoxColumn()
                Col.HeaderText = Netz.InputNames(j)
                Col.FillWeight = 1
                Col.Width = 60
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
                Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Cols(j - 1) = Col
            Next j
            .Columns.AddRange(Cols)

            .RowCount = Netz.OutputCount
            For i = 1 To Netz.OutputCount
                .Rows(i - 1).HeaderCell.Value = Netz.OutputNames(i)
                For j = 1 To Netz.InputCount
                    Zuord = Netz.NNIOZuordnung(i, j)
                    Zeichen = "X"
                    If Zuord = 0 Then Zeichen = "-"
                    If Zuord = 2 Then Zeichen = "M"
                    .Rows(i - 1).Cells(j - 1).Value = Zeichen
                Next j
            Next i
        End With
    End Sub

    Public Sub SetLabels()
        If Language = 4 Then
            Me.Text = "Data Analysis"
            TabPage1.Text = "Parameters"
            TabPage2.Text = "Input/Output Assignment"
        Else
            Me.Text = "Datenanalyse"
            TabPage1.Text = "Parameter"
            TabPage2.Text = "Ein-/Ausgangszuordnung"
        End If
    End Sub
End Class
