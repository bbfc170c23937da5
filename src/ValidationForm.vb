' Reads a semicolon-separated validation file, runs it through the current model's network and
' shows quality figures for each output in a grid, with buttons for plots and export. The
' constructor sets the order of work. First the labels are set. LoadFile then fills AData and
' DataCount from the file, and SetDelays rebuilds AData per network parameter.
' PrognoseValidationSet computes the statistics arrays, and the grid is filled only when that step
' succeeds. The ValiSet arrays are indexed from 1 by output number and are shared by the grid, the
' plots and the export. ValiFormCounter goes up on construction and down on disposal.
Partial Public Class ValidationForm


    Private ValiFile As String
    Private DataCount As Integer
    ''' <summary>
    ''' Rows and columns start at 1. After LoadFile the columns are file columns. After SetDelays
    ''' they are network parameters.
    ''' </summary>
    Private AData(,) As String
    ''' <summary>
    ''' True only when CalcValiSetF reported success. The grid and the plots depend on it.
    ''' </summary>
    Private ValiL As Boolean

    Private ValiSetCount() As Integer
    Private ValiSetRelErr() As Double
    Private ValiSetAbsErr() As Double
    Private ValiSetKorr() As Double
    Private ValiSetAKoeff() As Double
    Private ValiSetBKoeff() As Double
    Private ValiSetResults(,) As String
    Private ValiSetPointer(,) As Integer


    Public Sub New(ByVal filename As String)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Counts open instances. The Disposed handler lowers it again.
        ValiFormCounter += 1

        'Labels
        Call SetLabels()

        ValiFile = filename
        ' LoadFile must run first, because the prediction reads AData and DataCount.
        Call LoadFile()
        Call PrognoseValidationSet()
        If ValiL Then Call ValidationResultsAusgabe()
        Me.Text = Me.Text & " - " & filename
    End Sub

    Private Sub ValidationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ValiFormCounter -= 1
    End Sub
    Public Sub LoadFile()

        Dim StReader As New System.IO.StreamReader(ValiFile)
        Dim TempString, TempResult() As String
        Dim row, col, i, spazahl As Integer
        Dim netz1 As NNToolNet
        Dim achtung As Integer = 0

        Try
            DataCount = 0

            ' Counts the lines up to the last non-empty one, header included, so empty last lines
            ' are no records. The header is subtracted afterwards. An empty file therefore gives
            ' DataCount 0, and no rows are read.
            Do
                row += 1
                If StReader.ReadLine() <> "" Or row = 1 Then DataCount = row
            Loop Until StReader.EndOfStream

            StReader.Close()


            DataCount -= 1

            netz1 = model1.Netz1
            ' Index 0 of both dimensions stays unused, and the width follows the network's column
            ' count.
            ReDim AData(DataCount, netz1.spaltenzahl)

            StReader = New System.IO.StreamReader(ValiFile)

            TempString = StReader.ReadLine() 'Kopfzeile

            For row = 1 To DataCount
                TempString = StReader.ReadLine
                TempResult = Split(TempString, ";")
                spazahl = netz1.spaltenzahl
                For col = 1 To spazahl
                    ' A line with fewer fields than spaltenzahl raises an index error. It lands in
                    ' the Catch below, so later rows stay empty.
                    AData(row, col) = TempResult(col - 1)
                Next col
            Next row
            StReader.Close()
            netz1 = Nothing

        Catch
            StReader.Close()
            ' After a read failure the message is shown and the code goes on. SetDelays and the
            ' count still run on whatever AData holds.
            MsgBox(All_Labels(949, Language))
        End Try

        'Anzahl fehlender Zellen suchen
        Try
            ' Must come before the count, so that index i below refers to network parameters and
            ' not to file columns.
            Call SetDelays()
            netz1 = model1.Netz1
            achtung = 0
            For i = 1 To netz1.NNParamsges
                ' Empty cells are counted only for parameters not marked "K" whose NNMax is above
                ' -1E30.
                If netz1(i) <> "K" And CSng(netz1.NNMax(i)) > -1.0E+30 Then
                    For row = 1 To DataCount
                        If AData(row, i) = "" Then achtung = achtung + 1
                    Next row
                End If
            Next i
            netz1 = Nothing
        Catch
        End Try

    End Sub
    Public Sub PrognoseValidationSet()

        Dim j, spaltenzahl As Integer
        Dim netz1 As NNToolNet

        netz1 = model1.Netz1
        ' The result arrays are passed in and read afterwards by the grid and the plots. On
        ' failure the network's message is shown and no absolute errors are computed.
        ValiL = netz1.CalcValiSetF(AData, DataCount, ValiSetCount, ValiSetRelErr, ValiSetKorr, ValiSetAKoeff, ValiSetBKoeff, ValiSetResults, ValiSetPointer)
        If ValiL = False Then
            MsgBox(netz1.NNErrorMessage)
            Exit Sub
        End If

        spaltenzahl = netz1.OutputCount

        ReDim ValiSetAbsErr(spaltenzahl)

        For j = 1 To spaltenzahl
            ' Converts a percentage error into output units. RelErr 5 with OutputMax 200 and
            ' OutputMin 100 gives 5 * 100 / 100 = 5.
            ValiSetAbsErr(j) = (ValiSetRelErr(j) * (netz1.OutputMax(j) - netz1.OutputMin(j))) / 100
        Next j
        netz1 = Nothing

    End Sub
    Public Sub SetDelays()
        Dim i, j, row, verb As Integer
        Dim wert As Single
        Dim speicher(,) As String
        Dim TempString As String
        Dim netz1 As NNToolNet

        'Prüfung ob Delays vorhanden sind
        netz1 = model1.Netz1
        verb = 0
        wert = 0.0!
        For i = 1 To netz1.NNParamsges
            verb += netz1.delayptr(i)
        Next i
        ' wert is still 0 here, so only the sum of delays decides. With a sum of 0, AData keeps
        ' its file columns and no remapping happens.
        If verb = 0 And wert = 0.0! Then Exit Sub

        ' A copy is needed because the ReDim below, without Preserve, clears AData.
        ReDim speicher(DataCount, netz1.spaltenzahl)

        For row = 1 To DataCount
            For j = 1 To netz1.spaltenzahl
                TempString = AData(row, j)
                speicher(row, j) = TempString
            Next j
        Next row

        ReDim AData(DataCount, netz1.NNParamsges)
        For row = 1 To DataCount
            For j = 1 To netz1.NNParamsges
                ' Each parameter j takes file column spaltenptr(j), shifted by its delay. With
                ' delayptr(j) = -2, rows 1 and 2 get "" and row 3 reads file row 1. An index past
                ' DataCount also gives "".
                i = row + netz1.delayptr(j)
                If i < 1 Or i > DataCount Then
                    TempString = ""
                Else
                    TempString = speicher(i, netz1.spaltenptr(j))
                End If

                AData(row, j) = TempString
            Next j
        Next row

        ' Shrinks the copy so its contents can be released.
        ReDim speicher(1, 1)
        netz1 = Nothing

    End Sub
    Public Sub ValidationResultsAusgabe()

        Dim spalte, i As Integer
        Dim netz1 As NNToolNet

        With DGV1
            ' One grid row per network output.
            .RowCount = model1.Netz1.OutputCount
            .ColumnCount = 8

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .Columns(0).Name = All_Labels(935, Language)
            .Columns(1).Name = All_Labels(936, Language)
            .Columns(2).Name = All_Labels(916, Language)
            .Columns(3).Name = All_Labels(917, Language)
            .Columns(4).Name = All_Labels(941, Language)
            .Columns(5).Name = All_Labels(918, Language)
            .Columns(6).Name = All_Labels(919, Language)
            .Columns(7).Name = All_Labels(920, Language)

            .Columns(0).Width = 30
            .Columns(1).Width = 300
            For i = 2 To .ColumnCount - 1
                .Columns(i).Width = 110
            Next i
        End With
        'Rest der Tabelle
        netz1 = model1.Netz1
        With netz1

            For i = 1 To .OutputCount

                ' Grid rows are 0-based while outputs are 1-based, hence i - 1.
                DGV1.Rows(i - 1).Cells(0).Value = CStr(i)
                DGV1.Rows(i - 1).Cells(1).Value = .OutputNames(i)
                If .OutputClassCount(i) > 0 Then
                    DGV1.Rows(i - 1).Cells(1).Value = "Class " & .OutputNames(i)
                End If
                DGV1.Rows(i - 1).Cells(1).Style.BackColor = System.Drawing.Color.FromArgb(klassifikatorenfarbe)

                ' The name cell keeps the default colour for quality 0. It is overwritten for
                ' quality 1 or 2.
                If ValiSetPredictionQuality(CInt(i)) = 1 Then DGV1.Rows(i - 1).Cells(1).Style.BackColor = Color.FromArgb(nonlinfarbe)
                If ValiSetPredictionQuality(CInt(i)) = 2 Then DGV1.Rows(i - 1).Cells(1).Style.BackColor = Color.FromArgb(ausgangsparameterfarbe)

                DGV1.Rows(i - 1).Cells(2).Value = Sformat(ValiSetKorr(i), 4)
                DGV1.Rows(i - 1).Cells(3).Value = Sformat(ValiSetRelErr(i), 4)
                DGV1.Rows(i - 1).Cells(4).Value = Sformat(ValiSetAbsErr(i), 4)
                DGV1.Rows(i - 1).Cells(5).Value = Sformat(ValiSetAKoeff(i), 4)
                DGV1.Rows(i - 1).Cells(6).Value = Sformat(ValiSetBKoeff(i), 4)
                DGV1.Rows(i - 1).Cells(7).Value = ValiSetCount(i)

                ' For class outputs only cells 2 and 7 keep their values.
                If .OutputClassCount(i) > 0 Then
                    For spalte = 3 To 6
                        DGV1.Rows(i - 1).Cells(spalte).Value = ""
                    Next spalte
                End If
            Next i
        End With
        netz1 = Nothing
        DGV1.ClearSelection()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call ScatterPlotValiSet()
    End Sub
    Private Function ValiSetPredictionQuality(j As Integer) As Integer
        ValiSetPredictionQuality = 0

        ' Outputs with OutputClNum 0 and at least one counted value are graded by the B
        ' coefficient, all others by the correlation. B = 0.75 passes both tests, so the result is
        ' first 1 and then 2.
        If model1.Netz1.OutputClNum(j) = 0 And ValiSetCount(j) > 0 Then
            If ValiSetBKoeff(j) > 0.4 Then ValiSetPredictionQuality = 1
            If ValiSetBKoeff(j) > 0.7 Then ValiSetPredictionQuality = 2
        Else
            If ValiSetKorr(j) > 0.4 Then ValiSetPredictionQuality = 1
            If ValiSetKorr(j) > 0.7 Then ValiSetPredictionQuality = 2
        End If
    End Function

    Private Sub DGV1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGV1.DoubleClick
        Call ScatterPlotValiSet()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Call VerlaufsPlotValiSet()
    End Sub

    Private Sub DGV1_MouseClick(sender As Object, e As MouseEventArgs) Handles DGV1.MouseClick
        If e.Button = MouseButtons.Right Then
            Dim k, ofs, zl, rh As Integer
            ofs = DGV1.VerticalScrollingOffset
            rh = DGV1.RowTemplate.Height
            ' Picks the first row k where (k + 2) * row height exceeds the click Y plus the scroll
            ' offset. With height 22, Y 50 and offset 0, k = 0 gives 44 (no) and k = 1 gives 66,
            ' so row 1 is selected.
            For k = 0 To DGV1.RowCount - 1
                zl = k + 2
                If zl * rh > e.Y + ofs Then
                    DGV1.Rows(k).Selected = True
                    Exit For
                End If
            Next k
            ' A right click always opens the Art 1 plot, even when no row matched.
            Call VerlaufsPlotValiSet()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Call ValiSetToExcel(ValiSetCount, ValiSetResults)
    End Sub

    Public Sub SetLabels()
        Me.Text = All_Labels(891, Language)
        Button1.Text = All_Labels(930, Language)
        Button5.Text = All_Labels(931, Language)
    End Sub


    Private Sub ScatterPlotValiSet()
        ' Both plot entry points differ only in the Art value passed on, here 0.
        ValiSetPlot(0)
    End Sub

    Private Sub VerlaufsPlotValiSet()
        ValiSetPlot(1)
    End Sub

    ''' <summary>
    ''' Plots the output of the selected row the way the test-set plots do.
    ''' </summary>
    Private Sub ValiSetPlot(ByVal Art As Integer)
        ' Without a successful prediction the arrays hold no results to plot.
        If Not ValiL Then Exit Sub
        Dim j As Integer = 1
        ' Falls back to output 1 when no row is selected.
        If DGV1.SelectedRows.Count > 0 Then j = DGV1.SelectedRows(0).Index + 1
        TrainingResultsForm.ErgebnisPlot(All_Labels(891, Language), j, Art, ValiSetResults, ValiSetPointer,
            ValiSetCount(j), ValiSetAKoeff(j), ValiSetBKoeff(j), ValiSetKorr(j))
    End Sub
End Class
