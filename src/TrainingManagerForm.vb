' Trains every output node of the network held in model1.Netz1 on background threads, saves the
' best result per node back into that model, and writes a tab-separated report. StartTraining
' picks the mode. When there are more output nodes than worker threads, each OutputNodeTrainer
' gets a fixed, contiguous block of nodes (TrainMode 1). Otherwise each node gets its own trainer
' and thread (TrainMode 0). A separate monitor thread polls the Friend WorkingStatus array once a
' second and shows the average percentage until WorkFinished is set. Trainers reach back through
' ParentForm to the display callbacks. After all joins, SaveNet must run before the optional .cvt
' file and WriteProtocol, because both read values that SaveNet copies into the model.
Imports System.IO
Imports System.Threading

''' <summary>
''' The form does all its work inside its constructor, so by the time New returns, training, saving
''' and report writing have all finished.
''' </summary>
Public Class TrainingManagerForm

    ''' <summary>
    ''' Indexed from 1. In TrainMode 1 the index is the thread number and each trainer covers a node
    ''' range. In TrainMode 0 the index equals the output node number.
    ''' </summary>
    Dim All_ONT() As OutputNodeTrainer
    ''' <summary>
    ''' Parallel to All_ONT, with the same index, so thread A runs trainer A.
    ''' </summary>
    Dim All_ONT_Tr() As Thread
    ''' <summary>
    ''' Incremented by each Anzeigen and AnzeigenCrossVal call.
    ''' </summary>
    Dim NowFinished As Integer
    ''' <summary>
    ''' Sized in StartTraining with a second dimension of crossval_nfach + 1, or datages + 1 when
    ''' crossval_modus is 2. It stores the last inner-node count reported for each node/test-set
    ''' pair.
    ''' </summary>
    Dim FinishedInnerNodesCV(,) As Integer   'OutputNode, testset: wie viele innere knoten fertig
    ''' <summary>
    ''' Fraction from 0 to 1 of finished inner-node work for each output node. UpdateProgressBar
    ''' averages these values over all nodes.
    ''' </summary>
    Dim Completed() As Double
    ''' <summary>
    ''' Holds, per node and test set, the sum of the inner-node sizes trained so far.
    ''' UpdateProgressBarCrossVal adds up the whole array each call.
    ''' </summary>
    Dim FinishedWork(,) As Integer           'OutputNode, testset: wie viele innere knoten: Velocity x total velocity
    ''' <summary>
    ''' Highest cross-validation fraction shown so far; it keeps the progress bar from ever moving
    ''' backwards.
    ''' </summary>
    Dim CompleteOld As Double
    ''' <summary>
    ''' In StartTraining it counts the nodes already started; in Timer1_Tick it is the next node to
    ''' start.
    ''' </summary>
    Dim NextOutputNode As Integer

    ''' <summary>
    ''' Set to OutputNodeCount and shown in the labels as the number of level-1 threads still
    ''' running.
    ''' </summary>
    Friend Level1Threads As Integer
    ''' <summary>
    ''' Only displayed here, in the second label of both display callbacks.
    ''' </summary>
    Friend Level2ThreadsStarted, Level2ThreadsRunning As Integer
    ''' <summary>
    ''' Only StartTraining sets it, to 1. Otherwise it keeps its default of 0. SaveNet,
    ''' WriteProtocol, Crossval_Test_Print and RunMonitor all branch on it.
    ''' </summary>
    Friend TrainMode As Integer    '0=single node training; Monitor, else = ONT multithreaded
    ''' <summary>
    ''' Number of worker threads: the processor count, minus one when that count is above 7.
    ''' </summary>
    Friend MaxThreads As Integer
    ''' <summary>
    ''' One semicolon-separated string per target. RunMonitor shows the leading fields in grid
    ''' columns and parses the last field as a percentage.
    ''' </summary>
    Friend WorkingStatus() As String
    ''' <summary>
    ''' Ends every polling loop in RunMonitor. It is set to True only after all trainer threads have
    ''' been joined.
    ''' </summary>
    Friend WorkFinished As Boolean
    Dim Monitor_Tr As Thread
    ''' <summary>
    ''' Row count of the cross-validation monitor and upper bound of WorkingStatus.
    ''' </summary>
    Dim WorkingTargetsCount As Integer
    ''' <summary>
    ''' Holds the last protocol line that WriteProtocol built.
    ''' </summary>
    Public ResultString As String


    ''' <summary>
    ''' The form is built, trained and closed in one call. Callers get a closed form back, but its
    ''' public fields can still be read.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Trainer threads and the monitor thread call methods that set control properties, so the
        ' cross-thread check is turned off.
        CheckForIllegalCrossThreadCalls = False

        ' Blocks until every trainer and the monitor have finished and all files are written.
        StartTraining()
        ' Closes the form once the results are saved.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sizes the shared arrays, starts the monitor and trainer threads in one of two modes, waits
    ''' for all of them, then saves the net and writes the report files in a fixed order.
    ''' </summary>
    Private Sub StartTraining()
        Dim ProgressForm1 As New ProgressForm
        Dim A, B, C, FinalNode, SetAnz, SetRemainder, StartNode As Integer

        With model1.Netz1
            ' ReDim without Preserve replaces the array, so in k-fold mode the second ReDim fully
            ' supersedes the first.
            ReDim FinishedWork(.OutputNodeCount, .crossval_nfach + 1)
            If .crossval_modus = 2 Then ReDim FinishedWork(.OutputNodeCount, .datages + 1)   'crossval k-fach
            ReDim FinishedInnerNodesCV(.OutputNodeCount, .crossval_nfach + 1)
            If .crossval_modus = 2 Then ReDim FinishedInnerNodesCV(.OutputNodeCount, .datages + 1)

            ' Level1Threads starts at the full output node count.
            Level1Threads = .OutputNodeCount
            ' Arrays get an upper bound of OutputNodeCount and are used from index 1, so element 0
            ' stays empty.
            ReDim All_ONT(.OutputNodeCount), All_ONT_Tr(.OutputNodeCount), Completed(.OutputNodeCount)

            WorkingTargetsCount = .OutputNodeCount
            ' With schrittzus above 2 there is one status row per node and test set. For example,
            ' 4 nodes with crossval_nfach 5 give 24 rows.
            If model1.Netz1.schrittzus > 2 Then WorkingTargetsCount = .OutputNodeCount * (.crossval_nfach + 1)
            ReDim WorkingStatus(WorkingTargetsCount)

        End With


        '# Threads:
        MaxThreads = Environment.ProcessorCount
        ' For example, 8 processors give 7 workers, while 4 processors give 4.
        If MaxThreads > 7 Then MaxThreads -= 1

        'level-1 multithreaded training:
        If model1.Netz1.OutputNodeCount > MaxThreads Then
            ' This branch runs only when there are more output nodes than threads, so the nodes
            ' are split statically into MaxThreads contiguous blocks.
            WorkFinished = False
            TrainMode = 1
            Monitor_Tr = New Thread(AddressOf RunMonitor)
            Monitor_Tr.IsBackground = True
            Monitor_Tr.Start()
            ' Base number of nodes per thread; the first SetRemainder threads each take one more.
            SetAnz = (model1.Netz1.OutputNodeCount) \ MaxThreads
            SetRemainder = (model1.Netz1.OutputNodeCount) Mod MaxThreads
            For A = 1 To MaxThreads
                B = A - 1
                If A > SetRemainder Then B = SetRemainder
                C = A
                If A > SetRemainder Then C = SetRemainder
                ' B and C add the extra nodes already given out before and including thread A. For
                ' 10 nodes on 4 threads (SetAnz 2, SetRemainder 2) the ranges are 1-3, 4-6, 7-8
                ' and 9-10.
                StartNode = (A - 1) * SetAnz + 1 + B
                FinalNode = A * SetAnz + C

                ' The range constructor gives this trainer InitialNode and FinalNode, which
                ' SaveNet, WriteProtocol and Crossval_Test_Print later read back.
                All_ONT(A) = New OutputNodeTrainer(StartNode, FinalNode)
                All_ONT(A).ParentForm = Me
                ' The delegate binds to the trainer instance stored in All_ONT(A) at this moment.
                All_ONT_Tr(A) = New Thread(AddressOf All_ONT(A).Run)
                With All_ONT_Tr(A)
                    .IsBackground = True
                    .Start()
                End With
            Next A
            ' The constructor's thread blocks here until every block of nodes is done.
            For A = 1 To MaxThreads
                All_ONT_Tr(A).Join()
            Next A
            ' The flag is set only after all joins, so the monitor's last pass sees final status.
            ' It exits within about one sleep interval.
            WorkFinished = True
            Monitor_Tr.Join()

        Else
            ' Here OutputNodeCount is no larger than MaxThreads, and each node gets its own
            ' trainer.
            WorkFinished = False
            Monitor_Tr = New Thread(AddressOf RunMonitor)
            Monitor_Tr.IsBackground = True
            Monitor_Tr.Start()

            ' Counts the nodes started by the GoTo loop below.
            NextOutputNode = 0   'Reset
