' Shows the current network's pattern data in a grid where rows, columns and single cells can be
' edited, and keeps a sorted list of breakpoints on the network that split the rows into segments.
' The form copies the data once into its own string array, indexed from 1. Every edit changes that
' array and then calls DatenBlattAusgabe, which rebuilds the whole grid from it and recolors the
' breakpoint rows. Breakpoints live on model1.Netz1 and are changed there directly, either by hand
' through NewBreakPoint and DeleteBreakPoint or automatically from the step size of one column.
' Saving writes the array as a semicolon file, closes all child windows and reloads the network
' from that file.
Imports System.IO

Public Class DatenBlattForm
    ''' <summary>
    ''' Copy of the pattern data indexed (row, column); this form's loops read and write it from
    ''' index 1 in both dimensions.
    ''' </summary>
    Dim DBData(,) As String
    ''' <summary>
    ''' Number of data rows currently held in DBData; deleting a row lowers it, and saving writes
    ''' exactly this many rows.
    ''' </summary>
    Dim DBDataZeilen As Integer
    ''' <summary>
    ''' Number of columns shown and saved, capped at 650 on load; deleting or duplicating a column
    ''' changes it by one.
    ''' </summary>
    Dim DBDataSpalten As Integer
    ''' <summary>
    ''' Number of rows put into the grid; it is at most 1000 after loading, until Button1, a row
    ''' deletion or the automatic breakpoint search sets it to DBDataZeilen.
    ''' </summary>
    Dim DatenZeilen As Integer
    ''' <summary>
    ''' Column names indexed from 1, kept parallel to the second dimension of DBData.
    ''' </summary>
    Dim Spaltennamen() As String

    ''' <summary>
    ''' Registers the open form in DBFormCounter, which the Disposed handler lowers again, then
    ''' copies data and names from the network. SetLabels must run before ListBox1.SelectedIndex is
    ''' set, because SetLabels fills that list.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        DBFormCounter = DBFormCounter + 1
        SetLabels()
        model1.Netz1.CopyPatFileData(DBData)
        DBDataZeilen = model1.Netz1.NNDatages
        DBDataSpalten = model1.Netz1.NNParamsges
        ' Only the shown and saved columns are capped; Spaltennamen below is still sized to every
        ' parameter.
        If DBDataSpalten > 650 Then DBDataSpalten = 650
        ReDim Spaltennamen(model1.Netz1.NNParamsges)
        For i As Integer = 1 To model1.Netz1.NNParamsges
            Spaltennamen(i) = model1.Netz1.ParameterNames(i)
        Next
        DatenZeilen = model1.Netz1.NNDatages
        ' With more than 1000 rows, only the first 1000 go into the grid, so 2500 rows show 1000,
        ' and Button1 becomes visible to load the rest.
        If DatenZeilen > 1000 Then
            DatenZeilen = 1000
            MsgBox(All_Labels(321, Language) & model1.Netz1.NNDatages & All_Labels(322, Language))
            Button1.Visible = True
        End If
        DatenBlattAusgabe()
        DGV1.ClearSelection()
        ListBox1.SelectedIndex = 0

    End Sub

    Private Sub DatenBlattForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        DBFormCounter = DBFormCounter - 1

    End Sub

    ''' <summary>
    ''' Rebuilds the grid from DBData. Column 0 holds the 1-based row number and columns 1 to
    ''' DBDataSpalten hold the values; breakpoints are then colored and listed. Every edit handler
    ''' calls this after changing the array, so the array, not the grid, holds the edited state.
    ''' </summary>
    Public Sub DatenBlattAusgabe()
        Dim iz As Integer
        Dim model As NNToolNet = model1.Netz1
        DGV1.RowCount = DatenZeilen
        DGV1.ColumnCount = DBDataSpalten + 1
        DGV1.Columns(0).Name = All_Labels(326, Language)
        For ic = 1 To DBDataSpalten
            DGV1.Columns(ic).Name = Spaltennamen(ic)
        Next

        For ir = 1 To DatenZeilen
            DGV1.Rows(ir - 1).Cells(0).Value = ir
            ' Resets the number cell color, so colors from an earlier call do not stay on rows
            ' that lost their breakpoint.
            DGV1.Rows(ir - 1).Cells(0).Style.BackColor = Color.White
            For ic = 1 To DBDataSpalten
                DGV1.Rows(ir - 1).Cells(ic).Value = DBData(ir, ic)

            Next
        Next

        ' A breakpoint value b marks the row before it as the end of a segment and row b as the
        ' start. For b = 5, grid row 3 (data row 4) turns salmon and grid row 4 (data row 5) turns
        ' green. Rows outside the shown range are skipped.
        For i = 1 To model.anzbreaks
            iz = model.breakpoints(i) - 2
            If iz >= 0 And iz < DatenZeilen Then DGV1.Rows(iz).Cells(0).Style.BackColor = Color.LightSalmon
            iz = iz + 1
            If iz < DatenZeilen Then DGV1.Rows(iz).Cells(0).Style.BackColor = Color.LightGreen
        Next

        TextBox2.Text = model.anzbreaks
        ListBox2.Items.Clear()
        For i = 1 To model.anzbreaks
            ListBox2.Items.Add(i & ".   " & model.breakpoints(i))
        Next

        model = Nothing
    End Sub

    ''' <summary>
    ''' Shows all rows instead of the first 1000; grid layout is suspended while the grid is
    ''' refilled.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        mdi.Cursor = Cursors.WaitCursor
        DGV1.SuspendLayout()
        DatenZeilen = DBDataZeilen
        DatenBlattAusgabe()
        DGV1.ResumeLayout()
        mdi.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes the text of TextBox1 into every selected data cell, mapping grid row ir to data row
    ''' ir + 1; the number column 0 is skipped.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        With DGV1
            For ir = 0 To .RowCount - 1
                For ic = 1 To .ColumnCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        DBData(ir + 1, ic) = TextBox1.Text
                    End If
                Next
            Next
        End With
        DatenBlattAusgabe()
        DGV1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Stores the edited value back into DBData at the same position, then rebuilds the grid so
    ''' numbering and colors stay consistent.
    ''' </summary>
    Private Sub DGV1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV1.CellEndEdit
        ' Ändern des Absolutionswertes aus einer Zelle
        Dim ic, ir As Integer

        With CType(sender, DataGridView)
            ic = .CurrentCellAddress.X
            ir = .CurrentCellAddress.Y
            DBData(ir + 1, ic) = CType(.CurrentCell.Value, String)
            DatenBlattAusgabe()
            .ClearSelection()
        End With
    End Sub


    ''' <summary>
    ''' Empties every selected data cell in DBData, using the same row mapping as Button2.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        With DGV1
            For ir = 0 To .RowCount - 1
                For ic = 1 To .ColumnCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        DBData(ir + 1, ic) = ""
                    End If
                Next
            Next
        End With
        DatenBlattAusgabe()
        DGV1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Deletes one data row. The first selected cell found while scanning from top to bottom gives
    ''' sc as a 1-based data row, or 0 when nothing is selected.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim sc As Integer
        With DGV1
            sc = 0
            For ir = 0 To .RowCount - 1
                For ic = 0 To .ColumnCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        sc = ir + 1
                        Exit For
                    End If
                Next
                If sc > 0 Then Exit For
            Next
        End With

        If sc = 0 Then
            MsgBox(All_Labels(323, Language))
            Exit Sub
        End If

        Dim model As NNToolNet = model1.Netz1


        ' Shifts every later row up by one: deleting row 3 of 10 moves rows 4 to 10 into rows 3 to
        ' 9. The old last row stays in the array but lies beyond the new DBDataZeilen. Breakpoint
        ' positions on the network are left as they are.
        For ir = sc To DBDataZeilen - 1
            For ic = 1 To DBDataSpalten
                DBData(ir, ic) = DBData(ir + 1, ic)
            Next
        Next

        DBDataZeilen -= 1
        ' Afterwards all rows are shown, even if only 1000 were shown before.
        DatenZeilen = DBDataZeilen
        DatenBlattAusgabe()
        DGV1.ClearSelection()

    End Sub


    ''' <summary>
    ''' Deletes the leftmost column that has a selected cell. A hit in column 0 leaves sc at 0, so
    ''' the search goes on, and selecting only row numbers leads to the message.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim sc As Integer
        With DGV1
            sc = 0
            For ic = 0 To .ColumnCount - 1
                For ir = 0 To .RowCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        sc = ic
                        Exit For
                    End If
                Next
                If sc > 0 Then Exit For
            Next
        End With
        If sc = 0 Then
            MsgBox(All_Labels(324, Language))
            Exit Sub
        End If

        Dim model As NNToolNet = model1.Netz1


        ' Moves the names and values of every later column one place left; the network's own
        ' parameter list is not changed.
        For ic = sc To DBDataSpalten - 1
            Spaltennamen(ic) = Spaltennamen(ic + 1)
            For ir = 1 To DBDataZeilen
                DBData(ir, ic) = DBData(ir, ic + 1)
            Next
        Next

        DBDataSpalten -= 1
        DatenBlattAusgabe()
        DGV1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Saves the edited data as a new pattern file and reloads the network from it.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim Savedialog1 As New SaveFileDialog()
        Try
            Dim MyFile As String = model1.path & "\" & model1.applicationname & "_New.pat"
            Savedialog1.FileName = MyFile
            Savedialog1.Filter = All_Labels(325, Language)
            If Savedialog1.ShowDialog(Me) = DialogResult.OK Then MyFile = Savedialog1.FileName Else Exit Sub
            ' Each line holds semicolon-separated values with no trailing separator, so three
            ' columns a, b and c give a;b;c. The header line of names comes first, then each data
            ' row.
            Dim sw As New System.IO.StreamWriter(MyFile)
            Dim sZeile As String
            sZeile = ""
            For ic = 1 To DBDataSpalten - 1
                sZeile = sZeile & Spaltennamen(ic) & ";"
            Next
            sZeile = sZeile & Spaltennamen(DBDataSpalten)
            sw.WriteLine(sZeile)
            For ir = 1 To DBDataZeilen
                sZeile = ""
                For ic = 1 To DBDataSpalten - 1
                    sZeile = sZeile & DBData(ir, ic) & ";"
                Next
                sZeile = sZeile & DBData(ir, DBDataSpalten)
                sw.WriteLine(sZeile)
            Next
            sw.Close()

            ' All child windows, this one included, are closed before the file is loaded, and
            ' CCFormCounter is reset to match. model1.DatenBlatt then opens a new data sheet for
            ' the reloaded data.
            Dim MDIChildForm As Form
            For Each MDIChildForm In mdi.MdiChildren
                MDIChildForm.Close()
            Next
            CCFormCounter = 0

            model1.PatFile = MyFile
            model1.LoadPatfile()
            model1.DatenBlatt()

        Catch ex As Exception
            ' A failure while writing or reloading is only reported in a message box.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends a copy of the leftmost column with a selected cell as a new last column with the
    ''' same name. ReDim Preserve can only grow the last dimension, which is the column dimension
    ''' here. This can take the column count past the 650 cap.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim sc As Integer
        With DGV1
            sc = 0
            For ic = 0 To .ColumnCount - 1
                For ir = 0 To .RowCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        sc = ic
                        Exit For
                    End If
                Next
                If sc > 0 Then Exit For
            Next
        End With
        If sc = 0 Then
            MsgBox(All_Labels(324, Language))
            Exit Sub
        End If
        DBDataSpalten += 1
        ReDim Preserve DBData(UBound(DBData, 1), DBDataSpalten)
        ReDim Preserve Spaltennamen(DBDataSpalten)
        Dim model As NNToolNet = model1.Netz1
        Spaltennamen(DBDataSpalten) = Spaltennamen(sc)


        For ir = 1 To DBDataZeilen
            DBData(ir, DBDataSpalten) = DBData(ir, sc)
        Next

        DatenBlattAusgabe()
        DGV1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Sets a breakpoint after the topmost selected row. For selected data row 4 the breakpoint is
    ''' 5, so row 4 ends a segment and row 5 starts the next.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim sc As Integer
        With DGV1
            sc = 0
            For ir = 0 To .RowCount - 1
                For ic = 0 To .ColumnCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        sc = ir + 1
                        Exit For
                    End If
                Next
                If sc > 0 Then Exit For
            Next
        End With

        If sc = 0 Then
            MsgBox(All_Labels(323, Language))
            Exit Sub
        End If

        NewBreakPoint(sc + 1)
    End Sub

    ''' <summary>
    ''' Inserts a breakpoint while keeping the list in ascending order, which the scan below relies
    ''' on. Values not above the new one stay in front and the new value follows them, so an equal
    ''' value is kept as a duplicate. Example: inserting 5 into {3, 8} gives k = 1 and the list {3,
    ''' 5, 8}. Each call redraws the grid.
    ''' </summary>
    Sub NewBreakPoint(iBreakPointPosition As Integer)
        Dim model As NNToolNet = model1.Netz1
        ' The old list is copied first because ReDim without Preserve clears model.breakpoints.
        Dim cbreakpoints(model.anzbreaks) As Integer
        For i = 1 To model.anzbreaks
            cbreakpoints(i) = model.breakpoints(i)
        Next
        model.anzbreaks += 1
        ReDim model.breakpoints(model.anzbreaks)
        Dim k As Integer = 0
        For i = 1 To model.anzbreaks - 1
            If (cbreakpoints(i) <= iBreakPointPosition) Then
                k = k + 1
                model.breakpoints(i) = cbreakpoints(i)
            End If
        Next
        model.breakpoints(k + 1) = iBreakPointPosition
        For i = k + 2 To model.anzbreaks
            model.breakpoints(i) = cbreakpoints(i - 1)
        Next

        model = Nothing

        DatenBlattAusgabe()
        DGV1.ClearSelection()

    End Sub

    ''' <summary>
    ''' Removes the breakpoint that Button8 would set for the topmost selected row, which has the
    ''' value row + 1.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim sc As Integer
        With DGV1
            sc = 0
            For ir = 0 To .RowCount - 1
                For ic = 0 To .ColumnCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        sc = ir + 1
                        Exit For
                    End If
                Next
                If sc > 0 Then Exit For
            Next
        End With

        If sc = 0 Then
            MsgBox(All_Labels(323, Language))
            Exit Sub
        End If

        DeleteBreakPoint(sc + 1)
    End Sub

    ''' <summary>
    ''' Removes the first breakpoint equal to the position by shifting later entries left. If none
    ''' matches, the list is unchanged, but the grid is still redrawn.
    ''' </summary>
    Sub DeleteBreakPoint(iBreakPointPosition As Integer)
        Dim Breakpoint As Integer = 0
        Dim model As NNToolNet = model1.Netz1
        For i = 1 To model.anzbreaks
            If (model.breakpoints(i) = iBreakPointPosition) Then
                Breakpoint = i
                Exit For
            End If
        Next
        If Breakpoint > 0 Then
            For i = Breakpoint To model.anzbreaks - 1
                model.breakpoints(i) = model.breakpoints(i + 1)
            Next
            model.anzbreaks = model.anzbreaks - 1
        End If
        model = Nothing
        DatenBlattAusgabe()
        DGV1.ClearSelection()

    End Sub


    ''' <summary>
    ''' Finds breakpoints automatically from the leftmost selected column. Wherever the step from
    ''' one row to the next lies outside an expected step plus or minus a percentage, a new segment
    ''' starts.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim sc As Integer
        Dim DatumNeu As Date, datumAlt As Date
        Dim untere, obere, Unterbrechung As Double
        Dim sEinheit, sProz As String
        Dim ZeitInterv As DateInterval
        Dim dVal As Double, dvalz As Double
        With DGV1
            sc = 0
            For ic = 0 To .ColumnCount - 1
                For ir = 0 To .RowCount - 1
                    If DGV1.SelectedCells.Contains(DGV1.Rows(ir).Cells(ic)) Then
                        sc = ic
                        Exit For
                    End If
                Next
                If sc > 0 Then Exit For
            Next
        End With

        If sc = 0 Then
            MsgBox(All_Labels(324, Language))
            Exit Sub
        End If
        ' All rows are checked, not just those shown.
        DatenZeilen = DBDataZeilen
        Dim model As NNToolNet = model1.Netz1
        ' Existing breakpoints are dropped here, before any check, so an early exit or a cancelled
        ' prompt still leaves the list empty.
        model.anzbreaks = 0
        If model.NNClnum(sc) > 0 Then
            MsgBox(All_Labels(1411, Language))
            Exit Sub
        End If

        sEinheit = ""
        ' A column whose NNEA is not "K", or any column when RadioButton1 is checked, is read as
        ' numbers. Otherwise it is read as dates, and ListBox1 indices 0 to 3 select seconds,
        ' minutes, hours and days.
        If model.NNEA(sc) <> "K" Or RadioButton1.Checked Then
            sEinheit = InputBox(All_Labels(1412, Language), All_Labels(1413, Language))
        Else
            If ListBox1.SelectedIndex = 0 Then
                ZeitInterv = DateInterval.Second
                sEinheit = InputBox(All_Labels(1414, Language), All_Labels(1413, Language))
            End If
            If ListBox1.SelectedIndex = 1 Then
                ZeitInterv = DateInterval.Minute
                sEinheit = InputBox(All_Labels(1415, Language), All_Labels(1413, Language))
            End If
            If ListBox1.SelectedIndex = 2 Then
                ZeitInterv = DateInterval.Hour
                sEinheit = InputBox(All_Labels(1416, Language), All_Labels(1413, Language))
            End If
            If ListBox1.SelectedIndex = 3 Then
                ZeitInterv = DateInterval.Day
                sEinheit = InputBox(All_Labels(1417, Language), All_Labels(1413, Language))
            End If
        End If

        ' A cancelled or non-numeric answer fails this test, and the handler ends without
        ' redrawing.
        If IsNumeric(sEinheit) Then
            sProz = ""
            sProz = InputBox(All_Labels(1418, Language), All_Labels(1413, Language))
            If IsNumeric(sProz) Then
                ' The tolerance is a percentage of the step. A step of 10 with 20 percent gives
                ' dVal 0.2, untere 8 and obere 12, so a difference of 7 or 13 sets a breakpoint.
                dVal = CType(sProz, Double) / 100
                untere = (1 - dVal) * sEinheit
                obere = (1 + dVal) * sEinheit

                If model.NNEA(sc) <> "K" Then
                    ' Row ir starts a new segment when its difference to row ir - 1 is out of
                    ' range or when either value is not numeric. Breakpoints arrive in increasing
                    ' order, so NewBreakPoint only appends.
                    For ir = 2 To DatenZeilen
                        If IsNumeric(DBData(ir - 1, sc)) And IsNumeric(DBData(ir, sc)) Then
                            dvalz = DBData(ir - 1, sc)
                            Unterbrechung = DBData(ir, sc) - dvalz
                            If Unterbrechung < untere Or Unterbrechung > obere Then NewBreakPoint(ir)
                        Else
                            NewBreakPoint(ir)
                        End If
                    Next
                Else
                    If RadioButton1.Checked Then
                        ' The first value must be numeric; the message appends the row number 1.
                        If Not (IsNumeric(DBData(1, sc))) Then
                            MsgBox(All_Labels(1419, Language) & 1)
                            Exit Sub
                        End If

                        For ir = 2 To DatenZeilen
                            If IsNumeric(DBData(ir - 1, sc)) And IsNumeric(DBData(ir, sc)) Then
                                dvalz = DBData(ir - 1, sc)
                                Unterbrechung = DBData(ir, sc) - dvalz
                                If Unterbrechung < untere Or Unterbrechung > obere Then NewBreakPoint(ir)
                            Else
                                NewBreakPoint(ir)
                            End If
                        Next
                    Else
                        ' In date mode the first value must be a date; the message again appends
                        ' row number 1.
                        If Not IsDate(DBData(1, sc)) Then
                            MsgBox(All_Labels(1420, Language) & 1)
                            Exit Sub
                        End If
                        For ir = 2 To DatenZeilen
                            If IsDate(DBData(ir - 1, sc)) And IsDate(DBData(ir, sc)) Then
                                DatumNeu = CType(DBData(ir, sc), DateTime)
                                datumAlt = CType(DBData(ir - 1, sc), DateTime)
                                ' The difference is counted in whole units of ZeitInterv. Zero or
                                ' a negative value means the dates do not ascend, and the run
                                ' stops, keeping the breakpoints found so far.
                                Unterbrechung = DateDiff(ZeitInterv, datumAlt, DatumNeu)
                                If Unterbrechung <= 0 Then
                                    MsgBox(All_Labels(1428, Language))
                                    Exit Sub
                                End If
                                If Unterbrechung < untere Or Unterbrechung > obere Then NewBreakPoint(ir)
                            Else
                                NewBreakPoint(ir)
                            End If

                        Next
                    End If
                End If

                ' Final redraw; NewBreakPoint has already redrawn after each insertion.
                DatenBlattAusgabe()
                model = Nothing
            End If


        End If

    End Sub


    ''' <summary>
    ''' Scrolls the grid one row per wheel event over the form. Any exception raised while changing
    ''' the scroll position is ignored, and the wheel then has no effect.
    ''' </summary>
    Private Sub DatenBlattForm_MouseWheel(sender As Object, e As MouseEventArgs) Handles Me.MouseWheel
        Try
            ' Check whether the mouse wheel is scrolling down.
            If e.Delta < 0 Then
                ' Check whether the last row is not yet reached.
                If DGV1.FirstDisplayedScrollingRowIndex < DGV1.RowCount - 1 Then
                    ' Scroll down one row.
                    DGV1.FirstDisplayedScrollingRowIndex += 1
                End If
            Else
                ' So mouse wheel is scrolling up, check whether the first row is not reached yet.
                If DGV1.FirstDisplayedScrollingRowIndex > 0 Then
                    ' Scroll up one row.
                    DGV1.FirstDisplayedScrollingRowIndex -= 1
                End If
            End If


        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption from All_Labels in the current Language. The order of the four ListBox1
    ''' items matters, because Button10 maps their indices to time units.
    ''' </summary>
    Sub SetLabels()
        Me.Text = All_Labels(301, Language)
        Button1.Text = All_Labels(302, Language)
        Button2.Text = All_Labels(303, Language)
        Button3.Text = All_Labels(304, Language)
        Button4.Text = All_Labels(305, Language)
        Button5.Text = All_Labels(306, Language)
        Button6.Text = All_Labels(307, Language)
        Button7.Text = All_Labels(308, Language)
        Button8.Text = All_Labels(309, Language)
        Button9.Text = All_Labels(310, Language)
        Button10.Text = All_Labels(311, Language)
        GroupBox1.Text = All_Labels(319, Language)
        GroupBox2.Text = All_Labels(320, Language)
        Label1.Text = All_Labels(314, Language)

        RadioButton1.Text = All_Labels(312, Language)
        RadioButton2.Text = All_Labels(313, Language)
        With ListBox1
            .Items.Clear()
            .Items.Add(All_Labels(315, Language))
            .Items.Add(All_Labels(316, Language))
            .Items.Add(All_Labels(317, Language))
            .Items.Add(All_Labels(318, Language))
        End With

    End Sub
End Class
