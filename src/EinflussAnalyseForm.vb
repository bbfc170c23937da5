''' <summary>
''' Shows, for the current net model1.Netz1, the influences that CalcInfluencesF computed, one grid
''' row per input node; EFluAnaFormCounter counts the open windows so that one window is reused.
''' </summary>
Public Class EinflussAnalyseForm
    Public Sub New()
        InitializeComponent()
        EFluAnaFormCounter += 1
        Text = All_Labels(47, Language)
    End Sub

    Private Sub EinflussAnalyseForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Once this window is gone the count drops below 1, so the next request builds a new
        ' window.
        EFluAnaFormCounter -= 1
    End Sub

    ''' <summary>
    ''' One row per input node; each output node has four columns: the influence, the normalised
    ''' influence and the amounts of both, as CalcInfluencesF left them.
    ''' </summary>
    Public Sub EinflussAusgabe()
        Dim i, j, k As Integer
        With model1.Netz1
            ' The first two columns hold the number and name, then four per output; three outputs
            ' give 14 columns.
            DataGridView1.ColumnCount = 2 + 4 * .OutputNodeCount
            DataGridView1.RowCount = .InputNodeCount
            DataGridView1.Columns(0).Name = "Nr."
            DataGridView1.Columns(1).Name = All_Labels(2613, Language)
            For j = 1 To .OutputNodeCount
                For k = 0 To 3
                    ' Output j fills columns 4j-2 to 4j+1, so output 1 uses 2 to 5 and output 2
                    ' uses 6 to 9.
                    DataGridView1.Columns(4 * j - 2 + k).Name = .OutputNodeNames(j) & ": " & All_Labels(51 + k, Language)
                Next
            Next
            For i = 1 To .InputNodeCount
                With DataGridView1.Rows(i - 1)
                    .Cells(0).Value = i
                    .Cells(1).Value = model1.Netz1.InputNodeNames(i)
                    ' The inner With targets the grid row, so the net is named in full.
                    For j = 1 To model1.Netz1.OutputNodeCount
                        .Cells(4 * j - 2).Value = Sformat(model1.Netz1.Influence(i, j), 4)
                        .Cells(4 * j - 1).Value = Sformat(model1.Netz1.NormInfluence(i, j), 4)
                        .Cells(4 * j).Value = Sformat(model1.Netz1.InfluenceAbs(i, j), 4)
                        .Cells(4 * j + 1).Value = Sformat(model1.Netz1.NormInfluenceAbs(i, j), 4)
                    Next
                End With
            Next
        End With
        DataGridView1.ClearSelection()
    End Sub
End Class
