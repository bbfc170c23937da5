' Draws a confusion matrix as a bubble grid: each cell (i, j) of an anzclass × anzclass count
' matrix gets a blue circle whose diameter grows with the square root of that cell's share of the
' grand total. The constructor sizes the matrix and the name array, and callers fill them through
' CfMatrix and ClassNames before the form paints. Paint and GenerateBitmap share one
' world-to-pixel mapping (XTrafo, YTrafo and their inverses) through the fields XU..YO, Xhelp and
' yhelp, so whichever ran last leaves its values there. Mouse handlers convert pixels back to
' world coordinates: a left click marks a cell whose row class, column class and count the next
' paint prints. A middle click or Button2 clears that state, and a right drag records corner
' fields. Button1 copies a fixed-size rendering to the clipboard.
Imports System.Drawing.Drawing2D
Public Class ConfusionMatrixForm
    Inherits System.Windows.Forms.Form
    Private Gr As System.Drawing.Graphics
    Private Gr2 As System.Drawing.Graphics
    Private Bm As Bitmap
    ''' <summary>
    ''' Pixel margins around the plot area; the right margin is the widest because the class legend
    ''' is drawn there.
    ''' </summary>
    Private ORand As Integer = 60
    Private URand As Integer = 50
    Private LRand As Integer = 80
    Private RRand As Integer = 200
    Private XP() As Single
    Private YP() As Single
    Private DataSetPointer() As Integer
    Private iPointsCount As Integer
    Private XPScale() As Single
    Private YPScale() As Single
    ''' <summary>
    ''' World range of the grid; Paint and GenerateBitmap set it to 1..anzclass on both axes.
    ''' </summary>
    Private XU, XO, YU, YO As Single
    Private XUopt, XOopt, YUopt, YOopt As Single
    ''' <summary>
    ''' Number of grid cells per axis; equals anzclass whenever the range is reset.
    ''' </summary>
    Private optticks As Integer
    ''' <summary>
    ''' Side of the plot area in pixels; both are forced to the smaller value, so the grid is
    ''' square.
    ''' </summary>
    Private Xhelp, yhelp As Integer
    Private XAxisY, YAxisX As Single
    Public DiagramTitle As String
    Public Parametername As String
    Public A0Coeff, A1Coeff, RCoeff As Single
    Private fnt As New Font("arial", 10)
    Private Titlefnt As New Font("arial", 15)
    ''' <summary>
    ''' World coordinates of the last left click, used to pick the cell for the info text.
    ''' </summary>
    Private MouseX, MouseY As Single
    Private MouseButton As Integer
    Private XNext, YNext As Single
    Private Distance, NewDistance As Single
    Private DataSetNextIndex As Integer
    Private X0Zoom As Single
    Private Y0Zoom As Single
    Private X1Zoom As Single
    Private Y1Zoom As Single
    Private X0ZoomMove As Single
    Private Y0ZoomMove As Single
    Private X1ZoomMove As Single
    Private Y1ZoomMove As Single
    Private InfoOption As Boolean
    Private ZoomOption As Boolean
    Private MouseMoveOption As Boolean
    Private ZoomW, ZoomH, X0, X1, Y0, Y1 As Single
    Private MouseLeftClickCount As Integer
    ''' <summary>
    ''' Sized 0..anzclass in both dimensions by the constructor; the drawing loops read only indices
    ''' 1..anzclass.
    ''' </summary>
    Private ConfusionMatrix(,) As Integer
    Private anzclass As Integer
    ''' <summary>
    ''' Row sums of the matrix, recomputed on every render; ClassGes is their total and the
    ''' denominator of every bubble size.
    ''' </summary>
    Private ClassCount() As Integer
    Private ClNames() As String
    Private ClassGes As Integer
    Private countest As Integer
    ''' <summary>
    ''' Default property, so form(i) reads or writes XP(i).
    ''' </summary>
    Default Public Property XValues(ByVal i As Integer) As Single
        Get
            Return XP(i)
        End Get
        Set(ByVal Value As Single)
            XP(i) = Value
        End Set
    End Property

    Public Property YValues(ByVal i As Integer) As Single
        Get
            Return YP(i)
        End Get
        Set(ByVal Value As Single)
            YP(i) = Value
        End Set
    End Property
    Public Property DataSetIndex(ByVal i As Integer) As Integer
        Get
            Return DataSetPointer(i)
        End Get
        Set(ByVal Value As Integer)
            DataSetPointer(i) = Value
        End Set
    End Property

    Public Property PointsCount() As Integer
        Get
            Return iPointsCount
        End Get
        Set(ByVal Value As Integer)
            iPointsCount = Value
            ' ReDim without Preserve discards earlier values; upper bound iPointsCount makes
            ' indices 0..count valid in all five arrays.
            ReDim XP(iPointsCount), YP(iPointsCount), XPScale(iPointsCount), YPScale(iPointsCount), DataSetPointer(iPointsCount)
        End Set
    End Property

    Private Sub ConfusionMatrixForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sized once to the picture box at load; GenerateBitmap later replaces it with a 600 × 400
        ' bitmap.
        Bm = New Bitmap(PictureBox1.ClientSize.Width, PictureBox1.ClientSize.Height)
    End Sub

    ''' <summary>
    ''' Right button press stores the world-space start corner of a drag; MouseUp stores the end
    ''' corner.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim PixelX, PixelY As Single
        If e.Button = MouseButtons.Right Then
            PixelX = e.X
            PixelY = e.Y
            X0Zoom = XReTrafo(PixelX)
            Y0Zoom = YReTrafo(PixelY)
            X0ZoomMove = X0Zoom
            X1ZoomMove = X1Zoom
        End If
    End Sub

    ''' <summary>
    ''' Renders the grid, bubbles, axis numbers, labels, title, legend and, after a left click, the
    ''' info text for the clicked cell.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim i, klasse As Integer
        Dim Xcoord, Ycoord, MyDiameter, MyRadius, MyDiameter1, MyRadius1, XCenter, YCenter, BoxDim As Single
        Dim Text As String
        Dim XPv() As PointF
        Dim TextPosition() As PointF
        Gr = e.Graphics

        TextBox1.Text = ConfusionMatrix(anzclass, anzclass)
        ' From here on, any runtime error jumps to LE, skipping the remaining drawing but still
        ' disposing the pens.
        On Error GoTo LE
        Dim MyPen As New System.Drawing.Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim MyPen0 As New System.Drawing.Pen(Color.FromArgb(AxisFarbe), 1.0)
        Dim MyPen1 As New System.Drawing.Pen(Color.DarkGreen, 1)
        ReDim XPv(1), TextPosition(4)

        ReDim ClassCount(anzclass)
        ClassGes = 0
        For i = 1 To anzclass
            ClassCount(i) = 0
            For j = 1 To anzclass
                ClassCount(i) += ConfusionMatrix(i, j)
            Next
            ClassGes += ClassCount(i)
        Next

        ' Shows the first class name, the grand total and the first and last row sums joined
        ' without separators.
        TextBox1.Text = ClNames(1) & ClassGes & ClassCount(1) & ClassCount(anzclass)
        Gr.Clear(Color.FromArgb(ChartBackFarbe))


        ' During a right drag MouseMoveOption is True, and the range is then kept as it is instead
        ' of being reset.
        If MouseMoveOption = False Then
            XU = 1
            XO = anzclass
            YU = 1
            YO = anzclass
            optticks = anzclass
        End If


        ' Example: a 700 × 500 box gives 700-80-200 = 420 and 500-60-50 = 390, so both sides
        ' become 390.
        Xhelp = PictureBox1.Width - LRand - RRand
        yhelp = PictureBox1.Height - ORand - URand
        If Xhelp < yhelp Then
            yhelp = Xhelp
        Else
            Xhelp = yhelp
        End If

        ' Cell i is centred at XU + (i - 0.5) × step; with anzclass = 3 the step is 2/3, so
        ' centres are about 1.33, 2 and 2.67.
        For i = 1 To anzclass
            Xcoord = XU + (i - 0.5) * (XO - XU) / optticks
            For j = 1 To anzclass
                YCoord = YU + (j - 0.5) * (YO - YU) / optticks
                ' Max diameter is half of one world unit in pixels times sqrt(count/total); with
                ' Xhelp = 290 and anzclass = 3 one unit is 145 px, so a cell holding 25 of 100
                ' gets 72.5 × 0.5 = 36.25 px.
                BoxDim = (XTrafo(2) - XTrafo(1)) / 2 * Math.Sqrt(ConfusionMatrix(i, j) / (ClassGes))
                MyRadius = BoxDim / 2
                Gr.FillEllipse(Brushes.Blue, XTrafo(Xcoord) - MyRadius, YTrafo(YCoord) - MyRadius, BoxDim, BoxDim)

            Next j
        Next i

        ' The horizontal axis sits at the bottom edge unless the Y range straddles zero.
        XAxisY = YU
        If YU < 0 And YO > 0 Then
            XAxisY = 0
        End If

        XPv(0).X = XTrafo(XU)
        XPv(0).Y = YTrafo(XAxisY)
        XPv(1).X = XTrafo(XO)
        XPv(1).Y = YTrafo(XAxisY)
        Gr.DrawLines(MyPen0, XPv)

        ' optticks + 1 vertical lines bound the optticks cells; with range 1..3 and 3 cells they
        ' fall at 1, 1.67, 2.33 and 3.
        For i = 0 To optticks
            Xcoord = XU + i * (XO - XU) / optticks
            XPv(0).X = XTrafo(Xcoord)
            XPv(0).Y = YTrafo(YU)
            XPv(1).X = XTrafo(Xcoord)
            XPv(1).Y = YTrafo(YO)
            Gr.DrawLines(MyPen0, XPv)

        Next

        ' Column numbers are written at the cell centres, just below the axis line.
        For i = 1 To optticks
            Xcoord = XU + (i - 0.5) * (XO - XU) / optticks
            Gr.DrawString(i, fnt, Brushes.Black, XTrafo(Xcoord), YTrafo(XAxisY))
        Next
        Xcoord = XTrafo((XO + XU) / 2) - 40
        YCoord = YTrafo(XAxisY) + 20
        Gr.DrawString(All_Labels(978, Language), fnt, Brushes.Black, Xcoord, YCoord)


        ' The vertical axis sits at the left edge unless the X range straddles zero.
        YAxisX = XU
        If XU < 0 And XO > 0 Then
            YAxisX = 0
        End If
        XPv(0).X = XTrafo(YAxisX)
        XPv(0).Y = YTrafo(YU)
        XPv(1).X = XTrafo(YAxisX)
        XPv(1).Y = YTrafo(YO)
        Gr.DrawLines(MyPen0, XPv)
        For i = 0 To optticks
            YCoord = YU + i * (YO - YU) / optticks
            XPv(0).X = XTrafo(XU)
            XPv(0).Y = YTrafo(YCoord)
            XPv(1).X = XTrafo(XO)
            XPv(1).Y = YTrafo(YCoord)
            Gr.DrawLines(MyPen0, XPv)

        Next

        For i = 1 To optticks
            YCoord = YU + (i - 0.5) * (YO - YU) / optticks
            Gr.DrawString(i, fnt, Brushes.Black, XTrafo(YAxisX) - 20, YTrafo(YCoord))
        Next i


        Xcoord = XTrafo(YAxisX) - 40
        YCoord = YTrafo(YO) - 20
        Gr.DrawString(All_Labels(980, Language), fnt, Brushes.Black, Xcoord, YCoord)
        Text = Parametername
        Text = Text & ", R = " & Sformat(RCoeff, 4) & All_Labels(976, Language)
        DiagramTitle = Text
        Xcoord = XTrafo(XU)
        YCoord = 5
        Gr.DrawString(DiagramTitle, Titlefnt, Brushes.Black, Xcoord - 20, YCoord)

        ' Legend rows start at ORand + 40 and step down by 20 px per class, right of the grid,
        ' each with the class name and its row sum.
        For i = 1 To anzclass
            Xcoord = XTrafo(XO) + 10
            Ycoord = ORand + (i + 1) * 20
            XPv(0).X = Xcoord
            XPv(0).Y = Ycoord
            XPv(1).X = Xcoord + 10
            XPv(1).Y = Ycoord
            Text = i & " = " & ClNames(i) & All_Labels(981, Language) & ClassCount(i)
            Gr.DrawString(Text, fnt, Brushes.Black, Xcoord + 80, Ycoord - 10)
        Next i

        If InfoOption = True Then
            i = Math.Floor(MouseX)
            klasse = Math.Floor(MouseY)
            ' The Math.Floor assignments above are overwritten here; a click left of or below the
            ' grid leaves index 0, and one beyond the last line leaves optticks + 1.
            For i = 0 To optticks
                Xcoord = XU + i * (XO - XU) / optticks
                If Xcoord > MouseX Then Exit For
            Next
            For klasse = 0 To optticks
                YCoord = YU + klasse * (YO - YU) / optticks
                If YCoord > MouseY Then Exit For
            Next
            ' Unlike GenerateBitmap, there is no range check here; an out-of-range index raises an
            ' error that On Error sends to LE.
            Text = All_Labels(966, Language) & ClNames(i)
            Gr.DrawString(Text, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY))
            Text = All_Labels(965, Language) & ClNames(klasse)
            Gr.DrawString(Text, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 20)
            Text = All_Labels(982, Language) & ConfusionMatrix(i, klasse)

            Gr.DrawString(Text, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 40)
        End If

