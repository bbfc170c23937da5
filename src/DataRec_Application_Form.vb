' Checks measured records against a DataRec model: each row of a semicolon-separated input file is
' fed into DR1, EvalF is run, and the measured and predicted value of every parameter are written
' as a pair to a results file. Initialize has to run first; it loads the model, copies each
' parameter's range and accuracies into InputParameter, opens the shared reader sr and writer sw,
' maps header names to columns in ColumnPointer and writes the results header. From there the
' records are either stepped one per Timer1 tick through EvaluateRecord, which shows the current
' record in DGV1, or run in one go by EvalMTManager, which splits them across DREvalThread workers
' and writes their lines back in input order. The batch run also fills _meas, _pred, _Ratio and
' OutOfRange, which PictureBox1_Paint draws as a coloured grid of up to 100 records by parameter;
' the wheel and scroll bar move that window through WheelDelta, and a right-click or double-click
' opens the trend of the parameter under the mouse.
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO

Public Class DataRec_Application_Form

#Region "Definitions"
    ''' <summary>
    ''' Per-parameter limits and accuracies copied from DR1 by Initialize; Min and Max decide the
    ''' pink out-of-range marking, AbsError scales every colour threshold and ratio, and RelError is
    ''' only displayed.
    ''' </summary>
    Structure Parameter
        Dim Min As Double
        Dim Max As Double
        Dim RelError As Double
        Dim AbsError As Double
    End Structure

    ''' <summary>
    ''' The model all evaluations run through: InPut takes one record's values, EvalF is run, and
    ''' OutPut, Parameters, accuracies and counters are read from it afterwards.
    ''' </summary>
    Dim DR1 As New DataRec
    ''' <summary>
    ''' Workers and their threads of the batch run, both indexed from 1 to AllEvalTrCount; element 0
    ''' stays empty.
    ''' </summary>
    Public AllEval() As DREvalThread
    Public AllEvalTr() As Threading.Thread
    Public AllEvalTrCount As Integer
    ''' <summary>
    ''' Reader on the input file and writer on the results file, opened by Initialize and shared
    ''' with EvaluateRecord and EvalMTManager; whichever of them reaches the end or fails closes
    ''' both.
    ''' </summary>
    Dim sr As StreamReader
    Dim sw As StreamWriter
    ''' <summary>
    ''' Records handled so far in the step-by-step run; after a batch run it is the total record
    ''' count that sizes the result arrays and bounds the scrolling.
    ''' </summary>
    Dim RecordNumber As Integer
    Dim InputParameter() As Parameter
    Dim NormError() As Double
    Dim YellowFactor As Double
    Dim RedFactor As Double
    Dim InputFileName As String
    Dim OutputFilename As String
    Dim LineString As String
    Dim InstallationDir As String
    Dim Kopfzeile As String
    ''' <summary>
    ''' For parameter j, the 0-based column of the input file whose header equals the parameter's
    ''' name; element 0 is unused.
    ''' </summary>
    Dim ColumnPointer() As Integer
#End Region

