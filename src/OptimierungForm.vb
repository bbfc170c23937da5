Partial Public Class OptimierungForm

    ''' <summary>
    ''' Starts at 0, so loops bounded by this count run no passes until it is set.
    ''' </summary>
    Private RezGrCount As Integer                   ' number of recipe groups
    Private TargetCount As Integer                  ' number of product components
    Private TG() As Target                          ' Product component structure
    Private RG() As RezGroup                        ' Recipe group structure  (array of recipes)
    Private RGParentIndex() As Integer              ' Index of RezGruppen within DataGrids

    Private FreeCount As Integer                    ' number of recipes group allowed to vary
    Private SelectedClassIndex() As Integer         ' index of recipes group allowed to vary
    Private FreeInputMin() As Double                ' minimum values of recipes group allowed to vary
    Private FreeInputMax() As Double                ' maximum values of recipes group allowed to vary


    Private IterCountMax As Integer                 ' maximum number of iterations (50-20000)
    Private ExchangeCountMax As Integer             ' maximum number of exchanges intended to improve results
    Private EpsGradient As Double                   ' minimum gradient for gradient calculation
    Private ReductionMin As Double                  ' minimum reduction factor before change of direction (K = -K)
    Private KontiEinfluss As Double                 ' influence of changes inside the mathematical model (0-t)  // 09.04.2021
    ''' <summary>
    ''' Starts at 0 until assigned, which selects the 1.5*XMiddle start.
    ''' </summary>
    Private StartMode As Integer                    ' selected start mode (0: 1.5*XMiddle   1: Random   2: KIValues)
    Private GrenzKonz As Double                     ' minimum amount of component considered
    Private GesamtKonzentration As Double           ' sum of abs values of the component concentrations
    Private Reduktion As Double                     ' current reduction value
    Private ZFStart As Double                       ' Target function start value
    Private ZFEnde As Double                        ' Target function end value (minimized)


    ''' <summary>
    ''' Like every array declared here without a size, this stays Nothing until it is assigned or
    ''' ReDim'd, so reading an element before that throws.
    ''' </summary>
    Private Xin() As String
    Private Yout() As String


    Private ColorCounter As Integer                 ' index of ActColorset

    Private InpNamesText() As TextBox                ' Input names
    ''' <summary>
    ''' Integer fields start at 0, so the cost function stays inactive until this switch is set.
    ''' </summary>
    Private Kostenschalter As Integer               ' cost function switch (0: cost function inactive)
    Private KostenType As Integer                   ' cost function type (1: fixed costs   2: index costs)   09.04.2021
    Private KostenFile As String                     ' cost file (name and path)
    Private KostenGewichtung As Double              ' cost weighting in target function


    Private SollKosten As Double                      ' desired total costs of selected recipe
    Private IstKosten As Double                       ' actual total costs of selected recipe
    Private KostenText() As TextBox

    Private PredError() As Single                   ' 09.09.2021
    Private PredErrorBase() As Integer              ' 09.09.2021

End Class
