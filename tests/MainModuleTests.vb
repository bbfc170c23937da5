Imports System.Globalization
Imports System.Threading

' The tests share the program's global state in MainModule.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The invariant culture makes the decimal point "." in the strings Sformat returns.
''' </summary>
Public Class MainModuleTests

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
    End Sub

    <Fact>
    Public Sub SformatSwitchesToExponentOutsideTheRangeAndClampsTheDigits()
        ' One requested digit still gives two (12.35), seven are clamped to four (1.2346), large
        ' and small values switch to exponent form, and zero gives 0.000 with 3 digits but plain 0
        ' with 5.
        Assert.Equal("12.35", Sformat(12.3456, 2))
        Assert.Equal("12.35", Sformat(12.3456, 1))
        Assert.Equal("1.23e+05", Sformat(123456.7, 2))
        Assert.Equal("5.000e-03", Sformat(0.005, 3))
        Assert.Equal("1.2346", Sformat(1.23456, 7))
        Assert.Equal("0.000", Sformat(0, 3))
        Assert.Equal("0", Sformat(0, 5))
    End Sub

    <Fact>
    Public Sub PathFileAndAppFileSplitAtTheLastBackslashAndDot()
        ' Without a backslash PathFile gives an empty string; AppFile takes the text between the
        ' last backslash and the last dot, and is empty when no dot follows the last backslash.
        Assert.Equal("C:\data", PathFile("C:\data\x.pat"))
        Assert.Equal("", PathFile("x.pat"))
        Assert.Equal("run1", AppFile("C:\data\run1.dsc"))
        Assert.Equal("run.1", AppFile("C:\d.x\run.1.dsc"))
        Assert.Equal("", AppFile("C:\data.d\run1"))
    End Sub

    <Fact>
    Public Sub NewLastApplicationMovesTheNameToTheTopAndDropsTheTenth()
        Dim i As Integer
        For i = 1 To 10
            ' LastApps is used from index 1 to 10.
            LastApps(i) = "f" & i
        Next
        ' f4 moves to the top and f1 to f3 shift down one place; then neu pushes every entry down,
        ' so f10 drops off and f9 ends at 10.
        NewLastApplication("f4")
        Assert.Equal({"f4", "f1", "f2", "f3", "f5"}, {LastApps(1), LastApps(2), LastApps(3), LastApps(4), LastApps(5)})
        NewLastApplication("neu")
        Assert.Equal("neu", LastApps(1))
        Assert.Equal("f4", LastApps(2))
        Assert.Equal("f9", LastApps(10))
    End Sub

End Class
