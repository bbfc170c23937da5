''' <summary>
''' Writes what an Excel add-in needs to evaluate a net into the workbook LoadNetFileName beside
''' the net: the counts of input, inner and output nodes and the bias; per input and output node
''' its name, transformation (0 none, 1 linear, 2 log, 3 sigmoid), range, mean and standard
''' deviation, per output node also its inner nodes; then the weights from the input nodes (bias
''' last) to the inner nodes and from the inner nodes to the output nodes, a row per node.
''' </summary>
Public Class EAI_Manager_Form
    Private Netz As NNToolNet
    Private Kopf() As Object

    Public Sub New()
        InitializeComponent()
        ' Paired with the decrement in the Disposed handler.
        EAIManagerFormCounter += 1
        SetLabels()
        ' The current net, while no other is chosen.
        If model1.Netz1.NetzGeladen Then Anzeigen(model1.Netz1)
    End Sub

    Private Sub EAI_Manager_Form_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        EAIManagerFormCounter -= 1
    End Sub

    ''' <summary>
    ''' Input node k, or output node k - InputNodeCount, as a row of the node tables.
    ''' </summary>
    Private Function Knoten(ByVal k As Integer) As Object()
        With Netz
            If k <= .InputNodeCount Then Return {k, .InputNodeNames(k), .inptranstype(k), .inpmin(k), .inpmax(k), .inpmittel(k), .inpstdabw(k)}
            k -= .InputNodeCount
            Return {k, .OutputNodeNames(k), .outtranstype(k), .Outmin(k), .outmax(k), .outmittel(k), .outstdabw(k), .OutputNodeInnerNodes(k)}
        End With
    End Function

    ''' <summary>
    ''' The nodes of the net, output nodes in green, and the workbook they go to.
    ''' </summary>
    Private Sub Anzeigen(ByVal NeuesNetz As NNToolNet)
        Dim i, j As Integer
        Netz = NeuesNetz
        Label1.Text = Netz.path & "\" & LoadNetFileName
        With DataGridView1
            .ColumnCount = Kopf.Length
            .RowCount = Netz.InputNodeCount + Netz.OutputNodeCount
            For j = 0 To Kopf.Length - 1
                .Columns(j).Name = CStr(Kopf(j))
            Next
            .Columns(1).Width = 300
            For i = 1 To .RowCount
                For j = 0 To Knoten(i).Length - 1
                    .Rows(i - 1).Cells(j).Value = Knoten(i)(j)
                Next
                If i > Netz.InputNodeCount Then .Rows(i - 1).Cells(1).Style.BackColor = Color.LightGreen
            Next
        End With
    End Sub

    ''' <summary>
    ''' Another net from its description file.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Dialog As New OpenFileDialog
        Dim NeuesNetz As New NNToolNet
        Dialog.Filter = If(Language = 4, "NN-Tool Net Files (*.dsc)|*.dsc|All Files (*.*)|*.*", "NN-Tool Netzfiles (*.dsc)|*.dsc|Alle Dateien (*.*)|*.*")
        If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        If NeuesNetz.NNLoadF(Dialog.FileName) Then Anzeigen(NeuesNetz) Else MsgBox(All_Labels(159, Language) & Dialog.FileName)
    End Sub

    ''' <summary>
    ''' Writes Werte into row z of the sheet from column 1 on and moves z to the next row.
    ''' </summary>
    Private Shared Sub Zeile(ByVal Blatt As Object, ByRef z As Integer, ByVal ParamArray Werte() As Object)
        For j As Integer = 0 To Werte.Length - 1
            Blatt.cells(z, j + 1).value = Werte(j)
        Next
        z += 1
    End Sub

    ''' <summary>
    ''' Fills the workbook as the class summary describes and saves it (.xlsx from Excel 2007 on).
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim myExcel, Blatt As Object
        Dim i, j, z As Integer
        Dim Datei As String
        If Netz Is Nothing OrElse Not Netz.NetzGeladen Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        Try
            myExcel = CreateObject("excel.application")
            myExcel.workbooks.add
            Blatt = myExcel.activesheet
            myExcel.visible = True
            Blatt.name = "LoadNet"
            z = 1
            With Netz
                Zeile(Blatt, z, .applicationname)
                Zeile(Blatt, z, All_Labels(3720, Language), All_Labels(939, Language), All_Labels(3721, Language), "Bias")
                Zeile(Blatt, z, .InputNodeCount, .HiddenNodesCount, .OutputNodeCount, .Bias)
                For i = 1 To .InputNodeCount + .OutputNodeCount
                    If i = 1 Or i = .InputNodeCount + 1 Then
                        z += 1
                        Zeile(Blatt, z, Kopf)
                    End If
                    Zeile(Blatt, z, Knoten(i))
                Next
                z += 1
                Zeile(Blatt, z, All_Labels(3723, Language))
                For i = 1 To .InputNodeCount + .Bias
                    For j = 1 To .HiddenNodesCount
                        Blatt.cells(z, j).value = .InputToHiddenWeight(i, j)
                    Next
                    z += 1
                Next
                z += 1
                Zeile(Blatt, z, All_Labels(3724, Language))
                For i = 1 To .HiddenNodesCount
                    For j = 1 To .OutputNodeCount
                        Blatt.cells(z, j).value = .HiddenToOutputWeight(i, j)
                    Next
                    z += 1
                Next
                Datei = .path & "\" & LoadNetFileName
            End With
            If Val(myExcel.version) > 11 And LCase(Datei).EndsWith(".xls") Then Datei = Datei & "x"
            myExcel.activeworkbook.saveas(Datei)
            MsgBox(All_Labels(3971, Language) & " " & Datei)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub SetLabels()
        Button1.Text = All_Labels(382, Language)
        Button2.Text = All_Labels(4004, Language)
        Kopf = {All_Labels(935, Language), All_Labels(936, Language), All_Labels(3722, Language), "Min", "Max",
            All_Labels(508, Language), All_Labels(509, Language), All_Labels(939, Language)}
    End Sub
End Class
