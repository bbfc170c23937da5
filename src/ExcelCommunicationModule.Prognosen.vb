' Exports neural-network results to Excel through late-bound COM objects. AusreisserListe and
' VersuchsplanToExcel fill a two-dimensional object array, with header labels in row 0, and hand
' it to ObjectArrayToExcel. SingleSetPrognose and SingleSetErrorPrognose run model1.Netz1 on one
' input vector and write an inputs block and an outputs block into a new visible workbook.
' MultiLinePrognose is called once per record and keeps its Excel objects in Static variables
' between calls. Record "1" starts Excel, writes the header row and saves the workbook, later
' records add rows to it, and "End" releases the objects.
Partial Module ExcelCommunicationModule

    ''' <summary>
    ''' Writes the outlier list: row 0 holds seven header labels and row i holds the i-th entry of
    ''' the 1-based outlier list.
    ''' </summary>
    Public Sub AusreisserListe()
        On Error GoTo ErrHandler
        Dim i As Integer
        Dim Zeilenanzahl As Integer = model1.Netz1.AusreisserListenLaenge
        Dim Spaltenanzahl As Integer = 6
        ' VB array bounds are inclusive, so (Zeilenanzahl, 6) gives Zeilenanzahl+1 rows and seven
        ' columns. With 3 outliers the array is 4 by 7, and row 0 is free for headers.
        Dim ArrayObject(Zeilenanzahl, Spaltenanzahl) As Object
        ArrayObject(0, 0) = All_Labels(2726, Language)
        ArrayObject(0, 1) = All_Labels(2727, Language)
        ArrayObject(0, 2) = All_Labels(2728, Language)
        ArrayObject(0, 3) = All_Labels(2729, Language)
        ArrayObject(0, 4) = All_Labels(2730, Language)
        ArrayObject(0, 5) = All_Labels(2731, Language)
        ArrayObject(0, 6) = All_Labels(2732, Language)
        With model1.Netz1
            For i = 1 To .AusreisserListenLaenge
                ArrayObject(i, 0) = i
                ArrayObject(i, 1) = .AusreisserListe(i).SatzNr
                ArrayObject(i, 2) = .AusreisserListe(i).ParameterNr
                ArrayObject(i, 3) = .AusreisserListe(i).ParameterName
                ' Columns 4 and 5 are formatted with XFormat to 4 places and column 6 to 2 places.
                ' The other columns are copied unchanged.
                ArrayObject(i, 4) = XFormat(.AusreisserListe(i).Gem, 4)
                ArrayObject(i, 5) = XFormat(.AusreisserListe(i).Prog, 4)
                ArrayObject(i, 6) = XFormat(.AusreisserListe(i).RelErr, 2)
            Next
        End With
        ' The upper bounds are passed rather than the counts, matching the inclusive Dim above.
        ObjectArrayToExcel(ArrayObject, Zeilenanzahl, Spaltenanzahl, "Ausreisserliste")
        Exit Sub
