Public Class HistoGrammForm

    Private Gr As System.Drawing.Graphics
    Private Gr2 As System.Drawing.Graphics
    Private Bm As System.Drawing.Bitmap
    ''' <summary>
    ''' Margins in pixels around the plot area.
    ''' </summary>
    Private ORand As Integer = 60
    Private URand As Integer = 60
    Private LRand As Integer = 100
    Private RRand As Integer = 100

    Private dVector() As String
    Private dVectorNum() As Double
    Private dCount As Integer
    Private dCountComplete As Integer
    Private DataNumeric As Boolean
    Private ClNames() As String
    Private ClCount As Integer
    Private TransformType As Integer

    Private Min As Double
    Private Max As Double
    Private Mittel As Double
    Private Median As Double
    Private StdAbw As Double

    Private LinMin As Double
    Private LinMax As Double
    Private LinMittel As Double
    Private LinMedian As Double
    Private LinStdabw As Double

    Private IntervallMin() As Double
    Private IntervallMax() As Double

    Private bNames() As String
    Private bValue() As Single
    Private bCount As Integer

    Private XU, XO, YU, YO As Single
    Private von, bis As Integer
    Private XUopt As Single
    Private XOopt As Single
    Private YUopt As Single
    Private YOopt As Single

    Private XoptTicks As Integer
    Private YoptTicks As Integer
    Private Xhelp As Integer
    Private yhelp As Integer
    Private XAxisY As Single
    Private YAxisX As Single


    Public Parametername As String

    Private NNTParNr As Integer
    Private InitTraf As Integer

    Private Smallfnt As New System.Drawing.Font("arial", 8)
    Private Mediumfnt As New System.Drawing.Font("arial", 10)
    Private Bigfnt As New System.Drawing.Font("arial", 12)
    Private Selectedfnt As System.Drawing.Font
    Private Titlefnt As New System.Drawing.Font("arial", 15)

    Public Property NNToolParameterNr() As Integer
        Get
            Return NNTParNr
        End Get

        Set(ByVal Value As Integer)
            NNTParNr = Value
            ' Applying the transform to the model is offered only for a positive parameter number.
            If NNTParNr > 0 Then
                Button3.Visible = True
            End If
        End Set
    End Property

    Public Property NumericalData() As Boolean
        Get
            Return DataNumeric
        End Get

        Set(ByVal Value As Boolean)
            DataNumeric = Value
            ' Category data offers no transform and no percent X axis. TextBox1 replaces the
            ' interval selector to show the category count.
            If DataNumeric = False Then
                GroupBox1.Visible = False
                CheckBox1.Enabled = False
                Button2.Visible = False
                TextBox1.Visible = True
                ComboBox1.Visible = False
                Label1.Text = All_Labels(387, Language)
            Else
                TextBox1.Visible = False
                ComboBox1.Visible = True
                Label1.Text = All_Labels(381, Language)
            End If
        End Set
    End Property

    Public Property DataCount() As Integer
        Get
            Return dCount
        End Get

        Set(ByVal Value As Integer)
            dCount = Value
            ' ReDim discards earlier values, so set DataCount before filling DataValues. Both
            ' arrays are used from index 1 to dCount.
            ReDim dVector(dCount)
            ReDim dVectorNum(dCount)
        End Set
    End Property

    ''' <summary>
    ''' An empty string marks a missing value. Every pass skips it and does not count it in
    ''' dCountComplete.
    ''' </summary>
    Default Public Property DataValues(ByVal i As Integer) As String
        Get
            Return dVector(i)
        End Get
        Set(ByVal Value As String)
            dVector(i) = Value
        End Set
    End Property


    Public Property BalkenCount() As Integer
        Get
            Return bCount
        End Get
        Set(ByVal Value As Integer)
            bCount = Value
        End Set
    End Property

    ''' <summary>
    ''' bValue and bNames are allocated only by SetPlotData and ClassStatistic, so they can be
    ''' indexed only after a plotting pass.
    ''' </summary>
    Public Property BalkenValues(ByVal i As Integer) As Single
        Get
            Return bValue(i)
        End Get
        Set(ByVal Value As Single)
            bValue(i) = Value
        End Set
    End Property

    Public Property BalkenNames(ByVal i As Integer) As String
        Get
            Return bNames(i)
        End Get
        Set(ByVal Value As String)
            bNames(i) = Value
        End Set
    End Property

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim i, k, j As Integer

        Gr = e.Graphics

        ' Any error ends painting where it occurs, with no message.
        On Error GoTo Fehler

        Dim Graphpen As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim Axispen As New Pen(Color.FromArgb(AxisFarbe), 1)
        Dim Balkenbrush As Brush
        Dim p(1) As PointF

        Gr.Clear(Color.FromArgb(ChartBackFarbe))

        YU = bValue(1)
        YO = bValue(1)

        For i = 2 To bCount
            If bValue(i) < YU Then YU = bValue(i)
            If bValue(i) > YO Then YO = bValue(i)
        Next

        ' The y range always includes zero so the bars rise from the X axis.
        If YU > 0 Then YU = 0
        If YO < 0 Then YO = 0

        optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
        YU = YUopt
        YO = YOopt

        ' With XU and XO equal to Min and Max, the ticks at i * (XO - XU) / bCount fall on the
        ' interval boundaries. The percent option relabels the same positions as 0..100.
        XU = Min
        XO = Max
        If CheckBox1.Checked = True Then
            XU = 0
            XO = 100
        End If
        If DataNumeric = False Then
            XU = 1
            XO = bCount
        End If

        Xhelp = PictureBox1.Width - LRand - RRand   ' x-Richtung ----------------------------
        yhelp = PictureBox1.Height - ORand - URand  ' y-Richtung ----------------------------

        XAxisY = ORand + yhelp              ' X-Achse im mm - Koordinatensystem
        YAxisX = LRand                      ' Y-Achse im mm - Koordinatensystem

        Dim x, y, width, height, d1, h1 As Single
        Dim t As Single
        Dim s As String

        width = Xhelp / bCount
        ' Each bar fills 90% of its slot and starts 5% in, leaving a gap on both sides. For
        ' example, a 676 px plot with 10 bars gives 67.6 px slots and 60.8 px bars.
        d1 = 0.9 * width
        Selectedfnt = Bigfnt

        For i = 1 To bCount
            Balkenbrush = New SolidBrush(Color.Blue)
            h1 = yhelp * bValue(i) / (YO - YU)
            y = XAxisY - h1
            x = LRand + (i - 0.95) * width
            Gr.FillRectangle(Balkenbrush, x, y, d1, h1)
            Balkenbrush.Dispose()
        Next

        p(0).X = XTrafo(XU)
        p(0).Y = XAxisY
        p(1).X = XTrafo(XO)
        p(1).Y = XAxisY
        Gr.DrawLines(Axispen, p)

        If DataNumeric = True Then

            XoptTicks = bCount

            ' Only every k-th boundary gets a long tick and a label: every 2nd from 20 intervals,
            ' every 5th from 50, and so on up to every 100th from 1000.
            k = 1
            If bCount > 19 Then k = 2
            If bCount > 49 Then k = 5
            If bCount > 99 Then k = 10
            If bCount > 499 Then k = 50
            If bCount > 999 Then k = 100

            For i = 0 To XoptTicks
                x = XU + i * (XO - XU) / XoptTicks
                ' Snaps tick values that are only rounding noise, relative to the axis range, to
                ' an exact zero label.
                If System.Math.Abs(x) < 0.0001 * (XO - XU) Then x = 0
                p(0).X = XTrafo(x)
                p(0).Y = XAxisY
                p(1).X = XTrafo(x)
                p(1).Y = XAxisY + 2
                ' Short ticks at every boundary are drawn only up to 100 intervals.
                If XoptTicks <= 100 Then
                    Gr.DrawLines(Axispen, p)
                End If
                If i Mod k = 0 Then
                    p(0).X = XTrafo(x)
                    p(0).Y = XAxisY
                    p(1).X = XTrafo(x)
                    p(1).Y = XAxisY + 8
                    Gr.DrawLines(Axispen, p)
                    Gr.DrawString(Sformat(x, 2), Mediumfnt, Brushes.Black, XTrafo(x), XAxisY)
                End If
            Next

        Else

            XoptTicks = bCount

            For i = 0 To XoptTicks - 1
                Dim sz As SizeF

                sz = Gr.MeasureString(ClNames(i + 1), Bigfnt)
                t = (width - sz.Width) / 2

                x = XU + i * (XO - XU) / XoptTicks
                p(0).X = XTrafo(x)
                p(0).Y = XAxisY
                p(1).X = XTrafo(x)
                p(1).Y = XAxisY + 8
                Gr.DrawLines(Axispen, p)

                Gr.DrawString(ClNames(i + 1), Bigfnt, Brushes.Black, XTrafo(x) + t, XAxisY + 5)

            Next i

        End If

        p(0).X = YAxisX
        p(0).Y = XAxisY
        p(1).X = YAxisX
        p(1).Y = ORand
        Gr.DrawLines(Axispen, p)        ' y-Achse ...................................................

        For i = 0 To YoptTicks
            y = YU + i * (YO - YU) / YoptTicks

            p(0).X = YAxisX
            p(0).Y = YTrafo(y)
            p(1).X = YAxisX - 5
            p(1).Y = YTrafo(y)
            Gr.DrawLines(Axispen, p)

            Dim sz As SizeF

            ' Y labels are rounded to whole numbers.
            s = CInt(y)
            sz = Gr.MeasureString(s, Mediumfnt)
            Gr.DrawString(s, Mediumfnt, Brushes.Black, YAxisX - sz.Width - 5, YTrafo(y) - 10)

        Next i


        '--------------------------------------------------------------------------
        '                        Ausgabe von x-Label
        '--------------------------------------------------------------------------

        s = All_Labels(388, Language) & Parametername
        If TransformType = 1 Then s = All_Labels(389, Language) & Parametername & " )"
        If TransformType = 2 Then s = All_Labels(390, Language) & Parametername & " )"

        Dim sz1 As SizeF = Gr.MeasureString(s, Titlefnt)
        t = sz1.Width / 2
        x = XTrafo(XU + (XO - XU) / 2) - t
        y = 20
        Gr.DrawString(s, Titlefnt, Brushes.Black, x, y)
        Me.Text = s

        '--------------------------------------------------------------------------
        '                        Ausgabe von y-Label
        '--------------------------------------------------------------------------

        s = All_Labels(391, Language)
        If CheckBox2.Checked = True Then s = All_Labels(392, Language)

        Dim sz2 As SizeF = Gr.MeasureString(s, Bigfnt)
        t = sz2.Width / 2
        x = YAxisX - t
        y = ORand - 30
        Gr.DrawString(s, Bigfnt, Brushes.Black, x, y)


        '--------------------------------------------------------------------------
        '                        Ausgabe von x-Unterlabel
        '--------------------------------------------------------------------------

        s = All_Labels(393, Language)
        If CheckBox1.Checked = True Then s = All_Labels(394, Language)
        If DataNumeric = False Then s = All_Labels(395, Language)


        Dim sz3 As SizeF = Gr.MeasureString(s, Bigfnt)
        t = sz3.Width / 2
        x = XTrafo(XU + (XO - XU) / 2) - t
        y = XAxisY + 25
        Gr.DrawString(s, Bigfnt, Brushes.Black, x, y)

Fehler:
        If Graphpen IsNot Nothing Then Graphpen.Dispose()
        If Axispen IsNot Nothing Then Axispen.Dispose()

    End Sub

    Private Function XTrafo(ByVal X As Single) As Single
        ' Maps a data value to pixels inside the left and right margins. For example, LRand 100,
        ' Xhelp 676 and range 0..10 put 5 at 438.
        XTrafo = LRand + (Xhelp * (X - XU) / (XO - XU))
    End Function

    Private Function YTrafo(ByVal Y As Single) As Single
        ' Pixel Y grows downward, so YU maps to the bottom of the plot area and YO to ORand.
        YTrafo = ORand + yhelp - (yhelp * (Y - YU) / (YO - YU))
    End Function

    Private Function XReTrafo(ByVal XScale As Single) As Single
        ' Inverse of XTrafo.
        XReTrafo = XU + (XScale - LRand) * (XO - XU) / Xhelp
    End Function

    Private Function YReTrafo(ByVal YScale As Single) As Single
        ' Inverse of YTrafo.
        YReTrafo = YU - (YScale - ORand - yhelp) * (YO - YU) / yhelp
    End Function

    ''' <summary>
    ''' Picks a step that is a power of ten, or a half or a fifth of one, and widens the range to
    ''' whole steps. For example, 0..37 gives step 10, 0..40 and 4 ticks, while 0..13 gives step 2,
    ''' 0..14 and 7 ticks. Expects xo &gt; xu.
    ''' </summary>
    Sub optimum_plotrange(ByVal xu As Single, ByVal xo As Single, _
     ByRef xuopt As Single, ByRef xoopt As Single, ByRef optticks As Integer)
        Dim d, dopt As Double
        Dim kk As Single
        Dim dexp As Integer
        kk = xo - xu
        dexp = System.Math.Floor(System.Math.Log10(kk))
        d = 10 ^ dexp
        dopt = d
        If d > 0.5 * kk Then dopt = d / 2
        If d > 0.7 * kk Then dopt = d / 5

        xuopt = System.Math.Floor(xu / dopt) * dopt
        ' The + 1 keeps the top strictly above xo, so 40 with step 10 becomes 50.
        xoopt = System.Math.Floor(xo / dopt + 1) * dopt
        ' A bound of zero stays exactly zero, so bars keep their baseline on the axis.
        If (xu = 0) Then xuopt = 0
        If (xo = 0) Then xoopt = 0

        If (xuopt > xu) Then xuopt = xu
        If (xoopt < xo) Then xoopt = xo

        optticks = Fix((xoopt - xuopt) / dopt)
    End Sub

    Private Sub BalkenPlotForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        TextBox1.Text = bCount
    End Sub

    Private Sub BalkenPlotForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Layout depends on the PictureBox size, so every resize redraws the chart.
        PictureBox1.Refresh()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Text that is not numeric keeps the previous count. The minimum is 2 intervals.
        If IsNumeric(TextBox1.Text) Then bCount = CInt(TextBox1.Text)
        If bCount < 2 Then bCount = 2
        TextBox1.Text = bCount

        SetPlotData()
        PictureBox1.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i, bc As Integer

        ' Copying is refused in the demo version.
        If (VersionType = "Demo") Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        If IsNumeric(TextBox1.Text) Then bc = CInt(TextBox1.Text)
        If bc < 2 Then bc = 2

        If bc > bCount Then bc = bCount

        GenerateBitmap(bc)
        Clipboard.SetDataObject(Bm)

    End Sub

    ''' <summary>
    ''' Draws on a fixed 600 x 300 bitmap, kept in Bm. It overwrites the transform fields that
    ''' PictureBox1_Paint uses, which Paint recomputes before every use.
    ''' </summary>
    Public Function GenerateBitmap(ByVal MaxBalken As Integer) As Bitmap
        Dim i, k, j, pw, ph, i1, i2, i3 As Integer

        pw = 600
        ph = 300
        Bm = New Bitmap(pw, ph)

        Dim Gr As Graphics
        Gr = Graphics.FromImage(Bm)

        ' An error stops drawing, but the partly drawn bitmap is still returned.
        On Error GoTo Fehler

        Dim Graphpen As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim Axispen As New Pen(Color.FromArgb(AxisFarbe), 1)
        Dim Balkenbrush As Brush
        Dim p(1) As PointF

        Gr.Clear(Color.FromArgb(ChartBackFarbe))

        YU = bValue(1)
        YO = bValue(1)

        For i = 2 To bCount
            If bValue(i) < YU Then YU = bValue(i)
            If bValue(i) > YO Then YO = bValue(i)
        Next

        If YU > 0 Then YU = 0
        If YO < 0 Then YO = 0

        optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
        YU = YUopt
        YO = YOopt

        XU = Min
        XO = Max
        If CheckBox1.Checked = True Then
            XU = 0
            XO = 100
        End If
        If DataNumeric = False Then
            XU = 1
            XO = bCount
        End If

        Xhelp = pw - LRand - RRand   ' x-Richtung ----------------------------
        yhelp = ph - ORand - URand  ' y-Richtung ----------------------------

        XAxisY = ORand + yhelp              ' X-Achse im mm - Koordinatensystem
        YAxisX = LRand                      ' Y-Achse im mm - Koordinatensystem

        Dim x, y, width, height, d1, h1 As Single
        Dim t As Single
        Dim s As String
        Dim sz As System.Drawing.SizeF

        width = Xhelp / bCount
        d1 = 0.9 * width
        Selectedfnt = Bigfnt

        For i = 1 To bCount
            Balkenbrush = New SolidBrush(Color.Blue)
            h1 = yhelp * bValue(i) / (YO - YU)
            y = XAxisY - h1
            x = LRand + (i - 0.95) * width
            Gr.FillRectangle(Balkenbrush, x, y, d1, h1)
            Balkenbrush.Dispose()
        Next

        p(0).X = XTrafo(XU)
        p(0).Y = XAxisY
        p(1).X = XTrafo(XO)
        p(1).Y = XAxisY
        Gr.DrawLines(Axispen, p)

        If DataNumeric = True Then

            XoptTicks = bCount

            k = 1
            If bCount > 19 Then k = 2
            If bCount > 49 Then k = 5
            If bCount > 99 Then k = 10
            If bCount > 499 Then k = 50
            If bCount > 999 Then k = 100

            For i = 0 To XoptTicks
                x = XU + i * (XO - XU) / XoptTicks
                If System.Math.Abs(x) < 0.0001 * (XO - XU) Then x = 0
                p(0).X = XTrafo(x)
                p(0).Y = XAxisY
                p(1).X = XTrafo(x)
                p(1).Y = XAxisY + 2
                If XoptTicks <= 100 Then
                    Gr.DrawLines(Axispen, p)
                End If
                If i Mod k = 0 Then
                    p(0).X = XTrafo(x)
                    p(0).Y = XAxisY
                    p(1).X = XTrafo(x)
                    p(1).Y = XAxisY + 8
                    Gr.DrawLines(Axispen, p)
                    Gr.DrawString(Sformat(x, 2), Mediumfnt, Brushes.Black, XTrafo(x), XAxisY)
                End If
            Next

        Else

            XoptTicks = bCount

            For i = 0 To XoptTicks - 1
                sz = Gr.MeasureString(ClNames(i + 1), Bigfnt)
                t = (width - sz.Width) / 2

                x = XU + i * (XO - XU) / XoptTicks
                p(0).X = XTrafo(x)
                p(0).Y = XAxisY
                p(1).X = XTrafo(x)
                p(1).Y = XAxisY + 8
                Gr.DrawLines(Axispen, p)

                Gr.DrawString(ClNames(i + 1), Bigfnt, Brushes.Black, XTrafo(x) + t, XAxisY + 5)

            Next i

        End If

        p(0).X = YAxisX
        p(0).Y = XAxisY
        p(1).X = YAxisX
        p(1).Y = ORand
        Gr.DrawLines(Axispen, p)        ' y-Achse ...................................................

        For i = 0 To YoptTicks
            y = YU + i * (YO - YU) / YoptTicks

            p(0).X = YAxisX
            p(0).Y = YTrafo(y)
            p(1).X = YAxisX - 5
            p(1).Y = YTrafo(y)
            Gr.DrawLines(Axispen, p)
            s = CInt(y)
            sz = Gr.MeasureString(s, Mediumfnt)
            Gr.DrawString(s, Mediumfnt, Brushes.Black, YAxisX - sz.Width - 5, YTrafo(y) - 10)
        Next i


        '--------------------------------------------------------------------------
        '                        Ausgabe von x-Label
        '--------------------------------------------------------------------------

        s = All_Labels(388, Language) & Parametername
        If TransformType = 1 Then s = All_Labels(389, Language) & Parametername & " )"
        If TransformType = 2 Then s = All_Labels(390, Language) & Parametername & " )"

        sz = Gr.MeasureString(s, Titlefnt)
        t = sz.Width / 2
        x = XTrafo(XU + (XO - XU) / 2) - t
        y = 20
        Gr.DrawString(s, Titlefnt, Brushes.Black, x, y)
        Me.Text = s

        '--------------------------------------------------------------------------
        '                        Ausgabe von y-Label
        '--------------------------------------------------------------------------

        s = All_Labels(391, Language)
        If CheckBox2.Checked = True Then s = All_Labels(392, Language)

        sz = Gr.MeasureString(s, Bigfnt)
        t = sz.Width / 2
        x = YAxisX - t
        y = ORand - 30
        Gr.DrawString(s, Bigfnt, Brushes.Black, x, y)


        '--------------------------------------------------------------------------
        '                        Ausgabe von x-Unterlabel
        '--------------------------------------------------------------------------

        s = All_Labels(393, Language)
        If CheckBox1.Checked = True Then s = All_Labels(394, Language)
        If DataNumeric = False Then s = All_Labels(395, Language)

        sz = Gr.MeasureString(s, Bigfnt)
        t = sz.Width / 2
        x = XTrafo(XU + (XO - XU) / 2) - t
        y = XAxisY + 25
        Gr.DrawString(s, Bigfnt, Brushes.Black, x, y)

