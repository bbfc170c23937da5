' Stand-in for nnvpl.exe, the product's outside design-of-experiments engine: VersuchsPlanungForm
' (Button15) writes "<dir>\nnvplin.dat", starts "nnvpl.exe <dir>", waits and reads
' "<dir>\nnvplout.dat". It loads the net the .dsc names with the program's own classes
' (Programm.vb of stubs/nnrun) and proposes experiments on the grid of the inputs' scan ranges.
'
' nnvplin.dat, a value a line (counts, flags and paths plain, numbers as VB WriteLine writes them):
'   .wgt path, .dsc path, InputCount,
'   per input five lines: RezepturStatus (0 free parameter, 1 recipe component, 2 compensation
'     component), SelectedClassIndex (class input: 0 all classes, k only class k; else 0),
'     ScanInputMin, ScanInputMax, ScanInputSteps (grid values from min to max inclusive, 1: min),
'   TargetCount, per target four lines: OutputIndex (1-based), Type (-1 "<", 0 "=", 1 ">"),
'     Value (class output: 1-based class index), Penalty,
'   GesamtKonzentration, VorschlaegeCount, Kostenschalter (0/1),
'   only with costs: cost file, KostenType (-1 "<", 0 "=", 1 ">"), SollKosten, KostenGewichtung.
' nnvplout.dat, a value a line for the form's Input() (numbers invariant, 7 digits; strings quoted):
'   N (proposals written, at most VorschlaegeCount), then per proposal, best first: the target
'   function, the costs (0 without), each input (number or class name), each predicted output
'   (number or class name).
'
' Candidates: every grid point (numeric input: Steps values evenly from min to max; class input:
' all its classes or the selected one), or 20000 distinct random ones (fixed seed) when the grid
' is larger. The compensation component takes GesamtKonzentration minus the recipe components;
' a negative remainder is not feasible. Target function as in nnopt: per target the squared
' deviation as a share of the output's range times the penalty (">" counts an output below the
' target, "<" one above, "=" both), a class target its penalty when the predicted class differs;
' the costs (a cost per input node a line, a class input having a node per class; missing is 0)
' count the same way against SollKosten, as a share of it, times KostenGewichtung.
' Proposals: from the best tenth of the feasible candidates (at least VorschlaegeCount) the best
' first, then again and again the one farthest from those taken (inputs scaled to their scan
' ranges, a different class counting 1); written sorted by the target function.
Imports System.IO

Module NNVpl

    Private Const Obergrenze As Integer = 20000
    Private Netz As Object, n, l, Komp As Integer
    ' Per input: class names (just the unused 0 for a number), the node before its first, role,
    ' scan range and the values scanned (for a class input its class indices).
    Private KlNamen()() As String, Erster(), Status() As Integer, Unten(), Oben() As Double, Werte()() As Double
    Private Bereich() As Double, Gesamt As Double
    ' Targets: output, type, value, penalty.
    Private Ziele As New List(Of Tuple(Of Integer, Integer, Double, Double))
    Private MitKosten As Boolean, Kosten() As Double, KostenTyp As Integer, SollKosten, KostenGewicht As Double

    Function Main(ByVal Args() As String) As Integer
        Try
            Dim Ordner As String = Lokal(Args(0))
            Zeilen = File.ReadAllLines(Path.Combine(Ordner, "nnvplin.dat"))
            Naechste()
            Netz = NetzLaden(Naechste())
            n = Netz.InputCount : l = Netz.OutputCount
            If Ganz() <> n Then Throw New InvalidDataException("InputCount differs from the net's")
            ReDim KlNamen(n), Erster(n), Status(n), Unten(n), Oben(n), Werte(n), Bereich(l), Kosten(Netz.InputNodeCount)
            For i As Integer = 1 To n
                Dim e As Integer = i
                KlNamen(i) = Enumerable.Range(0, Netz.InputClNum(i) + 1).Select(Function(k) If(k = 0, "", CStr(Netz.InputClNames(e, k)))).ToArray()
                If i < n Then Erster(i + 1) = Erster(i) + Math.Max(1, KlNamen(i).Length - 1)
                Status(i) = Ganz()
                Dim Klasse As Integer = Ganz()
                Unten(i) = Zahl() : Oben(i) = Zahl()
                Dim Stufen As Integer = Math.Max(1, Ganz())
                If KlNamen(i).Length > 1 Then
                    Werte(i) = If(Klasse > 0, {CDbl(Klasse)}, Enumerable.Range(1, KlNamen(i).Length - 1).Select(Function(k) CDbl(k)).ToArray())
                ElseIf Status(i) = 2 Then
                    Komp = i : Werte(i) = {0.0}
                Else
                    Werte(i) = Enumerable.Range(0, Stufen).Select(Function(s) If(s = 0, Unten(e), Unten(e) + (Oben(e) - Unten(e)) * s / (Stufen - 1))).Distinct().ToArray()
                End If
            Next
            For j As Integer = 1 To l
                Bereich(j) = If(Netz.OutputMax(j) > Netz.OutputMin(j), Netz.OutputMax(j) - Netz.OutputMin(j), 1)
            Next
            For t As Integer = 1 To Ganz()
                Ziele.Add(Tuple.Create(Ganz(), Ganz(), Zahl(), Zahl()))
            Next
            Gesamt = Zahl()
            Dim Anzahl As Integer = Ganz()
            MitKosten = Ganz() > 0
            If MitKosten Then
                Dim KostenDatei As String = Lokal(Naechste())
                KostenTyp = Ganz() : SollKosten = Zahl() : KostenGewicht = Zahl()
                Dim Liste() As String = If(File.Exists(KostenDatei), File.ReadAllLines(KostenDatei), {})
                For h As Integer = 1 To Math.Min(Liste.Length, Kosten.Length - 1) : Kosten(h) = Val(Liste(h - 1).Replace(","c, "."c)) : Next
            End If

            ' The grid, or distinct random points of it when it is too large.
            Dim Punkte As New List(Of Double()), Groesse As Double = 1
            For i As Integer = 1 To n : Groesse *= Werte(i).Length : Next
            Dim Zufall As New Random(1), Gezogen As New HashSet(Of String)
            For Versuch As Integer = 0 To CInt(Math.Min(Groesse, 5 * Obergrenze)) - 1
                Dim Wahl(n) As Integer, r As Integer = Versuch
                For i As Integer = 1 To n
                    Wahl(i) = If(Groesse <= Obergrenze, r Mod Werte(i).Length, Zufall.Next(Werte(i).Length))
                    r \= Werte(i).Length
                Next
                If Gezogen.Add(String.Join(",", Wahl)) Then Punkte.Add(Wahl.Select(Function(w, i) If(i = 0, 0, Werte(i)(w))).ToArray())
                If Punkte.Count >= Obergrenze Then Exit For
            Next

            ' Feasible candidates with their target function, best first.
            Dim Kandidaten As New List(Of Tuple(Of Double(), Double))
            For Each X In Punkte
                If Komp > 0 Then
                    X(Komp) = Gesamt - Enumerable.Range(1, n).Where(Function(i) Status(i) = 1).Sum(Function(i) X(i))
                    If X(Komp) < -0.000000001 * Math.Max(1, Math.Abs(Gesamt)) Then Continue For
                    X(Komp) = Math.Max(0, X(Komp))
                End If
                Kandidaten.Add(Tuple.Create(X, Zielfunktion(X)))
            Next
            Dim Pool = Kandidaten.OrderBy(Function(k) k.Item2).Take(Math.Max(Anzahl, Kandidaten.Count \ 10)).ToList()

            ' The best, then always the pool member farthest from those taken.
            Dim Gewaehlt As New List(Of Tuple(Of Double(), Double))
            Dim Abstand() As Double = Pool.Select(Function(k) Double.MaxValue).ToArray()
            Do While Gewaehlt.Count < Math.Min(Anzahl, Pool.Count)
                Dim b As Integer = If(Gewaehlt.Count = 0, 0, Array.IndexOf(Abstand, Abstand.Max()))
                Gewaehlt.Add(Pool(b))
                For k As Integer = 0 To Pool.Count - 1 : Abstand(k) = Math.Min(Abstand(k), Entfernung(Pool(k).Item1, Pool(b).Item1)) : Next
            Loop

            Dim Aus As New List(Of Object) From {CDbl(Gewaehlt.Count)}
            For Each k In Gewaehlt.OrderBy(Function(g) g.Item2)
                Dim Yout(l) As String
                Aus.Add(Zielfunktion(k.Item1, Yout))
                Aus.Add(If(MitKosten, IstKosten(k.Item1), 0.0))
                For i As Integer = 1 To n : Aus.Add(If(KlNamen(i).Length = 1, CObj(k.Item1(i)), KlNamen(i)(CInt(k.Item1(i))))) : Next
                For j As Integer = 1 To l : Aus.Add(If(Netz.OutputClNum(j) = 0, CObj(CDbl(Yout(j))), Yout(j))) : Next
            Next
            ' Numbers invariant to the 7 digits of the net's values, strings quoted, for VB's Input().
            Ausgeben(Path.Combine(Ordner, "nnvplout.dat"), Aus, "G7")
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("nnvpl: " & ex.ToString())
            Return 1
        End Try
    End Function


    ' The weighted squared deviation d on the side the type counts (1 ">": below, -1 "<": above).
    Private Function Strafe(ByVal d As Double, ByVal Typ As Integer, ByVal Gewicht As Double) As Double
        Return If(Typ = 0 OrElse Math.Sign(d) = -Typ, Gewicht * d * d, 0)
    End Function

    Private Function IstKosten(ByVal X() As Double) As Double
        Return Enumerable.Range(1, n).Sum(Function(i) If(KlNamen(i).Length = 1, Kosten(Erster(i) + 1) * X(i), If(X(i) >= 1, Kosten(Erster(i) + CInt(X(i))), 0)))
    End Function

    Private Function Zielfunktion(ByVal X() As Double, Optional ByVal Yout() As String = Nothing) As Double
        Dim Xin(n) As String, ZF As Double
        ' Numbers as strings of the current culture, which the net converts with.
        For i As Integer = 1 To n : Xin(i) = If(KlNamen(i).Length = 1, CStr(X(i)), KlNamen(i)(CInt(X(i)))) : Next
        If Yout Is Nothing Then ReDim Yout(l)
        Netz.NNFunction(Xin, Yout)
        For Each z In Ziele
            Dim j As Integer = z.Item1
            If Netz.OutputClNum(j) = 0 Then
                ZF += Strafe((CDbl(Yout(j)) - z.Item3) / Bereich(j), z.Item2, z.Item4)
            ElseIf Yout(j) <> CStr(Netz.OutputClNames(j, CInt(z.Item3))) Then
                ZF += z.Item4
            End If
        Next
        If MitKosten Then ZF += Strafe((IstKosten(X) - SollKosten) / If(SollKosten <> 0, Math.Abs(SollKosten), 1), KostenTyp, KostenGewicht)
        Return ZF
    End Function

    ' Distance of two points in inputs scaled to their scan ranges, a different class counting 1.
    Private Function Entfernung(ByVal A() As Double, ByVal B() As Double) As Double
        Return Enumerable.Range(1, n).Sum(Function(i) If(KlNamen(i).Length > 1, If(A(i) = B(i), 0, 1), If(Oben(i) > Unten(i), ((A(i) - B(i)) / (Oben(i) - Unten(i))) ^ 2, 0)))
    End Function

End Module