#Region "Form and Picture"
    ''' <summary>
    ''' Per record (row, from 1) and parameter (column, from 1) after a batch run: measured and
    ''' predicted values kept as text, since either may be non-numeric, and _Ratio as (measured -
    ''' predicted) / absolute accuracy, left 0 when either is not a number.
    ''' </summary>
    Dim _meas(,) As String
    Dim _pred(,) As String
    Dim _KPI(,) As Double
    Dim _Ratio(,) As Double

#End Region

#Region "Plotting"
    ''' <summary>
    ''' Only valid during PictureBox1_Paint, where it is taken from the event arguments.
    ''' </summary>
    Private gfx As Graphics
    Dim KPImax(), ratiomax() As Double
    ''' <summary>
    ''' Offset in records of the first plotted row, changed by the mouse wheel and the scroll bar
    ''' and clamped again in PictureBox1_Paint.
    ''' </summary>
    Dim WheelDelta As Integer
    ''' <summary>
    ''' Marks per record and parameter: 0 measured value within Min..Max, 1 outside it, 2 not a
    ''' number; the paint routine checks it before the ratio.
    ''' </summary>
    Dim OutOfRange(,) As Double
    Dim legende() As String
    Dim ende As Boolean
    ''' <summary>
    ''' breitenfaktor1 is the pixel width of one parameter column and breitenfaktor2 the pixel
    ''' height of one record row; range1 and range2 are the yellow and red ratio limits read from
    ''' TextBox3 and TextBox4 on every paint.
    ''' </summary>
    Dim breitenfaktor1, breitenfaktor2, range1, range2 As Single
    Dim negrange1, negrange2 As Single

#End Region

#Region "Form events"
    ''' <summary>
    ''' Set only once a batch run has filled the result arrays; the paint and plot routines do
    ''' nothing while it is False, so unfilled or stale arrays are not read.
    ''' </summary>
    Dim ValuesCalculated As Boolean = False

    ''' <summary>
    ''' Returns True only when the model, the input header and the results file were all set up; the
    ''' two column checks leave through Exit Function without assigning a value, which makes the
    ''' result False, and any exception is shown and also gives False.
    ''' </summary>
    Private Function Initialize() As Boolean

        ' Initialisierung der Datenspeicherung


        Dim J, jj As Integer

        Try

            Me.Cursor = Cursors.WaitCursor
            InstallationDir = Application.StartupPath

            'Öffnen der DataRec (D1) Datei für die Genauigkeitswerte

            DR1.LoadDataRecAppCompact(TextBox5.Text)

            ' Sized ParameterCount + 1 so the parameters can be indexed from 1 as in DR1.
            ReDim InputParameter(DR1.ParameterCount)
            For j = 1 To DR1.ParameterCount
                InputParameter(j).Min = DR1.Parameters(j).Min
                InputParameter(j).Max = DR1.Parameters(j).Max
                InputParameter(j).RelError = DR1.RelativeModelAccuracy(j)
                InputParameter(j).AbsError = DR1.AbsoluteModelAccuracy(j)
            Next

            'Open data files
            '--------------------------------

            If RecordNumber > 0 Then
                ' Streams left open by an earlier run are closed before new ones are opened on the
                ' same or other files.
                sr.Close()
                sw.Close()
            End If

            'NN-Tool Daten
            '---------------------------------------


            InputFileName = TextBox6.Text

            ' Without an input file chosen, the .pat file named after the application in the
            ' model's folder is used.
            If InputFileName = "" Then
                InputFileName = DR1.Path & "\" & DR1.Application & ".pat"
            End If

            sr = New StreamReader(InputFileName)

            'Read the first line
            '----------------------------------------
            LineString = sr.ReadLine()

            ' At last get the Columnpointer, points to actual value
            '-----------------------------------------------------------
            Dim HeaderFields() As String
            ' Header names are compared exactly, including case and spaces, with each parameter
            ' name; e.g. the header Time;T1;P1 gives parameter T1 the column 1.
            HeaderFields = LineString.Split(";")

            ReDim ColumnPointer(DR1.ParameterCount)


            For j = 1 To DR1.ParameterCount
                Dim aktlab As String
                aktlab = DR1.Parameters(j).Name

                ' -1 stays when no header matches, which the check below turns into an abort.
                ColumnPointer(j) = -1

                Dim NameCount As Integer = 0
                For jj = 0 To HeaderFields.GetUpperBound(0)
                    If HeaderFields(jj) = aktlab Then
                        ColumnPointer(j) = jj
                        NameCount = NameCount + 1
                    End If
                Next
                ' A name found twice is refused, since it cannot be told which column holds the
                ' parameter; the reader is closed and Continue (Button8) disabled, so no timer run
                ' can resume on a half-set state.
                If NameCount > 1 Then
                    MsgBox("Multiple occurence of column name:  " & aktlab)
                    sr.Close()
                    Button8.Enabled = False
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If
                ' A parameter with no column would leave DR1.InPut without a value, so the run is
                ' refused in the same way.
                If ColumnPointer(j) < 0 Then
                    MsgBox("Input not found in file:  " & aktlab)
                    sr.Close()
                    Button8.Enabled = False
                    Me.Cursor = Cursors.Default
                    Exit Function
                End If
            Next

            'NN-Tool output file
            '--------------------------------------------------


            OutputFilename = TextBox7.Text

            ' The results header has Number, then a _meas and a _pred column per parameter, then
            ' five columns of model counters; with parameters T1 and P1 it starts
            ' Number;T1_meas;T1_pred;P1_meas;P1_pred. This order is what the batch code relies on
            ' when it takes field 2*j-1 as measured and 2*j as predicted.
            sw = New StreamWriter(OutputFilename)
            Kopfzeile = "Number;"
            For J = 1 To DR1.ParameterCount
                Kopfzeile &= DR1.Parameters(J).Name & "_meas;" & DR1.Parameters(J).Name & "_pred;"
            Next
            Kopfzeile &= "Incomplete Values;Iterations actual;Actual Rec Accuracy;Max Iterations; Nominal Rec Accuracy"
            sw.WriteLine(Kopfzeile)

            ' The colour factors are converted from the text boxes here; text that is not a number
            ' throws and ends in the Catch with False.
            YellowFactor = TextBox3.Text
            RedFactor = TextBox4.Text

            ' Und dann fertig
            '---------------
            RecordNumber = 0
            Initialize = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.Message)
            Initialize = False
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Handles one record per call: reads the next input line, runs the model on it, shows
    ''' measured, predicted and error columns in DGV1 and appends the same line format as the batch
    ''' run to the results file. At the end of the input, or on any error, it stops Timer1 and
    ''' closes both streams.
    ''' </summary>
    Private Sub EvaluateRecord()

        Dim i, j, k, jmax As Integer

        Dim NumberLine As String
        Dim TokenString() As String
        Dim AbsError, RelError, CompError As Double


        Dim CompErrorMax As Double
        Dim CompErrorMaxLoc As Double
        Dim zz As String


        Try
            If sr.EndOfStream = False Then


                'We will evaluate the record


                'Get Measured Values
                '--------------------

                Dim mystring As String = sr.ReadLine()
                ' Incremented before evaluation, so the first data line after the header is record
                ' 1.
                RecordNumber += 1
                TokenString = mystring.Split(";")

                For j = 1 To DR1.ParameterCount
                    ' The raw text of the mapped column goes to the model unchanged, numeric or
                    ' not; a line with fewer fields than the largest pointer throws and ends the
                    ' run through the Catch.
                    DR1.InPut(j) = TokenString(ColumnPointer(j))                  ' Transfer to our buffer
                Next

                'Evaluate the input


                DR1.EvalF()

                With Me.DGV1

                    ' The grid is rebuilt for each record with one row per parameter: column 2
                    ' input value, 3 predicted value, 4 absolute difference, 5 absolute accuracy,
                    ' 6 relative difference in percent of range, 7 relative accuracy, 8 ratio.
                    .RowCount = DR1.ParameterCount
                    Dim mycolcount As Integer = 9
                    .ColumnCount = mycolcount
                    .Columns(0).Name = All_Labels(4494, Language)
                    .Columns(1).Name = All_Labels(4495, Language)
                    .Columns(2).Name = All_Labels(4496, Language)
                    .Columns(3).Name = All_Labels(4497, Language)
                    .Columns(4).Name = "Delta"
                    .Columns(5).Name = All_Labels(4498, Language)
                    .Columns(6).Name = "Delta Rel. %"
                    .Columns(7).Name = All_Labels(4499, Language)
                    .Columns(8).Name = "Ratio"
                    For j = 0 To .ColumnCount - 1
                        .Columns(j).Width = 120
                    Next
                    .Columns(0).Width = 70
                    .Columns(1).Width = 400


                    ' jmax and CompErrorMax track the parameter with the largest ratio of this
                    ' record; jmax 0 means no parameter had numeric input and output.
                    jmax = 0

                    CompErrorMax = 0
                    For i = 1 To .RowCount
                        .Rows(i - 1).Cells(0).Value = i
                        .Rows(i - 1).Cells(1).Value = DR1.Parameters(i).Name

                        ' DR1.InPut after EvalF is checked, and the raw file token separately: a
                        ' numeric model input whose file token is not numeric is shown as an empty
                        ' light-blue cell, and a numeric token outside Min..Max turns the cell
                        ' pink.
                        If IsNumeric(DR1.InPut(i)) Then
                            .Rows(i - 1).Cells(2).Value = Format(CDbl(DR1.InPut(i)), "0.0000")
                            'Am Eingang haben wir einen echten Wert
                            'An dieser Stelle können wir zusätzlich noch überprüfen ob der Messexceldatensatz den gleichen Wert hat
                            'Überprüfung der Übereinstimmung des Eingangswertes
                            zz = TokenString(ColumnPointer(i))
                            If Not (IsNumeric(zz)) Then
                                .Rows(i - 1).Cells(2).Style.BackColor = Color.LightBlue
                                .Rows(i - 1).Cells(2).Value = ""
                            Else
                                .Rows(i - 1).Cells(2).Style.BackColor = Color.White
                                Dim maz As Double = zz
                                If maz < InputParameter(i).Min Or maz > InputParameter(i).Max Then
                                    .Rows(i - 1).Cells(2).Style.BackColor = Color.LightPink
                                End If
                            End If
                        Else
                            'Am Eingang haben wir keinen Wert
                            'In der Spalte Eingangswert wird der Text abgelegt
                            .Rows(i - 1).Cells(2).Value = DR1.InPut(i)
                        End If


                        ' Error columns are filled only when both input and output are numeric;
                        ' otherwise only the output text is shown and columns 4 to 8 are cleared.
                        If IsNumeric(DR1.OutPut(i)) AndAlso IsNumeric(DR1.InPut(i)) Then

                            'Am Ausgang haben wir einen Wert
                            .Rows(i - 1).Cells(3).Value = Format(CDbl(DR1.OutPut(i)), "0.0000")

                            AbsError = System.Math.Abs(DR1.InPut(i) - DR1.OutPut(i))

                            .Rows(i - 1).Cells(4).Value = Format(AbsError, "0.0000")

                            .Rows(i - 1).Cells(5).Value = Format(InputParameter(i).AbsError, "0.0000")
                            .Rows(i - 1).Cells(1).Style.BackColor = Color.LightGreen
                            ' The name cell is coloured by the absolute difference against each
                            ' factor times the absolute accuracy; with accuracy 0.5, yellow 2.5
                            ' and red 4, a difference of 1.0 stays green, 1.5 is yellow (over
                            ' 1.25) and 2.5 is red (over 2.0). The red test comes last, so it
                            ' overrides yellow.
                            If AbsError > YellowFactor * InputParameter(i).AbsError Then
                                .Rows(i - 1).Cells(1).Style.BackColor = Color.Yellow
                            End If
                            If AbsError > RedFactor * InputParameter(i).AbsError Then
                                .Rows(i - 1).Cells(1).Style.BackColor = Color.Red
                            End If

                            ' Relative difference in percent of the parameter's range; with Min 0,
                            ' Max 200 and a difference of 1 it gives 0.5.
                            RelError = 100 * AbsError / (InputParameter(i).Max - InputParameter(i).Min)
                            .Rows(i - 1).Cells(6).Value = Format(RelError, "0.0000")
                            .Rows(i - 1).Cells(7).Value = Format(InputParameter(i).RelError, "0.0000")
                            ' The ratio is the difference in units of the absolute accuracy, the
                            ' same measure the batch run stores in _Ratio but without its sign.
                            CompError = AbsError / InputParameter(i).AbsError
                            .Rows(i - 1).Cells(8).Value = Format(CompError, "0.0000")
                            .Rows(i - 1).Cells(8).Style.BackColor = Color.White

                            ' Strictly greater, so on equal ratios the first parameter is kept.
                            If CompError > CompErrorMax Then
                                CompErrorMax = CompError
                                jmax = i
                                CompErrorMaxLoc = AbsError
                            End If

                        Else
                            'Es handelt sich nicht um geschätzte Werte
                            .Rows(i - 1).Cells(3).Value = DR1.OutPut(i)
                            For k = 4 To 8
                                .Rows(i - 1).Cells(k).Value = ""

                            Next
                        End If


                    Next
                    'Alert Crossing the Red Line
                    If jmax > 0 Then
                        ' Only the single largest ratio cell can turn red, and only if its file
                        ' token is numeric and its difference exceeds the red limit.
                        zz = TokenString(ColumnPointer(jmax))
                        If IsNumeric(zz) And (CompErrorMaxLoc > RedFactor * InputParameter(jmax).AbsError) Then
                            .Rows(jmax - 1).Cells(8).Style.BackColor = Color.Red
                        End If
                    End If
                End With
                'Crossing the Red Line ends

                'Transfer to Output File
                '------------------------
                NumberLine = RecordNumber & ";"
                For i = 1 To DR1.ParameterCount

                    ' Non-numeric file tokens are written as empty fields, so the measured columns
                    ' of the results file hold only numbers or nothing.
                    zz = ""
                    If IsNumeric(TokenString(ColumnPointer(i))) Then
                        zz = TokenString(ColumnPointer(i))
                    End If

                    NumberLine = NumberLine & zz & ";" & DR1.OutPut(i) & ";"
                Next

                ' Ends the line with the model's counters for this record, in the same order as
                ' the last five header columns.
                NumberLine = NumberLine & DR1.ValueIncompleteCount & ";" & DR1.Iterations & ";" & DR1.deltarel & ";" & DR1.PCA_MaximumNumberIterations & ";" & DR1.PCA_ReconstructionAccuracy


                sw.WriteLine(NumberLine)
                TextBox1.Text = RecordNumber

                ' Repaints at once so the grid and record counter show while the timer keeps
                ' stepping.
                Me.Refresh()
            Else
                ' End of input: the timer is stopped before the streams close, so no further tick
                ' reads from a closed reader.
                Timer1.Stop()
                sr.Close()
                sw.Close()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            Timer1.Stop()
            sr.Close()
            sw.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Starts the step-by-step run: Initialize resets everything, then Timer1 calls EvaluateRecord
    ''' every TextBox2 milliseconds; Continue is enabled and the batch button disabled until the run
    ''' is paused with Button7.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The plot is hidden because it shows only batch results.
        PictureBox1.Visible = False
        VScrollBar1.Visible = False
        If TextBox5.Text = "" Then
            MsgBox("Define Application first!")
        Else
            Button8.Enabled = True
            Button9.Enabled = False
            If Initialize() Then
                Timer1.Enabled = True
                Timer1.Interval = TextBox2.Text
                Timer1.Start()
            End If

        End If
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        EvaluateRecord()

    End Sub

    ''' <summary>
    ''' Picks the model file; its first two lines are read as folder and application name to suggest
    ''' the results file name_Results.pat in that folder.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim FLD As New OpenFileDialog
        Dim AppPath, AppFile As String
        FLD.Filter = "NN-Tool DataRecFiles (*.DataRec)|*.DataRec|Alle Dateien (*.*)|*.*"
        If FLD.ShowDialog(Me) = DialogResult.OK Then
            TextBox5.Text = FLD.FileName
            ' Any change of file disables Continue, since the open streams no longer match the
            ' chosen files and a fresh Initialize is needed.
            Button8.Enabled = False
            Dim HM As New IO.StreamReader(FLD.FileName)
            AppPath = HM.ReadLine()
            AppFile = HM.ReadLine()
            HM.Close()
            TextBox7.Text = AppPath & "\" & AppFile & "_Results.pat"
        End If

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim FLD As New OpenFileDialog
        FLD.Filter = "NN-Tool Patfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
        If FLD.ShowDialog(Me) = DialogResult.OK Then
            TextBox6.Text = FLD.FileName
            ' Same reason as for the model file: Continue needs a fresh Initialize.
            Button8.Enabled = False
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim FLD As New SaveFileDialog
        FLD.Filter = "NN-Tool Patfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
        If FLD.ShowDialog(Me) = DialogResult.OK Then
            TextBox7.Text = FLD.FileName
            Button8.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Saves the six settings, one per line, in the order Button5_Click reads them back: interval,
    ''' yellow factor, red factor, model file, input file, results file.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim FLD As New SaveFileDialog

        FLD.Filter = "NN-Tool DataRecAppFiles (*.DataRecApp)|*.DataRecApp|Alle Dateien (*.*)|*.*"
        FLD.FileName = AppFile(TextBox5.Text) & ".DataRecApp"
        If FLD.ShowDialog(Me) = DialogResult.OK Then
            Dim aw As New StreamWriter(FLD.FileName)
            aw.WriteLine(TextBox2.Text)
            aw.WriteLine(TextBox3.Text)
            aw.WriteLine(TextBox4.Text)
            aw.WriteLine(TextBox5.Text)
            aw.WriteLine(TextBox6.Text)
            aw.WriteLine(TextBox7.Text)
            aw.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads a settings file written by Button6_Click, then, if a model is named, sets everything
    ''' up and evaluates the first record so the grid is filled at once.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim FLD As New OpenFileDialog, FileName As String
        Dim AppPath, AppName As String
        FLD.Filter = "NN-Tool DataRecAppFiles (*.DataRecApp)|*.DataRecApp|Alle Dateien (*.*)|*.*"

        If FLD.ShowDialog(Me) = DialogResult.OK Then
            Dim sr As New StreamReader(FLD.FileName)
            TextBox2.Text = sr.ReadLine
            TextBox3.Text = sr.ReadLine
            TextBox4.Text = sr.ReadLine
            TextBox5.Text = sr.ReadLine
            TextBox6.Text = sr.ReadLine
            TextBox7.Text = sr.ReadLine
            sr.Close()
            Button8.Enabled = False


            FileName = FLD.FileName
            AppPath = PathFile(FileName)
            AppName = AppFile(FileName)

            ' When the model file named in the settings is missing, all three file names are
            ' derived from the settings file's own folder and name instead; with plant.DataRecApp
            ' this gives plant.DataRec, plant.pat and plant_Result.pat in its folder.
            If Not (FileSystem.FileExists(TextBox5.Text)) Then
                TextBox5.Text = AppPath & "\" & AppName & ".DataRec"
                TextBox6.Text = AppPath & "\" & AppName & ".pat"
                TextBox7.Text = AppPath & "\" & AppName & "_Result.pat"
            End If

            ' Cleared so the plot does not draw the previous run's arrays while new files are set
            ' up.
            ValuesCalculated = False

            If TextBox5.Text <> "" Then
                mdi.Cursor = Cursors.WaitCursor
                Button8.Enabled = True
                If Initialize() Then
                    EvaluateRecord()
                    mdi.Cursor = Cursors.Default
                    ValuesCalculated = False
                End If
            End If


        End If

    End Sub

    ''' <summary>
    ''' Pauses the timer run; the reader and writer stay open, so Continue resumes at the next
    ''' record.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Timer1.Enabled = False
        Button9.Enabled = True
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        ' Resumes with the current interval text; it relies on Initialize having opened the
        ' streams, which is why every file change disables this button.
        Timer1.Interval = TextBox2.Text
        Button9.Enabled = False
        Timer1.Enabled = True

    End Sub

