<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AusreisserForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Panel1 = New System.Windows.Forms.Panel()
        GroupBox2 = New System.Windows.Forms.GroupBox()
        TextBox4 = New System.Windows.Forms.TextBox()
        Button4 = New System.Windows.Forms.Button()
        Button3 = New System.Windows.Forms.Button()
        Button2 = New System.Windows.Forms.Button()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        TextBox3 = New System.Windows.Forms.TextBox()
        TextBox2 = New System.Windows.Forms.TextBox()
        Label3 = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        TextBox1 = New System.Windows.Forms.TextBox()
        Button1 = New System.Windows.Forms.Button()
        DataGridView1 = New System.Windows.Forms.DataGridView()
        Button5 = New System.Windows.Forms.Button()
        Button6 = New System.Windows.Forms.Button()
        Panel1.SuspendLayout()
        GroupBox2.SuspendLayout()
        GroupBox1.SuspendLayout()
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(Button6)
        Panel1.Controls.Add(GroupBox2)
        Panel1.Controls.Add(Button3)
        Panel1.Controls.Add(Button2)
        Panel1.Controls.Add(GroupBox1)
        Panel1.Controls.Add(Label1)
        Panel1.Controls.Add(TextBox1)
        Panel1.Controls.Add(Button1)
        Panel1.Dock = DockStyle.Bottom
        Panel1.Location = New Point(0, 450)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(972, 100)
        Panel1.TabIndex = 0
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(Button5)
        GroupBox2.Controls.Add(TextBox4)
        GroupBox2.Controls.Add(Button4)
        GroupBox2.Location = New Point(490, 6)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New Size(344, 90)
        GroupBox2.TabIndex = 7
        GroupBox2.TabStop = False
        GroupBox2.Text = "Reduziertes Patfile erzeugen"
        ' 
        ' TextBox4
        ' 
        TextBox4.Location = New Point(20, 18)
        TextBox4.Name = "TextBox4"
        TextBox4.Size = New Size(305, 20)
        TextBox4.TabIndex = 8
        ' 
        ' Button4
        ' 
        Button4.Location = New Point(21, 55)
        Button4.Name = "Button4"
        Button4.Size = New Size(75, 25)
        Button4.TabIndex = 7
        Button4.Text = "erzeugen"
        Button4.UseVisualStyleBackColor = True
        ' 
        ' Button3
        ' 
        Button3.Location = New Point(111, 61)
        Button3.Name = "Button3"
        Button3.Size = New Size(75, 25)
        Button3.TabIndex = 5
        Button3.Text = "aufheben"
        Button3.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(12, 61)
        Button2.Name = "Button2"
        Button2.Size = New Size(75, 25)
        Button2.TabIndex = 4
        Button2.Text = "markieren"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(TextBox3)
        GroupBox1.Controls.Add(TextBox2)
        GroupBox1.Controls.Add(Label3)
        GroupBox1.Controls.Add(Label2)
        GroupBox1.Location = New Point(257, 6)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New Size(210, 91)
        GroupBox1.TabIndex = 3
        GroupBox1.TabStop = False
        GroupBox1.Text = "Datensätze"
        ' 
        ' TextBox3
        ' 
        TextBox3.Location = New Point(82, 57)
        TextBox3.Name = "TextBox3"
        TextBox3.Size = New Size(83, 20)
        TextBox3.TabIndex = 3
        ' 
        ' TextBox2
        ' 
        TextBox2.Location = New Point(82, 22)
        TextBox2.Name = "TextBox2"
        TextBox2.Size = New Size(83, 20)
        TextBox2.TabIndex = 2
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New Point(12, 60)
        Label3.Name = "Label3"
        Label3.Size = New Size(44, 13)
        Label3.TabIndex = 1
        Label3.Text = "markiert"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(12, 24)
        Label2.Name = "Label2"
        Label2.Size = New Size(41, 13)
        Label2.TabIndex = 0
        Label2.Text = "gesamt"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(108, 20)
        Label1.Name = "Label1"
        Label1.Size = New Size(63, 13)
        Label1.TabIndex = 2
        Label1.Text = "Fehlerfaktor"
        ' 
        ' TextBox1
        ' 
        TextBox1.Location = New Point(177, 20)
        TextBox1.Name = "TextBox1"
        TextBox1.Size = New Size(42, 20)
        TextBox1.TabIndex = 1
        TextBox1.Text = "2"
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(12, 14)
        Button1.Name = "Button1"
        Button1.Size = New Size(75, 25)
        Button1.TabIndex = 0
        Button1.Text = "Berechnen"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' DataGridView1
        ' 
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToResizeRows = False
        DataGridView1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.Location = New Point(0, 0)
        DataGridView1.Name = "DataGridView1"
        DataGridView1.RowHeadersVisible = False
        DataGridView1.RowTemplate.Height = 20
        DataGridView1.RowTemplate.ReadOnly = True
        DataGridView1.Size = New Size(972, 450)
        DataGridView1.TabIndex = 1
        ' 
        ' Button5
        ' 
        Button5.Enabled = False
        Button5.Location = New Point(118, 55)
        Button5.Name = "Button5"
        Button5.Size = New Size(75, 25)
        Button5.TabIndex = 9
        Button5.Text = "öffnen"
        Button5.UseVisualStyleBackColor = True
        ' 
        ' Button6
        ' 
        Button6.Location = New Point(860, 18)
        Button6.Name = "Button6"
        Button6.Size = New Size(75, 25)
        Button6.TabIndex = 8
        Button6.Text = "Excel"
        Button6.UseVisualStyleBackColor = True
        ' 
        ' AusreisserForm
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(972, 550)
        Controls.Add(DataGridView1)
        Controls.Add(Panel1)
        Name = "AusreisserForm"
        Text = "Ausreisserliste"
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
End Class
