Imports System.IO

''' <summary>
''' xUnit builds a new instance for every fact, so Starten runs before each test here and none of
''' them relies on state left by another.
''' </summary>
Public Class DataToolsTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' The .pat files read here keep their header at index 0, so index k of the returned array is
    ''' record k; Sauber(40) below is the line of R40.
    ''' </summary>
    Private Shared Function Zeilen(ByVal Datei As String) As String()
        Return File.ReadAllLines(Datei)
    End Function

    <Fact>
    Public Sub TheDataFilterRemovesTheRecordsAndParametersMadeBad()
        Dim Ordner As String = Path.GetDirectoryName(Beispiel())
        Dim Roh As String = Path.Combine(Ordner, "roh.pat")
        ' The fixed seed 3 makes the spitze values the same on every run.
        Dim r As New Random(3)
        ' Five columns: a rises by 0.5 per record, konstant is always 7, spitze is noise between
        ' 10 and 11 with one peak, and luecken is 1 for records 1 to 20 and empty after.
        Dim Datei As New List(Of String) From {"Nr;a;konstant;spitze;luecken"}
        For i As Integer = 1 To 100
            ' Record 40 gets 500, far above the other values, which all lie between 10.000 and
            ' 11.000.
            Dim Spitze As String = If(i = 40, "500", (10 + r.NextDouble()).ToString("0.000"))
            ' a is i * 0.5, so R40 has a = 20.0 and R90 has a = 45.0.
            Datei.Add(String.Join(";", "R" & i, (i * 0.5).ToString("0.0"), "7", Spitze, If(i <= 20, "1", "")))
        Next
        File.WriteAllLines(Roh, Datei)
        mdi.DatenFileFilterToolStripMenuItem.PerformClick()
        Dim Form As DataFilterForm = Kind(Of DataFilterForm)()
        With Form
            Dateiwahl(Roh, Sub() .Button1.PerformClick())
            ' Loading the raw file gives four grid rows; rows 1 to 3 are indexed below.
            Assert.Equal(4, .DataGridView1.RowCount)
            .Button3.PerformClick()
            .Button4.PerformClick()
            .Button6.PerformClick()
            ' After the three clicks, rows 1 and 3 share one label and row 2 gets another; the
            ' cleaned file keeps a and spitze but drops konstant and luecken.
            Assert.Equal(All_Labels(269, Language), .DataGridView1.Rows(1).Cells(9).Value)
            Assert.Equal(All_Labels(269, Language), .DataGridView1.Rows(3).Cells(9).Value)
            Assert.Equal(All_Labels(268, Language), .DataGridView1.Rows(2).Cells(9).Value)
            ' With the range 0 to 40, a first exceeds 40 at record 81 (81 * 0.5 = 40.5), so
            ' records 81 to 100 are the ones emptied.
            .ComboBox1.SelectedIndex = 0
            .TextBox2.Text = "0"
            .TextBox3.Text = "40"
            .Button2.PerformClick()
            .Button8.PerformClick()
        End With
        ' The cleaned file is written beside the raw one, with _clean added to its name.
        Dim Sauber() As String = Zeilen(Path.Combine(Ordner, "roh_clean.pat"))
        Assert.Equal("Nr;a;spitze", Sauber(0))
        ' 101 lines means the header plus all 100 records: emptied records stay in the file as
        ' lines rather than being dropped.
        Assert.Equal(101, Sauber.Length)
        ' The peak is blanked, records with a above 40 lose their values.
        Assert.Equal("R40;20.0;", Sauber(40))
        ' R90 has a = 45, above 40, so both kept columns are empty.
        Assert.Equal("R90;;", Sauber(90))
        ' The cleaned file also ends up loaded into the net, with its 100 records.
        Assert.Equal(100, model1.Netz1.NNDatages)
        Assert.Equal("K", model1.Netz1.NNEA(1))
    End Sub

    <Fact>
    Public Sub TwoDataFilesAreJoinedAndLoaded()
        Dim Erste As String = Beispiel()
        Dim Zweite As String = Path.Combine(Path.GetDirectoryName(Erste), "zwei.pat")
        ' zwei.pat holds the example's header and its first 10 records.
        File.WriteAllLines(Zweite, Zeilen(Erste).Take(11))
        ' A file with its header alone adds no record.
        Dim Leer As String = Path.Combine(Path.GetDirectoryName(Erste), "leer.pat")
        File.WriteAllLines(Leer, Zeilen(Erste).Take(1))
        ' The menu entry stops at the licence check; this is the code behind it.
        model1.PatFilesVerketten()
        Dim Form As PatFilesVerkettenForm = Kind(Of PatFilesVerkettenForm)()
        ' The files are chosen in this order: the example with 300 records, the empty file with 0,
        ' then zwei with 10, giving 300 + 0 + 10 = 310.
        Dateiwahl(Erste, Sub() Form.Button1.PerformClick())
        Dateiwahl(Leer, Sub() Form.Button1.PerformClick())
        Dateiwahl(Zweite, Sub() Form.Button1.PerformClick())
        Assert.Equal("310", Form.TextBox2.Text)
        ' Button3 yields exactly one message, and Single fails on none or several; Button4 yields
        ' none and loads the joined 310 records.
        Assert.Contains(All_Labels(3971, Language), Meldungen(Sub() Form.Button3.PerformClick()).Single())
        Assert.Empty(Meldungen(Sub() Form.Button4.PerformClick()))
        Assert.Equal(310, model1.Netz1.NNDatages)
        ' Record 301 is the first record of zwei, so the joined data appends zwei's records after
        ' the example's 300.
        Assert.Equal(Zeilen(Zweite)(1).Split(";"c)(0), model1.Netz1.DataValue(301, 1))
    End Sub

    <Fact>
    Public Sub AReducedFileHoldsEveryNthRecordOfTheRange()
        Dim Quelle As String = Beispiel()
        model1.PatFileReduzieren()
        Dim Form As PatFilesReduzierenForm = Kind(Of PatFilesReduzierenForm)()
        Dateiwahl(Quelle, Sub() Form.Button1.PerformClick())
        ' The source file has 300 records.
        Assert.Equal("300", Form.TextBox2.Text)
        ' Range 11 to 100 with step 3 keeps records 11, 14, ..., 98, which is (98 - 11) / 3 + 1 =
        ' 30 records; Alt(11) and Alt(98) below are the first and last of them.
        Form.TextBox3.Text = "11"
        Form.TextBox4.Text = "100"
        Form.TextBox5.Text = "3"
        ' Messages from Button2 are collected and not checked.
        Meldungen(Sub() Form.Button2.PerformClick())
        Form.Button3.PerformClick()
        Dim Alt() As String = Zeilen(Quelle)
        Assert.Equal(30, model1.Netz1.NNDatages)
        Assert.Equal(Alt(11).Split(";"c)(0), model1.Netz1.DataValue(1, 1))
        Assert.Equal(Alt(98).Split(";"c)(0), model1.Netz1.DataValue(30, 1))
    End Sub

    <Fact>
    Public Sub SmoothingAveragesTheChosenParameterOverTheWindow()
        model1.PatFile = Beispiel()
        model1.LoadPatfile()
        model1.Netz1.Kennung(1)
        ' Alt is zero-based, so Alt(k - 1) holds parameter 2 of record k.
        Dim Alt = Enumerable.Range(1, 300).Select(Function(k) CDbl(model1.Netz1.DataValue(k, 2))).ToArray()
        Dim Material As String = model1.Netz1.DataValue(5, 6)
        model1.ParameterGlaetten()
        Dim Form As ParameterGlaettenForm = Kind(Of ParameterGlaettenForm)()
        ' Nr and Material are not offered.
        Assert.Equal(6, Form.CheckedListBox1.Items.Count)
        ' Item 0 is parameter 2, the first column after Nr, which is the column whose values are
        ' checked below.
        Form.CheckedListBox1.SetItemChecked(0, True)
        Form.TextBox1.Text = "3"
        Meldungen(Sub() Form.Button1.PerformClick())
        Form.Button2.PerformClick()
        With model1.Netz1
            ' Window 3 centred on record 5 averages records 4, 5 and 6 (Alt(3) to Alt(5)); record
            ' 1 has no predecessor, so only records 1 and 2 are averaged.
            Assert.Equal((Alt(3) + Alt(4) + Alt(5)) / 3, CDbl(.DataValue(5, 2)), 6)
            Assert.Equal((Alt(0) + Alt(1)) / 2, CDbl(.DataValue(1, 2)), 6)
            ' Columns not chosen, here Material and Nr, keep their values.
            Assert.Equal(Material, .DataValue(5, 6))
            Assert.Equal("P0005", .DataValue(5, 1))
        End With
    End Sub

    <Fact>
    Public Sub ABatchFileOfTheModelReproducesItInBatchMode()
        ' A folder with capitals, as the default data folder NN-Tool.
        BeispielAnalysiert("NN-Tool")
        With model1.Netz1
            ' Each setting made here is checked again after the batch reload: outputs 7 and 8,
            ' passive 5, a log transform on 4, and input 1 not assigned to output 3.
            .Ausgang(7)
            .Ausgang(8)
            .Passiv(5)
            .LogTrafo(4)
            .NNIOZuordnung(1, 3) = 0
            .MultiThreading = True
        End With
        model1.StartLernen()
        Dim Cob As String = Path.Combine(model1.path, "Modell.cob")
        ' The batch file Modell.cob is written into the model folder.
        Dateiwahl(Cob, Sub() model1.CreateBatchFile())
        Dim Befehle() As String = Zeilen(Cob)
        ' Contains on a string array compares whole lines, so each command must be a line of its
        ' own, and !io-zuordnung_mono must not appear as a line.
        Assert.Contains("!transformationstype", Befehle)
        Assert.Contains("!io-zuordnung", Befehle)
        Assert.DoesNotContain("!io-zuordnung_mono", Befehle)

        ' A .cob on the command line stops at the licence check; this is the code behind it.
        Dim Ordner As String = ExcelOrdner()
        ' A fresh net means everything asserted after BatchMode comes from the batch file, not
        ' from the net trained above.
        model1.Netz1 = New NNToolNet
        model1.CobFile = Cob
        model1.BatchMode()
        With model1.Netz1
            Assert.True(.NetzGeladen)
            Assert.Equal("K", .NNEA(1))
            Assert.Equal("A", .NNEA(7))
            Assert.Equal("A", .NNEA(8))
            Assert.Equal("P", .NNAP(5))
            Assert.Equal("Log", .TrafoType(4))
            Assert.Equal(0, .NNIOZuordnung(1, 3))
            ' Only the one assignment was cleared; its neighbour for input 2 stays 1.
            Assert.Equal(1, .NNIOZuordnung(2, 3))
            Assert.True(.TestSetCorrelation(1) > 0.9)
        End With
        Assert.True(mdi.AusreisserToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub BatchModeRunsTheLastCommandOfAFile()
        Dim Datei As String = Beispiel()
        Dim Cob As String = Path.ChangeExtension(Datei, "cob")
        ' Command lines starting with ! alternate with their value lines; the data-file command
        ' comes last, and its 300 records are what gets loaded.
        File.WriteAllLines(Cob, {"!path", Path.GetDirectoryName(Datei), "!application", "Beispiel", "!datenfile_oeffnen", "Beispiel"})
        model1.CobFile = Cob
        model1.BatchMode()
        Assert.Equal(300, model1.Netz1.NNDatages)
    End Sub

End Class
