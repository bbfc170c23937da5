Imports System.Globalization
Imports System.IO
Imports System.Threading

Public Class DataRecTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' x2 follows x1 closely and x3 is independent, so the correlation matrix has one large, one
    ''' middle and one small eigenvalue.
    ''' </summary>
    Private Function WritePatFile() As String
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        ' The progress windows take their titles from the label table.
        ReadLabels()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "nntool_datarec_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim r As New Random(7)
        Dim Lines As New List(Of String) From {"x1;x2;x3"}
        For i = 1 To 200
            Dim x1 = r.NextDouble() * 10
            Lines.Add(String.Join(";", x1.ToString("0.0000"), (2 * x1 + 1 + (r.NextDouble() - 0.5) * 0.1).ToString("0.0000"), (r.NextDouble() * 5).ToString("0.0000")))
        Next
        File.WriteAllLines(Path.Combine(Folder, "pca.pat"), Lines)
        ' The program splits paths at "\" only.
        Return Folder & "\pca.pat"
    End Function

    <Fact>
    Public Sub PcaOfTheCorrelationMatrixSortsEigenvaluesAndReconstructsAMissingValue()
        Dim DR As New DataRec()
        Dim Pat As String = WritePatFile()
        ' An empty last line is no record.
        File.AppendAllText(Pat, vbLf)
        DR.Path = PathFile(Pat)
        DR.Application = "pca"
        Assert.True(DR.OpenPatfile(Pat), DR.ErrorMessage)
        Assert.True(DR.Analyse(), DR.ErrorMessage)
        Assert.True(DR.CreateCorrMatrix(), DR.ErrorMessage)
        Assert.True(DR.CreatePCA(), DR.ErrorMessage)

        ' The eigenvalues of a 3x3 correlation matrix add up to 3; the strongly correlated pair
        ' gives one near 2 and one near 0.
        Assert.Equal(3.0, DR.EigenValues(1) + DR.EigenValues(2) + DR.EigenValues(3), 6)
        Assert.InRange(DR.EigenValues(1), 1.9, 2.1)
        Assert.InRange(DR.EigenValues(2), 0.9, 1.1)
        Assert.InRange(DR.EigenValues(3), 0, 0.01)
        ' The first component loads x1 and x2 equally.
        Assert.Equal(Math.Abs(DR.PCA1.ComponentMatrix(0, 0)), Math.Abs(DR.PCA1.ComponentMatrix(1, 0)), 3)

        Assert.True(DR.DetermineDegreesOfFreedom(60), DR.ErrorMessage)
        Assert.Equal(1, DR.DegFreedom)
        Assert.True(DR.Trafo_X2PC(), DR.ErrorMessage)
        Assert.True(DR.Trafo_PC2X(), DR.ErrorMessage)

        ' With x2 missing, the one kept component (along x1 and x2) fills it in from x1: 2 * 4 + 1 = 9.
        DR.InPut(1) = "4"
        DR.InPut(2) = ""
        DR.InPut(3) = "2.5"
        DR.EvalLin()
        Assert.InRange(CDbl(DR.OutPut(2)), 8.8, 9.2)
    End Sub

    <Fact>
    Public Sub TheReconciliationNetIsTrainedByTheTrainingManager()
        Dim DR As New DataRec()
        DR.NN_MultiThreading = True
        Assert.True(DR.CreateDataRecDirect(WritePatFile(), 60), DR.ErrorMessage)
        Assert.True(model1.Netz1.NetzGeladen)
        Assert.Equal(3, model1.Netz1.OutputCount)
        Assert.True(File.Exists(Path.Combine(model1.path, model1.applicationname & ".pro")))
    End Sub

    ''' <summary>
    ''' x3 = x1 + 2 x2 and x5 = 2 x4 + 1 with small noise, x1, x2 and x4 independent, and the
    ''' identifier Nr in the last column.
    ''' </summary>
    Private Function LinearData(ByVal Datei As String) As List(Of Double())
        Dim r As New Random(11)
        Dim Records As New List(Of Double())
        For i = 1 To 200
            Dim x1 = r.NextDouble() * 10, x2 = r.NextDouble() * 5, x4 = r.NextDouble() * 10
            Records.Add({x1, x2, x1 + 2 * x2 + (r.NextDouble() - 0.5) * 0.1, x4, 2 * x4 + 1 + (r.NextDouble() - 0.5) * 0.1})
        Next
        File.WriteAllLines(Datei, {"x1;x2;x3;x4;x5;Nr"}.Concat(Records.Select(Function(x, i) String.Join(";", x.Select(Function(v) v.ToString("0.000"))) & ";" & (i + 1))))
        Return Records
    End Function

    ''' <summary>
    ''' The data loaded and analysed, then Data Reconciliation from the menu and Create, with the
    ''' net trained by the nnrun stand-in.
    ''' </summary>
    Private Function ApplicationCreated(ByVal Records As List(Of Double())) As DataRec_Create_Form
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "nntool_datarec_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        model1.PatFile = Path.Combine(Folder, "lin.pat")
        Records.AddRange(LinearData(model1.PatFile))
        model1.LoadPatfile()
        Assert.False(mdi.DataReconciliationToolStripMenuItem.Enabled)
        model1.Netz1.Kennung(6)
        model1.Analyse()
        Assert.Empty(Meldungen(Sub() mdi.DataReconciliationToolStripMenuItem.PerformClick()))
        Dim Form As DataRec_Create_Form = Kind(Of DataRec_Create_Form)()
        Form.CheckBox2.Checked = False
        Assert.Empty(Meldungen(Sub() Form.Button1.PerformClick()))
        Return Form
    End Function

    <Fact>
    Public Sub TheMenuCreatesAndSavesAReconciliationApplicationOfTheLoadedData()
        Dim Form As DataRec_Create_Form = ApplicationCreated(New List(Of Double()))
        ' The identifier goes first into the PCA file and is skipped there.
        Assert.Equal("Nr;x1;x2;x3;x4;x5", File.ReadLines(Form.OrigPatFileName).First())
        ' Two exact relations among five parameters leave three degrees of freedom.
        Dim EV() As Double = File.ReadLines(Path.Combine(model1.path, "lin_PCA_Net.Eig")).Take(5).Select(Function(z) CDbl(z)).ToArray()
        Assert.Equal(5.0, EV.Sum(), 6)
        Assert.InRange(EV(3) + EV(4), 0, 0.001)
        Assert.Equal("3", Form.TextBox3.Text)
        Assert.Contains(Form.ListBox1.Items.Cast(Of String), Function(z) z.StartsWith("EV_5 "))
        ' The application, its two linear modules and the loaded net of PCs to parameters.
        Assert.Equal(Path.Combine(model1.path, "lin_PCA.DataRec"), Form.TextBox4.Text.Replace("\", "/"))
        Assert.Equal("3", File.ReadLines(Form.TextBox4.Text).ElementAt(9))
        Assert.True(File.Exists(Path.Combine(model1.path, "lin_PCA_X2PC.mod")))
        Assert.True(File.Exists(Path.Combine(model1.path, "lin_PCA_PC2X.mod")))
        Assert.True(model1.Netz1.NetzGeladen)
        Assert.Equal(3, model1.Netz1.InputCount)
        Assert.Equal(5, model1.Netz1.OutputCount)
        Assert.True(Form.Button7.Enabled)
    End Sub

    <Fact>
    Public Sub TheApplicationReconcilesAWrongValueFillsInAMissingOneAndPlotsTheTrend()
        Dim Records As New List(Of Double())
        Dim Create As DataRec_Create_Form = ApplicationCreated(Records)
        Dim Measured As String = Path.Combine(model1.path, "measured.pat")
        ' Record 2: x3 is 3 too high (x1 + 2 x2 = 8); record 3: x2 is missing, (10 - 6) / 2 = 2.
        File.WriteAllLines(Measured, {"Nr;x1;x2;x3;x4;x5", "1;4;2;8;5;11", "2;4;2;11;5;11", "3;6;;10;3;7", "4;3;1;5;7;15", "5;7;3;13;2;5"})
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() mdi.DataReconciliationAnwendungÖffnenToolStripMenuItem.PerformClick()).Single())

        ' The code behind the licence check.
        Dim Form As New DataRec_Application_Form With {.MdiParent = mdi, .Icon = mdi.Icon, .WindowState = FormWindowState.Maximized}
        Form.Show()
        Dateiwahl(Create.TextBox4.Text, Sub() Form.Button2.PerformClick())
        Dateiwahl(Measured, Sub() Form.Button3.PerformClick())
        Dim Folder As String = ExcelOrdner()
        Form.CheckBox1.Checked = True
        Form.TextBox13.Text = "2"
        Assert.Empty(Meldungen(Sub() Form.Button9.PerformClick()))
        Assert.True(Form.PictureBox1.Visible)

        Dim Results = File.ReadLines(Form.TextBox7.Text).Skip(1).Select(Function(z) z.Split(";"c)).ToArray()
        Dim Rec = Function(Record As Integer, Parameter As Integer) CDbl(Results(Record - 1)(2 * Parameter))
        ' The orthogonal projection on x3 = x1 + 2 x2 in standardised values moves x3 by
        ' -v3 * 3 / (v1 + 4 v2 + v3), v the variances of the data: 11 goes to about 9.5.
        Dim v = Enumerable.Range(0, 3).Select(Function(k) Variance(Records.Select(Function(x) x(k)))).ToArray()
        Assert.Equal(11 - v(2) * 3 / (v(0) + 4 * v(1) + v(2)), Rec(2, 3), 0.15)
        Assert.Equal(Rec(2, 1) + 2 * Rec(2, 2), Rec(2, 3), 0.15)
        Assert.Equal(8.0, Rec(1, 3), 0.15)
        Assert.Equal("", Results(2)(3))
        Assert.Equal(2.0, Rec(3, 2), 0.15)
        Assert.Equal(Rec(2, 3), CDbl(Mappe(Folder).Worksheet(1).Cell(3, 7).Value.ToString()), 5)

        ' Double click over the third of five columns: x3 measured and reconciled.
        Dim Mouse = Sub(Name As String, Args As EventArgs) GetType(Control).GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Form.PictureBox1, {Args})
        Mouse("OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, Form.PictureBox1.Width \ 2, 10, 0))
        Mouse("OnDoubleClick", EventArgs.Empty)
        With Kind(Of VerlaufsPlotForm)()
            Assert.Equal(2, .LinesCount)
            Assert.Equal(5, .PointsCount)
            Assert.Equal(11.0F, .YValues(1, 2))
            Assert.Equal(CSng(Rec(2, 3)), .YValues(2, 2))
            Assert.Equal("x3", .Parametername)
        End With
        ' A record with too few fields stops the run with its message, and no line of raw input is
        ' written as a result.
        File.WriteAllLines(Measured, {"Nr;x1;x2;x3;x4;x5", "1;4;2;8;5;11", "2;4;2", "3;6;2;10;3;7"})
        Form.CheckBox1.Checked = False
        Assert.Single(Meldungen(Sub() Form.Button9.PerformClick()))
        Assert.Single(File.ReadLines(Form.TextBox7.Text))
    End Sub

    Private Function Variance(ByVal x As IEnumerable(Of Double)) As Double
        Dim m As Double = x.Average()
        Return x.Sum(Function(v) (v - m) ^ 2) / (x.Count() - 1)
    End Function

End Class
