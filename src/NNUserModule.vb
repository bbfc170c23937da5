' Models a small user-defined function that maps numbered inputs to numbered outputs, either as a
' linear map with a constant term held in connectionmatrix (USFType 0) or as one of the fixed
' formulas in USF_Function (USFType 1 to 19). Set InputCount and OutputCount and then call init,
' or call load, which reads the counts from a .mod file and then calls init itself. nnfunction
' turns string inputs into doubles, eval computes the outputs, and the results go back as strings.
' save writes fields in exactly the order load reads them, so the two must change together.
' Parameters 1..inpanz are the inputs and inpanz+1..paramsges are the outputs; both share the
' namen, min, max, mittel and spaltenptr arrays.
Option Explicit On
Option Strict Off
Imports VB = Microsoft.VisualBasic
Public Class NNUserModule
    Public path As String
    Public applicationname As String

    Private inpanz As Integer
    Private outanz As Integer
    Private xinputvector() As Double
    Private youtputvector() As Double
    ''' <summary>
    ''' Row i belongs to output i; column 0 is the constant term added in eval, and columns
    ''' 1..inpanz are the weights of the inputs.
    ''' </summary>
    Private connectionmatrix(,) As Double
    Private xin() As String
    Private yout() As String
    Public UserModuleGeladen As Boolean
    Private InNamen() As String
    Private OutNamen() As String
    ''' <summary>
    ''' Maps output i to its index in namen/min/max/mittel; init sets this to inpanz+i.
    ''' </summary>
    Private outzuord() As Integer
    ''' <summary>
    ''' Maps input i to its index in the parameter arrays; init sets this to i.
    ''' </summary>
    Private inpzuord() As Integer

    Private min() As Double
    Private max() As Double
    Private mittel() As Double
    Private namen() As String
    ''' <summary>
    ''' Set to inpanz+outanz by init, so a count read from a .mod file is replaced by that sum
    ''' before it is used.
    ''' </summary>
    Private paramsges As Integer
    Public spaltenptr() As Integer
    ''' <summary>
    ''' 0 selects the linear matrix in eval; 1 to 19 select a formula in USF_Function.
    ''' </summary>
    Public USFType As Integer
    Public SavingMessage As Boolean
    '-----------------------------------------------------------------

    Property InputCount() As Integer
        Get
            InputCount = inpanz
        End Get
        Set(ByVal Value As Integer)
            inpanz = Value
        End Set
    End Property
    Property OutputCount() As Integer
        Get
            OutputCount = outanz
        End Get
        Set(ByVal Value As Integer)
            outanz = Value
        End Set
    End Property
    ''' <summary>
    ''' Default property, so instance(i) reads or writes input i; valid indexes are 0..inpanz after
    ''' init.
    ''' </summary>
    Default Property XInput(ByVal i As Integer) As Double
        Get
            XInput = xinputvector(i)
        End Get
        Set(ByVal Value As Double)
            xinputvector(i) = Value
        End Set
    End Property
    Property Connection(ByVal i As Integer, ByVal j As Integer) As Double
        Get
            Connection = connectionmatrix(i, j)
        End Get
        Set(ByVal Value As Double)
            connectionmatrix(i, j) = Value
        End Set
    End Property
    ReadOnly Property YOutput(ByVal i As Integer) As Double
        Get
            YOutput = youtputvector(i)
        End Get
    End Property
    ReadOnly Property InputNames(ByVal i As Integer) As String
        Get
            ' Goes through inpzuord, so the name follows a remapped parameter index rather than
            ' position i.
            InputNames = namen(inpzuord(i))
        End Get
    End Property
    ReadOnly Property InputParentIndex(ByVal i As Integer) As Integer
        Get
            InputParentIndex = inpzuord(i)
        End Get
    End Property
    ReadOnly Property OutputNames(ByVal i As Integer) As String
        Get
            OutputNames = namen(outzuord(i))
        End Get
    End Property
    ReadOnly Property NNParamsges() As Integer
        Get
            NNParamsges = paramsges
        End Get
    End Property
    ReadOnly Property NNClges() As Integer
        Get
            NNClges = 0
        End Get
    End Property
    ReadOnly Property OutputParentIndex(ByVal i As Integer) As Integer
        Get
            OutputParentIndex = outzuord(i)
        End Get
    End Property
    ReadOnly Property NNOutzuord(ByVal i As Integer) As Integer
        Get
            NNOutzuord = outzuord(i)
        End Get
    End Property
    ReadOnly Property NNInpzuord(ByVal i As Integer) As Integer
        Get
            NNInpzuord = inpzuord(i)
        End Get
    End Property
    ReadOnly Property NNClnum(ByVal i As Integer) As Integer
        Get
            NNClnum = 0
        End Get
    End Property
    Property ParameterNames(ByVal i As Integer) As String
        Get
            ParameterNames = namen(i)
        End Get
        Set(ByVal Value As String)
            namen(i) = Value
        End Set
    End Property
    Property NNMittel(ByVal i As Integer) As Double
        Get
            NNMittel = mittel(i)
        End Get
        Set(ByVal Value As Double)
            mittel(i) = Value
        End Set
    End Property
    Property NNMin(ByVal i As Integer) As Double
        Get
            NNMin = min(i)
        End Get
        Set(ByVal Value As Double)
            min(i) = Value
        End Set
    End Property
    Property NNMax(ByVal i As Integer) As Double
        Get
            NNMax = max(i)
        End Get
        Set(ByVal Value As Double)
            max(i) = Value
        End Set
    End Property
    Property NNSpaltenPtr(ByVal i As Integer) As Integer
        Get
            NNSpaltenPtr = spaltenptr(i)
        End Get
        Set(ByVal Value As Integer)
            spaltenptr(i) = Value
        End Set
    End Property
    ReadOnly Property NNDelayPtr(ByVal i As Integer) As Integer
        Get
            NNDelayPtr = 0
        End Get
    End Property
    ReadOnly Property NNClindex(ByVal i As Integer) As Integer
        Get
            NNClindex = 0
        End Get
    End Property
    ReadOnly Property DelayPtr(ByVal i As Integer) As Integer
        Get
            DelayPtr = 0
        End Get
    End Property
    ''' <summary>
    ''' InputCount and OutputCount must be set first. ReDim without Preserve discards earlier
    ''' contents, so names, ranges, weights and USFType all return to their defaults. Index 0 of
    ''' each array stays unused, apart from the constant column of connectionmatrix.
    ''' </summary>
    Sub init()
        Dim i, j As Integer
        paramsges = inpanz + outanz
        ReDim xinputvector(inpanz)
        ReDim youtputvector(outanz)
        ReDim connectionmatrix(outanz, inpanz)
        ReDim InNamen(inpanz)
        ReDim OutNamen(outanz)
        ReDim xin(inpanz)
        ReDim yout(outanz)
        ReDim inpzuord(inpanz)
        ReDim outzuord(outanz)
        ReDim min(paramsges)
        ReDim max(paramsges)
        ReDim mittel(paramsges)
        ReDim namen(paramsges)
        ReDim spaltenptr(paramsges)

        ' With inpanz=2 and outanz=1 this gives namen X_1, X_2, Y_1 at indexes 1..3, and
        ' outzuord(1)=3.
        For i = 1 To inpanz
            namen(i) = "X_" & CStr(i)
            inpzuord(i) = i
        Next i
        For i = 1 To outanz
            namen(inpanz + i) = "Y_" & CStr(i)
            outzuord(i) = inpanz + i
        Next i

        For i = 1 To paramsges
            min(i) = 0.0
            max(i) = 1.0
            mittel(i) = 0.5
            spaltenptr(i) = i
        Next i

        ' j starts at 0, so the constant terms are cleared as well.
        For i = 1 To outanz
            For j = 0 To inpanz
                connectionmatrix(i, j) = 0.0
            Next j
        Next i

        ' Puts 1.0 on the diagonal of the square part. With 3 inputs and 2 outputs, Y1=X1 and
        ' Y2=X2 while X3 is ignored, so a freshly initialised module passes its inputs through.
        j = inpanz
        If outanz < j Then j = outanz
        For i = 1 To j
            connectionmatrix(i, i) = 1.0
        Next i
        USFType = 0
    End Sub
    ''' <summary>
    ''' For USFType 0, y(i) = c(i,0) + sum over j of c(i,j)*x(j); for example c(1,0)=1, c(1,1)=2,
    ''' x(1)=3 gives y(1)=7. Other types write only the outputs their formula uses, and the
    ''' remaining outputs keep their earlier values.
    ''' </summary>
    Sub eval()
        Dim i, j As Integer
        Dim tmpsum As Double
        If USFType = 0 Then
            For i = 1 To outanz
                tmpsum = connectionmatrix(i, 0)
                For j = 1 To inpanz
                    tmpsum = tmpsum + connectionmatrix(i, j) * xinputvector(j)
                Next j
                youtputvector(i) = tmpsum
            Next i
        Else
            USF_Function(USFType, xinputvector, youtputvector)
        End If

    End Sub
    ''' <summary>
    ''' Writes path\applicationname.mod on file number 1 in this order: counts, names, minima,
    ''' maxima, means, input map, output map, the matrix row by row including column 0, then
    ''' USFType. Nothing is written when path or applicationname is empty.
    ''' </summary>
    Sub save()
        Dim i, j As Integer
        Dim filename As String
        If path = "" Then
            MsgBox("Set path!")
            Exit Sub
        End If
        If applicationname = "" Then
            MsgBox("Set application!")
            Exit Sub
        End If
        filename = path & "\" & applicationname & ".mod"
        FileOpen(1, filename, OpenMode.Output)
        WriteLine(1, inpanz)
        WriteLine(1, outanz)
        WriteLine(1, paramsges)
        For i = 1 To paramsges
            WriteLine(1, namen(i))
        Next i
        For i = 1 To paramsges
            WriteLine(1, min(i))
        Next i
        For i = 1 To paramsges
            WriteLine(1, max(i))
        Next i
        For i = 1 To paramsges
            WriteLine(1, mittel(i))
        Next i
        For i = 1 To inpanz
            WriteLine(1, inpzuord(i))
        Next i
        For i = 1 To outanz
            WriteLine(1, outzuord(i))
        Next i
        For i = 1 To outanz
            For j = 0 To inpanz
                WriteLine(1, connectionmatrix(i, j))
            Next j
        Next i


        WriteLine(1, USFType)
        If SavingMessage = True Then
            MsgBox("Usermodule saved as: " & filename)
        End If
        FileClose(1)
    End Sub
    ''' <summary>
    ''' Returns the flag that load sets only after it has read the whole file.
    ''' </summary>
    Function UMLoadF(ByVal filename As String) As Boolean
        Dim geladen As Boolean

        load(filename)
        If UserModuleGeladen Then
            geladen = True
        Else
            geladen = False
        End If
        UMLoadF = geladen
    End Function
    ''' <summary>
    ''' Any runtime error jumps to error_label with UserModuleGeladen still False, so the caller
    ''' sees a failed load.
    ''' </summary>
    Sub load(ByRef filename As String)
        Dim i, j As Integer
        On Error GoTo error_label

        UserModuleGeladen = False

        applicationname = NNToolNet.appfile(filename)  ' application mit pfad abtrennen
        path = NNToolNet.pathfile(filename) ' pfad ermitteln
        FileOpen(1, filename, OpenMode.Input)
        Input(1, inpanz)
        Input(1, outanz)
        Input(1, paramsges)
        ' Must follow reading the counts so that the arrays are sized before they are filled. It
        ' also resets USFType to 0 and recomputes paramsges as inpanz+outanz.
        init()

        For i = 1 To paramsges
            Input(1, namen(i))
        Next i
        For i = 1 To paramsges
            Input(1, min(i))
        Next i
        For i = 1 To paramsges
            Input(1, max(i))
        Next i
        For i = 1 To paramsges
            Input(1, mittel(i))
        Next i
        For i = 1 To inpanz
            Input(1, inpzuord(i))
        Next i
        For i = 1 To outanz
            Input(1, outzuord(i))
        Next i

        For i = 1 To outanz
            For j = 0 To inpanz
                Input(1, connectionmatrix(i, j))
            Next j
        Next i

        ' USFType is optional at the end of the file; when it is missing, the value 0 left by init
        ' stays in place.
        If EOF(1) = False Then
            Input(1, USFType)
        End If

        FileClose(1)

        UserModuleGeladen = True
' The success path also falls through to this label, and the file is closed here only on failure,
' because success has already closed it.
error_label:
        If Not UserModuleGeladen Then FileClose(1)
    End Sub
    ''' <summary>
    ''' xin and yout are indexed from 1 and need at least inpanz and outanz elements. CDbl and CStr
    ''' follow the current culture, so the decimal separator in the strings must match it.
    ''' </summary>
    Sub nnfunction(ByRef xin() As String, ByRef yout() As String)
        Dim i As Integer

        For i = 1 To inpanz
            xinputvector(i) = CDbl(xin(i))
        Next i

        Call eval()

        For i = 1 To outanz
            yout(i) = CStr(youtputvector(i))
        Next i
    End Sub

    ''' <summary>
    ''' Returns a display text for each formula type. Types 0, 5, 6 and 7 take their text from
    ''' All_Labels in the current Language, and an unknown type returns an empty string.
    ''' </summary>
    Function USFComment(ByVal USFType As Long) As String
        Dim Comment As String
        Comment = ""

        If USFType = 0 Then
            Comment = All_Labels(3904, Language)
        End If
        If USFType = 1 Then
            Comment = "Y1 = X1 + X2"
        End If
        If USFType = 2 Then
            Comment = "Y1 = X1 - X2"
        End If
        If USFType = 3 Then
            Comment = "Y1 = X1 * X2"
        End If
        If USFType = 4 Then
            Comment = "Y1 = X1 / X2"
        End If

        If USFType = 5 Then
            Comment = All_Labels(3901, Language) '"Y1 = X1^X2"
        End If
        If USFType = 6 Then
            Comment = All_Labels(3902, Language) '"Y1 = X1^2"
        End If
        If USFType = 7 Then
            Comment = All_Labels(3903, Language) '"Y1 = X1^3"
        End If
        If USFType = 8 Then
            Comment = "Y1 = SQRT(X1)"
        End If
        If USFType = 9 Then
            Comment = "Y1 = Abs(X1)"
        End If
        If USFType = 10 Then
            Comment = "Y1 = Exp(X1)"
        End If
        If USFType = 11 Then
            Comment = "Y1 = Ln(X1)"
        End If
        If USFType = 12 Then
            Comment = "Y1 = Sin(X1)"
        End If
        If USFType = 13 Then
            Comment = "Y1 = Cos(X1)"
        End If
        If USFType = 14 Then
            Comment = "Y1 = Tan(X1)"
        End If
        If USFType = 15 Then
            Comment = "Y1 = ArcSin(X1)"
        End If
        If USFType = 16 Then
            Comment = "Y1 = ArcCos(X1)"
        End If
        If USFType = 17 Then
            Comment = "Y1 = ArcTan(X1)"
        End If
        If USFType = 18 Then
            Comment = "Y1 = X1 * X2, Y2 = X3 * X4"
        End If
        If USFType = 19 Then
            Comment = "Y1 = X1 * X2, Y2 = X3 * X4, Y3 = X5 * X6"
        End If
        USFComment = Comment
    End Function
    ''' <summary>
    ''' The array elements are written in place through Y. The formulas read up to X(6) and write up
    ''' to Y(3), so the module needs at least that many inputs and outputs for types 18 and 19.
    ''' </summary>
    Sub USF_Function(ByVal USFType As Integer, ByVal X() As Double, ByRef Y() As Double)

        If USFType = 1 Then
            Y(1) = (X(1) + X(2))
        End If
        If USFType = 2 Then
            Y(1) = (X(1) - X(2))
        End If
        If USFType = 3 Then
            Y(1) = (X(1) * X(2))
        End If
        If USFType = 4 Then
            Y(1) = (X(1) / X(2))
        End If

        If USFType = 5 Then
            ' Computes X1^X2 as exp(X2*ln X1), so it gives a real result only for X1 > 0.
            Y(1) = (Math.Exp(X(2) * Math.Log(X(1))))
        End If
        If USFType = 6 Then
            Y(1) = (X(1) * X(1))
        End If
        If USFType = 7 Then
            Y(1) = (X(1) * X(1) * X(1))
        End If
        If USFType = 8 Then
            Y(1) = (Math.Sqrt(X(1)))
        End If
        If USFType = 9 Then
            Y(1) = (Math.Abs(X(1)))
        End If
        If USFType = 10 Then
            Y(1) = (Math.Exp(X(1)))
        End If
        If USFType = 11 Then
            Y(1) = (Math.Log(X(1)))
        End If
        If USFType = 12 Then
            Y(1) = (Math.Sin(X(1)))
        End If
        If USFType = 13 Then
            Y(1) = (Math.Cos(X(1)))
        End If
        If USFType = 14 Then
            Y(1) = (Math.Tan(X(1)))
        End If
        If USFType = 15 Then
            ' Arcsine as atan(x/sqrt(1-x²)). For x=0.5 this is atan(0.5/0.866) = atan(0.577) =
            ' 0.5236, which is π/6. At x=±1 the division gives ±Infinity and atan returns ±π/2.
            Y(1) = (Math.Atan(X(1) / Math.Sqrt(1 - X(1) * X(1))))
        End If
        If USFType = 16 Then
            ' Arccosine as π/2 minus the arcsine, with 2*atan(1)=π/2. For x=0.5 this gives -0.5236
            ' + 1.5708 = 1.0472, which is π/3.
            Y(1) = (Math.Atan(-X(1) / Math.Sqrt(1 - X(1) * X(1))) + 2 * Math.Atan(1))
        End If
        If USFType = 17 Then
            Y(1) = (Math.Atan(X(1)))
        End If
        If USFType = 18 Then
            Y(1) = (X(1) * X(2))
            Y(2) = (X(3) * X(4))
        End If
        If USFType = 19 Then
            Y(1) = (X(1) * X(2))
            Y(2) = (X(3) * X(4))
            Y(3) = (X(5) * X(6))
        End If
    End Sub
    ''' <summary>
    ''' Sets only SavingMessage; the arrays stay unallocated until init or load runs.
    ''' </summary>
    Sub New()
        SavingMessage = True

    End Sub
End Class
