' Exports a neural network model and the results of an input-optimization run to a new, visible
' Excel workbook through late-bound COM automation. InpOptRunDoku starts Excel and calls
' DokuModell, which writes the overview, parameter-statistics and training-settings sheets.
' InpOptRunDoku then adds three sheets of its own: one for the run settings and initial
' input/output matrix, one for the per-step results, and one for the final matrix. It then saves
' the workbook beside the model. Both routines read the shared model1 state and take all label
' text from All_Labels in the current Language; the run sheets also read InpOptForm. Every sheet
' is filled through the application's active sheet right after Sheets.Add, so each new sheet lands
' in front of the previous one and the tab order comes out reversed.
Partial Module ExcelCommunicationModule
#Region "Paper_InpOptDoku"
    ''' <summary>
    ''' Builds the whole workbook in one pass and leaves Excel running and visible. Any error during
    ''' building shows its message and stops the export, and the sheets written up to that point
    ''' stay open.
    ''' </summary>
    Public Sub InpOptRunDoku()
        Dim MatrixSheet(1, 1), myExcel, myRange As Object, XLSht As Object, XLCell As Object
        Dim i, j, k, Zeile, ProgressCount, LogMin, LogMax As Integer
        Dim tempstring, tempstringRange, tempstringWorkbook As String
        Dim tempdouble As Double
        Try
            ' System-Objekte der Anwendung Excel erzeugen
            myExcel = CreateObject("excel.application")

            myExcel.workbooks.add

            ' XLSht keeps the workbook's first sheet. After this it is used only to reach
            ' Application, and every cell below is written to Application.ActiveSheet instead.
            XLSht = myExcel.activesheet

            ' Nothing later closes Excel or the workbook, so the user is left with the open
            ' result.
            myExcel.visible = True

            ' 2213 is passed as the label index of the overview sheet's heading, not as text.
            ' DokuModell adds its three sheets before this routine adds its own.
            DokuModell(XLSht, 2213)


            ' Arbeitsblatt zur Liste hinzufügen, die mit dem Workbook erzeugt wird
            Zeile = 1
            ' Sheets.Add without arguments inserts a sheet before the active one and activates it,
            ' so the following With block targets the new sheet.
            XLSht.application.Sheets.Add()

            tempstring = All_Labels(3332, Language)
            With XLSht.application.activesheet
                ' A name that Excel refuses, such as a duplicate, raises an error that ends the
                ' export in the outer Catch.
                .name = tempstring
                .Range("A1:Z1").Font.Bold = True
                .Range("A1:Z1").Font.Size = 14

                .cells(Zeile, 1).value = All_Labels(3332, Language)
                Zeile += 2
                .cells(Zeile, 1).value = All_Labels(3320, Language)
                ' Each settings row keeps its label in column 1 and its value in column 3; column
                ' 2 stays empty.
                .cells(Zeile, 3).value = InpOptForm.InitialActiveInputs
                Zeile += 1
                .cells(Zeile, 1).value = All_Labels(3314, Language)
                .cells(Zeile, 3).value = InpOptForm.StepNumber
                Zeile += 1
                .cells(Zeile, 1).value = All_Labels(3315, Language)
                .cells(Zeile, 3).value = InpOptForm.InpReduCount

                Zeile += 1
                .cells(Zeile, 1).value = All_Labels(3321, Language)
                .cells(Zeile, 3).value = InpOptForm.RemainingActiveInputs
                Zeile += 1
                .cells(Zeile, 1).value = All_Labels(3311, Language)
                .cells(Zeile, 3).value = All_Labels(3317, Language)
                ' Label 3317 is written first and is replaced by 3316 only when TotalSwitchOff is
                ' True.
                If InpOptForm.TotalSwitchOff = True Then .cells(Zeile, 3).value = All_Labels(3316, Language)

                Zeile += 1
                .cells(Zeile, 1).value = All_Labels(3313, Language) & " " & All_Labels(3318, Language)
                ' CStr turns the weights into text, so the cells hold strings formatted with the
                ' current culture rather than numbers.
                .cells(Zeile, 3).value = CStr(InpOptForm.InputCorrGew)
                Zeile += 1
                .cells(Zeile, 1).value = All_Labels(3313, Language) & " " & All_Labels(3319, Language)
                .cells(Zeile, 3).value = CStr(InpOptForm.DataCountGew)
                ' Skips two blank rows; Zeile now points at the matrix header row.
                Zeile += 3

                ' Outputs run down column 1 and inputs across the header row, so output i and
                ' input j land at row Zeile+i, column j+1. For example, with Zeile 10, output 2
                ' and input 3 go to row 12, column 4.
                If InpOptForm.Transposed = False Then
                    For j = 1 To model1.Netz1.InputCount
                        .cells(Zeile, j + 1).Value = model1.Netz1.InputNames(j)
                    Next j

                    For i = 1 To model1.Netz1.OutputCount
                        .cells(i + Zeile, 1).value = model1.Netz1.OutputNames(i)
                    Next i
                    For i = 1 To model1.Netz1.OutputCount
                        For j = 1 To model1.Netz1.InputCount
                            ' Each cell starts as "X" on colour 43. IOInitial 0 turns it into "-"
                            ' on colour 3 and 2 into "M" on colour 36; any other value keeps "X".
                            .cells(i + Zeile, j + 1).value = "X"
                            .Cells(i + Zeile, j + 1).interior.colorindex = 43
                            If InpOptForm.IOInitial(i, j) = 0 Then
                                .cells(i + Zeile, j + 1).value = "-" : .Cells(i + Zeile, j + 1).interior.colorindex = 3
                            End If
                            If InpOptForm.IOInitial(i, j) = 2 Then
                                .cells(i + Zeile, j + 1).value = "M" : .Cells(i + Zeile, j + 1).interior.colorindex = 36
                            End If

                            ' Checked after the IOInitial colouring, so a fixed entry keeps its
                            ' text but always ends on colour 8.
                            If InpOptForm.IOFix(i, j) = 1 Then .Cells(i + Zeile, j + 1).interior.colorindex = 8

                        Next j
                    Next i
                Else
                    ' Transposed layout swaps rows and columns, yet IOInitial and IOFix are still
                    ' indexed (output, input), hence the (j+Zeile, i+1) cell addresses.
                    For j = 1 To model1.Netz1.InputCount
                        .cells(j + Zeile, 1).Value = model1.Netz1.InputNames(j)
                    Next j

                    For i = 1 To model1.Netz1.OutputCount
                        .cells(Zeile, i + 1).value = model1.Netz1.OutputNames(i)
                    Next i
                    For i = 1 To model1.Netz1.OutputCount
                        For j = 1 To model1.Netz1.InputCount
                            .cells(j + Zeile, i + 1).value = "X"
                            .Cells(j + Zeile, i + 1).interior.colorindex = 43
                            If InpOptForm.IOInitial(i, j) = 0 Then
                                .cells(j + Zeile, i + 1).value = "-" : .Cells(j + Zeile, i + 1).interior.colorindex = 3
                            End If
                            If InpOptForm.IOInitial(i, j) = 2 Then
                                .cells(j + Zeile, i + 1).value = "M" : .Cells(j + Zeile, i + 1).interior.colorindex = 36
                            End If

                            If InpOptForm.IOFix(i, j) = 1 Then .Cells(j + Zeile, i + 1).interior.colorindex = 8

                        Next j
                    Next i

                End If

                ' Selects all cells and AutoFits them through Application.Selection, which works
                ' because this sheet is still the active one. A1 is reactivated so the sheet opens
                ' at the top-left.
                .cells.Select()
                XLSht.application.selection.Columns.AutoFit()
                .cells(1, 1).Activate()
                .cells(1, 1).select()

            End With

            ' Arbeitsblatt zur Liste hinzufügen, die mit dem Workbook erzeugt wird
            Zeile = 1
            XLSht.application.Sheets.Add()

            tempstring = All_Labels(3308, Language)
            With XLSht.application.activesheet
                .name = tempstring
                ' Two rows are formatted because row 2 holds the column headers under the title.
                .Range("A1:Z2").Font.Bold = True
                .Range("A1:Z2").Font.Size = 14
                .cells(Zeile, 1).value = All_Labels(3308, Language)
                Zeile += 1
                .cells(Zeile, 2).value = All_Labels(3323, Language)
                .cells(Zeile, 3).value = All_Labels(3324, Language)
                .cells(Zeile, 4).value = All_Labels(3325, Language)
                .cells(Zeile, 5).value = All_Labels(3326, Language)
                .cells(Zeile, 6).value = All_Labels(3327, Language)
                .cells(Zeile, 7).value = All_Labels(3328, Language)
                .cells(Zeile, 8).value = All_Labels(3326, Language)
                .cells(Zeile, 9).value = All_Labels(3329, Language)
                .cells(Zeile, 10).value = All_Labels(3307, Language)

                ' ResultField row i goes to sheet row 2+i. Its column 0 goes to sheet column 1 and
                ' column j to column j+1. Row 0 of ResultField is not written, and the upper
                ' bounds come from the array itself.
                For i = 1 To InpOptForm.ResultField.GetUpperBound(0)
                    .cells(Zeile + i, 1).value = InpOptForm.ResultField(i, 0)
                    For j = 1 To InpOptForm.ResultField.GetUpperBound(1)
                        .cells(Zeile + i, j + 1).value = InpOptForm.ResultField(i, j)
                    Next j
                Next i
                ' The shading assumes the results hold StepNumber+1 consecutive rows per output,
                ' in output order. Rows belonging to even-numbered outputs get colour 34 across
                ' columns 1 to 10. For example, with StepNumber 3 and two outputs, rows 3–6 stay
                ' plain and rows 7–10 are shaded.
                Zeile = 2

                For i = 1 To model1.Netz1.OutputCount
                    For j = 1 To InpOptForm.StepNumber + 1

                        Zeile = Zeile + 1

                        If i Mod 2 = 0 Then

                            For k = 1 To 10
                                .Cells(Zeile, k).interior.colorindex = 34
                            Next k
                        End If

                    Next j
                Next i

                ' Walks the same rows again, with step j from 0 to StepNumber. Output i step j
                ' sits at row 2+(i−1)(StepNumber+1)+j+1, so with StepNumber 3 and
                ' OptConfigCorr(2)=1, column 7 of row 8 turns colour 43.
                Zeile = 2
                For i = 1 To model1.Netz1.OutputCount
                    For j = 0 To InpOptForm.StepNumber
                        Zeile = Zeile + 1

                        ' A step number outside 0..StepNumber matches no row, and nothing is
                        ' marked for that output.
                        If j = InpOptForm.OptConfigCorr(i) Then .Cells(Zeile, 7).interior.colorindex = 43
                        If j = InpOptForm.OptConfigErr(i) Then .cells(Zeile, 8).interior.colorindex = 43

                    Next j
                Next i

                .cells.Select()
                XLSht.application.selection.Columns.AutoFit()
                .cells(1, 1).Activate()
                .cells(1, 1).select()

            End With


            ' Arbeitsblatt zur Liste hinzufügen, die mit dem Workbook erzeugt wird
            Zeile = 1
            XLSht.application.Sheets.Add()

            tempstring = All_Labels(3331, Language)
            With XLSht.application.activesheet
                .name = tempstring
                .Range("A1:Z1").Font.Bold = True
                .Range("A1:Z1").Font.Size = 14
                .cells(Zeile, 1).value = All_Labels(3331, Language)
                Zeile += 2

                ' Shows the assignment held in NNIOZuordnung after the run, using the same
                ' row/column layout rules as the initial matrix.
                If InpOptForm.Transposed = False Then
                    For j = 1 To model1.Netz1.InputCount
                        .cells(Zeile, j + 1).Value = model1.Netz1.InputNames(j)
                    Next j
                    For i = 1 To model1.Netz1.OutputCount
                        .cells(i + Zeile, 1).value = model1.Netz1.OutputNames(i)
                    Next i
                    For i = 1 To model1.Netz1.OutputCount
                        For j = 1 To model1.Netz1.InputCount
                            ' tempstring is reused here as cell text: "X" by default, "-" for 0
                            ' and "M" for 2. Colours follow the same way: 43 by default, 46 for 0
                            ' and 36 for 2.
                            tempstring = "X" : If model1.Netz1.NNIOZuordnung(i, j) = 0 Then tempstring = "-"
                            If model1.Netz1.NNIOZuordnung(i, j) = 2 Then tempstring = "M"
                            .Cells(i + Zeile, j + 1).interior.colorindex = 43 : If model1.Netz1.NNIOZuordnung(i, j) = 0 Then .Cells(i + Zeile, j + 1).interior.colorindex = 46
                            If model1.Netz1.NNIOZuordnung(i, j) = 2 Then .Cells(i + Zeile, j + 1).interior.colorindex = 36
                            ' Entries above zero show their letter. Any other entry shows how
                            ' often the input was switched off during the run and is recoloured by
                            ' that count's share of StepNumber.
                            If model1.Netz1.NNIOZuordnung(i, j) > 0 Then
                                .cells(i + Zeile, j + 1).value = tempstring
                            Else
                                .cells(i + Zeile, j + 1).value = InpOptForm.IOSwitchOffHistory(i, j)
                                ' "/" is floating-point division. With StepNumber 4, a count of 1
                                ' gives 0.25 and turns colour 3, a count of 3 gives 0.75 and turns
                                ' colour 6, and a count of 2 gives 0.5 and keeps colour 46.
                                tempdouble = CDbl(InpOptForm.IOSwitchOffHistory(i, j) / InpOptForm.StepNumber)

                                If tempdouble < 0.34 Then .Cells(i + Zeile, j + 1).interior.colorindex = 3
                                If tempdouble > 0.67 Then .Cells(i + Zeile, j + 1).interior.colorindex = 6
                            End If
                        Next j
                    Next i


                    ' Runs as a separate pass after all colouring, so fixed entries end on colour
                    ' 8 whatever their state or history.
                    For i = 1 To model1.Netz1.OutputCount
                        For j = 1 To model1.Netz1.InputCount
                            If InpOptForm.IOFix(i, j) = 1 Then .Cells(i + Zeile, j + 1).interior.colorindex = 8
                        Next j
                    Next i
                Else
                    For j = 1 To model1.Netz1.InputCount
                        .cells(j + Zeile, 1).Value = model1.Netz1.InputNames(j)
                    Next j
                    For i = 1 To model1.Netz1.OutputCount
                        .cells(Zeile, i + 1).value = model1.Netz1.OutputNames(i)
                    Next i
                    For i = 1 To model1.Netz1.OutputCount
                        For j = 1 To model1.Netz1.InputCount
                            tempstring = "X" : If model1.Netz1.NNIOZuordnung(i, j) = 0 Then tempstring = "-"
                            If model1.Netz1.NNIOZuordnung(i, j) = 2 Then tempstring = "M"
                            .Cells(j + Zeile, i + 1).interior.colorindex = 43 : If model1.Netz1.NNIOZuordnung(i, j) = 0 Then .Cells(j + Zeile, i + 1).interior.colorindex = 46
                            If model1.Netz1.NNIOZuordnung(i, j) = 2 Then .Cells(j + Zeile, i + 1).interior.colorindex = 36
                            If model1.Netz1.NNIOZuordnung(i, j) > 0 Then
                                .cells(j + Zeile, i + 1).value = tempstring
                            Else
                                .cells(j + Zeile, i + 1).value = InpOptForm.IOSwitchOffHistory(i, j)
                                tempdouble = CDbl(InpOptForm.IOSwitchOffHistory(i, j) / InpOptForm.StepNumber)

                                If tempdouble < 0.34 Then .Cells(j + Zeile, i + 1).interior.colorindex = 3
                                If tempdouble > 0.67 Then .Cells(j + Zeile, i + 1).interior.colorindex = 6
                            End If
                        Next j
                    Next i


                    For i = 1 To model1.Netz1.OutputCount
                        For j = 1 To model1.Netz1.InputCount
                            If InpOptForm.IOFix(i, j) = 1 Then .Cells(j + Zeile, i + 1).interior.colorindex = 8
                        Next j
                    Next i

                End If

                .cells.Select()
                XLSht.application.selection.Columns.AutoFit()
                .cells(1, 1).Activate()
                .cells(1, 1).select()

            End With

            ' Save errors are caught here and ignored. The workbook stays open and unsaved, and no
            ' message is shown.
            Try
                tempstringRange = model1.path & "\" & model1.applicationname & "_Input_Optimization.xls"
                ' Val reads the leading number of the version string, so a version string of
                ' "12.0" gives 12 and selects the .xlsx name; 11 or lower keeps .xls.
                If Val(myExcel.version) > 11 Then tempstringRange = model1.path & "\" & model1.applicationname & "_Input_Optimization.xlsx"

                XLSht.application.activeworkbook.saveas(tempstringRange)
            Catch e As Exception

            End Try

            ' Clearing the references does not quit Excel; the application and workbook remain
            ' open for the user.
            XLSht = Nothing
            myExcel = Nothing

        Catch e As Exception
            ' The error text is shown, and the partially built workbook remains open in Excel.
            MsgBox(e.Message)
            XLSht = Nothing
            myExcel = Nothing

        End Try

    End Sub
    ''' <summary>
    ''' The first three documentation sheets, shared by InpOptRunDoku and AutoDoku: overview
    ''' (under the caller's heading label), parameter statistics and training settings, each added
    ''' before the active sheet.
    ''' </summary>
    Private Sub DokuModell(ByVal XLSht As Object, ByVal Ueberschrift As Integer)
        ' Zeile is the running sheet row; it restarts at 1 for each sheet that uses it.
        Dim i, j, Zeile As Integer
        Dim tempstring As String

        Zeile = 1

        ' Arbeitsblatt zur Liste hinzufügen, die mit dem Workbook erzeugt wird
        XLSht.application.Sheets.Add()

        tempstring = All_Labels(505, Language)
        With XLSht.application.activesheet
            .name = tempstring
            .Range("A1:Z1").Font.Bold = True
            .Range("A1:Z1").Font.Size = 14

            ' Ueberschrift is a label index looked up in All_Labels, so each caller gets its own
            ' heading text.
            .cells(Zeile, 1).value = All_Labels(Ueberschrift, Language)
            Zeile += 1
            .cells(Zeile, 1).value = All_Labels(2214, Language)
            .cells(Zeile, 2).value = model1.path
            Zeile += 1

            .cells(Zeile, 1).value = All_Labels(2215, Language)
            .cells(Zeile, 2).value = model1.applicationname
            Zeile += 1

            .cells(Zeile, 1).value = All_Labels(2216, Language)
            .cells(Zeile, 2).value = model1.Netz1.NNDatages

            Zeile += 1

            .cells(Zeile, 1).value = All_Labels(2217, Language)
            .cells(Zeile, 2).value = model1.Netz1.NNParamsges
            Zeile += 1

            .cells(Zeile, 1).value = All_Labels(2218, Language)
            .cells(Zeile, 2).value = model1.Netz1.InputCount
            Zeile += 1

            .cells(Zeile, 1).value = All_Labels(2219, Language)
            .cells(Zeile, 2).value = model1.Netz1.OutputCount
            Zeile += 1

            .cells(Zeile, 1).value = All_Labels(2220, Language)
            ' Counts the parameters that are neither inputs nor outputs; for example, 20
            ' parameters, 5 inputs and 2 outputs give 13.
            .cells(Zeile, 2).value = model1.Netz1.NNParamsges - model1.Netz1.OutputCount - model1.Netz1.InputCount
            Zeile += 1

            'Tabelle mit Params
            Zeile += 3
            ' Puts a "---" line three rows below the last value to close the sheet.
            .cells(Zeile, 1).value = "---"
            .cells.Select()
            XLSht.application.selection.Columns.AutoFit()
            .cells(1, 1).Activate()
            .cells(1, 1).select()
        End With

        ' Arbeitsblatt zur Liste hinzufügen, die mit dem Workbook erzeugt wird
        XLSht.application.Sheets.Add()

        tempstring = All_Labels(2199, Language)
        With XLSht.application.activesheet
            .name = tempstring
            .cells(1, 1).value = tempstring
            ' Row 2 is the header row for eleven columns; the data starts at row 3.
            .cells(2, 1).value = All_Labels(506, Language)
            .cells(2, 2).value = All_Labels(507, Language)
            .cells(2, 3).value = "Min"
            .cells(2, 4).value = "Max"
            .cells(2, 5).value = All_Labels(508, Language)
            .cells(2, 6).value = All_Labels(509, Language)
            .cells(2, 7).value = "Median"
            .cells(2, 8).value = All_Labels(510, Language)
            .cells(2, 9).value = "Transform."
            .cells(2, 10).value = All_Labels(511, Language)
            .cells(2, 11).value = "A/P"

            .Range("A1:Z2").Font.Bold = True
            .Range("A1:Z2").Font.Size = 14

            ' Writes one row per parameter, parameter i on row i+2, for indices 1 to NNParamsges.
            For i = 1 To model1.Netz1.NNParamsges
                Zeile = i + 2
                ' The leading apostrophe makes Excel store the index as text instead of a number.
                .Cells(Zeile, 1).Value = "' " & i

                .Cells(Zeile, 2).Value = model1.Netz1.ParameterNames(i)

                ' The name cell turns colour 8 for NNEA "E" with NNAP "A" and colour 43 when both
                ' are "A"; other combinations stay uncoloured.
                If model1.Netz1.NNEA(i) = "E" And model1.Netz1.NNAP(i) = "A" Then
                    .Cells(Zeile, 2).interior.colorindex = 8
                End If
                If model1.Netz1.NNEA(i) = "A" And model1.Netz1.NNAP(i) = "A" Then
                    .Cells(Zeile, 2).interior.colorindex = 43
                End If

                ' When NNClnum is 0, columns 3–7 show numeric statistics; otherwise they show a
                ' class summary.
                If model1.Netz1.NNClnum(i) = 0 Then

                    .Cells(Zeile, 3).Value = ""
                    ' Min is shown only below 1E+30 and Max only above −1E+30, so values at or
                    ' beyond those bounds leave the cell blank. Both are compared after CSng
                    ' conversion and shown with XFormat to 4 places.
                    If CSng(model1.Netz1.NNMin(i)) < 1.0E+30 Then
                        .Cells(Zeile, 3).Value = XFormat(model1.Netz1.NNMin(i), 4)
                    End If


                    ' For NNEA "K", the Min cell is replaced by label 734, and the loop below
                    ' blanks columns 4 to 7, so only that label remains.
                    If model1.Netz1.NNEA(i) = "K" Then
                        .Cells(Zeile, 3).Value = All_Labels(734, Language)
                    End If

                    .Cells(Zeile, 4).Value = ""
                    If CSng(model1.Netz1.NNMax(i)) > -1.0E+30 Then
                        .Cells(Zeile, 4).Value = XFormat(model1.Netz1.NNMax(i), 4)
                    End If

                    .Cells(Zeile, 5).Value = XFormat(model1.Netz1.NNMittel(i), 4)
                    .Cells(Zeile, 6).Value = XFormat(model1.Netz1.NNStdabw(i), 4)
                    .Cells(Zeile, 7).Value = XFormat(model1.Netz1.NNMedian(i), 4)

                    For j = 4 To 7
                        If model1.Netz1.NNEA(i) = "K" Then
                            .Cells(Zeile, j).Value = ""
                        End If
                    Next j

                Else
                    ' Class parameters get a red "Class" cell, then the class count, and then the
                    ' name and count of the class at ClassMaxIndex(i).
                    .Cells(Zeile, 3).Value = "Class"
                    .Cells(Zeile, 3).interior.colorindex = 3
                    .Cells(Zeile, 4).Value = CStr(model1.Netz1.NNClnum(i))
                    .Cells(Zeile, 5).Value = model1.Netz1.ClassNames(model1.Netz1.ClassMaxIndex(i))
                    .Cells(Zeile, 6).Value = CStr(model1.Netz1.ClassCount(model1.Netz1.ClassMaxIndex(i)))
                End If
                .Cells(Zeile, 8).Value = model1.Netz1.NNAnzahl(i)
                .Cells(Zeile, 9).Value = model1.Netz1.TrafoType(i)

                ' Any transform type other than exactly "Lin" is highlighted with colour 36.
                If model1.Netz1.TrafoType(i) <> "Lin" Then .Cells(Zeile, 9).interior.colorindex = 36

                .Cells(Zeile, 10).Value = model1.Netz1.NNIO(i)
                .Cells(Zeile, 11).Value = model1.Netz1.NNAP(i)

            Next i

            .cells.Select()
            XLSht.application.selection.Columns.AutoFit()
            .cells(1, 1).Activate()
            .cells(1, 1).select()

        End With


        ' Arbeitsblatt zur Liste hinzufügen, die mit dem Workbook erzeugt wird
        Zeile = 1
        XLSht.application.Sheets.Add()

        ' Lists the training settings in label/value pairs, with blank rows between groups.
        tempstring = All_Labels(2248, Language)
        With XLSht.application.activesheet
            .name = tempstring
            .Range("A1:Z1").Font.Bold = True
            .Range("A1:Z1").Font.Size = 14
            .cells(Zeile, 1).value = All_Labels(2248, Language)
            Zeile += 2
            .cells(Zeile, 1).value = All_Labels(2249, Language)
            .cells(Zeile, 2).value = model1.Netz1.MinInnerNodes
            Zeile += 1
            .cells(Zeile, 1).value = All_Labels(2250, Language)
            .cells(Zeile, 2).value = model1.Netz1.MaxInnerNodes
            Zeile += 2
            .cells(Zeile, 1).value = All_Labels(2251, Language)
            .cells(Zeile, 2).value = model1.Netz1.MinLernSteps
            Zeile += 1
            .cells(Zeile, 1).value = All_Labels(2252, Language)
            .cells(Zeile, 2).value = model1.Netz1.MaxLernSteps
            Zeile += 1
            .cells(Zeile, 1).value = All_Labels(2253, Language)
            .cells(Zeile, 2).value = model1.Netz1.LernStepSize
            Zeile += 2
            .cells(Zeile, 1).value = All_Labels(2254, Language)
            .cells(Zeile, 2).value = model1.Netz1.TestSetShare

            ' In test-set mode 3, the value of NNCrossvalNfach overwrites the test share in the
            ' same cell.
            If model1.Netz1.TestSetMode = 3 Then
                .cells(Zeile, 2).value = model1.Netz1.NNCrossvalNfach
            End If

            Zeile += 2
            .cells(Zeile, 1).value = All_Labels(2255, Language)
            ' Modes 0 to 3 map to fixed labels, and mode 3 goes further by NNCrossvalMode.
            ' Sub-mode 1 also writes label 2261 and NNCrossvalAnteil in columns 3 and 4. Any mode
            ' or sub-mode not listed leaves column 2 blank.
            Select Case model1.Netz1.TestSetMode
                Case 0 : .cells(Zeile, 2).value = All_Labels(2256, Language)
                Case 1 : .cells(Zeile, 2).value = All_Labels(2257, Language)
                Case 2 : .cells(Zeile, 2).value = All_Labels(2258, Language)
                Case 3
                    Select Case model1.Netz1.NNCrossvalMode
                        Case 0 : .cells(Zeile, 2).value = All_Labels(2259, Language)
                        Case 1
                            .cells(Zeile, 2).value = All_Labels(2260, Language)
                            .cells(Zeile, 3).value = All_Labels(2261, Language)
                            .cells(Zeile, 4).value = model1.Netz1.NNCrossvalAnteil
                        Case 2 : .cells(Zeile, 2).value = All_Labels(2262, Language)
                        Case 3 : .cells(Zeile, 2).value = All_Labels(2263, Language)
                    End Select
            End Select
            Zeile += 2
            .cells(Zeile, 1).value = All_Labels(2264, Language)
            .cells(Zeile, 2).value = model1.Netz1.ErrNodeW
            Zeile += 1

            .cells(Zeile, 1).value = All_Labels(2265, Language)
            ' Only mode 1 has its own label; every other value, including 0, is shown as
            ' "Standard".
            Select Case model1.Netz1.InitialWeightsMode
                Case 1 : .cells(Zeile, 2).value = All_Labels(2266, Language)
                Case Else : .cells(Zeile, 2).value = "Standard"
            End Select

            Zeile += 1
            .cells(Zeile, 1).value = "Multithreading"
            ' Labels 440 and 439 give the text for MultiThreading being True or False.
            If model1.Netz1.MultiThreading = True Then
                .cells(Zeile, 2).value = All_Labels(440, Language)
            Else
                .cells(Zeile, 2).value = All_Labels(439, Language)
            End If
            'Input Optimization
            Zeile += 3
            ' Puts a "---" line three rows below the last setting to close the sheet.
            .cells(Zeile, 1).value = "---"

            .cells.Select()
            XLSht.application.selection.Columns.AutoFit()
            .cells(1, 1).Activate()
            .cells(1, 1).select()

        End With
    End Sub

#End Region


End Module