' Reached both normally and after an error; countest counts every Paint call.
LE:
        If MyPen IsNot Nothing Then MyPen.Dispose()
        If MyPen0 IsNot Nothing Then MyPen0.Dispose()
        If MyPen1 IsNot Nothing Then MyPen1.Dispose()
        MouseButton = 0
        countest += 1
    End Sub

    ''' <summary>
    ''' Maps XU to LRand and XO to LRand + Xhelp; with XU = 1, XO = 3 and Xhelp = 390, X = 2 gives
    ''' 80 + 195 = 275.
    ''' </summary>
    Private Function XTrafo(ByVal X As Single) As Single
        XTrafo = LRand + Xhelp * (X - XU) / (XO - XU)
    End Function

    ''' <summary>
    ''' Flips the Y axis: YU maps to ORand + yhelp, the bottom of the plot, and YO maps to ORand,
    ''' the top.
    ''' </summary>
    Private Function YTrafo(ByVal Y As Single) As Single
        YTrafo = ORand + yhelp - yhelp * (Y - YU) / (YO - YU)
    End Function

    ''' <summary>
    ''' Inverse of XTrafo; it turns a pixel column into a world X using the current range and Xhelp.
    ''' </summary>
    Private Function XReTrafo(ByVal XScale As Single) As Single

        XReTrafo = XU + (XScale - LRand) * (XO - XU) / Xhelp
    End Function

    ''' <summary>
    ''' Inverse of YTrafo, including the flip; it is valid only while XU..YO and yhelp match the
    ''' last render.
    ''' </summary>
    Private Function YReTrafo(ByVal YScale As Single) As Single
        YReTrafo = YU - (YScale - ORand - yhelp) * (YO - YU) / yhelp
    End Function

    ''' <summary>
    ''' i is the class count; matrix and names get upper bound i, and the drawing loops use indices
    ''' 1..i.
    ''' </summary>
    Public Sub New(ByVal i As Integer)
        MyBase.New()
        InitializeComponent()
        anzclass = i
        ReDim ConfusionMatrix(anzclass, anzclass)
        ReDim ClNames(anzclass)
        countest = 0
    End Sub

    ''' <summary>
    ''' Write-only; values land in ConfusionMatrix and are read on the next render.
    ''' </summary>
    Public WriteOnly Property CfMatrix(ByVal i As Integer, ByVal j As Integer) As Integer
        Set(ByVal value As Integer)
            ConfusionMatrix(i, j) = value
        End Set
    End Property

    ''' <summary>
    ''' Write-only; names at 1..anzclass appear in the legend and in the info text.
    ''' </summary>
    Public WriteOnly Property ClassNames(ByVal i As Integer) As String
        Set(ByVal value As String)
            ClNames(i) = value
        End Set
    End Property

    ''' <summary>
    ''' A repaint recomputes Xhelp and yhelp from the new size.
    ''' </summary>
    Private Sub ConfusionMatrixForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Picks a rounded axis range and tick count. The step is the power of ten below xo - xu,
    ''' halved if it exceeds half the range and divided by five if it exceeds 0.7 of it. The
    ''' parameters xu, xo and optticks hide the fields of the same names, so only the ByRef
    ''' arguments receive results.
    ''' </summary>
    Public Sub optimum_plotrange(ByVal xu As Single, ByVal xo As Single, ByRef xuopt As Single, ByRef xoopt As Single, ByRef optticks As Integer)
        Dim Orderabst, OOW, OOW1 As Double
        Dim Order As Integer
        Dim abst As Single

        abst = xo - xu
        Order = Math.Floor(Math.Log10(abst))
        Orderabst = Math.Pow(10, Order)
        OOW = Orderabst
        ' Example: xu = 0 and xo = 7 give abst 7, Order 0 and Orderabst 1; neither test fires, so
        ' OOW = 1.
        If Orderabst > 0.5 * abst Then OOW = Orderabst / 2
        If Orderabst > 0.7 * abst Then OOW = Orderabst / 5


        xuopt = Math.Floor(xu / OOW) * OOW
        ' The upper bound always moves at least one step past xo/OOW; with xo = 7 and OOW = 1 it
        ' becomes 8.
        xoopt = Math.Floor(xo / OOW + 1) * OOW
        If xu = 0 Then xuopt = 0
        If xo = 0 Then xoopt = 0
        ' These clamps keep the rounded range from being narrower than the input range.
        If xuopt > xu Then xuopt = xu
        If xoopt < xo Then xoopt = xo
        ' With the example, (8 - 0) / 1 gives 8 ticks.
        optticks = Math.Truncate((xoopt - xuopt) / OOW)
    End Sub

    ''' <summary>
    ''' A left release stores the clicked world point for the info text; a right release stores the
    ''' end corner and clears MouseMoveOption, so the next Paint resets the range.
    ''' </summary>
    Private Sub picturebox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim Text As String
        Dim PixelX, PixelY As Single
        If e.Button = MouseButtons.Left Then
            PixelX = e.X
            PixelY = e.Y
            MouseX = XReTrafo(PixelX)
            MouseY = YReTrafo(PixelY)

            MouseButton = 1
            InfoOption = True
            MouseLeftClickCount += 1
        End If

        ' A middle release clears the info and zoom state, like Button2.
        If e.Button = MouseButtons.Middle Then
            GrafikReset()
        End If

        If e.Button = MouseButtons.Right Then
            PixelX = e.X
            PixelY = e.Y

            X1Zoom = XReTrafo(PixelX)
            Y1Zoom = YReTrafo(PixelY)

            X1ZoomMove = X1Zoom
            Y1ZoomMove = Y1Zoom
            MouseButton = 3
            ZoomOption = True
            MouseMoveOption = False

        End If
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Each mouse move repaints, so Paint also runs while the pointer just moves over the box.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim PixelX, PixelY As Single
        Dim Xvzj As Single
        ' Guard against a collapsed X range: relative width below 1e-4 of the larger bound, or
        ' absolute width below 1e-6 near zero. The handler then turns zoom off and only repaints.
        ' With range 1..3 the ratio is 2/3, so it continues.
        Xvzj = Math.Abs(XO)
        If Math.Abs(XU) > Xvzj Then Xvzj = Math.Abs(XU)
        If Xvzj > 0.000001 Then
            If Math.Abs(XO - XU) / Xvzj < 0.0001 Then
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

        ' While right-dragging, this tracks the moving corner and sets MouseMoveOption, which
        ' stops Paint from resetting the range.
        If e.Button = MouseButtons.Right Then
            PixelX = e.X
            PixelY = e.Y
            X1ZoomMove = XReTrafo(PixelX)
            Y1ZoomMove = YReTrafo(PixelY)
            MouseMoveOption = True
        End If
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' In the demo build it shows a message and copies nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        ' Renders at 600 × 400 into Bm and places that bitmap on the clipboard.
        GenerateBitmap()
        Clipboard.SetDataObject(Bm)


    End Sub

    ''' <summary>
    ''' Renders the same chart at a fixed 600 × 400, independent of the window size. It includes the
    ''' info text if a cell was clicked. It overwrites the shared fields XU..YO, Xhelp, yhelp and
    ''' optticks. Paint recomputes Xhelp and yhelp but restores the ranges only when no drag is
    ''' active. There is no error trap here; a click outside the grid leaves the info text out.
    ''' </summary>
    Public Function GenerateBitmap() As Bitmap
        Dim i, klasse As Integer
        Dim Xcoord, Ycoord, MyDiameter, MyRadius, MyDiameter1, MyRadius1, XCenter, YCenter, BoxDim As Single
        Dim Text As String
        Dim XPv() As PointF
        Dim TextPosition() As PointF
        Dim Width As Integer = 600
        Dim Height As Integer = 400
        Bm = New Bitmap(Width, Height)
        Dim Gr2 As Graphics = Graphics.FromImage(Bm)

        Dim MyPen As New System.Drawing.Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim MyPen0 As New System.Drawing.Pen(Color.FromArgb(AxisFarbe), 1.0)
        Dim MyPen1 As New System.Drawing.Pen(Color.DarkGreen, 1)
        ReDim XPv(1), TextPosition(4)

        ReDim ClassCount(anzclass)
        ClassGes = 0
        For i = 1 To anzclass
            ClassCount(i) = 0
            For j = 1 To anzclass
                ClassCount(i) += ConfusionMatrix(i, j)
            Next
            ClassGes += ClassCount(i)
        Next

        ' Gives 600-80-200 = 320 and 400-60-50 = 290, so the square plot side is 290 px.
        Xhelp = Width - LRand - RRand
        yhelp = Height - ORand - URand
        Gr2.Clear(Color.FromArgb(ChartBackFarbe))

        ' The range is always reset here, even during a drag, unlike in Paint.
        XU = 1
        XO = anzclass
        YU = 1
        YO = anzclass

        optticks = anzclass


        If Xhelp < yhelp Then
            yhelp = Xhelp
        Else
            Xhelp = yhelp
        End If

        For i = 1 To anzclass
            Xcoord = XU + (i - 0.5) * (XO - XU) / optticks
            For j = 1 To anzclass
                YCoord = YU + (j - 0.5) * (YO - YU) / optticks
                BoxDim = (XTrafo(2) - XTrafo(1)) / 2 * Math.Sqrt(ConfusionMatrix(i, j) / (ClassGes))
                MyRadius = BoxDim / 2
                Gr2.FillEllipse(Brushes.Blue, XTrafo(Xcoord) - MyRadius, YTrafo(YCoord) - MyRadius, BoxDim, BoxDim)

            Next j
        Next i

        XAxisY = YU
        If YU < 0 And YO > 0 Then
            XAxisY = 0
        End If

        XPv(0).X = XTrafo(XU)
        XPv(0).Y = YTrafo(XAxisY)
        XPv(1).X = XTrafo(XO)
        XPv(1).Y = YTrafo(XAxisY)
        Gr2.DrawLines(MyPen0, XPv)

        For i = 0 To optticks
            Xcoord = XU + i * (XO - XU) / optticks
            XPv(0).X = XTrafo(Xcoord)
            XPv(0).Y = YTrafo(YU)
            XPv(1).X = XTrafo(Xcoord)
            XPv(1).Y = YTrafo(YO)
            Gr2.DrawLines(MyPen0, XPv)

        Next

        For i = 1 To optticks
            Xcoord = XU + (i - 0.5) * (XO - XU) / optticks
            Gr2.DrawString(i, fnt, Brushes.Black, XTrafo(Xcoord), YTrafo(XAxisY))
        Next
        Xcoord = XTrafo((XO + XU) / 2) - 40
        YCoord = YTrafo(XAxisY) + 20
        Gr2.DrawString(All_Labels(978, Language), fnt, Brushes.Black, Xcoord, YCoord)


        YAxisX = XU
        If XU < 0 And XO > 0 Then
            YAxisX = 0
        End If
        XPv(0).X = XTrafo(YAxisX)
        XPv(0).Y = YTrafo(YU)
        XPv(1).X = XTrafo(YAxisX)
        XPv(1).Y = YTrafo(YO)
        Gr2.DrawLines(MyPen0, XPv)
        For i = 0 To optticks
            YCoord = YU + i * (YO - YU) / optticks
            XPv(0).X = XTrafo(XU)
            XPv(0).Y = YTrafo(YCoord)
            XPv(1).X = XTrafo(XO)
            XPv(1).Y = YTrafo(YCoord)
            Gr2.DrawLines(MyPen0, XPv)

        Next

        For i = 1 To optticks
            YCoord = YU + (i - 0.5) * (YO - YU) / optticks
            Gr2.DrawString(i, fnt, Brushes.Black, XTrafo(YAxisX) - 20, YTrafo(YCoord))
        Next i


        Xcoord = XTrafo(YAxisX) - 40
        YCoord = YTrafo(YO) - 20
        Gr2.DrawString(All_Labels(980, Language), fnt, Brushes.Black, Xcoord, YCoord)
        Text = Parametername
        Text = Text & ", R = " & Sformat(RCoeff, 4) & All_Labels(976, Language)
        DiagramTitle = Text
        Xcoord = XTrafo(XU)
        YCoord = 5
        Gr2.DrawString(DiagramTitle, Titlefnt, Brushes.Black, Xcoord - 20, YCoord)

        For i = 1 To anzclass
            Xcoord = XTrafo(XO) + 10
            Ycoord = ORand + (i + 1) * 20
            XPv(0).X = Xcoord
            XPv(0).Y = Ycoord
            XPv(1).X = Xcoord + 10
            XPv(1).Y = Ycoord
            Text = i & " = " & ClNames(i) & All_Labels(981, Language) & ClassCount(i)
            ' The legend text is offset 50 px from the legend column here, against 80 px in Paint.
            Gr2.DrawString(Text, fnt, Brushes.Black, Xcoord + 50, Ycoord - 10)
        Next i

        If InfoOption = True Then
            i = Math.Floor(MouseX)
            klasse = Math.Floor(MouseY)
            For i = 0 To optticks
                Xcoord = XU + i * (XO - XU) / optticks
                If Xcoord > MouseX Then Exit For
            Next
            For klasse = 0 To optticks
                YCoord = YU + klasse * (YO - YU) / optticks
                If YCoord > MouseY Then Exit For
            Next
            If i <= optticks And klasse <= optticks Then
                Text = All_Labels(966, Language) & ClNames(i)
                Gr2.DrawString(Text, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY))
                Text = All_Labels(965, Language) & ClNames(klasse)
                Gr2.DrawString(Text, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 20)
                Text = All_Labels(982, Language) & ConfusionMatrix(i, klasse)
                Gr2.DrawString(Text, fnt, Brushes.Black, XTrafo(MouseX), YTrafo(MouseY) + 40)
            End If
        End If
        ' The pens and the Graphics are released before returning; Bm stays alive for the caller
        ' and in the field.
        MyPen.Dispose()
        MyPen0.Dispose()
        MyPen1.Dispose()
        Gr2.Dispose()
        GenerateBitmap = Bm
        
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GrafikReset()
    End Sub

    ''' <summary>
    ''' Clears the click and drag state; the refresh then draws the default range without info text.
    ''' </summary>
    Private Sub GrafikReset()
        InfoOption = False
        ZoomOption = False
        MouseMoveOption = False
        MouseLeftClickCount = 0
        PictureBox1.Refresh()
    End Sub

End Class
