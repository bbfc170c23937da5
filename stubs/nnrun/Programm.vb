' Shared by the stand-ins for the outside engines (nnrun.exe, influ.exe): they lie in the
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
    ''' The program joins paths with "\"; on this system the separator is "/".
    ''' </summary>
    Public Function Lokal(ByVal Datei As String) As String
        Return Datei.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

End Module
