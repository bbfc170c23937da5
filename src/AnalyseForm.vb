''' <summary>
''' Shows the loaded net `model1.Netz1` in three grids and lets the user edit it: the parameters
''' with their statistics and roles, the output-by-input assignment matrix, and the training
''' settings. DatenAnalyseAusgabe and IOAusgabe rebuild their grids from the net on every call.
''' Every handler that changes the net writes to it first and then calls them again, so the first
''' two grids show the net's current state. LernParameterAusgabe and Button6_Click share one row
''' order: rows 0 to 12 hold the numeric settings in the order of their value arrays, and row 13
''' holds the multithreading check box. Language = 4 selects English texts; any other value selects
''' German.
''' </summary>
Public Class AnalyseForm
    ' The grids are filled by the callers (ModelCreator.ShowAnalyseResults and the forms that
    ' change parameters) through DatenAnalyseAusgabe and IOAusgabe.
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        Analyseformcounter += 1
        ' Runs after InitializeComponent because it writes to the tab pages and buttons that call
        ' creates.
        SetLabels()
    End Sub

    Private Sub AnalyseForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Analyseformcounter -= 1
    End Sub

    ''' <summary>
    ''' One row per parameter 1..NNParamsges: number, name, role, active/passive, statistics,
    ''' count, classes, transform and the dead-time steps to set. Rebuilt completely on every call.
    ''' </summary>
    Public Sub DatenAnalyseAusgabe()
        Dim i, k As Integer
        Dim Netz As NNToolNet = model1.Netz1
        Dim Row As DataGridViewRow
        Dim Klassen As String

        With DataGridView1
            ' Emptying the grid first means a missing net leaves it empty rather than still
            ' showing the previous net's rows.
            .RowCount = 0
            If Netz Is Nothing Then Exit Sub

            ' Column 12 is the only column left editable below; Button5_Click reads the dead-time
            ' text typed there.
            .ColumnCount = 13
            If Language = 4 Then
                .Columns(0).HeaderText = "No." : .Columns(1).HeaderText = "Parameter"
                .Columns(2).HeaderText = "I/O/M" : .Columns(3).HeaderText = "A/P"
                .Columns(4).HeaderText = "Minimum" : .Columns(5).HeaderText = "Maximum"
                .Columns(6).HeaderText = "Mean" : .Columns(7).HeaderText = "Std. Dev."
                .Columns(8).HeaderText = "Median" : .Columns(9).HeaderText = "Count"
                .Columns(10).HeaderText = "Classes" : .Columns(11).HeaderText = "Transform."
                .Columns(12).HeaderText = "Dead times (e.g. 1;2)"
            Else
                .Columns(0).HeaderText = "Nr." : .Columns(1).HeaderText = "Parameter"
                .Columns(2).HeaderText = "E/A/K" : .Columns(3).HeaderText = "A/P"
                .Columns(4).HeaderText = "Minimum" : .Columns(5).HeaderText = "Maximum"
                .Columns(6).HeaderText = "Mittelwert" : .Columns(7).HeaderText = "Std.-Abw."
                .Columns(8).HeaderText = "Median" : .Columns(9).HeaderText = "Anzahl"
                .Columns(10).HeaderText = "Klassen" : .Columns(11).HeaderText = "Transform."
                .Columns(12).HeaderText = "Totzeiten (z.B. 1;2)"
            End If
            .Columns(0).Width = 40 : .Columns(1).Width = 250
            For i = 2 To 3
                .Columns(i).Width = 50
            Next i
            For i = 4 To 11
                .Columns(i).Width = 80
                .Columns(i).ReadOnly = True
            Next i
            ' Overrides the width 80 the loop above gave column 10, so the class list has room.
            .Columns(10).Width = 200 : .Columns(12).Width = 150
            For i = 0 To 3
                .Columns(i).ReadOnly = True
            Next i
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect

            ' Rows are created after the 13 columns exist, so every row gets 13 cells.
            .RowCount = Netz.NNParamsges

            ' Grid rows are 0-based and parameters 1-based, so parameter i sits in row i - 1.
            For i = 1 To Netz.NNParamsges
                Row = .Rows(i - 1)
                Row.Cells(0).Value = i
                Row.Cells(1).Value = Netz.ParameterNames(i)
                ' NNIO gives E/A/K in German and I/O/M otherwise.
                Row.Cells(2).Value = Netz.NNIO(i)
                Row.Cells(3).Value = Netz.NNAP(i)

                ' Identifiers and class parameters have no numeric statistics. Min/Max
                ' sentinels (+/-1E+38) mean no numeric value was found.
                If Netz(i) <> "K" And Netz.NNClnum(i) = 0 Then
                    If Netz.NNMin(i) < 1.0E+30 Then Row.Cells(4).Value = Sformat(Netz.NNMin(i), 4)
                    If Netz.NNMax(i) > -1.0E+30 Then Row.Cells(5).Value = Sformat(Netz.NNMax(i), 4)
                    Row.Cells(6).Value = Sformat(Netz.NNMittel(i), 4)
                    Row.Cells(7).Value = Sformat(Netz.NNStdabw(i), 4)
                    Row.Cells(8).Value = Sformat(Netz.NNMedian(i), 4)
                End If
                Row.Cells(9).Value = Netz.NNAnzahl(i)
                ' Starts with the class count, then appends names taken from NNClNames at
                ' NNClIndex(i)+1 onward. Two classes "a" and "b" give "2: a, b"; a numeric
                ' parameter gives just "0".
                Klassen = CStr(Netz.NNClnum(i))
                For k = 1 To Netz.NNClnum(i)
                    Klassen &= If(k = 1, ": ", ", ") & Netz.NNClNames(Netz.NNClIndex(i) + k)
                Next k
                Row.Cells(10).Value = Klassen
                Row.Cells(11).Value = Netz.TrafoType(i)
                ' Dead times can be set for active parameters only.
                Row.Cells(12).ReadOnly = Netz.NNAP(i) <> "A"

                ' Same highlighting as the Excel export: active inputs and active outputs.
                If Netz(i) = "E" And Netz.NNAP(i) = "A" Then Row.Cells(1).Style.BackColor = Color.FromArgb(eingangsparameterfarbe)
                ' Passive parameters keep the default colour; class parameters are coloured
                ' whatever their A/P value.
                If Netz(i) = "A" And Netz.NNAP(i) = "A" Then Row.Cells(1).Style.BackColor = Color.FromArgb(ausgangsparameterfarbe)
                If Netz(i) = "K" Then Row.Cells(1).Style.BackColor = Color.FromArgb(klassifikatorenfarbe)
            Next i
        End With
        ' The role buttons change the input and output counts, so the status bar is refreshed
        ' together with the grid.
        StatusAusgabe()
    End Sub

    ''' <summary>
    ''' Output x input matrix of NNIOZuordnung(output, input): 0 = "-", 2 = "M", anything else
    ''' "X" (as in the Excel export). Rows are outputs, columns inputs. A click on a cell steps
    ''' it X -> - -> M -> X.
    ''' </summary>
    Public Sub IOAusgabe()
        Dim i, j As Integer
        Dim Netz As NNToolNet = model1.Netz1
        Dim Cols() As DataGridViewColumn
        Dim Col As DataGridViewTextBoxColumn
        Dim Zuord As Integer
        Dim Zeichen As String

        With DataGridView2
            ' Both rows and columns are cleared because the number of inputs can change between
            ' calls after role edits.
            .RowCount = 0
            .Columns.Clear()
            If Netz Is Nothing Then Exit Sub
            ' With no inputs or no outputs there is no matrix to show, so the grid stays empty.
            If Netz.InputCount < 1 Or Netz.OutputCount < 1 Then Exit Sub

            ' Columns are added with a small FillWeight: the default of 100 each would exceed the
            ' grid's FillWeight limit of 65535 for more than 655 inputs.
            ReDim Cols(Netz.InputCount - 1)
            For j = 1 To Netz.InputCount
                Col = New DataGridViewTextBoxColumn()
                Col.HeaderText = Netz.InputNames(j)
                Col.FillWeight = 1
                Col.Width = 60
                Col.ReadOnly = True
                Col.SortMode = DataGridViewColumnSortMode.NotSortable
                Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Cols(j - 1) = Col
            Next j
            .Columns.AddRange(Cols)
            ' The row headers carry the output names, so they get a fixed width.
            .RowHeadersWidth = 200

            .RowCount = Netz.OutputCount
            ' Row i - 1 is output i and column j - 1 is input j; DataGridView2_CellClick relies on
            ' this and adds 1 to each grid index.
            For i = 1 To Netz.OutputCount
                .Rows(i - 1).HeaderCell.Value = Netz.OutputNames(i)
                For j = 1 To Netz.InputCount
                    Zuord = Netz.NNIOZuordnung(i, j)
                    ' Example: an assignment of 1 or 5 shows "X", 0 shows "-" and 2 shows "M".
                    Zeichen = "X"
                    If Zuord = 0 Then Zeichen = "-"
                    If Zuord = 2 Then Zeichen = "M"
                    .Rows(i - 1).Cells(j - 1).Value = Zeichen
                Next j
            Next i
        End With
    End Sub

    Private Sub DataGridView2_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        ' A click on a row or column header has index -1 and has no matrix cell, so it is ignored.
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then Exit Sub
        With model1.Netz1
            ' 0 becomes 2 and 2 becomes 1, and any other value becomes 0, so a stored 5 shows "X"
            ' and turns into "-" on the next click.
            Select Case .NNIOZuordnung(e.RowIndex + 1, e.ColumnIndex + 1)
                Case 0 : .NNIOZuordnung(e.RowIndex + 1, e.ColumnIndex + 1) = 2
                Case 2 : .NNIOZuordnung(e.RowIndex + 1, e.ColumnIndex + 1) = 1
                Case Else : .NNIOZuordnung(e.RowIndex + 1, e.ColumnIndex + 1) = 0
            End Select
        End With
        ' The whole matrix is rebuilt from the net to show the new symbol in the clicked cell.
        IOAusgabe()
    End Sub

    ''' <summary>
    ''' The role buttons: each applies to the selected rows, then the grids are rebuilt.
    ''' </summary>
    Private Sub Rollen_Click(sender As Object, e As EventArgs) Handles Button1.Click, Button2.Click, Button3.Click, Button4.Click
        Dim i As Integer
        ' Grid row i - 1 is taken to be parameter i, as DatenAnalyseAusgabe builds it.
        For i = 1 To model1.Netz1.NNParamsges
            If Not DataGridView1.Rows(i - 1).Selected Then Continue For
            ' Class parameters are skipped, so their role never changes here even if their row is
            ' selected.
            If model1.Netz1(i) = "K" Then Continue For
            ' sender is exactly one of the four buttons, so only one of these calls runs for each
            ' selected row.
            If sender Is Button1 Then model1.Netz1.Eingang(i)
            If sender Is Button2 Then model1.Netz1.Ausgang(i)
            If sender Is Button3 Then model1.Netz1.Aktiv(i)
            If sender Is Button4 Then model1.Netz1.Passiv(i)
        Next
        ' A role change alters the colours, the input/output counts and the matrix size, so both
        ' grids are rebuilt.
        DatenAnalyseAusgabe()
        IOAusgabe()
        ' With no row selected, a further button press changes nothing until rows are picked
        ' again.
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Expands the data by the dead-time steps entered for the active parameters (e.g. "1;2"
    ''' adds the values 1 and 2 records back). Analyse is not run again, as it would undo the
    ''' expansion.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim i, k, Zeile As Integer
        ' Commits a value that is still being edited, so text typed in the current cell is read
        ' below.
        DataGridView1.EndEdit()
        With model1.Netz1
            ' The first pass counts the active parameters to size the dead-time array.
            For i = 1 To .NNParamsges
                If .NNAP(i) = "A" Then Zeile += 1
            Next
            .TotZeitArrayInitialize(Zeile)
            ' The second pass numbers the active parameters 1..n in the same order. Zeile is
            ' therefore the active index, not the parameter number: with parameters 1 = A, 2 = P
            ' and 3 = A, parameters 1 and 3 get rows 1 and 2.
            Zeile = 0
            For i = 1 To .NNParamsges
                If .NNAP(i) <> "A" Then Continue For
                Zeile += 1
                ' "" & Value turns an empty cell into "". Example with maxtotzeit 2: "1; 3;x;0"
                ' sets only step 1, because 3 is too large, "x" is not a number and 0 is not
                ' positive.
                For Each Teil As String In ("" & DataGridView1.Rows(i - 1).Cells(12).Value).Split(";"c)
                    If Integer.TryParse(Teil.Trim, k) AndAlso k > 0 AndAlso k <= .maxtotzeit Then .Totzeit(Zeile, k) = 1
                Next
            Next
            ' Once the dead times are applied, the rebuilt grid leaves column 12 empty again,
            ' since DatenAnalyseAusgabe never fills it.
            .SetTotzeiten()
        End With
        DatenAnalyseAusgabe()
        IOAusgabe()
    End Sub

    ''' <summary>
    ''' A double-click on a parameter shows its histogram; its button applies a transform.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Column 12 is excluded so a double-click there edits the dead times instead of opening a
        ' histogram.
        If e.RowIndex < 0 Or e.ColumnIndex = 12 Then Exit Sub
        Histogramm(e.RowIndex + 1)
    End Sub

    ''' <summary>
    ''' Copies the value of this parameter in every record into a new histogram window inside the
    ''' main window.
    ''' </summary>
    Public Sub Histogramm(ByVal Parameter As Integer)
        Dim r As Integer
        Dim HForm As New HistoGrammForm
        With model1.Netz1
            HForm.Parametername = .ParameterNames(Parameter)
            HForm.Text = .ParameterNames(Parameter)
            HForm.NNToolParameterNr = Parameter
            ' Uses the same test as the statistics cells in DatenAnalyseAusgabe: no classes and
            ' not a class parameter.
            HForm.NumericalData = .NNClnum(Parameter) = 0 And .NNEA(Parameter) <> "K"
            HForm.DataCount = .NNDatages
            For r = 1 To .NNDatages
                HForm(r) = .DataValue(r, Parameter)
            Next
            HForm.MdiParent = mdi
            HForm.Icon = mdi.Icon
            HForm.Show()
            ' IndexOf gives 0 for "Lin", 1 for "Log", 2 for "Sig" and -1 for any other TrafoType.
            HForm.Ausgabe(Array.IndexOf({"Lin", "Log", "Sig"}, .TrafoType(Parameter)))
        End With
    End Sub

    ''' <summary>
    ''' The training settings of the net, one row each, taken over by Button6.
    ''' </summary>
    Public Sub LernParameterAusgabe()
        Dim i As Integer
        Dim Namen() As String
        With model1.Netz1
            ' There are 13 values but 14 names; the last name, Multithreading, has no entry here.
            Dim Werte() As Object = {.MinInnerNodes, .MaxInnerNodes, .MinLernSteps, .MaxLernSteps, .LernStepSize,
                .TestSetShare, .TestSetMode, .InitialWeightsMode, .ErrNodeW, .NNCrossvalMode, .NNCrossvalNfach,
                .NNCrossvalAnteil, .NNCrossvalTestset}
            If Language = 4 Then
                Namen = {"Min. inner nodes", "Max. inner nodes", "Min. learning steps", "Max. learning steps",
                    "Learning step size", "Test set share (every n-th record)", "Test set mode (0/1: split, 2: kept, 3: cross-validation)",
                    "Initial weights", "Error node weight", "Cross-validation mode", "Cross-validation n-fold",
                    "Cross-validation share (%)", "Cross-validation test set", "Multithreading"}
            Else
                Namen = {"Min. innere Knoten", "Max. innere Knoten", "Min. Lernschritte", "Max. Lernschritte",
                    "Lernschrittweite", "Testsatzanteil (jeder n-te Datensatz)", "Testsatzmodus (0/1: Aufteilung, 2: beibehalten, 3: Kreuzvalidierung)",
                    "Startgewichte", "Fehlerknotengewicht", "Kreuzvalidierung Modus", "Kreuzvalidierung n-fach",
                    "Kreuzvalidierung Anteil (%)", "Kreuzvalidierung Testsatz", "Multithreading"}
            End If
            With DataGridView3
                .ColumnCount = 2
                .RowHeadersVisible = False
                .ColumnHeadersVisible = False
                .Columns(0).Width = 450 : .Columns(0).ReadOnly = True
                .Columns(1).Width = 150
                .RowCount = Namen.Length
                For i = 0 To Namen.Length - 1
                    .Rows(i).Cells(0).Value = Namen(i)
                    ' Guards index 13, whose row gets a check box cell instead of a text value.
                    If i < Werte.Length Then .Rows(i).Cells(1).Value = Werte(i)
                Next
                ' Replacing the text cell with a check box lets Button6_Click read the flag with
                ' CBool.
                .Rows(Namen.Length - 1).Cells(1) = New DataGridViewCheckBoxCell With {.Value = model1.Netz1.MultiThreading}
            End With
        End With
    End Sub

    ''' <summary>
    ''' Takes the training settings over; a value that does not parse keeps the old one.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Indices 0 to 12 match Alt and grid rows 0 to 12 in order.
        Dim v(12) As Double
        Dim i As Integer
        DataGridView3.EndEdit()
        With model1.Netz1
            Dim Alt() As Double = {.MinInnerNodes, .MaxInnerNodes, .MinLernSteps, .MaxLernSteps, .LernStepSize,
                .TestSetShare, .TestSetMode, .InitialWeightsMode, .ErrNodeW, .NNCrossvalMode, .NNCrossvalNfach,
                .NNCrossvalAnteil, .NNCrossvalTestset}
            For i = 0 To 12
                ' An empty or non-numeric cell such as "abc" fails to parse and keeps the old
                ' value from Alt.
                If Not Double.TryParse(CStr(DataGridView3.Rows(i).Cells(1).Value), v(i)) Then v(i) = Alt(i)
            Next
            ' CInt rounds to the nearest even number on a tie: 3.7 becomes 4 and 2.5 becomes 2.
            ' Only ErrNodeW and NNCrossvalAnteil keep their fractions.
            .MinInnerNodes = CInt(v(0)) : .MaxInnerNodes = CInt(v(1)) : .MinLernSteps = CInt(v(2))
            .MaxLernSteps = CInt(v(3)) : .LernStepSize = CInt(v(4)) : .TestSetShare = CInt(v(5))
            .TestSetMode = CInt(v(6)) : .InitialWeightsMode = CInt(v(7)) : .ErrNodeW = v(8)
            .NNCrossvalMode = CInt(v(9)) : .NNCrossvalNfach = CInt(v(10)) : .NNCrossvalAnteil = v(11)
            .NNCrossvalTestset = CInt(v(12))
            .MultiThreading = CBool(DataGridView3.Rows(13).Cells(1).Value)
        End With
        ' Redisplays the settings as stored, so a rounded value shows its rounded form.
        LernParameterAusgabe()
    End Sub

    ''' <summary>
    ''' The input and output counts in the status bar, as the cross-correlation window writes them.
    ''' </summary>
    Private Sub StatusAusgabe()
        With model1.Netz1
            ' The German text is built first and replaced when Language = 4. The label belongs to
            ' the main window, so whichever window writes last decides what it shows.
            Dim txt As String = "   Eingänge/-Knoten: " & .InputCount & "/" & .InputNodeCount & "      Ausgänge/-Knoten: " & .OutputCount & "/" & .OutputNodeCount
            If Language = 4 Then txt = "   Inputs / Inputnodes: " & .InputCount & "/" & .InputNodeCount & "      Outputs / Outputnodes: " & .OutputCount & "/" & .OutputNodeCount
            mdi.ToolStripStatusLabel2.Text = txt
        End With
    End Sub

    ''' <summary>
    ''' Sets only the fixed captions; the grid headers follow Language when DatenAnalyseAusgabe or
    ''' LernParameterAusgabe next runs.
    ''' </summary>
    Public Sub SetLabels()
        If Language = 4 Then
            Me.Text = "Data Analysis"
            TabPage1.Text = "Parameters"
            TabPage2.Text = "Input/Output Assignment"
            TabPage3.Text = "Learning Parameters"
            Button1.Text = "Input" : Button2.Text = "Output" : Button3.Text = "Active" : Button4.Text = "Passive"
            Button5.Text = "Set dead times" : Button6.Text = "Apply"
        Else
            Me.Text = "Datenanalyse"
            TabPage1.Text = "Parameter"
            TabPage2.Text = "Ein-/Ausgangszuordnung"
            TabPage3.Text = "Lernparameter"
            Button1.Text = "Eingang" : Button2.Text = "Ausgang" : Button3.Text = "Aktiv" : Button4.Text = "Passiv"
            Button5.Text = "Totzeiten setzen" : Button6.Text = "Übernehmen"
        End If
    End Sub
End Class
