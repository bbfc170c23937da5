' Exports the pattern-file results of model1.Netz1 to Excel: PatFileToExcelDatafield fills a 2D
' object array with a header row and two columns per output, and PatFileToExcel passes it to
' ObjectArrayToExcel unless it has too many columns.
Option Strict Off
Option Explicit On
Imports System
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.FileIO

Partial Module ExcelCommunicationModule

    Public Sub PatFileToExcel()
        Dim Zeilen, Spalten As Integer
        Dim DataField(,) As Object


        Try

            ' Demo versions show a message and export nothing.
            If VersionType = "Demo" Then
                MsgBox(All_Labels(246, Language))
                Exit Sub
            End If

            ReDim DataField(1, 1)
            PatFileToExcelDatafield(DataField, Zeilen, Spalten)
            ' Spalten is the last zero-based column index, so 125 outputs give 249 and pass, while
            ' 126 outputs give 251 and are refused.
            If Spalten < 250 Then
                ObjectArrayToExcel(DataField, Zeilen, Spalten, "PatFile")
            Else
                MsgBox("More than 125 Outputs! Transfer to Excel not possible!")
            End If

        Catch exp As Exception
            MsgBox(exp.Message)
        End Try
    End Sub


    Private Sub PatFileToExcelDatafield(ByRef DataField(,) As Object, ByRef Zeilen As Integer, ByRef Spalten As Integer)
        Dim i, j As Integer
        Dim Result1, Result2 As String
        Try

            With model1.Netz1
                Zeilen = .LernSetCounts(1)
                For j = 2 To .OutputCount
                    If .LernSetCounts(j) > Zeilen Then Zeilen = .LernSetCounts(j)
                Next j
                Zeilen = .datages
                Spalten = 2 * .OutputCount - 1

                ReDim DataField(Zeilen, Spalten)

                For j = 1 To .OutputCount
                    DataField(0, 2 * j - 2) = .OutputNames(j) & All_Labels(501, Language)
                    DataField(0, 2 * j - 1) = .OutputNames(j) & All_Labels(502, Language)
                    ' When OutputClNum is zero the strings are converted with CDbl, and an empty
                    ' string leaves the cell Nothing so Excel gets a blank; a non-numeric string
                    ' throws.
                    If .OutputClNum(j) = 0 Then
                        For i = 1 To Zeilen
                            ' Output j reads result columns 2j-1 and 2j into array columns 2j-2
                            ' and 2j-1, e.g. j=2 maps 3 and 4 to 2 and 3.
                            Result1 = .PatFileResults(i, 2 * j - 1)
                            If Not Result1 = "" Then
                                DataField(i, 2 * j - 2) = CDbl(Result1)
                            End If
                            Result2 = .PatFileResults(i, 2 * j)
                            If Not Result2 = "" Then
                                DataField(i, 2 * j - 1) = CDbl(Result2)
                            End If
                        Next i
                    Else
                        For i = 1 To Zeilen
                            DataField(i, 2 * j - 2) = .PatFileResults(i, 2 * j - 1)
                            DataField(i, 2 * j - 1) = .PatFileResults(i, 2 * j)
                        Next i
                    End If
                Next j
            End With

        Catch exp As Exception
            ' Rethrown so that the handler in PatFileToExcel shows the message.
            Throw
        End Try
    End Sub

End Module
