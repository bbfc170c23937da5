Imports Accord
Imports Accord.Statistics
Imports Accord.Statistics.Analysis
Imports System.IO


Partial Public Class DataRec

    Structure Parameter
        Dim Name As String       'Name of Parameter
        Dim Min As Double        'Minimum of raw data
        Dim Max As Double        'Max of raw date
        Dim Mean As Double       'Mean of all valid data
        Dim StdDev As Double     'Standard deviation of all valid data
        Dim CompleteCount As Integer
    End Structure

    'global variables
    Public PCA1 As PrincipalComponentAnalysis
    Public X2PC_UserModule As NNUserModule
    Public PC2X_UserModule As NNUserModule
    Public net1 As NNToolNet

    'Original data:     prepared for numerical operations!!

    Public RawData(,) As String          'Original Data in Strings, missing values are at least not parsed as numerals
    ''' <summary>
    ''' Filled by Analyse, with NaN for every non-numeric cell.
    ''' </summary>
    Dim RawDataNum(,) As Double          'Original Data in Numbers, missing values are "NaN", non-numerical values of parameters are "NaN"
    Public Parameters() As Parameter     'list of Names and statistics of Parameters (non-numerical values of parameters - may occur - are not treated!)
    Public ParameterCount As Integer     'Parameter number
    Public RawDataLinesCount As Integer  'Number of data samples (lines of the excel table)
    Public CorrMatrix As Double(,)       'correlation matrix as created by the Function CreateCorrMatrix
    Public EV_PerCentage As Integer      'EigenValue limit
    ''' <summary>
    ''' After DetermineDegreesOfFreedom this is at most ParameterCount - 1.
    ''' </summary>
    Public DegFreedom As Integer         'number of principle components
    'components of principal components analysis


    ' working with DataRec:


    Public InPut() As String           'Input for calculation out of Parameters and compressed Parameters
    Public OutPut() As String          'Result of calculation   (and afterwards of any trial of compression) 
    ''' <summary>
    ''' Holds numbers as strings; "" marks a record that could not be compressed.
    ''' </summary>
    Public PCValue() As String        'ReducedData: a state of the model, expanded to the original parameters
    Public Path As String
    Public Application As String

    'User interface properties (to set!)
    Public PCA_MaximumNumberIterations As Integer = 1000          'default value
    Public PCA_ReconstructionAccuracy As Double = 0.001           'default value
    Public PCA_SetDegreesOfFreedom As Integer                     'default
    Public NN_MaxInnerNodes As Integer = 8                        'default value
    Public NN_MaxLearnSteps As Integer = 500                      'default value
    Public NN_TestSetShare As Integer = 5                         'default value
    Public NN_TestSetMode As Integer = 3                          'default (uniform distribution test set data)
    Public NN_CrossValMode As Integer = 3                         'default
    Public NN_CrossValNfold As Integer = 5                        'default
    Public NN_InitialWeightsMode As Integer = 0                   'default
    Public NN_MultiThreading As Boolean                           'false as default

    'Accuracies of the models: relative and absolute concerning values of Parameter
    Public RelativeModelAccuracy() As Double
    Public AbsoluteModelAccuracy() As Double
    'state vector is changing during iterations in the function Evaluate I() and Evaluate 1()
    Public ValueIncomplete() As Boolean 'status of iterations: value incomplete  
    Public ValueCompleteCount As Integer  'number of nodes with valid entries
    Public ValueIncompleteCount As Integer  'number of nodes with arbitrary entries (not missing!)

    Public Iterations As Integer            'iterations used for Eval I(): compression 
    Public deltarel As Double               'rel. change of PCValues in Eval () iterations


    Public NN_Patfilename As String        'filename, PCA_Filename and NodeCorr_Filename are fixed values, not set by the user 
    Public DataRec_Filename As String
    ''' <summary>
    ''' By the code, True means field 0 of every line, header included, is skipped.
    ''' </summary>
    Public RecordIdent As Boolean = False  'Copy of  "Firstline contains NodeNames" in Console.vb
    ''' <summary>
    ''' Only OpenPatfile and EvalF clear it on entry. Other methods set it only on failure, so an
    ''' earlier message can remain.
    ''' </summary>
    Public ErrorMessage As String          'Set in case of any error, Set to "" befor any operations

    Public Net1_Filename As String
    Public Precision_Filename As String


    ''' <summary>
    ''' 1-based like Parameters, with index 0 unused except EigenValuesCumulative(0) = 0.
    ''' </summary>
    Public EigenValues() As Double           'list of eigenvalues of PCA (decreasing order)
    Public EigenValuesRel() As Double         'list of eigenvaleus in percent
    Public EigenValuesCumulative() As Double  'first 0 then EigenValueRel cumulative
    Public EigenValuesOriginal() As Double    'original EigenValues 

    ''' <summary>
    ''' If the net cannot be created, the error is shown and net1 stays Nothing.
    ''' </summary>
    Public Sub New()
        Try
            net1 = New NNToolNet()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the file name without directory and extension. Example: for "C:\data\run1.csv" the
    ''' last "\" is at 1-based position 8 and LastIndexOf(".") gives 0-based 12. Their difference is
    ''' the name length, so Mid(filen, 9, 4) = "run1". Without a "." the result is "".
    ''' </summary>
    Public Shared Function appfile(filen As String) As String
        Dim i As Integer
        Dim j As Integer

        appfile = ""
        Try
            i = InStr(1, filen.Replace("/", "\"), "\")
            Do While i > 0
                j = i
                i = InStr(i + 1, filen.Replace("/", "\"), "\")
                'i=1 if "\" at the beginning if i=o no char "\"
            Loop
            i = filen.LastIndexOf("."c) - j
            appfile = ""
            If i >= 0 Then
                'path is not considered
                'extension is not considered
                appfile = Mid(filen, j + 1, i)
            End If
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Returns everything before the last "\" or "/". Example: "C:\data\run1.csv" gives "C:\data", and a
    ''' name without "\" gives "".
    ''' </summary>
    Public Shared Function pathfile(filen As String) As String
        Dim i As Integer
        Dim j As Integer
        i = 1
        Do While i > 0
            j = i
            i = InStr(i + 1, filen.Replace("/", "\"), "\")
            'i=1 if "\" at the beginning if i=o no char "\"
        Loop
        pathfile = Left(filen, j - 1)
    End Function

    ''' <summary>
    ''' The file is read twice: once to count lines and take the header, once to fill RawData.
    ''' Fields are split on ";" only, with no quote handling.
    ''' </summary>
    Public Function OpenPatfile(Filename As String) As Boolean

        'Load Pattern file, create structures and compute statistics values

        Try
            ErrorMessage = "" 'default
            Path = pathfile(Filename)
            Dim sSource As String
            Dim arSource() As String
            Dim i As Integer
            Dim j As Integer


            'open file
            Dim myStream0 As New StreamReader(Filename)


            'first line contains the parameter names or numbers
            sSource = myStream0.ReadLine
            'numbers of data samples       

            i = 0
            j = 0
            ' Counts the lines after the header up to the last non-empty one, so trailing empty
            ' lines are not taken as data rows.
            Do
                j = j + 1
                If myStream0.ReadLine() <> "" Then i = j
            Loop Until (myStream0.EndOfStream)
            myStream0.Close()
            arSource = sSource.Split(";")
            If RecordIdent Then
                ' With RecordIdent the first field is skipped. Example: the header "ID;A;B" has
                ' upper bound 2, giving ParameterCount 2 with names A and B.
                ParameterCount = arSource.GetUpperBound(0)
            Else
                ParameterCount = arSource.GetUpperBound(0) + 1
            End If

            RawDataLinesCount = i

            ' All data arrays are 1-based, so row 0 and column 0 stay unused.
            ReDim RawData(RawDataLinesCount, ParameterCount)
            ReDim RawDataNum(RawDataLinesCount, ParameterCount)
            ReDim Parameters(ParameterCount)


            'Read Parameterlist
            If RecordIdent Then
                For i = 1 To ParameterCount
                    Parameters(i).Name = arSource(i)
                Next
            Else
                For i = 1 To ParameterCount
                    Parameters(i).Name = arSource(i - 1)
                Next
            End If

            myStream0.Close()

            'open file
            Using myStream As New StreamReader(Filename)
            sSource = myStream.ReadLine

            'Read data
            For i = 1 To RawDataLinesCount
                arSource = myStream.ReadLine().Split(";")
                If RecordIdent Then
                    For j = 1 To ParameterCount
                        ' A line with fewer fields than the header raises an exception, which ends
                        ' up in ErrorMessage.
                        RawData(i, j) = arSource(j)
                    Next
                Else
                    For j = 1 To ParameterCount
                        RawData(i, j) = arSource(j - 1)
                        'first column is the ignore column
                        If arSource(0) <> "" And Not IsNumeric(arSource(0)) Then
                            'no ignore column
                            ErrorMessage = "Nonnumerical Value in first Column" & " at " & "Data Record" & ":  " & i &
                                vbCrLf & vbCrLf & "Recommended Action: Set Ignore 1. Column!"
                            OpenPatfile = False
                            Exit Function
                        End If
                    Next
                End If
            Next

            myStream.Close()
            End Using
            Return True

        Catch ex As Exception
            ErrorMessage = ex.Message
            Return False
        End Try

    End Function

    Public Function Analyse() As Boolean

        'Statistcs

        Try

            Dim i As Integer
            Dim j As Integer
            Dim r As String
            Dim it As Double

            For j = 1 To ParameterCount

                With Parameters(j)
                    ' These start values ensure the first numeric entry sets both Min and Max.
                    .Min = Double.MaxValue
                    .Max = Double.MinValue
                    .Mean = 0

                    For i = 1 To RawDataLinesCount
                        r = RawData(i, j)
                        If IsNumeric(r) Then
                            it = CDbl(r)
                            RawDataNum(i, j) = it  'cdbl can't act on NaN
                            .CompleteCount += 1
                            If it < .Min Then .Min = it
                            If it > .Max Then .Max = it
                            .Mean += it
                        Else
                            ' Non-numeric cells, including empty ones, are stored as NaN.
                            RawDataNum(i, j) = Double.NaN
                        End If
                    Next
                    ' For a column with no numeric entry this is 0/0, and Mean becomes NaN.
                    .Mean /= .CompleteCount
                End With
            Next

            For j = 1 To ParameterCount
                With Parameters(j)
                    .StdDev = 0
                    For i = 1 To RawDataLinesCount
                        r = RawData(i, j)
                        If IsNumeric(r) Then
                            it = CDbl(RawData(i, j))
                            .StdDev += (it - .Mean) ^ 2

                        End If
                    Next
                    ' Sample standard deviation with divisor n - 1. Example: 2, 4, 6 give Mean 4
                    ' and squared deviations summing to 8; 8 / 2 = 4, so StdDev is 2. A single
                    ' numeric entry gives a zero divisor.
                    .StdDev = Math.Sqrt(.StdDev / (.CompleteCount - 1))
                End With

            Next
            Return True

        Catch ex As Exception
            Analyse = False
            ErrorMessage = ex.Message
            Return Analyse
        End Try

    End Function

    ''' <summary>
    ''' Requires Analyse to have run first, because deviations are taken from Parameters(j).Mean.
    ''' The result is 0-based, CorrMatrix(j - 1, k - 1) for parameters j and k, symmetric with 1 on
    ''' the diagonal.
    ''' </summary>
    Public Function CreateCorrMatrix() As Boolean

        Try
            'create correlation matrix (parameters Para_1 ... Para_numpar-1; rec[i,numpar]=cor[numpar-1])

            Dim i, j, k, counter, nodpairs, tenth, xp As Integer
            Dim x1, x2, mean1, mean2, rfact1, rfact2, rfact12 As Double
            Dim pr As ProgressForm = New ProgressForm
            pr.Button1.Visible = False
            pr.Show()

            pr.Text = MainModule.All_Labels(2532, MainModule.Language) 'calculate correlation matrix

            Dim Rec(RawDataLinesCount, ParameterCount) As Double
            'value of the data records as numerals (-infinity values!)
            ReDim CorrMatrix(ParameterCount - 1, ParameterCount - 1)
            'correlation matrix for the statistic PCAnalysis

            For i = 1 To RawDataLinesCount
                For j = 1 To ParameterCount
                    If IsNumeric(RawData(i, j)) Then
                        Rec(i, j) = CDbl(RawData(i, j))
                    Else
                        Rec(i, j) = Double.NaN
                    End If
                Next
            Next

            ' Number of off-diagonal pairs, e.g. 4950 for 100 parameters. The progress bar is
            ' updated every 10, 100 or 1000 pairs depending on this count.
            nodpairs = ParameterCount * (ParameterCount - 1) \ 2
            'check progress of progress bar every tenth
            tenth = 10
            If nodpairs > 5000 Then tenth = 100
            If nodpairs > 50000 Then tenth = 1000
            counter = 0

            'calculate correlation matrix
            For j = 1 To ParameterCount
                CorrMatrix(j - 1, j - 1) = 1
                For k = j + 1 To ParameterCount
                    i = 0
                    rfact1 = 0
                    rfact2 = 0
                    rfact12 = 0
                    For p = 1 To RawDataLinesCount
                        If (Not Double.IsNaN(Rec(p, j))) And (Not Double.IsNaN(Rec(p, k))) Then
                            i = i + 1
                            x1 = Rec(p, j)
                            x2 = Rec(p, k)
                            mean1 = x1 - Parameters(j).Mean            'mean1, mean2: deviation from mean
                            mean2 = x2 - Parameters(k).Mean
                            rfact1 = rfact1 + mean1 * mean1      'root, rfact1 as product of deviations from mean 
                            rfact2 = rfact2 + mean2 * mean2      'root, rfact2 as product of deviations from mean
                            rfact12 = rfact12 + mean1 * mean2    'mean product of deviations from mean
                        End If
                    Next
                    ' Pearson correlation over the rows where both values are numeric. The values
                    ' are centred on the means from Analyse, taken over each column's own valid
                    ' rows. A constant column or a pair without common rows gives 0/0, i.e. NaN.
                    CorrMatrix(j - 1, k - 1) = rfact12 / Math.Sqrt(rfact1 * rfact2)
                    CorrMatrix(k - 1, j - 1) = CorrMatrix(j - 1, k - 1)
                    counter = counter + 1
                    If counter Mod tenth = 0 Then
                        ' counter never exceeds nodpairs, so the value stays within 0..100.
                        xp = 100 * counter \ nodpairs
                        pr.ProgressBar1.Value = xp
                        pr.Refresh()
                        ' Lets the form repaint during the long loop. Other UI events can also run
                        ' at this point.
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next
            Next
            pr.Close()
            Return True

        Catch ex As Exception
            CreateCorrMatrix = False
            ErrorMessage = ex.Message
            Return CreateCorrMatrix
        End Try

    End Function


    Public Function CreatePCA() As Boolean

        'PCACalculationButton.Click

        Try
            Dim j As Integer
            Dim sumEV As Double

            'initialize
            Dim MyData(1, 1) As Double
            MyData(0, 0) = 5 : MyData(0, 1) = 2 : MyData(1, 0) = 1.2 : MyData(1, 1) = 1.1
            'just in order to get type line: rline = rrecline0[i]; Me.PCA1!!
            PCA1 = New PrincipalComponentAnalysis(MyData)

            Dim iMean(ParameterCount - 1) As Double
            Dim iStdDev(ParameterCount - 1) As Double

            'CorrMatrix(,) as global variable filled with eachother data

            For j = 1 To ParameterCount
                iMean(j - 1) = Parameters(j).Mean
                iStdDev(j - 1) = Parameters(j).StdDev
            Next

            ' Means, standard deviations and the correlation matrix are 0-based here, while
            ' Parameters is 1-based.
            PCA1 = PrincipalComponentAnalysis.FromCorrelationMatrix(iMean, iStdDev, CorrMatrix)


            PCA1.Compute()

            ReDim EigenValues(ParameterCount)
            ReDim EigenValuesRel(ParameterCount)
            ReDim EigenValuesCumulative(ParameterCount)
            ReDim EigenValuesOriginal(ParameterCount)

            sumEV = 0
            For j = 1 To ParameterCount
                ' Absolute values are used, so a negative eigenvalue still counts toward the total
                ' by its magnitude. Such a value is possible for a correlation matrix built from
                ' pairwise complete rows. EigenValuesOriginal keeps the sign.
                EigenValues(j) = Math.Abs(PCA1.Eigenvalues(j - 1))
                EigenValuesOriginal(j) = PCA1.Eigenvalues(j - 1)
                sumEV += EigenValues(j)
            Next

            EigenValuesCumulative(0) = 0
            For j = 1 To ParameterCount
                ' Example: eigenvalues 2, 1, 1 give EigenValuesRel 50, 25, 25 and
                ' EigenValuesCumulative 0, 50, 75, 100.
                EigenValuesRel(j) = 100 * EigenValues(j) / sumEV
                EigenValuesCumulative(j) = EigenValuesCumulative(j - 1) + EigenValuesRel(j)
            Next

            Return True

        Catch ex As Exception
            CreatePCA = False
            ErrorMessage = ex.Message
            Return CreatePCA
        End Try

    End Function

    Public Function DetermineDegreesOfFreedom(PerCentage As Integer) As Boolean

        Try
            Dim j As Integer
            Dim sumEV, SumEV1 As Double

            EV_PerCentage = PerCentage
            ' Stays at ParameterCount when the limit is never exceeded, e.g. for PerCentage 100 or
            ' more, and the cap below then lowers it.
            DegFreedom = ParameterCount

            sumEV = 0
            For j = 0 To ParameterCount - 1
                sumEV += Math.Abs(PCA1.Eigenvalues(j))
            Next
            SumEV1 = sumEV * PerCentage / 100  'in Per cent of whole variance
            sumEV = 0
            For j = 0 To ParameterCount - 1
                sumEV += Math.Abs(PCA1.Eigenvalues(j))
                ' Picks the smallest component count whose cumulative absolute eigenvalue sum
                ' strictly exceeds PerCentage percent of the total. Example: eigenvalues 2, 1, 1
                ' and 60 percent give a limit of 2.4. The sum 2 does not exceed it and 3 does, so
                ' DegFreedom = 2.
                If sumEV > SumEV1 Then
                    DegFreedom = j + 1
                    Exit For
                End If
            Next

            ' A positive user setting overrides the eigenvalue rule but is still capped below.
            If PCA_SetDegreesOfFreedom > 0 Then
                DegFreedom = PCA_SetDegreesOfFreedom
            End If
            ' At least one more parameter than components is kept. The eval routines need
            ' ValueCompleteCount >= DegFreedom + 1.
            If DegFreedom > (ParameterCount - 1) Then
                DegFreedom = ParameterCount - 1
            End If

            ' The working arrays are sized here, so this must run before any Eval routine or
            ' ExpandData when the model is built from a table.
            ReDim InPut(ParameterCount)
            ReDim OutPut(ParameterCount)
            ReDim PCValue(DegFreedom)
            ReDim ValueIncomplete(ParameterCount)
            Return True

        Catch ex As Exception
            DetermineDegreesOfFreedom = False
            ErrorMessage = ex.Message
            Return DetermineDegreesOfFreedom
        End Try

    End Function

    Public Function Trafo_X2PC() As Boolean
        Try
            'conversion of original data to principle components: LinX2PC

            Dim j, k As Integer
            Dim s As String
            Dim sumLin As Double
            Dim LinCoeff(,) As Double 'coefficients (DegFreedom*ParameterCount) for conversion to PCs
            Dim LinStdDev() As Double 'PC standard deviations in the reference/training set
            Dim LinShift() As Double 'SubtractMean, Linear shift coefficients: corresponding to mean values of standardized principal components: 

            ReDim LinCoeff(DegFreedom, ParameterCount)
            ReDim LinShift(DegFreedom)
            ReDim LinStdDev(DegFreedom)  'not used

            'calculate linear formulas for conversion to PCs
            'linear coefficients in PCA1.component matrix

            'write in user module
            X2PC_UserModule = New NNUserModule()
            For j = 1 To DegFreedom
                s = ""
                For k = 1 To ParameterCount
                    ' PCA1 was built from the correlation matrix, so its loadings act on
                    ' standardized values (x - Mean) / StdDev. Dividing by StdDev folds that
                    ' scaling into the coefficient, and LinShift below folds in the mean. Example:
                    ' loading 0.8 and StdDev 2 give 0.4.
                    LinCoeff(j, k) = (PCA1.ComponentMatrix(k - 1, j - 1) / Parameters(k).StdDev)
                    s = s + Format(LinCoeff(j, k), "0.00000") + "   "
                Next
            Next
            'linear offsets are added to the coefficients LinCoeff(j, 0)

            'linear formulas for conversion from PCs to original variables
            For j = 1 To DegFreedom
                'space changed: Paralin <-> PrincipalComp
                sumLin = 0
                For k = 1 To ParameterCount
                    sumLin = sumLin + LinCoeff(j, k) * Parameters(k).Mean
                Next
                ' With the coefficient above and Mean 10 the shift is -4, so x = 15 maps to 0.4 *
                ' 15 - 4 = 2, the same as 0.8 * (15 - 10) / 2.
                LinShift(j) = -sumLin
            Next

            With X2PC_UserModule
                .InputCount = ParameterCount
                .OutputCount = DegFreedom
                .init()
                .USFType = 0
                For j = 1 To ParameterCount
                    .ParameterNames(j) = Parameters(j).Name
                    .NNMin(j) = Parameters(j).Min
                    .NNMax(j) = Parameters(j).Max
                Next
                For j = 1 To DegFreedom
                    .ParameterNames(j + ParameterCount) = "PC_" & j
                Next
                For j = 1 To DegFreedom
                    ' Column 0 of Connection carries the constant offset, and columns
                    ' 1..ParameterCount carry the per-parameter coefficients.
                    .Connection(j, 0) = LinShift(j)
                    For k = 1 To ParameterCount
                        .Connection(j, k) = LinCoeff(j, k)
                    Next
                Next
                .path = Path
                ' The suffixes keep the two modules apart under the same Path. LoadDataRecApp
                ' reads them back as "<applicationname>.mod" from the directory of the .DataRec
                ' file.
                .applicationname = Application & "_X2PC" 'both in one matrix: do this for both Module otherwise exception!
                .SavingMessage = False  'is set to false!
                .save()
            End With
            Return True
        Catch ex As Exception
            Trafo_X2PC = False
            ErrorMessage = ex.Message
            Return Trafo_X2PC
        End Try
    End Function

    Public Function Trafo_PC2X() As Boolean
        Try
            'conversion of principle components to original data: LinPC2X
            Dim j, k As Integer
            Dim s As String
            Dim LinCoeff(,) As Double 'coefficients (DegFreedom*ParameterCount) for conversion to PCs
            Dim LinShift() As Double 'SubtractMean, Linear shift coefficients: corresponding to mean values of principal components: 
            ReDim LinCoeff(ParameterCount, DegFreedom)
            ReDim LinShift(ParameterCount)

            'write to user module
            PC2X_UserModule = New NNUserModule()
            For j = 1 To ParameterCount
                s = ""
                For k = 1 To DegFreedom
                    ' Inverse direction: x_j = Mean_j + sum over k of loading(j, k) * StdDev_j *
                    ' PC_k. With only DegFreedom components this is a projection, so a compressed
                    ' record generally does not expand back to its original values. Example: Mean
                    ' 10, StdDev 2, loading 0.8 and PC 2 give 10 + 1.6 * 2 = 13.2.
                    LinCoeff(j, k) = (PCA1.ComponentMatrix(j - 1, k - 1) * Parameters(j).StdDev)
                    s = s + Format(LinCoeff(j, k), "0.00000") + "   "
                Next
            Next
            'linear offsets are added to the factors LinCoeff(j,0)
            'linear formulas for conversion from PCs to original variables
            For j = 1 To ParameterCount
                'space changed: xf/Value-> x
                LinShift(j) = Parameters(j).Mean
            Next

            'Writing in Usermodule
            With PC2X_UserModule
                .InputCount = DegFreedom
                .OutputCount = ParameterCount
                .init()
                .USFType = 0
                For j = 1 To DegFreedom
                    .ParameterNames(j) = "PC_" & j
                Next
                For j = 1 To ParameterCount
                    .ParameterNames(j + DegFreedom) = Parameters(j).Name
                    .NNMin(j + DegFreedom) = Parameters(j).Min
                    .NNMax(j + DegFreedom) = Parameters(j).Max
                Next
                'Writing Linear Transformation Coefficients in the Matrix
                For j = 1 To ParameterCount
                    ' Column 0 holds the parameter mean as offset, and columns 1..DegFreedom hold
                    ' the loadings scaled by StdDev.
                    .Connection(j, 0) = LinShift(j)
                    For k = 1 To DegFreedom
                        .Connection(j, k) = LinCoeff(j, k)
                    Next
                Next
                .path = Path

                .applicationname = Application & "_PC2X"
                .SavingMessage = False
                .save()

            End With
            Return True
        Catch ex As Exception
            Trafo_PC2X = False
            ErrorMessage = ex.Message
            Return Trafo_PC2X
        End Try
    End Function

    ''' <summary>
    ''' One linear pass: InPut is compressed to PCValue by the X2PC module and expanded again to
    ''' OutPut by the PC2X module, so it works from the loaded .mod modules alone.
    ''' </summary>
    Private Sub EvalLin0()
        X2PC_UserModule.nnfunction(InPut, PCValue)
        PC2X_UserModule.nnfunction(PCValue, OutPut)
    End Sub

    Public Sub EvalLin()

        'LinEvalButton.click and Expand value
        'Expand value in the data set for the network training (Degfreedom +1 continuous values)
        'Check on great differences
        'Iterative variant with thousand parameters

        Dim j, i As Integer
        Dim PCValue2(), PCValue1() As Double 'PrincipalComponent Value as double values
        Dim PCLen As Double 'Length of the vector of PCvalues in the reduced set of variables
        Dim PCLen0 As Double 'Length of the vector of PCvalues in the actual iteration
        Dim DiffLen As Double 'Delta-Value numerator for the break of the iteration loop 
        Dim EigenvaluesDelta As Double = Me.PCA_ReconstructionAccuracy 'limit for break of printing out deviations of length of vector of eigenvalue


        Iterations = 0
        deltarel = 0

        ReDim PCValue1(DegFreedom)
        ReDim PCValue2(DegFreedom)

        'recalculate after each parameter a change in ValueMissing
        ValueIncompleteCount = 0
        ' A non-numeric entry is flagged and seeded with the parameter mean as the starting guess
        ' for the iteration.
        For j = 1 To ParameterCount
            'use text box vaulues in order to check if it's a number, CDbl() is slow!!!
            If Not IsNumeric(InPut(j)) Then
                ValueIncomplete(j) = True
                InPut(j) = Parameters(j).Mean
                ValueIncompleteCount += 1
            Else
                ValueIncomplete(j) = False
            End If
            'Incomplete = true --> iteration
        Next
        ValueCompleteCount = ParameterCount - ValueIncompleteCount

        ' Fewer than DegFreedom + 1 known values cannot fix the components, so PCValue and OutPut
        ' are cleared to "" and nothing is computed. The caller sees empty strings, not an error.
        If ValueCompleteCount < DegFreedom + 1 Then
            For j = 1 To DegFreedom
                PCValue(j) = ""
            Next
            For j = 1 To ParameterCount
                'values in table
                OutPut(j) = ""
            Next
            Exit Sub
        End If

        If ValueCompleteCount = ParameterCount Then
            EvalLin0()
        Else
            ' This first pass, run with the mean-seeded guesses, gives the start vector PCValue1.
            EvalLin0()

            PCLen = 0
            For j = 1 To DegFreedom
                PCValue1(j) = PCValue(j)
                PCLen = PCLen + (PCValue1(j) * PCValue1(j))
            Next
            PCLen = Math.Sqrt(PCLen)  'length of possibly smaller vector

            'iterative evaluation of the missing values out of the compressed values
            For i = 1 To PCA_MaximumNumberIterations
                For j = 1 To ParameterCount
                    ' Only flagged entries take the reconstructed values from the last pass. This
                    ' loop never changes known inputs.
                    If ValueIncomplete(j) Then InPut(j) = OutPut(j)
                Next
                EvalLin0()  'catch negative eigenvalues.

                PCLen0 = 0
                For j = 1 To DegFreedom
                    PCValue2(j) = PCValue(j)
                    PCLen0 = PCLen0 + (PCValue2(j) * PCValue2(j))
                Next
                PCLen0 = Math.Sqrt(PCLen0) 'length of actual vector
                DiffLen = 0

                For j = 1 To DegFreedom
                    DiffLen = DiffLen + (PCValue1(j) - PCValue2(j)) ^ 2
                Next
                DiffLen = Math.Sqrt(DiffLen)
                ' Relative step of the component vector: |old - new| / |new|. Example: old (1, 0)
                ' and new (1.0005, 0) give about 0.0005, which stops the loop at the default limit
                ' 0.001. If the new vector has length 0, the quotient is NaN or infinite and never
                ' below the limit, so all PCA_MaximumNumberIterations passes run.
                deltarel = DiffLen / (PCLen0)

                For j = 1 To DegFreedom
                    PCValue1(j) = PCValue2(j)
                Next

                PCLen = PCLen0

                ' After the loop, Iterations equals PCA_MaximumNumberIterations when the limit was
                ' not reached. It stays 0 when every value was complete.
                Iterations = i

                If deltarel < EigenvaluesDelta Then Exit For
            Next i

        End If

    End Sub

    Public Sub Eval()

        'EvalButton.Click
        'Evaluate missing original values (reduced set) of one input file with many parameters an one output file with identical parameters
        'to the complete original set: the names of parameters in the original set are listed in the header of the inputfile (never more than 3000!!)
        'If only a limited number of parameters remains, the missing original values can be represented by a small number of reduced values
        'The evaluation is executed without physical or likelihood functions, from points of the reduced set to the original set by matricial linear transformations.
        '1. Calculate all values of the reduced set.
        '2. Calculate the values of the reduced set for the complete physical set
        'All values contained in the main entity, counted from ... (define)
        '3. Calculate the values of the reduced set for a first iteration
        'Use as input for iteration a number of parameters ... 
        '4. Draw the reduced set of values from the main set
        '5. Calculate out of the main parameter list the reduced list using "Function Expand"
        '6. Calculate the absolute or relative difference of each reduced value
        '7. Take the mean value of all relative differences. If the difference is smaller than a given limit
        '   (value can be set in the console) the iteration stops. Else the algorithm continues with a next iteration 
        'The expansion to the original values is calculated by matricial process, list of string-values Values have to be loaded to the main memory
        'Due to some missing values that appear in parameter combinations limited by min and max: If a value lies outside this range or is a
        'non-numerical quantitiy (incomplete), it is treated as a parameter, not to evaluate in a special iteration step, but its original value
        'must be known for evaluation of the missing parameters.
        Dim j, i As Integer
        Dim PCValue2(), PCValue1() As Double 'PrincipalComponent Value as double values
        Dim PCLen As Double 'Length of the vector of PCvalues in the reduced set of variables
        Dim PCLen0 As Double 'Length of the vector of PCvalues in the actual iteration
        Dim DiffLen As Double 'Delta-Value numerator for the break of the iteration loop 
        Dim EigenvaluesDelta As Double = Me.PCA_ReconstructionAccuracy 'limit for break of printing out deviations of length of vector of eigenvalue


        Iterations = 0
        deltarel = 0

        ReDim PCValue1(DegFreedom)
        ReDim PCValue2(DegFreedom)

        'recalculate after each parameter a change in ValueMissing
        ValueIncompleteCount = 0
        For j = 1 To ParameterCount
            'use text box vaulues in order to check if it's a number, CDbl() is slow!!!
            If Not IsNumeric(InPut(j)) Then
                ValueIncomplete(j) = True
                InPut(j) = Parameters(j).Mean
                ValueIncompleteCount += 1
            Else
                ValueIncomplete(j) = False
            End If
        Next
        ValueCompleteCount = ParameterCount - ValueIncompleteCount

        If ValueCompleteCount < DegFreedom + 1 Then
            For j = 1 To DegFreedom
                PCValue(j) = ""
            Next
            For j = 1 To ParameterCount
                'values in table
                OutPut(j) = ""
            Next
            Exit Sub
        End If

        If ValueCompleteCount = ParameterCount Then
            EvalLin0()
            ' Both branches end with NetEval, which overwrites OutPut with the network result.
            NetEval()
        Else
            EvalLin0()

            PCLen = 0
            For j = 1 To DegFreedom
                PCValue1(j) = PCValue(j)
                PCLen = PCLen + (PCValue1(j) * PCValue1(j))
            Next
            PCLen = Math.Sqrt(PCLen)  'length of possibly smaller vector

            'iterative evaluation of the missing values out of the compressed values
            For i = 1 To PCA_MaximumNumberIterations
                For j = 1 To ParameterCount
                    If ValueIncomplete(j) Then InPut(j) = OutPut(j)
                Next
                EvalLin0()  'catch negative eigenvalues.

                PCLen0 = 0
                For j = 1 To DegFreedom
                    PCValue2(j) = PCValue(j)
                    PCLen0 = PCLen0 + (PCValue2(j) * PCValue2(j))
                Next
                PCLen0 = Math.Sqrt(PCLen0) 'length of actual vector
                DiffLen = 0

                For j = 1 To DegFreedom
                    DiffLen = DiffLen + (PCValue1(j) - PCValue2(j)) ^ 2
                Next
                DiffLen = Math.Sqrt(DiffLen)
                deltarel = DiffLen / (PCLen0)

                For j = 1 To DegFreedom
                    PCValue1(j) = PCValue2(j)
                Next

                PCLen = PCLen0

                Iterations = i

                If deltarel < EigenvaluesDelta Then Exit For
            Next i

            ' Runs once after the iteration, on the last PCValue.
            NetEval()

        End If

    End Sub

    Public Function EvalF() As Boolean

        'Evaluate  missing original values (reduced set) of one input file with many parameters in a mode of as much as possible parameters
        'and one output file with identical parameters
        'to the complete original set: the names of parameters in the original set are listed in the header of the inputfile (never more than 3000!!)
        'If only a limited number of parameters remains, the missing original values can be represented by a small number of reduced values
        'The evaluation is executed without physical or likelihood functions, from points of the reduced set to the original set by matricial linear transformations.
        '1. Calculate all values of the reduced set.
        '2. Calculate the values of the reduced set for the complete physical set
        'All values contained in the main entity, counted from ... (define)
        '3. Calculate the values of the reduced set for a first iteration
        'Use as input for iteration a number of parameters ... 
        '4. Draw the reduced set of values from the main set
        '5. Calculate out of the main parameter list the reduced list using "Function Expand"
        '6. Calculate the absolute or relative difference of each reduced value
        '7. Take the mean value of all relative differences. If the difference is smaller than a given limit
        '   (value can be set in the console) the iteration stops. Else the algorithm continues with a next iteration 
        'The expansion to the original values is calculated by matricial process, list of string-values Values have to be loaded to the main memory
        'Due to some missing values that appear in parameter combinations limited by min and max: If a value lies outside this range or is a
        'non-numerical quantitiy (incomplete), it is treated as a parameter, not to evaluate in a special iteration step, but its original value
        'must be known for evaluation of the missing parameters.

        Try
            ErrorMessage = ""  'default
            Dim j, i As Integer
            Dim PCValue2(), PCValue1() As Double 'PrincipalComponent Value as double values
            Dim PCLen As Double 'Length of the vector of PCvalues in the reduced set of variables
            Dim PCLen0 As Double 'Length of the vector of PCvalues in the actual iteration
            Dim DiffLen As Double 'Delta-Value numerator for the break of the iteration loop 
            Dim EigenvaluesDelta As Double = Me.PCA_ReconstructionAccuracy 'limit for break of printing out deviations of length of vector of eigenvalue


            Iterations = 0
            deltarel = 0

            ReDim PCValue1(DegFreedom)
            ReDim PCValue2(DegFreedom)

            'recalculate after each parameter a change in ValueMissing
            ValueIncompleteCount = 0
            For j = 1 To ParameterCount
                'use text box vaulues in order to check if it's a number, CDbl() is slow!!!
                If Not IsNumeric(InPut(j)) Then
                    ValueIncomplete(j) = True
                    InPut(j) = Parameters(j).Mean
                    ValueIncompleteCount += 1
                Else
                    Dim p0 As Double
                    p0 = CDbl(InPut(j))
                    ' Unlike EvalLin and Eval, this also treats numeric values outside the
                    ' Min..Max seen in the table as incomplete and re-estimates them. Example:
                    ' with Min 0 and Max 10, an input of 12 is replaced by the mean and iterated.
                    If p0 < Parameters(j).Min Or p0 > Parameters(j).Max Then

                        ValueIncomplete(j) = True
                        InPut(j) = Parameters(j).Mean
                        ValueIncompleteCount += 1
                    Else
                        ValueIncomplete(j) = False
                    End If
                End If
            Next
            ValueCompleteCount = ParameterCount - ValueIncompleteCount

            If ValueCompleteCount < DegFreedom + 1 Then
                For j = 1 To DegFreedom
                    PCValue(j) = ""
                Next
                For j = 1 To ParameterCount
                    'values in table
                    OutPut(j) = ""
                Next
                ' Returns False with this message, where EvalLin and Eval exit silently.
                ErrorMessage = "Too many incomplete values in actual record!"
                Return False
            End If

            If ValueCompleteCount = ParameterCount Then
                EvalLin0()
                NetEval()
                Return True
            Else
                EvalLin0()

                PCLen = 0
                For j = 1 To DegFreedom
                    PCValue1(j) = PCValue(j)
                    PCLen = PCLen + (PCValue1(j) * PCValue1(j))
                Next
                PCLen = Math.Sqrt(PCLen)  'length of possibly smaller vector

                'iterative evaluation of the missing values out of the compressed values
                For i = 1 To PCA_MaximumNumberIterations
                    For j = 1 To ParameterCount
                        If ValueIncomplete(j) Then InPut(j) = OutPut(j)
                    Next
                    EvalLin0()  'catch negative eigenvalues.

                    PCLen0 = 0
                    For j = 1 To DegFreedom
                        PCValue2(j) = PCValue(j)
                        PCLen0 = PCLen0 + (PCValue2(j) * PCValue2(j))
                    Next
                    PCLen0 = Math.Sqrt(PCLen0) 'length of actual vector
                    DiffLen = 0

                    For j = 1 To DegFreedom
                        DiffLen = DiffLen + (PCValue1(j) - PCValue2(j)) ^ 2
                    Next
                    DiffLen = Math.Sqrt(DiffLen)
                    deltarel = DiffLen / (PCLen0)

                    For j = 1 To DegFreedom
                        PCValue1(j) = PCValue2(j)
                    Next

                    PCLen = PCLen0

                    Iterations = i

                    If deltarel < EigenvaluesDelta Then Exit For
                Next i

                NetEval()
                Return True
            End If
        Catch ex As Exception
            EvalF = False
            ErrorMessage = ex.Message
            Return EvalF
        End Try
        'for further details see: iterative procedue for Principal comp. analysis by T. Hastie
        '  link to google translator: http://translate.google.com/translate?hl=en&langpair=auto%7Cde&u=http://www.r-bloggers.com/principal-component-analysis-2/
    End Function

    Public Sub NetEval()


        Dim i As Integer
        With Me.net1
            For i = 1 To .InputCount
                ' Network inputs 1..InputCount are taken from PCValue, so the net's input count
                ' must not exceed DegFreedom.
                .NetInput(i) = PCValue(i)

            Next
            .NetEvalF()

            'the textboxes have the value 0 - if the value can't be calculated or is 
            'outside the limit value than the string value of textboxes remains ""
            For i = 1 To .OutputCount
                ' OutPut positions follow the net's output order. SetOutputs applies .Ausgang to
                ' the first ParameterCount columns of the pattern file, which ExpandData fills in
                ' Parameters order.
                OutPut(i) = .NetOutput(i)
            Next
        End With
    End Sub

    Public Function ExpandData() As Boolean
        Try
            'Expand value from DegFreedom to ParameterCount by evaluating OutPut(i), PCValue(i)
            'perhaps a second iteration is possible, 
            'a test string if it is all right:

            NN_Patfilename = Path & "\" & Application & "_Net.pat"
            Dim s As String
            Dim r As String
            Dim i, j, n As Integer
            Dim myStream0 As New StreamWriter(NN_Patfilename)


            'Write patfile: append rawdata and PC
            s = ""
            ' The header lists all parameter names, then PCValue_1..PCValue_DegFreedom, and every
            ' row follows the same column order.
            For i = 1 To ParameterCount
                s = s & Parameters(i).Name & ";"
            Next
            For i = 1 To DegFreedom - 1
                s = s & "PCValue_" & i & ";"
            Next
            s = s & "PCValue_" & DegFreedom
            myStream0.WriteLine(s)

            For i = 1 To RawDataLinesCount
                s = ""
                'Write Rawdata from *.pat file in output file
                For j = 1 To ParameterCount
                    r = RawData(i, j)
                    ' Non-numeric raw values are written as empty fields.
                    If Not IsNumeric(r) Then r = "" 'wichtig
                    s = s & r & ";"
                Next
                'Calculate PCValue for actual point of rawdata pattern


                For n = 1 To ParameterCount
                    ' InPut is reloaded from RawData for every row, because EvalLin replaces
                    ' incomplete entries in place.
                    InPut(n) = RawData(i, n) 'Re-Write Rawdata for evaluating the compressed values PCValue(i)
                Next

                ' When a row has fewer than DegFreedom + 1 numeric values, EvalLin clears PCValue
                ' to "", so that row gets empty PC fields.
                Me.EvalLin()

                'write PCValue out
                For j = 1 To DegFreedom - 1
                    s = s & PCValue(j) & ";"
                Next
                s = s & PCValue(DegFreedom)

                myStream0.WriteLine(s)
            Next
            myStream0.Close()
            Return True

        Catch ex As Exception
            ExpandData = False
            ErrorMessage = ex.Message
            Return ExpandData
        End Try
    End Function

    Public Function CreateNetModel() As Boolean

        Try
            With net1

                'reads data from the .pat file, to normalize the data:
                If Not .NNOpenPatfileF(NN_Patfilename) Then
                    MsgBox(.NNErrorMessage)
                    Exit Function
                End If

                ' Errors from the net's Analyse are only shown here. The check after training
                ' turns any remaining NNErrorMessage into False.
                .Analyse()
                If .NNErrorMessage <> "" Then
                    MsgBox("Analyse: " & .NNErrorMessage)
                End If

                ' Column roles and training settings must be set before StartTraining.
                Call SetOutputs()
                Call SetPassive()

                Call SetTrainingParameters()

                StartTraining()

            End With
            CreateNetModel = True
            If net1.NNErrorMessage <> "" Then
                CreateNetModel = False
                ErrorMessage = net1.NNErrorMessage
            End If
        Catch ex As Exception
            CreateNetModel = False
            ErrorMessage = ex.Message
            Return CreateNetModel
        End Try
    End Function

    Public Sub SetOutputs()
        'define Ausgangswerte
        Dim i As Integer
        With Me.net1
            For i = 1 To ParameterCount
                .Ausgang(i)
            Next

        End With

    End Sub

    Public Sub SetPassive()
        'pure modeled input
        Dim i As Integer
        ' Runs only for column numbers above ParameterCount + DegFreedom, the columns ExpandData
        ' writes. With no further columns the loop is empty.
        For i = ParameterCount + DegFreedom + 1 To net1.NNParamsges
            net1.Passiv(i)
        Next
    End Sub

    Public Sub SetTrainingParameters()

        With Me.net1

            ' These are fixed values; only the NN_ properties are user settings.
            .MinInnerNodes = 1 'physical default value
            .MaxInnerNodes = NN_MaxInnerNodes
            .MinLernSteps = 10 'physical default value
            .MaxLernSteps = NN_MaxLearnSteps
            .LernStepSize = 10 'physical default value
            .TestSetShare = NN_TestSetShare
            .TestSetMode = NN_TestSetMode
            .ErrNodeW = 0.0
            .NNCrossvalMode = NN_CrossValMode
            .NNCrossvalNfach = NN_CrossValNfold
            .NNCrossvalAnteil = 20
            .NNCrossvalTestset = 1
            .InitialWeightsMode = NN_InitialWeightsMode  'setting in UserInterface set to 0 as default
            .MultiThreading = NN_MultiThreading

        End With

    End Sub

    Private Sub StartTraining()

        If net1.MultiThreading = False Then

            ' On failure the accuracy arrays are left unchanged.
            If Not net1.LernenF() Then
                MsgBox(net1.NNErrorMessage)
                Exit Sub
            End If

        Else
            model1.Netz1 = net1 'renew reset
            model1.Netz1.LernenF() 'renew reset (kernel) part of .LernenF()
            model1.TrainingManager()
        End If

        ReDim RelativeModelAccuracy(ParameterCount)
        ReDim AbsoluteModelAccuracy(ParameterCount)
        ' In both modes the accuracy figures come from the test set after training.
        net1.CalcLernTestSetF()
        For i = 1 To ParameterCount

            RelativeModelAccuracy(i) = net1.TestSetRelativeError(i)
            AbsoluteModelAccuracy(i) = net1.TestSetAbsoluteError(i)
        Next i

    End Sub

    Public Function ShowTrainingResults() As Boolean
    End Function

    Public Function ShowInfluences() As Boolean
    End Function

    Public Function Net_Documentation() As Boolean
    End Function

    ''' <summary>
    ''' The line order here is the file format. LoadDataRecApp and LoadDataRecAppCompact read the
    ''' same lines in the same order, so a change must be made in all three.
    ''' </summary>
    Public Function SaveDataRecApp() As Boolean
        Try
            DataRec_Filename = Path & "\" & Application & ".DataRec"
            Dim myStream0 As New StreamWriter(DataRec_Filename)
            ' Written, but ignored on load, which uses the directory of the .DataRec file instead.
            myStream0.WriteLine(Path)
            myStream0.WriteLine(Application)
            myStream0.WriteLine(X2PC_UserModule.applicationname)
            myStream0.WriteLine(PC2X_UserModule.applicationname)
            myStream0.WriteLine(net1.applicationname)
            ' Stored as a full name and not re-based on load.
            myStream0.WriteLine(NN_Patfilename)
            myStream0.WriteLine(RawDataLinesCount)
            myStream0.WriteLine(ParameterCount)

            myStream0.WriteLine(EV_PerCentage)
            myStream0.WriteLine(DegFreedom)
            For i = 1 To ParameterCount
                With Me.Parameters(i)

                    myStream0.WriteLine(.Name)
                    ' Numbers are written in the current culture and read back with CDbl, which
                    ' also uses the current culture. A different decimal separator on load changes
                    ' how they parse.
                    myStream0.WriteLine(.Min)
                    myStream0.WriteLine(.Max)
                    myStream0.WriteLine(.Mean)
                    myStream0.WriteLine(.StdDev)
                    myStream0.WriteLine(.CompleteCount)
                End With
            Next
            myStream0.WriteLine(Me.PCA_MaximumNumberIterations)
            myStream0.WriteLine(Me.PCA_ReconstructionAccuracy)
            myStream0.WriteLine(Me.PCA_SetDegreesOfFreedom)
            myStream0.WriteLine(Me.RecordIdent)
            myStream0.Close()
            ' Only the name is set here; this method writes no .dsc file.
            Net1_Filename = Path & "\" & net1.applicationname & ".dsc"

            Return True

        Catch ex As Exception
            SaveDataRecApp = False
            ErrorMessage = ex.Message
            Return SaveDataRecApp
        End Try
    End Function

    Public Sub WritePrecisionFile()
        Try
            Dim i As Integer

            ReDim RelativeModelAccuracy(ParameterCount)
            ReDim AbsoluteModelAccuracy(ParameterCount)
            ' create model quality
            If net1.OutputCount = net1.OutputNodeCount Then

                For i = 1 To Me.ParameterCount

                    RelativeModelAccuracy(i) = net1.OutputNodeRelError(i)
                    ' The relative error is taken as percent of the output range. Example: 2 and a
                    ' range of 50 give 0.01 * 2 * 50 = 1.
                    AbsoluteModelAccuracy(i) = 0.01 * net1.OutputNodeRelError(i) * (net1.OutputMax(i) - net1.OutputMin(i))
                Next i
            Else
                net1.CalcLernTestSetF()
                For i = 1 To Me.ParameterCount
                    RelativeModelAccuracy(i) = net1.TestSetRelativeError(i)
                    AbsoluteModelAccuracy(i) = net1.TestSetAbsoluteError(i)
                Next i
            End If

            Precision_Filename = Path & "\" & Application & ".Preci"

            Dim myStream0 As New StreamWriter(Precision_Filename)
            For i = 1 To ParameterCount

                ' Str always uses "." as decimal separator, so this file does not depend on the
                ' culture, unlike the .DataRec file. It has two lines per parameter: relative,
                ' then absolute.
                myStream0.WriteLine(Str(RelativeModelAccuracy(i)))
                myStream0.WriteLine(Str(AbsoluteModelAccuracy(i)))

            Next

            myStream0.Close()

        Catch ex As Exception
            ' Failures are reported only through ErrorMessage, since this Sub has no return value.
            ErrorMessage = ex.Message

        End Try
    End Sub

    Public Function LoadDataRecApp(Filename As String) As Boolean

        Try
            Dim i As Integer
            Dim X2PC_Filename As String
            Dim PC2X_Filename As String

            Using myStream0 As New StreamReader(Filename)
            Path = myStream0.ReadLine
            ' The stored Path line is read past and replaced by the directory of Filename, so the
            ' companion files are looked up next to the .DataRec file.
            Path = pathfile(Filename)
            Application = myStream0.ReadLine
            X2PC_Filename = Path & "\" & myStream0.ReadLine & ".mod"
            PC2X_Filename = Path & "\" & myStream0.ReadLine & ".mod"
            Net1_Filename = Path & "\" & myStream0.ReadLine & ".dsc"
            NN_Patfilename = myStream0.ReadLine

            RawDataLinesCount = CInt(myStream0.ReadLine)
            ParameterCount = CInt(myStream0.ReadLine)

            EV_PerCentage = CInt(myStream0.ReadLine)
            DegFreedom = CInt(myStream0.ReadLine)

            ReDim Parameters(ParameterCount)
            For i = 1 To ParameterCount
                With Parameters(i)

                    .Name = myStream0.ReadLine
                    .Min = CDbl(myStream0.ReadLine)
                    .Max = CDbl(myStream0.ReadLine)
                    .Mean = CDbl(myStream0.ReadLine)
                    .StdDev = CDbl(myStream0.ReadLine)
                    .CompleteCount = CInt(myStream0.ReadLine)
                End With
            Next
            PCA_MaximumNumberIterations = CInt(myStream0.ReadLine)
            PCA_ReconstructionAccuracy = CDbl(myStream0.ReadLine)
            PCA_SetDegreesOfFreedom = CInt(myStream0.ReadLine)
            RecordIdent = CBool(myStream0.ReadLine)

            myStream0.Close()
            End Using
            ' Only sized: the cells stay Nothing and RawDataNum is not restored, so routines that
            ' read the raw table need OpenPatfile again.
            ReDim RawData(RawDataLinesCount, ParameterCount)
            ReDim InPut(ParameterCount)
            ReDim OutPut(ParameterCount)
            ReDim PCValue(DegFreedom)
            ReDim ValueIncomplete(ParameterCount)

            ' PCA1, CorrMatrix and the eigenvalue arrays are not restored.
            ' DetermineDegreesOfFreedom, Trafo_X2PC and Trafo_PC2X read PCA1 and need CreatePCA
            ' first.
            X2PC_UserModule = New NNUserModule()
            X2PC_UserModule.load(X2PC_Filename)

            PC2X_UserModule = New NNUserModule()
            PC2X_UserModule.load(PC2X_Filename)
            net1 = New NNToolNet()
            net1.NNLoadF(Net1_Filename)
            DataRec_Filename = Filename '(path)


            ReDim RelativeModelAccuracy(ParameterCount)
            ReDim AbsoluteModelAccuracy(ParameterCount)
            ' create model quality
            If net1.OutputCount = net1.OutputNodeCount Then

                For i = 1 To Me.ParameterCount

                    RelativeModelAccuracy(i) = net1.OutputNodeRelError(i)
                    AbsoluteModelAccuracy(i) = 0.01 * net1.OutputNodeRelError(i) * (net1.OutputMax(i) - net1.OutputMin(i))
                Next i
            Else
                net1.CalcLernTestSetF()
                For i = 1 To Me.ParameterCount
                    RelativeModelAccuracy(i) = net1.TestSetRelativeError(i)
                    AbsoluteModelAccuracy(i) = net1.TestSetAbsoluteError(i)
                Next i
            End If

            Return True

        Catch ex As Exception
            LoadDataRecApp = False
            ErrorMessage = ex.Message
            Return LoadDataRecApp
        End Try
    End Function

    ''' <summary>
    ''' Uses the same file format as LoadDataRecApp. It differs only in loading the net with
    ''' NNLoadCompactF and in leaving RawData unallocated.
    ''' </summary>
    Public Function LoadDataRecAppCompact(Filename As String) As Boolean

        Try
            Dim i As Integer
            Dim X2PC_Filename As String
            Dim PC2X_Filename As String

            Using myStream0 As New StreamReader(Filename)
            Path = myStream0.ReadLine
            Path = pathfile(Filename)
            Application = myStream0.ReadLine
            X2PC_Filename = Path & "\" & myStream0.ReadLine & ".mod"
            PC2X_Filename = Path & "\" & myStream0.ReadLine & ".mod"
            Net1_Filename = Path & "\" & myStream0.ReadLine & ".dsc"
            NN_Patfilename = myStream0.ReadLine

            RawDataLinesCount = CInt(myStream0.ReadLine)
            ParameterCount = CInt(myStream0.ReadLine)

            EV_PerCentage = CInt(myStream0.ReadLine)
            DegFreedom = CInt(myStream0.ReadLine)

            ReDim Parameters(ParameterCount)
            For i = 1 To ParameterCount
                With Parameters(i)

                    .Name = myStream0.ReadLine
                    .Min = CDbl(myStream0.ReadLine)
                    .Max = CDbl(myStream0.ReadLine)
                    .Mean = CDbl(myStream0.ReadLine)
                    .StdDev = CDbl(myStream0.ReadLine)
                    .CompleteCount = CInt(myStream0.ReadLine)
                End With
            Next
            PCA_MaximumNumberIterations = CInt(myStream0.ReadLine)
            PCA_ReconstructionAccuracy = CDbl(myStream0.ReadLine)
            PCA_SetDegreesOfFreedom = CInt(myStream0.ReadLine)
            RecordIdent = CBool(myStream0.ReadLine)

            myStream0.Close()
            End Using
            ReDim InPut(ParameterCount)
            ReDim OutPut(ParameterCount)
            ReDim PCValue(DegFreedom)
            ReDim ValueIncomplete(ParameterCount)

            X2PC_UserModule = New NNUserModule()
            X2PC_UserModule.load(X2PC_Filename)

            PC2X_UserModule = New NNUserModule()
            PC2X_UserModule.load(PC2X_Filename)
            net1 = New NNToolNet()
            net1.NNLoadCompactF(Net1_Filename)
            DataRec_Filename = Filename '(path)


            ReDim RelativeModelAccuracy(ParameterCount)
            ReDim AbsoluteModelAccuracy(ParameterCount)
            ' create model quality
            If net1.OutputCount = net1.OutputNodeCount Then

                For i = 1 To Me.ParameterCount

                    RelativeModelAccuracy(i) = net1.OutputNodeRelError(i)
                    AbsoluteModelAccuracy(i) = 0.01 * net1.OutputNodeRelError(i) * (net1.OutputMax(i) - net1.OutputMin(i))
                Next i
            Else
                net1.CalcLernTestSetF()
                For i = 1 To Me.ParameterCount
                    RelativeModelAccuracy(i) = net1.TestSetRelativeError(i)
                    AbsoluteModelAccuracy(i) = net1.TestSetAbsoluteError(i)
                Next i
            End If

            Return True
        Catch ex As Exception
            LoadDataRecAppCompact = False
            ErrorMessage = ex.Message
            Return LoadDataRecAppCompact
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole build in its required order, and each step reads what the earlier ones set.
    ''' The first failing step ends the run with its ErrorMessage.
    ''' </summary>
    Public Function CreateDataRecDirect(PatFilename As String, EigenValue_Percentage As Integer) As Boolean

        'runs through all steps from load a informative
        Try
            Dim Filename As String

            Filename = PatFilename

            If Not OpenPatfile(Filename) Then Return False

            If Not Analyse() Then Return False
            If Not CreateCorrMatrix() Then Return False
            If Not CreatePCA() Then Return False
            If Not DetermineDegreesOfFreedom(EigenValue_Percentage) Then Return False
            If Not Trafo_X2PC() Then Return False
            If Not Trafo_PC2X() Then Return False
            If Not ExpandData() Then Return False
            If Not CreateNetModel() Then Return False
            If Not SaveDataRecApp() Then Return False
            Return True

        Catch ex As Exception
            CreateDataRecDirect = False
            ErrorMessage = ex.Message
            Return CreateDataRecDirect
        End Try

    End Function

End Class
