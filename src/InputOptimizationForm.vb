Public Class InputOptimizationForm
    ' Optimization state read and written by InputOptimizer and the Excel export.
    ' The IO arrays are 1-based and indexed (output, input), like NNIOZuordnung.
    Public IOFix(,) As Integer              ' 1 = pair is fixed and never switched off
    Public IOSwitchOffHistory(,) As Integer ' step in which the pair was switched off
    Public IOInitial(,) As Integer          ' NNIOZuordnung before the optimization
    Public CrossCorrMatrix(,) As Double     ' indexed by parameter number (InputParentIndex)
    Public StepNumber As Integer
    Public ResultField(,) As String         ' row 0 unused; column 0 holds the row label
    Public OptConfigCorr() As Integer       ' best step per output by correlation
    Public OptConfigErr() As Integer        ' best step per output by error
    Public Transposed As Boolean
    Public TotalSwitchOff As Boolean
    Public InitialActiveInputs As Integer
    Public InpReduCount As Integer
    Public RemainingActiveInputs As Integer
    Public InputCorrGew As Double
    Public DataCountGew As Double

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        InpOptFormCounter += 1
    End Sub

    Private Sub InputOptimizationForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        InpOptFormCounter -= 1
    End Sub
End Class
