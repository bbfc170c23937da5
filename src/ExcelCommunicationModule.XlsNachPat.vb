' Exports one worksheet of a spreadsheet to a semicolon-separated text file with a .pat extension
' in the same folder, driving Excel through late-bound COM automation. If the workbook has several
' sheets, the user names one. On success, the ByRef file name is replaced with the new file's path
' and True is returned; otherwise the result stays False.
Partial Module ExcelCommunicationModule
    Public Function ChangeXlsPat(ByRef FileName As String) As Boolean
        Dim xlApp, xlbk As Object
        Dim i, j, k, sheetpos As Integer
        Dim PatFile As String
        Dim Sheetname, buff As String
        Dim S3 As Object
        Dim Pat As IO.StreamWriter

        Try
            PatFile = pathfile(FileName) & "\" & appfile(FileName) & ".pat"
            Pat = New IO.StreamWriter(PatFile)
            ChangeXlsPat = False
            xlApp = CreateObject("excel.application")
            xlApp.Workbooks.Open(FileName)
            xlbk = xlApp.activeworkbook

            'Check if there are more than 1 sheet present
            If xlbk.worksheets.count > 1 Then
                Sheetname = xlbk.sheets(1).name
                ' The first sheet's name is offered as the default.
                Sheetname = InputBox(All_Labels(2305, Language), All_Labels(2306, Language), Sheetname)
                sheetpos = 0
                For i = 1 To xlbk.worksheets.count
                    S3 = LCase(xlbk.sheets(i).name)
                    ' The comparison ignores case.
                    If S3 = LCase(Sheetname) Then sheetpos = i
                Next
                If sheetpos = 0 Then
                    MsgBox(All_Labels(2307, Language))
                    xlApp.activeworkbook.close() : xlApp.quit() : xlApp = Nothing : Pat.Close() : Exit Function
                End If
            Else
                sheetpos = 1
            End If

            xlbk = Nothing
            buff = ""

            S3 = xlApp.activeworkbook.sheets(sheetpos)
            ' Cell indexes are relative to the used range, so when it starts at B2, cells(1,1) is
            ' B2.
            k = S3.usedrange.columns.count
            For i = 1 To S3.usedrange.rows.count
                buff = ""
                For j = 1 To k - 1
                    buff = buff & CStr(S3.usedrange.cells(i, j).value) & ";"
                Next
                ' The last column gets no trailing separator, so a row A, B, C is written as
                ' "A;B;C".
                buff = buff & CStr(S3.usedrange.cells(i, k).value)
                Pat.WriteLine(buff)
            Next
            S3 = Nothing
            Pat.Close()
            xlApp.activeworkbook.close() : xlApp.quit() : xlApp = Nothing
            FileName = PatFile
            ChangeXlsPat = True
        Catch
            MsgBox(All_Labels(2308, Language))
        End Try
    End Function
End Module
