''' <summary>
''' Collects warnings and errors through AddItem, then Ausgabe writes one grid row per entry and
''' shows error and warning totals in two labels. Clear empties the list before a new run. The
''' constructor raises FWFormCounter and the Disposed handler lowers it again.
''' </summary>
Public Class FehlerWarnungenForm
    Private Structure ErrWarn
        Dim Type As Integer 'Wenn Type=0 -> Warnung ; Wenn Type=1 -> Fehler
        Dim Betreff As String
        Dim Beschreibung As String
        Dim Ort As String
    End Structure
    ''' <summary>
    ''' Entries sit at indexes 1 to EWCount, and index 0 stays unused.
    ''' </summary>
    Private EW() As ErrWarn
    Private EWCount As Integer
    Private ErrCount As Integer
    Private WarCount As Integer

    Public Sub AddItem(Type As Integer, Betreff As String, beschreibung As String, Ort As String)
        EWCount += 1
        ' Grows the array by one and keeps the earlier entries, so after three calls EW has bounds
        ' 0 to 3.
        ReDim Preserve EW(EWCount)
        With EW(EWCount)
            .Type = Type
            .Betreff = Betreff
            .Beschreibung = beschreibung
            .Ort = Ort
        End With
    End Sub
    Public Sub Ausgabe()
        Me.Text = All_Labels(350, Language)
        With Me.DGV1
            ' Entry i goes to grid row i-1, so RowCount must equal EWCount; with no entries the
            ' loop does not run.
            .RowCount = EWCount
            .ColumnCount = 5
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Columns(0).Name = All_Labels(351, Language)
            .Columns(1).Name = ""
            .Columns(2).Name = All_Labels(352, Language)
            .Columns(3).Name = All_Labels(353, Language)
            .Columns(4).Name = All_Labels(354, Language)
            .Columns(0).Width = 40
            .Columns(1).Width = 80
            .Columns(2).Width = 200
            .Columns(3).Width = 470
            .Columns(4).Width = 150
            For i = 1 To Me.EWCount
                .Rows(i - 1).Cells(0).Value = i
                ' Type 0 is shown as a warning in yellow, and any other value is shown as an error
                ' in red.
                If EW(i).Type = 0 Then
                    .Rows(i - 1).Cells(1).Value = All_Labels(355, Language)
                    .Rows(i - 1).Cells(1).Style.BackColor = Color.Yellow
                Else
                    .Rows(i - 1).Cells(1).Value = All_Labels(356, Language)
                    .Rows(i - 1).Cells(1).Style.BackColor = Color.Red
                End If
                .Rows(i - 1).Cells(2).Value = EW(i).Betreff
                .Rows(i - 1).Cells(3).Value = EW(i).Beschreibung
                .Rows(i - 1).Cells(4).Value = EW(i).Ort
            Next
        End With
        ' The totals are reset first so that repeated Ausgabe calls do not add to old counts.
        ErrCount = 0
        WarCount = 0
        For i = 1 To Me.EWCount
            If EW(i).Type = 0 Then
                WarCount += 1
            Else
                ErrCount += 1
            End If
        Next
        Label1.Text = ErrCount & All_Labels(358, Language)
        Label1.BackColor = Color.Red
        Label2.Text = WarCount & All_Labels(357, Language)
        Label2.BackColor = Color.Yellow
    End Sub
    Public Sub Clear()
        EWCount = 0
        ' Without Preserve every entry is dropped; the grid keeps its old rows until Ausgabe runs
        ' again.
        ReDim EW(0)
    End Sub
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FWFormCounter += 1
    End Sub
    Private Sub FehlerWarnungenForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        FWFormCounter -= 1
    End Sub
    Public Sub SetLabels()

    End Sub
End Class
