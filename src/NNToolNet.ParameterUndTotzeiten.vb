' Runs the influence analysis through an external influ.exe, reads back sensitivities, and counts
' usable records per output. It also picks scaling transforms and applies dead times, writes an
' outlier-reduced pattern file and evaluates the trained net. Inputs and outputs with classes are
' addressed by flat channel numbers, with one channel for each class, and are mapped back to
' parameter and class indices. For dead times, call TotZeitArrayInitialize first, then set lags
' through Totzeit, then call SetTotzeiten. SetTotzeiten rebuilds every parameter array, shifts the
' data matrix a in set_delay_data and resets the input/output mapping in NetReset.
Imports System.IO

Partial Public Class NNToolNet

    'Steuergrößen fuer evtl. spaetere Verteilung der Modulteile auf verschiedene Rechner

    Public Sub EinflussAnalyse()
        Dim breaks, ablauf As Integer
        breaks = 0
        ablauf = 0
        ' ablauf is 0 for the normal analysis and 1 for setpoint analysis; it chooses between the
        ' .ptp and .spt file and is also written as the last line of the task file.
        If EinflussAnalyseSetpoint Then
            ablauf = 1
        End If
        installverz = model1.installverz
        ' Without a loaded net the method stops before any file is touched or the working
        ' directory changes, and CorrectExe stays False.
        If Not NetzGeladen Then
            errmes = All_Labels(151, Language) 'keine Daten geladen!
            CorrectExe = False
            Exit Sub 'Falls keine Defintionsfile gelesen, kann hier abgebrochen werden; Dimensionierungsvars brauchen Dim2 nicht
        End If
        ' ChDir changes the current directory of the whole process, not just of this call.
        ChDir(installverz)
        'Steuerfile fuer influ.exe schreiben
        Dim va As Integer
        Dim influexe As String
        Dim Steuerfilename As String = path & "\" & applicationname & ".tsk"

        ' When CheckWriteProtection reports True, no task file is written, influ.exe is not
        ' started, and CorrectExe is False.
        If CheckWriteProtection(Steuerfilename) Then
            CorrectExe = False
            Exit Sub
        End If

        filename = Steuerfilename
        ' File number 10 is opened for output, so an existing .tsk file is overwritten; the lines
        ' that follow are written in a fixed order: weights, description, pattern or setpoint
        ' file, influence file, ifc file, then breaks and ablauf.
        FileOpen(10, filename, OpenMode.Output)
        ' The shared field filename is reused for each path, so after this method it holds the
        ' .ifc path.
        filename = path & "\" & applicationname & ".wgt"
        PrintLine(10, filename)
        filename = path & "\" & applicationname & ".dsc"
        PrintLine(10, filename)
        If Val(ablauf) = 0 Then
            filename = path & "\" & applicationname & ".ptp"
        Else
            filename = path & "\" & applicationname & ".spt"
        End If
        PrintLine(10, filename)
        filename = path & "\" & applicationname & ".inf"
        PrintLine(10, filename)
        filename = path & "\" & applicationname & ".ifc"
        PrintLine(10, filename)
        ' breaks is always 0 here.
        PrintLine(10, breaks) 'backload
        PrintLine(10, ablauf) 'Flag für Setpointanalyse
        FileClose(10)

        ChDir(installverz)
        'Aufruf von Influ.exe
        influexe = installverz & "\influ.exe"

        ' Both paths are wrapped in double quotes so spaces survive; with Wait True and Timeout -1
        ' the call blocks until influ.exe exits.
        Shell("""" & influexe & """" & " """ & Steuerfilename & """", AppWinStyle.Hide, True, -1)

        If va <> 0 Then
            EinflussAnalyseSetpoint = False
            Exit Sub
        End If

        ' Clearing EinflussAnalyseSetpoint makes the next call a normal analysis unless the flag
        ' is set again beforehand.
        CorrectExe = True

        EinflussAnalyseSetpoint = False
    End Sub
    Public ReadOnly Property Influence(ByVal i As Integer, ByVal j As Integer) As Single
        'Einflussermittlung
        Get
            ' inf starts at 0, so 0 is returned when no entry of row j matches the requested
            ' channel.
            Dim inf As Single
            Dim k As Integer
            Dim n As Integer
            Dim parind As Integer = 0
            Dim clnr As Integer
            Dim inpind As Integer
            Dim clind As Integer
            ' Turns the flat channel number i into an input index and a class number: an input
            ' without classes takes one channel and a classed input takes clnum(n) channels.
            ' Example: input 1 unclassed, input 2 with 3 classes, input 3 unclassed gives i=1 for
            ' input 1, i=2..4 for input 2 classes 1..3, and i=5 for input 3.
            For k = 1 To inpanz
                n = inpzuord(k)
                If clnum(n) = 0 Then
                    parind = parind + 1
                    If parind = i Then inpind = k
                Else
                    For clnr = 1 To clnum(n)
                        parind = parind + 1
                        If parind = i Then
                            inpind = k
                            clind = clnr 'Parameter und namen ermitteln
                        End If
                    Next clnr
                End If
            Next k
            ' Searches the m entries of output j for the matching parameter; a classed input also
            ' needs a matching class in inpclptr. If several entries match, the last one wins.
            For k = 1 To m
                If inpzuord(inpind) = inpptr(j, k) Then 'zugehoerige parameter und Klassenindex testen
                    If clnum(inpptr(j, k)) = 0 Then 'kein Klassenparameter
                        inf = dydx(j, k)
                    ElseIf inpclptr(j, k) = clind Then 'Klassenparameter , Klassen gleich
                        inf = dydx(j, k)
                    End If
                End If
            Next k
            Return inf
        End Get
    End Property

    ''' <summary>
    ''' Uses the same channel-to-input mapping as Influence, but reads dydxabs instead of dydx.
    ''' </summary>
    Public ReadOnly Property InfluenceAbs(ByVal i As Integer, ByVal j As Integer) As Single
        Get
            Dim inf As Single
            Dim k As Integer
            Dim n As Integer
            Dim parind As Integer = 0
            Dim clnr As Integer
            Dim inpind As Integer
            Dim clind As Integer
            ' Maps the flat channel number to an input and a class exactly as in Influence; clind
            ' stays 0 for an unclassed input.
            For k = 1 To inpanz
                n = inpzuord(k)
                If clnum(n) = 0 Then
                    parind = parind + 1
                    If parind = i Then inpind = k
                Else
                    For clnr = 1 To clnum(n)
                        parind = parind + 1
                        If parind = i Then
                            inpind = k
                            clind = clnr 'Parameter und namen ermitteln
                        End If
                    Next clnr
                End If
            Next k
            For k = 1 To m
                If inpzuord(inpind) = inpptr(j, k) Then 'zugehoerige parameter und Klassenindex testen
                    If clnum(inpptr(j, k)) = 0 Then 'kein Klassenparameter
                        inf = dydxabs(j, k)
                    ElseIf inpclptr(j, k) = clind Then 'Klassenparameter , Klassen gleich
                        inf = dydxabs(j, k)
                    End If
                End If
            Next k
            Return inf
        End Get
    End Property

    ''' <summary>
    ''' A record counts for output i only when the output value is not empty and every input that
    ''' iozuordnung links to that output is not empty. Inputs whose mapping is 0 are ignored, so
    ''' removing links can only raise the counts.
    ''' </summary>
    Public Sub CountAvailData()
        ' outcountdata is sized to outanz with index 0 unused; AvailData reads it, so
        ' CountAvailData must run first.
        ReDim outcountdata(outanz)
        Dim i, j, dat, par, parint As Integer
        For j = 1 To outanz
            outcountdata(j) = 0
        Next
        For dat = 1 To datages
            For i = 1 To outanz
                par = outzuord(i) 'parameter
                If a(dat, par) <> "" Then
                    parint = 1 'true: OK, Parameterinformation vorhanden
                    For j = 1 To inpanz 'inputs pruefen
                        If a(dat, inpzuord(j)) = "" And iozuordnung(i, j) > 0 Then parint = 0
                    Next j
                    If parint = 1 Then outcountdata(i) = outcountdata(i) + 1
                End If
            Next i
        Next dat
    End Sub

    Public ReadOnly Property AvailData(ByVal i As Integer) As Integer
        Get
            Dim avail As Integer = outcountdata(i)
            Return avail
        End Get
    End Property

    'Netzwerkstruktur und parameterzuordnungen zuruecksetzen
    Private Sub NetReset()
        Dim i, j As Integer 'NetCalc mit Reset der Modellstruktur
        ' inout runs before the mapping is rebuilt, and the mapping is then resized to the outanz
        ' and inpanz values present after that call.
        inout() 'Datenvorbereitung
        'Standardzuordnung, alles moegliche
        ReDim iozuordnung(outanz, inpanz)
        ' The default links every output to every input (all ones), which throws away any earlier
        ' pruning of connections.
        For i = 1 To outanz
            For j = 1 To inpanz
                iozuordnung(i, j) = 1
            Next j
        Next i
    End Sub

    Public Sub LogTrafo(ByVal i As Integer) 'input i durch LogTrafo skalieren
        ' A log transform needs strictly positive data (min > 0), an unclassed parameter and ap
        ' equal to "A"; otherwise only errmes is set and transformtype keeps its old value.
        If min(i) > 0 And clnum(i) = 0 And ap(i) = "A" Then
            transformtype(i) = 2
        Else
            errmes = All_Labels(732, Language)
        End If
    End Sub
    Public Sub SigTrafo(ByVal i As Integer) 'input i durch Sigmoidtransform skalieren
        ' A sigmoid transform needs a nonzero spread; a classed parameter or a standard deviation
        ' of 0 only sets errmes.
        If clnum(i) = 0 And stdabw(i) > 0 Then
            transformtype(i) = 3
        Else
            errmes = All_Labels(727, Language)
        End If
    End Sub
    Public Sub LinTrafo(ByVal i As Integer) 'input i durch LinTrafo skalieren
        transformtype(i) = 1 'es wird nur ein Flag gesetzt.
    End Sub
    Public Sub AutoTrafoInputs() 'nonlinearitaeten der inputs durch Transformationen unterdruecken
        nonlintransauto_inputs()
    End Sub
    Public Sub AutoTrafoOutputs() 'nonlinearitaeten der outputs durch Transformationen unterdruecken
        nonlintransauto_outputs()
    End Sub

    Public Sub nonlintransauto_inputs() 'alle nichtklassierten inputs auf nonlin Transformation untersuchen
        Dim i As Integer
        Dim k1, k2 As Single
        ' The checks run in order, so the last true test wins: start at linear (1), switch to
        ' sigmoid (3) when the spread ratio k1 exceeds nonlintransk1, and switch to log (2) when
        ' the skew ratio k2 exceeds nonlintransk2 and min > 0. Log therefore overrides sigmoid.
        For i = 1 To paramsges
            If ea(i) = "E" And clnum(i) = 0 Then
                nonlinkrit(i, k1, k2)
                transformtype(i) = 1
                If k1 > nonlintransk1 Then transformtype(i) = 3 'sigmtrafo
                If k2 > nonlintransk2 And min(i) > 0 Then transformtype(i) = 2 'logtrafo
            End If
        Next i
    End Sub
    Public Sub nonlintransauto_outputs() 'alle nichtklassierten outputs auf nonlin Transformation untersuchen
        Dim i As Integer
        Dim k1, k2 As Single
        ' Uses the same rules as the input version, applied to unclassed parameters marked "A" in
        ' ea.
        For i = 1 To paramsges
            If ea(i) = "A" And clnum(i) = 0 Then
                nonlinkrit(i, k1, k2)
                transformtype(i) = 1
                If k1 > nonlintransk1 Then transformtype(i) = 3 'sigmtrafo
                If k2 > nonlintransk2 And min(i) > 0 Then transformtype(i) = 2 'logtrafo
            End If
        Next i
    End Sub
    ''' <summary>
    ''' k1 is the range in units of the standard deviation, for example min 0, max 10, stdabw 1
    ''' gives k1 = 10. k2 compares the distance of the mean from the minimum with that of the
    ''' median, for example min 0, mean 4, median 2 gives k2 = 2, so right-skewed data yields k2
    ''' &gt; 1. A zero standard deviation or median equal to min leaves the ratio at 0, so that
    ''' criterion can never pick a transform.
    ''' </summary>
    Public Sub nonlinkrit(ByVal i As Integer, ByRef k1 As Single, ByRef k2 As Single)
        k1 = 0 'streuung
        If stdabw(i) > 0 Then
            k1 = (max(i) - min(i)) / stdabw(i)
        End If
        k2 = 0 'groessenabh
        Dim dx As Single = median(i) - min(i)
        If dx > 0 Then k2 = (mittel(i) - min(i)) / dx
    End Sub

    'Parameter mit weniger als MinCount Input- oder Outputwerten abschalten
    Public Sub SwitchOffByNumber(ByVal MinCount As Integer)
        Dim param As Integer
        ' Parameters are not removed, only marked "P"; NetReset then rebuilds the mapping from the
        ' changed parameter set.
        For param = 1 To paramsges
            If anzahl(param) < MinCount Then ap(param) = "P"
        Next param
        NetReset()
    End Sub

    Public Property LernTestEinteilung(ByVal i As Integer, ByVal j As Integer) As Integer 'verteilt  0=lern, 1=test
        Get
            Dim LTE As Integer = lerntestmatrix(i, j)
            Return LTE
        End Get
        Set(value As Integer)
            lerntestmatrix(i, j) = value
        End Set
    End Property

    Public Property DataSetWeight(ByVal i As Integer) As Integer
        Get
            Dim Datensatzgewicht As Integer = Datensatzgewichte(i)
            Return Datensatzgewicht
        End Get
        Set(value As Integer)
            Datensatzgewichte(i) = value
        End Set
    End Property

    Public ReadOnly Property DataValue(ByVal i As Integer, ByVal j As Integer) As String
        Get
            Dim Dat As String = a(i, j)
            Return Dat
        End Get
    End Property

    ''' <summary>
    ''' Row r belongs to the r-th parameter with ap = "A", counted in parameter order as
    ''' SetTotzeiten counts them, and column k is the lag in steps from 0 to maxtotzeit. Column 0 is
    ''' set to 1, so each active parameter keeps its unshifted copy by default, while all larger
    ''' lags start off.
    ''' </summary>
    Public Sub TotZeitArrayInitialize(ByVal rows As Integer)
        Dim i, j As Integer
        ReDim TotZeitArray(rows, maxtotzeit)
        For i = 1 To rows
            For j = 1 To maxtotzeit
                TotZeitArray(i, j) = 0
            Next j
        Next i
        For i = 1 To rows
            TotZeitArray(i, 0) = 1
        Next i
    End Sub

    Public Property Totzeit(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Dim tz As Double = TotZeitArray(i, j)
            Return tz
        End Get
        Set(value As Double)
            TotZeitArray(i, j) = value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the parameter vector: each "P" parameter is kept once, and each "A" parameter
    ''' produces one entry for each nonzero lag column, including lag 0. Example: P, A with lags 0
    ''' and 2, and A with lag 0 only give 1 + 2 + 1 = 4 entries. Parameters with any other ap value
    ''' are dropped, as is an "A" parameter whose whole row, including lag 0, is zero.
    ''' </summary>
    Public Sub SetTotzeiten()
        Dim i, k, gesnetzpar, spaltenparnr, dynparnr As Integer
        Dim namtemp(), eatemp(), aptemp() As String
        Dim mintemp(), maxtemp(), mittemp(), stdtemp(), medtemp(), deltemp() As Single
        Dim antemp(), cnum(), cindex(), cmaxind(), sptemp(), dptemp(), traftemp() As Integer
        gesnetzpar = 0
        ' The first pass only counts how many entries the new arrays need; spaltenparnr is a local
        ' Integer and so starts at 0.
        For i = 1 To paramsges
            If ap(i) = "P" Then gesnetzpar = gesnetzpar + 1
            If ap(i) = "A" Then
                spaltenparnr = spaltenparnr + 1
                For k = 0 To maxtotzeit
                    If TotZeitArray(spaltenparnr, k) <> 0 Then gesnetzpar = gesnetzpar + 1
                Next k
            End If
        Next i
        ReDim namtemp(gesnetzpar), eatemp(gesnetzpar), aptemp(gesnetzpar)
        ReDim mintemp(gesnetzpar), maxtemp(gesnetzpar), mittemp(gesnetzpar), stdtemp(gesnetzpar), medtemp(gesnetzpar)
        ReDim traftemp(gesnetzpar), antemp(gesnetzpar), cnum(gesnetzpar), cindex(gesnetzpar), cmaxind(gesnetzpar), sptemp(gesnetzpar), dptemp(gesnetzpar)
        ReDim deltemp(gesnetzpar)
        ' The counter must be reset because the first pass already advanced it over all active
        ' parameters.
        spaltenparnr = 0 'zaehler der aktiven Parameter
        dynparnr = 0 'zeiger im neuen vektor
        For i = 1 To paramsges
            If ap(i) = "P" Then 'wie er da steht
                dynparnr = dynparnr + 1
                namtemp(dynparnr) = namen(i)
                eatemp(dynparnr) = ea(i)
                aptemp(dynparnr) = ap(i)
                mintemp(dynparnr) = min(i)
                maxtemp(dynparnr) = max(i)
                mittemp(dynparnr) = mittel(i)
                stdtemp(dynparnr) = stdabw(i)
                antemp(dynparnr) = anzahl(i)
                cnum(dynparnr) = clnum(i)
                cindex(dynparnr) = clindex(i)
                cmaxind(dynparnr) = clmaxindex(i)
                sptemp(dynparnr) = spaltenptr(i)
                dptemp(dynparnr) = delayptr(i)
                deltemp(dynparnr) = delayval(i)
                medtemp(dynparnr) = median(i)
                traftemp(dynparnr) = transformtype(i)
            End If
            If ap(i) = "A" Then  'für jeden Totzeitschritt in dem Output
                spaltenparnr = spaltenparnr + 1
                For k = 0 To maxtotzeit 'nach totzeiten richten
                    If TotZeitArray(spaltenparnr, k) <> 0 Then
                        dynparnr = dynparnr + 1
                        eatemp(dynparnr) = ea(i)
                        aptemp(dynparnr) = ap(i)
                        mintemp(dynparnr) = min(i)
                        maxtemp(dynparnr) = max(i)
                        mittemp(dynparnr) = mittel(i)
                        stdtemp(dynparnr) = stdabw(i)
                        antemp(dynparnr) = anzahl(i)
                        cnum(dynparnr) = clnum(i)
                        cindex(dynparnr) = clindex(i)
                        cmaxind(dynparnr) = clmaxindex(i)
                        ' Every lagged copy keeps the original column pointer, so it reads the
                        ' same source column, and only delayptr differs.
                        sptemp(dynparnr) = spaltenptr(i) 'für alte matrix
                        medtemp(dynparnr) = median(i)
                        traftemp(dynparnr) = transformtype(i)
                        ' A lag of k steps lowers delayptr by k, and set_delay_data reads row i +
                        ' delayptr, so the copy looks k rows further back. The suffix "  (-k)" in
                        ' the name keeps the copies apart.
                        dptemp(dynparnr) = delayptr(i) - k
                        deltemp(dynparnr) = delayval(i)
                        If k = 0 Then
                            namtemp(dynparnr) = namen(i)
                        Else
                            namtemp(dynparnr) = namen(i) + "  (-" + CStr(k) + ")"
                        End If
                    End If
                Next k
            End If
        Next i
        ' ReDim without Preserve empties these arrays; the temporary arrays hold the only copy
        ' until the loop below copies them back.
        ReDim namen(gesnetzpar), ea(gesnetzpar), ap(gesnetzpar)
        ReDim min(gesnetzpar), max(gesnetzpar), mittel(gesnetzpar), stdabw(gesnetzpar), anzahl(gesnetzpar)
        ReDim clnum(gesnetzpar), clindex(gesnetzpar), clmaxindex(gesnetzpar), spaltenptr(gesnetzpar), delayptr(gesnetzpar), delayval(gesnetzpar), median(gesnetzpar), transformtype(gesnetzpar)
        paramsges = gesnetzpar 'neuer parametervektor
        For i = 1 To paramsges
            namen(i) = namtemp(i)
            ea(i) = eatemp(i)
            ap(i) = aptemp(i)
            min(i) = mintemp(i)
            max(i) = maxtemp(i)
            mittel(i) = mittemp(i)
            stdabw(i) = stdtemp(i)
            anzahl(i) = antemp(i)
            clnum(i) = cnum(i)
            clindex(i) = cindex(i)
            clmaxindex(i) = cmaxind(i)
            spaltenptr(i) = sptemp(i)
            delayptr(i) = dptemp(i)
            ' deltemp carries each entry's real delay value over.
            delayval(i) = deltemp(i)
            median(i) = medtemp(i)
            transformtype(i) = traftemp(i)
        Next i
        ' Order matters: the data must be shifted to the new parameter layout before NetReset
        ' rebuilds the mapping from it.
        set_delay_data()
        NetReset()
        schrittzus = 1
    End Sub

    'Vorbereitung Zeitverschiebungen im Datensatz
    Public Sub set_delay_data()
        Dim a1(,) As String
        Dim y, z As String
        Dim i, j, k, ir, dyn, k1, k2, delaymax As Integer
        Dim delaytreal, delayaltreal, delayaktreal As Double
        Dim tp1, tp2, dydspeicher, dyd As Single
        Dim yval, zval As String
        Dim mindelt As Integer = 0 'falls kein delay
        Dim mindeltreal As Single = 0
        For i = 1 To paramsges
            mindelt = mindelt + delayptr(i) 'Anzahl delays & Verschiebungen
            mindeltreal = mindeltreal + delayval(i)
        Next i
        ' When both the step delays and the real delays sum to zero, the method returns at once
        ' and a keeps its current columns.
        If mindelt = 0 And mindeltreal = 0 Then Exit Sub
        ' a is copied with spaltenzahl source columns because spaltenptr points into the original
        ' column layout.
        ReDim a1(datages, spaltenzahl) 'Kopie des Originaldatensatzes
        For i = 1 To datages
            For j = 1 To spaltenzahl
                y = a(i, j)
                a1(i, j) = y
            Next
        Next
        ' After this, column j of a holds parameter j, which is taken from source column
        ' spaltenptr(j) of the copy, and anzahl is counted again from zero.
        ReDim a(datages, paramsges) 'nicht mehr benötigte Spalten können weg
        For j = 1 To paramsges
            anzahl(j) = 0
        Next
        'zwischen delayarten umtasten
        If dyntotzeit = 0 Then
            For i = 1 To datages
                For j = 1 To paramsges
                    ' Step delays: row i of parameter j takes source row i + delayptr(j). For
                    ' example, delayptr -2 at row 5 reads row 3, and at row 1 it gives dyn = -1,
                    ' so the cell is empty.
                    dyn = i + delayptr(j) 'wertetabelle auf i data
                    If dyn < 1 Then
                        z = ""
                    Else
                        z = a1(dyn, spaltenptr(j))
                    End If
                    If z <> "" Then anzahl(j) = anzahl(j) + 1
                    a(i, j) = z
                Next j
            Next i
            delaymax = 0
            For i = 1 To paramsges
                If Math.Abs(delayptr(i)) > delaymax Then delaymax = Math.Abs(delayptr(i)) 'groesstmoegliche Totzeit
            Next i
            ' Rows right after each breakpoint are blanked for parameters whose lag would reach
            ' across the break: a parameter with |delayptr| = 2 loses the breakpoint row and the
            ' row after it. anzahl drops only for cells that held a value.
            For j = 1 To anzbreaks
                For i = 0 To delaymax - 1 'data nach Break ungültig
                    k = breakpoints(j) + i
                    If k <= datages Then
                        For k1 = 1 To paramsges
                            If Math.Abs(delayptr(k1)) > i Then
                                If a(k, k1) <> "" Then anzahl(k1) = anzahl(k1) - 1
                                a(k, k1) = ""
                            End If
                        Next k1
                    End If
                Next i
            Next j
        End If
        If dyntotzeit = 1 Then
            For i = 1 To datages
                For j = 1 To paramsges
                    ' Throughput delays: stepping back from row i, each step adds the mean of two
                    ' neighbouring durchsatzindex values until the sum reaches delayval or row 1
                    ' is reached.
                    delaytreal = delayval(j)
                    If delaytreal = 0# Then
                        a(i, j) = a1(i, spaltenptr(j))
                    Else
                        delayaltreal = 0
                        delayaktreal = 0
                        k = 0
                        Do While (delayaktreal < delaytreal And i > k + 1)
                            delayaltreal = delayaktreal
                            tp1 = a1(i - k, durchsatzindex)
                            k = k + 1
                            tp2 = a1(i - k, durchsatzindex)
                            dyd = 0.5 * tp1 + 0.5 * tp2 'abstand bis zugehoerigen timepoint
                            delayaktreal = delayaltreal + dyd
                        Loop
                        a(i, j) = ""
                        ' When the target was reached, the row whose running sum lies closer to
                        ' delayval is used. Example: delayval 3 with throughput 1 in every row
                        ' reaches a sum of 3 at k = 3; |2 - 3| = 1 is not less than |3 - 3| = 0,
                        ' so row i - 3 is used. When the target was not reached, for example near
                        ' the first rows, the cell stays empty.
                        If delayaktreal >= delaytreal Then
                            yval = a1(i - k + 1, spaltenptr(j))
                            zval = a1(i - k, spaltenptr(j))
                            If Math.Abs(delayaltreal - delaytreal) < Math.Abs(delayaktreal - delaytreal) Then
                                a(i, j) = yval
                            Else
                                a(i, j) = zval
                            End If
                        End If
                    End If
                    If a(i, j) <> "" Then anzahl(j) = anzahl(j) + 1
                Next j
            Next i
            ' dydspeicher is the largest real delay; the loop below counts how many rows after
            ' each breakpoint the throughput needs to reach it, and delaymax adds one row of
            ' margin.
            dydspeicher = 0
            For i = 1 To paramsges
                If delayval(i) > dydspeicher Then dydspeicher = delayval(i)
            Next i
            For j = 1 To anzbreaks
                delayaktreal = 0
                ir = 0
                i = breakpoints(j)
                Do While delayaktreal < dydspeicher And i + ir < datages
                    tp1 = a1(i + ir, durchsatzindex)
                    tp2 = a1(i + ir + 1, durchsatzindex)
                    delayaktreal = delayaktreal + 0.5 * tp1 + 0.5 * tp2
                    ir = ir + 1
                Loop
                delaymax = ir + 1

                ' Going forward from the breakpoint, the accumulated throughput starts at half of
                ' the break row's value and grows by the next row's full value. Each parameter is
                ' blanked while its delay still exceeds that sum.
                delayaktreal = 0.5 * CSng(a1(i, durchsatzindex))
                For ir = 0 To delaymax
                    i = breakpoints(j) + ir
                    If i <= datages Then
                        For k2 = 1 To paramsges
                            If Math.Abs(delayval(k2)) > delayaktreal Then
                                If a(i, k2) <> "" Then anzahl(k2) = anzahl(k2) - 1
                                a(i, k2) = ""
                            End If
                        Next k2
                    End If
                    If i < datages Then delayaktreal = delayaktreal + CSng(a1(i + 1, durchsatzindex))
                Next ir
            Next j
        End If
        'Kopie freigeben
        ReDim a1(1, 1)
        'anzahl nicht negativ
        For j = 1 To paramsges
            ' anzahl is clamped at 0 so a parameter's count never goes negative.
            If anzahl(j) < 0 Then anzahl(j) = 0
        Next j
    End Sub

    'qualifier eines output
    Public ReadOnly Property OutputClNames(ByVal i As Integer, ByVal j As Integer) As String
        'Im gui irgendwo wird j<clnum(parind) bereits sichergestellt sein, daher keine weiteren Checks
        Get
            Dim parindex As Integer
            parindex = outzuord(i)
            ' clindex(parindex) is the offset of this output's first class name in clnames; for
            ' example clindex 5 and j = 2 read clnames(7).
            Dim clnameind As Integer = clindex(parindex) + j
            Dim clname As String = clnames(clnameind)
            Return clname
        End Get
    End Property

    Public ReadOnly Property OutputNodeOutput(ByVal i As Integer) As Integer
        Get 'Output Nr des Knotens
            Dim k, le, j As Integer
            Dim klen As Integer 'Laenge, falls Klasse
            Dim k0 As Integer 'Hilfszeiger auf (Klassen-)Start
            ' This is the reverse of the channel numbering: flat output channel i maps to output
            ' index k. Example: output 1 unclassed and output 2 with 2 classes give i=1 for 1 and
            ' i=2..3 for 2. If i is beyond the last channel, the property returns its default 0.
            j = 0 'zaehlt alle Kanäle, identisch mit k, falls es keine Klassierten Outputs gib
            For k = 1 To outanz
                le = outzuord(k)
                If clnum(le) = 0 Then
                    j = j + 1
                    If j = i Then
                        OutputNodeOutput = k
                        Exit For
                    End If
                Else
                    klen = clnum(le)
                    For k0 = 1 To klen
                        j = j + 1
                        If j = i Then
                            OutputNodeOutput = k
                            ' GoTo leaves both loops at once, which Exit For from the inner class
                            ' loop could not do.
                            GoTo AUS1
                        End If
                    Next k0
                End If
            Next k
AUS1:
        End Get
    End Property

    Public ReadOnly Property AusreisserListe(ByVal i As Integer) As Ausreisser
        Get
            Dim ausr As Ausreisser = AusreissList(i)
            Return ausr
        End Get
    End Property
    Public WriteOnly Property AusreisserListeSetStatus(ByVal i As Integer) As Integer 'Status von Ausreissern in Liste aktualisieren
        Set(value As Integer)
            ' A status above 0 makes GenerateReducedPatFileF blank that outlier's value in the
            ' written file.
            AusreissList(i).Status = value
        End Set
    End Property

    'pattern file mit entfernten ausreissern schreiben
    Public Function GenerateReducedPatFileF(ByVal Filename As String) As Boolean
        GenerateReducedPatFileF = False
        Try
            ' Array.Copy treats both two-dimensional arrays as flat row-major sequences, so cn
            ' covers the whole array, including row 0 and column 0, only when a has exactly the
            ' bounds datages by paramsges.
            Dim cn As Integer = (datages + 1) * (paramsges + 1)
            Dim a1(datages, paramsges) As String
            Array.Copy(a, a1, cn)
            Dim j, k, le As Integer
            ' ParameterNr is an output index and is turned into a data column through outzuord;
            ' only the copy is blanked, so a itself is unchanged.
            For j = 1 To AusreisserListenLaenge 'Null- oder Ersetzungszuweisungen aus systematischem grund
                If AusreissList(j).Status > 0 Then
                    k = AusreissList(j).SatzNr
                    le = AusreissList(j).ParameterNr
                    a1(k, outzuord(le)) = "" 'loeschen!
                End If
            Next j
            Dim wrt As StreamWriter
            wrt = New StreamWriter(Filename)
            Dim datzeil As String
            datzeil = ""
            ' The header line holds all parameter names separated by ";" with no trailing
            ' separator; every data row follows the same layout, and empty cells become empty
            ' fields.
            For j = 1 To paramsges - 1 'zeile im output patfile schreiben
                datzeil = datzeil + namen(j) + ";"
            Next j
            datzeil = datzeil + namen(paramsges)
            wrt.WriteLine(datzeil)
            For k = 1 To datages
                datzeil = ""
                For j = 1 To paramsges - 1
                    datzeil = datzeil & a1(k, j) & ";"
                Next
                datzeil = datzeil & a1(k, paramsges)
                wrt.WriteLine(datzeil)
            Next k
            wrt.Close()
            ' The function returns True only after the file is closed; any exception from copying
            ' or writing is caught, and the result stays False.
            GenerateReducedPatFileF = True
        Catch
        End Try
    End Function

    'Reale Funktion berechnen, Input=reale Vektor, Output reales Feld (Rueckgabe)
    Public Sub NNFunction(ByVal xin() As String, ByRef yout() As String) 'Input=x reale Daten, Output analog in 'normaler' groesse
        ' The steps depend on each other in order: text to numbers in inpvekt, scaling into xs,
        ' propagation into ys, rescaling into yresc, and back to text in yout. All of these except
        ' yout are shared fields reused on every call.
        setinput(xin, inpvekt) 'inputvektor als numerisches Feld
        xscale(inpvekt, xs) 'Input auf Norm Vektor
        Propagate(xs, ys) 'berechnen
        yrescale(ys, yresc) 'Reskalieren bei Output
        SetOutput(yresc, yout) 'Output als Texte
    End Sub

End Class
