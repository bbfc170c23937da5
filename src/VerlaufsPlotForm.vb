''' <summary>
''' Plots several data series against their point index on a form, with axes, tick labels, optional
''' grid lines, a title and a legend, and lets the user zoom, scroll and inspect points. Callers set
''' LinesCount and PointsCount first, then fill YValues, LineNames and DataSetIndex, because both
''' count setters reallocate the arrays and discard what they held. The Paint handler and
''' GenerateBitmap both compute the visible range into shared fields (XU, XO, YU, YO, von, bis,
''' Xhelp, yhelp), and the XTrafo/YTrafo mappings and their inverses read those fields. Mouse,
''' scroll bar and text box handlers only set zoom corners and option flags and then repaint, so the
''' actual range is always settled inside the next paint.
''' </summary>
Public Class VerlaufsPlotForm
    Dim Gr As Graphics
    Dim Gr2 As Graphics
    ''' <summary>
    ''' Target bitmap of GenerateBitmap, which the copy button puts on the clipboard; Load sizes it
    ''' to the picture box, and each GenerateBitmap call replaces it with a 600 by 300 image.
    ''' </summary>
    Dim Bm As Bitmap
    ''' <summary>
    ''' Pixel margins: ORand and URand are taken off the height, LRand and RRand off the width, and
    ''' the legend is drawn in the right-hand margin just past XO.
    ''' </summary>
    Dim ORand As Integer = 60
    Dim URand As Integer = 50
    Dim SRand As Integer = 55
    Dim LRand As Integer = 70
    Dim RRand As Integer = 150
    Dim XP() As Single
    ''' <summary>
    ''' Series values indexed (line, point); the drawing loops read indices starting at 1, so row
    ''' and column 0 are allocated but not read by them.
    ''' </summary>
    Dim YP(,) As Single
    Dim DataSetPointer() As Integer ' In DatasetPointer wird Position des DatasetPointers im Array X() vermerkt
    Dim iPointsCount As Integer '  Anzahl der X-Y Punkte  
    Dim iLinesCount As Integer '  Anzahl der Linien im Diagramm
    Public Property LinesCount() As Integer
        Get
            Return iLinesCount
        End Get
        Set(ByVal Value As Integer)
            iLinesCount = Value
            ' ReDim without Preserve clears every stored value and name, so this must come before
            ' the values are filled in.
            ReDim YP(iLinesCount, iPointsCount)
            ReDim iLineNames(iLinesCount)
        End Set
    End Property   

    Public Property PointsCount() As Integer
        Get
            Return iPointsCount
        End Get
        Set(ByVal Value As Integer)
            iPointsCount = Value
            ' Also clears YP and DataSetPointer, so PointsCount has to be set before any data is
            ' stored.
            ReDim YP(iLinesCount, iPointsCount)
            ReDim DataSetPointer(iPointsCount)
        End Set
    End Property

    ''' <summary>
    ''' Default property, so the form itself can be indexed as form(line, point) to store a series
    ''' value.
    ''' </summary>
    Default Public Property YValues(ByVal i As Integer, ByVal j As Integer) As Single
        Get
            Return YP(i, j)
        End Get
        Set(ByVal Value As Single)
            YP(i, j) = Value
        End Set
    End Property

    Public Property LineNames(ByVal i As Integer) As String
        Get
            Return iLineNames(i)
        End Get
        Set(ByVal Value As String)
            iLineNames(i) = Value
        End Set
    End Property

    ''' <summary>
    ''' Per-point number shown in the info text for the point nearest to a left click.
    ''' </summary>
    Public Property DataSetIndex(ByVal i As Integer) As Integer
        Get
            Return DataSetPointer(i)
        End Get
        Set(ByVal Value As Integer)
            DataSetPointer(i) = Value
        End Set
    End Property
    Dim iLineNames() As String
    ''' <summary>
    ''' Visible x range in point-index units and y range after rounding by optimum_plotrange; every
    ''' coordinate transform reads these.
    ''' </summary>
    Dim XU, XO As Single
    Dim YU, YO As Single
    ''' <summary>
    ''' First and last visible point index, always whole numbers clamped to 1..iPointsCount.
    ''' </summary>
    Dim von, bis As Integer
    Dim XUopt, XOopt As Single
    Dim YUopt, YOopt As Single
    Dim XoptTicks, YoptTicks As Integer
    Dim Xhelp, yhelp As Integer
    Dim XAxisY As Single ' YPos der X-Achse
    Dim YAxisX As Single ' XPos der Y-Achse
    Public DiagramTitle As String
    Public Parametername As String

    Public A0Coeff As Single
    Public A1Coeff As Single
    Public RCoeff As Single
    ' Work Fonts
    Dim fnt As New Font("arial", 10)
    Dim Titlefnt As New Font("arial", 15)
    Dim MouseX, MouseY As Single
    Dim MouseButton As Integer
    Dim XNext, YNext As Single
    Dim Distance As Single
    Dim NewDistance As Single
    Dim iXNextU, iXNextO As Integer
    Dim DataSetNextIndex As Integer
    ''' <summary>
    ''' Data-space corners of the zoom rectangle; the *Move pair holds the corner that follows the
    ''' mouse during a right-button drag.
    ''' </summary>
    Dim X0Zoom, Y0Zoom, X1Zoom, Y1Zoom As Single
    Dim X0ZoomMove, Y0ZoomMove, X1ZoomMove, Y1ZoomMove As Single
    Dim InfoOption As Boolean
    ''' <summary>
    ''' ZoomOption makes the paint use the zoom corners for the x range; MouseMoveOption freezes the
    ''' whole range while a rubber band is being dragged.
    ''' </summary>
    Dim ZoomOption As Boolean
    Dim MouseMoveOption As Boolean
    Dim HScrollBarMoveOption As Boolean
    Dim ZoomW As Single
    Dim ZoomH As Single
    Dim X0 As Single
    Dim X1 As Single
    Dim Y0 As Single
    Dim Y1 As Single
    Dim MouseLeftClickCount As Integer
    Dim countest As Integer

    ''' <summary>
    ''' The bitmap made here only serves until GenerateBitmap replaces it.
    ''' </summary>
    Private Sub ScatterPlotForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Bm = New Bitmap(PictureBox1.ClientSize.Width, PictureBox1.ClientSize.Height)
    End Sub

    ''' <summary>
    ''' The first zoom corner is converted with the transform of the last paint, so it is in
    ''' point-index and value units rather than pixels.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = MouseButtons.Right Then
            Dim ScaleX As Single = e.X
            Dim ScaleY As Single = e.Y
            X0Zoom = XReTrafo(ScaleX)
            Y0Zoom = YReTrafo(ScaleY)
            X0ZoomMove = X0Zoom
            X1ZoomMove = X1Zoom
        End If

    End Sub
    '=========================================================================================================================================
    '
    ' Zoom setzt XU,XO fest, wenn InfO aktiviert dürfen XU, XO nicht neu berechnet werden.
    '
    '===========================================================================================================================================
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        On Error GoTo L0
        '
        ' Zeichnung der Datenreihen mit Achsen
        '

        Gr = e.Graphics
        Dim Pen As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim RPen As New Pen(Color.FromArgb(AxisFarbe), 1.5)
        Dim DPen As New Pen(Color.DarkGreen, 1.0F)
        Dim P(), MP(4) As PointF
        Gr.Clear(Color.FromArgb(ChartBackFarbe))

        ' While a rubber band is dragged the range stays frozen, so the rectangle keeps fixed data
        ' coordinates and the plot does not rescale under the mouse.
        If MouseMoveOption = False Then
            XU = 1
            XO = iPointsCount
            ' Min and max start at the first value and are widened over every line and point, e.g.
            ' values -2, 7 and 3 give YU = -2 and YO = 7.
            YU = YP(1, 1)
            YO = YP(1, 1)
            For i = 1 To iLinesCount
                For j = 1 To iPointsCount
                    If YP(i, j) < YU Then YU = YP(i, j)
                    If YP(i, j) > YO Then YO = YP(i, j)
                Next j
            Next i
            ' Zooming only replaces the x range, with the corners put in order; the y range always
            ' spans all of the data.
            If ZoomOption Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
            End If
            optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
            YU = YUopt
            YO = YOopt
            '**************** nnvon und nnbis zur Berücksichtigung von xu,xo *************
            von = Int(XU)
            If von < 1 Then von = 1
            XU = von
            bis = Math.Ceiling(XO)
            If bis > iPointsCount Then bis = iPointsCount
            XO = bis
            ' Maps the start index onto the 0..1000 scroll range: with 500 points and von = 101
            ' the value is 200, and a window of 100 points gives LargeChange 200.
            HScrollBar1.Value = 1000 * (von - 1) / iPointsCount
            ' After a scroll the LargeChange set by the user stays in place, so the thumb width
            ' does not jump while it is dragged.
            If HScrollBarMoveOption = False Then
                HScrollBar1.LargeChange = 1000 * (bis + 1 - von) / iPointsCount
            End If
        End If

        Xhelp = PictureBox1.Width - LRand - RRand
        yhelp = PictureBox1.Height - ORand - URand
        ' One point for each visible index, e.g. von 3 and bis 8 give six points.
        ReDim P(0 To (bis - von))
        '
        TextBox1.Text = von
        TextBox2.Text = bis

        ' Only series 1 and 2 are drawn as polylines here, each in its own colour.
        For i = 1 To 2
            For j = von To bis
                P(j - von).X = XTrafo(j)
                P(j - von).Y = YTrafo(YP(i, j))
            Next j
            Pen.Color = Color.FromArgb(Linienfarbe(i)) ' Linienfarbe(i)
            Gr.DrawLines(Pen, P)
        Next

        ReDim P(1)

        ' The x axis sits at value 0 when the range spans zero, otherwise along the bottom edge
        ' YU.
        XAxisY = YU ' Position der X-Achse
        If YU < 0 And YO > 0 Then
            XAxisY = 0
        End If
        P(0).X = XTrafo(XU)
        P(0).Y = YTrafo(XAxisY)
        P(1).X = XTrafo(XO)
        P(1).Y = YTrafo(XAxisY)
        Gr.DrawLines(RPen, P)

        ' Tick spacing NW grows with the number of visible intervals, e.g. tot = 300 gives a small
        ' tick every 10 indices and a labelled tick every 50.
        Dim tot As Integer
        tot = bis - von
        Dim NW As Integer = 1
        If tot > 50 And tot <= 100 Then NW = 5
        If tot > 100 And tot <= 500 Then NW = 10
        If tot > 500 And tot <= 2000 Then NW = 20
        If tot > 2000 And tot <= 5000 Then NW = 100
        If tot > 5000 And tot <= 20000 Then NW = 200
        If tot > 20000 And tot <= 50000 Then NW = 1000
        If tot > 50000 Then NW = 10000

        For i = 0 To tot
            ' Because XU = von and XO = bis, xx advances by exactly 1 per step; CInt rounds it for
            ' the modulo tests.
            Dim xx As Single = XU + i * (XO - XU) / tot
            If CInt(xx) Mod NW = 0 Then
                P(0).X = XTrafo(xx)
                P(0).Y = YTrafo(XAxisY)
                P(1).X = XTrafo(xx)
                P(1).Y = YTrafo(XAxisY) + 5
                Gr.DrawLines(RPen, P)


                If CInt(xx) Mod (NW * 5) = 0 Then
                    P(0).X = XTrafo(xx)
                    P(0).Y = YTrafo(XAxisY)
                    P(1).X = XTrafo(xx)
                    P(1).Y = YTrafo(XAxisY) + 10
                    ' With vertical grid enabled, the major tick is replaced by a line through the
                    ' full height from YU to YO.
                    If CheckBoxVertikal.Checked Then
                        P(0).X = XTrafo(xx)
                        P(0).Y = YTrafo(YU)
                        P(1).X = XTrafo(xx)
                        P(1).Y = YTrafo(YO)
                    End If

                    Gr.DrawLines(RPen, P)
                    Gr.DrawString(xx, fnt, Brushes.Black, XTrafo(xx), YTrafo(XAxisY))
                End If
            End If
        Next i

        Dim TX, TY As Single

        ' Axis caption is centred under the x axis, shifted 40 pixels left to roughly centre the
        ' text.
        TX = XTrafo((XO + XU) / 2) - 40
        TY = YTrafo(XAxisY) + 20
        Gr.DrawString(All_Labels(1075, Language), fnt, Brushes.Black, TX, TY)

        ' Same placement rule as the x axis: at x = 0 when the range spans zero, otherwise at the
        ' left edge XU.
        YAxisX = XU
        If XU < 0 And XO > 0 Then ' Position der Y-Achse
            YAxisX = 0
        End If
        P(0).X = XTrafo(YAxisX)
        P(0).Y = YTrafo(YU)
        P(1).X = XTrafo(YAxisX)
        P(1).Y = YTrafo(YO)
        Gr.DrawLines(RPen, P)
        ' YoptTicks intervals give YoptTicks + 1 tick marks, from YU to YO.
        For i = 0 To YoptTicks
            TY = YU + i * (YO - YU) / YoptTicks
            ' Snaps floating-point residue near zero to exactly 0, so the label reads 0 instead of
            ' a tiny value such as 1E-08.
            If Math.Abs(TY) < 0.0001 * (YO - YU) Then TY = 0
            P(0).X = XTrafo(YAxisX)
            P(0).Y = YTrafo(TY)
            P(1).X = XTrafo(YAxisX) - 5
            P(1).Y = YTrafo(TY)
            ' With horizontal grid enabled, the short tick becomes a line across the whole plot
            ' width.
            If CheckBoxHorizontal.Checked Then
                P(0).X = XTrafo(XU)
                P(0).Y = YTrafo(TY)
                P(1).X = XTrafo(XO)
                P(1).Y = YTrafo(TY)
            End If
            Gr.DrawLines(RPen, P)
            Gr.DrawString(TY, fnt, Brushes.Black, XTrafo(YAxisX) - 60, YTrafo(TY) - 5)
        Next i
        '
        Dim S As String
        S = Parametername
        ' Title is the parameter name followed by RCoeff formatted by Sformat with 4 as its
        ' precision argument.
        S = S & ", R = " & Sformat(RCoeff, 4)
        DiagramTitle = S
        TX = XTrafo(XU)
        TY = 5
        Gr.DrawString(DiagramTitle, Titlefnt, Brushes.Black, TX - 20, TY)
        ' Legend entries stack 40 pixels apart from the top margin, each a 10 pixel stroke in the
        ' series colour followed by its name.
        For i = 1 To iLinesCount
            TX = XTrafo(XO) + 10
            TY = ORand + (i - 1) * 40
            P(0).X = TX
            P(0).Y = TY
            P(1).X = TX + 10
            P(1).Y = TY
            Pen.Color = Color.FromArgb(Linienfarbe(i))
            Pen.Width = 2
            Gr.DrawLines(Pen, P)
            Dim BrushX As New SolidBrush(Pen.Color)
            Gr.DrawString(iLineNames(i), fnt, BrushX, TX + 20, TY - 10)
            BrushX.Dispose()
        Next i
        '
        'Übergabe
        If InfoOption = True Then
            ' Picks the point index nearest to the click, e.g. MouseX = 12.7 gives candidates 12
            ' and 13, and 13 wins because 0.3 < 0.7.
            iXNextU = Int(MouseX)
            iXNextO = iXNextU + 1

            DataSetNextIndex = iXNextU
            If Math.Abs(MouseX - iXNextO) < Math.Abs(MouseX - iXNextU) Then
                DataSetNextIndex = iXNextO
            End If
            S = All_Labels(1078, Language) & Sformat(YP(1, DataSetNextIndex), 3)

            Gr.DrawString(S, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY))
            S = All_Labels(1077, Language) & Sformat(YP(2, DataSetNextIndex), 3)

            Gr.DrawString(S, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 20)
            S = All_Labels(1076, Language) & DataSetPointer(DataSetNextIndex)
            Gr.DrawString(S, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 40)
        End If

        ' The rubber band is a closed rectangle: five points, with the last one repeating the
        ' first.
        If MouseMoveOption Then
            X0 = XTrafo(X0Zoom)
            Y0 = YTrafo(Y0Zoom)
            X1 = XTrafo(X1ZoomMove)
            Y1 = YTrafo(Y1ZoomMove)
            MP(0).X = X0
            MP(0).Y = Y0
            MP(1).X = X1
            MP(1).Y = Y0
            MP(2).X = X1
            MP(2).Y = Y1
            MP(3).X = X0
            MP(3).Y = Y1
            MP(4).X = X0
            MP(4).Y = Y0
            Gr.DrawLines(Pens.Red, MP)
        End If


        '
        '
