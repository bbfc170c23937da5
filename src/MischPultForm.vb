''' <summary>
''' Builds a mixing-panel window over the network in model1.Netz1, with one row per input (name box,
''' scrollbar, and either a value box or a class list) and one row per output (name, bar, value and
''' error box). Moving a bar or typing a value, depending on the input-mode radio buttons, ends in
''' CalcOutput. CalcOutput gathers every input as text into Xin, calls NNFunction and writes YOut
''' back to the output rows. RezepturStatus marks inputs as free, recipe shares or the single
''' compensation share; in recipe mode a changed share makes the compensation input take up the rest
''' of 100. The configuration grid sets those marks, and the marks, input mode and values can be
''' saved to and loaded from a .mix text file.
''' </summary>
Public Class MischPultForm

    ''' <summary>
    ''' Control arrays are indexed 1 to InputCount or 1 to OutputCount after ReDim in New; element 0
    ''' is never filled. Index i in every array refers to the same network input or output.
    ''' </summary>
    Dim InpScrollBar() As HScrollBar
    Dim InpNamesText() As TextBox
    Dim InpValue() As TextBox
    Dim InpValueClass() As ComboBox
    Dim OutScrollBar() As HScrollBar
    Dim OutNamesText() As TextBox
    Dim OutValue() As TextBox
    Dim OutError() As TextBox

    ''' <summary>
    ''' Xin holds each input as text for NNFunction and keeps the last values computed, which
    ''' Button1 passes on; YOut receives the outputs.
    ''' </summary>
    Dim Xin() As String
    Dim YOut() As String

    ''' <summary>
    ''' Filled only by Button6 through NNFunctionError; PredErrorBase picks the colour of each error
    ''' box.
    ''' </summary>
    Dim PredError() As Single
    Dim PredErrorBase() As Integer

    ''' <summary>
    ''' Per input: 0 free, 1 recipe share, 2 compensation share, set by Buttons 2 to 4 or by a
    ''' loaded file.
    ''' </summary>
    Dim RezepturStatus() As Integer

    ''' <summary>
    ''' Both this flag and KompIndex are derived from RezepturStatus in StatusAusgabe: the mode is
    ''' on only while some input has status 2, and KompIndex is that input.
    ''' </summary>
    Dim RezepturModus As Boolean
    Dim KompIndex As Integer

    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Init Formular
        MPultFormCounter += 1
        ' MPultFormCounter is matched by the decrement in the Disposed handler, so it counts open
        ' mixing panels.
        SetLabels()

        Dim InCount As Integer = model1.Netz1.InputCount
        Dim ClCount As Integer
        Dim i As Integer

        ' ReDim n gives indices 0 to n, so the loops below can run from 1 as the network arrays
        ' do.
        ReDim InpScrollBar(InCount)
        ReDim InpNamesText(InCount)
        ReDim InpValue(InCount)
        ReDim InpValueClass(InCount)
        ReDim Xin(InCount)
        ReDim RezepturStatus(InCount)

        With model1.Netz1
            For i = 1 To InCount
                InpNamesText(i) = New TextBox
                InpNamesText(i).Text = .InputNames(i)
                InpNamesText(i).Width = 300
                InpNamesText(i).Height = 15
                ' Each row sits 20 pixels below the previous one; name, bar and value box share
                ' the same Top.
                InpNamesText(i).Top = (i - 1) * 20
                InpNamesText(i).Left = 3
                Panel4.Controls.Add(InpNamesText(i))

                InpScrollBar(i) = New HScrollBar
                InpScrollBar(i).Width = 300
                InpScrollBar(i).Height = 18
                InpScrollBar(i).LargeChange = 1
                InpScrollBar(i).Top = (i - 1) * 20
                InpScrollBar(i).Left = 305
                ' Class inputs hide the bar and value box and use the combo box placed at the same
                ' Left instead.
                If .InputClNum(i) > 0 Then
                    InpScrollBar(i).Visible = False
                End If
                Panel4.Controls.Add(InpScrollBar(i))
                ' The handler is attached only after the control is set up, so building the rows
                ' triggers no recalculation.
                AddHandler InpScrollBar(i).Scroll, AddressOf Input_Scroll

                InpValue(i) = New TextBox
                If .InputClNum(i) = 0 Then
                    ' A numeric input starts at its minimum, which matches the bar's start
                    ' position 0 under Input_Scroll's mapping.
                    InpValue(i).Text = .InputMin(i)
                Else
                    ' The hidden value box of a class input still gets a class name, taken from
                    ' ClassNames via ClassMaxIndex of the input's parent index.
                    InpValue(i).Text = .ClassNames(.ClassMaxIndex(.InputParentIndex(i)))
                End If
                InpValue(i).Width = 100
                InpValue(i).Height = 15
                InpValue(i).Top = (i - 1) * 20
                InpValue(i).Left = 608
                InpValue(i).TextAlign = HorizontalAlignment.Right
                If .InputClNum(i) > 0 Then InpValue(i).Visible = False
                Panel4.Controls.Add(InpValue(i))
                AddHandler InpValue(i).TextChanged, AddressOf Input_ValueChanged


                InpValueClass(i) = New ComboBox
                InpValueClass(i).Width = 100
                InpValueClass(i).Height = 20
                InpValueClass(i).Top = (i - 1) * 20
                InpValueClass(i).Left = 608
                If .InputClNum(i) = 0 Then
                    InpValueClass(i).Visible = False
                Else
                    InpValueClass(i).Visible = True
                    ClCount = .InputClNum(i)
                    Dim j As Integer
                    For j = 1 To ClCount
                        InpValueClass(i).Items.Add(.InputClNames(i, j))
                    Next
                    ' The first class is selected before AddHandler below, so no recalculation
                    ' runs per row; the CalcOutput call at the end covers all rows.
                    InpValueClass(i).SelectedIndex = 0
                End If
                Panel4.Controls.Add(InpValueClass(i))
                AddHandler InpValueClass(i).SelectedIndexChanged, AddressOf Input_ClassChanged
                ' Both events are wired so that picking an item and typing a class name each lead
                ' to CalcOutput.
                AddHandler InpValueClass(i).TextChanged, AddressOf Input_ClassChanged
            Next

            ' OutputScrollbar, OutNames, OutValue + OutError define

            ReDim OutScrollBar(.OutputCount)
            ReDim OutNamesText(.OutputCount)
            ReDim OutValue(.OutputCount)
            ReDim OutError(.OutputCount)
            ReDim YOut(.OutputCount)

            For i = 1 To .OutputCount
                OutNamesText(i) = New TextBox
                OutNamesText(i).Text = .OutputNames(i)
                OutNamesText(i).Width = 300
                OutNamesText(i).Height = 15
                OutNamesText(i).Top = (i - 1) * 20
                OutNamesText(i).Left = 3
                Panel5.Controls.Add(OutNamesText(i))

                OutScrollBar(i) = New HScrollBar
                OutScrollBar(i).Width = 300
                OutScrollBar(i).Height = 18
                OutScrollBar(i).LargeChange = 1
                OutScrollBar(i).Top = (i - 1) * 20
                OutScrollBar(i).Left = 305
                If .OutputClNum(i) > 0 Then OutScrollBar(i).Visible = False
                Panel5.Controls.Add(OutScrollBar(i))


                OutValue(i) = New TextBox
                OutValue(i).Text = "0"
                OutValue(i).Width = 100
                OutValue(i).Height = 15
                OutValue(i).Top = (i - 1) * 20
                OutValue(i).Left = 608
                OutValue(i).TextAlign = HorizontalAlignment.Right
                Panel5.Controls.Add(OutValue(i))

                OutError(i) = New TextBox
                ' The error box shows X until Button6 runs; any later CalcOutput blanks it.
                OutError(i).Text = "X"
                OutError(i).Width = 85
                OutError(i).Height = 15
                OutError(i).Top = (i - 1) * 20
                OutError(i).Left = 711
                OutError(i).TextAlign = HorizontalAlignment.Right
                Panel5.Controls.Add(OutError(i))
            Next
        End With

        ' Init Textboxen
        TextBox4.Text = "0"

        ' Ausgabe Konfiguration
        StatusAusgabe()

        ' RezepturStatus is all zeros at this point, so StatusAusgabe has left recipe mode off;
        ' this first call fills the output rows from the starting inputs.
        Call CalcOutput()

    End Sub

    Private Sub Input_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
        ' Bar moves count only in slider mode; in keyboard mode the typed text drives the input.
        If RadioButtonSchieber.Checked = False Then Exit Sub
        Dim InVar As HScrollBar = CType(sender, HScrollBar)

        Dim i As Integer = 0
        Dim InVarIndex As Integer = 0
        ' The bar that raised the event is found by comparing its window handle with each row's
        ' bar.
        For InVarIndex = 1 To model1.Netz1.InputCount
            If InpScrollBar(InVarIndex).Handle() = InVar.Handle Then Exit For
        Next

        With model1.Netz1
            ' Bar positions 0 to 100 map linearly onto InputMin to InputMax, e.g. min 10, max 50,
            ' position 25 gives 10 + 40 * 25 / 100 = 20.
            Dim In_Value As Single = .InputMin(InVarIndex) + (.InputMax(InVarIndex) - .InputMin(InVarIndex)) * e.NewValue / 100
            Dim In_Value_Max As Single
            Dim KompSum As Single
            Dim InValue As Single
            Dim KompValue As Single


            ' For a recipe share, the other shares are summed and the compensation input gets what
            ' is left of 100. Example: other shares 30 and new value 50 give 20 for the
            ' compensation input; other shares 60 and new value 50 give -10, so the value shown
            ' before the move is kept instead.
            If (RezepturStatus(InVarIndex) = 1) And RezepturModus Then
                InValue = CType(InpValue(InVarIndex).Text, Single)
                KompSum = 0
                For i = 1 To .InputCount
                    If (RezepturStatus(i) = 1) And (i <> InVarIndex) Then
                        KompSum += CType(InpValue(i).Text, Single)
                    End If
                Next
                In_Value_Max = 100 - KompSum - In_Value
                If In_Value_Max < 0 Then
                    In_Value = InValue
                Else
                    In_Value_Max = 100 - KompSum - In_Value
                    ' Setting the bar's Value from code does not raise Scroll, so this does not
                    ' re-enter the handler; the Text change reaches Input_ValueChanged, which
                    ' exits in slider mode.
                    InpValue(KompIndex).Text = In_Value_Max
                    KompValue = In_Value_Max
                    InpScrollBar(KompIndex).Value = CType(KompValue, Integer)
                End If
            End If

            InpValue(InVarIndex).Text = In_Value
            Dim In_Value_Scroll As Single = .InputMin(InVarIndex) + (.InputMax(InVarIndex) - .InputMin(InVarIndex)) * e.NewValue / 100
            InpValue(InVarIndex).BackColor = Color.White
            ' In_Value_Scroll is the value the bar points to; it differs from In_Value only when
            ' the recipe limit kept the old value, and the box turns yellow when the bar's value
            ' is more than 0.1 percent larger in magnitude.
            If Math.Abs(In_Value_Scroll) > Math.Abs(1.001 * In_Value) Then
                InpValue(InVarIndex).BackColor = Color.Yellow
            End If

            Dim ProzentSumme As Single

            ' The check sum adds every recipe and compensation share; a total more than 0.2 away
            ' from 100, such as 99.7 or 100.3, is marked yellow.
            If RezepturModus = True Then
                TextBox1.Visible = True
                Label2.Visible = True
                ProzentSumme = 0
                For i = 1 To .InputCount
                    If RezepturStatus(i) > 0 Then ProzentSumme += CType(InpValue(i).Text, Single)
                Next
                TextBox1.Text = Sformat(ProzentSumme, 2)
                TextBox1.BackColor = Color.White
                If (ProzentSumme < 99.8) Or (ProzentSumme > 100.2) Then
                    TextBox1.BackColor = Color.Yellow
                End If
            Else
                TextBox1.Visible = False
                Label2.Visible = False
            End If
        End With

        ' Runs after the compensation input was updated, so the network sees the adjusted recipe.
        Call CalcOutput()

    End Sub

    ''' <summary>
    ''' Reads numeric inputs from their value box and class inputs from their combo text, runs
    ''' NNFunction and writes YOut into the output rows. Every path that changes inputs ends here,
    ''' and it blanks the error boxes because their estimate belonged to the previous inputs.
    ''' </summary>
    Private Sub CalcOutput()
        Dim i As Integer
        With model1.Netz1

            For i = 1 To .InputCount
                If .InputClNum(i) = 0 Then
                    Xin(i) = InpValue(i).Text
                Else
                    Xin(i) = InpValueClass(i).Text
                End If
            Next
            Call .NNFunction(Xin, YOut)

            For i = 1 To .OutputCount
                OutValue(i).Text = YOut(i)                                      ' sold not be necessary
                ' Class outputs keep the unformatted YOut text and leave their bar unchanged.
                If .OutputClNum(i) = 0 Then
                    OutValue(i).Text = Sformat(YOut(i), 3)
                    ' The bar shows the output's position within OutputMin to OutputMax, clamped
                    ' to 0 to 100 and floored: min 0, max 200, output 50 gives 25.
                    Dim ScrollVal As Double = 100 * (YOut(i) - .OutputMin(i)) / (.OutputMax(i) - .OutputMin(i))
                    If ScrollVal < 0 Then ScrollVal = 0
                    If ScrollVal > 100 Then ScrollVal = 100
                    OutScrollBar(i).Value = Math.Floor(ScrollVal)
                End If
                OutError(i).Text = ""
                OutError(i).BackColor = Color.White
            Next
        End With
    End Sub

    ''' <summary>
    ''' Any change of a class input recalculates at once, whatever input mode is selected.
    ''' </summary>
    Private Sub Input_ClassChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call CalcOutput()
    End Sub

    ''' <summary>
    ''' Keyboard-mode counterpart to Input_Scroll: checks the typed number, colours out-of-range
    ''' values, applies recipe compensation, recalculates and moves the row's bar to match.
    ''' </summary>
    Private Sub Input_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Any exception during the update ends the handler silently through the empty Catch,
        ' leaving the later steps undone.
        Try
            If RadioButtonTastatur.Checked = False Then Exit Sub
            With model1.Netz1
                Dim InVar As TextBox = CType(sender, TextBox)
                ' check Input type
                ' read input value
                If Not IsNumeric(InVar.Text) Then Exit Sub

                Dim InValue As Double = CType(InVar.Text, Double)


                Dim InVarIndex As Integer = 0
                For InVarIndex = 1 To model1.Netz1.InputCount
                    If InpValue(InVarIndex).Handle() = InVar.Handle Then Exit For
                Next

                InpValue(InVarIndex).BackColor = Color.White
                ' Out-of-range values are still accepted and sent to the network; yellow only
                ' marks them.
                If InValue > .InputMax(InVarIndex) Then InpValue(InVarIndex).BackColor = Color.Yellow
                If InValue < .InputMin(InVarIndex) Then InpValue(InVarIndex).BackColor = Color.Yellow

                If (RezepturStatus(InVarIndex) = 1) And RezepturModus Then
                    Dim r1 As Double = CType(InpValue(InVarIndex).Text, Single)
                    Dim KompSum As Double = 0
                    For i As Integer = 1 To .InputCount
                        If (RezepturStatus(i) = 1) And (i <> InVarIndex) Then
                            KompSum += CType(InpValue(i).Text, Single)
                        End If
                    Next
                    Dim InValue_max As Double

                    ' Unlike Input_Scroll, the remainder is clamped to 0 to 100 and written even
                    ' when the share overshoots: other shares 60 and typed 50 give -10, so the
                    ' compensation input becomes 0.
                    InValue_max = 100 - KompSum - InValue
                    If InValue_max < 0 Then InValue_max = 0
                    If InValue_max > 100 Then InValue_max = 100
                    ' Writing this Text re-enters the handler for the compensation input, whose
                    ' status 2 skips this recipe branch.
                    InpValue(KompIndex).Text = Sformat(InValue_max, 2)
                    InpScrollBar(KompIndex).Value = CType(InValue_max, Integer)

                End If


                Call CalcOutput()


                ' set scrollbar
                Dim ScrollVal As Double = 100 * (CType(InVar.Text, Double) - .InputMin(InVarIndex)) / (.InputMax(InVarIndex) - .InputMin(InVarIndex))
                If ScrollVal < 0 Then ScrollVal = 0
                If ScrollVal > 100 Then ScrollVal = 100
                InpScrollBar(InVarIndex).Value = Math.Floor(ScrollVal)

                Dim ProzentSumme As Double
                If RezepturModus = True Then
                    TextBox1.Visible = True
                    Label2.Visible = True
                    ProzentSumme = 0
                    Dim i As Integer
                    For i = 1 To .InputCount
                        If RezepturStatus(i) > 0 Then ProzentSumme += CType(InpValue(i).Text, Single)
                    Next
                    TextBox1.Text = Sformat(ProzentSumme, 2)
                    TextBox1.BackColor = Color.White
                    If (ProzentSumme < 99.8) Or (ProzentSumme > 100.2) Then
                        TextBox1.BackColor = Color.Yellow
                    End If
                Else
                    TextBox1.Visible = False
                    Label2.Visible = False
                End If
            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Keeps MPultFormCounter in step with the increment in New.
    ''' </summary>
    Private Sub MischPultForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        MPultFormCounter -= 1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If VersionType = "Demo" Then MsgBox((All_Labels(246, Language))) : Exit Sub

        Dim sr As Integer
        With model1.Netz1
            sr = .InputCount + .OutputCount + 2
        End With
        ' When the input count plus output count plus 2 exceeds 254, the single-set export is used
        ' even if the multi-line option is selected.
        If RadioButtonSingle.Checked = True Or sr > 254 Then
            ' Xin holds the inputs of the last calculation; the boxes are not read again here.
            Call SingleSetPrognose(Xin)
        Else
            ' TextBox4 counts the saved data sets; it is incremented before MultiLinePrognose gets
            ' it, so after Button5 resets it to 0 the first set goes out as 1.
            Dim TextBox4Value As Integer = CType(TextBox4.Text, Integer)
            TextBox4Value += 1
            TextBox4.Text = TextBox4Value
            Call MultiLinePrognose(TextBox4.Text, Xin)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the configuration grid from RezepturStatus, recolours the input names and
    ''' recomputes RezepturModus and KompIndex; the mode is reset first, so it ends on only if a
    ''' status-2 row is found.
    ''' </summary>
    Private Sub StatusAusgabe()
        RezepturModus = False
        With DataGridView1
            .RowCount = model1.Netz1.InputCount
            .ColumnCount = 3
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns(0).Name = ""
            .Columns(1).Name = All_Labels(1544, Language)
            .Columns(2).Name = All_Labels(1545, Language)

            .Columns(0).Width = 30
            .Columns(1).Width = 300
            Dim i As Integer
            ' Every column from index 1 on is 300 wide; only the number column is narrow.
            For i = 2 To .ColumnCount - 1
                .Columns(i).Width = 300
            Next
        End With

        With model1.Netz1
            For i As Integer = 1 To .InputCount
                ' Grid row i - 1 stands for input i, which Buttons 2 to 4 rely on when they map
                ' selected rows back to RezepturStatus.
                DataGridView1.Rows(i - 1).Cells(0).Value = i
                DataGridView1.Rows(i - 1).Cells(1).Value = .InputNames(i)
                If .InputClNum(i) > 0 Then DataGridView1.Rows(i - 1).Cells(1).Value = "Class " & .InputNames(i)
                DataGridView1.Rows(i - 1).Cells(2).Value = All_Labels(1546, Language)
                DataGridView1.Rows(i - 1).Cells(2).Style.BackColor = Color.White
                If RezepturStatus(i) = 1 Then
                    DataGridView1.Rows(i - 1).Cells(2).Value = All_Labels(1547, Language)
                    DataGridView1.Rows(i - 1).Cells(2).Style.BackColor = Color.LightBlue
                End If
                If RezepturStatus(i) = 2 Then
                    RezepturModus = True
                    KompIndex = i
                    DataGridView1.Rows(i - 1).Cells(2).Value = All_Labels(1548, Language)
                    DataGridView1.Rows(i - 1).Cells(2).Style.BackColor = Color.LightGreen
                End If

                InpNamesText(i).BackColor = Color.White
                If RezepturStatus(i) = 1 Then
                    InpNamesText(i).BackColor = Color.LightBlue
                End If
                If RezepturStatus(i) = 2 Then
                    InpNamesText(i).BackColor = Color.LightGreen
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Frees every selected row; freeing the compensation input switches recipe mode off when
    ''' StatusAusgabe runs.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        For i As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.SelectedRows.Contains(DataGridView1.Rows(i)) Then
                RezepturStatus(i + 1) = 0
            End If
        Next
        StatusAusgabe()
        DataGridView1.ClearSelection()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Class inputs take no recipe share.
            If DataGridView1.SelectedRows.Contains(DataGridView1.Rows(i)) And model1.Netz1.InputClNum(i + 1) = 0 Then
                RezepturStatus(i + 1) = 1
            End If
        Next
        StatusAusgabe()
        ' Called after StatusAusgabe so it sees the recomputed recipe mode.
        RezepturSumme()
        DataGridView1.ClearSelection()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        For i As Integer = 0 To DataGridView1.RowCount - 1
            ' Only the first selected numeric row is taken, since Exit For stops there. Example:
            ' input 3 compensating and the row of input 5 selected give input 3 status 1 and input
            ' 5 status 2.
            If DataGridView1.SelectedRows.Contains(DataGridView1.Rows(i)) And model1.Netz1.InputClNum(i + 1) = 0 Then
                ' Only one input compensates; an earlier one becomes a recipe share again.
                For k As Integer = 1 To model1.Netz1.InputCount
                    If RezepturStatus(k) = 2 Then RezepturStatus(k) = 1
                Next
                RezepturStatus(i + 1) = 2
                Exit For
            End If
        Next
        StatusAusgabe()
        RezepturSumme()
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' The check sum of the recipe and compensation shares, shown in recipe mode only.
    ''' </summary>
    Private Sub RezepturSumme()
        TextBox1.Visible = RezepturModus
        Label2.Visible = RezepturModus
        If Not RezepturModus Then Exit Sub
        ' Sums the value boxes of all inputs with status 1 or 2, the same set used by the checks
        ' in Input_Scroll and Input_ValueChanged.
        Dim Summe As Double = Enumerable.Range(1, model1.Netz1.InputCount).Where(Function(i) RezepturStatus(i) > 0).Sum(Function(i) CDbl(InpValue(i).Text))
        TextBox1.Text = Sformat(Summe, 2)
        TextBox1.BackColor = If(Summe < 99.8 Or Summe > 100.2, Color.Yellow, Color.White)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Restarts the data set count that Button1 increments.
        TextBox4.Text = "0"
    End Sub

    ''' <summary>
    ''' Works like CalcOutput but through NNFunctionError, which also fills PredError and
    ''' PredErrorBase for the error boxes.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        With model1.Netz1

            ' Resized on each click to the current output count before NNFunctionError fills them.
            ReDim PredError(.OutputCount)
            ReDim PredErrorBase(.OutputCount)

            For i As Integer = 1 To .InputCount
                If .InputClNum(i) = 0 Then
                    Xin(i) = InpValue(i).Text
                Else
                    Xin(i) = InpValueClass(i).Text
                End If
            Next
            Call .NNFunctionError(Xin, YOut, PredError, PredErrorBase)

            For i As Integer = 1 To .OutputCount
                OutValue(i).Text = YOut(i)                                      ' sold not be necessary
                If .OutputClNum(i) = 0 Then
                    OutValue(i).Text = Sformat(YOut(i), 3)
                    Dim ScrollVal As Double = 100 * (YOut(i) - .OutputMin(i)) / (.OutputMax(i) - .OutputMin(i))
                    If ScrollVal < 0 Then ScrollVal = 0
                    If ScrollVal > 100 Then ScrollVal = 100
                    OutScrollBar(i).Value = Math.Floor(ScrollVal)
                End If
                OutError(i).Text = Sformat(PredError(i), 2)
                ' Colour by PredErrorBase: 0 or less red, 1 to 3 coral, 4 to 6 yellow, above 6
                ' lime green; each later test overrides the earlier ones, so 5 ends yellow.
                OutError(i).BackColor = Color.Red
                If PredErrorBase(i) > 0 Then
                    OutError(i).BackColor = Color.Coral
                End If
                If PredErrorBase(i) > 3 Then
                    OutError(i).BackColor = Color.Yellow
                End If
                If PredErrorBase(i) > 6 Then
                    OutError(i).BackColor = Color.LimeGreen
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Default write-only indexer: form(i) = text sets input i in the control that matches its
    ''' kind. The Text change raises that row's handlers, so a class input recalculates at once and
    ''' a numeric one only in keyboard mode.
    ''' </summary>
    Default Public WriteOnly Property SetInputValue(ByVal i As Integer) As String
        Set(ByVal value As String)
            If model1.Netz1.InputClNum(i) = 0 Then
                InpValue(i).Text = value
            Else
                InpValueClass(i).Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loads a .mix file in the layout Button8 writes: header line, one status per input, the saved
    ''' input mode, then one value per input.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If VersionType = "Demo" Then MsgBox((All_Labels(246, Language))) : Exit Sub
        Dim OpenFileDialog1 As New OpenFileDialog
        Try
            Dim Filename As String
            With model1
                Filename = .path & "\" & .applicationname & ".mix"
            End With
            OpenFileDialog1.FileName = Filename
            OpenFileDialog1.Filter = "Mischpultfiles (*.mix)|*.mix|Alle Dateien (*.*)|*.*"
            If Language = 4 Then
                OpenFileDialog1.Filter = "Control Panel Files (*.mix)|*.mix|All Files (*.*)|*.*"
            End If

            If (OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Filename = OpenFileDialog1.FileName
            Else
                Exit Sub
            End If
            Dim c As String
            Dim sr As New System.IO.StreamReader(Filename)
            c = sr.ReadLine()
            ' A file that does not start with the expected header is rejected with a message
            ' before any state is changed.
            If c <> "NNTool_2010_Mix" Then
                sr.Close()
                MsgBox(All_Labels(1549, Language))
                Exit Sub
            End If

            ' Keyboard mode is set before the values are loaded, so each loaded value updates the
            ' outputs and bars. The recipe mode is off while they load, so no compensation
            ' overwrites a loaded value. The saved mode is restored afterwards.
            RadioButtonTastatur.Checked = True
            RezepturModus = False
            With model1.Netz1
                For i As Integer = 1 To .InputCount
                    RezepturStatus(i) = CInt(sr.ReadLine())
                Next
                ' True means keyboard mode was saved; it is applied after the values, so slider
                ' mode is selected only once loading is done.
                Dim mode As Boolean = CType(sr.ReadLine(), Boolean)
                For i As Integer = 1 To .InputCount
                    If .InputClNum(i) = 0 Then
                        InpValue(i).Text = sr.ReadLine()
                    Else
                        InpValueClass(i).Text = sr.ReadLine()
                    End If
                Next
                sr.Close()
                If Not mode Then
                    RadioButtonSchieber.Checked = True
                End If
                ' Recolours the names and recovers KompIndex and recipe mode from the loaded
                ' statuses; StatusAusgabe below repeats this for the grid.
                For i As Integer = 1 To .InputCount
                    If RezepturStatus(i) = 1 Then
                        InpNamesText(i).BackColor = Color.LightBlue
                    End If
                    If RezepturStatus(i) = 2 Then
                        InpNamesText(i).BackColor = Color.LightGreen
                        KompIndex = i
                        RezepturModus = True
                    End If
                Next
                If RezepturModus = True Then
                    TextBox1.Visible = True
                    Label2.Visible = True
                    ' The check sum box is set to 100 here rather than computed from the loaded
                    ' values.
                    TextBox1.Text = "100"
                Else
                    TextBox1.Visible = False
                    Label2.Visible = False
                End If
            End With
            StatusAusgabe()
            ' The selection is cleared while the configuration tab is shown, then the panel tab is
            ' shown again.
            TabControl1.SelectedIndex = 1
            DataGridView1.ClearSelection()
            TabControl1.SelectedIndex = 0

        Catch
            ' Any failure while reading, such as a short file or an unparsable status or mode
            ' line, falls back to slider mode; values already loaded stay in place.
            RadioButtonSchieber.Checked = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes the layout that Button7 reads; combo text is saved for class inputs and box text for
    ''' numeric ones.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim mode As Boolean
        Dim Filename As String

        ' Mode is True for keyboard input and False otherwise, matching the Boolean line Button7
        ' reads back.
        If RadioButtonTastatur.Checked = True Then mode = True

        Try
            With model1
                Filename = .path & "\" & .applicationname & ".mix"
            End With
            SaveFileDialog1.FileName = Filename
            SaveFileDialog1.Filter = "Mischpultfiles (*.mix)|*.mix|Alle Dateien (*.*)|*.*"
            If Language = 4 Then
                SaveFileDialog1.Filter = "Control Panel Files (*.mix)|*.mix|All Files (*.*)|*.*"
            End If

            If (SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
                Filename = SaveFileDialog1.FileName
            Else
                Exit Sub
            End If
            Dim sw As New System.IO.StreamWriter(Filename)
            sw.WriteLine("NNTool_2010_Mix")
            With model1.Netz1
                For i As Integer = 1 To .InputCount
                    sw.WriteLine(RezepturStatus(i))
                Next
                sw.WriteLine(mode)
                For i As Integer = 1 To .InputCount
                    If .InputClNum(i) = 0 Then
                        sw.WriteLine(InpValue(i).Text)
                    Else
                        sw.WriteLine(InpValueClass(i).Text)
                    End If
                Next
            End With
            sw.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads each fixed caption from All_Labels at the current Language; being public, it can be
    ''' called again from outside the form.
    ''' </summary>
    Public Sub SetLabels()
        Me.Text = All_Labels(1501, Language)                                    ' "Mischpult"
        Button1.Text = All_Labels(1531, Language)                               ' "Satz speichern"
        Button2.Text = All_Labels(1532, Language)                               ' "freier Parameter"
        Button3.Text = All_Labels(1533, Language)                               ' "Rezepturkomponente"
        Button4.Text = All_Labels(1534, Language)                               ' "Kompensationskomponente"
        Button5.Text = All_Labels(1535, Language)                               ' "Neue Mappe"
        Button6.Text = All_Labels(1509, Language)                               ' "Prognose mit Fehlerabschätzung"
        Button7.Text = All_Labels(1505, Language)                               ' "Öffnen"
        Button8.Text = All_Labels(1506, Language)                               ' "Speichern"
        TabPage1.Text = All_Labels(1501, Language)                              ' "Mischpult"
        TabPage2.Text = All_Labels(1536, Language)                              ' "Konfiguration"
        GroupBox1.Text = All_Labels(1537, Language)                             ' "Datensatz nach Excel übertragen"
        GroupBox2.Text = All_Labels(1538, Language)                             ' "Eingabemodus"
        GroupBox3.Text = All_Labels(1539, Language)                             ' "Datei"
        Label1.Text = All_Labels(1540, Language)                                ' "gespeichert"
        Label2.Text = All_Labels(1541, Language)                                ' "Prüfsumme"
        RadioButtonSchieber.Text = All_Labels(1542, Language)                   ' "Schieberegler"
        RadioButtonTastatur.Text = All_Labels(1543, Language)                   ' "Tastatur"


    End Sub

    ''' <summary>
    ''' Buttons 2 to 4 act on every selected grid row, so clearing on a tab click leaves no
    ''' selection carried over from before.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        DataGridView1.ClearSelection()

    End Sub

End Class
