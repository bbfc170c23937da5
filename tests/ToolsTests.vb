Imports System.IO

''' <summary>
''' A new instance is made for each Fact, so Starten runs before every test.
''' </summary>
Public Class ToolsTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' Application.DoEvents lets the newly selected tab page process its pending messages before
    ''' the test reads or clicks its controls.
    ''' </summary>
    Friend Shared Sub Seite(ByVal Reiter As TabControl, ByVal Nr As Integer)
        Reiter.SelectedIndex = Nr
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' InpValue, InpValueClass and OutValue are private arrays of the form, so they are read by
    ''' reflection. A misspelt name makes GetField return Nothing, and the GetValue call then
    ''' throws.
    ''' </summary>
    <Fact>
    Public Sub MischpultButtonsSetRecipeAndCompensationComponentsThatTheSlidersKeepAt100()
        BeispielTrainiert()
        mdi.MischpultToolStripMenuItem.PerformClick()
        Dim Pult As MischPultForm = Kind(Of MischPultForm)()
        Dim Feld = Function(Name As String) GetType(MischPultForm).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Pult)
        Dim Werte() As TextBox = CType(Feld("InpValue"), TextBox())
        With Pult
            ' Rows 0, 1 and 4 go through a single Button3 click, yet row 1 and row 4 end up with
            ' different labels.
            Seite(.TabControl1, 1)
            .DataGridView1.Rows(0).Selected = True
            .DataGridView1.Rows(1).Selected = True
            .DataGridView1.Rows(4).Selected = True
            .Button3.PerformClick()
            Assert.Equal(All_Labels(1547, Language), .DataGridView1.Rows(1).Cells(2).Value)
            ' Material is a class input and stays free.
            Assert.Equal(All_Labels(1546, Language), .DataGridView1.Rows(4).Cells(2).Value)
            ' Button4 is clicked once for each row, and afterwards rows 2 and 3 are expected to
            ' show different labels.
            .DataGridView1.Rows(3).Selected = True
            .Button4.PerformClick()
            .DataGridView1.Rows(2).Selected = True
            .Button4.PerformClick()
            Assert.Equal(All_Labels(1548, Language), .DataGridView1.Rows(2).Cells(2).Value)
            Assert.Equal(All_Labels(1547, Language), .DataGridView1.Rows(3).Cells(2).Value)
            Seite(.TabControl1, 0)
            Assert.True(.TextBox1.Visible)
            ' TextBox1 must show the total of input boxes 1 to 4, formatted to two places.
            Dim Summe As Double = Enumerable.Range(1, 4).Sum(Function(i) CDbl(Werte(i).Text))
            Assert.Equal(Sformat(Summe, 2), .TextBox1.Text)
            Klicken(.RadioButtonTastatur)
            .RadioButtonTastatur.Checked = True
            Werte(1).Text = "30"
            ' Setting only box 1 to 30 must still leave the four boxes summing to 100 at one
            ' decimal place, so the other three are rebalanced to 70 together.
            Assert.Equal(100, Enumerable.Range(1, 4).Sum(Function(i) CDbl(Werte(i).Text)), 1)
            ' Net inputs are 1-based. Index 0 stays empty, indexes 1 to 4 are the numeric boxes,
            ' and index 5 is the class combo box at index 5.
            Dim Xin() As String = {"", "30", Werte(2).Text, Werte(3).Text, Werte(4).Text, CType(Feld("InpValueClass"), ComboBox())(5).Text}
            Dim Yout(2) As String
            model1.Netz1.NNFunction(Xin, Yout)
            Assert.Equal(Sformat(CDbl(Yout(2)), 3), CType(Feld("OutValue"), TextBox())(2).Text)
            ' A file that cannot be written is reported.
            Assert.Single(Meldungen(Sub() Dateiwahl(Path.Combine(model1.path, "fehlt", "pult.mix"), Sub() .Button8.PerformClick())))
        End With
    End Sub

    ''' <summary>
    ''' Targets 350 and 150 are entered for the first two listed outputs, five records are requested
    ''' on page 1, and Button15 builds the plan.
    ''' </summary>
    <Fact>
    Public Sub ADesignOfExperimentsProposesRecordsThatLeadTowardsTheTargets()
        BeispielTrainiert()
        mdi.VersuchsplanungToolStripMenuItem.PerformClick()
        Dim Plan As VersuchsPlanungForm = Kind(Of VersuchsPlanungForm)()
        With Plan
            Seite(.TabControl1, 2)
            .ListBox2.SelectedIndex = 0
            .TextBox8.Text = "350"
            .TextBox9.Text = "1"
            .Button7.PerformClick()
            .ListBox2.SelectedIndex = 1
            .TextBox8.Text = "150"
            .Button7.PerformClick()
            Seite(.TabControl1, 1)
            .TextBox3.Text = "5"
            Seite(.TabControl1, 0)
            .Button15.PerformClick()
            Assert.Equal(3, .TabControl1.SelectedIndex)
            Assert.Equal(5, .DGV5.RowCount)
            Dim Xin(5), Yout(2) As String
            For i As Integer = 1 To 5
                ' Plan row 1 holds the inputs in columns 3 to 7 and the predicted first output in
                ' column 8. The net's outputs for those inputs must lie within 20 of each target.
                Xin(i) = CStr(.Versuchsplan(1, i + 2))
            Next
            model1.Netz1.NNFunction(Xin, Yout)
            Assert.Equal(CDbl(Yout(1)), CDbl(.Versuchsplan(1, 8)), 2)
            Assert.InRange(CDbl(Yout(1)), 330, 370)
            Assert.InRange(CDbl(Yout(2)), 130, 170)
            ' Rows 0 and 4 must differ in column 3, so the plan is not one repeated record.
            Assert.NotEqual(.DGV5.Rows(0).Cells(3).Value, .DGV5.Rows(4).Cells(3).Value)
            ' The export stops at the licence check.
            Seite(.TabControl1, 3)
            Assert.Contains(All_Labels(246, Language), Meldungen(Sub() .Button16.PerformClick()).Single())
        End With
    End Sub

    ''' <summary>
    ''' Cell 3 must be the count-weighted mean error. For example, 240 training records at 0.02 and
    ''' 60 test records at 0.03 give 6.6/300 = 0.022.
    ''' </summary>
    <Fact>
    Public Sub DynaSimOfTheExampleDataReportsTheErrorOfTheTrainingAndTestSets()
        BeispielTrainiert()
        Dim Lern As Double = model1.Netz1.LernSetRelativeError(1), Test As Double = model1.Netz1.TestSetRelativeError(1)
        Dim nL As Integer = model1.Netz1.LernSetCounts(1), nT As Integer = model1.Netz1.TestSetCounts(1)
        model1.DynaSim(model1.PatFile)
        Dim Sim As DynaSimForm = Kind(Of DynaSimForm)()
        With Sim.DataGridView1
            Assert.Equal("Festigkeit", .Rows(0).Cells(1).Value)
            Assert.Equal("300", .Rows(0).Cells(4).Value.ToString())
            Assert.Equal((nL * Lern + nT * Test) / (nL + nT), CDbl(.Rows(0).Cells(3).Value), 2)
            .Rows(1).Selected = True
        End With
        Sim.Button1.PerformClick()
        With Kind(Of VerlaufsPlotForm)()
            Assert.Equal(300, .PointsCount)
            ' Plot point 5 of series 1 must equal field index 7 of line index 5 in the pattern
            ' file.
            Assert.Equal(CSng(File.ReadAllLines(model1.PatFile)(5).Split(";"c)(7)), .YValues(1, 5))
        End With
    End Sub

End Class
