' Runs an external optimiser on the current network and shows its result, and saves the
' optimisation settings. The run handler checks the form's text fields and copies them into shared
' fields. It writes those fields, the recipe groups, free inputs, class inputs and targets into
' nnoptin.dat in a working directory, then starts nnopt.exe and blocks until it exits. It reads
' nnoptout.dat back into Xin, Yout and the scalar results, and ErgebnisAusgabe then fills three
' grids and the summary boxes. Neither data file carries field labels, so the order of writes and
' reads is the only contract with nnopt.exe.
Imports System.IO

Partial Public Class OptimierungForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Validates the form, writes the optimiser's input file, runs nnopt.exe synchronously and
    ''' loads its output. Every validation failure exits before any file is touched.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click

        Dim CommandLine, ProgPath, DatNam, WorkDir, i, Dateiname As String
        Dim OptPath As String
        Dim im, iz As Integer
        Dim Penalty As Double
        Dim MinKonz As Double

        Try

            ' Reset first so that a run without the cost option never inherits the flag from an
            ' earlier run; the cost fields below are read only when RadioButton1 is checked.
            Kostenschalter = 0
            If RadioButton1.Checked = True Then
                If TextBox19.Text = "" Then
                    MsgBox(All_Labels(4183, Language))
                    Exit Sub
                End If
                KostenFile = TextBox19.Text
                ' Dir returns an empty string when the file does not exist, so a missing cost file
                ' stops the run here.
                DatNam = Dir(KostenFile)
                If DatNam = "" Then
                    MsgBox(All_Labels(1604, Language) & KostenFile)
                    Exit Sub
                End If
                If Not IsNumeric(TextBox20.Text) Then
                    MsgBox(All_Labels(4184, Language))
                    Exit Sub
                End If
                If Not IsNumeric(TextBox21.Text) Then
                    MsgBox(All_Labels(4185, Language))
                    Exit Sub
                End If
                Kostenschalter = 1
                ' Shifts the list index down by one. The first entry gives -1, the second 0 and
                ' the third 1; the sign decides which penalty slot receives the weighting when the
                ' file is written.
                KostenType = ListBox5.SelectedIndex - 1
                SollKosten = TextBox20.Text
                KostenFile = TextBox19.Text
                KostenGewichtung = TextBox21.Text

            End If

            If Not IsNumeric(TextBox15.Text) Then
                MsgBox(All_Labels(4186, Language))
                Exit Sub
            End If
            If Not IsNumeric(TextBox24.Text) Then
                MsgBox(All_Labels(4187, Language))
                Exit Sub
            End If
            If Not IsNumeric(TextBox25.Text) Then
                MsgBox(All_Labels(4187, Language))
                Exit Sub
            End If
            If Not IsNumeric(TextBox26.Text) Then
                MsgBox(All_Labels(4187, Language))
                Exit Sub
            End If
            If Not IsNumeric(TextBox27.Text) Then
                MsgBox(All_Labels(4187, Language))
                Exit Sub
            End If
            If Not IsNumeric(TextBox28.Text) Then
                MsgBox(All_Labels(4187, Language))
                Exit Sub
            End If
            If Not IsNumeric(TextBox29.Text) Then
                MsgBox(All_Labels(4187, Language))
                Exit Sub
            End If

            GesamtKonzentration = TextBox15.Text
            IterCountMax = TextBox24.Text
            ExchangeCountMax = TextBox25.Text
            EpsGradient = TextBox26.Text
            ReductionMin = TextBox27.Text
            KontiEinfluss = TextBox28.Text
            GrenzKonz = TextBox29.Text

            ' Start mode 0 is the default. RadioButton4 selects 1 and RadioButton5 selects 2, and
            ' the second test wins if both were checked.
            StartMode = 0
            If RadioButton4.Checked = True Then
                StartMode = 1
            End If
            If RadioButton5.Checked = True Then
                StartMode = 2
            End If

            ' A positive result from the consistency check aborts before the working directory or
            ' any file is used.
            If Konsistenzcheck() > 0 Then
                Exit Sub
            End If

            ProgPath = model1.installverz

            WorkDir = GetWorkingDir()
            If WorkDir = "" Then
                Exit Sub
            End If

            Dateiname = WorkDir & "\nnoptin.dat"
            ' File number 10 is reused later for reading the output, so it must be closed before
            ' nnopt.exe runs.
            FileOpen(10, Dateiname, OpenMode.Output)

            ' The optimiser receives full paths to the model's .wgt and .dsc files, built from the
            ' model path and application name.
            OptPath = model1.path & "\" & model1.applicationname
            PrintLine(10, OptPath & ".wgt")
            PrintLine(10, OptPath & ".dsc")

            ' PrintLine writes plain text such as counts and paths. WriteLine delimits its fields,
            ' quotes strings and always uses a period as the decimal separator, so reals and names
            ' go through WriteLine.
            PrintLine(10, Kostenschalter)
            If Kostenschalter > 0 Then
                PrintLine(10, KostenFile)
                WriteLine(10, SollKosten)
                ' Two penalty slots are written from one weighting. KostenType -1 writes 0 then
                ' the weighting, 0 writes the weighting twice, and 1 writes the weighting then 0.
                Penalty = 0
                If KostenType >= 0 Then Penalty = KostenGewichtung
                WriteLine(10, Penalty)
                Penalty = 0
                If KostenType <= 0 Then Penalty = KostenGewichtung
                WriteLine(10, Penalty)
            End If


            PrintLine(10, RezGrCount)
            For im = 1 To RezGrCount
                ' One entry per group comes first. Then, group by group, the names of the inputs
                ' whose RGParentIndex points to that group are written, so inputs appear ordered
                ' by group rather than by input index.
                WriteLine(10, RG(im).ZugKomp)
            Next
            With model1.Netz1
                For im = 1 To RezGrCount
                    For iz = 1 To .InputCount
                        If RGParentIndex(iz) = im Then
                            WriteLine(10, .InputNames(iz))
                        End If
                    Next
                Next
                For im = 1 To RezGrCount
                    PrintLine(10, RG(im).ActKomp)
                Next
                For im = 1 To RezGrCount
                    WriteLine(10, RG(im).MinKonz)
                Next
                For im = 1 To RezGrCount
                    WriteLine(10, RG(im).MaxKonz)
                Next

                PrintLine(10, im)
                ' Free inputs are numeric inputs (InputClNum 0) that belong to no group. The
                ' count, names, minima and maxima are written with the same filter in four
                ' separate loops, so the four lists line up entry by entry.
                iz = 0
                For im = 1 To .InputCount
                    If .InputClNum(im) = 0 And RGParentIndex(im) = 0 Then iz = iz + 1
                Next
                PrintLine(10, iz)
                For im = 1 To .InputCount
                    If .InputClNum(im) = 0 And RGParentIndex(im) = 0 Then WriteLine(10, .InputNames(im))
                Next
                For im = 1 To .InputCount
                    If .InputClNum(im) = 0 And RGParentIndex(im) = 0 Then
                        WriteLine(10, FreeInputMin(im))
                    End If
                Next
                For im = 1 To .InputCount
                    If .InputClNum(im) = 0 And RGParentIndex(im) = 0 Then
                        Dim UntereGrenze As Double = FreeInputMin(im)
                        Dim ObereGrenze As Double = FreeInputMax(im)
                        ' A zero-width range is widened before it is written. For example, min =
                        ' max = 5 gives max 5.000005, -5 gives -4.999995, and 0 gives 0.000001.
                        ' FreeInputMax is changed in place, so the widened value is also what
                        ' Button10 saves.
                        If FreeInputMax(im) = FreeInputMin(im) Then
                            If FreeInputMax(im) > 0 Then
                                FreeInputMax(im) = FreeInputMin(im) * 1.000001
                            End If
                            If FreeInputMax(im) < 0 Then
                                FreeInputMax(im) = FreeInputMin(im) * 0.999999
                            End If
                            If FreeInputMax(im) = 0 Then
                                FreeInputMax(im) = 0.000001
                                UntereGrenze = FreeInputMin(im)
                                ObereGrenze = FreeInputMax(im)
                            End If
                        End If
                        UntereGrenze = FreeInputMin(im)
                        ObereGrenze = FreeInputMax(im)
                        WriteLine(10, FreeInputMax(im))
                    End If
                Next

                iz = 0
                For im = 1 To .InputCount
                    ' Class inputs that have no selected class (SelectedClassIndex 0) are listed
                    ' by count and name, separately from the class inputs that are fixed to a
                    ' chosen class.
                    If .InputClNum(im) > 0 And SelectedClassIndex(im) = 0 Then iz = iz + 1
                Next
                PrintLine(10, iz)
                For im = 1 To .InputCount
                    If .InputClNum(im) > 0 And SelectedClassIndex(im) = 0 Then WriteLine(10, .InputNames(im))
                Next

                PrintLine(10, TargetCount)
                For im = 1 To TargetCount
                    WriteLine(10, .OutputNames(TG(im).OutputIndex))
                Next
                ' A numeric target writes its value. A class target stores a class number in
                ' Value, and the matching class name is written instead; for example, Value 2
                ' writes OutputClNames(iz, 2).
                For im = 1 To TargetCount
                    iz = TG(im).OutputIndex
                    If .OutputClNum(iz) = 0 Then
                        WriteLine(10, TG(im).Value)
                    Else
                        DatNam = .OutputClNames(iz, CInt(TG(im).Value))
                        WriteLine(10, DatNam)
                    End If
                Next
                ' Targets use the same two-slot penalty split as the cost weighting, driven by the
                ' sign of TG(im).Type.
                For im = 1 To TargetCount
                    Penalty = 0
                    If TG(im).Type >= 0 Then Penalty = TG(im).Penalty
                    WriteLine(10, Penalty)
                Next
                For im = 1 To TargetCount
                    Penalty = 0
                    If TG(im).Type <= 0 Then Penalty = TG(im).Penalty
                    WriteLine(10, Penalty)
                Next

                ' One value is written per network input. Numeric inputs get the constant 1.0, and
                ' class inputs get the name of their selected class, falling back to class 1 when
                ' none is selected.
                MinKonz = 1.0#
                For im = 1 To .InputCount
                    If .InputClNum(im) = 0 Then
                        WriteLine(10, MinKonz)
                    Else
                        iz = SelectedClassIndex(im)
                        If iz = 0 Then iz = 1
                        WriteLine(10, .InputClNames(im, iz))
                    End If
                Next

                PrintLine(10, IterCountMax)
                PrintLine(10, ExchangeCountMax)
                WriteLine(10, EpsGradient)
                WriteLine(10, ReductionMin)
                WriteLine(10, KontiEinfluss)

                PrintLine(10, StartMode)
                ' The .ptp path is written only for start modes 1 and 2; mode 0 writes just the
                ' mode number.
                If StartMode <> 0 Then
                    OptPath = model1.path & "\" & model1.applicationname
                    PrintLine(10, OptPath & ".ptp")
                End If

                WriteLine(10, GesamtKonzentration)
            End With

            FileClose(10)

            i = ProgPath & "\nnopt.exe"
            ' The working directory is switched to the install directory before launch. Both paths
            ' are quoted so that spaces survive, and Wait = True blocks the form until nnopt.exe
            ' exits.
            ChDir(ProgPath)
            CommandLine = """" & i & """ """ & WorkDir & """"
            Shell(CommandLine, AppWinStyle.NormalFocus, True)

            With model1.Netz1
                ' The result arrays are reallocated before reading, which discards the previous
                ' run's values.
                ReDim Xin(.InputCount)
                ReDim Yout(.OutputCount)
                ReDim PredError(.OutputCount)
                ReDim PredErrorBase(.OutputCount)

                i = WorkDir & "\nnoptout.dat"
                ' When CheckUpdate reports False, the handler leaves without reading the file, and
                ' the grids keep their old contents.
                If CheckUpdate(i) = False Then Exit Sub
                FileOpen(10, i, OpenMode.Input)
                ' The read order must mirror the optimiser's output: one value per output, then
                ' one per input, then Reduktion, the cost only when the cost option is on, and
                ' finally ZFStart and ZFEnde. Numeric entries pass through a Double before being
                ' stored; class entries are read straight into the array element.
                For im = 1 To .OutputCount
                    If .OutputClNum(im) = 0 Then
                        Input(10, Penalty)
                        Yout(im) = Penalty
                    Else
                        Input(10, Yout(im))
                    End If
                Next
                For im = 1 To .InputCount
                    If .InputClNum(im) = 0 Then
                        Input(10, Penalty)
                        Xin(im) = Penalty
                    Else
                        Input(10, Xin(im))
                    End If
                Next
                Input(10, Reduktion)
                If Kostenschalter = 1 Then
                    Input(10, IstKosten)
                End If

                Input(10, ZFStart)
                Input(10, ZFEnde)
                FileClose(10)

                ErgebnisAusgabe()
                ' Switches to the sixth tab, where the result grids are. The grid selections are
                ' cleared so that no cell appears preselected.
                TabControl1.SelectedIndex = 5
                DGV5.ClearSelection()
                DGV6.ClearSelection()
                DGV7.ClearSelection()

            End With

        Catch ex As Exception
            ' The file is closed under its own Try because the error may have occurred before file
            ' 10 was opened or after it was closed.
            MsgBox(ex.Message)
            Try
                FileClose(10)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Fills the three result grids and the summary text boxes from Xin, Yout and the scalar
    ''' results that Button9 read.
    ''' </summary>
    Private Sub ErgebnisAusgabe()
        Dim ij, isum As Integer

        ' Xin and Yout are passed together with the two error arrays; PredError supplies the last
        ' DGV7 column and PredErrorBase its colour.
        model1.Netz1.NNFunctionError(Xin, Yout, PredError, PredErrorBase)

        ' The first pass counts grouped inputs above GrenzKonz to size the grid, and the second
        ' pass fills rows with the identical test. If the two tests ever differ, the grid is
        ' either short of rows or left with blank ones.
        isum = 0
        For ij = 1 To model1.Netz1.InputCount
            If RGParentIndex(ij) > 0 Then
                If CDbl(Xin(ij)) > GrenzKonz Then isum = isum + 1
            End If
        Next
        With DGV5
            .RowCount = isum
            .ColumnCount = 3
            .Columns(0).Name = All_Labels(4175, Language)
            .Columns(1).Name = All_Labels(4188, Language)
            .Columns(2).Name = All_Labels(4189, Language)
            .Columns(0).Width = 65
            .Columns(1).Width = 200
            ' Only columns from index 2 onward get the narrow width; with three columns, this
            ' affects column 2 alone.
            For ij = 2 To .ColumnCount - 1
                .Columns(ij).Width = 85
            Next


            isum = 0
            For ij = 1 To model1.Netz1.InputCount
                If RGParentIndex(ij) > 0 Then
                    If CDbl(Xin(ij)) > GrenzKonz Then
                        isum = isum + 1
                        DGV5.Rows(isum - 1).Cells(0).Value = isum
                        DGV5.Rows(isum - 1).Cells(1).Value = model1.Netz1.InputNames(ij)
                        DGV5.Rows(isum - 1).Cells(2).Value = Sformat(CDbl(Xin(ij)), 3)
                    End If
                End If

            Next
        End With

        With DGV6
            ' FreeCount must equal the number of inputs with RGParentIndex 0, because one row is
            ' filled for each such input, numbered from 1 in input order.
            .RowCount = FreeCount
            .ColumnCount = 3
            .Columns(0).Name = All_Labels(4175, Language)
            .Columns(1).Name = All_Labels(4190, Language)
            .Columns(2).Name = All_Labels(4191, Language)
            .Columns(0).Width = 65
            .Columns(1).Width = 200
            For ij = 2 To .ColumnCount - 1
                .Columns(ij).Width = 85
            Next


            isum = 0
            For ij = 1 To model1.Netz1.InputCount
                If RGParentIndex(ij) = 0 Then
                    isum = isum + 1
                    DGV6.Rows(isum - 1).Cells(0).Value = isum
                    DGV6.Rows(isum - 1).Cells(1).Value = model1.Netz1.InputNames(ij)
                    ' Numeric values are formatted to three places, while class inputs show the
                    ' stored class value as it is.
                    If model1.Netz1.InputClNum(ij) = 0 Then
                        DGV6.Rows(isum - 1).Cells(2).Value = Sformat(CDbl(Xin(ij)), 3)
                    Else
                        DGV6.Rows(isum - 1).Cells(2).Value = Xin(ij)
                    End If
                End If

            Next
        End With

        With DGV7
            .RowCount = model1.Netz1.OutputCount
            .ColumnCount = 4
            .Columns(0).Name = All_Labels(4175, Language)
            .Columns(1).Name = All_Labels(4192, Language)
            .Columns(2).Name = All_Labels(4191, Language)
            .Columns(3).Name = All_Labels(4193, Language)
            .Columns(0).Width = 65
            .Columns(1).Width = 200
            For ij = 2 To .ColumnCount - 1
                .Columns(ij).Width = 85
            Next


            For ij = 1 To model1.Netz1.OutputCount
                DGV7.Rows(ij - 1).Cells(0).Value = ij
                DGV7.Rows(ij - 1).Cells(1).Value = model1.Netz1.OutputNames(ij)
                If model1.Netz1.OutputClNum(ij) = 0 Then
                    DGV7.Rows(ij - 1).Cells(2).Value = Sformat(CDbl(Yout(ij)), 3)
                Else
                    DGV7.Rows(ij - 1).Cells(2).Value = Yout(ij)
                End If
                DGV7.Rows(ij - 1).Cells(3).Value = Sformat(PredError(ij), 3)
                ' The colours are applied in ascending thresholds, and each later test overrides
                ' the one before. For example, PredErrorBase 4 ends yellow, 3 stays coral, 7 turns
                ' lime green, and 0 or below stays red.
                DGV7.Rows(ij - 1).Cells(3).Style.BackColor = Color.Red
                If PredErrorBase(ij) > 0 Then DGV7.Rows(ij - 1).Cells(3).Style.BackColor = Color.Coral
                If PredErrorBase(ij) > 3 Then DGV7.Rows(ij - 1).Cells(3).Style.BackColor = Color.Yellow
                If PredErrorBase(ij) > 6 Then DGV7.Rows(ij - 1).Cells(3).Style.BackColor = Color.LimeGreen
            Next

        End With

        TextBox10.Text = Sformat(ZFStart, 4)
        TextBox11.Text = Sformat(Reduktion, 4)
        TextBox12.Text = Sformat(ZFEnde, 4)

        ' The cost box is hidden by default and shown only for a run with the cost option, with
        ' the actual cost beside the target cost.
        GroupBox8.Visible = False
        If Kostenschalter = 1 Then
            GroupBox8.Visible = True
            TextBox22.Text = Sformat(IstKosten, 3)
            TextBox23.Text = SollKosten
        End If

    End Sub

    ''' <summary>
    ''' Saves the optimisation settings to a .opti text file, one value per line. Unlike Button9,
    ''' the text fields are copied without any numeric validation.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim Dateiname As String
        Dim iz As Integer
        Dim SFD As New SaveFileDialog

        Try

            Kostenschalter = 0
            If RadioButton1.Checked = True Then
                Kostenschalter = 1
                KostenType = ListBox5.SelectedIndex - 1
                SollKosten = TextBox20.Text
                KostenFile = TextBox19.Text
                KostenGewichtung = TextBox21.Text
            End If

            IterCountMax = TextBox24.Text
            ExchangeCountMax = TextBox25.Text
            EpsGradient = TextBox26.Text
            ReductionMin = TextBox27.Text
            KontiEinfluss = TextBox28.Text
            GrenzKonz = TextBox29.Text
            StartMode = 0
            If RadioButton4.Checked = True Then
                StartMode = 1
            End If
            If RadioButton5.Checked = True Then
                StartMode = 2
            End If

            ' The dialog proposes the model's own path and name with the .opti extension. Language
            ' 4 switches the filter text to English, and cancelling returns without writing.
            Dateiname = model1.path & "\" & model1.applicationname & ".opti"
            SFD.FileName = Dateiname
            SFD.Filter = "Optimiererfiles (*.opti)|*.opti|Alle Dateien (*.*)|*.*"
            If Language = 4 Then SFD.Filter = "Optimization Files (*.opti)|*.opti|All Files (*.*)|*.*"
            If SFD.ShowDialog(Me) = DialogResult.OK Then
                Dateiname = SFD.FileName
            Else
                Return
            End If

            Dim sw As New StreamWriter(Dateiname)

            ' The file starts with a fixed first line. Six lines follow for each recipe group,
            ' preceded by the group count.
            sw.WriteLine("NNTool_2007_Opti")

            sw.WriteLine(RezGrCount)
            For iz = 1 To RezGrCount
                sw.WriteLine(RG(iz).Name)
                sw.WriteLine(RG(iz).ZugKomp)
                sw.WriteLine(RG(iz).ActKomp)
                sw.WriteLine(RG(iz).MinKonz)
                sw.WriteLine(RG(iz).MaxKonz)
                sw.WriteLine(RG(iz).Color)
            Next


            ' No count is written before the per-input block. A reader has to know the network's
            ' InputCount to consume four lines per input.
            For iz = 1 To model1.Netz1.InputCount
                sw.WriteLine(RGParentIndex(iz))
                sw.WriteLine(SelectedClassIndex(iz))
                sw.WriteLine(FreeInputMin(iz))
                sw.WriteLine(FreeInputMax(iz))
            Next

            sw.WriteLine(FreeCount)
            sw.WriteLine(TargetCount)

            For iz = 1 To TargetCount
                sw.WriteLine(TG(iz).OutputIndex)
                sw.WriteLine(TG(iz).Type)
                sw.WriteLine(TG(iz).Value)
                sw.WriteLine(TG(iz).Penalty)
            Next

            sw.WriteLine(IterCountMax)
            sw.WriteLine(ExchangeCountMax)
            sw.WriteLine(EpsGradient)
            sw.WriteLine(ReductionMin)
            sw.WriteLine(KontiEinfluss)
            sw.WriteLine(GrenzKonz)
            sw.WriteLine(StartMode)
            ' GesamtKonzentration is not re-read from TextBox15 here, so the value saved is
            ' whatever the field held from the last run or from elsewhere.
            sw.WriteLine(GesamtKonzentration)
            sw.WriteLine(Kostenschalter)
            sw.WriteLine(KostenType)
            sw.WriteLine(KostenFile)
            sw.WriteLine(KostenGewichtung)
            sw.WriteLine(SollKosten)

            sw.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
