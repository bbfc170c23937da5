' Shared by the stand-ins for the outside engines (nnrun, influ, nnopt and nnvpl): they lie in the
' program's folder and work with the program's own classes, which they load at run time, so
' their projects need no reference to the program.
Imports System.IO
Imports System.Reflection

Module Programm

    ''' <summary>
    ''' The program's hub, MainModule.model1.
    ''' </summary>
    Public Modell As Object

    ''' <summary>
    ''' The net the .dsc describes (with its .wgt, .pat and .lts), loaded by the program.
    ''' </summary>
    Public Function NetzLaden(ByVal Dsc As String) As Object
        ' Started as "<folder>\x.exe", Mono takes the folder for part of the file name.
        Dim Ordner As String = Path.GetDirectoryName(Lokal(Assembly.GetExecutingAssembly().Location))
        Dim Programm As Assembly = Assembly.LoadFrom(Path.Combine(Ordner, "NNTool2024.exe"))
        Dim Haupt As Type = Programm.GetType("NNTool_2024.MainModule")
        Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static
        Modell = Haupt.GetField("model1", Alle).GetValue(Nothing)
        Modell.installverz = Ordner
        Haupt.GetField("Language", Alle).SetValue(Nothing, 3)
        Haupt.GetMethod("ReadLabels", Alle).Invoke(Nothing, Nothing)
        Dim Netz As Object = Activator.CreateInstance(Programm.GetType("NNTool_2024.NNToolNet"))
        If Not Netz.NNLoadF(Dsc) Then Throw New IOException(Dsc)
        Return Netz
    End Function

    ''' <summary>
    ''' The lines of an engine's input file and the number of the next one to read.
    ''' </summary>
    Public Zeilen() As String, Zeile As Integer

    ''' <summary>
    ''' The next line of the input file, without spaces and the quotes VB's WriteLine puts around
    ''' strings.
    ''' </summary>
    Public Function Naechste() As String
        Zeile += 1
        Return Zeilen(Zeile - 1).Trim().Trim(""""c).Trim()
    End Function

    Public Function Zahl() As Double
        Return Val(Naechste())
    End Function

    Public Function Ganz() As Integer
        Return CInt(Zahl())
    End Function

    ''' <summary>
    ''' Writes a value a line for VB's Input(): numbers invariant in the given format, strings in
    ''' quotes.
    ''' </summary>
    Public Sub Ausgeben(ByVal Datei As String, ByVal Werte As IEnumerable(Of Object), ByVal Format As String)
        File.WriteAllLines(Datei, Werte.Select(Function(w) If(TypeOf w Is String, """" & CStr(w) & """", CDbl(w).ToString(Format, Globalization.CultureInfo.InvariantCulture))))
    End Sub

    ''' <summary>
    ''' The program joins paths with "\"; on this system the separator is "/".
    ''' </summary>
    Public Function Lokal(ByVal Datei As String) As String
        Return Datei.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

End Module
