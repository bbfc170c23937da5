' Draws a scatter plot of paired values, either on screen in PictureBox1 or onto a 600×400 bitmap
' for the clipboard. Both paths run the same pipeline. They find the data range, or use the zoom
' rectangle instead. They round the range with optimum_plotrange, map points to pixels with
' XTrafo/YTrafo, and then draw the circles, axes, ticks, the optional Y = X diagonal and fit line,
' and the title. The range fields XU/XO/YU/YO and the plot-area sizes Xhelp/yhelp are shared
' state: whichever drawing ran last sets them, and the mouse handlers use them through
' XReTrafo/YReTrafo to turn clicks back into data values. TrafoOption must be set after the data
' and coefficients, because it snapshots them so that CheckBox1 can switch between a transformed
' view and the original values.
Imports System.Drawing
Imports System.Math
Public Class ScatterPlotForm
    ''' <summary>
    ''' Valid only during a PictureBox1.Paint call; it is reassigned from the event's Graphics each
    ''' time.
    ''' </summary>
    Private Gr As Graphics
    Private Gr2 As Graphics
    Private Bm As Bitmap
    ''' <summary>
    ''' Pixel margins around the plot area: ORand at the top, URand at the bottom and SRand on each
    ''' side.
    ''' </summary>
    Private ORand As Integer = 80
    Private URand As Integer = 50
    Private SRand As Integer = 70
    ''' <summary>
    ''' Point values are 1-based: every loop runs from 1 to iPointsCount, so element 0 is never
    ''' used.
    ''' </summary>
    Private XP() As Single
    Private YP() As Single
    ''' <summary>
    ''' Per-point number shown in the info box for the point nearest a left click.
    ''' </summary>
    Private DataSetPointer() As Integer
    Private iPointsCount As Integer
    ''' <summary>
    ''' Pixel positions of the points, refilled on every draw from XP/YP.
    ''' </summary>
    Private XPScale() As Single
    Private YPScale() As Single
    ''' <summary>
    ''' Currently plotted data range. Paint and GenerateBitmap set it, and XTrafo/YTrafo and the
    ''' mouse handlers read it.
    ''' </summary>
    Private XU As Single
    Private XO As Single
    Private YU As Single
    Private YO As Single
    ''' <summary>
    ''' Rounded limits returned by optimum_plotrange.
    ''' </summary>
    Private XUopt As Single
    Private XOopt As Single
    Private YUopt As Single
    Private YOopt As Single
    Private optticks As Integer
    Private XoptTicks As Integer
    Private YoptTicks As Integer
    ''' <summary>
    ''' Width and height in pixels of the plot area inside the margins, recomputed at each draw.
    ''' </summary>
    Private Xhelp As Integer
    Private yhelp As Integer
    ''' <summary>
    ''' Data coordinate where each axis is drawn: zero when the range crosses zero, otherwise the
    ''' lower limit.
    ''' </summary>
    Private XAxisY As Single
    Private YAxisX As Single

    Public DiagramTitle As String
    Public Parametername As String
    Public A0Coeff As Single
    Public A1Coeff As Single
    Public RCoeff As Single
    Public XAxisString As String
    Public YAxisString As String
    Public XAxisInfo As String
    Public YAxisInfo As String
    Public SquarePlot As Boolean ' Darstellung in einem qudratischen Diagramm, bei dem die X- und Y- Aches die gleiche Teilung haben 
    ''' <summary>
    ''' 0 means no transform, 1 means logarithmic and 2 means the logistic (normal-like) transform
    ''' applied by CheckBox1.
    ''' </summary>
    Private TrafoPlotType As Integer
    ''' <summary>
    ''' Parameters of the transforms used in CheckBox1_CheckedChanged; the logarithmic transform
    ''' needs TrafoMin and TrafoMax to be positive and different.
    ''' </summary>
    Public TrafoMin As Single
    Public TrafoMax As Single
    Public TrafoMittel As Single
    Public TrafoStdAbw As Single
    Public TrafoKorr As Single
    Public TrafoA0 As Single
    Public TrafoA1 As Single
    ''' <summary>
    ''' Untransformed values and coefficients captured by TrafoOption, so that clearing CheckBox1
    ''' can restore them.
    ''' </summary>
    Private XPSave() As Single
    Private YPSave() As Single
    Private A0CoeffSave As Single
    Private A1CoeffSave As Single
    Private RCoeffSave As Single
    Private fnt As New Font("arial", 10)
    Private Mediumfnt As New Font("arial", 12)
    Private Titlefnt As New Font("arial", 15)
    Private TitlefntS As New Font("arial", 13)
    ''' <summary>
    ''' Left-click position converted to data units, not pixels.
    ''' </summary>
    Private MouseX As Single
    Private MouseY As Single
    Private MouseButton As Integer
    Private XNext As Single
    Private YNext As Single
    Private Distance As Single
    Private NewDistance As Single
    Private DataSetNextIndex As Integer
    ''' <summary>
    ''' X0Zoom/Y0Zoom hold the corner where the right button went down and X1Zoom/Y1Zoom the corner
    ''' where it came up. The Move variants follow the cursor while dragging.
    ''' </summary>
    Private X0Zoom As Single
    Private Y0Zoom As Single
    Private X1Zoom As Single
    Private Y1Zoom As Single
    Private X0ZoomMove As Single
    Private Y0ZoomMove As Single
    Private X1ZoomMove As Single
    Private Y1ZoomMove As Single
    ''' <summary>
    ''' InfoOption shows the info box, ZoomOption uses the zoom corners as the range, and
    ''' MouseMoveOption marks a drag in progress and freezes the range.
    ''' </summary>
    Private InfoOption As Boolean
    Private ZoomOption As Boolean
    Private MouseMoveOption As Boolean
    Private ZoomW As Single
    Private ZoomH As Single
    Private X0 As Single
    Private X1 As Single
    Private Y0 As Single
    Private Y1 As Single
    Private MouseLeftClickCount As Integer
    Private countest As Integer

    ''' <summary>
    ''' Default indexer, so the form can be indexed directly to set or read X values; valid indices
    ''' are 0 to PointsCount.
    ''' </summary>
    Default Property XValues(ByVal i As Integer) As Single
        Get
            Return XP(i)
        End Get
        Set(ByVal Value As Single)
            XP(i) = Value
        End Set
    End Property
    Property YValues(ByVal i As Integer) As Single
        Get
            Return YP(i)
        End Get
        Set(ByVal Value As Single)
            YP(i) = Value
        End Set
    End Property
    Property DataSetIndex(ByVal i As Integer) As Integer
        Get
            Return DataSetPointer(i)
        End Get
        Set(ByVal Value As Integer)
            DataSetPointer(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the count reallocates all per-point arrays with indices 0..count. ReDim without
    ''' Preserve discards earlier values, so set the count before filling XValues, YValues and
    ''' DataSetIndex.
    ''' </summary>
    Public Property PointsCount() As Integer
        Get
            Return iPointsCount
        End Get
        Set(ByVal Value As Integer)
            iPointsCount = Value
            ReDim XP(iPointsCount)
            ReDim YP(iPointsCount)
            ReDim XPScale(iPointsCount)
            ReDim YPScale(iPointsCount)
            ReDim DataSetPointer(iPointsCount)

        End Set
    End Property

    ''' <summary>
    ''' This bitmap is replaced whenever GenerateBitmap runs.
    ''' </summary>
    Private Sub ScatterPlotForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Bm = New Bitmap(PictureBox1.ClientSize.Width, PictureBox1.ClientSize.Height)
    End Sub

    ''' <summary>
    ''' Right press starts a zoom drag: the press point is converted to data units with the range
    ''' drawn last.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown

        If e.Button = MouseButtons.Right Then
            X0Zoom = XReTrafo(e.X)
            Y0Zoom = YReTrafo(e.Y)
            X0ZoomMove = X0Zoom
            X1ZoomMove = X1Zoom
            TextBox1.Text = CStr(X0Zoom) & "   " & CStr(Y0Zoom)
        End If


    End Sub


    ''' <summary>
    ''' Needs PointsCount of at least 1, because XP(1) seeds the range. Pens are created per call
    ''' and disposed at the end.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PictureBox1.Paint

        Dim Farbe As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3!)
        Dim AxisFarbe As New Pen(Color.FromArgb(MainModule.AxisFarbe), 1!)
        Dim GreenPen As New Pen(Color.DarkGreen, 1.0)
        Dim i As Integer
        Dim XPoint As Single
        Dim YPoint As Single
        Dim helptext As String
        Dim sz As SizeF
        Dim Points(1) As PointF
        Dim Points5(4) As PointF

        Gr = e.Graphics
        Gr.Clear(Color.FromArgb(MainModule.ChartBackFarbe))


        ' During a right drag the range is not recomputed, so the rectangle and the converted
        ' mouse positions keep using the scale the drag started on.
        If MouseMoveOption = False Then

            ' Seed the minimum and maximum with point 1, then widen them over points 2..n.
            XU = XP(1)
            XO = XP(1)
            YU = YP(1)
            YO = YP(1)


            For i = 2 To iPointsCount
                If XP(i) < XU Then XU = XP(i)
                If XP(i) > XO Then XO = XP(i)
                If YP(i) < YU Then YU = YP(i)
                If YP(i) > YO Then YO = YP(i)
            Next

            ' A finished zoom replaces the data range. The corners are sorted so that a drag in
            ' any direction gives XU <= XO and YU <= YO.
            If ZoomOption = True Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
                YU = Y0Zoom
                If Y1Zoom < YU Then YU = Y1Zoom
                YO = Y1Zoom
                If Y0Zoom > YO Then YO = Y0Zoom
            End If

            ' An empty range would divide by zero in XTrafo. It is widened instead: 5 becomes
            ' 5..6, -5 becomes -5..-4, and 0 becomes 0..1.
            If XU = XO Then
                If XU = 0 Then XO = 1
                If XU > 0 Then XO = 1.2 * XU
                If XU < 0 Then XO = 0.8 * XU
            End If
            If YU = YO Then
                If YU = 0 Then YO = 1
                If YU > 0 Then YO = 1.2 * YU
                If YU < 0 Then YO = 0.8 * YU
            End If


            ' Both axes get the union of the two ranges and one rounded scale, so Y = X runs
            ' corner to corner.
            If SquarePlot = True Then ' quadratische Darstellung mit gleicher Teilung der X- und Y-Achse
                ' beide x-werte gleich mit groessten Intervallen 
                If XU > YU Then XU = YU
                If YU > XU Then YU = XU
                If XO < YO Then XO = YO
                If YO < XO Then YO = XO

                optimum_plotrange(XU, XO, XUopt, XOopt, XoptTicks)
                XU = XUopt
                XO = XOopt
                YU = XU
                YO = XO
                YoptTicks = XoptTicks
            Else

                ' Each axis is rounded on its own and gets its own tick count.
                optimum_plotrange(XU, XO, XUopt, XOopt, XoptTicks)
                XU = XUopt
                XO = XOopt
                optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
                YU = YUopt
                YO = YOopt

            End If



        End If

        ' Skalierte X- und Y- Werte
        Xhelp = PictureBox1.Width - 2 * SRand
        ' For example, a 600×400 picture box gives Xhelp = 600 - 140 = 460 and yhelp = 400 - 80 -
        ' 50 = 270.
        yhelp = PictureBox1.Height - ORand - URand
        'X- und Y-Skalierungswerte Alle Datenpunkte werden auf die Diagrammgrésse skaliert
        For i = 1 To iPointsCount
            ' Scaling needs the final range above; XTrafo/YTrafo read XU..YO and Xhelp/yhelp.
            XPScale(i) = XTrafo(XP(i))
        Next

        For i = 1 To iPointsCount
            YPScale(i) = YTrafo(YP(i))
        Next

        ' Einzeichnen aller Datenpunkte
        For i = 1 To iPointsCount
            ' Each point is an 8-pixel circle centred on its scaled position.
            Gr.DrawEllipse(Farbe, XPScale(i) - 4, YPScale(i) - 4, 8, 8)
        Next


        ' Zeichnen der X- und Y- Achse 
        XAxisY = YU
        ' For example, with YU = -2 and YO = 6 the x-axis is drawn at y = 0; with YU = 1 it sits
        ' at the bottom edge.
        If (YU < 0) And (YO > 0) Then XAxisY = 0

        ' Zeichnen der X- Achse 
        Points(0).X = XTrafo(XU)
        Points(0).Y = YTrafo(XAxisY)
        Points(1).X = XTrafo(XO)
        Points(1).Y = YTrafo(XAxisY)
        Gr.DrawLines(AxisFarbe, Points)

        ' Beschriften der X- Achse 
        For i = 0 To XoptTicks
            ' Ticks split the range into equal steps; for XU = 0, XO = 50 and 5 ticks that gives
            ' 0, 10, 20, 30, 40, 50.
            XPoint = XU + i * (XO - XU) / XoptTicks

            ' Floating-point stepping can leave a residue such as 1E-08 instead of 0. Anything
            ' below 0.0001 of the range is snapped to 0 so the label prints as zero.
            If Abs(XPoint) < 0.0001 * (XO - XU) Then XPoint = 0 ' Help for zero

            Points(0).X = XTrafo(XPoint)
            Points(0).Y = YTrafo(XAxisY)
            Points(1).X = XTrafo(XPoint)
            Points(1).Y = YTrafo(XAxisY) + 5
            ' With CheckBoxVertikal on, the short tick becomes a full-height grid line.
            If CheckBoxVertikal.Checked Then
                Points(0).X = XTrafo(XPoint)
                Points(0).Y = YTrafo(YU)
                Points(1).X = XTrafo(XPoint)
                Points(1).Y = YTrafo(YO)
            End If
            Gr.DrawLines(AxisFarbe, Points)
            ' Label drawn with its top-left corner at the tick foot.
            Gr.DrawString(Sformat(XPoint, 2), fnt, Brushes.Black, XTrafo(XPoint), YTrafo(XAxisY))

        Next
        ' x- Achse Beschriftung 
        XPoint = XTrafo((XO + XU) / 2) - 40
        ' Axis title placed 20 px below the axis, roughly centred by a fixed 40 px shift.
        YPoint = YTrafo(XAxisY) + 20
        Gr.DrawString(XAxisString, Mediumfnt, Brushes.Black, XPoint, YPoint)

        ' Zeichnen der Y- Achse 
        YAxisX = XU
        ' Same rule as the x-axis: at x = 0 when the range crosses zero, else at the left edge.
        If (XU < 0) And (XO > 0) Then YAxisX = 0

        Points(0).X = XTrafo(YAxisX)
        Points(0).Y = YTrafo(YU)
        Points(1).X = XTrafo(YAxisX)
        Points(1).Y = YTrafo(YO)
        Gr.DrawLines(AxisFarbe, Points)

        '  Beschriften der Y- Achse 
        For i = 0 To YoptTicks
            YPoint = YU + i * (YO - YU) / YoptTicks
            If Abs(YPoint) < 0.0001 * (YO - YU) Then YPoint = 0 ' Help for zero

            Points(0).X = XTrafo(YAxisX)
            Points(0).Y = YTrafo(YPoint)
            Points(1).X = XTrafo(YAxisX) - 5
            Points(1).Y = YTrafo(YPoint)
            If CheckBoxHorizontal.Checked Then
                Points(0).X = XTrafo(XU)
                Points(0).Y = YTrafo(YPoint)
                Points(1).X = XTrafo(XO)
                Points(1).Y = YTrafo(YPoint)
            End If

            Gr.DrawLines(AxisFarbe, Points)

            ' Note: Korrektur, if Value below x-axis equals 0, print it
            If YPoint <> 0 Or XU = YAxisX Then
                ' The 0 label is skipped when the y-axis crosses inside the plot, because the
                ' origin already carries the x-axis 0 label. It is printed when the y-axis lies on
                ' the left edge.
                helptext = Sformat(YPoint, 2)
                sz = Gr.MeasureString(helptext, fnt)
                Gr.DrawString(helptext, fnt, Brushes.Black, XTrafo(YAxisX) - sz.Width - 5, YTrafo(YPoint) - 10)
            End If
        Next

        ' y- Achse Beschriftung 
        sz = Gr.MeasureString(YAxisString, Mediumfnt)
        ' The title is centred over the y-axis, but never closer than 5 px to the left border.
        XPoint = XTrafo(YAxisX) - sz.Width / 2
        If XPoint < 5 Then XPoint = 5
        YPoint = YTrafo(YO) - 30
        Gr.DrawString(YAxisString, Mediumfnt, Brushes.Black, XPoint, YPoint)

        ' Note: this section was shifted here, so it will not be drawn over by the 
        ' axis drawing
        ' Zeichnen der Bestgeraden (Ausgleichsgerade) Line of best fit
        If SquarePlot = True Then

            ' Green diagonal from (XU,YU) to (XO,YO); in the square plot this is the line Y = X.
            Points(0).X = XTrafo(XU)
            Points(0).Y = YTrafo(YU)
            Points(1).X = XTrafo(XO)
            Points(1).Y = YTrafo(YO)
            Gr.DrawLines(GreenPen, Points)

            ' Red fit line Y = A0Coeff + A1Coeff·X, evaluated at both x limits; it can leave the
            ' plot area when the fit runs outside the range.
            Points(0).X = XTrafo(XU)
            Points(0).Y = YTrafo(A0Coeff + A1Coeff * XU)
            Points(1).X = XTrafo(XO)
            Points(1).Y = YTrafo(A0Coeff + A1Coeff * XO)
            Gr.DrawLines(Pens.Red, Points)

        End If
        ' Diagrammtitel

        helptext = Parametername
        ' Title made of the parameter name, an extra label when the transform is on, R, and the
        ' fit equation in the square plot.
        If CheckBox1.Checked = True Then helptext = Parametername & All_Labels(990, Language) 'Hilfe
        helptext = helptext & ", R = " & Sformat(RCoeff, 4)
        If SquarePlot = True Then
            helptext = helptext & ", Y = " & Sformat(A0Coeff, 4)
            helptext = helptext & " + " & Sformat(A1Coeff, 4) & " * X "
        End If
        DiagramTitle = helptext

        ' Mode 0 uses the large font aligned with the plot's left edge; other modes use a smaller
        ' font at x = 10.
        If MainModule.GrafikModus = 0 Then
            XPoint = XTrafo(XU)
            YPoint = 5
            Gr.DrawString(DiagramTitle, Titlefnt, Brushes.Black, XPoint - 20, YPoint)
        Else
            XPoint = 30
            YPoint = 5
            Gr.DrawString(DiagramTitle, TitlefntS, Brushes.Black, XPoint - 20, YPoint)
        End If

        ' Info / Mouse input
        If InfoOption = True Then

            'DateV.Werte suchen
            DataSetNextIndex = 1
            ' The nearest point is searched by Euclidean distance in data units, so on axes with
            ' different scales it may not be the visually closest one.
            Distance = Sqrt((XP(1) - MouseX) ^ 2 + (YP(1) - MouseY) ^ 2)
            For i = 2 To iPointsCount
                NewDistance = Sqrt((XP(i) - MouseX) ^ 2 + (YP(i) - MouseY) ^ 2)
                If NewDistance < Distance Then
                    Distance = NewDistance
                    DataSetNextIndex = i
                End If
            Next

            XNext = XP(DataSetNextIndex)
            YNext = YP(DataSetNextIndex)

            ' The point's own values and number are shown only when it lies within 6 pixels of the
            ' click in both directions.
            If Math.Abs(XTrafo(XNext) - XTrafo(MouseX)) < 6 And Math.Abs(YTrafo(YNext) - YTrafo(MouseY)) < 6 Then
                ' Datentextansicht ein
                Gr.FillRectangle(Brushes.White, XTrafo(MouseX), YTrafo(MouseY), 120, 60)
                helptext = XAxisInfo & "  " & Sformat(XNext, 3) : Gr.DrawString(helptext, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY))
                helptext = YAxisInfo & "  " & Sformat(YNext, 3) : Gr.DrawString(helptext, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 20)
                helptext = All_Labels(995, Language) & CStr(DataSetPointer(DataSetNextIndex)) : Gr.DrawString(helptext, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 40)
                Gr.DrawRectangle(Pens.Red, XTrafo(MouseX), YTrafo(MouseY), 120, 60)
            Else
                ' Otherwise the box shows the clicked coordinates themselves.
                Gr.FillRectangle(Brushes.White, XTrafo(MouseX), YTrafo(MouseY), 120, 40)
                helptext = XAxisInfo & "  " & Sformat(MouseX, 3) : Gr.DrawString(helptext, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY))
                helptext = YAxisInfo & "  " & Sformat(MouseY, 3) : Gr.DrawString(helptext, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 20)
                Gr.DrawRectangle(Pens.Red, XTrafo(MouseX), YTrafo(MouseY), 120, 40)
            End If


        End If

        ' Zoomoption 
        If MouseMoveOption Then
            ' Zoom rectangle from the press corner to the current drag position, closed by
            ' repeating the first point.
            X0 = XTrafo(X0Zoom)
            Y0 = YTrafo(Y0Zoom)
            X1 = XTrafo(X1ZoomMove)
            Y1 = YTrafo(Y1ZoomMove)


            ' finden der Y- Extrema
            Points5(0).X = X0
            Points5(0).Y = Y0
            Points5(1).X = X1
            Points5(1).Y = Y0

            Points5(2).X = X1
            Points5(2).Y = Y1
            Points5(3).X = X0
            Points5(3).Y = Y1

            Points5(4).X = X0
            Points5(4).Y = Y0

            Gr.DrawLines(Pens.Red, Points5)

        End If
        Farbe.Dispose()
        AxisFarbe.Dispose()
        GreenPen.Dispose()
        ' MouseButton is cleared after each paint; countest counts paints.
        MouseButton = 0
        countest = countest + 1
    End Sub

#Region "Transformation Functions"

    ''' <summary>
    ''' Maps data to pixels linearly: X = XU gives SRand (70) and X = XO gives SRand + Xhelp (530
    ''' for Xhelp = 460).
    ''' </summary>
    Private Function XTrafo(ByVal X As Single) As Single
        ' Lineare Transformation X --> XScale 

        Return SRand + Xhelp * (X - XU) / (XO - XU)
    End Function

    ''' <summary>
    ''' Pixel y grows downward, so the axis is flipped: Y = YO gives ORand (80) and Y = YU gives
    ''' ORand + yhelp (350 for yhelp = 270).
    ''' </summary>
    Private Function YTrafo(ByVal Y As Single) As Single
        ' Lineare Transformation Y --> YScale 
        Return ORand + yhelp - yhelp * (Y - YU) / (YO - YU)
    End Function

    ''' <summary>
    ''' Inverse of XTrafo, using the same range and Xhelp, so it reflects whatever drawing set them
    ''' last.
    ''' </summary>
    Private Function XReTrafo(ByVal XScale As Single) As Single
        ' Lineare Retransformation XScale --> X 
        Return XU + (XScale - SRand) * (XO - XU) / Xhelp
    End Function

    ''' <summary>
    ''' Inverse of YTrafo, including the flip.
    ''' </summary>
    Private Function YReTrafo(ByVal YScale As Single) As Single
        ' Lineare Retransformation YScale --> Y
        Return YU - (YScale - ORand - yhelp) * (YO - YU) / yhelp

    End Function

