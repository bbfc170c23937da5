Imports System.IO
Imports System.Reflection

''' <summary>
''' These tests check start-up pieces: labels, defaults, path splitting and the options dialog.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ReadLabelsTakesGermanAndEnglishFromTheShippedFile()
        ReadLabels()
        Assert.Equal("&Datei", All_Labels(1, MultiLanguage.deutsch))
        Assert.Equal("&File", All_Labels(1, MultiLanguage.english))
        Assert.NotEqual("", All_Labels(4501, MultiLanguage.english))
        ' A label number with no entry gives an empty string instead of an error.
        Assert.Equal("", All_Labels(5000, MultiLanguage.deutsch))
    End Sub

    <Fact>
    Public Sub ReadDefaultsReadsTheShippedFileWhenTheUserHasNone()
        ' The user's defaults file is deleted first, so ReadDefaults has to fall back to the
        ' shipped file.
        File.Delete(FileIO.SpecialDirectories.CurrentUserApplicationData & "\defaults.def")
        ' ReadDefaults is not public, so it is called through reflection.
        GetType(ModelCreator).Assembly.GetType("NNTool_2024.MainModule").
            GetMethod("ReadDefaults", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Assert.Equal("None", DefPath)
        Assert.Equal(MultiLanguage.deutsch, CType(Language, MultiLanguage))
        Assert.True(defmininnere >= 1 And defmininnere <= defmaxinnere)
        Assert.True(defminlern <= defmaxlern And deftestsetanteil >= 2)
        Assert.True(DefMultiThreading)
        Assert.Equal(Color.Black.ToArgb, Linienfarbe(10))
        Assert.Equal("LoadNet.xls", LoadNetFileName)
    End Sub

    <Fact>
    Public Sub PathFunctionsSplitAtSlashesAsAtBackslashes()
        Assert.Equal("/home/u", PathFile("/home/u/x.pat"))
        Assert.Equal("x", AppFile("/home/u/x.pat"))
        Assert.Equal("/home/u", NNToolNet.pathfile("/home/u/x.pat"))
        ' The dot in the folder name must not be taken for the extension, so the result is "x"
        ' rather than part of the path.
        Assert.Equal("x", NNToolNet.appfile("/home/u.d/x.pat"))
        Assert.Equal("/home/u", DataRec.pathfile("/home/u/x.pat"))
        Assert.Equal("x", DataRec.appfile("/home/u/x.pat"))
    End Sub

    <Fact>
    Public Sub OptionsSavesTheLanguageAndRelabelsTheMainWindow()
        ReadLabels()
        Language = MultiLanguage.deutsch
        ' The program shows its main window before any menu entry can be used.
        mdi.Show()
        model1.ShowOptions()
        Dim Form As OptionsForm = Options1
        ' Row 2 of the grid holds the language, and row 3 holds the value that defmininnere takes.
        Form.DataGridView1.Rows(2).Cells(1).Value = "English"
        Form.DataGridView1.Rows(3).Cells(1).Value = "3"
        Form.Button1.PerformClick()
        Assert.Equal(MultiLanguage.english, CType(Language, MultiLanguage))
        Assert.Equal(3, defmininnere)
        Assert.Equal("&File", mdi.FileMenu.Text)
        ' The options are written to the user's defaults file, and its third and fourth lines hold
        ' the two changed values.
        Dim Saved() As String = File.ReadAllLines(FileIO.SpecialDirectories.CurrentUserApplicationData & "/defaults.def")
        Assert.Equal("4", Saved(2).Trim())
        Assert.Equal("3", Saved(3).Trim())
        Form.Dispose()
        ' The file is removed so that later reads of the defaults use the shipped file again.
        File.Delete(FileIO.SpecialDirectories.CurrentUserApplicationData & "/defaults.def")
    End Sub

End Class
