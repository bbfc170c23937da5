''' <summary>
''' Simulates the control loop of an online application (.mna with register, controlled and
''' manipulated variables). Each step hands the controller a record with the set points; it moves
''' the manipulated variables by at most MaxIterationen steps of its search, and the outputs the
''' nets predict for them are fed back as the measured values of the next record.
''' </summary>
Public Class ClosedLoopSimulationForm
    Private MNA As NNToolMultiNet
    ''' <summary>
    ''' The first record of the register file, column c at index c - 1.
    ''' </summary>
    Private Startsatz() As String
    ''' <summary>
    ''' (step, j): j = 1..ZielAnzNum the set points, then the controlled variables with their
    ''' offsets, then the manipulated variables.
    ''' </summary>
    Private Verlauf(,) As Double
    Private Schritte As Integer

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        CLSFormCounter += 1
        SetLabels()
    End Sub

    Private Sub ClosedLoopSimulationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        CLSFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Loads the application; its register file's first record is the start of the simulation and
    ''' gives the set points to begin with.
    ''' </summary>
    Public Sub CLSLoad(ByVal FileName As String)
        Dim i As Integer
        MNA = New NNToolMultiNet
        Startsatz = Nothing
        Try
            MNA.MultiNetLoad(FileName)
            If MNA.Register > 0 Then Startsatz = IO.File.ReadLines(MNA.MultiNetRegisterFilename).ElementAt(1).Split(";"c)
        Catch
            FileClose(100)
            MsgBox(All_Labels(3705, Language))
            MNA = New NNToolMultiNet
        End Try
        If Startsatz Is Nothing OrElse MNA.ZielAnzNum = 0 OrElse MNA.StellAnzNum = 0 Then
            If MNA.MultiNetLoaded Then MsgBox(All_Labels(If(MNA.Register = 0, 4028, 4056), Language))
            MNA = Nothing
            Exit Sub
        End If
        Text = FileName
        TextBox2.Text = MNA.MaxIterationen
        With DataGridView2
            Spalten(DataGridView2, All_Labels(4033, Language), All_Labels(4046, Language), All_Labels(4045, Language))
            .RowCount = MNA.ZielAnzNum
            .Columns(1).Width = 300
            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            For i = 1 To MNA.ZielAnzNum
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = MNA.AllOutputNames(MNA.RegelgroesseZuord(i))
                .Rows(i - 1).Cells(2).Value = Startsatz(MNA.SollwertZuord(i) - 1)
            Next
        End With
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Dialog As New OpenFileDialog
        Dialog.Filter = If(Language = 4, "Multi Net Files (*.mna)|*.mna|All Files (*.*)|*.*", "MultiNetzfiles (*.mna)|*.mna|Alle Dateien (*.*)|*.*")
        If Dialog.ShowDialog(Me) = DialogResult.OK Then CLSLoad(Dialog.FileName)
    End Sub

    ''' <summary>
    ''' Runs the steps from the start record with the set points of the grid and shows the course,
    ''' a row per step. A record the controller refuses ends the run.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i, k, Ziele, Stell As Integer
        Dim Satz() As String
        If MNA Is Nothing Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        Ziele = MNA.ZielAnzNum
        Stell = MNA.StellAnzNum
        If Val(TextBox1.Text) < 1 Or Val(TextBox2.Text) < 1 Or DataGridView2.Rows.Cast(Of DataGridViewRow).Any(Function(r) Not IsNumeric(r.Cells(2).Value)) Then
            MsgBox(All_Labels(3809, Language))
            Exit Sub
        End If
        MNA.MaxIterationen = CInt(Val(TextBox2.Text))
        Satz = CType(Startsatz.Clone(), String())
        For i = 1 To Ziele
            Satz(MNA.SollwertZuord(i) - 1) = CStr(DataGridView2.Rows(i - 1).Cells(2).Value)
        Next
        ReDim Verlauf(CInt(Val(TextBox1.Text)), 2 * Ziele + Stell)
        MNA.FirstRecordYes = True
        For k = 1 To Verlauf.GetUpperBound(0)
            MNA.TransferRecord = String.Join(";", Satz)
            If MNA.NNCSerrcounter < 0 Then Exit For
            For i = 1 To Ziele
                Verlauf(k, i) = CDbl(Satz(MNA.SollwertZuord(i) - 1))
                Verlauf(k, Ziele + i) = CDbl(MNA.YRegel(MNA.RegelgroesseZuord(i))) + CDbl(MNA.OffSet(MNA.RegelgroesseZuord(i)))
            Next
            For i = 1 To Stell
                Verlauf(k, 2 * Ziele + i) = MNA.StellGr(i)
                Satz(MNA.RegisterInpZuord(MNA.StellGroesseZuord(i)) - 1) = CStr(MNA.StellGr(i))
            Next
            For i = 1 To MNA.NetOutputCounts(MNA.NetCounts)
                If MNA.RegisterOutZuord(i) > 0 Then Satz(MNA.RegisterOutZuord(i) - 1) = MNA.YRegel(i)
            Next
        Next
        Schritte = k - 1
        With DataGridView1
            .ColumnCount = 2 * Ziele + Stell + 1
            .RowCount = Schritte
            .Columns(0).Name = All_Labels(4033, Language)
            For i = 1 To Ziele
                .Columns(i).Name = MNA.AllOutputNames(MNA.RegelgroesseZuord(i)) & " " & All_Labels(4045, Language)
                .Columns(Ziele + i).Name = MNA.AllOutputNames(MNA.RegelgroesseZuord(i))
            Next
            For i = 1 To Stell
                .Columns(2 * Ziele + i).Name = MNA.InputNames(1, MNA.StellGroesseZuord(i)) & All_Labels(4038, Language)
            Next
            For k = 1 To Schritte
                .Rows(k - 1).Cells(0).Value = k
                For i = 1 To .ColumnCount - 1
                    .Rows(k - 1).Cells(i).Value = Sformat(Verlauf(k, i), 3)
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' The set points and controlled variables over the steps.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim j, k As Integer
        If Schritte < 1 Then Exit Sub
        Dim VPlot As New VerlaufsPlotForm
        VPlot.PointsCount = Schritte
        VPlot.LinesCount = 2 * MNA.ZielAnzNum
        For j = 1 To VPlot.LinesCount
            VPlot.LineNames(j) = DataGridView1.Columns(j).Name
            For k = 1 To Schritte
                VPlot(j, k) = CSng(Verlauf(k, j))
                VPlot.DataSetIndex(k) = k
            Next
        Next
        VPlot.Parametername = All_Labels(4046, Language)
        VPlot.Text = Text
        VPlot.MdiParent = mdi
        VPlot.Icon = mdi.Icon
        VPlot.Show()
    End Sub

    Public Sub SetLabels()
        Label1.Text = All_Labels(4057, Language)
        Label2.Text = All_Labels(4027, Language)
        Button1.Text = All_Labels(4058, Language)
        Button2.Text = All_Labels(4138, Language)
        Button3.Text = All_Labels(931, Language)
    End Sub
End Class