' Any runtime error jumps here and the sub shows the error message. If the failure comes before the
' export call, nothing is sent to Excel.
ErrHandler:
        MsgBox(Err.Description)
    End Sub

    '************************************************************************************************************
    'ExcelCmunicationModule für die Einzelsatzprognose
    '************************************************************************************************************

    Public Sub SingleSetPrognose(Xin() As String)
        Dim i, count As Integer
        Dim Yout() As String
        Dim ExcelSheet As Object
        Dim ExcelApp As Object
        Try
            With model1.Netz1
                ' ReDim to OutputCount gives indices 0..OutputCount, and every loop here uses only
                ' 1..OutputCount.
                ReDim Yout(.OutputCount)
                ' The network is evaluated before Excel is started, so a failure here reaches the
                ' Catch before any Excel instance exists.
                .NNFunction(Xin, Yout)
                ' Add Excel and a WorkSheet.
                ExcelApp = CreateObject("excel.application")
                ExcelApp.workbooks.add
                ExcelSheet = ExcelApp.activesheet
                ' Make Excel visible.
                ExcelApp.visible = True
                With ExcelSheet.application.activesheet
                    .cells(1, 1).value = All_Labels(2288, Language)
                    For i = 1 To model1.Netz1.InputCount
                        .cells(i + 1, 1).value = model1.Netz1.InputNames(i)
                        ' Entries whose InputClNum is 0 are written as XFormat with 3 places, and
                        ' all others are written as the raw input string.
                        If model1.Netz1.InputClNum(i) = 0 Then
                            .cells(i + 1, 2).value = XFormat(Xin(i), 3)
                        Else
                            .cells(i + 1, 2).value = Xin(i)
                        End If
                    Next i

                    ' The outputs block starts four rows after the last input row. With 4 inputs,
                    ' the inputs fill rows 2 to 5, the output header goes in row 9 and outputs
                    ' start in row 10.
                    count = model1.Netz1.InputCount + 5
                    .cells(count, 1).value = All_Labels(2289, Language)
                    For i = 1 To model1.Netz1.OutputCount
                        .cells(i + count, 1).value = model1.Netz1.OutputNames(i)
                        If model1.Netz1.OutputClNum(i) = 0 Then
                            .cells(i + count, 2).value = XFormat(Yout(i), 3)
                        Else
                            .cells(i + count, 2).value = Yout(i)
                        End If
                    Next i
                End With
            End With
        Catch ex As Exception

            ' Errors are reported here. Cells already written and any Excel instance already
            ' started stay as they are.
            MsgBox(ex.Message)
            ExcelSheet = Nothing
        End Try
    End Sub
    Public Sub SingleSetErrorPrognose(Xin() As String)
        Dim i, count As Integer
        Dim Yout() As String
        Dim Rel_Err() As Single
        Dim wTyp() As Integer
        Dim ExcelSheet As Object
        Dim ExcelApp As Object
        Try
            With model1.Netz1
                ReDim Yout(.OutputCount)
                ReDim Rel_Err(.OutputCount)
                ReDim wTyp(.OutputCount)
                ' Unlike NNFunction, this call also fills a relative error and an integer per
                ' output, in arrays sized like Yout.
                .NNFunctionError(Xin, Yout, Rel_Err, wTyp)

                'Excel-Anwendung anlegen
                ExcelApp = CreateObject("excel.application")
                ExcelApp.workbooks.add
                ExcelSheet = ExcelApp.activesheet
                ' Make Excel visible.
                ExcelApp.visible = True
                With ExcelSheet.application.activesheet
                    .cells(1, 1).value = All_Labels(2290, Language)
                    'Eingaben Datenübergabe
                    For i = 1 To model1.Netz1.InputCount
                        .cells(i + 1, 1).value = model1.Netz1.InputNames(i)
                        If model1.Netz1.InputClNum(i) = 0 Then
                            .cells(i + 1, 2).value = XFormat(Xin(i), 3)
                        Else
                            .cells(i + 1, 2).value = Xin(i)
                        End If
                    Next i
                    'Ausgaben Datenübergabe
                    count = model1.Netz1.InputCount + 5
                    ' The output header spans three columns: output name, value and relative
                    ' error.
                    .cells(count, 1).value = All_Labels(2291, Language)
                    .cells(count, 2).value = All_Labels(2292, Language)
                    .cells(count, 3).value = All_Labels(2293, Language)

                    For i = 1 To model1.Netz1.OutputCount
                        .cells(i + count, 1).value = model1.Netz1.OutputNames(i)
                        If model1.Netz1.OutputClNum(i) = 0 Then
                            .cells(i + count, 2).value = XFormat(Yout(i), 3)
                        Else
                            .cells(i + count, 2).value = Yout(i)
                        End If
                        ' The relative error is always formatted to 3 places, whatever the
                        ' output's OutputClNum is.
                        .cells(i + count, 3).value = XFormat(Rel_Err(i), 3)
                    Next i
                End With

            End With
        Catch ex As Exception
            MsgBox(ex.Message)
            ExcelSheet = Nothing
        End Try
    End Sub

    '************************************************************************************************************
    'ExcelCmunicationModule für die Übergabe vieler Sätze in einem Übergabeablauf
    'MultilinePrognose: Hier einzelne Sätze übertragen. 
    '************************************************************************************************************

    Public Sub MultiLinePrognose(ByRef SatzNr As String, Xin() As String)
        'Statische zuweisung des Excel Objekts
        Static ExcelSheet As Object
        ' Static keeps the sheet and application alive between calls, so each record lands in the
        ' workbook opened by record 1.
        Static ExcelApp As Object
        ' "End" acts as a sentinel: it drops both references and shows a message. A later call
        ' with record 1 opens a new Excel instance.
        If SatzNr = "End" Then
            ExcelSheet = Nothing
            ExcelApp = Nothing
            MsgBox(All_Labels(2294, Language))
            Return
        End If

        Try
            Dim Yout() As String
            Dim i, lenn As Integer
            With model1.Netz1
                ReDim Yout(.OutputCount)
                .NNFunction(Xin, Yout)
                ' Add Excel and a WorkSheet.
                If CDbl(SatzNr) = 1.0 Then
                    ExcelApp = CreateObject("excel.application")
                    ' The workbook is added through the sheet object's Application, and all writes
                    ' below go to that application's active sheet.
                    ExcelSheet = CreateObject("excel.sheet")
                    ' Make Excel visible.
                    ExcelSheet.Application.Visible = True
                    ' Add Excel and a WorkSheet.
                    ExcelSheet.Application.Workbooks.Add()
                End If

                'Label Schreiben:
                With ExcelSheet.application.activesheet
                    'Wenn Satz 1, Label schrieben

                    If CDbl(SatzNr) = 1.0 Then
                        ' Header row layout: two label columns, then one column per input starting
                        ' at column 3, then the outputs.
                        .cells(1, 1) = All_Labels(2295, Language)
                        .cells(1, 2) = All_Labels(2296, Language)
                        For i = 1 To model1.Netz1.InputCount
                            .cells(1, i + 2).value = model1.Netz1.InputNames(i)
                            ' After this loop lenn is InputCount+2, and output i goes to column
                            ' lenn+i. With 3 inputs, the inputs use columns 3 to 5 and the outputs
                            ' start at column 6.
                            lenn = i + 2
                        Next
                        For i = 1 To model1.Netz1.OutputCount
                            .cells(1, i + lenn).value = model1.Netz1.OutputNames(i)
                        Next
                    End If

                    ' Record n is written to row n+1, below the header. Record 5 goes to row 6.
                    .cells(CDbl(SatzNr) + 1, 1) = SatzNr
                    ' Column 2 gets the application name joined with the current date and time.
                    .cells(CDbl(SatzNr) + 1, 2) = model1.applicationname & "_" & Date.Now()

                    For i = 1 To model1.Netz1.InputCount
                        If model1.Netz1.InputClNum(i) = 0 Then
                            .cells(CDbl(SatzNr) + 1, i + 2).value = XFormat(Xin(i), 3)
                        Else
                            .cells(CDbl(SatzNr) + 1, i + 2).value = Xin(i)
                        End If
                        lenn = i + 2
                    Next

                    For i = 1 To model1.Netz1.OutputCount
                        If model1.Netz1.OutputClNum(i) = 0 Then
                            .cells(CDbl(SatzNr) + 1, i + lenn).value = XFormat(Yout(i), 3)
                        Else
                            .cells(CDbl(SatzNr) + 1, i + lenn).value = Yout(i)
                        End If

                    Next
                End With

                ' The inner Try means a failed save does not reach the outer Catch, so the static
                ' Excel references stay set for the following records.
                Try
                    If CDbl(SatzNr) = 1.0 Then 'Wenn Satz 1, Datei speichern unter
                        ' The file name is built from the path, application name, a label and the
                        ' date as year_month_day. Because only record 1 saves, later rows stay
                        ' unsaved until the user saves them.
                        Dim filename As String = model1.path & "\" & model1.applicationname & All_Labels(2297, Language) & Date.Now.Year & "_" & Date.Now.Month & "_" & Date.Now.Day & ".xls"
                        ' Val reads the leading number of the version string, so "16.0" gives 16
                        ' and the .xlsx extension. A value of 11 or less keeps .xls.
                        If Val(ExcelApp.version) > 11 Then
                            filename = model1.path & "\" & model1.applicationname & All_Labels(2297, Language) & Date.Now.Year & "_" & Date.Now.Month & "_" & Date.Now.Day & ".xlsx"
                        End If
                        ExcelSheet.Application.activeworkbook.saveas(filename)
                    End If
                Catch
                End Try

            End With
        Catch
            ' On failure both static references are cleared, and SatzNr is set to "0" through
            ' ByRef, so the caller sees the reset.
            ExcelApp = Nothing
            ExcelSheet = Nothing
            SatzNr = 0
        End Try
    End Sub

    Public Sub VersuchsplanToExcel()
        ' The demo build shows a message and exports nothing.
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        On Error GoTo ErrHandler
        Dim i, j As Integer
        Dim InCount As Integer = model1.Netz1.InputCount
        Dim OutCount As Integer = model1.Netz1.OutputCount
        ' The row count comes from the proposal count on VPForm. The array gets one extra row for
        ' the headers.
        Dim VorschlaegeCount As Integer = VPForm.VorschlaegeCount
        Dim Zeilenanzahl As Integer = VorschlaegeCount
        ' Columns: 0 holds the running number, 1 and 2 are label columns, then the inputs, then
        ' the outputs. With 2 inputs and 1 output, Spaltenanzahl is 5 and the indices run from 0
        ' to 5.
        Dim Spaltenanzahl As Integer = InCount + OutCount + 2
        Dim ArrayObject(Zeilenanzahl, Spaltenanzahl) As Object
        ArrayObject(0, 0) = All_Labels(2298, Language)
        ArrayObject(0, 1) = All_Labels(2299, Language)
        ArrayObject(0, 2) = All_Labels(2300, Language)
        For i = 1 To InCount
            ArrayObject(0, i + 2) = model1.Netz1.InputNames(i)
        Next
        For i = 1 To OutCount
            ArrayObject(0, i + InCount + 2) = model1.Netz1.OutputNames(i)
        Next
        For i = 1 To VPForm.VorschlaegeCount
            ArrayObject(i, 0) = i
            For j = 1 To InCount + OutCount + 2
                ' Columns 1 to InCount+OutCount+2 are copied from VPForm.Versuchsplan with
                ' matching indices. Only column 0 is generated here.
                ArrayObject(i, j) = VPForm.Versuchsplan(i, j)
            Next
        Next

        ObjectArrayToExcel(ArrayObject, VorschlaegeCount, Spaltenanzahl, All_Labels(2301, Language))
' The label is also reached after a normal export. On any error the sub ends here without a
' message.
ErrHandler:
    End Sub

End Module