Fehler:
        If Graphpen IsNot Nothing Then Graphpen.Dispose()
        If Axispen IsNot Nothing Then Axispen.Dispose()
        Gr.Dispose()
        GenerateBitmap = Bm
    End Function

    Private Sub SetPlotData()
        Dim i, j, Bcinterval As Integer

        If DataNumeric = True Then

            ' Log scaling needs a positive linear minimum. Otherwise it falls back to linear and
            ' resets the radio button.
            If TransformType = 1 And LinMin <= 0 Then
                MsgBox(All_Labels(396, Language))
                TransformType = 0
                RadioButton1.Checked = True
            End If


            If TransformType = 0 Then

                dCountComplete = 0
                For i = 1 To dCount
                    If dVector(i) <> "" Then
                        dCountComplete += 1
                        ' Non-empty entries must convert with CDbl under the current culture, or
                        ' the conversion throws.
                        dVectorNum(dCountComplete) = CDbl(dVector(i))
                    End If
                Next i

                ' Only the linear pass stores the Lin* statistics that the other transforms scale
                ' against.
                NNToolNet.Statistik(dVectorNum, dCountComplete, Min, Max, Mittel, StdAbw, Median)
                LinMin = Min
                LinMax = Max
                LinMittel = Mittel
                LinStdabw = StdAbw
                LinMedian = Median

            End If

            If TransformType = 1 Then

                dCountComplete = 0
                For i = 1 To dCount
                    If dVector(i) <> "" Then
                        dCountComplete += 1
                        dVectorNum(dCountComplete) = LogTrafo(dVector(i))
                    End If
                Next i
                NNToolNet.Statistik(dVectorNum, dCountComplete, Min, Max, Mittel, StdAbw, Median)
            End If

            If TransformType = 2 Then

                dCountComplete = 0
                For i = 1 To dCount
                    If dVector(i) <> "" Then
                        dCountComplete += 1
                        dVectorNum(dCountComplete) = SigTrafo(dVector(i))
                    End If
                Next i
                NNToolNet.Statistik(dVectorNum, dCountComplete, Min, Max, Mittel, StdAbw, Median)
            End If

            Dim dd As Double
            ' Intervals have equal width. For example, Min 0, Max 10 and bCount 5 give dd 2 and
            ' intervals [0,2), [2,4), [4,6), [6,8) and [8,10].
            dd = (Max - Min) / bCount
            ReDim bNames(bCount)
            ReDim bValue(bCount)
            ReDim IntervallMin(bCount)
            ReDim IntervallMax(bCount)
            For i = 1 To bCount
                IntervallMin(i) = Min + (i - 1) * dd
                IntervallMax(i) = Min + i * dd
                bValue(i) = 0
            Next i
            ' The top boundary is set to Max exactly, so accumulated rounding in Min + i * dd
            ' cannot leave the largest value outside every interval.
            IntervallMax(bCount) = Max

            For i = 1 To dCountComplete
                For j = 1 To bCount - 1
                    If dVectorNum(i) >= IntervallMin(j) And dVectorNum(i) < IntervallMax(j) Then
                        bValue(j) += 1
                    End If
                Next j
                If dVectorNum(i) >= IntervallMin(bCount) And dVectorNum(i) <= IntervallMax(bCount) Then
                    ' The For loop above leaves j at bCount, so this adds to the last interval.
                    ' That interval is closed at both ends so values equal to Max are still
                    ' counted.
                    bValue(j) += 1
                End If
            Next i
        End If

        If DataNumeric = False Then

            ' Category data is always counted untransformed.
            TransformType = 0
            RadioButton1.Checked = True
            ClassStatistic()

        End If

        ' Shows how many non-empty values were counted.
        TextBox2.Text = dCountComplete

        ' Percentages are computed from fresh counts on every pass, so clearing the box restores
        ' plain counts.
        If CheckBox2.Checked = True Then
            For j = 1 To bCount
                bValue(j) = 100 * bValue(j) / dCountComplete
            Next
        End If

        PictureBox1.Refresh()
    End Sub

    Sub Ausgabe(ByVal InitTrafo As Integer)


        ' With no interval count set, the default is 5 intervals, or 10 for more than 50 values.
        If bCount < 2 Then
            bCount = 5
            If dCount > 50 Then bCount = 10
        End If
        ' Setting the text already raises ComboBox1_TextChanged and runs one plotting pass.
        ComboBox1.Text = bCount


        ' LogTrafo and SigTrafo scale against the Lin* statistics. Those are stored only by a
        ' linear pass, so one must run before the initial transform is applied.
        TransformType = 0
        SetPlotData()

        If InitTrafo > 0 Then
            TransformType = InitTrafo
            If InitTrafo = 1 Then RadioButton2.Checked = True
            If InitTrafo = 2 Then RadioButton3.Checked = True
            SetPlotData()
        End If

    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        SetLabels()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        TransformType = 0
        SetPlotData()
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        TransformType = 1
        SetPlotData()
    End Sub

    Private Sub RadioButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        TransformType = 2
        SetPlotData()
    End Sub

    Private Function LogTrafo(ByVal x As String) As Double
        Dim y As Double
        y = CDbl(x)

        ' Maps LinMin..LinMax onto 0.1..0.9 on a log scale. For example, LinMin 1, LinMax 100 and
        ' y 10 give 0.8 * ln10 / ln100 + 0.1 = 0.5. Needs LinMin > 0, which SetPlotData checks
        ' first.
        LogTrafo = 0.8 * (System.Math.Log(y) - System.Math.Log(LinMin)) / (System.Math.Log(LinMax) - System.Math.Log(LinMin)) + 0.1
    End Function

    Private Function SigTrafo(ByVal x As String) As Double
        Dim y As Double
        y = CDbl(x)

        Dim lambda, s As Double
        ' The slope comes from the linear standard deviation. y = LinMittel gives 0.5, and y =
        ' LinMittel + LinStdabw gives s = -1.6, so 0.8 / (1 + e^-1.6) + 0.1 is about 0.77.
        lambda = 1.6 / LinStdabw
        s = -lambda * (y - LinMittel)

        ' For very large |s| the limit values 0.1 and 0.9 are returned directly instead of calling
        ' Exp.
        If s > 100 Then
            SigTrafo = 0.1
            Exit Function
        End If
        If s < -100 Then
            SigTrafo = 0.9
            Exit Function
        End If

        SigTrafo = 0.8 / (1 + Math.Exp(s)) + 0.1
    End Function

    ''' <summary>
    ''' Categories keep the order of first appearance and are compared as exact strings. bCount
    ''' becomes the number of distinct non-empty values.
    ''' </summary>
    Private Sub ClassStatistic()
        Dim i, j As Integer
        Dim s As String
        Dim newclass As Boolean

        dCountComplete = 0
        ClCount = 0
        For i = 1 To dCount
            If dVector(i) <> "" Then
                dCountComplete += 1
                s = dVector(i)
                newclass = True
                For j = 1 To ClCount
                    If s = ClNames(j) Then
                        newclass = False
                        Exit For
                    End If
                Next j
                If newclass = True Then
                    ClCount += 1
                    ' The array grows by one per new category. Index 0 is unused.
                    ReDim Preserve ClNames(ClCount)
                    ClNames(ClCount) = s
                End If
            End If
        Next i

        bCount = ClCount
        ReDim bValue(bCount)
        For i = 1 To dCount
            If dVector(i) <> "" Then
                s = dVector(i)
                For j = 1 To ClCount
                    If s = ClNames(j) Then
                        bValue(j) += 1
                        Exit For
                    End If
                Next j
            End If
        Next i
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        SetPlotData()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        SetPlotData()
    End Sub

    ''' <summary>
    ''' Applies the displayed scaling to the model parameter and refreshes the analysis window if it
    ''' is open. This form then closes.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TransformType = 0 Then model1.Netz1.LinTrafo(NNTParNr)
        If TransformType = 1 Then model1.Netz1.LogTrafo(NNTParNr)
        If TransformType = 2 Then model1.Netz1.SigTrafo(NNTParNr)

        If Analyseformcounter > 0 Then
            Analyseform1.DatenAnalyseAusgabe()
            Analyseform1.DataGridView1.ClearSelection()
        End If
        Me.Close()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

    End Sub

    Private Sub ComboBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        ' Text that is not numeric keeps the previous count. The minimum is 2 intervals.
        If IsNumeric(ComboBox1.Text) Then bCount = CInt(ComboBox1.Text)
        If bCount < 2 Then bCount = 2
        TextBox1.Text = bCount

        SetPlotData()
        PictureBox1.Refresh()
    End Sub


    Public Sub SetLabels()

        Button2.Text = All_Labels(381, Language)
        Button3.Text = All_Labels(382, Language)
        GroupBox2.Text = All_Labels(383, Language)
        CheckBox1.Text = All_Labels(384, Language)
        CheckBox2.Text = All_Labels(385, Language)
        Label1.Text = All_Labels(381, Language)
        Label2.Text = All_Labels(386, Language)

    End Sub

End Class
