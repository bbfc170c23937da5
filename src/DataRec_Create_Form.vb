''' <summary>
''' Builds a data reconstruction model from a pattern file through one shared DataRec object. The
''' stepwise build reads numeric settings from the text boxes and then runs the DataRec steps in a
''' fixed order: open the pattern file, analyse, correlation matrix, PCA, degrees of freedom with
''' both transforms, data expansion, net model and save. It times each step in the list box. Every
''' DataRec call returns False on failure, and the form then shows DR1.ErrorMessage and stops, so a
''' later step runs only after the earlier ones succeed. Other buttons reload a saved datarec file,
''' evaluate one record of the pattern file, show results, or load the generated net into model1
''' after closing the other MDI children. CreatePCAPatfile writes a semicolon-separated pattern file
''' from model1.Netz1 and sets RecordIdent, which decides the column offsets used when records are
''' read back.
''' </summary>
Public Class DataRec_Create_Form
    Inherits Form

    ''' <summary>
    ''' Not assigned anywhere in this class, so callers must set it before CreateDataRec_in_Steps
    ''' runs; it is also written into the default application file and handed to the application
    ''' form.
    ''' </summary>
    Public OrigPatFileName As String
    ''' <summary>
    ''' The single DataRec instance used by every handler, so state from a build or a load carries
    ''' over between button clicks.
    ''' </summary>
    Private DR1 As New DataRec
    ''' <summary>
    ''' True when CreatePCAPatfile found a conclusion ("K") parameter; it is copied to DR1, where it
    ''' shifts record columns by one.
    ''' </summary>
    Public RecordIdent As Boolean
    ''' <summary>
    ''' Only CreatePCAPatfile sets this, with the text of a caught exception.
    ''' </summary>
    Public ErrorMessage As String

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CreateDataRec_in_Steps()
    End Sub

    ''' <summary>
    ''' Each step follows the same pattern: add its label, repaint, run the DataRec call, then
    ''' replace the label with the label plus the elapsed seconds.
    ''' </summary>
    Public Sub CreateDataRec_in_Steps()
        Dim Stopwatch1 As DateTime
        Dim Stopwatch2 As DateTime
        Dim zeitspanne As TimeSpan

        ' DR1.Application, together with DR1.Path, later forms the names of the files this form
        ' reads and writes.
        DR1.Application = TextBox1.Text
        SetNumerics()
        TabControl1.SelectedIndex = 0

        With ListBox1
            .Items.Clear()
            .Items.Add(All_Labels(4454, Language))
            ' Repainting before the blocking call lets the step label appear while the work runs
            ' on the UI thread.
            Refresh()
            Stopwatch1 = Now
            ' Stopwatch2 is never reset, so it measures the whole build for the total time shown
            ' in the status bar.
            Stopwatch2 = Now
            If DR1.OpenPatfile(OrigPatFileName) = False Then
                zeitspanne = Now.Subtract(Stopwatch1)
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            ' The last item is the in-progress label just added, so removing it and adding the
            ' timed version replaces that line in place.
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4454, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            .Items.Add(All_Labels(4455, Language))
            Refresh()
            Stopwatch1 = Now
            If DR1.Analyse() = False Then
                zeitspanne = Now.Subtract(Stopwatch1)
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4455, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            .Items.Add(All_Labels(4456, Language))
            Refresh()
            Stopwatch1 = Now
            If DR1.CreateCorrMatrix() = False Then
                zeitspanne = Now.Subtract(Stopwatch1)
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4456, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            .Items.Add(All_Labels(4457, Language))
            Refresh()
            Stopwatch1 = Now
            If DR1.CreatePCA() = False Then
                zeitspanne = Now.Subtract(Stopwatch1)
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4457, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            .Items.Add(All_Labels(4458, Language))
            Refresh()
            Stopwatch1 = Now
            ' TextBox2 supplies the input for the degrees of freedom, and the result is shown in
            ' TextBox3. The two transforms that follow share this step's timing line.
            If DR1.DetermineDegreesOfFreedom(TextBox2.Text) = False Then
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            TextBox3.Text = DR1.DegFreedom
            If DR1.Trafo_X2PC() = False Then
                MsgBox(DR1.ErrorMessage) : Exit Sub
            End If
            If DR1.Trafo_PC2X() = False Then
                MsgBox(DR1.ErrorMessage) : Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4458, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            .Items.Add(All_Labels(4459, Language))
            Refresh()
            Stopwatch1 = Now
            If DR1.ExpandData() = False Then
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4459, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            .Items.Add(All_Labels(4460, Language))
            Refresh()
            Stopwatch1 = Now
            If DR1.CreateNetModel() = False Then
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4460, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            .Items.Add(All_Labels(4461, Language))
            Refresh()
            Stopwatch1 = Now
            If DR1.SaveDataRecApp() = False Then
                MsgBox(DR1.ErrorMessage)
                Exit Sub
            End If
            zeitspanne = Now.Subtract(Stopwatch1)
            .Items.RemoveAt(ListBox1.Items.Count - 1)
            .Items.Add(All_Labels(4461, Language) + "              " + Sformat(zeitspanne.TotalSeconds, 2) + " s")

            ' Once the save succeeds, the list shows a completion label, the saved datarec file
            ' name and a closing label.
            .Items.Add("")
            .Items.Add(All_Labels(4462, Language))
            .Items.Add("")

            .Items.Add(DR1.DataRec_Filename)
            .Items.Add("")
            .Items.Add(All_Labels(4463, Language))

            Refresh()

            TextBox4.Text = DR1.DataRec_Filename
            ' Unlike the load and direct paths, the stepwise build also enables Button7 and
            ' Button12.
            Button4.Enabled = True
            Button6.Enabled = True
            Button7.Enabled = True
            Button8.Enabled = True
            Button9.Enabled = True
            Button12.Enabled = True

            .Items.Add("")
            .Items.Add("")
            ' Both calls run inside the total time: ListEigenValues appends to the list and writes
            ' the _Net.Eig file, and OpenNet loads the new net into model1.
            ListEigenValues()
            OpenNet()

            zeitspanne = Now.Subtract(Stopwatch2)
            mdi.ToolStripStatusLabel3.Text = "  Total Calculation Time: " + Sformat(zeitspanne.TotalSeconds, 2) + " s"
            ' Only Language 3 switches to the German status text; every other value keeps the
            ' English one.
            If Language = 3 Then mdi.ToolStripStatusLabel3.Text = "  Gesamtrechenzeit: " + Sformat(zeitspanne.TotalSeconds, 2) + " s"
        End With

    End Sub

    ''' <summary>
    ''' CInt and CDbl throw on non-numeric text. CreateDataRec_in_Steps does not catch that, while
    ''' CreateDataRec_direct shows it in a message box.
    ''' </summary>
    Private Sub SetNumerics()

        With DR1
            .PCA_SetDegreesOfFreedom = CInt(TextBox7.Text)
            .PCA_MaximumNumberIterations = CInt(TextBox8.Text)
            .PCA_ReconstructionAccuracy = CDbl(TextBox9.Text)

            .NN_MaxInnerNodes = CInt(TextBox10.Text)
            .NN_MaxLearnSteps = CInt(TextBox11.Text)

            ' The test set share and the cross-validation fold count both come from TextBox12.
            .NN_TestSetShare = CInt(TextBox12.Text)
            .NN_CrossValNfold = CInt(TextBox12.Text)

            ' Modes by option: RadioButton2 gives test set mode 1 and cross-validation mode 0,
            ' RadioButton3 gives 3 and 0, RadioButton4 gives 3 and 3, and any other choice gives 0
            ' and 0.
            .NN_TestSetMode = 0
            .NN_CrossValMode = 0
            If RadioButton2.Checked = True Then .NN_TestSetMode = 1
            If RadioButton3.Checked = True Then
                .NN_TestSetMode = 3
                .NN_CrossValMode = 0
            End If
            If RadioButton4.Checked = True Then
                .NN_TestSetMode = 3
                .NN_CrossValMode = 3
            End If
            .NN_InitialWeightsMode = 0
            If RadioButton6.Checked = True Then .NN_InitialWeightsMode = 1
            .NN_MultiThreading = CheckBox2.Checked
        End With
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dlg1 As New OpenFileDialog
        dlg1.Filter = "NN-Tool Patfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
        If dlg1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TextBox1.Text = dlg1.FileName
        End If
        ' TextBox3 is cleared even when the dialog is cancelled, so a shown degrees-of-freedom
        ' value from an earlier build disappears.
        TextBox3.Text = ""
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim dlg1 As New OpenFileDialog
        dlg1.Filter = "NN-Tool DataRecfiles (*.datarec)|*.datarec|Alle Dateien (*.*)|*.*"
        If dlg1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TextBox4.Text = dlg1.FileName
        End If

        ' The load runs even after a cancelled dialog, using whatever path is already in TextBox4.
        If DR1.LoadDataRecApp(TextBox4.Text) = False Then
            MsgBox(DR1.ErrorMessage)
            Exit Sub
        End If
        Button4.Enabled = True
        Button6.Enabled = True
        Button8.Enabled = True
        Button9.Enabled = True
        ' After a load, TextBox2 and TextBox3 show the stored percentage and degrees of freedom
        ' instead of user input.
        TextBox2.Text = DR1.EV_PerCentage
        TextBox3.Text = DR1.DegFreedom

        With ListBox1
            .Items.Clear()
            .Items.Add("")
            .Items.Add(All_Labels(4462, Language))
            .Items.Add("")
            .Items.Add(DR1.DataRec_Filename)
            .Items.Add("")
            .Items.Add(All_Labels(4464, Language))
        End With

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Try
            Dim iName As String
            Dim OutString As String
            Dim i As Integer
            Dim RawData() As String
            Dim CurrentPatFile As String
            Dim RecordNumber As Integer

            ' The record number is clamped to 1..RawDataLinesCount. For example, 0 becomes 1, and
            ' 500 with 120 data lines becomes 120. Non-numeric text throws and is reported by the
            ' Catch.
            RecordNumber = CInt(TextBox5.Text)
            If RecordNumber < 1 Then RecordNumber = 1
            If RecordNumber > DR1.RawDataLinesCount Then RecordNumber = DR1.RawDataLinesCount
            TextBox5.Text = RecordNumber

            ListBox1.Items.Clear()
            With DR1
                CurrentPatFile = .Path + "\" + .Application + ".pat"
                Dim reader1 As New IO.StreamReader(CurrentPatFile)
                For i = 1 To RecordNumber
                    iName = reader1.ReadLine()
                Next i
                ' At end of file ReadLine returns Nothing, and the Split below then throws into
                ' the Catch.
                iName = reader1.ReadLine()
                reader1.Close()

                RawData = iName.Split(";"c)

                ' With RecordIdent, column 0 holds the conclusion value, so parameter i sits in
                ' column i; without it, parameter i sits in column i - 1.
                If .RecordIdent = True Then
                    For i = 1 To .ParameterCount
                        .InPut(i) = RawData(i)
                    Next i
                Else
                    For i = 1 To .ParameterCount
                        .InPut(i) = RawData(i - 1)
                    Next i
                End If

                ' EvalF computes OutPut from InPut. Each listed line then shows the index, the
                ' name, the raw value, the input and the output.
                If .EvalF = False Then MsgBox(.ErrorMessage) : Exit Sub
                For i = 1 To .ParameterCount
                    If .RecordIdent = True Then
                        OutString = i & "  " & .Parameters(i).Name & "     " & RawData(i) + "  " + .InPut(i) + "   " + .OutPut(i)
                    Else
                        OutString = i & "  " & .Parameters(i).Name & "     " & RawData(i - 1) + "  " + .InPut(i) + "   " + .OutPut(i)
                    End If
                    ListBox1.Items.Add(OutString)
                Next i
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim dlg1 As New OpenFileDialog
        dlg1.Filter = "NN-Tool DataRecfiles (*.datarec)|*.datarec|Alle Dateien (*.*)|*.*"
        If dlg1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            TextBox4.Text = dlg1.FileName
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If DR1.ShowTrainingResults() = False Then
            MsgBox(DR1.ErrorMessage)
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Demo builds show a message and stop before anything is saved or opened.
        If VersionType = "Demo" Then MsgBox(All_Labels(246, Language)) : Exit Sub
        SaveDefaultApp()

        ' Opens the application form as an MDI child, prefilled with the datarec file, the
        ' original pattern file and a results path Path\Application_Results.pat.
        Dim dlg2 As New DataRec_Application_Form
        dlg2.MdiParent = mdi
        dlg2.Icon = mdi.Icon
        dlg2.TextBox5.Text = DR1.DataRec_Filename
        dlg2.TextBox6.Text = OrigPatFileName
        dlg2.TextBox7.Text = DR1.Path + "\" + DR1.Application + "_Results.pat"
        dlg2.Show()

    End Sub

    ''' <summary>
    ''' Writes six lines to Path\Application_Default.DataRecApp: three fixed numbers, then the
    ''' datarec file, the original pattern file and the results path.
    ''' </summary>
    Private Sub SaveDefaultApp()
        ' Saving Default App
        Dim DatRec As String
        DatRec = DR1.Path + "\" + DR1.Application + "_Default.DataRecApp"

        Dim writer1 As New IO.StreamWriter(DatRec)
        writer1.WriteLine(CStr(1000))
        writer1.WriteLine(2.5)
        writer1.WriteLine(4.0)
        writer1.WriteLine(DR1.DataRec_Filename)
        writer1.WriteLine(OrigPatFileName)
        writer1.WriteLine(DR1.Path + "\" + DR1.Application + "_Results.pat")
        writer1.Close()
        Dim helpstr As String = "Datarec Application wurde gespeichert: " + DatRec
        ' Here only Language values above 3 switch to English, unlike the status text in
        ' CreateDataRec_in_Steps.
        If Language > 3 Then helpstr = "Datarec Application has been saved: " + DatRec
        MsgBox(helpstr)
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If DR1.ShowInfluences() = False Then
            MsgBox(DR1.ErrorMessage)
        End If
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If DR1.Net_Documentation() = False Then
            MsgBox(DR1.ErrorMessage)
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        CreateDataRec_direct()
    End Sub

    ''' <summary>
    ''' Replaces the stepwise build with one DataRec call. TextBox2 is converted to Integer here,
    ''' and any conversion or settings exception is caught and shown.
    ''' </summary>
    Private Sub CreateDataRec_direct()
        Try
            TextBox3.Text = ""
            SetNumerics()

            If DR1.CreateDataRecDirect(TextBox1.Text, CInt(TextBox2.Text)) = False Then MsgBox(DR1.ErrorMessage) : Exit Sub
            TextBox3.Text = DR1.DegFreedom
            TextBox4.Text = DR1.DataRec_Filename

            Button4.Enabled = True
            Button6.Enabled = True
            Button8.Enabled = True
            Button9.Enabled = True
            Refresh()
            ' ListEigenValues appends to the current list items without clearing them first.
            ListEigenValues()

            If DR1.ShowTrainingResults() = False Then MsgBox(DR1.ErrorMessage)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Lists one line per parameter (1-based) with the eigenvalue, relative value and cumulative
    ''' value to three decimals, then writes Path\Application_Net.Eig.
    ''' </summary>
    Private Sub ListEigenValues()
        Dim i As Integer
        With ListBox1
            .Items.Add(All_Labels(4465, Language))
            .Items.Add("")
            For i = 1 To DR1.ParameterCount
                .Items.Add("EV_" & i & "           " & Format(DR1.EigenValues(i), "0.000") + "     " + Format(DR1.EigenValuesRel(i), "0.000") + "      " + Format(DR1.EigenValuesCumulative(i), "0.000"))
            Next i
        End With

        'writing EigenValues to file
        Dim filename1 As String
        ' The file holds each original eigenvalue, followed by two lines of sum, mean and mean
        ' minus 1: first for the original eigenvalues, then for EigenValues. For example, 2.5, 1.0
        ' and 0.5 give the line "4    1.333…    0.333…".
        filename1 = DR1.Path + "\" + DR1.Application + "_Net.Eig"
        Dim summe As Double
        Dim summe2 As Double
        Dim helpstring As String
        With DR1
            Dim writer1 As New IO.StreamWriter(filename1)
            summe = 0.0
            summe2 = 0.0
            For i = 1 To .ParameterCount
                writer1.WriteLine(.EigenValuesOriginal(i))
                summe = summe + .EigenValuesOriginal(i)
                summe2 = summe2 + .EigenValues(i)
            Next i
            ' Dividing a Double by ParameterCount 0 gives NaN instead of raising an exception.
            helpstring = summe & "    " & summe / .ParameterCount & "    " & (summe / .ParameterCount - 1.0)
            writer1.WriteLine(helpstring)
            helpstring = summe2 & "    " & summe2 / .ParameterCount & "    " & (summe2 / .ParameterCount - 1.0)
            writer1.WriteLine(helpstring)
            writer1.Close()
        End With


    End Sub

    ''' <summary>
    ''' Opens on tab 1 and fills the accuracy box with 0.001 and the net boxes with module defaults.
    ''' The values are written as text in the current culture, which the CInt and CDbl calls in
    ''' SetNumerics read back in the same culture.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

        TabControl1.SelectedIndex = 1
        Dim defabweich As Double
        defabweich = 0.001
        TextBox9.Text = defabweich
        TextBox10.Text = defMaxInnerE
        TextBox11.Text = defMaxLern
        TextBox12.Text = defTestsetAnteil

        SetLabels()

    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        OpenNet()
    End Sub

    ''' <summary>
    ''' Every MDI child whose Name differs from this form's is closed, CCFormCounter is reset, and
    ''' then the net file from DR1 is loaded into the shared model1.
    ''' </summary>
    Private Sub OpenNet()
        For Each form1 As Form In mdi.MdiChildren
            If form1.Name <> Name Then form1.Close()
        Next
        CCFormCounter = 0

        model1.DscFile = DR1.Net1_Filename
        model1.NetzLaden()

    End Sub

    ''' <summary>
    ''' Writes a header row of parameter names followed by one row per data record. Each row starts
    ''' with the conclusion parameter when one exists, then lists the "A" parameters with cluster
    ''' number 0 in index order. For example, K at 1 and matching A at 2, 4 and 5 give the header
    ''' "n1;n2;n4;n5".
    ''' </summary>
    Public Function CreatePCAPatfile(PCAPatfile As String) As Boolean
        ' creates Patfile which can be loaded for PCA
        ' therefor only A - Parameter which are not connected by cluster rules
        ' are written into the pcapatfile

        Try
            ' all parameters which are principal (A - Parameter)
            ' it is copied into an array
            With model1.Netz1
                ' chelp is 1-based: slot 0 is a placeholder, and ch1 counts the filled slots.
                Dim chelp() As Integer = New Integer() {0}
                Dim i As Integer
                Dim j As Integer
                Dim k As Integer
                Dim K_parameter As Integer
                Dim ch1 As Integer = 0
                For j = 1 To .paramsges
                    If .NNAP(j) = "A" And .NNClnum(j) = 0 Then
                        ch1 += 1
                        ' ReDim Preserve grows the array by one slot per match and keeps the
                        ' earlier entries.
                        ReDim Preserve chelp(ch1)
                        chelp(ch1) = j
                    End If
                Next j

                ' if a conclusion for training is found, K_parameter is > 0 and will 
                ' be added for creating the PatFile for PCA
                ' this parameter is not part of additional data rec patfile

                K_parameter = 0

                ' Only the first parameter marked "K" is used, because the loop exits on the first
                ' match.
                For j = 1 To .paramsges
                    If .NNEA(j) = "K" Then
                        K_parameter = j
                        Exit For
                    End If
                Next j
                ' RecordIdent is True exactly when a conclusion parameter exists. Copying it to
                ' DR1 tells Button4 that column 0 of each record holds that value.
                RecordIdent = False
                If K_parameter > 0 Then RecordIdent = True
                DR1.RecordIdent = Me.RecordIdent

                ' the data of the PCAPatfile is stored again
                Dim writer1 As New IO.StreamWriter(PCAPatfile)
                Dim iName As String
                iName = ""
                If K_parameter > 0 Then iName += .ParameterNames(K_parameter) + ";"
                ' Separators are appended only before the last name, so a row carries no trailing
                ' semicolon.
                For j = 1 To ch1 - 1
                    iName += .ParameterNames(chelp(j)) + ";"
                Next j
                iName += .ParameterNames(chelp(ch1))
                writer1.WriteLine(iName)
                For k = 1 To .datages
                    iName = ""
                    If K_parameter > 0 Then iName += .DataValue(k, K_parameter) + ";"
                    For j = 1 To ch1 - 1
                        iName += .DataValue(k, chelp(j)) + ";"
                    Next j
                    iName += .DataValue(k, chelp(ch1))
                    writer1.WriteLine(iName)
                Next k
                writer1.Close()
            End With

            Return True
        Catch ex As Exception
            ' On any exception the function returns False and leaves the text in ErrorMessage for
            ' the caller.
            ErrorMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each caption is looked up in All_Labels by a fixed index and the current Language, so
    ''' changing Language only takes effect after this runs again.
    ''' </summary>
    Public Sub SetLabels()
        TabPage2.Text = All_Labels(4431, Language)

        GroupBox1.Text = All_Labels(4432, Language)
        Label18.Text = All_Labels(4433, Language)
        Label1.Text = All_Labels(4434, Language)
        Label2.Text = All_Labels(4435, Language)

        Button1.Text = All_Labels(4436, Language)
        Button12.Text = All_Labels(4437, Language)
        Button7.Text = All_Labels(4438, Language)

        GroupBox3.Text = All_Labels(4439, Language)
        Label3.Text = All_Labels(4440, Language)
        Label4.Text = All_Labels(4441, Language)
        Label5.Text = All_Labels(4442, Language)
        Label6.Text = All_Labels(4443, Language)
        Label7.Text = All_Labels(4444, Language)
        Label8.Text = All_Labels(4445, Language)

        GroupBox4.Text = All_Labels(4446, Language)
        RadioButton1.Text = All_Labels(4447, Language)
        RadioButton2.Text = All_Labels(4448, Language)
        RadioButton3.Text = All_Labels(4449, Language)
        RadioButton4.Text = All_Labels(4450, Language)

        GroupBox5.Text = All_Labels(4451, Language)
        RadioButton5.Text = All_Labels(4452, Language)
        RadioButton6.Text = All_Labels(4453, Language)
    End Sub
End Class
