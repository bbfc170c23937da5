Imports System.Globalization.CultureInfo

Partial Module ExcelCommunicationModule

    ''' <summary>
    ''' Late binding through CreateObject, so no Excel interop reference is needed; if Excel cannot
    ''' be started the error only shows in a message box.
    ''' </summary>
    Public Sub Datenvorverarbeitung()

        Try

            Dim ExcelAppNo As Object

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

            ' Demo versions stop here, before any data is collected.
            If VersionType = "Demo" Then
                MsgBox(All_Labels(246, Language))
                Exit Sub
            End If

            Dim TestSetZervorverarbeitung(,) As Object
            ' The filler resizes this array by reference, so the starting size does not matter.
            ReDim TestSetZervorverarbeitung(1, 1)

            TestSetToExcelDatafield(TestSetZervorverarbeitung, Zeilen, Spalten)

            ' Spalten is the last column index, 2*OutputCount-1, so this admits at most 125
            ' outputs: 125 gives 249, 126 gives 251.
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

    ''' <summary>
    ''' Fills a 0-based table. Row 0 holds headers, and output i owns columns 2i-2 and 2i-1, read
    ''' from result columns 2i-1 and 2i. With 3 outputs Spalten is 5, giving six columns.
    ''' </summary>
    Private Sub TestSetToExcelDatafield(ByRef DataField(,) As Object, ByRef Zeilen As Integer, ByRef Spalten As Integer)

        Try

            Dim i, j As Integer

            With model1.Netz1
                ' The row count is the longest test set over all outputs; shorter outputs leave
                ' their lower cells empty.
                Zeilen = .TestSetCounts(1)
                For i = 2 To .OutputCount
                    If (.TestSetCounts(i) > Zeilen) Then Zeilen = .TestSetCounts(i)
                Next i

                Spalten = 2 * .OutputCount - 1
                ReDim DataField(Zeilen, Spalten)
                For i = 1 To .OutputCount
                    DataField(0, 2 * i - 2) = model1.Netz1.OutputNames(i) + All_Labels(501, Language)
                    DataField(0, 2 * i - 1) = model1.Netz1.OutputNames(i) + All_Labels(502, Language)

                    ' When OutputClNum(i) is 0 values are written as Double; otherwise they are
                    ' copied unchanged.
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

    ''' <summary>
    ''' Same layout as the test set, taken from the training results.
    ''' </summary>
    Private Sub LernSetToExcelDatafield(ByRef DataField(,) As Object, ByRef Zeilen As Integer, ByRef Spalten As Integer)

        Try

            Dim i, j As Integer

            With model1.Netz1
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
        For Each Zeichen As Char In "[]:*?/\"
            SheetName = SheetName.Replace(Zeichen, "")
        Next
        If Len(SheetName) > 31 Then SheetName = Left(SheetName, 31)
        If SheetName <> "" Then xlSheet.Name = SheetName
        For r = 0 To Zeilen
            For c = 0 To Spalten
                xlSheet.Cells(r + 1, c + 1) = Data(r, c)
            Next
        Next
        xlApp.Visible = True
    End Sub

    ''' <summary>
    ''' The validation set into a workbook, as TestSetToExcel writes the test set. Filled by the
    ''' Excel issue.
    ''' </summary>
    Public Sub ValiSetToExcel(ByVal ValiSetCount() As Integer, ByVal ValiSetResults(,) As String)
    End Sub

    ''' <summary>
    ''' The automatic documentation of the current model in a workbook. Filled by the Excel issue.
    ''' </summary>
    Public Sub AutoDoku()
    End Sub

End Module
