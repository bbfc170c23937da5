' Stand-in for nnopt.exe, the product's outside optimiser: OptimierungForm (Button9) writes
' "<dir>\nnoptin.dat", starts "nnopt.exe <dir>" and reads "<dir>\nnoptout.dat". It reads the input
' file in the form's order (.wgt, .dsc, costs, recipe groups, free numeric and class inputs,
' targets, start values, search settings, start mode, .ptp, total concentration), loads the net
' the .dsc names with the program's own classes (Programm.vb of stubs/nnrun) and searches the free
' inputs for the smallest target function: per target the penalty-weighted squared deviation as a
' share of the output's range, penalty list 1 weighing an output below the target, list 2 one
' above it (the form fills list 1 for ">" and "=", list 2 for "<" and "="), a class target its
' penalty when the predicted class differs; costs count the same way against the target costs
' (cost file: a cost per input node a line, a class input having a node per class; missing is 0).
' Compass search: free numeric inputs and recipe components step up and down, free class inputs
' try their classes, a group's active component hands its amount to an idle one; a sweep without
' gain divides the step by ReductionMin, down to EpsGradient, for at most IterCountMax sweeps. The
' first run starts per StartMode (0 middle, 1 random, 2 best .ptp record), ExchangeCountMax more
' at random. KontiEinfluss is not used. nnoptout.dat holds a value a line for the form's Input():
' each output and input, Reduktion = ZFEnde / ZFStart, the costs (with costs on), ZFStart, ZFEnde.
Imports System.IO

Module NNOpt

    Private Netz As Object, n, l As Integer
    ' Per input its class names (just the unused 0 for a number) and the node before its first.
    Private KlNamen()() As String, Bereich() As Double, Erster() As Integer
    ' Search axes (input, width, bounds, middle): free numeric inputs and recipe components.
    Private Achsen As New List(Of Tuple(Of Integer, Double, Double, Double, Double))
    Private KlFrei As List(Of Integer)
    Private Glieder As New List(Of List(Of Integer)), Aktiv As List(Of Integer), GMin, GMax As List(Of Double)
    Private Gesamt As Double
    ' Targets: output, value (number or class name), weight below (list 1) and above (list 2).
    Private ZielAusgang As List(Of Integer), ZielWert As List(Of String), Unter, Ueber As List(Of Double)
    Private MitKosten As Boolean, Kosten() As Double, SollKosten, KostenUnter, KostenUeber As Double
    Private Zufall As New Random(1)

    Function Main(ByVal Args() As String) As Integer
        Try
            Dim Ordner As String = Lokal(Args(0)), Ergebnis As String = Path.Combine(Ordner, "nnoptout.dat")
            Zeilen = File.ReadAllLines(Path.Combine(Ordner, "nnoptin.dat"))
            Naechste()
            Netz = NetzLaden(Naechste())
            n = Netz.InputCount : l = Netz.OutputCount
            ReDim KlNamen(n), Erster(n), Bereich(l), Kosten(Netz.InputNodeCount)
            For Each i In Enumerable.Range(1, n)
                KlNamen(i) = Enumerable.Range(0, Netz.InputClNum(i) + 1).Select(Function(k) If(k = 0, "", CStr(Netz.InputClNames(i, k)))).ToArray()
                If i < n Then Erster(i + 1) = Erster(i) + Math.Max(1, KlNamen(i).Length - 1)
            Next
            For j As Integer = 1 To l
                Bereich(j) = If(Netz.OutputMax(j) > Netz.OutputMin(j), Netz.OutputMax(j) - Netz.OutputMin(j), 1)
            Next

            MitKosten = Ganz() > 0
            If MitKosten Then
                Dim KostenDatei As String = Lokal(Naechste())
                SollKosten = Zahl() : KostenUnter = Zahl() : KostenUeber = Zahl()
                Dim Werte() As String = If(File.Exists(KostenDatei), File.ReadAllLines(KostenDatei), {})
                For h As Integer = 1 To Math.Min(Werte.Length, Kosten.Length - 1) : Kosten(h) = Val(Werte(h - 1).Replace(","c, "."c)) : Next
            End If

            ' Recipe groups: sizes, member names group by group, active counts, bounds, and the
            ' form's loop counter after them.
            For Each Groesse In Liste(Ganz(), AddressOf Ganz)
                Glieder.Add(Liste(Groesse, Function() Index(Naechste())))
            Next
            Aktiv = Liste(Glieder.Count, AddressOf Ganz)
            GMin = Liste(Glieder.Count, AddressOf Zahl)
            GMax = Liste(Glieder.Count, AddressOf Zahl)
            Naechste()
            For g As Integer = 0 To Glieder.Count - 1
                Dim Mitte As Double = (GMin(g) + GMax(g)) / 2 / Teile(g)
                For Each i In Glieder(g) : Achsen.Add(Tuple.Create(i, If(GMax(g) > 0, GMax(g), 1.0), 0.0, Double.MaxValue, Mitte)) : Next
            Next

            ' Free numeric inputs: count, names, minima, maxima; free class inputs: count, names.
            Dim Frei As List(Of Integer) = Liste(Ganz(), Function() Index(Naechste()))
            Dim Unten As List(Of Double) = Liste(Frei.Count, AddressOf Zahl), Oben As List(Of Double) = Liste(Frei.Count, AddressOf Zahl)
            For k As Integer = 0 To Frei.Count - 1
                Achsen.Add(Tuple.Create(Frei(k), Oben(k) - Unten(k), Unten(k), Oben(k), (Unten(k) + Oben(k)) / 2))
            Next
            KlFrei = Liste(Ganz(), Function() Index(Naechste()))

            ' Targets: count, output names, values, penalty lists 1 and 2.
            ZielAusgang = Liste(Ganz(), Function() Index(Naechste(), True))
            ZielWert = Liste(ZielAusgang.Count, AddressOf Naechste)
            Unter = Liste(ZielAusgang.Count, AddressOf Zahl)
            Ueber = Liste(ZielAusgang.Count, AddressOf Zahl)

            ' Start values of all inputs, then the search settings.
            Dim Start(n) As Double
            For i As Integer = 1 To n
                ' A point holds per input its number, or for a class input its class index (0: none).
                Dim s As String = Naechste()
                Start(i) = If(KlNamen(i).Length = 1, Val(s), Math.Max(0, Array.IndexOf(KlNamen(i), s, 1)))
            Next
            Dim Iterationen As Integer = Ganz(), Laeufe As Integer = Ganz()
            Dim Eps As Double = Zahl(), Faktor As Double = Zahl()
            Zahl() ' KontiEinfluss
            Dim Modus As Integer = Ganz()
            Dim Ptp As String = If(Modus <> 0, Lokal(Naechste()), "")
            Gesamt = Zahl()
            If Faktor <= 1 Then Faktor = 2

            Dim Bester() As Double = Startpunkt(Modus, Start, Ptp)
            Dim ZFStart As Double = Zielfunktion(Bester)
            Dim ZFEnde As Double = Suchen(Bester, Iterationen, Eps, Faktor)
            For Lauf As Integer = 1 To Laeufe
                If ZFEnde <= 0 Then Exit For
                Dim X() As Double = Startpunkt(1, Start, "")
                Dim ZF As Double = Suchen(X, Iterationen, Eps, Faktor)
                If ZF < ZFEnde Then Bester = X : ZFEnde = ZF
            Next

            Dim Yout(l) As String, Aus As New List(Of Object)
            Zielfunktion(Bester, Yout)
            For j As Integer = 1 To l : Aus.Add(If(Netz.OutputClNum(j) = 0, CObj(CDbl(Yout(j))), Yout(j))) : Next
            For i As Integer = 1 To n : Aus.Add(If(KlNamen(i).Length = 1, CObj(Bester(i)), Eingabe(i, Bester(i)))) : Next
            Aus.Add(If(ZFStart > 0, ZFEnde / ZFStart, 1.0))
            If MitKosten Then Aus.Add(IstKosten(Bester))
            Aus.Add(ZFStart) : Aus.Add(ZFEnde)
            ' Numbers in invariant culture, strings in quotes, as VB's Input() reads them.
            Ausgeben(Ergebnis, Aus, "R")
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("nnopt: " & ex.ToString())
            Return 1
        End Try
    End Function


    Private Function Liste(Of T)(ByVal Anzahl As Integer, ByVal Lesen As Func(Of T)) As List(Of T)
        Return Enumerable.Range(1, Anzahl).Select(Function(a) Lesen()).ToList()
    End Function

    ' The index of a name among the net's inputs (or outputs).
    Private Function Index(ByVal Name As String, Optional ByVal Ausgang As Boolean = False) As Integer
        Return Enumerable.Range(1, If(Ausgang, l, n)).First(Function(i) If(Ausgang, Netz.OutputNames(i), Netz.InputNames(i)) = Name)
    End Function

    ' How many components of group g may be non-zero.
    Private Function Teile(ByVal g As Integer) As Integer
        Return If(Aktiv(g) > 0, Math.Min(Aktiv(g), Glieder(g).Count), Glieder(g).Count)
    End Function

    Private Function Eingabe(ByVal i As Integer, ByVal x As Double) As String
        If KlNamen(i).Length = 1 Then Return CStr(x) ' the net converts with the current culture
        Return If(x >= 1, KlNamen(i)(CInt(x)), "")
    End Function

    Private Function IstKosten(ByVal X() As Double) As Double
        Return Enumerable.Range(1, n).Sum(Function(i) If(KlNamen(i).Length = 1, Kosten(Erster(i) + 1) * X(i), If(X(i) >= 1, Kosten(Erster(i) + CInt(X(i))), 0)))
    End Function

    Private Function Zielfunktion(ByVal X() As Double, Optional ByVal Yout() As String = Nothing) As Double
        Dim Xin(n) As String, ZF, d As Double
        For i As Integer = 1 To n : Xin(i) = Eingabe(i, X(i)) : Next
        If Yout Is Nothing Then ReDim Yout(l)
        Netz.NNFunction(Xin, Yout)
        For t As Integer = 0 To ZielAusgang.Count - 1
            Dim j As Integer = ZielAusgang(t)
            If Netz.OutputClNum(j) = 0 Then
                d = (CDbl(Yout(j)) - Val(ZielWert(t))) / Bereich(j)
                ZF += If(d < 0, Unter(t), Ueber(t)) * d * d
            ElseIf Yout(j) <> ZielWert(t) Then
                ZF += Math.Max(Unter(t), Ueber(t))
            End If
        Next
        If MitKosten Then
            d = (IstKosten(X) - SollKosten) / If(SollKosten <> 0, Math.Abs(SollKosten), 1)
            ZF += If(d < 0, KostenUnter, KostenUeber) * d * d
        End If
        Return ZF
    End Function

    ' Puts a point back within its limits: each axis within its bounds, in a group the largest
    ' Teile(g) components kept, the group's sum within its bounds, all groups at the total.
    Private Sub Anpassen(ByVal X() As Double)
        For Each a In Achsen : X(a.Item1) = Math.Min(Math.Max(X(a.Item1), a.Item3), a.Item4) : Next
        Dim m As Integer = Glieder.Count - 1, g As Integer
        If m < 0 Then Return
        Dim Soll(m) As Double
        For g = 0 To m
            For Each i In Glieder(g).OrderByDescending(Function(a) X(a)).Skip(Teile(g)) : X(i) = 0 : Next
            Soll(g) = Math.Min(Math.Max(Glieder(g).Sum(Function(a) X(a)), GMin(g)), GMax(g))
        Next
        If Gesamt > 0 Then
            Dim Rest As Double = Math.Min(Math.Max(Gesamt, GMin.Sum()), GMax.Sum()) - Soll.Sum()
            Dim Raum() As Double = Enumerable.Range(0, m + 1).Select(Function(a) If(Rest > 0, GMax(a) - Soll(a), Soll(a) - GMin(a))).ToArray()
            For g = 0 To m : Soll(g) += If(Raum.Sum() > 0, Raum(g) * Rest / Raum.Sum(), 0) : Next
        End If
        For g = 0 To m
            ' An empty group gets its sum spread over its first components.
            Dim Summe As Double = Glieder(g).Sum(Function(a) X(a))
            For k As Integer = 0 To Glieder(g).Count - 1
                Dim i As Integer = Glieder(g)(k)
                X(i) = If(Summe > 0, X(i) * Soll(g) / Summe, If(k < Teile(g), Soll(g) / Teile(g), 0))
            Next
        Next
    End Sub

    ' 0: the middle of every range, 1: random, 2: the best record of the .ptp file, else the middle.
    Private Function Startpunkt(ByVal Modus As Integer, ByVal Start() As Double, ByVal Ptp As String) As Double()
        Dim X() As Double = CType(Start.Clone(), Double()), ZF As Double = Double.MaxValue
        If Modus = 2 AndAlso File.Exists(Ptp) Then
            For Each Satz In File.ReadLines(Ptp)
                ' A column per input node; short or incomplete (1.234E+30) records are skipped.
                Dim Knoten() As Double = {0.0}.Concat(Satz.Split({" "c, ";"c, vbTab}, StringSplitOptions.RemoveEmptyEntries).
                    Take(Kosten.Length - 1).Select(Function(w) Val(w))).ToArray()
                If Knoten.Length < Kosten.Length OrElse Knoten.Any(Function(v) v > 1.0E+29) Then Continue For
                Dim Y() As Double = CType(Start.Clone(), Double())
                For Each i In Achsen.Select(Function(a) a.Item1) : Y(i) = Knoten(Erster(i) + 1) : Next
                For Each i In KlFrei : Y(i) = Enumerable.Range(1, KlNamen(i).Length - 1).FirstOrDefault(Function(k) Knoten(Erster(i) + k) > 0.5) : Next
                Anpassen(Y)
                Dim z As Double = Zielfunktion(Y)
                If z < ZF Then ZF = z : X = Y
            Next
            If ZF < Double.MaxValue Then Return X
        End If
        For Each a In Achsen : X(a.Item1) = If(Modus = 1, a.Item3 + Zufall.NextDouble() * a.Item2, a.Item5) : Next
        If Modus = 1 Then KlFrei.ForEach(Sub(i) X(i) = Zufall.Next(1, KlNamen(i).Length))
        Anpassen(X)
        Return X
    End Function

    ' Compass search from X (changed in place); returns the target function of the point found.
    Private Function Suchen(ByVal X() As Double, ByVal Iterationen As Integer, ByVal Eps As Double, ByVal Faktor As Double) As Double
        Dim ZF As Double = Zielfunktion(X), Schritt As Double = 0.25
        ' Tries X with one change, keeps it if the target function falls.
        Dim Versuch = Sub(Aendern As Action(Of Double()))
                          Dim Y() As Double = CType(X.Clone(), Double())
                          Aendern(Y)
                          Anpassen(Y)
                          Dim z As Double = Zielfunktion(Y)
                          If z < ZF Then ZF = z : Array.Copy(Y, X, X.Length)
                      End Sub
        For Iter As Integer = 1 To Iterationen
            Dim Vorher As Double = ZF
            For Each a In Achsen
                For Each Richtung In {Schritt, -Schritt}
                    Versuch(Sub(Y) Y(a.Item1) += Richtung * a.Item2)
                Next
            Next
            For Each i In KlFrei
                For Each k In Enumerable.Range(1, KlNamen(i).Length - 1) : Versuch(Sub(Y) Y(i) = k) : Next
            Next
            ' Exchange: an active component of a group hands its amount to an idle one.
            For Each Glied In Glieder
                For Each a In Glied.Where(Function(c) X(c) > 0).ToList()
                    For Each b In Glied.Where(Function(c) X(c) = 0).ToList()
                        Versuch(Sub(Y) If Y(b) = 0 Then Y(b) = Y(a) : Y(a) = 0)
                    Next
                Next
            Next
            If ZF >= Vorher Then Schritt /= Faktor
            If ZF <= 0 OrElse Schritt < Eps Then Exit For
        Next
        Return ZF
    End Function

End Module