#End Region
#Region "Form Initialisation and Change of Language"
    ''' <summary>
    ''' Sets the colour defaults 2.5 and 4.0 and proposes one worker thread per processor, one fewer
    ''' from eight processors up: 8 gives 7, 4 gives 4.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Initialisierung nach dem Aufruf InitializeComponent() hinzufügen.

        TextBox3.Text = Format(2.5, "0.0")
        TextBox4.Text = Format(4, "0.0")

        Dim coreNo As Integer = System.Environment.ProcessorCount

        If coreNo > 7 Then
            coreNo -= 1 'Leave a Core for other tasks
        End If
        TextBox13.Text = coreNo
        SetLabels()

    End Sub


    ''' <summary>
    ''' Closing stops the timer and closes both streams; the Try swallows the error when no run was
    ''' started and they were never opened.
    ''' </summary>
    Private Sub DataRec_Application_Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Timer1.Enabled = False
            sr.Close()
            sw.Close()
        Catch
        End Try

    End Sub

    Private Sub DataRec_Application_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        WindowState = FormWindowState.Maximized

    End Sub

    ''' <summary>
    ''' Fetches every caption for the current Language from All_Labels, so a change of language only
    ''' needs this call again.
    ''' </summary>
    Public Sub SetLabels()

        Me.Text = All_Labels(4481, Language)
        Me.Button8.Text = All_Labels(4482, Language)    'Continue
        Me.Label1.Text = All_Labels(4483, Language)     'Advance Record
        Me.Label2.Text = All_Labels(4484, Language)
        Me.GroupBox3.Text = All_Labels(4485, Language)  'Colour Factors
        Me.Label3.Text = All_Labels(4486, Language)     'Yellow:
        Me.Label4.Text = All_Labels(4487, Language)     'Red:
        Me.Button5.Text = All_Labels(4488, Language)    'Open
        Me.Button6.Text = All_Labels(4489, Language)    'Save
        Me.GroupBox4.Text = All_Labels(4481, Language)
        Me.GroupBox5.Text = All_Labels(4490, Language)
        Me.GroupBox6.Text = All_Labels(4491, Language)
        Me.Button9.Text = All_Labels(4501, Language)
    End Sub

#End Region
#Region "Batch Evaluation"

    Private Sub EvaluateAllRecords()

        Dim i, j As Integer
        Dim NumberLine As String
        Dim TokenString() As String
        Dim KPI As String
        Dim Duration As TimeSpan

        Dim AllDataArray(,) As Object
        Dim ZLines, ZColumns, ZZ As Integer
        Dim MyStart As Date = Now
        TextBox11.Text = ""
        Dim Datastr() As String
        Dim Daten(0) As String

        Me.Refresh()
        Daten(0) = Kopfzeile

        Dim NWert, SWert As String
        Dim dblNumberNW As Double
        Dim dblNumberSW As Double


        Try

            RecordNumber = 0
            Do
                'Get Measured Values
                '--------------------

                Dim mystring As String = sr.ReadLine()
                RecordNumber += 1
                TokenString = mystring.Split(";")

                For j = 1 To DR1.ParameterCount
                    DR1.InPut(j) = TokenString(ColumnPointer(j))                  ' Transfer to our buffer
                Next

                'Evaluate the input

                DR1.EvalF()

                'Transfer to Output File
                '------------------------
                NumberLine = RecordNumber & ";"
                For i = 1 To DR1.ParameterCount
                    KPI = ""

                    If IsNumeric(TokenString(ColumnPointer(i))) Then
                        KPI = TokenString(ColumnPointer(i))
                    End If

                    NumberLine = NumberLine & KPI & ";" & DR1.OutPut(i) & ";"
                Next
                NumberLine = NumberLine & DR1.ValueIncompleteCount & ";" & DR1.Iterations & ";" & DR1.deltarel & ";" & DR1.PCA_MaximumNumberIterations & ";" & DR1.PCA_ReconstructionAccuracy

                sw.WriteLine(NumberLine)
                'END Transfer to Output File
                ReDim Preserve Daten(RecordNumber)
                Daten(RecordNumber) = NumberLine
            Loop Until sr.EndOfStream

            sr.Close()
            sw.Close()

            ReDim _meas(RecordNumber, DR1.ParameterCount)
            ReDim _pred(RecordNumber, DR1.ParameterCount)
            ReDim _KPI(RecordNumber, DR1.ParameterCount)
            ReDim _Ratio(RecordNumber, DR1.ParameterCount)
            ReDim OutOfRange(RecordNumber, DR1.ParameterCount)
            For i = 1 To RecordNumber

                ' Transfer to our buffer
                TokenString = Daten(i).Split(";")

                For ZZ = 1 To DR1.ParameterCount


                    _meas(i, ZZ) = TokenString(2 * ZZ - 1)                  ' Transfer to our buffer
                    _pred(i, ZZ) = TokenString(2 * ZZ)                  ' Transfer to our buffer
                    _Ratio(i, ZZ) = 0

                    If IsNumeric(_meas(i, ZZ)) And IsNumeric(_pred(i, ZZ)) Then
                        NWert = _meas(i, ZZ)
                        SWert = _pred(i, ZZ)
                        dblNumberNW = CDbl(NWert)
                        dblNumberSW = CDbl(SWert)
                        _Ratio(i, ZZ) = (dblNumberNW - dblNumberSW) / DR1.AbsoluteModelAccuracy(ZZ)
                    End If

                    If IsNumeric(_meas(i, ZZ)) Then

                        NWert = _meas(i, ZZ)
                        dblNumberNW = CDbl(NWert)
                        If dblNumberNW < DR1.Parameters(ZZ).Min Or dblNumberNW > DR1.Parameters(ZZ).Max Then
                            OutOfRange(i, ZZ) = 1
                        Else
                            OutOfRange(i, ZZ) = 0
                        End If
                    Else
                        OutOfRange(i, ZZ) = 2
                    End If


                Next

            Next
            ValuesCalculated = True


            ' ====================================================================================
            'Here we are when the evaluation loop has a logical end

            If CheckBox1.Checked Then
                ZLines = RecordNumber
                Datastr = NumberLine.Split(";")
                ZColumns = Datastr.GetUpperBound(0)

                ReDim AllDataArray(ZLines, ZColumns)
                For i = 0 To ZLines
                    Datastr = Daten(i).Split(";")
                    For ZZ = 0 To ZColumns

                        AllDataArray(i, ZZ) = (Datastr(ZZ))
                    Next
                Next

                ObjectArrayToExcel(AllDataArray, RecordNumber, ZColumns, DR1.Application)
            End If
            Duration = Now.Subtract(MyStart)
            TextBox11.Text = Format(Duration.TotalSeconds, "0.00")


        Catch ex As Exception
            MsgBox(ex.Message)
            sr.Close()
            sw.Close()
        End Try

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        EvalMTManager()
    End Sub

    ''' <summary>
    ''' Counts data lines after the header: records takes the number of the last non-empty line
    ''' read, so trailing empty lines are not counted while the first data line always counts; e.g.
    ''' a header, three records and two empty lines give 3.
    ''' </summary>
    Public Function CountRecords(ByVal InputFile As String) As Integer

        Dim sr As StreamReader
        Dim myString As String

        sr = New StreamReader(InputFile)
        myString = sr.ReadLine

        Dim records As Integer = 0
        Dim lines As Integer = 0
        Do
            lines += 1
            myString = sr.ReadLine()
            If myString <> "" Or lines = 1 Then records = lines
        Loop Until sr.EndOfStream = True
        CountRecords = records
        sr.Close()
    End Function

    ''' <summary>
    ''' Batch run: counts the records, gives each DREvalThread worker a contiguous block of input
    ''' lines, runs them in parallel, then writes their result lines to the results file in input
    ''' order and fills the arrays the plot draws. Initialize is still needed for the model, the
    ''' column check and the results writer, but the records themselves are read through sr_meas.
    ''' </summary>
    Public Sub EvalMTManager()

        Dim sr_meas As StreamReader = Nothing
        Try
            Dim MyStart As Date = Now
            TextBox11.Text = ""
            Me.Refresh()


            Dim gg, total_records2 As Integer
            Dim rec_per_thread, rec_residue, lastrec, firstrec, globalcounter As Integer
            Dim local_counter(), column_idx() As Integer
            Dim NumberLine As String
            Me.Cursor = Cursors.WaitCursor

            If TextBox5.Text = "" Then
                MsgBox("Define Application first!")
                Me.Cursor = Cursors.Default
            Else


                'Threads

                AllEvalTrCount = System.Environment.ProcessorCount()
                If AllEvalTrCount > 7 Then AllEvalTrCount -= 1 'leave one core for other tasks
                ' The thread count finally comes from TextBox13, which the constructor pre-fills
                ' from the processor count.
                AllEvalTrCount = TextBox13.Text

                '***********************************************************
                'Variables and Ini for Threading
                '***********************************************************

                Dim req_Label As String

                Dim Datei As String = TextBox5.Text


                Dim inputfile As String = TextBox6.Text
                ' The count is taken before any worker is built, since the split below needs it;
                ' sr_meas then skips the header, which is handed to each worker as testzeile.
                total_records2 = CountRecords(inputfile)
                sr_meas = New System.IO.StreamReader(inputfile)
                Dim testzeile As String = sr_meas.ReadLine()

                Button8.Enabled = False
                If Initialize() Then
                    Me.Cursor = Cursors.WaitCursor

                    '***********************************************************
                    'Here we Start the Threads
                    '***********************************************************

                    WheelDelta = 0

                    ReDim AllEval(AllEvalTrCount)

                    ' Blocks differ by at most one record: the first rec_residue workers take
                    ' rec_per_thread + 1. With 10 records and 3 workers, rec_per_thread is 3 and
                    ' rec_residue 1, giving records 1 to 4, 5 to 7 and 8 to 10.
                    rec_per_thread = total_records2 \ AllEvalTrCount
                    rec_residue = total_records2 Mod AllEvalTrCount

                    firstrec = 1

                    For z = 1 To AllEvalTrCount
                        AllEval(z) = New DREvalThread(z, Datei, testzeile, rec_per_thread)
                        With AllEval(z)
                            If z <= rec_residue Then
                                .FirstRecord = firstrec
                                lastrec = firstrec + rec_per_thread
                                .LastRecord = lastrec
                                firstrec = lastrec + 1
                            Else
                                .FirstRecord = firstrec
                                lastrec = firstrec + rec_per_thread - 1
                                .LastRecord = lastrec
                                firstrec = lastrec + 1
                            End If
                        End With

                    Next


                    ' column_idx and local_counter remember, for each record in file order, its
                    ' worker and its position in that worker, so the results can be put back in
                    ' order after the parallel run.
                    ReDim column_idx(total_records2)
                    ReDim local_counter(total_records2)

                    globalcounter = 0
                    For gg = 1 To AllEvalTrCount
                        With AllEval(gg)
                            For record_index = 1 To .RecordCount
                                globalcounter += 1
                                column_idx(globalcounter) = gg
                                local_counter(globalcounter) = record_index
                                ' Input lines are handed out in file order, worker 1 first, each
                                ' going into its worker's StringVector.
                                req_Label = sr_meas.ReadLine()
                                .StringVector(record_index) = req_Label
                            Next
                        End With
                    Next

                    sr_meas.Close()

                    ReDim AllEvalTr(AllEvalTrCount)

                    For gg = 1 To AllEvalTrCount
                        ' Each worker's Evaluate runs on its own background thread, so a running
                        ' worker does not keep the process alive.
                        AllEvalTr(gg) = New System.Threading.Thread(AddressOf AllEval(gg).Evaluate)

                        With AllEvalTr(gg)
                            .IsBackground = True
                            .Start()
                        End With
                    Next gg

                    ' Joined in order; the first worker that reports an error is rethrown to the
                    ' Catch below, without waiting for the workers after it.
                    For gg = 1 To AllEvalTrCount
                        AllEvalTr(gg).Join()
                        If AllEval(gg).EvalError IsNot Nothing Then Throw AllEval(gg).EvalError
                    Next

                    'End Threads Start
                    RecordNumber = total_records2

                    ' Row 0 and column 0 stay unused so records and parameters index from 1;
                    ' RecordNumber now bounds the plot and scroll range.
                    ReDim _meas(RecordNumber, DR1.ParameterCount)
                    ReDim _pred(RecordNumber, DR1.ParameterCount)
                    ReDim _KPI(RecordNumber, DR1.ParameterCount)
                    ReDim _Ratio(RecordNumber, DR1.ParameterCount)
                    ReDim OutOfRange(RecordNumber, DR1.ParameterCount)
                    For i = 1 To total_records2

                        ' Transfer to our buffer
                        NumberLine = AllEval(column_idx(i)).StringVector(local_counter(i))

                        sw.WriteLine(NumberLine)

                        Dim TokenString = NumberLine.Split(";")


                        For ZZ = 1 To DR1.ParameterCount


                            _meas(i, ZZ) = TokenString(2 * ZZ - 1)                  ' Transfer to our buffer
                            _pred(i, ZZ) = TokenString(2 * ZZ)                  ' Transfer to our buffer
                            _Ratio(i, ZZ) = 0

                            ' The ratio keeps its sign, (measured - predicted) / absolute
                            ' accuracy; with measured 10.4, predicted 10.0 and accuracy 0.2 it is
                            ' 2. It stays 0 when either value is not a number.
                            If IsNumeric(_meas(i, ZZ)) And IsNumeric(_pred(i, ZZ)) Then
                                Dim NWert As String = _meas(i, ZZ)
                                Dim SWert As String = _pred(i, ZZ)
                                Dim dblNumberNW As Double = CDbl(NWert)
                                Dim dblNumberSW As Double = CDbl(SWert)

                                _Ratio(i, ZZ) = (dblNumberNW - dblNumberSW) / DR1.AbsoluteModelAccuracy(ZZ)
                            End If

                            ' Range marking uses the model's own Min and Max; a non-numeric
                            ' measurement is coded 2 whatever the prediction.
                            If IsNumeric(_meas(i, ZZ)) Then
                                Dim NWert As String = _meas(i, ZZ)
                                Dim dblNumberNW As Double = CDbl(NWert)
                                If dblNumberNW < DR1.Parameters(ZZ).Min Or dblNumberNW > DR1.Parameters(ZZ).Max Then
                                    OutOfRange(i, ZZ) = 1
                                Else
                                    OutOfRange(i, ZZ) = 0
                                End If
                            Else
                                OutOfRange(i, ZZ) = 2
                            End If


                        Next

                    Next
                    ' Both streams are closed here, so the export below can read the finished
                    ' results file.
                    sw.Close()
                    sr.Close()

                    ValuesCalculated = True

                    If CheckBox1.Checked Then
                        ' Feld einrichten
                        Dim cellstrings() As String
                        Dim strline As String
                        Dim col As Integer
                        Dim sr_exp As StreamReader
                        ' The export reads back the results file just written, whose path is the
                        ' one Initialize opened sw on.
                        sr_exp = New StreamReader(TextBox7.Text)

                        strline = sr_exp.ReadLine()

                        cellstrings = strline.Split(";")
                        Dim maxcol As Integer = cellstrings.GetUpperBound(0)
                        ' Row 0 holds the header. Numeric cells are converted with CDbl, so they
                        ' reach Excel as numbers, while other cells stay strings.
                        Dim All_Data(RecordNumber, maxcol) As Object
                        Dim zelle2 As String
                        For col = 0 To maxcol
                            All_Data(0, col) = cellstrings(col)
                        Next

                        For z = 1 To RecordNumber
                            cellstrings = sr_exp.ReadLine().Split(";")
                            For col = 0 To maxcol
                                zelle2 = cellstrings(col)

                                If IsNumeric(zelle2) Then
                                    All_Data(z, col) = CDbl(zelle2)
                                Else
                                    All_Data(z, col) = zelle2
                                End If
                            Next

                        Next
                        sr_exp.Close()

                        ObjectArrayToExcel(All_Data, RecordNumber, maxcol, "DataRec")
                    End If
                    ' Scrolling restarts at the top and the picture is shown and repainted with
                    ' the new arrays.
                    VScrollBar1.Value = 0
                    VScrollBar1.Visible = True
                    PictureBox1.Visible = True
                    PictureBox1.Refresh()
                    Me.Cursor = Cursors.Default

                    'Wir wollen noch die Zeitdifferenz anzeigen
                    Dim Duration As TimeSpan = Now.Subtract(MyStart)
                    TextBox11.Text = Format(Duration.TotalSeconds, "0.00")
                Else
                    ' Initialize failed and has already reported why; only the extra reader is
                    ' closed.
                    sr_meas.Close()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            ' The null-conditional calls skip streams that were never opened.
            sr_meas?.Close()
            sr?.Close()
            sw?.Close()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Draws up to 100 records as rows and all parameters as columns, one line per cell whose
    ''' colour follows OutOfRange first and then the absolute ratio against the yellow and red
    ''' limits. FirstRecord and LastRecord, shared with the mouse handler, describe the window
    ''' shown.
    ''' </summary>
    Public Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

        Dim i As Integer
        Dim lg As Single ' scaling factor

        range1 = CSng(TextBox3.Text)
        range2 = CSng(TextBox4.Text)

        If ValuesCalculated Then
            PIC1Lines = 100

            gfx = e.Graphics
            Me.PictureBox1.BackColor = Color.Gray
            ' Rectangle
            FirstRecord = 1 + WheelDelta
            ' The window starts at 1 + WheelDelta but is pulled back so it ends at RecordNumber:
            ' with 250 records and WheelDelta 200, FirstRecord becomes 151 and LastRecord 250;
            ' with 40 records it is 1 to 40.
            If FirstRecord < 1 Then FirstRecord = 1
            If FirstRecord > (RecordNumber - (PIC1Lines - 1)) Then
                FirstRecord = (RecordNumber - (PIC1Lines - 1))
                If FirstRecord < 1 Then FirstRecord = 1
            End If
            LastRecord = FirstRecord + (PIC1Lines - 1)
            If LastRecord > RecordNumber Then LastRecord = RecordNumber


            TextBox8.Text = FirstRecord
            TextBox9.Text = LastRecord


            ' Pen width is the row height so neighbouring rows touch, but never below 2 pixels.
            lg = Me.PictureBox1.Height / (LastRecord - FirstRecord)
            If lg < 2 Then lg = 2

            Dim hellgrau As New Pen(Color.GhostWhite, lg)
            Dim Schwarz As New Pen(Color.Black, lg)
            Dim Rot As New Pen(Color.Red, lg)
            Dim Weiß As New Pen(Color.White, lg)
            Dim Orange As New Pen(Color.Orange, lg)
            Dim Hell_Rosa As New Pen(Color.LightPink, lg)
            Dim Grün As New Pen(Color.Green, lg)

            Dim Yellow As New Pen(Color.Yellow, lg)
            Dim LightBlue As New Pen(Color.LightBlue, lg)

            Dim horizontallinesStep As Integer

            ' Column width is the picture width split evenly over the parameters; row height uses
            ' LastRecord - FirstRecord, so the last record sits on the bottom edge.
            breitenfaktor1 = PictureBox1.Width / DR1.ParameterCount
            breitenfaktor2 = PictureBox1.Height / (LastRecord - FirstRecord)

            If breitenfaktor2 < 1 Then breitenfaktor2 = 1

            For i = 1 To DR1.ParameterCount
                Dim locval As Double
                Try
                    ' FirstRecord is drawn at the top edge and LastRecord at the bottom edge, as
                    ' PictureBox1_MouseMove maps them.
                    horizontallinesStep = -1
                    For k = FirstRecord To LastRecord


                        horizontallinesStep += 1

                        locval = System.Math.Abs(_Ratio(k, i))

                        ' Pink marks a measured value outside its range and light blue a
                        ' non-numeric one; either takes precedence over the ratio.
                        If OutOfRange(k, i) > 0 Then
                            If OutOfRange(k, i) = 1 Then
                                gfx.DrawLine(Hell_Rosa, (i - 1) * breitenfaktor1, horizontallinesStep * breitenfaktor2, (i) * breitenfaktor1, horizontallinesStep * breitenfaktor2)
                            Else
                                gfx.DrawLine(LightBlue, (i - 1) * breitenfaktor1, horizontallinesStep * breitenfaktor2, (i) * breitenfaktor1, horizontallinesStep * breitenfaktor2)
                            End If
                        Else

                            ' Cases are tried in order, so a value equal to range1 is white and
                            ' one equal to range2 yellow; with limits 2.5 and 4 a ratio of -3
                            ' gives 3 and is yellow, 5 is red. A numeric in-range measurement with
                            ' a non-numeric prediction has ratio 0 and shows white.
                            Select Case locval
                                Case 0 To range1
                                    gfx.DrawLine(Weiß, (i - 1) * breitenfaktor1, horizontallinesStep * breitenfaktor2, (i) * breitenfaktor1, horizontallinesStep * breitenfaktor2)
                                Case range1 To range2
                                    gfx.DrawLine(Yellow, (i - 1) * breitenfaktor1, horizontallinesStep * breitenfaktor2, (i) * breitenfaktor1, horizontallinesStep * breitenfaktor2)
                                Case Else
                                    gfx.DrawLine(Rot, (i - 1) * breitenfaktor1, horizontallinesStep * breitenfaktor2, (i) * breitenfaktor1, horizontallinesStep * breitenfaktor2)
                            End Select
                        End If
                    Next

                Catch ex As Exception


                End Try

            Next
            ' The pens are disposed once all columns are drawn, since new ones are made on every
            ' paint.
            hellgrau.Dispose()
            Schwarz.Dispose()
            Rot.Dispose()
            Weiß.Dispose()
            Orange.Dispose()
            Hell_Rosa.Dispose()
            Grün.Dispose()
            Yellow.Dispose()
            LightBlue.Dispose()
        End If


    End Sub
