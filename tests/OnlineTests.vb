Imports System.IO

''' <summary>
''' The entries of the Online-Anwendungen menu and the EAI manager stop at the licence check; each
''' job is tried with the code behind it, the form created as the menu handler does.
''' </summary>
Public Class OnlineTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' The trained example's prediction of Festigkeit and Energie for a line of Beispiel.pat.
    ''' </summary>
    Private Shared Function Netz(ByVal Zeile As String) As Double()
        Dim Xin(5) As String, Yout(2) As String
        Array.Copy(Zeile.Split(";"c), 1, Xin, 1, 5)
        model1.Netz1.NNFunction(Xin, Yout)
        Return {CDbl(Yout(1)), CDbl(Yout(2))}
    End Function

    ''' <summary>
    ''' Records 1 to Anzahl of the example with a column Soll: the measured Festigkeit plus 30.
    ''' </summary>
    Private Shared Function Registerdatei(ByVal Anzahl As Integer) As String
        Dim Zeilen() As String = File.ReadAllLines(model1.PatFile)
        Dim Datei As String = Path.Combine(model1.path, "Register.pat")
        File.WriteAllLines(Datei, {Zeilen(0) & ";Soll"}.Concat(Zeilen.Skip(1).Take(Anzahl).
            Select(Function(z) z & ";" & CStr(CDbl(z.Split(";"c)(6)) + 30))))
        Return Datei
    End Function

    ''' <summary>
    ''' An online application made with its form and saved as Mna: the trained example, the register
    ''' file of Registerdatei, Festigkeit brought to the set point in column 9 by Temperatur within
    ''' 20..120.
    ''' </summary>
    Private Shared Sub Online(ByVal Register As String, ByVal Mna As String)
        ' As Neue Online-Anwendung does behind the licence check.
        OLAForm = New OnLineApplicationForm With {.MdiParent = mdi}
        OLAForm.Show()
        With OLAForm
            Dateiwahl(Path.Combine(model1.path, "Beispiel.dsc"), Sub() .Button4.PerformClick())
            Dateiwahl(Register, Sub() .Button27.PerformClick())
            ToolsTests.Seite(.TabControl1, 2)
            .ComboBox3.SelectedIndex = 8
            .Button1.PerformClick()
            ToolsTests.Seite(.TabControl1, 3)
            .TextBox1.Text = "20"
            .TextBox15.Text = "120"
            .Button3.PerformClick()
            ToolsTests.Seite(.TabControl1, 0)
            Dateiwahl(Mna, Sub() .Button15.PerformClick())
        End With
    End Sub

    ''' <summary>
    ''' The run page with a 10 ms clock, until the register file is through.
    ''' </summary>
    Private Shared Sub Ablauf()
        With OLAForm
            ToolsTests.Seite(.TabControl1, 4)
            .TextBox7.Text = "10"
            .Button22.PerformClick()
            Dim Ende As Date = Now.AddSeconds(60)
            Do While .Timer1.Enabled And Now < Ende
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End With
    End Sub

    <Fact>
    Public Sub AnOnlineApplicationRunsARegisterFileThroughItsController()
        BeispielTrainiert()
        Dim Register As String = Registerdatei(5)
        Dim Mna As String = Path.Combine(model1.path, "Online.mna")
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() mdi.ToolStripMenuItem1.PerformClick()).Single())
        Dim Texte As List(Of String) = Meldungen(
            Sub()
                Online(Register, Mna)
                Ablauf()
            End Sub)
        Assert.Empty(Texte)
        Assert.Equal(Mna, OLAForm.Text)
        Assert.Equal({"Festigkeit", "Energie"}, OLAForm.DGV5.Rows.Cast(Of DataGridViewRow).Where(Function(z) Not z.IsNewRow).Select(Function(z) CStr(z.Cells(1).Value)))
        Dim Aus() As String = File.ReadAllLines(Path.Combine(model1.path, "Beispiel_Output.txt"))
        Assert.Equal(6, Aus.Length)
        Assert.EndsWith("Soll;Festigkeit" & All_Labels(4037, Language) & ";Energie" & All_Labels(4037, Language) &
            ";Temperatur" & All_Labels(4038, Language), Aus(0))
        Dim Eingang() As String = File.ReadAllLines(Register)
        For r As Integer = 1 To 5
            Dim f() As String = Aus(r).Split(";"c)
            ' The prediction is the net's for the record; the controller's Temperatur brings the
            ' predicted Festigkeit to the set point: by README's formula, 30 / 1.5 = 20 degrees more.
            Assert.Equal(Netz(Eingang(r))(0), CDbl(f(9)), 3)
            ' Record 4 (112.5 degrees) would need more than the upper limit 120.
            Dim Stell As Double = CDbl(f(11))
            If r = 4 Then
                Assert.Equal(120.0, Stell)
                Continue For
            End If
            Assert.InRange(Stell - CDbl(f(1)), 14.0, 26.0)
            f(1) = CStr(Stell)
            Assert.InRange(Netz(String.Join(";", f))(0) - CDbl(f(8)), -1.0, 1.0)
        Next
        ' EvaluateRecord only predicts.
        OLAForm.EvaluateRecord = Eingang(3)
        Assert.Equal(Netz(Eingang(3))(1), OLAForm.PredictedVariable(2), 3)
    End Sub

    ''' <summary>
    ''' The user module Summe = 5 + Festigkeit + Energie (range 300..700), made with the editor and
    ''' saved as Datei.
    ''' </summary>
    Private Shared Sub Modul(ByVal Datei As String)
        UMAForm = New UserModuleApplicationForm With {.MdiParent = mdi}
        UMAForm.Show()
        With UMAForm
            Dim Namen() As String = {"Festigkeit", "Energie", "Summe"}
            For i As Integer = 0 To 2
                .DataGridView1.Rows(i).Cells(1).Value = Namen(i)
            Next
            .DataGridView1.Rows(2).Cells(2).Value = "300"
            .DataGridView1.Rows(2).Cells(3).Value = "700"
            .DataGridView2.Rows(0).Cells(1).Value = "5"
            .DataGridView2.Rows(0).Cells(3).Value = "1"
            Assert.Contains("Summe.mod", Meldungen(Sub() Dateiwahl(Datei, Sub() .Button1.PerformClick())).Single())
        End With
    End Sub

    <Fact>
    Public Sub AUserModuleIsCreatedSavedAndReopened()
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() mdi.NeuesUsermoduleToolStripMenuItem.PerformClick()).Single())
        Dim Datei As String = Path.Combine(Path.GetDirectoryName(Beispiel()), "Summe.mod")
        Modul(Datei)
        UMAForm.Close()
        ' As Usermodule öffnen does behind the licence check.
        UMAForm = New UserModuleApplicationForm With {.MdiParent = mdi}
        UMAForm.UMLoad(Datei)
        UMAForm.Show()
        With UMAForm
            Assert.Equal({"Festigkeit", "Energie", "Summe"}, .DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
            Assert.Equal(700.0, CDbl(.DataGridView1.Rows(2).Cells(3).Value))
            Assert.Equal("Summe", .DataGridView2.Rows(0).Cells(0).Value)
            Assert.Equal({5.0, 1.0, 1.0}, Enumerable.Range(1, 3).Select(Function(j) CDbl(.DataGridView2.Rows(0).Cells(j).Value)))
            Assert.Equal(0, .ComboBox1.SelectedIndex)
        End With
        Dim UM As New NNUserModule
        Assert.True(UM.UMLoadF(Datei))
        Dim Y(1) As String
        UM.nnfunction({"", "2", "3"}, Y)
        Assert.Equal("10", Y(1))
    End Sub

    <Fact>
    Public Sub ATwoNetApplicationIsComposedSavedReloadedAndPredictsAnInputFile()
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() mdi.NeueMultinetzanwendungToolStripMenuItem.PerformClick()).Single())
        BeispielTrainiert()
        Dim Summe As String = Path.Combine(model1.path, "Summe.mod")
        Modul(Summe)
        UMAForm.Close()
        ' Records 1 to 20 with the measured sum 5 + Festigkeit + Energie.
        Dim Zeilen() As String = File.ReadAllLines(model1.PatFile).Take(21).ToArray()
        Dim Eingabe As String = Path.Combine(model1.path, "Eingabe.pat")
        File.WriteAllLines(Eingabe, {Zeilen(0) & ";Summe"}.Concat(Zeilen.Skip(1).
            Select(Function(z) z & ";" & CStr(5 + CDbl(z.Split(";"c)(6)) + CDbl(z.Split(";"c)(7))))))
        Dim Mna As String = Path.Combine(model1.path, "Zwei.mna")
        ' As Neue Multinetz-Anwendung does behind the licence check.
        MNAForm = New MultiNetApplicationForm With {.MdiParent = mdi}
        MNAForm.Show()
        With MNAForm
            Dateiwahl(Path.Combine(model1.path, "Beispiel.dsc"), Sub() .Button1.PerformClick())
            Dateiwahl(Summe, Sub() .Button2.PerformClick())
            Dateiwahl(Summe, Sub() .Button2.PerformClick())
            .Button4.PerformClick()
            .DataGridView1.CurrentCell = .DataGridView1.Rows(2).Cells(0)
            Dateiwahl(Summe, Sub() .Button3.PerformClick())
            ' The module takes the net's two outputs.
            Assert.Equal(3, .DataGridView1.RowCount)
            Assert.Equal({"1", "0", "0", "1"}, Enumerable.Range(5, 4).Select(Function(j) CStr(.DataGridView1.Rows(2).Cells(j).Value)))
            ToolsTests.Seite(.TabControl1, 1)
            Dateiwahl(Eingabe, Sub() .Button6.PerformClick())
            Assert.Equal({0, 1, 2, 3, 4, 5, 0, 0, -1}, .DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(2).Value)))
            ToolsTests.Seite(.TabControl1, 0)
            Dateiwahl(Mna, Sub() .Button5.PerformClick())
        End With
        MNAForm.Close()
        ' As Multinetz-Anwendung öffnen does behind the licence check.
        MNAForm = New MultiNetApplicationForm With {.MdiParent = mdi}
        MNAForm.MNALoad(Mna)
        MNAForm.Show()
        Dim Ordner As String = ExcelOrdner()
        With MNAForm
            Assert.Equal({"Eingabe.pat", "Beispiel", "Summe"}, .DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
            ToolsTests.Seite(.TabControl1, 2)
            .CheckBox1.Checked = True
            .CheckBox2.Checked = True
            .CheckBox3.Checked = True
            Assert.Contains("Eingabe_Output.txt", Meldungen(Sub() .Button7.PerformClick()).Single())
        End With
        ' Record 7 by hand: the net's prediction, then the module's 5 + Festigkeit + Energie.
        Dim y() As Double = Netz(Zeilen(7))
        Dim f() As String = File.ReadAllLines(Path.Combine(model1.path, "Eingabe_Output.txt"))(7).Split(";"c)
        Dim Hand() As Double = {y(0), y(1), 5 + y(0) + y(1)}
        For j As Integer = 0 To 2
            Assert.Equal(Hand(j), CDbl(f(9 + j)), 3)
        Next
        Assert.Equal(5 + y(0) + y(1), CDbl(Mappe(Ordner).Worksheet(1).Cell(8, 9).Value), 3)
        ' Mean absolute deviation from the measured sum, and that in % of the range 300..700.
        Dim Abw As Double = Enumerable.Range(1, 20).Average(Function(r) Math.Abs(5 + Netz(Zeilen(r)).Sum() - CDbl(Zeilen(r).Split(";"c)(6)) - CDbl(Zeilen(r).Split(";"c)(7)) - 5))
        With MNAForm.DataGridView3.Rows(0)
            Assert.Equal("Summe", .Cells(1).Value)
            Assert.InRange(CDbl(.Cells(2).Value), 0.95, 1.0)
            Assert.Equal(100 * Abw / 400, CDbl(.Cells(3).Value), 3)
            Assert.Equal(Abw, CDbl(.Cells(4).Value), 3)
            Assert.Equal(20, CInt(.Cells(5).Value))
        End With
    End Sub

    <Fact>
    Public Sub AMultiNetApplicationLoadsIntoANewOnlineApplicationAndRunsItsInputFile()
        BeispielTrainiert()
        Dim Eingabe As String = Registerdatei(5)
        Dim Mna As String = Path.Combine(model1.path, "Eins.mna")
        ' Saved by the multi-net form behind the licence check: the net and its input file.
        MNAForm = New MultiNetApplicationForm With {.MdiParent = mdi}
        MNAForm.Show()
        With MNAForm
            Dateiwahl(Path.Combine(model1.path, "Beispiel.dsc"), Sub() .Button1.PerformClick())
            ToolsTests.Seite(.TabControl1, 1)
            Dateiwahl(Eingabe, Sub() .Button6.PerformClick())
            ToolsTests.Seite(.TabControl1, 0)
            Dateiwahl(Mna, Sub() .Button5.PerformClick())
        End With
        MNAForm.Close()
        ' As Neue Online-Anwendung does behind the licence check, then its MNA button.
        OLAForm = New OnLineApplicationForm With {.MdiParent = mdi}
        OLAForm.Show()
        Assert.Equal(All_Labels(4028, Language), Meldungen(Sub() Dateiwahl(Mna, Sub() OLAForm.Button26.PerformClick())).Single().Trim())
        Assert.Empty(Meldungen(AddressOf Ablauf))
        ' The last record of the input file, predicted as by the net.
        Assert.Equal(Netz(File.ReadAllLines(Eingabe)(5))(0), OLAForm.PredictedVariable(1), 3)
    End Sub

    ''' <summary>
    ''' A net in the chain is asked for its parent indices by NNToolNet's names.
    ''' </summary>
    <Fact>
    Public Sub TheChainsClassNumbersAndDerivativesWorkWithANet()
        BeispielTrainiert()
        Dim MNA As New NNToolMultiNet
        MNA.add_net(Path.Combine(model1.path, "Beispiel.dsc"))
        MNA.OutputNetNumber(1) = 1
        MNA.MultinetInit()
        Assert.Equal(0, MNA.AllOutputClnum(2))
        Dim Xin() As String = File.ReadAllLines(model1.PatFile)(1).Split(";"c)
        Dim Y(2) As String, D(2, 5) As Double
        MNA.MultiNetDeriv(Xin, Y, 0.01, D)
        ' By README's formula Festigkeit rises by 1.5 per degree.
        Assert.InRange(D(1, 1), 1.0, 2.0)
    End Sub

    <Fact>
    Public Sub TheAddInWorkbookHoldsTheNetsScalingsAndWeights()
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() mdi.EAI_ManagerToolStripMenuItem.PerformClick()).Single())
        BeispielTrainiert()
        Dim Dsc As String = Path.Combine(model1.path, "Beispiel.dsc")
        ' As the EAI manager entry does behind the licence check; the net is chosen from its file.
        EAIManagerForm = New EAI_Manager_Form With {.MdiParent = mdi}
        EAIManagerForm.Show()
        Dateiwahl(Dsc, Sub() EAIManagerForm.Button2.PerformClick())
        Assert.Contains(Path.Combine(model1.path, "LoadNet.xlsx"), Meldungen(Sub() EAIManagerForm.Button1.PerformClick()).Single().Replace("\", "/"))
        Dim Netz As New NNToolNet
        Assert.True(Netz.NNLoadF(Dsc))
        Dim m As Integer = Netz.InputNodeCount, n As Integer = Netz.HiddenNodesCount, l As Integer = Netz.OutputNodeCount
        Dim Blatt = New ClosedXML.Excel.XLWorkbook(Path.Combine(model1.path, "LoadNet.xlsx")).Worksheet(1)
        Dim Wert = Function(z As Integer, s As Integer) CDbl(Blatt.Cell(z, s).Value)
        Assert.Equal({7.0, CDbl(n), 2.0, 1.0}, Enumerable.Range(1, 4).Select(Function(s) Wert(3, s)))
        ' Temperatur (20 to 120 by README) is scaled linearly; Festigkeit is the first output node.
        Assert.Equal("Temperatur", Blatt.Cell(6, 2).GetString())
        Assert.Equal(1.0, Wert(6, 3))
        Assert.InRange(Wert(6, 4), 20.0, 25.0)
        Assert.InRange(Wert(6, 5), 115.0, 120.0)
        Assert.Equal("Festigkeit", Blatt.Cell(8 + m, 2).GetString())
        For i As Integer = 1 To m + 1
            For j As Integer = 1 To n
                Assert.Equal(Netz.InputToHiddenWeight(i, j), CSng(Wert(9 + m + l + i, j)))
            Next
        Next
        For i As Integer = 1 To n
            For j As Integer = 1 To l
                Assert.Equal(Netz.HiddenToOutputWeight(i, j), CSng(Wert(11 + m + l + m + 1 + i, j)))
            Next
        Next
    End Sub

    <Fact>
    Public Sub TheClosedLoopMovesTheControlledVariableToItsSetPoint()
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() mdi.ClosedLoopSimuMenuItem.PerformClick()).Single())
        BeispielTrainiert()
        Dim Mna As String = Path.Combine(model1.path, "Regelung.mna")
        Online(Registerdatei(1), Mna)
        OLAForm.Close()
        ' As the Closed Loop Simulation entry does behind the licence check.
        CLSForm = New ClosedLoopSimulationForm With {.MdiParent = mdi}
        CLSForm.Show()
        Dateiwahl(Mna, Sub() CLSForm.Button2.PerformClick())
        ' Record 1: Temperatur 67, Festigkeit 275.6, set point 305.6 in the file, 300 here.
        Dim Start() As String = File.ReadAllLines(model1.PatFile)(1).Split(";"c)
        With CLSForm
            Assert.Equal(305.6, CDbl(.DataGridView2.Rows(0).Cells(2).Value), 6)
            .DataGridView2.Rows(0).Cells(2).Value = "300"
            .TextBox1.Text = "12"
            .TextBox2.Text = "2"
            .Button1.PerformClick()
            Dim Wert = Function(k As Integer, s As Integer) CDbl(.DataGridView1.Rows(k - 1).Cells(s).Value)
            Assert.Equal(12, .DataGridView1.RowCount)
            ' A step moves Temperatur by a few degrees; by README's formula the set point needs about
            ' (300 - 275) / 1.5 = 17 more, reached within the steps.
            Assert.Equal(300.0, Wert(1, 1))
            Assert.InRange(Wert(1, 3) - 67, 0.5, 4.0)
            Assert.True(300 - Wert(1, 2) > 2)
            Assert.InRange(Wert(12, 2), 299.5, 300.5)
            Assert.InRange(Wert(12, 3) - 67, 12.0, 22.0)
            Start(1) = CStr(Wert(12, 3))
            Assert.Equal(Wert(12, 2), Netz(String.Join(";", Start))(0), 1)
            .Button3.PerformClick()
        End With
        With Kind(Of VerlaufsPlotForm)()
            Assert.Equal(2, .LinesCount)
            Assert.Equal(12, .PointsCount)
            Assert.Equal(300.0F, .YValues(1, 12))
        End With
    End Sub

End Class
