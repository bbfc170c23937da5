Imports System.IO

Public Class NetsTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' Columns 2 to 6 of the record go into Xin(1) to Xin(5), Xin(0) stays empty, and the outputs
    ''' come back in Yout(1) and Yout(2).
    ''' </summary>
    Private Function Prognose(ByVal Satz As Integer) As String()
        Dim Xin(5) As String, Yout(2) As String
        For i As Integer = 1 To 5
            Xin(i) = model1.Netz1.DataValue(Satz, i + 1)
        Next
        model1.Netz1.NNFunction(Xin, Yout)
        Return Yout
    End Function

    <Fact>
    Public Sub ASavedNetLoadsBackWithTheSamePredictionsAlsoFromTheRecentFiles()
        BeispielTrainiert()
        ' The weights are saved to seven digits, so the net is compared as loaded from its files.
        model1.DscFile = Path.Combine(model1.path, "Beispiel.dsc")
        model1.NetzLaden()
        Dim Vorher() As String = Prognose(17)
        Dim Ordner As String = Path.Combine(model1.path, "gespeichert")
        Directory.CreateDirectory(Ordner)
        Dim Dsc As String = Path.Combine(Ordner, "Kopie.dsc")
        ' The menu entries stop at the licence check; this is the code behind it.
        model1.NetzSpeichernUnter(Dsc)
        Assert.Equal(Dsc, mdi.LF1ToolStripMenuItem.Text)
        ' Clicking the recent entry gives exactly one message, so the net is loaded through
        ' DscFile and NetzLaden below instead.
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() mdi.LF1ToolStripMenuItem.PerformClick()).Single())

        ' A fresh net and AbBlenden before loading mean the asserted state comes from Kopie.dsc
        ' alone, including the application name taken from its file name.
        model1.Netz1 = New NNToolNet
        model1.AbBlenden()
        model1.DscFile = mdi.LF1ToolStripMenuItem.Text
        model1.NetzLaden()
        With model1.Netz1
            Assert.True(.NetzGeladen)
            Assert.Equal("Kopie", .applicationname)
            Assert.Equal(Vorher, Prognose(17))
            ' The 60 test records of the trained net are kept in the saved net.
            Assert.Equal(60, .TestSetCounts(1))
        End With
        Assert.True(mdi.AusreisserToolStripMenuItem.Enabled)
        Assert.True(mdi.NetzSpeichernUnterToolStripMenuItem.Enabled)
    End Sub

    <Fact>
    Public Sub AMissingOrDamagedNetGivesTheProgramsMessage()
        Dim Ordner As String = Path.GetDirectoryName(Beispiel())
        Dim Kaputt As String = Path.Combine(Ordner, "Beispiel.dsc")
        ' The first path holds text that is not a net and the second is never created; both must
        ' give the same single message, label 159 followed by the path.
        File.WriteAllText(Kaputt, "kein Netz")
        For Each Dsc As String In {Kaputt, Path.Combine(Ordner, "fehlt.dsc")}
            model1.DscFile = Dsc
            Assert.Equal(All_Labels(159, Language) & Dsc, Meldungen(Sub() model1.NetzLaden()).Single().Trim())
            Assert.False(model1.Netz1.NetzGeladen)
            Assert.False(mdi.AnalyseToolStripMenuItem.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub AValidationFileGivesItsGridAndBothPlots()
        BeispielTrainiert()
        Dim Vali As String = Path.ChangeExtension(model1.PatFile, "vali")
        Dim Zeilen() As String = File.ReadAllLines(model1.PatFile)
        ' The validation file holds the header and the first 40 records.
        File.WriteAllLines(Vali, Zeilen.Take(41))
        model1.ProgValidationset(Vali)
        With ValiForm.DGV1
            ' One row per output: row 1 shows the 40 records in column 7, and row 0 a value above
            ' 0.9 in column 2.
            Assert.Equal(2, .RowCount)
            Assert.Equal("40", CStr(.Rows(1).Cells(7).Value))
            Assert.True(CDbl(.Rows(0).Cells(2).Value) > 0.9)
            ' Selecting row 1 picks output 2, Energie; the plot values are Single, hence CSng on
            ' the measured column 7.
            .Rows(1).Selected = True
        End With
        ValiForm.Button1.PerformClick()
        Assert.Equal(40, Kind(Of ScatterPlotForm)().PointsCount)
        Assert.Equal(CSng(Zeilen(40).Split(";"c)(7)), Kind(Of ScatterPlotForm)()(40))
        ValiForm.Button5.PerformClick()
        With Kind(Of VerlaufsPlotForm)()
            Assert.Equal(2, .LinesCount)
            Assert.Equal(CSng(Zeilen(3).Split(";"c)(7)), .YValues(1, 3))
        End With
    End Sub

    <Fact>
    Public Sub TheOutlierListFindsRecordsMadeIntoOutliersAndWritesTheReducedFile()
        Dim Datei As String = Beispiel()
        Dim Zeilen() As String = File.ReadAllLines(Datei)
        ' Adding 150 to column 6 (Festigkeit) of records 25, 90 and 222 makes them outliers.
        Dim Ausreisser() As Integer = {25, 90, 222}
        For Each Satz As Integer In Ausreisser
            Dim Felder() As String = Zeilen(Satz).Split(";"c)
            Felder(6) = CStr(CDbl(Felder(6)) + 150)
            Zeilen(Satz) = String.Join(";", Felder)
        Next
        File.WriteAllLines(Datei, Zeilen)
        model1.PatFile = Datei
        model1.LoadPatfile()
        model1.Netz1.Kennung(1)
        model1.Analyse()
        Analyseform1.DataGridView1.Rows(6).Selected = True
        Analyseform1.Button2.PerformClick()
        model1.Netz1.MultiThreading = True
        model1.StartLernen()

        mdi.AusreisserToolStripMenuItem.PerformClick()
        Dim Liste As AusreisserForm = Kind(Of AusreisserForm)()
        ' Rows whose column 6 exceeds 20 are taken as found; Assert.Equal compares in order, so
        ' the three must come in record order.
        Dim Gefunden = Liste.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) CDbl(r.Cells(6).Value) > 20).
            Select(Function(r) CInt(r.Cells(1).Value)).ToArray()
        Assert.Equal(Ausreisser, Gefunden)

        ' The rows of a sorted grid mark their own entries.
        Liste.DataGridView1.Sort(Liste.DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Descending)
        For Each Zeile As DataGridViewRow In Liste.DataGridView1.Rows
            Zeile.Selected = Gefunden.Contains(CInt(Zeile.Cells(1).Value))
        Next
        Liste.Button2.PerformClick()
        ' TextBox3 shows the three marked entries, and their record numbers, sorted, are the three
        ' outliers.
        Assert.Equal("3", Liste.TextBox3.Text)
        Assert.Equal(Ausreisser, Enumerable.Range(1, model1.Netz1.AusreisserListenLaenge).
            Where(Function(k) model1.Netz1.AusreisserListe(k).Status > 0).Select(Function(k) CInt(model1.Netz1.AusreisserListe(k).SatzNr)).OrderBy(Function(k) k))
        Liste.DataGridView1.Rows(0).Selected = True
        Liste.Button3.PerformClick()
        ' Row 0 after the descending sort is the highest record; the count falls to 2 only if that
        ' row was one of the marked outliers.
        Assert.Equal(If(Gefunden.Contains(CInt(Liste.DataGridView1.Rows(0).Cells(1).Value)), "2", "3"), Liste.TextBox3.Text)
        Assert.Contains(All_Labels(246, Language), Meldungen(Sub() Liste.Button4.PerformClick()).Single())

        ' The reduced file is named from TextBox4 and lies in the model folder.
        Dim Redu As String = Path.Combine(model1.path, Liste.TextBox4.Text & ".pat")
        Assert.True(model1.Netz1.GenerateReducedPatFileF(Redu))
        Dim Neu() As String = File.ReadAllLines(Redu)
        ' Every marked record has column 6 emptied in the reduced file, and an unmarked record
        ' such as record 1 is unchanged.
        Dim Leer = Enumerable.Range(1, 300).Where(Function(k) Neu(k).Split(";"c)(6) = "").ToArray()
        Assert.Equal(Enumerable.Range(1, model1.Netz1.AusreisserListenLaenge).
            Where(Function(k) model1.Netz1.AusreisserListe(k).Status > 0).Select(Function(k) model1.Netz1.AusreisserListe(k).SatzNr).OrderBy(Function(k) k), Leer)
        Assert.Equal(Zeilen(1), Neu(1))
    End Sub

End Class
