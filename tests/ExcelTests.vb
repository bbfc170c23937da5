Imports System.IO
Imports ClosedXML.Excel

''' <summary>
''' Ordner is the folder from ExcelOrdner, which each check hands to Mappe to open the workbook that
''' was produced.
''' </summary>
Public Class ExcelTests

    Private ReadOnly Ordner As String

    Public Sub New()
        Starten()
        Ordner = ExcelOrdner()
    End Sub

    ''' <summary>
    ''' The export the job's code makes behind the licence check: its data field, then the sheet.
    ''' </summary>
    Private Sub Export(ByVal Datenfeld As String, ByVal Blatt As String)
        ' Feld starts as a 2 x 2 array, and Zeilen and Spalten start at 0; the reflected method
        ' may replace all three.
        Dim Feld(1, 1) As Object
        Dim Zeilen, Spalten As Integer
        Dim Args() As Object = {Feld, Zeilen, Spalten}
        ' The method is looked up by name among the module's non-public shared members; a wrong
        ' name gives Nothing and Invoke then throws a NullReferenceException.
        GetType(ModelCreator).Assembly.GetType("NNTool_2024.ExcelCommunicationModule").
            GetMethod(Datenfeld, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Args)
        ' Results are read back from Args, because Invoke writes ByRef results into the argument
        ' array and not into the locals.
        ObjectArrayToExcel(CType(Args(0), Object(,)), CInt(Args(1)), CInt(Args(2)), Blatt)
    End Sub

    <Fact>
    Public Sub TheExcelButtonShowsAnEmptyWorkbook()
        mdi.ExcelToolStripMenuItem.PerformClick()
        Using Buch = Mappe(Ordner)
            ' The workbook shown has a single sheet whose first cell is empty.
            Assert.Equal(1, Buch.Worksheets.Count)
            Assert.True(Buch.Worksheet(1).Cell(1, 1).IsEmpty())
        End Using
    End Sub

    <Fact>
    Public Sub OpeningAnXlsxOrAnXlsFileLoadsItsDataSheet()
        Dim Xlsx As String = Path.Combine(Ordner, "Versuch.xlsx")
        Using Buch As New XLWorkbook()
            Dim Blatt = Buch.Worksheets.Add("Daten")
            Blatt.Cell(1, 1).Value = "a" : Blatt.Cell(1, 2).Value = "b"
            ' Rows 2 to 31 give 30 records, with b = r * 0.5, so the last record (row 31) has b =
            ' 15.5.
            For r = 2 To 31
                Blatt.Cell(r, 1).Value = r : Blatt.Cell(r, 2).Value = r * 0.5
            Next
            Buch.SaveAs(Xlsx)
        End Using
        ' Constructing the viewer is enough to load the file into the net and the grid; it is
        ' never shown.
        Dim Viewer As New ExcelViewerForm(Xlsx)
        Assert.Equal(30, model1.Netz1.NNDatages)
        Assert.Equal("b", model1.Netz1.ParameterNames(2))
        Assert.Equal(15.5, CDbl(model1.Netz1.DataValue(30, 2)))
        Assert.Equal(30, DBForm.DGV1.RowCount)

        Dim Xls As String = Path.Combine(Ordner, "Messung.xls")
        ' Messung.xls comes from the data folder beside the test binaries; opening it also writes
        ' Messung.pat beside the copy.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", "Messung.xls"), Xls)
        Viewer = New ExcelViewerForm(Xls)
        Assert.Equal(25, model1.Netz1.NNDatages)
        Assert.Equal("Ausbeute", model1.Netz1.ParameterNames(4))
        Assert.Equal("C01", model1.Netz1.DataValue(1, 1))
        Assert.True(File.Exists(Path.Combine(Ordner, "Messung.pat")))
    End Sub

    <Fact>
    Public Sub AutoDokuDocumentsTheModelBesideItsFiles()
        BeispielTrainiert()
        mdi.AutodokuToolStripMenuItem.PerformClick()
        ' The documentation workbook is named after the application with _AutoDoku, and its sheets
        ' are named by labels in the current language.
        Using Buch As New XLWorkbook(Path.Combine(model1.path, "Beispiel_AutoDoku.xlsx"))
            Assert.Equal(All_Labels(50, Language), Buch.Worksheet(All_Labels(505, Language)).Cell(1, 1).GetString())
            ' Both sides go through Sformat with 4 digits, so rounding in the cell does not affect
            ' the comparison.
            Assert.Equal(Sformat(model1.Netz1.NNMittel(2), 4), Sformat(Buch.Worksheet(All_Labels(2199, Language)).Cell(4, 5).GetDouble(), 4))
            Assert.Equal("Festigkeit", Buch.Worksheet(All_Labels(932, Language)).Cell(4, 1).GetString())
            Assert.Equal("X", Buch.Worksheet(All_Labels(932, Language)).Cell(4, 2).GetString())
            With Buch.Worksheet(All_Labels(929, Language))
                Assert.Equal(model1.Netz1.LernSetCounts(1), .Cell(4, 2).GetDouble())
                Assert.Equal(XFormat(model1.Netz1.TestSetCorrelation(2), 4), .Cell(5, 7).GetDouble(), 4)
            End With
            Assert.Equal(model1.Netz1.MaxInnerNodes, Buch.Worksheet(All_Labels(2248, Language)).Cell(4, 2).GetDouble())
        End Using
    End Sub

    <Fact>
    Public Sub LearnAndTestSetExportsHoldMeasuredAndPredictedValues()
        BeispielTrainiert()
        ' The test set goes to a sheet named by label 503; row 2 holds the first test record,
        ' compared to 4 decimals.
        Export("TestSetToExcelDatafield", All_Labels(503, Language))
        Using Buch = Mappe(Ordner)
            With Buch.Worksheet(1)
                Assert.Equal(All_Labels(503, Language), .Name)
                Assert.Equal("Festigkeit" & All_Labels(501, Language), .Cell(1, 1).GetString())
                Assert.Equal(CDbl(model1.Netz1.TestSetResults(1, 1)), .Cell(2, 1).GetDouble(), 4)
                Assert.Equal(CDbl(model1.Netz1.TestSetResults(1, 4)), .Cell(2, 4).GetDouble(), 4)
            End With
        End Using
        Export("PatFileToExcelDatafield", "PatFile")
        Using Buch = Mappe(Ordner)
            Assert.Equal("PatFile", Buch.Worksheet(1).Name)
            Assert.False(Buch.Worksheet(1).Cell(2, 1).IsEmpty())
        End Using
    End Sub

    <Fact>
    Public Sub OutlierListAndSingleRecordPredictionsGoIntoWorkbooks()
        BeispielTrainiert()
        ' The outlier list for output 1 is computed before it is exported; cell (2, 2) holds the
        ' record number of the first entry.
        model1.Netz1.CalcAusreisserListeF(1)
        AusreisserListe()
        Using Buch = Mappe(Ordner)
            Assert.Equal("Ausreisserliste", Buch.Worksheet(1).Name)
            Assert.Equal(model1.Netz1.AusreisserListe(1).SatzNr, Buch.Worksheet(1).Cell(2, 2).GetDouble())
        End Using

        ' Index 0 of Xin is left empty and indices 1 to 5 hold the inputs; Yout receives the two
        ' outputs at indices 1 and 2.
        Dim Xin() As String = {"", "70", "5", "1500", "50", "Stahl"}
        Dim Yout(2) As String
        model1.Netz1.NNFunction(Xin, Yout)
        SingleSetPrognose(Xin)
        Using Buch = Mappe(Ordner)
            With Buch.Worksheet(1)
                Assert.Equal("Temperatur", .Cell(2, 1).GetString())
                Assert.Equal(XFormat(Yout(1), 3), .Cell(11, 2).GetDouble(), 3)
            End With
        End Using

        ' After two multi-line predictions exactly one xlsx file is in the model folder, otherwise
        ' Single throws.
        MultiLinePrognose("1", Xin)
        MultiLinePrognose("2", Xin)
        Dim Datei As String = Directory.GetFiles(model1.path, "*.xlsx").Single()
        Using Buch As New XLWorkbook(Datei)
            Assert.Equal("Temperatur", Buch.Worksheet(1).Cell(1, 3).GetString())
            Assert.Equal(XFormat(Yout(2), 3), Buch.Worksheet(1).Cell(2, 9).GetDouble(), 3)
        End Using
    End Sub

    <Fact>
    Public Sub TheValidationSetGoesIntoAWorkbookLikeTheTestSet()
        BeispielTrainiert()
        ' The example data itself serves as the validation set, so the sheet has 300 rows under
        ' its header, and cell (2, 1) is record 1's Festigkeit, 275.6.
        Dim Vali As String = Path.ChangeExtension(model1.PatFile, "vali")
        File.Copy(model1.PatFile, Vali)
        ' The menu entry stops at the licence check; this is the code behind it.
        model1.ProgValidationset(Vali)
        ValiForm.Button3.PerformClick()
        Using Buch = Mappe(Ordner)
            With Buch.Worksheet("Validationset")
                Assert.Equal("Energie" & All_Labels(502, Language), .Cell(1, 4).GetString())
                Assert.Equal(275.6, .Cell(2, 1).GetDouble(), 3)
                Assert.Equal(300, .RowsUsed().Count() - 1)
            End With
        End Using
    End Sub

End Class
