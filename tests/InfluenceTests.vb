Imports System.IO

''' <summary>
''' Each test trains the example and reads influences from grids and plots, relying on how the
''' example's outputs depend on its inputs.
''' </summary>
Public Class InfluenceTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' Column Nr of every grid row is converted with CDbl, which throws on a cell that does not
    ''' convert.
    ''' </summary>
    Private Function Spalte(ByVal Gitter As DataGridView, ByVal Nr As Integer) As Double()
        Return Gitter.Rows.Cast(Of DataGridViewRow).Select(Function(r) CDbl(r.Cells(Nr).Value)).ToArray()
    End Function

    <Fact>
    Public Sub TheInfluenceGridRanksTheInputsTheWayTheDataWasMade()
        BeispielTrainiert()
        mdi.EinflussanalyseToolStripMenuItem.PerformClick()
        With Kind(Of EinflussAnalyseForm)().DataGridView1
            Assert.Equal(model1.Netz1.InputNodeCount, .RowCount)
            ' Row 3 is Feuchte, row 1 is Druck and row 0 is Temperatur; column 5 holds influences
            ' on Festigkeit and column 9 influences on Energie.
            Assert.Equal("Feuchte", .Rows(3).Cells(1).Value)
            ' Festigkeit does not depend on Feuchte, Energie not on Temperatur; Druck lowers Festigkeit.
            Dim Festigkeit() As Double = Spalte(Kind(Of EinflussAnalyseForm)().DataGridView1, 5)
            Assert.Equal(Festigkeit.Min(), Festigkeit(3))
            Assert.True(CDbl(.Rows(1).Cells(3).Value) < 0)
            Dim Energie() As Double = Spalte(Kind(Of EinflussAnalyseForm)().DataGridView1, 9)
            Assert.Equal(Energie.Take(4).Min(), Energie(0))
            ' Grid row 2 is input 3, and Energie is output 2.
            Assert.Equal(Sformat(model1.Netz1.NormInfluenceAbs(3, 2), 4), .Rows(2).Cells(9).Value)
        End With
    End Sub

    <Fact>
    Public Sub TheInfluencePlotShowsTheInfluencesAndTheResponseToOneInput()
        BeispielTrainiert()
        mdi.EinflussplotToolStripMenuItem.PerformClick()
        Dim Auswahl As EinflussPlotForm = Kind(Of EinflussPlotForm)()
        ' The influence plot has one point per input; YValues(1, 2) is input 2's normed influence
        ' on output 1.
        Auswahl.Button1.PerformClick()
        With Kind(Of VerlaufsPlotForm)()
            Assert.Equal(model1.Netz1.InputNodeCount, .PointsCount)
            Assert.Equal(model1.Netz1.NormInfluence(2, 1), .YValues(1, 2))
        End With
        ' Index 1 picks input 2, Druck: the response curve has 50 points and ends at the largest
        ' value of input 2.
        Auswahl.ComboBox2.SelectedIndex = 1
        Auswahl.Button2.PerformClick()
        With Kind(Of ScatterPlotForm)()
            Assert.Equal(50, .PointsCount)
            Assert.Equal(model1.Netz1.InputMax(2), .XValues(50), 3)
            ' Festigkeit falls by 8 per unit of Druck.
            Assert.InRange(.A1Coeff, -12, -4)
        End With
    End Sub

    <Fact>
    Public Sub AnInputOptimisationRunSwitchesOffTheInputThatDoesNotEnterFirst()
        ExcelOrdner()
        BeispielTrainiert()
        mdi.InputOptimierungslaufToolStripMenuItem.PerformClick()
        Dim Lauf As InputOptimizationForm = Kind(Of InputOptimizationForm)()
        ' With 2 set here, the run switches off input 4, Feuchte, for output 1, both in its
        ' history and in the net's assignment.
        Lauf.TextBox1.Text = "2"
        Lauf.Button1.PerformClick()
        Assert.Equal(1, Lauf.IOSwitchOffHistory(1, 4))
        Assert.Equal(0, model1.Netz1.NNIOZuordnung(1, 4))
        Assert.Equal(6, Lauf.DataGridView2.RowCount)
        Assert.Equal("1", Lauf.DataGridView2.Rows(4).Cells(8).Value)
        ' The run leaves InpOptRun False, and writes its workbook named after the application with
        ' _Input_Optimization.
        Assert.False(model1.InpOptRun)
        Using Buch As New ClosedXML.Excel.XLWorkbook(Path.Combine(model1.path, "Beispiel_Input_Optimization.xlsx"))
            Assert.Equal(All_Labels(2213, Language), Buch.Worksheet(All_Labels(505, Language)).Cell(1, 1).GetString())
            With Buch.Worksheet(All_Labels(3308, Language))
                Assert.Equal("Festigkeit", .Cell(3, 1).GetString())
                Assert.Equal(Lauf.ResultField(2, 6), .Cell(4, 7).GetString())
            End With
        End Using
    End Sub

End Class
