' Drives the network tool from a buffer of batch command tokens, and turns class-valued parameters
' into one node per class name. NextCommand reads BefehlsPuffer at Befehlspos, carries out one
' command with its arguments and leaves Befehlspos on the next command, so repeated calls step
' through the script. The learning command ends by preparing the data and starting training.
' ClassManual records the distinct values of a parameter column in clnames, clnum and clindex.
' GeneratePTPData, GenerateIOKnotenZuordnung and GenerateLernTestMatrixKnoten rely on those three
' arrays to expand per-parameter data into per-node tables, taking inputs in inpzuord order and
' outputs in outzuord order.
Partial Public Class NNToolNet

    ''' <summary>
    ''' Normalises a line in place through the ByRef parameter: every tab becomes a space, the text
    ''' is lower-cased, and leading and trailing blanks are removed. Inner spaces stay, so a
    ''' two-word command such as "!lernen automatisch" keeps its single space.
    ''' </summary>
    Public Sub trimm(ByRef dummy As String)
        Dim i As Integer

        ' The Mid statement replaces one character in place without changing the string length, so
        ' the loop bound stays valid throughout.
        For i = 1 To Len(dummy)
            If Mid(dummy, i, 1) = Chr(9) Then Mid(dummy, i, 1) = " "
        Next i
        dummy = LTrim(RTrim(LCase(dummy)))
    End Sub


    ''' <summary>
    ''' Dispatches on the token at Befehlspos. Each case must leave Befehlspos on the first token it
    ''' did not consume. Braced lists are read as "{", then values, then "}", and the closing brace
    ''' is skipped as well. Case Else steps over unknown tokens one at a time.
    ''' </summary>
    Private Sub NextCommand()
        Select Case BefehlsPuffer(Befehlspos)
            Case "!path"
                Befehlspos = Befehlspos + 1
                path = BefehlsPuffer(Befehlspos)
                Befehlspos = Befehlspos + 1
            Case "!application"
                Befehlspos = Befehlspos + 1
                applicationname = BefehlsPuffer(Befehlspos)
                Befehlspos = Befehlspos + 1
            Case "!netz_laden"
                ' The file name is built from path and applicationname, so !path and !application
                ' must come earlier in the script; for example, path p and application demo load
                ' p\demo.dsc.
                filename = path & "\" & applicationname & ".dsc"
                Befehlspos = Befehlspos + 1
                NNLoadF(filename)
            Case "!auto_doku"
                AutoDoku()
                Befehlspos = Befehlspos + 1

            Case "!programm_ende"
                Befehlspos = Befehlspos + 1
            Case "!stop"
                Befehlspos = Befehlspos + 1
            Case "!datenfile_oeffnen"
                ' Consumes the command and the one token after it. The pattern file name comes
                ' from path and applicationname, not from that token.
                Befehlspos = Befehlspos + 1
                filename = path & "\" & applicationname & ".pat"
                NNOpenPatfileF(filename)
                Befehlspos = Befehlspos + 1
            Case "!kennungen"
                Befehlspos = Befehlspos + 1
                If BefehlsPuffer(Befehlspos) = "{" Then
                    Befehlspos = Befehlspos + 1
                    ' ea(1) is set to "E" whenever the list opens with "{". Each listed number
                    ' from 1 to paramsges is then marked "K", and numbers outside that range are
                    ' skipped. The "}" test runs only after a pass, so the list needs at least one
                    ' entry.
                    ea(1) = "E"
                    Do
                        If CInt(BefehlsPuffer(Befehlspos)) >= 1 And CInt(BefehlsPuffer(Befehlspos)) <= paramsges Then
                            ea(CInt(BefehlsPuffer(Befehlspos))) = "K"
                            Befehlspos = Befehlspos + 1
                        Else
                            Befehlspos = Befehlspos + 1
                        End If
                    Loop Until BefehlsPuffer(Befehlspos) = "}"
                End If
                Befehlspos = Befehlspos + 1
            Case "!passive"
                Befehlspos = Befehlspos + 1
                If BefehlsPuffer(Befehlspos) = "{" Then
                    Befehlspos = Befehlspos + 1
                    Do
                        If CInt(BefehlsPuffer(Befehlspos)) >= 1 And CInt(BefehlsPuffer(Befehlspos)) <= paramsges Then
                            ' Passiv is called once for each listed in-range number, so a repeated
                            ' number calls it again.
                            Passiv(CInt(BefehlsPuffer(Befehlspos)))
                            Befehlspos = Befehlspos + 1
                        Else
                            Befehlspos = Befehlspos + 1
                        End If
                    Loop Until BefehlsPuffer(Befehlspos) = "}"
                End If
                Befehlspos = Befehlspos + 1
            Case "!ausgaenge"
                Befehlspos = Befehlspos + 1
                ' Analyse runs before the list is read, even when no "{" follows.
                Analyse()
                If BefehlsPuffer(Befehlspos) = "{" Then
                    Befehlspos = Befehlspos + 1
                    Dim i As Integer
                    Do
                        If CInt(BefehlsPuffer(Befehlspos)) >= 1 And CInt(BefehlsPuffer(Befehlspos)) <= paramsges Then
                            i = CInt(BefehlsPuffer(Befehlspos))
                            Ausgang(i)
                            Befehlspos = Befehlspos + 1
                        Else
                            Befehlspos = Befehlspos + 1
                        End If
                    Loop Until BefehlsPuffer(Befehlspos) = "}"
                End If
                Befehlspos = Befehlspos + 1
            Case "!autotrans_inputs"
                ' These two commands take no arguments; only the command token is consumed before
                ' the automatic transformation runs.
                Befehlspos = Befehlspos + 1
                nonlintransauto_inputs()


            Case "!autotrans_outputs"
                Befehlspos = Befehlspos + 1
                nonlintransauto_outputs()

            Case "!transformationstype"
                Befehlspos = Befehlspos + 1
                ' Befehlspos is not moved past "{" here: the first pass sees "{" and only steps
                ' over it. After that, each entry is a parameter number followed by sig, log or
                ' lin, and any other name is consumed without effect. For example, "{ 3 sig 5 log
                ' }" calls SigTrafo(3), then LogTrafo(5), and ends with Befehlspos after "}".
                If BefehlsPuffer(Befehlspos) = "{" Then
                    Do
                        If BefehlsPuffer(Befehlspos) <> "{" Then
                            Dim pp As Integer
                            pp = CInt(BefehlsPuffer(Befehlspos))
                            Befehlspos = Befehlspos + 1
                            Select Case BefehlsPuffer(Befehlspos)
                                Case "sig" : SigTrafo(pp)
                                Case "log" : LogTrafo(pp)
                                Case "lin" : LinTrafo(pp)
                            End Select
                        End If
                        Befehlspos = Befehlspos + 1
                    Loop Until BefehlsPuffer(Befehlspos) = "}"
                End If
                Befehlspos = Befehlspos + 1

            Case "!io-zuordnung"
                Dim io As Integer
                Befehlspos = Befehlspos + 1
                If BefehlsPuffer(Befehlspos) = "{" Then
                    Befehlspos = Befehlspos + 1
                    Do
                        io = CInt(BefehlsPuffer(Befehlspos))
                        Dim oindex As Integer = 0
                        ' Looks for the output slot whose outzuord entry equals the given
                        ' parameter number. There is no Exit For, so the last match wins; an
                        ' oindex of 0 means the number is not an output, and its input list is
                        ' then read but ignored.
                        For i As Integer = 1 To outanz
                            If outzuord(i) = CInt(BefehlsPuffer(Befehlspos)) Then
                                oindex = i
                            End If
                        Next
                        Befehlspos = Befehlspos + 1
                        ' Each output number is followed by its own braced input list, and
                        ' non-numeric entries in it are skipped. For "{ 7 { 2 4 } }", if 7 is an
                        ' output and 2 and 4 are inputs, both iozuordnung cells for that output
                        ' are set to 0.
                        If BefehlsPuffer(Befehlspos) = "{" Then
                            Do
                                Befehlspos = Befehlspos + 1
                                If IsNumeric(BefehlsPuffer(Befehlspos)) Then
                                    Dim iindex As Integer = 0
                                    For j As Integer = 1 To inpanz
                                        If inpzuord(j) = CInt(BefehlsPuffer(Befehlspos)) Then
                                            iindex = j
                                            Exit For
                                        End If
                                    Next

                                    If oindex <> 0 And iindex <> 0 Then
                                        iozuordnung(oindex, iindex) = 0
                                    End If
                                End If
                            Loop Until BefehlsPuffer(Befehlspos) = "}"
                            ' Steps over the inner "}" so that the outer loop sees the next output
                            ' number or the closing "}".
                            Befehlspos = Befehlspos + 1
                        End If
                    Loop Until BefehlsPuffer(Befehlspos) = "}"
                    Befehlspos = Befehlspos + 1
                End If

            ' Uses the same grammar as !io-zuordnung, but matched cells are set to 2 instead of 0.
            Case "!io-zuordnung_mono"
                Dim io As Integer
                Befehlspos = Befehlspos + 1
                If BefehlsPuffer(Befehlspos) = "{" Then
                    Befehlspos = Befehlspos + 1
                    Do
                        io = CInt(BefehlsPuffer(Befehlspos))
                        Dim oindex As Integer = 0
                        For i As Integer = 1 To outanz
                            If outzuord(i) = CInt(BefehlsPuffer(Befehlspos)) Then
                                oindex = i
                            End If
                        Next
                        Befehlspos = Befehlspos + 1
                        If BefehlsPuffer(Befehlspos) = "{" Then
                            Do
                                Befehlspos = Befehlspos + 1
                                If IsNumeric(BefehlsPuffer(Befehlspos)) Then
                                    Dim iindex As Integer = 0
                                    For j As Integer = 1 To inpanz
                                        If inpzuord(j) = CInt(BefehlsPuffer(Befehlspos)) Then
                                            iindex = j
                                            Exit For
                                        End If
                                    Next

                                    If oindex <> 0 And iindex <> 0 Then
                                        iozuordnung(oindex, iindex) = 2
                                    End If
                                End If
                            Loop Until BefehlsPuffer(Befehlspos) = "}"
                            Befehlspos = Befehlspos + 1
                        End If
                    Loop Until BefehlsPuffer(Befehlspos) = "}"
                    Befehlspos = Befehlspos + 1
                End If

            Case "!analyse ende"
                Befehlspos = Befehlspos + 1

            Case "!lernen automatisch"
                ' After this step Befehlspos is on "{". Each pass then advances two tokens, so
                ' Befehlspos-1 holds a key and Befehlspos its value. For example, "{ maxlern 500
                ' minlern 50 }" sets maxlern to 500 and then minlern to 50, and the loop stops
                ' when the token after a value is "}". Unknown keys are consumed together with
                ' their values.
                Befehlspos = Befehlspos + 1
                Do
                    Befehlspos = Befehlspos + 1
                    Befehlspos = Befehlspos + 1
                    Select Case BefehlsPuffer(Befehlspos - 1)
                        Case "mininnere"
                            mininnere = CInt(BefehlsPuffer(Befehlspos))
                        Case "maxinnere"
                            maxinnere = CInt(BefehlsPuffer(Befehlspos))
                        Case "minlern"
                            minlern = CInt(BefehlsPuffer(Befehlspos))
                        Case "maxlern"
                            maxlern = CInt(BefehlsPuffer(Befehlspos))
                        Case "steplern"
                            steplern = CInt(BefehlsPuffer(Befehlspos))
                        Case "testsetanteil"
                            Testsetanteil = CInt(BefehlsPuffer(Befehlspos))
                        Case "schrittzus"
                            schrittzus = CInt(BefehlsPuffer(Befehlspos))
                        Case "errornodew"
                            errornodew = CDbl(BefehlsPuffer(Befehlspos))
                        Case "gewichte_variante"
                            InitialWeightsMode = CInt(BefehlsPuffer(Befehlspos))
                        Case "multithreading"
                            MultiThreading = CBool(BefehlsPuffer(Befehlspos))
                        Case "crossval_modus"
                            crossval_modus = CInt(BefehlsPuffer(Befehlspos))
                        Case "crossval_nfach"
                            crossval_nfach = CInt(BefehlsPuffer(Befehlspos))
                        Case "crossval_anteil"
                            crossval_anteil = CInt(BefehlsPuffer(Befehlspos))
                        Case "crossval_testset"
                            crossval_testset = CInt(BefehlsPuffer(Befehlspos))
                    End Select

                Loop Until BefehlsPuffer(Befehlspos + 1) = "}"
                ' Steps over the last value and then over the "}".
                Befehlspos = Befehlspos + 1
                Befehlspos = Befehlspos + 1

                ' The input/output layout, the learn/test matrix and the record weights are set up
                ' before training. Training then runs through LernenF or through model1, depending
                ' on MultiThreading, which holds its earlier value if the list did not set it.
                inout()
                set_lt_matrix()
                set_datensatzgewichte()
                If MultiThreading = False Then
                    LernenF()
                Else
                    model1.StartLernen()
                End If

            Case Else
                Befehlspos += 1
        End Select
    End Sub
    ''' <summary>
    ''' Turns parameter istart into a class parameter if it has no classes yet (clnum is 0). Its
    ''' distinct non-empty values from rows 1 to datages are inserted into clnames directly after
    ''' the class names of all earlier parameters. Only istart is processed, because the loop runs
    ''' from istart1 = istart to istart.
    ''' </summary>
    Public Sub ClassManual(ByVal istart As Integer)
        Dim werteneu() As String
        Dim wertealt(), wertelistetemp() As String
        Dim i, j, index, k, istart1, ianz As Integer
        Dim dummy As String
        ReDim wertelistetemp(datages)
        ReDim wertealt(datages)

        istart1 = istart

        For j = istart1 To istart

            If clnum(j) = 0 Then
                ' index becomes the number of class names held by parameters 1 to j-1, which is
                ' the position where this parameter's names start.
                index = 0
                For i = 1 To j - 1
                    index = index + clnum(i)
                Next
                ianz = 0
                For i = 1 To datages

                    dummy = a(i, j)
                    If dummy <> "" Then
                        ' Each value is appended tentatively and withdrawn if it equals an earlier
                        ' entry; the next distinct value then overwrites the withdrawn slot.
                        ' Values x, y, x give ianz = 2 with wertealt = x, y.
                        ianz += 1
                        wertealt(ianz) = dummy
                        For k = 1 To ianz - 1
                            If dummy = wertealt(k) Then ianz -= 1
                        Next k

                    End If
                Next i
                ' The new list is built in three parts: the old names up to index, then the new
                ' values, then the remaining old names shifted up by ianz.
                ReDim werteneu(clges + ianz)
                'alte werte aufschreiben

                For k = 1 To index
                    werteneu(k) = clnames(k)
                Next k
                'neue werte anhaengen
                For k = 1 To ianz
                    werteneu(index + k) = wertealt(k)
                Next
                'alten rest anhaengen
                For k = index + 1 To clges
                    werteneu(k + ianz) = clnames(k)
                Next k

                clges = clges + ianz
                ReDim clnames(clges)
                For k = 1 To clges
                    clnames(k) = werteneu(k)
                Next
                ' Worked example: clnames a, b belong to parameter 1 and c to parameter 3 (clindex
                ' 2). Adding x and y for parameter 2 gives a, b, x, y, c with clindex(2) = 2, and
                ' the loop below moves clindex(3) from 2 to 4. A column of only empty values gives
                ' ianz = 0, and no index changes.
                clnum(j) = ianz
                clindex(j) = index

                For k = j + 1 To paramsges
                    If clnum(k) > 0 Then clindex(k) += clnum(j)


                Next k
            End If
        Next
        ' Node counts may have changed, so the class maxima and the input/output layout are
        ' recomputed. The per-output result arrays are reallocated to l entries, which discards
        ' their previous contents.
        maxclass()
        inout()
        ReDim nbest(l)
        ReDim iterbest(l)
        ReDim korrbest(l)
        ReDim errbest(l)
        ReDim lsanz(l)
        ReDim tsanz(l)
    End Sub
    Public ReadOnly Property HiddenNodesCount As Integer
        Get
            Return n
        End Get
    End Property

    ''' <summary>
    ''' Read-only views of v and w; the indices are passed straight through.
    ''' </summary>
    Public ReadOnly Property InputToHiddenWeight(ByVal i As Integer, ByVal j As Integer) As Single
        Get
            Return v(i, j)
        End Get
    End Property

    Public ReadOnly Property HiddenToOutputWeight(ByVal i As Integer, ByVal j As Integer) As Single
        Get
            Return w(i, j)
        End Get
    End Property
    ''' <summary>
    ''' Builds PTPData with one row for each record whose datasettyp is "L", in record order; the
    ''' columns hold input nodes first, then output nodes. A numeric parameter fills one column with
    ''' its value. A class parameter fills clnum columns with 1 at the matching name and 0
    ''' elsewhere, so names red, green, blue with the value green give 0, 1, 0. An empty cell gives
    ''' 1.234E+30 in every column of its parameter.
    ''' </summary>
    Private Sub GeneratePTPData()
        ReDim PTPData(datages, m + l)
        Dim i, j, k, jj, ic As Integer
        Dim dummy0, dummy1, dummy3 As String
        Dim dummy2 As Integer
        Dim outstring As String
        'PTP-Datensatz aufbauen
        k = 0
        For i = 1 To datages
            If datasettyp(i) = "L" Then
                k += 1
                outstring = " "

                dummy2 = 0
                For j = 1 To inpanz
                    jj = inpzuord(j)
                    If clnum(jj) = 0 Then
                        If a(i, jj) = "" Then
                            dummy1 = 1.234E+30
                        Else
                            dummy1 = a(i, jj)
                        End If
                        outstring &= Str(dummy1) & " "
                        dummy2 = dummy2 + 1
                        PTPData(k, dummy2) = dummy1

                    Else
                        dummy3 = a(i, jj)
                        For ic = 1 To clnum(jj)
                            dummy1 = 0
                            ' The class names of parameter jj occupy clnames(clindex(jj)+1)
                            ' through clnames(clindex(jj)+clnum(jj)).
                            dummy0 = clnames(clindex(jj) + ic)
                            If dummy3 = dummy0 Then
                                dummy1 = 1
                            End If
                            If dummy3 = "" Then
                                dummy1 = 1.234E+30
                            End If

                            outstring &= Str(dummy1) & " "
                            dummy2 = dummy2 + 1
                            PTPData(k, dummy2) = dummy1
                        Next ic
                    End If
                Next j

                For j = 1 To outanz
                    jj = outzuord(j)
                    If clnum(jj) = 0 Then
                        If a(i, jj) = "" Then
                            dummy1 = 1.234E+30
                        Else
                            dummy1 = a(i, jj)
                        End If
                        outstring &= Str(dummy1) & " "
                        dummy2 = dummy2 + 1
                        PTPData(k, dummy2) = dummy1
                    Else
                        dummy3 = a(i, jj)
                        For ic = 1 To clnum(jj)
                            dummy1 = 0
                            dummy0 = clnames(clindex(jj) + ic)
                            If dummy3 = dummy0 Then
                                dummy1 = 1
                            End If
                            If dummy3 = "" Then
                                dummy1 = 1.234E+30
                            End If
                            outstring &= Str(dummy1) & " "
                            dummy2 = dummy2 + 1
                            PTPData(k, dummy2) = dummy1
                        Next ic
                    End If
                Next j
            End If
        Next i
        ' k counted only the "L" records, so rows beyond PTPRecordsCount stay unset.
        PTPRecordsCount = k
    End Sub
    ''' <summary>
    ''' Expands iozuordnung, which holds one value per output slot j and input slot du2, into
    ''' IOKnotenZuordnung with one row per output node and one column per input node. A class
    ''' parameter repeats its value across its clnum rows or columns. For example, an output with 3
    ''' classes and inputs p (numeric) and q (2 classes) give 3 rows, each with p's value in column
    ''' 1 and q's value in columns 2 and 3.
    ''' </summary>
    Private Sub GenerateIOKnotenZuordnung()
        ReDim IOKnotenZuordnung(l, mpb)
        Dim j, k, jj As Integer
        Dim du1, du2 As Integer
        k = 1
        For j = 1 To outanz
            jj = outzuord(j)
            If clnum(jj) = 0 Then
                du1 = 1
                For du2 = 1 To inpanz
                    jj = inpzuord(du2)
                    If clnum(jj) = 0 Then
                        IOKnotenZuordnung(k, du1) = iozuordnung(j, du2)
                        du1 += 1
                    Else
                        For k2 = 1 To clnum(jj)
                            IOKnotenZuordnung(k, du1) = iozuordnung(j, du2)
                            du1 += 1
                        Next
                    End If
                Next
                k += 1
            Else
                ' jj is overwritten by inpzuord inside this loop, but the For limit clnum(jj) is
                ' evaluated once when the loop starts, so the row count still comes from the
                ' output parameter.
                For i = 1 To clnum(jj)
                    du1 = 1
                    For du2 = 1 To inpanz
                        jj = inpzuord(du2)
                        If clnum(jj) = 0 Then
                            IOKnotenZuordnung(k, du1) = iozuordnung(j, du2)
                            du1 += 1
                        Else
                            For k2 = 1 To clnum(jj)
                                IOKnotenZuordnung(k, du1) = iozuordnung(j, du2)
                                du1 += 1
                            Next
                        End If
                    Next
                    k += 1
                Next i
            End If
        Next j
    End Sub
    ''' <summary>
    ''' Applies the same expansion to lerntestmatrix: each output parameter's column is copied once
    ''' per output node, so a class output with 4 names fills 4 identical columns of
    ''' LernTestMatrixKnoten, and k ends one past the last node column.
    ''' </summary>
    Private Sub GenerateLernTestMatrixKnoten()
        ReDim LernTestMatrixKnoten(datages, l)
        Dim j, i, k As Integer
        k = 1
        For j = 1 To outanz
            i = outzuord(j)
            If clnum(i) = 0 Then
                For z = 1 To datages
                    LernTestMatrixKnoten(z, k) = lerntestmatrix(z, j)
                Next
                k += 1
            Else
                For c As Integer = 1 To clnum(i)
                    For z = 1 To datages
                        LernTestMatrixKnoten(z, k) = lerntestmatrix(z, j)
                    Next
                    k += 1
                Next
            End If
        Next
    End Sub
End Class
