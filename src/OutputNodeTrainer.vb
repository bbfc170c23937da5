' Trains a three-layer sigmoid network for one output node or a range of output nodes. It grows
' the hidden layer by doubling and picks the hidden size and pass count by test error or by
' cross-validation. Run copies settings and data from model1.Netz1 into instance arrays, calls a
' training driver, then shrinks the working arrays. Each driver splits rows (Define_TestSet,
' Set_Data), trains unit by unit (Lernen_Auto with vjOpt and wjOpt), scores the test rows
' (Evaluate) and appends the best weights to vSaveGesamt/wSaveGesamt. Multithreaded
' cross-validation gives each fold its own instance and thread.
Imports Accord.Statistics.Distributions
Imports System.Threading

Imports System.Math

Public Class OutputNodeTrainer

    ''' <summary>
    ''' Number of entries recorded in NetPerformance; reset to 0 before each size sweep and
    ''' incremented once per evaluated structure, so NetPerformance is used from index 1 to
    ''' NetStructuresCount.
    ''' </summary>
    Friend NetStructuresCount As Integer
    Friend NetPerformance() As NetPerformanceStructure
    ''' <summary>
    ''' One trainer per cross-validation fold, indexed from 1; the parent reads each fold's
    ''' Crossval_Performance column and Crossval_Test_Eval only after joining the matching thread in
    ''' All_Testsets_Tr.
    ''' </summary>
    Friend All_Testsets() As OutputNodeTrainer
    Friend All_Testsets_Tr() As Thread

    ''' <summary>
    ''' Receives progress strings through WorkingStatus; every write is wrapped in Try/Catch, so a
    ''' missing form costs only the status text and training goes on.
    ''' </summary>
    Public ParentForm As TrainingManagerForm

    ''' <summary>
    ''' Output node to train; a value above 0 makes the drivers handle only that node, while 0 lets
    ''' Steuerung_Auto loop over all l outputs.
    ''' </summary>
    Private OutAktTarget As Integer

    Private lstar As Integer
    Private p_save As Integer
    'Netz
    Private m As Integer
    Private l As Integer

    ''' <summary>
    ''' Per dataset row and output node: 0 keeps the row out entirely, 1 puts it in the learning
    ''' set, 2 in the test set. Define_TestSet rewrites the positive entries of one output per fold
    ''' and Delete_TestSet turns every 2 back into 1.
    ''' </summary>
    Friend LernTestMatrixKnoten(,) As Integer
    ''' <summary>
    ''' Per output node and input: 0 forces that input's weights to zero for the output's hidden
    ''' units, 2 lets the input feed only hidden unit 1, and any positive value also makes a missing
    ''' input drop the row in Set_Data modes 0 and 1.
    ''' </summary>
    Private IOKnotenZuordnung(,) As Integer
    'Trainingsdaten
    Private TestSetIn(,) As Double
    Private TestSetOutS() As Double
    Private TestSetOutI() As Double

    Private Net() As Double
    ''' <summary>
    ''' Ip holds scaled learning inputs with the bias in column mpb, Sig the hidden outputs per
    ''' learning row, S the targets mapped through Sigmi1, and Bf the current linear output sum of
    ''' Sig times w; all are indexed from 1 and sized in SetGlobals.
    ''' </summary>
    Private Ip(,) As Double
    Private Sig(,) As Double
    Private S(,) As Double
    Private Bf(,) As Double
    ''' <summary>
    ''' v holds input-to-hidden weights (mpb rows by hidden units) and w hidden-to-output weights;
    ''' vSave/wSave keep the best network of the current output, and the Gesamt pair holds the best
    ''' networks of all outputs side by side.
    ''' </summary>
    Private v(,) As Double
    Private w(,) As Double
    Private vSave(,) As Double
    Private wSave(,) As Double
    Friend vSaveGesamt(,) As Double
    Friend wSaveGesamt(,) As Double
    Friend TestSetIndex As Integer

    ''' <summary>
    ''' Best structure per output node; Korr starts at -2 and Err at 100000 in the drivers so the
    ''' first evaluated structure replaces them.
    ''' </summary>
    Friend BestNet() As BestNetStructure

    Private InpTransType() As Integer
    Private InpMin() As Double
    Private InpMax() As Double
    Private InpMittel() As Double
    Private InpStdAbw() As Double
    Private OutTransType() As Integer
    Private OutMin() As Double
    Private OutMax() As Double
    Private OutMittel() As Double
    Private OutStdAbw() As Double

    Private InpVekt() As Double
    Private OutVekt() As Double

    ''' <summary>
    ''' Scratch vectors shared by the training methods (Z residuals, Funk/Ableit sigmoid values and
    ''' slopes, Grad search direction, Valt/Vneu weight columns); as instance fields they tie one
    ''' instance to one training at a time.
    ''' </summary>
    Private Z() As Double
    Private SigAlt() As Double
    Private WAlt() As Double
    Private SigH() As Double
    Private Ableit() As Double
    Private Funk() As Double
    Private Hilf() As Double
    Private Grad() As Double
    Private Valt() As Double
    Private Vneu() As Double

    Private CrossVal_Modus As Integer
    Private CrossVal_Nfach As Integer
    Private CrossVal_Counter As Integer
    ''' <summary>
    ''' Learning and test row counts per output node, written by Set_Data and copied into BestNet.
    ''' </summary>
    Friend lsanz() As Integer
    Friend tsanz() As Integer

    Private Path As String
    Private ApplicationName As String


    Private Crossval_TestSet As Integer
    ''' <summary>
    ''' Number of (hidden size, pass count) variants in the grid; the counting and filling loops
    ''' walk the grid in the same order as training, so variant numbers line up with
    ''' NetzVarianten_Counter.
    ''' </summary>
    Private NetzVarianten As Integer
    Private Crossval_nfachMax As Integer
    Private NetzVarianten_Counter As Integer
    Private NetzVarianten_Best As Integer
    Private Best_Knoten As Integer
    Private Best_Iterationen As Integer
    Private Crossval_Anteil As Double
    Private Performance_Best As Double
    Private NetzVarianten_Knoten() As Integer
    Private NetzVarianten_Iterationen() As Integer
    ''' <summary>
    ''' Penalised test error per variant (row) and fold (column); its column count is
    ''' Crossval_nfachMax, which is the full dataset count for leave-one-out because the fold count
    ''' there is only known after counting eligible rows.
    ''' </summary>
    Friend Crossval_Performance(,) As Double
    Friend Crossval_Test_Eval(,) As Double
    Friend Crossval_Test_Output(,) As Double
    Private Crossval_MeanPerformance() As Double

    ''' <summary>
    ''' Copy of model1.Netz1.DataSetWeight; in Set_Data mode 2 and above a row is repeated this many
    ''' times in the learning or test arrays.
    ''' </summary>
    Private DatenSatzGewichte() As Integer

    Private datages, mpb, mpeins As Integer
    Private n, p, bias, ngesamt, lscount, tscount As Integer

    Private itmax, itMaxA, SchrittZus, MinInnere, MaxInnere, MinLern, MaxLern, StepLern As Integer

    ''' <summary>
    ''' Percent penalty per hidden unit: errors are compared as (1 + n*ErrorNodeW/100)*Err, so with
    ''' ErrorNodeW = 5 a 4-unit net has its error multiplied by 1.2.
    ''' </summary>
    Private ErrorNodeW As Double

    Private Weights, OutAkt As Integer

    ''' <summary>
    ''' Range of output columns updated together in the learning loops; every driver shown sets both
    ''' to OutAkt.
    ''' </summary>
    Private outanf, outend As Integer
    Private namenzeile As Integer
    ''' <summary>
    ''' Step length along the unit gradient in vjOpt; Lernen_Auto resets it to 1.0 before each
    ''' hidden unit, a failed step halves it and an accepted one doubles it.
    ''' </summary>
    Private faktor As Double
    Private xs() As Double
    Private ys() As Double

    Friend TrainMode As Integer
    ''' <summary>
    ''' Inclusive range of output nodes handled in TrainMode 1.
    ''' </summary>
    Friend InitialNode As Integer
    Friend FinalNode As Integer

    Private nGesamtOld As Integer
    ''' <summary>
    ''' Hidden-unit slots reserved in range mode: MaxInnerNodes per output node in the range.
    ''' </summary>
    Private nStar As Integer

    Private FirstThread As Boolean
    ''' <summary>
    ''' Separator placed between the fields of the progress strings sent to ParentForm.
    ''' </summary>
    Private SemiSpace As String = "       ;        "
    Private InfoSingleTestSet As Boolean


    ''' <summary>
    ''' Best result per output: hidden units n, passes Iter, test correlation Korr, test error Err
    ''' in percent of the output range, and learning/test row counts.
    ''' </summary>
    Friend Structure BestNetStructure
        Dim n As Integer
        Dim Iter As Integer
        Dim Korr As Double
        Dim Err As Double
        Dim LSCount As Integer
        Dim TSCount As Integer
    End Structure

    ''' <summary>
    ''' One record per evaluated structure; ErrWeight is Err with the hidden-unit penalty applied.
    ''' </summary>
    Friend Structure NetPerformanceStructure
        Dim n As Integer
        Dim Iter As Integer
        Dim Korr As Double
        Dim Err As Double
        Dim ErrWeight As Double
    End Structure


    ''' <summary>
    ''' Constructor for ONT with a fixed target output node
    ''' </summary>
    Public Sub New(OutputNodeNumber As Integer)
        ' TrainMode 0 makes Run use either Steuerung_Auto or the multithreaded cross-validation
        ' for this single node.
        OutAktTarget = OutputNodeNumber
        TrainMode = 0
        InfoSingleTestSet = True
    End Sub

    ''' <summary>
    ''' Constructor for ONT, optimizing a set (range) of output nodes [InitialOutputNodeNumber..FinalOutputNodeNumber]
    ''' </summary>
    Public Sub New(InitialOutputNodeNumber As Integer, FinalOutputNodeNumber As Integer)
        ' TrainMode 1 makes Run train each node from InitialNode to FinalNode in turn and store
        ' their hidden units in fixed blocks of the shared vSaveGesamt/wSaveGesamt.
        InitialNode = InitialOutputNodeNumber
        FinalNode = FinalOutputNodeNumber
        TrainMode = 1
        InfoSingleTestSet = False
        FirstThread = False
        If InitialNode = 1 Then FirstThread = True
    End Sub

    ''' <summary>
    ''' Multithreaded folds are used only for a single node with SchrittZus above 2 and a
    ''' cross-validation mode other than leave-one-out; every other case goes through
    ''' Steuerung_Auto. ReduceGlobals at the end frees the large working arrays but leaves BestNet,
    ''' NetPerformance and the Gesamt arrays in place.
    ''' </summary>
    Public Sub Run()
        SetGlobals()

        If SchrittZus > 2 And model1.Netz1.crossval_modus <> 2 And TrainMode = 0 Then
            Steuerung_CrossVal_MultiThreading()

        ElseIf TrainMode = 0 Then
            Steuerung_Auto()

        Else
            ' The combined arrays get MaxInnerNodes hidden slots per node, e.g. nodes 2 to 4 with
            ' MaxInnerNodes 8 give 24 slots. They are allocated here because Steuerung_Auto resets
            ' them only in TrainMode 0, so each node's results survive the next node.
            nStar = (FinalNode - InitialNode + 1) * model1.Netz1.MaxInnerNodes

            ReDim vSaveGesamt(mpb, nStar)
            ReDim wSaveGesamt(nStar, l)
            ReDim BestNet(l)
            ReDim Crossval_Test_Output(datages, l)

            For iaktTarget As Integer = InitialNode To FinalNode
                ' SetGlobals before each node restores n and p, which the previous node's training
                ' overwrote, and reallocates the working arrays.
                SetGlobals()
                OutAktTarget = iaktTarget
                OutAkt = iaktTarget
                Steuerung_Auto()
            Next iaktTarget
        End If

        ReduceGlobals()
    End Sub

    ''' <summary>
    ''' Copies network sizes, training limits, scaling parameters and the row and input assignment
    ''' tables from model1.Netz1 into this instance, so each trainer, including each fold thread,
    ''' works on its own arrays.
    ''' </summary>
    Private Sub SetGlobals()
        Dim n1, j, k, h As Integer

        With model1.Netz1
            m = .m
            l = .l
            n = .n
            p = .p
            bias = .Bias
        End With

        mpb = m + 1

        Weights = model1.Netz1.weights
        datages = model1.Netz1.datages
        itmax = model1.Netz1.itmax
        itMaxA = model1.Netz1.itmaxa
        MinInnere = model1.Netz1.MinInnerNodes
        MaxInnere = model1.Netz1.MaxInnerNodes
        MinLern = model1.Netz1.MinLernSteps
        MaxLern = model1.Netz1.MaxLernSteps
        StepLern = model1.Netz1.LernStepSize
        p_save = p
        ' Per-sample arrays are sized with the weighted row count datages_gew because Set_Data
        ' repeats rows by their weight; p is put back after the ReDims.
        p = model1.Netz1.datages_gew

        SchrittZus = model1.Netz1.schrittzus
        Path = model1.Netz1.path
        ApplicationName = model1.Netz1.applicationname

        mpeins = m + 1
        ErrorNodeW = model1.Netz1.ErrNodeW

        CrossVal_Modus = model1.Netz1.crossval_modus

        CrossVal_Nfach = model1.Netz1.crossval_nfach

        Crossval_TestSet = model1.Netz1.crossval_testset

        Crossval_Anteil = model1.Netz1.crossval_anteil

        ReDim LernTestMatrixKnoten(datages, l)
        ReDim IOKnotenZuordnung(l, mpb)


        ReDim TestSetIn(p, m)
        ReDim TestSetOutS(p)
        ReDim TestSetOutI(p)

        ReDim Net(n)
        ReDim v(mpb, n)
        ReDim w(n, l)
        ReDim xs(mpb)

        ReDim Ip(p, mpb)
        ReDim Sig(p, n)
        ReDim S(p, l)
        ReDim Bf(p, l)

        ReDim InpTransType(m)
        ReDim InpMin(m)
        ReDim InpMax(m)
        ReDim InpMittel(m)
        ReDim InpStdAbw(m)
        ReDim OutTransType(l)
        ReDim OutMin(l)
        ReDim OutMax(l)
        ReDim OutMittel(l)
        ReDim OutStdAbw(l)

        ReDim InpVekt(m)
        ReDim OutVekt(l)

        ReDim Z(p)
        ReDim SigAlt(p)
        ReDim WAlt(l)
        ReDim SigH(p)
        ReDim Ableit(p)
        ReDim Funk(p)
        ReDim Hilf(p)
        ReDim Grad(mpb)

        ReDim Valt(mpb)
        ReDim Vneu(mpb)

        ReDim lsanz(l)
        ReDim tsanz(l)

        ReDim ys(l)

        p = p_save

        For j = 1 To m
            InpTransType(j) = model1.Netz1.inptranstype(j)
            InpMin(j) = model1.Netz1.inpmin(j)
            InpMax(j) = model1.Netz1.inpmax(j)
            InpMittel(j) = model1.Netz1.inpmittel(j)
            InpStdAbw(j) = model1.Netz1.inpstdabw(j)
        Next j

        For j = 1 To l
            OutTransType(j) = model1.Netz1.outtranstype(j)
            OutMin(j) = model1.Netz1.outmin(j)
            OutMax(j) = model1.Netz1.outmax(j)
            OutMittel(j) = model1.Netz1.outmittel(j)
            OutStdAbw(j) = model1.Netz1.outstdabw(j)
        Next j

        For k = 1 To l
            For h = 1 To mpb
                IOKnotenZuordnung(k, h) = model1.Netz1.IOKnotenZuordnung(k, h)
            Next h
        Next k

        For k = 1 To datages
            For h = 1 To l
                LernTestMatrixKnoten(k, h) = model1.Netz1.LernTestMatrixKnoten(k, h)
            Next h
        Next k

        ReDim DatenSatzGewichte(datages)
        For n1 = 1 To datages
            DatenSatzGewichte(n1) = model1.Netz1.DataSetWeight(n1)
        Next n1


    End Sub
    ''' <summary>
    ''' Marks the test rows of fold CrossVal_Counter for output OutAkt: every positive entry is
    ''' reset to 1, then the chosen ones become 2; rows with 0 stay excluded, and ZaeIn counts
    ''' eligible rows only.
    ''' </summary>
    Private Sub Define_TestSet()
        Dim n1, m1, ZaeIn, ZaeOut, BlockAnfang, I3, ZwSumP, NarrBlock1, NarrBlock2 As Integer
        Dim rand As New System.Random()

        If CrossVal_Modus = 0 Then
            ' Mode 0 takes every CrossVal_Nfach-th eligible row: with 3 folds, fold 1 tests rows
            ' 1, 4, 7, 10 and fold 3 (remainder 0) tests rows 3, 6, 9.
            m1 = CrossVal_Counter
            If m1 = CrossVal_Nfach Then m1 = 0
            ZaeIn = 0

            For n1 = 1 To datages
                If LernTestMatrixKnoten(n1, OutAkt) > 0 Then
                    LernTestMatrixKnoten(n1, OutAkt) = 1
                    ZaeIn = ZaeIn + 1
                    If ZaeIn Mod CrossVal_Nfach = m1 Then LernTestMatrixKnoten(n1, OutAkt) = 2
                End If
            Next n1
        End If

        'Modus Speicherung alter Testsets. TestsetArray
        If CrossVal_Modus = 1 Then
            ZaeIn = 0
            For n1 = 1 To datages
                If LernTestMatrixKnoten(n1, OutAkt) > 0 Then
                    LernTestMatrixKnoten(n1, OutAkt) = 1
                    ZaeIn = ZaeIn + 1
                    ' Mode 1 picks each eligible row with probability Crossval_Anteil percent
                    ' using a new Random per call, so fold sizes vary and folds can overlap.
                    If 100.0 * rand.NextDouble() <= Crossval_Anteil Then LernTestMatrixKnoten(n1, OutAkt) = 2
                End If
            Next n1
        End If

        If CrossVal_Modus = 2 Then ' Leave One out
            ZaeIn = 0

            For n1 = 1 To datages
                If LernTestMatrixKnoten(n1, OutAkt) > 0 Then
                    LernTestMatrixKnoten(n1, OutAkt) = 1
                    ZaeIn = ZaeIn + 1
                    ' Mode 2 holds out only the CrossVal_Counter-th eligible row.
                    If ZaeIn = CrossVal_Counter Then LernTestMatrixKnoten(n1, OutAkt) = 2
                End If
            Next n1
        End If

        If CrossVal_Modus = 3 Then 'blocks
            ZwSumP = 0
            For n1 = 1 To datages
                If LernTestMatrixKnoten(n1, OutAkt) > 0 Then ZwSumP = ZwSumP + 1
            Next n1
            ' Mode 3 cuts the eligible rows into contiguous blocks, the first NarrBlock2 blocks
            ' taking one extra row; with 10 rows and 3 folds, NarrBlock1 = 3 and NarrBlock2 = 1,
            ' giving rows 1-4, 5-7 and 8-10.
            NarrBlock1 = ZwSumP \ CrossVal_Nfach
            NarrBlock2 = ZwSumP Mod CrossVal_Nfach
            I3 = CrossVal_Counter - 1
            If CrossVal_Counter > NarrBlock2 Then I3 = NarrBlock2

            Dim I4 As Integer = CrossVal_Counter
            If CrossVal_Counter > NarrBlock2 Then I4 = NarrBlock2

            ' I3 and I4 count the enlarged blocks before and up to this fold; for fold 2 above I3
            ' = I4 = 1, so BlockAnfang = 3 + 1 + 1 = 5 and ZaeOut = 6 + 1 = 7.
            BlockAnfang = (CrossVal_Counter - 1) * NarrBlock1 + 1 + I3
            ZaeOut = CrossVal_Counter * NarrBlock1 + I4

            m1 = CrossVal_Counter
            If m1 = CrossVal_Nfach Then m1 = 0
            ZaeIn = 0

            For n1 = 1 To datages
                If LernTestMatrixKnoten(n1, OutAkt) > 0 Then
                    LernTestMatrixKnoten(n1, OutAkt) = 1
                    ZaeIn = ZaeIn + 1
                    If ZaeIn >= BlockAnfang And ZaeIn <= ZaeOut Then LernTestMatrixKnoten(n1, OutAkt) = 2
                End If
            Next n1
        End If

    End Sub
    ''' <summary>
    ''' Returns every eligible row of OutAkt to the learning set before the final retrain on the
    ''' full data.
    ''' </summary>
    Private Sub Delete_TestSet()
        Dim n1 As Integer

        For n1 = 1 To datages
            If LernTestMatrixKnoten(n1, OutAkt) > 0 Then LernTestMatrixKnoten(n1, OutAkt) = 1
        Next n1
    End Sub

    ''' <summary>
    ''' Maps a target into [0.1, 0.9]: type 1 linearly over min..max, type 2 linearly in the log
    ''' (needs positive values), type 3 by a logistic around the mean with slope 1.6/StdAbw; other
    ''' types leave ysx unchanged. Type 1 with min 0 and max 10 turns 5 into 0.8*0.5 + 0.1 = 0.5.
    ''' </summary>
    Private Sub YScaleAuto(ByVal yx As Double, ByRef ysx As Double, OutAktX As Integer)
        Dim h As Double

        If OutTransType(OutAktX) = 1 Then ysx = 0.8 * (yx - OutMin(OutAktX)) / (OutMax(OutAktX) - OutMin(OutAktX)) + 0.1
        If OutTransType(OutAktX) = 2 Then ysx = 0.8 * (Log(yx) - Log(OutMin(OutAktX))) / (Log(OutMax(OutAktX)) - Log(OutMin(OutAktX))) + 0.1

        If OutTransType(OutAktX) = 3 Then
            Dim faktz As Double
            faktz = 1.6 / OutStdAbw(OutAktX)
            h = -faktz * (yx - OutMittel(OutAktX))
            ' The ±100 cut-off avoids overflow in Exp and returns the range limits directly.
            If h > 100.0 Then
                ysx = 0.1 : Exit Sub
            ElseIf h < -100.0 Then
                ysx = 0.9 : Exit Sub
            End If

            ysx = 0.8 / (1.0 + Exp(h)) + 0.1
        End If

    End Sub
    ''' <summary>
    ''' Applies the same three mappings to inputs 1..m, writing xs; other types leave xs(i) as it
    ''' was. A nonpositive value under log scaling shows a message box and uses the lower bound 0.1.
    ''' </summary>
    Private Sub xscale(ByVal inpvekt() As Double, ByRef xs() As Double)
        Dim i As Integer
        Dim faktx As Double
        Dim hx As Double

        For i = 1 To m
            Select Case InpTransType(i)
                Case 1
                    xs(i) = 0.8 * (inpvekt(i) - InpMin(i)) / (InpMax(i) - InpMin(i)) + 0.1
                Case 2
                    If inpvekt(i) <= 0.0 Then
                        MsgBox(All_Labels(3105, Language))
                        xs(i) = 0.1  'x=xmin
                    Else
                        xs(i) = 0.8 * (Log(inpvekt(i)) - Log(InpMin(i))) / (Log(InpMax(i)) - Log(InpMin(i))) + 0.1
                    End If
                Case 3
                    faktx = 1.6 / InpStdAbw(i)
                    hx = -faktx * (inpvekt(i) - InpMittel(i))
                    If hx > 100.0 Then
                        xs(i) = 0.1
                    ElseIf hx < -100.0 Then
                        xs(i) = 0.9
                    Else
                        xs(i) = 0.8 / (1.0 + Exp(hx)) + 0.1
                    End If
            End Select
        Next i

        ' With bias on, slot mpb is a constant 1 so row mpb of v acts as each hidden unit's
        ' offset; with bias off that slot keeps its earlier value.
        If bias = 1 Then xs(mpb) = 1.0
    End Sub
    ''' <summary>
    ''' Forward pass: hidden outputs Net are sigmoids of xs·v over all mpb slots, and each output is
    ''' a sigmoid of Net·w. Training fits S = Sigmi1(scaled target) with the linear sum Bf, so
    ''' applying Sigma here returns to the [0.1, 0.9] scale.
    ''' </summary>
    Private Sub Propagate(ByVal xs() As Double, ByRef ys() As Double)
        'E-Schicht -> H- Schicht
        Dim i, k As Integer
        Dim snet As Double


        ' With no hidden units ys is left as it was.
        If n <= 0 Then Exit Sub
        For i = 1 To n
            snet = 0.0
            For k = 1 To mpb
                snet = snet + xs(k) * v(k, i)
            Next k
            Net(i) = Sigma(snet)
        Next i

        'H- Schicht -> A-Schicht
        For i = 1 To l
            snet = 0.0
            For k = 1 To n
                snet = snet + Net(k) * w(k, i)
            Next k
            ys(i) = Sigma(snet)
        Next i
    End Sub
    ''' <summary>
    ''' Inverse of YScaleAuto; type 1 with min 0 and max 10 turns 0.5 back into 5. For type 3 the
    ''' value is first clamped to [0.10653, 0.89347], which keeps hilf positive and finite; at 0.9
    ''' or above hilf would be zero or negative and Log would give an infinite or NaN result.
    ''' </summary>
    Private Sub YRescaleAuto(ByVal ysx As Double, ByRef yx As Double, OutAktX As Integer)

        Select Case OutTransType(OutAktX)
            Case 1
                yx = (ysx - 0.1) * (OutMax(OutAktX) - OutMin(OutAktX)) / 0.8 + OutMin(OutAktX)
            Case 2
                yx = Exp((ysx - 0.1) * (Log(OutMax(OutAktX)) - Log(OutMin(OutAktX))) / 0.8 + Log(OutMin(OutAktX)))
            Case 3
                Dim faktor As Double
                Dim hilf As Double
                If ysx > 0.89347 Then ysx = 0.89347
                If ysx < 0.10653 Then ysx = 0.10653
                faktor = 1.6 / OutStdAbw(OutAktX)
                hilf = 0.8 / (ysx - 0.1) - 1.0
                yx = -Log(hilf) / faktor + OutMittel(OutAktX)
        End Select

    End Sub
    ''' <summary>
    ''' Network value for OutAkt in original units: scale inputs, forward pass, rescale; uses the
    ''' instance fields xs and ys as scratch.
    ''' </summary>
    Private Sub NNFunctionAuto(ByVal x() As Double, ByRef y As Double)
        xscale(x, xs)
        Propagate(xs, ys)
        YRescaleAuto(ys(OutAkt), y, OutAkt)
    End Sub
    ''' <summary>
    ''' Rebuilds Bf from scratch as the linear sum of hidden outputs times w for the active outputs;
    ''' Lernen_Auto updates Bf incrementally and calls this every 20 unit updates to bring it back
    ''' in line.
    ''' </summary>
    Private Sub Fresh()
        Dim h, j, k As Integer
        Dim su As Double


        For j = 1 To p
            For k = outanf To outend
                su = 0.0
                For h = 1 To n
                    su = su + Sig(j, h) * w(h, k)
                Next h
                Bf(j, k) = su
            Next k
        Next j
    End Sub
    ''' <summary>
    ''' Inverse sigmoid (logit), clamped to ±100 near 0 and 1 to match Sigma's cut-offs; 0.5 gives 0
    ''' and 0.9 gives about 2.197.
    ''' </summary>
    Private Function Sigmi1(ByVal x As Double) As Double

        If x < 1.0E-09 Then
            Sigmi1 = -100.0
        ElseIf x > 0.999999999 Then
            Sigmi1 = 100.0
        Else
            Sigmi1 = -Log(1.0 / x - 1.0)
        End If
    End Function
    ''' <summary>
    ''' Sigmoid value and slope, using σ' = σ(1 − σ) so no second Exp is needed.
    ''' </summary>
    Private Sub SigAbl(ByVal x As Double, ByRef y As Double, ByRef y1 As Double)

        y = Sigma(x)
        y1 = y * (1.0 - y)
    End Sub
    ''' <summary>
    ''' Logistic function; beyond ±100 it returns exactly 1 or 0 without calling Exp.
    ''' </summary>
    Private Function Sigma(ByVal x As Double) As Double
        If x > 100.0 Then
            Sigma = 1.0
        ElseIf x < -100.0 Then
            Sigma = 0.0
        Else
            Sigma = 1.0 / (1.0 + Exp(-x))
        End If
    End Function
    ''' <summary>
    ''' Builds the learning and test arrays for OutAkt from PTPData, where values above 1E30 mark
    ''' missing data. Learning rows go to Ip (scaled) and S (logit of the scaled target); test rows
    ''' keep raw inputs in TestSetIn and raw targets in TestSetOutS for Evaluate. At the end p
    ''' becomes the learning row count and Sig and Bf are rebuilt from the starting weights.
    ''' </summary>
    Private Sub Set_Data()
        Dim n1, n2, iw As Integer
        Dim i, h, j, k As Integer
        Dim ys As Double
        Dim ysx As Double
        Dim su As Double

        n = model1.Netz1.n
        i = 0
        lscount = 0
        tscount = 0
        ' Mode 0 sends every Testsetanteil-th usable row to the test set: with Testsetanteil 4,
        ' usable rows 4, 8, 12 are tested and the others learned.
        If model1.Netz1.schrittzus = 0 Then ' Reine Blockauftrennung
            For k = 1 To p
                For h = 1 To m
                    InpVekt(h) = model1.Netz1.PTPData(k, h)
                Next h
                ys = model1.Netz1.PTPData(k, m + OutAkt)
                If ys < 1.0E+30 Then
                    n1 = 1
                    For h = 1 To m
                        If InpVekt(h) > 1.0E+30 Then
                            ' A missing input drops the row when this output uses that input;
                            ' otherwise it is replaced by the input minimum.
                            If model1.Netz1.IOKnotenZuordnung(OutAkt, h) > 0 Then n1 = 0
                            If model1.Netz1.IOKnotenZuordnung(OutAkt, h) = 0 Then InpVekt(h) = model1.Netz1.inpmin(h)
                        End If
                    Next h

                    If n1 = 1 Then
                        i = i + 1
                        n2 = i Mod model1.Netz1.Testsetanteil
                        If n2 = 0 Then
                            tscount += 1
                            For h = 1 To m
                                TestSetIn(tscount, h) = InpVekt(h)
                            Next h
                            TestSetOutS(tscount) = ys
                        End If

                        If n2 <> 0 Then
                            lscount += 1
                            xscale(InpVekt, xs)
                            YScaleAuto(ys, ysx, OutAkt)
                            For h = 1 To mpb
                                Ip(lscount, h) = xs(h)
                            Next h
                            S(lscount, OutAkt) = Sigmi1(ysx)
                        End If
                    End If
                End If
            Next k
            tsanz(OutAkt) = tscount
            lsanz(OutAkt) = lscount
        End If

        ' Mode 1 collects all usable rows first, then moves the last lscount \ Testsetanteil of
        ' them to the front of TestSetIn: with 10 rows and Testsetanteil 4, rows 9 and 10 become
        ' the test set and rows 1-8 stay for learning. Ip also holds the tail rows, but p =
        ' lscount keeps training off them.
        If model1.Netz1.schrittzus = 1 Then ' Schrittweise Auftrennung, erst Testdaten dann Lerndaten
            For k = 1 To p
                For h = 1 To m
                    InpVekt(h) = model1.Netz1.PTPData(k, h)
                Next h
                ys = model1.Netz1.PTPData(k, m + OutAkt)
                n1 = 0
                If ys < 1.0E+30 Then
                    n1 = 1
                    For h = 1 To m
                        If InpVekt(h) > 1.0E+30 Then
                            If model1.Netz1.IOKnotenZuordnung(OutAkt, h) > 0 Then n1 = 0
                            If model1.Netz1.IOKnotenZuordnung(OutAkt, h) = 0 Then InpVekt(h) = model1.Netz1.inpmin(h)
                        End If
                    Next h
                    If n1 = 1 Then
                        lscount += 1
                        For h = 1 To m
                            TestSetIn(lscount, h) = InpVekt(h)
                        Next h
                        TestSetOutS(lscount) = ys
                        xscale(InpVekt, xs)
                        YScaleAuto(ys, ysx, OutAkt)
                        For h = 1 To mpb
                            Ip(lscount, h) = xs(h)
                        Next h
                        S(lscount, OutAkt) = Sigmi1(ysx)
                    End If
                End If
            Next k
            tscount = lscount \ model1.Netz1.Testsetanteil
            lscount = lscount - tscount
            tsanz(OutAkt) = tscount
            lsanz(OutAkt) = lscount
            For k = 1 To tscount
                For h = 1 To m
                    TestSetIn(k, h) = TestSetIn(lscount + k, h)
                    TestSetOutS(k) = TestSetOutS(lscount + k)
                Next h
            Next k
        End If


        ' Here LernTestMatrixKnoten decides: 2 for test, 1 for learning, 0 skipped. Missing inputs
        ' are always replaced by the minimum, and each row is repeated DataSetWeight times, so a
        ' weight of 0 leaves it out.
        If model1.Netz1.schrittzus >= 2 Then ' Keep Testsets and reseverd training sets
            For k = 1 To p
                For h = 1 To m
                    InpVekt(h) = model1.Netz1.PTPData(k, h)
                Next h
                ys = model1.Netz1.PTPData(k, m + OutAkt)
                If ys < 1.0E+30 Then    ' Replace missing input values by minimum input values
                    For h = 1 To m
                        If InpVekt(h) > 1.0E+30 Then InpVekt(h) = model1.Netz1.inpmin(h)
                    Next h

                    n1 = 0
                    n2 = LernTestMatrixKnoten(k, (OutAkt))

                    If n2 > 0 Then n1 = 1

                    If n2 = 2 Then
                        'Testset, add multiple DatasetWeights' to test set data
                        For iw = 1 To model1.Netz1.DataSetWeight(k)
                            tscount += 1
                            For h = 1 To m
                                TestSetIn(tscount, h) = InpVekt(h)
                            Next h
                            TestSetOutS(tscount) = ys
                        Next iw
                    End If

                    If n2 = 1 Then
                        'Lernset
                        For iw = 1 To model1.Netz1.DataSetWeight(k)
                            lscount += 1
                            xscale(InpVekt, xs)
                            YScaleAuto(ys, ysx, OutAkt)
                            For h = 1 To mpb
                                Ip(lscount, h) = xs(h)
                            Next h
                            S(lscount, OutAkt) = Sigmi1(ysx)
                        Next iw
                    End If
                End If
            Next k
            tsanz(OutAkt) = tscount
            lsanz(OutAkt) = lscount
        End If

        ' From here p counts only learning rows and bounds every training loop.
        p = lscount

        For i = 1 To mpb
            For h = 1 To n
                model1.Netz1.v(i, h) = 0.0F
                ' With Weights = -1 the local v starts at 1/(i*h), e.g. 0.5 for i = 1, h = 2;
                ' otherwise it keeps its values, zeros right after the drivers' ReDim.
                If Weights = -1 Then v(i, h) = 1.0 / (i * h)
            Next h
        Next i

        ' The active output weights start at zero, so Fresh yields Bf = 0 and the first residual
        ' equals S.
        For i = 1 To n
            w(i, OutAkt) = 0.0
        Next i

        ' Hidden outputs for every learning row under the starting v, used by Fresh and the first
        ' learning pass.
        For k = 1 To p
            For i = 1 To n
                su = 0.0
                For j = 1 To mpb
                    su = su + Ip(k, j) * v(j, i)
                Next j
                Sig(k, i) = Sigma(su)
            Next i
        Next k

        Fresh()

    End Sub
    ''' <summary>
    ''' Fits the input weights of hidden unit j against residual Z by maximising Phi = (Σσ·Z)²/Σσ²,
    ''' the drop in squared residual that the best single output weight gives. Grad is the exact
    ''' gradient of Phi, h·Σ(SigZwischen·Z − SigZwLs·σ)·σ'·x with h = 2·SigZwLs/SigZwischen². Trial
    ''' steps of length faktor along the unit gradient are halved until Phi does not fall.
    ''' Afterwards Sig(., j) is updated and w(j, lstar) set by least squares.
    ''' </summary>
    Private Sub vjOpt(ByVal j As Integer, ByVal lstar As Integer, ByRef walt() As Double, ByRef Sigalt() As Double)

        Dim snet, h, hh, SigZwischen, SigZwLs, Phi, Phiteta, PhiStern, d, deriv As Double
        Dim i, i1 As Integer
        Dim schrittok As Boolean

        For i = 1 To mpb
            Valt(i) = v(i, j)
        Next i

        Dim ak As Double = 1.0

        ' *** Schleife ueber maximale Iterationszahl ***
        For iti As Integer = 1 To itmax

            ' *** Bestimmung von S04 und S14 ***
            SigZwischen = 0.0
            SigZwLs = 0.0

            For i = 1 To p
                snet = 0.0
                For i1 = 1 To mpb
                    snet = snet + Ip(i, i1) * Valt(i1)
                Next i1
                SigAbl(snet, Funk(i), Ableit(i))
                SigZwischen = SigZwischen + Funk(i) * Funk(i)
                SigZwLs = SigZwLs + Funk(i) * Z(i)
            Next i

            ' When all sigmoid outputs are near zero Phi is undefined, so the search stops.
            If SigZwischen < 10.0 ^ -16 Then Exit For

            h = 2.0 * SigZwLs / (SigZwischen * SigZwischen)
            Phi = SigZwLs * SigZwLs / SigZwischen
            PhiStern = Phi
            Phiteta = Phi
            For i = 1 To p
                Hilf(i) = (SigZwischen * Z(i) - SigZwLs * Funk(i)) * Ableit(i)
            Next i

            ' *** Berechnung des Gradienten und seines Betrags ***
            hh = 0.0
            For i = 1 To mpb
                Grad(i) = 0.0
                For i1 = 1 To p
                    Grad(i) = Grad(i) + Hilf(i1) * Ip(i1, i)
                Next i1
                Grad(i) = Grad(i) * h
                hh = hh + Grad(i) * Grad(i)
            Next i
            hh = Sqrt(hh)

            ' *** falls Gradient klein, so ist min gefunden ***
            If hh < 10.0 ^ -9 Then

                ' A gradient below 1E-9 marks a stationary point: v(., j) is set to the starting
                ' column and the search ends.
                For i = 1 To mpb
                    v(i, j) = Valt(i)
                Next i
                Exit For
            End If

            ' *** Modifiziere Faktor solange, bis alter phi-
            ' *** Wert unterschritten ist ***
            Do
                If hh = 0.0 Then
                    MsgBox("Fehler Gradnorm =0")
                    Exit Sub
                End If

                d = faktor / hh
                For i = 1 To mpb
                    Vneu(i) = Valt(i) + d * Grad(i)
                Next i
                ' Masking by IOKnotenZuordnung keeps excluded inputs at zero weight in every trial
                ' point; the bias slot mpb is not masked.
                For i = 1 To m
                    If IOKnotenZuordnung(lstar, i) = 0 Then Vneu(i) = 0.0
                    If IOKnotenZuordnung(lstar, i) = 2 And j > 1 Then Vneu(i) = 0.0
                Next i

                SigZwischen = 0.0
                SigZwLs = 0.0
                For i = 1 To p
                    snet = 0.0
                    For i1 = 1 To mpb
                        snet = snet + Ip(i, i1) * Vneu(i1)
                    Next i1
                    SigH(i) = Sigma(snet)
                    SigZwischen = SigZwischen + SigH(i) * SigH(i)
                    SigZwLs = SigZwLs + SigH(i) * Z(i)
                Next i

                ' *** Falls Nenner null ***
                If SigZwischen = 0.0 Then Exit For
                Phiteta = SigZwLs * SigZwLs / SigZwischen
                deriv = Phiteta
                schrittok = True
                ' A trial that lowers Phi is rejected and the step halved; below 1E-9 the search
                ' gives up, restores the starting column and leaves the iteration loop.
                If Phiteta < Phi Then

                    schrittok = False
                    PhiStern = Phiteta
                    faktor = 0.5 * faktor
                    If faktor < 10.0 ^ -9 Then

                        ' *** kein Minimum gefunden, DomainError! ***
                        For i = 1 To mpb
                            v(i, j) = Valt(i)
                        Next i
                        Exit For
                    End If
                End If

            Loop Until schrittok

            ' *** Minimierung gefunden. ***
            ' *** Schrittweite modifizieren ***
            deriv = PhiStern - 2.0 * deriv + Phi

            ' deriv is the second difference PhiStern − 2·Phiteta + Phi of the three Phi values,
            ' and faktor is scaled by 1 + 0.5·(Phi − PhiStern)/deriv; a zero difference leaves
            ' faktor as it is.
            If deriv <> 0.0 Then faktor = faktor * (1.0 + 0.5 * (Phi - PhiStern) / deriv)

            ' *** Ausfuehrung eines Iterationsschrittes ***
            d = faktor / hh
            For i = 1 To mpb
                v(i, j) = Valt(i) + d * Grad(i)
            Next i

            For i = 1 To m
                If IOKnotenZuordnung(lstar, i) = 0 Then v(i, j) = 0.0
                If IOKnotenZuordnung(lstar, i) = 2 And j > 1 Then v(i, j) = 0.0
            Next i

            ' Doubling after an accepted step lets the next iteration try a longer step first.
            faktor = faktor * 2.0
        Next iti

        For i = 1 To m
            If IOKnotenZuordnung(lstar, i) = 0 Then v(i, j) = 0.0
            If IOKnotenZuordnung(lstar, i) = 2 And j > 1 Then v(i, j) = 0.0
        Next i

        ' *** Berechnung der Gewichte w -- j.te Hidden-Einheit - lstar.te A-Einheit ***

        Dim nenner As Double = 0.0
        Dim zaehler As Double = 0.0
        For i = 1 To p
            snet = 0.0
            For i1 = 1 To mpb
                snet = snet + Ip(i, i1) * v(i1, j)
            Next i1

            SigZwLs = Sigma(snet)
            Sig(i, j) = SigZwLs

            zaehler = zaehler + Z(i) * SigZwLs
            nenner = nenner + SigZwLs * SigZwLs
        Next i

        ' Least-squares weight for this unit alone, ΣZ·σ / Σσ²: Z = (1, 2) and σ = (0.5, 1) give
        ' (0.5 + 2)/(0.25 + 1) = 2.
        w(j, lstar) = zaehler / nenner
        ' *** Berechnung der anderen w aus j.ten Spalte ***
        For i1 = outanf To outend
            ' For the other outputs in outanf..outend the residual is rebuilt with their old
            ' weight and refitted against the new Sig column; Z is overwritten on the way.
            If i1 <> lstar Then
                zaehler = 0.0
                For i = 1 To p
                    Z(i) = S(i, i1) - Bf(i, i1) + walt(i1) * Sigalt(i)
                    zaehler = zaehler + Z(i) * Sig(i, j)
                Next i
                w(j, i1) = zaehler / nenner
            End If
        Next i1
    End Sub
    ''' <summary>
    ''' Refits only the output weights of hidden unit j by the same least-squares ratio as the end
    ''' of vjOpt, keeping its input weights; Sig(., j) must already match the current v.
    ''' </summary>
    Private Sub wjOpt(ByVal j As Integer, ByVal lstar As Integer, ByRef walt() As Double, ByRef sigalt() As Double)

        Dim i, i1 As Integer
        Dim abl, Sig2sum, schritt, snet As Double
        Sig2sum = 0.0
        schritt = 0.0

        ' *** Berechnung des Gradienten und seines Betrags ***
        For i = 1 To p
            abl = Sig(i, j)
            schritt = schritt + Z(i) * abl
            Sig2sum = Sig2sum + abl * abl
        Next i
        w(j, lstar) = schritt / Sig2sum

        ' *** Berechnung der anderen w aus j.ten Spalte ***
        For i1 = outanf To outend
            If i1 <> lstar Then
                schritt = 0.0
                For i = 1 To p
                    Z(i) = S(i, i1) - Bf(i, i1) + walt(i1) * sigalt(i)
                    schritt = schritt + Z(i) * Sig(i, j)
                Next i
                w(j, i1) = schritt / Sig2sum
            End If
        Next i1
    End Sub
    ''' <summary>
    ''' Pearson correlation of entries 1..n; zero spread in either series gives 0, and so does n = 0
    ''' because the sums stay zero.
    ''' </summary>
    Private Sub Korrelation(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByRef Korr As Double)
        Dim i As Integer
        Dim MeanX As Double = 0
        Dim MeanY As Double = 0
        Dim denomi, denomx, denomy, X1, Y1 As Double

        For i = 1 To n
            MeanX = MeanX + x(i)
            MeanY = MeanY + y(i)
        Next

        MeanX = MeanX / n
        MeanY = MeanY / n
        denomx = 0.0
        denomy = 0.0
        denomi = 0.0
        For i = 1 To n
            X1 = x(i) - MeanX
            Y1 = y(i) - MeanY
            denomx = denomx + X1 * X1
            denomy = denomy + Y1 * Y1
            denomi = denomi + X1 * Y1
        Next

        Korr = 0.0
        denomx = Sqrt(denomx * denomy)
        If denomx > 0.0 Then Korr = denomi / denomx
    End Sub
    ''' <summary>
    ''' Mean absolute difference of entries 1..n; with n = 0 the Double division yields NaN.
    ''' </summary>
    Private Sub mAbsFehler(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByRef Err As Double)
        Dim i As Integer
        Err = 0.0
        For i = 1 To n
            Err = Err + Math.Abs(x(i) - y(i))
        Next
        Err = Err / n
    End Sub

    ''' <summary>
    ''' Runs the network on the test rows and compares with the stored targets; Err is the mean
    ''' absolute error in percent of the output range, e.g. 0.5 over a range of 10 gives 5.
    ''' </summary>
    Private Sub Evaluate(ByRef Korr As Double, ByRef Err As Double)
        Dim i, j As Integer
        Dim ys As Double
        For i = 1 To tscount
            For j = 1 To m
                InpVekt(j) = TestSetIn(i, j)
                NNFunctionAuto(InpVekt, ys)
                TestSetOutI(i) = ys
            Next
        Next

        Korrelation(TestSetOutS, TestSetOutI, tscount, Korr)
        mAbsFehler(TestSetOutS, TestSetOutI, tscount, Err)

        Err = 100.0 * Err / (OutMax(OutAkt) - OutMin(OutAkt))
    End Sub

    ''' <summary>
    ''' Stores one test prediction per dataset row in column NetzVarianten_Counter, so it must run
    ''' before that counter advances. Test rows sit in TestSetOutI in dataset order, each repeated
    ''' by its weight, so InpZaehler takes the first copy and skips the rest: weights 2, 0, 1 on
    ''' three test rows read positions 1 and 3, and the weight-0 row gets OutMin.
    ''' </summary>
    Private Sub CrossVal_Evaluate()
        Dim i, j, k1, InpZaehler As Integer
        Dim ys As Double

        For i = 1 To tscount
            For j = 1 To m
                InpVekt(j) = TestSetIn(i, j)
            Next
            NNFunctionAuto(InpVekt, ys)
            TestSetOutI(i) = ys

        Next

        InpZaehler = 1
        For i = 1 To datages
            If LernTestMatrixKnoten(i, OutAkt) = 2 Then

                If DatenSatzGewichte(i) > 0 Then
                    Crossval_Test_Eval(i, NetzVarianten_Counter) = TestSetOutI(InpZaehler)
                    For k1 = 1 To DatenSatzGewichte(i)
                        InpZaehler = InpZaehler + 1
                    Next
                Else
                    Crossval_Test_Eval(i, NetzVarianten_Counter) = OutMin(OutAkt)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the chosen cross-validation predictions to the .cvt file under path, one line per
    ''' eligible row, output after output; class outputs (OutputClNum &gt; 0) get eight decimals,
    ''' others Sformat with 4.
    ''' </summary>
    Private Sub Crossval_Test_Print()
        Dim i, j As Integer
        Dim OutString As String

        Dim binaer As Boolean

        With model1.Netz1
            Dim filename As String = .path + "\" + .applicationname + ".cvt"
            Dim writer As New System.IO.StreamWriter(filename)

            For j = 1 To l
                binaer = False
                If .OutputClNum(.OutputNodeOutput(j)) > 0 Then binaer = True
                For i = 1 To datages
                    If LernTestMatrixKnoten(i, j) > 0 Then
                        If binaer = True Then
                            OutString = Format$(Crossval_Test_Output(i, j), "0.00000000")
                        Else
                            OutString = Sformat(Crossval_Test_Output(i, j), 4)
                        End If
                        OutString = Str(OutString)
                        writer.WriteLine(OutString)
                    End If
                Next
            Next j

            writer.Close()

        End With
    End Sub
    ''' <summary>
    ''' Snapshots the current network as the best for OutAkt: all of v, but in wSave only the OutAkt
    ''' column, the others zeroed, so once merged into wSaveGesamt these hidden units feed only
    ''' their own output.
    ''' </summary>
    Private Sub Save_Net()

        ' Speichern der optimalen Parameter
        Dim i, j As Integer
        For i = 1 To mpb
            For j = 1 To n
                vSave(i, j) = v(i, j)
            Next j
        Next i

        For i = 1 To n
            For j = 1 To l
                wSave(i, j) = 0.0
            Next j
            wSave(i, OutAkt) = w(i, OutAkt)
        Next i
    End Sub
    ''' <summary>
    ''' Appends the best nBest hidden units of OutAkt to the combined network.
    ''' </summary>
    Private Sub Save_NetGesamt(ByVal nBest As Integer)

        Dim j, k As Integer
        Dim oldv(,), oldw(,) As Double

        ' Grows the combined arrays by nBest units: with ngesamt 0 and nBest 4 columns 1-4 are
        ' filled, and a following output with nBest 2 fills 5-6. Old contents go through
        ' temporaries because ReDim Preserve can only resize the last dimension and wSaveGesamt
        ' grows in its first.
        If TrainMode = 0 Then 'optimization of a single Output Node
            ' neue Netzwerk kann "besser" sein als frueher "schlechtestes" Netzwerk. Daher groessere Struktur anlegen
            nGesamtOld = ngesamt

            ReDim oldv(mpb, nGesamtOld)
            ReDim oldw(nGesamtOld, l)

            For j = 1 To mpb
                For k = 1 To nGesamtOld
                    oldv(j, k) = vSaveGesamt(j, k)
                Next k
            Next j

            For j = 1 To nGesamtOld
                For k = 1 To l
                    oldw(j, k) = wSaveGesamt(j, k)
                Next k
            Next j

            ngesamt = nGesamtOld + nBest

            ' nach kopieren der daten auf "alten" groesseren Netzwerk, Zwischenstruktur wieder anpassen

            ReDim vSaveGesamt(mpb, ngesamt)
            ReDim wSaveGesamt(ngesamt, l)

            For j = 1 To mpb
                For k = 1 To nGesamtOld
                    vSaveGesamt(j, k) = oldv(j, k)
                Next k
            Next j

            For j = 1 To nGesamtOld
                For k = 1 To l
                    wSaveGesamt(j, k) = oldw(j, k)
                Next k
            Next j

            For j = 1 To mpb
                For k = 1 To nBest
                    vSaveGesamt(j, nGesamtOld + k) = vSave(j, k)
                Next k
            Next j

            For j = 1 To nBest
                For k = 1 To l
                    wSaveGesamt(nGesamtOld + j, k) = wSave(j, k)
                Next k
            Next j
            Return
        End If


        ' Range mode writes into a fixed block of MaxInnerNodes slots per node: InitialNode 3,
        ' OutAkt 5 and MaxInnerNodes 8 give offset 16, so the units land from slot 17 on.
        nGesamtOld = (OutAkt - InitialNode) * model1.Netz1.MaxInnerNodes

        For j = 1 To mpb
            For k = 1 To nBest
                vSaveGesamt(j, nGesamtOld + k) = vSave(j, k)
            Next k
        Next j

        For j = 1 To nBest
            For k = 1 To l
                wSaveGesamt(nGesamtOld + j, k) = wSave(j, k)
            Next k
        Next j

    End Sub

    ''' <summary>
    ''' Runs itMaxA passes of unit-by-unit fitting, continuing from the weights left by the last
    ''' call. Each pass refits every hidden unit's input and output weights with vjOpt, then runs
    ''' five sweeps of output-only refits with wjOpt. Before each unit Z is the target minus the
    ''' output sum without that unit, and afterwards Bf is corrected by the unit's change instead of
    ''' being rebuilt.
    ''' </summary>
    Private Sub Lernen_Auto()
        Dim ao, SigSum, aa, bb As Double
        Dim i, j, k, k1, i1, LernFach As Integer
        Dim ErrZaehler As Integer

        ' Berechnung von S0 und S1
        SigSum = 0.0

        For i = 1 To p
            aa = 0.0
            For j = outanf To outend
                aa = aa + S(i, j) * S(i, j)
            Next j
            SigSum = SigSum + aa
        Next i

        ErrZaehler = 0

        For k = 1 To itMaxA   'itmaxa
            For j = 1 To n     'lernen der Gewichte nur zwischen hidden unit und dem betrachteten output unit
                ' faktor restarts at 1.0 for every unit, so a small step from one unit does not
                ' carry over to the next.
                faktor = 1.0
                i = OutAkt
                For k1 = outanf To outend
                    WAlt(k1) = w(j, k1)
                Next
                For i1 = 1 To p
                    SigAlt(i1) = Sig(i1, j)
                    ' Z = S − Bf + w·σ: the residual with unit j's own contribution added back,
                    ' i.e. what unit j alone should fit.
                    Z(i1) = S(i1, i) - Bf(i1, i) + WAlt(i) * SigAlt(i1)
                Next i1

                vjOpt(j, i, WAlt, SigAlt)

                ' Berechnung von Si0 und Si1
                ao = 0.0
                For i1 = 1 To p
                    For k1 = outanf To outend
                        ' Bf += w_new·σ_new − w_old·σ_old keeps Bf equal to the full sum without a
                        ' pass over all units.
                        Bf(i1, k1) = Bf(i1, k1) + (w(j, k1) * Sig(i1, j) - WAlt(k1) * SigAlt(i1))
                    Next k1

                    ' Gewichtete Fehlerquotienten Q
                    aa = 0.0
                    For k1 = outanf To outend
                        bb = S(i1, k1) - Bf(i1, k1)
                        aa = aa + bb * bb
                    Next k1
                    ao = ao + aa
                Next i1

                Dim q As Double = Sqrt(ao / SigSum)

                ErrZaehler = ErrZaehler + 1
                ' Every 20 unit updates Fresh rebuilds Bf to limit drift from the incremental
                ' updates; ErrZaehler counts across passes and both loops.
                If ErrZaehler = 20 Then
                    Fresh()
                    ErrZaehler = 0
                End If

            Next j

            LernFach = 1

            ' Five wjOpt sweeps per pass; the Do loop body runs at least once.
            Do
                For j = 1 To n
                    i = OutAkt
                    For k1 = outanf To outend
                        WAlt(k1) = w(j, k1)
                    Next k1

                    For i1 = 1 To p
                        SigAlt(i1) = Sig(i1, j)
                        Z(i1) = S(i1, i) - Bf(i1, i) + WAlt(i) * SigAlt(i1)
                    Next i1

                    wjOpt(j, i, WAlt, SigAlt)

                    ' Berechnung von Si0 und Si1
                    ao = 0.0
                    For i1 = 1 To p
                        For k1 = outanf To outend
                            Bf(i1, k1) = Bf(i1, k1) + (w(j, k1) * Sig(i1, j) - WAlt(k1) * SigAlt(i1))
                        Next k1

                        ' Gewichtete Fehlerquotienten Q
                        aa = 0.0
                        For k1 = outanf To outend
                            bb = S(i1, k1) - Bf(i1, k1)
                            aa = aa + bb * bb
                        Next k1
                        ao = ao + aa

                    Next i1
                    Dim q As Double = Sqrt(ao / SigSum)

                    ErrZaehler = ErrZaehler + 1
                    If ErrZaehler = 20 Then
                        Fresh()
                        ErrZaehler = 0
                    End If

                Next j

                LernFach = LernFach + 1

            Loop Until LernFach > 5

        Next k

    End Sub


    ''' <summary>
    ''' Chooses hidden size and pass count for the target output(s). Without cross-validation
    ''' (SchrittZus below 3) it trains on the Set_Data split, starting at MinInnere units and
    ''' doubling, scores after MinLern passes and after each further StepLern up to MaxLern, and
    ''' keeps the best by penalised error. With SchrittZus 3 it runs the same grid on every fold,
    ''' averages the penalised errors per variant and retrains the best variant on all rows.
    ''' </summary>
    Private Sub Steuerung_Auto()
        Dim CurCorr, CurErr As Double
        Dim ErrQuadNodeW As Double
        Dim i, j, ErrorCount As Integer
        Dim form2 As New ProgressForm()

        ' In range mode Run allocates these results and they must survive across nodes, so they
        ' are reset here only for a single node.
        If TrainMode = 0 Then
            ReDim vSaveGesamt(mpb, 0)
            ReDim wSaveGesamt(0, l)
            ReDim BestNet(l)
        End If

        ReDim vSave(mpb, n)
        ReDim wSave(n, l)

        Dim nSave As Integer
        ngesamt = 0    ' Zaehler für die Knoten in der versteckten Schicht des Optimierungsnetzwerks.

        nSave = n
        Dim p_save As Integer = p

        ' Version ohne cross-validation.  ############################
        If SchrittZus < 3 Then
            Dim anfang As Integer = 1
            Dim ende As Integer = l
            If OutAktTarget > 0 Then
                anfang = OutAktTarget
                ende = OutAktTarget
            End If

            ' TotalRuns sizes the progress percentage: MaxInnere 8 and MaxLern 30 give 15·30 =
            ' 450.
            Dim TotalRuns As Double = (2 * MaxInnere - 1) * MaxLern
            For iOutAkt As Integer = anfang To ende
                OutAkt = iOutAkt

                outanf = OutAkt
                outend = OutAkt

                BestNet(OutAkt).Korr = -2
                BestNet(OutAkt).Err = 100000

                p = p_save
                n = nSave
                ' Each output starts from zeroed arrays sized for nSave hidden units; since n
                ' doubles up to MaxInnere inside them, MaxInnere must not exceed nSave.
                ReDim v(mpb, n), w(n, l)

                Set_Data()

                BestNet(OutAkt).LSCount = lsanz(OutAkt)
                BestNet(OutAkt).TSCount = tsanz(OutAkt)

                ' Doubling n keeps the trained weights of the first units; the added units start
                ' from the weights and Sig columns Set_Data left for them.
                n = MinInnere
                NetStructuresCount = 0
                Dim ExecutionFinished As Double = 0
                Do
                    itMaxA = MinLern
                    ErrorCount = MinLern

                    Lernen_Auto()

                    Evaluate(CurCorr, CurErr)
                    ' ErrorNodeW 10 and n 4 give a factor of 1.4. A larger net replaces the best
                    ' only if its penalised error is lower, so against a 2-unit best with Err 10
                    ' (penalised 12) a 4-unit net needs Err below about 8.57.
                    ErrQuadNodeW = (1.0 + n * ErrorNodeW / 100.0) * CurErr
                    With BestNet(OutAkt)
                        If ErrQuadNodeW < (1.0 + .n * ErrorNodeW / 100.0) * .Err Then
                            .n = n
                            .Iter = ErrorCount
                            .Korr = CurCorr
                            .Err = CurErr
                            Save_Net()
                        End If
                    End With

                    NetStructuresCount += 1

                    ReDim Preserve NetPerformance(NetStructuresCount)
                    With NetPerformance(NetStructuresCount)
                        .n = n
                        .Iter = ErrorCount
                        .Korr = CurCorr
                        .Err = CurErr
                        .ErrWeight = ErrQuadNodeW
                    End With

                    ' Later Lernen_Auto calls add StepLern passes to weights already trained, so
                    ' ErrorCount is the cumulative pass count; the Do loop runs at least once.
                    itMaxA = StepLern

                    Do
                        ErrorCount += StepLern
                        Lernen_Auto()

                        Evaluate(CurCorr, CurErr)
                        ErrQuadNodeW = (1.0 + n * ErrorNodeW / 100.0) * CurErr
                        ExecutionFinished = ErrorCount
                        If n >= 2 Then
                            ' Passes done so far under the doubling schedule: n = 4 and ErrorCount
                            ' = 20 give (3·30 + 4·20)/450 ≈ 37.8%.
                            ExecutionFinished = (n - 1) * MaxLern + n * ErrorCount
                        End If
                        ExecutionFinished = 100.0 * ExecutionFinished / TotalRuns

                        Try
                            ' Status text: hidden units, passes, best correlation in percent and
                            ' progress, joined by SemiSpace.
                            ParentForm.WorkingStatus(OutAkt) = n & SemiSpace & ErrorCount & SemiSpace & Format$(100.0 * BestNet(OutAkt).Korr, "0.00") & SemiSpace & Format$(ExecutionFinished, "0.00")
                        Catch ex As Exception
                        End Try

                        With BestNet(OutAkt)
                            If ErrQuadNodeW < (1.0 + .n * ErrorNodeW / 100.0) * .Err Then
                                .n = n
                                .Iter = ErrorCount
                                .Korr = CurCorr
                                .Err = CurErr
                                Save_Net()
                            End If
                        End With

                        NetStructuresCount += 1

                        ReDim Preserve NetPerformance(NetStructuresCount)
                        With NetPerformance(NetStructuresCount)
                            .n = n
                            .Iter = ErrorCount
                            .Korr = CurCorr
                            .Err = CurErr
                            .ErrWeight = ErrQuadNodeW
                        End With

                    Loop Until ErrorCount >= MaxLern

                    n *= 2

                Loop Until n > MaxInnere

                ' Only the best structure of each output goes into the combined network.
                Save_NetGesamt(BestNet(OutAkt).n)

            Next iOutAkt
        End If

        ' Version mit cross-validation.  ##############################
        If SchrittZus = 3 Then

            ' Die Vorbereitungen.  steuerung CROSSVALIDATION
            NetzVarianten = 0
            ' The first walk only counts variants: with MinInnere 2, MaxInnere 8, MinLern 10,
            ' StepLern 10 and MaxLern 30, sizes 2, 4, 8 each get passes 10, 20, 30, giving 9. The
            ' second walk stores size and passes per variant in the same order.
            Dim knotencounter As Integer = MinInnere

            Do
                NetzVarianten += 1
                Dim iterationscounter As Integer = MinLern

                Do
                    NetzVarianten += 1
                    iterationscounter += StepLern
                Loop Until iterationscounter >= MaxLern
                knotencounter = knotencounter * 2
            Loop Until knotencounter > MaxInnere


            Crossval_nfachMax = CrossVal_Nfach
            If CrossVal_Modus = 2 Then Crossval_nfachMax = datages
            ReDim Crossval_Performance(NetzVarianten, Crossval_nfachMax)
            ReDim Crossval_MeanPerformance(NetzVarianten)
            ReDim NetzVarianten_Knoten(NetzVarianten)
            ReDim NetzVarianten_Iterationen(NetzVarianten)

            If Crossval_TestSet = 1 Then
                ReDim Crossval_Test_Eval(datages, NetzVarianten)
                ' Crossval_Test_Output holds one column per output; in range mode Run allocates it
                ' once so earlier outputs are kept.
                If TrainMode = 0 Then ReDim Crossval_Test_Output(datages, l)
            End If


            NetzVarianten = 0
            knotencounter = MinInnere
            Do
                NetzVarianten = NetzVarianten + 1
                Dim iterationscounter As Integer = MinLern
                NetzVarianten_Iterationen(NetzVarianten) = iterationscounter
                NetzVarianten_Knoten(NetzVarianten) = knotencounter

                Do
                    NetzVarianten = NetzVarianten + 1
                    iterationscounter = iterationscounter + StepLern
                    NetzVarianten_Iterationen(NetzVarianten) = iterationscounter
                    NetzVarianten_Knoten(NetzVarianten) = knotencounter
                Loop Until iterationscounter >= MaxLern

                knotencounter = knotencounter * 2
            Loop Until knotencounter > MaxInnere

            Dim anfang As Integer = 1
            Dim ende As Integer = l

            If OutAktTarget > 0 Then
                anfang = OutAktTarget
                ende = OutAktTarget
            End If

            Dim d As Double
            Dim k1 As Integer

            For iOutAkt As Integer = anfang To ende
                OutAkt = iOutAkt
                outanf = OutAkt
                outend = OutAkt
                BestNet(OutAkt).Korr = -2
                BestNet(OutAkt).Err = 100000


                ' For leave-one-out each eligible row is its own fold, so the fold count is the
                ' number of eligible rows.
                If CrossVal_Modus = 2 Then ' Bestimmung der Anzahl der Datensätze
                    k1 = 0
                    For i = 1 To datages
                        If LernTestMatrixKnoten(i, OutAkt) > 0 Then k1 = k1 + 1
                    Next i
                    CrossVal_Nfach = k1
                End If

                ' Nullsetzen der Crossval_Performance - Matrix
                For i = 1 To NetzVarianten
                    For j = 1 To CrossVal_Nfach
                        Crossval_Performance(i, j) = 0.0
                    Next j
                    Crossval_MeanPerformance(i) = 0.0
                Next i


                p = p_save : n = nSave

                ' CrossVal_Counter : LängeCrossval_nach
                '-----------------------------------------------------------------------------
                For CrossVal_Counter = 1 To CrossVal_Nfach

                    ' Each fold restarts from zeroed weights and a new split, then walks the whole
                    ' variant grid; row NetzVarianten_Counter of column CrossVal_Counter receives
                    ' the penalised test error.
                    NetzVarianten_Counter = 1
                    Define_TestSet()

                    p = p_save
                    n = nSave
                    ReDim v(mpb, n), w(n, l)
                    Set_Data()

                    ' Kleines Netzwerk
                    n = MinInnere

                    Do ' This is the loop which tests out increasing sizes of the hidden layer.

                        ' Kleine lernen
                        itMaxA = MinLern

                        ErrorCount = MinLern

                        Lernen_Auto()
                        Evaluate(CurCorr, CurErr)
                        If Crossval_TestSet = 1 Then CrossVal_Evaluate()
                        Crossval_Performance(NetzVarianten_Counter, CrossVal_Counter) = (1.0 + n * ErrorNodeW / 100.0) * CurErr
                        NetzVarianten_Counter += 1
                        itMaxA = StepLern

                        Do
                            ErrorCount = ErrorCount + StepLern
                            Lernen_Auto()
                            Evaluate(CurCorr, CurErr)
                            If Crossval_TestSet = 1 Then CrossVal_Evaluate()
                            Crossval_Performance(NetzVarianten_Counter, CrossVal_Counter) = (1.0 + n * ErrorNodeW / 100.0) * CurErr
                            NetzVarianten_Counter = NetzVarianten_Counter + 1
                        Loop Until ErrorCount >= MaxLern
                        n = n * 2

                    Loop Until n > MaxInnere

                    Try
                        d = (100 * CrossVal_Counter) / (CrossVal_Nfach + 1)
                        ' Fold progress: fold 2 of 4 gives 200/5 = 40%.
                        ParentForm.WorkingStatus(OutAkt) = CrossVal_Counter & SemiSpace & Format$(100.0 * CurCorr, "0.00") & SemiSpace & Format$(d, "0.00")
                    Catch ex As Exception
                    End Try

                Next CrossVal_Counter 'BesteStTesset schleife

                '---------------------------------------------------------------------------


                For i = 1 To NetzVarianten
                    ' Mean penalised error per variant across folds; the lowest mean picks
                    ' NetzVarianten_Best, ties keeping the earlier variant.
                    For j = 1 To CrossVal_Nfach
                        Crossval_MeanPerformance(i) = Crossval_MeanPerformance(i) + Crossval_Performance(i, j)
                    Next j
                    Crossval_MeanPerformance(i) = Crossval_MeanPerformance(i) / CrossVal_Nfach
                Next i

                ' Bestimmung der  Netzstruktur mit kleinstem Fehler
                ' Herausfinden der index Zahl von MeanPerformanceCrosValerror.

                NetzVarianten_Best = 1
                Performance_Best = Crossval_MeanPerformance(1)

                For i = 2 To NetzVarianten
                    If Crossval_MeanPerformance(i) < Performance_Best Then
                        NetzVarianten_Best = i
                        Performance_Best = Crossval_MeanPerformance(i)
                    End If
                Next

                ' Final retrain on all eligible rows replays the same schedule and stops at the
                ' best variant, whose weights are saved.
                Delete_TestSet()
                p = p_save
                n = nSave
                ReDim v(mpb, n), w(n, l)

                Set_Data()

                BestNet(OutAkt).LSCount = lsanz(OutAkt)
                BestNet(OutAkt).TSCount = tsanz(OutAkt)

                ' Zurueckspeichern der Netze, die das Minimum erreichen
                n = MinInnere   'solange kleiner als max---> neurone auf hidden layer

                NetzVarianten_Counter = 1
                ' Vorbereitung des Index auf der KnotenGrösse und Iterationsgrösse.

                Do
                    itMaxA = MinLern
                    ErrorCount = MinLern

                    Lernen_Auto()
                    If NetzVarianten_Counter = NetzVarianten_Best Then
                        With BestNet(OutAkt)
                            .n = n
                            .Iter = ErrorCount
                            Save_Net()
                        End With
                        Exit Do
                    End If
                    NetzVarianten_Counter = NetzVarianten_Counter + 1

                    itMaxA = StepLern

                    Do
                        ErrorCount = ErrorCount + StepLern
                        Lernen_Auto()
                        If NetzVarianten_Counter = NetzVarianten_Best Then
                            With BestNet(OutAkt)
                                .n = n
                                .Iter = ErrorCount
                                Save_Net()
                            End With
                            ' GoTo leaves both nested loops at once.
                            GoTo vorbereitung_weitereNetze
                        End If
                        NetzVarianten_Counter = NetzVarianten_Counter + 1
                    Loop Until ErrorCount >= MaxLern

                    n = n * 2
                Loop Until n > MaxInnere

vorbereitung_weitereNetze:

                With BestNet(OutAkt)
                    .Korr = 1.0
                    .Err = Performance_Best / (1.0 + n * ErrorNodeW / 100.0)
                End With

                Save_NetGesamt(BestNet(OutAkt).n)

                ' Each eligible row gets the prediction the chosen variant made while that row was
                ' in a test fold.
                If Crossval_TestSet = 1 Then
                    For i = 1 To datages
                        If LernTestMatrixKnoten(i, OutAkt) > 0 Then
                            Crossval_Test_Output(i, OutAkt) = Crossval_Test_Eval(i, NetzVarianten_Best)
                        End If
                    Next i
                End If

                Try
                    d = 100.0
                    ParentForm.WorkingStatus(OutAkt) = CrossVal_Counter & SemiSpace & Format$(100.0 * CurCorr, "0.00") & SemiSpace & Format$(d, "0.00")
                Catch ex As Exception
                End Try

            Next iOutAkt


        End If
    End Sub

    ''' <summary>
    ''' Cross-validation for OutAktTarget with one trainer and thread per fold. Each fold object
    ''' runs Steuerung_CrossVal_SingleTestset on its own copies of the data; after all threads are
    ''' joined the parent averages column j of fold j's Crossval_Performance, picks the lowest mean,
    ''' retrains that variant on all rows and gathers each row's test-fold prediction.
    ''' </summary>
    Private Sub Steuerung_CrossVal_MultiThreading()
        Dim CrossValProgress As Double
        Dim i, j, k, iTest, ErrorCount As Integer
        ReDim vSaveGesamt(mpb, 0)
        ReDim wSaveGesamt(0, l)
        ReDim vSave(mpb, n)
        ReDim wSave(n, l)
        ReDim BestNet(l)
        ngesamt = 0    'Zaehler für die Knoten in der versteckten Schicht des Optimierungsnetzwerks.

        Dim nSave As Integer = n
        Dim p_save As Integer = p
        NetzVarianten = 0
        Dim knotencounter As Integer = MinInnere
        Dim iterationscounter As Integer

        Do
            NetzVarianten = NetzVarianten + 1
            iterationscounter = MinLern
            Do
                NetzVarianten = NetzVarianten + 1
                iterationscounter = iterationscounter + StepLern
            Loop Until iterationscounter >= MaxLern
            knotencounter = knotencounter * 2
        Loop Until knotencounter > MaxInnere

        Crossval_nfachMax = CrossVal_Nfach
        If CrossVal_Modus = 2 Then Crossval_nfachMax = datages
        ReDim Crossval_Performance(NetzVarianten, Crossval_nfachMax)
        ReDim Crossval_MeanPerformance(NetzVarianten)
        ReDim NetzVarianten_Knoten(NetzVarianten)
        ReDim NetzVarianten_Iterationen(NetzVarianten)

        If Crossval_TestSet = 1 Then
            ReDim Crossval_Test_Eval(datages, NetzVarianten)
            ReDim Crossval_Test_Output(datages, l)
        End If

        NetzVarianten = 0
        knotencounter = MinInnere

        Do
            NetzVarianten = NetzVarianten + 1
            iterationscounter = MinLern
            NetzVarianten_Iterationen(NetzVarianten) = iterationscounter
            NetzVarianten_Knoten(NetzVarianten) = knotencounter

            Do
                NetzVarianten = NetzVarianten + 1
                iterationscounter = iterationscounter + StepLern

                NetzVarianten_Iterationen(NetzVarianten) = iterationscounter
                NetzVarianten_Knoten(NetzVarianten) = knotencounter
            Loop Until iterationscounter >= MaxLern

            knotencounter = knotencounter * 2
        Loop Until knotencounter > MaxInnere

        OutAkt = OutAktTarget
        outanf = OutAkt
        outend = OutAkt

        BestNet(OutAkt).Korr = -2
        BestNet(OutAkt).Err = 100000


        If CrossVal_Modus = 2 Then ' Bestimmung der Anzahl der Datensätze
            Dim k1 As Integer = 0
            For k = 1 To datages
                If LernTestMatrixKnoten(k, OutAkt) > 0 Then k1 = k1 + 1
            Next
            CrossVal_Nfach = k1
        End If


        ' Nullsetzen der Crossval_Performance - Matrix
        For i = 1 To NetzVarianten
            For j = 1 To CrossVal_Nfach
                Crossval_Performance(i, j) = 0.0
            Next j
            Crossval_MeanPerformance(i) = 0.0
        Next i

        p = p_save : n = nSave
        ReDim All_Testsets(CrossVal_Nfach)
        ReDim All_Testsets_Tr(CrossVal_Nfach)
        ' cross-validation starten
        For iTest = 1 To CrossVal_Nfach

            ' A fresh trainer per fold keeps all working arrays apart between threads;
            ' TestSetIndex tells it which fold to hold out.
            All_Testsets(iTest) = New OutputNodeTrainer(OutAkt)
            All_Testsets(iTest).ParentForm = Me.ParentForm
            All_Testsets(iTest).TestSetIndex = iTest
            All_Testsets_Tr(iTest) = New Thread(AddressOf All_Testsets(iTest).Steuerung_CrossVal_SingleTestset)

            CrossVal_Counter = iTest
            With All_Testsets_Tr(iTest)
                ' Background threads do not keep the process alive; the Join loop below waits for
                ' every fold before results are read.
                .IsBackground = True
                .Start()
            End With

        Next
        'Ein paar momente warten, bis alle calculation fertig sind
        For iTest = 1 To CrossVal_Nfach
            All_Testsets_Tr(iTest).Join()
        Next


        ' Zusammenfügen der Error auf Basis von TestSet
        For i = 1 To NetzVarianten
            For j = 1 To CrossVal_Nfach
                ' Fold j writes only column j of its own matrix, so the parent reads that column
                ' from each fold.
                Crossval_MeanPerformance(i) = Crossval_MeanPerformance(i) + All_Testsets(j).Crossval_Performance(i, j)
            Next j
            Crossval_MeanPerformance(i) = Crossval_MeanPerformance(i) / CrossVal_Nfach
        Next i

        ' Bestimmung von "besten" Netzstruktur, die kleinster error liegen
        NetzVarianten_Best = 1
        Performance_Best = Crossval_MeanPerformance(1)

        For i = 2 To NetzVarianten
            If Crossval_MeanPerformance(i) < Performance_Best Then
                NetzVarianten_Best = i
                Performance_Best = Crossval_MeanPerformance(i)
            End If
        Next
        Delete_TestSet()
        p = p_save
        n = nSave

        ReDim v(mpb, n), w(n, l)

        Set_Data()

        BestNet(OutAkt).LSCount = lsanz(OutAkt)
        BestNet(OutAkt).TSCount = tsanz(OutAkt)
        ' Zurueckspeichern der Netze, die das Minimum erreichen
        n = MinInnere

        NetzVarianten_Counter = 1


        ' Lernen mit "guten" model
        Do
            itMaxA = MinLern

            ErrorCount = MinLern
            Lernen_Auto()
            ' Retrain progress toward the best variant: best variant 6 and counter 3 give 50%.
            CrossValProgress = (100 * NetzVarianten_Counter) / NetzVarianten_Best

            Try
                ' Slot OutAkt·(Nfach + 1) follows this output's fold slots: with 5 folds and
                ' output 2, folds use slots 7-11 and this uses 12.
                ParentForm.WorkingStatus(OutAkt * (CrossVal_Nfach + 1)) = OutAkt & SemiSpace & (CrossVal_Nfach + 1) & SemiSpace & "XXX.XX" & SemiSpace & Format$(CrossValProgress, "0.00")
            Catch ex As Exception
            End Try

            If NetzVarianten_Counter = NetzVarianten_Best Then
                With BestNet(OutAkt)
                    .n = n
                    .Iter = ErrorCount
                    Save_Net()
                End With
                Exit Do
            End If
            NetzVarianten_Counter = NetzVarianten_Counter + 1

            itMaxA = StepLern

            Do
                ErrorCount = ErrorCount + StepLern
                Lernen_Auto()
                If NetzVarianten_Counter = NetzVarianten_Best Then
                    With BestNet(OutAkt)
                        .n = n
                        .Iter = ErrorCount
                        Save_Net()
                    End With
                    GoTo vorbereitung_weitereNetze
                End If

                NetzVarianten_Counter = NetzVarianten_Counter + 1
            Loop Until ErrorCount >= MaxLern
            n = n * 2
        Loop Until n > MaxInnere

vorbereitung_weitereNetze:

        With BestNet(OutAkt)
            .Korr = 42
            .Err = Performance_Best / (1.0 + n * ErrorNodeW / 100.0)

        End With

        Save_NetGesamt(BestNet(OutAkt).n)
        If Crossval_TestSet = 1 Then
            For i = 1 To CrossVal_Nfach
                For j = 1 To datages
                    ' Each row's prediction comes from the fold that held it out for testing.
                    If All_Testsets(i).LernTestMatrixKnoten(j, OutAkt) = 2 Then
                        Crossval_Test_Eval(j, NetzVarianten_Best) = All_Testsets(i).Crossval_Test_Eval(j, NetzVarianten_Best)
                    End If
                Next j
            Next i

            For i = 1 To datages
                If LernTestMatrixKnoten(i, OutAkt) > 0 Then Crossval_Test_Output(i, OutAkt) = Crossval_Test_Eval(i, NetzVarianten_Best)
            Next i
        End If

    End Sub

    ''' <summary>
    ''' Worker for one fold: calls SetGlobals itself because Run is not called on fold objects,
    ''' builds the variant grid, holds out fold TestSetIndex, trains each variant and records its
    ''' penalised test error in column TestSetIndex of Crossval_Performance, along with
    ''' NetPerformance entries and, if enabled, per-row test predictions.
    ''' </summary>
    Friend Sub Steuerung_CrossVal_SingleTestset()
        Dim CurCorr, CurErr, ErrQuadNodeW As Double
        Dim i, j, k, ErrorCount As Integer
        Dim form2 As New ProgressForm()
        SetGlobals()

        ReDim vSaveGesamt(mpb, 0)
        ReDim wSaveGesamt(0, l)

        ReDim vSave(mpb, n)
        ReDim wSave(n, l)
        ReDim BestNet(l)
        ngesamt = 0    'Zaehler für die Knoten in der versteckten Schicht des Optimierungsnetzwerks.

        Dim nSave As Integer = n
        Dim p_save As Integer = p

        ' Die Vorbereitungen.  steuerung CROSSVALIDATION
        NetzVarianten = 0

        Dim knotencounter As Integer = MinInnere
        Dim iterationscounter As Integer

        Do

            NetzVarianten = NetzVarianten + 1
            iterationscounter = MinLern

            Do
                NetzVarianten = NetzVarianten + 1
                iterationscounter = iterationscounter + StepLern
            Loop Until iterationscounter >= MaxLern

            knotencounter = knotencounter * 2
        Loop Until knotencounter > MaxInnere


        Crossval_nfachMax = CrossVal_Nfach
        If CrossVal_Modus = 2 Then Crossval_nfachMax = datages

        ReDim Crossval_Performance(NetzVarianten, Crossval_nfachMax)
        ReDim Crossval_MeanPerformance(NetzVarianten)
        ReDim NetzVarianten_Knoten(NetzVarianten)
        ReDim NetzVarianten_Iterationen(NetzVarianten)

        If Crossval_TestSet = 1 Then
            ReDim Crossval_Test_Eval(datages, NetzVarianten)
            ReDim Crossval_Test_Output(datages, l)
        End If

        NetzVarianten = 0
        knotencounter = MinInnere

        Do

            NetzVarianten += 1
            iterationscounter = MinLern
            NetzVarianten_Iterationen(NetzVarianten) = iterationscounter
            NetzVarianten_Knoten(NetzVarianten) = knotencounter

            Do
                NetzVarianten += 1
                iterationscounter += StepLern
                NetzVarianten_Iterationen(NetzVarianten) = iterationscounter
                NetzVarianten_Knoten(NetzVarianten) = knotencounter
            Loop Until iterationscounter >= MaxLern

            knotencounter = knotencounter * 2
        Loop Until knotencounter > MaxInnere

        OutAkt = OutAktTarget
        outanf = OutAkt
        outend = OutAkt

        BestNet(OutAkt).Korr = -2
        BestNet(OutAkt).Err = 100000

        If CrossVal_Modus = 2 Then ' Bestimmung der Anzahl der Datensätze
            Dim k1 As Integer = 0

            For k = 1 To datages
                If LernTestMatrixKnoten(k, OutAkt) > 0 Then k1 = k1 + 1
            Next
            CrossVal_Nfach = k1
        End If

        ' Nullsetzen der Crossval_Performance - Matrix
        For i = 1 To NetzVarianten
            For j = 1 To CrossVal_Nfach
                Crossval_Performance(i, j) = 0.0
            Next j
            Crossval_MeanPerformance(i) = 0.0
        Next i

        p = p_save : n = nSave

        ' CrossVal_Counter selects the fold in Define_TestSet and the result column.
        CrossVal_Counter = TestSetIndex
        NetzVarianten_Counter = 1
        Define_TestSet()

        p = p_save : n = nSave
        ReDim v(mpb, n)
        ReDim w(n, l)

        Set_Data()

        ' Kleines Netzwerk
        n = MinInnere

        Dim TotalRuns As Double = (2 * MaxInnere - 1) * MaxLern

        NetStructuresCount = 0

        Do
            ' This is the loop which tests out increasing sizes of the hidden layer.

            ' Kleine lernen
            itMaxA = MinLern

            ErrorCount = MinLern

            Lernen_Auto()

            Evaluate(CurCorr, CurErr)
            ErrQuadNodeW = (1.0 + n * ErrorNodeW / 100.0) * CurErr

            NetStructuresCount += 1

            ReDim Preserve NetPerformance(NetStructuresCount)
            With NetPerformance(NetStructuresCount)
                .n = n
                .Iter = ErrorCount
                .Korr = CurCorr
                .Err = CurErr
                .ErrWeight = ErrQuadNodeW
            End With

            If Crossval_TestSet = 1 Then CrossVal_Evaluate()
            Crossval_Performance(NetzVarianten_Counter, CrossVal_Counter) = (1.0 + n * ErrorNodeW / 100.0) * CurErr
            NetzVarianten_Counter += 1
            itMaxA = StepLern


            Do
                ErrorCount = ErrorCount + StepLern
                Lernen_Auto()
                Evaluate(CurCorr, CurErr)

                ErrQuadNodeW = (1.0 + n * ErrorNodeW / 100.0) * CurErr

                NetStructuresCount += 1

                ReDim Preserve NetPerformance(NetStructuresCount)
                With NetPerformance(NetStructuresCount)
                    .n = n
                    .Iter = ErrorCount
                    .Korr = CurCorr
                    .Err = CurErr
                    .ErrWeight = ErrQuadNodeW
                End With


                If Crossval_TestSet = 1 Then CrossVal_Evaluate()
                Crossval_Performance(NetzVarianten_Counter, CrossVal_Counter) = (1.0 + n * ErrorNodeW / 100.0) * CurErr
                NetzVarianten_Counter += 1
                Try
                    Dim ExecutionFinished As Double
                    ExecutionFinished = ErrorCount
                    If n >= 2 Then
                        ExecutionFinished = (n - 1) * MaxLern + n * ErrorCount
                    End If
                    ExecutionFinished = 100.0 * ExecutionFinished / TotalRuns
                    ' (OutAkt − 1)·(Nfach + 1) + TestSetIndex gives each fold of each output its
                    ' own status slot.
                    ParentForm.WorkingStatus((OutAkt - 1) * (CrossVal_Nfach + 1) + TestSetIndex) = OutAkt & SemiSpace & TestSetIndex & SemiSpace & Format$(100.0 * CurCorr, "0.00") & SemiSpace & Format$(ExecutionFinished, "0.00")
                Catch ex As Exception
                End Try

            Loop Until ErrorCount >= MaxLern

            n = n * 2

        Loop Until n > MaxInnere

    End Sub

    ''' <summary>
    ''' Shrinks the large working arrays and forces a garbage collection; BestNet, NetPerformance,
    ''' vSaveGesamt, wSaveGesamt and Crossval_Test_Output stay allocated.
    ''' </summary>
    Private Sub ReduceGlobals()
        With model1.Netz1
            ReDim LernTestMatrixKnoten(0, 0)
            ReDim IOKnotenZuordnung(0, 0)
            ReDim TestSetIn(0, 0)
            ReDim TestSetOutS(0)
            ReDim TestSetOutI(0)
            ReDim v(0, 0)
            ReDim w(0, 0)
            ReDim Ip(0, 0)
            ReDim Sig(0, 0)
            ReDim S(0, 0)
            ReDim Bf(0, 0)
        End With

        GC.Collect()
    End Sub


End Class
