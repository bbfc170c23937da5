' Moves the neural net's learn and test results, a validation set passed in by the caller, and a
' model documentation into new Excel workbooks through late-bound COM automation. The set exports
' share one layout: a 0-based object array whose row 0 holds headers and whose output i fills two
' adjacent columns. That array is built by a Datafield routine or inline, then handed to
' ObjectArrayToExcel, which writes it cell by cell. AutoDoku instead writes its sheets directly
' and saves the workbook. The export routines catch exceptions and show only the message;
' ObjectArrayToExcel has no handler, so its errors reach its caller's box.
Imports System.Globalization.CultureInfo

Partial Module ExcelCommunicationModule

    Public Sub Datenvorverarbeitung()

        Try

            Dim ExcelAppNo As Object

            ' Starts a new Excel instance through COM; no reference is kept afterwards, so the
            ' workbook is left to the user.
            ExcelAppNo = CreateObject("excel.application")
            With ExcelAppNo
                .workbooks.add
                .activesheet
                .visible = True
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub Datenvorverarbeitung_EarlyBinding()
    End Sub

    Public Sub TestSetToExcel()

        Try

            Dim Zeilen, Spalten As Integer

            ' Demo versions stop here with label 246, before any Excel work.
            If VersionType = "Demo" Then
                MsgBox(All_Labels(246, Language))
                Exit Sub
            End If

            Dim TestSetZervorverarbeitung(,) As Object
            ' Placeholder size only; TestSetToExcelDatafield redimensions it ByRef to the real
            ' size and sets Zeilen and Spalten.
            ReDim TestSetZervorverarbeitung(1, 1)

            TestSetToExcelDatafield(TestSetZervorverarbeitung, Zeilen, Spalten)

            ' Spalten is the last 0-based column, 2 * OutputCount - 1, so the test passes up to
            ' 125 outputs: 125 outputs give 249, and 126 give 251, the case the message refers to.
            If Spalten < 250 Then
                ObjectArrayToExcel(TestSetZervorverarbeitung, Zeilen, Spalten, All_Labels(503, Language))
            Else
                MsgBox("More than 125 Outputs! Transfer to Excel not possible!")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Public Sub LernSetToExcel()

        Try

            Dim Zeilen, Spalten As Integer

            If VersionType = "Demo" Then
                MsgBox(All_Labels(246, Language))
                Exit Sub
            End If

            Dim LernSetZervorverarbeitung(,) As Object
            ReDim LernSetZervorverarbeitung(1, 1)

            ' Same flow as TestSetToExcel, applied to the learn set, with sheet label 504.
            LernSetToExcelDatafield(LernSetZervorverarbeitung, Zeilen, Spalten)

            If Spalten < 250 Then
                ObjectArrayToExcel(LernSetZervorverarbeitung, Zeilen, Spalten, All_Labels(504, Language))
            Else
                MsgBox("More than 125 Outputs! Transfer to Excel not possible!")
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub TestSetToExcelDatafield(ByRef DataField(,) As Object, ByRef Zeilen As Integer, ByRef Spalten As Integer)

        Try

            Dim i, j As Integer

            With model1.Netz1
                ' Zeilen becomes the largest per-output count, so outputs with fewer rows leave
                ' Nothing below their data, which becomes empty cells. Example: counts 40 and 55
                ' give 55 data rows plus header row 0.
                Zeilen = .TestSetCounts(1)
                For i = 2 To .OutputCount
                    If (.TestSetCounts(i) > Zeilen) Then Zeilen = .TestSetCounts(i)
                Next i

                Spalten = 2 * .OutputCount - 1
                ReDim DataField(Zeilen, Spalten)
                ' Output i owns array columns 2i-2 (label 501) and 2i-1 (label 502) and reads
                ' result columns 2i-1 and 2i, since the results table is 1-based; output 2 maps
                ' result columns 3 and 4 to array columns 2 and 3.
                For i = 1 To .OutputCount
                    DataField(0, 2 * i - 2) = model1.Netz1.OutputNames(i) + All_Labels(501, Language)
                    DataField(0, 2 * i - 1) = model1.Netz1.OutputNames(i) + All_Labels(502, Language)

                    ' Outputs with OutputClNum 0 are converted with CDbl, which uses the current
                    ' culture, so Excel receives numbers; other outputs keep the stored values
                    ' unchanged.
                    If (model1.Netz1.OutputClNum(i) = 0) Then
                        For j = 1 To model1.Netz1.TestSetCounts(i)
                            DataField(j, 2 * i - 2) = CDbl(model1.Netz1.TestSetResults(j, 2 * i - 1))
                            DataField(j, 2 * i - 1) = CDbl(model1.Netz1.TestSetResults(j, 2 * i))
                        Next j
                    Else
                        For j = 1 To model1.Netz1.TestSetCounts(i)
                            DataField(j, 2 * i - 2) = (model1.Netz1.TestSetResults(j, 2 * i - 1))
                            DataField(j, 2 * i - 1) = (model1.Netz1.TestSetResults(j, 2 * i))
                        Next j
                    End If
                Next i
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub LernSetToExcelDatafield(ByRef DataField(,) As Object, ByRef Zeilen As Integer, ByRef Spalten As Integer)

        Try

            Dim i, j As Integer

            With model1.Netz1
                ' Mirrors TestSetToExcelDatafield but reads the LernSet arrays; any change to the
                ' column layout has to be made in both.
                Zeilen = .LernSetCounts(1)
                For i = 2 To .OutputCount
                    If (.LernSetCounts(i) > Zeilen) Then Zeilen = .LernSetCounts(i)
                Next i

                Spalten = 2 * .OutputCount - 1
                ReDim DataField(Zeilen, Spalten)
                For i = 1 To .OutputCount
                    DataField(0, 2 * i - 2) = model1.Netz1.OutputNames(i) + All_Labels(501, Language)
                    DataField(0, 2 * i - 1) = model1.Netz1.OutputNames(i) + All_Labels(502, Language)

                    If (model1.Netz1.OutputClNum(i) = 0) Then
                        For j = 1 To model1.Netz1.LernSetCounts(i)
                            DataField(j, 2 * i - 2) = CDbl(model1.Netz1.LernSetResults(j, 2 * i - 1))
                            DataField(j, 2 * i - 1) = CDbl(model1.Netz1.LernSetResults(j, 2 * i))
                        Next j
                    Else
                        For j = 1 To model1.Netz1.LernSetCounts(i)
                            DataField(j, 2 * i - 2) = (model1.Netz1.LernSetResults(j, 2 * i - 1))
                            DataField(j, 2 * i - 1) = (model1.Netz1.LernSetResults(j, 2 * i))
                        Next j
                    End If
                Next i
            End With

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes a 0-based array (row 0 the header) into cells (r + 1, c + 1) of a new visible
    ''' workbook whose sheet is named SheetName, cut to Excel's 31 characters without []:*?/\.
    ''' </summary>
    Public Sub ObjectArrayToExcel(ByVal Data(,) As Object, ByVal Zeilen As Integer, ByVal Spalten As Integer, ByVal SheetName As String)
        Dim xlApp, xlSheet As Object
        Dim r, c As Integer
        xlApp = CreateObject("excel.application")
        xlApp.Workbooks.Add()
        xlSheet = xlApp.ActiveSheet
        ' Invalid characters are removed before the 31-character cut, so the limit applies to the
        ' cleaned name.
        For Each Zeichen As Char In "[]:*?/\"
            SheetName = SheetName.Replace(Zeichen, "")
        Next
        If Len(SheetName) > 31 Then SheetName = Left(SheetName, 31)
        ' An empty name is skipped, leaving Excel's default sheet name, because Excel rejects an
        ' empty one.
        If SheetName <> "" Then xlSheet.Name = SheetName
        ' Each cell costs one COM call, so large sets write slowly; Nothing entries give empty
        ' cells.
        For r = 0 To Zeilen
            For c = 0 To Spalten
                xlSheet.Cells(r + 1, c + 1) = Data(r, c)
            Next
        Next
        ' Excel becomes visible only after all cells are written.
        xlApp.Visible = True
    End Sub

    ''' <summary>
    ''' The validation set into a workbook, in the layout TestSetToExcel gives the test set:
    ''' measured and predicted value of each output side by side.
    ''' </summary>
    Public Sub ValiSetToExcel(ByVal ValiSetCount() As Integer, ByVal ValiSetResults(,) As String)
        Try
            Dim i, j, Zeilen, Spalten As Integer
            With model1.Netz1
                For i = 1 To .OutputCount
                    ' Zeilen starts at 0 and becomes the largest ValiSetCount over outputs 1 to
                    ' OutputCount; the arrays are read 1-based, so index 0 is ignored.
                    If ValiSetCount(i) > Zeilen Then Zeilen = ValiSetCount(i)
                Next i
                Spalten = 2 * .OutputCount - 1
                Dim DataField(Zeilen, Spalten) As Object
                For i = 1 To .OutputCount
                    DataField(0, 2 * i - 2) = .OutputNames(i) + All_Labels(501, Language)
                    DataField(0, 2 * i - 1) = .OutputNames(i) + All_Labels(502, Language)
                    For j = 1 To ValiSetCount(i)
                        ' Values are first copied as strings; for numeric outputs (OutputClNum 0)
                        ' they are then replaced in place by CDbl, so a non-numeric string there
                        ' raises an exception before any workbook is opened.
                        DataField(j, 2 * i - 2) = ValiSetResults(j, 2 * i - 1)
                        DataField(j, 2 * i - 1) = ValiSetResults(j, 2 * i)
                        If .OutputClNum(i) = 0 Then
                            DataField(j, 2 * i - 2) = CDbl(DataField(j, 2 * i - 2))
                            DataField(j, 2 * i - 1) = CDbl(DataField(j, 2 * i - 1))
                        End If
                    Next j
                Next i
                ' The sheet name is fixed text rather than an All_Labels entry as for the learn
                ' and test sets.
                ObjectArrayToExcel(DataField, Zeilen, Spalten, "Validationset")
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The automatic documentation of the current model, built like InpOptRunDoku: overview,
    ''' parameter statistics, training settings, the input/output assignment and the learn and
    ''' test results, saved beside the application's files as &lt;name&gt;_AutoDoku.xlsx.
    ''' </summary>
    Public Sub AutoDoku()
        Dim myExcel, XLSht As Object
        Dim i, j As Integer
        Dim Zeichen, Datei As String
        Try
            myExcel = CreateObject("excel.application")
            myExcel.workbooks.add
            XLSht = myExcel.activesheet
            ' Excel is shown before the sheets are filled, so the user sees them being built; if
            ' an error occurs, the partial workbook stays open and unsaved.
            myExcel.visible = True
            DokuModell(XLSht, 50)

            ' Sheets.Add inserts the new sheet before the active one and activates it, so
            ' activesheet below refers to it, and the finished workbook lists the sheets in
            ' reverse order of creation.
            XLSht.application.Sheets.Add()
            With XLSht.application.activesheet
                .name = All_Labels(932, Language)
                .cells(1, 1).value = All_Labels(932, Language)
                .Range("A1:Z1").Font.Bold = True
                .Range("A1:Z1").Font.Size = 14
                ' Inputs run along row 3 from column 2 and outputs run down column 1 from row 4,
                ' so cell (i + 3, j + 1) holds the pair output i, input j.
                For j = 1 To model1.Netz1.InputCount
                    .cells(3, j + 1).value = model1.Netz1.InputNames(j)
                Next j
                For i = 1 To model1.Netz1.OutputCount
                    .cells(i + 3, 1).value = model1.Netz1.OutputNames(i)
                    For j = 1 To model1.Netz1.InputCount
                        ' X, - and M with the colours of the input optimisation sheets.
                        Select Case model1.Netz1.NNIOZuordnung(i, j)
                            Case 0 : Zeichen = "-" : .Cells(i + 3, j + 1).interior.colorindex = 46
                            Case 2 : Zeichen = "M" : .Cells(i + 3, j + 1).interior.colorindex = 36
                            Case Else : Zeichen = "X" : .Cells(i + 3, j + 1).interior.colorindex = 43
                        End Select
                        .cells(i + 3, j + 1).value = Zeichen
                    Next j
                Next i
                .cells.Select()
                XLSht.application.selection.Columns.AutoFit()
                .cells(1, 1).Activate()
            End With

            ' AndAlso skips CalcLernTestSetF when no net is loaded; the results sheet is written
            ' only if that call returns True.
            If model1.Netz1.NetzGeladen AndAlso model1.Netz1.CalcLernTestSetF() Then
                XLSht.application.Sheets.Add()
                With XLSht.application.activesheet
                    .name = All_Labels(929, Language)
                    .cells(1, 1).value = All_Labels(929, Language)
                    .cells(2, 2).value = All_Labels(504, Language)
                    .cells(2, 6).value = All_Labels(503, Language)
                    .Range("A1:Z2").Font.Bold = True
                    .Range("A1:Z2").Font.Size = 14
                    Dim Kopf() As String = {All_Labels(936, Language), All_Labels(920, Language), All_Labels(916, Language),
                        All_Labels(917, Language), All_Labels(941, Language)}
                    ' Row 3 gets nine headers: column 1 uses Kopf(0), then (j - 1) Mod 4 + 1
                    ' cycles through Kopf(1) to Kopf(4) twice. The first pass sits under the learn
                    ' label 504 in column 2 and the second under the test label 503 in column 6;
                    ' for example, j = 6 gives 5 Mod 4 + 1 = 2.
                    For j = 0 To 8
                        .cells(3, j + 1).value = Kopf(If(j = 0, 0, (j - 1) Mod 4 + 1))
                    Next j
                    For i = 1 To model1.Netz1.OutputCount
                        With model1.Netz1
                            ' Werte follows the same order as the headers: count, correlation,
                            ' relative error and absolute error for learn and then for test, with
                            ' the three measures passed to XFormat with 4.
                            Dim Werte() As Object = {.OutputNames(i), .LernSetCounts(i), XFormat(.LernSetCorrelation(i), 4),
                                XFormat(.LernSetRelativeError(i), 4), XFormat(.LernSetAbsoluteError(i), 4), .TestSetCounts(i),
                                XFormat(.TestSetCorrelation(i), 4), XFormat(.TestSetRelativeError(i), 4), XFormat(.TestSetAbsoluteError(i), 4)}
                            For j = 0 To 8
                                ' Inside the inner With the dot refers to model1.Netz1, so the
                                ' sheet is reached again through XLSht.application.activesheet.
                                XLSht.application.activesheet.cells(i + 3, j + 1).value = Werte(j)
                            Next j
                        End With
                    Next i
                    .cells.Select()
                    XLSht.application.selection.Columns.AutoFit()
                    .cells(1, 1).Activate()
                End With
            End If

            Datei = model1.path & "\" & model1.applicationname & "_AutoDoku.xls"
            ' Val reads the leading number of the version string, so "16.0" gives 16; versions
            ' above 11 save as .xlsx, while 11 or lower keep .xls.
            If Val(myExcel.version) > 11 Then Datei = Datei & "x"
            XLSht.application.activeworkbook.saveas(Datei)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Module
