''' <summary>
''' Fills three result grids from model1.Netz1: a per-output-node training summary in DataGridView1,
''' learning-set quality in DataGridView2 and test-set quality in DataGridView3, with all captions
''' looked up in All_Labels by Language. Buttons, double-clicks and right-clicks on the two result
''' grids go through small wrappers into the instance ErgebnisPlot, which turns the selected grid
''' row into a 1-based output number. It hands that set's result table, record pointers and
''' coefficients to the shared ErgebnisPlot. That method builds a confusion-matrix, scatter, line or
''' histogram form and shows it as a child of mdi. New and the Disposed handler keep
''' TrainingResultsFormCounter in step with the number of instances created and not yet disposed.
''' </summary>
Public Class TrainingResultsForm
    Sub TrainingResultsAusgabe()
        Dim j As Integer

        With DataGridView1


            ' Grid rows are 0-based while the node arrays are read from index 1, so row j-1 holds
            ' node j.
            .RowCount = model1.Netz1.OutputNodeCount
            .ColumnCount = 8
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .Columns(0).Name = All_Labels(935, Language)
            .Columns(1).Name = All_Labels(936, Language)
            .Columns(2).Name = All_Labels(937, Language)
            .Columns(3).Name = All_Labels(938, Language)
            .Columns(4).Name = All_Labels(939, Language)
            .Columns(5).Name = All_Labels(940, Language)
            .Columns(6).Name = All_Labels(901, Language)
            .Columns(7).Name = All_Labels(917, Language)
            .Columns(0).Width = 30
            .Columns(1).Width = 300
            ' Columns 0 and 1 have their own widths above; the remaining six columns, 2 through 7,
            ' share one width.
            For j = 2 To .ColumnCount - 1
                .Columns(j).Width = 100
            Next

        End With

        With model1.Netz1
            For j = 1 To .OutputNodeCount
                DataGridView1.Rows(j - 1).Cells(0).Value = j
                DataGridView1.Rows(j - 1).Cells(1).Value = .OutputNodeNames(j)
                DataGridView1.Rows(j - 1).Cells(2).Value = .OutputNodeLernSetCount(j)
                DataGridView1.Rows(j - 1).Cells(3).Value = .OutputNodeTestSetCount(j)
                DataGridView1.Rows(j - 1).Cells(4).Value = .OutputNodeInnerNodes(j)
                DataGridView1.Rows(j - 1).Cells(5).Value = .OutputNodeIterations(j)
                ' In test-set mode 3 the correlation cell holds the literal text "Crossval"
                ' instead of a number, while the relative error in column 7 is still filled in.
                If .TestSetMode = 3 Then
                    DataGridView1.Rows(j - 1).Cells(6).Value = "Crossval"
                Else
                    DataGridView1.Rows(j - 1).Cells(6).Value = Sformat(.OutputNodeCorrelation(j), 4)
                End If
                DataGridView1.Rows(j - 1).Cells(7).Value = Sformat(.OutputNodeRelError(j), 4)


            Next

        End With
    End Sub
    ''' <summary>
    ''' Undoes the increment made in New, so the counter drops by one per disposed instance.
    ''' </summary>
    Private Sub TrainingResultsForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        TrainingResultsFormCounter -= 1

    End Sub
    Sub LernsetResultsAusgabe()
        Dim j, k As Integer

        With DataGridView2


            ' Sized by OutputCount, not OutputNodeCount as in DataGridView1, so the two grids can
            ' differ in row count.
            .RowCount = model1.Netz1.OutputCount
            .ColumnCount = 8
            ' Full-row selection makes a click on any cell select the whole row, which fills
            ' SelectedRows. ErgebnisPlot relies on SelectedRows to pick the output to plot.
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
            For j = 2 To .ColumnCount - 1
                .Columns(j).Width = 110
            Next

        End With

        With model1.Netz1
            For j = 1 To .OutputCount
                DataGridView2.Rows(j - 1).Cells(0).Value = j
                DataGridView2.Rows(j - 1).Cells(1).Value = .OutputNames(j)
                ' An output with classes keeps its name but gets the prefix "Class " so it stands
                ' out from numeric outputs.
                If .OutputClassCount(j) > 0 Then DataGridView2.Rows(j - 1).Cells(1).Value = "Class " & .OutputNames(j)
                ' The default colour is set first and then replaced only for quality values 1 or
                ' 2; any other value keeps the default. Reversing the order would hide the quality
                ' colours.
                DataGridView2.Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(klassifikatorenfarbe)
                If .LernSetPredictionQuality(j) = 1 Then DataGridView2.Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(nonlinfarbe)
                If .LernSetPredictionQuality(j) = 2 Then DataGridView2.Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(ausgangsparameterfarbe)


                DataGridView2.Rows(j - 1).Cells(2).Value = Sformat(.LernSetCorrelation(j), 4)
                DataGridView2.Rows(j - 1).Cells(3).Value = Sformat(.LernSetRelativeError(j), 4)
                DataGridView2.Rows(j - 1).Cells(4).Value = Sformat(.LernSetAbsoluteError(j), 4)
                DataGridView2.Rows(j - 1).Cells(5).Value = Sformat(.LernSetACoefficient(j), 4)
                DataGridView2.Rows(j - 1).Cells(6).Value = Sformat(.LernSetBCoefficient(j), 4)
                DataGridView2.Rows(j - 1).Cells(7).Value = .LernSetCounts(j)
                ' For class outputs, columns 3 to 6 (relative error, absolute error and both
                ' coefficients) are blanked. Only the correlation in column 2 and the count in
                ' column 7 remain.
                If .OutputClassCount(j) > 0 Then
                    For k = 3 To 6
                        DataGridView2.Rows(j - 1).Cells(k).Value = ""
                    Next
                End If
            Next
        End With
        ' Leaves no row selected after filling, so a plot requested before the user picks a row
        ' shows output 1.
        DataGridView2.ClearSelection()
    End Sub
    Sub TestsetResultsAusgabe()
        Dim j, k As Integer

        With DataGridView3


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
            For j = 2 To .ColumnCount - 1
                .Columns(j).Width = 110
            Next

        End With

        With model1.Netz1
            ' When test-set mode is 3 and either cross-validation mode is 1 or no cross-validation
            ' test set exists, the grid shrinks to one row and two columns. The label text is
            ' shown there on red. Exit Sub also skips the ClearSelection at the end.
            If (.TestSetMode = 3 And (.NNCrossvalMode = 1 Or .NNCrossvalTestset = 0)) Then

                DataGridView3.RowCount = 1
                DataGridView3.ColumnCount = 2
                DataGridView3.Rows(0).Cells(1).Style.BackColor = Color.Red
                DataGridView3.Rows(0).Cells(1).Value = All_Labels(942, Language)

                Exit Sub
            End If


            For j = 1 To .OutputCount
                DataGridView3.Rows(j - 1).Cells(0).Value = j
                DataGridView3.Rows(j - 1).Cells(1).Value = .OutputNames(j)
                If .OutputClassCount(j) > 0 Then DataGridView3.Rows(j - 1).Cells(1).Value = "Class " & .OutputNames(j)
                DataGridView3.Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(klassifikatorenfarbe)
                If .TestSetPredictionQuality(j) = 1 Then DataGridView3.Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(nonlinfarbe)
                If .TestSetPredictionQuality(j) = 2 Then DataGridView3.Rows(j - 1).Cells(1).Style.BackColor = Color.FromArgb(ausgangsparameterfarbe)


                DataGridView3.Rows(j - 1).Cells(2).Value = Sformat(.TestSetCorrelation(j), 4)
                DataGridView3.Rows(j - 1).Cells(3).Value = Sformat(.TestSetRelativeError(j), 4)
                DataGridView3.Rows(j - 1).Cells(4).Value = Sformat(.TestSetAbsoluteError(j), 4)
                DataGridView3.Rows(j - 1).Cells(5).Value = Sformat(.TestSetACoefficient(j), 4)
                DataGridView3.Rows(j - 1).Cells(6).Value = Sformat(.TestSetBCoefficient(j), 4)
                DataGridView3.Rows(j - 1).Cells(7).Value = .TestSetCounts(j)

                If .OutputClassCount(j) > 0 Then
                    For k = 3 To 6
                        DataGridView3.Rows(j - 1).Cells(k).Value = ""
                    Next
                End If
            Next


        End With
        ' Same as for the learning-set grid: no preselected row, so plotting defaults to output 1.
        DataGridView3.ClearSelection()

    End Sub
    ''' <summary>
    ''' The counter is raised before the designer setup runs. SetLabels must follow
    ''' InitializeComponent because it writes to the controls that call creates.
    ''' </summary>
    Sub New()
        TrainingResultsFormCounter += 1

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        SetLabels()
    End Sub
    ''' <summary>
    ''' Buttons 1 to 8 come in pairs. The odd button of each pair acts on the test set and the even
    ''' one on the learning set.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ScatterPlotTestSet()
    End Sub

    ''' <summary>
    ''' A double-click opens the scatter plot for whatever row is selected at that moment.
    ''' </summary>
    Private Sub DataGridView3_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView3.DoubleClick
        ScatterPlotTestSet()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ScatterPlotLernSet()
    End Sub

    Private Sub DataGridView2_DoubleClick(sender As Object, e As EventArgs) Handles DataGridView2.DoubleClick
        ScatterPlotLernSet()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        TestSetToExcel()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        LernSetToExcel()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        VerlaufsPlotTestSet()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        VerlaufsPlotLernSet()
    End Sub

    Private Sub TrainingResultsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' A right-click guesses the row from the pointer height: the first j with (j+2)*rowheight &gt;
    ''' e.Y + yoffset is selected. Example: rowheight 22, no scrolling, e.Y 50. For j=0, 44 is not
    ''' above 50; for j=1, 66 is, so row 1 is selected. A click below every row selects nothing new,
    ''' and the line plot then uses the existing selection.
    ''' </summary>
    Private Sub DataGridView3_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView3.MouseClick
        If (e.Button = MouseButtons.Right) Then
            Dim yoffset, j, rowheight As Integer
            yoffset = DataGridView3.VerticalScrollingOffset
            rowheight = DataGridView3.RowTemplate.Height

            For j = 0 To DataGridView3.RowCount - 1

                If (j + 2) * rowheight > e.Y + yoffset Then
                    DataGridView3.Rows(j).Selected = True
                    Exit For

                End If
            Next

            VerlaufsPlotTestSet()
        End If


    End Sub

    ''' <summary>
    ''' Same row estimate as for DataGridView3, followed by the learning-set line plot.
    ''' </summary>
    Private Sub DataGridView2_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView2.MouseClick
        If (e.Button = MouseButtons.Right) Then
            Dim yoffset, j, rowheight As Integer
            yoffset = DataGridView2.VerticalScrollingOffset
            rowheight = DataGridView2.RowTemplate.Height

            For j = 0 To DataGridView2.RowCount - 1

                If (j + 2) * rowheight > e.Y + yoffset Then
                    DataGridView2.Rows(j).Selected = True
                    Exit For

                End If
            Next

            VerlaufsPlotLernSet()
        End If

    End Sub
    ''' <summary>
    ''' Each pair of buttons gets the same caption, since both buttons of a pair do the same job on
    ''' different sets.
    ''' </summary>
    Sub SetLabels()
        Me.Text = All_Labels(929, Language)
        Me.Button1.Text = All_Labels(930, Language)
        Me.Button2.Text = All_Labels(930, Language)
        Me.Button5.Text = All_Labels(931, Language)
        Me.Button6.Text = All_Labels(931, Language)
        Me.Button7.Text = All_Labels(753, Language)
        Me.Button8.Text = All_Labels(753, Language)
        Me.TabPage1.Text = All_Labels(932, Language)
        Me.TabPage2.Text = All_Labels(933, Language)
        Me.TabPage3.Text = All_Labels(934, Language)
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        HistogrammTestSet()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        HistogrammLernSet()
    End Sub

    ''' <summary>
    ''' Opens the file named after the application, with the .pro extension, in the folder given by
    ''' Netz1.path, using notepad maximized and focused.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Dim name, progpath As String
        name = model1.Netz1.path & "\" & model1.Netz1.applicationname & ".pro"
        progpath = "notepad.exe"
        Try
            ' Both program and file are wrapped in Chr(34) quotes so that paths containing spaces
            ' stay single arguments. Shell throws when the program cannot be started, which leads
            ' to the Catch branch.
            Shell(Chr(34) & progpath & Chr(34) & " " & Chr(34) & name & Chr(34), vbMaximizedFocus)
        Catch
            ' Without notepad (as under Mono) the protocol is shown in a message.
            MsgBox(IO.File.ReadAllText(name), MsgBoxStyle.OkOnly, name)
        End Try

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click

        ShowTrainingProtocol()

    End Sub
    ''' <summary>
    ''' When LoadProtocolF returns False, the model's error message is shown and nothing else
    ''' happens.
    ''' </summary>
    Private Sub ShowTrainingProtocol()
        Dim j, k, l As Integer


        With model1.Netz1

            If .LoadProtocolF = False Then
                MsgBox(.NNErrorMessage)
                Exit Sub
            End If

            For j = 1 To .OutputNodeCount ' über alle Ausgabeknoten

                For k = 1 To .NumberOfTestsets ' über alle Testsets

                    For l = 1 To .ConfigCount ' über Alle Konfigurationen

                    Next
                Next

            Next


        End With
    End Sub
    ''' <summary>
    ''' The six wrappers map onto ErgebnisPlot: True selects the test set and False the learning
    ''' set. Art 0 is the scatter plot, 1 the line plot and 2 the histogram.
    ''' </summary>
    Private Sub ScatterPlotTestSet()
        ErgebnisPlot(True, 0)
    End Sub

    Private Sub ScatterPlotLernSet()
        ErgebnisPlot(False, 0)
    End Sub

    Private Sub VerlaufsPlotTestSet()
        ErgebnisPlot(True, 1)
    End Sub

    Private Sub VerlaufsPlotLernSet()
        ErgebnisPlot(False, 1)
    End Sub

    Private Sub HistogrammTestSet()
        ErgebnisPlot(True, 2)
    End Sub

    Private Sub HistogrammLernSet()
        ErgebnisPlot(False, 2)
    End Sub

    ''' <summary>
    ''' Plots the output of the selected row of the test set (DataGridView3) or the learning set
    ''' (DataGridView2).
    ''' </summary>
    Private Sub ErgebnisPlot(ByVal TestSet As Boolean, ByVal Art As Integer)
        ' DataGridView3 supplies the test set and DataGridView2 the learning set, matching the
        ' tables passed below.
        Dim Gitter As DataGridView = If(TestSet, DataGridView3, DataGridView2)
        Dim j As Integer = 1
        ' Row index plus one gives the output number. If the third row is selected, Index 2 gives
        ' j=3; with no selection, j stays 1.
        If Gitter.SelectedRows.Count > 0 Then j = Gitter.SelectedRows(0).Index + 1
        With model1.Netz1
            If TestSet Then
                ' The Text of the grid's parent control becomes the first part of the plot window
                ' title.
                ErgebnisPlot(Gitter.Parent.Text, j, Art, .TestSetResults, .TestSetPointer, .TestSetCounts(j),
                    .TestSetACoefficient(j), .TestSetBCoefficient(j), .TestSetCorrelation(j))
            Else
                ErgebnisPlot(Gitter.Parent.Text, j, Art, .LernSetResults, .LernSetPointer, .LernSetCounts(j),
                    .LernSetACoefficient(j), .LernSetBCoefficient(j), .LernSetCorrelation(j))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Plots output j of a result list (column 2j-1 measured, 2j predicted, Zeiger the record
    ''' numbers): Art 0 measured against predicted, 1 both over the records, 2 the histogram of
    ''' the prediction error. A class output shows its confusion matrix instead.
    ''' </summary>
    Friend Shared Sub ErgebnisPlot(ByVal Titel As String, ByVal j As Integer, ByVal Art As Integer,
            ByVal Ergebnis(,) As String, ByVal Zeiger(,) As Integer, ByVal Anzahl As Integer,
            ByVal ACoeff As Double, ByVal BCoeff As Double, ByVal RCoeff As Double)
        Dim k, c As Integer
        Dim Plot As Form
        ' With no records, no window is created at all.
        If Anzahl < 1 Then Exit Sub
        With model1.Netz1
            ' A class output always gets a confusion matrix, whatever Art was asked for.
            If .OutputClNum(j) > 0 Then
                ' Rows are the measured class, columns the predicted one.
                Dim CMForm As New ConfusionMatrixForm(.OutputClNum(j))
                For c = 1 To .OutputClNum(j)
                    CMForm.ClassNames(c) = .OutputClNames(j, c)
                Next
                ' The matrix is dimensioned from 0, but row and column 0 are never filled, because
                ' KlassenNr returns 0 for unknown names and those records are skipped.
                Dim Matrix(.OutputClNum(j), .OutputClNum(j)) As Integer
                For k = 1 To Anzahl
                    ' Example with three classes: measured "B" (class 2) and predicted "C" (class
                    ' 3) add one to Matrix(2,3). A record whose measured or predicted text matches
                    ' no class name is not counted, so the matrix total can fall below Anzahl.
                    Dim Gem As Integer = KlassenNr(j, Ergebnis(k, 2 * j - 1)), Prog As Integer = KlassenNr(j, Ergebnis(k, 2 * j))
                    If Gem > 0 And Prog > 0 Then Matrix(Gem, Prog) += 1
                Next
                For c = 1 To .OutputClNum(j)
                    For k = 1 To .OutputClNum(j)
                        CMForm.CfMatrix(c, k) = Matrix(c, k)
                    Next
                Next
                CMForm.Parametername = .OutputNames(j)
                CMForm.RCoeff = CSng(RCoeff)
                Plot = CMForm
            ElseIf Art = 0 Then
                ' Each point takes x from the measured column 2j-1 and y from the predicted column
                ' 2j, and keeps its record number from Zeiger(k, j) for identification.
                Dim SPlot As New ScatterPlotForm
                SPlot.PointsCount = Anzahl
                For k = 1 To Anzahl
                    SPlot(k) = CSng(Ergebnis(k, 2 * j - 1))
                    SPlot.YValues(k) = CSng(Ergebnis(k, 2 * j))
                    SPlot.DataSetIndex(k) = Zeiger(k, j)
                Next
                ' The coefficients are passed through unchanged apart from narrowing to Single.
                SPlot.A0Coeff = CSng(ACoeff)
                SPlot.A1Coeff = CSng(BCoeff)
                SPlot.RCoeff = CSng(RCoeff)
                SPlot.Parametername = .OutputNames(j)
                Plot = SPlot
            ElseIf Art = 1 Then
                Dim VPlot As New VerlaufsPlotForm
                VPlot.PointsCount = Anzahl
                VPlot.LinesCount = 2
                VPlot.LineNames(1) = .OutputNames(j) & All_Labels(501, Language)
                VPlot.LineNames(2) = .OutputNames(j) & All_Labels(502, Language)
                For k = 1 To Anzahl
                    VPlot(1, k) = CSng(Ergebnis(k, 2 * j - 1))
                    VPlot(2, k) = CSng(Ergebnis(k, 2 * j))
                    VPlot.DataSetIndex(k) = Zeiger(k, j)
                Next
                VPlot.RCoeff = CSng(RCoeff)
                VPlot.Parametername = .OutputNames(j)
                Plot = VPlot
            Else
                Dim HForm As New HistoGrammForm
                HForm.NumericalData = True
                HForm.DataCount = Anzahl
                For k = 1 To Anzahl
                    ' Each value is predicted minus measured, so measured "2.5" and predicted "3"
                    ' give "0.5". CDbl parses both texts with the current culture, and the
                    ' difference goes back as a string.
                    HForm(k) = CStr(CDbl(Ergebnis(k, 2 * j)) - CDbl(Ergebnis(k, 2 * j - 1)))
                Next
                HForm.Parametername = .OutputNames(j)
                Plot = HForm
            End If
            Plot.Text = Titel & ": " & .OutputNames(j)
        End With
        ' Every plot opens as a child of mdi and uses its icon.
        Plot.MdiParent = mdi
        Plot.Icon = mdi.Icon
        Plot.Show()
        ' The histogram's Ausgabe(0) is called only after Show, once the form is visible.
        If TypeOf Plot Is HistoGrammForm Then CType(Plot, HistoGrammForm).Ausgabe(0)
    End Sub

    ''' <summary>
    ''' The 1-based class number of a class name of output j, 0 when it is none of them.
    ''' </summary>
    Private Shared Function KlassenNr(ByVal j As Integer, ByVal Name As String) As Integer
        ' Linear search over the class names of output j. With duplicate names the first match
        ' wins, and a name with no match returns 0.
        For c As Integer = 1 To model1.Netz1.OutputClNum(j)
            If model1.Netz1.OutputClNames(j, c) = Name Then Return c
        Next
        Return 0
    End Function
End Class
