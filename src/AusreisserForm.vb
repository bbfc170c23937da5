' Shows the outlier list held in model1.Netz1 in a grid, lets the user rebuild it from the value
' in TextBox1, and mark or unmark selected entries through their Status field. The marked state
' lives only in that list, so every button that changes it redraws the grid through
' AusreisserAusgabe. A reduced pat file is written under the name in TextBox4, and Button5 loads
' that file. Button5 is enabled only after a successful write and is disabled again whenever the
' name changes, so writing must come before loading.
Imports System.ComponentModel

Public Class AusreisserForm


    ''' <summary>
    ''' Reset and recounted on every MCount call, so it never carries a count from an earlier
    ''' refresh.
    ''' </summary>
    Dim MarkiertCount As Integer
    ''' <summary>
    ''' Base name without folder or extension. It is set to a default in New, follows every TextBox4
    ''' edit, and is written back to TextBox4 on each refresh.
    ''' </summary>
    Dim ReduPatfileName As String

    ''' <summary>
    ''' Rebuilds the whole grid from the list. It runs after a recalculation and after each mark or
    ''' unmark, so the colours always match the current Status values.
    ''' </summary>
    Sub AusreisserAusgabe()
        With DataGridView1

            .ColumnCount = 7
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns(0).Name = All_Labels(2726, Language)
            .Columns(1).Name = All_Labels(2727, Language)
            .Columns(2).Name = All_Labels(2728, Language)
            .Columns(3).Name = All_Labels(2729, Language)
            .Columns(4).Name = All_Labels(2730, Language)
            .Columns(5).Name = All_Labels(2731, Language)
            .Columns(6).Name = All_Labels(2732, Language)


            For A = 0 To .ColumnCount - 1 ' Ausgabe Feldbeschriftung
                .Columns(A).Width = 100
            Next
            .Columns(3).Width = 300



            ' An empty list still leaves one row, blanked so no old values remain. Otherwise there
            ' is one row per entry, for example 5 entries give rows 0 to 4.
            .RowCount = 1
            If model1.Netz1.AusreisserListenLaenge > 0 Then
                .RowCount = model1.Netz1.AusreisserListenLaenge
            Else
                For A = 0 To .ColumnCount - 1

                    DataGridView1.Rows(0).Cells(A).Value = ""

                Next

            End If

            With model1.Netz1
                For A = 1 To .AusreisserListenLaenge
                    ' Grid row A-1 shows list entry A because the list is 1-based. Column 0 holds
                    ' that list index, which the mark and unmark buttons read, so a sorted grid
                    ' still marks the right entries.
                    DataGridView1.Rows(A - 1).Cells(0).Value = A
                    DataGridView1.Rows(A - 1).Cells(1).Value = .AusreisserListe(A).SatzNr
                    DataGridView1.Rows(A - 1).Cells(2).Value = .AusreisserListe(A).ParameterNr
                    DataGridView1.Rows(A - 1).Cells(3).Value = .AusreisserListe(A).ParameterName

                    DataGridView1.Rows(A - 1).Cells(4).Value = .AusreisserListe(A).Gem
                    DataGridView1.Rows(A - 1).Cells(5).Value = Sformat(.AusreisserListe(A).Prog, 4)
                    DataGridView1.Rows(A - 1).Cells(6).Value = Sformat(.AusreisserListe(A).RelErr, 2)

                    ' All seven cells are first reset to white because rows are reused between
                    ' refreshes. They turn red when Status is above 0.
                    For B = 0 To 6
                        DataGridView1.Rows(A - 1).Cells(B).Style.BackColor = Color.White

                        If .AusreisserListe(A).Status > 0 Then DataGridView1.Rows(A - 1).Cells(B).Style.BackColor = Color.Red

                    Next


                Next
            End With

        End With
        DataGridView1.ClearSelection()

        ' Setting TextBox4 raises TextChanged only if its text differs. That handler stores the
        ' name and disables Button5.
        TextBox2.Text = model1.Netz1.AusreisserListenLaenge
        TextBox3.Text = MCount()
        TextBox4.Text = ReduPatfileName
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        Try
            Dim F As Single
            ' The text is converted implicitly to Single. If that conversion or the calculation
            ' throws, Finally still restores the cursor.
            F = TextBox1.Text
            model1.Netz1.CalcAusreisserListeF(F)

            AusreisserAusgabe()
        Finally
            Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Counts entries whose Status is above 0, the same test that colours a row red.
    ''' </summary>
    Private Function MCount() As Integer

        With model1.Netz1

            MarkiertCount = 0
            For A = 1 To .AusreisserListenLaenge
                If .AusreisserListe(A).Status > 0 Then MarkiertCount = MarkiertCount + 1

            Next
        End With


        MCount = MarkiertCount
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'markieren
        With DataGridView1
            ' Every row is checked against the selection. Each selected row is mapped back to its
            ' list entry through the index in column 0.
            For A = 0 To .RowCount - 1
                If DataGridView1.SelectedRows.Contains(.Rows(A)) Then

                    ' Column 0 holds the 1-based list index of the row. Status 1 marks the entry.
                    model1.Netz1.AusreisserListeSetStatus(.Rows(A).Cells(0).Value) = 1

                End If
            Next
            AusreisserAusgabe()
            DataGridView1.ClearSelection()

        End With
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' aufheben
        With DataGridView1
            For A = 0 To .RowCount - 1
                If DataGridView1.SelectedRows.Contains(.Rows(A)) Then

                    ' Status 0 clears the mark, so the next refresh shows the row white again.
                    model1.Netz1.AusreisserListeSetStatus(.Rows(A).Cells(0).Value) = 0

                End If
            Next

            AusreisserAusgabe()
            DataGridView1.ClearSelection()

        End With
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub ' Funktion in der Demoversion deaktiviert
        End If


        Dim Erfolg As Boolean
        Dim Filename As String
        ' The same folder, name and ".pat" suffix are rebuilt in Button5_Click, so the load reads
        ' the file written here.
        Filename = model1.path & "\" & TextBox4.Text & ".pat"


        Erfolg = model1.Netz1.GenerateReducedPatFileF(Filename)

        If Erfolg Then
            MsgBox(All_Labels(2740, Language))
            ' Loading is allowed only after a successful write.
            Button5.Enabled = True
        Else
            MsgBox(All_Labels(2741, Language))
        End If
    End Sub

    Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        ReduPatfileName = model1.applicationname & "_redu" ' Default

        SetLabels()
    End Sub

    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        ReduPatfileName = TextBox4.Text
        Button5.Enabled = False
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Filename As String
        ' All MDI child windows are closed before the new file replaces the model data.
        Filename = model1.path & "\" & TextBox4.Text & ".pat"
        ' schliesst alle Fenster
        For Each ChildForm As Form In mdi.MdiChildren
            ChildForm.Close()
        Next

        ' The counter is reset so window numbering starts over for the new file.
        CCFormCounter = 0 ' neue Datei auch neuer Anstoss Fenster nach 10 Plots

        ' PatFile must be set before LoadPatfile, which reads the file just written under this
        ' name.
        model1.PatFile = Filename
        Call model1.LoadPatfile() ' neue Patfile einlesen

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' In the demo version only a message is shown, and the routine is not called.
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub ' Funktion in der Demoversion deaktiviert
        End If
        AusreisserListe()
    End Sub

    ''' <summary>
    ''' Fills the form title, buttons, group boxes and labels from All_Labels in the current
    ''' Language. It is called once from New after InitializeComponent.
    ''' </summary>
    Sub SetLabels()
        Me.Text = All_Labels(2711, Language)

        Button1.Text = All_Labels(2736, Language)
        Button2.Text = All_Labels(2719, Language)
        Button3.Text = All_Labels(2718, Language)
        Button4.Text = All_Labels(2737, Language)
        Button5.Text = All_Labels(2738, Language)
        Button6.Text = All_Labels(2722, Language)

        GroupBox1.Text = All_Labels(2712, Language)
        GroupBox2.Text = All_Labels(2739, Language)

        Label1.Text = All_Labels(2723, Language)
        Label2.Text = All_Labels(2717, Language)
        Label3.Text = All_Labels(2716, Language)

    End Sub
End Class
