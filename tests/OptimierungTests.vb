Imports System.IO

''' <summary>
''' Each test drives OptimierungForm as a user would: through clicks, tab changes and text entries,
''' never by setting its fields. Each test gets a freshly trained example net, because the
''' constructor runs Starten and every test opens its form through Optimierung.
''' </summary>
Public Class OptimierungTests

    Public Sub New()
        Starten()
    End Sub

    ''' <summary>
    ''' Trains the example net first, so the form opens with the net's inputs and its outputs
    ''' Festigkeit and Energie.
    ''' </summary>
    Private Function Optimierung() As OptimierungForm
        BeispielTrainiert()
        ' The menu click opens the form as an MDI child, and Kind returns the last child of that
        ' type, which is the one just opened.
        mdi.OptimierungToolStripMenuItem.PerformClick()
        Return Kind(Of OptimierungForm)()
    End Function

    ''' <summary>
    ''' Adds a target for output Ausgang, which is 1-based, so Ausgang 1 selects ListBox2 index 0.
    ''' </summary>
    Private Sub Ziel(ByVal Form As OptimierungForm, ByVal Ausgang As Integer, ByVal Wert As String)
        Seite(Form, 3)
        Form.ListBox2.SelectedIndex = Ausgang - 1
        Form.TextBox8.Text = Wert
        ' TextBox9 is always set to "1" together with the target value before Button7 adds the
        ' target.
        Form.TextBox9.Text = "1"
        Form.Button7.PerformClick()
    End Sub

    ''' <summary>
    ''' A button works only on the page that is shown, as for the user.
    ''' </summary>
    Private Sub Seite(ByVal Form As OptimierungForm, ByVal Nr As Integer)
        Form.TabControl1.SelectedIndex = Nr
        ' DoEvents lets the tab switch finish before the caller clicks anything on the new page.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' A user's click on a row of the grid.
    ''' </summary>
    Private Sub Zeilenklick(ByVal Gitter As DataGridView, ByVal Zeile As Integer)
        ' Column 1 is used so that the current row changes to Zeile before the click is raised.
        Gitter.CurrentCell = Gitter.Rows(Zeile).Cells(1)
        ' A DataGridView has no PerformClick, so the protected OnMouseClick is invoked through
        ' reflection, at a point inside the grid.
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(Gitter, {New MouseEventArgs(MouseButtons.Left, 1, 50, 30, 0)})
    End Sub

    ''' <summary>
    ''' Fills the four group fields on tab 1 and adds the group with Button1.
    ''' </summary>
    Private Sub Gruppe(ByVal Form As OptimierungForm, ByVal Name As String, ByVal Aktiv As String, ByVal Min As String, ByVal Max As String)
        Seite(Form, 1)
        Form.TextBox1.Text = Name
        Form.TextBox2.Text = Aktiv
        Form.TextBox3.Text = Min
        Form.TextBox4.Text = Max
        Form.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub TheFormOpensOnAllSevenTabsWithTheirLabels()
        Dim Form As OptimierungForm = Optimierung()
        ' One label number for each of the seven tabs, in tab order.
        Dim Labels() As Integer = {4131, 4113, 4108, 4105, 4132, 4104, 4102}
        For i As Integer = 0 To 6
            Form.TabControl1.SelectedIndex = i
            Application.DoEvents()
            Assert.Equal(All_Labels(Labels(i), Language), Form.TabControl1.SelectedTab.Text)
        Next
        Assert.Equal(All_Labels(4107, Language), Form.Button9.Text)
        Assert.Equal("200", Form.TextBox24.Text)
        Assert.Equal(5, Form.DGV3.RowCount)
        ' Panel16 holds two controls for each input node.
        Assert.Equal(model1.Netz1.InputNodeCount, Form.Panel16.Controls.Count \ 2)
    End Sub

    <Fact>
    Public Sub RecipeGroupsAndTargetsAreAddedChangedAndDeleted()
        Dim Form As OptimierungForm = Optimierung()
        With Form
            Gruppe(Form, "Gruppe", "2", "5", "100")
            Zeilenklick(.DGV1, 0)
            ' Three inputs are chosen for the group, but the existing note says one of them stays
            ' free.
            .DGV2.Rows(1).Selected = True
            .DGV2.Rows(3).Selected = True
            .DGV2.Rows(4).Selected = True
            .Button4.PerformClick()
            ' Material is a class input and stays free.
            Assert.Equal("2", .DGV1.Rows(0).Cells(2).Value.ToString())
            Assert.Equal("Gruppe", .DGV2.Rows(3).Cells(2).Value)
            ' Both TextBox17 and the row count of DGV3 fall from 5 to 3, and after the group is
            ' deleted TextBox17 is back at "5".
            Assert.Equal("3", .TextBox17.Text)
            Assert.Equal(3, .DGV3.RowCount)
            Zeilenklick(.DGV1, 0)
            .TextBox1.Text = "Neu"
            .Button2.PerformClick()
            Assert.Equal("Neu", .DGV2.Rows(1).Cells(2).Value)
            Zeilenklick(.DGV1, 0)
            .Button3.PerformClick()
            Assert.Equal(0, .DGV1.RowCount)
            Assert.Equal("5", .TextBox17.Text)

            Ziel(Form, 1, "350")
            Ziel(Form, 2, "150")
            Assert.Equal(2, .DGV8.RowCount)
            ' Selecting the first target row loads it, so Button12 changes that target in place
            ' instead of adding a new one.
            Zeilenklick(.DGV4, 0)
            .TextBox8.Text = "360"
            .Button12.PerformClick()
            Assert.Equal("360", .DGV8.Rows(0).Cells(3).Value)
            Zeilenklick(.DGV4, 1)
            .Button8.PerformClick()
            Assert.Equal(1, .DGV8.RowCount)
            ' Deleting the second target leaves only the first output's target.
            Assert.Equal("Festigkeit", .DGV8.Rows(0).Cells(1).Value)
        End With
    End Sub

    <Fact>
    Public Sub AnOptimisationRunFindsInputsWhosePredictionMeetsTheTargets()
        Dim Form As OptimierungForm = Optimierung()
        Ziel(Form, 1, "350")
        Ziel(Form, 2, "150")
        Seite(Form, 0)
        Form.Button9.PerformClick()
        ' The run switches to tab 5 only when it succeeds; the next test relies on it staying put
        ' on failure.
        Assert.Equal(5, Form.TabControl1.SelectedIndex)
        With model1.Netz1
            ' The arrays are 1-based, as NNFunction reads them, and index 0 stays unused.
            Dim Xin(.InputCount), Yout(.OutputCount) As String
            For i As Integer = 1 To .InputCount
                Xin(i) = CStr(Form.DGV6.Rows(i - 1).Cells(2).Value)
            Next
            ' Only the first input is checked against its range.
            Assert.InRange(CDbl(Xin(1)), .InputMin(1), .InputMax(1))
            .NNFunction(Xin, Yout)
            ' The found inputs are fed back through the net, whose outputs must lie within 3 of
            ' 350 and within 2 of 150.
            Assert.InRange(CDbl(Yout(1)), 347, 353)
            Assert.InRange(CDbl(Yout(2)), 148, 152)
            ' Precision 0 compares the two values after rounding them to whole numbers.
            Assert.Equal(CDbl(Form.DGV7.Rows(0).Cells(2).Value), CDbl(Yout(1)), 0)
        End With
        Assert.True(CDbl(Form.TextBox12.Text) < CDbl(Form.TextBox10.Text))
    End Sub

    <Fact>
    Public Sub AnInconsistentSetUpIsReportedInsteadOfRun()
        Dim Form As OptimierungForm = Optimierung()
        With Form
            Ziel(Form, 1, "350")
            Seite(Form, 2)
            Zeilenklick(.DGV3, 0)
            ' These two values are the inconsistent bounds that the test's name refers to.
            .TextBox6.Text = "100"
            .TextBox7.Text = "50"
            .Button6.PerformClick()
            Seite(Form, 0)
            .Button9.PerformClick()
            Assert.NotEqual(5, .TabControl1.SelectedIndex)
        End With
        ' The report lists exactly one entry, and it names Temperatur.
        Assert.Equal(1, FWForm.DGV1.RowCount)
        Assert.Equal("Temperatur", FWForm.DGV1.Rows(0).Cells(2).Value)
    End Sub

    <Fact>
    Public Sub SettingsSavedToAFileLoadBack()
        Dim Form As OptimierungForm = Optimierung()
        ' model1.path is the fresh temporary folder that Beispiel made, so the saved file belongs
        ' to this test alone.
        Dim Datei As String = Path.Combine(model1.path, "Einstellungen.opti")
        With Form
            Gruppe(Form, "Gruppe", "1", "0", "50")
            Zeilenklick(.DGV1, 0)
            .DGV2.Rows(2).Selected = True
            .Button4.PerformClick()
            Ziel(Form, 2, "120")
            Seite(Form, 6)
            .TextBox24.Text = "321"
            Seite(Form, 0)
            Dateiwahl(Datei, Sub() .Button10.PerformClick())
        End With
        ' DoEvents lets the closed form leave MdiChildren, so Kind returns the newly opened form
        ' with its default values, such as "200" in TextBox24.
        Form.Close()
        Application.DoEvents()
        mdi.OptimierungToolStripMenuItem.PerformClick()
        Form = Kind(Of OptimierungForm)()
        Dateiwahl(Datei, Sub() Form.Button11.PerformClick())
        With Form
            Assert.Equal("Gruppe", .DGV2.Rows(2).Cells(2).Value)
            Assert.Equal("Energie", .DGV8.Rows(0).Cells(1).Value)
            Assert.Equal("120", .DGV4.Rows(0).Cells(3).Value)
            Assert.Equal("321", .TextBox24.Text)
            ' With one input grouped out of five, four remain.
            Assert.Equal("4", .TextBox17.Text)
        End With
    End Sub

End Class
