Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class NNToolNet

    ' Index 1: Netzausgangsnummer
        '     2: Index des Testsatzes bei kreuzvalidiertem Training
        '     3: Config-Index für beste Kombination aus (Anzahl innerer Neuronen / Lernschritte), z.B. für Ausgabe einer art/2015-Student/2015-Student_i.res-Datei im TM2 ("_i")
        '        = Res-Datei eines TestsatzWerte (logReg, DA, NN)
        '          ...\2015-Student\2015-Student_i.res

    ' Index 1: Netzausgangsnummer
    '     2: Index des Testsatzes bei kreuzvalidiertem Training
    ' Index 1: Netzausgangsnummer
    '     2: Index des Testsatzes bei kreuzvalidiertem Training

    Friend Sub Write_WgtFile()
        Dim i, j As Integer

        ' The file holds v as mpb rows of n values, then w as n rows of l values, one value per
        ' line, row by row from index 1. A reader must use the same order and sizes.
        filename = path & "\" & applicationname & ".wgt"
        FileOpen(10, filename, OpenMode.Output) ' open the wgt file

        For i = 1 To mpb
            For j = 1 To n
                WriteLine(10, v(i, j))
            Next j
        Next i

        For i = 1 To n
            For j = 1 To l
                WriteLine(10, w(i, j))
            Next j
        Next i

        FileClose(10) ' close the wgt file
    End Sub

    Private Sub StartMultiThreadTraining()
        Try
            ' A new TrainingManagerForm is created only while TrainManFormCounter is below 1.
            If TrainManFormCounter < 1 Then
                TrainManForm = New TrainingManagerForm()
            End If
            ' Die Threadbehandlung wird jetzt von den TestSet-Einstellungen für K-fache Kreuzvalidierung gesteuert (MaxLernstuerInfo.NumberOfLernSets). Kein separates Starten mehr!!!
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Property NetInput(ByVal i As Integer) As String
        Get
            NetInput = xinputvector(i)
        End Get
        Set(ByVal Value As String)
            xinputvector(i) = Value
        End Set
    End Property

    ReadOnly Property NetOutput(ByVal i As Integer) As String
        Get
            NetOutput = youtputvector(i)
        End Get
    End Property

    Function NetEvalF() As Boolean
        ' The result is False unless NNFunction sets CorrectExe.
        CorrectExe = False

        NNFunction(xinputvector, youtputvector)
        NetEvalF = CorrectExe
    End Function

    Public Function LoadProtocolF() As Boolean

        Dim itmp, configZaehl, nzae As Integer
        Dim antreps As Integer ' Anzahl der Testsätze
        Dim rstr As String
        Dim rstream As IO.StreamReader = Nothing
        Dim ConfigSaetze As Integer
        ' For crossval stuff
        Dim i, j, tmpValuesCount, tmpValsPerSet, tmpValsRest As Integer
        '*******************

        LoadProtocolF = False

        Try
            configZaehl = 0
            itmp = mininnere
            ' Counts hidden-layer sizes by doubling: mininnere = 2 and maxinnere = 16 give 2, 4,
            ' 8, 16, so 4 sizes. The body runs at least once, so the count is never below 1.
            Do
                configZaehl = configZaehl + 1
                itmp = itmp * 2
            Loop While itmp <= maxinnere

            ConfigSaetze = 0
            itmp = MinLernSteps
            ' Counts learning-step settings the same way: 100 to 300 in steps of 50 gives 5. This
            ' count is also at least 1.
            Do
                ConfigSaetze = ConfigSaetze + 1
                itmp = itmp + LernStepSize
            Loop While itmp <= MaxLernSteps

            ' There is one result line per combination, e.g. 4 × 5 = 20 lines per test set.
            _ConfigCount = configZaehl * ConfigSaetze

            ' Anzahl der Testsätze bei kreuzvalidiertem Training schlüsseln:
            ' 1) Anzahl der Testsätze
            _NumberOfTestsets = 1
            ' Only TestSetMode 3 uses cross-validation with crossval_nfach test sets. Every other
            ' mode has a single test set.
            If TestSetMode = 3 Then
                _NumberOfTestsets = crossval_nfach
            End If

            ' Arrays are sized by upper bound and filled from index 1, so index 0 stays unused.
            ReDim _Performance(OutputNodeCount, _NumberOfTestsets, _ConfigCount)

            ReDim _TrainRecordsCount(OutputNodeCount, _NumberOfTestsets)
            ReDim _TestRecordsCount(OutputNodeCount, _NumberOfTestsets)

            For nzae = 1 To OutputNodeCount
                ' Anzahl Testdatensätze bei K-fachem Kreuzvalidieren schlüsseln: 2) Anzahl für jeden Testsatz gleich Anzahl Lernsätze / K; der Rest (L Sätze) wird auf die ersten L Testsätze verteilt (d.h. je um 1 Datensatz aufgestockt)
                If TestSetMode = 3 Then
                    tmpValuesCount = CInt(OutputNodeLernSetCount(nzae))
                    ' Records are split as evenly as possible over the K folds. 23 records with K
                    ' = 5 give 4 per fold with a rest of 3, so the test sets hold 5, 5, 5, 4, 4
                    ' (sum 23) and the training sets 18, 18, 18, 19, 19.
                    tmpValsPerSet = tmpValuesCount \ crossval_nfach
                    tmpValsRest = tmpValuesCount Mod crossval_nfach
                    For i = 1 To crossval_nfach
                        _TestRecordsCount(nzae, i) = tmpValsPerSet
                        If i <= tmpValsRest Then _TestRecordsCount(nzae, i) += 1
                        _TrainRecordsCount(nzae, i) = CInt(OutputNodeLernSetCount(nzae)) - _TestRecordsCount(nzae, i)
                    Next
                Else
                    _TestRecordsCount(nzae, 1) = OutputNodeTestSetCount(nzae)
                    _TrainRecordsCount(nzae, 1) = OutputNodeLernSetCount(nzae)
                End If
            Next

            rstr = path & "\" & applicationname & ".pro"
            rstream = New IO.StreamReader(rstr)
            '-------------------------------------------------
            For itmp = 1 To InputCount
                rstr = rstream.ReadLine
                tmpValuesCount = InputClNum(itmp)
                For j = 1 To tmpValuesCount
                    rstr = rstream.ReadLine
                Next j
            Next itmp

            For itmp = 1 To OutputCount
                rstr = rstream.ReadLine
                tmpValuesCount = OutputClNum(itmp)
                For j = 1 To tmpValuesCount
                    rstr = rstream.ReadLine
                Next j
            Next itmp
            For itmp = 1 To 19
                rstr = rstream.ReadLine
            Next itmp

            ' Result lines are read in the order output node, test set, configuration. Each test
            ' set block ends with 5 separator lines.
            For nzae = 1 To OutputNodeCount
                ' antreps: Anzahl von Testsätzen bei kreuzvalidiertem Training
                For antreps = 1 To _NumberOfTestsets
                    ' configZaehl' : Anzahl Konfigurationen "Anzahl innerer Neuronen"
                    For configZaehl = 1 To _ConfigCount
                        ' ReadLine returns Nothing at the end of the stream instead of throwing,
                        ' so a short file leaves Nothing entries and the function still returns
                        ' True.
                        rstr = rstream.ReadLine
                        _Performance(nzae, antreps, configZaehl) = rstr
                    Next configZaehl
                    ' "Trenner" überlesen (5 Zeilen)
                    For tmpValuesCount = 1 To 5
                        rstr = rstream.ReadLine
                    Next tmpValuesCount
                Next antreps
            Next nzae
            rstream.Close()

            LoadProtocolF = True

        Catch ex As Exception
            ' Any failure leaves the result False and the message in errmes.
            errmes = ex.Message
        Finally
            If rstream IsNot Nothing Then rstream.Close()
        End Try

    End Function
    '************************************

    ' Neue Funktionen für rekonstruktion TestSet-Ansichten, e.g. in Output List Administrator:
    ReadOnly Property NumberOfTestsets() As Integer
        Get
            NumberOfTestsets = _NumberOfTestsets
        End Get
    End Property

    ReadOnly Property ConfigCount() As Integer
        Get
            ConfigCount = _ConfigCount
        End Get
    End Property

    ReadOnly Property TrainRecordsCount(OutputNodeIndex As Integer, TestSetIndex As Integer) As Integer
        Get
            TrainRecordsCount = _TrainRecordsCount(OutputNodeIndex, TestSetIndex)
        End Get
    End Property

    ReadOnly Property TestRecordsCount(OutputNodeIndex As Integer, TestSetIndex As Integer) As Integer
        Get
            TestRecordsCount = _TestRecordsCount(OutputNodeIndex, TestSetIndex)
        End Get
    End Property

    ReadOnly Property Performance(OutputNodeIndex As Integer, TestSetIndex As Integer, ConfigIndex As Integer) As String
        Get
            Performance = _Performance(OutputNodeIndex, TestSetIndex, ConfigIndex)
        End Get
    End Property
    ' Ende Performance Protocol Ansicht rekonstruktive Vorbereitungen
    ' ***************************************************************

    ReadOnly Property TotalNumberOfInnerNodes() As Integer
        Get
            Dim i, z As Integer
            z = 0
            For i = 1 To OutputNodeCount
                z += OutputNodeInnerNodes(i)
            Next i
            TotalNumberOfInnerNodes = z
        End Get
    End Property

    Public Structure Ausreisser
        Dim SatzNr As Integer
        Dim ParameterNr As Integer
        Dim ParameterName As String
        Dim Gem As Single
        Dim Prog As Single
        Dim RelErr As Single
        Dim Status As Integer
    End Structure

    Sub New()
        MyBase.New()
        SetDefaults()
    End Sub

End Class