L0:
        ' On Error jumps straight here, so a failure anywhere in the drawing still disposes the
        ' pens and resets the per-paint flags.
        If Pen IsNot Nothing Then Pen.Dispose()
        If RPen IsNot Nothing Then RPen.Dispose()
        If DPen IsNot Nothing Then DPen.Dispose()
        MouseButton = 0
        ' Clearing this lets the next ordinary paint recompute LargeChange from the visible
        ' window.
        HScrollBarMoveOption = False
        countest += 1
    End Sub
    '----------------------------------------------------------------------------------------------------------------------------
    ' Functions to calculate coordinate conversion formulas
    '
    Private Function XTrafo(ByVal X As Single) As Single
        Return LRand + Xhelp * (X - XU) / (XO - XU)
    End Function
    ''' <summary>
    ''' Screen y grows downward, so YU maps to the bottom edge ORand + yhelp and YO to the top edge
    ''' ORand.
    ''' </summary>
    Private Function YTrafo(ByVal Y As Single) As Single
        Return ORand + yhelp - (yhelp) * (Y - YU) / (YO - YU)
    End Function
    '
    Private Function XReTrafo(ByVal XScale As Single) As Single
        Return XU + (XScale - LRand) * (XO - XU) / Xhelp
    End Function
    ''' <summary>
    ''' Inverse of YTrafo, giving data values from a pixel row.
    ''' </summary>
    Private Function YReTrafo(ByVal YScale As Single) As Single
        Return YU - (YScale - ORand - yhelp) * (YO - YU) / (yhelp)
    End Function

    Private Sub ScatterPlotForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize     ' Neuzeichnung nach Resize
        ' The plot size comes from the picture box size, so any resize needs a full repaint.
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Rounds a range outward to step-aligned bounds, e.g. 3..47: span 44, step 10, bounds 0..50
    ''' with 5 ticks.
    ''' </summary>
    Sub optimum_plotrange(ByVal xu As Single, ByVal xo As Single, ByRef xuopt As Single, ByRef xoopt As Single,
                      ByRef optticks As Integer)
        ' Berechnet optimale Begrenzungen und Einteilung einer Achse xu bzw xo
        Dim sizer As Single
        Dim ende As Integer
        Dim order, Stepsize, optstep As Double
        '
        sizer = xo - xu
        ' A zero span would make Log10 fail, so the top is widened, e.g. 5..5 becomes 5..10 and
        ' -3..-3 becomes -3..0.
        If sizer = 0 Then
            xo = xu + Math.Max(Math.Abs(xu), 1)
            sizer = xo - xu
        End If
        order = Math.Log10(sizer)
        ' Int floors, so spans below 1 get fractional steps, e.g. span 0.3 gives order -0.52, ende
        ' -1 and step 0.1.
        ende = Int(order)
        Stepsize = 10 ^ ende
        optstep = Stepsize
        ' Keeps enough ticks on narrow spans, e.g. span 12: step 10 exceeds 8.4, so the step
        ' becomes 2; the second test overrides the first.
        If Stepsize > 0.5 * sizer Then optstep = Stepsize / 2
        If Stepsize > 0.7 * sizer Then optstep = Stepsize / 5
        ' Int floors toward minus infinity, so negatives also round outward, e.g. -3 with step 10
        ' gives -10.
        xuopt = Int(xu / optstep) * optstep ' Optimale Bereiche und Schrittlänge
        xoopt = Int(xo / optstep + 1) * optstep
        If xu = 0 Then xuopt = 0
        If xo = 0 Then xoopt = 0
        ' These two tests make sure the rounded range always contains the original data.
        If xuopt > xu Then xuopt = xu
        If xoopt < xo Then xoopt = xo
        optticks = Fix((xoopt - xuopt) / optstep)

    End Sub

    ''' <summary>
    ''' Release ends each gesture: left stores an info position, middle resets the view, right
    ''' finishes the zoom rectangle.
    ''' </summary>
    Private Sub picturebox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim ScaleX As Single
        Dim ScaleY As Single
        If e.Button = MouseButtons.Left Then
            ScaleX = e.X
            ScaleY = e.Y
            MouseX = XReTrafo(ScaleX)
            MouseY = YReTrafo(ScaleY)

            MouseButton = 1
            InfoOption = True
            MouseLeftClickCount += 1
        End If
        If e.Button = MouseButtons.Middle Then
            GrafikReset()
        End If

        If e.Button = MouseButtons.Right Then
            ScaleX = e.X
            ScaleY = e.Y
            X1Zoom = XReTrafo(ScaleX)
            Y1Zoom = YReTrafo(ScaleY)
            X1ZoomMove = X1Zoom
            Y1ZoomMove = Y1Zoom
            MouseButton = 3
            ZoomOption = True
            ' Unfreezes the range so the next paint recomputes it from the new zoom corners.
            MouseMoveOption = False
        End If
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' XTrafo divides by XO - XU, so a visible span that is near zero, relative to its magnitude or
    ''' absolutely, cancels the zoom and redraws at full range.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim ScaleX As Single
        Dim ScaleY As Single
        Dim dd As Single = Math.Abs(XO)
        If Math.Abs(XU) > dd Then
            dd = Math.Abs(XU)
        End If
        If dd > 0.000001 Then
            If Math.Abs(XO - XU) / dd < 0.0001 Then
                ZoomOption = False
                PictureBox1.Refresh()
                Exit Sub
            End If

        Else
            If Math.Abs(XO - XU) < 0.000001 Then
                ZoomOption = False
                PictureBox1.Refresh()
                Exit Sub
            End If

        End If

        ' During a right-button drag only the moving corner is updated, and the range is frozen so
        ' the rectangle follows the mouse.
        If e.Button = MouseButtons.Right Then
            ScaleX = e.X
            ScaleY = e.Y
            X1ZoomMove = XReTrafo(ScaleX)
            Y1ZoomMove = YReTrafo(ScaleY)
            MouseMoveOption = True
        End If
        ' Repaints on every move, with or without a button held.
        PictureBox1.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The Demo version shows a message and does not copy.
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If


        ' The old bitmap is freed before GenerateBitmap allocates its replacement, which then goes
        ' onto the clipboard.
        If Bm IsNot Nothing Then Bm.Dispose()
        GenerateBitmap()
        Clipboard.SetDataObject(Bm)


    End Sub
    ''' <summary>
    ''' Repeats the paint logic on a fixed 600 by 300 bitmap, without the info text or rubber band,
    ''' and returns Bm for the caller.
    ''' </summary>
    Public Function GenerateBitmap() As Bitmap
        ' Zeichnung der Datenreihen mit Achsen
        Dim Pictbrx As Integer = 600
        Dim Pictbry As Integer = 300
        Bm = New Bitmap(Pictbrx, Pictbry)
        Dim Gr As Graphics = Graphics.FromImage(Bm)
        Dim Pen As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim RPen As New Pen(Color.FromArgb(AxisFarbe), 1.5)
        Dim DPen As New Pen(Color.DarkGreen, 1.0F)
        Dim P(), MP(4) As PointF
        Gr.Clear(Color.FromArgb(ChartBackFarbe))

        If MouseMoveOption = False Then
            XU = 1
            XO = iPointsCount
            YU = YP(1, 1)
            YO = YP(1, 1)
            For i = 1 To iLinesCount
                For j = 1 To iPointsCount
                    If YP(i, j) < YU Then YU = YP(i, j)
                    If YP(i, j) > YO Then YO = YP(i, j)
                Next j
            Next i
            If ZoomOption Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
            End If
            optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
            YU = YUopt
            YO = YOopt
            '**************** nnvon und nnbis zur Berücksichtigung von xu,xo *************
            von = Int(XU)
            If von < 1 Then von = 1
            XU = von
            bis = Math.Ceiling(XO)
            If bis > iPointsCount Then bis = iPointsCount
            XO = bis
            HScrollBar1.Value = 1000 * (von - 1) / iPointsCount
            If HScrollBarMoveOption = False Then
                HScrollBar1.LargeChange = 1000 * (bis + 1 - von) / iPointsCount
            End If
        End If

        ' Xhelp and yhelp are shared with the mouse transforms and hold the bitmap sizes until the
        ' picture box paints again.
        Xhelp = Pictbrx - LRand - RRand
        yhelp = Pictbry - ORand - URand
        ReDim P(0 To (bis - von))
        '
        TextBox1.Text = von
        TextBox2.Text = bis
        For i = 1 To 2
            For j = von To bis
                P(j - von).X = XTrafo(j)
                P(j - von).Y = YTrafo(YP(i, j))
            Next j
            Pen.Color = Color.FromArgb(Linienfarbe(i)) ' Linienfarbe(i)
            Gr.DrawLines(Pen, P)
        Next
        '
        ReDim P(1)


        XAxisY = YU ' Position der X-Achse
        If YU < 0 And YO > 0 Then
            XAxisY = 0
        End If
        P(0).X = XTrafo(XU)
        P(0).Y = YTrafo(XAxisY)
        P(1).X = XTrafo(XO)
        P(1).Y = YTrafo(XAxisY)
        Gr.DrawLines(RPen, P)

        Dim tot As Integer
        tot = bis - von
        Dim NW As Integer = 1
        If tot > 50 And tot <= 100 Then NW = 5
        If tot > 100 And tot <= 500 Then NW = 10
        If tot > 500 And tot <= 2000 Then NW = 20
        If tot > 2000 And tot <= 5000 Then NW = 100
        If tot > 5000 And tot <= 20000 Then NW = 200
        If tot > 20000 And tot <= 50000 Then NW = 1000
        If tot > 50000 Then NW = 10000

        For i = 0 To tot
            Dim xx As Single = XU + i * (XO - XU) / tot
            If CInt(xx) Mod NW = 0 Then
                P(0).X = XTrafo(xx)
                P(0).Y = YTrafo(XAxisY)
                P(1).X = XTrafo(xx)
                P(1).Y = YTrafo(XAxisY) + 5
                Gr.DrawLines(RPen, P)


                If CInt(xx) Mod (NW * 5) = 0 Then
                    P(0).X = XTrafo(xx)
                    P(0).Y = YTrafo(XAxisY)
                    P(1).X = XTrafo(xx)
                    P(1).Y = YTrafo(XAxisY) + 10
                    If CheckBoxVertikal.Checked Then
                        P(0).X = XTrafo(xx)
                        P(0).Y = YTrafo(YU)
                        P(1).X = XTrafo(xx)
                        P(1).Y = YTrafo(YO)
                    End If

                    Gr.DrawLines(RPen, P)
                    Gr.DrawString(xx, fnt, Brushes.Black, XTrafo(xx), YTrafo(XAxisY))
                End If
            End If
        Next i

        Dim TX, TY As Single

        TX = XTrafo((XO + XU) / 2) - 40
        TY = YTrafo(XAxisY) + 20
        Gr.DrawString(All_Labels(1075, Language), fnt, Brushes.Black, TX, TY)

        YAxisX = XU
        If XU < 0 And XO > 0 Then ' Position der Y-Achse
            YAxisX = 0
        End If
        P(0).X = XTrafo(YAxisX)
        P(0).Y = YTrafo(YU)
        P(1).X = XTrafo(YAxisX)
        P(1).Y = YTrafo(YO)
        Gr.DrawLines(RPen, P)
        For i = 0 To YoptTicks
            TY = YU + i * (YO - YU) / YoptTicks
            If Math.Abs(TY) < 0.0001 * (YO - YU) Then TY = 0
            P(0).X = XTrafo(YAxisX)
            P(0).Y = YTrafo(TY)
            P(1).X = XTrafo(YAxisX) - 5
            P(1).Y = YTrafo(TY)
            If CheckBoxHorizontal.Checked Then
                P(0).X = XTrafo(XU)
                P(0).Y = YTrafo(TY)
                P(1).X = XTrafo(XO)
                P(1).Y = YTrafo(TY)
            End If
            Gr.DrawLines(RPen, P)
            Gr.DrawString(TY, fnt, Brushes.Black, XTrafo(YAxisX) - 60, YTrafo(TY) - 5)
        Next i
        '
        Dim S As String
        S = Parametername
        S = S & ", R = " & Sformat(RCoeff, 4)
        DiagramTitle = S
        TX = XTrafo(XU)
        TY = 5
        Gr.DrawString(DiagramTitle, Titlefnt, Brushes.Black, TX - 20, TY)
        For i = 1 To iLinesCount
            TX = XTrafo(XO) + 10
            TY = ORand + (i - 1) * 40
            P(0).X = TX
            P(0).Y = TY
            P(1).X = TX + 10
            P(1).Y = TY
            Pen.Color = Color.FromArgb(Linienfarbe(i))
            Pen.Width = 2
            Gr.DrawLines(Pen, P)
            Dim BrushX As New SolidBrush(Pen.Color)
            Gr.DrawString(iLineNames(i), fnt, BrushX, TX + 20, TY - 10)
            BrushX.Dispose()
        Next i
        '
        'Übergabe

        Pen.Dispose()
        RPen.Dispose()
        DPen.Dispose()
        ' Only the Graphics, pens and their brushes are freed; Bm stays alive for the caller.
        Gr.Dispose()
        Return Bm
    End Function

    Private Sub CheckBoxHorizontal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxHorizontal.CheckedChanged
        ' Grid options are only read during painting, so a toggle needs a repaint.
        PictureBox1.Refresh()
    End Sub

    Private Sub CheckBoxVertikal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxVertikal.CheckedChanged
        PictureBox1.Refresh()
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' This is the inverse of the mapping in the paint: Value 200 of 1000 over 500 points gives
        ' a start of 101. The end is the window width added to the new start, here 100
        ' + 101 - 1 = 200.
        X0Zoom = HScrollBar1.Value * iPointsCount / 1000 + 1
        X1Zoom = HScrollBar1.LargeChange * iPointsCount / 1000 + X0Zoom - 1
        HScrollBarMoveOption = True
        PictureBox1.Refresh()
    End Sub


    ''' <summary>
    ''' Non-numeric text falls back to point 1; the value only takes effect at the next paint.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        X0Zoom = 1
        If IsNumeric(TextBox1.Text) Then
            X0Zoom = TextBox1.Text
        End If
        If X0Zoom < 1 Then X0Zoom = 1
        ZoomOption = True
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        ' Non-numeric text falls back to the last point, and larger values are clamped to
        ' PointsCount.
        X1Zoom = iPointsCount
        If IsNumeric(TextBox2.Text) Then
            X1Zoom = TextBox2.Text
        End If
        If X1Zoom > iPointsCount Then X1Zoom = iPointsCount
        ZoomOption = True
    End Sub
    ''' <summary>
    ''' Clears info, zoom and drag state, so the next paint shows all points with no info text.
    ''' </summary>
    Private Sub GrafikReset()
        InfoOption = False
        ZoomOption = False
        MouseMoveOption = False
        MouseLeftClickCount = 0
        PictureBox1.Refresh()


    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e_clr As System.EventArgs) Handles Button2.Click
        GrafikReset()
    End Sub
    Sub SetLabels()
        ' All captions come from All_Labels for the current Language.
        GroupBox1.Text = All_Labels(1052, Language)
        GroupBox2.Text = All_Labels(1057, Language)
        Label1.Text = All_Labels(1059, Language)
        Label2.Text = All_Labels(1058, Language)
        CheckBoxVertikal.Text = All_Labels(1053, Language)
    End Sub
    Sub New()
        InitializeComponent()
        ' Labels are set after InitializeComponent because the controls only exist once it has
        ' run.
        SetLabels()
        countest = 0
    End Sub
End Class
