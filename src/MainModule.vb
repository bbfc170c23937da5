' Holds the program-wide state and the start-up sequence: one shared model object, the main MDI
' window, references and counters for the child forms, user defaults, the label table and the
' recent-files list. main reads the defaults file, then the label file, then the recent-files
' list. It may show SelectLanguageForm on a first start, copies the example folder and prepares
' the MDI window. When exactly one command-line argument is given, main opens it according to its
' extension before showing the window modally. ReadDefaults and WriteDefaults share one field
' order in defaults.def, so the two must change together; labels are looked up as
' All_Labels(number, Language).
Imports System.IO

Module MainModule

    Public Version As String = "Version 2024.1.3.344, Demo"
    ''' <summary>
    ''' Compared with "Demo" in main, where it blocks opening .dsc and .cob files from the command
    ''' line.
    ''' </summary>
    Public VersionType As String = "Demo"
    ''' <summary>
    ''' The single model instance used throughout this module; ReadDefaults, ReadLabels and
    ''' CreateExampleDir take its installverz folder.
    ''' </summary>
    Public model1 As ModelCreator = New ModelCreator()
    ''' <summary>
    ''' Created with the module, so ReadLastApplications can fill its menu items before main shows
    ''' it.
    ''' </summary>
    Public mdi As MDIParent1 = New MDIParent1()

    Public Analyseform1 As AnalyseForm
    Public TRForm As TrainingResultsForm
    Public Kennung As KennungenForm
    Public Options1 As OptionsForm
    Public EFluForm As EinflussPlotForm
    Public EFluAnaForm As EinflussAnalyseForm
    Public MPForm As MischPultForm
    Public OptiForm As OptimierungForm
    Public VPForm As VersuchsPlanungForm
    Public DSForm As DynaSimForm
    Public DBForm As DatenBlattForm
    Public DVForm As DatenVerlaufForm
    Public CCForm As CrossCorrelationsForm
    Public ValiForm As ValidationForm
    Public PFVForm As PatFilesVerkettenForm
    Public MNAForm As MultiNetApplicationForm
    Public OLAForm As OnLineApplicationForm
    Public UMAForm As UserModuleApplicationForm
    Public PGForm As ParameterGlaettenForm
    Public PRForm As PatFilesReduzierenForm
    Public InpOptForm As InputOptimizationForm
    Public TrainManForm As TrainingManagerForm
    Public CLSForm As ClosedLoopSimulationForm
    Public EAIManagerForm As EAI_Manager_Form
    Public DFilterForm As DataFilterForm

    ''' <summary>
    ''' Unlike the other form references, this one is created as soon as the module is.
    ''' </summary>
    Public FWForm As New FehlerWarnungenForm
    Public Analyseformcounter As Integer
    Public TrainingResultsFormCounter As Integer
    Public KennungenFormCounter As Integer
    Public Options1Counter As Integer
    Public EFluFormCounter As Integer
    Public EFluAnaFormCounter As Integer
    Public MPultFormCounter As Integer
    Public OptiFormCounter As Integer
    Public FWFormCounter As Integer
    Public VPFormCounter As Integer
    Public DSFormCounter As Integer
    Public DBFormCounter As Integer
    Public DVFormCounter As Integer
    Public CCFormCounter As Integer
    Public ValiFormCounter As Integer
    Public PFVFormCounter As Integer
    Public MNAFormCounter As Integer
    Public OLAFormCounter As Integer
    Public UMAFormCounter As Integer
    Public PGFormCounter As Integer
    Public PRFormCounter As Integer
    Public InpOptFormCounter As Integer
    Public TrainManFormCounter As Integer
    Public CLSFormCounter As Integer
    Public EAIManagerFormCounter As Integer
    Public DataFilterFormCounter As Integer

    ''' <summary>
    ''' Slots 1 to 10 are read and written by ReadDefaults and WriteDefaults; slot 0 is not used
    ''' there.
    ''' </summary>
    Public Linienfarbe(10) As Integer

    Public LTKonsistenz As Boolean
    Public DefMultiThreading As Boolean
    ''' <summary>
    ''' Filled from defaults.def; the value "None" makes CreateExampleDir replace it with the
    ''' example folder.
    ''' </summary>
    Public DefPath As String
    Public DefApplicationname As String
    ''' <summary>
    ''' Column of All_Labels used for every label lookup; see MultiLanguage.
    ''' </summary>
    Public Language As Integer
    Public defmininnere As Integer
    Public defmaxinnere As Integer
    Public defminlern As Integer
    Public defmaxlern As Integer
    Public defsteplern As Integer
    Public deftestsetanteil As Integer
    Public eingangsparameterfarbe As Integer
    Public ausgangsparameterfarbe As Integer
    Public klassifikatorenfarbe As Integer
    Public nonlinfarbe As Integer
    Public ChartBackFarbe As Integer
    Public AxisFarbe As Integer
    ''' <summary>
    ''' Filled by ReadLabels with rows 1 to 5000 and columns 1 to 5; row and column 0 stay empty.
    ''' </summary>
    Public All_Labels(,) As String
    Public SetPoint() As String

    Public ModusParameterUmlaute As Integer
    Public GrafikModus As Integer

    ''' <summary>
    ''' Recent files in slots 1 to 10, slot 1 the most recent; slot 0 is not used.
    ''' </summary>
    Public LastApps(10) As String
    ''' <summary>
    ''' True unless ReadLastApplications finds and reads the recent-files file; main then shows the
    ''' language dialog.
    ''' </summary>
    Public FirstStart As Boolean
    Public LoadNetFileName As String

    ''' <summary>
    ''' The values of Language: 3 selects the German label column, 4 the English one.
    ''' </summary>
    Public Enum MultiLanguage
        deutsch = 3
        english = 4
    End Enum

    ''' <summary>
    ''' Runs at start-up; because the MDI window is shown with ShowDialog, main returns only when
    ''' that window closes.
    ''' </summary>
    Sub main(ByVal Cmdargs() As String)
        Dim ext As String
        ' ReadDefaults sets Language before any label lookup, and ReadLastApplications decides
        ' FirstStart, which is tested right after.
        ReadDefaults()
        ReadLabels()
        ReadLastApplications()
        If FirstStart Then
            Dim theForm As New SelectLanguageForm
            theForm.ShowDialog()
        End If

        ' Runs after ReadDefaults so that a DefPath of "None" can be replaced by the example
        ' folder.
        CreateExampleDir()

        Analyseformcounter = 0
        TrainingResultsFormCounter = 0
        mdi.Text = "NN-Tool 2024"
        mdi.WindowState = FormWindowState.Maximized
        mdi.SetLabels()
        model1.AbBlenden()

        ' UBound of 0 means exactly one argument; with none (UBound -1) or several, the window
        ' opens empty.
        If UBound(Cmdargs) = 0 Then
            ' The extension is lowercased, so "DATA.PAT" takes the first branch.
            ext = LCase(Extensionfile(Cmdargs(0)))
            If ext = "pat" Or ext = "PAT" Then
                model1.PatFile = Cmdargs(0)
                model1.LoadPatfile()
                model1.DatenBlatt()
            End If
            If ext = "dsc" Or ext = "DSC" Then
                ' In the demo the message is shown and main exits before the MDI window is shown,
                ' which ends the program.
                If VersionType = "Demo" Then
                    MsgBox(All_Labels(246, Language))
                    Exit Sub
                End If
                model1.DscFile = Cmdargs(0)
                model1.NetzLaden()
            End If

            If ext = "cob" Or ext = "COB" Then
                If VersionType = "Demo" Then
                    MsgBox(All_Labels(246, Language))
                    Exit Sub
                End If
                model1.CobFile = Cmdargs(0)
                model1.BatchMode()
            End If
        End If

        mdi.SetHelpFile()
        mdi.ShowDialog()
    End Sub
    ''' <summary>
    ''' Each value is one Input from file number 10 in a fixed order, which is the file format;
    ''' WriteDefaults writes the same order.
    ''' </summary>
    Private Sub ReadDefaults()
        Try

            Dim FolderName As String = FileIO.SpecialDirectories.CurrentUserApplicationData
            Dim FilePath As String = FolderName & "\defaults.def"

            ' The per-user file wins; the copy in the installation folder serves until
            ' WriteDefaults creates the user file.
            If FileIO.FileSystem.FileExists(FilePath) = False Then
                FilePath = model1.installverz & "\defaults.def"
            End If

            FileOpen(10, FilePath, OpenMode.Input)

            'INPUT pathname
            Input(10, DefPath)
            Input(10, DefApplicationname)
            Input(10, Language)
            Input(10, defmininnere)
            Input(10, defmaxinnere)
            Input(10, defminlern)
            Input(10, defmaxlern)
            Input(10, defsteplern)
            Input(10, deftestsetanteil)
            Input(10, eingangsparameterfarbe)
            Input(10, ausgangsparameterfarbe)
            Input(10, klassifikatorenfarbe)
            Input(10, nonlinfarbe)
            Input(10, ChartBackFarbe)
            Input(10, AxisFarbe)
            For i = 1 To 10
                Input(10, Linienfarbe(i))
            Next i

            Input(10, ModusParameterUmlaute)
            Input(10, GrafikModus)
            Input(10, DefMultiThreading)

            ' The last field is optional: a file that ends after DefMultiThreading gets
            ' "LoadNet.xls".
            If Not EOF(10) Then
                Input(10, LoadNetFileName)
            Else
                LoadNetFileName = "LoadNet.xls"
            End If

            FileClose(10)
        Catch ex As Exception
            ' Values read before a failure stay set and the rest keep their previous contents;
            ' closing file number 10 lets later FileOpen calls reuse that number.
            FileClose(10)
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Expects a header line followed by at least 5000 lines of semicolon-separated fields; with no
    ''' Try here, a short file or a line without a semicolon raises an error to the caller.
    ''' </summary>
    Public Sub ReadLabels()
        Dim FilePath As String
        Dim maxlabels As Integer = 5000

        ReDim All_Labels(maxlabels, 5)
        Dim ix As Integer
        Dim txt As String
        Dim teil As String
        Dim index1, index2, index3 As Integer
        Dim i, j As Integer

        FilePath = model1.installverz & "\all_labels.lanx"

        FileOpen(10, FilePath, OpenMode.Input)

        ' Skips the header line.
        txt = LineInput(10)

        For i = 1 To maxlabels
            ix = ix + 1
            txt = LineInput(10)
            index2 = Len(txt)
            ' Example: "12;a;Datei;File;tip" has its first semicolon at position 3, so column 1
            ' gets "12".
            index1 = InStr(1, txt, ";")
            teil = Microsoft.VisualBasic.Left(txt, index1 - 1)
            All_Labels(ix, 1) = teil

            ' Each pass takes the text between the current and the next semicolon; in the example
            ' columns 2 to 4 get "a", "Datei" and "File", leaving index1 on the fourth semicolon
            ' at 16.
            For j = 2 To 4
                index3 = InStr(index1 + 1, txt, ";")
                index2 = index3 - index1 - 1
                teil = Microsoft.VisualBasic.Mid(txt, index1 + 1, index2) 'extrahiert txt2
                All_Labels(ix, j) = teil
                index1 = index3
            Next j

            ' Everything after the fourth semicolon, later semicolons included, becomes column 5;
            ' the 19-character example gives Right(txt, 3) = "tip".
            index2 = Len(txt) - index1
            teil = Microsoft.VisualBasic.Right(txt, index2) 'extrahiert txt2
            All_Labels(ix, 5) = teil 'tooltiptext
        Next i

        FileClose(10)
    End Sub
    ''' <summary>
    ''' stellenzahl picks the decimals: 2 or less gives two, 3 gives three, 4 or more gives four.
    ''' Magnitudes above 100000 or below 0.01 switch to exponent notation, and Format follows the
    ''' current culture's separator. Example: 0.005 with 3 gives "5.000e-03", and 1234.5678 with 2
    ''' gives "1234.57".
    ''' </summary>
    Public Function Sformat(ByVal stringval As Double, ByVal stellenzahl As Integer) As String
        Dim absval As Double
        Dim dblstringval As Double = CDbl(stringval)
        ' Kept only for zero with a stellenzahl other than 2, 3 or 4, giving the plain conversion
        ' "0".
        Sformat = stringval
        If dblstringval = 0.0# Then
            If stellenzahl = 2 Then Sformat = Format(dblstringval, "0.00")
            If stellenzahl = 3 Then Sformat = Format(dblstringval, "0.000")
            If stellenzahl = 4 Then Sformat = Format(dblstringval, "0.0000")
        Else
            absval = Math.Abs(dblstringval)
            If stellenzahl <= 2 Then
                If absval > 100000 Or absval < 0.01 Then
                    Sformat = Format(dblstringval, "0.00e+00")
                Else
                    Sformat = Format(dblstringval, "0.00")
                End If
            End If
            If stellenzahl = 3 Then
                If absval > 100000 Or absval < 0.01 Then
                    Sformat = Format(dblstringval, "0.000e+00")
                Else
                    Sformat = Format(dblstringval, "0.000")
                End If
            End If
            If stellenzahl >= 4 Then
                If absval > 100000 Or absval < 0.01 Then
                    Sformat = Format(dblstringval, "0.0000e+00")
                Else
                    Sformat = Format(dblstringval, "0.0000")
                End If
            End If
        End If
    End Function
    Public Function XFormat(ByVal stringval As Double, ByVal stellenzahl As Integer) As Double
        ' Rounds by formatting and parsing back in the same culture: 3.14159 with 2 gives 3.14,
        ' and 123456 with 2 goes through "1.23e+05" to 123000.
        XFormat = CDbl(Sformat(stringval, stellenzahl))
    End Function
    ''' <summary>
    ''' Gives the grid one column per name, headed by it.
    ''' </summary>
    Public Sub Spalten(ByVal Gitter As DataGridView, ByVal ParamArray Namen() As String)
        ' Setting ColumnCount first adds or removes columns so that exactly indices 0 to Length-1
        ' exist before they are named.
        Gitter.ColumnCount = Namen.Length
        For j As Integer = 0 To Namen.Length - 1
            Gitter.Columns(j).Name = Namen(j)
        Next
    End Sub
    Private Sub ReadLastApplications()
        Dim i As Integer
        ' Stays True when the file is missing or reading it fails before the end.
        FirstStart = True
        Try
            Dim FolderName As String = FileIO.SpecialDirectories.CurrentUserApplicationData
            Dim FilePath As String = FolderName & "\LastApplications.ini"

            If (System.IO.File.Exists(FilePath)) Then
                Dim myreader As StreamReader = New StreamReader(FilePath)
                For i = 1 To 10
                    ' A file with fewer than ten lines leaves Nothing in the later slots, which VB
                    ' string comparison treats like "", so ShowLastApplications keeps them hidden.
                    LastApps(i) = myreader.ReadLine()
                Next
                myreader.Close()
                FirstStart = False
            Else

                For i = 1 To 10
                    LastApps(i) = ""
                Next
                ' Creates the file with ten empty lines, so the next start is not a first start if
                ' this write succeeds.
                WriteLastApplications()
            End If
            ShowLastApplications()
        Catch

        End Try


    End Sub
    ''' <summary>
    ''' Overwrites the per-user file with exactly ten lines, slot 1 first; errors are ignored.
    ''' </summary>
    Public Sub WriteLastApplications()
        Dim i As Integer
        Try
            Dim FolderName As String = FileIO.SpecialDirectories.CurrentUserApplicationData
            Dim FilePath As String = FolderName & "\LastApplications.ini"

            Dim mywriter As StreamWriter = New StreamWriter(FilePath)
            For i = 1 To 10
                mywriter.WriteLine(LastApps(i))
            Next
            mywriter.Close()

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Moves DscFileName to slot 1 and keeps the others in order; a new name pushes every entry
    ''' down one slot and drops slot 10.
    ''' </summary>
    Public Sub NewLastApplication(ByVal DscFileName As String)
        Dim i, index As Integer
        Dim IsNewEntry As Boolean
        Try
            IsNewEntry = True
            For i = 1 To 10
                ' If the name occurs more than once, index ends on the later slot.
                If LastApps(i) = DscFileName Then
                    IsNewEntry = False
                    index = i
                End If
            Next
            If IsNewEntry = True Then

                ' Copies from the bottom up (10 from 9, then 9 from 8) so each source is read
                ' before it is overwritten.
                For i = 1 To 9
                    LastApps(11 - i) = LastApps(10 - i)
                Next
            Else
                ' Only the slots above the old position move down, covering the old entry: with A,
                ' B, C and C reopened, slot 3 gets B, slot 2 gets A, then C goes to slot 1, giving
                ' C, A, B.
                For i = 1 To index - 1
                    LastApps(index + 1 - i) = LastApps(index - i)
                Next
            End If
            LastApps(1) = DscFileName

            WriteLastApplications()
            ShowLastApplications()
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Sets all ten menu texts but only ever makes items visible; an item for an empty slot keeps
    ''' the visibility it already had. The separator appears together with the first entry.
    ''' </summary>
    Public Sub ShowLastApplications()
        With mdi
            .LF1ToolStripMenuItem.Text = LastApps(1)
            If LastApps(1) <> "" Then
                .LF1ToolStripMenuItem.Visible = True
                .ToolStripSeparator19.Visible = True
            End If
            .LF2ToolStripMenuItem.Text = LastApps(2)
            If LastApps(2) <> "" Then .LF2ToolStripMenuItem.Visible = True
            .LF3ToolStripMenuItem.Text = LastApps(3)
            If LastApps(3) <> "" Then .LF3ToolStripMenuItem.Visible = True
            .LF4ToolStripMenuItem.Text = LastApps(4)
            If LastApps(4) <> "" Then .LF4ToolStripMenuItem.Visible = True
            .LF5ToolStripMenuItem.Text = LastApps(5)
            If LastApps(5) <> "" Then .LF5ToolStripMenuItem.Visible = True
            .LF6ToolStripMenuItem.Text = LastApps(6)
            If LastApps(6) <> "" Then .LF6ToolStripMenuItem.Visible = True
            .LF7ToolStripMenuItem.Text = LastApps(7)
            If LastApps(7) <> "" Then .LF7ToolStripMenuItem.Visible = True
            .LF8ToolStripMenuItem.Text = LastApps(8)
            If LastApps(8) <> "" Then .LF8ToolStripMenuItem.Visible = True
            .LF9ToolStripMenuItem.Text = LastApps(9)
            If LastApps(9) <> "" Then .LF9ToolStripMenuItem.Visible = True
            .LF10ToolStripMenuItem.Text = LastApps(10)
            If LastApps(10) <> "" Then .LF10ToolStripMenuItem.Visible = True
        End With

    End Sub
    ''' <summary>
    ''' Opening the file for writing replaces its contents with a test line; the result is False
    ''' when that works and True, after showing the error, when it fails.
    ''' </summary>
    Public Function CheckWriteProtection(ByVal filename As String) As Boolean
        Try
            Dim mywriter As IO.StreamWriter = New StreamWriter(filename)
            mywriter.WriteLine("Test Write Protection!")
            mywriter.Close()
            CheckWriteProtection = False
        Catch ex As Exception
            CheckWriteProtection = True
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Counts commas and dots in every line after the first and warns with label 255 when the more
    ''' frequent character differs from the culture's separator. The warning needs more than 5 of
    ''' them and more than one per ten lines: 100 lines with 300 commas and 10 dots under a dot
    ''' culture warn. Errors are ignored.
    ''' </summary>
    Public Function CorrectDecimalSeparator(ByVal filename As String) As Boolean
        Dim myreader As IO.StreamReader
        Dim zeile As String
        Dim index1, count1, count2, i As Integer
        Dim comma As String
        Dim seperator As String
        Dim maxim As Integer

        Try
            myreader = New StreamReader(filename)
            zeile = myreader.ReadLine
            count1 = 0
            count2 = 0
            i = 0
            Do
                zeile = myreader.ReadLine
                i = i + 1
                index1 = 1
                ' The loop runs once per match plus once for the final miss, hence the subtraction
                ' afterwards; the search starts at position 2, so a character at the very start of
                ' a line is not counted.
                Do While index1 > 0
                    index1 = InStr(index1 + 1, zeile, ",")
                    count1 = count1 + 1
                Loop
                count1 = count1 - 1
                index1 = 1
                Do While index1 > 0
                    index1 = InStr(index1 + 1, zeile, ".")
                    count2 = count2 + 1
                Loop
                count2 = count2 - 1
            Loop Until myreader.EndOfStream = True
            myreader.Close()

            comma = ","
            maxim = count1
            If count2 > count1 Then
                comma = "."
                maxim = count2
            End If
            ' Formatting zero as "0.0" in the current culture and taking its second character
            ' gives the culture's decimal separator.
            seperator = String.Format("{0:0.0}", 0)(1)
            If comma <> seperator And maxim > 0.1 * i And maxim > 5 Then
                MsgBox(All_Labels(255, Language) & filename, MsgBoxStyle.Critical)
            End If
        Catch

        End Try
    End Function
    ''' <summary>
    ''' Counts the same way as CorrectDecimalSeparator, but only inside numeric, non-date fields of
    ''' the semicolon-separated data lines, and returns the separator instead of warning. A tie goes
    ''' to comma.
    ''' </summary>
    Public Function DetermineDecSep(ByVal filename As String) As String
        Dim myreader As IO.StreamReader
        Dim zeile As String
        Dim adl As String
        Dim index1, j, i, count1, count2, maxim, minim As Integer
        Dim decsep As String

        Try
            myreader = New StreamReader(filename)
            zeile = myreader.ReadLine
            count1 = 0
            count2 = 0
            i = 0
            Do
                zeile = myreader.ReadLine
                i = i + 1
                adl = ""
                ' Example: when "1.5" and "2.5" count as numeric, "1.5;2.5;abc" keeps "1.52.5",
                ' adding two dots and no commas. A file with only a header leaves zeile Nothing
                ' here, which ends in the Catch.
                Dim array1() As String = zeile.Split(";"c)

                For j = 0 To array1.GetUpperBound(0)
                    If IsNumeric(array1(j)) And IsDate(array1(j)) = False Then
                        adl = adl + array1(j)
                    End If
                Next

                index1 = 1
                Do While index1 > 0
                    index1 = InStr(index1 + 1, adl, ",")
                    count1 = count1 + 1
                Loop
                count1 = count1 - 1
                index1 = 1
                Do While index1 > 0
                    index1 = InStr(index1 + 1, adl, ".")
                    count2 = count2 + 1
                Loop
                count2 = count2 - 1
            Loop Until myreader.EndOfStream = True
            myreader.Close()

            decsep = ","
            maxim = count1
            ' A tie above zero takes the comma branch and then prompts below, because minim equals
            ' maxim.
            If count2 > count1 Then
                decsep = "."
                maxim = count2
                minim = count1
            Else
                decsep = ","
                maxim = count1
                minim = count2
            End If
            DetermineDecSep = decsep
            ' Asks the user when the less frequent character exceeds 5% of the more frequent one.
            ' For example, 200 commas and 15 dots prompt, with the culture's separator as default.
            ' A typed Dot or Comma is turned into its character; cancelling the prompt returns "".
            If minim > 0.05 * maxim And maxim > 0 Then
                DetermineDecSep = InputBox("Decimal Separator couldn't be determined. Please specify Dot or Comma: ", "Decimal Separator in .pat-File", String.Format("{0:0.0}", 0)(1))
                If String.Equals(DetermineDecSep.Trim(), "Comma", StringComparison.OrdinalIgnoreCase) Then
                    DetermineDecSep = ","
                ElseIf String.Equals(DetermineDecSep.Trim(), "Dot", StringComparison.OrdinalIgnoreCase) Then
                    DetermineDecSep = "."
                End If
            End If
            ' Applied last, so when no separator was counted the culture's value replaces the
            ' comma.
            If maxim = 0 Then DetermineDecSep = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Catch
            ' myreader is Nothing when the file could not be opened.
            If myreader IsNot Nothing Then myreader.Close()
            DetermineDecSep = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Try
    End Function
    ''' <summary>
    ''' Copies the example folder from the installation folder into the user's Documents folder when
    ''' no folder of that name exists there, without overwriting files. A DefPath of "None" becomes
    ''' the target even when nothing was copied.
    ''' </summary>
    Private Sub CreateExampleDir()
        Dim path1, path2 As String
        Dim sourcedir As String = ""
        Dim targetdir As String

        Try
            path1 = model1.installverz
            path2 = FileIO.SpecialDirectories.MyDocuments
            sourcedir = path1 & "\NN-Tool"
            targetdir = path2 & "\NN-Tool"
            If FileIO.FileSystem.DirectoryExists(targetdir) = False Then
                FileIO.FileSystem.CopyDirectory(sourcedir, targetdir, False)
            End If
            If DefPath = "None" Then
                DefPath = targetdir
            End If

        Catch ex As Exception
            ' On any failure the same steps are tried with a fixed folder on drive C; if that
            ' fails too, the user is asked to copy the folder by hand.
            Try
                path1 = model1.installverz
                path2 = "C:\Velvirel Software"
                sourcedir = path1 & "\NN-Tool"
                targetdir = path2 & "\NN-Tool"
                If FileIO.FileSystem.DirectoryExists(targetdir) = False Then
                    FileIO.FileSystem.CopyDirectory(sourcedir, targetdir, False)
                End If
                If DefPath = "None" Then
                    DefPath = targetdir
                End If
            Catch
                MsgBox("Creation of example directory failed." & vbNewLine & "You should manually copy NN-Tool example directory: " & vbNewLine & vbNewLine & sourcedir & vbNewLine & vbNewLine & "to a working directory on you hard disk!")
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Returns everything before the last backslash or slash, for example "C:\data\x.pat" gives "C:\data". A
    ''' name without a backslash gives "".
    ''' </summary>
    Public Function PathFile(ByVal filen As String) As String
        Dim index4, index5 As Integer
        index5 = 1
        Do While index5 > 0
            index4 = index5
            index5 = InStr(index5 + 1, filen.Replace("/", "\"), "\")
        Loop
        ' Replace keeps the length, so positions found in the slash-normalized copy fit the
        ' original; because the search starts at position 2, "\x" also gives "".
        PathFile = Microsoft.VisualBasic.Left(filen, index4 - 1)
    End Function
    ''' <summary>
    ''' Returns the name between the last backslash (or slash) and the last dot, for example "C:\data\run1.dsc"
    ''' gives "run1". It gives "" when no dot follows the last backslash.
    ''' </summary>
    Public Function AppFile(ByVal filen As String) As String
        Dim index4, index5, index6 As Integer
        AppFile = ""
        Try
            ' Unlike PathFile, this search starts at position 1, so a leading backslash is found.
            index5 = InStr(1, filen.Replace("/", "\"), "\")

            Do While index5 > 0
                index4 = index5
                index5 = InStr(index5 + 1, filen.Replace("/", "\"), "\")
            Loop
            ' LastIndexOf is 0-based and index4 is a 1-based position, so their difference is the
            ' name's length: in "C:\data\run1.dsc" the dot is at 12 and the backslash at 8, giving
            ' Mid(filen, 9, 4) = "run1". Without a backslash index4 is 0, so "run1.dsc" gives
            ' "run1".
            index6 = filen.LastIndexOf("."c) - index4
            AppFile = ""
            If index6 >= 0 Then
                AppFile = Microsoft.VisualBasic.Mid(filen, index4 + 1, index6)
            End If
        Catch

        End Try

    End Function
    Public Function Extensionfile(ByVal filen As String) As String
        ' main lowercases this result itself before comparing extensions.
        Return NNToolNet.Extensionfile(filen)
    End Function

    ''' <summary>
    ''' Writes only to the per-user application data folder, one value per line, in the order
    ''' ReadDefaults reads them, with LoadNetFileName last.
    ''' </summary>
    Sub WriteDefaults()
        Dim i As Integer
        Try

            Dim FolderName As String = FileIO.SpecialDirectories.CurrentUserApplicationData
            Dim FilePath As String = FolderName & "\defaults.def"

            FileOpen(10, FilePath, OpenMode.Output)

            PrintLine(10, DefPath)
            PrintLine(10, DefApplicationname)
            PrintLine(10, Language)
            PrintLine(10, defmininnere)
            PrintLine(10, defmaxinnere)
            PrintLine(10, defminlern)
            PrintLine(10, defmaxlern)
            PrintLine(10, defsteplern)
            PrintLine(10, deftestsetanteil)
            PrintLine(10, eingangsparameterfarbe)
            PrintLine(10, ausgangsparameterfarbe)
            PrintLine(10, klassifikatorenfarbe)
            PrintLine(10, nonlinfarbe)
            PrintLine(10, ChartBackFarbe)
            PrintLine(10, AxisFarbe)

            For i = 1 To 10
                PrintLine(10, Linienfarbe(i))
            Next i

            PrintLine(10, ModusParameterUmlaute)
            PrintLine(10, GrafikModus)
            PrintLine(10, DefMultiThreading)
            PrintLine(10, LoadNetFileName)

            FileClose(10)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


End Module
