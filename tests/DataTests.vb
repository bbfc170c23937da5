Imports System.IO

''' <summary>
''' Tests of the data functions, most of them on the example data file from Beispiel, 300 records of
''' 8 parameters, with expected values often computed from that file itself.
''' </summary>
Public Class DataTests

    Public Sub New()
        ' xUnit builds a new instance of the class for each test, so Starten runs before every one
        ' of them.
        Starten()
    End Sub

    <Fact>
    Public Sub OpenShowsTheDataSheetWithEveryRecord()
        model1.PatFile = Beispiel()
        model1.LoadPatfile()
        model1.DatenBlatt()
        Assert.Equal(300, model1.Netz1.NNDatages)
        Assert.Equal(8, model1.Netz1.NNParamsges)
        Assert.Equal(300, DBForm.DGV1.RowCount)
        Assert.Equal("P0001", DBForm.DGV1.Rows(0).Cells(1).Value)
        ' Loading alone enables Analyse but not the parameter settings.
        Assert.True(mdi.AnalyseToolStripMenuItem.Enabled)
        Assert.False(mdi.ParameterSetzenToolStripMenuItem.Enabled)

        ' A CSV file is turned into a .pat file of its name; cancelling the separator prompt keeps
        ' the one that is there.
        Dim Vorher As String = File.ReadAllText(model1.PatFile)
        Dim Csv As String = Path.ChangeExtension(model1.PatFile, "csv")
        ' A comma-separated CSV of two columns; comparing the .pat text before and after shows
        ' that cancelling leaves it untouched.
        File.WriteAllText(Csv, "a,b" & vbLf & "1,2")
        Meldungen(Sub() Dateiwahl(Csv, Sub() Abbrechen(Sub() mdi.OpenToolStripMenuItem.PerformClick())))
        Assert.Equal(Vorher, File.ReadAllText(model1.PatFile))
    End Sub

    <Fact>
    Public Sub AnEmptyOrMalformedDataFileGivesTheProgramsMessage()
        Dim Datei As String = Path.Combine(Path.GetDirectoryName(Beispiel()), "leer.pat")
        ' An empty file is the malformed case: it must give the message of label 3802 and leave
        ' the data sheet menu disabled.
        File.WriteAllText(Datei, "")
        model1.PatFile = Datei
        Dim Texte = Meldungen(Sub() model1.LoadPatfile())
        Assert.Contains(Texte, Function(t) t.Contains(All_Labels(3802, Language)))
        Assert.False(mdi.DatenblattToolStripMenuItem.Enabled)
        ' The failed read leaves no file open, so the next file loads.
        model1.PatFile = Beispiel()
        ' Loading the example right after the failure must give no message and all 300 records.
        Assert.Empty(Meldungen(Sub() model1.LoadPatfile()))
        Assert.Equal(300, model1.Netz1.NNDatages)
    End Sub

    <Fact>
    Public Sub DataInterruptionsSetAndRemoveABreakAfterTheSelectedRecord()
        model1.PatFile = Beispiel()
        model1.LoadPatfile()
        ' The menu entry stops at the licence check; this is the code behind it.
        model1.DatenBlatt()
        DBForm.GroupBox2.Visible = True
        DBForm.DGV1.ClearSelection()
        ' Row 9 is the tenth record, so the break lands at 11, the record after it; selecting the
        ' same row and Button9 removes it, leaving zero breaks.
        DBForm.DGV1.Rows(9).Cells(1).Selected = True
        DBForm.Button8.PerformClick()
        Assert.Equal(1, model1.Netz1.anzbreaks)
        Assert.Equal(11, model1.Netz1.breakpoints(1))
        DBForm.DGV1.Rows(9).Cells(1).Selected = True
        DBForm.Button9.PerformClick()
        Assert.Equal(0, model1.Netz1.anzbreaks)
    End Sub

    <Fact>
    Public Sub IdentifiersAreMarkedAndActivatedAgain()
        model1.PatFile = Beispiel()
        model1.LoadPatfile()
        model1.kennungen()
        Kennung.DataGridView1.Rows(0).Selected = True
        Kennung.Button1.PerformClick()
        ' Grid row 0 is parameter 1 of the net: marking it gives "K" and the grid shows "-";
        ' Button2 turns it back into "E".
        Assert.Equal("K", model1.Netz1(1))
        Assert.Equal("-", Kennung.DataGridView1.Rows(0).Cells(2).Value)
        Kennung.DataGridView1.Rows(0).Selected = True
        Kennung.Button2.PerformClick()
        Assert.Equal("E", model1.Netz1(1))
    End Sub

    <Fact>
    Public Sub AnalyseShowsTheStatisticsOfEveryParameter()
        BeispielAnalysiert()
        ' Field 1 of each data line is the second parameter, shown in grid row 1: its mean rounded
        ' by Sformat to 4 in column 6 and its record count in column 9.
        Dim Werte = File.ReadAllLines(model1.PatFile).Skip(1).Select(Function(l) CDbl(l.Split(";"c)(1))).ToList()
        With Analyseform1.DataGridView1
            Assert.Equal(8, .RowCount)
            Assert.Equal("K", .Rows(0).Cells(2).Value)
            Assert.Equal(Sformat(Werte.Average(), 4), .Rows(1).Cells(6).Value)
            Assert.Equal(300, .Rows(1).Cells(9).Value)
            Assert.Equal("3: Alu, Kunststoff, Stahl", .Rows(5).Cells(10).Value)
        End With
        Assert.True(mdi.LernvorgangStartenToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub ParameterSettingsSetRolesAssignmentsAndTransforms()
        BeispielAnalysiert()
        mdi.ParameterSetzenToolStripMenuItem.PerformClick()
        With Analyseform1
            Assert.Equal(0, .TabControl1.SelectedIndex)
            .DataGridView1.Rows(6).Selected = True
            .DataGridView1.Rows(7).Selected = True
            .Button2.PerformClick()
            ' Rows 6 and 7 become outputs, and the identifier in row 0 counts as neither input nor
            ' output: 8 - 2 - 1 = 5 inputs.
            Assert.Equal(2, model1.Netz1.OutputCount)
            Assert.Equal(5, model1.Netz1.InputCount)
            Assert.Equal("X", .DataGridView2.Rows(1).Cells(0).Value)
            ' The cell click handler is private and is reached by reflection; a click on column 0
            ' of row 1 turns its "X" into "-" and makes NNIOZuordnung(2, 1) read 0.
            .GetType().GetMethod("DataGridView2_CellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                Invoke(Analyseform1, {Nothing, New DataGridViewCellEventArgs(0, 1)})
            Assert.Equal(0, model1.Netz1.NNIOZuordnung(2, 1))
            Assert.Equal("-", .DataGridView2.Rows(1).Cells(0).Value)
            .Histogramm(2)
        End With
        Dim Histo As HistoGrammForm = Kind(Of HistoGrammForm)()
        Klicken(Histo.RadioButton2)
        Klicken(Histo.Button3)
        ' RadioButton2 followed by Button3 in the histogram sets the transform of parameter 2 to
        ' "Log", which column 11 of the analysis grid then shows.
        Assert.Equal("Log", model1.Netz1.TrafoType(2))
        Assert.Equal("Log", Analyseform1.DataGridView1.Rows(1).Cells(11).Value)
    End Sub

    <Fact>
    Public Sub DataTrendPlotsTwoParametersOverTheRecords()
        BeispielAnalysiert()
        model1.DatenVerlauf(2)
        DVForm.ComboBox2.SelectedIndex = 6
        DVForm.Button1.PerformClick()
        Dim Plot As VerlaufsPlotForm = Kind(Of VerlaufsPlotForm)()
        Assert.Equal(300, Plot.PointsCount)
        Assert.Equal(67.0F, Plot(1, 1))
        Assert.Equal(275.6F, Plot(2, 1))
        ' Point 300 of the trend maps back to record 300.
        Assert.Equal(300, Plot.DataSetIndex(300))
    End Sub

    <Fact>
    Public Sub CrossCorrelationsListPlotAndRateTheInputs()
        BeispielAnalysiert()
        Analyseform1.DataGridView1.Rows(6).Selected = True
        Analyseform1.Button2.PerformClick()
        model1.CrossCorrelations(0)
        Dim Rows = File.ReadAllLines(model1.PatFile).Skip(1).Select(Function(l) l.Split(";"c)).ToList()
        Dim x = Rows.Select(Function(r) CDbl(r(1))).ToArray(), y = Rows.Select(Function(r) CDbl(r(6))).ToArray()
        Dim mx = x.Average(), my = y.Average()
        ' The Pearson correlation of field 1 and field 6 over all 300 records is the reference;
        ' the grid shows it in percent through Sformat, and the scatter plot as its coefficient.
        Dim Korr = Enumerable.Range(0, 300).Sum(Function(k) (x(k) - mx) * (y(k) - my)) /
            Math.Sqrt(x.Sum(Function(v) (v - mx) ^ 2) * y.Sum(Function(v) (v - my) ^ 2))
        With CCForm
            Assert.Equal(Sformat(100 * Korr, 4), .DGV1.Rows(1).Cells(6).Value)
            .TabControl1.SelectedIndex = 1
            .DGV1.CurrentCell = .DGV1.Rows(6).Cells(1)
            .Button1.PerformClick()
            Dim Scatter As ScatterPlotForm = Kind(Of ScatterPlotForm)()
            Assert.Equal(300, Scatter.PointsCount)
            Assert.Equal(CSng(Korr), Scatter.RCoeff, 4)
            Assert.Equal(67.0F, Scatter(1))
            .TabControl1.SelectedIndex = 0
            .Button3.PerformClick()
            ' The plot of tab 0 has 8 points, as many as there are parameters; the plot of tab 2
            ' has as many as the net has inputs.
            Assert.Equal(8, Kind(Of VerlaufsPlotForm)().PointsCount)
            .TabControl1.SelectedIndex = 2
            .Button6.PerformClick()
            Assert.Equal(model1.Netz1.InputCount, Kind(Of VerlaufsPlotForm)().PointsCount)
        End With
        Assert.True(File.Exists(Path.ChangeExtension(model1.PatFile, "corr")))
    End Sub

    <Fact>
    Public Sub DeadTimesAddShiftedCopiesWithoutAnalysingAgain()
        BeispielAnalysiert()
        Analyseform1.DataGridView1.Rows(6).Selected = True
        Analyseform1.Button2.PerformClick()
        model1.TotZeitenSetzen()
        With Analyseform1
            ' "1;2" in column 12 of the Temperatur row adds copies shifted by 1 and 2 records
            ' right after it, so 8 parameters become 10 and the output in row 6, parameter 7,
            ' moves to 9.
            .DataGridView1.Rows(1).Cells(12).Value = "1;2"
            .Button5.PerformClick()
        End With
        With model1.Netz1
            Assert.Equal(10, .NNParamsges)
            Assert.Equal("Temperatur", .ParameterNames(2))
            Assert.Equal("Temperatur  (-1)", .ParameterNames(3))
            Assert.Equal("Temperatur  (-2)", .ParameterNames(4))
            Assert.Equal("K", .NNEA(1))
            Assert.Equal("A", .NNEA(9))
        End With
        Assert.Equal(10, Analyseform1.DataGridView1.RowCount)
        model1.Netz1.MultiThreading = True
        Assert.Empty(Meldungen(AddressOf model1.StartLernen))
        With model1.Netz1
            Assert.True(.NetzGeladen, .NNErrorMessage)
            ' Of the 10 parameters, one is the identifier and one the output, which leaves 10 - 1
            ' - 1 = 8 inputs, the two shifted copies among them.
            Assert.Equal(8, .InputCount)
            Assert.Equal(4, .InputParentIndex(3))
        End With
    End Sub

End Class
