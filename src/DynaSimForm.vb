Public Class DynaSimForm
    ' Per output (1-based) as CalcValiSetF gives them for the simulated data file.
    Private Anzahl() As Integer
    Private RelErr(), Korr(), AKoeff(), BKoeff() As Double
    Private Ergebnis(,) As String
    Private Zeiger(,) As Integer
    Private Erfolg As Boolean

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        DSFormCounter += 1
        Text = All_Labels(219, Language)
        Button1.Text = All_Labels(931, Language)
    End Sub

    Private Sub DynaSimForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DSFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Runs the net over the data file record by record: a copy of the net, loaded from its
    ''' description, reads the file with the net's dead times (set_delay_data), and the simulated
    ''' outputs are compared with the measured ones, output by output.
    ''' </summary>
    Public Sub Simulieren(ByVal FileName As String)
        Dim Sim As New NNToolNet
        Dim Daten(,) As String = Nothing
        Text = All_Labels(219, Language) & " - " & FileName
        Erfolg = Sim.NNLoadF(model1.path & "\" & model1.applicationname & ".dsc") AndAlso Sim.SimDatenLaden(FileName)
        If Erfolg Then
            Sim.CopyPatFileData(Daten)
            Erfolg = Sim.CalcValiSetF(Daten, Sim.NNDatages, Anzahl, RelErr, Korr, AKoeff, BKoeff, Ergebnis, Zeiger)
        End If
        If Not Erfolg Then
            MsgBox(Sim.NNErrorMessage)
            Exit Sub
        End If
        With DataGridView1
            .ColumnCount = 5
            .RowCount = Sim.OutputCount
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .Columns(0).Name = All_Labels(935, Language)
            .Columns(1).Name = All_Labels(936, Language)
            .Columns(2).Name = All_Labels(916, Language)
            .Columns(3).Name = All_Labels(917, Language)
            .Columns(4).Name = All_Labels(920, Language)
            .Columns(1).Width = 300
            For j As Integer = 1 To Sim.OutputCount
                .Rows(j - 1).Cells(0).Value = j
                .Rows(j - 1).Cells(1).Value = Sim.OutputNames(j)
                .Rows(j - 1).Cells(2).Value = Sformat(Korr(j), 4)
                ' A class output has no error, only its share of correct classes.
                .Rows(j - 1).Cells(3).Value = If(Sim.OutputClNum(j) > 0, "", Sformat(RelErr(j), 4))
                .Rows(j - 1).Cells(4).Value = Anzahl(j)
            Next
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Measured and simulated values of the selected output over the records.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click, DataGridView1.DoubleClick
        If Not Erfolg Then Exit Sub
        Dim j As Integer = 1
        If DataGridView1.SelectedRows.Count > 0 Then j = DataGridView1.SelectedRows(0).Index + 1
        TrainingResultsForm.ErgebnisPlot(All_Labels(219, Language), j, 1, Ergebnis, Zeiger, Anzahl(j), AKoeff(j), BKoeff(j), Korr(j))
    End Sub
End Class
