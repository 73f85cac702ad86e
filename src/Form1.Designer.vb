Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.NumericUpDown37 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown36 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown35 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown34 = New System.Windows.Forms.NumericUpDown()
        Me.Button92 = New System.Windows.Forms.Button()
        Me.Button97 = New System.Windows.Forms.Button()
        Me.Button98 = New System.Windows.Forms.Button()
        Me.Button99 = New System.Windows.Forms.Button()
        Me.Button100 = New System.Windows.Forms.Button()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.Button75 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NumericUpDown25 = New System.Windows.Forms.NumericUpDown()
        Me.Button39 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Button90 = New System.Windows.Forms.Button()
        Me.Button89 = New System.Windows.Forms.Button()
        Me.Button88 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.VScrollBar4 = New System.Windows.Forms.VScrollBar()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.VScrollBar3 = New System.Windows.Forms.VScrollBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.VScrollBar2 = New System.Windows.Forms.VScrollBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button68 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Button67 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button66 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.Button71 = New System.Windows.Forms.Button()
        Me.Button70 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button37 = New System.Windows.Forms.Button()
        Me.Button36 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button34 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.Button73 = New System.Windows.Forms.Button()
        Me.Button72 = New System.Windows.Forms.Button()
        Me.Button26 = New System.Windows.Forms.Button()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Button40 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button44 = New System.Windows.Forms.Button()
        Me.Button43 = New System.Windows.Forms.Button()
        Me.Button42 = New System.Windows.Forms.Button()
        Me.Button41 = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.HScrollBar6 = New System.Windows.Forms.HScrollBar()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.Button17 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Button74 = New System.Windows.Forms.Button()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.Button27 = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown33 = New System.Windows.Forms.NumericUpDown()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.NumericUpDown30 = New System.Windows.Forms.NumericUpDown()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.NumericUpDown19 = New System.Windows.Forms.NumericUpDown()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.NumericUpDown20 = New System.Windows.Forms.NumericUpDown()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.NumericUpDown21 = New System.Windows.Forms.NumericUpDown()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.NumericUpDown22 = New System.Windows.Forms.NumericUpDown()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.NumericUpDown23 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown24 = New System.Windows.Forms.NumericUpDown()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button21 = New System.Windows.Forms.Button()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown32 = New System.Windows.Forms.NumericUpDown()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.NumericUpDown29 = New System.Windows.Forms.NumericUpDown()
        Me.Button83 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.NumericUpDown13 = New System.Windows.Forms.NumericUpDown()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.NumericUpDown14 = New System.Windows.Forms.NumericUpDown()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.NumericUpDown15 = New System.Windows.Forms.NumericUpDown()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.NumericUpDown16 = New System.Windows.Forms.NumericUpDown()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.NumericUpDown17 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown18 = New System.Windows.Forms.NumericUpDown()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button20 = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown31 = New System.Windows.Forms.NumericUpDown()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.NumericUpDown28 = New System.Windows.Forms.NumericUpDown()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button46 = New System.Windows.Forms.Button()
        Me.NumericUpDown7 = New System.Windows.Forms.NumericUpDown()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.NumericUpDown9 = New System.Windows.Forms.NumericUpDown()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.NumericUpDown10 = New System.Windows.Forms.NumericUpDown()
        Me.Button50 = New System.Windows.Forms.Button()
        Me.Button51 = New System.Windows.Forms.Button()
        Me.NumericUpDown11 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown12 = New System.Windows.Forms.NumericUpDown()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown27 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown26 = New System.Windows.Forms.NumericUpDown()
        Me.Button81 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.NumericUpDown6 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown5 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown4 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown3 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Button22 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.NumericUpDown37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.NumericUpDown33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.NumericUpDown32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown18, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.NumericUpDown27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.SlateGray
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label80)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(13, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(251, 124)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Communication"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.SlateGray
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(227, 15)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Serial number"
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.SlateGray
        Me.Label80.Location = New System.Drawing.Point(9, 60)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(227, 15)
        Me.Label80.TabIndex = 34
        Me.Label80.Text = "Firmware version"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Silver
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.Enabled = False
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Location = New System.Drawing.Point(142, 85)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(93, 24)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Connect"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.SlateGray
        Me.Label12.Location = New System.Drawing.Point(9, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(227, 15)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Hardware version"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Silver
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Location = New System.Drawing.Point(11, 85)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(96, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Search"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.SlateGray
        Me.GroupBox2.Controls.Add(Me.TextBox1)
        Me.GroupBox2.Controls.Add(Me.GroupBox12)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.Button78)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Button77)
        Me.GroupBox2.Controls.Add(Me.Button76)
        Me.GroupBox2.Controls.Add(Me.Button75)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown25)
        Me.GroupBox2.Controls.Add(Me.Button39)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Button13)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Controls.Add(Me.Button14)
        Me.GroupBox2.Controls.Add(Me.GroupBox13)
        Me.GroupBox2.Controls.Add(Me.Button15)
        Me.GroupBox2.Controls.Add(Me.GroupBox10)
        Me.GroupBox2.Controls.Add(Me.Button16)
        Me.GroupBox2.Controls.Add(Me.GroupBox9)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.ProgressBar1)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 250)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1281, 451)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Analog Signal"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.SlateGray
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Font = New System.Drawing.Font("Palace Script MT", 18.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(745, 324)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(162, 109)
        Me.TextBox1.TabIndex = 87
        Me.TextBox1.Text = "Sample Maker       engineering & production.Sample City (It) www.maker.example"
        Me.TextBox1.Visible = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label13)
        Me.GroupBox12.Controls.Add(Me.Label11)
        Me.GroupBox12.Controls.Add(Me.Label10)
        Me.GroupBox12.Controls.Add(Me.Label7)
        Me.GroupBox12.Controls.Add(Me.NumericUpDown37)
        Me.GroupBox12.Controls.Add(Me.NumericUpDown36)
        Me.GroupBox12.Controls.Add(Me.NumericUpDown35)
        Me.GroupBox12.Controls.Add(Me.NumericUpDown34)
        Me.GroupBox12.Controls.Add(Me.Button92)
        Me.GroupBox12.Controls.Add(Me.Button97)
        Me.GroupBox12.Controls.Add(Me.Button98)
        Me.GroupBox12.Controls.Add(Me.Button99)
        Me.GroupBox12.Controls.Add(Me.Button100)
        Me.GroupBox12.Enabled = False
        Me.GroupBox12.Location = New System.Drawing.Point(959, 289)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(186, 150)
        Me.GroupBox12.TabIndex = 86
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Output Contact"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(100, 98)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 13)
        Me.Label13.TabIndex = 82
        Me.Label13.Text = "Time 4"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(100, 68)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 81
        Me.Label11.Text = "Time 3"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(100, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 80
        Me.Label10.Text = "Time 2"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(100, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 79
        Me.Label7.Text = "Time 1"
        '
        'NumericUpDown37
        '
        Me.NumericUpDown37.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown37.Location = New System.Drawing.Point(140, 96)
        Me.NumericUpDown37.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown37.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown37.Name = "NumericUpDown37"
        Me.NumericUpDown37.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown37.TabIndex = 77
        Me.NumericUpDown37.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown37.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown36
        '
        Me.NumericUpDown36.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown36.Location = New System.Drawing.Point(140, 66)
        Me.NumericUpDown36.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown36.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown36.Name = "NumericUpDown36"
        Me.NumericUpDown36.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown36.TabIndex = 76
        Me.NumericUpDown36.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown36.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown35
        '
        Me.NumericUpDown35.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown35.Location = New System.Drawing.Point(140, 41)
        Me.NumericUpDown35.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown35.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown35.Name = "NumericUpDown35"
        Me.NumericUpDown35.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown35.TabIndex = 75
        Me.NumericUpDown35.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown35.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown34
        '
        Me.NumericUpDown34.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown34.Location = New System.Drawing.Point(140, 15)
        Me.NumericUpDown34.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown34.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown34.Name = "NumericUpDown34"
        Me.NumericUpDown34.ReadOnly = True
        Me.NumericUpDown34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NumericUpDown34.Size = New System.Drawing.Size(40, 20)
        Me.NumericUpDown34.TabIndex = 74
        Me.NumericUpDown34.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown34.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button92
        '
        Me.Button92.BackColor = System.Drawing.Color.Silver
        Me.Button92.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button92.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button92.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button92.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button92.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button92.Location = New System.Drawing.Point(9, 123)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(75, 21)
        Me.Button92.TabIndex = 73
        Me.Button92.Text = "Tamper  ?"
        Me.Button92.UseVisualStyleBackColor = False
        '
        'Button97
        '
        Me.Button97.BackColor = System.Drawing.Color.Silver
        Me.Button97.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button97.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button97.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button97.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button97.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button97.Location = New System.Drawing.Point(9, 96)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(75, 21)
        Me.Button97.TabIndex = 68
        Me.Button97.Text = " ch 4    ?"
        Me.Button97.UseVisualStyleBackColor = False
        '
        'Button98
        '
        Me.Button98.BackColor = System.Drawing.Color.Silver
        Me.Button98.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button98.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button98.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button98.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button98.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button98.Location = New System.Drawing.Point(9, 68)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(75, 21)
        Me.Button98.TabIndex = 67
        Me.Button98.Text = " ch 3    ?"
        Me.Button98.UseVisualStyleBackColor = False
        '
        'Button99
        '
        Me.Button99.BackColor = System.Drawing.Color.Silver
        Me.Button99.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button99.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button99.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button99.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button99.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button99.Location = New System.Drawing.Point(8, 41)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(75, 21)
        Me.Button99.TabIndex = 66
        Me.Button99.Text = " ch 2    ?"
        Me.Button99.UseVisualStyleBackColor = False
        '
        'Button100
        '
        Me.Button100.BackColor = System.Drawing.Color.Silver
        Me.Button100.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button100.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button100.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button100.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button100.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button100.Location = New System.Drawing.Point(9, 14)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(75, 21)
        Me.Button100.TabIndex = 65
        Me.Button100.Text = " ch 1    ?"
        Me.Button100.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.SlateGray
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(742, 327)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(165, 94)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 85
        Me.PictureBox2.TabStop = False
        '
        'Button78
        '
        Me.Button78.BackColor = System.Drawing.Color.Silver
        Me.Button78.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button78.Enabled = False
        Me.Button78.FlatAppearance.BorderSize = 2
        Me.Button78.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button78.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button78.Location = New System.Drawing.Point(1199, 295)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(74, 24)
        Me.Button78.TabIndex = 84
        Me.Button78.Text = "Trace Color"
        Me.Button78.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(749, 426)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "Label2"
        Me.Label2.Visible = False
        '
        'Button77
        '
        Me.Button77.BackColor = System.Drawing.Color.Silver
        Me.Button77.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button77.Enabled = False
        Me.Button77.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button77.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button77.Location = New System.Drawing.Point(1201, 415)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(74, 24)
        Me.Button77.TabIndex = 82
        Me.Button77.Text = "Grid On"
        Me.Button77.UseVisualStyleBackColor = False
        '
        'Button76
        '
        Me.Button76.BackColor = System.Drawing.Color.Silver
        Me.Button76.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button76.Enabled = False
        Me.Button76.FlatAppearance.BorderSize = 2
        Me.Button76.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button76.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button76.Location = New System.Drawing.Point(1199, 333)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(74, 24)
        Me.Button76.TabIndex = 81
        Me.Button76.Text = "Grid Color"
        Me.Button76.UseVisualStyleBackColor = False
        '
        'Button75
        '
        Me.Button75.BackColor = System.Drawing.Color.Silver
        Me.Button75.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button75.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button75.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button75.Location = New System.Drawing.Point(1200, 376)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(74, 24)
        Me.Button75.TabIndex = 80
        Me.Button75.Text = "Back Color"
        Me.Button75.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Silver
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(632, 293)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 20)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "--------"
        '
        'NumericUpDown25
        '
        Me.NumericUpDown25.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown25.Enabled = False
        Me.NumericUpDown25.Location = New System.Drawing.Point(263, 290)
        Me.NumericUpDown25.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown25.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown25.Name = "NumericUpDown25"
        Me.NumericUpDown25.ReadOnly = True
        Me.NumericUpDown25.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown25.TabIndex = 73
        Me.NumericUpDown25.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown25.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button39
        '
        Me.Button39.BackColor = System.Drawing.Color.Silver
        Me.Button39.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button39.Enabled = False
        Me.Button39.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button39.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button39.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button39.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button39.Location = New System.Drawing.Point(321, 289)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(54, 24)
        Me.Button39.TabIndex = 60
        Me.Button39.Text = "Single"
        Me.Button39.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Silver
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label5.Location = New System.Drawing.Point(1112, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(163, 18)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "Channel  n."
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Silver
        Me.Button13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button13.Enabled = False
        Me.Button13.FlatAppearance.BorderColor = System.Drawing.Color.Red
        Me.Button13.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button13.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button13.Location = New System.Drawing.Point(381, 289)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(54, 24)
        Me.Button13.TabIndex = 41
        Me.Button13.Text = "Read 1"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.SlateGray
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridView1.Enabled = False
        Me.DataGridView1.GridColor = System.Drawing.Color.Silver
        Me.DataGridView1.Location = New System.Drawing.Point(1112, 34)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(163, 251)
        Me.DataGridView1.TabIndex = 74
        '
        'Column1
        '
        Me.Column1.HeaderText = "Num."
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 50
        '
        'Column2
        '
        Me.Column2.HeaderText = "mSec"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 50
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Silver
        Me.Button14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button14.Enabled = False
        Me.Button14.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button14.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button14.Location = New System.Drawing.Point(441, 289)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(54, 24)
        Me.Button14.TabIndex = 42
        Me.Button14.Text = "Read 2"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'GroupBox13
        '
        Me.GroupBox13.BackColor = System.Drawing.Color.DodgerBlue
        Me.GroupBox13.Controls.Add(Me.Button90)
        Me.GroupBox13.Controls.Add(Me.Button89)
        Me.GroupBox13.Controls.Add(Me.Button88)
        Me.GroupBox13.Controls.Add(Me.Button79)
        Me.GroupBox13.Controls.Add(Me.Button6)
        Me.GroupBox13.Controls.Add(Me.Button28)
        Me.GroupBox13.Controls.Add(Me.Button5)
        Me.GroupBox13.Controls.Add(Me.VScrollBar4)
        Me.GroupBox13.Controls.Add(Me.HScrollBar1)
        Me.GroupBox13.Controls.Add(Me.VScrollBar3)
        Me.GroupBox13.Controls.Add(Me.Label1)
        Me.GroupBox13.Controls.Add(Me.VScrollBar2)
        Me.GroupBox13.Controls.Add(Me.Label3)
        Me.GroupBox13.Controls.Add(Me.VScrollBar1)
        Me.GroupBox13.Controls.Add(Me.Label8)
        Me.GroupBox13.Controls.Add(Me.Button68)
        Me.GroupBox13.Controls.Add(Me.Label9)
        Me.GroupBox13.Controls.Add(Me.Button67)
        Me.GroupBox13.Controls.Add(Me.Button4)
        Me.GroupBox13.Controls.Add(Me.Button66)
        Me.GroupBox13.Controls.Add(Me.Button10)
        Me.GroupBox13.Controls.Add(Me.Button65)
        Me.GroupBox13.Controls.Add(Me.Button11)
        Me.GroupBox13.Controls.Add(Me.Button12)
        Me.GroupBox13.Enabled = False
        Me.GroupBox13.Location = New System.Drawing.Point(6, 34)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(251, 280)
        Me.GroupBox13.TabIndex = 72
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Analog Calib"
        Me.GroupBox13.Visible = False
        '
        'Button90
        '
        Me.Button90.BackColor = System.Drawing.Color.Orange
        Me.Button90.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button90.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button90.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button90.Location = New System.Drawing.Point(120, 256)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(58, 20)
        Me.Button90.TabIndex = 78
        Me.Button90.Text = "Set 99"
        Me.Button90.UseVisualStyleBackColor = False
        '
        'Button89
        '
        Me.Button89.BackColor = System.Drawing.Color.Orange
        Me.Button89.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button89.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button89.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button89.Location = New System.Drawing.Point(188, 256)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(58, 20)
        Me.Button89.TabIndex = 77
        Me.Button89.Text = "Reset All"
        Me.Button89.UseVisualStyleBackColor = False
        '
        'Button88
        '
        Me.Button88.BackColor = System.Drawing.Color.Orange
        Me.Button88.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button88.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button88.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button88.Location = New System.Drawing.Point(17, 256)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(85, 20)
        Me.Button88.TabIndex = 76
        Me.Button88.Text = "Vref"
        Me.Button88.UseVisualStyleBackColor = False
        '
        'Button79
        '
        Me.Button79.BackColor = System.Drawing.Color.Orange
        Me.Button79.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button79.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button79.Location = New System.Drawing.Point(190, 24)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(54, 24)
        Me.Button79.TabIndex = 75
        Me.Button79.Text = "Modo 10"
        Me.Button79.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Orange
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button6.Location = New System.Drawing.Point(18, 231)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(85, 20)
        Me.Button6.TabIndex = 74
        Me.Button6.Text = "V. Cpu"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.Orange
        Me.Button28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button28.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button28.Location = New System.Drawing.Point(18, 28)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(116, 20)
        Me.Button28.TabIndex = 63
        Me.Button28.Text = "Full scale AD"
        Me.Button28.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Orange
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button5.Location = New System.Drawing.Point(18, 205)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(85, 20)
        Me.Button5.TabIndex = 73
        Me.Button5.Text = "V. Input"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'VScrollBar4
        '
        Me.VScrollBar4.LargeChange = 1
        Me.VScrollBar4.Location = New System.Drawing.Point(151, 169)
        Me.VScrollBar4.Maximum = 255
        Me.VScrollBar4.Name = "VScrollBar4"
        Me.VScrollBar4.Size = New System.Drawing.Size(16, 20)
        Me.VScrollBar4.TabIndex = 71
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(137, 28)
        Me.HScrollBar1.Maximum = 5100
        Me.HScrollBar1.Minimum = 4500
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(47, 15)
        Me.HScrollBar1.TabIndex = 0
        Me.HScrollBar1.Value = 4900
        '
        'VScrollBar3
        '
        Me.VScrollBar3.LargeChange = 1
        Me.VScrollBar3.Location = New System.Drawing.Point(151, 133)
        Me.VScrollBar3.Maximum = 255
        Me.VScrollBar3.Name = "VScrollBar3"
        Me.VScrollBar3.Size = New System.Drawing.Size(16, 20)
        Me.VScrollBar3.TabIndex = 70
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Yellow
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(120, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 15)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "ch1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'VScrollBar2
        '
        Me.VScrollBar2.LargeChange = 1
        Me.VScrollBar2.Location = New System.Drawing.Point(151, 94)
        Me.VScrollBar2.Maximum = 255
        Me.VScrollBar2.Name = "VScrollBar2"
        Me.VScrollBar2.Size = New System.Drawing.Size(16, 20)
        Me.VScrollBar2.TabIndex = 69
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Yellow
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(188, 210)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 15)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "ch2"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'VScrollBar1
        '
        Me.VScrollBar1.LargeChange = 1
        Me.VScrollBar1.Location = New System.Drawing.Point(151, 60)
        Me.VScrollBar1.Maximum = 255
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(16, 20)
        Me.VScrollBar1.TabIndex = 68
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Yellow
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(120, 236)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 15)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "ch3"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button68
        '
        Me.Button68.BackColor = System.Drawing.Color.Orange
        Me.Button68.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button68.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button68.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button68.Location = New System.Drawing.Point(18, 169)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(116, 20)
        Me.Button68.TabIndex = 67
        Me.Button68.Text = "OffSet   ch4"
        Me.Button68.UseVisualStyleBackColor = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Yellow
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(189, 236)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 15)
        Me.Label9.TabIndex = 35
        Me.Label9.Text = "ch4"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button67
        '
        Me.Button67.BackColor = System.Drawing.Color.Orange
        Me.Button67.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button67.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button67.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button67.Location = New System.Drawing.Point(18, 133)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(116, 20)
        Me.Button67.TabIndex = 66
        Me.Button67.Text = "OffSet   ch3"
        Me.Button67.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Orange
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button4.Location = New System.Drawing.Point(190, 56)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(54, 24)
        Me.Button4.TabIndex = 36
        Me.Button4.Text = "Calib 1"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button66
        '
        Me.Button66.BackColor = System.Drawing.Color.Orange
        Me.Button66.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button66.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button66.Location = New System.Drawing.Point(18, 94)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(116, 20)
        Me.Button66.TabIndex = 65
        Me.Button66.Text = "OffSet   ch2"
        Me.Button66.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Orange
        Me.Button10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button10.Location = New System.Drawing.Point(190, 94)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(54, 24)
        Me.Button10.TabIndex = 37
        Me.Button10.Text = "Calib 2"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button65
        '
        Me.Button65.BackColor = System.Drawing.Color.Orange
        Me.Button65.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button65.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button65.Location = New System.Drawing.Point(18, 60)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(116, 20)
        Me.Button65.TabIndex = 64
        Me.Button65.Text = "OffSet   ch1"
        Me.Button65.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Orange
        Me.Button11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button11.Location = New System.Drawing.Point(190, 133)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(54, 24)
        Me.Button11.TabIndex = 38
        Me.Button11.Text = "Calib 3"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Orange
        Me.Button12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Button12.Location = New System.Drawing.Point(190, 169)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(54, 24)
        Me.Button12.TabIndex = 39
        Me.Button12.Text = "Calib 4"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Silver
        Me.Button15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button15.Enabled = False
        Me.Button15.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button15.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button15.Location = New System.Drawing.Point(501, 289)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(54, 24)
        Me.Button15.TabIndex = 43
        Me.Button15.Text = "Read 3"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Button71)
        Me.GroupBox10.Controls.Add(Me.Button70)
        Me.GroupBox10.Controls.Add(Me.Button38)
        Me.GroupBox10.Controls.Add(Me.Button37)
        Me.GroupBox10.Controls.Add(Me.Button36)
        Me.GroupBox10.Controls.Add(Me.Button35)
        Me.GroupBox10.Controls.Add(Me.Button34)
        Me.GroupBox10.Controls.Add(Me.Button33)
        Me.GroupBox10.Controls.Add(Me.Button32)
        Me.GroupBox10.Controls.Add(Me.Button31)
        Me.GroupBox10.Controls.Add(Me.Button30)
        Me.GroupBox10.Controls.Add(Me.Button29)
        Me.GroupBox10.Enabled = False
        Me.GroupBox10.Location = New System.Drawing.Point(6, 315)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(362, 124)
        Me.GroupBox10.TabIndex = 59
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Output Signal Test"
        '
        'Button71
        '
        Me.Button71.BackColor = System.Drawing.Color.Silver
        Me.Button71.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button71.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button71.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button71.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button71.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button71.Location = New System.Drawing.Point(191, 85)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(75, 21)
        Me.Button71.TabIndex = 76
        Me.Button71.Text = "V. Cpu"
        Me.Button71.UseVisualStyleBackColor = False
        '
        'Button70
        '
        Me.Button70.BackColor = System.Drawing.Color.Silver
        Me.Button70.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button70.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button70.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button70.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button70.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button70.Location = New System.Drawing.Point(97, 85)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(75, 21)
        Me.Button70.TabIndex = 75
        Me.Button70.Text = "V. In"
        Me.Button70.UseVisualStyleBackColor = False
        '
        'Button38
        '
        Me.Button38.BackColor = System.Drawing.Color.Silver
        Me.Button38.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button38.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button38.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button38.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button38.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button38.Location = New System.Drawing.Point(315, 85)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(41, 21)
        Me.Button38.TabIndex = 74
        Me.Button38.Text = "Exit"
        Me.Button38.UseVisualStyleBackColor = False
        '
        'Button37
        '
        Me.Button37.BackColor = System.Drawing.Color.Silver
        Me.Button37.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button37.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button37.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button37.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button37.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button37.Location = New System.Drawing.Point(6, 85)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(75, 21)
        Me.Button37.TabIndex = 73
        Me.Button37.Text = "Tamper"
        Me.Button37.UseVisualStyleBackColor = False
        '
        'Button36
        '
        Me.Button36.BackColor = System.Drawing.Color.Silver
        Me.Button36.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button36.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button36.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button36.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button36.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button36.Location = New System.Drawing.Point(281, 55)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(75, 21)
        Me.Button36.TabIndex = 72
        Me.Button36.Text = "Tamper ch 4"
        Me.Button36.UseVisualStyleBackColor = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.Silver
        Me.Button35.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button35.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button35.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button35.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button35.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button35.Location = New System.Drawing.Point(191, 55)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(75, 21)
        Me.Button35.TabIndex = 71
        Me.Button35.Text = "Tamper ch 3"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'Button34
        '
        Me.Button34.BackColor = System.Drawing.Color.Silver
        Me.Button34.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button34.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button34.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button34.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button34.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button34.Location = New System.Drawing.Point(97, 55)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(75, 21)
        Me.Button34.TabIndex = 70
        Me.Button34.Text = "Tamper ch 2"
        Me.Button34.UseVisualStyleBackColor = False
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.Silver
        Me.Button33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button33.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button33.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button33.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button33.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button33.Location = New System.Drawing.Point(6, 55)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(75, 21)
        Me.Button33.TabIndex = 69
        Me.Button33.Text = "Tamper ch 1"
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.Silver
        Me.Button32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button32.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button32.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button32.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button32.Location = New System.Drawing.Point(281, 25)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(75, 21)
        Me.Button32.TabIndex = 68
        Me.Button32.Text = "Alarm ch 4"
        Me.Button32.UseVisualStyleBackColor = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.Silver
        Me.Button31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button31.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button31.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button31.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button31.Location = New System.Drawing.Point(191, 25)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(75, 21)
        Me.Button31.TabIndex = 67
        Me.Button31.Text = "Alarm ch 3"
        Me.Button31.UseVisualStyleBackColor = False
        '
        'Button30
        '
        Me.Button30.BackColor = System.Drawing.Color.Silver
        Me.Button30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button30.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button30.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button30.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button30.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button30.Location = New System.Drawing.Point(97, 25)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(75, 21)
        Me.Button30.TabIndex = 66
        Me.Button30.Text = "Alarm ch 2"
        Me.Button30.UseVisualStyleBackColor = False
        '
        'Button29
        '
        Me.Button29.BackColor = System.Drawing.Color.Silver
        Me.Button29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button29.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button29.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button29.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button29.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button29.Location = New System.Drawing.Point(6, 25)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(75, 21)
        Me.Button29.TabIndex = 65
        Me.Button29.Text = "Alarm ch 1"
        Me.Button29.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.Silver
        Me.Button16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button16.Enabled = False
        Me.Button16.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button16.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button16.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button16.Location = New System.Drawing.Point(561, 289)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(54, 24)
        Me.Button16.TabIndex = 44
        Me.Button16.Text = "Read 4"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.Button73)
        Me.GroupBox9.Controls.Add(Me.Button72)
        Me.GroupBox9.Controls.Add(Me.Button26)
        Me.GroupBox9.Controls.Add(Me.Label66)
        Me.GroupBox9.Controls.Add(Me.Label72)
        Me.GroupBox9.Controls.Add(Me.Label65)
        Me.GroupBox9.Controls.Add(Me.Label71)
        Me.GroupBox9.Controls.Add(Me.Label67)
        Me.GroupBox9.Controls.Add(Me.Label70)
        Me.GroupBox9.Controls.Add(Me.Label68)
        Me.GroupBox9.Controls.Add(Me.Label69)
        Me.GroupBox9.Enabled = False
        Me.GroupBox9.ForeColor = System.Drawing.Color.Black
        Me.GroupBox9.Location = New System.Drawing.Point(374, 315)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(362, 124)
        Me.GroupBox9.TabIndex = 58
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Alarm Read"
        '
        'Button73
        '
        Me.Button73.BackColor = System.Drawing.Color.Silver
        Me.Button73.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button73.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button73.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button73.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button73.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button73.Location = New System.Drawing.Point(272, 80)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(73, 24)
        Me.Button73.TabIndex = 61
        Me.Button73.Text = "Sound On"
        Me.Button73.UseVisualStyleBackColor = False
        '
        'Button72
        '
        Me.Button72.BackColor = System.Drawing.Color.Silver
        Me.Button72.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button72.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button72.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button72.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button72.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button72.Location = New System.Drawing.Point(184, 80)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(73, 24)
        Me.Button72.TabIndex = 60
        Me.Button72.Text = "Single"
        Me.Button72.UseVisualStyleBackColor = False
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.Color.Silver
        Me.Button26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button26.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button26.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button26.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button26.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button26.Location = New System.Drawing.Point(96, 80)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(73, 24)
        Me.Button26.TabIndex = 58
        Me.Button26.Text = "Alarm Read"
        Me.Button26.UseVisualStyleBackColor = False
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.Silver
        Me.Label66.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label66.Cursor = System.Windows.Forms.Cursors.No
        Me.Label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(96, 27)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(73, 15)
        Me.Label66.TabIndex = 51
        Me.Label66.Text = "Tamper ch 2"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label72
        '
        Me.Label72.BackColor = System.Drawing.Color.Silver
        Me.Label72.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label72.Cursor = System.Windows.Forms.Cursors.No
        Me.Label72.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(272, 55)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(73, 15)
        Me.Label72.TabIndex = 57
        Me.Label72.Text = "Alarm ch 4"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.Color.Silver
        Me.Label65.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label65.Cursor = System.Windows.Forms.Cursors.No
        Me.Label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(11, 27)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(73, 15)
        Me.Label65.TabIndex = 50
        Me.Label65.Text = "Tamper ch 1"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label71
        '
        Me.Label71.BackColor = System.Drawing.Color.Silver
        Me.Label71.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label71.Cursor = System.Windows.Forms.Cursors.No
        Me.Label71.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.Location = New System.Drawing.Point(184, 55)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(73, 15)
        Me.Label71.TabIndex = 56
        Me.Label71.Text = "Alarm ch 3"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.Color.Silver
        Me.Label67.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label67.Cursor = System.Windows.Forms.Cursors.No
        Me.Label67.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(184, 27)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(73, 15)
        Me.Label67.TabIndex = 52
        Me.Label67.Text = "Tamper ch 3"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label70
        '
        Me.Label70.BackColor = System.Drawing.Color.Silver
        Me.Label70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label70.Cursor = System.Windows.Forms.Cursors.No
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(96, 55)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(73, 15)
        Me.Label70.TabIndex = 55
        Me.Label70.Text = "Alarm ch 2"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.Silver
        Me.Label68.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label68.Cursor = System.Windows.Forms.Cursors.No
        Me.Label68.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(272, 27)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(73, 15)
        Me.Label68.TabIndex = 53
        Me.Label68.Text = "Tamper ch 4"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.Silver
        Me.Label69.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label69.Cursor = System.Windows.Forms.Cursors.No
        Me.Label69.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(11, 55)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(73, 15)
        Me.Label69.TabIndex = 54
        Me.Label69.Text = "Alarm ch 1"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBox1.Enabled = False
        Me.PictureBox1.Location = New System.Drawing.Point(263, 34)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(1000, 251)
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.Color.Yellow
        Me.ProgressBar1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.ProgressBar1.Location = New System.Drawing.Point(263, 18)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(846, 10)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 75
        '
        'Button40
        '
        Me.Button40.BackColor = System.Drawing.Color.Silver
        Me.Button40.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button40.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button40.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button40.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button40.ForeColor = System.Drawing.Color.Black
        Me.Button40.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button40.Location = New System.Drawing.Point(6, 14)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(112, 20)
        Me.Button40.TabIndex = 62
        Me.Button40.Text = "Gain "
        Me.Button40.UseVisualStyleBackColor = False
        '
        'Button45
        '
        Me.Button45.BackColor = System.Drawing.Color.Silver
        Me.Button45.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button45.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button45.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button45.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button45.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button45.Location = New System.Drawing.Point(6, 124)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(112, 20)
        Me.Button45.TabIndex = 67
        Me.Button45.Text = "N. of pulses "
        Me.Button45.UseVisualStyleBackColor = False
        '
        'Button44
        '
        Me.Button44.BackColor = System.Drawing.Color.Silver
        Me.Button44.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button44.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button44.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button44.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button44.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button44.Location = New System.Drawing.Point(6, 146)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(112, 20)
        Me.Button44.TabIndex = 66
        Me.Button44.Text = "time count "
        Me.Button44.UseVisualStyleBackColor = False
        '
        'Button43
        '
        Me.Button43.BackColor = System.Drawing.Color.Silver
        Me.Button43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button43.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button43.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button43.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button43.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button43.Location = New System.Drawing.Point(6, 168)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(112, 20)
        Me.Button43.TabIndex = 65
        Me.Button43.Text = "Ch1  Active-Inactive"
        Me.Button43.UseVisualStyleBackColor = False
        '
        'Button42
        '
        Me.Button42.BackColor = System.Drawing.Color.Silver
        Me.Button42.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button42.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button42.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button42.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button42.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button42.Location = New System.Drawing.Point(6, 58)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(112, 20)
        Me.Button42.TabIndex = 64
        Me.Button42.Text = "min. pulse time "
        Me.Button42.UseVisualStyleBackColor = False
        '
        'Button41
        '
        Me.Button41.BackColor = System.Drawing.Color.Silver
        Me.Button41.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button41.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button41.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button41.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button41.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button41.Location = New System.Drawing.Point(6, 36)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(112, 20)
        Me.Button41.TabIndex = 63
        Me.Button41.Text = "Alarm level  "
        Me.Button41.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.DodgerBlue
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.HScrollBar6)
        Me.GroupBox3.Enabled = False
        Me.GroupBox3.Location = New System.Drawing.Point(13, 181)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(249, 68)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Set Serial Number    "
        Me.GroupBox3.Visible = False
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button3.Location = New System.Drawing.Point(166, 29)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(54, 24)
        Me.Button3.TabIndex = 17
        Me.Button3.Text = "Prg"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'HScrollBar6
        '
        Me.HScrollBar6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.HScrollBar6.LargeChange = 1
        Me.HScrollBar6.Location = New System.Drawing.Point(6, 29)
        Me.HScrollBar6.Maximum = 9999
        Me.HScrollBar6.Name = "HScrollBar6"
        Me.HScrollBar6.Size = New System.Drawing.Size(104, 15)
        Me.HScrollBar6.TabIndex = 16
        Me.HScrollBar6.Value = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.SlateGray
        Me.GroupBox4.Controls.Add(Me.GroupBox14)
        Me.GroupBox4.Controls.Add(Me.GroupBox11)
        Me.GroupBox4.Controls.Add(Me.GroupBox8)
        Me.GroupBox4.Controls.Add(Me.GroupBox7)
        Me.GroupBox4.Controls.Add(Me.GroupBox6)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(275, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1018, 245)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Saved data"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Button17)
        Me.GroupBox14.Controls.Add(Me.Button7)
        Me.GroupBox14.Controls.Add(Me.Button9)
        Me.GroupBox14.Controls.Add(Me.Button8)
        Me.GroupBox14.ForeColor = System.Drawing.Color.Black
        Me.GroupBox14.Location = New System.Drawing.Point(825, 133)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(186, 97)
        Me.GroupBox14.TabIndex = 25
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Cleaner"
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.Silver
        Me.Button17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button17.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button17.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button17.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button17.Location = New System.Drawing.Point(111, 67)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(69, 24)
        Me.Button17.TabIndex = 77
        Me.Button17.Text = "Clean ch 4"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Silver
        Me.Button7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button7.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button7.Location = New System.Drawing.Point(6, 23)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(69, 24)
        Me.Button7.TabIndex = 74
        Me.Button7.Text = "Clean ch 1"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Silver
        Me.Button9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button9.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button9.Location = New System.Drawing.Point(6, 67)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(69, 24)
        Me.Button9.TabIndex = 76
        Me.Button9.Text = "Clean ch 3"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Silver
        Me.Button8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button8.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button8.Location = New System.Drawing.Point(111, 23)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(69, 24)
        Me.Button8.TabIndex = 75
        Me.Button8.Text = "Clean ch 2"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.Button74)
        Me.GroupBox11.Controls.Add(Me.Button69)
        Me.GroupBox11.Controls.Add(Me.Button64)
        Me.GroupBox11.Controls.Add(Me.Button27)
        Me.GroupBox11.ForeColor = System.Drawing.Color.Black
        Me.GroupBox11.Location = New System.Drawing.Point(825, 13)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(186, 106)
        Me.GroupBox11.TabIndex = 24
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Tamper "
        '
        'Button74
        '
        Me.Button74.BackColor = System.Drawing.Color.Silver
        Me.Button74.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button74.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button74.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button74.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button74.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button74.Location = New System.Drawing.Point(106, 62)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(69, 24)
        Me.Button74.TabIndex = 78
        Me.Button74.Text = "Set Tamper 4"
        Me.Button74.UseVisualStyleBackColor = False
        '
        'Button69
        '
        Me.Button69.BackColor = System.Drawing.Color.Silver
        Me.Button69.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button69.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button69.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button69.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button69.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button69.Location = New System.Drawing.Point(6, 62)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(69, 24)
        Me.Button69.TabIndex = 77
        Me.Button69.Text = "Set Tamper 3"
        Me.Button69.UseVisualStyleBackColor = False
        '
        'Button64
        '
        Me.Button64.BackColor = System.Drawing.Color.Silver
        Me.Button64.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button64.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button64.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button64.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button64.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button64.Location = New System.Drawing.Point(106, 19)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(69, 24)
        Me.Button64.TabIndex = 76
        Me.Button64.Text = "Set Tamper 2"
        Me.Button64.UseVisualStyleBackColor = False
        '
        'Button27
        '
        Me.Button27.BackColor = System.Drawing.Color.Silver
        Me.Button27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button27.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button27.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button27.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button27.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button27.Location = New System.Drawing.Point(6, 19)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(69, 24)
        Me.Button27.TabIndex = 75
        Me.Button27.Text = "Set Tamper 1"
        Me.Button27.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.NumericUpDown33)
        Me.GroupBox8.Controls.Add(Me.Button87)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown30)
        Me.GroupBox8.Controls.Add(Me.Button84)
        Me.GroupBox8.Controls.Add(Me.Button58)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown19)
        Me.GroupBox8.Controls.Add(Me.Button59)
        Me.GroupBox8.Controls.Add(Me.Button60)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown20)
        Me.GroupBox8.Controls.Add(Me.Button61)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown21)
        Me.GroupBox8.Controls.Add(Me.Button62)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown22)
        Me.GroupBox8.Controls.Add(Me.Button63)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown23)
        Me.GroupBox8.Controls.Add(Me.NumericUpDown24)
        Me.GroupBox8.Controls.Add(Me.Button25)
        Me.GroupBox8.Controls.Add(Me.Button21)
        Me.GroupBox8.ForeColor = System.Drawing.Color.Black
        Me.GroupBox8.Location = New System.Drawing.Point(603, 13)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(186, 217)
        Me.GroupBox8.TabIndex = 23
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Channel 4"
        '
        'NumericUpDown33
        '
        Me.NumericUpDown33.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown33.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown33.Location = New System.Drawing.Point(124, 80)
        Me.NumericUpDown33.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown33.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown33.Name = "NumericUpDown33"
        Me.NumericUpDown33.ReadOnly = True
        Me.NumericUpDown33.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown33.TabIndex = 89
        Me.NumericUpDown33.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown33.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button87
        '
        Me.Button87.BackColor = System.Drawing.Color.Silver
        Me.Button87.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button87.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button87.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button87.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button87.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button87.Location = New System.Drawing.Point(6, 80)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(112, 20)
        Me.Button87.TabIndex = 88
        Me.Button87.Text = "max pulse time"
        Me.Button87.UseVisualStyleBackColor = False
        '
        'NumericUpDown30
        '
        Me.NumericUpDown30.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown30.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown30.Location = New System.Drawing.Point(124, 102)
        Me.NumericUpDown30.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown30.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown30.Name = "NumericUpDown30"
        Me.NumericUpDown30.ReadOnly = True
        Me.NumericUpDown30.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown30.TabIndex = 87
        Me.NumericUpDown30.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown30.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button84
        '
        Me.Button84.BackColor = System.Drawing.Color.Silver
        Me.Button84.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button84.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button84.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button84.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button84.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button84.Location = New System.Drawing.Point(6, 102)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(112, 20)
        Me.Button84.TabIndex = 86
        Me.Button84.Text = "One Shot Time"
        Me.Button84.UseVisualStyleBackColor = False
        '
        'Button58
        '
        Me.Button58.BackColor = System.Drawing.Color.Silver
        Me.Button58.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button58.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button58.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button58.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button58.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button58.Location = New System.Drawing.Point(6, 124)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(112, 20)
        Me.Button58.TabIndex = 85
        Me.Button58.Text = "N. of pulses "
        Me.Button58.UseVisualStyleBackColor = False
        '
        'NumericUpDown19
        '
        Me.NumericUpDown19.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown19.Location = New System.Drawing.Point(124, 124)
        Me.NumericUpDown19.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown19.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown19.Name = "NumericUpDown19"
        Me.NumericUpDown19.ReadOnly = True
        Me.NumericUpDown19.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown19.TabIndex = 61
        Me.NumericUpDown19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown19.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button59
        '
        Me.Button59.BackColor = System.Drawing.Color.Silver
        Me.Button59.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button59.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button59.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button59.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button59.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button59.Location = New System.Drawing.Point(6, 14)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(112, 20)
        Me.Button59.TabIndex = 80
        Me.Button59.Text = "Gain "
        Me.Button59.UseVisualStyleBackColor = False
        '
        'Button60
        '
        Me.Button60.BackColor = System.Drawing.Color.Silver
        Me.Button60.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button60.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button60.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button60.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button60.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button60.Location = New System.Drawing.Point(6, 146)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(112, 20)
        Me.Button60.TabIndex = 84
        Me.Button60.Text = "time count "
        Me.Button60.UseVisualStyleBackColor = False
        '
        'NumericUpDown20
        '
        Me.NumericUpDown20.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown20.Location = New System.Drawing.Point(124, 146)
        Me.NumericUpDown20.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown20.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown20.Name = "NumericUpDown20"
        Me.NumericUpDown20.ReadOnly = True
        Me.NumericUpDown20.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown20.TabIndex = 60
        Me.NumericUpDown20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown20.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button61
        '
        Me.Button61.BackColor = System.Drawing.Color.Silver
        Me.Button61.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button61.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button61.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button61.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button61.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button61.Location = New System.Drawing.Point(6, 168)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(112, 20)
        Me.Button61.TabIndex = 83
        Me.Button61.Text = "Ch4  Active-Inactive"
        Me.Button61.UseVisualStyleBackColor = False
        '
        'NumericUpDown21
        '
        Me.NumericUpDown21.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown21.Location = New System.Drawing.Point(124, 168)
        Me.NumericUpDown21.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown21.Name = "NumericUpDown21"
        Me.NumericUpDown21.ReadOnly = True
        Me.NumericUpDown21.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown21.TabIndex = 59
        Me.NumericUpDown21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown21.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button62
        '
        Me.Button62.BackColor = System.Drawing.Color.Silver
        Me.Button62.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button62.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button62.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button62.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button62.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button62.Location = New System.Drawing.Point(6, 58)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(112, 20)
        Me.Button62.TabIndex = 82
        Me.Button62.Text = "min. pulse time "
        Me.Button62.UseVisualStyleBackColor = False
        '
        'NumericUpDown22
        '
        Me.NumericUpDown22.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown22.Location = New System.Drawing.Point(125, 58)
        Me.NumericUpDown22.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDown22.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown22.Name = "NumericUpDown22"
        Me.NumericUpDown22.ReadOnly = True
        Me.NumericUpDown22.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown22.TabIndex = 58
        Me.NumericUpDown22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown22.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button63
        '
        Me.Button63.BackColor = System.Drawing.Color.Silver
        Me.Button63.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button63.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button63.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button63.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button63.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button63.Location = New System.Drawing.Point(6, 36)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(112, 20)
        Me.Button63.TabIndex = 81
        Me.Button63.Text = "Alarm level  "
        Me.Button63.UseVisualStyleBackColor = False
        '
        'NumericUpDown23
        '
        Me.NumericUpDown23.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown23.Location = New System.Drawing.Point(125, 36)
        Me.NumericUpDown23.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown23.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown23.Name = "NumericUpDown23"
        Me.NumericUpDown23.ReadOnly = True
        Me.NumericUpDown23.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown23.TabIndex = 57
        Me.NumericUpDown23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown23.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown24
        '
        Me.NumericUpDown24.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown24.Location = New System.Drawing.Point(125, 14)
        Me.NumericUpDown24.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown24.Minimum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.NumericUpDown24.Name = "NumericUpDown24"
        Me.NumericUpDown24.ReadOnly = True
        Me.NumericUpDown24.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown24.TabIndex = 56
        Me.NumericUpDown24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown24.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.Silver
        Me.Button25.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button25.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button25.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button25.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button25.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button25.Location = New System.Drawing.Point(72, 192)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(46, 18)
        Me.Button25.TabIndex = 35
        Me.Button25.Text = "Read"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.Silver
        Me.Button21.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button21.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button21.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button21.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button21.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button21.Location = New System.Drawing.Point(6, 192)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(46, 18)
        Me.Button21.TabIndex = 32
        Me.Button21.Text = "Reset"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.NumericUpDown32)
        Me.GroupBox7.Controls.Add(Me.Button86)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown29)
        Me.GroupBox7.Controls.Add(Me.Button83)
        Me.GroupBox7.Controls.Add(Me.Button52)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown13)
        Me.GroupBox7.Controls.Add(Me.Button53)
        Me.GroupBox7.Controls.Add(Me.Button54)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown14)
        Me.GroupBox7.Controls.Add(Me.Button55)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown15)
        Me.GroupBox7.Controls.Add(Me.Button56)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown16)
        Me.GroupBox7.Controls.Add(Me.Button57)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown17)
        Me.GroupBox7.Controls.Add(Me.NumericUpDown18)
        Me.GroupBox7.Controls.Add(Me.Button24)
        Me.GroupBox7.Controls.Add(Me.Button20)
        Me.GroupBox7.ForeColor = System.Drawing.Color.Black
        Me.GroupBox7.Location = New System.Drawing.Point(407, 13)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(186, 217)
        Me.GroupBox7.TabIndex = 22
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Channel 3"
        '
        'NumericUpDown32
        '
        Me.NumericUpDown32.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown32.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown32.Location = New System.Drawing.Point(124, 80)
        Me.NumericUpDown32.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown32.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown32.Name = "NumericUpDown32"
        Me.NumericUpDown32.ReadOnly = True
        Me.NumericUpDown32.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown32.TabIndex = 83
        Me.NumericUpDown32.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown32.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button86
        '
        Me.Button86.BackColor = System.Drawing.Color.Silver
        Me.Button86.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button86.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button86.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button86.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button86.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button86.Location = New System.Drawing.Point(6, 80)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(112, 20)
        Me.Button86.TabIndex = 82
        Me.Button86.Text = "max pulse time"
        Me.Button86.UseVisualStyleBackColor = False
        '
        'NumericUpDown29
        '
        Me.NumericUpDown29.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown29.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown29.Location = New System.Drawing.Point(124, 102)
        Me.NumericUpDown29.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown29.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown29.Name = "NumericUpDown29"
        Me.NumericUpDown29.ReadOnly = True
        Me.NumericUpDown29.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown29.TabIndex = 81
        Me.NumericUpDown29.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown29.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button83
        '
        Me.Button83.BackColor = System.Drawing.Color.Silver
        Me.Button83.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button83.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button83.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button83.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button83.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button83.Location = New System.Drawing.Point(6, 102)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(112, 20)
        Me.Button83.TabIndex = 80
        Me.Button83.Text = "One Shot Time"
        Me.Button83.UseVisualStyleBackColor = False
        '
        'Button52
        '
        Me.Button52.BackColor = System.Drawing.Color.Silver
        Me.Button52.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button52.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button52.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button52.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button52.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button52.Location = New System.Drawing.Point(6, 124)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(112, 20)
        Me.Button52.TabIndex = 79
        Me.Button52.Text = "N. of pulses "
        Me.Button52.UseVisualStyleBackColor = False
        '
        'NumericUpDown13
        '
        Me.NumericUpDown13.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown13.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown13.Location = New System.Drawing.Point(124, 124)
        Me.NumericUpDown13.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown13.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown13.Name = "NumericUpDown13"
        Me.NumericUpDown13.ReadOnly = True
        Me.NumericUpDown13.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown13.TabIndex = 61
        Me.NumericUpDown13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown13.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button53
        '
        Me.Button53.BackColor = System.Drawing.Color.Silver
        Me.Button53.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button53.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button53.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button53.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button53.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button53.Location = New System.Drawing.Point(6, 14)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(112, 20)
        Me.Button53.TabIndex = 74
        Me.Button53.Text = "Gain "
        Me.Button53.UseVisualStyleBackColor = False
        '
        'Button54
        '
        Me.Button54.BackColor = System.Drawing.Color.Silver
        Me.Button54.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button54.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button54.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button54.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button54.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button54.Location = New System.Drawing.Point(6, 146)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(112, 20)
        Me.Button54.TabIndex = 78
        Me.Button54.Text = "time count "
        Me.Button54.UseVisualStyleBackColor = False
        '
        'NumericUpDown14
        '
        Me.NumericUpDown14.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown14.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown14.Location = New System.Drawing.Point(124, 146)
        Me.NumericUpDown14.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown14.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown14.Name = "NumericUpDown14"
        Me.NumericUpDown14.ReadOnly = True
        Me.NumericUpDown14.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown14.TabIndex = 60
        Me.NumericUpDown14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown14.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button55
        '
        Me.Button55.BackColor = System.Drawing.Color.Silver
        Me.Button55.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button55.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button55.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button55.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button55.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button55.Location = New System.Drawing.Point(6, 168)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(112, 20)
        Me.Button55.TabIndex = 77
        Me.Button55.Text = "Ch3  Active-Inactive"
        Me.Button55.UseVisualStyleBackColor = False
        '
        'NumericUpDown15
        '
        Me.NumericUpDown15.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown15.Location = New System.Drawing.Point(124, 168)
        Me.NumericUpDown15.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown15.Name = "NumericUpDown15"
        Me.NumericUpDown15.ReadOnly = True
        Me.NumericUpDown15.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown15.TabIndex = 59
        Me.NumericUpDown15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown15.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button56
        '
        Me.Button56.BackColor = System.Drawing.Color.Silver
        Me.Button56.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button56.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button56.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button56.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button56.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button56.Location = New System.Drawing.Point(6, 58)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(112, 20)
        Me.Button56.TabIndex = 76
        Me.Button56.Text = "min. pulse time "
        Me.Button56.UseVisualStyleBackColor = False
        '
        'NumericUpDown16
        '
        Me.NumericUpDown16.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown16.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown16.Location = New System.Drawing.Point(125, 58)
        Me.NumericUpDown16.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDown16.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown16.Name = "NumericUpDown16"
        Me.NumericUpDown16.ReadOnly = True
        Me.NumericUpDown16.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown16.TabIndex = 58
        Me.NumericUpDown16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown16.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button57
        '
        Me.Button57.BackColor = System.Drawing.Color.Silver
        Me.Button57.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button57.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button57.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button57.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button57.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button57.Location = New System.Drawing.Point(6, 36)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(112, 20)
        Me.Button57.TabIndex = 75
        Me.Button57.Text = "Alarm level  "
        Me.Button57.UseVisualStyleBackColor = False
        '
        'NumericUpDown17
        '
        Me.NumericUpDown17.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown17.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown17.Location = New System.Drawing.Point(125, 36)
        Me.NumericUpDown17.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown17.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown17.Name = "NumericUpDown17"
        Me.NumericUpDown17.ReadOnly = True
        Me.NumericUpDown17.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown17.TabIndex = 57
        Me.NumericUpDown17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown17.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown18
        '
        Me.NumericUpDown18.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown18.Location = New System.Drawing.Point(125, 14)
        Me.NumericUpDown18.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown18.Minimum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.NumericUpDown18.Name = "NumericUpDown18"
        Me.NumericUpDown18.ReadOnly = True
        Me.NumericUpDown18.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown18.TabIndex = 56
        Me.NumericUpDown18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown18.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.Silver
        Me.Button24.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button24.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button24.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button24.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button24.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button24.Location = New System.Drawing.Point(72, 192)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(46, 18)
        Me.Button24.TabIndex = 34
        Me.Button24.Text = "Read"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.Silver
        Me.Button20.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button20.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button20.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button20.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button20.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button20.Location = New System.Drawing.Point(6, 192)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(46, 18)
        Me.Button20.TabIndex = 32
        Me.Button20.Text = "Reset"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.NumericUpDown31)
        Me.GroupBox6.Controls.Add(Me.Button85)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown28)
        Me.GroupBox6.Controls.Add(Me.Button82)
        Me.GroupBox6.Controls.Add(Me.Button46)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown7)
        Me.GroupBox6.Controls.Add(Me.Button47)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown8)
        Me.GroupBox6.Controls.Add(Me.Button48)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown9)
        Me.GroupBox6.Controls.Add(Me.Button49)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown10)
        Me.GroupBox6.Controls.Add(Me.Button50)
        Me.GroupBox6.Controls.Add(Me.Button51)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown11)
        Me.GroupBox6.Controls.Add(Me.NumericUpDown12)
        Me.GroupBox6.Controls.Add(Me.Button23)
        Me.GroupBox6.Controls.Add(Me.Button19)
        Me.GroupBox6.ForeColor = System.Drawing.Color.Black
        Me.GroupBox6.Location = New System.Drawing.Point(211, 13)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(186, 217)
        Me.GroupBox6.TabIndex = 21
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Channel 2"
        '
        'NumericUpDown31
        '
        Me.NumericUpDown31.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown31.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown31.Location = New System.Drawing.Point(124, 80)
        Me.NumericUpDown31.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown31.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown31.Name = "NumericUpDown31"
        Me.NumericUpDown31.ReadOnly = True
        Me.NumericUpDown31.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown31.TabIndex = 77
        Me.NumericUpDown31.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown31.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button85
        '
        Me.Button85.BackColor = System.Drawing.Color.Silver
        Me.Button85.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button85.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button85.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button85.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button85.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button85.Location = New System.Drawing.Point(6, 80)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(112, 20)
        Me.Button85.TabIndex = 76
        Me.Button85.Text = "max pulse time"
        Me.Button85.UseVisualStyleBackColor = False
        '
        'NumericUpDown28
        '
        Me.NumericUpDown28.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown28.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown28.Location = New System.Drawing.Point(124, 102)
        Me.NumericUpDown28.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown28.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown28.Name = "NumericUpDown28"
        Me.NumericUpDown28.ReadOnly = True
        Me.NumericUpDown28.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown28.TabIndex = 75
        Me.NumericUpDown28.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown28.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button82
        '
        Me.Button82.BackColor = System.Drawing.Color.Silver
        Me.Button82.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button82.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button82.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button82.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button82.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button82.Location = New System.Drawing.Point(6, 102)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(112, 20)
        Me.Button82.TabIndex = 74
        Me.Button82.Text = "One Shot Time"
        Me.Button82.UseVisualStyleBackColor = False
        '
        'Button46
        '
        Me.Button46.BackColor = System.Drawing.Color.Silver
        Me.Button46.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button46.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button46.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button46.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button46.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button46.Location = New System.Drawing.Point(6, 124)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(112, 20)
        Me.Button46.TabIndex = 73
        Me.Button46.Text = "N. of pulses "
        Me.Button46.UseVisualStyleBackColor = False
        '
        'NumericUpDown7
        '
        Me.NumericUpDown7.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown7.Location = New System.Drawing.Point(124, 124)
        Me.NumericUpDown7.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown7.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown7.Name = "NumericUpDown7"
        Me.NumericUpDown7.ReadOnly = True
        Me.NumericUpDown7.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown7.TabIndex = 61
        Me.NumericUpDown7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown7.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.Color.Silver
        Me.Button47.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button47.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button47.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button47.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button47.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button47.Location = New System.Drawing.Point(6, 14)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(112, 20)
        Me.Button47.TabIndex = 68
        Me.Button47.Text = "Gain "
        Me.Button47.UseVisualStyleBackColor = False
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown8.Location = New System.Drawing.Point(124, 146)
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.ReadOnly = True
        Me.NumericUpDown8.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown8.TabIndex = 60
        Me.NumericUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown8.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.Silver
        Me.Button48.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button48.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button48.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button48.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button48.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button48.Location = New System.Drawing.Point(6, 146)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(112, 20)
        Me.Button48.TabIndex = 72
        Me.Button48.Text = "time count "
        Me.Button48.UseVisualStyleBackColor = False
        '
        'NumericUpDown9
        '
        Me.NumericUpDown9.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown9.Location = New System.Drawing.Point(124, 168)
        Me.NumericUpDown9.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown9.Name = "NumericUpDown9"
        Me.NumericUpDown9.ReadOnly = True
        Me.NumericUpDown9.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown9.TabIndex = 59
        Me.NumericUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown9.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button49
        '
        Me.Button49.BackColor = System.Drawing.Color.Silver
        Me.Button49.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button49.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button49.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button49.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button49.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button49.Location = New System.Drawing.Point(6, 168)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(112, 20)
        Me.Button49.TabIndex = 71
        Me.Button49.Text = "Ch2  Active-Inactive"
        Me.Button49.UseVisualStyleBackColor = False
        '
        'NumericUpDown10
        '
        Me.NumericUpDown10.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown10.Location = New System.Drawing.Point(125, 58)
        Me.NumericUpDown10.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDown10.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown10.Name = "NumericUpDown10"
        Me.NumericUpDown10.ReadOnly = True
        Me.NumericUpDown10.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown10.TabIndex = 58
        Me.NumericUpDown10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown10.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button50
        '
        Me.Button50.BackColor = System.Drawing.Color.Silver
        Me.Button50.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button50.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button50.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button50.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button50.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button50.Location = New System.Drawing.Point(6, 58)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(112, 20)
        Me.Button50.TabIndex = 70
        Me.Button50.Text = "min. pulse time "
        Me.Button50.UseVisualStyleBackColor = False
        '
        'Button51
        '
        Me.Button51.BackColor = System.Drawing.Color.Silver
        Me.Button51.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button51.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button51.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button51.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button51.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button51.Location = New System.Drawing.Point(6, 36)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(112, 20)
        Me.Button51.TabIndex = 69
        Me.Button51.Text = "Alarm level  "
        Me.Button51.UseVisualStyleBackColor = False
        '
        'NumericUpDown11
        '
        Me.NumericUpDown11.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown11.Location = New System.Drawing.Point(125, 36)
        Me.NumericUpDown11.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown11.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown11.Name = "NumericUpDown11"
        Me.NumericUpDown11.ReadOnly = True
        Me.NumericUpDown11.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown11.TabIndex = 57
        Me.NumericUpDown11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown11.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown12
        '
        Me.NumericUpDown12.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown12.Location = New System.Drawing.Point(125, 14)
        Me.NumericUpDown12.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown12.Minimum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.NumericUpDown12.Name = "NumericUpDown12"
        Me.NumericUpDown12.ReadOnly = True
        Me.NumericUpDown12.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown12.TabIndex = 56
        Me.NumericUpDown12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown12.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.Silver
        Me.Button23.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button23.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button23.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button23.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button23.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button23.Location = New System.Drawing.Point(72, 192)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(46, 18)
        Me.Button23.TabIndex = 33
        Me.Button23.Text = "Read"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.Silver
        Me.Button19.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button19.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Button19.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button19.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button19.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button19.Location = New System.Drawing.Point(6, 192)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(46, 18)
        Me.Button19.TabIndex = 32
        Me.Button19.Text = "Reset"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.NumericUpDown27)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown26)
        Me.GroupBox5.Controls.Add(Me.Button45)
        Me.GroupBox5.Controls.Add(Me.Button40)
        Me.GroupBox5.Controls.Add(Me.Button81)
        Me.GroupBox5.Controls.Add(Me.Button80)
        Me.GroupBox5.Controls.Add(Me.Button44)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown6)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown5)
        Me.GroupBox5.Controls.Add(Me.Button43)
        Me.GroupBox5.Controls.Add(Me.Button42)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown4)
        Me.GroupBox5.Controls.Add(Me.Button41)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown3)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox5.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox5.Controls.Add(Me.Button22)
        Me.GroupBox5.Controls.Add(Me.Button18)
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(15, 13)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(186, 217)
        Me.GroupBox5.TabIndex = 20
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Channel 1"
        '
        'NumericUpDown27
        '
        Me.NumericUpDown27.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown27.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown27.Location = New System.Drawing.Point(124, 102)
        Me.NumericUpDown27.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumericUpDown27.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown27.Name = "NumericUpDown27"
        Me.NumericUpDown27.ReadOnly = True
        Me.NumericUpDown27.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown27.TabIndex = 71
        Me.NumericUpDown27.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown27.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown26
        '
        Me.NumericUpDown26.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown26.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown26.Location = New System.Drawing.Point(124, 80)
        Me.NumericUpDown26.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.NumericUpDown26.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown26.Name = "NumericUpDown26"
        Me.NumericUpDown26.ReadOnly = True
        Me.NumericUpDown26.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown26.TabIndex = 70
        Me.NumericUpDown26.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown26.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button81
        '
        Me.Button81.BackColor = System.Drawing.Color.Silver
        Me.Button81.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button81.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button81.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button81.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button81.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button81.Location = New System.Drawing.Point(6, 102)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(112, 20)
        Me.Button81.TabIndex = 69
        Me.Button81.Text = "One Shot Time"
        Me.Button81.UseVisualStyleBackColor = False
        '
        'Button80
        '
        Me.Button80.BackColor = System.Drawing.Color.Silver
        Me.Button80.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button80.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Yellow
        Me.Button80.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button80.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button80.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button80.Location = New System.Drawing.Point(6, 80)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(112, 20)
        Me.Button80.TabIndex = 68
        Me.Button80.Text = "max pulse time"
        Me.Button80.UseVisualStyleBackColor = False
        '
        'NumericUpDown6
        '
        Me.NumericUpDown6.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown6.Location = New System.Drawing.Point(124, 124)
        Me.NumericUpDown6.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown6.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown6.Name = "NumericUpDown6"
        Me.NumericUpDown6.ReadOnly = True
        Me.NumericUpDown6.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown6.TabIndex = 55
        Me.NumericUpDown6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown6.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown5
        '
        Me.NumericUpDown5.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown5.Location = New System.Drawing.Point(124, 146)
        Me.NumericUpDown5.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NumericUpDown5.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown5.Name = "NumericUpDown5"
        Me.NumericUpDown5.ReadOnly = True
        Me.NumericUpDown5.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown5.TabIndex = 54
        Me.NumericUpDown5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown5.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown4
        '
        Me.NumericUpDown4.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown4.Location = New System.Drawing.Point(124, 168)
        Me.NumericUpDown4.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown4.Name = "NumericUpDown4"
        Me.NumericUpDown4.ReadOnly = True
        Me.NumericUpDown4.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown4.TabIndex = 53
        Me.NumericUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown4.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown3
        '
        Me.NumericUpDown3.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown3.Location = New System.Drawing.Point(125, 58)
        Me.NumericUpDown3.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumericUpDown3.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown3.Name = "NumericUpDown3"
        Me.NumericUpDown3.ReadOnly = True
        Me.NumericUpDown3.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown3.TabIndex = 52
        Me.NumericUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown3.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown2.Location = New System.Drawing.Point(125, 36)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.ReadOnly = True
        Me.NumericUpDown2.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown2.TabIndex = 51
        Me.NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.BackColor = System.Drawing.Color.Silver
        Me.NumericUpDown1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NumericUpDown1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NumericUpDown1.Location = New System.Drawing.Point(125, 14)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.ReadOnly = True
        Me.NumericUpDown1.Size = New System.Drawing.Size(52, 20)
        Me.NumericUpDown1.TabIndex = 50
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.Silver
        Me.Button22.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button22.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Orange
        Me.Button22.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button22.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button22.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button22.Location = New System.Drawing.Point(72, 192)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(46, 18)
        Me.Button22.TabIndex = 32
        Me.Button22.Text = "Read"
        Me.Button22.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.Silver
        Me.Button18.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button18.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Orange
        Me.Button18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button18.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button18.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Button18.Location = New System.Drawing.Point(6, 192)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(46, 18)
        Me.Button18.TabIndex = 31
        Me.Button18.Text = "Reset"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Timer3
        '
        Me.Timer3.Interval = 1000
        '
        'Timer4
        '
        Me.Timer4.Interval = 200
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.SlateGray
        Me.ClientSize = New System.Drawing.Size(1303, 703)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "WallSensor 2019  T4  r. 1.0  "
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.NumericUpDown37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.NumericUpDown33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.NumericUpDown32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown18, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.NumericUpDown31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.NumericUpDown27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
