' Runs the loaded network over the data rows typed "L" to build pairs of observed and predicted
' values for each output, then derives a weighted error figure or a hit rate per output. Each row
' goes through setinput, xscale, Propagate, yrescale and SetOutput, turning text fields into input
' node values, scaled inputs, raw outputs, rescaled outputs and finally strings or class names.
' Prognose_auto_S chooses learn or test rows from schrittzus and lt, fills the shared arrays
' Results, datasetpointer, outcount and korr, and then weights errors with Datensatzgewichte. The
' remaining routines are fitting helpers, read-only accessors that map input positions to data
' columns, and a loader for influence values from a ".ifc" file.
Imports Accord.Statistics

Partial Public Class NNToolNet

    'Prototype Version

    Private Sub Prognose_auto_S()
        ' CorrectExe starts False so that any early Exit Sub (a failed setinput, a missing
        ' cross-validation test set) reports failure; it becomes True only at the end of the
        ' routine.
        CorrectExe = False
        Dim h, i, j, k, n, z As Integer
        Dim dummy As Integer
        Dim dummy1, dummy2 As Single
        Dim ol, outtestnum, outlernnum As Integer
        Dim cl, idx, npoints As Integer
        Dim p As Long
        Dim c As String

        Dim inpvekt(m) As Single
        Dim xs(mpb) As Single
        Dim ys(l) As Single
        Dim outvekt(l) As Single
        Dim inputs(inpanz) As String
        Dim outputs(outanz) As String

        ' For output h, column 2h-1 holds the observed value and column 2h the prediction, one row
        ' per counted record; output 2, for example, uses columns 3 and 4.
        ReDim Results(lscount, 2 * outanz)
        Dim stabw1(lscount), stabw2(lscount) As Single
        ReDim outcount(outanz)
        Dim outnum(outanz) As Integer
        ReDim korr(outanz)
        ReDim relerr(outanz)
        ReDim datasetpointer(lscount, outanz)
        ReDim akoef(outanz)
        ReDim bkoef(outanz)
        ReDim relerrtest(outanz)
        For i = 1 To outanz
            outcount(i) = 0
            outnum(i) = 0
            korr(i) = 0
            relerr(i) = 0
        Next i

        ' Mode 0 interleaves the split: for each output, every Testsetanteil-th usable row goes to
        ' the test set and the rest to the learn set.
        If schrittzus = 0 Then

            j = 0
            For k = 1 To datages
                c = datasettyp(k)
                ' Only rows typed "L" are evaluated; j counts them and ends up in pointsanzahl.
                If datasettyp(k) = "L" Then
                    j = j + 1
                    ' Input fields are collected in network input order, with inpzuord giving the
                    ' data column for each input position.
                    For h = 1 To inpanz
                        i = inpzuord(h)
                        inputs(h) = a(k, i)
                    Next h

                    setinput(inputs, inpvekt)
                    ' If setinput could not convert the fields it has already set CorrectExe False
                    ' and errmes, so evaluation stops with no summary figures.
                    If Not CorrectExe Then Exit Sub
                    xscale(inpvekt, xs)
                    Propagate(xs, ys)
                    yrescale(ys, outvekt)
                    SetOutput(outvekt, outputs)

                    For h = 1 To outanz
                        i = outzuord(h)
                        c = a(k, i)
                        ' An output is scored only where the observed value is present.
                        If c <> "" Then
                            dummy = 1
                            ' setinput replaces blank continuous inputs with inpmin, so a row is
                            ' left out for output h when any input linked to h through iozuordnung
                            ' is blank.
                            For z = 1 To inpanz
                                If inputs(z) = "" And iozuordnung(h, z) > 0 Then dummy = 0
                            Next z
                            If dummy = 1 Then
                                outnum(h) = outnum(h) + 1
                                ' With Testsetanteil 4, the 4th, 8th and 12th usable rows give ol
                                ' = 0 and go to the test set; all other rows go to the learn set.
                                ol = outnum(h) Mod Testsetanteil
                                ' And binds tighter than Or, so this reads (lt = "T" And ol = 0)
                                ' Or (lt = "L" And ol > 0).
                                If lt = "T" And ol = 0 Or lt = "L" And ol > 0 Then
                                    outcount(h) = outcount(h) + 1
                                    ' clnum(i) = 0 marks a continuous column; otherwise the output
                                    ' is a class variable and korr counts rows where the predicted
                                    ' class name equals the observed text.
                                    If clnum(i) = 0 Then
                                        Results(outcount(h), 2 * h - 1) = a(k, i)
                                        c = Results(outcount(h), 2 * h - 1)
                                        Results(outcount(h), 2 * h) = outputs(h)
                                    Else
                                        Results(outcount(h), 2 * h - 1) = a(k, i)
                                        Results(outcount(h), 2 * h) = outputs(h)
                                        If outputs(h) = a(k, i) Then korr(h) = korr(h) + 1
                                    End If
                                    ' datasetpointer keeps the source row of each Results row so
                                    ' its weight can be looked up in the summary below.
                                    datasetpointer(outcount(h), h) = k
                                End If
                            End If
                        End If
                    Next h
                End If
            Next k
        End If

        ' Mode 1 splits by blocks: all usable rows are gathered first, then the last outnum \
        ' Testsetanteil of them form the test set.
        If schrittzus = 1 Then


            j = 0


            For k = 1 To datages
                c = datasettyp(k)
                If datasettyp(k) = "L" Then
                    j = j + 1
                    For h = 1 To inpanz
                        i = inpzuord(h)
                        inputs(h) = a(k, i)
                    Next h

                    setinput(inputs, inpvekt)
                    If Not CorrectExe Then Exit Sub
                    xscale(inpvekt, xs)
                    Propagate(xs, ys)
                    yrescale(ys, outvekt)
                    SetOutput(outvekt, outputs)

                    For h = 1 To outanz
                        i = outzuord(h)
                        c = a(k, i)
                        If c <> "" Then
                            dummy = 1
                            For z = 1 To inpanz
                                If inputs(z) = "" And iozuordnung(h, z) > 0 Then dummy = 0
                            Next z
                            If dummy = 1 Then
                                outnum(h) = outnum(h) + 1

                                outcount(h) = outcount(h) + 1
                                If clnum(i) = 0 Then
                                    Results(outcount(h), 2 * h - 1) = a(k, i)
                                    c = Results(outcount(h), 2 * h - 1)
                                    Results(outcount(h), 2 * h) = outputs(h)
                                Else
                                    Results(outcount(h), 2 * h - 1) = a(k, i)
                                    Results(outcount(h), 2 * h) = outputs(h)
                                    If outputs(h) = a(k, i) Then korr(h) = korr(h) + 1
                                End If
                                datasetpointer(outcount(h), h) = k
                            End If
                        End If
                    Next h
                End If
            Next k



            ' With outnum 10 and Testsetanteil 4, outtestnum = 2 by integer division and
            ' outlernnum = 8; the learn set keeps rows 1 to 8, and the test set moves rows 9 and
            ' 10 to positions 1 and 2.
            For h = 1 To outanz
                outtestnum = outnum(h) \ Testsetanteil
                outlernnum = outnum(h) - outtestnum
                If lt = "L" Then
                    outcount(h) = outlernnum
                End If
                If lt = "T" Then
                    outcount(h) = outtestnum
                    For k = 1 To outtestnum
                        Results(k, 2 * h - 1) = Results(outlernnum + k, 2 * h - 1)
                        Results(k, 2 * h) = Results(outlernnum + k, 2 * h)
                        datasetpointer(k, h) = datasetpointer(outlernnum + k, h)
                    Next k
                End If

                ' The hits counted in the pass above covered every usable row, so korr is
                ' recounted over the kept rows only.
                i = outzuord(h)
                If clnum(i) > 0 Then
                    korr(h) = 0
                    For n = 1 To outcount(h)
                        If Results(n, 2 * h - 1) = Results(n, 2 * h) Then korr(h) = korr(h) + 1
                    Next n
                End If

            Next h
        End If

        ' And binds tighter than Or: this runs for mode 2 with either lt, or for mode 3 with the
        ' learn set. Membership comes from lerntestmatrix, 1 for learn and 2 for test, and no
        ' blank-input check is made.
        If schrittzus = 2 Or schrittzus = 3 And lt = "L" Then
            j = 0
            For k = 1 To datages

                c = datasettyp(k)
                If datasettyp(k) = "L" Then
                    j = j + 1
                    For h = 1 To inpanz
                        i = inpzuord(h)
                        inputs(h) = a(k, i)
                    Next h

                    setinput(inputs, inpvekt)
                    If Not CorrectExe Then Exit Sub
                    xscale(inpvekt, xs)
                    Propagate(xs, ys)
                    yrescale(ys, outvekt)
                    SetOutput(outvekt, outputs)

                    For h = 1 To outanz
                        i = outzuord(h)
                        z = lerntestmatrix(k, h)
                        If lt = "T" And z = 2 Or lt = "L" And z = 1 Then
                            outcount(h) = outcount(h) + 1
                            If clnum(i) = 0 Then
                                Results(outcount(h), 2 * h - 1) = a(k, i)
                                c = Results(outcount(h), 2 * h - 1)
                                Results(outcount(h), 2 * h) = outputs(h)
                            Else
                                Results(outcount(h), 2 * h - 1) = a(k, i)
                                Results(outcount(h), 2 * h) = outputs(h)
                                If outputs(h) = a(k, i) Then korr(h) = korr(h) + 1
                            End If
                            datasetpointer(outcount(h), h) = k
                        End If
                    Next h
                End If

            Next k
        End If

        ' For the cross-validation test set, predictions are read from the ".cvt" file instead of
        ' being computed by the network.
        If schrittzus = 3 And lt = "T" Then
            ' Without a cross-validation test set, an error message is set and CorrectExe stays
            ' False.
            If crossval_testset = 0 Then
                errmes = All_Labels(3120, Language)
                Exit Sub
            End If
            For k = 1 To datages
                c = datasettyp(k)
                If datasettyp(k) = "L" Then
                    j = j + 1
                End If
            Next k

            filename = path + "\" + applicationname + ".cvt"
            ' The Finally block closes handle 10 even when LineInput or CDbl throws during the
            ' read.
            FileOpen(10, filename, OpenMode.Input)
            Try
            ' crossval_test_output has one row per data row and one column per output node k.
            ReDim crossval_test_output(datages, l)
            k = 0
            ' Reads must follow the file's order: output by output, one line per row with
            ' lerntestmatrix > 0, with one block for a continuous output and one block per class
            ' node for a class output.
            For h = 1 To outanz
                i = outzuord(h)
                If clnum(i) = 0 Then
                    k = k + 1
                    For n = 1 To datages
                        z = lerntestmatrix(n, h)
                        If z > 0 Then
                            outcount(h) = outcount(h) + 1
                            c = LineInput(10)
                            Results(outcount(h), 2 * h - 1) = a(n, i)
                            Results(outcount(h), 2 * h) = c
                            datasetpointer(outcount(h), h) = n
                        End If
                    Next n

                Else
                    ' For a class output, all class node values are stored first, and the class is
                    ' chosen in the next loop.
                    For cl = 1 To clnum(i)
                        k = k + 1
                        For n = 1 To datages
                            z = lerntestmatrix(n, h)
                            If z > 0 Then
                                c = LineInput(10)
                                crossval_test_output(n, k) = CDbl(c)
                            End If
                        Next n
                    Next cl
                    For n = 1 To datages

                        z = lerntestmatrix(n, h)
                        If z > 0 Then
                            ' After the cl loop, k points at this output's last node, so k -
                            ' clnum(i) + 1 is its first node; with k = 7 and clnum 3, nodes 5, 6
                            ' and 7 are compared.
                            dummy = k - clnum(i) + 1
                            dummy2 = CSng(crossval_test_output(n, dummy))
                            c = clnames(clindex(i) + 1)
                            outcount(h) = outcount(h) + 1
                            For cl = 2 To clnum(i)
                                dummy = dummy + 1
                                dummy1 = CSng(crossval_test_output(n, dummy))
                                ' The strict comparison keeps the earlier class on ties.
                                If dummy1 > dummy2 Then
                                    c = clnames(clindex(i) + cl)
                                    dummy2 = dummy1
                                End If
                            Next cl
                            Results(outcount(h), 2 * h - 1) = a(n, i)
                            Results(outcount(h), 2 * h) = c
                            If c = a(n, i) Then korr(h) = korr(h) + 1
                            datasetpointer(outcount(h), h) = n
                        End If
                    Next n
                End If
            Next h
            Finally
            FileClose(10)
            End Try
        End If

        ' datages_gew is the total row weight, used to size stabw1 and stabw2 so each row can
        ' appear once per unit of weight.
        datages_gew = 0
        For k = 1 To datages
            datages_gew = datages_gew + Datensatzgewichte(k)
        Next k
        ReDim stabw1(datages_gew), stabw2(datages_gew)
        Dim ample(outanz) As Long
        k = 0
        For h = 1 To outanz
            i = outzuord(h)
            c = outcount(h)
            relerr(h) = 0
            npoints = 0
            If clnum(i) = 0 Then
                For n = 1 To outcount(h)
                    idx = datasetpointer(n, h)
                    ' A row with weight 3 adds its absolute error three times and raises npoints
                    ' by 3, so the mean below is weighted.
                    For p = 1 To Datensatzgewichte(idx)
                        npoints = npoints + 1
                        stabw1(npoints) = Results(n, 2 * h - 1)
                        stabw2(npoints) = Results(n, 2 * h)

                        relerr(h) = relerr(h) + Math.Abs(stabw1(npoints) - stabw2(npoints))
                    Next p
                Next n
                ample(h) = npoints

                ' The mean absolute error over weighted points; -100 marks an output with no
                ' points.
                If ample(h) > 0 Then relerr(h) = relerr(h) / ample(h) Else relerr(h) = -100
                ' Expressed as a percent of the column's range: a mean error of 2 on a column
                ' ranging 0 to 50 gives 4.
                If ample(h) > 0 Then relerr(h) = 100 * relerr(h) / (max(outzuord(h)) - min(outzuord(h)))
                c = relerr(h)
                If lt = "T" Then relerrtest(h) = relerr(h)
            Else
                ' For class outputs korr becomes the unweighted hit fraction; -200 marks an output
                ' with no rows.
                If outcount(h) > 0 Then
                    korr(h) = korr(h) / outcount(h)
                Else
                    korr(h) = -200
                End If
            End If
        Next h

        jspalte = 1
        ' pointsanzahl is the number of "L" rows seen during the pass that ran.
        pointsanzahl = j
        CorrectExe = True

    End Sub

    ''' <summary>
    ''' Converts text fields into input node values: a continuous input fills one node, and a class
    ''' input fills one node per class, set to 1 where the text matches that class name and 0
    ''' elsewhere. A conversion error jumps to fehler, which clears CorrectExe and sets errmes.
    ''' </summary>
    Public Sub setinput(ByVal x() As String, ByRef Y() As Single)

        On Error GoTo fehler

        Dim i, k, n, h As Integer
        Dim d1, d2, cn As String
        k = 0
        For i = 1 To inpanz
            n = inpzuord(i)
            If clnum(n) = 0 Then
                k = k + 1

                If x(i) = "" Then
                    ' inpmin is indexed by node number k, not by field position i.
                    Y(k) = inpmin(k)
                Else
                    ' The implicit String-to-Single conversion raises on non-numeric text, which
                    ' is handled at fehler.
                    Y(k) = x(i)
                End If

            Else
                d1 = x(i)
                For h = 1 To clnum(n)
                    k = k + 1
                    d2 = 0
                    ' The class names of column n sit consecutively from clindex(n) + 1; with
                    ' clindex 10 and three classes they are clnames(11) to clnames(13).
                    cn = clnames(clindex(n) + h)
                    If d1 = cn Then d2 = 1
                    Y(k) = d2
                Next
            End If
        Next
        CorrectExe = True
        Exit Sub
fehler:
        CorrectExe = False
        errmes = All_Labels(3809, Language)
    End Sub

    ''' <summary>
    ''' Maps each input node into 0.1 to 0.9 by its inptranstype: 1 is linear, 2 logarithmic, 3
    ''' logistic on the standardized value, and 0 leaves xs(h) unchanged.
    ''' </summary>
    Private Sub xscale(ByVal inpvekt() As Single, ByRef xs() As Single)
        Dim h As Integer
        Dim a, b As Single

        For h = 1 To m
            Select Case inptranstype(h)
                Case 0
                Case 1
                    ' With inpmin 0, inpmax 10 and value 5 this gives 0.8 * 0.5 + 0.1 = 0.5.
                    xs(h) = 0.8 * (inpvekt(h) - inpmin(h)) / (inpmax(h) - inpmin(h)) + 0.1
                Case 2
                    ' The logarithm needs a positive value, so a nonpositive one shows a message
                    ' and takes the lower bound 0.1.
                    If inpvekt(h) <= 0 Then
                        MsgBox(All_Labels(3105, Language))
                        xs(h) = 0.1

                    Else
                        xs(h) = 0.8 * (Math.Log(inpvekt(h)) - Math.Log(inpmin(h))) / (Math.Log(inpmax(h)) - Math.Log(inpmin(h))) + 0.1
                    End If
                Case 3
                    a = 1.6 / inpstdabw(h)
                    b = -a * (inpvekt(h) - inpmittel(h))
                    ' The cut-offs at ±100 keep Math.Exp from overflowing; a value equal to the
                    ' mean gives b = 0 and xs = 0.5.
                    If b > 100 Then
                        xs(h) = 0.1
                    ElseIf b < -100 Then
                        xs(h) = 0.9
                    Else
                        xs(h) = 0.8 / (1 + Math.Exp(b)) + 0.1
                    End If
            End Select

        Next h

        ' The extra slot mpb is the bias input, held at 1 when Bias is on.
        If Bias = 1 Then xs(mpb) = 1

    End Sub

    ''' <summary>
    ''' With n &gt; 0 this is a feed-forward pass through a single hidden layer. Otherwise it
    ''' classifies by the nearest prototype and returns a one-hot output.
    ''' </summary>
    Private Sub Propagate(ByVal xs() As Single, ByRef ys() As Single)
        Dim h, i, j, l1, k As Integer
        Dim anfang, ende As Integer
        Dim e1 As Double
        Dim mink, dk As Double
        Dim Sum As Single

        If n > 0 Then
            For j = 1 To n
                Sum = 0
                For h = 1 To mpb
                    ' The sum runs to mpb, so the bias slot set in xscale contributes through v.
                    Sum = Sum + xs(h) * v(h, j)
                Next h
                net(j) = sigma(Sum)
            Next j

            l1 = 0
            For k = 1 To l
                anfang = l1 + 1
                ' Hidden nodes are split into consecutive blocks, one per output node, and each
                ' output node sees only its own block; with counts 3 and 2, output 1 uses nodes 1
                ' to 3 and output 2 uses nodes 4 and 5.
                ende = l1 + OutputNodeInnerNodes(k)

                Sum = 0
                For h = anfang To ende
                    Sum = Sum + net(h) * w(h, k)
                Next h
                l1 = ende
                ys(k) = sigma(Sum)
            Next k

        Else
            mink = 1.0E+30
            j = -1

            For k = 1 To anz_prototypes
                dk = 0
                For h = 1 To m
                    e1 = xs(h) - v(k, h)
                    ' Distance to prototype k is Euclidean, with each input weighted by w(h, 1);
                    ' the strict comparison below keeps the first prototype on ties.
                    dk = dk + w(h, 1) * e1 * e1
                Next
                dk = Math.Sqrt(dk)
                If dk < mink Then
                    mink = dk
                    j = k
                End If
            Next
            For i = 1 To l
                ys(i) = 0
            Next
            ' prototype_label counts from 0, so label 0 sets ys(1).
            k = prototype_label(j) + 1
            ys(k) = 1
        End If

    End Sub

    ''' <summary>
    ''' Inverts the output scaling by outtranstype; with outmin 0 and outmax 10, linear case 1 turns
    ''' 0.5 back into 5.
    ''' </summary>
    Friend Sub yrescale(ByVal ys() As Single, ByRef outvekt() As Single)
        Dim h As Integer
        Dim d As Double
        Dim e As Double


        For h = 1 To l
            Select Case outtranstype(h)
                Case 0
                Case 1
                    outvekt(h) = (ys(h) - 0.1) * (outmax(h) - Outmin(h)) / 0.8 + Outmin(h)
                Case 2
                    outvekt(h) = Math.Exp((ys(h) - 0.1) * (Math.Log(outmax(h)) - Math.Log(Outmin(h))) / 0.8 + Math.Log(Outmin(h)))
                Case 3
                    ' Clamping keeps ys - 0.1 and e positive so Math.Log stays finite. The array
                    ' is passed by reference value, so the clamp also changes the caller's ys.
                    If ys(h) > 0.89347 Then ys(h) = 0.89347
                    If ys(h) < 0.10653 Then ys(h) = 0.10653
                    d = 1.6 / outstdabw(h)
                    e = 0.8 / (ys(h) - 0.1) - 1
                    outvekt(h) = -Math.Log(e) / d + outmittel(h)
            End Select
        Next h

    End Sub


    ''' <summary>
    ''' Turns output node values into one string per output: a continuous output takes one node, and
    ''' a class output takes the name of its largest node, the first one on ties. Y is ByVal, but
    ''' its elements are written into the caller's array.
    ''' </summary>
    Private Sub SetOutput(ByVal x() As Single, ByVal Y() As String)

        Dim i, k, j, h As Integer

        Dim c As String
        Dim z, dummy As Double
        j = 0
        For i = 1 To outanz
            k = outzuord(i)
            If clnum(k) = 0 Then           ' Continuous Variable
                j = j + 1
                Y(i) = x(j)
            Else                           ' class variable

                j = j + 1
                c = clnames(clindex(k) + 1)
                z = x(j)
                For h = 2 To clnum(k)
                    j = j + 1
                    dummy = x(j)
                    If dummy > z Then
                        c = clnames(clindex(k) + h)
                        z = dummy
                    End If
                Next h
                Y(i) = c
            End If
        Next i
    End Sub

    ''' <summary>
    ''' The logistic function, with inputs beyond ±100 mapped straight to 1 or 0 so Math.Exp cannot
    ''' overflow.
    ''' </summary>
    Private Function sigma(ByVal x As Single) As Single
        Dim d As Single
        If x > 100 Then
            sigma = 1
        ElseIf x < -100 Then
            sigma = 0
        Else
            d = 1 / (1 + Math.Exp(-x))
            sigma = CSng(d)
        End If
    End Function


    ''' <summary>
    ''' Pearson correlation of x(1..n) and Y(1..n). It is 0 for fewer than three points or when
    ''' either series has no spread, and the result is rounded to Single precision.
    ''' </summary>
    Public Shared Sub korrel(ByVal n As Integer, ByVal x() As Double, ByVal Y() As Double, ByRef korr As Double)

        If n < 3 Then
            korr = 0
            Exit Sub
        End If
        Dim x1, y1 As Double
        Dim sx2, sy2, sxy As Double
        Dim s1, s2 As Double
        Dim i As Integer
        s1 = 0
        s2 = 0
        For i = 1 To n
            s1 = s1 + x(i)
            s2 = s2 + Y(i)
        Next i
        x1 = s1 / n
        y1 = s2 / n
        sx2 = 0
        sy2 = 0
        sxy = 0
        For i = 1 To n
            sx2 = sx2 + (x(i) - x1) * (x(i) - x1)
            sy2 = sy2 + (Y(i) - y1) * (Y(i) - y1)
            sxy = sxy + (x(i) - x1) * (Y(i) - y1)
        Next i

        korr = 0
        If Math.Sqrt(sx2 * sy2) > 0 Then korr = CSng(sxy / Math.Sqrt(sx2 * sy2))
    End Sub

    Public ReadOnly Property NNClIndex(ByVal i As Integer) As Integer
        Get
            NNClIndex = clindex(i)
        End Get
    End Property

    Public ReadOnly Property NNClNames(ByVal i As Integer) As String
        Get
            NNClNames = clnames(i)

        End Get
    End Property

    Public ReadOnly Property InputCount() As Integer
        Get
            InputCount = inpanz
        End Get
    End Property


    ''' <summary>
    ''' i is an input position from 1 to inpanz; inpzuord maps it to the data column.
    ''' </summary>
    Public ReadOnly Property InputNames(ByVal i As Integer) As String
        Get
            InputNames = namen(inpzuord(i))
        End Get
    End Property

    Public ReadOnly Property InputParentIndex(ByVal i As Integer) As Integer
        Get
            InputParentIndex = inpzuord(i)
        End Get
    End Property

    ''' <summary>
    ''' Returns the data column's minimum, not the node-level inpmin used by setinput.
    ''' </summary>
    Public ReadOnly Property InputMin(ByVal i As Integer) As Single
        Get
            Dim k As Integer
            k = inpzuord(i)
            InputMin = min(k)
        End Get
    End Property

    Public ReadOnly Property InputMax(ByVal i As Integer) As Single
        Get
            Dim k As Integer
            k = inpzuord(i)
            InputMax = max(k)
        End Get
    End Property

    Public ReadOnly Property InputMittel(ByVal i As Integer) As Single
        Get
            Dim k As Integer
            k = inpzuord(i)
            InputMittel = mittel(k)
        End Get
    End Property

    Public ReadOnly Property InputClNum(ByVal i As Integer) As Integer
        Get
            Dim k As Integer
            k = inpzuord(i)
            InputClNum = clnum(k)
        End Get
    End Property

    ''' <summary>
    ''' j counts class names from 1 within the input's column.
    ''' </summary>
    Public ReadOnly Property InputClNames(ByVal i As Integer, ByVal j As Integer) As String
        Get
            Dim k As Integer
            k = inpzuord(i)
            InputClNames = clnames(clindex(k) + j)
        End Get
    End Property

    ''' <summary>
    ''' Inverts setinput's node layout: given node number i, it returns the input position that
    ''' feeds it. For inputs that are continuous, 3-class and continuous, the nodes are 1, 2 to 4
    ''' and 5, so i = 3 gives 2; a node number past the end returns 0.
    ''' </summary>
    Public ReadOnly Property InputNodeInput(ByVal i As Integer) As Integer
        Get
            Dim k, n, j, p As Integer
            k = 0
            For n = 1 To inpanz
                j = inpzuord(n)
                If clnum(j) = 0 Then
                    k = k + 1
                    If k = i Then
                        InputNodeInput = n
                        Exit For
                    End If

                Else
                    For p = 1 To clnum(j)
                        k = k + 1
                        If k = i Then
                            InputNodeInput = n
                            Exit Property
                        End If
                    Next p

                End If
            Next n

        End Get
    End Property

    ''' <summary>
    ''' Least-squares line Y = a0 + a1 * x. Both are 0 for fewer than three points or when every x
    ''' is equal (h = 0). For (1,1), (2,2), (3,3): sx = 6, sy = 6, sx2 = 14, sxy = 14, h = 6, giving
    ''' a0 = 0 and a1 = 1.
    ''' </summary>
    Public Shared Sub ausgleichsgerade(ByVal n As Integer, ByVal x() As Double, ByVal Y() As Double, ByRef a0 As Double, ByRef a1 As Double)

        If n < 3 Then
            a0 = 0
            a1 = 0
            Exit Sub
        End If
        Dim sx, sy, sx2, sxy, h As Double
        Dim i As Integer

        sx = 0
        sy = 0
        sx2 = 0
        sxy = 0

        For i = 1 To n
            sx = sx + x(i)
            sy = sy + Y(i)
            sx2 = sx2 + x(i) ^ 2
            sxy = sxy + x(i) * Y(i)
        Next i

        h = n * sx2 - sx ^ 2
        a0 = 0
        a1 = 0
        If Not h = 0 Then
            a0 = (sx2 * sy - sx * sxy) / h
            a1 = (n * sxy - sx * sy) / h
        End If

    End Sub

    ''' <summary>
    ''' Needs a loaded net, runs EinflussAnalyse, then reads the ".ifc" file into inpptr, inpclptr,
    ''' dydx and dydxabs, one row per output node and one column per input node. It returns
    ''' CorrectExe as left by EinflussAnalyse; on an exception it closes the file, shows the message
    ''' and returns the default False.
    ''' </summary>
    Public Function CalcInfluencesF() As Boolean
        Try
            Dim h, i, j, k, n, p, dummy As Integer
            Dim filename As String

            CorrectExe = False
            If Not NetzGeladen Then
                errmes = All_Labels(200, Language)
                Exit Function
            End If
            CorrectExe = False
            EinflussAnalyse()

            filename = path + "\" + applicationname + ".ifc"
            ReDim dydx(l, m)
            ReDim dydxabs(l, m)
            ReDim inpptr(l, m), inpclptr(l, m)
            FileOpen(10, filename, OpenMode.Input)
            Input(10, p)
            k = 0
            ' Reads must match the file's layout: for each output node, continuous or class, four
            ' values per input node h in the order inpptr, inpclptr, dydx, dydxabs.
            For n = 1 To outanz
                i = outzuord(n)

                If clnum(i) = 0 Then
                    k = k + 1

                    For h = 1 To m

                        Input(10, inpptr(k, h))

                        Input(10, inpclptr(k, h))
                        Input(10, dydx(k, h))
                        Input(10, dydxabs(k, h))
                    Next h
                Else
                    For j = 1 To clnum(i)
                        k = k + 1

                        For h = 1 To m

                            Input(10, inpptr(k, h))
                            Input(10, inpclptr(k, h))
                            Input(10, dydx(k, h))
                            Input(10, dydxabs(k, h))
                        Next h
                    Next j
                End If
            Next n
            Input(10, dummy)
            FileClose(10)
            CalcInfluencesF = CorrectExe
        Catch ex As Exception
            FileClose(10)
            MsgBox(ex.Message)

        End Try

    End Function

End Class
