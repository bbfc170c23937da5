' Edits and runs an on-line application of a chain of nets held in MNA. OLALoad, Button4 and
' Button27 fill MNA, copy net 1's input ranges and the output ranges into
' inpmin/inpmax/outmin/outmax, and refresh the net, register, controlled-variable and
' manipulated-variable grids. The grid buttons change register columns, shifts, targets and
' manipulated variables directly in MNA; Button15 saves them and reloads the saved file through
' OLALoad. Once a save or load has happened, Button22 starts Timer1, and each tick NextRecord1
' feeds the next input-file line to MNA and appends the results to the output file before
' SimulationAusgabe shows them. The public properties let a caller load a configuration, push
' records and read predictions, manipulated and target variables, with the Active... variants
' filtering by register shift against ActualRecordShift.
Imports System.IO
Public Class OnLineApplicationForm
    ''' <summary>
    ''' The model every button, grid and public property reads and writes; it is not reassigned in
    ''' this class, so loads and edits change its content in place.
    ''' </summary>
    Dim MNA As New NNToolMultiNet
    Dim InputsIst As Integer
    Dim OutputsIst As Integer
    Public OLEServer As Boolean
    Public mnafile As String
    Dim excelausgabe As Integer
    Dim fileausgabe As Integer
    Dim datensatz As Integer
    Dim GetRecordModus As Integer
    ''' <summary>
    ''' Resized to inpanz in OLALoad and SetInternalParameter, like the range arrays below; slot 0
    ''' stays unused because every loop over them starts at 1.
    ''' </summary>
    Dim MeanErrorsScale() As Double
    Dim MeanErrors() As Double
    ''' <summary>
    ''' Range of each net-1 input position, 1-based, copied from MultiMin/MultiMax through
    ''' MultiInpzuord; shown in DGV3 and used as default bounds by ComboBox4_SelectedIndexChanged.
    ''' </summary>
    Dim inpmin() As Double
    Dim inpmax() As Double
    ''' <summary>
    ''' Range of each output, 1-based, copied from AllOutputMin/AllOutputMax and shown in the output
    ''' rows of DGV3.
    ''' </summary>
    Dim outmin() As Double
    Dim outmax() As Double
    Public FirstRecordYes As Boolean
    Dim LfdDatensatzNr As Integer
    Dim ZeitAktuell As Integer

    Dim StellGr() As Double

    Dim xinp() As Object
    Dim YRegel() As Object
    Dim inputlen As Object
    ''' <summary>
    ''' Number of net-1 inputs and of outputs; OLALoad and SetInternalParameter set outanz from
    ''' AllOutputCounts, while RegisterAusgabe and Button5 set it from MultiOutputCount, so the last
    ''' of these to run decides the value.
    ''' </summary>
    Dim inpanz As Integer
    Dim outanz As Integer
    Dim MK1aktiv As Boolean
    ''' <summary>
    ''' True once the header line has been written to file 23; NextRecord1 writes the header only
    ''' while it is False, and Button24 and the error path reset it.
    ''' </summary>
    Dim OutFile1Open As Boolean
    ''' <summary>
    ''' Number of data records read so far; NextRecord1 increments it before reading, so it is also
    ''' the 1-based index of the data line just read.
    ''' </summary>
    Dim datensatz1 As Integer
    ''' <summary>
    ''' Set to NetCounts, so the last net is the one whose output names go into the output-file
    ''' header.
    ''' </summary>
    Dim OutputNetNumber As Integer

    ''' <summary>
    ''' Button22 starts only while this is True; OLALoad and Button15 set it.
    ''' </summary>
    Dim OLASaved As Boolean
    ''' <summary>
    ''' After the first successful start this skips CheckIOFiles, so a restart after Button23
    ''' continues with the next record instead of re-checking and truncating the output file;
    ''' Button24 clears it.
    ''' </summary>
    Dim ContinueSimulation As Boolean

    ''' <summary>
    ''' Receives the exception message when NNCSLoad fails.
    ''' </summary>
    Public Errormessage As String
    ''' <summary>
    ''' Seeds the input filter, offset alpha and iteration limit on MNA before any file is loaded;
    ''' KonfigurationAusgabe shows these in TextBox8, TextBox9 and TextBox14, and Button15 reads
    ''' them back on save.
    ''' </summary>
    Public Sub New()



        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Default Parameter
        OLAFormCounter += 1

        ' Must follow InitializeComponent, since SetLabels writes into the controls it creates.
        SetLabels()
        MNA.InputFilter = 0.0
        MNA.OffSetAlpha = 0.0
        MNA.MaxIterationen = 50

    End Sub
    ''' <summary>
    ''' Balances the counter increment in New and releases both VB file numbers, so a form closed
    ''' mid-simulation does not keep the input or output file open.
    ''' </summary>
    Private Sub OnLineApplicationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        OLAFormCounter -= 1
        FileClose(10)
        FileClose(23)
    End Sub

    ''' <summary>
    ''' Loads a saved configuration into MNA, rebuilds the index arrays and grids, and resets
    ''' simulation state. Called by Button15 after saving, by Button26 and by NNCSLoad; Button4 and
    ''' Button26 are disabled afterwards so the loaded chain cannot be extended through them.
    ''' </summary>
    Public Sub OLALoad(ByVal Filename As String)
        MNA.MultiNetLoad(Filename)
        With MNA
            ' Inputs are counted on net 1 only, since net 1 is the one fed from the input file;
            ' outputs come from all outputs of the chain.
            inpanz = .NetInputCounts(1)
            outanz = .AllOutputCounts
            OutputNetNumber = .NetCounts
            ' ReDim with upper bound n gives n + 1 elements, so positions 1 to n fit and slot 0 is
            ' left over.
            ReDim MeanErrors(inpanz)
            ReDim MeanErrorsScale(inpanz)

            ReDim inpmin(inpanz)
            ReDim inpmax(inpanz)
            ReDim outmin(outanz)
            ReDim outmax(outanz)
            Dim i As Integer
            Dim inpindex As Integer

            For i = 1 To inpanz
                ' MultiInpzuord maps the i-th input position to the parameter index used by
                ' MultiMin/MultiMax; for example, if input 2 maps to parameter 5, inpmin(2) gets
                ' MultiMin(1, 5).
                inpindex = .MultiInpzuord(1, i)
                inpmin(i) = .MultiMin(1, inpindex)
                inpmax(i) = .MultiMax(1, inpindex)
            Next i
            For i = 1 To outanz
                outmin(i) = .AllOutputMin(i)
                outmax(i) = .AllOutputMax(i)
            Next i
        End With
        KonfigurationAusgabe()
        ' Register, controlled-variable and manipulated-variable grids are filled only when the
        ' configuration defines a register; otherwise only the net grid is shown and a message
        ' appears.
        If MNA.Register > 0 Then
            RegisterAusgabe()
            RegelGroessenAusgabe()
            StellGroessenAusgabe()
        Else
            'kein Register vorgesehen
            MsgBox(All_Labels(4028, Language))
        End If
        MNA.FirstRecordYes = True
        datensatz1 = 0
        OLASaved = True
        Button4.Enabled = False
        Button26.Enabled = False
    End Sub
    ''' <summary>
    ''' The nets with the register file in row 0. The filter boxes are refilled from the model
    ''' because Button15 reads them back on save.
    ''' </summary>
    Public Sub KonfigurationAusgabe()
        Dim i As Integer
        NetzTabelle(DGV2, MNA, MNA.MultiNetRegisterFilename, MNA.RegisterFileColumnCounts)
        With ComboBox1
            .Items.Clear()
            ' Item 0 is a fixed label, so net i lands at SelectedIndex i.
            .Items.Add(All_Labels(4032, Language))
            For i = 1 To MNA.NetCounts
                .Items.Add(i & " = " & MNA.NetApplication(i))
            Next i
            .SelectedIndex = 0
        End With
        TextBox8.Text = MNA.InputFilter
        TextBox9.Text = MNA.OffSetAlpha
        TextBox14.Text = MNA.MaxIterationen
        ' Clears the grid's default first-row selection after it has been refilled.
        DGV2.ClearSelection()
    End Sub
    ''' <summary>
    ''' Row 0 is the data file Datei with its column count, in yellow. Rows 1 to NetCounts are the
    ''' nets, light blue, or green when NetType is 2. The multinet form shows its nets the same way.
    ''' </summary>
    Friend Shared Sub NetzTabelle(ByVal DGV2 As DataGridView, ByVal MNA As NNToolMultiNet, ByVal Datei As String, ByVal Spalten As Integer)
        Dim i As Integer
        Dim Netzanzahl As Integer
        Netzanzahl = MNA.NetCounts
        With DGV2
            ' One row per net plus row 0 for the file; with three nets the grid has rows 0 to 3.
            .RowCount = Netzanzahl + 1
            .ColumnCount = 5
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .Columns(0).Name = All_Labels(4029, Language)
            .Columns(1).Name = All_Labels(4030, Language)
            .Columns(2).Name = "Name"
            .Columns(3).Name = All_Labels(4031, Language)
            .Columns(4).Name = "Outputs"
            .Columns(0).Width = 30
            .Columns(1).Width = 400
            .Columns(2).Width = 400
            For i = 3 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next i
        End With
        With MNA
            DGV2.Rows(0).Cells(0).Value = 0
            ' Row 0 splits the file into its folder (column 1) and its name with extension (column
            ' 2), while net rows show NetPath and NetApplication.
            DGV2.Rows(0).Cells(1).Value = NNToolNet.pathfile(Datei)
            DGV2.Rows(0).Cells(2).Value = NNToolNet.appfile(Datei) & "." & NNToolNet.Extensionfile(Datei)

            DGV2.Rows(0).Cells(2).Style.BackColor = Color.Yellow

            ' The file's column count goes in the Outputs column of row 0, and the inputs column
            ' of row 0 stays empty.
            DGV2.Rows(0).Cells(4).Value = Spalten
            For i = 1 To Netzanzahl
                DGV2.Rows(i).Cells(0).Value = i
                DGV2.Rows(i).Cells(1).Value = .NetPath(i)
                DGV2.Rows(i).Cells(2).Value = .NetApplication(i)
                DGV2.Rows(i).Cells(2).Style.BackColor = Color.LightBlue
                If .NetType(i) = 2 Then
                    DGV2.Rows(i).Cells(2).Style.BackColor = Color.LightGreen
                End If
                DGV2.Rows(i).Cells(3).Value = .NetInputCounts(i)
                DGV2.Rows(i).Cells(4).Value = .NetOutputCounts(i)
            Next i
        End With
    End Sub
    ''' <summary>
    ''' Fills DGV3 with one row per net-1 input followed by one per output, each with its range or
    ''' class count, register shift, register column index and that column's name. Then it fills
    ''' ComboBox5 with the same inputs and outputs in the same order, which Button5 relies on to
    ''' split the selected index at inpanz, and fills ComboBox6 with the register file columns so
    ''' SelectedIndex + 1 is the column index.
    ''' </summary>
    Public Sub RegisterAusgabe()
        Dim i As Integer
        Dim InpColCounts As Integer
        Dim Anztrenn As Integer
        Dim Pntr As Integer
        Dim regindex As Integer
        Dim NetAnzahl As Integer
        InpColCounts = MNA.InputFileColumnCounts
        Pntr = MNA.InputNetIndex
        NetAnzahl = MNA.NetCounts
        inpanz = MNA.NetInputCounts(1)
        ' Overwrites the outanz set by OLALoad or SetInternalParameter with MultiOutputCount.
        outanz = MNA.MultiOutputCount
        With DGV3
            .RowCount = inpanz + outanz
            .ColumnCount = 7
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect

            .Columns(0).Name = All_Labels(4033, Language)
            .Columns(1).Name = All_Labels(4034, Language)
            .Columns(2).Name = "Min"
            .Columns(3).Name = "Max"
            .Columns(4).Name = "Shift"
            .Columns(5).Name = All_Labels(4035, Language)
            .Columns(6).Name = All_Labels(4036, Language)
            For i = 0 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next i
            .Columns(1).Width = 300
            .Columns(6).Width = 300
        End With
        With MNA
            For i = 1 To inpanz
                DGV3.Rows(i - 1).Cells(0).Value = i
                DGV3.Rows(i - 1).Cells(1).Value = .InputNames(1, i)
                DGV3.Rows(i - 1).Cells(1).Style.BackColor = Color.White
                Dim inpzuord As Integer
                Dim clzahl As Integer
                inpzuord = .MultiInpzuord(1, i)
                clzahl = .MultiClnum(1, inpzuord)
                ' A class count of 0 marks a numeric input that has a range; otherwise the row
                ' shows "Class" in red with the number of classes.
                If clzahl = 0 Then
                    DGV3.Rows(i - 1).Cells(2).Value = Format(inpmin(i), "0.00")
                    DGV3.Rows(i - 1).Cells(3).Value = Format(inpmax(i), "0.00")
                Else
                    DGV3.Rows(i - 1).Cells(2).Value = "Class"
                    DGV3.Rows(i - 1).Cells(2).Style.BackColor = Color.Red
                    DGV3.Rows(i - 1).Cells(3).Value = clzahl

                End If
                DGV3.Rows(i - 1).Cells(4).Value = .RegisterInpShift(i)
                DGV3.Rows(i - 1).Cells(5).Value = .RegisterInpZuord(i)
                DGV3.Rows(i - 1).Cells(6).Value = ""
                regindex = .RegisterInpZuord(i)
                ' A register column index of 0 means the input has no file column, so the name
                ' cell stays blank.
                If regindex > 0 Then
                    DGV3.Rows(i - 1).Cells(6).Value = .RegisterFileColumnNames(regindex)
                End If
            Next i
            For i = 1 To outanz
                ' Output rows follow the input rows; with four inputs, output 1 goes to grid row
                ' 4.
                DGV3.Rows(i + inpanz - 1).Cells(0).Value = i
                DGV3.Rows(i + inpanz - 1).Cells(1).Value = .AllOutputNames(i)
                DGV3.Rows(i + inpanz - 1).Cells(1).Style.BackColor = Color.LightGreen
                Dim outzuord As Integer
                Dim clzahl As Integer
                ' Output positions are resolved in the last net, the one that produces the
                ' predictions.
                outzuord = .MultiOutzuord(NetAnzahl, i)
                clzahl = .MultiClnum(NetAnzahl, outzuord)
                If clzahl = 0 Then
                    DGV3.Rows(i + inpanz - 1).Cells(2).Value = Format(outmin(i), "0.00")
                    DGV3.Rows(i + inpanz - 1).Cells(3).Value = Format(outmax(i), "0.00")
                Else
                    DGV3.Rows(i + inpanz - 1).Cells(2).Value = "Class"
                    DGV3.Rows(i + inpanz - 1).Cells(2).Style.BackColor = Color.Red
                    DGV3.Rows(i + inpanz - 1).Cells(3).Value = clzahl

                End If
                DGV3.Rows(i + inpanz - 1).Cells(4).Value = .RegisterOutShift(i)
                DGV3.Rows(i + inpanz - 1).Cells(5).Value = .RegisterOutZuord(i)
                DGV3.Rows(i + inpanz - 1).Cells(6).Value = ""
                regindex = .RegisterOutZuord(i)
                If regindex > 0 Then
                    DGV3.Rows(i + inpanz - 1).Cells(6).Value = .RegisterFileColumnNames(regindex)
                End If
            Next i
            ComboBox5.Items.Clear()
            For i = 1 To inpanz
                ComboBox5.Items.Add(.InputNames(1, i))
            Next i
            For i = 1 To outanz
                ComboBox5.Items.Add(.AllOutputNames(i))
            Next i
            ' Needs at least one input or output; with an empty list, setting index 0 throws.
            ComboBox5.SelectedIndex = 0
            ComboBox6.Items.Clear()
            For regindex = 1 To .RegisterFileColumnCounts
                ComboBox6.Items.Add(.RegisterFileColumnNames(regindex))
            Next regindex
            ComboBox6.SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Reads the next data record, passes it to MNA and appends the results to the output file. The
    ''' input file is reopened on each call and read from the top, skipping the header and the
    ''' earlier records, so tick n reads n + 1 lines. Any runtime error, including reading past the
    ''' last line, jumps to lbError2, which stops the timer, closes both files and sets
    ''' NNCSerrcounter to -4242; SimulationAusgabe then shows the record count instead of the
    ''' counter.
    ''' </summary>
    Private Sub NextRecord1()
        On Error GoTo lbError2
        Dim i As Integer
        Dim RecordString As String
        Dim ColumnNames As String
        Dim regindex As Integer
        With MNA
            datensatz1 += 1
            FileOpen(10, .InputFile, OpenMode.Input)
            ' eine Dummyzeile lesen
            ColumnNames = LineInput(10)
            For i = 1 To datensatz1 - 1
                RecordString = LineInput(10)
            Next i
            RecordString = LineInput(10)
            ' Closed at once so the input file is not held open between timer ticks.
            FileClose(10)    ' Sofort wieder schließen
            ' The header is written once per output run: register column names, then each
            ' prediction name with one label suffix, then each manipulated input name with
            ' another, all separated by semicolons.
            If OutFile1Open = False Then
                ColumnNames = .RegisterFileColumnNames(1)
                For i = 2 To .RegisterFileColumnCounts
                    ColumnNames = ColumnNames & ";" & .RegisterFileColumnNames(i)
                Next i

                For i = 1 To .PrognoseGrAnz
                    ColumnNames = ColumnNames & ";" & .OutputNames(OutputNetNumber, i) & All_Labels(4037, Language)
                Next i

                For i = 1 To .StellGrAnz
                    regindex = .StellGroesseZuord(i)
                    ColumnNames = ColumnNames & ";" & .InputNames(1, regindex) & All_Labels(4038, Language)
                Next i

                ' Output mode creates or truncates the file, which happens only while OutFile1Open
                ' is False.
                FileOpen(23, .OutputFile, OpenMode.Output)
                PrintLine(23, ColumnNames)
                OutFile1Open = True
            End If
            ' The values appended below are read from MNA after this assignment.
            .TransferRecord() = RecordString

            ' When the counter equals -100000, execution does not reach Exit Sub and falls through
            ' into lbError2, so that value also stops the simulation and is replaced by -4242.
            If MNA.NNCSerrcounter <> -100000 Then

                ' Each data line written is the raw input record, then every prediction, then
                ' every manipulated value, matching the header order.
                For i = 1 To .PrognoseGrAnz
                    RecordString = RecordString & ";" & .PrognoseGr(i)
                Next i
                For i = 1 To .StellGrAnz
                    RecordString = RecordString & ";" & .StellGr(i)
                Next i

                If OutFile1Open = True Then
                    PrintLine(23, RecordString)
                End If

                Exit Sub
            End If
        End With

' Error handler target; it is also reached by fall-through from the -100000 case above.
lbError2:
        Timer1.Enabled = False
        FileClose(10)
        FileClose(23)
        OutFile1Open = False
        MNA.NNCSerrcounter = -4242
        TextBox10.Text = MNA.NNCSerrcounter
        TextBox10.BackColor = Color.Red
        Exit Sub
    End Sub

    Private Sub Button22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button22.Click
        'Start der Simulation
        CorrectDecimalSeparator(MNA.InputFile)
        If OLASaved = True Then

            ' OrElse skips CheckIOFiles once a run has started, because CheckIOFiles opens the
            ' output file for output and would truncate what earlier ticks wrote.
            If ContinueSimulation OrElse CheckIOFiles() Then
                ' The interval comes from TextBox7; text that is not an integer makes CInt throw,
                ' and a value below 1 is rejected by the timer.
                Timer1.Interval = CInt(TextBox7.Text)
                Timer1.Enabled = True
                ContinueSimulation = True
            End If

        Else
            MsgBox(All_Labels(4039, Language))
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds DGV4 with each net-1 input's record value and the value in xinp, and DGV5 with each
    ''' output's raw value, offset-corrected value, YRegel plus offset, and for controlled outputs
    ''' the setpoint from the current record. Manipulated inputs and controlled outputs are
    ''' highlighted green, and TextBox10 to TextBox13 show the status counter, Restabw, iteration
    ''' steps and reduction factor. Runs after each timer tick and after each TransferRecord.
    ''' </summary>
    Private Sub SimulationAusgabe()
        Dim i As Integer
        Dim netc As Integer
        Dim regind As Integer
        Dim inpind As Integer
        Dim regind1 As Integer

        Dim Output As Double
        Dim Output1 As Double
        Dim Output2 As Double
        netc = MNA.NetCounts
        With DGV4
            .RowCount = inpanz
            .ColumnCount = 4
            .Columns(0).Name = All_Labels(4033, Language)
            .Columns(1).Name = "Input"
            .Columns(2).Name = All_Labels(4040, Language)
            .Columns(3).Name = All_Labels(4041, Language)
            For i = 0 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next i
            .Columns(0).Width = 70
            .Columns(1).Width = 185
        End With
        With DGV5
            .RowCount = outanz
            .ColumnCount = 6
            .Columns(0).Name = All_Labels(4033, Language)
            .Columns(1).Name = "Output"
            .Columns(2).Name = All_Labels(4042, Language)
            .Columns(3).Name = All_Labels(4043, Language)
            .Columns(4).Name = All_Labels(4044, Language)
            .Columns(5).Name = All_Labels(4045, Language)
            For i = 0 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next i
            .Columns(0).Width = 70
            .Columns(1).Width = 185
        End With
        With MNA
            For i = 1 To inpanz
                DGV4.Rows(i - 1).Cells(0).Value = i
                DGV4.Rows(i - 1).Cells(1).Value = .InputNames(1, i)
                ' A class input shows its class name.
                DGV4.Rows(i - 1).Cells(2).Value = If(IsNumeric(.MultiNetInput(i)), Sformat(CDbl(.MultiNetInput(i)), 3), .MultiNetInput(i))
                ' Same numeric-or-class handling as the record value column.
                DGV4.Rows(i - 1).Cells(3).Value = If(IsNumeric(.xinp(i)), Sformat(CDbl(.xinp(i)), 3), .xinp(i))
                DGV4.Rows(i - 1).Cells(3).Style.BackColor = Color.White

            Next i
            For i = 1 To .StellGrAnz
                inpind = .StellGroesseZuord(i)
                ' StellGroesseZuord gives the 1-based input position, so the manipulated input's
                ' row is that position minus one.
                DGV4.Rows(inpind - 1).Cells(3).Style.BackColor = Color.LightGreen
            Next i
            For i = 1 To outanz
                DGV5.Rows(i - 1).Cells(0).Value = i
                DGV5.Rows(i - 1).Cells(1).Value = .OutputNames(netc, i)
                Output = .MultiNetOutput(netc, i)
                ' The corrected value adds the output's offset, for example 2.5 with offset 0.1
                ' gives 2.6; YRegel gets the same offset.
                Output1 = Output + CDbl(.OffSet(i))
                Output2 = CDbl(.YRegel(i)) + CDbl(.OffSet(i))
                DGV5.Rows(i - 1).Cells(2).Value = Sformat(Output, 3)
                DGV5.Rows(i - 1).Cells(3).Value = Sformat(Output1, 3)
                DGV5.Rows(i - 1).Cells(4).Value = Sformat(Output2, 3)
                DGV5.Rows(i - 1).Cells(4).Style.BackColor = Color.White
                DGV5.Rows(i - 1).Cells(5).Style.BackColor = Color.White
            Next i
            For i = 1 To .ZielAnzNum
                ' Stops at outanz so a target count larger than the output grid cannot index past
                ' its last row.
                If i > outanz Then
                    Exit For
                End If
                regind = .RegelgroesseZuord(i)
                DGV5.Rows(regind - 1).Cells(4).Style.BackColor = Color.LightGreen
                DGV5.Rows(regind - 1).Cells(5).Style.BackColor = Color.LightGreen
                inpind = .SollwertZuord(i)
                ' The setpoint is the current record's value in the register column SollwertZuord
                ' assigns to this target.
                DGV5.Rows(regind - 1).Cells(5).Value = Sformat(CDbl(.AktRecord(inpind)), 3)

            Next i


            TextBox10.Text = MNA.NNCSerrcounter
            TextBox10.BackColor = Color.LightGreen
            ' Any negative counter shows red; -4242 is set by the NextRecord1 error path and then
            ' displays the number of records read.
            If MNA.NNCSerrcounter < 0 Then
                TextBox10.BackColor = Color.Red

            End If
            If MNA.NNCSerrcounter = -4242 Then
                TextBox10.Text = datensatz1
            End If
            TextBox11.Text = Sformat(MNA.Restabw, 2)
            TextBox12.Text = .Iterationsschritte
            TextBox13.Text = Sformat(MNA.Reduktionsfaktor, 2)
        End With
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' read the record
        ' evaluate the Record
        ' show the output
        NextRecord1()
        ' Runs even when NextRecord1 has just stopped the timer, so the final state and record
        ' count still appear.
        SimulationAusgabe()
    End Sub

    ''' <summary>
    ''' Only pauses: files, the record count and ContinueSimulation stay, so Button22 resumes with
    ''' the next record.
    ''' </summary>
    Private Sub Button23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button23.Click
        ' Stop Simulation
        Timer1.Enabled = False
        TextBox10.BackColor = Color.Red
    End Sub

    ''' <summary>
    ''' Full reset: both files are closed, counting restarts at record 1, and clearing
    ''' ContinueSimulation makes the next start check the files again and rewrite the output file
    ''' with a new header.
    ''' </summary>
    Private Sub Button24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button24.Click
        'Ausgabefiles schließen
        Timer1.Enabled = False
        FileClose(10)
        FileClose(23)
        OutFile1Open = False
        datensatz1 = 0
        MNA.NNCSerrcounter = 0
        TextBox10.Text = "0"

        TextBox10.BackColor = Color.Red
        ContinueSimulation = False
    End Sub

    ''' <summary>
    ''' Fills DGV6 with one row per controlled variable (target): output name, setpoint type text,
    ''' setpoint file column name and weight. It also refills ComboBox2 with all outputs and
    ''' ComboBox3 with the register columns, so Button1 gets 1-based indices by adding 1 to their
    ''' selections.
    ''' </summary>
    Private Sub RegelGroessenAusgabe()

        With DGV6
            .RowCount = MNA.ZielAnzNum
            .ColumnCount = 5
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .Columns(0).Name = All_Labels(4033, Language)
            .Columns(1).Name = All_Labels(4046, Language)
            .Columns(2).Name = ""
            .Columns(3).Name = All_Labels(4047, Language)
            .Columns(4).Name = All_Labels(4122, Language)
            For i = 0 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next i
            .Columns(1).Width = 300
            .Columns(3).Width = 300
        End With
        With MNA
            Dim i As Integer
            Dim regindex As Integer
            Dim netc As Integer
            Dim Zielfuwert As Double
            For i = 1 To .ZielAnzNum
                DGV6.Rows(i - 1).Cells(0).Value = i
                regindex = .RegelgroesseZuord(i)
                DGV6.Rows(i - 1).Cells(1).Value = .AllOutputNames(regindex)

                ' SollwertTypZuord is 1-based while ListBox1 items are 0-based; type 2 shows item
                ' 1.
                regindex = .SollwertTypZuord(i) - 1
                DGV6.Rows(i - 1).Cells(2).Value = ListBox1.Items(regindex)
                regindex = .SollwertZuord(i)
                ' A setpoint column of 0 leaves the name cell empty.
                If regindex > 0 Then
                    DGV6.Rows(i - 1).Cells(3).Value = .RegisterFileColumnNames(regindex)
                End If
                Zielfuwert = .ZielFuGew(i)
                DGV6.Rows(i - 1).Cells(4).Value = Zielfuwert

            Next i
            ComboBox2.Items.Clear()
            For i = 1 To .AllOutputCounts
                ComboBox2.Items.Add(.AllOutputNames(i))
            Next i
            ComboBox2.SelectedIndex = 0
            ComboBox3.Items.Clear()
            For regindex = 1 To .RegisterFileColumnCounts
                ComboBox3.Items.Add(.RegisterFileColumnNames(regindex))
            Next regindex
            ComboBox3.SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Appends a target built from the selected output, the selected setpoint column, the selected
    ''' setpoint type and the weight in TextBox17, then redraws DGV6.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Regelgröße hinzufügen
        With MNA
            Dim outputgr As Integer
            Dim inpgr As Integer
            Dim outind As Integer
            Dim regelgr As Integer
            Dim sollwerttyp As Integer
            Dim gewicht As Double
            outputgr = ComboBox2.SelectedIndex + 1
            inpgr = ComboBox3.SelectedIndex + 1
            ' With nothing selected in ListBox1, SelectedIndex is -1, giving 0 here, which becomes
            ' the default type 2 below.
            sollwerttyp = ListBox1.SelectedIndex + 1
            gewicht = 1.0

            ' Text that is not numeric keeps the weight 1.0, and a negative weight such as -3 is
            ' clamped to 0.
            If IsNumeric(TextBox17.Text) Then gewicht = CDbl(TextBox17.Text)
            If gewicht < 0 Then gewicht = 0.0
            If sollwerttyp < 1 Then sollwerttyp = 2
            outind = .MultiOutzuord(.NetCounts, outputgr)
            ' Wenn Ausgabe Klassifikationsgröße
            If .MultiClnum(.NetCounts, outind) > 0 Then
                MsgBox(All_Labels(4048, Language))
                Exit Sub
            End If
            ' The new target's slot is the incremented count, and ZielFuInit runs with that count
            ' before the slot is written.
            .ZielAnzNum = .ZielAnzNum + 1
            regelgr = .ZielAnzNum
            .ZielFuInit()
            .RegelgroesseZuord(regelgr) = outputgr
            .SollwertZuord(regelgr) = inpgr
            .SollwertTypZuord(regelgr) = sollwerttyp
            .ZielFuGew(regelgr) = gewicht
        End With
        RegelGroessenAusgabe()
    End Sub

    ''' <summary>
    ''' Removes the first selected target row by moving every later entry one place down and
    ''' reducing the count. For example, removing target 2 of 4 moves entries 3 and 4 to 2 and 3 and
    ''' sets the count to 3. With no row selected, selrow stays 0 and nothing changes.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Regelgröße entfernen

        Dim selrow As Integer
        For i = 0 To DGV6.RowCount - 1
            If DGV6.SelectedRows.Contains(DGV6.Rows(i)) Then
                selrow = i + 1
                Exit For
            End If

        Next i
        If selrow >= 1 Then
            'Commande efface la ligne selon la condition scrute.
            With MNA
                Dim anz As Integer
                Dim j As Integer
                Dim zaehlmax As Integer
                zaehlmax = .ZielAnzNum
                For j = selrow To zaehlmax - 1
                    .RegelgroesseZuord(j) = .RegelgroesseZuord(j + 1)
                    .SollwertZuord(j) = .SollwertZuord(j + 1)
                    .SollwertTypZuord(j) = .SollwertTypZuord(j + 1)
                    .ZielFuGew(j) = .ZielFuGew(j + 1)
                Next j
                zaehlmax = zaehlmax - 1
                .ZielAnzNum = zaehlmax
            End With
            RegelGroessenAusgabe()
        End If
    End Sub

    ''' <summary>
    ''' Fills DGV7 with one row per manipulated variable: its net-1 input name and its bounds. It
    ''' then refills ComboBox4 with all net-1 inputs in input order, so SelectedIndex + 1 is an
    ''' input position. Clearing the items resets the selection, so setting index 0 raises
    ''' SelectedIndexChanged, which overwrites TextBox1 and TextBox15 with input 1's range.
    ''' </summary>
    Private Sub StellGroessenAusgabe()
        Dim i As Integer
        Dim regindex As Integer
        With DGV7
            .RowCount = MNA.StellGrAnz
            .ColumnCount = 4
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .Columns(0).Name = All_Labels(4033, Language)
            .Columns(1).Name = All_Labels(4049, Language)
            .Columns(2).Name = "Min"
            .Columns(3).Name = "Max"
            For i = 0 To .ColumnCount - 1
                .Columns(i).Width = 70
            Next i
            .Columns(1).Width = 300
        End With
        With MNA
            For i = 1 To .StellGrAnz
                DGV7.Rows(i - 1).Cells(0).Value = i
                regindex = MNA.StellGroesseZuord(i)
                DGV7.Rows(i - 1).Cells(1).Value = .InputNames(1, regindex)
                DGV7.Rows(i - 1).Cells(2).Value = Sformat(.StellGrMin(i), 3)
                DGV7.Rows(i - 1).Cells(3).Value = Sformat(.StellGrMax(i), 3)
            Next i

            ComboBox4.Items.Clear()
            For i = 1 To .NetInputCounts(1)
                ComboBox4.Items.Add(.InputNames(1, i))
            Next i
            ComboBox4.SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Offers the selected input's full range as default bounds for a manipulated variable; index
    ''' -1 gives position 0, which reads the unused slot 0.
    ''' </summary>
    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox4.SelectedIndexChanged

        Dim inp As Integer
        inp = ComboBox4.SelectedIndex + 1
        TextBox1.Text = Format(inpmin(inp), "0.00")
        TextBox15.Text = Format(inpmax(inp), "0.00")
    End Sub

    ''' <summary>
    ''' Appends the selected net-1 input as a manipulated variable with the bounds in TextBox1 and
    ''' TextBox15; inputs with classes are refused. Text that is not numeric makes CDbl throw after
    ''' the count has already grown.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'StellGröße hinzufügen
        Dim i As Integer
        Dim inp As Integer
        Dim inpind As Integer
        With MNA
            inp = ComboBox4.SelectedIndex + 1
            inpind = .MultiInpzuord(1, inp)
            ' Wenn Eingabe Klassifikationsgröße
            If .MultiClnum(1, inpind) > 0 Then
                MsgBox(All_Labels(4048, Language))
                Exit Sub
            End If
            .StellAnzNum = .StellAnzNum + 1
            .StellGrInit()
            i = .StellAnzNum
            .StellGrInit()
            .StellGroesseZuord(i) = inp
            .StellGrMin(i) = CDbl(TextBox1.Text)
            .StellGrMax(i) = CDbl(TextBox15.Text)
        End With
        StellGroessenAusgabe()
        ' inp is 1-based, so SelectedIndex = inp selects the following input and its range,
        ' letting repeated clicks add consecutive inputs; on the last input the selection stays
        ' put.
        If inp < MNA.NetInputCounts(1) Then
            ComboBox4.SelectedIndex = inp
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the first selected manipulated variable with the current combo and text-box
    ''' values; with no row selected, selrow stays 0 and slot 0 is written.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button21.Click
        'Stellgröße ändern

        Dim selrow As Integer
        For i = 0 To DGV7.RowCount - 1
            If DGV7.SelectedRows.Contains(DGV7.Rows(i)) Then
                selrow = i + 1
                Exit For
            End If

        Next i


        Dim inp As Integer
        inp = ComboBox4.SelectedIndex + 1

        With MNA
            .StellGroesseZuord(selrow) = inp
            .StellGrMin(selrow) = CDbl(TextBox1.Text)
            .StellGrMax(selrow) = CDbl(TextBox15.Text)
            StellGroessenAusgabe()
        End With
    End Sub

    ''' <summary>
    ''' Removes the first selected manipulated variable by moving later entries down one place and
    ''' reducing StellAnzNum, in the same way Button2 removes targets; with no selection nothing
    ''' changes.
    ''' </summary>
    Private Sub Button25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button25.Click
        'Stellgröße entfernen
        Dim selrow As Integer
        For i = 0 To DGV7.RowCount - 1
            If DGV7.SelectedRows.Contains(DGV7.Rows(i)) Then
                selrow = i + 1
                Exit For
            End If
        Next i

        Dim inp As Integer
        inp = ComboBox4.SelectedIndex + 1
        If selrow >= 1 Then
            'Commande efface la ligne selon la condition scrute.
            With MNA
                Dim anz As Integer
                Dim j As Integer
                Dim zaehlmax As Integer
                zaehlmax = .StellAnzNum
                For j = selrow To zaehlmax - 1
                    .StellGroesseZuord(j) = .StellGroesseZuord(j + 1)
                    .StellGrMin(j) = .StellGrMin(j + 1)
                    .StellGrMax(j) = .StellGrMax(j + 1)
                Next j
                zaehlmax = zaehlmax - 1
                .StellAnzNum = zaehlmax
            End With
            StellGroessenAusgabe()
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected manipulated variable back into the editor for Button21.
    ''' </summary>
    Private Sub DGV7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV7.Click
        Dim selrow As Integer
        For i = 0 To DGV7.RowCount - 1
            If DGV7.SelectedRows.Contains(DGV7.Rows(i)) Then
                selrow = i + 1
                Exit For
            End If

        Next i
        With MNA
            Dim indstell As Integer
            indstell = .StellGroesseZuord(selrow)
            ' Changing the selection raises SelectedIndexChanged, which writes the input's full
            ' range into the text boxes, so the stored bounds must be written after this line to
            ' stay visible.
            ComboBox4.SelectedIndex = indstell - 1
            TextBox1.Text = .StellGrMin(selrow)
            TextBox15.Text = .StellGrMax(selrow)
        End With

    End Sub

    ''' <summary>
    ''' Adds a net from a .dsc file. It then takes the .pat file with the same folder and base name
    ''' as both the input file and the register file, sets the output file, rebuilds the index
    ''' arrays and the default register, refreshes all grids and disables further adding or loading.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'einlesen eines Netzes
        Dim PATools As New OpenFileDialog()
        Dim NPath As String = DefPath
        ' The dialog opens at Model1's path and application name when set, otherwise at DefPath
        ' and DefApplicationname.
        If Model1.path <> "" Then
            NPath = Model1.path
        End If
        Dim NFile As String = DefApplicationname
        If Model1.applicationname <> "" Then
            NFile = Model1.applicationname
        End If
        PATools.InitialDirectory = NPath
        PATools.FileName = NFile
        PATools.Filter = "NN-Tool Netzfiles (*.dsc)|*.dsc|" & "Alle Dateien (*.*)|*.*"
        ' Language 4 gets English filter text; all other languages get German.
        If Language = 4 Then
            PATools.Filter = "NN-Tool Net Files (*.dsc)|*.dsc|" & "All Files (*.*)|*.*"
        End If
        If PATools.ShowDialog(Me) = DialogResult.OK Then

            Dim FileName As String = PATools.FileName
            With MNA
                .add_net(FileName)
                .InputSource(1, 1) = 0
                .OutputNetNumber(.NetCounts) = 1
                ' Built from NNToolNet.pathfile and appfile of the chosen net file, with the .pat
                ' extension.
                FileName = NNToolNet.pathfile(FileName) & "\" & NNToolNet.appfile(FileName) & ".pat"
                .InputFileColumnCounts = 0
                .InputSource(1, 1) = 0
                .InputFile = FileName
                .InputFile_analyse()
                .MultiNetRegisterFilename = FileName
                .RegisterFile_analyse()
                .RegisterInit()
                ' FileName now holds the .pat path, so the output file name is derived from it
                ' with the suffix _Output.txt.
                FileName = NNToolNet.pathfile(FileName) & "\" & NNToolNet.appfile(FileName) & "_Output.txt"
                .OutputFile = FileName
                SetInternalParameter()
                MNA.SetDefaultRegister()
                KonfigurationAusgabe()
                RegisterAusgabe()
                RegelGroessenAusgabe()
                StellGroessenAusgabe()
                Button4.Enabled = False
                Button26.Enabled = False
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same count and range derivation as OLALoad, without redrawing grids; also resets
    ''' FirstRecordYes and datensatz1 so the next simulation starts at record 1.
    ''' </summary>
    Private Sub SetInternalParameter()
        Dim i As Integer
        Dim inpindex As Integer

        With MNA
            inpanz = .NetInputCounts(1)
            outanz = .AllOutputCounts
            OutputNetNumber = .NetCounts

            ReDim MeanErrors(inpanz)
            ReDim MeanErrorsScale(inpanz)
            ReDim inpmin(inpanz)
            ReDim inpmax(inpanz)
            ReDim outmin(outanz)
            ReDim outmax(outanz)
            For i = 1 To inpanz
                inpindex = .MultiInpzuord(1, i)
                inpmin(i) = .MultiMin(1, inpindex)
                inpmax(i) = .MultiMax(1, inpindex)
            Next i
            For i = 1 To outanz
                outmin(i) = .AllOutputMin(i)
                outmax(i) = .AllOutputMax(i)
            Next i

        End With

        MNA.FirstRecordYes = True
        datensatz1 = 0
    End Sub

    ''' <summary>
    ''' Saves the configuration to a chosen .mna file and reloads it through OLALoad. The chain
    ''' check and the input-file check can cancel the save, leaving OLASaved unchanged. The filter,
    ''' offset alpha and iteration limit are read from their text boxes just before saving, and text
    ''' that is not numeric makes the conversions throw.
    ''' </summary>
    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        'Konfiguration speichern

        Dim SavePATools As New SaveFileDialog()
        Dim PATFileName As String
        SavePATools.Filter = "NN-Tool Multinetzfiles (*.mna)|*.mna|" & "Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            SavePATools.Filter = "NN-Tool Multinet Files (*.mna)|*.mna|" & "All Files (*.*)|*.*"
        End If
        If SavePATools.ShowDialog(Me) = DialogResult.OK Then
            PATFileName = SavePATools.FileName
            With MNA
                ' An empty output file name defaults to the .mna name with _output.txt; this
                ' assignment stays even if a later check cancels the save.
                If .OutputFile = "" Then
                    .OutputFile = NNToolNet.pathfile(PATFileName) & "\" & NNToolNet.appfile(PATFileName) & "_output.txt"
                End If
                If Not KetteGeprueft(MNA) Then Exit Sub

                If .InputFile = "" Then
                    MsgBox(All_Labels(4053, Language))
                    Exit Sub
                End If

                .InputFilter = CDbl(TextBox8.Text)
                .OffSetAlpha = CDbl(TextBox9.Text)
                .MaxIterationen = CInt(TextBox14.Text)
                .MN_save(PATFileName)
                ' Reloading the file just written rebuilds the arrays and grids from what is on
                ' disk and sets OLASaved.
                OLALoad(PATFileName)
                Me.Text = PATFileName
            End With
            OLASaved = True
        End If
    End Sub

    ''' <summary>
    ''' Some net must give the prediction. For nets 2 to NetCounts, each net needs a first input
    ''' source, and the outputs of its up to three source nets must add up to its input count. For
    ''' example, net 3 fed by net 1 (4 outputs) and net 2 (2 outputs) must have 6 inputs. The first
    ''' fault is shown; the multinet form checks its chain the same way.
    ''' </summary>
    Friend Shared Function KetteGeprueft(ByVal MNA As NNToolMultiNet) As Boolean
        Dim netind As Integer
        With MNA
            If .AllOutputCounts = 0 Then
                'no prediction error
                MsgBox(All_Labels(4050, Language))
                Return False
            End If
            For netind = 2 To .NetCounts
                ' Slot 1 is the first input source of a net; 0 means the net has no source.
                If .InputSource(1, netind) = 0 Then
                    MsgBox(All_Labels(4051, Language) & netind)
                    Return False
                End If
            Next netind
            For netind = 2 To .NetCounts
                Dim sumanz As Integer
                Dim i As Integer
                Dim inpznds As Integer
                Dim anz As Integer
                sumanz = 0
                For i = 1 To 3
                    inpznds = .InputSource(i, netind)
                    anz = 0
                    If inpznds > 0 Then anz = .NetOutputCounts(inpznds)
                    sumanz += anz
                Next i
                If sumanz <> .NetInputCounts(netind) Then
                    MsgBox(All_Labels(4052, Language) & netind)
                    Return False
                End If
            Next netind
        End With
        Return True
    End Function

    ''' <summary>
    ''' Replaces the input file, also uses it as the register file, then rebuilds the index arrays,
    ''' the default register and all grids; the output file name is left as it is.
    ''' </summary>
    Private Sub Button27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button27.Click
        'Einlesen einer Inputfile
        Dim PATools As New OpenFileDialog()
        PATools.Filter = "NN-Tool Inputfiles (*.pat)|*.pat|" & "Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            PATools.Filter = "NN-Tool Inputfiles (*.pat)|*.pat|" & "All Files (*.*)|*.*"
        End If

        If PATools.ShowDialog(Me) = DialogResult.OK Then

            Dim FileName As String = PATools.FileName
            CorrectDecimalSeparator(FileName)

            With MNA
                .InputFile = FileName
                .InputFile_analyse()

                .MultiNetRegisterFilename = FileName
                .RegisterFile_analyse()
                .RegisterInit()
                SetInternalParameter()
                MNA.SetDefaultRegister()
                KonfigurationAusgabe()
                RegisterAusgabe()
                RegelGroessenAusgabe()
                StellGroessenAusgabe()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Loads a saved configuration through OLALoad, sets OutputNetNumber to 0 for every net except
    ''' the last, and forces the register file to be the input file. It then fills an empty output
    ''' file name from the .mna name and rebuilds arrays, the default register and grids on top of
    ''' what OLALoad showed.
    ''' </summary>
    Private Sub Button26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button26.Click
        'Laden einer Konfiguration
        Dim PATools As New OpenFileDialog()

        PATools.Filter = "NN-Tool Multinetzfiles (*.mna)|*.mna|" & "Alle Dateien (*.*)|*.*"
        If Language = 4 Then
            PATools.Filter = "NN-Tool Multinet Files (*.mna)|*.mna|" & "All Files (*.*)|*.*"
        End If

        If PATools.ShowDialog(Me) = DialogResult.OK Then

            Dim FileName As String = PATools.FileName
            OLALoad(FileName)
            Dim i As Integer
            With MNA
                For i = 1 To .NetCounts - 1
                    MNA.OutputNetNumber(i) = 0
                Next i
                .MultiNetRegisterFilename = .InputFile
                .RegisterFile_analyse()
                .RegisterInit()
                If .OutputFile = "" Then
                    FileName = NNToolNet.pathfile(FileName) & "\" & NNToolNet.appfile(FileName) & "_Output.txt"
                    .OutputFile = FileName
                End If
            End With
            SetInternalParameter()
            MNA.SetDefaultRegister()
            KonfigurationAusgabe()
            RegisterAusgabe()
            RegelGroessenAusgabe()
            StellGroessenAusgabe()
            Button4.Enabled = False
            Button26.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Assigns the ComboBox6 column and the TextBox16 shift to the row chosen in ComboBox5;
    ''' positions up to inpanz are inputs, and higher ones are outputs after subtracting inpanz. For
    ''' example, with four inputs, selection index 5 gives position 6, which is output 2. Text in
    ''' TextBox16 that is not an integer makes CInt throw.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'Zuordnen der Zeitreihendateiparameter zum Netz
        inpanz = MNA.NetInputCounts(1)
        outanz = MNA.MultiOutputCount

        Dim inpind As Integer
        Dim colind As Integer
        Dim shift As Integer

        inpind = ComboBox5.SelectedIndex + 1
        colind = ComboBox6.SelectedIndex + 1
        shift = CInt(TextBox16.Text)

        If inpind <= inpanz Then
            MNA.RegisterInpZuord(inpind) = colind
            MNA.RegisterInpShift(inpind) = shift
        Else
            inpind -= inpanz
            MNA.RegisterOutZuord(inpind) = colind
            MNA.RegisterOutShift(inpind) = shift
        End If
        RegisterAusgabe()

    End Sub

    ''' <summary>
    ''' Returns True only if the input file opens and yields a first line, and the output file can
    ''' be opened for output. The output open creates or truncates that file. File number 10 serves
    ''' both checks and is closed between and after them.
    ''' </summary>
    Private Function CheckIOFiles() As Boolean
        Dim check As Boolean
        check = False

        Try
            FileOpen(10, MNA.InputFile, OpenMode.Input)
            ' LineInput on an empty file throws, so an input file without a header line also fails
            ' the check.
            LineInput(10)
        Catch
            MsgBox(All_Labels(4054, Language))
            FileClose(10)
            Return check
        End Try
        FileClose(10)
        Try
            FileOpen(10, MNA.OutputFile, OpenMode.Output)
        Catch
            MsgBox(All_Labels(4055, Language))
            FileClose(10)
            Return check
        End Try
        FileClose(10)
        check = True
        Return check
    End Function

    ''' <summary>
    ''' All texts come from All_Labels in the current Language; Button1 and Button3 share one label,
    ''' as do Label3 and Label4.
    ''' </summary>
    Public Sub SetLabels()
        Text = All_Labels(4001, Language)
        Button1.Text = All_Labels(4002, Language)
        Button2.Text = All_Labels(4003, Language)
        Button3.Text = All_Labels(4002, Language)
        Button4.Text = All_Labels(4004, Language)
        Button5.Text = All_Labels(4007, Language)
        Button15.Text = All_Labels(4006, Language)
        Button21.Text = All_Labels(4008, Language)
        Button25.Text = All_Labels(4009, Language)
        Button27.Text = All_Labels(4005, Language)
        TabPage1.Text = All_Labels(4010, Language)
        TabPage2.Text = All_Labels(4011, Language)
        TabPage4.Text = All_Labels(4012, Language)
        TabPage5.Text = All_Labels(4013, Language)
        TabPage6.Text = All_Labels(4014, Language)
        GroupBox1.Text = All_Labels(4016, Language)
        GroupBox2.Text = All_Labels(4015, Language)
        GroupBox10.Text = All_Labels(4017, Language)
        GroupBox11.Text = All_Labels(4018, Language)
        GroupBox12.Text = All_Labels(4019, Language)
        Label1.Text = All_Labels(2723, Language)
        Label2.Text = All_Labels(2717, Language)
        Label3.Text = All_Labels(2716, Language)
        Label4.Text = All_Labels(2716, Language)
        Label5.Text = All_Labels(810, Language)
        Label6.Text = All_Labels(4020, Language)
        Label8.Text = All_Labels(4021, Language)
        Label9.Text = All_Labels(4022, Language)
        Label10.Text = All_Labels(4023, Language)
        Label11.Text = All_Labels(4024, Language)
        Label12.Text = All_Labels(4025, Language)
        Label13.Text = All_Labels(4026, Language)
        Label14.Text = All_Labels(4027, Language)
        Label17.Text = All_Labels(4122, Language)
    End Sub


    ''' <summary>
    ''' For external callers: returns False and keeps the exception message in Errormessage instead
    ''' of letting OLALoad's exception propagate. A message box from OLALoad, shown when the
    ''' configuration has no register, still appears.
    ''' </summary>
    Public Function NNCSLoad(ByVal Filename As String) As Boolean
        Dim Loaded As Boolean = False
        Try
            OLALoad(Filename)
            Loaded = True
        Catch ex As Exception
            Errormessage = ex.Message
        End Try
        Return Loaded
    End Function


    ''' <summary>
    ''' Lets a caller push one record to MNA and refresh the display; unlike NextRecord1, nothing is
    ''' written to the output file.
    ''' </summary>
    Public WriteOnly Property TransferRecord() As String
        Set(ByVal value As String)
            MNA.TransferRecord = value
            SimulationAusgabe()
        End Set
    End Property
    Public ReadOnly Property PredictedVariablesCount As Integer
        Get
            Dim anz As Integer
            anz = MNA.PrognoseGrAnz
            Return anz
        End Get
    End Property
    ''' <summary>
    ''' Default property; i is a 1-based output of the last net, returned without the offset that
    ''' PredCorrVariable adds.
    ''' </summary>
    Default Public ReadOnly Property PredictedVariable(ByVal i As Integer) As Double
        'Gibt die i -te Prognosegrösse zurück
        Get
            Dim Output As Double
            Dim netanz As Integer
            netanz = MNA.NetCounts
            Output = MNA.MultiNetOutput(netanz, i)
            Return Output
        End Get
    End Property
    ''' <summary>
    ''' Register shift of output i, which the Active... prediction properties compare with
    ''' ActualRecordShift - 1.
    ''' </summary>
    Public ReadOnly Property PredictedVariableShift(ByVal i As Integer) As Integer
        Get
            Dim verzug As Integer
            verzug = MNA.RegisterOutShift(i)
            Return verzug
        End Get
    End Property
    ''' <summary>
    ''' Parameter index of output position i within the last net.
    ''' </summary>
    Public ReadOnly Property PredictedVariableParameterIndex(ByVal i As Integer) As Integer
        Get
            Dim outind As Integer
            outind = MNA.MultiOutzuord(MNA.NetCounts, i)
            Return outind
        End Get
    End Property
    Public ReadOnly Property PredictedVariableName(ByVal i As Integer) As String
        Get
            Dim outname As String
            outname = MNA.OutputNames(MNA.NetCounts, i)
            Return outname
        End Get
    End Property
    Public ReadOnly Property PredCorrVariablesCount() As Integer
        Get
            Dim anz As Integer
            anz = MNA.PrognoseGrAnz
            Return anz
        End Get
    End Property
    ''' <summary>
    ''' Raw last-net output plus its offset, the same value DGV5 shows in its corrected column.
    ''' </summary>
    Public ReadOnly Property PredCorrVariable(ByVal i As Integer) As Double
        Get
            Dim Output As Double
            Dim netanz As Integer
            netanz = MNA.NetCounts
            Output = CDbl(MNA.MultiNetOutput(netanz, i)) + CDbl(MNA.OffSet(i))
            Return Output
        End Get
    End Property
    Public ReadOnly Property ManipulatedVariablesCount() As Integer
        Get
            Dim anz As Integer
            anz = MNA.StellGrAnz
            Return anz
        End Get
    End Property
    Public ReadOnly Property ManipulatedVariable(ByVal i As Integer) As Double
        'Gibt die i -te Stellgrösse zurück
        Get
            Dim Ausgabe As Double
            Ausgabe = MNA.StellGr(i)
            Return Ausgabe
        End Get
    End Property
    ''' <summary>
    ''' Format rounds to three decimals as text in the current culture, and the implicit conversion
    ''' back to Double uses the same culture; for example, 1.23456 gives 1.235.
    ''' </summary>
    Public ReadOnly Property ControlError() As Double
        'Gibt den Bereguv prozentualen mittleren absoluten Fehler bezogen auf den mittleren Messwert aus
        Get
            Dim gerundet As Double
            gerundet = Format(MNA.Restabw, "0.000")
            Return gerundet
        End Get
    End Property
    Public ReadOnly Property Version() As Integer
        Get
            Dim Vers As Integer
            Vers = MNA.Version
            Return Vers
        End Get
    End Property
    Public ReadOnly Property ManipulatedVariableInputIndex(ByVal i As Integer) As Integer
        Get
            Dim inpindex As Integer
            inpindex = MNA.StellGroesseZuord(i)
            Return inpindex
        End Get
    End Property
    ''' <summary>
    ''' Shift of the register input that manipulated variable i drives.
    ''' </summary>
    Public ReadOnly Property ManipulatedVariableShift(ByVal i As Integer) As Integer
        Get
            Dim Verzug As Integer
            Dim inpind As Integer
            inpind = MNA.StellGroesseZuord(i)
            Verzug = MNA.RegisterInpShift(inpind)
            Return Verzug
        End Get
    End Property
    ''' <summary>
    ''' Parameter index in net 1 of the input that manipulated variable i drives.
    ''' </summary>
    Public ReadOnly Property ManipulatedVariableParameterIndex(ByVal i As Integer) As Integer
        Get
            Dim inpind As Integer
            Dim Inpindex As Integer
            inpind = MNA.StellGroesseZuord(i)
            Inpindex = MNA.MultiInpzuord(1, inpind)
            Return Inpindex
        End Get
    End Property
    Public ReadOnly Property ManipulatedVariableName(ByVal i As Integer) As String
        Get
            Dim inpind As Integer
            Dim inname As String
            inpind = MNA.StellGroesseZuord(i)
            inname = MNA.InputNames(1, inpind)
            Return inname
        End Get
    End Property
    Public ReadOnly Property ActualRecordShift() As Integer
        Get
            Dim ActShift As Integer
            ActShift = MNA.ActualShift
            Return ActShift
        End Get
    End Property
    ''' <summary>
    ''' Counts manipulated variables whose input shift equals ActualRecordShift; with shifts 0, 1, 1
    ''' and ActualRecordShift 1 the count is 2.
    ''' </summary>
    Public ReadOnly Property ActiveManipulatedVariablesCount() As Integer
        'Liefert die Anzahl der aktiven Stellgrßen 
        Get
            Dim i As Integer
            Dim Verzug As Integer
            Dim Anzahl As Integer

            Anzahl = 0
            For i = 1 To ManipulatedVariablesCount
                Verzug = Me.ManipulatedVariableShift(i)
                If Verzug = ActualRecordShift Then Anzahl += 1
            Next i
            Return Anzahl
        End Get
    End Property
    ''' <summary>
    ''' Returns the value of the index-th manipulated variable whose shift equals ActualRecordShift.
    ''' The check follows the count update in the same pass, so index 0 already matches at i = 1,
    ''' and an index beyond the active count returns 0.
    ''' </summary>
    Public ReadOnly Property ActiveManipulatedVariable(ByVal index As Integer) As Double
        Get
            Dim Ausgabe As Double
            Dim aktindex As Integer
            Dim Verzug As Integer

            aktindex = 0
            For i = 1 To ManipulatedVariablesCount
                Verzug = ManipulatedVariableShift(i)
                If Verzug = ActualRecordShift Then aktindex += 1
                If aktindex = index Then
                    Ausgabe = ManipulatedVariable(i)
                    Exit For
                End If
            Next i
            Return Ausgabe
        End Get
    End Property
    ''' <summary>
    ''' Same search as ActiveManipulatedVariable, returning the input position; no match returns 0.
    ''' </summary>
    Public ReadOnly Property ActiveManipulatedVariableInputIndex(ByVal index As Integer) As Integer
        Get
            Dim Ausgabe As Integer
            Dim aktindex As Integer
            Dim Verzug As Integer
            aktindex = 0
            For i = 1 To ManipulatedVariablesCount
                Verzug = ManipulatedVariableShift(i)
                If Verzug = ActualRecordShift Then aktindex += 1
                If aktindex = index Then
                    Ausgabe = ManipulatedVariableInputIndex(i)
                    Exit For
                End If
            Next i
            Return Ausgabe
        End Get
    End Property
    ''' <summary>
    ''' Same search, returning the parameter index in net 1.
    ''' </summary>
    Public ReadOnly Property ActiveManipulatedVariableParameterIndex(ByVal index As Integer) As Integer
        Get
            Dim Ausgabe As Integer
            Dim Verzug As Integer
            Dim aktindex As Integer

            aktindex = 0
            For i = 1 To ManipulatedVariablesCount
                Verzug = ManipulatedVariableShift(i)
                If Verzug = ActualRecordShift Then aktindex += 1
                If aktindex = index Then
                    Ausgabe = ManipulatedVariableParameterIndex(i)
                    Exit For
                End If
            Next i
            Return Ausgabe
        End Get
    End Property
    ''' <summary>
    ''' Register file column of the index-th active manipulated variable; when no variable matches,
    ''' the input position 0 is looked up.
    ''' </summary>
    Public ReadOnly Property ActiveManipulatedVariableFileColumnIndex(ByVal index As Integer) As Integer
        Get
            Dim inpind As Integer
            Dim Ausgabe As Integer
            inpind = Me.ActiveManipulatedVariableInputIndex(index)
            Ausgabe = MNA.RegisterInpZuord(inpind)
            Return Ausgabe
        End Get
    End Property
    ''' <summary>
    ''' Same search, returning the input name, or an empty string when no variable matches.
    ''' </summary>
    Public ReadOnly Property ActiveManipulatedVariableName(ByVal index As Integer) As String
        Get
            Dim Verzug As Integer
            Dim Ausgabe As String
            Dim aktindex As Integer

            Ausgabe = ""
            aktindex = 0
            For i = 1 To ManipulatedVariablesCount
                Verzug = ManipulatedVariableShift(i)
                If Verzug = ActualRecordShift Then aktindex += 1
                If aktindex = index Then
                    Ausgabe = ManipulatedVariableName(i)
                    Exit For
                End If
            Next i
            Return Ausgabe
        End Get
    End Property
    ''' <summary>
    ''' Predictions are active when their shift is one less than ActualRecordShift; for example,
    ''' with ActualRecordShift 2, outputs with shift 1 are counted.
    ''' </summary>
    Public ReadOnly Property ActivePredictedVariablesCount() As Integer
        'Liefert die Anzahl der prognostizierten aktuellen Grössen (Verfügbarkeit)
        Get
            Dim i As Integer
            Dim Anzahl As Integer
            Dim Shift As Integer

            Anzahl = 0
            For i = 1 To PredictedVariablesCount
                Shift = Me.PredictedVariableShift(i)
                If Shift = ActualRecordShift - 1 Then Anzahl += 1
            Next i
            Return Anzahl
        End Get
    End Property
    ''' <summary>
    ''' Returns the output position of the index-th active prediction; without a match the Get ends
    ''' with no Return and yields 0.
    ''' </summary>
    Public ReadOnly Property ActivePredictedVariableOutputIndex(ByVal index As Integer) As Integer
        Get
            Dim i As Integer
            Dim aktindex As Integer
            Dim Shift As Integer

            aktindex = 0
            For i = 1 To PredictedVariablesCount
                Shift = PredictedVariableShift(i)
                If Shift = ActualRecordShift - 1 Then aktindex += 1
                If aktindex = index Then
                    Return i
                End If
            Next i
        End Get
    End Property
    ''' <summary>
    ''' Same search, returning the parameter index in the last net, or 0 when no prediction matches.
    ''' </summary>
    Public ReadOnly Property ActivePredictedVariableParameterIndex(ByVal index As Integer) As Integer
        Get
            Dim i As Integer
            Dim aktindex As Integer
            Dim Shift As Integer

            aktindex = 0
            For i = 1 To PredictedVariablesCount
                Shift = PredictedVariableShift(i)
                If Shift = ActualRecordShift - 1 Then aktindex += 1
                If aktindex = index Then
                    Return PredictedVariableParameterIndex(i)
                End If
            Next i
        End Get
    End Property
    ''' <summary>
    ''' Register file column of the index-th active prediction; with no match, output position 0 is
    ''' looked up.
    ''' </summary>
    Public ReadOnly Property ActivePredictedVariableFileColumnIndex(ByVal index As Integer) As Integer
        Get
            Dim outind As Integer
            outind = ActivePredictedVariableOutputIndex(index)
            Return MNA.RegisterOutZuord(outind)
        End Get
    End Property
    ''' <summary>
    ''' Same search, returning the output name, or an empty string when no prediction matches.
    ''' </summary>
    Public ReadOnly Property ActivePredictedVariableName(ByVal index As Integer) As String
        Get
            Dim i As Integer
            Dim aktindex As Integer
            Dim Shift As Integer
            Dim outname As String
            outname = ""
            aktindex = 0
            For i = 1 To PredictedVariablesCount
                Shift = PredictedVariableShift(i)
                If Shift = ActualRecordShift - 1 Then aktindex += 1
                If aktindex = index Then
                    Return PredictedVariableName(i)
                End If
            Next i
            Return outname
        End Get
    End Property
    ''' <summary>
    ''' Returns Double.MinValue when no active prediction has this index, so a caller can tell a
    ''' missing value from a real output.
    ''' </summary>
    Public ReadOnly Property ActivePredictedVariable(ByVal index As Integer) As Double
        Get
            Dim i As Integer
            Dim Shift As Integer
            Dim aktindex As Integer
            Dim OutVal As Double
            OutVal = Double.MinValue
            aktindex = 0
            For i = 1 To PredictedVariablesCount
                Shift = PredictedVariableShift(i)
                If Shift = ActualRecordShift - 1 Then aktindex += 1
                If aktindex = index Then
                    OutVal = PredictedVariable(i)
                    Exit For
                End If
            Next i
            Return OutVal
        End Get
    End Property
    ''' <summary>
    ''' Offset-corrected counterpart of ActivePredictedVariable, with the same Double.MinValue
    ''' result when no prediction matches.
    ''' </summary>
    Public ReadOnly Property ActivePredCorrVariable(ByVal index As Integer) As Double
        Get
            Dim i As Integer
            Dim Shift As Integer
            Dim aktindex As Integer
            Dim OutVal As Double
            OutVal = Double.MinValue
            aktindex = 0
            For i = 1 To PredictedVariablesCount
                Shift = PredictedVariableShift(i)
                If Shift = ActualRecordShift - 1 Then aktindex += 1
                If aktindex = index Then
                    OutVal = PredCorrVariable(i)
                    Exit For
                End If
            Next i
            Return OutVal
        End Get
    End Property

    ''' <summary>
    ''' Forwards a record to MNA without refreshing the display, unlike TransferRecord.
    ''' </summary>
    Public WriteOnly Property EvaluateRecord() As String
        Set(ByVal value As String)
            MNA.EvaluateRecord = value
        End Set
    End Property
    Public ReadOnly Property ControllerInputFile() As String
        Get
            Dim inputfile As String
            inputfile = MNA.InputFile
            Return inputfile
        End Get
    End Property

    Public ReadOnly Property TargetVariablesCount() As Integer
        Get
            Dim zielanz As Integer
            zielanz = MNA.ZielAnzNum
            Return zielanz
        End Get
    End Property
    ''' <summary>
    ''' Maps target index to its output position, then to that output's parameter index in the last
    ''' net.
    ''' </summary>
    Public ReadOnly Property TargetVariableParameterIndex(ByVal index As Integer) As Integer
        Get
            Dim outcolindex As Integer
            Dim regzuord As Integer
            regzuord = MNA.RegelgroesseZuord(index)
            outcolindex = PredictedVariableParameterIndex(regzuord)
            Return outcolindex
        End Get
    End Property
    ''' <summary>
    ''' Register file column that holds the setpoint of target i.
    ''' </summary>
    Public ReadOnly Property TargetVariableFileIndex(ByVal i As Integer) As Integer
        Get
            Dim sollzuord As Integer
            sollzuord = MNA.SollwertZuord(i)
            Return sollzuord

        End Get
    End Property
    ''' <summary>
    ''' A target is active when its output's shift is one less than ActualRecordShift, the same rule
    ''' used for predictions.
    ''' </summary>
    Public ReadOnly Property ActiveTargetVariablesCount() As Integer
        Get
            Dim i As Integer
            Dim Anzahl As Integer
            Dim Shift As Integer
            Dim outzuord As Integer
            Dim zielanz As Integer
            Anzahl = 0
            zielanz = TargetVariablesCount
            For i = 1 To zielanz
                outzuord = MNA.RegelgroesseZuord(i)
                Shift = PredictedVariableShift(outzuord)
                If Shift = ActualRecordShift - 1 Then Anzahl += 1
            Next i
            Return Anzahl
        End Get
    End Property
    ''' <summary>
    ''' Parameter index of the index-th active target's output; without a match the Get ends with no
    ''' Return and yields 0.
    ''' </summary>
    Public ReadOnly Property ActiveTargetVariableParameterIndex(ByVal index As Integer) As Integer
        Get
            Dim i As Integer
            Dim aktindex As Integer
            Dim Shift As Integer
            Dim outzuord As Integer
            Dim zielanz As Integer
            aktindex = 0
            zielanz = TargetVariablesCount
            For i = 1 To zielanz
                outzuord = MNA.RegelgroesseZuord(i)
                Shift = PredictedVariableShift(outzuord)
                If Shift = ActualRecordShift - 1 Then aktindex += 1
                If aktindex = index Then
                    Return PredictedVariableParameterIndex(outzuord)
                End If
            Next i

        End Get
    End Property
End Class
