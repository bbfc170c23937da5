' Scores the inputs of the shared network model1.Netz1, disconnects some of them from its outputs,
' and after retraining copies the network's results into public arrays. SwitchOff has the network
' recompute its node influences and folds them per input and per output through CalcInfluence. It
' then ranks inputs with Sorter and zeroes entries of Netz.NNIOZuordnung, skipping pairs marked in
' InpOptForm.IOFix. SwitchOff does not retrain; Learn runs training, and GetPerformanceValues then
' copies per-output errors, correlations, set sizes and the connection matrix. The arrays are used
' from index 1; slot 0 stays unused.
Imports Accord
Imports NNTool_2024.MainModule


Public Class InputOptimizer

    ''' <summary>
    ''' Datenfeld für den normierten Einfluss der Inputs auf die Outputs
    ''' </summary>
    Public NormInfluence(,) As Double
    ''' <summary>
    ''' Node-level absolute influences copied from the network, with rows for input nodes and
    ''' columns for output nodes, as in NormInfluence.
    ''' </summary>
    Public NormInfluenceAbs(,) As Double
    ''' <summary>
    ''' Influence folded to one row per input parameter (1..InputCount). After CalcInfluence,
    ''' columns 1..OutputCount hold one value per output, and any columns beyond that keep
    ''' node-level values from the first pass.
    ''' </summary>
    Public NormInfluenceAbsParameter(,) As Double
    ''' <summary>
    ''' Holds the scores for each input and the index order Sorter returns for them; SwitchOff walks
    ''' SortPointer from its last entry back toward its first.
    ''' </summary>
    Dim SortPointer() As Integer
    Dim SortField() As Single
    Dim SwitchOffByAbs As Boolean = True

    ''' <summary>
    ''' Per-output test results of the last Learn, filled by GetPerformanceValues and reallocated on
    ''' each call.
    ''' </summary>
    Public TestErr() As Double
    Public TestCorr() As Double
    Public TestSetCounts() As Integer

    Public LernErr() As Double
    Public LernCorr() As Double
    Public LernSetCounts() As Integer

    ''' <summary>
    ''' When False, Learn runs training with LernenUnVisible set.
    ''' </summary>
    Public Lernverlauf As Boolean = False

    ''' <summary>
    ''' Snapshot of Netz.NNIOZuordnung, laid out as (output, input), taken after each Learn; 0 marks
    ''' a disconnected pair.
    ''' </summary>
    Public IOZuordnung(,) As Integer

    ''' <summary>
    ''' Chooses the SwitchOff mode: False cuts inputs separately for each output, True cuts whole
    ''' inputs from every output at once.
    ''' </summary>
    Public TotalSwitchOff As Boolean = False
    ''' <summary>
    ''' Weights for an input's strongest correlation with another connected input and for its share
    ''' of all data records; both add to the ranking score.
    ''' </summary>
    Public InputCorrGew As Double = 0
    Public DataCountGew As Double = 0
    Dim MaxInfluence() As Double
    ''' <summary>
    ''' For each output, how many inputs were disconnected when the last Learn finished.
    ''' </summary>
    Public ASwitchedOff() As Integer
    Public MinSwitchOff As Integer = 0
    ''' <summary>
    ''' Stored in InpOptForm.IOSwitchOffHistory for each connection that SwitchOff actually removes,
    ''' so the history shows which round cut it.
    ''' </summary>
    Public SwitchOffStep As Integer

    ''' <summary>
    ''' Sizes the influence arrays to the network's node counts, and IOZuordnung to outputs by
    ''' inputs. model1.Netz1 must already exist when this runs.
    ''' </summary>
    Public Sub New()
        Dim Netz As NNToolNet
        Netz = model1.Netz1

        ReDim NormInfluence(Netz.InputNodeCount, Netz.OutputNodeCount)
        ReDim NormInfluenceAbs(Netz.InputNodeCount, Netz.OutputNodeCount)
        ReDim NormInfluenceAbsParameter(Netz.InputNodeCount, Netz.OutputNodeCount)
        ReDim IOZuordnung(Netz.OutputCount, Netz.InputCount)
        Netz = Nothing
    End Sub

    Public Sub SwitchOff(ByVal SwitchOffCount As Integer)
        Dim i As Integer
        Dim j As Integer
        Dim h As Integer
        Dim k As Integer
        Dim CorrParentMaxAbs As Double
        Dim CorrParent As Double
        Dim CountParent As Double
        Dim ZugeschaltetVorher As Integer
        Dim SwitchOffCountErw As Integer
        Dim Count As Integer
        Dim Netz As NNToolNet
        Dim maxIndex As Integer
        Dim Abgeschaltet As Boolean

        ' Influences are recomputed on every call, so the ranking reflects the current
        ' connections. CalcInfluence must come after CalcInfluencesF because it copies the arrays
        ' that call fills.
        model1.Netz1.EinflussAnalyseSetpoint = False
        model1.Netz1.CalcInfluencesF()
        mdi.Refresh()
        CalcInfluence()

        Netz = model1.Netz1
        ReDim SortPointer(Netz.InputCount)
        ReDim SortField(Netz.InputCount)

        If TotalSwitchOff = False Then
            For j = 1 To Netz.OutputCount
                For i = 1 To Netz.InputCount
                    ' Correlation is measured only against other inputs still connected to output
                    ' j, so partners that have already been cut add nothing.
                    CorrParentMaxAbs = 0
                    For k = 1 To Netz.InputCount
                        If k <> i And Netz.NNIOZuordnung(j, k) > 0 Then
                            CorrParent = Math.Abs(InpOptForm.CrossCorrMatrix(Netz.InputParentIndex(i), Netz.InputParentIndex(k)))
                            If CorrParent > CorrParentMaxAbs Then
                                CorrParentMaxAbs = CorrParent
                            End If
                        End If
                    Next
                    ' Share of all records that belong to this input's parent; for example, 300 of
                    ' 1200 gives 0.25.
                    CountParent = Netz.NNAnzahl(Netz.InputParentIndex(i)) / Netz.NNDatages
                    ' Influence is weighted by 10. With both weights at 0, the ranking rests on
                    ' influence alone. Example: influence 0.05, correlation 0.9 and InputCorrGew
                    ' 0.1 give 0.5 + 0.09 = 0.59.
                    SortField(i) = 10 * NormInfluenceAbsParameter(i, j) + InputCorrGew * CorrParentMaxAbs + DataCountGew * CountParent
                Next
                NNToolNet.Sorter(SortField, Netz.InputCount, 0, 0, SortPointer)

                ZugeschaltetVorher = 0
                Count = 0
                For i = 1 To Netz.InputCount
                    If InpOptForm.IOFix(j, i) = 1 Then
                        Count = Count + 1
                    End If
                    If Netz.NNIOZuordnung(j, i) = 0 Then
                        ZugeschaltetVorher = ZugeschaltetVorher + 1
                    End If
                Next
                ' The walk below counts every unfixed input it passes, including ones already cut,
                ' so the target is raised by the number already cut. Example: 6 inputs,
                ' SwitchOffCount 2 and 1 already cut give 3; any result of 6 or more is capped at
                ' 5.
                SwitchOffCountErw = SwitchOffCount + ZugeschaltetVorher
                If SwitchOffCountErw >= Netz.InputCount Then
                    SwitchOffCountErw = Netz.InputCount - 1
                End If
                Count = 0
                For h = 1 To Netz.InputCount
                    maxIndex = SortPointer(Netz.InputCount + 1 - h)
                    If InpOptForm.IOFix(j, maxIndex) = 0 Then
                        ' The history is stamped only for connections that were still live, so
                        ' stamps from earlier rounds are kept.
                        If Netz.NNIOZuordnung(j, maxIndex) > 0 Then
                            InpOptForm.IOSwitchOffHistory(j, maxIndex) = SwitchOffStep
                        End If
                        Netz.NNIOZuordnung(j, maxIndex) = 0
                        Count = Count + 1
                    End If
                    If Count = SwitchOffCountErw Then Exit For
                Next
            Next
        End If

        If TotalSwitchOff = True Then

            ' For each input, the largest folded influence over all outputs, starting from 0.
            ReDim MaxInfluence(Netz.InputCount)
            For i = 1 To Netz.InputCount
                MaxInfluence(i) = 0
                For j = 1 To Netz.OutputCount
                    If NormInfluenceAbsParameter(i, j) > MaxInfluence(i) Then
                        MaxInfluence(i) = NormInfluenceAbsParameter(i, j)
                    End If
                Next
            Next

            For i = 1 To Netz.InputCount
                CorrParentMaxAbs = 0
                For k = 1 To Netz.InputCount
                    ' In this mode, correlation is measured only against inputs connected to
                    ' output 1.
                    If k <> i And Netz.NNIOZuordnung(1, k) > 0 Then
                        CorrParent = Math.Abs(InpOptForm.CrossCorrMatrix(Netz.InputParentIndex(i), Netz.InputParentIndex(k)))
                        If CorrParent > CorrParentMaxAbs Then
                            CorrParentMaxAbs = CorrParent
                        End If
                    End If
                Next
                CountParent = Netz.NNAnzahl(Netz.InputParentIndex(i)) / Netz.NNDatages
                SortField(i) = 10 * MaxInfluence(i) + InputCorrGew * CorrParentMaxAbs + DataCountGew * CountParent
            Next

            NNToolNet.Sorter(SortField, Netz.InputCount, 0, 0, SortPointer)

            ' Takes the first SwitchOffCount ranked inputs still connected to some output where
            ' they aren't fixed, and disconnects them from every output where they aren't fixed.
            Count = 0
            For h = 1 To Netz.InputCount
                ' With SwitchOffCount 0 or less, the loop leaves before touching any connection.
                If Count >= SwitchOffCount Then Exit For
                maxIndex = SortPointer(Netz.InputCount + 1 - h)
                Abgeschaltet = False
                For j = 1 To Netz.OutputCount
                    If InpOptForm.IOFix(j, maxIndex) = 0 Then
                        If Netz.NNIOZuordnung(j, maxIndex) > 0 Then
                            InpOptForm.IOSwitchOffHistory(j, maxIndex) = SwitchOffStep
                            Abgeschaltet = True
                        End If
                        Netz.NNIOZuordnung(j, maxIndex) = 0
                    End If
                Next
                ' An input that was already cut everywhere, or that is fixed on every output, does
                ' not count toward SwitchOffCount.
                If Abgeschaltet Then Count = Count + 1
            Next
        End If
        Netz = Nothing
    End Sub

    ''' <summary>
    ''' Folds node-level influences into one value per input parameter and output. An input with
    ''' InputClNum 0 owns one node and keeps its absolute influence. A class-coded input owns
    ''' InputClNum consecutive nodes and gets max minus min of their signed influences; for example,
    ''' 0.2, -0.1 and 0.4 give 0.5. Outputs are then folded in place, with a class-coded output
    ''' taking the largest value over its nodes.
    ''' </summary>
    Private Sub CalcInfluence()
        Dim VariationsEinflussNormAbs As Double
        Dim Netz As NNToolNet
        Dim MaxReference As Double
        Dim MinReference As Double
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim ICount As Integer
        Dim OCount As Integer

        Netz = model1.Netz1

        For i = 1 To Netz.InputNodeCount
            For j = 1 To Netz.OutputNodeCount
                NormInfluence(i, j) = Netz.NormInfluence(i, j)
                NormInfluenceAbs(i, j) = Netz.NormInfluenceAbs(i, j)
            Next
        Next

        For j = 1 To Netz.OutputNodeCount
            ICount = 0
            For i = 1 To Netz.InputCount
                ' ICount must advance once per node so that each parameter reads exactly the nodes
                ' it owns in the network's layout.
                If Netz.InputClNum(i) = 0 Then
                    ICount = ICount + 1
                    VariationsEinflussNormAbs = NormInfluenceAbs(ICount, j)
                Else
                    MinReference = Double.MaxValue
                    MaxReference = Double.MinValue
                    For k = 1 To Netz.InputClNum(i)
                        ICount = ICount + 1
                        If NormInfluence(ICount, j) < MinReference Then
                            MinReference = NormInfluence(ICount, j)
                        End If
                        If NormInfluence(ICount, j) > MaxReference Then
                            MaxReference = NormInfluence(ICount, j)
                        End If
                    Next
                    VariationsEinflussNormAbs = Math.Abs(MaxReference - MinReference)
                End If
                NormInfluenceAbsParameter(i, j) = VariationsEinflussNormAbs
            Next
        Next

        ' Writing column j while reading columns OCount ≥ j works in place: each output consumes
        ' at least one node, so no later output reads a column that was already overwritten.
        For i = 1 To Netz.InputCount
            OCount = 0
            For j = 1 To Netz.OutputCount
                If Netz.OutputClNum(j) = 0 Then
                    OCount = OCount + 1
                    VariationsEinflussNormAbs = NormInfluenceAbsParameter(i, OCount)
                Else
                    MaxReference = Double.MinValue
                    For k = 1 To Netz.OutputClNum(j)
                        OCount = OCount + 1
                        If NormInfluenceAbsParameter(i, OCount) > MaxReference Then
                            MaxReference = NormInfluenceAbsParameter(i, OCount)
                        End If
                    Next
                    VariationsEinflussNormAbs = MaxReference
                End If
                NormInfluenceAbsParameter(i, j) = VariationsEinflussNormAbs
            Next
        Next

        Netz = Nothing
    End Sub

    ''' <summary>
    ''' Sets InpOptRun for the duration of training, then restores the flags and refreshes the main
    ''' window. GetPerformanceValues must run after StartLernen returns so that it reads the new
    ''' results.
    ''' </summary>
    Public Sub Learn()
        model1.InpOptRun = True
        If Lernverlauf = False Then
            model1.Netz1.LernenUnVisible = True
        End If
        model1.StartLernen()
        model1.Netz1.LernenUnVisible = False
        model1.InpOptRun = False
        mdi.Refresh()
        GetPerformanceValues()
    End Sub

    ''' <summary>
    ''' Reallocates every result array on each call, so values from an earlier round are gone unless
    ''' a caller kept them.
    ''' </summary>
    Private Sub GetPerformanceValues()

        Dim i As Integer
        Dim j As Integer
        Dim Netz As NNToolNet

        Netz = model1.Netz1

        ReDim TestErr(Netz.OutputCount)
        ReDim TestCorr(Netz.OutputCount)
        ReDim TestSetCounts(Netz.OutputCount)
        ReDim LernErr(Netz.OutputCount)
        ReDim LernCorr(Netz.OutputCount)
        ReDim LernSetCounts(Netz.OutputCount)
        ReDim ASwitchedOff(Netz.OutputCount)

        For j = 1 To Netz.OutputCount
            TestErr(j) = Netz.TestSetRelativeError(j)
            TestCorr(j) = Netz.TestSetCorrelation(j)
            TestSetCounts(j) = Netz.TestSetCounts(j)
            LernErr(j) = Netz.LernSetRelativeError(j)
            LernCorr(j) = Netz.LernSetCorrelation(j)
            LernSetCounts(j) = Netz.LernSetCounts(j)
        Next

        For j = 1 To Netz.OutputCount
            For i = 1 To Netz.InputCount
                IOZuordnung(j, i) = Netz.NNIOZuordnung(j, i)
            Next
        Next

        ' Counts the zeros in the connection matrix for each output, whether or not the pair is
        ' fixed.
        For j = 1 To Netz.OutputCount
            ASwitchedOff(j) = 0
            For i = 1 To Netz.InputCount
                If Netz.NNIOZuordnung(j, i) = 0 Then
                    ASwitchedOff(j) += 1
                End If
            Next
        Next

        Netz = Nothing

    End Sub

End Class
