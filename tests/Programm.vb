Imports System.IO

''' <summary>
''' Brings the program up as Sub main does (labels, main window) without its modal loop, gives
''' each test its own copy of the example data, and answers the program's message boxes.
''' </summary>
Module Programm

    Public Sub Starten()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        ReadLabels()
        GetType(ModelCreator).Assembly.GetType("NNTool_2024.MainModule").
            GetMethod("ReadDefaults", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)
        Language = MultiLanguage.deutsch
        If Not mdi.Visible Then mdi.Show()
        For Each Child As Form In mdi.MdiChildren
            If Not Child.IsDisposed Then Child.Close()
        Next
        Application.DoEvents()
        model1.AbBlenden()
    End Sub

    ''' <summary>
    ''' The example data in a new folder (or a subfolder of it); the program's paths are split at "\" or "/".
    ''' </summary>
    Public Function Beispiel(Optional ByVal Unterordner As String = "") As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "nntool_" & Guid.NewGuid().ToString("N"), Unterordner)
        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(model1.installverz, "NN-Tool", "Beispiel.pat"), Path.Combine(Folder, "Beispiel.pat"))
        Return Path.Combine(Folder, "Beispiel.pat")
    End Function

    ''' <summary>
    ''' Opens the data file as File › Open does, marks the identifier column Nr and analyses.
    ''' </summary>
    Public Sub BeispielAnalysiert(Optional ByVal Unterordner As String = "")
        model1.PatFile = Beispiel(Unterordner)
        model1.LoadPatfile()
        model1.Netz1.Kennung(1)
        model1.Analyse()
    End Sub

    ''' <summary>
    ''' Trains the example as the main window does: outputs Festigkeit and Energie, multithreaded.
    ''' </summary>
    Public Sub BeispielTrainiert()
        BeispielAnalysiert()
        Analyseform1.DataGridView1.Rows(6).Selected = True
        Analyseform1.DataGridView1.Rows(7).Selected = True
        Analyseform1.Button2.PerformClick()
        model1.Netz1.MultiThreading = True
        model1.StartLernen()
    End Sub

    ''' <summary>
    ''' A new folder for the workbooks the Excel stand-in shows.
    ''' </summary>
    Public Function ExcelOrdner() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "nntool_excel_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Environment.SetEnvironmentVariable("NNTOOL_EXCEL_DIR", Folder)
        Return Folder
    End Function

    ''' <summary>
    ''' The last workbook shown in the folder, once the stand-in has written it.
    ''' </summary>
    Public Function Mappe(ByVal Ordner As String) As ClosedXML.Excel.XLWorkbook
        Dim Ende As Date = Now.AddSeconds(10)
        Do
            Threading.Thread.Sleep(700)
            Dim Dateien() As String = Directory.GetFiles(Ordner, "*.xlsx")
            If Dateien.Length > 0 Then
                Try
                    Dim Kopie As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")
                    File.Copy(Dateien.OrderBy(Function(d) File.GetLastWriteTimeUtc(d)).Last(), Kopie, True)
                    Return New ClosedXML.Excel.XLWorkbook(Kopie)
                Catch ex As Exception When Now < Ende
                End Try
            End If
        Loop While Now < Ende
        Throw New FileNotFoundException(Ordner)
    End Function

    ''' <summary>
    ''' Runs the action and closes every message box it shows; returns their texts.
    ''' </summary>
    Public Function Meldungen(ByVal Aktion As Action) As List(Of String)
        Dim Texte As New List(Of String)
        Dim Uhr As New Timer With {.Interval = 300}
        AddHandler Uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If f.GetType().Name.Contains("MessageBox") Then
                                         ' Mono draws the message itself, so its text stands in a field of the form.
                                         Texte.Add(String.Join(" ", f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                                             Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                                         f.Close()
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Try
            Aktion()
        Finally
            Uhr.Stop()
        End Try
        Return Texte
    End Function

    ''' <summary>
    ''' Runs the action and answers the file dialog it shows with the given file.
    ''' </summary>
    Public Sub Dateiwahl(ByVal Datei As String, ByVal Aktion As Action)
        Dim Uhr As New Timer With {.Interval = 300}
        AddHandler Uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If f.GetType().Name = "DialogForm" Then
                                         Uhr.Stop()
                                         f.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Datei
                                         f.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Try
            Aktion()
        Finally
            Uhr.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the action and cancels the input box it shows.
    ''' </summary>
    Public Sub Abbrechen(ByVal Aktion As Action)
        Dim Uhr As New Timer With {.Interval = 300}
        AddHandler Uhr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If f.GetType() Is GetType(Form) AndAlso f.Controls.OfType(Of Button).Any(Function(b) b.Text = "Cancel") Then
                                         Uhr.Stop()
                                         f.Controls.OfType(Of Button).First(Function(b) b.Text = "Cancel").PerformClick()
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Try
            Aktion()
        Finally
            Uhr.Stop()
        End Try
    End Sub

    ''' <summary>
    ''' A user's click; Mono's PerformClick of a radio button raises no Click event.
    ''' </summary>
    Public Sub Klicken(ByVal Steuerelement As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(Steuerelement, {EventArgs.Empty})
    End Sub

    Public Function Kind(Of T As Form)() As T
        Return mdi.MdiChildren.OfType(Of T).Last()
    End Function

End Module
