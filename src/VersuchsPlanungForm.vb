' Lets the user set up a design-of-experiments run for the loaded network model: a scan grid over
' its inputs, targets on its outputs and optional cost settings. It hands these to an external
' engine and shows the proposals that come back. Per-input settings live in parallel 1-based
' arrays and the targets live in TG; each edit handler changes that state and then redraws through
' ScanAusgabe or TargetAusgabe, and both of these end in UebersichtAusgabe. A run goes through
' Konsistenzcheck, then GetWorkingDir (which seeds the exchange files via CheckBlocked), a
' blocking shell call and CheckUpdate, and only then is the result file parsed into Versuchsplan.
' The same state can be saved to and restored from a plan file with one value per line.
Partial Public Class VersuchsPlanungForm
    ''' <summary>
    ''' One output target. Type is -1, 0 or 1 for "&lt;", "=" or "&gt;" (the list index minus one).
    ''' For a class output, Type is always 0 and Value holds the 1-based class index; the value 0 is
    ''' shown with label 1929.
    ''' </summary>
    Private Structure Target
        Dim OutputIndex As Integer
        Dim Type As Integer
        Dim Value As Double
        Dim Penalty As Double
    End Structure
    ''' <summary>
    ''' Per input: 0 is a free parameter, 1 a recipe component, 2 the compensation component, as the
    ''' setting buttons assign them. Class inputs always stay 0.
    ''' </summary>
    Private RezepturStatus() As Integer
    Private TargetCount As Integer
    Private TG() As Target
    Private ScanCount As Integer
    ''' <summary>
    ''' Per class input: 0 scans all classes, while k &gt; 0 fixes the scan to class k and forces
    ''' one step.
    ''' </summary>
    Private SelectedClassIndex() As Integer
    Private ScanInputMin() As Double
    Private ScanInputMax() As Double
    ''' <summary>
    ''' Number of grid levels per input; their product is VersucheCount.
    ''' </summary>
    Private ScanInputSteps() As Integer
    ''' <summary>
    ''' Product of all ScanInputSteps, recomputed by ScanAusgabe. As a Double it stays representable
    ''' for large grids, e.g. ten inputs at 10 steps each give 1e10.
    ''' </summary>
    Private VersucheCount As Double
    Public VorschlaegeCount As Integer
    ''' <summary>
    ''' Inputs with RezepturStatus above 0, counting recipe and compensation components together.
    ''' </summary>
    Private RezKompCount As Integer
    ''' <summary>
    ''' Total concentration that the recipe components are checked against in Konsistenzcheck; it
    ''' starts at 100.
    ''' </summary>
    Private GesamtKonzentration As Double
    Private InpNamesText() As TextBox
    ''' <summary>
    ''' 1 when cost optimisation is switched on through RadioButton1 at save or run time, otherwise
    ''' 0.
    ''' </summary>
    Private Kostenschalter As Integer
    ''' <summary>
    ''' ListBox5 index minus one, so -1, 0 or 1, like Target.Type.
    ''' </summary>
    Private KostenType As Integer
    Private KostenFile As String
    Private KostenGewichtung As Double
    Private SollKosten As Double
    Private IstKosten As Double
    Private KostenText() As TextBox
    Private PredError() As Single
    Private PredErrorBase() As Integer

    ''' <summary>
    ''' Index of the class input whose classes ListBox1 currently lists. 0 means none, and
    ''' ScanAusgabe then clears that list.
    ''' </summary>
    Private ClassInputIndex As Integer
    ''' <summary>
    ''' Engine result with 1-based rows by VplSpalten columns; each column holds numbers or
    ''' class-name strings.
    ''' </summary>
    Public Versuchsplan(,) As Object
    ''' <summary>
    ''' Columns per result row: two leading values plus every input and every output.
    ''' </summary>
    Private VplSpalten As Integer
    ''' <summary>
    ''' Sets up the defaults from the current model, fills the comparison and output lists and draws
    ''' the scan table. It also counts this instance in VPFormCounter.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        VPFormCounter += 1
        SetLabels()

        TargetCount = 0

        With MainModule.model1.Netz1
            ' Arrays are sized InputCount + 1 and used from index 1, so index 0 stays unused
            ' throughout the form.
            ReDim SelectedClassIndex(.InputCount)
            ReDim ScanInputMin(.InputCount)
            ReDim ScanInputMax(.InputCount)
            ReDim RezepturStatus(.InputCount)
            ReDim ScanInputSteps(.InputCount)

            For i = 1 To .InputCount
                ' Continuous inputs start on their training range with two levels, its two ends.
                ' Class inputs start by scanning all of their classes, so an input with 4 classes
                ' contributes a factor of 4 to VersucheCount.
                If .InputClNum(i) = 0 Then
                    ScanInputMin(i) = .InputMin(i)
                    ScanInputMax(i) = .InputMax(i)
                    ScanInputSteps(i) = 2
                Else
                    ScanInputSteps(i) = .InputClNum(i)
                End If
                SelectedClassIndex(i) = 0
            Next i

            ' The list order maps to Target.Type by index minus one: "<" is -1, "=" is 0, ">" is
            ' 1. "=" is preselected.
            ListBox3.Items.Clear()
            ListBox3.Items.Add("   <  ")
            ListBox3.Items.Add("   =  ")
            ListBox3.Items.Add("   >  ")
            ListBox3.SelectedIndex = 1

            ListBox2.Items.Clear()
            Dim OutName As String
            For i = 1 To .OutputCount
                OutName = .OutputNames(i)
                ' Class outputs are tagged with a "Class " prefix. ListBox2 index + 1 is the
                ' output index that every target handler uses.
                If .OutputClNum(i) > 0 Then
                    OutName = "Class " & .OutputNames(i)
                End If
                ListBox2.Items.Add(OutName)
            Next i
            ListBox2.SelectedIndex = 0

        End With


        ' Cost comparison list, with the same index-minus-one mapping as ListBox3 and "<"
        ' preselected.
        ListBox5.Items.Clear()
        ListBox5.Items.Add("   <  ")
        ListBox5.Items.Add("   =  ")
        ListBox5.Items.Add("   >  ")
        ListBox5.SelectedIndex = 0

        VorschlaegeCount = 100
        GesamtKonzentration = 100


        ' ScanAusgabe computes VersucheCount and fills both overview grids before the
        ' proposal-count box is set. Setting TextBox3 fires its TextChanged handler, which parses
        ' the same value again.
        ScanAusgabe()
        TextBox3.Text = VorschlaegeCount
    End Sub

    ''' <summary>
    ''' Redraws the target grid DGV4 from TG(1..TargetCount), one row per target, then refreshes the
    ''' overview, whose DGV8 repeats the same rows.
    ''' </summary>
    Private Sub TargetAusgabe()
        With DGV4
            If TargetCount < 0 Then Exit Sub
            .RowCount = TargetCount
            .ColumnCount = 5
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .Columns(0).Name = All_Labels(1918, Language)
            .Columns(1).Name = All_Labels(1925, Language)
            .Columns(2).Name = ""
            .Columns(3).Name = All_Labels(1926, Language)
            .Columns(4).Name = All_Labels(1927, Language)

            .Columns(0).Width = 120
            .Columns(1).Width = 240
            For i = 2 To .ColumnCount - 1
                .Columns(i).Width = 120
            Next i

            For i = 1 To TargetCount
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = model1.Netz1.OutputNames(TG(i).OutputIndex)
                ' "<" is the fallback, so any Type other than 0 or 1 (normally -1) shows as "<".
                .Rows(i - 1).Cells(2).Value = "   <   "
                If TG(i).Type = 0 Then .Rows(i - 1).Cells(2).Value = "   =   "
                If TG(i).Type = 1 Then .Rows(i - 1).Cells(2).Value = "   >   "
                .Rows(i - 1).Cells(3).Value = CStr(TG(i).Value)
                ' For class outputs the numeric Value is replaced by the class name, e.g. Value 2
                ' shows OutputClNames(output, 2).
                If model1.Netz1.OutputClNum(TG(i).OutputIndex) > 0 Then
                    If TG(i).Value = 0 Then
                        .Rows(i - 1).Cells(3).Value = All_Labels(1929, Language)
                    Else
                        .Rows(i - 1).Cells(3).Value = model1.Netz1.OutputClNames(TG(i).OutputIndex, TG(i).Value)
                    End If
                End If
                .Rows(i - 1).Cells(4).Value = TG(i).Penalty
            Next i
        End With
        UebersichtAusgabe()
        DGV8.ClearSelection()
    End Sub


    ''' <summary>
    ''' Prepares the target editor for the chosen output. Class outputs get their class list in
    ''' ListBox4; continuous outputs get TextBox8 prefilled with the output's maximum. The
    ''' comparison is reset to "=" each time.
    ''' </summary>
    Private Sub ListBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox2.SelectedIndexChanged
        Dim OutInd As Integer = ListBox2.SelectedIndex + 1
        ListBox3.SelectedIndex = 1
        With model1.Netz1
            If .OutputClNum(OutInd) > 0 Then
                ListBox4.Items.Clear()
                For i = 1 To .OutputClNum(OutInd)
                    ListBox4.Items.Add(.OutputClNames(OutInd, i))
                Next i
                ListBox4.SelectedIndex = 0
                TextBox8.Visible = False
                ListBox4.Visible = True
            Else
                TextBox8.Text = .OutputMax(OutInd)
                TextBox8.Visible = True
                ListBox4.Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Loads the first selected target row into the editor fields so that Button12 can change it.
    ''' </summary>
    Private Sub DGV4_MouseClick(sender As Object, e As MouseEventArgs) Handles DGV4.MouseClick
        Dim i, ss As Integer

        With DGV4
            For i = 0 To .RowCount - 1
                If .SelectedRows.Contains(.Rows(i)) Then
                    ss = i + 1
                    Exit For
                End If
            Next
        End With

        If ss <= 0 Then Exit Sub

        ' ListBox2 is set first because its change handler resets ListBox3 and TextBox8; the lines
        ' after it then overwrite those with the target's own values. Type -1..1 maps back to list
        ' index 0..2.
        With TG(ss)
            ListBox2.SelectedIndex = .OutputIndex - 1
            ListBox3.SelectedIndex = .Type + 1
            TextBox8.Text = .Value
            If model1.Netz1.OutputClNum(.OutputIndex) > 0 Then
                ' Class targets store a 1-based class index, so ListBox4 gets Value - 1.
                ListBox4.SelectedIndex = .Value - 1
            End If
            TextBox9.Text = .Penalty
        End With
    End Sub

    ''' <summary>
    ''' Appends a new target from the editor fields. Both text boxes must be numeric even for a
    ''' class output, where TextBox8 is hidden and its number is not used.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If Not IsNumeric(TextBox8.Text) Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If
        If Not IsNumeric(TextBox9.Text) Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If

        Dim OutInd As Integer = ListBox2.SelectedIndex + 1
        TargetCount += 1
        ReDim Preserve TG(TargetCount)
        With TG(TargetCount)
            .OutputIndex = OutInd
            ' A continuous output takes its comparison and number from the editor. A class output
            ' is always an equality on the chosen class, e.g. the third list entry gives Value 3.
            If model1.Netz1.OutputClNum(OutInd) = 0 Then
                .Type = ListBox3.SelectedIndex - 1
                .Value = CDbl(TextBox8.Text)
            Else
                .Type = 0
                .Value = ListBox4.SelectedIndex + 1
            End If
            .Penalty = CDbl(TextBox9.Text)
        End With
        TargetAusgabe()
    End Sub

    ''' <summary>
    ''' Removes the first selected target by shifting later entries down one place and shrinking TG.
    ''' With nothing selected, nothing happens.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If TargetCount = 0 Then Exit Sub
        Dim i, ss As Integer

        With DGV4
            For i = 0 To .RowCount - 1
                If .SelectedRows.Contains(.Rows(i)) Then
                    ss = i + 1
                    Exit For
                End If
            Next
        End With

        If ss = 0 Then Exit Sub

        ' Example: with 4 targets and row 2 selected, TG(2) gets TG(3) and TG(3) gets TG(4).
        ' TargetCount then becomes 3 and TG is cut back to index 3.
        For i = ss To TargetCount - 1
            TG(i) = TG(i + 1)
        Next i

        TargetCount -= 1
        ReDim Preserve TG(TargetCount)

        TargetAusgabe()
        DGV4.ClearSelection()
    End Sub

    ''' <summary>
    ''' Overwrites a target with the editor fields. It uses the first selected row or, when no row
    ''' is selected, the last target.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If TargetCount < 1 Then Exit Sub
        If Not IsNumeric(TextBox8.Text) Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If
        If Not IsNumeric(TextBox9.Text) Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If

        Dim OutInd As Integer
        Dim i, ss As Integer

        With DGV4
            For i = 0 To .RowCount - 1
                If .SelectedRows.Contains(.Rows(i)) Then
                    ss = i + 1
                    Exit For
                End If
            Next
        End With

        If ss = 0 Then
            ss = TargetCount 'letzter Eintrag
        End If

        OutInd = ListBox2.SelectedIndex + 1
        With TG(ss)
            .OutputIndex = OutInd
            If model1.Netz1.OutputClNum(OutInd) = 0 Then
                .Type = ListBox3.SelectedIndex - 1
                .Value = CDbl(TextBox8.Text)
            Else
                .Type = 0
                .Value = ListBox4.SelectedIndex + 1
            End If
            .Penalty = CDbl(TextBox9.Text)
        End With

        TargetAusgabe()
        DGV4.ClearSelection()

    End Sub


    ''' <summary>
    ''' Refreshes the overview tab: the trial count, a read-only copy of the scan table in DGV1 and
    ''' the target list in DGV8.
    ''' </summary>
    Private Sub UebersichtAusgabe()
        Dim i, ss, clsind As Integer

        'Bestimme Anzahl der Klassifikationsinputs
        clsind = 0
        With model1.Netz1
            For i = 1 To .InputCount
                If .InputClNum(i) > 0 Then clsind = clsind + 1
            Next i
        End With

        TextBox7.Text = VersucheCount
        ' Counts from one million upward are shortened with Sformat and flagged yellow; counts
        ' from one hundred million upward are flagged red.
        If VersucheCount >= 1000000 Then TextBox7.Text = Sformat(VersucheCount, 3)
        TextBox7.BackColor = Color.White
        If VersucheCount >= 1000000 Then TextBox7.BackColor = Color.Yellow
        If VersucheCount >= 100000000 Then TextBox7.BackColor = Color.Red

        With DGV1
            .RowCount = model1.Netz1.InputCount
            .ColumnCount = 6
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .Columns(0).Name = All_Labels(1918, Language)
            .Columns(1).Name = All_Labels(1909, Language)
            .Columns(2).Name = "Min."
            .Columns(3).Name = "Max."
            .Columns(4).Name = All_Labels(1931, Language)
            .Columns(5).Name = All_Labels(1932, Language)

            .Columns(0).Width = 80
            .Columns(1).Width = 240
            .Columns(2).Width = 80
            .Columns(3).Width = 80
            .Columns(4).Width = 80
            .Columns(5).Width = 110

            ' Uses the same row layout as the DGV3 scan table. Recipe components are tinted light
            ' blue and the compensation component light green. Class inputs are yellow and show
            ' the fixed class name, or label 1929, in the Min column.
            For i = 1 To model1.Netz1.InputCount
                .Rows(i - 1).Cells(0).Value = i
                If model1.Netz1.InputClNum(i) = 0 Then
                    .Rows(i - 1).Cells(1).Value = model1.Netz1.InputNames(i)
                    .Rows(i - 1).Cells(1).Style.BackColor = Color.White
                    If RezepturStatus(i) = 1 Then .Rows(i - 1).Cells(1).Style.BackColor = Color.LightBlue
                    If RezepturStatus(i) = 2 Then .Rows(i - 1).Cells(1).Style.BackColor = Color.LightGreen
                    .Rows(i - 1).Cells(2).Value = Sformat(ScanInputMin(i), 4)
                    .Rows(i - 1).Cells(3).Value = Sformat(ScanInputMax(i), 4)
                    .Rows(i - 1).Cells(4).Value = CStr(ScanInputSteps(i))
                    .Rows(i - 1).Cells(5).Value = All_Labels(1884, Language)
                    If RezepturStatus(i) = 1 Then .Rows(i - 1).Cells(5).Value = All_Labels(1885, Language)
                    If RezepturStatus(i) = 2 Then .Rows(i - 1).Cells(5).Value = All_Labels(1943, Language)
                Else
                    .Rows(i - 1).Cells(1).Value = "Class " & model1.Netz1.InputNames(i)
                    .Rows(i - 1).Cells(1).Style.BackColor = Color.Yellow
                    ss = SelectedClassIndex(i)
                    If ss = 0 Then
                        .Rows(i - 1).Cells(2).Value = All_Labels(1929, Language)
                    Else
                        .Rows(i - 1).Cells(2).Value = model1.Netz1.InputClNames(i, ss)
                    End If
                    .Rows(i - 1).Cells(3).Value = ""
                    .Rows(i - 1).Cells(4).Value = CStr(ScanInputSteps(i))

                    .Rows(i - 1).Cells(5).Value = All_Labels(1884, Language)
                    If RezepturStatus(i) = 1 Then .Rows(i - 1).Cells(5).Value = All_Labels(1885, Language)
                    If RezepturStatus(i) = 2 Then .Rows(i - 1).Cells(5).Value = All_Labels(1943, Language)
                End If
            Next i
        End With

        With DGV8
            ' DGV8 keeps at least one row even without targets; that row stays empty because the
            ' loop below runs zero times.
            If TargetCount < 1 Then
                .RowCount = 1
            Else
                .RowCount = TargetCount
            End If
            .ColumnCount = 5
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .Columns(0).Name = All_Labels(1918, Language)
            .Columns(1).Name = All_Labels(1925, Language)
            .Columns(2).Name = ""
            .Columns(3).Name = All_Labels(1926, Language)
            .Columns(4).Name = All_Labels(1927, Language)

            .Columns(0).Width = 80
            .Columns(1).Width = 240
            .Columns(2).Width = 80
            .Columns(3).Width = 120
            .Columns(4).Width = 120

            For i = 1 To TargetCount
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = model1.Netz1.OutputNames(TG(i).OutputIndex)
                .Rows(i - 1).Cells(2).Value = "   <   "
                If TG(i).Type = 0 Then .Rows(i - 1).Cells(2).Value = "   =   "
                If TG(i).Type = 1 Then .Rows(i - 1).Cells(2).Value = "   >   "
                .Rows(i - 1).Cells(3).Value = CStr(TG(i).Value)
                If model1.Netz1.OutputClNum(TG(i).OutputIndex) > 0 Then
                    If TG(i).Value = 0 Then
                        .Rows(i - 1).Cells(3).Value = All_Labels(1929, Language)
                    Else
                        .Rows(i - 1).Cells(3).Value = model1.Netz1.OutputClNames(TG(i).OutputIndex, TG(i).Value)
                    End If
                End If
                .Rows(i - 1).Cells(4).Value = TG(i).Penalty
            Next i
        End With


    End Sub


    ''' <summary>
    ''' Redraws the scan table DGV3 from the per-input arrays, then recomputes VersucheCount and
    ''' RezKompCount before refreshing the overview. Because of this, each edit handler only has to
    ''' change the arrays and call this method.
    ''' </summary>
    Private Sub ScanAusgabe()
        Dim i, ss, clsind As Integer

        With DGV3
            .RowCount = model1.Netz1.InputCount
            .ColumnCount = 6
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .Columns(0).Name = All_Labels(1918, Language)
            .Columns(1).Name = All_Labels(1905, Language)
            .Columns(2).Name = "Min."
            .Columns(3).Name = "Max."
            .Columns(4).Name = All_Labels(1903, Language)
            .Columns(5).Name = All_Labels(1910, Language)

            .Columns(0).Width = 120
            .Columns(1).Width = 240
            For i = 2 To .ColumnCount - 1
                .Columns(i).Width = 120
            Next i

            For i = 1 To model1.Netz1.InputCount
                .Rows(i - 1).Cells(0).Value = i
                If model1.Netz1.InputClNum(i) = 0 Then
                    .Rows(i - 1).Cells(1).Value = model1.Netz1.InputNames(i)
                    .Rows(i - 1).Cells(1).Style.BackColor = Color.White
                    If RezepturStatus(i) = 1 Then .Rows(i - 1).Cells(1).Style.BackColor = Color.LightBlue
                    If RezepturStatus(i) = 2 Then .Rows(i - 1).Cells(1).Style.BackColor = Color.LightGreen
                    .Rows(i - 1).Cells(2).Value = Sformat(ScanInputMin(i), 4)
                    .Rows(i - 1).Cells(3).Value = Sformat(ScanInputMax(i), 4)
                    .Rows(i - 1).Cells(4).Value = CStr(ScanInputSteps(i))
                    .Rows(i - 1).Cells(5).Value = All_Labels(1884, Language)
                    If RezepturStatus(i) = 1 Then .Rows(i - 1).Cells(5).Value = All_Labels(1885, Language)
                    If RezepturStatus(i) = 2 Then .Rows(i - 1).Cells(5).Value = All_Labels(1943, Language)
                Else
                    .Rows(i - 1).Cells(1).Value = "Class " & model1.Netz1.InputNames(i)
                    .Rows(i - 1).Cells(1).Style.BackColor = Color.Yellow
                    ss = SelectedClassIndex(i)
                    If ss = 0 Then
                        .Rows(i - 1).Cells(2).Value = All_Labels(1929, Language)
                    Else
                        .Rows(i - 1).Cells(2).Value = model1.Netz1.InputClNames(i, ss)
                    End If
                    .Rows(i - 1).Cells(3).Value = ""
                    .Rows(i - 1).Cells(4).Value = CStr(ScanInputSteps(i))

                    .Rows(i - 1).Cells(5).Value = All_Labels(1884, Language)
                    If RezepturStatus(i) = 1 Then .Rows(i - 1).Cells(5).Value = All_Labels(1885, Language)
                    If RezepturStatus(i) = 2 Then .Rows(i - 1).Cells(5).Value = All_Labels(1943, Language)
                End If
            Next i
        End With

        ' The trial count is the full-factorial product of the step counts, e.g. steps 2, 5 and 1
        ' give 10 trials. A fixed class or a compensation component contributes a factor of 1.
        VersucheCount = 1
        RezKompCount = 0
        For i = 1 To model1.Netz1.InputCount
            VersucheCount = VersucheCount * ScanInputSteps(i)
            If RezepturStatus(i) > 0 Then RezKompCount += 1
        Next i

        TextBox1.Text = VersucheCount
        If VersucheCount >= 1000000 Then TextBox1.Text = Sformat(VersucheCount, 3)
        TextBox1.BackColor = Color.White
        If VersucheCount >= 1000000 Then TextBox1.BackColor = Color.Yellow
        If VersucheCount >= 100000000 Then TextBox1.BackColor = Color.Red

        TextBox2.Text = RezKompCount
        TextBox6.Text = GesamtKonzentration

        ' DGV3_MouseClick sets ClassInputIndex before it calls here, which keeps the class list
        ' visible. Callers that leave it at 0 clear the list.
        If ClassInputIndex = 0 Then
            TextBox5.Text = ""
            ListBox1.Items.Clear()
        End If

        UebersichtAusgabe()
    End Sub


    ''' <summary>
    ''' Together with the increment in the constructor, this keeps VPFormCounter at the number of
    ''' open instances.
    ''' </summary>
    Private Sub VersuchsPlanungForm_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        VPFormCounter -= 1
    End Sub


    ''' <summary>
    ''' Non-numeric text leaves the previous proposal count in place.
    ''' </summary>
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        If IsNumeric(TextBox3.Text) Then VorschlaegeCount = CInt(TextBox3.Text)
    End Sub

    ''' <summary>
    ''' Applies the number in TextBox4 to every selected Min, Max or Steps cell of DGV3. Min and Max
    ''' change only on continuous inputs. Steps also skip the compensation component, whose step
    ''' count stays 1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Not IsNumeric(TextBox4.Text) Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If

        Dim Selects As Integer = 0
        With DGV3

            For i = 0 To .RowCount - 1
                If .SelectedCells.Contains(.Rows(i).Cells(2)) Then
                    'Min
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMin(i + 1) = CDbl(TextBox4.Text)
                    End If
                    ' Selected cells count here even on class rows where nothing changed, so the
                    ' "nothing selected" message appears only when no Min, Max or Steps cell is
                    ' selected at all.
                    Selects += 1
                End If
                If .SelectedCells.Contains(.Rows(i).Cells(3)) Then
                    'Max
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMax(i + 1) = CDbl(TextBox4.Text)
                    End If
                    Selects += 1
                End If
                ' A step count below 1 stops the whole loop, but Min and Max cells in this row and
                ' earlier rows have already been changed; the table is redrawn so that they show.
                ' CInt rounds a fractional entry, e.g. 2.7 becomes 3.
                If .SelectedCells.Contains(.Rows(i).Cells(4)) Then
                    'Steps
                    If CInt(TextBox4.Text) < 1 Then
                        MsgBox(All_Labels(1944, Language))
                        ScanAusgabe()
                        DGV3.ClearSelection()
                        Exit Sub
                    End If
                    If model1.Netz1.InputClNum(i + 1) = 0 And RezepturStatus(i + 1) < 2 Then ScanInputSteps(i + 1) = CInt(TextBox4.Text)
                    Selects += 1
                End If
            Next i
        End With

        If Selects = 0 Then MsgBox(All_Labels(1945, Language))
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub

    ''' <summary>
    ''' Sets the selected Min and Max cells of continuous inputs from the model's InputMin value.
    ''' Class rows are skipped and do not count as a selection.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Selects As Integer = 0
        With DGV3
            For i = 0 To .RowCount - 1
                If .SelectedCells.Contains(.Rows(i).Cells(2)) Then
                    'Min
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMin(i + 1) = model1.Netz1.InputMin(i + 1)
                        Selects += 1
                    End If
                End If
                If .SelectedCells.Contains(.Rows(i).Cells(3)) Then
                    'Max
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMax(i + 1) = model1.Netz1.InputMin(i + 1)
                        Selects += 1
                    End If
                End If
            Next i
        End With

        If Selects = 0 Then MsgBox(All_Labels(1946, Language))
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub

    ''' <summary>
    ''' Sets the selected Min and Max cells of continuous inputs to the input's InputMax, so
    ''' selecting both cells fixes the input at that value.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Selects As Integer = 0
        With DGV3
            For i = 0 To .RowCount - 1
                If .SelectedCells.Contains(.Rows(i).Cells(2)) Then
                    'Min
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMin(i + 1) = model1.Netz1.InputMax(i + 1)
                        Selects += 1
                    End If
                End If
                If .SelectedCells.Contains(.Rows(i).Cells(3)) Then
                    'Max
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMax(i + 1) = model1.Netz1.InputMax(i + 1)
                        Selects += 1
                    End If
                End If
            Next i
        End With

        If Selects = 0 Then MsgBox(All_Labels(1946, Language))
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub

    ''' <summary>
    ''' Works like Button3 but uses the model's InputMittel value.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Selects As Integer = 0
        With DGV3
            For i = 0 To .RowCount - 1
                If .SelectedCells.Contains(.Rows(i).Cells(2)) Then
                    'Min
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMin(i + 1) = model1.Netz1.InputMittel(i + 1)
                        Selects += 1
                    End If
                End If
                If .SelectedCells.Contains(.Rows(i).Cells(3)) Then
                    'Max
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        ScanInputMax(i + 1) = model1.Netz1.InputMittel(i + 1)
                        Selects += 1
                    End If
                End If
            Next i
        End With

        If Selects = 0 Then MsgBox(All_Labels(1946, Language))
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub


    ''' <summary>
    ''' Marks each selected name cell of a continuous input as a free parameter; class inputs keep
    ''' their status. The step count is left unchanged.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Selects As Integer
        With DGV3

            For i = 0 To .RowCount - 1
                If .SelectedCells.Contains(.Rows(i).Cells(1)) Then
                    'Freier Parameter
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        RezepturStatus(i + 1) = 0
                        Selects += 1
                    End If
                End If
            Next i
        End With

        If Selects = 0 Then MsgBox(All_Labels(1947, Language))
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub

    ''' <summary>
    ''' Marks the selected continuous inputs as recipe components, which then enter the
    ''' concentration checks in Konsistenzcheck.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim Selects As Integer
        With DGV3

            For i = 0 To .RowCount - 1
                If .SelectedCells.Contains(.Rows(i).Cells(1)) Then
                    'Rezepturkomponente
                    If model1.Netz1.InputClNum(i + 1) = 0 Then
                        RezepturStatus(i + 1) = 1
                        Selects += 1
                    End If
                End If
            Next i
        End With

        If Selects = 0 Then MsgBox(All_Labels(1947, Language))
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub

    ''' <summary>
    ''' Makes the first selected continuous input the single compensation component. Any previous
    ''' one is first turned back into a recipe component, so at most one input has status 2
    ''' afterwards.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim i, Selects As Integer

        For i = 1 To model1.Netz1.InputCount
            If RezepturStatus(i) = 2 Then
                RezepturStatus(i) = 1
            End If
        Next i

        'Kompensationskomponente
        With DGV3
            For i = 0 To .RowCount - 1
                If .SelectedCells.Contains(.Rows(i).Cells(1)) Then
                    ' If the first selected name cell belongs to a class input, the search stops
                    ' without any change and the message below appears.
                    If model1.Netz1.InputClNum(i + 1) <> 0 Then Exit For
                    RezepturStatus(i + 1) = 2
                    ' The compensation component is not scanned: its step count is pinned to 1,
                    ' and Button1 will not change it.
                    ScanInputSteps(i + 1) = 1
                    Selects += 1
                    Exit For
                End If
            Next i
        End With

        If Selects = 0 Then MsgBox(All_Labels(1947, Language))
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub


    ''' <summary>
    ''' Opens the class chooser for a selected class input's name cell. Only column 1 is tested. The
    ''' Exit For leaves only the inner loop, so when several class rows are selected the last one in
    ''' grid order wins.
    ''' </summary>
    Private Sub DGV3_MouseClick(sender As Object, e As MouseEventArgs) Handles DGV3.MouseClick
        Dim i, j, ss As Integer

        ClassInputIndex = 0

        For i = 0 To DGV3.RowCount - 1
            For j = 1 To 1
                If DGV3.SelectedCells.Contains(DGV3.Rows(i).Cells(j)) Then
                    If model1.Netz1.InputClNum(i + 1) > 0 Then
                        ss = i + 1
                        Exit For
                    End If
                End If
            Next j
        Next i

        If ss = 0 Then
            TextBox5.Text = ""
            ListBox1.Items.Clear()
            Exit Sub
        End If

        ' Entry 0 stands for no fixed class, so list index k matches SelectedClassIndex k and
        ' InputClNames(ss, k).
        With model1.Netz1
            ListBox1.Items.Clear()
            ListBox1.Items.Add(All_Labels(1929, Language))
            For j = 1 To .InputClNum(ss)
                ListBox1.Items.Add(.InputClNames(ss, j))
            Next j
            ListBox1.SelectedIndex = SelectedClassIndex(ss)
            ListBox1.Visible = True
        End With
        TextBox5.Text = model1.Netz1.InputNames(ss)
        ClassInputIndex = ss
        ScanAusgabe()
    End Sub

    ''' <summary>
    ''' Applies the ListBox1 choice to the class input opened by DGV3_MouseClick. Entry 0 scans all
    ''' classes (e.g. 4 steps for 4 classes); any other entry fixes that class with one step. The
    ''' chooser is closed afterwards.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim ind As Integer = ListBox1.SelectedIndex

        If ClassInputIndex > 0 Then
            SelectedClassIndex(ClassInputIndex) = ind
            If ind = 0 Then ScanInputSteps(ClassInputIndex) = model1.Netz1.InputClNum(ClassInputIndex)
            If ind > 0 Then ScanInputSteps(ClassInputIndex) = 1
        Else
            MsgBox(All_Labels(1948, Language))
        End If

        ClassInputIndex = 0
        ScanAusgabe()
        DGV3.ClearSelection()
    End Sub


    ''' <summary>
    ''' Non-numeric text keeps the previous total concentration.
    ''' </summary>
    Private Sub TextBox6_TextChanged(sender As Object, e As EventArgs) Handles TextBox6.TextChanged
        If IsNumeric(TextBox6.Text) Then GesamtKonzentration = CDbl(TextBox6.Text)
    End Sub

    ''' <summary>
    ''' Saves the planning state as a plan file with one value per line. The order is: a header,
    ''' five lines per input, the trial count, the target count with four lines per target, then
    ''' seven general and cost lines. For 3 inputs and 2 targets that makes 33 lines, and Button13
    ''' reads them back in the same order.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim i As Integer
        Dim savedialog As SaveFileDialog = New SaveFileDialog
        Try

            ' Cost values are taken from the fields only when cost optimisation is chosen.
            ' Otherwise the last known cost values are saved together with switch 0.
            Kostenschalter = 0
            If RadioButton1.Checked Then
                Kostenschalter = 1
                KostenType = ListBox5.SelectedIndex - 1
                SollKosten = CDbl(TextBox20.Text)
                KostenFile = TextBox19.Text
                KostenGewichtung = CDbl(TextBox21.Text)
            End If

            ' Any exception here or below, such as non-numeric cost fields, ends the save with
            ' a message.
            VorschlaegeCount = CInt(TextBox3.Text)

            Dim pln_name As String = model1.path + "\" + model1.applicationname + ".vpln"
            savedialog.FileName = pln_name
            savedialog.Filter = "Versuchsplanungsfiles (*.vpln)|*.vpln|Alle Dateien (*.*)|*.*"
            If Language = 4 Then savedialog.Filter = "Experimental Design Files (*.vpln)|*.vpln|All Files (*.*)|*.*"
            If savedialog.ShowDialog(Me) = DialogResult.OK Then pln_name = savedialog.FileName Else Exit Sub

            ' Numbers are written with the current culture's formatting, which is the same
            ' formatting CDbl uses when Button13 reads them back.
            Using outfile As New System.IO.StreamWriter(pln_name)
            outfile.WriteLine("NNTool_2007_Vpln")
            For i = 1 To model1.Netz1.InputCount
                outfile.WriteLine(RezepturStatus(i))
                outfile.WriteLine(SelectedClassIndex(i))
                outfile.WriteLine(ScanInputMin(i))
                outfile.WriteLine(ScanInputMax(i))
                outfile.WriteLine(ScanInputSteps(i))
            Next i
            outfile.WriteLine(VersucheCount)
            outfile.WriteLine(TargetCount)
            For i = 1 To TargetCount
                outfile.WriteLine(TG(i).OutputIndex)
                outfile.WriteLine(TG(i).Type)
                outfile.WriteLine(TG(i).Value)
                outfile.WriteLine(TG(i).Penalty)
            Next
            outfile.WriteLine(GesamtKonzentration)
            outfile.WriteLine(VorschlaegeCount)
            outfile.WriteLine(Kostenschalter)
            outfile.WriteLine(KostenType)
            outfile.WriteLine(KostenFile)
            outfile.WriteLine(KostenGewichtung)
            outfile.WriteLine(SollKosten)
            outfile.Close()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the planning state written by Button11 and redraws every table and the cost fields.
    ''' The file must match the current model's input count, because the per-input arrays are filled
    ''' in place and are not resized.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim opd As OpenFileDialog = New OpenFileDialog
        Try
            Dim pln_name As String = model1.path + "\" + model1.applicationname + ".vpln"
            opd.FileName = pln_name
            opd.Filter = "Versuchsplanungsfiles (*.vpln)|*.vpln|Alle Dateien (*.*)|*.*"
            If Language = 4 Then opd.Filter = "Experimental Design Files (*.vpln)|*.vpln|All Files (*.*)|*.*"

            If opd.ShowDialog(Me) = DialogResult.OK Then pln_name = opd.FileName Else Exit Sub
            Dim line As String
            Dim i As Integer
            Dim tempstr As String
            Using infile As New System.IO.StreamReader(pln_name)

            line = infile.ReadLine
            ' Returning from inside the Using block still disposes the reader.
            If line <> "NNTool_2007_Vpln" Then
                MsgBox(All_Labels(1949, Language))
                Exit Sub
            End If

            ' A missing line or a non-numeric value raises an error that the Catch handles; values
            ' read before that point keep their new contents.
            For i = 1 To model1.Netz1.InputCount
                tempstr = infile.ReadLine
                RezepturStatus(i) = CInt(tempstr)
                tempstr = infile.ReadLine
                SelectedClassIndex(i) = CInt(tempstr)
                tempstr = infile.ReadLine
                ScanInputMin(i) = CDbl(tempstr)
                tempstr = infile.ReadLine
                ScanInputMax(i) = CDbl(tempstr)
                tempstr = infile.ReadLine
                ScanInputSteps(i) = CInt(tempstr)
            Next

            tempstr = infile.ReadLine
            VersucheCount = CDbl(tempstr)
            tempstr = infile.ReadLine
            TargetCount = CInt(tempstr)
            ' TG is rebuilt to the stored target count, which discards the current targets.
            ReDim TG(TargetCount)
            For i = 1 To TargetCount
                tempstr = infile.ReadLine
                TG(i).OutputIndex = CInt(tempstr)
                tempstr = infile.ReadLine
                TG(i).Type = CInt(tempstr)
                tempstr = infile.ReadLine
                TG(i).Value = CDbl(tempstr)
                tempstr = infile.ReadLine
                TG(i).Penalty = CDbl(tempstr)
            Next
            tempstr = infile.ReadLine
            GesamtKonzentration = CDbl(tempstr)
            tempstr = infile.ReadLine
            VorschlaegeCount = CInt(tempstr)
            tempstr = infile.ReadLine
            Kostenschalter = CInt(tempstr)
            tempstr = infile.ReadLine
            KostenType = CInt(tempstr)
            KostenFile = infile.ReadLine
            tempstr = infile.ReadLine
            KostenGewichtung = CDbl(tempstr)
            tempstr = infile.ReadLine
            SollKosten = CDbl(tempstr)
            infile.Close()
            End Using
            UebersichtAusgabe()
            ScanAusgabe()
            TargetAusgabe()
            kostenausgabe()
            TabControl1.SelectedIndex = 1
            TabControl1.SelectedIndex = 2
            TabControl1.SelectedIndex = 3
            TabControl1.SelectedIndex = 4
            TabControl1.SelectedIndex = 5
            TabControl1.SelectedIndex = 0
            DGV1.ClearSelection()
            DGV3.ClearSelection()
            DGV4.ClearSelection()
            DGV8.ClearSelection()
            ' Setting TextBox3 also passes the value through its TextChanged handler.
            TextBox3.Text = VorschlaegeCount
        Catch
            MsgBox(All_Labels(1949, Language))
        End Try
    End Sub

    ''' <summary>
    ''' Copies the cost state into the cost fields. RadioButton2 is checked first, so RadioButton1
    ''' ends up checked only when cost optimisation is on. KostenType -1..1 maps back to list index
    ''' 0..2.
    ''' </summary>
    Private Sub kostenausgabe()
        RadioButton2.Checked = True
        If Kostenschalter > 0 Then
            RadioButton1.Checked = True
        End If
        ListBox5.SelectedIndex = KostenType + 1
        TextBox19.Text = KostenFile
        TextBox21.Text = KostenGewichtung
        TextBox20.Text = SollKosten
    End Sub

    ''' <summary>
    ''' Lets the user pick a cost file. Only its path is put into TextBox19, and it is read from
    ''' there at save or run time.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim opd As OpenFileDialog = New OpenFileDialog
        Dim cos_name As String = model1.path + "\" + model1.applicationname + ".cos"
        opd.FileName = cos_name
        opd.Filter = "Kostendatei (*.cos)|*.cos|Alle Dateien (*.*)|*.*"
        If Language = 4 Then opd.Filter = "Costs Files (*.cos)|*.cos|All Files (*.*)|*.*"

        If opd.ShowDialog(Me) = DialogResult.OK Then
            cos_name = opd.FileName
            TextBox19.Text = cos_name
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills the result grid DGV5 with VorschlaegeCount rows from Versuchsplan. Grid column 0 holds
    ''' the running number and grid column j shows Versuchsplan column j. Inputs therefore sit at j
    ''' + 2 with outputs after them, giving VplSpalten + 1 columns.
    ''' </summary>
    Private Sub ErgebnisAusgabe()
        Dim i, j As Integer
        Dim inpC, outC As Integer
        inpC = model1.Netz1.InputCount
        outC = model1.Netz1.OutputCount

        With DGV5
            If VorschlaegeCount < 0 Then Exit Sub
            .RowCount = VorschlaegeCount
            .ColumnCount = inpC + outC + 3
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .Columns(0).Name = All_Labels(1918, Language)
            .Columns(1).Name = All_Labels(1919, Language)
            .Columns(2).Name = All_Labels(1920, Language)
            'Name von Input und Outputs einsetzen:
            For j = 1 To inpC
                .Columns(j + 2).Name = model1.Netz1.InputNames(j)
            Next j
            For j = 1 To outC
                .Columns(j + inpC + 2).Name = model1.Netz1.OutputNames(j)
            Next j

            For i = 0 To .ColumnCount - 1
                .Columns(i).Width = 100
            Next i

            ' Relies on Button15 setting VorschlaegeCount to the row count of Versuchsplan before
            ' calling.
            For i = 1 To VorschlaegeCount
                .Rows(i - 1).Cells(0).Value = i
                For j = 1 To VplSpalten
                    .Rows(i - 1).Cells(j).Value = Versuchsplan(i, j)
                Next j
            Next i

        End With


    End Sub

    ''' <summary>
    ''' Writes the scan ranges, targets and costs to nnvplin.dat, runs the design-of-experiments
    ''' engine (nnvpl.exe, install folder) on the working folder and shows the proposals it writes
    ''' to nnvplout.dat (layouts: stubs/nnvpl/NNVpl.vb).
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim i, j, N As Integer
        Dim Zahl As Double
        Dim Klasse As String = ""
        Try
            ' The cost settings are read from the fields first, so both the check and the engine
            ' input use them. Non-numeric cost fields stop the run before anything is written.
            Kostenschalter = 0
            If RadioButton1.Checked Then
                If Not IsNumeric(TextBox20.Text) Or Not IsNumeric(TextBox21.Text) Then
                    MsgBox(All_Labels(1942, Language))
                    Exit Sub
                End If
                Kostenschalter = 1
                KostenType = ListBox5.SelectedIndex - 1
                SollKosten = CDbl(TextBox20.Text)
                KostenFile = TextBox19.Text
                KostenGewichtung = CDbl(TextBox21.Text)
            End If
            ' Only errors stop the run. Warnings are shown in the error form, but the engine still
            ' runs.
            If Konsistenzcheck() > 0 Then Exit Sub
            ' GetWorkingDir leaves test text in both exchange files in that folder, and
            ' CheckUpdate later uses it to see whether the engine wrote a new result.
            Dim WorkDir As String = GetWorkingDir()
            If WorkDir = "" Then Exit Sub

            ' Engine input layout: the model's weight and description file paths, the input count
            ' and five lines per input. Then come the target count with four lines per target, the
            ' total concentration, the proposal count and the cost switch. The cost block follows
            ' only when costs are on, and here, unlike in the plan file, the cost file path comes
            ' before the cost type.
            FileOpen(10, WorkDir & "\nnvplin.dat", OpenMode.Output)
            PrintLine(10, model1.path & "\" & model1.applicationname & ".wgt")
            PrintLine(10, model1.path & "\" & model1.applicationname & ".dsc")
            PrintLine(10, model1.Netz1.InputCount)
            For i = 1 To model1.Netz1.InputCount
                PrintLine(10, RezepturStatus(i))
                PrintLine(10, SelectedClassIndex(i))
                ' WriteLine writes numbers with a period as the decimal separator regardless of
                ' culture; PrintLine is used for integers and paths.
                WriteLine(10, ScanInputMin(i))
                WriteLine(10, ScanInputMax(i))
                PrintLine(10, ScanInputSteps(i))
            Next
            PrintLine(10, TargetCount)
            For i = 1 To TargetCount
                PrintLine(10, TG(i).OutputIndex)
                PrintLine(10, TG(i).Type)
                WriteLine(10, TG(i).Value)
                WriteLine(10, TG(i).Penalty)
            Next
            WriteLine(10, GesamtKonzentration)
            PrintLine(10, VorschlaegeCount)
            PrintLine(10, Kostenschalter)
            If Kostenschalter > 0 Then
                PrintLine(10, KostenFile)
                PrintLine(10, KostenType)
                WriteLine(10, SollKosten)
                WriteLine(10, KostenGewichtung)
            End If
            FileClose(10)

            ' The engine is started in the install folder with the working folder as its quoted
            ' argument. Wait set to True blocks until the engine exits.
            ChDir(model1.installverz)
            Shell("""" & model1.installverz & "\nnvpl.exe"" """ & WorkDir & """", AppWinStyle.NormalFocus, True)
            ' A result that still holds the test text, or is empty, means the engine wrote
            ' nothing, and nothing is read.
            If Not CheckUpdate(WorkDir & "\nnvplout.dat") Then Exit Sub

            ' Per proposal: target function, costs, the inputs, the predicted outputs; numbers or
            ' class names as the parameter is one.
            With model1.Netz1
                ' Result layout: first the row count N, then N rows of VplSpalten values each.
                VplSpalten = .InputCount + .OutputCount + 2
                FileOpen(10, WorkDir & "\nnvplout.dat", OpenMode.Input)
                Input(10, N)
                ReDim Versuchsplan(N, VplSpalten)
                For i = 1 To N
                    For j = 1 To VplSpalten
                        ' Class inputs and class outputs are read as strings, all other columns as
                        ' numbers. With 2 inputs and 1 output, VplSpalten is 5: columns 1 and 2
                        ' are numbers, 3 and 4 are inputs 1 and 2, and column 5 is output 1.
                        ' AndAlso stops InputClNum and OutputClNum from being indexed for columns
                        ' outside their range.
                        If (j > 2 And j <= .InputCount + 2 AndAlso .InputClNum(j - 2) > 0) Or (j > .InputCount + 2 AndAlso .OutputClNum(j - .InputCount - 2) > 0) Then
                            Input(10, Klasse)
                            Versuchsplan(i, j) = Klasse
                        Else
                            Input(10, Zahl)
                            Versuchsplan(i, j) = Zahl
                        End If
                    Next
                Next
                FileClose(10)
            End With
            ' The proposal count is replaced by the number of rows the engine actually returned.
            VorschlaegeCount = N
            TextBox3.Text = N
            ErgebnisAusgabe()
            TabControl1.SelectedIndex = TabControl1.TabCount - 1
            DGV5.ClearSelection()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Closes handle 10 so that the next run can open it again.
            FileClose(10)
        End Try
    End Sub

    ''' <summary>
    ''' Hands off to the Excel module's VersuchsplanToExcel; demo versions get message 246 instead.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Call ExcelCommunicationModule.VersuchsplanToExcel()
    End Sub
    ''' <summary>
    ''' Passes the input values of the last selected result row, as strings, to the Excel module's
    ''' SingleSetErrorPrognose. vpinp is filled from index 1, so index 0 stays empty.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        Dim i As Integer
        Dim NIn As Integer = model1.Netz1.InputCount
        Dim vpnr As Integer
        Dim vpinp(NIn) As String
        With DGV5
            For i = 0 To .RowCount - 1
                If .SelectedRows.Contains(.Rows(i)) Then
                    vpnr = i + 1
                End If
            Next
            If vpnr = 0 Then Exit Sub
            For i = 1 To NIn
                vpinp(i) = CStr(Versuchsplan(vpnr, i + 2))
            Next
        End With

        Call ExcelCommunicationModule.SingleSetErrorPrognose(vpinp)

    End Sub


    ''' <summary>
    ''' Validates the planning state, lists each finding in the shared error and warning form, and
    ''' returns the number of errors. Entries added with level 1 are errors and block the run; level
    ''' 0 entries are warnings. The form is shown when anything was found and closed when nothing
    ''' was.
    ''' </summary>
    Private Function Konsistenzcheck() As Integer
        Dim inpindex, outindex, k As Integer
        Dim FW_Count As Integer = 0
        Dim FWa_Count As Integer = 0
        If FWFormCounter < 1 Then FWForm = New FehlerWarnungenForm

        Dim Target_Penalty As Double = 0
        Dim Target_Output() As Double

        FWForm.Clear()

        inpindex = model1.Netz1.InputCount
        outindex = model1.Netz1.OutputCount

        Dim RezepturIndex, KompensationsIndex As Integer
        RezepturIndex = 0
        KompensationsIndex = 0

        With model1.Netz1
            Dim ScanMinSum As Double = 0
            Dim ScanMaxSum As Double = 0
            Dim dx As Double
            Dim text1, text2, text3 As String
            ' Recipe and compensation inputs both enter the minimum and maximum sums that are
            ' compared with the total concentration below.
            For i = 1 To inpindex
                If RezepturStatus(i) = 1 Then RezepturIndex += 1
                If RezepturStatus(i) = 2 Then KompensationsIndex += 1
                If RezepturStatus(i) > 0 Then
                    ScanMinSum += ScanInputMin(i)
                    ScanMaxSum += ScanInputMax(i)
                End If

            Next i
            'Konsistenzprüfung lt. Excel nnvpl_error_num Funktion:
            For i = 1 To inpindex
                If ScanInputMin(i) > ScanInputMax(i) Then
                    FW_Count = FW_Count + 1
                    text1 = .InputNames(i)
                    text2 = All_Labels(1955, Language)
                    text3 = All_Labels(1873, Language)
                    FWForm.AddItem(1, text1, text2, text3)
                End If
                If ScanInputSteps(i) = 0 Then
                    FW_Count = FW_Count + 1
                    text1 = .InputNames(i)
                    text2 = All_Labels(1956, Language)
                    text3 = All_Labels(1873, Language)
                    FWForm.AddItem(1, text1, text2, text3)
                End If
                ' Checks for continuous inputs only. A single step on an input that is not the
                ' compensation component gives a warning.
                If .InputClNum(i) = 0 Then
                    If ScanInputSteps(i) = 1 And RezepturStatus(i) < 2 Then
                        FWa_Count = FWa_Count + 1
                        text1 = .InputNames(i)
                        text2 = All_Labels(1957, Language)
                        text3 = All_Labels(1873, Language)
                        FWForm.AddItem(0, text1, text2, text3)
                    End If
                    ' A range more than 20% of the training span outside it only warns. For
                    ' example, a training range of 0 to 10 gives dx 2, so a scan minimum below -2
                    ' or a maximum above 12 is flagged.
                    dx = .InputMax(i) - .InputMin(i)
                    dx = 0.2 * dx
                    If ScanInputMin(i) < .InputMin(i) - dx Then
                        FWa_Count = FWa_Count + 1
                        text1 = .InputNames(i)
                        text2 = All_Labels(1958, Language)
                        text3 = All_Labels(1873, Language)
                        FWForm.AddItem(0, text1, text2, text3)
                    End If
                    If ScanInputMax(i) > .InputMax(i) + dx Then
                        FWa_Count = FWa_Count + 1
                        text1 = .InputNames(i)
                        text2 = All_Labels(1959, Language)
                        text3 = All_Labels(1873, Language)
                        FWForm.AddItem(0, text1, text2, text3)
                    End If
                End If
            Next i
            ' A compensation component needs at least one recipe component, and more than one
            ' compensation component is an error.
            If RezepturIndex = 0 And KompensationsIndex > 0 Then
                FW_Count = FW_Count + 1
                text1 = All_Labels(1905, Language)
                text2 = All_Labels(1960, Language)
                text3 = All_Labels(1873, Language)
                FWForm.AddItem(1, text1, text2, text3)
            End If
            If KompensationsIndex > 1 Then
                FW_Count = FW_Count + 1
                text1 = All_Labels(1905, Language)
                text2 = All_Labels(1961, Language)
                text3 = All_Labels(1873, Language)
                FWForm.AddItem(1, text1, text2, text3)
            End If

            ' The concentration checks run only when there are recipe components. Example with a
            ' total of 100: minimums 20, 30 and 40 sum to 90 and pass, while maximums 30, 30 and
            ' 30 sum to 90, which is below 100 and fails.
            If RezepturIndex > 0 Then
                For i = 1 To inpindex
                    If RezepturStatus(i) > 0 And ScanInputMin(i) > GesamtKonzentration Then
                        FW_Count = FW_Count + 1
                        text1 = .InputNames(i)
                        text2 = All_Labels(1962, Language)
                        text3 = All_Labels(1873, Language)
                        FWForm.AddItem(1, text1, text2, text3)
                    End If
                Next i
                If ScanMinSum > GesamtKonzentration Then
                    FW_Count = FW_Count + 1
                    text1 = All_Labels(1905, Language)
                    text2 = All_Labels(1963, Language)
                    text3 = All_Labels(1873, Language)
                    FWForm.AddItem(1, text1, text2, text3)
                End If
                If ScanMaxSum < GesamtKonzentration Then
                    FW_Count = FW_Count + 1
                    text1 = All_Labels(1905, Language)
                    text2 = All_Labels(1964, Language)
                    text3 = All_Labels(1873, Language)
                    FWForm.AddItem(1, All_Labels(1965, Language), text2, text3)
                End If
                ' A total below 100 only warns.
                If GesamtKonzentration < 100 Then
                    FWa_Count = FWa_Count + 1
                    text2 = All_Labels(1966, Language)
                    text1 = All_Labels(1895, Language)
                    text3 = All_Labels(1873, Language)
                    FWForm.AddItem(0, text1, text2, text3)
                End If
            End If
        End With


        ' Target checks: there must be at least one target, and each target needs a positive
        ' penalty.
        If TargetCount = 0 Then
            FW_Count = FW_Count + 1
            Dim text1, text2, text3 As String
            text1 = All_Labels(1874, Language)
            text2 = All_Labels(1967, Language)
            text3 = All_Labels(1874, Language)
            FWForm.AddItem(1, text1, text2, text3)
        End If
        For k = 1 To TargetCount
            If TG(k).Penalty <= 0 Then
                FW_Count = FW_Count + 1
                Dim text1, text2, text3 As String
                text1 = model1.Netz1.OutputNames(TG(k).OutputIndex)
                text2 = All_Labels(1971, Language)
                text3 = All_Labels(1874, Language)
                FWForm.AddItem(1, text1, text2, text3)
            End If
        Next k

        If VorschlaegeCount <= 0 Then
            FW_Count = FW_Count + 1
            Dim text1, text2, text3 As String
            text1 = All_Labels(1906, Language)
            text2 = All_Labels(1969, Language)
            text3 = All_Labels(1873, Language)
            FWForm.AddItem(1, text1, text2, text3)
        End If

        'Kosten mit optimieren:
        If Kostenschalter = 1 And KostenGewichtung <= 0 Then
            ' With cost optimisation on, the cost weight must be positive.
            FW_Count = FW_Count + 1
            Dim text1, text2, text3 As String
            text1 = All_Labels(1970, Language)
            text2 = All_Labels(1971, Language)
            text3 = All_Labels(1872, Language)
            FWForm.AddItem(1, text1, text2, text3)
        End If

        If FW_Count > 0 Or FWa_Count > 0 Then

            FWForm.MdiParent = mdi
            FWForm.WindowState = FormWindowState.Normal
            FWForm.Icon = mdi.Icon
            FWForm.Show()
            FWForm.Ausgabe()
            FWForm.DGV1.ClearSelection()
            FWForm.BringToFront()
        Else
            If FWFormCounter > 0 Then FWForm.Close()
        End If
        ' Callers continue only when this is 0.
        Konsistenzcheck = FW_Count

    End Function


    ''' <summary>
    ''' Returns the first of three folders where both exchange files can be written: the temp
    ''' folder, then the user's application data folder, then the model folder. When all three fail
    ''' it shows a message and returns an empty string, and Button15 then stops.
    ''' </summary>
    Private Function GetWorkingDir() As String
        Dim ReturnValue As String = ""
        Dim TryDir As String

        Dim infile_name As String
        Dim outfile_name As String
        Dim Already_Blocked As Boolean = False
        'Strategy Working Directory Search:
        '1. Windows Temp-Verzeichnis
        '2. Aktuelles Benutzerverzeichnis
        '3. Modell Verzeichnis
        TryDir = FileIO.SpecialDirectories.Temp
        infile_name = TryDir + "\nnvplin.dat"
        outfile_name = TryDir + "\nnvplout.dat"
        ' CheckBlocked really writes both files, so the chosen folder is left with test text in
        ' them.
        If CheckBlocked(infile_name) Then Already_Blocked = True
        If CheckBlocked(outfile_name) Then Already_Blocked = True
        If Already_Blocked = False Then
            ReturnValue = TryDir
            GoTo Ulkrive
        End If

        TryDir = FileIO.SpecialDirectories.CurrentUserApplicationData
        infile_name = TryDir + "\nnvplin.dat"
        outfile_name = TryDir + "\nnvplout.dat"
        Already_Blocked = False
        If CheckBlocked(infile_name) Then Already_Blocked = True
        If CheckBlocked(outfile_name) Then Already_Blocked = True
        If Already_Blocked = False Then
            ReturnValue = TryDir
            GoTo Ulkrive
        End If

        TryDir = model1.Netz1.path
        infile_name = TryDir + "\nnvplin.dat"
        outfile_name = TryDir + "\nnvplout.dat"
        Already_Blocked = False
        If CheckBlocked(infile_name) Then Already_Blocked = True
        If CheckBlocked(outfile_name) Then Already_Blocked = True
        If Already_Blocked = False Then
            ReturnValue = TryDir
            GoTo Ulkrive
        End If

        MsgBox("All possible working directories are blocked!")

Ulkrive:
        GetWorkingDir = ReturnValue
    End Function

    ''' <summary>
    ''' Treats a file as blocked when it cannot be created or overwritten with a test line. On
    ''' success the file's previous content is replaced by that line, which CheckUpdate relies on.
    ''' </summary>
    Friend Shared Function CheckBlocked(filename As String) As Boolean
        Dim outfile As System.IO.StreamWriter
        Try
            outfile = New System.IO.StreamWriter(filename)
            outfile.WriteLine("Test Write Protection!")
            outfile.Close()
            CheckBlocked = False
        Catch ex As Exception
            CheckBlocked = True
        End Try
    End Function

    ''' <summary>
    ''' Reports whether the engine replaced a file seeded by CheckBlocked: the result is true only
    ''' when the first line exists, is not empty and is not the test line. A read error or an
    ''' unchanged file gives false with a message.
    ''' </summary>
    Private Function CheckUpdate(filename As String) As Boolean
        Dim infile As System.IO.StreamReader
        Dim ReadString As String
        CheckUpdate = False
        Try
            infile = New System.IO.StreamReader(filename)
            ReadString = infile.ReadLine
            infile.Close()
            If ReadString <> "Test Write Protection!" And ReadString <> "" Then
                CheckUpdate = True
            Else
                CheckUpdate = False
                MsgBox("Algorithm wasn't able to update file: " + filename)
            End If
        Catch ex As Exception
            CheckUpdate = False
            MsgBox(ex.Message)
            MsgBox("Algorithm wasn't able to update file: " + filename)
        End Try
    End Function
    ''' <summary>
    ''' Sets every caption from All_Labels in the current Language; the constructor calls it.
    ''' </summary>
    Public Sub SetLabels()
        Text = All_Labels(1871, Language)
        Button1.Text = All_Labels(1902, Language)
        Button4.Text = All_Labels(1899, Language)
        Button5.Text = All_Labels(1893, Language)
        Button6.Text = All_Labels(1894, Language)
        Button7.Text = All_Labels(1889, Language)
        Button8.Text = All_Labels(1890, Language)
        Button9.Text = All_Labels(1892, Language)
        Button10.Text = All_Labels(1897, Language)
        Button11.Text = All_Labels(1912, Language)
        Button12.Text = All_Labels(1888, Language)
        Button13.Text = All_Labels(1913, Language)
        Button15.Text = All_Labels(1914, Language)
        Button17.Text = All_Labels(1879, Language)

        TabPage1.Text = All_Labels(1872, Language)
        TabPage2.Text = All_Labels(1873, Language)
        TabPage3.Text = All_Labels(1874, Language)
        TabPage4.Text = All_Labels(1876, Language)

        GroupBox1.Text = All_Labels(1873, Language)
        GroupBox2.Text = All_Labels(1940, Language)
        GroupBox3.Text = All_Labels(1891, Language)
        GroupBox4.Text = All_Labels(1896, Language)
        GroupBox7.Text = All_Labels(1882, Language)
        Label1.Text = All_Labels(1907, Language)
        Label2.Text = All_Labels(1908, Language)
        Label3.Text = All_Labels(1906, Language)
        Label5.Text = All_Labels(1895, Language)
        Label8.Text = All_Labels(1926, Language)
        Label9.Text = All_Labels(1927, Language)
        Label10.Text = All_Labels(1907, Language)
        Label18.Text = All_Labels(1874, Language)
        Label20.Text = All_Labels(1941, Language)
        Label21.Text = All_Labels(1927, Language)

        RadioButton1.Text = All_Labels(1885, Language)
        RadioButton2.Text = All_Labels(1884, Language)

    End Sub

    ''' <summary>
    ''' Clears the selection highlight in the overview, scan and result grids; it runs on tab clicks
    ''' and whenever the form gets focus.
    ''' </summary>
    Private Sub ClearGrids()
        DGV1.ClearSelection()
        DGV3.ClearSelection()
        DGV5.ClearSelection()
        DGV8.ClearSelection()
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ClearGrids()
    End Sub

    Private Sub VersuchsPlanungForm_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        ClearGrids()
    End Sub
End Class
