''' <summary>
''' Offers two plots for the loaded net model1.Netz1: the normalised influences of all input nodes
''' on one output node, and the response of one output node while one input moves and the others
''' stay fixed. The constructor fills the two combo boxes from the net's output node names and input
''' names and counts the form in EFluFormCounter, which the Disposed handler decrements. Both
''' buttons turn the combo box choices into 1-based indices, fill a new plot form and pass it to
''' ShowPlot, which opens it inside the main window mdi.
''' </summary>
Public Class EinflussPlotForm
    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        EFluFormCounter += 1
        Text = All_Labels(48, Language)
        Label1.Text = All_Labels(2729, Language)
        Label2.Text = All_Labels(2613, Language)
        Button1.Text = All_Labels(55, Language)
        Button2.Text = All_Labels(56, Language)
        With model1.Netz1
            For j As Integer = 1 To .OutputNodeCount
                ComboBox1.Items.Add(.OutputNodeNames(j))
            Next
            For i As Integer = 1 To .InputCount
                ComboBox2.Items.Add(.InputNames(i))
            Next
        End With
        ' Both lists need at least one entry, because setting SelectedIndex to 0 on an empty combo
        ' box throws.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
    End Sub

    Private Sub EinflussPlotForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        EFluFormCounter -= 1
    End Sub

    ''' <summary>
    ''' The normalised influences of all input nodes on the chosen output node: line 1 signed,
    ''' line 2 the amount.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim j As Integer = ComboBox1.SelectedIndex + 1
        Dim VPlot As New VerlaufsPlotForm
        With model1.Netz1
            VPlot.PointsCount = .InputNodeCount
            VPlot.LinesCount = 2
            VPlot.LineNames(1) = All_Labels(52, Language)
            VPlot.LineNames(2) = All_Labels(54, Language)
            For i As Integer = 1 To .InputNodeCount
                VPlot(1, i) = .NormInfluence(i, j)
                VPlot(2, i) = .NormInfluenceAbs(i, j)
                VPlot.DataSetIndex(i) = i
            Next
            VPlot.Parametername = All_Labels(48, Language) & " " & .OutputNodeNames(j)
        End With
        VPlot.Text = VPlot.Parametername
        ShowPlot(VPlot)
    End Sub

    ''' <summary>
    ''' The chosen output node's response when the chosen input moves over its range (a class
    ''' input: over its classes) and the other inputs stand at their means (their most frequent
    ''' class). A class node shows 1 where the net predicts its class.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim Knoten As Integer = ComboBox1.SelectedIndex + 1, Eingang As Integer = ComboBox2.SelectedIndex + 1
        Dim i, k, n, Ausgang As Integer
        Dim a0, a1, r As Double
        Dim SPlot As New ScatterPlotForm
        With model1.Netz1
            ' The output the node belongs to.
            For Ausgang = 1 To .OutputCount
                ' A class output takes OutputClNum nodes and any other output takes one. The loop
                ' stops at the first output whose running total reaches Knoten, so counts 1, 3, 1
                ' with Knoten 3 give Ausgang 2.
                n += Math.Max(1, .OutputClNum(Ausgang))
                If n >= Knoten Then Exit For
            Next
            Dim Xin(.InputCount), Yout(.OutputCount) As String
            For i = 1 To .InputCount
                Xin(i) = If(.InputClNum(i) = 0, CStr(.InputMittel(i)), .NNClNames(.ClassMaxIndex(.InputParentIndex(i))))
            Next
            Dim Punkte As Integer = If(.InputClNum(Eingang) = 0, 50, .InputClNum(Eingang))
            Dim x(Punkte), y(Punkte) As Double
            SPlot.PointsCount = Punkte
            For k = 1 To Punkte
                If .InputClNum(Eingang) = 0 Then
                    ' A numeric input gets 50 evenly spaced points from InputMin to InputMax, both
                    ' included. With Min 0 and Max 98, point k is 2(k - 1), so the points are 0,
                    ' 2, ..., 98.
                    x(k) = .InputMin(Eingang) + (.InputMax(Eingang) - .InputMin(Eingang)) * (k - 1) / (Punkte - 1)
                    ' NNFunction takes its inputs as text, so the swept value is converted through
                    ' Single first.
                    Xin(Eingang) = CStr(CSng(x(k)))
                Else
                    x(k) = k
                    Xin(Eingang) = .InputClNames(Eingang, k)
                End If
                .NNFunction(Xin, Yout)
                ' A numeric output is parsed with CDbl. A class output gives 1 only when the
                ' predicted text equals this node's class text, and 0 otherwise.
                y(k) = If(.OutputClNum(Ausgang) = 0, CDbl(Yout(Ausgang)), If(Yout(Ausgang) = .OutputNodeClassText(Knoten), 1, 0))
                SPlot(k) = CSng(x(k))
                SPlot.YValues(k) = CSng(y(k))
                SPlot.DataSetIndex(k) = k
            Next
            ' The fitted line and the correlation are computed from the same x and y arrays that
            ' are plotted.
            NNToolNet.ausgleichsgerade(Punkte, x, y, a0, a1)
            NNToolNet.korrel(Punkte, x, y, r)
            SPlot.A0Coeff = CSng(a0)
            SPlot.A1Coeff = CSng(a1)
            SPlot.RCoeff = CSng(r)
            SPlot.SquarePlot = False
            SPlot.XAxisString = .InputNames(Eingang)
            SPlot.YAxisString = .OutputNodeNames(Knoten)
            SPlot.Parametername = .OutputNodeNames(Knoten) & " / " & .InputNames(Eingang)
        End With
        SPlot.Text = SPlot.Parametername
        ShowPlot(SPlot)
    End Sub

    Private Sub ShowPlot(ByVal Plot As Form)
        Plot.MdiParent = mdi
        Plot.Icon = mdi.Icon
        Plot.Show()
    End Sub
End Class