' Loop head. Each pass counts the live threads and may start one more.
TestStart:
            C = 0
            ' Only threads already started (indices 1 to NextOutputNode) are checked, so the array
            ' never holds an unset thread at that point.
            For A = 1 To NextOutputNode
                If All_ONT_Tr(A).IsAlive = True Then C = C + 1
            Next A

            ' While nodes remain, fewer than OutputNodeCount have started, which is at most
            ' MaxThreads, so this test passes. The result is one new node per pass, about 10 ms
            ' apart.
            If C < MaxThreads Then
                NextOutputNode += 1 : B = NextOutputNode
                ' The single-node constructor makes node B the trainer's only node, matching the
                ' index-by-node reads used in TrainMode 0.
                All_ONT(B) = New OutputNodeTrainer(B)
                All_ONT(B).ParentForm = Me

                All_ONT_Tr(B) = New Thread(AddressOf All_ONT(B).Run)
                With All_ONT_Tr(B)
                    .IsBackground = True
                    .Start()
                End With
            End If

            'wait on all threads finished: 
            Thread.Sleep(10)
            ' Loops until the last node has been started; the joins below then wait for any still
            ' running.
            If NextOutputNode <> model1.Netz1.OutputNodeCount Then GoTo TestStart

            For A = 1 To model1.Netz1.OutputNodeCount
                All_ONT_Tr(A).Join()
            Next A
            ' Same ordering as the other branch: all joins first, then the flag, then waiting for
            ' the monitor.
            WorkFinished = True
            Monitor_Tr.Join()
        End If

        'save net:
        SaveNet()
        ' The .cvt file is written only for schrittzus 3 with crossval_testset 1. It must come
        ' after SaveNet, which has already stored the best results.
        If model1.Netz1.schrittzus = 3 And model1.Netz1.crossval_testset = 1 Then Crossval_Test_Print()

        For A = 1 To model1.Netz1.OutputNodeCount
        Next
        ' WriteProtocol reads nbest, iterbest, korrbest, errbest, lsanz and tsanz from the model.
        ' SaveNet fills those, so this call must stay after it.
        WriteProtocol()
        ProgressForm1.Close()
    End Sub

    ''' <summary>
    ''' Writes the report to path\applicationname.pro: active inputs, active outputs, the per-node
    ''' tables of tried net structures for the mode used, and a summary of each node's best net.
    ''' </summary>
    Private Sub WriteProtocol()
        Dim A, n, i, B, InitialNode, FinalNode As Integer
        Dim Rangefehler As Double
        Dim Pfad As String

        With model1.Netz1

            Pfad = .path & "\" & .applicationname & ".pro"
            ' The StreamWriter creates the file or overwrites an existing one, and it stays open
            ' until the Close at the end.
            Dim writer As StreamWriter = New StreamWriter(Pfad)
            ResultString = "Path:   " & vbTab & .path
            writer.WriteLine(ResultString)
            ResultString = "Application:   " & vbTab & .applicationname
            writer.WriteLine(ResultString)
            writer.WriteLine("")
            writer.WriteLine("")
            ResultString = "Active Inputs:"
            writer.WriteLine(ResultString)
            ResultString = "No." & vbTab & "Parameterno." & vbTab & "Parametername" & vbTab & vbTab & vbTab & "Classes" & vbTab & "min" & vbTab & "max"
            writer.WriteLine(ResultString)

            'input classnames:
            For A = 1 To .InputCount
                ' Row layout: number, parent parameter index, name, class count. Min and max
                ' follow only for continuous inputs, those with a class count of 0.
                ResultString = CStr(A) & vbTab
                ResultString &= .InputParentIndex(A) & vbTab & vbTab
                ResultString &= .InputNames(A) & vbTab & vbTab & vbTab & vbTab
                ResultString &= .InputClNum(A) & vbTab
                If .InputClNum(A) = 0 Then
                    ResultString &= .InputMin(A) & vbTab
                    ResultString &= .InputMax(A) & vbTab
                End If
                writer.WriteLine(ResultString)
                ' For class-valued inputs, each class name goes on its own line, indented by eight
                ' tabs.
                If .InputClNum(A) > 0 Then
                    For n = 1 To .InputClNum(A)
                        ResultString = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .InputClNames(A, n)
                        writer.WriteLine(ResultString)
                    Next
                End If
            Next

            'outputs:
            ResultString = ""
            writer.WriteLine(ResultString)
            writer.WriteLine(ResultString)
            ResultString = "Active Outputs:"
            writer.WriteLine(ResultString)
            ResultString = "No." & vbTab & "Parameterno." & vbTab & "Parametername" & vbTab & vbTab & vbTab & "Classes" & vbTab & "min" & vbTab & "max"
            writer.WriteLine(ResultString)
            ' Same layout as the input table, built from the output arrays.
            For A = 1 To .OutputCount
                ResultString = CStr(A) & vbTab
                ResultString &= .OutputParentIndex(A) & vbTab & vbTab
                ResultString &= .OutputNames(A) & vbTab & vbTab & vbTab & vbTab
                ResultString &= .OutputClNum(A) & vbTab
                If .OutputClNum(A) = 0 Then
                    ResultString &= .OutputMin(A) & vbTab
                    ResultString &= .OutputMax(A) & vbTab
                End If
                writer.WriteLine(ResultString)
                If .OutputClNum(A) > 0 Then
                    For n = 1 To .OutputClNum(A)
                        ResultString = vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & .OutputClNames(A, n)
                        writer.WriteLine(ResultString)
                    Next
                End If
            Next


            ResultString = ""
            writer.WriteLine(ResultString)
            writer.WriteLine(ResultString)

            ' In TrainMode 0, trainer A holds exactly node A, so its per-node arrays are also
            ' indexed by A.
            If TrainMode = 0 Then
                'output parameters of all nets:
                If .schrittzus <= 2 Then
                    For A = 1 To .OutputNodeCount
                        ResultString = "Outputnode: " & A
                        writer.WriteLine(ResultString)
                        ResultString = "  Training Records: " & All_ONT(A).lsanz(A)
                        writer.WriteLine(ResultString)
                        ResultString = "  Testset Records:  " & All_ONT(A).tsanz(A)
                        writer.WriteLine(ResultString)

                        For n = 1 To All_ONT(A).NetStructuresCount
                            ResultString = "  " & A & vbTab
                            ResultString &= All_ONT(A).NetPerformance(n).n & vbTab
                            ResultString &= All_ONT(A).NetPerformance(n).Iter & vbTab
                            ResultString &= Format(All_ONT(A).NetPerformance(n).Korr * 100, "0.0000") & vbTab & vbTab
                            ResultString &= Format(All_ONT(A).NetPerformance(n).Err, "0.0000") & vbTab & vbTab
                            ResultString &= Format(All_ONT(A).NetPerformance(n).ErrWeight, "0.0000") & vbTab
                            writer.WriteLine(ResultString)
                        Next
                        writer.WriteLine("")
                        writer.WriteLine("")
                    Next
                End If

                ' For schrittzus 3 outside k-fold mode, there is one table per node and per test
                ' set, taken from that trainer's All_Testsets entries.
                If .schrittzus = 3 And .crossval_modus <> 2 Then
                    For A = 1 To .OutputNodeCount
                        For B = 1 To .crossval_nfach
                            ResultString = "Outputnode: " & A & vbTab & "Test Set: " & B
                            writer.WriteLine(ResultString)
                            ResultString = "  Training Records: " & All_ONT(A).All_Testsets(B).lsanz(A)
                            writer.WriteLine(ResultString)
                            ResultString = "  Testset Records:  " & All_ONT(A).All_Testsets(B).tsanz(A)
                            writer.WriteLine(ResultString)

                            For n = 1 To All_ONT(A).All_Testsets(B).NetStructuresCount
                                ResultString = "  " & A & "/" & B & vbTab
                                ResultString &= All_ONT(A).All_Testsets(B).NetPerformance(n).n & vbTab
                                ResultString &= All_ONT(A).All_Testsets(B).NetPerformance(n).Iter & vbTab
                                ResultString &= Format(All_ONT(A).All_Testsets(B).NetPerformance(n).Korr * 100, "0.0000") & vbTab & vbTab
                                ResultString &= Format(All_ONT(A).All_Testsets(B).NetPerformance(n).Err, "0.0000") & vbTab & vbTab
                                ResultString &= Format(All_ONT(A).All_Testsets(B).NetPerformance(n).ErrWeight, "0.0000") & vbTab
                                writer.WriteLine(ResultString)
                            Next
                            writer.WriteLine("")
                            writer.WriteLine("")
                        Next
                    Next
                End If
            End If

            ' In TrainMode 1 there is one block per thread, labelled with the last node of its
            ' range. The record counts come from the model arrays that SaveNet filled.
            If TrainMode = 1 AndAlso .schrittzus <= 2 Then
                'output parameters of all nets:
                For A = 1 To MaxThreads
                    InitialNode = All_ONT(A).InitialNode
                    FinalNode = All_ONT(A).FinalNode
                    writer.WriteLine("")
                    writer.WriteLine("")
                    ResultString = "Outputnode: " & FinalNode & "   " & .OutputNodeNames(FinalNode)
                    writer.WriteLine(ResultString)
                    ResultString = "  Training Records: " & .lsanz(FinalNode)
                    writer.WriteLine(ResultString)
                    ResultString = "  Testset Records:  " & .tsanz(FinalNode)
                    writer.WriteLine(ResultString)

                    For n = 1 To All_ONT(A).NetStructuresCount
                        ResultString = "  " & FinalNode & vbTab
                        ResultString &= All_ONT(A).NetPerformance(n).n & vbTab
                        ResultString &= All_ONT(A).NetPerformance(n).Iter & vbTab
                        ResultString &= Format(All_ONT(A).NetPerformance(n).Korr * 100, "0.0000") & vbTab & vbTab
                        ResultString &= Format(All_ONT(A).NetPerformance(n).Err, "0.0000") & vbTab & vbTab
                        ResultString &= Format(All_ONT(A).NetPerformance(n).ErrWeight, "0.0000") & vbTab
                        writer.WriteLine(ResultString)
                    Next
                    writer.WriteLine("")
                    writer.WriteLine("")
                Next

            End If

            ' Summary table, one line per output node, built from the best-net values that SaveNet
            ' stored.
            ResultString = "Output Node, Inner Nodes, Iterations, Correlation, Rel. Error, Weighted Rel. Error "
            writer.WriteLine(ResultString)
            i = 0
            For A = 1 To .OutputNodeCount
                ResultString = CStr(A) & vbTab
                ResultString &= .nbest(A) & vbTab
                ResultString &= .iterbest(A) & vbTab
                ' Correlations above 1 are written as 100.0000 instead of being scaled.
                If .korrbest(A) > 1 Then
                    ResultString &= Format(100, "0.0000") & vbTab & vbTab
                Else
                    ResultString &= Format(100 * .korrbest(A), "0.0000") & vbTab & vbTab
                End If
                ResultString &= Format(.errbest(A), "0.0000") & vbTab & vbTab
                ' The relative error is weighted up by ErrNodeW percent per inner node. For
                ' example, nbest 8, ErrNodeW 5 and errbest 0.2 give (1 + 0.4) × 0.2 = 0.28.
                Rangefehler = (1 + .nbest(A) * .ErrNodeW / 100) * .errbest(A)
                ResultString &= Format(Rangefehler, "0.0000") & vbTab & vbTab
                ResultString &= .OutputNodeNames(A)
                writer.WriteLine(ResultString)
                ' i accumulates the best inner-node counts of all nodes for the total line.
                i = i + .nbest(A)
            Next
            writer.WriteLine("")
            ResultString = "Total number of inner nodes: " & CStr(i)
            writer.WriteLine(ResultString)

            writer.Close()
        End With
    End Sub

    ''' <summary>
    ''' Copies each node's best-net figures into model1.Netz1. It then joins the per-node weight
    ''' matrices into one v and one w matrix, with inner nodes numbered consecutively node after
    ''' node, and finally calls the model's two writer methods.
    ''' </summary>
    Private Sub SaveNet()
        Dim A, i, nTemp, c1, c2, InitialNode, FinalNode, cGesamt, W, B, c As Integer

        With model1.Netz1
            'parameters of best net:
            If TrainMode = 0 Then
                ' cGesamt is the total number of inner nodes across all best nets, which gives the
                ' column count of v and the row count of w.
                cGesamt = 0
                For A = 1 To .OutputNodeCount
                    cGesamt += All_ONT(A).BestNet(A).n
                Next
                c = cGesamt
                .n = cGesamt
                For A = 1 To .OutputNodeCount
                    .iterbest(A) = All_ONT(A).BestNet(A).Iter
                    .nbest(A) = All_ONT(A).BestNet(A).n
                    .korrbest(A) = All_ONT(A).BestNet(A).Korr
                    .errbest(A) = All_ONT(A).BestNet(A).Err
                    .lsanz(A) = All_ONT(A).BestNet(A).LSCount
                    .tsanz(A) = All_ONT(A).BestNet(A).TSCount

                Next

                ' ReDim discards any earlier weights. v gets mpb rows by cGesamt columns, w gets
                ' cGesamt rows by l columns.
                ReDim .v(.mpb, cGesamt)   'v matrix: contains also the inputs weightings!
                ReDim .w(cGesamt, .l)
                ReDim .net(cGesamt)

                'v weights:     
                B = 0
                ' B runs across all nodes. For example, best sizes 3 and 2 put node 1 in columns
                ' 1-3 and node 2 in columns 4-5.
                For i = 1 To .OutputNodeCount
                    nTemp = All_ONT(i).BestNet(i).n
                    For W = 1 To nTemp
                        B += 1
                        For A = 1 To .mpb
                            .v(A, B) = All_ONT(i).vSaveGesamt(A, W)
                        Next
                    Next
                Next i

                'w weights:
                c = 0
                ' Each inner node c gets a w entry only toward its own output node i. All other
                ' entries keep the default value that ReDim gave them.
                For i = 1 To .OutputNodeCount
                    nTemp = All_ONT(i).BestNet(i).n
                    For W = 1 To nTemp
                        c += 1
                        .w(c, i) = All_ONT(i).wSaveGesamt(W, i)
                    Next
                Next i

            Else    'eventueller bug

                ' Same totals as above, but reached through each thread's node range, with BestNet
                ' indexed by the absolute node number i.
                cGesamt = 0
                For A = 1 To MaxThreads
                    InitialNode = All_ONT(A).InitialNode
                    FinalNode = All_ONT(A).FinalNode
                    For i = InitialNode To FinalNode
                        cGesamt += All_ONT(A).BestNet(i).n
                    Next
                Next
                c = cGesamt
                .n = cGesamt
                For A = 1 To MaxThreads
                    InitialNode = All_ONT(A).InitialNode
                    FinalNode = All_ONT(A).FinalNode
                    For i = InitialNode To FinalNode
                        .iterbest(i) = All_ONT(A).BestNet(i).Iter
                        .nbest(i) = All_ONT(A).BestNet(i).n
                        .korrbest(i) = All_ONT(A).BestNet(i).Korr
                        .errbest(i) = All_ONT(A).BestNet(i).Err
                        .lsanz(i) = All_ONT(A).BestNet(i).LSCount
                        .tsanz(i) = All_ONT(A).BestNet(i).TSCount
                    Next
                Next

                ' Same matrix sizing as in TrainMode 0, based on the summed best sizes.
                ReDim .v(.mpb, cGesamt)   'v matrix: contains also the inputs weightings!
                ReDim .w(cGesamt, .l)
                ReDim .net(cGesamt)

                'v weights:     
                B = 0
                ' A range trainer stores its nodes' weights in slots MaxInnerNodes wide, so nTemp
                ' steps to each node's slot. With MaxInnerNodes 16, the second node's weights
                ' start at column 17.
                For A = 1 To MaxThreads
                    nTemp = 0
                    For i = All_ONT(A).InitialNode To All_ONT(A).FinalNode
                        c2 = All_ONT(A).BestNet(i).n
                        For W = 1 To c2
                            B += 1
                            For c1 = 1 To .mpb
                                .v(c1, B) = All_ONT(A).vSaveGesamt(c1, nTemp + W)
                            Next
                        Next
                        ' The slot width stays the same whatever the best size, so any unused tail
                        ' of a slot is skipped.
                        nTemp += model1.Netz1.MaxInnerNodes
                    Next
                Next

                'w weights:
                c = 0
                ' The w rows follow the same consecutive numbering as the v columns. Reads use the
                ' same slot offsets.
                For A = 1 To MaxThreads
                    nTemp = 0
                    For i = All_ONT(A).InitialNode To All_ONT(A).FinalNode
                        c2 = All_ONT(A).BestNet(i).n
                        For W = 1 To c2
                            c += 1
                            .w(c, i) = All_ONT(A).wSaveGesamt(nTemp + W, i)
                        Next
                        nTemp += model1.Netz1.MaxInnerNodes
                    Next
                Next
            End If

            ' Runs only after n, the best-net arrays and the v, w and net matrices have all been
            ' set.
            .rausschreiben_dsc()
            .Write_WgtFile()
        End With

    End Sub

    ''' <summary>
    ''' Writes path\applicationname.cvt with one value per line, in node order and then record
    ''' order, for each record whose LernTestMatrixKnoten entry for that node is positive.
    ''' </summary>
    Private Sub Crossval_Test_Print()
        Dim A, i, InitialNode, FinalNode, NextTaskIndex As Integer
        Dim PFAD As String
        Dim Outputstring As String
        Dim Ausgabe As Boolean

        With model1.Netz1
            PFAD = .path & "\" & .applicationname & ".cvt"
            Dim writer As StreamWriter = New StreamWriter(PFAD)

            If TrainMode = 0 Then
                For i = 1 To .OutputNodeCount
                    Ausgabe = False
                    ' Nodes whose output has classes are written with eight fixed decimals; others
                    ' go through Sformat with 4.
                    If model1.Netz1.OutputClNum(model1.Netz1.OutputNodeOutput(i)) > 0 Then Ausgabe = True
                    For A = 1 To .datages
                        If .LernTestMatrixKnoten(A, i) > 0 Then
                            If Ausgabe = True Then
                                Outputstring = Format(All_ONT(i).Crossval_Test_Output(A, i), "0.00000000")
                            Else
                                Outputstring = Sformat(All_ONT(i).Crossval_Test_Output(A, i), 4)
                            End If
                            Outputstring = Str(Outputstring)

                            writer.WriteLine(Outputstring)
                        End If
                    Next A
                Next i

            Else

                ' In TrainMode 1, node i is reached through the thread whose range contains it,
                ' but the output array is still indexed by the absolute node number.
                For NextTaskIndex = 1 To MaxThreads
                    InitialNode = All_ONT(NextTaskIndex).InitialNode
                    FinalNode = All_ONT(NextTaskIndex).FinalNode
                    For i = InitialNode To FinalNode
                        Ausgabe = False
                        If model1.Netz1.OutputClNum(model1.Netz1.OutputNodeOutput(i)) > 0 Then Ausgabe = True
                        For A = 1 To .datages
                            If .LernTestMatrixKnoten(A, i) > 0 Then
                                If Ausgabe = True Then
                                    Outputstring = Format(All_ONT(NextTaskIndex).Crossval_Test_Output(A, i), "0.00000000")
                                Else
                                    Outputstring = Sformat(All_ONT(NextTaskIndex).Crossval_Test_Output(A, i), 4)
                                End If
                                Outputstring = Str(Outputstring)
                                writer.WriteLine(Outputstring)
                            End If
                        Next A
                    Next i
                Next

            End If
            writer.Close()
        End With

    End Sub

    ''' <summary>
    ''' Display callback for a finished node. It fills grid row Index - 1 with that node's best net
    ''' and refreshes both status labels. The empty Catch swallows every exception, so a failing UI
    ''' update never reaches the calling thread.
    ''' </summary>
    Public Sub Anzeigen(ByVal Index As Integer)
        Dim B As String
        Dim A As Integer
        Try
            NowFinished += 1
            With Me.DataGridView1
                A = Index
                ' Grid rows are zero-based while node numbers start at 1.
                .Rows(A - 1).Cells(0).Value = A
                .Rows(A - 1).Cells(1).Value = All_ONT(A).BestNet(A).n
                .Rows(A - 1).Cells(2).Value = All_ONT(A).BestNet(A).Iter
                ' The correlation cell shows "Crossval" unless Korr is at most 1, in which case it
                ' is replaced by the percentage.
                .Rows(A - 1).Cells(3).Value = "Crossval"
                If All_ONT(A).BestNet(A).Korr <= 1 Then
                    .Rows(A - 1).Cells(3).Value = Sformat(All_ONT(A).BestNet(A).Korr * 100, 4)
                End If
                .Rows(A - 1).Cells(4).Value = Sformat(All_ONT(A).BestNet(A).Err, 4)
                .Refresh()
            End With

            B = "Level-1 Threads started: " & model1.Netz1.OutputNodeCount & "    Still running: " & Level1Threads
            ' The German text replaces the English one when the language setting is deutsch.
            If Language = MultiLanguage.deutsch Then B = "Level-1 Threads gestartet: " & model1.Netz1.OutputNodeCount & "    Noch laufend: " & Level1Threads
            With Label1
                .Text = B
                .Refresh()
            End With

            With Label2
                .Text = "Level-2 Threads started: " & Level2ThreadsStarted & "    Still running: " & Level2ThreadsRunning
                If Language = MultiLanguage.deutsch Then .Text = "Level-2 Threads gestartet: " & Level2ThreadsStarted & "    Noch laufend: " & Level2ThreadsRunning
                .Refresh()
            End With
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Measures progress by inner-node size rather than by the count of sizes tried. Sizes double
    ''' from MinInnerNodes up to MaxInnerNodes, and the finished share is the sum of the sizes up to
    ''' and including InnerNodeIndex.
    ''' </summary>
    Public Sub UpdateProgressBar(ByVal OutputNodeIndex As Integer, ByVal InnerNodeIndex As Integer)
        Try
            Dim A, CompletedTotalNodes, FinishedInnerNodes As Integer
            Dim TotalCompleted As Double
            With model1.Netz1
                A = .MinInnerNodes
                CompletedTotalNodes = 0
                ' Total work. For example, Min 2 and Max 16 give 2 + 4 + 8 + 16 = 30.
                Do
                    CompletedTotalNodes += A
                    A = A * 2
                Loop Until A > .MaxInnerNodes
                A = .MinInnerNodes
                FinishedInnerNodes = 0
                ' The Do loop always adds at least MinInnerNodes. For InnerNodeIndex 8 it adds 2 +
                ' 4 + 8 = 14 before A becomes 16.
                Do
                    FinishedInnerNodes += A
                    A = A * 2
                Loop Until A > InnerNodeIndex

                ' Continuing the example: 14 / 30 ≈ 0.467 for this node.
                Completed(OutputNodeIndex) = CDbl(1 * FinishedInnerNodes / CompletedTotalNodes)
                TotalCompleted = 0
                For A = 1 To .OutputNodeCount
                    TotalCompleted += Completed(A)
                Next
                ' Average over all nodes, in percent. Any exception, such as a value outside the
                ' bar's range, is swallowed by the Catch.
                ProgressBar1.Value = 100 * TotalCompleted / .OutputNodeCount
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cross-validation display callback. Each node has one row, overwritten with the latest test
    ''' set's result, and the first cell is labelled "node / test set".
    ''' </summary>
    Public Sub AnzeigenCrossVal(ByVal OutputNodeIndex As Integer, ByVal TestSetIndex As Integer, ByVal InnerNodeIndex As Integer, ByVal IterCount As Integer, ByVal Korr As Double, ByVal Err As Double)
        Dim A As Integer
        Dim B As String

        Try
            NowFinished += 1
            With Me.DataGridView1
                A = OutputNodeIndex
                .Rows(A - 1).Cells(0).Value = A & " / " & TestSetIndex
                .Rows(A - 1).Cells(1).Value = InnerNodeIndex
                .Rows(A - 1).Cells(2).Value = IterCount
                .Rows(A - 1).Cells(3).Value = Sformat(Korr * 100, 4)
                .Rows(A - 1).Cells(4).Value = Sformat(Err, 4)
                .Refresh()
            End With


            B = "Level-1 Threads started: " & model1.Netz1.OutputNodeCount & "    Still running: " & Level1Threads
            If Language = MultiLanguage.deutsch Then B = "Level-1 Threads gestartet: " & model1.Netz1.OutputNodeCount & "    Noch laufend: " & Level1Threads
            With Label1
                .Text = B
                .Refresh()
            End With

            With Label2
                .Text = "Level-2 Threads started: " & Level2ThreadsStarted & "    Still running: " & Level2ThreadsRunning
                If Language = MultiLanguage.deutsch Then .Text = "Level-2 Threads gestartet: " & Level2ThreadsStarted & "    Noch laufend: " & Level2ThreadsRunning
                .Refresh()
            End With

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Progress for cross-validation is the sum of FinishedWork over all nodes and test sets,
    ''' divided by the full size sum × test set count × node count. Unlike the other callbacks,
    ''' errors here are shown in a message box.
    ''' </summary>
    Public Sub UpdateProgressBarCrossVal(ByVal OutputNodeIndex As Integer, ByVal TestSetIndex As Integer, ByVal InnerNodeIndex As Integer, ByVal LSAnz As Integer)
        Try
            Dim A, i As Integer
            Dim CompletedTotalNodesCV, TestsetCount, TotalNodes, FinishedInnerNodes, CompletedTotalNodes As Integer
            Dim TotalCompleted As Double
            With model1.Netz1
                ' The test set count is crossval_nfach + 1, or datages + 1 in k-fold mode,
                ' matching the sizes of the FinishedWork arrays.
                TestsetCount = .crossval_nfach + 1

                If .crossval_modus = 2 Then     'crossval k-fach
                    TestsetCount = .datages + 1
                End If

                'inner nodes weights:            
                A = .MinInnerNodes
                CompletedTotalNodes = 0
                Do
                    CompletedTotalNodes += A
                    A = A * 2
                Loop Until A > .MaxInnerNodes

                ' For example, a size sum of 30, 5 test sets and 3 nodes give 450 units of work.
                CompletedTotalNodesCV = CompletedTotalNodes * TestsetCount * .OutputNodeCount

                A = .MinInnerNodes
                FinishedInnerNodes = 0
                Do
                    FinishedInnerNodes += A
                    A = A * 2
                Loop Until A > InnerNodeIndex

                'saves the velocities of inner node training
                FinishedWork(OutputNodeIndex, TestSetIndex) = FinishedInnerNodes
                FinishedInnerNodesCV(OutputNodeIndex, TestSetIndex) = InnerNodeIndex

                TotalNodes = 0
                For A = 1 To .OutputNodeCount
                    'Cumulate Total Velocity so far 
                    For i = 1 To TestsetCount
                        TotalNodes += FinishedWork(A, i)
                    Next i
                Next A

                ' Continuing the example: 90 finished units out of 450 give 0.2, and the bar shows
                ' 20.
                TotalCompleted = CDbl(1 * TotalNodes / CompletedTotalNodesCV)
                ' The bar moves only above 1% and only forward; CompleteOld keeps the high mark
                ' across calls.
                If TotalCompleted > 0.01 And TotalCompleted > CompleteOld Then
                    ProgressBar1.Value = 100 * TotalCompleted
                    CompleteOld = TotalCompleted
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Timer-driven scheduler. Each tick starts the trainer for NextOutputNode and advances it.
    ''' Once past the last node, it waits for every thread, saves the net and writes the report
    ''' files in the same order as StartTraining.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Dim A As Integer
        With model1.Netz1
            '# Threads:
            If NextOutputNode <= model1.Netz1.OutputNodeCount Then
                A = NextOutputNode
                All_ONT(A) = New OutputNodeTrainer(A)
                All_ONT(A).ParentForm = Me

                All_ONT_Tr(A) = New Thread(AddressOf All_ONT(A).Run)
                With All_ONT_Tr(A)
                    .IsBackground = True
                    .Start()
                End With
                NextOutputNode += 1
            Else
                ' The timer is disabled before the blocking joins so that no further tick can
                ' start the finishing steps a second time.
                Timer1.Enabled = False
                'wait on all threads finished:
                For A = 1 To model1.Netz1.OutputNodeCount
                    All_ONT_Tr(A).Join()
                Next A

                'save net:
                SaveNet()
                If model1.Netz1.schrittzus = 3 And .crossval_testset = 1 Then Crossval_Test_Print()
                WriteProtocol()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs on its own thread. It rebuilds a monitor window from WorkingStatus about once a second
    ''' until WorkFinished is set. The first block covers the per-test-set view and exits the Sub on
    ''' success. If it throws, a status-bar-only loop takes over. When its condition fails, the
    ''' per-node view below runs instead.
    ''' </summary>
    Private Sub RunMonitor()
        Dim A, X As Integer
        Dim OutputValue, Value As Double
        Dim TextValue, ZWArr() As String
        Dim StatusCopy() As String
        Dim MonitorForm1 As MonitorForm2
        Dim ZWDatagridview As DataGridView
        Try
            ' Per-test-set view: shown only when training is visible, schrittzus is above 2 and
            ' each node has its own trainer.
            If model1.Netz1.LernenUnVisible = False AndAlso model1.Netz1.schrittzus > 2 AndAlso TrainMode = 0 Then
                MonitorForm1 = New MonitorForm2
                ' The status label is coloured while monitoring and reset to Color.Empty on every
                ' exit path.
                mdi.ToolStripStatusLabel3.BackColor = Color.SteelBlue

                ZWDatagridview = MonitorForm1.DataGridView1
                With ZWDatagridview
                    .RowCount = WorkingTargetsCount
                    .RowHeadersWidth = 80
                    .ColumnCount = 4
                    .Columns(0).Width = 400
                    .Columns(1).HeaderText = "Test Set"
                    .Columns(2).HeaderText = "Correlation"
                    .Columns(3).HeaderText = "Work Finished"
                    For A = 1 To WorkingTargetsCount
                        .Rows(A - 1).HeaderCell.Value = CStr(A)
                    Next A
                End With

                Do
                    OutputValue = 0
                    For A = 1 To WorkingTargetsCount
                        ' Empty status strings are skipped, but they still count in the divisor
                        ' below. For example, 4 targets with only 50 and 100 reported average
                        ' 37.5%.
                        If WorkingStatus(A) <> "" Then
                            ZWArr = WorkingStatus(A).Split(";")
                            ' The first field is a node number, used as the index into
                            ' OutputNodeNames.
                            MonitorForm1.DataGridView1.Rows(A - 1).Cells(0).Value = model1.Netz1.OutputNodeNames(ZWArr(0))
                            MonitorForm1.DataGridView1.Rows(A - 1).Cells(1).Value = ZWArr(1)
                            MonitorForm1.DataGridView1.Rows(A - 1).Cells(2).Value = ZWArr(2)
                            MonitorForm1.DataGridView1.Rows(A - 1).Cells(3).Value = ZWArr(3)
                            TextValue = ZWArr(ZWArr.GetUpperBound(0))
                            If TextValue <> "" Then Value = CDbl(TextValue)
                            OutputValue += Value
                        End If
                    Next A
                    OutputValue /= WorkingTargetsCount
                    MonitorForm1.TextBox1.Text = "  " & Format(OutputValue, "0.0") & " %"
                    mdi.ToolStripStatusLabel3.Text = "      " & Format(OutputValue, "0.0") & " %"
                    ' CInt rounds the average. A value outside 0 to 100 throws into the Catch,
                    ' which switches to the fallback loop.
                    MonitorForm1.ProgressBar1.Value = CInt(OutputValue)
                    MonitorForm1.Refresh()
                    MonitorForm1.Show()
                    ' The window is created and shown on this thread, so DoEvents pumps its
                    ' messages between polls.
                    Application.DoEvents()
                    Thread.Sleep(1000)
                Loop Until WorkFinished = True
                ' The monitor goes with its thread, as a window does on Windows.
                MonitorForm1.Close()
                ' Exit Sub keeps the per-node view below from opening after this one ends.
                mdi.ToolStripStatusLabel3.BackColor = Color.Empty
                Exit Sub
            End If

        Catch ex As Exception
            ' Fallback for the same case with no window: only the status-bar text is updated until
            ' work finishes.
            Try
                If model1.Netz1.LernenUnVisible = False AndAlso model1.Netz1.schrittzus > 2 AndAlso TrainMode = 0 Then
                    mdi.ToolStripStatusLabel3.BackColor = Color.SteelBlue
                    Do
                        OutputValue = 0
                        For A = 1 To WorkingTargetsCount
                            If WorkingStatus(A) <> "" Then
                                ZWArr = WorkingStatus(A).Split(";")
                                TextValue = ZWArr(ZWArr.GetUpperBound(0))
                                If TextValue <> "" Then Value = CDbl(TextValue)
                                OutputValue += Value
                            End If
                        Next A
                        OutputValue /= WorkingTargetsCount
                        mdi.ToolStripStatusLabel3.Text = "      " & Format(OutputValue, "0.0") & " %"
                        Thread.Sleep(1000)
                    Loop Until WorkFinished = True
                    mdi.ToolStripStatusLabel3.BackColor = Color.Empty
                    Exit Sub
                End If

            Catch ex2 As Exception
                ' If the fallback fails too, the colour is reset and monitoring stops.
                mdi.ToolStripStatusLabel3.BackColor = Color.Empty
                Exit Sub
            End Try
        End Try

        ' Per-node view: one grid row per output node, used whenever the per-test-set view did not
        ' run.
        Try
            If model1.Netz1.LernenUnVisible = False Then
                ' Holds one snapshot of the status strings for each pass.
                ReDim StatusCopy(model1.Netz1.OutputNodeCount)

                MonitorForm1 = New MonitorForm2
                mdi.ToolStripStatusLabel3.BackColor = Color.SteelBlue

                ' More than 20 rows open the window maximized.
                If model1.Netz1.OutputNodeCount > 20 Then MonitorForm1.WindowState = FormWindowState.Maximized

                ' For schrittzus below 2 there is an extra inner-nodes column, five in all. Values
                ' of 2 and above use the four-column layout.
                If model1.Netz1.schrittzus < 2 Then
                    ZWDatagridview = MonitorForm1.DataGridView1
                    With ZWDatagridview
                        .RowCount = model1.Netz1.OutputNodeCount
                        .RowHeadersWidth = 80
                        .ColumnCount = 5
                        .Columns(0).Width = 400
                        .Columns(1).HeaderText = "Inner Nodes"
                        .Columns(2).HeaderText = "Training Steps"
                        .Columns(3).HeaderText = "Correlation"
                        .Columns(4).HeaderText = "Work Finished"
                        For A = 1 To model1.Netz1.OutputNodeCount
                            .Rows(A - 1).HeaderCell.Value = CStr(A)
                            .Rows(A - 1).Cells(0).Value = model1.Netz1.OutputNodeNames(A)
                        Next A
                    End With
                Else

                    ZWDatagridview = MonitorForm1.DataGridView1
                    With ZWDatagridview
                        .RowCount = model1.Netz1.OutputNodeCount
                        .RowHeadersWidth = 80
                        .ColumnCount = 4
                        .Columns(0).Width = 400
                        .Columns(1).HeaderText = "Test Set"
                        .Columns(2).HeaderText = "Correlation"
                        .Columns(3).HeaderText = "Work Finished"
                        For A = 1 To model1.Netz1.OutputNodeCount
                            .Rows(A - 1).HeaderCell.Value = CStr(A)
                            .Rows(A - 1).Cells(0).Value = model1.Netz1.OutputNodeNames(A)
                        Next A
                    End With
                End If

                Do
                    OutputValue = 0
                    For A = 1 To model1.Netz1.OutputNodeCount
                        ' References are copied first so that each pass parses one fixed set of
                        ' strings even if entries are replaced meanwhile.
                        StatusCopy(A) = WorkingStatus(A)
                    Next A
                    For A = 1 To model1.Netz1.OutputNodeCount
                        If StatusCopy(A) <> "" Then
                            ZWArr = StatusCopy(A).Split(";")
                            TextValue = ZWArr(ZWArr.GetUpperBound(0))
                            ' Fields 0 to 2 fill columns 1 to 3. Field 3 goes into column 4, which
                            ' exists only in the five-column layout.
                            For X = 0 To 2
                                MonitorForm1.DataGridView1.Rows(A - 1).Cells(X + 1).Value = ZWArr(X)
                            Next
                            If model1.Netz1.schrittzus < 2 Then MonitorForm1.DataGridView1.Rows(A - 1).Cells(4).Value = ZWArr(3)
                            If TextValue <> "" Then Value = CDbl(TextValue)
                            OutputValue += Value
                        End If
                    Next A
                    ' Average completion over all output nodes, with unreported nodes counting as
                    ' zero.
                    OutputValue /= model1.Netz1.OutputNodeCount

                    MonitorForm1.TextBox1.Text = "  " & Format(OutputValue, "0.0") & " %"
                    mdi.ToolStripStatusLabel3.Text = "      " & Format(OutputValue, "0.0") & " %"
                    MonitorForm1.ProgressBar1.Value = CInt(OutputValue)
                    MonitorForm1.Refresh()
                    MonitorForm1.Show()
                    Application.DoEvents()
                    Thread.Sleep(1000)
                Loop Until WorkFinished = True
                MonitorForm1.Close()
                mdi.ToolStripStatusLabel3.BackColor = Color.Empty

            End If

        Catch ex As Exception
            ' Status-bar-only fallback for the per-node view. Its own errors are swallowed, and
            ' monitoring simply stops.
            Try
                mdi.ToolStripStatusLabel3.BackColor = Color.SteelBlue
                Do
                    OutputValue = 0
                    Dim TextValue2 As String
                    For A = 1 To model1.Netz1.OutputNodeCount
                        If WorkingStatus(A) <> "" Then
                            ZWArr = WorkingStatus(A).Split(";")
                            TextValue2 = ZWArr(ZWArr.GetUpperBound(0))
                            If TextValue2 <> "" Then Value = CDbl(TextValue2)
                            OutputValue += Value
                        End If
                    Next A
                    OutputValue /= model1.Netz1.OutputNodeCount
                    mdi.ToolStripStatusLabel3.Text = "      " & Format(OutputValue, "0.0") & " %"

                    Thread.Sleep(1000)
                Loop Until WorkFinished = True
                mdi.ToolStripStatusLabel3.BackColor = Color.Empty
            Catch ex2 As Exception
            End Try
        End Try

    End Sub


End Class
