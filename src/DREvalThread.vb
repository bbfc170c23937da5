''' <summary>
''' Evaluates one slice of the rows of a simulation matrix against a data-record model held in DR1,
''' so that several instances can each work on their own part. The constructor loads the model from
''' a file and, through Initialize, maps each model parameter to a column of a semicolon-separated
''' header. The caller then sets FirstRecord and LastRecord, fills StringVector with the input rows
''' and calls Evaluate. Evaluate overwrites each row in place with a result line, and any exception
''' it hits is kept in EvalError instead of being thrown.
''' </summary>
Public Class DREvalThread
    Private DR1 As New DataRec
    Private DRAppFile As String
    ''' <summary>
    ''' Before Evaluate this holds the input rows at indices 1 to RecordCount, and afterwards the
    ''' result lines at the same indices; index 0 is not read.
    ''' </summary>
    Public StringVector() As String
    ''' <summary>
    ''' These are the global numbers of the slice's first and last row; they only feed RecordCount
    ''' and the row number written into each result.
    ''' </summary>
    Public FirstRecord As Integer
    Public LastRecord As Integer
    Private _InputNameString As String
    Private _RecordCount As Integer
    Private _ThreadIndex As Integer
    Private _anteil As Integer
    Private success As Boolean
    Public result As Double
    ' The error that stopped Evaluate, for the caller to report after Join.
    Public EvalError As Exception
    Private InputParameter() As Parameter
    Private ColumnPointer() As Integer


    Public Structure Parameter
        Public Min As Double
        Public Max As Double
        Public RelError As Double
        Public AbsError As Double
    End Structure


    Public Sub New(ByVal Threadindex As Integer, ByVal DRFile As String, ByVal InputNameString As String, ByVal anteil As Integer)
        _ThreadIndex = Threadindex
        ' The count is stored one higher because StringVector is later allocated with this value
        ' as its upper bound.
        _anteil = anteil + 1
        DRAppFile = DRFile
        _InputNameString = InputNameString

        success = Initialize()
    End Sub

    Public ReadOnly Property RecordCount() As Integer
        Get 'Anzahl der Zeilen der SimulationsMatrix
            ' The count is recomputed on every read, so FirstRecord 101 and LastRecord 150 give 50
            ' rows.
            _RecordCount = LastRecord - FirstRecord + 1
            RecordCount = _RecordCount
        End Get
    End Property

    Private Function Initialize() As Boolean   ' ermittel die Spaltenzahl Zeier und Spaltennamen der Simulationsmatrix
        Try
            Dim j As Integer
            Dim k As Integer
            Dim InputName As String
            Dim NameVektor() As String
            Dim zaehler As Integer

            DR1.LoadDataRecAppCompact(DRAppFile)

            ' The arrays are 1-based to match the model's parameter numbering, so element 0 stays
            ' unused.
            ReDim InputParameter(DR1.ParameterCount)
            For k = 1 To DR1.ParameterCount
                With InputParameter(k)
                    .Min = DR1.Parameters(k).Min
                    .Max = DR1.Parameters(k).Max
                    .RelError = DR1.RelativeModelAccuracy(k)
                    .AbsError = DR1.AbsoluteModelAccuracy(k)
                End With
            Next k

            ' The header is split on semicolons, the same separator that Evaluate uses for the
            ' data rows.
            NameVektor = _InputNameString.Split(";"c)
            ReDim ColumnPointer(DR1.ParameterCount)

            For k = 1 To DR1.ParameterCount
                InputName = DR1.Parameters(k).Name
                ColumnPointer(k) = -1
                zaehler = 0
                ' Every column is scanned so that duplicates can be counted; with the header
                ' A;B;C, a parameter named B gets column 1.
                For j = 0 To NameVektor.GetUpperBound(0)
                    If NameVektor(j) = InputName Then
                        ColumnPointer(k) = j
                        zaehler = zaehler + 1
                    End If
                Next j
                If zaehler > 1 Then
                    MsgBox("Multiple occurence of column name:  " + InputName)
                    ' Exit Function returns the default False here, so a name problem leaves
                    ' StringVector unallocated.
                    Exit Function
                End If
                If ColumnPointer(k) < 0 Then
                    MsgBox("Input not found in file:  " + InputName)
                    Exit Function
                End If
            Next k

            ReDim StringVector(_anteil)
            Return True

        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Public Sub Evaluate()
        Try
            Dim i As Integer
            Dim k As Integer
            Dim InputHead As String
            Dim InputString() As String
            Dim DataString As String

            With DR1
                For i = 1 To RecordCount
                    ' Each value is picked through ColumnPointer, so a row's column order follows
                    ' the header, not the model.
                    InputString = StringVector(i).Split(";"c)

                    For k = 1 To .ParameterCount  ' schleife über alle spalten der tabelle
                        .InPut(k) = InputString(ColumnPointer(k))
                    Next k

                    .EvalF()

                    ' The first field is the global record number: with FirstRecord 101, row i = 1
                    ' is written as 101.
                    DataString = CStr(i + FirstRecord - 1) + ";"

                    For k = 1 To .ParameterCount
                        InputHead = ""
                        ' A non-numeric input cell is written as an empty field, even though it
                        ' was still passed to the model above.
                        If IsNumeric(InputString(ColumnPointer(k))) = True Then
                            InputHead = InputString(ColumnPointer(k))
                        End If
                        DataString = DataString + InputHead + ";"
                        DataString = DataString + CStr(.OutPut(k)) + ";"
                    Next k

                    DataString = DataString + CStr(.ValueIncompleteCount) + ";"
                    DataString = DataString + CStr(.Iterations) + ";"
                    DataString = DataString + CStr(.deltarel) + ";"
                    DataString = DataString + CStr(.PCA_MaximumNumberIterations) + ";"
                    DataString = DataString + CStr(.PCA_ReconstructionAccuracy)
                    ' The result line replaces the input row in the same slot, so the original
                    ' input row is gone afterwards.
                    StringVector(i) = DataString
                Next i ' für die Zeile(n) der Simulationsmatrix
            End With 'DR1

        Catch ex As Exception
            EvalError = ex
        End Try
    End Sub
End Class
