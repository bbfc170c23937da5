Public Class ParameterGlaettenForm
    Private NewPatfileName As String
    ''' <summary>
    ''' The parameter number of each entry of the list.
    ''' </summary>
    Private Spalten As New List(Of Integer)

    ''' <summary>
    ''' Lists the numeric parameters of the loaded data; identifiers and class parameters (also
    ''' before the analysis has counted the classes: no numbers) are not smoothed.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        PGFormCounter += 1
        Text = All_Labels(224, Language)
        Label1.Text = All_Labels(3970, Language)
        Label2.Text = All_Labels(279, Language)
        Label3.Text = All_Labels(3966, Language)
        Button1.Text = All_Labels(3964, Language)
        Button2.Text = All_Labels(3965, Language)
        With model1.Netz1
            For j As Integer = 1 To .NNParamsges
                Dim Spalte As Integer = j
                If .NNEA(j) <> "K" And .NNClnum(j) = 0 And Enumerable.Range(1, .NNDatages).Any(Function(k) IsNumeric(model1.Netz1.DataValue(k, Spalte))) Then
                    CheckedListBox1.Items.Add(.ParameterNames(j))
                    Spalten.Add(j)
                End If
            Next
            TextBox2.Text = .path & "\" & .applicationname & "_glatt.pat"
        End With
    End Sub

    Private Sub ParameterGlaettenForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        PGFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Writes the loaded data with each chosen parameter replaced by its moving average over the
    ''' records of the window centred on each record (empty cells are left out and stay empty).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Not IsNumeric(TextBox1.Text) OrElse CInt(TextBox1.Text) < 1 Then
            MsgBox(All_Labels(1942, Language))
            Exit Sub
        End If
        Dim Breite As Integer = CInt(TextBox1.Text)
        Dim Gewaehlt As New HashSet(Of Integer)(CheckedListBox1.CheckedIndices.Cast(Of Integer).Select(Function(i) Spalten(i)))
        NewPatfileName = ""
        Try
            With model1.Netz1
                Dim Datei As New List(Of String) From {String.Join(";", Enumerable.Range(1, .NNParamsges).Select(Function(j) model1.Netz1.ParameterNames(j)))}
                For Satz As Integer = 1 To .NNDatages
                    Dim Felder(.NNParamsges - 1) As String
                    For j As Integer = 1 To .NNParamsges
                        Felder(j - 1) = .DataValue(Satz, j)
                        If Gewaehlt.Contains(j) And IsNumeric(Felder(j - 1)) Then
                            Dim Werte As New List(Of Double)
                            For k As Integer = Math.Max(1, Satz - (Breite - 1) \ 2) To Math.Min(.NNDatages, Satz + Breite \ 2)
                                If IsNumeric(.DataValue(k, j)) Then Werte.Add(CDbl(.DataValue(k, j)))
                            Next
                            Felder(j - 1) = CStr(Werte.Average())
                        End If
                    Next
                    Datei.Add(String.Join(";", Felder))
                Next
                IO.File.WriteAllLines(TextBox2.Text, Datei)
            End With
            MsgBox(All_Labels(3971, Language))
            NewPatfileName = TextBox2.Text
            Button2.Enabled = True
        Catch
            MsgBox(All_Labels(3972, Language))
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        model1.PatFile = NewPatfileName
        Close()
        model1.LoadPatfile()
        model1.DatenBlatt()
    End Sub
End Class
