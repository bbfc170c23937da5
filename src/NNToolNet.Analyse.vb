' Reads a semicolon-separated pattern file into the string table a, then classifies every column
' as numeric (collecting min, max, mean, standard deviation and median) or discrete (collecting
' its distinct values as class names), and exposes these results, training settings and error
' figures through properties. Analyse reads the table that readpattern fills. It then calls
' maxclass, set_datensatzgewichte and NetReset in that order, and maxclass relies on the clindex,
' clnum and clnames values Analyse has just written. Discrete columns share one running list
' clnames, in which column col owns the slots clindex(col)+1 to clindex(col)+clnum(col). The
' node-name properties turn each numeric output or input into one node and each discrete one into
' one node per class.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Math

Partial Public Class NNToolNet

  ''' <summary>
  ''' Fills a(row, column) with the raw text of each data row and counts non-empty fields per column
  ''' in anzahl. Rows before and including row namenzeile are skipped, and exactly datages data rows
  ''' are read. Cancelling from the progress form closes the file and leaves a only partly filled.
  ''' </summary>
  Private Sub readpattern()
    ReDim a(datages, paramsges)
    ReDim anzahl(paramsges)
    Dim dat As String
    Dim j, k, l, col, pos, pos2, leng As Integer
    Dim satz As String
    Dim x As Double

    Dim lokdezsep As String
    ' The current culture's separator is compared with the one detected in the file to choose
    ' between copying fields as they are and re-parsing them.
    lokdezsep = NumberFormatInfo.CurrentInfo.NumberDecimalSeparator

    PatFileDecimalSeparator = DetermineDecSep(PatFile)
    Dim culti As CultureInfo
    ' A file that uses a comma is parsed as German-formatted numbers. Any other file is parsed
    ' with the invariant culture, which expects a point.
    If PatFileDecimalSeparator = "," Then
      culti = CultureInfo.GetCultureInfo("de-DE")
    Else
      culti = Globalization.CultureInfo.InvariantCulture
    End If

    PF = New ProgressForm
    PF.Show()
    PF.Text = All_Labels(3804, Language)

    ' File number 10 is used as the handle, and the Catch below closes it on any error before
    ' rethrowing so the number is not left open.
    FileOpen(10, PatFile, OpenMode.Input)
    Try

    ' Discards the header lines up to and including the names row, so the first LineInput below
    ' returns the first data row.
    For j = 1 To namenzeile
      dat = LineInput(10)
    Next j

    ' When the file's separator matches the current culture's, fields are kept as they are,
    ' because Analyse parses them with CDbl under the current culture. Otherwise numeric fields
    ' are parsed with the file's culture and rewritten with ToString in the current one.
    If lokdezsep = PatFileDecimalSeparator Then
      k = 0
      For j = namenzeile + 1 To datages + namenzeile
        k = k + 1
        ' Progress and the cancel check run only every 100 rows to keep the UI pumping cheap. The
        ' percentage uses integer division, so 250 of 1000 rows shows 25.
        If k Mod 100 = 0 Then
          SetProgress(100 * k \ datages)
          Application.DoEvents()
          If PF.Cancel = True Then
            FileClose(10)
            Exit Sub
          End If
        End If
        dat = LineInput(10)
        l = Len(dat)
        pos = InStr(1, dat, ";")
        ' The first field is everything before the first semicolon.
        satz = Left(dat, pos - 1)
        If Not satz = "" Then
          anzahl(1) = anzahl(1) + 1
          a(k, 1) = satz
        End If

        ' Each middle column is the text between the current and the next semicolon. For "1;2;3"
        ' with spaltenzahl 3, the first field is "1" with pos 2; column 2 finds pos2 4, leng 1,
        ' and takes "2"; the tail below takes Right of length 5-4, which is "3". When no further
        ' semicolon exists, leng turns negative and the column is skipped without moving pos.
        For col = 2 To (spaltenzahl - 1)
          pos2 = InStr(pos + 1, dat, ";")
          leng = pos2 - pos - 1
          If leng >= 0 Then
            satz = Mid(dat, pos + 1, leng)
            If Not satz = "" Then
              anzahl(col) = anzahl(col) + 1
              a(k, col) = satz
            End If
            pos = pos2
          End If
        Next col

        ' The last column is read only if the search for the previous column found its semicolon.
        ' Empty fields keep the value ReDim gave them, which compares equal to "" in Analyse.
        If leng >= 0 Then
          leng = l - pos
          satz = Right(dat, leng)
          If Not satz = "" Then
            anzahl(spaltenzahl) = anzahl(spaltenzahl) + 1
            a(k, spaltenzahl) = satz
          End If
        End If
      Next j

    Else
      k = 0
      For j = namenzeile + 1 To datages + namenzeile
        k = k + 1
        If k Mod 100 = 0 Then
          SetProgress(100 * k \ datages)
          Application.DoEvents()
          If PF.Cancel = True Then
            FileClose(10)
            Exit Sub
          End If
        End If
        dat = LineInput(10)
        l = Len(dat)
        pos = InStr(1, dat, ";")
        satz = Left(dat, pos - 1)
        If Not satz = "" Then
          anzahl(1) = anzahl(1) + 1
          ' Only fields IsNumeric accepts are converted. With a comma file and a point culture,
          ' "3,5" is parsed by de-DE as 3.5 and stored as "3.5", so CDbl in Analyse reads it
          ' correctly. Text fields are stored unchanged.
          If IsNumeric(satz) Then
            x = Double.Parse(satz, culti)
            a(k, 1) = x.ToString
          Else
            a(k, 1) = satz
          End If
        End If

        For col = 2 To (spaltenzahl - 1)
          pos2 = InStr(pos + 1, dat, ";")
          leng = pos2 - pos - 1
          If leng >= 0 Then
            satz = Mid(dat, pos + 1, leng)
            If Not satz = "" Then
              anzahl(col) = anzahl(col) + 1
              If IsNumeric(satz) Then
                x = Double.Parse(satz, culti)
                a(k, col) = x.ToString
              Else
                a(k, col) = satz
              End If
            End If
            pos = pos2
          End If
        Next col

        If leng >= 0 Then
          leng = l - pos
          satz = Right(dat, leng)
          If Not satz = "" Then
            anzahl(spaltenzahl) = anzahl(spaltenzahl) + 1
            If IsNumeric(satz) Then
              x = Double.Parse(satz, culti)
              a(k, spaltenzahl) = x.ToString
            Else
              a(k, spaltenzahl) = satz
            End If
          End If
        End If

      Next j
    End If
    FileClose(10)
    Catch
      FileClose(10)
      Throw
    End Try

    SetProgress(100)
  End Sub


  ''' <summary>
  ''' Recomputes the per-column statistics and class lists from a. It rebuilds clnames from scratch
  ''' on every call because clges starts at 0, so the first discrete column overwrites the list.
  ''' </summary>
  Public Sub Analyse()
    Dim colnumber, i, n, k As Integer
    Dim inh As String
    Dim wert As Double
    Dim minwert, maxwert, mittelwert, stdabwwert, med As Double
    ' These local buffers are 1-based and sized for one full column. dat holds the numeric values
    ' of the current column packed without gaps.
    Dim Attributsatz(datages) As String
    Dim Cl(datages) As String
    Dim dat(datages) As Double

    PF = New ProgressForm
    PF.Show()
    PF.Text = All_Labels(3805, Language)

    clges = 0
    paramsges = spaltenzahl
    dyntotzeit = 0

    ' The non-empty counts are rebuilt here, so they do not depend on anzahl as readpattern left
    ' it.
    For i = 1 To paramsges
      anzahl(i) = 0
      For n = 1 To datages
        If a(n, i) <> "" Then anzahl(i) = anzahl(i) + 1
      Next n
    Next i

    For colnumber = 1 To paramsges

      SetProgress(100 * colnumber \ paramsges)
      Application.DoEvents()
      If PF.Cancel = True Then
        Exit Sub
      End If

      ' Columns marked "K" keep that marker and get zeroed statistics and a passive "P" flag.
      ' Their median, delayval and transformtype are left as they were.
      If ea(colnumber) = "K" Then
        ap(colnumber) = "P"
        min(colnumber) = 0
        max(colnumber) = 0
        mittel(colnumber) = 0
        stdabw(colnumber) = 0
        clnum(colnumber) = 0
        spaltenptr(colnumber) = colnumber
        delayptr(colnumber) = 0
        Continue For
      End If

      ' The opposite sentinels let the first real value replace them. If a column has fewer than
      ' two values, Statistik is not called and min stays above max, which keeps the column
      ' passive below.
      min(colnumber) = 1.0E+38
      max(colnumber) = -1.0E+38
      ' Every column that is not "K" is reset to input "E" and passive "P", and its delay and
      ' transform are reset, so any earlier settings for these columns are overwritten.
      ea(colnumber) = "E"
      ap(colnumber) = "P"
      mittel(colnumber) = 0
      stdabw(colnumber) = 0
      clnum(colnumber) = 0
      spaltenptr(colnumber) = colnumber
      delayptr(colnumber) = 0
      delayval(colnumber) = 0
      transformtype(colnumber) = 1

      For n = 1 To datages
        inh = a(n, colnumber)
        If inh <> "" Then
          ' A single non-empty entry that IsNumeric rejects makes the whole column discrete.
          If Not IsNumeric(inh) Then clnum(colnumber) = 1
        End If
      Next n

      If clnum(colnumber) = 0 Then
        k = 0
        For n = 1 To datages
          inh = a(n, colnumber)
          If inh <> "" Then
            wert = CDbl(inh)
            k = k + 1
            dat(k) = wert
          End If
        Next n
        ' The values collected are the same ones anzahl counts, so k equals anzahl(colnumber)
        ' here. Requiring more than one value keeps the n-1 divisor in Statistik from being zero.
        If anzahl(colnumber) > 1 Then
          Statistik(dat, k, minwert, maxwert, mittelwert, stdabwwert, med)
          Me.min(colnumber) = minwert
          Me.max(colnumber) = maxwert
          Me.mittel(colnumber) = mittelwert
          Me.stdabw(colnumber) = stdabwwert
          Me.median(colnumber) = med
        End If

        ' A numeric column becomes active only when it has at least two values that are not all
        ' equal.
        If anzahl(colnumber) > 1 And max(colnumber) > min(colnumber) Then
          ap(colnumber) = "A"
        End If

      Else
        ' diskrete Daten
        clindex(colnumber) = clges
        clnum(colnumber) = 0
        For n = 1 To datages
          inh = a(n, colnumber)
          ' Each new value is appended tentatively and then removed again if it matches an earlier
          ' one, so the next value overwrites its slot. The values A, B, A, C leave A, B, C in
          ' first-seen order with clnum 3. The inner loop's upper bound is fixed when it starts,
          ' so the decrement does not change it.
          If inh <> "" Then
            clnum(colnumber) = clnum(colnumber) + 1
            Attributsatz(clnum(colnumber)) = inh
            For i = 1 To clnum(colnumber) - 1
              If inh = Attributsatz(i) Then clnum(colnumber) = clnum(colnumber) - 1
            Next i
          End If
        Next n

        ' Copies the existing names out, enlarges clnames, copies them back and appends this
        ' column's classes, which together act like ReDim Preserve.
        ReDim Cl(clges)
        For i = 1 To clges
          Cl(i) = clnames(i)
        Next i
        ReDim clnames(clges + clnum(colnumber))
        For i = 1 To clges
          clnames(i) = Cl(i)
        Next i
        For i = 1 To clnum(colnumber)
          clnames(clges + i) = Attributsatz(i)
        Next i
        clges = clges + clnum(colnumber)

        ' A discrete column becomes active only with at least two entries and at least two
        ' distinct classes.
        If anzahl(colnumber) > 1 And clnum(colnumber) > 1 Then
          ap(colnumber) = "A"
        End If
      End If

    Next colnumber

    maxclass()
    set_datensatzgewichte()
    NetReset()

  End Sub


  ''' <summary>
  ''' Sorts a(1..n) in place and derives the statistics from it. Index 0 is ignored, and n must be
  ''' at least 2 because the standard deviation uses the sample divisor n-1. For n 4 the median is
  ''' (a(2)+a(3))/2, and for n 5 it is a(3).
  ''' </summary>
  Public Shared Sub Statistik(ByVal a() As Double, ByRef n As Integer, ByRef min As Double, ByRef max As Double, ByRef mittel As Double, ByRef stdabw As Double, ByRef median As Double)

    Dim i As Integer
    Dim summe As Double

    ' Sorting n elements from index 1 puts the minimum at a(1) and the maximum at a(n). The
    ' caller's array is reordered because arrays are reference types.
    Array.Sort(a, 1, n)
    min = a(1)
    max = a(n)

    summe = 0
    For i = 1 To n
      summe = summe + a(i)
    Next i

    mittel = summe / n
    summe = 0
    For i = 1 To n
      summe = summe + (a(i) - mittel) ^ 2
    Next i

    stdabw = Sqrt(summe / (n - 1))

    i = n Mod 2
    If i = 0 Then
      median = (a(n \ 2) + a(n \ 2 + 1)) / 2
    Else
      median = a((n + 1) \ 2)
    End If

  End Sub

  ''' <summary>
  ''' Recursive quicksort of a(first..last) around the middle element as pivot. The two scans stop
  ''' at elements on the wrong side and swap them until the indices cross, then each remaining part
  ''' with more than one element is sorted. The bounds must lie inside the array.
  ''' </summary>
  Public Shared Sub QSort(ByRef a() As Double, ByRef first As Integer, ByRef last As Integer)

    Dim up, down As Integer
    Dim temp, x As Double

    up = first
    down = last

    x = a((first + last) \ 2)
    Do
      Do While a(up) < x
        up = up + 1
      Loop

      Do While a(down) > x
        down = down - 1
      Loop

      If up <= down Then
        temp = a(up)
        a(up) = a(down)
        a(down) = temp

        up = up + 1
        down = down - 1
      End If
    Loop Until up > down

    If first < down Then QSort(a, first, down)
    If up < last Then QSort(a, up, last)

  End Sub


  ''' <summary>
  ''' Trims the text and keeps only ASCII letters, digits, space and the characters ( ) - ; _. The
  ''' character codes tested below are spelled out as two-letter ASCII sequences, and every other
  ''' character is dropped. For example, " Temp.[C] " becomes "TempC".
  ''' </summary>
  Public Shared Function StringNormalizer(ByVal X As String) As String
    Dim Len_X, i, c As Integer
    Dim x1, y, z As String

    X = Trim(X)
    Len_X = Len(X)
    z = ""

    For i = 1 To Len_X
      y = Mid(X, i, 1)
      c = Asc(y)
      x1 = ""
      If c >= 97 And c <= 122 Then
        x1 = y
      End If
      If c >= 65 And c <= 90 Then
        x1 = y
      End If
      If c >= 48 And c <= 57 Then
        x1 = y
      End If
      If c = 32 Then
        x1 = " "
      End If
      If c = 40 Then
        x1 = "("
      End If
      If c = 41 Then
        x1 = ")"
      End If
      If c = 45 Then
        x1 = "-"
      End If
      If c = 59 Then
        x1 = ";"
      End If
      If c = 95 Then
        x1 = "_"
      End If
      If c = 228 Then
        x1 = "ae"
      End If
      If c = 246 Then
        x1 = "oe"
      End If
      If c = 252 Then
        x1 = "ue"
      End If
      If c = 223 Then
        x1 = "ss"
      End If
      If c = 196 Then
        x1 = "Ae"
      End If
      If c = 214 Then
        x1 = "Oe"
      End If
      If c = 220 Then
        x1 = "Ue"
      End If
      z = z & x1
    Next i
    StringNormalizer = z

  End Function


  ''' <summary>
  ''' Counts how often each class occurs in its column by exact string comparison. For each discrete
  ''' column it records the most frequent class in clmaxindex and stores that count in max(col), so
  ''' for discrete columns max holds a count, not a value.
  ''' </summary>
  Private Sub maxclass()
    Dim i, k, anz, col, j, wert, index, max2 As Integer
    Dim att As String

    ReDim clanzahl(clges)
    ReDim clmaxindex(paramsges)
    ' The progress form is created only when classes exist. With no classes the loop body never
    ' runs, so clges is never used as a divisor.
    If clges > 0 Then
      PF = New ProgressForm
      PF.Show()
      PF.Text = All_Labels(3117, Language)
    End If
    k = 0
    For col = 1 To paramsges
      If clnum(col) > 0 Then
        For j = 1 To clnum(col)
          k = k + 1
          ' Progress is refreshed whenever the percentage is a multiple of 5. With few classes
          ' this can happen at several consecutive k. Cancelling leaves clanzahl and clmaxindex
          ' partly filled.
          If (100 * k \ clges) Mod 5 = 0 Then 'Alle 5 Prozent
            SetProgress(100 * k \ clges)
            Application.DoEvents()
            If PF.Cancel = True Then
              Exit Sub
            End If
          End If
          att = clnames(clindex(col) + j)
          anz = 0
          For i = 1 To datages
            If a(i, col) = att Then
              anz = anz + 1
            End If
          Next i
          clanzahl(clindex(col) + j) = anz
        Next j

        ' The scan starts with the first class as the maximum and replaces it only on a strictly
        ' larger count. Counts A 5, B 7, C 7 therefore select B, giving clindex+2 and a max of 7.
        index = clindex(col)
        clmaxindex(col) = clindex(col) + 1
        max2 = clanzahl(clindex(col) + 1)
        For j = 2 To clnum(col)
          index = clindex(col) + j
          wert = clanzahl(index)
          If wert > max2 Then
            max2 = wert
            clmaxindex(col) = index
          End If
        Next j
        max(col) = clanzahl(clmaxindex(col))
      End If
    Next col
  End Sub


  Public ReadOnly Property ClassMaxIndex(ByVal i As Integer) As Integer
    Get
      ClassMaxIndex = clmaxindex(i)
    End Get
  End Property


  Public ReadOnly Property ClassNames(ByVal i As Integer) As String
    Get
      ClassNames = clnames(i)
    End Get
  End Property


  Public ReadOnly Property ClassCount(ByVal i As Integer) As Integer
    Get
      ClassCount = clanzahl(i)
    End Get
  End Property

  ''' <summary>
  ''' Gives every data row the weight 1, replacing any previous weights.
  ''' </summary>
  Public Sub set_datensatzgewichte()
    ReDim Datensatzgewichte(datages)
    For i = 1 To datages
      Datensatzgewichte(i) = 1
    Next
  End Sub


  ''' <summary>
  ''' The following properties pass training settings straight through to their fields, with only
  ''' the exceptions noted.
  ''' </summary>
  Public Property MinInnerNodes() As Integer
    Get
      MinInnerNodes = mininnere
    End Get
    Set(ByVal Value As Integer)
      mininnere = Value
    End Set
  End Property

  Public Property MaxInnerNodes() As Integer
    Get
      MaxInnerNodes = maxinnere
    End Get
    Set(ByVal Value As Integer)
      maxinnere = Value
    End Set
  End Property

  Public Property MinLernSteps() As Integer
    Get
      MinLernSteps = minlern
    End Get
    Set(ByVal Value As Integer)
      minlern = Value
    End Set
  End Property

  Public Property MaxLernSteps() As Integer
    Get
      MaxLernSteps = maxlern
    End Get
    Set(ByVal Value As Integer)
      maxlern = Value
    End Set
  End Property

  Public Property LernStepSize() As Integer
    Get
      LernStepSize = steplern
    End Get
    Set(ByVal Value As Integer)
      steplern = Value
    End Set
  End Property

  Public Property TestSetShare() As Integer
    Get
      TestSetShare = Testsetanteil
    End Get
    Set(ByVal Value As Integer)
      Testsetanteil = Value
    End Set
  End Property

  Public Property TestSetMode() As Integer
    Get
      TestSetMode = schrittzus
    End Get
    Set(ByVal Value As Integer)
      schrittzus = Value
    End Set
  End Property

  ''' <summary>
  ''' The field holds the negated mode, so setting 2 stores -2 and the getter returns 2 again.
  ''' </summary>
  Public Property InitialWeightsMode() As Integer
    Get
      InitialWeightsMode = -weights
    End Get
    Set(ByVal Value As Integer)
      weights = -Value
    End Set
  End Property


  Public Property ErrNodeW() As Double
    Get
      ErrNodeW = errornodew
    End Get
    Set(ByVal Value As Double)
      errornodew = Value
    End Set
  End Property


  Public Property NNCrossvalMode() As Integer
    Get
      NNCrossvalMode = crossval_modus
    End Get
    Set(ByVal Value As Integer)
      ' Cross-validation mode 1 clears the test-set option. The setter of NNCrossvalTestset
      ' applies the same rule, so the result does not depend on which property is set first.
      crossval_modus = Value
      'Testset Modus deaktivieren
      If crossval_modus = 1 Then
        crossval_testset = 0
      End If
    End Set
  End Property


  Public Property NNCrossvalNfach() As Integer
    Get
      NNCrossvalNfach = crossval_nfach
    End Get
    Set(ByVal Value As Integer)
      crossval_nfach = Value
    End Set
  End Property

  Public Property NNCrossvalAnteil() As Double
    Get
      NNCrossvalAnteil = crossval_anteil
    End Get
    Set(ByVal Value As Double)
      crossval_anteil = Value
    End Set
  End Property

  Public Property NNCrossvalTestset() As Integer
    Get
      NNCrossvalTestset = crossval_testset
    End Get
    Set(ByVal Value As Integer)
      crossval_testset = Value
      If crossval_modus = 1 Then
        crossval_testset = 0
      End If
    End Set
  End Property


  Public ReadOnly Property RelativeError(ByVal i As Integer) As Double
    Get
      RelativeError = relerr(i)
    End Get
  End Property


  Public ReadOnly Property LernSetRelativeError(ByVal i As Integer) As Double
    Get
      LernSetRelativeError = LernSetRelErr(i)
    End Get
  End Property


  ''' <summary>
  ''' Rates the learn-set fit as 0, 1 or 2. A numeric output with samples is rated by its B
  ''' coefficient at the thresholds 0.4 and 0.7. Any other output is measured against a baseline p0,
  ''' the share of its most frequent class. With 60 of 100 entries p0 is 0.6, the thresholds become
  ''' 0.72 and 0.8, and a correlation of 0.75 rates 1.
  ''' </summary>
  Public ReadOnly Property LernSetPredictionQuality(ByVal j As Integer) As Integer
    Get
      Dim r As Integer
      r = 0
      If clnum(outzuord(j)) = 0 And LernSetCount(j) > 0 Then
        If LernSetBCoefficient(j) > 0.4 Then r = 1
        If LernSetBCoefficient(j) > 0.7 Then r = 2
      Else
        Dim p0, p1 As Double
        p0 = clanzahl(clmaxindex(outzuord(j))) / anzahl(outzuord(j))
        p1 = 1 - p0
        If LernSetCorrelation(j) > p0 + 0.3 * p1 Then r = 1
        If LernSetCorrelation(j) > p0 + 0.5 * p1 Then r = 2
      End If
      LernSetPredictionQuality = r
    End Get
  End Property


  ''' <summary>
  ''' Same rating as LernSetPredictionQuality, applied to the test-set count, coefficient and
  ''' correlation.
  ''' </summary>
  Public ReadOnly Property TestSetPredictionQuality(ByVal j As Integer) As Integer
    Get
      Dim r As Integer
      r = 0
      If clnum(outzuord(j)) = 0 And TestSetCount(j) > 0 Then
        If TestSetBCoefficient(j) > 0.4 Then r = 1
        If TestSetBCoefficient(j) > 0.7 Then r = 2
      Else
        Dim p0, p1 As Double
        p0 = clanzahl(clmaxindex(outzuord(j))) / anzahl(outzuord(j))
        p1 = 1 - p0
        If TestSetCorrelation(j) > p0 + 0.3 * p1 Then r = 1
        If TestSetCorrelation(j) > p0 + 0.5 * p1 Then r = 2

      End If
      TestSetPredictionQuality = r
    End Get
  End Property


  Public ReadOnly Property TestSetRelativeError(ByVal i As Integer) As Double
    Get
      TestSetRelativeError = TestSetRelErr(i)
    End Get
  End Property


  ''' <summary>
  ''' Converts the percentage error into output units via the column range. A relative error of 5 on
  ''' a range of 0 to 200 gives 10.
  ''' </summary>
  Public ReadOnly Property LernSetAbsoluteError(ByVal i As Integer) As Double
    Get
      LernSetAbsoluteError = LernSetRelErr(i) * (max(outzuord(i)) - min(outzuord(i))) / 100
    End Get
  End Property


  Public ReadOnly Property TestSetAbsoluteError(ByVal i As Integer) As Double
    Get
      TestSetAbsoluteError = TestSetRelErr(i) * (max(outzuord(i)) - min(outzuord(i))) / 100
    End Get
  End Property


  Public ReadOnly Property LernSetCorrelation(ByVal i As Integer) As Double
    Get
      LernSetCorrelation = LernSetKorr(i)
    End Get
  End Property


  Public ReadOnly Property TestSetCorrelation(ByVal i As Integer) As Double
    Get
      TestSetCorrelation = TestSetKorr(i)
    End Get
  End Property

  Public ReadOnly Property LernSetACoefficient(ByVal i As Integer) As Double
    Get
      LernSetACoefficient = LernSetAKoeff(i)
    End Get
  End Property

  Public ReadOnly Property LernSetBCoefficient(ByVal i As Integer) As Double
    Get
      LernSetBCoefficient = LernSetBKoeff(i)
    End Get
  End Property

  Public ReadOnly Property TestSetACoefficient(ByVal i As Integer) As Double
    Get
      TestSetACoefficient = TestSetAKoeff(i)
    End Get
  End Property

  Public ReadOnly Property TestSetBCoefficient(ByVal i As Integer) As Double
    Get
      TestSetBCoefficient = TestSetBKoeff(i)
    End Get
  End Property

  Public ReadOnly Property LernSetCounts(ByVal i As Integer) As Integer
    Get
      LernSetCounts = LernSetCount(i)
    End Get
  End Property

  Public ReadOnly Property TestSetCounts(ByVal i As Integer) As Integer
    Get
      TestSetCounts = TestSetCount(i)
    End Get
  End Property


  Public ReadOnly Property NNErrorMessage() As String
    Get
      NNErrorMessage = errmes
    End Get
  End Property


  Public ReadOnly Property OutputCount() As Integer
    Get
      OutputCount = outanz
    End Get
  End Property

  Public ReadOnly Property OutputNames(ByVal i As Integer) As String
    Get
      OutputNames = namen(outzuord(i))
    End Get
  End Property

  Public ReadOnly Property OutputParentIndex(ByVal i As Integer) As Integer
    Get
      OutputParentIndex = outzuord(i)
    End Get
  End Property

  ''' <summary>
  ''' The statistics are stored as Double and are narrowed to Single by these properties.
  ''' </summary>
  Public ReadOnly Property OutputMin(ByVal i As Integer) As Single
    Get
      ' Minimalwert des Ausgabeparameters
      OutputMin = min(outzuord(i)) 'min wie im statistischen Sinne minimum
    End Get
  End Property

  Public ReadOnly Property OutputMax(ByVal i As Integer) As Single
    Get
      ' Maximalwert des Ausgabeparameters
      OutputMax = max(outzuord(i)) 'max wie im statistischen Sinne maximum
    End Get
  End Property

  Public ReadOnly Property OutputMittel(ByVal i As Integer) As Single
    Get
      ' Mittelwert des Ausgabeparameters
      OutputMittel = mittel(outzuord(i))
    End Get
  End Property

  Public ReadOnly Property OutputClassCount(ByVal i As Integer) As Integer
    Get
      OutputClassCount = clnum(outzuord(i))
    End Get
  End Property


  Public ReadOnly Property OutputNodeCount() As Integer
    Get
      OutputNodeCount = l
    End Get
  End Property

  Public ReadOnly Property InputNodeCount() As Integer
    Get
      InputNodeCount = m
    End Get
  End Property


  ''' <summary>
  ''' Output nodes are numbered by walking the outputs in order: a numeric output adds one node and
  ''' a discrete output adds one node per class. A numeric T followed by a three-class output Color
  ''' gives node 1 T and nodes 2 to 4 named after Color's classes. An index past the last node
  ''' returns "unknown".
  ''' </summary>
  Public ReadOnly Property OutputNodeNames(ByVal i As Integer) As String
    ' gibt den Namen des Ausgabeknotens wieder
    Get
      Dim k, col, par, n As Integer
      Dim outname As String
      k = 0
      OutputNodeNames = "unknown"
      For col = 1 To outanz
        par = outzuord(col)
        If clnum(par) = 0 Then
          k = k + 1
          outname = namen(outzuord(col))
          If i = k Then
            OutputNodeNames = outname
            Exit For ' Das ist der gesuchte Output
          End If
        Else
          For n = 1 To clnum(par)
            k = k + 1
            outname = "Class   " & namen(par) & "     " & clnames(clindex(par) + n)

            If i = k Then
              OutputNodeNames = outname
              Exit Property ' Das ist der gesuchte Output
            End If
          Next n
        End If
      Next col
    End Get
  End Property


  Public ReadOnly Property OutputClNum(ByVal i As Integer) As Integer
    Get
      ' 0 = keine Klasse
      OutputClNum = clnum(outzuord(i))
    End Get
  End Property


  ''' <summary>
  ''' Returns the class label of output node i, or "" for numeric nodes and indexes out of range,
  ''' using the same numbering as OutputNodeNames.
  ''' </summary>
  Public ReadOnly Property OutputNodeClassText(ByVal i As Integer) As String
    Get
      Dim k, n, col, par As Integer

      k = 0
      OutputNodeClassText = ""
      For col = 1 To outanz
        par = outzuord(col)
        If clnum(par) = 0 Then
          k = k + 1
          If i = k Then
            OutputNodeClassText = ""
            Exit For ' Das ist der gesuchte Output
          End If
        Else
          For n = 1 To clnum(par)
            k = k + 1
            If i = k Then
              OutputNodeClassText = clnames(clindex(par) + n)
              Exit Property ' Das ist der gesuchte Output
            End If
          Next n
        End If
      Next col
    End Get
  End Property


  ''' <summary>
  ''' Returns the 1-based class position within the node's output column, using the same numbering.
  ''' Numeric nodes return 0, and an index out of range also returns 0, the default of Integer.
  ''' </summary>
  Public ReadOnly Property OutputNodeClassNumber(ByVal i As Integer) As Integer
    ' gibt die Klassennummer des Ausgabeknotens wieder
    ' 0 = keine Klasse
    Get
      Dim k, n, col, par As Integer
      k = 0
      For col = 1 To outanz
        par = outzuord(col)
        If clnum(par) = 0 Then
          k = k + 1
          If i = k Then
            OutputNodeClassNumber = 0
            Exit For ' Das ist der gesuchte Output
          End If
        Else
          For n = 1 To clnum(par)
            k = k + 1
            If i = k Then
              OutputNodeClassNumber = n
              Exit Property ' Das ist der gesuchte Output
            End If
          Next n
        End If
      Next col
    End Get
  End Property


  ''' <summary>
  ''' Numbers the input nodes the same way as OutputNodeNames, walking inpzuord instead of outzuord.
  ''' </summary>
  Public ReadOnly Property InputNodeNames(ByVal i As Integer) As String
    ' gibt den Namen des Eingabeknotens wieder
    Get
      Dim k, col, par, n As Integer
      Dim inpname As String
      k = 0
      InputNodeNames = "unknown"
      For col = 1 To inpanz
        par = inpzuord(col)
        If clnum(par) = 0 Then
          k = k + 1
          inpname = namen(inpzuord(col))
          If i = k Then
            InputNodeNames = inpname
            Exit For ' Das ist der gesuchte Input
          End If
        Else
          For n = 1 To clnum(par)
            k = k + 1
            inpname = "Class   " & namen(par) & "     " & clnames(clindex(par) + n)

            If i = k Then
              InputNodeNames = inpname
              Exit Property ' Das ist der gesuchte Input
            End If
          Next n
        End If
      Next col
    End Get
  End Property

  Public ReadOnly Property OutputNodeLernSetCount(ByVal i As Integer) As Long
    Get
      OutputNodeLernSetCount = lsanz(i)
    End Get
  End Property

  Public ReadOnly Property OutputNodeTestSetCount(ByVal i As Integer) As Long
    Get
      OutputNodeTestSetCount = tsanz(i)
    End Get
  End Property


  Public ReadOnly Property OutputNodeInnerNodes(ByVal i As Integer) As Integer
    ' gibt die Anzahl der inneren Knoten des Netzes wieder
    Get
      OutputNodeInnerNodes = nbest(i)
    End Get
  End Property


  Public ReadOnly Property OutputNodeIterations(ByVal i As Integer) As Integer
    Get
      ' gibt die Anzahl der Iterationen des oputnodes wieder
      OutputNodeIterations = iterbest(i)
    End Get
  End Property


  Public ReadOnly Property OutputNodeCorrelation(ByVal i As Integer) As String
    Get
      ' gibt die Korrelation des Ausgabeknotens wieder
      OutputNodeCorrelation = korrbest(i)
      ' In test-set mode 3 the stored correlation is replaced by the text "Crossval". Otherwise
      ' the stored value is returned converted to a string.
      If schrittzus = 3 Then
        OutputNodeCorrelation = "Crossval"
      End If
    End Get
  End Property

  Public ReadOnly Property OutputNodeRelError(ByVal i As Integer) As Double
    Get
      ' gibt den relativen Fehler  des Ausgabeknotens wieder
      OutputNodeRelError = errbest(i)
    End Get
  End Property


  ''' <summary>
  ''' Returns True only if Lernen sets CorrectExe. The flag is cleared first, so a value from an
  ''' earlier run cannot be reported, and the function returns False without training when
  ''' CheckWriteProtection reports the task file.
  ''' </summary>
  Public Function LernenF() As Boolean
    CorrectExe = False
    ' Lernen Frame
    TaskFileName = path & "\" & applicationname & ".tsk"
    If CheckWriteProtection(TaskFileName) Then Exit Function

    Lernen()

    LernenF = CorrectExe
  End Function

  ''' <summary>
  ''' Adds, for each output and row, code 1 to the learn count and code 2 to the test count, and
  ''' both to the available count. Other codes are ignored. The arguments are added to rather than
  ''' reset, so the caller must pass zeros. With 2 outputs and 10 rows all coded 1, lerndaten_count
  ''' grows by 20.
  ''' </summary>
  Private Sub CheckData(ByRef verfuegbar_count As Integer, ByRef lerndaten_count As Integer, ByRef testdaten_count As Integer)
    Dim r, p As Integer

    For p = 1 To outanz
      For r = 1 To datages
        Select Case LernTestEinteilung(r, p)
          Case 1
            verfuegbar_count = verfuegbar_count + 1
            lerndaten_count = lerndaten_count + 1
          Case 2
            verfuegbar_count = verfuegbar_count + 1
            testdaten_count = testdaten_count + 1
        End Select

      Next r
    Next p
  End Sub

End Class
