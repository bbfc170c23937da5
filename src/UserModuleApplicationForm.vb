''' <summary>
''' Editor over one user module: its parameters (names, ranges, means), the connection matrix of
''' the linear model or one of the fixed formulas, saved as path\applicationname.mod.
''' </summary>
Public Class UserModuleApplicationForm
    Private UM As New NNUserModule

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        UMAFormCounter += 1
        SetLabels()
        For i As Integer = 0 To 19
            ComboBox1.Items.Add(i & ": " & UM.USFComment(i))
        Next
        ' A new module has the counts of the text boxes.
        Button2_Click(Nothing, Nothing)
    End Sub

    Private Sub UserModuleApplicationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        UMAFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Called before Show. A file that cannot be read leaves a new module.
    ''' </summary>
    Public Sub UMLoad(ByVal FileName As String)
        If UM.UMLoadF(FileName) Then
            Anzeigen()
        Else
            MsgBox(All_Labels(3701, Language))
            UM = New NNUserModule
            Button2_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' A new module with the counts of the text boxes: init names the parameters X_i and Y_i,
    ''' gives them the range 0..1 and the matrix that copies inputs to outputs.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Val(TextBox1.Text) < 1 Or Val(TextBox2.Text) < 1 Then
            MsgBox(All_Labels(3809, Language))
            Exit Sub
        End If
        UM.InputCount = CInt(Val(TextBox1.Text))
        UM.OutputCount = CInt(Val(TextBox2.Text))
        UM.init()
        Anzeigen()
    End Sub

    ''' <summary>
    ''' One row per parameter, inputs first and outputs in green; one matrix row per output, its
    ''' first value the constant term, then one weight per input.
    ''' </summary>
    Private Sub Anzeigen()
        Dim i, j As Integer
        TextBox1.Text = UM.InputCount
        TextBox2.Text = UM.OutputCount
        ComboBox1.SelectedIndex = UM.USFType
        With DataGridView1
            Spalten(DataGridView1, All_Labels(4029, Language), All_Labels(4034, Language), "Min", "Max", All_Labels(508, Language))
            .RowCount = UM.NNParamsges
            .Columns(0).ReadOnly = True
            .Columns(1).Width = 300
            For i = 1 To UM.NNParamsges
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = UM.ParameterNames(i)
                .Rows(i - 1).Cells(1).Style.BackColor = If(i > UM.InputCount, Color.LightGreen, Color.White)
                .Rows(i - 1).Cells(2).Value = UM.NNMin(i)
                .Rows(i - 1).Cells(3).Value = UM.NNMax(i)
                .Rows(i - 1).Cells(4).Value = UM.NNMittel(i)
            Next
        End With
        With DataGridView2
            .ColumnCount = UM.InputCount + 2
            .RowCount = UM.OutputCount
            .Columns(0).Name = All_Labels(2729, Language)
            .Columns(0).ReadOnly = True
            .Columns(1).Name = All_Labels(3906, Language)
            For j = 1 To UM.InputCount
                .Columns(j + 1).Name = UM.InputNames(j)
            Next
            For i = 1 To UM.OutputCount
                .Rows(i - 1).Cells(0).Value = UM.OutputNames(i)
                For j = 0 To UM.InputCount
                    .Rows(i - 1).Cells(j + 1).Value = UM.Connection(i, j)
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' True when every cell of the grid from column Ab on holds a number.
    ''' </summary>
    Private Shared Function Zahlen(ByVal Gitter As DataGridView, ByVal Ab As Integer) As Boolean
        Return Gitter.Rows.Cast(Of DataGridViewRow).All(Function(r) r.Cells.Cast(Of DataGridViewCell).Skip(Ab).All(Function(c) IsNumeric(c.Value)))
    End Function

    ''' <summary>
    ''' Takes the grids and the formula into the module and saves it; the file chosen gives its
    ''' path and application name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i, j As Integer
        Dim Dialog As New SaveFileDialog
        If Not (Zahlen(DataGridView1, 2) And Zahlen(DataGridView2, 1)) Then
            MsgBox(All_Labels(3809, Language))
            Exit Sub
        End If
        Dialog.Filter = "Usermodulefiles (*.mod)|*.mod|Alle Dateien (*.*)|*.*"
        If Language = 4 Then Dialog.Filter = "User Module Files (*.mod)|*.mod|All Files (*.*)|*.*"
        Dialog.InitialDirectory = If(UM.path <> "", UM.path, If(model1.path <> "", model1.path, DefPath))
        Dialog.FileName = UM.applicationname
        If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        For i = 1 To UM.NNParamsges
            With DataGridView1.Rows(i - 1)
                UM.ParameterNames(i) = CStr(.Cells(1).Value)
                UM.NNMin(i) = CDbl(.Cells(2).Value)
                UM.NNMax(i) = CDbl(.Cells(3).Value)
                UM.NNMittel(i) = CDbl(.Cells(4).Value)
            End With
        Next
        For i = 1 To UM.OutputCount
            For j = 0 To UM.InputCount
                UM.Connection(i, j) = CDbl(DataGridView2.Rows(i - 1).Cells(j + 1).Value)
            Next
        Next
        UM.USFType = ComboBox1.SelectedIndex
        UM.path = NNToolNet.pathfile(Dialog.FileName)
        UM.applicationname = NNToolNet.appfile(Dialog.FileName)
        UM.save()
        Text = Dialog.FileName
    End Sub

    Public Sub SetLabels()
        Text = All_Labels(228, Language)
        Label1.Text = All_Labels(4031, Language)
        Label2.Text = All_Labels(3907, Language)
        Label3.Text = All_Labels(3905, Language)
        Button1.Text = All_Labels(4006, Language)
        Button2.Text = All_Labels(4134, Language)
    End Sub
End Class
