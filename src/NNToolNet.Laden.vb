' Loads a trained net and its data from files named after a description file, switches data
' columns between active and passive, and evaluates the loaded net on its records. Loading reads
' the description, weights, pattern data and learn/test assignment in that order, then sizes the
' shared work vectors from the counts those steps set. CalcLernTestSetF and CalcAusreisserListeF
' run only when NetzGeladen is set. CalcAusreisserListeF takes its thresholds from the relative
' errors CalcLernTestSetF leaves behind, so it must run after it. Aktiv and Passiv keep the
' output-by-input matrix iozuordnung in step with the column lists that inout rebuilds.
Imports Accord.Math
Imports Accord.Statistics
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.IO

Partial Public Class NNToolNet

    ''' <summary>
    ''' Makes column i active and gives it a new row or column in iozuordnung that is preset to 1.
    ''' Existing entries are carried over around that slot. A column that is already active is left
    ''' untouched.
    ''' </summary>
    Public Sub Aktiv(ByVal i As Integer)
        Dim ausg, eing, pos As Integer
        If ap(i) <> "A" Then
            ' Snapshot taken with the old counts, because inout below changes inpanz or outanz and
            ' the ReDim then clears iozuordnung.
            Dim altzuord(outanz, inpanz) As Integer
            For ausg = 1 To outanz
                For eing = 1 To inpanz
                    altzuord(ausg, eing) = iozuordnung(ausg, eing)
                Next
            Next
            ' A column needs more than two values and either a real spread or more than one class.
            ' Otherwise it is refused with a message, and nothing but the unused snapshot has
            ' changed.
            If anzahl(i) > 2 And (max(i) > min(i) Or clnum(i) > 1) Then
                ap(i) = "A"
            Else
                MsgBox(namen(i) & MainModule.All_Labels(729, MainModule.Language), MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            ' The position is looked up only after inout, because only the rebuilt list contains
            ' column i.
            inout()
            If ea(i) = "E" Then
                For ausg = 1 To inpanz
                    If inpzuord(ausg) = i Then
                        pos = ausg
                    End If
                Next
            End If
            If ea(i) = "A" Then
                For ausg = 1 To outanz
                    If outzuord(ausg) = i Then
                        pos = ausg
                    End If
                Next
            End If
            ReDim iozuordnung(outanz, inpanz)
            ' Input case: a column of 1s is inserted at pos. Example: with three old inputs and
            ' pos = 2, new columns 1..4 take old column 1, then 1, then old 2, then old 3.
            If ea(i) = "E" Then
                For ausg = 1 To outanz
                    For eing = 1 To pos - 1
                        iozuordnung(ausg, eing) = altzuord(ausg, eing)
                    Next
                    iozuordnung(ausg, pos) = 1
                    For eing = pos + 1 To inpanz
                        iozuordnung(ausg, eing) = altzuord(ausg, eing - 1)
                    Next
                Next
            End If
            ' Output case: the same insertion, done as a row of 1s at pos, with later rows taken
            ' from the old row one above.
            If ea(i) = "A" Then
                For ausg = 1 To pos - 1
                    For eing = 1 To inpanz
                        iozuordnung(ausg, eing) = altzuord(ausg, eing)
                    Next
                Next
                For eing = 1 To inpanz
                    iozuordnung(pos, eing) = 1
                Next
                For ausg = pos + 1 To outanz
                    For eing = 1 To inpanz
                        iozuordnung(ausg, eing) = altzuord(ausg - 1, eing)
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes column i passive and removes its row or column from iozuordnung, closing the gap. A
    ''' column that is not found in the current lists is left as it is.
    ''' </summary>
    Public Sub Passiv(ByVal i As Integer)
        Dim ausg, eing, pos As Integer
        If ap(i) <> "P" Then
            Dim altzuord(outanz, inpanz) As Integer
            For ausg = 1 To outanz
                For eing = 1 To inpanz
                    altzuord(ausg, eing) = iozuordnung(ausg, eing)
                Next
            Next
            ' The position is looked up before inout, while column i is still in the list it is
            ' about to leave.
            If ea(i) = "E" Then
                For ausg = 1 To inpanz
                    If inpzuord(ausg) = i Then
                        pos = ausg
                    End If
                Next
            End If
            If ea(i) = "A" Then
                For ausg = 1 To outanz
                    If outzuord(ausg) = i Then
                        pos = ausg
                    End If
                Next
            End If
            If pos <> 0 Then
                ap(i) = "P"
                inout()
                ReDim iozuordnung(outanz, inpanz)
                ' Input case: with four old inputs and pos = 2, the three new columns take old
                ' columns 1, 3 and 4.
                If ea(i) = "E" Then
                    For ausg = 1 To outanz
                        For eing = 1 To pos - 1
                            iozuordnung(ausg, eing) = altzuord(ausg, eing)
                        Next
                        For eing = pos To inpanz
                            iozuordnung(ausg, eing) = altzuord(ausg, eing + 1)
                        Next
                    Next
                End If
                ' Output case: rows from pos onward take the old row one below, so the row at pos
                ' drops out.
                If ea(i) = "A" Then
                    For ausg = 1 To pos - 1
                        For eing = 1 To inpanz
                            iozuordnung(ausg, eing) = altzuord(ausg, eing)
                        Next
                    Next
                    For ausg = pos To outanz
                        For eing = 1 To inpanz
                            iozuordnung(ausg, eing) = altzuord(ausg + 1, eing)
                        Next
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Assigns fixed starting values to the shared settings fields. Nothing is read or checked
    ''' here.
    ''' </summary>
    Private Sub SetDefaults()
        mininnere = 1
        maxinnere = 8
        minlern = 10
        maxlern = 100
        steplern = 10
        Testsetanteil = 5
        TestSetMode = 0
        TestSetShare = 5
        ErrNodeW = 0
        crossval_modus = 0
        crossval_nfach = 5
        crossval_anteil = 20
        crossval_testset = 1
        MultiThreading = False
        nonlintransk1 = 5.7
        nonlintransk2 = 2.5
        maxtotzeit = 600
        ErrorPredictionPessimistic = True
    End Sub

    ''' <summary>
    ''' Returns True only when PrognoseLernSet gets past its guard, since that guard exit leaves
    ''' CorrectExe False.
    ''' </summary>
    Public Function CalcLernSetF() As Boolean
        CorrectExe = False
        PrognoseLernSet()
        CalcLernSetF = CorrectExe
    End Function

    ''' <summary>
    ''' Predicts every record and sorts the results per output into learn set (matrix value 1) and
    ''' test set (value 2). It then derives counts, hit rates, correlation, regression coefficients
    ''' and mean errors as a percentage of the output's range. Results arrays hold measured values
    ''' in column 2*ix-1 and predictions in column 2*ix. The function returns CorrectExe, which this
    ''' method itself only clears.
    ''' </summary>
    Public Function CalcLernTestSetF() As Boolean
        CorrectExe = False
        CalcLernTestSetF = False
        If Not NetzGeladen Then
            errmes = MainModule.All_Labels(200, MainModule.Language)
        Else
            CorrectExe = False
            Dim satz, ix, kl, knoten, spalte, ausgNr, satzNr, gewZaehler As Integer
            Dim eingVekt(m) As Single
            Dim skalEin(mpb) As Single
            Dim rohAus(l) As Single
            Dim reskAus(l) As Single
            Dim wert As String
            Dim bestWert, aktWert As Single
            Dim eingStr(inpanz) As String
            Dim ausgStr(outanz) As String
            ReDim LernSetResults(datages, 2 * outanz)
            ReDim TestSetResults(datages, 2 * outanz)
            ReDim PatFileResults(datages, 2 * outanz)
            ReDim datasetpointer(datages, outanz)
            ReDim LernSetCount(outanz)
            ReDim TestSetCount(outanz)
            ReDim LernSetCount_gew(outanz)
            ReDim TestSetCount_gew(outanz)
            ReDim LernSetKorr(outanz)
            ReDim TestSetKorr(outanz)
            ReDim LernSetRelErr(outanz)
            ReDim TestSetRelErr(outanz)
            ReDim LernSetPointer(datages, outanz)
            ReDim TestSetPointer(datages, outanz)
            ReDim LernSetAKoeff(outanz)
            ReDim LernSetBKoeff(outanz)
            ReDim TestSetAKoeff(outanz)
            ReDim TestSetBKoeff(outanz)
            ReDim akoef(outanz)
            ReDim bkoef(outanz)
            ReDim relerrtest(outanz)
            Dim gew As Long
            Dim gemessen, prognose As Single

            For satz = 1 To outanz
                LernSetCount(satz) = 0
                TestSetCount(satz) = 0
                LernSetKorr(satz) = 0
                TestSetKorr(satz) = 0
                LernSetRelErr(satz) = 0
                TestSetRelErr(satz) = 0
            Next

            ' Each record goes through the input-to-output chain: gather the input strings,
            ' encode, scale, propagate, rescale and format. ausgStr then holds one string per
            ' output.
            For satz = 1 To datages
                For ix = 1 To inpanz
                    spalte = inpzuord(ix)
                    eingStr(ix) = a(satz, spalte)
                Next
                setinput(eingStr, eingVekt)
                xscale(eingVekt, skalEin)
                Propagate(skalEin, rohAus)
                yrescale(rohAus, reskAus)
                SetOutput(reskAus, ausgStr)
                For ix = 1 To outanz
                    spalte = outzuord(ix)
                    Dim zuord As Integer = lerntestmatrix(satz, ix)
                    If zuord = 1 Then
                        LernSetCount(ix) = LernSetCount(ix) + 1
                        LernSetResults(LernSetCount(ix), 2 * ix - 1) = a(satz, spalte)
                        LernSetResults(LernSetCount(ix), 2 * ix) = ausgStr(ix)
                        ' For class outputs, Korr first counts exact label matches. It becomes a
                        ' fraction further down.
                        If clnum(spalte) > 0 And ausgStr(ix) = a(satz, spalte) Then
                            LernSetKorr(ix) = LernSetKorr(ix) + 1
                        End If
                        ' The pointer maps the compacted result row back to its record number,
                        ' which the weighting loops below need.
                        LernSetPointer(LernSetCount(ix), ix) = satz
                    End If
                    If zuord = 2 Then
                        TestSetCount(ix) = TestSetCount(ix) + 1
                        TestSetResults(TestSetCount(ix), 2 * ix - 1) = a(satz, spalte)
                        TestSetResults(TestSetCount(ix), 2 * ix) = ausgStr(ix)
                        If clnum(spalte) > 0 And ausgStr(ix) = a(satz, spalte) Then
                            TestSetKorr(ix) = TestSetKorr(ix) + 1
                        End If
                        TestSetPointer(TestSetCount(ix), ix) = satz
                    End If
                    PatFileResults(satz, 2 * ix - 1) = a(satz, spalte)
                    ' Records in neither set keep only their measured value in PatFileResults.
                    If zuord > 0 Then
                        PatFileResults(satz, 2 * ix) = ausgStr(ix)
                    End If
                Next
            Next

            ' Cross-validation test predictions are read from the .cvt file, one number per line.
            ' They are appended after any test entries counted above. The file must follow this
            ' exact loop order: per output, a numeric output has one line per assigned record, and
            ' a class output has one block of assigned records per class node.
            If schrittzus = 3 And crossval_testset = 1 Then
                filename = path & "\" & applicationname & ".cvt"
                FileOpen(10, filename, OpenMode.Input)
                Try
                ReDim crossval_test_output(datages, l)
                ' knoten counts output nodes across all outputs. A numeric output uses one node
                ' and a class output uses one node per class.
                knoten = 0
                For ix = 1 To outanz
                    spalte = outzuord(ix)
                    If clnum(spalte) = 0 Then
                        knoten = knoten + 1
                        For satz = 1 To datages
                            If lerntestmatrix(satz, ix) > 0 Then
                                TestSetCount(ix) = TestSetCount(ix) + 1
                                wert = CStr(Val(LineInput(10)))
                                TestSetResults(TestSetCount(ix), 2 * ix - 1) = a(satz, spalte)
                                TestSetResults(TestSetCount(ix), 2 * ix) = wert
                                TestSetPointer(TestSetCount(ix), ix) = satz
                            End If
                        Next
                    Else
                        For kl = 1 To clnum(spalte)
                            knoten = knoten + 1
                            For satz = 1 To datages
                                If lerntestmatrix(satz, ix) > 0 Then
                                    wert = CStr(Val(LineInput(10)))
                                    crossval_test_output(satz, knoten) = CDbl(wert)
                                End If
                            Next
                        Next
                        For satz = 1 To datages
                            If lerntestmatrix(satz, ix) > 0 Then
                                ' First node of this output. Example: a numeric first output takes
                                ' node 1 and a three-class second output takes nodes 2–4, so 4 - 3
                                ' + 1 = 2.
                                ausgNr = knoten - clnum(spalte) + 1
                                bestWert = CSng(crossval_test_output(satz, ausgNr))
                                wert = clnames(clindex(spalte) + 1)
                                TestSetCount(ix) = TestSetCount(ix) + 1
                                For kl = 2 To clnum(spalte)
                                    ausgNr = ausgNr + 1
                                    aktWert = CSng(crossval_test_output(satz, ausgNr))
                                    ' The predicted class is the node with the largest value.
                                    ' Strict > keeps the earlier class on a tie.
                                    If aktWert > bestWert Then
                                        wert = clnames(clindex(spalte) + kl)
                                        bestWert = aktWert
                                    End If
                                Next
                                TestSetResults(TestSetCount(ix), 2 * ix - 1) = a(satz, spalte)
                                TestSetResults(TestSetCount(ix), 2 * ix) = wert
                                If wert = a(satz, spalte) Then
                                    TestSetKorr(ix) = TestSetKorr(ix) + 1
                                End If
                                TestSetPointer(TestSetCount(ix), ix) = satz
                            End If
                        Next
                    End If
                Next
                Finally
                    FileClose(10)
                End Try
            End If

            ' Integer record weights act as repeat counts. The buffers below are sized to their
            ' sum, so a weight of 0 leaves a record out of the numeric statistics.
            datages_gew = 0
            For satz = 1 To datages
                datages_gew = datages_gew + Datensatzgewichte(satz)
            Next
            Dim lernGem(datages_gew) As Double
            Dim lernProg(datages_gew) As Double
            Dim testGem(datages_gew) As Double
            Dim testProg(datages_gew) As Double

            ' The buffers are shared by all outputs and refilled from index 1. Only the first
            ' gewZaehler entries belong to the current output, and that count is what is passed
            ' on.
            For ix = 1 To outanz
                spalte = outzuord(ix)
                LernSetRelErr(ix) = 0
                gewZaehler = 0
                If clnum(spalte) = 0 Then
                    For satz = 1 To LernSetCount(ix)
                        satzNr = LernSetPointer(satz, ix)
                        For gew = 1 To Datensatzgewichte(satzNr)
                            gewZaehler = gewZaehler + 1
                            gemessen = CSng(LernSetResults(satz, 2 * ix - 1))
                            prognose = CSng(LernSetResults(satz, 2 * ix))
                            ' Example: weights 2 and 1 with errors 0.5 and 1.0 give (0.5 + 0.5 +
                            ' 1.0) / 3 ≈ 0.667. With a range of 10, that becomes 6.67 %.
                            LernSetRelErr(ix) = LernSetRelErr(ix) + Math.Abs(gemessen - prognose)
                            lernGem(gewZaehler) = gemessen
                            lernProg(gewZaehler) = prognose
                        Next
                    Next
                    LernSetCount_gew(ix) = gewZaehler
                    ' For numeric outputs the Korr slot, unused by the match count above, receives
                    ' the result of korrel.
                    korrel(LernSetCount_gew(ix), lernGem, lernProg, LernSetKorr(ix))
                    ausgleichsgerade(LernSetCount_gew(ix), lernGem, lernProg, LernSetAKoeff(ix), LernSetBKoeff(ix))
                    If LernSetCount_gew(ix) > 0 Then
                        LernSetRelErr(ix) = LernSetRelErr(ix) / LernSetCount_gew(ix)
                    Else
                        ' An empty set is marked with -100 before the percentage scaling on the
                        ' next line.
                        LernSetRelErr(ix) = -100
                    End If
                    LernSetRelErr(ix) = 100.0 * LernSetRelErr(ix) / (max(outzuord(ix)) - min(outzuord(ix)))
                ElseIf LernSetCount(ix) > 0 Then
                    ' For class outputs, Korr becomes the share of correct labels, and -200 marks
                    ' an empty set.
                    LernSetKorr(ix) = LernSetKorr(ix) / LernSetCount(ix)
                Else
                    LernSetKorr(ix) = -200
                End If
            Next

            ' Same evaluation for the test set, now including any entries appended from the .cvt
            ' file.
            For ix = 1 To outanz
                spalte = outzuord(ix)
                TestSetRelErr(ix) = 0
                gewZaehler = 0
                If clnum(spalte) = 0 Then
                    For satz = 1 To TestSetCount(ix)
                        satzNr = TestSetPointer(satz, ix)
                        For gew = 1 To Datensatzgewichte(satzNr)
                            gewZaehler = gewZaehler + 1
                            gemessen = CSng(TestSetResults(satz, 2 * ix - 1))
                            prognose = CSng(TestSetResults(satz, 2 * ix))
                            TestSetRelErr(ix) = TestSetRelErr(ix) + Math.Abs(gemessen - prognose)
                            testGem(gewZaehler) = gemessen
                            testProg(gewZaehler) = prognose
                        Next
                    Next
                    TestSetCount_gew(ix) = gewZaehler
                    korrel(TestSetCount_gew(ix), testGem, testProg, TestSetKorr(ix))
                    ausgleichsgerade(TestSetCount_gew(ix), testGem, testProg, TestSetAKoeff(ix), TestSetBKoeff(ix))
                    If TestSetCount_gew(ix) > 0 Then
                        TestSetRelErr(ix) = TestSetRelErr(ix) / TestSetCount_gew(ix)
                    Else
                        TestSetRelErr(ix) = -100
                    End If
                    TestSetRelErr(ix) = 100.0 * TestSetRelErr(ix) / (max(outzuord(ix)) - min(outzuord(ix)))
                ElseIf TestSetCount(ix) > 0 Then
                    TestSetKorr(ix) = TestSetKorr(ix) / TestSetCount(ix)
                Else
                    TestSetKorr(ix) = -200
                End If
            Next
            CalcLernTestSetF = CorrectExe
        End If
    End Function

    ''' <summary>
    ''' Lists every learn or test record of a numeric output whose relative error exceeds Faktor
    ''' times that output's mean relative error. Example: with a test error of 4 % and Faktor 2, the
    ''' threshold is 8 %. Measured 50 and predicted 60 on a range of 100 gives 10 %, so the record
    ''' is listed.
    ''' </summary>
    Public Function CalcAusreisserListeF(ByVal Faktor As Single) As Boolean
        CorrectExe = False
        CalcAusreisserListeF = False
        If Not NetzGeladen Then
            errmes = MainModule.All_Labels(200, MainModule.Language)
        Else
            CorrectExe = False
            Dim satz, ix, spalte As Integer
            Dim eingVekt(m) As Single
            Dim skalEin(mpb) As Single
            Dim rohAus(l) As Single
            Dim reskAus(l) As Single
            Dim eingStr(inpanz) As String
            Dim ausgStr(outanz) As String
            Dim relFehler As Single
            Dim grenze(outanz) As Single
            For ix = 1 To outanz
                grenze(ix) = CSng(TestSetRelErr(ix) * Faktor)
            Next
            ' In this mode the learn-set error is used as the base instead of the test-set error.
            If TestSetMode = 3 And NNCrossvalMode = 1 Then
                For ix = 1 To outanz
                    grenze(ix) = CSng(LernSetRelErr(ix) * Faktor)
                Next
            End If
            AusreisserListenLaenge = 0
            ' Predictions are computed again here with the same chain as in CalcLernTestSetF
            ' rather than read from its result arrays.
            For satz = 1 To datages
                For ix = 1 To inpanz
                    spalte = inpzuord(ix)
                    eingStr(ix) = a(satz, spalte)
                Next
                setinput(eingStr, eingVekt)
                xscale(eingVekt, skalEin)
                Propagate(skalEin, rohAus)
                yrescale(rohAus, reskAus)
                SetOutput(reskAus, ausgStr)
                For ix = 1 To outanz
                    spalte = outzuord(ix)
                    If lerntestmatrix(satz, ix) > 0 And clnum(spalte) = 0 Then
                        relFehler = 100.0F * Math.Abs(CSng(a(satz, spalte)) - CSng(ausgStr(ix))) / (max(spalte) - min(spalte))
                        If relFehler > grenze(ix) Then
                            AusreisserListenLaenge = AusreisserListenLaenge + 1
                            ' The list grows by one entry per outlier. Index 0 stays unused, and
                            ' the length counter is reset at each call before the list is
                            ' refilled.
                            ReDim Preserve AusreissList(AusreisserListenLaenge)
                            With AusreissList(AusreisserListenLaenge)
                                .SatzNr = satz
                                .ParameterNr = ix
                                .ParameterName = namen(spalte)
                                .Gem = CSng(a(satz, spalte))
                                .Prog = CSng(ausgStr(ix))
                                .RelErr = relFehler
                                .Status = 0
                            End With
                        End If
                    End If
                Next
            Next
            CalcAusreisserListeF = CorrectExe
        End If
    End Function

    Public Sub PrognoseLernSet()
        ' Refuses to run when the counts m or l or the flag weights are zero. CorrectExe then
        ' stays False for CalcLernSetF.
        If m = 0 Or l = 0 Or weights = 0 Then
            MsgBox(MainModule.All_Labels(200, MainModule.Language), MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        weights = 1
        lt = "L"
        Prognose_auto_S()
        CorrectExe = True
    End Sub

    ''' <summary>
    ''' Splits the description file path into name and folder, which all later file names are built
    ''' from. Returns True only if the description and weights loaded without error.
    ''' </summary>
    Public Function NNLoadF(ByVal dscfile As String) As Boolean
        applicationname = appfile(dscfile)
        path = pathfile(dscfile)
        Load_net()
        If NetzGeladen Then
            NNLoadF = True
        Else
            NNLoadF = False
        End If
    End Function

    ''' <summary>
    ''' Loads only description and weights. On success it returns True but clears NetzGeladen again,
    ''' so the evaluators above still report no net. Exceptions that are not caught inside the load
    ''' become a message and a False result.
    ''' </summary>
    Public Function NNLoadCompactF(ByVal dscfile As String) As Boolean
        NNLoadCompactF = False
        Try
            applicationname = appfile(dscfile)
            path = pathfile(dscfile)
            Load_net_Compact()
            If NetzGeladen Then
                NNLoadCompactF = True
                NetzGeladen = False
            Else
                NNLoadCompactF = False
            End If
        Catch ex As Exception
            errmes = MainModule.All_Labels(3807, MainModule.Language)
        End Try
    End Function

    ''' <summary>
    ''' Every load starts with NetzGeladen False. Only a description error of 1 stops it early.
    ''' Other nonzero values still continue but keep NetzGeladen False.
    ''' </summary>
    Public Sub Load_net()
        NetzGeladen = False
        ladefehlerdsc = 0
        ladefehlerwgt = 0
        filename = path & "\" & applicationname & ".dsc"
        Load_dsc()
        If ladefehlerdsc <> 1 Then
            Setdata()
            filename = path & "\" & applicationname & ".wgt"
            load_wgt()
            NetzGeladen = False
            If ladefehlerdsc = 0 And ladefehlerwgt = 0 Then
                NetzGeladen = True
            End If
            PatFile = path & "\" & applicationname & ".pat"
            load_pat()
            read_lt_matrix()
            ' The work vectors are sized from the counts set by the files just read, so they must
            ' come after inout.
            inout()
            ReDim xin(inpanz)
            ReDim xinputvector(inpanz)
            ReDim inpvekt(m)
            ReDim xs(mpb)
            ReDim ys(l)
            ReDim yresc(l)
            ReDim yout(outanz)
            ReDim outvekt(l)
            ReDim youtputvector(outanz)
            If n > 0 Then
                ReDim net(n)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like Load_net but without pattern data and learn/test assignment. Any exception is
    ''' swallowed, leaving NetzGeladen as set so far.
    ''' </summary>
    Private Sub Load_net_Compact()
        Try
            NetzGeladen = False
            ladefehlerdsc = 0
            ladefehlerwgt = 0
            filename = path & "\" & applicationname & ".dsc"
            Load_dsc()
            If ladefehlerdsc = 1 Then
                Return
            End If
            Setdata()
            filename = path & "\" & applicationname & ".wgt"
            load_wgt()
            NetzGeladen = False
            If ladefehlerdsc = 0 And ladefehlerwgt = 0 Then
                NetzGeladen = True
            End If
            inout()
            ReDim xin(inpanz)
            ReDim xinputvector(inpanz)
            ReDim inpvekt(m)
            ReDim xs(mpb)
            ReDim ys(l)
            ReDim yresc(l)
            ReDim yout(outanz)
            ReDim outvekt(l)
            ReDim youtputvector(outanz)
            If n > 0 Then
                ReDim net(n)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reads one number per line. With hidden units (n &gt; 0) it reads v as mpb×n row by row, then
    ''' w as n×l. Otherwise it reads a prototype count, the prototype vectors, their labels and
    ''' numbers, then m values into w. Any error sets ladefehlerwgt to 1.
    ''' </summary>
    Private Sub load_wgt()
        On Error GoTo L0
        FileOpen(7, filename, OpenMode.Input)
        Dim zeile, spalte As Integer
        If n > 0 Then
            ReDim v(mpb, n)
            ReDim w(n, l)
            For zeile = 1 To mpb
                For spalte = 1 To n
                    ' Val yields 0 for a non-numeric line, but CInt in the prototype branch raises
                    ' an error and ends at L0.
                    v(zeile, spalte) = CSng(Val(LineInput(7)))
                Next
            Next
            For zeile = 1 To n
                For spalte = 1 To l
                    w(zeile, spalte) = CSng(Val(LineInput(7)))
                Next
            Next
        Else
            anz_prototypes = CInt(LineInput(7))
            ReDim v(anz_prototypes, m)
            ReDim prototype_label(anz_prototypes)
            ReDim prototype_nr(anz_prototypes)
            ReDim w(m, 1)
            For zeile = 1 To anz_prototypes
                For spalte = 1 To m
                    v(zeile, spalte) = CSng(Val(LineInput(7)))
                Next
            Next
            For spalte = 1 To anz_prototypes
                prototype_label(spalte) = CInt(LineInput(7))
            Next
            For spalte = 1 To anz_prototypes
                prototype_nr(spalte) = CInt(LineInput(7))
            Next
            For spalte = 1 To m
                w(spalte, 1) = CSng(Val(LineInput(7)))
            Next
        End If
        FileClose(7)
        Exit Sub
L0:
        errmes = MainModule.All_Labels(3808, MainModule.Language)
        ladefehlerwgt = 1
        FileClose(7)
    End Sub

    ''' <summary>
    ''' Reads another data file with the columns of this net's data file in place of its data
    ''' and shifts it by the net's dead times, for the dynamic simulation. The net is a copy
    ''' loaded for this (NNLoadF), since its data and record count change.
    ''' </summary>
    Friend Function SimDatenLaden(ByVal Datei As String) As Boolean
        Try
            ' The record count is the number of non-blank lines after the namenzeile header lines,
            ' and it is set before the read.
            datages = System.IO.File.ReadAllLines(Datei).Skip(namenzeile).Count(Function(z) z.Trim() <> "")
            PatFile = Datei
            readpattern()
            set_delay_data()
            Return True
        Catch
            ' A failure in counting, reading or shifting ends here: file number 10 is closed and
            ' the message names the file.
            FileClose(10)
            errmes = All_Labels(3802, Language) & " " & Datei
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the pattern file only if it exists. Any error jumps to L0 and is dropped, and a
    ''' missing file leaves the data unchanged.
    ''' </summary>
    Public Sub load_pat()
        On Error GoTo L0
        filename = path & "\" & applicationname & ".pat"
        PatFile = filename
        If Dir(filename, FileAttribute.Normal) <> "" Then
            readpattern()
            maxclass()
            set_delay_data()
        End If
L0:
    End Sub
End Class