#End Region

    ''' <summary>
    ''' Defaults to the square plot; captions come from All_Labels in the current language.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        SetLabels()

        countest = 0

        SquarePlot = True
        XAxisString = All_Labels(977, Language) ' Wertung'
        YAxisString = All_Labels(979, Language) ' Autor'
        XAxisInfo = All_Labels(966, Language)
        YAxisInfo = All_Labels(965, Language)

        ' Mode 1 sets a fixed size of 570 × 480.
        If GrafikModus = 1 Then
            ' Größere Gafik für bescheidene Bildshirmauflösungen
            Me.Height = 570
            Me.Width = Me.Height - 90
        End If

    End Sub

    Private Sub ScatterPlotForm_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp

    End Sub

    ''' <summary>
    ''' Repaint so the plot area is recomputed from the new picture box size.
    ''' </summary>
    Private Sub ScatterPlotForm_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        PictureBox1.Refresh()
    End Sub


    ''' <summary>
    ''' Rounds a range outward to a step of 1, 2 or 5 times a power of ten and returns the number of
    ''' steps. Example: xu = 3, xo = 47 gives a span of 44, k = 1, power 10 and step 10, so the
    ''' result is 0..50 with 5 ticks.
    ''' </summary>
    Sub optimum_plotrange(ByVal xu As Single, ByVal xo As Single, ByRef xuopt As Single, ByRef xoopt As Single, ByRef optticks As Integer)
        ' input       xo    obere (maximal)e Grenze 
        '             xu    untere (minimale) Grenze 
        ' Output      xoopt     optimal gerundete obere Grenze 
        '             xuopt     optimal gerundete untere Grenze 
        '             optticks  optimaler Thickabstand 
        ' lokals      k         Zehnerpotenzexponent 

        Dim Zehnerpotenz As Double
        Dim x As Double
        Dim k As Integer

        ' An empty range cannot be rounded because Log10(0) is undefined, so it is passed through
        ' with 2 ticks.
        If xo = xu Then
            xoopt = xo
            xuopt = xu
            optticks = 2
        Else

            ' Zehnerpotenz und ihre halben Groesse bestimmen

            x = xo - xu
            ' k is the power of ten not above the span: spans of 10 up to just under 100 give k =
            ' 1.
            k = CInt(Floor(Log10(x)))
            Zehnerpotenz = 10 ^ k

            x = Zehnerpotenz
            ' Smaller steps for spans only slightly above the power: up to twice the power the
            ' step is half of it, and up to about 1.43 times it drops to a fifth. A span of 12
            ' with power 10 thus gets step 2.
            If Zehnerpotenz > 0.5 * (xo - xu) Then
                x = Zehnerpotenz / 2
            End If
            If Zehnerpotenz > 0.7 * (xo - xu) Then x = Zehnerpotenz / 5

            ' Neudefinition durch teilen von xu und xo vor und nach dem Runden 

            xuopt = Math.Floor(xu / x) * x
            ' Floor(xo/x + 1) always adds one step, so an upper limit that is already a multiple,
            ' like 50 with step 10, becomes 60.
            xoopt = Math.Floor(xo / x + 1) * x

            ' Korrektur fuer xu oder xo gleich Null 

            If xu = 0 Then xuopt = 0
            ' Without this, an upper limit of 0 would become one step above zero through the +1
            ' above.
            If xo = 0 Then xoopt = 0

            ' Korrektur fuer Ueberschreiten 

            If xuopt > xu Then xuopt = xu
            ' Guarantees the rounded range always covers the input range.
            If xoopt < xo Then xoopt = xo

            ' Number of steps between the rounded limits, used as the count of tick intervals.
            optticks = Math.Truncate((xoopt - xuopt) / x)
        End If

    End Sub

    ''' <summary>
    ''' Left click opens the info box, middle click resets the view, and right release finishes a
    ''' zoom.
    ''' </summary>
    Private Sub picturebox1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseUp
        Dim xText As Single
        Dim yText As Single
        Dim xPosition As Single
        Dim yPosition As Single

        If e.Button = MouseButtons.Left Then
            xPosition = e.X
            yPosition = e.Y
            MouseX = XReTrafo(xPosition)
            MouseY = YReTrafo(yPosition)
            MouseButton = 1
            InfoOption = True
            xText = MouseX
            yText = MouseY
            TextBox1.Text = CStr(xText)
            TextBox2.Text = CStr(yText)
            MouseLeftClickCount += 1
        End If

        If e.Button = MouseButtons.Middle Then GrafikReset()

        ' The release point becomes the second zoom corner; the next Paint uses both corners as
        ' the new range.
        If e.Button = MouseButtons.Right Then
            xPosition = e.X
            yPosition = e.Y
            X1Zoom = XReTrafo(xPosition)
            Y1Zoom = YReTrafo(yPosition)
            X1ZoomMove = X1Zoom
            Y1ZoomMove = Y1Zoom
            MouseButton = 3
            ZoomOption = True
            TextBox2.Text = CStr(X1Zoom) & "   " & CStr(Y1Zoom)
            MouseMoveOption = False
        End If

        PictureBox1.Refresh()
    End Sub


    ''' <summary>
    ''' Runs on every move, with or without a button pressed.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseMove
        ' Hilfevariablen


        Dim hilf1 As Single
        Dim hilf2 As Single
        Dim hilf As Single

        ' Stops zooming once the x range shrinks to under 0.0001 of its largest magnitude, or
        ' under 0.000001 absolutely near zero, and falls back to the full data range.
        hilf = Math.Abs(XO)
        If Math.Abs(XU) > hilf Then hilf = Math.Abs(XU)
        If hilf > 0.000001 Then

            If Abs(XO - XU) / hilf < 0.0001 Then
                TextBox1.Text = "rel. Klein"
                ZoomOption = False
                PictureBox1.Refresh()
                Exit Sub
            End If
        Else
            If Math.Abs(XO - XU) < 0.000001 Then
                TextBox1.Text = "abs. Klein"
                ZoomOption = False
                PictureBox1.Refresh()
                Exit Sub
            End If


        End If

        ' While the right button is held, the drag corner is updated and the range is frozen
        ' through MouseMoveOption.
        If e.Button = MouseButtons.Right Then

            hilf1 = e.X
            hilf2 = e.Y
            X1ZoomMove = XReTrafo(hilf1)
            Y1ZoomMove = YReTrafo(hilf2)

            MouseMoveOption = True
            TextBox2.Text = CStr(X1Zoom) & "   " & CStr(Y1Zoom)
        End If
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' When VersionType is "Demo", a message is shown and nothing is copied.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language)) '"Funktion nicht im Demo vorhanden"
            Exit Sub
        End If
        Clipboard.SetDataObject(GenerateBitmap())
    End Sub

    ''' <summary>
    ''' Same pipeline as Paint, on a fixed 600×400 bitmap with no grid lines, info box or zoom
    ''' rectangle. It overwrites Bm, Xhelp/yhelp and the range fields, so later mouse conversions
    ''' use this bitmap's scale until the next Paint.
    ''' </summary>
    Public Function GenerateBitmap() As Bitmap
        Dim Farbe As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3!)
        Dim BitmapWidth As Integer
        Dim BitmapHeigth As Integer
        Dim AxisFarbe As New Pen(Color.FromArgb(MainModule.AxisFarbe), 1!)
        Dim GreenPen As New Pen(Color.DarkGreen, 1.0)
        Dim Gr2 As Graphics
        Dim i As Integer
        Dim XPoint As Single
        Dim YPoint As Single
        Dim helptext As String
        Dim sz As SizeF
        Dim Points(1) As PointF
        Dim Points5(4) As PointF

        ' Bestimmung der Bitmap- Größe
        BitmapWidth = 600
        BitmapHeigth = 400

        ' Plot-area size comes from the bitmap here, not from the picture box.
        Bm = New Bitmap(BitmapWidth, BitmapHeigth)
        Xhelp = BitmapWidth - 2 * SRand
        yhelp = BitmapHeigth - ORand - URand

        Gr2 = Graphics.FromImage(Bm)
        Gr2.Clear(Color.FromArgb(ChartBackFarbe))


        ' Range logic identical to Paint, including the frozen range during a drag.
        If MouseMoveOption = False Then

            XU = XP(1)
            XO = XP(1)
            YU = YP(1)
            YO = YP(1)


            For i = 2 To iPointsCount
                If XP(i) < XU Then XU = XP(i)
                If XP(i) > XO Then XO = XP(i)
                If YP(i) < YU Then YU = YP(i)
                If YP(i) > YO Then YO = YP(i)
            Next

            If ZoomOption = True Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
                YU = Y0Zoom
                If Y1Zoom < YU Then YU = Y1Zoom
                YO = Y1Zoom
                If Y0Zoom > YO Then YO = Y0Zoom
            End If

            If XU = XO Then
                If XU = 0 Then XO = 1
                If XU > 0 Then XO = 1.2 * XU
                If XU < 0 Then XO = 0.8 * XU
            End If
            If YU = YO Then
                If YU = 0 Then YO = 1
                If YU > 0 Then YO = 1.2 * YU
                If YU < 0 Then YO = 0.8 * YU
            End If


            If SquarePlot = True Then '  Darstellung in einem qudratischen Diagramm, bei dem die X- und Y- Aches die gleiche Teilung haben 
                ' beide X-Werte gleich mit groessten Intervallen 
                If XU > YU Then XU = YU
                If YU > XU Then YU = XU
                If XO < YO Then XO = YO
                If YO < XO Then YO = XO

                optimum_plotrange(XU, XO, XUopt, XOopt, XoptTicks)
                XU = XUopt
                XO = XOopt
                YU = XU
                YO = XO
                YoptTicks = XoptTicks
            Else

                optimum_plotrange(XU, XO, XUopt, XOopt, XoptTicks)
                XU = XUopt
                XO = XOopt
                optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
                YU = YUopt
                YO = YOopt

            End If



        End If

    

        'X- und Y-Skalierungswerte Alle Datenpunkte werden auf die Diagrammgrésse skaliert
        For i = 1 To iPointsCount
            XPScale(i) = XTrafo(XP(i))
        Next

        For i = 1 To iPointsCount
            YPScale(i) = YTrafo(YP(i))
        Next

        ' Einzeichnen aller Datenpunkte
        For i = 1 To iPointsCount
            Gr2.DrawEllipse(Farbe, XPScale(i) - 4, YPScale(i) - 4, 8, 8)
        Next


        ' Zeichnen der X- und Y- Achse 
        XAxisY = YU
        If (YU < 0) And (YO > 0) Then XAxisY = 0

        ' Zeichnen der X- Achse 
        Points(0).X = XTrafo(XU)
        Points(0).Y = YTrafo(XAxisY)
        Points(1).X = XTrafo(XO)
        Points(1).Y = YTrafo(XAxisY)
        Gr2.DrawLines(AxisFarbe, Points)


        ' Beschriften der X- Achse 
        For i = 0 To XoptTicks
            ' Tick spacing as in Paint; XoptTicks comes from optimum_plotrange.
            XPoint = XU + i * (XO - XU) / XoptTicks

            If Abs(XPoint) < 0.0001 * (XO - XU) Then XPoint = 0 ' Help for zero

            Points(0).X = XTrafo(XPoint)
            Points(0).Y = YTrafo(XAxisY)
            Points(1).X = XTrafo(XPoint)
            Points(1).Y = YTrafo(XAxisY) + 5
            Gr2.DrawLines(AxisFarbe, Points)
            Gr2.DrawString(Sformat(XPoint, 2), fnt, Brushes.Black, XTrafo(XPoint), YTrafo(XAxisY))
        Next
        ' x- Achse Beschriftung 
        XPoint = XTrafo((XO + XU) / 2) - 40
        YPoint = YTrafo(XAxisY) + 20

        Gr2.DrawString(XAxisString, Mediumfnt, Brushes.Black, XPoint, YPoint)


        ' Zeichnen der Y- Achse 
        YAxisX = XU
        If (XU < 0) And (XO > 0) Then YAxisX = 0

        Points(0).X = XTrafo(YAxisX)
        Points(0).Y = YTrafo(YU)
        Points(1).X = XTrafo(YAxisX)
        Points(1).Y = YTrafo(YO)
        Gr2.DrawLines(AxisFarbe, Points)

        '  Beschriften der Y- Achse 
        For i = 0 To YoptTicks
            YPoint = YU + i * (YO - YU) / YoptTicks

            If Abs(YPoint) < 0.0001 * (YO - YU) Then YPoint = 0 ' Help for zero

            Points(0).X = XTrafo(YAxisX)
            Points(0).Y = YTrafo(YPoint)
            Points(1).X = XTrafo(YAxisX) - 5
            Points(1).Y = YTrafo(YPoint)

            Gr2.DrawLines(AxisFarbe, Points)

            ' Same rule as in Paint for skipping the 0 label at an inner origin.
            If YPoint <> 0 Or XU = YAxisX Then
                helptext = Sformat(YPoint, 2)
                sz = Gr2.MeasureString(helptext, fnt)
                Gr2.DrawString(helptext, fnt, Brushes.Black, XTrafo(YAxisX) - sz.Width - 5, YTrafo(YPoint) - 10)
            End If
        Next


        ' y- Achse Beschriftung 
        sz = Gr2.MeasureString(YAxisString, Mediumfnt)
        XPoint = XTrafo(YAxisX) - sz.Width / 2
        If XPoint < 5 Then XPoint = 5
        YPoint = YTrafo(YO) - 30

        Gr2.DrawString(YAxisString, Mediumfnt, Brushes.Black, XPoint, YPoint)

        ' Zeichnen der Bestgeraden (Ausgleichsgerade)
        If SquarePlot = True Then



            Points(0).X = XTrafo(XU)
            Points(0).Y = YTrafo(YU)
            Points(1).X = XTrafo(XO)
            Points(1).Y = YTrafo(YO)
            Gr2.DrawLines(GreenPen, Points)

            Points(0).X = XTrafo(XU)
            Points(0).Y = YTrafo(A0Coeff + A1Coeff * XU)
            Points(1).X = XTrafo(XO)
            Points(1).Y = YTrafo(A0Coeff + A1Coeff * XO)
            Gr2.DrawLines(Pens.Red, Points)
        End If
        ' Diagrammtitel

        helptext = Parametername
        If CheckBox1.Checked = True Then helptext = Parametername & All_Labels(990, Language) 'Hilfe
        helptext = helptext & ", R = " & Sformat(RCoeff, 4)
        If SquarePlot = True Then
            helptext = helptext & ", Y = " & Sformat(A0Coeff, 4)
            helptext = helptext & " + " & Sformat(A1Coeff, 4) & " * X "
        End If

        DiagramTitle = helptext

        ' Title always uses the large font here, regardless of GrafikModus.
        XPoint = XTrafo(XU)
        YPoint = 5
        Gr2.DrawString(DiagramTitle, Titlefnt, Brushes.Black, XPoint - 20, YPoint)

        Farbe.Dispose()
        AxisFarbe.Dispose()
        GreenPen.Dispose()
        Gr2.Dispose()
        ' The caller receives the bitmap, which is also held in Bm.
        Return Bm

    End Function

    Private Sub CheckBoxHorizontal_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxHorizontal.CheckedChanged
        PictureBox1.Refresh()
    End Sub

    Private Sub CheckBoxVertikal_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxVertikal.CheckedChanged
        PictureBox1.Refresh()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        GrafikReset()
    End Sub

    ''' <summary>
    ''' Setting a value above 0 shows GroupBox2 and snapshots the current points and coefficients.
    ''' Call it after loading data, or restoring brings back stale values.
    ''' </summary>
    Public Property TrafoOption() As Integer
        Get
            Return TrafoPlotType
        End Get
        Set(ByVal Value As Integer)
            Dim i As Integer
            TrafoPlotType = Value
            If TrafoPlotType > 0 Then
                If TrafoPlotType = 1 Then
                    GroupBox2.Text = All_Labels(993, Language) ' Logarithmische Transformation
                End If
                If TrafoPlotType = 2 Then
                    GroupBox2.Text = All_Labels(994, Language) ' Normalverteilungstransforamtion
                End If
                GroupBox2.Visible = True
                ' The save arrays are sized to the current count, so PointsCount must not grow
                ' after this.
                ReDim XPSave(iPointsCount)
                ReDim YPSave(iPointsCount)
                For i = 1 To iPointsCount
                    XPSave(i) = XP(i)
                    YPSave(i) = YP(i)
                Next i
                A0CoeffSave = A0Coeff
                A1CoeffSave = A1Coeff
                RCoeffSave = RCoeff
            End If

        End Set
    End Property

    ''' <summary>
    ''' Clears the info box, zoom and drag, returning to the full data range.
    ''' </summary>
    Private Sub GrafikReset()
        InfoOption = False
        ZoomOption = False
        MouseMoveOption = False
        MouseLeftClickCount = 0
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Checked applies the chosen transform to the saved values and refits; unchecked restores the
    ''' saved values and coefficients.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Dim i As Integer
        Dim b As Single
        Dim Hilfswert As Single
        If CheckBox1.Checked = True Then
            If TrafoPlotType = 1 Then
                For i = 1 To iPointsCount
                    ' Log scale mapped onto 0.1..0.9: with TrafoMin = 1 and TrafoMax = 100, a
                    ' value of 10 gives 0.8 × 0.5 + 0.1 = 0.5. Values must be positive for Log to
                    ' be defined.
                    XP(i) = 0.8 * (Log(XPSave(i)) - Log(TrafoMin)) / (Log(TrafoMax) - Log(TrafoMin)) + 0.1
                    YP(i) = 0.8 * (Log(YPSave(i)) - Log(TrafoMin)) / (Log(TrafoMax) - Log(TrafoMin)) + 0.1
                Next i
            End If

            If TrafoPlotType = 2 Then
                ' Logistic curve through 0.5 at TrafoMittel, with slope set by the standard
                ' deviation. With TrafoStdAbw = 10, a value 10 above the mean gives 0.8/(1 +
                ' e^-1.6) + 0.1 ≈ 0.766.
                b = 1.6 / TrafoStdAbw
                For i = 1 To iPointsCount
                    Hilfswert = -b * (XPSave(i) - TrafoMittel)
                    ' Exponents beyond ±100 are replaced by the curve's limits, 0.1 and 0.9, so
                    ' Exp cannot overflow.
                    If Hilfswert > 100 Then
                        XP(i) = 0.1
                    ElseIf Hilfswert < -100 Then
                        XP(i) = 0.9
                    Else
                        XP(i) = 0.8 / (1 + Exp(Hilfswert)) + 0.1
                    End If

                    Hilfswert = -b * (YPSave(i) - TrafoMittel)
                    If Hilfswert > 100 Then
                        YP(i) = 0.1
                    ElseIf Hilfswert < -100 Then
                        YP(i) = 0.9
                    Else
                        YP(i) = 0.8 / (1 + Exp(Hilfswert)) + 0.1
                    End If
                Next

            End If

            ' R and the fit line are recomputed for the transformed values, so the title and red
            ' line describe what is shown.
            korrel(iPointsCount, XP, YP, RCoeff)
            ausgleichsgerade(iPointsCount, XP, YP, A0Coeff, A1Coeff)
            GrafikReset()
            PictureBox1.Refresh()
        Else
            ' Restores the values and coefficients snapshotted by TrafoOption.
            For i = 1 To iPointsCount
                XP(i) = XPSave(i)
                YP(i) = YPSave(i)
            Next i
            A0Coeff = A0CoeffSave
            A1Coeff = A1CoeffSave
            RCoeff = RCoeffSave
            GrafikReset()
            PictureBox1.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Pearson correlation of elements 1..n, accumulated in Double.
    ''' </summary>
    Private Sub korrel(ByVal n As Integer, ByVal x() As Single, ByVal Y() As Single, ByRef korr As Single) ' Korrelationskoeffizient

        Dim xquer As Double
        Dim yquer As Double
        Dim sxsum As Double
        Dim sySum As Double
        Dim sxysum As Double
        Dim i As Integer

        ' Fewer than 3 points give 0.
        If n < 3 Then
            korr = 0
        Else
            xquer = 0 : yquer = 0

            For i = 1 To n
                xquer = xquer + x(i) : yquer = yquer + Y(i)
            Next

            xquer = xquer / n : yquer = yquer / n

            sxsum = 0 : sySum = 0 : sxysum = 0

            For i = 1 To n
                sxsum = sxsum + (x(i) - xquer) * (x(i) - xquer)
                sySum = sySum + (Y(i) - yquer) * (Y(i) - yquer)
                sxysum = sxysum + (x(i) - xquer) * (Y(i) - yquer)
            Next

            ' When either series is constant, the denominator is 0 and R stays 0 instead of
            ' dividing by zero.
            korr = 0 : If Math.Sqrt(sxsum * sySum) > 0 Then korr = sxysum / Math.Sqrt(sxsum * sySum)

        End If
    End Sub

    ''' <summary>
    ''' Least-squares line from the sums of x, y, x² and xy. Example: (1,1), (2,3), (3,5) gives
    ''' denominator 3·14 - 36 = 6, a0 = (14·9 - 6·22)/6 = -1 and a1 = (3·22 - 6·9)/6 = 2.
    ''' </summary>
    Private Sub ausgleichsgerade(ByVal n As Integer, ByVal x() As Single, ByVal Y() As Single, ByRef a0 As Single, ByRef a1 As Single)
        'Ausgleichsgerade y= a0 + x* a1 durch Y-Werte gegeben x-Wert auszugleichende Daten     n Datenzahl a0 Achsenabschnitt ( Ausgleichsgerade)     a1 Steigung (Ausgleichsgerade)

        Dim i As Integer
        Dim sx As Double
        Dim sy As Double
        Dim sxx As Double
        Dim sxy As Double
        Dim nenn As Double


        ' Fewer than 3 points give a flat zero line.
        If n < 3 Then a0 = 0 : a1 = 0 : Exit Sub

        sx = 0 : sy = 0 : sxx = 0 : sxy = 0

        For i = 1 To n
            sx = sx + x(i) : sy = sy + Y(i) : sxx = sxx + x(i) ^ 2 : sxy = sxy + x(i) * Y(i)
        Next

        ' The denominator is zero when all x values are equal; a0 and a1 then stay 0.
        nenn = n * sxx - sx ^ 2
        a0 = 0 : a1 = 0

        If nenn <> 0 Then
            a0 = (sxx * sy - sx * sxy) / nenn
            a1 = (n * sxy - sx * sy) / nenn
        End If

    End Sub
    ''' <summary>
    ''' Captions for the grid and transform controls come from All_Labels in the current language.
    ''' </summary>
    Sub SetLabels()

        GroupBox1.Text = All_Labels(952, Language) 'Gitterlinien
        GroupBox2.Text = All_Labels(988, Language)
        CheckBox1.Text = All_Labels(989, Language)
        CheckBoxHorizontal.Text = All_Labels(953, Language) ' Horizontal
        CheckBoxVertikal.Text = All_Labels(954, Language) ' vertikal


    End Sub


End Class
