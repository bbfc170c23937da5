' Stand-in for nnrun.exe, the product's outside training engine: NNToolNet.Lernen starts it as
' "nnrun.exe <task file>" without multithreading and then loads the .dsc and .wgt it leaves. It
' reads the task file (path, application, .wgt, .ptp, .dsc, .pro, .lts), loads the net those
' files describe and trains it with the program's own trainers (OutputNodeTrainer through the
' training manager), which write the trained .dsc, .wgt and .pro.
Imports System.IO
Imports System.Reflection

Module NNRun

    Function Main(ByVal Args() As String) As Integer
        Try
            Dim Task() As String = File.ReadAllLines(Lokal(Args(0)))
            ' The files of the task describe the net: description, data, learn/test split.
            Dim Netz As Object = NetzLaden(Task(4).Trim())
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

End Module
