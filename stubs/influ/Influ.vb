' Stand-in for influ.exe, the product's outside influence engine: NNToolNet.EinflussAnalyse starts
' it as "influ.exe <control file>" and CalcInfluencesF then reads the .ifc file it leaves. It reads
' the control file (.wgt, .dsc, pattern file, .inf, .ifc, breaks, setpoint flag), loads the net
' the .dsc names with the program's own classes (Programm.vb of stubs/nnrun) and measures, for each input node and output
' node, how far the node's output moves when the input goes from the bottom to the top of its
' range (a class node: from no class to its class), the others as they stand in each record. The
' change is a share of the output's range, averaged over the records as it is and as its amount.
Imports System.Globalization
Imports System.IO
Imports System.Reflection

Module Influ

    Function Main(ByVal Args() As String) As Integer
        Try
            Dim Steuerung() As String = File.ReadAllLines(Lokal(Args(0)))
            Dim Netz As Object = NetzLaden(Steuerung(1).Trim())
            ' The net's scaled output nodes (0.1 to 0.9 across the output's range).
            Dim Knoten As FieldInfo = Netz.GetType().GetField("ys", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim m As Integer = Netz.InputNodeCount, l As Integer = Netz.OutputNodeCount
            Dim i, j, h, k As Integer

            ' Input node h belongs to input Eingang(h) and its class Klasse(h), 0 for a number.
            Dim Eingang(m), Klasse(m) As Integer
            h = 0
            For i = 1 To Netz.InputCount
                For c As Integer = If(Netz.InputClNum(i) = 0, 0, 1) To Netz.InputClNum(i)
                    h += 1
                    Eingang(h) = i
                    Klasse(h) = c
                Next
            Next

            Dim Summe(l, m), SummeAbs(l, m) As Double
            Dim Saetze As Integer = Netz.NNDatages
            For k = 1 To Saetze
                Dim Xin(Netz.InputCount) As String
                For i = 1 To Netz.InputCount
                    Xin(i) = Netz.DataValue(k, Netz.InputParentIndex(i))
                Next
                For h = 1 To m
                    i = Eingang(h)
                    Dim Wert As String = Xin(i)
                    ' An empty input is the input's minimum, or no class.
                    Xin(i) = ""
                    Dim Unten() As Single = Ausgaenge(Netz, Knoten, Xin)
                    Xin(i) = If(Klasse(h) = 0, CStr(Netz.InputMax(i)), Netz.InputClNames(i, Klasse(h)))
                    Dim Oben() As Single = Ausgaenge(Netz, Knoten, Xin)
                    Xin(i) = Wert
                    For j = 1 To l
                        Dim Aenderung As Double = (Oben(j) - Unten(j)) / 0.8
                        Summe(j, h) += Aenderung
                        SummeAbs(j, h) += Math.Abs(Aenderung)
                    Next
                Next
            Next

            ' The layout CalcInfluencesF reads: a count, per output node and input node the
            ' parameter, the class, the influence and its amount, and a closing value.
            Using Ifc As New StreamWriter(Lokal(Steuerung(4).Trim()))
                Ifc.WriteLine(m)
                For j = 1 To l
                    For h = 1 To m
                        Ifc.WriteLine(Netz.InputParentIndex(Eingang(h)))
                        Ifc.WriteLine(Klasse(h))
                        Ifc.WriteLine((Summe(j, h) / Saetze).ToString("R", CultureInfo.InvariantCulture))
                        Ifc.WriteLine((SummeAbs(j, h) / Saetze).ToString("R", CultureInfo.InvariantCulture))
                    Next
                Next
                Ifc.WriteLine(0)
            End Using
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("influ: " & ex.ToString())
            Return 1
        End Try
    End Function

    Private Function Ausgaenge(ByVal Netz As Object, ByVal Knoten As FieldInfo, ByVal Xin() As String) As Single()
        Dim Yout(Netz.OutputCount) As String
        Netz.NNFunction(Xin, Yout)
        Return CType(Knoten.GetValue(Netz), Single()).Clone()
    End Function

End Module
