' Builds and edits the optimisation set-up on this form: recipe groups, the range or fixed class
' of each input outside a group, the targets, the options and the costs. The set-up lives in
' form-wide state that is filled from index 1, with index 0 unused: RG up to RezGrCount,
' RGParentIndex, FreeInputMin/Max and SelectedClassIndex for each input, and TG up to TargetCount.
' Button handlers read the text boxes into that state through GruppeLesen or ZielLesen, then
' redraw the grids with the Ausgabe routines. After any change of group assignment,
' ZuordnungZaehlen recounts the groups and redraws the groups, free parameters and overview
' together. Konsistenzcheck counts errors before a run, GetWorkingDir finds a writable folder for
' the exchange files, and CheckUpdate tests afterwards that a file was rewritten.
Imports System.IO
Imports Accord.Statistics

Partial Public Class OptimierungForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the file's first line exists, is not empty and differs from the
    ''' marker line that the folder probe writes, which shows that the file was replaced after
    ''' probing. Every other outcome shows a message and returns False, including a file that cannot
    ''' be opened.
    ''' </summary>
    Private Function CheckUpdate(ByVal filename As String) As Boolean
        Dim g As Boolean = False
        Try
            Dim reader As New StreamReader(filename)
            Dim Teststring As String
            Teststring = reader.ReadLine

            reader.Close()
            ' Comparison binds tighter than Not here. ReadLine gives Nothing for an empty file,
            ' and Nothing equals "" in a VB string comparison, so an empty file takes the Else
            ' branch.
            If Not Teststring = "Test Write Protection!" And Not Teststring = "" Then
                g = True
            Else
                g = False
                MsgBox("Algorithm wasn't able to update file: " & filename)
            End If
        Catch ex As Exception
            g = False
            MsgBox(ex.Message)
            MsgBox("Algorithm wasn't able to update file: " & filename)
        End Try
        Return g
    End Function
    ''' <summary>
    ''' One target. Type is -1, 0 or 1 and is shown as "&lt;", "=" or "&gt;". For a class output,
    ''' Value holds the 1-based class number rather than a measured value. Konsistenzcheck requires
    ''' Penalty to be above 0.
    ''' </summary>
    Private Structure Target
        Dim OutputIndex As Integer
        Dim Type As Integer
        Dim Value As Double
        Dim Penalty As Double
    End Structure

    ''' <summary>
    ''' ZugKomp is derived: ZuordnungZaehlen recounts it from RGParentIndex, so editing it directly
    ''' is undone on the next recount. Color holds an ARGB integer made by ToArgb and turned back
    ''' into a colour with FromArgb.
    ''' </summary>
    Private Structure RezGroup
        Dim Name As String
        Dim ZugKomp As Integer
        Dim ActKomp As Integer
        Dim MinKonz As Double
        Dim MaxKonz As Double
        Dim Color As Integer
    End Structure


    ''' <summary>
    ''' Several controls share one label entry. For example, Button2, Button6 and Button12 all take
    ''' 4134, so changing that entry changes all three.
    ''' </summary>
    Public Sub SetLabels()
        Text = All_Labels(4101, Language)

        Button1.Text = All_Labels(4133, Language)
        Button2.Text = All_Labels(4134, Language)
        Button3.Text = All_Labels(4135, Language)
        Button4.Text = All_Labels(4136, Language)
        Button5.Text = All_Labels(4137, Language)
        Button6.Text = All_Labels(4134, Language)
        Button7.Text = All_Labels(4133, Language)
        Button8.Text = All_Labels(4135, Language)
        Button9.Text = All_Labels(4107, Language)
        Button10.Text = All_Labels(4112, Language)
        Button11.Text = All_Labels(4111, Language)
        Button12.Text = All_Labels(4134, Language)
        Button13.Text = All_Labels(4138, Language)
        Button14.Text = All_Labels(4139, Language)

        TabPage1.Text = All_Labels(4131, Language)
        TabPage2.Text = All_Labels(4113, Language)
        TabPage3.Text = All_Labels(4108, Language)
        TabPage4.Text = All_Labels(4105, Language)
        TabPage5.Text = All_Labels(4132, Language)
        TabPage6.Text = All_Labels(4104, Language)
        TabPage7.Text = All_Labels(4102, Language)

        GroupBox1.Text = All_Labels(4113, Language)
        GroupBox2.Text = All_Labels(4141, Language)
        GroupBox3.Text = All_Labels(4141, Language)
        GroupBox4.Text = All_Labels(4142, Language)
        GroupBox5.Text = All_Labels(4113, Language)
        GroupBox6.Text = All_Labels(4140, Language)
        GroupBox7.Text = All_Labels(4118, Language)
        GroupBox8.Text = All_Labels(4132, Language)
        GroupBox9.Text = All_Labels(4143, Language)

        Label2.Text = All_Labels(4145, Language)
        Label3.Text = All_Labels(4146, Language)
        Label4.Text = All_Labels(4147, Language)
        Label8.Text = All_Labels(4128, Language)
        Label9.Text = All_Labels(4122, Language)
        Label10.Text = All_Labels(4149, Language)
        Label11.Text = All_Labels(4150, Language)
        Label12.Text = All_Labels(4151, Language)
        Label13.Text = All_Labels(4110, Language)
        Label14.Text = All_Labels(4116, Language)
        Label15.Text = All_Labels(4115, Language)
        Label16.Text = All_Labels(4110, Language)
        Label17.Text = All_Labels(4144, Language)
        Label18.Text = All_Labels(4105, Language)
        Label19.Text = All_Labels(4148, Language)
        Label20.Text = All_Labels(4123, Language)
        Label21.Text = All_Labels(4122, Language)
        Label22.Text = All_Labels(4152, Language)
        Label23.Text = All_Labels(4153, Language)
        Label24.Text = All_Labels(4166, Language)
        Label25.Text = All_Labels(4165, Language)
        Label26.Text = All_Labels(4164, Language)
        Label27.Text = All_Labels(4163, Language)
        Label28.Text = All_Labels(4162, Language)
        Label29.Text = All_Labels(4167, Language)

        RadioButton1.Text = All_Labels(4121, Language)
        RadioButton2.Text = All_Labels(4120, Language)

        RadioButton3.Text = All_Labels(4161, Language)
        RadioButton4.Text = All_Labels(4160, Language)
        RadioButton5.Text = All_Labels(4159, Language)

    End Sub

    ''' <summary>
    ''' With no selection, GewaehlteZeile returns 0. Handlers that act on a selected row therefore
    ''' do nothing until the user clicks a row again after focus returns or a tab is clicked.
    ''' </summary>
    Private Sub ClearGrids()
        DGV3.ClearSelection()
        DGV7.ClearSelection()
        DGV8.ClearSelection()
    End Sub

    Private Sub OptimierungForm_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        ClearGrids()
    End Sub

    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ClearGrids()
    End Sub

    ''' <summary>
    ''' Colours of the recipe groups in the grids, taken in turn.
    ''' </summary>
    Private Shared ReadOnly GruppenFarben() As Color = {Color.LightBlue, Color.LightGreen, Color.LightSalmon, Color.Khaki, Color.Plum, Color.LightCyan, Color.Wheat, Color.Thistle}
    ''' <summary>
    ''' The input whose range or class the free-parameter editor holds, 0 for none.
    ''' </summary>
    Private FreeParamIndex As Integer

    ''' <summary>
    ''' Lists the inputs outside every recipe group with their ranges or their fixed class and
    ''' counts them in FreeCount. The first column holds the input number.
    ''' </summary>
    Private Sub FreieParamAusgabe()
        ' The first pass counts the free inputs so RowCount is set before any row is filled. Zeile
        ' then advances separately from the input number i. For example, with input 2 in a group,
        ' rows 0, 1 and 2 hold inputs 1, 3 and 4, which is why column 0 stores i for
        ' DGV3_MouseClick to read back.
        Dim i As Integer
        With model1.Netz1
            FreeCount = 0
            For i = 1 To .InputCount
                If RGParentIndex(i) = 0 Then FreeCount += 1
            Next
            DGV3.RowCount = FreeCount
            DGV3.ColumnCount = 4
            DGV3.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DGV3.Columns(0).Name = All_Labels(4175, Language)
            DGV3.Columns(1).Name = All_Labels(4190, Language)
            DGV3.Columns(2).Name = "Min."
            DGV3.Columns(3).Name = "Max."
            DGV3.Columns(1).Width = 240
            Dim Zeile As Integer = 0
            For i = 1 To .InputCount
                If RGParentIndex(i) = 0 Then
                    With DGV3.Rows(Zeile)
                        .Cells(0).Value = i
                        ' A numeric input shows its range. A class input shows its chosen class,
                        ' and index 0 shows the same entry that DGV3_MouseClick puts first in
                        ' ListBox1.
                        If model1.Netz1.InputClNum(i) = 0 Then
                            .Cells(1).Value = model1.Netz1.InputNames(i)
                            .Cells(1).Style.BackColor = Color.Empty
                            .Cells(2).Value = Sformat(FreeInputMin(i), 4)
                            .Cells(3).Value = Sformat(FreeInputMax(i), 4)
                        Else
                            .Cells(1).Value = "Class " & model1.Netz1.InputNames(i)
                            .Cells(1).Style.BackColor = Color.Yellow
                            .Cells(2).Value = If(SelectedClassIndex(i) = 0, All_Labels(1929, Language), model1.Netz1.InputClNames(i, SelectedClassIndex(i)))
                            .Cells(3).Value = ""
                        End If
                    End With
                    Zeile += 1
                End If
            Next
        End With
        DGV3.ClearSelection()
    End Sub

    ''' <summary>
    ''' The recipe groups (DGV1) and the inputs with the group each belongs to (DGV2), both in the
    ''' group's colour.
    ''' </summary>
    Private Sub RezGruppenAusgabe()
        ' Row i-1 of DGV1 shows group i. DGV2 lists every input, so a DGV2 row index plus 1 is the
        ' input number that Button4 and Button5 use.
        Dim i As Integer
        With DGV1
            .RowCount = RezGrCount
            .ColumnCount = 6
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .Columns(0).Name = All_Labels(4175, Language)
            .Columns(1).Name = "Name"
            .Columns(2).Name = All_Labels(4116, Language)
            .Columns(3).Name = All_Labels(4145, Language)
            .Columns(4).Name = All_Labels(4146, Language)
            .Columns(5).Name = All_Labels(4147, Language)
            For i = 1 To RezGrCount
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = RG(i).Name
                .Rows(i - 1).Cells(1).Style.BackColor = Color.FromArgb(RG(i).Color)
                .Rows(i - 1).Cells(2).Value = RG(i).ZugKomp
                .Rows(i - 1).Cells(3).Value = RG(i).ActKomp
                .Rows(i - 1).Cells(4).Value = Sformat(RG(i).MinKonz, 4)
                .Rows(i - 1).Cells(5).Value = Sformat(RG(i).MaxKonz, 4)
            Next
        End With
        With DGV2
            .RowCount = model1.Netz1.InputCount
            .ColumnCount = 3
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns(0).Name = All_Labels(4175, Language)
            .Columns(1).Name = All_Labels(4190, Language)
            .Columns(2).Name = All_Labels(4171, Language)
            .Columns(1).Width = 240
            For i = 1 To model1.Netz1.InputCount
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = model1.Netz1.InputNames(i)
                ' Class inputs are marked yellow because Button4 never assigns them to a group.
                .Rows(i - 1).Cells(1).Style.BackColor = If(model1.Netz1.InputClNum(i) > 0, Color.Yellow, Color.White)
                .Rows(i - 1).Cells(2).Value = ""
                .Rows(i - 1).Cells(2).Style.BackColor = Color.White
                If RGParentIndex(i) > 0 Then
                    .Rows(i - 1).Cells(2).Value = RG(RGParentIndex(i)).Name
                    .Rows(i - 1).Cells(2).Style.BackColor = Color.FromArgb(RG(RGParentIndex(i)).Color)
                End If
            Next
        End With
        DGV1.ClearSelection()
        DGV2.ClearSelection()
    End Sub

    ''' <summary>
    ''' The counts of groups, components and free parameters, the total concentration and the
    ''' targets.
    ''' </summary>
    Private Sub UebersichtAusgabe()
        TextBox13.Text = RezGrCount
        ' Range(1, 0) is empty when there are no groups, so the sum is then 0.
        TextBox14.Text = Enumerable.Range(1, RezGrCount).Sum(Function(g) RG(g).ZugKomp)
        ' Setting this text raises TextBox15_TextChanged, which parses it back into
        ' GesamtKonzentration.
        TextBox15.Text = GesamtKonzentration
        TextBox16.Text = model1.Netz1.InputCount
        TextBox17.Text = FreeCount
        ZieleAusgabe(DGV8)
    End Sub

    ''' <summary>
    ''' The options and the cost settings the form holds, as Button9 and Button10 read them back.
    ''' </summary>
    Private Sub OptionenAusgabe()
        ' StartMode 0, 1 and 2 map to RadioButton3, RadioButton4 and RadioButton5. Any positive
        ' Kostenschalter checks RadioButton1.
        TextBox24.Text = IterCountMax
        TextBox25.Text = ExchangeCountMax
        TextBox26.Text = EpsGradient
        TextBox27.Text = ReductionMin
        TextBox28.Text = KontiEinfluss
        TextBox29.Text = GrenzKonz
        RadioButton3.Checked = StartMode = 0
        RadioButton4.Checked = StartMode = 1
        RadioButton5.Checked = StartMode = 2
        RadioButton2.Checked = Kostenschalter = 0
        RadioButton1.Checked = Kostenschalter > 0
        ' Without costs the cost fields keep what the user entered.
        If Kostenschalter = 0 Then Exit Sub
        ' The list index is KostenType + 1, so KostenType starts at -1 for the first entry. For
        ' example, KostenType 0 selects the second entry.
        ListBox5.SelectedIndex = KostenType + 1
        TextBox19.Text = KostenFile
        TextBox20.Text = SollKosten
        TextBox21.Text = KostenGewichtung
    End Sub

    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged
        ' Text that is not a number leaves the previous total unchanged.
        If IsNumeric(TextBox15.Text) Then GesamtKonzentration = CDbl(TextBox15.Text)
    End Sub

    ''' <summary>
    ''' The targets in the given grid (DGV4 on the target page, DGV8 in the overview).
    ''' </summary>
    Private Sub ZieleAusgabe(ByVal Gitter As DataGridView)
        Dim i As Integer
        With Gitter
            .RowCount = TargetCount
            .ColumnCount = 5
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .Columns(0).Name = All_Labels(4175, Language)
            .Columns(1).Name = All_Labels(4192, Language)
            .Columns(2).Name = ""
            .Columns(3).Name = All_Labels(4128, Language)
            .Columns(4).Name = All_Labels(4122, Language)
            .Columns(1).Width = 240
            For i = 1 To TargetCount
                .Rows(i - 1).Cells(0).Value = i
                .Rows(i - 1).Cells(1).Value = model1.Netz1.OutputNames(TG(i).OutputIndex)
                ' The array index is Type + 1, so -1 gives "<", 0 gives "=" and 1 gives ">". Type
                ' must stay within -1 to 1.
                .Rows(i - 1).Cells(2).Value = {"   <   ", "   =   ", "   >   "}(TG(i).Type + 1)
                .Rows(i - 1).Cells(3).Value = CStr(TG(i).Value)
                ' For a class output, the stored class number is replaced by its name. For
                ' example, Value 2 shows OutputClNames(output, 2).
                If model1.Netz1.OutputClNum(TG(i).OutputIndex) > 0 Then .Rows(i - 1).Cells(3).Value = model1.Netz1.OutputClNames(TG(i).OutputIndex, CInt(TG(i).Value))
                .Rows(i - 1).Cells(4).Value = TG(i).Penalty
            Next
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Both grids are redrawn because the overview repeats the target list in DGV8.
    ''' </summary>
    Private Sub TargetAusgabe()
        ZieleAusgabe(DGV4)
        UebersichtAusgabe()
    End Sub

    ''' <summary>
    ''' The 1-based number of the first selected row, 0 for none.
    ''' </summary>
    Private Shared Function GewaehlteZeile(ByVal Gitter As DataGridView) As Integer
        If Gitter.SelectedRows.Count = 0 Then Return 0
        ' When several rows are selected, the topmost one counts. For example, selecting rows with
        ' index 3 and 1 returns 2.
        Return Gitter.SelectedRows.Cast(Of DataGridViewRow).Min(Function(r) r.Index) + 1
    End Function

    ''' <summary>
    ''' Counts the errors of the set-up and lists them, with the warnings, in the message window.
    ''' </summary>
    Private Function Konsistenzcheck() As Integer
        ' Each entry holds the object concerned, the message and the page where it is fixed. A new
        ' message window is made only when the counter shows none is open. The return value is the
        ' number of errors, and 0 closes an open window.
        Dim i, g As Integer
        Dim Fehler As New List(Of String())
        If FWFormCounter < 1 Then FWForm = New FehlerWarnungenForm
        FWForm.Clear()
        With model1.Netz1
            For i = 1 To .InputCount
                ' Only free numeric inputs need Min not above Max. Grouped inputs and class inputs
                ' are skipped.
                If RGParentIndex(i) = 0 And .InputClNum(i) = 0 And FreeInputMin(i) > FreeInputMax(i) Then
                    Fehler.Add({.InputNames(i), All_Labels(1955, Language), All_Labels(4108, Language)})
                End If
            Next
        End With
        ' A group fails when its range is reversed, it has no assigned inputs, it has fewer than
        ' one active component, or its minimum alone exceeds the total concentration.
        For g = 1 To RezGrCount
            If RG(g).MinKonz > RG(g).MaxKonz Then Fehler.Add({RG(g).Name, All_Labels(1955, Language), All_Labels(4113, Language)})
            If RG(g).ZugKomp = 0 Then Fehler.Add({RG(g).Name, All_Labels(4168, Language), All_Labels(4113, Language)})
            If RG(g).ActKomp < 1 Then Fehler.Add({RG(g).Name, All_Labels(4169, Language), All_Labels(4113, Language)})
            If RG(g).MinKonz > GesamtKonzentration Then Fehler.Add({RG(g).Name, All_Labels(1962, Language), All_Labels(4113, Language)})
        Next
        If RezGrCount > 0 Then
            ' The groups together must be able to make up the total concentration.
            If Enumerable.Range(1, RezGrCount).Sum(Function(k) RG(k).MinKonz) > GesamtKonzentration Then
                Fehler.Add({All_Labels(4113, Language), All_Labels(1963, Language), All_Labels(4113, Language)})
            End If
            ' For example, two groups with MaxKonz 30 and 50 reach only 80, which is below a total
            ' of 100.
            If Enumerable.Range(1, RezGrCount).Sum(Function(k) RG(k).MaxKonz) < GesamtKonzentration Then
                Fehler.Add({All_Labels(4113, Language), All_Labels(1964, Language), All_Labels(4113, Language)})
            End If
        End If
        If TargetCount = 0 Then Fehler.Add({All_Labels(4105, Language), All_Labels(1967, Language), All_Labels(4105, Language)})
        For i = 1 To TargetCount
            If TG(i).Penalty <= 0 Then Fehler.Add({model1.Netz1.OutputNames(TG(i).OutputIndex), All_Labels(1971, Language), All_Labels(4105, Language)})
        Next
        ' The weight is checked only when Kostenschalter is exactly 1, although OptionenAusgabe
        ' treats any positive value as costs switched on.
        If Kostenschalter = 1 And KostenGewichtung <= 0 Then Fehler.Add({All_Labels(4132, Language), All_Labels(1971, Language), All_Labels(4118, Language)})

        For Each F As String() In Fehler
            FWForm.AddItem(1, F(0), F(1), F(2))
        Next
        ' The window is shown inside the MDI parent only when there are errors. Otherwise an open
        ' window is closed so an old list does not stay visible.
        If Fehler.Count > 0 Then
            FWForm.MdiParent = mdi
            FWForm.WindowState = FormWindowState.Normal
            FWForm.Icon = mdi.Icon
            FWForm.Show()
            FWForm.Ausgabe()
            FWForm.DGV1.ClearSelection()
            FWForm.BringToFront()
        ElseIf FWFormCounter > 0 Then
            FWForm.Close()
        End If
        Return Fehler.Count
    End Function

    ''' <summary>
    ''' The first folder of temp, the user's application data and the model's folder in which
    ''' both exchange files nnoptin.dat and nnoptout.dat can be written; "" when none can.
    ''' </summary>
    Private Function GetWorkingDir() As String
        ' Folders are tried in this order and the first usable one wins. Callers get "" when all
        ' three are blocked and must check for it.
        For Each TryDir As String In {FileIO.SpecialDirectories.Temp, FileIO.SpecialDirectories.CurrentUserApplicationData, model1.Netz1.path}
            ' Probing overwrites both files with the marker line that CheckUpdate looks for.
            If Not VersuchsPlanungForm.CheckBlocked(TryDir & "\nnoptin.dat") And Not VersuchsPlanungForm.CheckBlocked(TryDir & "\nnoptout.dat") Then Return TryDir
        Next
        MsgBox("All possible working directories are blocked!")
        Return ""
    End Function

    ''' <summary>
    ''' Counts the inputs of each group anew after an assignment changed.
    ''' </summary>
    Private Sub ZuordnungZaehlen()
        For g As Integer = 1 To RezGrCount
            ' For example, RGParentIndex values 1, 0, 1, 2 for four inputs give group 1 two inputs
            ' and group 2 one.
            RG(g).ZugKomp = Enumerable.Range(1, model1.Netz1.InputCount).Count(Function(i) RGParentIndex(i) = g)
        Next
        RezGruppenAusgabe()
        FreieParamAusgabe()
        UebersichtAusgabe()
    End Sub

    ''' <summary>
    ''' Reads name, number of active components and the concentration range of a group from
    ''' TextBox1-4 into the group; False with the program's message when a number is not one.
    ''' </summary>
    Private Function GruppeLesen(ByVal g As Integer) As Boolean
        ' The name is taken as typed. The group is written only after all three numbers pass, so a
        ' failed read leaves the group unchanged.
        If Not IsNumeric(TextBox2.Text) Or Not IsNumeric(TextBox3.Text) Or Not IsNumeric(TextBox4.Text) Then
            MsgBox(All_Labels(1942, Language))
            Return False
        End If
        RG(g).Name = TextBox1.Text
        RG(g).ActKomp = CInt(TextBox2.Text)
        RG(g).MinKonz = CDbl(TextBox3.Text)
        RG(g).MaxKonz = CDbl(TextBox4.Text)
        Return True
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The array grows before reading so GruppeLesen can fill slot RezGrCount + 1. The count
        ' rises only on success, so after a failed read the extra slot lies beyond the count and
        ' is reused on the next attempt.
        ReDim Preserve RG(RezGrCount + 1)
        If Not GruppeLesen(RezGrCount + 1) Then Exit Sub
        RezGrCount += 1
        ' Colours cycle through the eight entries. For example, ColorCounter 9 gives 9 Mod 8 = 1,
        ' which is LightGreen.
        RG(RezGrCount).Color = GruppenFarben(ColorCounter Mod GruppenFarben.Length).ToArgb()
        ColorCounter += 1
        ZuordnungZaehlen()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Changes the selected group in place. Its input assignments stay as they are.
        Dim g As Integer = GewaehlteZeile(DGV1)
        If g = 0 Then Exit Sub
        If GruppeLesen(g) Then ZuordnungZaehlen()
    End Sub

    ''' <summary>
    ''' Removes the selected group; its inputs become free, the later groups move down.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' For example, removing group 2 of 3 frees the inputs of group 2, renumbers the inputs of
        ' group 3 to 2, and moves RG(3) into RG(2).
        Dim g As Integer = GewaehlteZeile(DGV1)
        If g = 0 Then Exit Sub
        For i As Integer = 1 To model1.Netz1.InputCount
            ' The test for g comes before the test for above g, so an input just freed is not also
            ' decremented.
            If RGParentIndex(i) = g Then RGParentIndex(i) = 0
            If RGParentIndex(i) > g Then RGParentIndex(i) -= 1
        Next
        For k As Integer = g To RezGrCount - 1
            RG(k) = RG(k + 1)
        Next
        RezGrCount -= 1
        ReDim Preserve RG(RezGrCount)
        ZuordnungZaehlen()
    End Sub

    ''' <summary>
    ''' Copies the clicked group into TextBox1 to TextBox4 so Button2 can change it.
    ''' </summary>
    Private Sub DGV1_MouseClick(sender As Object, e As MouseEventArgs) Handles DGV1.MouseClick
        Dim g As Integer = GewaehlteZeile(DGV1)
        If g = 0 Then Exit Sub
        TextBox1.Text = RG(g).Name
        TextBox2.Text = RG(g).ActKomp
        TextBox3.Text = RG(g).MinKonz
        TextBox4.Text = RG(g).MaxKonz
    End Sub

    ''' <summary>
    ''' Assigns the numeric inputs selected in DGV2 to the group selected in DGV1.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim g As Integer = GewaehlteZeile(DGV1)
        If g = 0 Then
            MsgBox(All_Labels(4170, Language))
            Exit Sub
        End If
        ' A DGV2 row index plus 1 is the input number. Selected class inputs are skipped without a
        ' message.
        For Each Zeile As DataGridViewRow In DGV2.SelectedRows
            If model1.Netz1.InputClNum(Zeile.Index + 1) = 0 Then RGParentIndex(Zeile.Index + 1) = g
        Next
        ZuordnungZaehlen()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Frees every selected input, whether it was grouped or not.
        For Each Zeile As DataGridViewRow In DGV2.SelectedRows
            RGParentIndex(Zeile.Index + 1) = 0
        Next
        ZuordnungZaehlen()
    End Sub

    ''' <summary>
    ''' Puts the selected free parameter into the editor: its range, or its classes with the
    ''' all-classes entry first.
    ''' </summary>
    Private Sub DGV3_MouseClick(sender As Object, e As MouseEventArgs) Handles DGV3.MouseClick
        Dim z As Integer = GewaehlteZeile(DGV3)
        If z = 0 Then Exit Sub
        ' The input number comes from column 0 because DGV3 rows skip grouped inputs.
        FreeParamIndex = CInt(DGV3.Rows(z - 1).Cells(0).Value)
        With model1.Netz1
            TextBox5.Text = .InputNames(FreeParamIndex)
            ListBox1.Items.Clear()
            If .InputClNum(FreeParamIndex) = 0 Then
                TextBox6.Text = FreeInputMin(FreeParamIndex)
                TextBox7.Text = FreeInputMax(FreeParamIndex)
            Else
                TextBox6.Text = ""
                TextBox7.Text = ""
                ListBox1.Items.Add(All_Labels(1929, Language))
                For k As Integer = 1 To .InputClNum(FreeParamIndex)
                    ListBox1.Items.Add(.InputClNames(FreeParamIndex, k))
                Next
                ' Index 0 is the entry added first and k is class k, matching how
                ' SelectedClassIndex is stored and shown in DGV3.
                ListBox1.SelectedIndex = SelectedClassIndex(FreeParamIndex)
            End If
        End With
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' FreeParamIndex stays 0 until a row of DGV3 has been clicked, so the editor then applies
        ' nothing.
        If FreeParamIndex = 0 Then Exit Sub
        If model1.Netz1.InputClNum(FreeParamIndex) > 0 Then
            ' SelectedIndex is -1 when nothing is chosen, and Math.Max turns that into 0.
            SelectedClassIndex(FreeParamIndex) = Math.Max(0, ListBox1.SelectedIndex)
        Else
            If Not IsNumeric(TextBox6.Text) Or Not IsNumeric(TextBox7.Text) Then
                MsgBox(All_Labels(1942, Language))
                Exit Sub
            End If
            FreeInputMin(FreeParamIndex) = CDbl(TextBox6.Text)
            FreeInputMax(FreeParamIndex) = CDbl(TextBox7.Text)
        End If
        FreieParamAusgabe()
        UebersichtAusgabe()
    End Sub

    Private Sub ListBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox2.SelectedIndexChanged
        ' This handler also runs when DGV4_MouseClick sets ListBox2, which is why that handler
        ' sets the condition and value afterwards.
        Dim OutInd As Integer = ListBox2.SelectedIndex + 1
        ' Index 1 maps to Type 0, "=", in ZielLesen.
        ListBox3.SelectedIndex = 1
        With model1.Netz1
            ' A class output takes a class from ListBox4, a numeric one a value in TextBox8.
            TextBox8.Visible = .OutputClNum(OutInd) = 0
            ListBox4.Visible = .OutputClNum(OutInd) > 0
            If .OutputClNum(OutInd) > 0 Then
                ListBox4.Items.Clear()
                For k As Integer = 1 To .OutputClNum(OutInd)
                    ListBox4.Items.Add(.OutputClNames(OutInd, k))
                Next
                ListBox4.SelectedIndex = 0
            Else
                ' A numeric output starts with its maximum as the suggested value.
                TextBox8.Text = .OutputMax(OutInd)
            End If
        End With
    End Sub

    Private Sub DGV4_MouseClick(sender As Object, e As MouseEventArgs) Handles DGV4.MouseClick
        Dim t As Integer = GewaehlteZeile(DGV4)
        If t = 0 Then Exit Sub
        ' Choosing the output resets the condition and the value, so they follow it.
        ListBox2.SelectedIndex = TG(t).OutputIndex - 1
        ListBox3.SelectedIndex = TG(t).Type + 1
        TextBox8.Text = TG(t).Value
        ' The stored class number is 1-based and the list index is 0-based.
        If model1.Netz1.OutputClNum(TG(t).OutputIndex) > 0 Then ListBox4.SelectedIndex = CInt(TG(t).Value) - 1
        TextBox9.Text = TG(t).Penalty
    End Sub

    ''' <summary>
    ''' Reads the target of TextBox8/ListBox4 and TextBox9 into target t; a class target is
    ''' always "=" its class. False with the program's message when a number is not one.
    ''' </summary>
    Private Function ZielLesen(ByVal t As Integer) As Boolean
        ' ListBox3 index 0, 1 or 2 becomes Type -1, 0 or 1. For a class output, TextBox8 is not
        ' read and Value is the ListBox4 index plus 1.
        Dim OutInd As Integer = ListBox2.SelectedIndex + 1
        Dim Klasse As Boolean = model1.Netz1.OutputClNum(OutInd) > 0
        If (Not Klasse And Not IsNumeric(TextBox8.Text)) Or Not IsNumeric(TextBox9.Text) Then
            MsgBox(All_Labels(1942, Language))
            Return False
        End If
        TG(t).OutputIndex = OutInd
        TG(t).Type = If(Klasse, 0, ListBox3.SelectedIndex - 1)
        TG(t).Value = If(Klasse, ListBox4.SelectedIndex + 1, CDbl(TextBox8.Text))
        TG(t).Penalty = CDbl(TextBox9.Text)
        Return True
    End Function

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Uses the same grow-then-read pattern as Button1. The count rises only when ZielLesen
        ' succeeds.
        ReDim Preserve TG(TargetCount + 1)
        If Not ZielLesen(TargetCount + 1) Then Exit Sub
        TargetCount += 1
        TargetAusgabe()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim t As Integer = GewaehlteZeile(DGV4)
        If t = 0 Then Exit Sub
        ' Later targets move down one place, and the array is then cut to the new count.
        For k As Integer = t To TargetCount - 1
            TG(k) = TG(k + 1)
        Next
        TargetCount -= 1
        ReDim Preserve TG(TargetCount)
        TargetAusgabe()
    End Sub

    ''' <summary>
    ''' Changes the selected target, or the last one when none is selected.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        If TargetCount < 1 Then Exit Sub
        Dim t As Integer = GewaehlteZeile(DGV4)
        If t = 0 Then t = TargetCount
        If ZielLesen(t) Then TargetAusgabe()
    End Sub

    ''' <summary>
    ''' Loads a settings file in the layout Button10 saves, then shows every page anew.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        ' The dialog proposes a settings file named after the model in the model's folder.
        Dim OFD As New OpenFileDialog
        OFD.FileName = model1.path & "\" & model1.applicationname & ".opti"
        OFD.Filter = "Optimiererfiles (*.opti)|*.opti|Alle Dateien (*.*)|*.*"
        ' Language 4 gets an English filter. Every other value keeps the German one.
        If Language = 4 Then OFD.Filter = "Optimization Files (*.opti)|*.opti|All Files (*.*)|*.*"
        If OFD.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        Try
            Using sr As New StreamReader(OFD.FileName)
                ' Any other first line raises an exception and lands in the Catch below.
                If sr.ReadLine() <> "NNTool_2007_Opti" Then Throw New InvalidDataException()
                ' The file holds one value per line in a fixed order: groups, then four lines for
                ' each input, then targets, then options. Reading must follow the same order as
                ' saving.
                RezGrCount = CInt(sr.ReadLine())
                ReDim RG(RezGrCount)
                For iz As Integer = 1 To RezGrCount
                    RG(iz).Name = sr.ReadLine()
                    RG(iz).ZugKomp = CInt(sr.ReadLine())
                    RG(iz).ActKomp = CInt(sr.ReadLine())
                    RG(iz).MinKonz = CDbl(sr.ReadLine())
                    RG(iz).MaxKonz = CDbl(sr.ReadLine())
                    RG(iz).Color = CInt(sr.ReadLine())
                Next
                ' New groups continue the colour cycle after the loaded ones.
                ColorCounter = RezGrCount
                ' The per-input block assumes the file was saved for a model with the same
                ' InputCount.
                For iz As Integer = 1 To model1.Netz1.InputCount
                    RGParentIndex(iz) = CInt(sr.ReadLine())
                    SelectedClassIndex(iz) = CInt(sr.ReadLine())
                    FreeInputMin(iz) = CDbl(sr.ReadLine())
                    FreeInputMax(iz) = CDbl(sr.ReadLine())
                Next
                FreeCount = CInt(sr.ReadLine())
                TargetCount = CInt(sr.ReadLine())
                ReDim TG(TargetCount)
                For iz As Integer = 1 To TargetCount
                    TG(iz).OutputIndex = CInt(sr.ReadLine())
                    TG(iz).Type = CInt(sr.ReadLine())
                    TG(iz).Value = CDbl(sr.ReadLine())
                    TG(iz).Penalty = CDbl(sr.ReadLine())
                Next
                IterCountMax = CInt(sr.ReadLine())
                ExchangeCountMax = CInt(sr.ReadLine())
                EpsGradient = CDbl(sr.ReadLine())
                ReductionMin = CDbl(sr.ReadLine())
                KontiEinfluss = CDbl(sr.ReadLine())
                GrenzKonz = CDbl(sr.ReadLine())
                StartMode = CInt(sr.ReadLine())
                GesamtKonzentration = CDbl(sr.ReadLine())
                Kostenschalter = CInt(sr.ReadLine())
                KostenType = CInt(sr.ReadLine())
                KostenFile = sr.ReadLine()
                KostenGewichtung = CDbl(sr.ReadLine())
                SollKosten = CDbl(sr.ReadLine())
            End Using
        Catch
            ' After the message, the pages are still redrawn with whatever values were read before
            ' the failure.
            MsgBox(All_Labels(4172, Language))
        End Try
        RezGruppenAusgabe()
        FreieParamAusgabe()
        OptionenAusgabe()
        TargetAusgabe()
    End Sub

    ''' <summary>
    ''' Loads the cost of each input node from the file in TextBox18, one number a line.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Try
            ' Reads one cost a line into KostenText(1) onward. Val turns a line that does not
            ' start with a number into 0.
            Dim Zeilen() As String = File.ReadAllLines(TextBox18.Text)
            ' Stops at whichever runs out first, the file's lines or the cost fields.
            For j As Integer = 1 To Math.Min(Zeilen.Length, KostenText.Length - 1)
                KostenText(j).Text = Val(Zeilen(j - 1))
            Next
        Catch ex As Exception
            MsgBox(All_Labels(1604, Language) & TextBox18.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the cost of each input node to the file in TextBox18, the file the optimiser reads
    ''' as its cost file.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' With no path given, the cost file is named after the model in the model's folder.
        If TextBox18.Text = "" Then TextBox18.Text = model1.path & "\" & model1.applicationname & ".cos"
        Try
            Using sw As New StreamWriter(TextBox18.Text)
                For j As Integer = 1 To KostenText.Length - 1
                    ' Str always writes a period as the decimal point and pads positive numbers
                    ' with a space, which Trim removes.
                    sw.WriteLine(Str(Val(KostenText(j).Text)).Trim())
                Next
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the cost file the optimisation uses.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim OFD As New OpenFileDialog
        OFD.FileName = model1.path & "\" & model1.applicationname & ".cos"
        OFD.Filter = "Kostendatei (*.cos)|*.cos|Alle Dateien (*.*)|*.*"
        If Language = 4 Then OFD.Filter = "Costs Files (*.cos)|*.cos|All Files (*.*)|*.*"
        ' Only TextBox19 is set here. A cancelled dialog keeps the previous file.
        If OFD.ShowDialog(Me) = DialogResult.OK Then TextBox19.Text = OFD.FileName
    End Sub

    ''' <summary>
    ''' The prediction of the optimised inputs with its error estimate, in a workbook.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        ' Does nothing while Xin has not been set.
        If Xin Is Nothing Then Exit Sub
        ExcelCommunicationModule.SingleSetErrorPrognose(Xin)
    End Sub
End Class