#End Region

#Region "Plotting _ Form Events"
    ''' <summary>
    ''' Window of records last drawn, shared by PictureBox1_Paint and the mouse handlers.
    ''' </summary>
    Dim FirstRecord, LastRecord As Integer
    ''' <summary>
    ''' Rows per window; 0 until the first paint with results, so wheel steps before that move
    ''' nothing.
    ''' </summary>
    Dim PIC1Lines As Integer

    Private Sub DataRec_Application_Form_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Turning the wheel towards the user moves half a window (50 records) down, away moves it
        ' up; the scroll bar follows as a percentage, e.g. WheelDelta 50 of 200 records gives 25.
        If e.Delta < 0 Then
            WheelDelta += (PIC1Lines \ 2)
            If WheelDelta > RecordNumber Then WheelDelta = RecordNumber
        ElseIf e.Delta > 0 Then
            WheelDelta -= (PIC1Lines \ 2)
            If WheelDelta < 0 Then WheelDelta = 0
        End If

        If RecordNumber > 0 Then
            VScrollBar1.Value = 100 * WheelDelta / (RecordNumber)
        End If

        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' A resize repaints so the cell sizes follow the new picture size.
    ''' </summary>
    Private Sub DataRec_Application_Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        Dim z As Double
        Dim MouseParamNr, MouseRecNr As Integer
        ' Mono shrinks this form to nothing when the VL plot opens over it; there is no record to map then.
        If PictureBox1.Height = 0 Or PictureBox1.Width = 0 Then Exit Sub
        ' Inverse of the paint layout: y from 0 to Height maps linearly onto FirstRecord to
        ' LastRecord and is rounded; x is split into ParameterCount equal columns and rounded up,
        ' e.g. x 250 on a width of 800 with 8 parameters gives parameter 3.
        z = FirstRecord + (e.Y * (LastRecord - FirstRecord)) / PictureBox1.Height
        MouseRecNr = Math.Round(z)
        MouseParamNr = System.Math.Ceiling((e.X * DR1.ParameterCount) / PictureBox1.Width)

        ' Kept for ShowVLPlot, which uses the last parameter the mouse was over.
        MouseMoveParamNr = MouseParamNr

        TextBox10.Text = (MouseRecNr)
        TextBox12.Text = MouseParamNr & ".  " & DR1.Parameters(MouseParamNr).Name
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick


        If e.Button = Windows.Forms.MouseButtons.Right Then
            ShowVLPlot()
        End If

    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        ShowVLPlot()
    End Sub

    ''' <summary>
    ''' The scroll value is read as a percentage of the record count: 25 with 400 records puts
    ''' WheelDelta at 100.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll

        WheelDelta = (e.NewValue * RecordNumber) / 100

        If WheelDelta < 0 Then WheelDelta = 0
        If WheelDelta > RecordNumber Then WheelDelta = RecordNumber

        PictureBox1.Refresh()
    End Sub



#End Region
    ''' <summary>
    ''' Parameter column last under the mouse; 0 until the mouse moves over the picture, and
    ''' ShowVLPlot ignores anything outside 1 to ParameterCount.
    ''' </summary>
    Dim MouseMoveParamNr As Integer

    ''' <summary>
    ''' The trend of the parameter under the mouse over the evaluated records: line 1 measured
    ''' (_meas), line 2 reconciled (_pred), for the records in which both are numbers.
    ''' </summary>
    Private Sub ShowVLPlot()
        Dim j As Integer = MouseMoveParamNr
        Dim Records As New List(Of Integer)
        If Not ValuesCalculated Or j < 1 Or j > DR1.ParameterCount Then Exit Sub
        ' Only records where both values are numbers become points, so each point can be converted
        ' with CSng below.
        For i As Integer = 1 To RecordNumber
            If IsNumeric(_meas(i, j)) And IsNumeric(_pred(i, j)) Then Records.Add(i)
        Next
        If Records.Count = 0 Then Exit Sub
        Dim VPlot As New VerlaufsPlotForm
        VPlot.PointsCount = Records.Count
        VPlot.LinesCount = 2
        VPlot.LineNames(1) = DR1.Parameters(j).Name & All_Labels(501, Language)
        VPlot.LineNames(2) = DR1.Parameters(j).Name & ": " & All_Labels(4497, Language)
        ' The list is 0-based and the plot 1-based; DataSetIndex keeps each point's record number,
        ' since skipped records make the point index differ from it.
        For i As Integer = 1 To Records.Count
            VPlot(1, i) = CSng(_meas(Records(i - 1), j))
            VPlot(2, i) = CSng(_pred(Records(i - 1), j))
            VPlot.DataSetIndex(i) = Records(i - 1)
        Next
        VPlot.Parametername = DR1.Parameters(j).Name
        ' RCoeff is computed from the filled plot data, so it is set only after the loop.
        VPlot.RCoeff = DatenVerlaufForm.Korrelation(VPlot)
        VPlot.Text = Me.Text & ": " & VPlot.Parametername
        VPlot.MdiParent = mdi
        VPlot.Icon = mdi.Icon
        VPlot.Show()
    End Sub
End Class
