<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptimierungForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        'Mono disposes a closed MDI child twice; the counter in the Disposed handler counts once.
        If IsDisposed Then Return
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As Windows.Forms.TabControl
    Friend WithEvents TabPage1 As Windows.Forms.TabPage
    Friend WithEvents TabPage2 As Windows.Forms.TabPage
    Friend WithEvents TabPage3 As Windows.Forms.TabPage
    Friend WithEvents TabPage4 As Windows.Forms.TabPage
    Friend WithEvents TabPage5 As Windows.Forms.TabPage
    Friend WithEvents TabPage6 As Windows.Forms.TabPage
    Friend WithEvents TabPage7 As Windows.Forms.TabPage
    Friend WithEvents Panel2 As Windows.Forms.Panel
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents Panel4 As Windows.Forms.Panel
    Friend WithEvents Splitter1 As Windows.Forms.Splitter
    Friend WithEvents Panel3 As Windows.Forms.Panel
    Friend WithEvents GroupBox1 As Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As Windows.Forms.TextBox
    Friend WithEvents Label2 As Windows.Forms.Label
    Friend WithEvents TextBox1 As Windows.Forms.TextBox
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents TextBox4 As Windows.Forms.TextBox
    Friend WithEvents Label4 As Windows.Forms.Label
    Friend WithEvents TextBox3 As Windows.Forms.TextBox
    Friend WithEvents Label3 As Windows.Forms.Label
    Friend WithEvents DGV1 As Windows.Forms.DataGridView
    Friend WithEvents Button3 As Windows.Forms.Button
    Friend WithEvents Button2 As Windows.Forms.Button
    Friend WithEvents Button1 As Windows.Forms.Button
    Friend WithEvents DGV2 As Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As Windows.Forms.GroupBox
    Friend WithEvents Button5 As Windows.Forms.Button
    Friend WithEvents Button4 As Windows.Forms.Button
    Friend WithEvents DGV3 As Windows.Forms.DataGridView
    Friend WithEvents Panel5 As Windows.Forms.Panel
    Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
    Friend WithEvents Label5 As Windows.Forms.Label
    Friend WithEvents Button6 As Windows.Forms.Button
    Friend WithEvents TextBox7 As Windows.Forms.TextBox
    Friend WithEvents Label6 As Windows.Forms.Label
    Friend WithEvents TextBox6 As Windows.Forms.TextBox
    Friend WithEvents TextBox5 As Windows.Forms.TextBox
    Friend WithEvents ListBox1 As Windows.Forms.ListBox
    Friend WithEvents Panel6 As Windows.Forms.Panel
    Friend WithEvents DGV4 As Windows.Forms.DataGridView
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents ListBox4 As Windows.Forms.ListBox
    Friend WithEvents TextBox8 As Windows.Forms.TextBox
    Friend WithEvents ListBox3 As Windows.Forms.ListBox
    Friend WithEvents ListBox2 As Windows.Forms.ListBox
    Friend WithEvents TextBox9 As Windows.Forms.TextBox
    Friend WithEvents Button7 As Windows.Forms.Button
    Friend WithEvents Button8 As Windows.Forms.Button
    Friend WithEvents Label8 As Windows.Forms.Label
    Friend WithEvents Panel7 As Windows.Forms.Panel
    Friend WithEvents Button9 As Windows.Forms.Button
    Friend WithEvents Label9 As Windows.Forms.Label
    Friend WithEvents Button10 As Windows.Forms.Button
    Friend WithEvents Panel9 As Windows.Forms.Panel
    Friend WithEvents Panel8 As Windows.Forms.Panel
    Friend WithEvents Splitter2 As Windows.Forms.Splitter
    Friend WithEvents Panel10 As Windows.Forms.Panel
    Friend WithEvents Panel11 As Windows.Forms.Panel
    Friend WithEvents DGV6 As Windows.Forms.DataGridView
    Friend WithEvents DGV5 As Windows.Forms.DataGridView
    Friend WithEvents Panel12 As Windows.Forms.Panel
    Friend WithEvents Panel14 As Windows.Forms.Panel
    Friend WithEvents Panel13 As Windows.Forms.Panel
    Friend WithEvents GroupBox4 As Windows.Forms.GroupBox
    Friend WithEvents TextBox12 As Windows.Forms.TextBox
    Friend WithEvents TextBox11 As Windows.Forms.TextBox
    Friend WithEvents TextBox10 As Windows.Forms.TextBox
    Friend WithEvents Label12 As Windows.Forms.Label
    Friend WithEvents Label11 As Windows.Forms.Label
    Friend WithEvents Label10 As Windows.Forms.Label
    Friend WithEvents DGV7 As Windows.Forms.DataGridView
    Friend WithEvents Button11 As Windows.Forms.Button
    Friend WithEvents Button12 As Windows.Forms.Button
    Friend WithEvents Panel16 As Windows.Forms.Panel
    Friend WithEvents Panel15 As Windows.Forms.Panel
    Friend WithEvents Panel17 As Windows.Forms.Panel
    Friend WithEvents Label19 As Windows.Forms.Label
    Friend WithEvents Button13 As Windows.Forms.Button
    Friend WithEvents TextBox18 As Windows.Forms.TextBox
    Friend WithEvents Button14 As Windows.Forms.Button
    Friend WithEvents GroupBox8 As Windows.Forms.GroupBox
    Friend WithEvents Label23 As Windows.Forms.Label
    Friend WithEvents TextBox22 As Windows.Forms.TextBox
    Friend WithEvents Label22 As Windows.Forms.Label
    Friend WithEvents TextBox23 As Windows.Forms.TextBox
    Friend WithEvents Label28 As Windows.Forms.Label
    Friend WithEvents Label27 As Windows.Forms.Label
    Friend WithEvents Label26 As Windows.Forms.Label
    Friend WithEvents Label25 As Windows.Forms.Label
    Friend WithEvents Label24 As Windows.Forms.Label
    Friend WithEvents GroupBox9 As Windows.Forms.GroupBox
    Friend WithEvents RadioButton3 As Windows.Forms.RadioButton
    Friend WithEvents TextBox28 As Windows.Forms.TextBox
    Friend WithEvents TextBox27 As Windows.Forms.TextBox
    Friend WithEvents TextBox26 As Windows.Forms.TextBox
    Friend WithEvents TextBox25 As Windows.Forms.TextBox
    Friend WithEvents TextBox24 As Windows.Forms.TextBox
    Friend WithEvents RadioButton5 As Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As Windows.Forms.RadioButton
    Friend WithEvents Button15 As Windows.Forms.Button
    Friend WithEvents Button16 As Windows.Forms.Button
    Friend WithEvents Label29 As Windows.Forms.Label
    Friend WithEvents TextBox29 As Windows.Forms.TextBox
    Friend WithEvents Panel18 As Windows.Forms.Panel
    Friend WithEvents GroupBox7 As Windows.Forms.GroupBox
    Friend WithEvents TextBox21 As Windows.Forms.TextBox
    Friend WithEvents Label21 As Windows.Forms.Label
    Friend WithEvents TextBox20 As Windows.Forms.TextBox
    Friend WithEvents ListBox5 As Windows.Forms.ListBox
    Friend WithEvents TextBox19 As Windows.Forms.TextBox
    Friend WithEvents Label20 As Windows.Forms.Label
    Friend WithEvents RadioButton2 As Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As Windows.Forms.RadioButton
    Friend WithEvents Label18 As Windows.Forms.Label
    Friend WithEvents DGV8 As Windows.Forms.DataGridView
    Friend WithEvents GroupBox6 As Windows.Forms.GroupBox
    Friend WithEvents TextBox17 As Windows.Forms.TextBox
    Friend WithEvents Label17 As Windows.Forms.Label
    Friend WithEvents TextBox16 As Windows.Forms.TextBox
    Friend WithEvents Label16 As Windows.Forms.Label
    Friend WithEvents GroupBox5 As Windows.Forms.GroupBox
    Friend WithEvents TextBox15 As Windows.Forms.TextBox
    Friend WithEvents Label15 As Windows.Forms.Label
    Friend WithEvents TextBox14 As Windows.Forms.TextBox
    Friend WithEvents Label14 As Windows.Forms.Label
    Friend WithEvents TextBox13 As Windows.Forms.TextBox
    Friend WithEvents Label13 As Windows.Forms.Label
    'Filled by the optimisation issue.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    End Sub

End Class
