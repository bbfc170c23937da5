' Computes, caches and shows the correlation coefficients between all data parameters of
' model1.Netz1, and rates the network inputs by them. The constructor checks every non-class
' output in CheckedListBox1 and then calls CCMatrixAusgabe. CCMatrixAusgabe takes R from the .corr
' file next to the .pat data when that file's timestamp, count and names match, and otherwise
' computes R and writes the file. R then feeds the coloured matrix in DGV1, the per-parameter
' ranking in DGV2 and DGV3, and Bewertung, whose arrays fill DGV4. SortPointer ties DGV3 to
' CorrelationPlot, and SortPointer2 with OutCorr, InpCorr and Performance ties the rating to DGV4,
' OptInputPlot and SetPassive, which waits for BewertungOk.
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class CrossCorrelationsForm
    ''' <summary>
    ''' Correlation coefficients between parameters, indexed 1..NNParamsges in both dimensions; row
    ''' and column 0 stay unused. Filled by ReadCrossCorr or CalcCrossCorr and read by every grid,
    ''' plot and the rating.
    ''' </summary>
    Friend R(,) As Double
    ''' <summary>
    ''' 1-based parameter index whose correlations DGV3 and CorrelationPlot show; it is 0 until
    ''' CrossCorrelationsAusgabe first raises it to 1.
    ''' </summary>
    Private SelectedParameter As Integer

    ''' <summary>
    ''' SortPointer(k) is the parameter index shown in DGV3 row k, ordered by abs(R) with
    ''' SelectedParameter; CorrelationPlot reuses it, so it must come from the latest
    ''' CrossCorrelationsAusgabe.
    ''' </summary>
    Private SortPointer() As Integer
    Private SortField() As Single
    Private OutStatus() As Integer  '0=Output versteckt, 1=Output checked in CheckBoxList
    ''' <summary>
    ''' Number of OutStatus entries equal to 1; it is the divisor of OutCorr, and 0 stops the
    ''' rating.
    ''' </summary>
    Private OutStatusCount As Integer
    ''' <summary>
    ''' Read from TextBox1..3 on each rating: w1 scales output correlation, w2 input correlation, w3
    ''' the share of records with data.
    ''' </summary>
    Private w1, w2, w3 As Double    'Gewichtungsfaktoren
    ''' <summary>
    ''' Per-input arrays indexed by input number 1..InputCount, reallocated on each Bewertung run;
    ''' class inputs keep 0 in OutCorr, InpCorr and Performance.
    ''' </summary>
    Private OutCorr(), InpCorr(), Bewertung1(), Performance() As Double
    ''' <summary>
    ''' SortPointer2(k) is the input number at rank k; after Bewertung it follows Performance and
    ''' gives the row order of DGV4.
    ''' </summary>
    Private SortPointer2() As Integer
    Private SortField2() As Single
    Private BewertungOk As Boolean  'True, wenn die letzte Bewertung vollständig war

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Shared count of open instances; the Disposed handler takes it back down.
        CCFormCounter = CCFormCounter + 1        'Formcounter

        SetLabels()

        'OutStatus feststellen und in CheckListBox ausgeben
        Dim i As Integer
        With model1.Netz1
            ' OutStatus is indexed by output number 1..OutputCount, and item i-1 of
            ' CheckedListBox1 stands for output i, an order Bewertung relies on.
            ReDim OutStatus(.OutputCount)
            OutStatusCount = 0
            For i = 1 To .OutputCount
                If .OutputClNum(i) = 0 Then 'nicht für Klassenknoten
                    OutStatus(i) = 1
                    OutStatusCount += 1
                    CheckedListBox1.Items.Add(.OutputNames(i))
                Else 'für Klassenknoten
                    ' Class outputs are listed but neither checked nor counted.
                    OutStatus(i) = 0
                    CheckedListBox1.Items.Add("Class " & .OutputNames(i))
                End If
            Next i
            ' Checking runs in a second pass, after all items exist, so index i-1 is valid for
            ' every output.
            For i = 1 To .OutputCount
                If OutStatus(i) = 1 Then
                    CheckedListBox1.SetItemChecked((i - 1), True)
                End If
            Next i
        End With

        Call CCMatrixAusgabe()

    End Sub

    Private Sub CrossCorrelationsForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        'bei Verlassen der Form
        CCFormCounter = CCFormCounter - 1
    End Sub

    Private Sub CCMatrixAusgabe()
        'Einlesen oder Berechnen und Ausgabe der Korrelationen
        If ReadCrossCorr() = False Then CalcCrossCorr()
        ' R is set at this point, from the file or computed, and the three output routines below
        ' all read it.
        DGV1Ausgabe()
        CrossCorrelationsAusgabe()
        OptimumInputsAusgabe()
        DGV2.ClearSelection()
        DGV3.ClearSelection()

    End Sub

    ''' <summary>
    ''' Fills R pair by pair over the upper triangle and mirrors it. A pair gets a coefficient only
    ''' when neither parameter is a class parameter (NNEA "K" or NNClnum &gt; 0) and both have at
    ''' least 4 values; all other pairs stay 0.
    ''' </summary>
    Private Sub CalcCrossCorr()
        'Berechnung der Korrelationen
        Dim i, j, k, b As Integer
        Dim y1(), y2() As Double 'Vektoren für die Korrelationsvariablen xi und xj
        Dim m, counter1 As Integer
        Dim progress As Integer

        Dim ProgressForm1 As New ProgressForm    'Fortschrittsbalken
        ProgressForm1.Show()
        ProgressForm1.Text = All_Labels(2532, Language)

        With model1.Netz1
            ReDim R(.NNParamsges, .NNParamsges)
            ' y1 and y2 are sized for all records and reused for every pair; only slots 1..b
            ' belong to the current pair, and later slots may still hold an earlier pair, which is
            ' why b is passed to korrel.
            ReDim y1(.NNDatages)
            ReDim y2(.NNDatages)
            ' m counts the pairs j < k that the progress percentage refers to; for example, 10
            ' parameters give m = 45.
            m = (.NNParamsges * (.NNParamsges - 1)) \ 2
            counter1 = 0

            For j = 1 To .NNParamsges - 1
                ' A diagonal entry is 1 only for parameters that qualify for correlation; for the
                ' others it stays 0 from the ReDim.
                If .NNClnum(j) = 0 And .NNEA(j) <> "K" And .NNAnzahl(j) > 3 Then
                    R(j, j) = 1
                End If
                For k = j + 1 To .NNParamsges
                    counter1 += 1
                    ' The bar updates and events are pumped on every third pair: with m = 45, pair
                    ' 3 shows 300 \ 45 = 6 % and pair 45 shows 100 %. With a single parameter the
                    ' loop does not run, so m = 0 is never divided by.
                    If counter1 Mod 3 = 0 Then
                        progress = (100 * counter1) \ m
                        ProgressForm1.ProgressBar1.Value = progress
                        Application.DoEvents()
                        ' On cancel, R keeps only the pairs computed so far and WriteCrossCorr is
                        ' not reached, so this run writes no .corr file.
                        If ProgressForm1.Cancel = True Then Exit Sub
                    End If
                    If .NNEA(j) = "K" Or .NNEA(k) = "K" Or .NNClnum(j) > 0 Or .NNClnum(k) > 0 Or .NNAnzahl(j) < 4 Or .NNAnzahl(k) < 4 Then  'K=Klassen
                        R(j, k) = 0
                    Else
                        'Vektoren ohne Ausreißer übertragen
                        b = 0
                        For i = 1 To .NNDatages
                            ' Only records where both values are numeric enter, packed from index
                            ' 1 so the two vectors stay aligned record by record.
                            If IsNumeric(.DataValue(i, j)) And IsNumeric(.DataValue(i, k)) Then
                                b += 1
                                y1(b) = CDbl(.DataValue(i, j))
                                y2(b) = CDbl(.DataValue(i, k))
                            End If
                        Next i
                        'Berechnung der cross-correlation
                        NNToolNet.korrel(b, y1, y2, R(j, k))
                        ' R stays symmetric, so readers may index it in either order.
                        R(k, j) = R(j, k)
                    End If
                Next k
            Next j
            ' The j loop ends at NNParamsges-1, so the last diagonal entry is set here, without
            ' the class and count test applied to the others.
            R(.NNParamsges, .NNParamsges) = 1
        End With   'Netz1

        ProgressForm1.Close()

        WriteCrossCorr()

    End Sub

    ''' <summary>
    ''' Writes the cache in the line layout ReadCrossCorr checks: a tag line, the last write time of
    ''' the .pat file, NNParamsges, one name per parameter, then the n*n entries of R row by row.
    ''' For example, 3 parameters make 3 + 3 + 9 = 15 lines after the first two. Both routines must
    ''' change together.
    ''' </summary>
    Private Sub WriteCrossCorr()

        Dim datei As String = (model1.path & "\" & model1.applicationname & ".corr")
        Dim fileout As New System.IO.StreamWriter(datei)
        Dim txt As String
        Dim i, j As Integer
        Dim lastw As Date

        ' Zeitversionskonzept: hier Version 2010-01-27
        txt = "NNTool2010_Crosscorrelation"
        fileout.WriteLine(txt)
        'Letztes Writedate des Originaldatenfiles
        lastw = System.IO.File.GetLastWriteTime(model1.path & "\" & model1.applicationname & ".pat")
        ' The Date-to-String conversion matches the CStr in ReadCrossCorr, so the two texts
        ' compare equal as long as the .pat file has not been written since.
        txt = lastw
        fileout.WriteLine(txt)

        With model1.Netz1
            txt = .NNParamsges
            fileout.WriteLine(txt)
            For i = 1 To .NNParamsges
                fileout.WriteLine(.ParameterNames(i))
            Next i
            For i = 1 To .NNParamsges
                For j = 1 To .NNParamsges
                    ' Values are written as Double-to-String text in the current culture, and
                    ' ReadCrossCorr parses them back with CDbl in the same culture.
                    txt = R(i, j)
                    fileout.WriteLine(txt)
                Next j
            Next i
        End With

        fileout.Close()

    End Sub

    ''' <summary>
    ''' Returns False, leaving R untouched, when the file is missing, its tag differs, the .pat file
    ''' has another last write time, or the parameter count or any name differs. R is reallocated
    ''' only after every check has passed.
    ''' </summary>
    Private Function ReadCrossCorr() As Boolean
        '.corr-Datei einlesen. Return =True, wenn erfolgreich eingelesen

        Dim datei As String = (model1.path & "\" & model1.applicationname & ".corr")

        If System.IO.File.Exists(datei) = False Then Return False
        Dim filein As New System.IO.StreamReader(datei)
        Dim txt As String
        Dim i, j As Integer
        Dim lastw As Date

        ' Zeitversionskonzept: hier Version 2010-01-27
        txt = filein.ReadLine
        If txt <> "NNTool2010_Crosscorrelation" Then
            ReadCrossCorr = False
            filein.Close()
            Exit Function
        End If

        'Letztes Writedate des Originaldatenfiles
        lastw = System.IO.File.GetLastWriteTime(model1.path & "\" & model1.applicationname & ".pat")
        txt = filein.ReadLine
        ' A changed timestamp means the data file was rewritten after the cache, so the stored
        ' matrix is rejected and recomputed.
        If txt <> CStr(lastw) Then
            ReadCrossCorr = False
            filein.Close()
            Exit Function
        End If

        With model1.Netz1
            txt = filein.ReadLine
            If txt <> CStr(.NNParamsges) Then 'Check .NNParamsges
                ReadCrossCorr = False
                filein.Close()
                Exit Function
            End If

            'Check der Parameternamen
            For i = 1 To .NNParamsges
                txt = filein.ReadLine
                ' Names are compared in order, so a reordered parameter list also invalidates the
                ' cache.
                If txt <> .ParameterNames(i) Then
                    ReadCrossCorr = False
                    filein.Close()
                    Exit Function
                End If
            Next i

            ReDim R(.NNParamsges, .NNParamsges)
            For i = 1 To .NNParamsges
                For j = 1 To .NNParamsges
                    txt = filein.ReadLine
                    R(i, j) = CDbl(txt)
                Next j
            Next i

        End With

        filein.Close()
        ReadCrossCorr = True

    End Function

    Private Sub DGV1Ausgabe()
        'Ausgabe der cross-correlations im Datagrid
        Dim i, j As Integer
        ' At most 650 parameters are shown; R itself keeps all of them.
        Const maxparams As Integer = 650

        Dim n As Integer = model1.Netz1.NNParamsges
        If n > maxparams Then n = maxparams
        With DGV1
            'Tabellengröße setzen
            .RowCount = n
            .ColumnCount = n
            'Spaltenüberschriften schreiben
            For j = 1 To n
                .Columns(j - 1).Name = model1.Netz1.ParameterNames(j)
            Next j
            'Zeilenüberschriften schreiben
            For i = 1 To n
                .Rows(i - 1).HeaderCell.Value = model1.Netz1.ParameterNames(i)
            Next i
            'Matrixeinträge schreiben mit Einfärben in Farbskala
            For i = 1 To n
                For j = 1 To n
                    ' R is shown in percent, so 0.853 becomes 85.3 before Sformat formats it.
                    .Rows(i - 1).Cells(j - 1).Value = Sformat(100 * R(i, j), 4) 'Werte in % in Standard-Format ausgeben
                    'einfärben
                    .Rows(i - 1).Cells(j - 1).Style.BackColor = Color.White
                    ' The diagonal stays white. Each later test overwrites the earlier colour, so
                    ' the highest threshold reached wins: R = -0.85 passes 0.6 and 0.8 and ends
                    ' yellow, 0.95 ends red, and 0.5 stays white.
                    If i <> j Then
                        If Math.Abs(R(i, j)) >= 0.6 Then .Rows(i - 1).Cells(j - 1).Style.BackColor = Color.LightGreen
                        If Math.Abs(R(i, j)) >= 0.8 Then .Rows(i - 1).Cells(j - 1).Style.BackColor = Color.Yellow
                        If Math.Abs(R(i, j)) >= 0.9 Then .Rows(i - 1).Cells(j - 1).Style.BackColor = Color.Red
                    End If
                Next j
            Next i

        End With

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Darstellung eines angeklickten Parameterpaares als 2D-Plot
        ScatterPlot()
        DGV1.ClearSelection()

    End Sub

    Private Sub DGV1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV1.DoubleClick
        'Darstellung eines angeklickten Parameterpaares als 2D-Plot
        ScatterPlot()
        DGV1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Exports the matrix with parameter names in row 0 and column 0 of Data; demo versions stop
    ''' with a message instead.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Ausgabe auf Excel-File
        Dim i, j As Integer
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        Dim n2, n1 As Integer
        With model1.Netz1
            n1 = .NNParamsges					'Matrixgroesse
            n2 = .NNParamsges
        End With

        ' Data runs 0..NNParamsges in both dimensions, one more than the matrix, to hold the
        ' headers.
        Dim Data(n1, n2) As Object
        Dim DGV1local As DataGridView = DGV1

        With DGV1local
            For i = 1 To n1
                Data(i, 0) = model1.Netz1.ParameterNames(i)					'Zeileninfo
            Next i
            For j = 1 To n2
                Data(0, j) = model1.Netz1.ParameterNames(j)					'Spalteninfo
            Next j
            ' Values come from the DGV1 cells, that is, the shown percent figures converted back
            ' to Double; since DGV1 holds at most 650 parameters, entries beyond that stay
            ' Nothing.
            For i = 0 To .RowCount - 1
                For j = 0 To .ColumnCount - 1
                    Data(i + 1, j + 1) = CType(.Rows(i).Cells(j).Value, Double)   'Matrixinhalte
                Next j
            Next i

            ExcelCommunicationModule.ObjectArrayToExcel(Data, n1, n2, All_Labels(2571, Language))

        End With

    End Sub

    ''' <summary>
    ''' Fills DGV2 with all parameters and DGV3 with each parameter's correlation to
    ''' SelectedParameter, ordered by magnitude, and sets SortPointer, which CorrelationPlot reuses.
    ''' </summary>
    Public Sub CrossCorrelationsAusgabe()
        'Ausgabe der Korrelationen als Liste und des optimalen Plot-Paares im DataGrid2 bzw. DataGrid3

        Dim i As Integer

        With DGV2
            .RowCount = model1.Netz1.NNParamsges
            .ColumnCount = 1
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect 'Auswahl entire rows
            .Columns(0).Name = All_Labels(2542, Language) 'Passive Dateneingänge für Korrelationsanalyse
            .Columns(0).Width = 400
        End With
        With model1.Netz1
            For i = 1 To .NNParamsges
                DGV2.Rows(i - 1).Cells(0).Value = .ParameterNames(i)
                If .NNClnum(i) > 0 Then
                    DGV2.Rows(i - 1).Cells(0).Value = "Class " & .ParameterNames(i)
                    DGV2.Rows(i - 1).Cells(0).Style.BackColor = Color.Yellow
                End If
            Next i
        End With

        ' Before any click in DGV2, the first parameter is used.
        If SelectedParameter < 1 Then SelectedParameter = 1

        With DGV3
            .RowCount = model1.Netz1.NNParamsges
            .ColumnCount = 5
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .Columns(0).Name = All_Labels(2542, Language) 'Passive Dateneingänge für Korrelationsanalyse
            .Columns(1).Name = All_Labels(2544, Language) 'Korrelationen mit Parameter
            .Columns(2).Name = "Min."                     'Min Value
            .Columns(3).Name = "Max."                     'Max Value
            .Columns(4).Name = All_Labels(2547, Language) ' Anzahl Datensätze
            .Columns(0).Width = 400
            .Columns(1).Width = 120
            .Columns(2).Width = 120
            .Columns(3).Width = 90
            .Columns(4).Width = 90
        End With
        With model1.Netz1
            ReDim SortPointer(.NNParamsges)
            ReDim SortField(.NNParamsges)
            For i = 1 To .NNParamsges
                ' Magnitudes are sorted so that strong negative correlations rank as high as
                ' positive ones: values 0.3, -0.9 and 0.5 give the order -0.9, 0.5, 0.3.
                SortField(i) = (Math.Abs(R(i, SelectedParameter))) 'Korrelationsbetraege wegen Killer-Eingängen
            Next i
            'Sortieren größter Wert zuerst
            NNToolNet.Sorter(SortField, .NNParamsges, 0, 1, SortPointer)

            'richtige Sortierung der Parameternamen
            For i = 1 To .NNParamsges
                DGV3.Rows(i - 1).Cells(0).Value = .ParameterNames(SortPointer(i))
                DGV3.Rows(i - 1).Cells(0).Style.BackColor = Color.White
                If .NNClnum(SortPointer(i)) > 0 Then
                    DGV3.Rows(i - 1).Cells(0).Value = "Class " & .ParameterNames(SortPointer(i))
                    DGV3.Rows(i - 1).Cells(0).Style.BackColor = Color.Yellow
                End If
                ' Column 1 shows the signed value, so the sign dropped from the sort key is
                ' visible again.
                DGV3.Rows(i - 1).Cells(1).Value = Sformat(100 * R(SortPointer(i), SelectedParameter), 4)    'Werte in % in Standard-Format ausgeben
                DGV3.Rows(i - 1).Cells(2).Value = "" 'Min
                DGV3.Rows(i - 1).Cells(3).Value = "" 'Max
                ' Min and Max are filled only for non-class parameters whose NNMax is above -1E30;
                ' otherwise both cells stay empty.
                If .NNClnum(SortPointer(i)) = 0 And CSng(.NNMax(SortPointer(i))) > -1.0E+30 Then
                    DGV3.Rows(i - 1).Cells(2).Value = Sformat(.NNMin(SortPointer(i)), 4) 'Min
                    DGV3.Rows(i - 1).Cells(3).Value = Sformat(.NNMax(SortPointer(i)), 4) 'Max
                End If
                DGV3.Rows(i - 1).Cells(4).Value = .NNAnzahl(SortPointer(i))    'Anzahl Datensätze
            Next i
        End With   'Netz1

    End Sub

    ''' <summary>
    ''' Takes the first selected row of DGV2 as SelectedParameter (row index + 1) and redraws DGV3.
    ''' With no selected row the previous value stays, and 0 becomes 1.
    ''' </summary>
    Private Sub DGV2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV2.Click
        Dim i As Integer

        With DGV2
            'Ermitteln welche Zeile des Datagrid2 selektiert wurde (nur eine)
            For i = 0 To .RowCount - 1
                If .SelectedRows.Contains(.Rows(i)) = True Then
                    SelectedParameter = i + 1
                    Exit For
                End If
            Next i
        End With   'DataGrid2

        If SelectedParameter = 0 Then SelectedParameter = 1
        DGV3.ClearSelection()
        CrossCorrelationsAusgabe()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'graphische Darstellung der Korrelationen
        CorrelationPlot()
    End Sub

    Private Sub DGV2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV2.DoubleClick
        'graphische Darstellung der Korrelationen
        CorrelationPlot()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'Reset der Sortierung im DataGrid1
        DGV1Ausgabe()
        DGV1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Runs Bewertung and lists the inputs in DGV4 in SortPointer2 order. With no inputs or no
    ''' outputs it shows a red message, and with no checked non-class output a yellow one. Any
    ''' exception during the rating or filling clears the rows of DGV4 and shows its message.
    ''' </summary>
    Private Sub OptimumInputsAusgabe()
        'Berechnung und Ausgabe der bestgeeigneten Dateneingänge
        Dim i, j As Integer

        Try
            With model1.Netz1	   '# bestgeeigneten Dateneingänge (passiv) ausgeben
                If .InputCount < 1 Or .OutputCount < 1 Then 'kein Eingang und kein Ausgang vorhanden
                    DGV4.RowCount = 1
                    DGV4.ColumnCount = 2
                    DGV4.Columns(1).Width = 300
                    DGV4.Rows(0).Cells(1).Style.BackColor = Color.Red
                    DGV4.Rows(0).Cells(1).Value = All_Labels(2623, Language)
                    Exit Sub

                Else
                    Call Bewertung()
                    If OutStatusCount = 0 Then
                        DGV4.RowCount = 1
                        DGV4.ColumnCount = 1
                        DGV4.Columns(0).Width = 300
                        DGV4.Rows(0).Cells(0).Value = All_Labels(2621, Language)
                        DGV4.Rows(0).Cells(0).Style.BackColor = Color.Yellow
                        DGV4.ClearSelection()
                        Exit Sub
                    End If

                    With model1.Netz1
                        DGV4.RowCount = .InputCount
                        DGV4.ColumnCount = 5
                        DGV4.Columns(0).Width = 300
                        DGV4.Columns(0).Name = All_Labels(2613, Language)
                        DGV4.Columns(1).Name = All_Labels(2624, Language)
                        DGV4.Columns(2).Name = All_Labels(2625, Language)
                        DGV4.Columns(3).Name = All_Labels(2616, Language)
                        DGV4.Columns(4).Name = All_Labels(2617, Language)

                        For i = 1 To .InputCount
                            ' j is the input number at rank i, so row i shows the input at rank i
                            ' of the last sort, and every array here is indexed by j, not i.
                            j = SortPointer2(i)
                            DGV4.Rows(i - 1).Cells(0).Value = .InputNames(j)	'Name
                            DGV4.Rows(i - 1).Cells(0).Style.BackColor = Color.White
                            DGV4.Rows(i - 1).Cells(1).Style.BackColor = Color.White
                            DGV4.Rows(i - 1).Cells(1).Value = Sformat(OutCorr(j), 2) 'Corr with output
                            DGV4.Rows(i - 1).Cells(2).Value = Sformat(InpCorr(j), 2) 'Corr with input
                            ' The pattern count is looked up through InputParentIndex, since
                            ' NNAnzahl is indexed by parameter, not by input.
                            DGV4.Rows(i - 1).Cells(3).Value = .NNAnzahl(.InputParentIndex(j)) '# of patterns
                            DGV4.Rows(i - 1).Cells(4).Value = Sformat(Performance(j), 2) 'Performance
                            ' Class inputs have no rating, so their value cells are blanked and
                            ' only the name remains.
                            If .InputClNum(j) > 0 Then
                                DGV4.Rows(i - 1).Cells(0).Value = "class " & .InputNames(j)	'Name
                                DGV4.Rows(i - 1).Cells(0).Style.BackColor = Color.Yellow
                                DGV4.Rows(i - 1).Cells(1).Value = ""
                                DGV4.Rows(i - 1).Cells(2).Value = ""
                                DGV4.Rows(i - 1).Cells(3).Value = ""
                                DGV4.Rows(i - 1).Cells(4).Value = ""
                            End If
                        Next i
                    End With  ' Netz1.

                    DGV4.ClearSelection()

                End If
            End With

        Catch ex As Exception
            DGV4.Rows.Clear()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rates each non-class input from three terms: OutCorr, its mean abs(R) in percent with the
    ''' checked outputs; InpCorr, its abs(R) in percent with the inputs ranked before it; and the
    ''' percentage of records holding a value for it. A first ranking without InpCorr decides which
    ''' inputs count as earlier, then Performance is computed and sorted into SortPointer2.
    ''' BewertungOk turns True only when the run reaches the end.
    ''' </summary>
    Private Sub Bewertung()
        'Bewertung der Inputs
        Dim i, j, k, k1, z, cn As Integer
        Dim sum, w As Double

        With model1.Netz1

            BewertungOk = False
            ReDim OutCorr(.InputCount)
            ReDim Bewertung1(.InputCount)
            ReDim InpCorr(.InputCount)
            ReDim Performance(.InputCount)

            'Outputstatus als Checkbox im CheckedlistBox1 festlegen
            OutStatusCount = 0
            ' OutStatus is rebuilt from the user's checks, and a checked class output is not
            ' counted.
            For i = 1 To .OutputCount
                OutStatus(i) = 0
                For j = 0 To CheckedListBox1.CheckedIndices.Count - 1
                    If CheckedListBox1.CheckedIndices(j) = i - 1 AndAlso .OutputClNum(i) = 0 Then
                        OutStatus(i) = 1
                        OutStatusCount += 1
                    End If
                Next
            Next i
            ' Unchecks any class output the user checked, keeping the list in step with OutStatus.
            For i = 1 To .OutputCount
                If OutStatus(i) = 0 Then CheckedListBox1.SetItemChecked((i - 1), False)
            Next i

            ' With no checked output there is nothing to average over; the arrays stay zero and
            ' BewertungOk stays False.
            If OutStatusCount = 0 Then Exit Sub

            ' Non-numeric text makes CDbl throw. The Catch in OptimumInputsAusgabe then clears
            ' DGV4 and shows the error message.
            w1 = CDbl(TextBox1.Text)  'Gewichtung 1
            w2 = CDbl(TextBox2.Text)  'Gewichtung 2
            w3 = CDbl(TextBox3.Text)  'Gewichtung 3
            'Korrelation zwischen Inputs und Outputs
            For i = 1 To .InputCount
                If .InputClNum(i) = 0 Then 'nicht Klassenknoten
                    sum = 0
                    For j = 1 To .OutputCount
                        If OutStatus(j) = 1 Then
                            ' R is indexed by parameter, so inputs and outputs are mapped through
                            ' their ParentIndex.
                            sum += Abs(R(.InputParentIndex(i), .OutputParentIndex(j)))
                        End If
                    Next j
                    ' Example: two checked outputs with abs(R) of 0.6 and 0.2 give sum 0.8 and
                    ' OutCorr = 100 * 0.8 / 2 = 40.
                    OutCorr(i) = 100 * sum / OutStatusCount
                End If
            Next i
            'Berechnung von Bewertung1 (ohne Eingangskorrelation)
            For i = 1 To .InputCount
                If .InputClNum(i) = 0 Then 'nicht Klassenknoten
                    ' The last term is the share of records with data, in percent: w1 = 1, w3 =
                    ' 0.5, OutCorr = 40 and 800 of 1000 records give 40 + 0.5 * 80 = 80.
                    Bewertung1(i) = w1 * OutCorr(i) + w3 * ((100 * .NNAnzahl(.InputParentIndex(i))) / .NNDatages)
                Else
                    Bewertung1(i) = -1.0E+30
                End If
            Next i

            'SortPointer2 initialisieren und Bewertung1 sortieren
            ReDim SortPointer2(.InputCount)
            ReDim SortField2(.InputCount)
            For i = 1 To .InputCount
                SortField2(i) = Bewertung1(i)
            Next i
            ' This first order, not the final one, decides which inputs count as better rated when
            ' InpCorr is computed.
            NNToolNet.Sorter(SortField2, .InputCount, 0, 0, SortPointer2)

            'Eingangskorrelation berechnen ausgehend vom höchstbewerteten Input
            InpCorr(SortPointer2(1)) = 0 'für höchst bewerteten Input
            For k = 2 To .InputCount
                k1 = SortPointer2(k)
                If .InputClNum(k1) = 0 Then 'nicht Klassenknoten
                    ' Max mode takes the largest abs(R) in percent with any input at ranks 1..k-1,
                    ' and class inputs among them are not skipped here. With A and B ranked before
                    ' C, and abs(R) of C with them 0.7 and 0.9, InpCorr(C) = 90.
                    If RadioButton1.Checked Then
                        j = SortPointer2(1)
                        w = 100 * Abs(R(.InputParentIndex(k1), .InputParentIndex(j)))
                        For z = 2 To k - 1
                            j = SortPointer2(z)
                            If 100 * Abs(R(.InputParentIndex(k1), .InputParentIndex(j))) > w Then
                                w = 100 * Abs(R(.InputParentIndex(k1), .InputParentIndex(j)))
                            End If
                        Next z
                        InpCorr(k1) = w
                    End If
                    ' Mean mode averages over the non-class inputs at ranks 1..k-1; for the
                    ' example above, (70 + 90) / 2 = 80. With neither button checked, InpCorr
                    ' stays 0.
                    If RadioButton2.Checked Then
                        sum = 0
                        cn = 0
                        For z = 1 To k - 1
                            j = SortPointer2(z)
                            If .InputClNum(j) = 0 Then 'nicht Klassenknoten
                                cn += 1
                                sum += 100 * Abs(R(.InputParentIndex(k1), .InputParentIndex(j)))
                            End If
                        Next z
                        InpCorr(k1) = sum / cn
                    End If
                End If
            Next k

            'unsortierte Performance berechnen
            For i = 1 To .InputCount
                If .InputClNum(i) = 0 Then 'nicht Klassenknoten
                    ' w2 multiplies InpCorr as typed, so its sign decides whether overlap with
                    ' better rated inputs raises or lowers Performance. Class inputs keep
                    ' Performance 0.
                    Performance(i) = w1 * OutCorr(i) + w2 * InpCorr(i) + w3 * ((100 * .NNAnzahl(.InputParentIndex(i))) / .NNDatages)
                End If
            Next i

            'SortPointer2 sortieren
            For i = 1 To .InputCount
                SortField2(i) = Performance(i)
            Next i
            ' The second sort, by Performance, gives the final order used by DGV4 and
            ' OptInputPlot, while the InpCorr values still refer to the first order.
            NNToolNet.Sorter(SortField2, .InputCount, 0, 0, SortPointer2)
            BewertungOk = True

        End With
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        OptimumInputsAusgabe()
    End Sub

    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        OptimumInputsAusgabe()
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        OptimumInputsAusgabe()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        OptInputPlot()
    End Sub

    ''' <summary>
    ''' Asks for a threshold and passivates each non-class input whose Performance from the last
    ''' complete rating is below it, then refreshes the status line with the new counts. Nothing
    ''' happens when the text is not numeric or no rating has completed.
    ''' </summary>
    Private Sub SetPassive()
        Dim txt As String
        Dim j, i1 As Integer
        Dim schwelle As Single
        'Anzahl der inputs, deren Performance unterhalb einer
        'schwelle liegt passiv setzen
        txt = InputBox(All_Labels(2608, Language), All_Labels(2609, Language))
        If Not IsNumeric(txt) Then Exit Sub
        If Not BewertungOk Then Exit Sub
        schwelle = CSng(txt)
        With model1.Netz1
            i1 = .InputCount
            ' i1 fixes the count before the loop; inputs are visited from number i1 down to 1,
            ' with Performance indexed by input number.
            For j = 0 To i1 - 1
                If .InputClNum(i1 - j) = 0 And Performance(i1 - j) < schwelle Then
                    .Passiv(.InputParentIndex(i1 - j))
                End If
            Next j
            'Statuszeile reorganisieren
            txt = "   Eingänge/-Knoten: " & .InputCount & "/" & .InputNodeCount & "      Ausgänge/-Knoten: " & .OutputCount & "/" & .OutputNodeCount
            ' Language 4 selects the English wording of the status text.
            If Language = 4 Then txt = "   Inputs / Inputnodes: " & .InputCount & "/" & .InputNodeCount & "      Outputs / Outputnodes: " & .OutputCount & "/" & .OutputNodeCount
            mdi.ToolStripStatusLabel2.Text = txt
        End With
    End Sub

    ''' <summary>
    ''' After passivating, the rating is redone for the remaining inputs, and if an analysis form is
    ''' open its grids are refreshed.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        SetPassive()
        OptimumInputsAusgabe()
        If Analyseformcounter > 0 Then
            Analyseform1.DatenAnalyseAusgabe()
            Analyseform1.DataGridView1.ClearSelection()
            Analyseform1.IOAusgabe()
        End If
    End Sub


    ''' <summary>
    ''' Gives read access to R as form(i, j), with parameter indices 1..NNParamsges.
    ''' </summary>
    Default Public ReadOnly Property CrossCorrMatrix(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Dim v As Double
            v = R(i, j)
            Return v
        End Get
    End Property

    Sub SetLabels()
        'print controls on screen
        Button1.Text = All_Labels(2577, Language)  'scatterplot
        Button3.Text = All_Labels(2578, Language) 'graph
        Button4.Text = All_Labels(2579, Language) 'reset sorting
        Button5.Text = All_Labels(2580, Language) 'show
        Button6.Text = All_Labels(2578, Language) 'graph 
        Button7.Text = All_Labels(2600, Language) 'set passive
        Label1.Text = All_Labels(2599, Language) 'output correlation with weight:
        Label2.Text = All_Labels(2598, Language) 'input correlation with weight:
        Label3.Text = All_Labels(2597, Language) 'number of patterns with weight
        TabPage1.Text = All_Labels(2571, Language) ' Correlation Matrix
        TabPage2.Text = All_Labels(2531, Language) 'Cross-Correlations
        TabPage3.Text = All_Labels(2591, Language) 'Optimum Inputs
        GroupBox1.Text = All_Labels(2596, Language) ' Weighting
        GroupBox2.Text = All_Labels(2593, Language) 'Input correlations valuation
        RadioButton1.Text = All_Labels(2595, Language) 'max
        RadioButton2.Text = All_Labels(2594, Language) 'mean
    End Sub

    ''' <summary>
    ''' Called on tab clicks and on focus, so that no grid keeps a highlighted cell.
    ''' </summary>
    Private Sub ClearGrids()
        DGV1.ClearSelection()
        DGV3.ClearSelection()
        DGV4.ClearSelection()
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ClearGrids()
    End Sub

    Private Sub CrossCorrelationsForm_GotFocus(sender As Object, e As EventArgs) Handles MyBase.GotFocus
        ClearGrids()
    End Sub
    ''' <summary>
    ''' The two parameters of the current DGV1 cell (column on X, row on Y) over the records in
    ''' which both hold a number, with their correlation and regression line.
    ''' </summary>
    Private Sub ScatterPlot()
        Dim i, j, Satz, n As Integer
        Dim x(), y() As Double
        Dim a0, a1 As Double
        Dim Records As New List(Of Integer)
        ' Grid indices are 0-based and parameters 1-based, hence the + 1 on both.
        If DGV1.CurrentCell Is Nothing Then Exit Sub
        i = DGV1.CurrentCell.RowIndex + 1
        j = DGV1.CurrentCell.ColumnIndex + 1
        With model1.Netz1
            For Satz = 1 To .NNDatages
                If IsNumeric(.DataValue(Satz, j)) And IsNumeric(.DataValue(Satz, i)) Then Records.Add(Satz)
            Next
            ' Fewer than two shared records give no line to fit, so no plot opens.
            If Records.Count < 2 Then Exit Sub
            ' x and y are 1-based with Records.Count entries, and Records holds the record
            ' numbers, so each point keeps its source record in DataSetIndex.
            ReDim x(Records.Count), y(Records.Count)
            Dim SPlot As New ScatterPlotForm
            SPlot.PointsCount = Records.Count
            For n = 1 To Records.Count
                x(n) = CDbl(.DataValue(Records(n - 1), j))
                y(n) = CDbl(.DataValue(Records(n - 1), i))
                SPlot(n) = CSng(x(n))
                SPlot.YValues(n) = CSng(y(n))
                SPlot.DataSetIndex(n) = Records(n - 1)
            Next
            NNToolNet.ausgleichsgerade(Records.Count, x, y, a0, a1)
            SPlot.A0Coeff = CSng(a0)
            SPlot.A1Coeff = CSng(a1)
            ' The coefficient shown is taken from R, not recomputed from these points.
            SPlot.RCoeff = CSng(R(i, j))
            SPlot.SquarePlot = False
            SPlot.XAxisString = .ParameterNames(j)
            SPlot.YAxisString = .ParameterNames(i)
            SPlot.Parametername = .ParameterNames(i) & " / " & .ParameterNames(j)
            SPlot.Text = SPlot.Parametername
            ShowPlot(SPlot)
        End With
    End Sub

    ''' <summary>
    ''' The correlations (in %) of the selected parameter with all parameters, in the order of
    ''' DGV3 (largest magnitude first): line 1 signed, line 2 the magnitude.
    ''' </summary>
    Private Sub CorrelationPlot()
        Dim i As Integer
        Dim VPlot As New VerlaufsPlotForm
        With model1.Netz1
            VPlot.PointsCount = .NNParamsges
            VPlot.LinesCount = 2
            VPlot.LineNames(1) = "R (%)"
            VPlot.LineNames(2) = "|R| (%)"
            For i = 1 To .NNParamsges
                ' Point i is the parameter in DGV3 row i, so the plot follows SortPointer from the
                ' last CrossCorrelationsAusgabe, and DataSetIndex keeps the parameter number.
                VPlot(1, i) = CSng(100 * R(SortPointer(i), SelectedParameter))
                VPlot(2, i) = Math.Abs(VPlot(1, i))
                VPlot.DataSetIndex(i) = SortPointer(i)
            Next
            VPlot.Parametername = All_Labels(2544, Language) & " " & .ParameterNames(SelectedParameter)
            VPlot.Text = VPlot.Parametername
        End With
        ShowPlot(VPlot)
    End Sub

    ''' <summary>
    ''' The rating of the inputs as DGV4 lists it: line 1 the correlation with the outputs, line 2
    ''' the correlation with the better rated inputs, in the order of DGV4.
    ''' </summary>
    Private Sub OptInputPlot()
        Dim i As Integer
        ' SortPointer2 is Nothing until a rating has reached its first sort; until then nothing is
        ' plotted.
        If SortPointer2 Is Nothing Then Exit Sub
        Dim VPlot As New VerlaufsPlotForm
        VPlot.PointsCount = model1.Netz1.InputCount
        VPlot.LinesCount = 2
        ' Line names are copied from the DGV4 headers, which OptimumInputsAusgabe sets.
        VPlot.LineNames(1) = DGV4.Columns(1).Name
        VPlot.LineNames(2) = DGV4.Columns(2).Name
        For i = 1 To model1.Netz1.InputCount
            VPlot(1, i) = CSng(OutCorr(SortPointer2(i)))
            VPlot(2, i) = CSng(InpCorr(SortPointer2(i)))
            VPlot.DataSetIndex(i) = SortPointer2(i)
        Next
        VPlot.Parametername = TabPage3.Text
        VPlot.Text = TabPage3.Text
        ShowPlot(VPlot)
    End Sub

    ''' <summary>
    ''' Opens the plot as a child of the main window, with its icon; for a VerlaufsPlotForm, RCoeff
    ''' is set from DatenVerlaufForm.Korrelation applied to the plot.
    ''' </summary>
    Private Sub ShowPlot(ByVal Plot As Form)
        If TypeOf Plot Is VerlaufsPlotForm Then CType(Plot, VerlaufsPlotForm).RCoeff = DatenVerlaufForm.Korrelation(Plot)
        Plot.MdiParent = mdi
        Plot.Icon = mdi.Icon
        Plot.Show()
    End Sub
End Class
