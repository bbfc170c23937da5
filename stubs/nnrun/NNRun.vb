' Stand-in for nnrun.exe, the product's outside training engine: NNToolNet.Lernen starts it as
' "nnrun.exe <task file>" without multithreading and then loads the .dsc and .wgt it leaves. It
' reads the task file (path, application, .wgt, .ptp, .dsc, .pro, .lts), loads the net those
' files describe and trains it with the program's own trainers (OutputNodeTrainer through the
' training manager), which write the trained .dsc, .wgt and .pro. The program is loaded from the
' same folder at run time, so this project needs no reference to it.
Imports System.IO
Imports System.Reflection

Module NNRun

    Function Main(ByVal Args() As String) As Integer
        Try
            Dim Task() As String = File.ReadAllLines(Lokal(Args(0)))
            Dim Dsc As String = Task(4).Trim()
            ' Started as "<folder>\nnrun.exe", Mono takes the folder for part of the file name.
            Dim Ordner As String = Path.GetDirectoryName(Lokal(Assembly.GetExecutingAssembly().Location))
            Dim Programm As Assembly = Assembly.LoadFrom(Path.Combine(Ordner, "NNTool2024.exe"))
            Dim Haupt As Type = Programm.GetType("NNTool_2024.MainModule")
            Const Alle As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static
            Dim Modell As Object = Haupt.GetField("model1", Alle).GetValue(Nothing)
            Modell.installverz = Ordner
            Haupt.GetField("Language", Alle).SetValue(Nothing, 3)
            Haupt.GetMethod("ReadLabels", Alle).Invoke(Nothing, Nothing)

            ' The files of the task describe the net: description, data, learn/test split.
            Dim Netz As Object = Activator.CreateInstance(Programm.GetType("NNTool_2024.NNToolNet"))
            If Not Netz.NNLoadF(Dsc) Then Throw New IOException(Dsc)
            ' The manager's trainers need the prepared node data, which LernenF builds from them.
            Netz.MultiThreading = True
            Netz.LernenUnVisible = True
            Modell.Netz1 = Netz
            If Not Netz.LernenF() Then Throw New InvalidOperationException(Netz.NNErrorMessage)
            Modell.TrainingManager()
            ' The description keeps the training mode it was given.
            Netz.MultiThreading = False
            Netz.GetType().GetMethod("rausschreiben_dsc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Netz, Nothing)
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("nnrun: " & ex.ToString())
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' The program joins paths with "\"; on this system the separator is "/".
    ''' </summary>
    Private Function Lokal(ByVal Datei As String) As String
        Return Datei.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

End Module
