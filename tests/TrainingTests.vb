Imports System.IO

''' <summary>
''' Each Fact gets a new instance, so Starten runs first. The helper below marks rows on the
''' analysis form.
''' </summary>
Public Class TrainingTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' Selections accumulate across the listed rows, and one Button2 click applies them all. Rows 6
    ''' and 7 later appear as outputs 1 and 2.
    ''' </summary>
    Private Sub AusgaengeSetzen(ParamArray Zeilen() As Integer)
        For Each Zeile As Integer In Zeilen
            Analyseform1.DataGridView1.Rows(Zeile).Selected = True
        Next
        Analyseform1.Button2.PerformClick()
    End Sub

    ''' <summary>
    ''' Row 1 starts at defmaxinnere. Row 5 gets the non-numeric "x" and row 13 gets True before
    ''' Button6 applies the grid.
    ''' </summary>
    <Fact>
    Public Sub LearnParametersStandOnTheirPageOfTheAnalysisWindow()
        BeispielAnalysiert()
        mdi.LernparameterSetzenToolStripMenuItem.PerformClick()
        With Analyseform1
            Assert.Equal(2, .TabControl1.SelectedIndex)
            Assert.Equal(defmaxinnere, CInt(.DataGridView3.Rows(1).Cells(1).Value))
            .DataGridView3.Rows(1).Cells(1).Value = "4"
            .DataGridView3.Rows(5).Cells(1).Value = "x"
            .DataGridView3.Rows(13).Cells(1).Value = True
            .Button6.PerformClick()
        End With
        Assert.Equal(4, model1.Netz1.MaxInnerNodes)
        ' TestSetShare is expected to stay at deftestsetanteil after the "x" entry.
        Assert.Equal(deftestsetanteil, model1.Netz1.TestSetShare)
        Assert.True(model1.Netz1.MultiThreading)
    End Sub

    <Fact>
    Public Sub MultithreadedTrainingShowsResultsThatAgreeWithTheData()
        BeispielTrainiert()
        With model1.Netz1
            Assert.True(.NetzGeladen)
            Assert.True(File.Exists(Path.Combine(model1.path, "Beispiel.wgt")))
            ' The test correlation of Festigkeit, worked out again from the listed test set.
            Dim n As Integer = .TestSetCounts(1)
            ' TestSetResults is 1-based, with output 1 in columns 1 and 2. Both series are copied
            ' into 0-based arrays.
            Dim x = Enumerable.Range(1, n).Select(Function(k) CDbl(.TestSetResults(k, 1))).ToArray()
            Dim y = Enumerable.Range(1, n).Select(Function(k) CDbl(.TestSetResults(k, 2))).ToArray()
            Dim mx = x.Average(), my = y.Average()
            ' Pearson r is the covariance sum divided by the square root of the product of both
            ' squared-deviation sums.
            Dim r = Enumerable.Range(0, n).Sum(Function(k) (x(k) - mx) * (y(k) - my)) /
                Math.Sqrt(x.Sum(Function(v) (v - mx) ^ 2) * y.Sum(Function(v) (v - my) ^ 2))
            Assert.Equal(r, .TestSetCorrelation(1), 4)
            Assert.True(r > 0.95)
            Assert.Equal(60, n)
            ' The result grids format correlations to four places. DataGridView3 row 0 shows the
            ' test value for output 1, and DataGridView2 row 1 shows the training value for output
            ' 2.
            Assert.Equal(Sformat(.TestSetCorrelation(1), 4), TRForm.DataGridView3.Rows(0).Cells(2).Value)
            Assert.Equal(Sformat(.LernSetCorrelation(2), 4), TRForm.DataGridView2.Rows(1).Cells(2).Value)
            Assert.Equal(.OutputNodeCount, TRForm.DataGridView1.RowCount)
        End With
    End Sub

    <Fact>
    Public Sub TrainingWithoutMultithreadingRunsNnrunAndLoadsItsNet()
        BeispielAnalysiert()
        AusgaengeSetzen(6, 7)
        model1.Netz1.MultiThreading = False
        mdi.LernvorgangStartenToolStripMenuItem.PerformClick()
        With model1.Netz1
            ' NNErrorMessage is passed as the assertion message, so a failed load reports the
            ' net's own error text.
            Assert.True(.NetzGeladen, .NNErrorMessage)
            Assert.False(.MultiThreading)
            Assert.True(File.Exists(Path.Combine(model1.path, "Beispiel.pro")))
            ' n must lie between twice the minimum and twice the maximum number of inner nodes.
            ' For example, limits of 2 and 4 allow n from 4 to 8.
            Assert.InRange(.n, .MinInnerNodes * 2, .MaxInnerNodes * 2)
            Assert.True(.TestSetCorrelation(1) > 0.95)
            Assert.True(.TestSetCorrelation(2) > 0.95)
        End With
        Assert.True(mdi.PrognoseLernsetToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub TooFewRecordsGiveTheProgramsMessage()
        ' Only the first 16 lines of the installed example are written to klein.pat, which is then
        ' loaded, identified and analysed.
        Dim Datei As String = Path.Combine(Path.GetDirectoryName(Beispiel()), "klein.pat")
        File.WriteAllLines(Datei, File.ReadAllLines(model1.installverz & "/NN-Tool/Beispiel.pat").Take(16))
        model1.PatFile = Datei
        model1.LoadPatfile()
        model1.Netz1.Kennung(1)
        model1.Analyse()
        AusgaengeSetzen(6)
        ' Training on so few records must produce a message containing label 168 and leave no net
        ' loaded.
        Dim Texte = Meldungen(Sub() model1.StartLernen())
        Assert.Contains(Texte, Function(t) t.Contains(All_Labels(168, Language)))
        Assert.False(model1.Netz1.NetzGeladen)
    End Sub

    ''' <summary>
    ''' On the result form, page 2 lists test results and page 1 lists training results. Buttons 1,
    ''' 5 and 7 (test) and 2, 6 and 8 (training) open scatter, course and histogram plots for the
    ''' selected row.
    ''' </summary>
    <Fact>
    Public Sub ResultPlotsShowTheSelectedOutput()
        BeispielTrainiert()
        With TRForm
            .TabControl1.SelectedIndex = 2
            .DataGridView3.Rows(1).Selected = True
            .Button1.PerformClick()
            Dim Scatter As ScatterPlotForm = Kind(Of ScatterPlotForm)()
            Assert.Equal(model1.Netz1.TestSetCounts(2), Scatter.PointsCount)
            ' Row 1 selects output 2, whose test values lie in columns 3 and 4, so output k uses
            ' columns 2k−1 and 2k.
            Assert.Equal(CSng(model1.Netz1.TestSetResults(1, 3)), Scatter(1))
            Assert.Equal(CSng(model1.Netz1.TestSetResults(1, 4)), Scatter.YValues(1))
            Assert.Equal(CSng(model1.Netz1.TestSetCorrelation(2)), Scatter.RCoeff)
            .Button5.PerformClick()
            Dim Verlauf As VerlaufsPlotForm = Kind(Of VerlaufsPlotForm)()
            Assert.Equal(model1.Netz1.TestSetPointer(1, 2), Verlauf.DataSetIndex(1))
            .Button7.PerformClick()
            Dim Histo As HistoGrammForm = Kind(Of HistoGrammForm)()
            ' Histogram value 2 is record 2's column 4 minus its column 3, checked to six places.
            Assert.Equal(CDbl(model1.Netz1.TestSetResults(2, 4)) - CDbl(model1.Netz1.TestSetResults(2, 3)), CDbl(Histo(2)), 6)
            .TabControl1.SelectedIndex = 1
            .DataGridView2.Rows(0).Selected = True
            .Button2.PerformClick()
            Assert.Equal(model1.Netz1.LernSetCounts(1), Kind(Of ScatterPlotForm)().PointsCount)
            .Button6.PerformClick()
            ' The course plot indexes series before point: entry (2, 3) is record 3, column 2 of
            ' the training results.
            Assert.Equal(CSng(model1.Netz1.LernSetResults(3, 2)), Kind(Of VerlaufsPlotForm)()(2, 3))
            .Button8.PerformClick()
            Assert.Equal(model1.Netz1.LernSetCounts(1), Kind(Of HistoGrammForm)().DataCount)
            .TabControl1.SelectedIndex = 0
            Dim Texte = Meldungen(Sub() .Button9.PerformClick())
            Assert.Contains(Texte, Function(t) t.Contains("Application:"))
        End With
    End Sub

    ''' <summary>
    ''' Rows 5 and 6 make output 1 a class output. The private confusion matrix, summed over indices
    ''' 1 to 3, must count every test record and have a non-zero diagonal.
    ''' </summary>
    <Fact>
    Public Sub AClassOutputShowsItsConfusionMatrix()
        BeispielAnalysiert()
        AusgaengeSetzen(5, 6)
        model1.Netz1.MultiThreading = True
        model1.StartLernen()
        With TRForm
            .TabControl1.SelectedIndex = 2
            .DataGridView3.Rows(0).Selected = True
            .Button1.PerformClick()
        End With
        Dim CM As ConfusionMatrixForm = Kind(Of ConfusionMatrixForm)()
        Dim Matrix = CType(CM.GetType().GetField("ConfusionMatrix", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(CM), Integer(,))
        Dim Summe, Diagonale As Integer
        For i = 1 To 3
            For j = 1 To 3
                Summe += Matrix(i, j)
            Next
            Diagonale += Matrix(i, i)
        Next
        Assert.Equal(model1.Netz1.TestSetCounts(1), Summe)
        Assert.True(Diagonale > 0)
    End Sub

End Class
