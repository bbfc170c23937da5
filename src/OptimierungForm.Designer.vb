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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DGV1 = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DGV2 = New System.Windows.Forms.DataGridView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.DGV3 = New System.Windows.Forms.DataGridView()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.DGV4 = New System.Windows.Forms.DataGridView()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ListBox4 = New System.Windows.Forms.ListBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.ListBox3 = New System.Windows.Forms.ListBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.DGV6 = New System.Windows.Forms.DataGridView()
        Me.DGV5 = New System.Windows.Forms.DataGridView()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DGV7 = New System.Windows.Forms.DataGridView()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.ListBox5 = New System.Windows.Forms.ListBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.DGV8 = New System.Windows.Forms.DataGridView()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        CType(Me.DGV8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(1000, 650)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(992, 624)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Splitter1)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(992, 624)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.DGV3)
        Me.TabPage3.Controls.Add(Me.Panel5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(992, 624)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel7)
        Me.TabPage4.Controls.Add(Me.Panel6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(992, 624)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Panel16)
        Me.TabPage5.Controls.Add(Me.Panel17)
        Me.TabPage5.Controls.Add(Me.Panel15)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(992, 624)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TabPage5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.Panel9)
        Me.TabPage6.Controls.Add(Me.Panel8)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(992, 624)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "TabPage6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.Panel18)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(992, 624)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "TabPage7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox5)
        Me.Panel2.Controls.Add(Me.GroupBox6)
        Me.Panel2.Controls.Add(Me.GroupBox7)
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.DGV8)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(992, 579)
        Me.Panel2.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button9)
        Me.Panel1.Controls.Add(Me.Button10)
        Me.Panel1.Controls.Add(Me.Button11)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 579)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(992, 45)
        Me.Panel1.TabIndex = 1
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(10, 10)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(200, 25)
        Me.Button9.TabIndex = 0
        Me.Button9.Text = "Button9"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(220, 10)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(200, 25)
        Me.Button10.TabIndex = 1
        Me.Button10.Text = "Button10"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(430, 10)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(200, 25)
        Me.Button11.TabIndex = 2
        Me.Button11.Text = "Button11"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.TextBox13)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.TextBox14)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.TextBox15)
        Me.GroupBox5.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(300, 110)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.Text = "GroupBox5"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 25)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(180, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Label13"
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(200, 22)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(80, 20)
        Me.TextBox13.TabIndex = 1
        Me.TextBox13.ReadOnly = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 50)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(180, 20)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Label14"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(200, 47)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(80, 20)
        Me.TextBox14.TabIndex = 3
        Me.TextBox14.ReadOnly = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 75)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(180, 20)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Label15"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(200, 72)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(80, 20)
        Me.TextBox15.TabIndex = 5
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.TextBox16)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.TextBox17)
        Me.GroupBox6.Location = New System.Drawing.Point(320, 10)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(300, 110)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.Text = "GroupBox6"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 25)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(180, 20)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Label16"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(200, 22)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(80, 20)
        Me.TextBox16.TabIndex = 1
        Me.TextBox16.ReadOnly = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 50)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(180, 20)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Label17"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(200, 47)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(80, 20)
        Me.TextBox17.TabIndex = 3
        Me.TextBox17.ReadOnly = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RadioButton1)
        Me.GroupBox7.Controls.Add(Me.RadioButton2)
        Me.GroupBox7.Controls.Add(Me.TextBox19)
        Me.GroupBox7.Controls.Add(Me.Button15)
        Me.GroupBox7.Controls.Add(Me.ListBox5)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.TextBox20)
        Me.GroupBox7.Controls.Add(Me.Label21)
        Me.GroupBox7.Controls.Add(Me.TextBox21)
        Me.GroupBox7.Location = New System.Drawing.Point(630, 10)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(350, 160)
        Me.GroupBox7.TabIndex = 2
        Me.GroupBox7.Text = "GroupBox7"
        '
        'RadioButton1
        '
        Me.RadioButton1.Location = New System.Drawing.Point(10, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(160, 20)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "RadioButton1"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.Location = New System.Drawing.Point(175, 20)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(160, 20)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.Text = "RadioButton2"
        Me.RadioButton2.UseVisualStyleBackColor = True
        Me.RadioButton2.Checked = True
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(10, 48)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(290, 20)
        Me.TextBox19.TabIndex = 2
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(305, 47)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(30, 20)
        Me.Button15.TabIndex = 3
        Me.Button15.Text = "..."
        Me.Button15.UseVisualStyleBackColor = True
        '
        'ListBox5
        '
        Me.ListBox5.Location = New System.Drawing.Point(10, 75)
        Me.ListBox5.Name = "ListBox5"
        Me.ListBox5.Size = New System.Drawing.Size(60, 45)
        Me.ListBox5.TabIndex = 4
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(80, 78)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(110, 20)
        Me.Label20.TabIndex = 5
        Me.Label20.Text = "Label20"
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(200, 75)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(100, 20)
        Me.TextBox20.TabIndex = 6
        Me.TextBox20.Text = "0"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(80, 105)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 20)
        Me.Label21.TabIndex = 7
        Me.Label21.Text = "Label21"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(200, 102)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(100, 20)
        Me.TextBox21.TabIndex = 8
        Me.TextBox21.Text = "1"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 180)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(300, 20)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Label18"
        '
        'DGV8
        '
        Me.DGV8.Location = New System.Drawing.Point(10, 200)
        Me.DGV8.Name = "DGV8"
        Me.DGV8.Size = New System.Drawing.Size(970, 370)
        Me.DGV8.TabIndex = 4
        Me.DGV8.AllowUserToAddRows = False
        Me.DGV8.AllowUserToDeleteRows = False
        Me.DGV8.ReadOnly = True
        Me.DGV8.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV8.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.DGV2)
        Me.Panel4.Controls.Add(Me.GroupBox2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(484, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(508, 624)
        Me.Panel4.TabIndex = 0
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Splitter1.Location = New System.Drawing.Point(480, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 624)
        Me.Splitter1.TabIndex = 1
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.DGV1)
        Me.Panel3.Controls.Add(Me.GroupBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(480, 624)
        Me.Panel3.TabIndex = 2
        '
        'DGV1
        '
        Me.DGV1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV1.Location = New System.Drawing.Point(0, 160)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.Size = New System.Drawing.Size(480, 464)
        Me.DGV1.TabIndex = 0
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.ReadOnly = True
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBox3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TextBox4)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 160)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.Text = "GroupBox1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(200, 22)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 20)
        Me.TextBox1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(180, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Label2"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(200, 47)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(80, 20)
        Me.TextBox2.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 75)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(180, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Label3"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(200, 72)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(80, 20)
        Me.TextBox3.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(180, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Label4"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(200, 97)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(80, 20)
        Me.TextBox4.TabIndex = 7
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 127)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 25)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(140, 127)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(120, 25)
        Me.Button2.TabIndex = 9
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(270, 127)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 25)
        Me.Button3.TabIndex = 10
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'DGV2
        '
        Me.DGV2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV2.Location = New System.Drawing.Point(0, 60)
        Me.DGV2.Name = "DGV2"
        Me.DGV2.Size = New System.Drawing.Size(508, 564)
        Me.DGV2.TabIndex = 0
        Me.DGV2.AllowUserToAddRows = False
        Me.DGV2.AllowUserToDeleteRows = False
        Me.DGV2.ReadOnly = True
        Me.DGV2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(508, 60)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.Text = "GroupBox2"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(10, 22)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(160, 25)
        Me.Button4.TabIndex = 0
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(180, 22)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(160, 25)
        Me.Button5.TabIndex = 1
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'DGV3
        '
        Me.DGV3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV3.Location = New System.Drawing.Point(0, 0)
        Me.DGV3.Name = "DGV3"
        Me.DGV3.Size = New System.Drawing.Size(992, 514)
        Me.DGV3.TabIndex = 0
        Me.DGV3.AllowUserToAddRows = False
        Me.DGV3.AllowUserToDeleteRows = False
        Me.DGV3.ReadOnly = True
        Me.DGV3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GroupBox3)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 514)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(992, 110)
        Me.Panel5.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TextBox5)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.TextBox6)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.TextBox7)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(720, 100)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.Text = "GroupBox3"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(10, 25)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(250, 20)
        Me.TextBox5.TabIndex = 0
        Me.TextBox5.ReadOnly = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(280, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 20)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Min."
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(330, 25)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(280, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 20)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Max."
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(330, 52)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.TextBox7.TabIndex = 4
        '
        'ListBox1
        '
        Me.ListBox1.Location = New System.Drawing.Point(450, 20)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(160, 75)
        Me.ListBox1.TabIndex = 5
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(620, 25)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(90, 25)
        Me.Button6.TabIndex = 6
        Me.Button6.Text = "Button6"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.DGV4)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(992, 514)
        Me.Panel7.TabIndex = 0
        '
        'DGV4
        '
        Me.DGV4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV4.Location = New System.Drawing.Point(0, 0)
        Me.DGV4.Name = "DGV4"
        Me.DGV4.Size = New System.Drawing.Size(992, 514)
        Me.DGV4.TabIndex = 0
        Me.DGV4.AllowUserToAddRows = False
        Me.DGV4.AllowUserToDeleteRows = False
        Me.DGV4.ReadOnly = True
        Me.DGV4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.ListBox2)
        Me.Panel6.Controls.Add(Me.ListBox3)
        Me.Panel6.Controls.Add(Me.Label8)
        Me.Panel6.Controls.Add(Me.TextBox8)
        Me.Panel6.Controls.Add(Me.ListBox4)
        Me.Panel6.Controls.Add(Me.Label9)
        Me.Panel6.Controls.Add(Me.TextBox9)
        Me.Panel6.Controls.Add(Me.Button7)
        Me.Panel6.Controls.Add(Me.Button12)
        Me.Panel6.Controls.Add(Me.Button8)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 514)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(992, 110)
        Me.Panel6.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 5)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(250, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Ausgang"
        '
        'ListBox2
        '
        Me.ListBox2.Location = New System.Drawing.Point(10, 22)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(250, 80)
        Me.ListBox2.TabIndex = 1
        '
        'ListBox3
        '
        Me.ListBox3.Location = New System.Drawing.Point(270, 22)
        Me.ListBox3.Name = "ListBox3"
        Me.ListBox3.Size = New System.Drawing.Size(60, 50)
        Me.ListBox3.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(340, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(150, 15)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Label8"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(340, 22)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(150, 20)
        Me.TextBox8.TabIndex = 4
        '
        'ListBox4
        '
        Me.ListBox4.Location = New System.Drawing.Point(340, 22)
        Me.ListBox4.Name = "ListBox4"
        Me.ListBox4.Size = New System.Drawing.Size(150, 80)
        Me.ListBox4.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(500, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 15)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Label9"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(500, 22)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(80, 20)
        Me.TextBox9.TabIndex = 7
        Me.TextBox9.Text = "1"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(600, 20)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(120, 25)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Button7"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(600, 50)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(120, 25)
        Me.Button12.TabIndex = 9
        Me.Button12.Text = "Button12"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(600, 80)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(120, 25)
        Me.Button8.TabIndex = 10
        Me.Button8.Text = "Button8"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Panel16
        '
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel16.Location = New System.Drawing.Point(0, 25)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(992, 554)
        Me.Panel16.TabIndex = 0
        Me.Panel16.AutoScroll = True
        '
        'Panel17
        '
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(992, 25)
        Me.Panel17.TabIndex = 1
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.Label19)
        Me.Panel15.Controls.Add(Me.TextBox18)
        Me.Panel15.Controls.Add(Me.Button13)
        Me.Panel15.Controls.Add(Me.Button14)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel15.Location = New System.Drawing.Point(0, 579)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(992, 45)
        Me.Panel15.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 14)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(110, 20)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Label19"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(120, 11)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(500, 20)
        Me.TextBox18.TabIndex = 1
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(630, 10)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(100, 25)
        Me.Button13.TabIndex = 2
        Me.Button13.Text = "Button13"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(740, 10)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(100, 25)
        Me.Button14.TabIndex = 3
        Me.Button14.Text = "Button14"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Panel11)
        Me.Panel9.Controls.Add(Me.Splitter2)
        Me.Panel9.Controls.Add(Me.Panel10)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(992, 364)
        Me.Panel9.TabIndex = 0
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Panel12)
        Me.Panel8.Controls.Add(Me.Panel13)
        Me.Panel8.Controls.Add(Me.Panel14)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(0, 364)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(992, 260)
        Me.Panel8.TabIndex = 1
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.DGV6)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(484, 0)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(508, 364)
        Me.Panel11.TabIndex = 0
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Splitter2.Location = New System.Drawing.Point(480, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(4, 364)
        Me.Splitter2.TabIndex = 1
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.DGV5)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(480, 364)
        Me.Panel10.TabIndex = 2
        '
        'DGV5
        '
        Me.DGV5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV5.Location = New System.Drawing.Point(0, 0)
        Me.DGV5.Name = "DGV5"
        Me.DGV5.Size = New System.Drawing.Size(480, 364)
        Me.DGV5.TabIndex = 0
        Me.DGV5.AllowUserToAddRows = False
        Me.DGV5.AllowUserToDeleteRows = False
        Me.DGV5.ReadOnly = True
        Me.DGV5.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'DGV6
        '
        Me.DGV6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV6.Location = New System.Drawing.Point(0, 0)
        Me.DGV6.Name = "DGV6"
        Me.DGV6.Size = New System.Drawing.Size(508, 364)
        Me.DGV6.TabIndex = 0
        Me.DGV6.AllowUserToAddRows = False
        Me.DGV6.AllowUserToDeleteRows = False
        Me.DGV6.ReadOnly = True
        Me.DGV6.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.DGV7)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(662, 220)
        Me.Panel12.TabIndex = 0
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.GroupBox4)
        Me.Panel13.Controls.Add(Me.GroupBox8)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel13.Location = New System.Drawing.Point(662, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(330, 220)
        Me.Panel13.TabIndex = 1
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.Button16)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel14.Location = New System.Drawing.Point(0, 220)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(992, 40)
        Me.Panel14.TabIndex = 2
        '
        'DGV7
        '
        Me.DGV7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV7.Location = New System.Drawing.Point(0, 0)
        Me.DGV7.Name = "DGV7"
        Me.DGV7.Size = New System.Drawing.Size(662, 220)
        Me.DGV7.TabIndex = 0
        Me.DGV7.AllowUserToAddRows = False
        Me.DGV7.AllowUserToDeleteRows = False
        Me.DGV7.ReadOnly = True
        Me.DGV7.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.TextBox10)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.TextBox11)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.TextBox12)
        Me.GroupBox4.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(320, 110)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.Text = "GroupBox4"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(130, 20)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Label10"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(150, 22)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(150, 20)
        Me.TextBox10.TabIndex = 1
        Me.TextBox10.ReadOnly = True
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 50)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(130, 20)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Label11"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(150, 47)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(150, 20)
        Me.TextBox11.TabIndex = 3
        Me.TextBox11.ReadOnly = True
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 75)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(130, 20)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Label12"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(150, 72)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(150, 20)
        Me.TextBox12.TabIndex = 5
        Me.TextBox12.ReadOnly = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.TextBox22)
        Me.GroupBox8.Controls.Add(Me.Label23)
        Me.GroupBox8.Controls.Add(Me.TextBox23)
        Me.GroupBox8.Location = New System.Drawing.Point(5, 120)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(320, 80)
        Me.GroupBox8.TabIndex = 1
        Me.GroupBox8.Text = "GroupBox8"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(10, 25)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(130, 20)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "Label22"
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(150, 22)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(150, 20)
        Me.TextBox22.TabIndex = 1
        Me.TextBox22.ReadOnly = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(10, 50)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(130, 20)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "Label23"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(150, 47)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(150, 20)
        Me.TextBox23.TabIndex = 3
        Me.TextBox23.ReadOnly = True
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(10, 8)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(120, 25)
        Me.Button16.TabIndex = 0
        Me.Button16.Text = "Excel"
        Me.Button16.UseVisualStyleBackColor = True
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.GroupBox9)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(0, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(992, 624)
        Me.Panel18.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Label24)
        Me.GroupBox9.Controls.Add(Me.TextBox24)
        Me.GroupBox9.Controls.Add(Me.Label25)
        Me.GroupBox9.Controls.Add(Me.TextBox25)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Controls.Add(Me.TextBox26)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Controls.Add(Me.TextBox27)
        Me.GroupBox9.Controls.Add(Me.Label28)
        Me.GroupBox9.Controls.Add(Me.TextBox28)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.TextBox29)
        Me.GroupBox9.Controls.Add(Me.RadioButton3)
        Me.GroupBox9.Controls.Add(Me.RadioButton4)
        Me.GroupBox9.Controls.Add(Me.RadioButton5)
        Me.GroupBox9.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(500, 260)
        Me.GroupBox9.TabIndex = 0
        Me.GroupBox9.Text = "GroupBox9"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(10, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(280, 20)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Label24"
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(300, 22)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(120, 20)
        Me.TextBox24.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(10, 50)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(280, 20)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Label25"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(300, 47)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(120, 20)
        Me.TextBox25.TabIndex = 3
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(10, 75)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(280, 20)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Label26"
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(300, 72)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(120, 20)
        Me.TextBox26.TabIndex = 5
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(10, 100)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(280, 20)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Label27"
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(300, 97)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(120, 20)
        Me.TextBox27.TabIndex = 7
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(10, 125)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(280, 20)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "Label28"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(300, 122)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(120, 20)
        Me.TextBox28.TabIndex = 9
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(10, 150)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(280, 20)
        Me.Label29.TabIndex = 10
        Me.Label29.Text = "Label29"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(300, 147)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(120, 20)
        Me.TextBox29.TabIndex = 11
        '
        'RadioButton3
        '
        Me.RadioButton3.Location = New System.Drawing.Point(10, 180)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.Text = "RadioButton3"
        Me.RadioButton3.UseVisualStyleBackColor = True
        Me.RadioButton3.Checked = True
        '
        'RadioButton4
        '
        Me.RadioButton4.Location = New System.Drawing.Point(10, 205)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton4.TabIndex = 13
        Me.RadioButton4.Text = "RadioButton4"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.Location = New System.Drawing.Point(10, 230)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(300, 20)
        Me.RadioButton5.TabIndex = 14
        Me.RadioButton5.Text = "RadioButton5"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'OptimierungForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 650)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "OptimierungForm"
        Me.Text = "Optimierung"
        CType(Me.DGV8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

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

End Class
