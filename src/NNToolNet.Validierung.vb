' Holds the neural-network tool's routines for judging the error of a prediction, scoring a
' validation data set, centring input influences and running command files. Every prediction uses
' the same chain: setinput, xscale, Propagate, yrescale and SetOutput turn input strings into
' output strings. The routines share class state: the data table a, the column maps inpzuord and
' outzuord, the class counts clnum, and the network sizes m, l and mpb. NNFunctionErrorOld and
' create_disfile write control files into the install directory. create_disfile also runs
' nndistri.exe from there.
Option Strict Off
Option Explicit On
Imports Accord.Statistics.Testing
Partial Public Class NNToolNet




    ' new: Falls True: Testsatzabsichätzung (Bei KLasse geht die Statistik zugrunde,
    ' bei stetig der absolute Testsatzfehler

    ''' <summary>
    ''' Determination of the most plausible output value given an input vector plus interval around it
    ''' </summary>
    ''' <param name="xin">input vector</param>
    ''' <param name="yout">outputvector (plus range around predicted value)</param>
    ''' <param name="PredError">range around predicted value</param>
    ''' <param name="PredErrorBase">Base for correct range determinatio</param>
    ''' <remarks></remarks>
    Public Sub NNFunctionError(ByVal xin() As String, _
                               ByRef yout() As String, ByRef PredError() As Single, _
                               ByVal PredErrorBase() As Integer)
        ' Finds the ten complete data rows nearest the query in scaled input space and runs the
        ' network on them. It averages the absolute error over outputs flagged in lerntestmatrix.
        ' For class outputs it uses a confidence margin instead. On return PredErrorBase counts
        ' the close neighbours rather than holding the divisor. Arrays passed ByVal still share
        ' their elements with the caller.
        Dim i, j, k, h, n, m1, index1, index2 As Integer
        Dim d() As Double
        Dim index() As Integer
        Dim x() As Single
        Dim z3() As Single
        Dim z() As Single
        Dim zz10() As Single
        Dim yres() As Single
        Dim yresc() As Single
        Dim ystr() As String
        Dim rangefaktor As Double
        Dim r3, rmin1, rmin2 As Single
        ReDim d(10)
        ReDim index(10)
        ReDim x(m)
        ReDim yres(l)
        ReDim z3(mpb)
        ReDim z(mpb)
        ReDim zz10(l)
        ReDim yresc(l)
        Dim ys(l) As Single
        Dim yc(l) As Single
        ReDim ystr(inpanz)
        Dim ystrout(outanz) As String
        Dim yrout(outanz) As Single
        ' d holds the ten smallest squared distances in ascending order, and index holds their row
        ' numbers. Slot 0 is unused. The start values i*10^20 stay ascending, and any real
        ' distance beats them.
        For i = 1 To 10
            d(i) = i * 10 ^ 20
            index(i) = 0
        Next i
        setinput(xin, x)
        xscale(x, z3)
        For k = 1 To datages
            ' m1 flags whether the row takes part: every mapped input cell of the row must be
            ' non-empty.
            m1 = 1
            For i = 1 To inpanz
                j = inpzuord(i)
                ystr(i) = a(k, j)
                If ystr(i) = "" Then m1 = 0
            Next i
            If m1 = 1 Then
                setinput(ystr, x)
                xscale(x, z)
                ' r3 is the squared Euclidean distance over the m scaled inputs, with no square
                ' root. The radius test at the end compares against the same squared values.
                r3 = 0
                For j = 1 To m
                    rmin1 = z3(j) - z(j)
                    r3 = r3 + rmin1 * rmin1
                Next
                ' Scanning slots 10 down to 1 leaves index2 at the lowest slot whose distance
                ' exceeds r3, which is the insertion point. A value of 11 means the row is not
                ' among the ten nearest. Example: with d = 1, 4, 9, … and r3 = 5, index2 becomes
                ' 3.
                index2 = 11
                For j = 1 To 10
                    If r3 < d(11 - j) Then index2 = 11 - j
                Next j
                If index2 <= 10 Then
                    ' Moves slots index2..9 one place toward 10, starting from the far end so no
                    ' entry is overwritten before it moves. The old slot 10 drops out. For index2
                    ' = 3 this gives d(10)=d(9) down to d(4)=d(3).
                    For j = index2 To 9
                        d(10 + index2 - j) = d(10 + index2 - j - 1)
                        index(10 + index2 - j) = index(10 + index2 - j - 1)
                    Next j
                    d(index2) = r3
                    index(index2) = k
                End If
            End If
        Next k
        For i = 1 To outanz
            PredError(i) = 0
            PredErrorBase(i) = 0
        Next i
        ' Runs the forward pass again for each neighbour. Only outputs with lerntestmatrix(k,i) >
        ' 0 contribute. For continuous outputs the contribution is the absolute difference between
        ' the stored value and the prediction, both parsed with CSng.
        For j = 1 To 10
            k = index(j)
            For i = 1 To inpanz
                index1 = inpzuord(i)
                ystr(i) = a(k, index1)
            Next i
            setinput(ystr, x)
            xscale(x, z)
            Propagate(z, zz10)
            yrescale(zz10, yresc)
            SetOutput(yresc, ystrout)
            m1 = 0
            For i = 1 To outanz
                index1 = outzuord(i)
                If lerntestmatrix(k, i) > 0 Then
                    If clnum(index1) = 0 Then
                        rmin1 = Math.Abs(CSng(a(k, index1)) - CSng(ystrout(i)))
                    End If
                    PredError(i) += rmin1
                    PredErrorBase(i) += 1
                End If
            Next
        Next j

        ' Forward pass for the query itself. It leaves yresc holding the raw rescaled output
        ' vector that the class margins read below.
        setinput(xin, x)
        xscale(x, z)
        Propagate(z, zz10)
        yrescale(zz10, yresc)
        SetOutput(yresc, yout)

        ' m1 is the offset into yresc. A continuous output takes one slot and a class output takes
        ' clnum(j) slots, matching the advance made after each output.
        m1 = 0
        Dim imax As Integer
        Dim smin, smax As Single

        For i = 1 To outanz
            j = outzuord(i)
            ' For a class output, the margin between the top and second-best score, times 100 and
            ' clamped to 0..100, replaces the neighbour sum. Setting Base to 1 keeps the later
            ' division from changing it. Example: scores 0.9 and 0.3 give 60. The -10 start values
            ' assume all scores are above -10.
            If clnum(j) > 0 Then
                smin = -10
                For k = 1 To clnum(j)
                    If yresc(m1 + k) > smin Then
                        smin = yresc(m1 + k)
                        imax = k
                    End If
                Next k
                smax = -10
                For k = 1 To clnum(j)
                    If yresc(m1 + k) > smax And (k <> imax) Then smax = yresc(m1 + k)
                Next k
                rmin1 = 100 * (smin - smax)
                If rmin1 > 100 Then rmin1 = 100
                If rmin1 < 0 Then rmin1 = 0
                PredError(i) = rmin1
                PredErrorBase(i) = 1
            End If
            If clnum(j) = 0 Then
                m1 = m1 + 1
            Else
                For k = 1 To clnum(j)
                    m1 = m1 + 1
                Next
            End If
        Next

        ' NaN marks outputs that no neighbour fed. In pessimistic mode, continuous outputs add the
        ' test-set absolute error. Class outputs lose 100*(1-correlation), floored at zero; for
        ' example, a correlation of 0.85 removes 15.
        For i = 1 To outanz
            If PredErrorBase(i) = 0 Then
                PredError(i) = Single.NaN
            Else
                PredError(i) = PredError(i) / PredErrorBase(i)
                If ErrorPredictionPessimistic Then
                    j = outzuord(i)
                    If clnum(j) = 0 Then
                        PredError(i) += CSng(MainModule.model1.Netz1.TestSetAbsoluteError(i))
                    Else
                        rmin1 = 100 * (1 - CSng(MainModule.model1.Netz1.TestSetCorrelation(i)))
                        PredError(i) -= rmin1
                        If PredError(i) < 0 Then PredError(i) = 0
                    End If
                End If
            End If
        Next

        ' The radius applies to squared distances and grows with the square root of the input
        ' count; m = 16 gives 0.8. PredErrorBase is reused here to count flagged neighbours inside
        ' this radius.
        rangefaktor = 0.8 * Math.Sqrt(m) / 4
        For i = 1 To outanz
            PredErrorBase(i) = 0
        Next
        For i = 1 To outanz
            For j = 1 To 10
                k = index(j)
                If lerntestmatrix(k, i) > 0 And d(j) < rangefaktor Then
                    PredErrorBase(i) += 1
                End If
            Next j
        Next i

    End Sub


    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Public Sub NNFunctionErrorOld(ByVal xin() As String, _
                                  ByRef yout() As String, ByRef PredError() As Single, _
                                  ByVal PredErrorBase() As Integer)


        Dim errmes As String

        ' Predicts through the class-level buffers inpvekt, xs, ys and yresc, so their contents
        ' are overwritten.
        setinput(xin, inpvekt)
        xscale(inpvekt, xs)
        Propagate(xs, ys)
        yrescale(ys, yresc)
        SetOutput(yresc, yout)

        ' Dir returns an empty string when no file matches. The user is then told, and
        ' create_disfile runs before errorin.dat is written.
        errmes = path & "\" & applicationname & ".dis"
        If Dir(errmes) = "" Then
            MsgBox(All_Labels(1521, Language))
            create_disfile()
        End If


        installverz = model1.installverz
        ' errorin.dat holds the four model paths and then one line per input. Continuous values go
        ' out raw through PrintLine, while class values go through WriteLine, which quotes
        ' strings. File number 10 is also used by create_disfile, which has already closed it by
        ' this point.
        errmes = installverz & "\errorin.dat"
        FileOpen(10, errmes, OpenMode.Output)
        PrintLine(10, path & "\" & applicationname & ".wgt")
        PrintLine(10, path & "\" & applicationname & ".dsc")
        PrintLine(10, path & "\" & applicationname & ".ptp")
        PrintLine(10, path & "\" & applicationname & ".dis")
        Dim i As Integer
        For i = 1 To inpanz
            If clnum(inpzuord(i)) = 0 Then
                PrintLine(10, xin(i))
            Else
                WriteLine(10, xin(i))
            End If
        Next
        FileClose(10)

    End Sub


    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Public Sub create_disfile()
        Dim errmes As String
        Dim rmin1 As Double
        Dim istep As Integer

        ' istep is 2% of the row count, floored and clamped to 5..10. For example, 100 rows give
        ' 2, raised to 5; 300 give 6; 1000 give 20, capped at 10.
        rmin1 = Math.Floor(datages * 0.02)
        istep = CInt(rmin1)
        If istep > 10 Then istep = 10
        If istep < 5 Then istep = 5

        installverz = model1.installverz
        errmes = installverz & "\distrin.dat"
        FileOpen(10, errmes, OpenMode.Output)
        PrintLine(10, path & "\" & applicationname & ".wgt")
        PrintLine(10, path & "\" & applicationname & ".dsc")
        PrintLine(10, path & "\" & applicationname & ".ptp")
        PrintLine(10, path & "\" & applicationname & ".dis")
        PrintLine(10, istep)
        FileClose(10)
        ' Makes the install directory the working directory for nndistri.exe. Because Shell is
        ' called with Wait True, this call blocks until the tool exits.
        ChDir(installverz)
        Shell(installverz & "\nndistri.exe", AppWinStyle.NormalFocus, True)
    End Sub

    Public Sub CopyPatFileData(ByRef DataField(,) As String)
        Dim datafieldlength As Integer

        ' Both dimensions are zero-based, hence the +1 terms. Array.Copy treats multidimensional
        ' arrays as flat row-major sequences. Rows therefore line up only if a also has
        ' NNParamsges+1 columns, and a must hold at least this many elements. The copy shares
        ' string references.
        datafieldlength = (NNDatages + 1) * (NNParamsges + 1)
        ReDim DataField(NNDatages, NNParamsges)
        System.Array.Copy(a, DataField, datafieldlength)

    End Sub

    Public Function CalcValiSetF(ByVal Data(,) As String, ByVal DataGes As Integer, _
          ByRef ValiSetCount() As Integer, ByRef ValiSetRelErr() As Double, ByRef ValiSetKorr() As Double, _
          ByRef ValiSetAkoeff() As Double, ByRef ValiSetBkoeff() As Double, _
          ByRef ValiSetResults(,) As String, ByRef ValiSetPointer(,) As Integer) As Boolean

        'Delegate funktion for calculating validating set by NNparams with activer application
        'Data From global data(,) ==> NNdata  --  applikation data
        CorrectExe = False

        ' Without a loaded network, the function returns False with errmes set and leaves the
        ' ByRef arrays untouched.
        If Not NetzGeladen Then
            errmes = All_Labels(200, Language)
            Return False
        End If
        CorrectExe = False
        Try
            Dim i, j, k, l3 As Integer
            Dim h, m1, n, y1, y2 As Integer
            Dim ystr() As String
            Dim yres() As Single
            Dim x() As Single
            Dim z3() As Single
            Dim z() As Single
            Dim zz10() As Single
            Dim yresc() As Single
            Dim ystrout() As String
            Dim w, w1 As String
            Dim valnum As Integer
            ReDim x(m)
            ReDim yres(l)
            ReDim z3(mpb)
            ReDim z(l)
            ReDim zz10(l)
            ReDim yresc(l)
            ReDim ystr(inpanz)
            ReDim ystrout(outanz)

            ' Rows are packed per output, so row r of the column pair (2j-1, 2j) need not be data
            ' row r. ValiSetPointer(r,j) gives the source row.
            ReDim ValiSetResults(DataGes, 2 * outanz)
            Dim yresout(DataGes) As Single
            Dim yresval(DataGes) As Single
            ReDim ValiSetPointer(DataGes, outanz)       'Labeling of elements in ValiSetResults
            ReDim ValiSetCount(outanz)                  'How often correct valides
            ReDim ValiSetKorr(outanz)                   'Correlation koefficients
            ReDim ValiSetRelErr(outanz)                 'Absolut errors
            ReDim ValiSetPointer(DataGes, outanz)
            ReDim ValiSetAkoeff(outanz)
            ReDim ValiSetBkoeff(outanz)

            ReDim akoef(outanz)
            ReDim bkoef(outanz)
            ReDim relerrtest(outanz)

            For i = 1 To outanz
                ValiSetCount(i) = 0
                ValiSetKorr(i) = 0
                ValiSetRelErr(i) = 0
            Next i
            'Auswertung des Valiset's

            For k = 1 To DataGes
                ' The forward pass uses every mapped input, even empty ones. The check below
                ' decides whether the row counts for each output.
                For i = 1 To inpanz
                    j = inpzuord(i)
                    ystr(i) = Data(k, j)
                Next i
                setinput(ystr, x)
                xscale(x, z3)
                Propagate(z3, z)
                yrescale(z, zz10)
                SetOutput(zz10, ystrout)

                For j = 1 To outanz
                    l3 = outzuord(j)
                    ' A row counts for output j only if its target is non-empty and every input
                    ' linked to j through iozuordnung is non-empty. Unlinked inputs may be empty.
                    If Data(k, l3) <> "" Then
                        m1 = 1
                        For h = 1 To inpanz
                            If Data(k, inpzuord(h)) = "" And iozuordnung(j, h) > 0 Then m1 = 0
                        Next h
                    Else
                        m1 = 0
                    End If
                    If m1 = 1 Then
                        ValiSetCount(j) += 1
                        l3 = outzuord(j)
                        ValiSetResults(ValiSetCount(j), 2 * j - 1) = Data(k, l3)
                        ValiSetResults(ValiSetCount(j), 2 * j) = ystrout(j)
                        ' For class outputs, ValiSetKorr first counts exact string matches and is
                        ' turned into a hit rate later.
                        If clnum(l3) > 0 And ystrout(j) = Data(k, l3) Then ValiSetKorr(j) = ValiSetKorr(j) + 1
                        ValiSetPointer(ValiSetCount(j), j) = k
                    End If
                Next
            Next
            ' The two vectors are reused for each output. Only the first ValiSetCount(j) entries
            ' are rewritten, so that count is passed to korrel and ausgleichsgerade.
            Dim v1, v2 As Single
            Dim ausgvek1(), ausgvek2() As Double
            ReDim ausgvek1(DataGes)
            ReDim ausgvek2(DataGes)
            For j = 1 To outanz
                l3 = outzuord(j)
                ValiSetRelErr(j) = 0
                If clnum(l3) = 0 Then
                    For k = 1 To ValiSetCount(j)
                        ' The implicit String-to-Single conversion relies on Option Strict Off.
                        ' Non-numeric text throws, which lands in the Catch and makes the function
                        ' return False.
                        v1 = ValiSetResults(k, 2 * j - 1)
                        v2 = ValiSetResults(k, 2 * j)
                        ValiSetRelErr(j) = ValiSetRelErr(j) + Math.Abs(v1 - v2)
                        ausgvek1(k) = v1
                        ausgvek2(k) = v2
                    Next k
                    korrel(ValiSetCount(j), ausgvek1, ausgvek2, ValiSetKorr(j))
                    ausgleichsgerade(ValiSetCount(j), ausgvek1, ausgvek2, ValiSetAkoeff(j), ValiSetBkoeff(j))

                    ' The mean absolute error is then expressed as a percentage of the column's
                    ' max minus min. Example: a mean of 2 over a range of 0..50 gives 4. -100
                    ' marks an output with no counted rows.
                    If ValiSetCount(j) > 0 Then
                        ValiSetRelErr(j) = ValiSetRelErr(j) / ValiSetCount(j)
                    Else
                        ValiSetRelErr(j) = -100
                    End If
                    If ValiSetCount(j) > 0 Then ValiSetRelErr(j) = 100 * ValiSetRelErr(j) / (max(outzuord(j)) - min(outzuord(j)))
                Else
                    ' For class outputs this is the fraction of exact hits, from 0 to 1. -200
                    ' marks an output with no counted rows.
                    If ValiSetCount(j) > 0 Then
                        ValiSetKorr(j) = ValiSetKorr(j) / ValiSetCount(j)
                    Else
                        ValiSetKorr(j) = -200
                    End If
                End If
            Next j

            CorrectExe = True

        Catch
            ' Any exception sets errmes and returns False. Arrays keep whatever they held when the
            ' exception occurred.
            errmes = All_Labels(3810, Language)
        End Try
        Return CorrectExe
    End Function

    Public ReadOnly Property NormInfluence(ByVal i As Integer, ByVal j As Integer) As Single
        Get
            Dim n1 As Integer
            Dim n2 As Integer
            Dim r1 As Single

            ' n1 is the source input of node i. For a class input, the influences of all nodes fed
            ' by n1 are summed, divided by InputClNum(n1), and the mean is subtracted. Example:
            ' 0.6, 0.3 and 0.0 with three classes give a mean of 0.3, so the first node returns
            ' 0.3. For continuous inputs r1 stays 0.
            n1 = InputNodeInput(i)
            If InputClNum(n1) > 0 Then
                r1 = 0
                For n2 = 1 To InputNodeCount
                    If InputNodeInput(n2) = n1 Then r1 += Influence(n2, j)
                Next n2
                r1 = r1 / InputClNum(n1)
            End If
            NormInfluence = Influence(i, j) - r1

        End Get
    End Property

    Public ReadOnly Property NormInfluenceAbs(ByVal i As Integer, ByVal j As Integer) As Single
        Get
            Dim n1 As Integer

            ' Class inputs return the absolute centred influence. Continuous inputs return
            ' InfluenceAbs directly.
            n1 = InputNodeInput(i)
            If InputClNum(n1) > 0 Then
                NormInfluenceAbs = Math.Abs(NormInfluence(i, j))
            Else
                NormInfluenceAbs = InfluenceAbs(i, j)
            End If

        End Get
    End Property

    Public Sub BatchModeExecution(ByVal CobFile As String)
        Dim reader1 As System.IO.StreamReader
        Dim rstr As String

        ' Stores each line in BefehlsPuffer from index 1, growing the buffer by one slot per line.
        ' Because Do…Loop Until reads once before testing EndOfStream, at least one entry is
        ' stored.
        reader1 = New System.IO.StreamReader(CobFile)
        BefehlsAnzahl = 0
        Do
            BefehlsAnzahl += 1
            ReDim Preserve BefehlsPuffer(BefehlsAnzahl)
            ' The previous stored entry decides the cleaning. After "!path" or "!application",
            ' tabs become spaces and the ends are trimmed; every other line goes through trimm.
            rstr = reader1.ReadLine
            ' The values of !path and !application keep their case: file names are case-sensitive under Mono.
            If BefehlsAnzahl > 1 AndAlso (BefehlsPuffer(BefehlsAnzahl - 1) = "!path" Or BefehlsPuffer(BefehlsAnzahl - 1) = "!application") Then rstr = Trim(Replace(rstr, Chr(9), " ")) Else trimm(rstr)
            BefehlsPuffer(BefehlsAnzahl) = rstr
        Loop Until reader1.EndOfStream
        reader1.Close()

        ' NextCommand reads from Befehlspos, and each call must advance it or this loop never
        ' ends.
        Befehlspos = 1
        ' Stops once NextCommand has moved past the last token, so the last command runs too.
        Do
            NextCommand()
        Loop Until Befehlspos > BefehlsAnzahl

    End Sub

End Class
