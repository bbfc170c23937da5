''' <summary>
''' Chooses two parameters and shows their course over the records in a VerlaufsPlotForm.
''' </summary>
Public Class DatenVerlaufForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        DVFormCounter += 1
        SetLabels()
        With model1.Netz1
            For i As Integer = 1 To .NNParamsges
                ComboBox1.Items.Add(.ParameterNames(i))
                ComboBox2.Items.Add(.ParameterNames(i))
            Next
            ' ComboBox2 defaults to the second parameter. With a single parameter it stays
            ' unselected, so Button1_Click exits.
            If .NNParamsges > 0 Then ComboBox1.SelectedIndex = 0
            If .NNParamsges > 1 Then ComboBox2.SelectedIndex = 1
        End With
    End Sub

    Private Sub DatenVerlaufForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DVFormCounter -= 1
    End Sub

    ''' <summary>
    ''' The records in which both parameters hold a number are the points, numbered by record.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim p1 As Integer = ComboBox1.SelectedIndex + 1
        Dim p2 As Integer = ComboBox2.SelectedIndex + 1
        Dim Records As New List(Of Integer)
        Dim r, i As Integer
        ' SelectedIndex -1 means no selection and gives 0 here.
        If p1 < 1 Or p2 < 1 Then Exit Sub
        With model1.Netz1
            For r = 1 To .NNDatages
                ' Records where either value is not a number are skipped. DataSetIndex keeps the
                ' true record numbers, so numeric records 1, 2 and 4 become points 1 to 3 labelled
                ' 1, 2 and 4.
                If IsNumeric(.DataValue(r, p1)) And IsNumeric(.DataValue(r, p2)) Then Records.Add(r)
            Next
            ' With fewer than two points there is nothing to correlate, so no plot opens.
            If Records.Count < 2 Then
                MsgBox(If(Language = 4, "Too few numeric values.", "Zu wenige numerische Werte."))
                Exit Sub
            End If
            Dim VPlot As New VerlaufsPlotForm
            VPlot.PointsCount = Records.Count
            VPlot.LinesCount = 2
            VPlot.LineNames(1) = .ParameterNames(p1)
            VPlot.LineNames(2) = .ParameterNames(p2)
            For i = 1 To Records.Count
                VPlot(1, i) = CSng(.DataValue(Records(i - 1), p1))
                VPlot(2, i) = CSng(.DataValue(Records(i - 1), p2))
                VPlot.DataSetIndex(i) = Records(i - 1)
            Next
            VPlot.Parametername = .ParameterNames(p1) & " / " & .ParameterNames(p2)
            VPlot.RCoeff = Korrelation(VPlot)
            VPlot.Text = Me.Text & ": " & VPlot.Parametername
            VPlot.MdiParent = mdi
            VPlot.Icon = mdi.Icon
            VPlot.Show()
        End With
    End Sub

    ''' <summary>
    ''' The correlation of the two lines of a plot, shown in its title.
    ''' </summary>
    Friend Shared Function Korrelation(ByVal Plot As VerlaufsPlotForm) As Single
        ' The arrays run from 0 to PointsCount with index 0 unused, matching the 1-based point
        ' indices passed to korrel.
        Dim x(Plot.PointsCount), y(Plot.PointsCount) As Double
        Dim r As Double
        For i As Integer = 1 To Plot.PointsCount
            x(i) = Plot(1, i) : y(i) = Plot(2, i)
        Next
        NNToolNet.korrel(Plot.PointsCount, x, y, r)
        Return CSng(r)
    End Function

    Public Sub SetLabels()
        If Language = 4 Then
            Me.Text = "Data trend" : Button1.Text = "Show"
        Else
            Me.Text = "Datenverlauf" : Button1.Text = "Anzeigen"
        End If
    End Sub
End Class
