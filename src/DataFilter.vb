' Loads a semicolon-separated data file whose first line holds the parameter names, keeps every
' cell as text in the 1-based RawData grid, and lets a set of filters blank out cells or whole
' rows or mark whole parameters as excluded. The expected order is OpenRawDatafile first, which
' calls DetermineDecSep and sizes all arrays; after that any number of filters, each of which
' refreshes the statistics through Analyse before deciding. Finally WriteCleanFile keeps only
' parameters whose Status is still 0, writes them to a new file and reloads it into the
' application. Status is only ever set to 1 in this class, so exclusions build up across filter
' calls.
Imports System.IO

Public Class DataFilter

    ''' <summary>
    ''' Per-column statistics and filter state. RawDataParameters and CleanParameters both use this
    ''' structure, starting at index 1.
    ''' </summary>
    Public Structure Parameter
        Public Name As String
        Public Min As Double
        Public Max As Double
        Public Mean As Double
        Public StdDev As Double
        ''' <summary>
        ''' Number of cells in the column that passed IsNumeric in the last Analyse run.
        ''' </summary>
        Public CompleteCount As Integer
        Public MaxAbsCorr As Double
        ''' <summary>
        ''' Largest number of rows in which this column and one other column were both numeric, as
        ''' set by CorrelationFilter.
        ''' </summary>
        Public MaxCorrPairs As Integer
        ''' <summary>
        ''' 0 means the column is kept; each filter and DetermineCleanParameters set it to 1 to drop
        ''' the column from the clean file.
        ''' </summary>
        Public Status As Integer
        ''' <summary>
        ''' In RawDataParameters this is the column's position in CleanParameters; in
        ''' CleanParameters it points back to the RawData column.
        ''' </summary>
        Public ReferenceIndex As Integer
    End Structure

    Public RawDataFileName As String
    Public RawDataFileDecimalSeparator As String
    Public CleanDataFileName As String
    Public ErrorMessage As String

    Public RecordIdent As Boolean

    ''' <summary>
    ''' Rows and columns start at 1. An empty string marks a missing or filtered value, and every
    ''' numeric check in this class relies on that.
    ''' </summary>
    Public RawData(,) As String
    ''' <summary>
    ''' Element 0 holds the header of the identifier column; elements from 1 on hold each row's
    ''' identifier.
    ''' </summary>
    Public RecordIdents() As String
    ''' <summary>
    ''' Filled by Analyse with each cell's value, or NaN where the cell is not numeric.
    ''' </summary>
    Private RawDataNum(,) As Double
    Public RawDataParameters() As Parameter
    Public RawDataParameterCount As Integer

    Public CleanParameters() As Parameter
    Public CleanParameterCount As Integer

    Public RawDataLinesCount As Integer

    ''' <summary>
    ''' Pearson coefficients between columns, symmetric, with 1 on the diagonal; CorrPairMatrix
    ''' holds how many rows went into each value.
    ''' </summary>
    Public CorrMatrix(,) As Double
    Public CorrPairMatrix(,) As Integer


    ''' <summary>
    ''' Guesses whether the file uses comma or dot as decimal mark by counting both characters in
    ''' the numeric fields of all data lines. It falls back to the current culture's separator on
    ''' any error, on no evidence, or asks the user when both marks occur.
    ''' </summary>
    Public Function DetermineDecSep(ByVal filename As String) As String
        Dim dataflow As StreamReader = Nothing

        Try

            dataflow = New StreamReader(filename)
            Dim s As String
            Dim component() As String
            Dim line As String
            Dim i, j As Integer
            Dim DotCounter As Integer
            Dim CommaCounter As Integer
            Dim LineCounter As Integer
            Dim DecSepChar As String
            Dim DecSepFreq As Integer
            Dim OtherDecSepFreq As Integer

            ' The header line is read and thrown away, so only data lines are counted.
            s = dataflow.ReadLine
            DotCounter = 0
            CommaCounter = 0
            LineCounter = 0

            Do
                line = dataflow.ReadLine
                LineCounter = LineCounter + 1
                s = ""

                ' Only fields that pass IsNumeric and are not dates are joined, so dates or free
                ' text cannot skew the count.
                component = line.Split(";")
                For i = 0 To component.GetUpperBound(0)
                    If IsNumeric(component(i)) And Not (IsDate(component(i))) Then
                        s = s & component(i)
                    End If
                Next

                ' Each search starts one position after the previous hit, and the loop runs once
                ' more than the hits found, so the decrement afterwards gives the count for this
                ' line. For s = "1,52,0" the hits are at 2 and 5, then 0; the loop runs three
                ' times, and the counter grows by 2.
                j = 1
                Do While j > 0
                    j = InStr(j + 1, s, ",")
                    CommaCounter = CommaCounter + 1
                Loop
                CommaCounter = CommaCounter - 1

                j = 1
                Do While j > 0
                    j = InStr(j + 1, s, ".")
                    DotCounter = DotCounter + 1
                Loop
                DotCounter = DotCounter - 1

            Loop Until dataflow.EndOfStream

            dataflow.Close()

            ' The more frequent mark wins, and a tie goes to comma. For example, 40 dots and 3
            ' commas gives dot.
            DecSepChar = ","
            DecSepFreq = CommaCounter
            If DotCounter > CommaCounter Then
                DecSepChar = "."
                DecSepFreq = DotCounter
                OtherDecSepFreq = CommaCounter
            Else
                DecSepChar = ","
                DecSepFreq = CommaCounter
                OtherDecSepFreq = DotCounter
            End If

            DetermineDecSep = DecSepChar

            ' The result is ambiguous when the rarer mark appears more than 5% as often as the
            ' winner. With 100 dots and 6 commas, 6 > 5, so the user is asked.
            If OtherDecSepFreq > 0.05 * DecSepFreq And DecSepFreq > 0 Then
                ' The default answer is character 1 of zero formatted as "0.0", which is the
                ' current culture's decimal separator. A typed Dot or Comma is turned into its
                ' character; other text is returned as typed.
                DetermineDecSep = InputBox("Decimal Separator couldn't be determined. Please specify Dot or Comma: ", "Decimal Separator in .pat-File", String.Format("{0:0.0}", 0)(1))
                If String.Equals(DetermineDecSep.Trim(), "Comma", StringComparison.OrdinalIgnoreCase) Then
                    DetermineDecSep = ","
                ElseIf String.Equals(DetermineDecSep.Trim(), "Dot", StringComparison.OrdinalIgnoreCase) Then
                    DetermineDecSep = "."
                End If
            End If

            ' With no separator found in any line there is nothing to decide on, so the current
            ' culture's separator is used.
            If DecSepFreq = 0 Then
                DetermineDecSep = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            End If

        Catch
            ' Reached also for a file with no data line: ReadLine then returns Nothing and the
            ' Split call throws.
            DetermineDecSep = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Finally
            If dataflow IsNot Nothing Then
                dataflow.Close()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Reads the file twice. The first pass counts data lines; the second fills RawData. It sizes
    ''' RawData, RawDataNum, RawDataParameters and RecordIdents, and returns False with ErrorMessage
    ''' set on any exception, for example a row with fewer fields than the header.
    ''' </summary>
    Public Function OpenRawDatafile() As Boolean
        Dim s As String
        Dim component() As String
        Dim i, j As Integer
        Dim value As String
        Dim valuenum As Double
        Dim LocalDecSep As String
        Dim LocalCulture As System.Globalization.CultureInfo
        Dim dataflow2 As StreamReader = Nothing

        Try
            ErrorMessage = ""

            ' The separator of the running culture. Later ToString calls also use it, and the
            ' second pass compares against it.
            LocalDecSep = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

            RawDataFileDecimalSeparator = DetermineDecSep(RawDataFileName)

            ' A comma file is parsed with German number rules and anything else with invariant
            ' (dot) rules. Text the user typed at the prompt other than Dot or Comma therefore
            ' lands in the invariant branch.
            If RawDataFileDecimalSeparator = "," Then
                LocalCulture = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
            Else
                LocalCulture = System.Globalization.CultureInfo.InvariantCulture
            End If

            Dim dataflow As New StreamReader(RawDataFileName)
            s = dataflow.ReadLine
            i = 0

            ' Counts data lines only, since the header was read above, up to the last non-empty
            ' one. A header-only file still counts one line; the second pass then fails on a
            ' Nothing line and returns False.
            j = 0
            Do
                j = j + 1
                If dataflow.ReadLine() <> "" Or j = 1 Then i = j
            Loop Until dataflow.EndOfStream

            dataflow.Close()

            ' Determine the Number of Parameters by searching for ";" in the first Line

            component = s.Split(";")
            If RecordIdent Then
                ' With an identifier column, the first header field is not a parameter. "ID;A;B"
                ' gives upper bound 2 and parameters A and B at indices 1 and 2; without it, 3
                ' parameters.
                RawDataParameterCount = component.GetUpperBound(0)
            Else
                RawDataParameterCount = component.GetUpperBound(0) + 1
            End If

            ' Arrays are dimensioned with these counts as upper bounds, so valid data sits at
            ' 1..count and index 0 stays free for header use.
            RawDataLinesCount = i

            ' nun werden die Dimensionen der globalen Vektoren unter Berücksichtigung von Dimension 0 festgelegt Es gibt Dim-0-Komponenten!

            ReDim RawData(RawDataLinesCount, RawDataParameterCount)
            ReDim RawDataNum(RawDataLinesCount, RawDataParameterCount)
            ReDim RawDataParameters(RawDataParameterCount)
            ReDim RecordIdents(RawDataLinesCount)

            If RecordIdent Then
                RecordIdents(0) = component(0)
                For i = 1 To RawDataParameterCount
                    RawDataParameters(i).Name = component(i)
                Next
            Else
                For i = 1 To RawDataParameterCount
                    RawDataParameters(i).Name = component(i - 1)
                Next
            End If

            dataflow.Close()

            dataflow2 = New StreamReader(RawDataFileName)
            s = dataflow2.ReadLine

            ' When the file already matches the local separator, numeric text is copied as is.
            ' Otherwise it is parsed with the file's culture and written back with ToString in the
            ' current culture, so RawData always holds local-format text that later CDbl calls can
            ' read.
            If LocalDecSep = RawDataFileDecimalSeparator Then

                For i = 1 To RawDataLinesCount
                    component = dataflow2.ReadLine.Split(";")
                    If RecordIdent Then
                        RecordIdents(i) = component(0)

                        For j = 1 To RawDataParameterCount
                            value = component(j)
                            If IsNumeric(value) Then
                                RawData(i, j) = value
                            Else
                                RawData(i, j) = ""
                            End If
                        Next
                    Else
                        For j = 1 To RawDataParameterCount
                            value = component(j - 1)
                            If IsNumeric(value) Then
                                RawData(i, j) = value
                            Else
                                RawData(i, j) = ""
                            End If
                        Next
                    End If
                Next
            Else
                For i = 1 To RawDataLinesCount
                    component = dataflow2.ReadLine.Split(";")
                    If RecordIdent Then
                        RecordIdents(i) = component(0)
                        For j = 1 To RawDataParameterCount
                            value = component(j)
                            If IsNumeric(value) Then
                                ' For example, "1.5" from a dot file on a comma system parses to
                                ' 1.5 and is stored as "1,5".
                                valuenum = Double.Parse(value, LocalCulture)
                                RawData(i, j) = valuenum.ToString
                            Else
                                RawData(i, j) = ""
                            End If
                        Next
                    Else
                        For j = 1 To RawDataParameterCount
                            value = component(j - 1)
                            If IsNumeric(value) Then
                                valuenum = Double.Parse(value, LocalCulture)
                                RawData(i, j) = valuenum.ToString
                            Else
                                RawData(i, j) = ""
                            End If
                        Next
                    End If
                Next
            End If
            dataflow2.Close()
            Return (True)
        Catch ex As Exception
            If dataflow2 IsNot Nothing Then
                dataflow2.Close()
            End If
            ' The first reader is not covered by this handler, so only dataflow2 is closed here.
            OpenRawDatafile = False
            ErrorMessage = ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Recomputes Min, Max, Mean and sample standard deviation for every column from the current
    ''' RawData text, so cells blanked by earlier filters are left out. It also rebuilds RawDataNum.
    ''' Every filter calls it before using the statistics.
    ''' </summary>
    Public Function Analyse() As Boolean
        Dim i, j As Integer
        Dim Datastring As String
        Dim Datavalue As Double

        Try

            For j = 1 To RawDataParameterCount
                With RawDataParameters(j)
                    ' Extreme start values let the first numeric cell replace both. A column with
                    ' no numbers keeps them, so Min never equals Max for it.
                    .Min = Double.MaxValue
                    .Max = Double.MinValue
                    .Mean = 0
                    .CompleteCount = 0

                    For i = 1 To RawDataLinesCount
                        Datastring = RawData(i, j)
                        If IsNumeric(Datastring) Then
                            Datavalue = CDbl(Datastring)
                            ' Missing cells get NaN in RawDataNum instead of 0, so they can be
                            ' told apart later.
                            RawDataNum(i, j) = Datavalue
                            .CompleteCount += 1
                            If Datavalue < .Min Then
                                .Min = Datavalue
                            End If
                            If Datavalue > .Max Then
                                .Max = Datavalue
                            End If
                            .Mean += Datavalue
                        Else
                            RawDataNum(i, j) = Double.NaN
                        End If
                    Next
                    ' Double division does not throw. A column without numbers gets a NaN mean,
                    ' which DetermineCleanParameters catches through CompleteCount.
                    .Mean = .Mean / .CompleteCount
                End With
            Next

            ' nur wenn .CompleteCount <> 0 kann Varianz berechnet werden!

            For j = 1 To RawDataParameterCount
                With RawDataParameters(j)
                    .StdDev = 0
                    For i = 1 To RawDataLinesCount
                        Datastring = RawData(i, j)
                        If IsNumeric(Datastring) Then
                            Datavalue = CDbl(RawData(i, j))
                            .StdDev += ((Datavalue - .Mean) ^ 2)
                        End If
                    Next
                    ' Sample deviation with n-1. Values 2, 4, 6 give mean 4, squared deviations
                    ' 4+0+4 = 8, 8/2 = 4 and StdDev 2.
                    .StdDev = Math.Sqrt(.StdDev / (.CompleteCount - 1))
                End With
            Next

            Return True

        Catch Ex As Exception
            Analyse = False
            ErrorMessage = Ex.Message
        End Try


    End Function

    ''' <summary>
    ''' Marks empty and constant columns, then lists the columns still at Status 0 in
    ''' CleanParameters and links both arrays through ReferenceIndex. Relies on the Min, Max and
    ''' CompleteCount from the last Analyse.
    ''' </summary>
    Public Sub DetermineCleanParameters()

        Dim i, j As Integer

        For j = 1 To RawDataParameterCount
            If RawDataParameters(j).CompleteCount = 0 Then
                RawDataParameters(j).Status = 1
            End If
            ' A column with one distinct value, or a single numeric cell, has Min = Max and
            ' carries no information.
            If RawDataParameters(j).Min = RawDataParameters(j).Max Then
                RawDataParameters(j).Status = 1
            End If
        Next

        ' zunächst die Anzahl der verbleibenden Parameter ermitteln!

        CleanParameterCount = 0

        For j = 1 To RawDataParameterCount
            If RawDataParameters(j).Status = 0 Then
                CleanParameterCount += 1
            End If
        Next

        ReDim CleanParameters(CleanParameterCount)

        ' nun die Clean Parameters mit Namen belegen!

        i = 0

        ' With four columns where column 2 is excluded, the clean entries 1, 2, 3 point to raw
        ' columns 1, 3, 4, and raw column 3 points back to clean entry 2.
        For j = 1 To RawDataParameterCount
            If RawDataParameters(j).Status = 0 Then
                i += 1
                CleanParameters(i).Name = RawDataParameters(j).Name
                CleanParameters(i).ReferenceIndex = j
                RawDataParameters(j).ReferenceIndex = i
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the kept columns, plus the identifier column if present, to a new semicolon file and
    ''' opens it as the current pattern file. Errors are shown in a message box instead of being
    ''' returned.
    ''' </summary>
    Public Sub WriteCleanFile(ByVal CleanFileName As String)
        Dim dataflow As StreamWriter
        Dim i, j As Integer
        Dim line As String

        Try
            DetermineCleanParameters()

            ' Fewer than two columns cannot be written, so the user is told and no file is
            ' created.
            If CleanParameterCount < 2 Then
                MsgBox("Weniger als 2 Parameter verbleiben! Datei kann nicht erstellt werden!")
                Exit Sub
            End If

            dataflow = New StreamWriter(CleanFileName)

            ' Headder schreiben!

            line = ""
            ' The header row repeats the original identifier header, so the clean file can be read
            ' back with the same RecordIdent setting.
            If RecordIdent Then
                line = RecordIdents(0) & ";"
            End If

            For j = 1 To CleanParameterCount - 1
                line = line & CleanParameters(j).Name & ";"
            Next
            line = line & CleanParameters(CleanParameterCount).Name

            dataflow.WriteLine(line)

            For i = 1 To RawDataLinesCount
                line = ""
                If RecordIdent Then
                    line = RecordIdents(i) & ";"
                End If

                For j = 1 To CleanParameterCount - 1
                    ' ReferenceIndex maps each clean column to its raw column. Blanked cells
                    ' become empty fields, and numbers are written in the current culture's
                    ' format.
                    line = line & RawData(i, CleanParameters(j).ReferenceIndex) & ";"
                Next
                line = line & RawData(i, CleanParameters(CleanParameterCount).ReferenceIndex)

                dataflow.WriteLine(line)
            Next


            dataflow.Close()

            ' und neues Patternfile öffnen
            OpenNewPatFile(CleanFileName)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only rows whose value in the given column lies within MinValue..MaxValue, bounds
    ''' included. Every other row, including rows where that cell is missing, has all its cells
    ''' blanked. The statistics are refreshed afterwards.
    ''' </summary>
    Public Sub ValidRecordFilter(ByVal RawDataParameterIndex As Integer, ByVal MinValue As Double, ByVal MaxValue As Double)
        Dim i, j As Integer
        Dim value As Double

        For i = 1 To RawDataLinesCount
            If IsNumeric(RawData(i, RawDataParameterIndex)) Then
                value = CDbl(RawData(i, RawDataParameterIndex))
                ' With bounds 0 and 100, the values 0 and 100 are kept, while -0.1 and 100.5 clear
                ' the whole row.
                If value < MinValue Or value > MaxValue Then
                    For j = 1 To RawDataParameterCount
                        RawData(i, j) = ""
                    Next
                End If
            Else
                For j = 1 To RawDataParameterCount
                    RawData(i, j) = ""
                Next
            End If
        Next

        ' Refreshes the statistics so later filters see the reduced data.
        Analyse()

        ' In RawData sind jetzt nur noch die Datensätze enthalten, die dem Filterkriterium entsprechen!

        For i = 1 To RawDataParameterCount
        Next
    End Sub

    ''' <summary>
    ''' Blanks single cells that lie more than StdDevFactor standard deviations from their column
    ''' mean. Only the cell is removed, not the row, and limits come from one Analyse call, so
    ''' blanked outliers do not shift the limits during this pass.
    ''' </summary>
    Public Sub PeakFilter(ByVal StdDevFactor As Double)
        Dim i, j As Integer
        Dim MinLimit As Double
        Dim MaxLimit As Double
        Dim Datastring As String
        Dim Datavalue As Double

        Analyse()

        For j = 1 To RawDataParameterCount
            ' Mean 10, StdDev 2 and factor 3 give limits 4 and 16; a value of 17 is blanked.
            MinLimit = RawDataParameters(j).Mean - StdDevFactor * RawDataParameters(j).StdDev
            MaxLimit = RawDataParameters(j).Mean + StdDevFactor * RawDataParameters(j).StdDev

            For i = 1 To RawDataLinesCount
                Datastring = RawData(i, j)
                If IsNumeric(Datastring) Then
                    Datavalue = CDbl(Datastring)
                    If Datavalue < MinLimit Or Datavalue > MaxLimit Then
                        RawData(i, j) = ""
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Excludes columns whose spread is tiny compared with their size, using the coefficient of
    ''' variation StdDev/|Mean| against eps.
    ''' </summary>
    Public Sub VarianceFilter(ByVal eps As Double)
        Dim j As Integer
        Dim Limit As Double

        Analyse()

        For j = 1 To RawDataParameterCount
            ' eps 0.01 and mean 200 give limit 2, so a StdDev of 1.5 excludes the column. A mean
            ' of 0 gives limit 0, so such a column is never excluded here.
            Limit = eps * Math.Abs(RawDataParameters(j).Mean)

            If RawDataParameters(j).StdDev < Limit Then
                RawDataParameters(j).Status = 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Excludes columns that mostly rise or mostly fall from row to row, such as counters or
    ''' running totals. It counts the direction of each step between neighbouring numeric rows.
    ''' </summary>
    Public Sub IntegralFilter(ByVal Percentage As Double)
        Dim i, j As Integer
        Dim NextIgnoreCount As Integer
        Dim PreviousIgnoreCount As Integer
        Dim EqualIgnoreCount As Integer
        Dim NextParameterVal As String
        Dim PreviousParameterVal As String
        Dim TotalIgnoreCount As Integer
        Dim MaxIgnoreCount As Double
        Dim CurrentParameterVal As Double
        Dim TestParameterVal As Double

        Analyse()

        For j = 1 To RawDataParameterCount
            PreviousIgnoreCount = 0
            EqualIgnoreCount = 0
            NextIgnoreCount = 0

            For i = 1 To RawDataLinesCount - 1
                NextParameterVal = RawData(i, j)
                PreviousParameterVal = RawData(i + 1, j)
                ' A step counts only when both neighbouring cells are numeric; gaps break the
                ' chain instead of being bridged.
                If IsNumeric(NextParameterVal) And IsNumeric(PreviousParameterVal) Then
                    CurrentParameterVal = CDbl(NextParameterVal)
                    TestParameterVal = CDbl(PreviousParameterVal)

                    If TestParameterVal > CurrentParameterVal Then
                        PreviousIgnoreCount = PreviousIgnoreCount + 1
                    End If
                    If TestParameterVal = CurrentParameterVal Then
                        EqualIgnoreCount = EqualIgnoreCount + 1
                    End If
                    If TestParameterVal < CurrentParameterVal Then
                        NextIgnoreCount = NextIgnoreCount + 1
                    End If
                End If
            Next

            ' Equal steps are left out of the total. With 9 rising and 1 falling step and
            ' Percentage 80, the limit is 8, and 9 > 8 excludes the column. With no changing steps
            ' the limit is 0 and the column stays.
            TotalIgnoreCount = PreviousIgnoreCount + NextIgnoreCount
            MaxIgnoreCount = Percentage * TotalIgnoreCount / 100

            If PreviousIgnoreCount > MaxIgnoreCount Or NextIgnoreCount > MaxIgnoreCount Then
                RawDataParameters(j).Status = 1
            End If

        Next
    End Sub

    ''' <summary>
    ''' Excludes columns that have far fewer values than the best-filled column. Percentage is
    ''' relative to that maximum, not to the row count.
    ''' </summary>
    Public Sub CompleteCountFilter(ByVal Percentage As Integer)
        Dim j As Integer
        Dim MaxCount As Integer
        Dim MinCount As Double

        Analyse()

        MaxCount = 0

        For j = 1 To RawDataParameterCount
            If RawDataParameters(j).CompleteCount > MaxCount Then
                MaxCount = RawDataParameters(j).CompleteCount
            End If
        Next

        ' The division is floating point. A maximum of 200 and 75% give 150, so a column with 149
        ' values is excluded.
        MinCount = MaxCount * (Percentage / 100)

        For j = 1 To RawDataParameterCount
            If RawDataParameters(j).CompleteCount < MinCount Then
                RawDataParameters(j).Status = 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Excludes columns that are not strongly enough correlated with any other column, or whose
    ''' best pairing rests on too few common rows. Both thresholds are given in percent.
    ''' </summary>
    Public Sub CorrelationFilter(ByVal CorrPercentage As Integer, ByVal PairPercentage As Integer)
        Dim i, j As Integer
        Dim maxcorr As Double
        Dim maxpair As Integer
        Dim overallmaxpair As Integer
        Dim minpair As Double

        CalcCorrCoeff()

        For i = 1 To RawDataParameterCount
            maxcorr = 0
            maxpair = 0
            For j = 1 To RawDataParameterCount
                ' Math.Abs of a NaN coefficient, from a column pair without variance, compares
                ' false, so such pairs never become the maximum.
                If i <> j And Math.Abs(CorrMatrix(i, j)) > maxcorr Then
                    maxcorr = Math.Abs(CorrMatrix(i, j))
                End If

                If i <> j And CorrPairMatrix(i, j) > maxpair Then
                    maxpair = CorrPairMatrix(i, j)
                End If
            Next
            RawDataParameters(i).MaxAbsCorr = maxcorr
            RawDataParameters(i).MaxCorrPairs = maxpair
        Next

        ' Only the upper triangle is scanned because CorrPairMatrix is symmetric.
        overallmaxpair = 0
        For i = 1 To RawDataParameterCount
            For j = i + 1 To RawDataParameterCount
                If CorrPairMatrix(i, j) > overallmaxpair Then
                    overallmaxpair = CorrPairMatrix(i, j)
                End If
            Next
        Next

        minpair = PairPercentage * overallmaxpair / 100

        ' CorrPercentage 30 and a best |r| of 0.25 give 25 < 30, so the column is excluded. With
        ' an overall pair maximum of 500 and PairPercentage 50, a column whose best pairing has
        ' fewer than 250 rows is excluded too.
        For i = 1 To RawDataParameterCount
            If 100 * RawDataParameters(i).MaxAbsCorr < CorrPercentage Then
                RawDataParameters(i).Status = 1
            End If
            If RawDataParameters(i).MaxCorrPairs < minpair Then
                RawDataParameters(i).Status = 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the open windows with the newly written file. It closes every MDI child of mdi,
    ''' resets CCFormCounter, hands the file name to model1, calls LoadPatfile and then DatenBlatt,
    ''' and calls Kennung on Netz1 when there is an identifier column.
    ''' </summary>
    Private Sub OpenNewPatFile(ByVal PatFileName As String)
        Dim wndform As Form

        For Each wndform In mdi.MdiChildren
            wndform.Close()
        Next
        CCFormCounter = 0

        model1.PatFile = PatFileName
        model1.LoadPatfile()
        model1.DatenBlatt()

        If RecordIdent Then
            model1.Netz1.Kennung(1)
        End If

    End Sub

    ''' <summary>
    ''' Fills CorrMatrix and CorrPairMatrix with Pearson coefficients over the rows where both
    ''' columns have values, while showing progress in a small window. Returns False and sets
    ''' ErrorMessage on an exception.
    ''' </summary>
    Private Function CalcCorrCoeff() As Boolean
        Dim i, j, k As Integer
        Dim row As Integer
        Dim value(,) As Double
        Dim x, y, ybar, xbar As Double
        Dim AdditionCount As Integer
        Dim Dx, Dy, xybufferplus As Double
        Dim itotal As Integer
        Dim dum As Integer

        Try
            Analyse()

            Dim LittleWindow As New ProgressForm
            LittleWindow.Button1.Visible = False
            LittleWindow.Show()
            LittleWindow.Text = All_Labels(2532, Language)

            ReDim CorrMatrix(RawDataParameterCount, RawDataParameterCount)
            ReDim CorrPairMatrix(RawDataParameterCount, RawDataParameterCount)
            ReDim value(RawDataLinesCount, RawDataParameterCount)

            ' Values are converted once into a numeric grid with NaN for gaps, so the inner loop
            ' over column pairs only does NaN checks instead of repeated text parsing.
            For i = 1 To RawDataLinesCount
                For j = 1 To RawDataParameterCount
                    Dim Temp As String
                    Temp = RawData(i, j)
                    If IsNumeric(Temp) Then
                        value(i, j) = CDbl(RawData(i, j))
                    Else
                        value(i, j) = Double.NaN
                    End If
                Next
            Next

            ' itotal is the number of column pairs, n(n-1)/2. 120 columns give 7140 pairs, so the
            ' bar is updated every 100 pairs; larger sets update less often to keep the redraw
            ' cost small.
            itotal = RawDataParameterCount * (RawDataParameterCount - 1) \ 2
            dum = 10
            If itotal > 5000 Then
                dum = 100
            End If
            If itotal > 50000 Then
                dum = 1000
            End If
            k = 0

            For i = 1 To RawDataParameterCount
                CorrMatrix(i, i) = 1

                For j = i + 1 To RawDataParameterCount
                    ' Pairs that involve an already excluded column get 0 and are not computed.
                    If RawDataParameters(i).Status = 1 Or RawDataParameters(j).Status = 1 Then
                        CorrMatrix(i, j) = 0
                        CorrMatrix(j, i) = 0
                        CorrPairMatrix(i, j) = 0
                        CorrPairMatrix(j, i) = 0
                    Else
                        AdditionCount = 0
                        Dx = 0
                        Dy = 0
                        xybufferplus = 0

                        For row = 1 To RawDataLinesCount
                            If Not Double.IsNaN(value(row, i)) And Not Double.IsNaN(value(row, j)) Then
                                AdditionCount = AdditionCount + 1
                                x = value(row, i)
                                y = value(row, j)
                                ' Deviations use each column's mean over all its numeric cells
                                ' from Analyse, not the mean over only the shared rows.
                                xbar = x - RawDataParameters(i).Mean
                                ybar = y - RawDataParameters(j).Mean
                                Dx += xbar * xbar
                                Dy += ybar * ybar
                                xybufferplus += xbar * ybar
                            End If
                        Next

                        ' The matrix is filled symmetrically. A pair with no shared rows or no
                        ' variance gives 0/0, which is NaN in Double arithmetic rather than an
                        ' exception.
                        CorrMatrix(i, j) = xybufferplus / Math.Sqrt(Dx * Dy)
                        CorrMatrix(j, i) = CorrMatrix(i, j)
                        CorrPairMatrix(i, j) = AdditionCount
                        CorrPairMatrix(j, i) = AdditionCount
                    End If

                    k = k + 1
                    If (k Mod dum) = 0 Then
                        Dim percentage As Integer
                        percentage = (100 * k) \ itotal
                        LittleWindow.ProgressBar1.Value = percentage
                        LittleWindow.Refresh()
                        Application.DoEvents()
                    End If
                Next
            Next

            LittleWindow.Close()

            Return True

        Catch Ex As Exception
            CalcCorrCoeff = False
            ErrorMessage = Ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Builds the same two matrices as CalcCorrCoeff, but hands each pair's shared rows to korrel.
    ''' The coefficient therefore uses means over those shared rows only, and excluded columns are
    ''' not skipped.
    ''' </summary>
    Private Function CalcCorrCoeff_New() As Boolean
        Dim i, j, k As Integer
        Dim row As Integer
        Dim x(), y(), korr As Double
        Dim AdditionCount As Integer
        Dim itotal As Integer
        Dim dum As Integer

        Try
            Analyse()

            Dim LittleWindow As New ProgressForm
            LittleWindow.Button1.Visible = False
            LittleWindow.Show()
            LittleWindow.Text = All_Labels(2532, Language)

            ReDim CorrMatrix(RawDataParameterCount, RawDataParameterCount)
            ReDim CorrPairMatrix(RawDataParameterCount, RawDataParameterCount)
            ReDim x(RawDataLinesCount)
            ReDim y(RawDataLinesCount)

            itotal = RawDataParameterCount * (RawDataParameterCount - 1) \ 2
            dum = 10
            If itotal > 5000 Then
                dum = 100
            End If
            If itotal > 50000 Then
                dum = 1000
            End If
            k = 0

            For i = 1 To RawDataParameterCount
                CorrMatrix(i, i) = 1

                For j = i + 1 To RawDataParameterCount
                    AdditionCount = 0

                    ' x and y are refilled from index 1 for each pair. Only the first
                    ' AdditionCount entries are valid, and entries beyond that may still hold an
                    ' earlier pair's data.
                    For row = 1 To RawDataLinesCount
                        If IsNumeric(RawData(row, i)) And IsNumeric(RawData(row, j)) Then
                            AdditionCount = AdditionCount + 1
                            x(AdditionCount) = CDbl(RawData(row, i))
                            y(AdditionCount) = CDbl(RawData(row, j))
                        End If
                    Next
                    ' korrel reads exactly AdditionCount entries, so the stale tail of x and y is
                    ' ignored.
                    korrel(AdditionCount, x, y, korr)

                    CorrMatrix(i, j) = korr
                    CorrMatrix(j, i) = CorrMatrix(i, j)
                    CorrPairMatrix(i, j) = AdditionCount
                    CorrPairMatrix(j, i) = AdditionCount

                    k = k + 1
                    If (k Mod dum) = 0 Then
                        Dim percentage As Integer
                        percentage = (100 * k) \ itotal
                        LittleWindow.ProgressBar1.Value = percentage
                        LittleWindow.Refresh()
                        Application.DoEvents()
                    End If
                Next
            Next

            LittleWindow.Close()

            Return True

        Catch Ex As Exception
            CalcCorrCoeff_New = False
            ErrorMessage = Ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Pearson coefficient of the first n entries of x and Y, starting at index 1, returned through
    ''' korr.
    ''' </summary>
    Private Sub korrel(ByVal n As Integer, ByVal x() As Double, ByVal Y() As Double, ByRef korr As Double)

        Dim xwert, ywert As Double
        Dim i As Integer
        Dim mx, my As Double
        Dim Dx, Dy, DxDy As Double

        ' Fewer than three pairs give 0 instead of a coefficient that is always ±1 or undefined.
        If n < 3 Then
            korr = 0
            Exit Sub
        End If

        xwert = 0
        ywert = 0

        For i = 1 To n
            xwert = xwert + x(i)
            ywert = ywert + Y(i)
        Next
        mx = xwert / n
        my = ywert / n
        Dx = 0
        Dy = 0
        DxDy = 0
        For i = 1 To n
            Dx += (x(i) - mx) * (x(i) - mx)
            Dy += (Y(i) - my) * (Y(i) - my)
            DxDy += (x(i) - mx) * (Y(i) - my)
        Next

        korr = 0
        ' A flat series gives Dx or Dy of 0, and korr stays 0. For x = 1, 2, 3 and Y = 2, 4, 6: Dx
        ' = 2, Dy = 8, DxDy = 4, and 4 divided by the square root of 16 gives 1.
        If Math.Sqrt(Dx * Dy) > 0 Then
            korr = DxDy / Math.Sqrt(Dx * Dy)
        End If
    End Sub


End Class
