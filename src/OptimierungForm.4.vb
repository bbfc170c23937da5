Imports System.IO
Imports Accord.Statistics

Partial Public Class OptimierungForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The file counts as updated only when its first line is neither the marker text below nor
    ''' empty. Every other case, including a read failure, returns False after telling the user.
    ''' </summary>
    Private Function CheckUpdate(ByVal filename As String) As Boolean
        Dim g As Boolean = False
        Try
            Dim reader As New StreamReader(filename)
            Dim Teststring As String
            Teststring = reader.ReadLine

            reader.Close()
            ' ReadLine returns Nothing for an empty file, and in VB Nothing = "" is True, so an
            ' empty file is reported as not updated. The text must match the marker exactly, case
            ' included, to count as not updated.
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
    ''' Target is a value type, so a copy read out of an array or list must be written back after
    ''' its fields are changed.
    ''' </summary>
    Private Structure Target
        Dim OutputIndex As Integer
        Dim Type As Integer
        Dim Value As Double
        Dim Penalty As Double
    End Structure

    ''' <summary>
    ''' RezGroup is also a value type. MinKonz and MaxKonz are plain Doubles, and this structure
    ''' does not check their order.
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
    ''' Captions change with Language only when this runs. Several controls share one label id; for
    ''' example Button2, Button6 and Button12 all use 4134, so editing that entry changes all of
    ''' them.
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
    ''' Removes the highlighted rows in all three grids so that none looks selected after the user
    ''' returns or switches tabs.
    ''' </summary>
    Private Sub ClearGrids()
        DGV3.ClearSelection()
        DGV7.ClearSelection()
        DGV8.ClearSelection()
    End Sub

    Private Sub OptimierungForm_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        ClearGrids()
    End Sub

    ''' <summary>
    ''' Click fires on mouse clicks on the tab headers. Switching tabs by keyboard does not raise
    ''' it, so the grids keep their selection then.
    ''' </summary>
    Private Sub TabControl1_Click(sender As Object, e As EventArgs) Handles TabControl1.Click
        ClearGrids()
    End Sub

    ' The members below are filled by the optimisation issue.
    Private Sub FreieParamAusgabe()
    End Sub

    Private Sub UebersichtAusgabe()
    End Sub

    Private Sub OptionenAusgabe()
    End Sub

    Private Function Konsistenzcheck() As Integer
    End Function

    Private Function GetWorkingDir() As String
    End Function
End Class
