' Stand-in for Accord.NET's PrincipalComponentAnalysis, holding only the members that DataRec
' calls: a principal component analysis from a correlation matrix. The eigen-decomposition is
' handed on to MathNet.Numerics.
Imports MathNet.Numerics.LinearAlgebra

Namespace Accord.Statistics.Analysis

    Public Class PrincipalComponentAnalysis

        Private ReadOnly Correlation As Double(,)

        ''' <summary>
        ''' Eigenvalues sorted by absolute value, largest first.
        ''' </summary>
        Public Property Eigenvalues As Double()

        ''' <summary>
        ''' The eigenvectors as columns, in the order of Eigenvalues.
        ''' </summary>
        Public Property ComponentMatrix As Double(,)

        ''' <summary>
        ''' Takes a data matrix (rows are records); its correlation matrix is analysed.
        ''' </summary>
        Public Sub New(ByVal data As Double(,))
            Dim m = Matrix(Of Double).Build.DenseOfArray(data)
            Dim n = m.ColumnCount
            Dim c = Matrix(Of Double).Build.Dense(n, n)
            Dim cols = Enumerable.Range(0, n).Select(Function(j) m.Column(j).ToArray()).ToArray()
            For i = 0 To n - 1
                For j = 0 To n - 1
                    c(i, j) = If(i = j, 1.0, MathNet.Numerics.Statistics.Correlation.Pearson(cols(i), cols(j)))
                Next
            Next
            Correlation = c.ToArray()
        End Sub

        Private Sub New(ByVal corr As Double(,), ByVal unused As Boolean)
            Correlation = corr
        End Sub

        Public Shared Function FromCorrelationMatrix(ByVal mean As Double(), ByVal stdDev As Double(), ByVal corr As Double(,)) As PrincipalComponentAnalysis
            Return New PrincipalComponentAnalysis(corr, True)
        End Function

        Public Sub Compute()
            Dim evd = Matrix(Of Double).Build.DenseOfArray(Correlation).Evd(Symmetricity.Symmetric)
            Dim n = Correlation.GetLength(0)
            Dim values = evd.EigenValues.Select(Function(v) v.Real).ToArray()
            Dim order = Enumerable.Range(0, n).OrderByDescending(Function(i) Math.Abs(values(i))).ToArray()
            Dim vectors = evd.EigenVectors
            Dim result(n - 1, n - 1) As Double
            For k = 0 To n - 1
                For i = 0 To n - 1
                    result(i, k) = vectors(i, order(k))
                Next
            Next
            Eigenvalues = order.Select(Function(i) values(i)).ToArray()
            ComponentMatrix = result
        End Sub

    End Class

End Namespace
