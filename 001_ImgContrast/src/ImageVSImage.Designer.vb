Partial Class ImageVSImage
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageVSImage))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton49 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton56 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton55 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox联动 = New System.Windows.Forms.PictureBox()
        Me.PictureBox13 = New System.Windows.Forms.PictureBox()
        Me.PictureBox12 = New System.Windows.Forms.PictureBox()
        Me.PictureBox10 = New System.Windows.Forms.PictureBox()
        Me.PictureBox9 = New System.Windows.Forms.PictureBox()
        Me.PictureBox8 = New System.Windows.Forms.PictureBox()
        Me.PictureBox7 = New System.Windows.Forms.PictureBox()
        Me.PictureBox6 = New System.Windows.Forms.PictureBox()
        Me.miniToolStrip = New System.Windows.Forms.ToolStrip()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PanelCam = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.PictureBox保存 = New System.Windows.Forms.PictureBox()
        Me.PictureBox移动 = New System.Windows.Forms.PictureBox()
        Me.PictureBox图形 = New System.Windows.Forms.PictureBox()
        Me.PictureBox画笔1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox画笔2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox透明度 = New System.Windows.Forms.PictureBox()
        Me.PictureBox画笔3 = New System.Windows.Forms.PictureBox()
        Me.PictureBox颜色 = New System.Windows.Forms.PictureBox()
        Me.PictureBox荧光笔 = New System.Windows.Forms.PictureBox()
        Me.PictureBox线型 = New System.Windows.Forms.PictureBox()
        Me.PictureBox橡皮刷 = New System.Windows.Forms.PictureBox()
        Me.PictureBox线宽 = New System.Windows.Forms.PictureBox()
        Me.PictureBox删除 = New System.Windows.Forms.PictureBox()
        Me.Panel线宽 = New System.Windows.Forms.Panel()
        Me.LineWidth6 = New LineWidth.LineWidth()
        Me.LineWidth5 = New LineWidth.LineWidth()
        Me.LineWidth4 = New LineWidth.LineWidth()
        Me.LineWidth3 = New LineWidth.LineWidth()
        Me.LineWidth2 = New LineWidth.LineWidth()
        Me.LineWidth1 = New LineWidth.LineWidth()
        Me.Panel线型 = New System.Windows.Forms.Panel()
        Me.LineType4 = New LineType.LineType()
        Me.LineType3 = New LineType.LineType()
        Me.LineType2 = New LineType.LineType()
        Me.LineType1 = New LineType.LineType()
        Me.Panel图形 = New System.Windows.Forms.Panel()
        Me.PictureBox矩形 = New System.Windows.Forms.PictureBox()
        Me.PictureBox圆形 = New System.Windows.Forms.PictureBox()
        Me.PictureBox三角 = New System.Windows.Forms.PictureBox()
        Me.Panel透明度 = New System.Windows.Forms.Panel()
        Me.Panel_Tran = New System.Windows.Forms.Panel()
        Me.Label_Tran = New System.Windows.Forms.Label()
        Me.VTrackBar1 = New mTrack.vTrackBar()
        Me.Panel颜色 = New System.Windows.Forms.Panel()
        Me.MColor8 = New mColor.mColor()
        Me.MColor7 = New mColor.mColor()
        Me.MColor6 = New mColor.mColor()
        Me.MColor5 = New mColor.mColor()
        Me.MColor4 = New mColor.mColor()
        Me.MColor3 = New mColor.mColor()
        Me.MColor2 = New mColor.mColor()
        Me.MColor1 = New mColor.mColor()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtSelectFolder = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.删除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.重命名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TimerInit = New System.Windows.Forms.Timer(Me.components)
        Me.Timer切换 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_check = New System.Windows.Forms.Timer(Me.components)
        Me.Timer画线 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox联动, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        CType(Me.PictureBox保存, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox移动, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox图形, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox画笔1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox画笔2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox透明度, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox画笔3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox颜色, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox荧光笔, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox线型, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox橡皮刷, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox线宽, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox删除, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel线宽.SuspendLayout()
        Me.Panel线型.SuspendLayout()
        Me.Panel图形.SuspendLayout()
        CType(Me.PictureBox矩形, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox圆形, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox三角, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel透明度.SuspendLayout()
        Me.Panel_Tran.SuspendLayout()
        Me.Panel颜色.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(28, 28)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripButton49, Me.ToolStripButton56, Me.ToolStripButton55, Me.ToolStripButton9})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolTip1.SetToolTip(Me.ToolStrip1, resources.GetString("ToolStrip1.ToolTip"))
        '
        'ToolStripButton1
        '
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.AutoToolTip = False
        Me.ToolStripButton1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.AutoToolTip = False
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ToolStripButton3
        '
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.AutoToolTip = False
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'ToolStripButton4
        '
        resources.ApplyResources(Me.ToolStripButton4, "ToolStripButton4")
        Me.ToolStripButton4.AutoToolTip = False
        Me.ToolStripButton4.Name = "ToolStripButton4"
        '
        'ToolStripButton5
        '
        resources.ApplyResources(Me.ToolStripButton5, "ToolStripButton5")
        Me.ToolStripButton5.AutoToolTip = False
        Me.ToolStripButton5.Name = "ToolStripButton5"
        '
        'ToolStripButton6
        '
        resources.ApplyResources(Me.ToolStripButton6, "ToolStripButton6")
        Me.ToolStripButton6.AutoToolTip = False
        Me.ToolStripButton6.Name = "ToolStripButton6"
        '
        'ToolStripButton7
        '
        resources.ApplyResources(Me.ToolStripButton7, "ToolStripButton7")
        Me.ToolStripButton7.AutoToolTip = False
        Me.ToolStripButton7.Name = "ToolStripButton7"
        '
        'ToolStripButton8
        '
        resources.ApplyResources(Me.ToolStripButton8, "ToolStripButton8")
        Me.ToolStripButton8.AutoToolTip = False
        Me.ToolStripButton8.Name = "ToolStripButton8"
        '
        'ToolStripButton49
        '
        resources.ApplyResources(Me.ToolStripButton49, "ToolStripButton49")
        Me.ToolStripButton49.AutoToolTip = False
        Me.ToolStripButton49.Name = "ToolStripButton49"
        '
        'ToolStripButton56
        '
        resources.ApplyResources(Me.ToolStripButton56, "ToolStripButton56")
        Me.ToolStripButton56.Name = "ToolStripButton56"
        '
        'ToolStripButton55
        '
        resources.ApplyResources(Me.ToolStripButton55, "ToolStripButton55")
        Me.ToolStripButton55.Name = "ToolStripButton55"
        '
        'ToolStripButton9
        '
        resources.ApplyResources(Me.ToolStripButton9, "ToolStripButton9")
        Me.ToolStripButton9.Name = "ToolStripButton9"
        '
        'Panel7
        '
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.BackColor = System.Drawing.SystemColors.Control
        Me.Panel7.Controls.Add(Me.Button2)
        Me.Panel7.Controls.Add(Me.Label25)
        Me.Panel7.Controls.Add(Me.Label24)
        Me.Panel7.Controls.Add(Me.Label23)
        Me.Panel7.Controls.Add(Me.Label22)
        Me.Panel7.Controls.Add(Me.Label21)
        Me.Panel7.Controls.Add(Me.Label20)
        Me.Panel7.Controls.Add(Me.Label19)
        Me.Panel7.Controls.Add(Me.Label18)
        Me.Panel7.Controls.Add(Me.Label17)
        Me.Panel7.Controls.Add(Me.Label16)
        Me.Panel7.Controls.Add(Me.PictureBox4)
        Me.Panel7.Controls.Add(Me.PictureBox3)
        Me.Panel7.Controls.Add(Me.PictureBox2)
        Me.Panel7.Controls.Add(Me.PictureBox1)
        Me.Panel7.Controls.Add(Me.PictureBox联动)
        Me.Panel7.Controls.Add(Me.PictureBox13)
        Me.Panel7.Controls.Add(Me.PictureBox12)
        Me.Panel7.Controls.Add(Me.PictureBox10)
        Me.Panel7.Controls.Add(Me.PictureBox9)
        Me.Panel7.Controls.Add(Me.PictureBox8)
        Me.Panel7.Controls.Add(Me.PictureBox7)
        Me.Panel7.Controls.Add(Me.PictureBox6)
        Me.Panel7.Name = "Panel7"
        Me.ToolTip1.SetToolTip(Me.Panel7, resources.GetString("Panel7.ToolTip"))
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.BackgroundImage = My.Resources.Resources.show
        Me.Button2.Name = "Button2"
        Me.ToolTip1.SetToolTip(Me.Button2, resources.GetString("Button2.ToolTip"))
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label25.Name = "Label25"
        Me.ToolTip1.SetToolTip(Me.Label25, resources.GetString("Label25.ToolTip"))
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label24.Name = "Label24"
        Me.ToolTip1.SetToolTip(Me.Label24, resources.GetString("Label24.ToolTip"))
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label23.Name = "Label23"
        Me.ToolTip1.SetToolTip(Me.Label23, resources.GetString("Label23.ToolTip"))
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label22.Name = "Label22"
        Me.ToolTip1.SetToolTip(Me.Label22, resources.GetString("Label22.ToolTip"))
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label21.Name = "Label21"
        Me.ToolTip1.SetToolTip(Me.Label21, resources.GetString("Label21.ToolTip"))
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label20.Name = "Label20"
        Me.ToolTip1.SetToolTip(Me.Label20, resources.GetString("Label20.ToolTip"))
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label19.Name = "Label19"
        Me.ToolTip1.SetToolTip(Me.Label19, resources.GetString("Label19.ToolTip"))
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label18.Name = "Label18"
        Me.ToolTip1.SetToolTip(Me.Label18, resources.GetString("Label18.ToolTip"))
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label17.Name = "Label17"
        Me.ToolTip1.SetToolTip(Me.Label17, resources.GetString("Label17.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label16.Name = "Label16"
        Me.ToolTip1.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'PictureBox4
        '
        resources.ApplyResources(Me.PictureBox4, "PictureBox4")
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox4, resources.GetString("PictureBox4.ToolTip"))
        '
        'PictureBox3
        '
        resources.ApplyResources(Me.PictureBox3, "PictureBox3")
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox3, resources.GetString("PictureBox3.ToolTip"))
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'PictureBox联动
        '
        resources.ApplyResources(Me.PictureBox联动, "PictureBox联动")
        Me.PictureBox联动.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox联动.Name = "PictureBox联动"
        Me.PictureBox联动.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox联动, resources.GetString("PictureBox联动.ToolTip"))
        '
        'PictureBox13
        '
        resources.ApplyResources(Me.PictureBox13, "PictureBox13")
        Me.PictureBox13.Name = "PictureBox13"
        Me.PictureBox13.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox13, resources.GetString("PictureBox13.ToolTip"))
        '
        'PictureBox12
        '
        resources.ApplyResources(Me.PictureBox12, "PictureBox12")
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox12, resources.GetString("PictureBox12.ToolTip"))
        '
        'PictureBox10
        '
        resources.ApplyResources(Me.PictureBox10, "PictureBox10")
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox10, resources.GetString("PictureBox10.ToolTip"))
        '
        'PictureBox9
        '
        resources.ApplyResources(Me.PictureBox9, "PictureBox9")
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox9, resources.GetString("PictureBox9.ToolTip"))
        '
        'PictureBox8
        '
        resources.ApplyResources(Me.PictureBox8, "PictureBox8")
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox8, resources.GetString("PictureBox8.ToolTip"))
        '
        'PictureBox7
        '
        resources.ApplyResources(Me.PictureBox7, "PictureBox7")
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox7, resources.GetString("PictureBox7.ToolTip"))
        '
        'PictureBox6
        '
        resources.ApplyResources(Me.PictureBox6, "PictureBox6")
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox6, resources.GetString("PictureBox6.ToolTip"))
        '
        'miniToolStrip
        '
        resources.ApplyResources(Me.miniToolStrip, "miniToolStrip")
        Me.miniToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.miniToolStrip.CanOverflow = False
        Me.miniToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.miniToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolTip1.SetToolTip(Me.miniToolStrip, resources.GetString("miniToolStrip.ToolTip"))
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenFileDialog1, "OpenFileDialog1")
        '
        'PanelCam
        '
        resources.ApplyResources(Me.PanelCam, "PanelCam")
        Me.PanelCam.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PanelCam.Name = "PanelCam"
        Me.ToolTip1.SetToolTip(Me.PanelCam, resources.GetString("PanelCam.ToolTip"))
        '
        'Panel14
        '
        resources.ApplyResources(Me.Panel14, "Panel14")
        Me.Panel14.BackColor = System.Drawing.Color.Transparent
        Me.Panel14.Controls.Add(Me.PictureBox保存)
        Me.Panel14.Controls.Add(Me.PictureBox移动)
        Me.Panel14.Controls.Add(Me.PictureBox图形)
        Me.Panel14.Controls.Add(Me.PictureBox画笔1)
        Me.Panel14.Controls.Add(Me.PictureBox画笔2)
        Me.Panel14.Controls.Add(Me.PictureBox透明度)
        Me.Panel14.Controls.Add(Me.PictureBox画笔3)
        Me.Panel14.Controls.Add(Me.PictureBox颜色)
        Me.Panel14.Controls.Add(Me.PictureBox荧光笔)
        Me.Panel14.Controls.Add(Me.PictureBox线型)
        Me.Panel14.Controls.Add(Me.PictureBox橡皮刷)
        Me.Panel14.Controls.Add(Me.PictureBox线宽)
        Me.Panel14.Controls.Add(Me.PictureBox删除)
        Me.Panel14.Name = "Panel14"
        Me.ToolTip1.SetToolTip(Me.Panel14, resources.GetString("Panel14.ToolTip"))
        '
        'PictureBox保存
        '
        resources.ApplyResources(Me.PictureBox保存, "PictureBox保存")
        Me.PictureBox保存.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox保存.Name = "PictureBox保存"
        Me.PictureBox保存.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox保存, resources.GetString("PictureBox保存.ToolTip"))
        '
        'PictureBox移动
        '
        resources.ApplyResources(Me.PictureBox移动, "PictureBox移动")
        Me.PictureBox移动.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox移动.Name = "PictureBox移动"
        Me.PictureBox移动.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox移动, resources.GetString("PictureBox移动.ToolTip"))
        '
        'PictureBox图形
        '
        resources.ApplyResources(Me.PictureBox图形, "PictureBox图形")
        Me.PictureBox图形.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox图形.Name = "PictureBox图形"
        Me.PictureBox图形.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox图形, resources.GetString("PictureBox图形.ToolTip"))
        '
        'PictureBox画笔1
        '
        resources.ApplyResources(Me.PictureBox画笔1, "PictureBox画笔1")
        Me.PictureBox画笔1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox画笔1.Name = "PictureBox画笔1"
        Me.PictureBox画笔1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox画笔1, resources.GetString("PictureBox画笔1.ToolTip"))
        '
        'PictureBox画笔2
        '
        resources.ApplyResources(Me.PictureBox画笔2, "PictureBox画笔2")
        Me.PictureBox画笔2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox画笔2.Name = "PictureBox画笔2"
        Me.PictureBox画笔2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox画笔2, resources.GetString("PictureBox画笔2.ToolTip"))
        '
        'PictureBox透明度
        '
        resources.ApplyResources(Me.PictureBox透明度, "PictureBox透明度")
        Me.PictureBox透明度.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox透明度.Name = "PictureBox透明度"
        Me.PictureBox透明度.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox透明度, resources.GetString("PictureBox透明度.ToolTip"))
        '
        'PictureBox画笔3
        '
        resources.ApplyResources(Me.PictureBox画笔3, "PictureBox画笔3")
        Me.PictureBox画笔3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox画笔3.Name = "PictureBox画笔3"
        Me.PictureBox画笔3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox画笔3, resources.GetString("PictureBox画笔3.ToolTip"))
        '
        'PictureBox颜色
        '
        resources.ApplyResources(Me.PictureBox颜色, "PictureBox颜色")
        Me.PictureBox颜色.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox颜色.Name = "PictureBox颜色"
        Me.PictureBox颜色.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox颜色, resources.GetString("PictureBox颜色.ToolTip"))
        '
        'PictureBox荧光笔
        '
        resources.ApplyResources(Me.PictureBox荧光笔, "PictureBox荧光笔")
        Me.PictureBox荧光笔.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox荧光笔.Name = "PictureBox荧光笔"
        Me.PictureBox荧光笔.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox荧光笔, resources.GetString("PictureBox荧光笔.ToolTip"))
        '
        'PictureBox线型
        '
        resources.ApplyResources(Me.PictureBox线型, "PictureBox线型")
        Me.PictureBox线型.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox线型.Name = "PictureBox线型"
        Me.PictureBox线型.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox线型, resources.GetString("PictureBox线型.ToolTip"))
        '
        'PictureBox橡皮刷
        '
        resources.ApplyResources(Me.PictureBox橡皮刷, "PictureBox橡皮刷")
        Me.PictureBox橡皮刷.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox橡皮刷.Name = "PictureBox橡皮刷"
        Me.PictureBox橡皮刷.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox橡皮刷, resources.GetString("PictureBox橡皮刷.ToolTip"))
        '
        'PictureBox线宽
        '
        resources.ApplyResources(Me.PictureBox线宽, "PictureBox线宽")
        Me.PictureBox线宽.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox线宽.Name = "PictureBox线宽"
        Me.PictureBox线宽.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox线宽, resources.GetString("PictureBox线宽.ToolTip"))
        '
        'PictureBox删除
        '
        resources.ApplyResources(Me.PictureBox删除, "PictureBox删除")
        Me.PictureBox删除.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox删除.Name = "PictureBox删除"
        Me.PictureBox删除.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox删除, resources.GetString("PictureBox删除.ToolTip"))
        '
        'Panel线宽
        '
        resources.ApplyResources(Me.Panel线宽, "Panel线宽")
        Me.Panel线宽.BackColor = System.Drawing.Color.LightGray
        Me.Panel线宽.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel线宽.Controls.Add(Me.LineWidth6)
        Me.Panel线宽.Controls.Add(Me.LineWidth5)
        Me.Panel线宽.Controls.Add(Me.LineWidth4)
        Me.Panel线宽.Controls.Add(Me.LineWidth3)
        Me.Panel线宽.Controls.Add(Me.LineWidth2)
        Me.Panel线宽.Controls.Add(Me.LineWidth1)
        Me.Panel线宽.Name = "Panel线宽"
        Me.ToolTip1.SetToolTip(Me.Panel线宽, resources.GetString("Panel线宽.ToolTip"))
        '
        'LineWidth6
        '
        resources.ApplyResources(Me.LineWidth6, "LineWidth6")
        Me.LineWidth6.BackColor = System.Drawing.Color.Transparent
        Me.LineWidth6.Name = "LineWidth6"
        Me.ToolTip1.SetToolTip(Me.LineWidth6, resources.GetString("LineWidth6.ToolTip"))
        '
        'LineWidth5
        '
        resources.ApplyResources(Me.LineWidth5, "LineWidth5")
        Me.LineWidth5.BackColor = System.Drawing.Color.Transparent
        Me.LineWidth5.Name = "LineWidth5"
        Me.ToolTip1.SetToolTip(Me.LineWidth5, resources.GetString("LineWidth5.ToolTip"))
        '
        'LineWidth4
        '
        resources.ApplyResources(Me.LineWidth4, "LineWidth4")
        Me.LineWidth4.BackColor = System.Drawing.Color.Transparent
        Me.LineWidth4.Name = "LineWidth4"
        Me.ToolTip1.SetToolTip(Me.LineWidth4, resources.GetString("LineWidth4.ToolTip"))
        '
        'LineWidth3
        '
        resources.ApplyResources(Me.LineWidth3, "LineWidth3")
        Me.LineWidth3.BackColor = System.Drawing.Color.Transparent
        Me.LineWidth3.Name = "LineWidth3"
        Me.ToolTip1.SetToolTip(Me.LineWidth3, resources.GetString("LineWidth3.ToolTip"))
        '
        'LineWidth2
        '
        resources.ApplyResources(Me.LineWidth2, "LineWidth2")
        Me.LineWidth2.BackColor = System.Drawing.Color.Transparent
        Me.LineWidth2.Name = "LineWidth2"
        Me.ToolTip1.SetToolTip(Me.LineWidth2, resources.GetString("LineWidth2.ToolTip"))
        '
        'LineWidth1
        '
        resources.ApplyResources(Me.LineWidth1, "LineWidth1")
        Me.LineWidth1.BackColor = System.Drawing.Color.Transparent
        Me.LineWidth1.Name = "LineWidth1"
        Me.ToolTip1.SetToolTip(Me.LineWidth1, resources.GetString("LineWidth1.ToolTip"))
        '
        'Panel线型
        '
        resources.ApplyResources(Me.Panel线型, "Panel线型")
        Me.Panel线型.BackColor = System.Drawing.Color.LightGray
        Me.Panel线型.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel线型.Controls.Add(Me.LineType4)
        Me.Panel线型.Controls.Add(Me.LineType3)
        Me.Panel线型.Controls.Add(Me.LineType2)
        Me.Panel线型.Controls.Add(Me.LineType1)
        Me.Panel线型.Name = "Panel线型"
        Me.ToolTip1.SetToolTip(Me.Panel线型, resources.GetString("Panel线型.ToolTip"))
        '
        'LineType4
        '
        resources.ApplyResources(Me.LineType4, "LineType4")
        Me.LineType4.BackColor = System.Drawing.Color.Transparent
        Me.LineType4.Name = "LineType4"
        Me.ToolTip1.SetToolTip(Me.LineType4, resources.GetString("LineType4.ToolTip"))
        '
        'LineType3
        '
        resources.ApplyResources(Me.LineType3, "LineType3")
        Me.LineType3.BackColor = System.Drawing.Color.Transparent
        Me.LineType3.Name = "LineType3"
        Me.ToolTip1.SetToolTip(Me.LineType3, resources.GetString("LineType3.ToolTip"))
        '
        'LineType2
        '
        resources.ApplyResources(Me.LineType2, "LineType2")
        Me.LineType2.BackColor = System.Drawing.Color.Transparent
        Me.LineType2.Name = "LineType2"
        Me.ToolTip1.SetToolTip(Me.LineType2, resources.GetString("LineType2.ToolTip"))
        '
        'LineType1
        '
        resources.ApplyResources(Me.LineType1, "LineType1")
        Me.LineType1.BackColor = System.Drawing.Color.Transparent
        Me.LineType1.Name = "LineType1"
        Me.ToolTip1.SetToolTip(Me.LineType1, resources.GetString("LineType1.ToolTip"))
        '
        'Panel图形
        '
        resources.ApplyResources(Me.Panel图形, "Panel图形")
        Me.Panel图形.BackColor = System.Drawing.Color.LightGray
        Me.Panel图形.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel图形.Controls.Add(Me.PictureBox矩形)
        Me.Panel图形.Controls.Add(Me.PictureBox圆形)
        Me.Panel图形.Controls.Add(Me.PictureBox三角)
        Me.Panel图形.Name = "Panel图形"
        Me.ToolTip1.SetToolTip(Me.Panel图形, resources.GetString("Panel图形.ToolTip"))
        '
        'PictureBox矩形
        '
        resources.ApplyResources(Me.PictureBox矩形, "PictureBox矩形")
        Me.PictureBox矩形.Name = "PictureBox矩形"
        Me.PictureBox矩形.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox矩形, resources.GetString("PictureBox矩形.ToolTip"))
        '
        'PictureBox圆形
        '
        resources.ApplyResources(Me.PictureBox圆形, "PictureBox圆形")
        Me.PictureBox圆形.Name = "PictureBox圆形"
        Me.PictureBox圆形.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox圆形, resources.GetString("PictureBox圆形.ToolTip"))
        '
        'PictureBox三角
        '
        resources.ApplyResources(Me.PictureBox三角, "PictureBox三角")
        Me.PictureBox三角.Name = "PictureBox三角"
        Me.PictureBox三角.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox三角, resources.GetString("PictureBox三角.ToolTip"))
        '
        'Panel透明度
        '
        resources.ApplyResources(Me.Panel透明度, "Panel透明度")
        Me.Panel透明度.BackColor = System.Drawing.Color.LightGray
        Me.Panel透明度.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel透明度.Controls.Add(Me.Panel_Tran)
        Me.Panel透明度.Controls.Add(Me.VTrackBar1)
        Me.Panel透明度.Name = "Panel透明度"
        Me.ToolTip1.SetToolTip(Me.Panel透明度, resources.GetString("Panel透明度.ToolTip"))
        '
        'Panel_Tran
        '
        resources.ApplyResources(Me.Panel_Tran, "Panel_Tran")
        Me.Panel_Tran.BackColor = System.Drawing.Color.Black
        Me.Panel_Tran.Controls.Add(Me.Label_Tran)
        Me.Panel_Tran.Name = "Panel_Tran"
        Me.ToolTip1.SetToolTip(Me.Panel_Tran, resources.GetString("Panel_Tran.ToolTip"))
        '
        'Label_Tran
        '
        resources.ApplyResources(Me.Label_Tran, "Label_Tran")
        Me.Label_Tran.BackColor = System.Drawing.Color.Transparent
        Me.Label_Tran.ForeColor = System.Drawing.Color.White
        Me.Label_Tran.Name = "Label_Tran"
        Me.ToolTip1.SetToolTip(Me.Label_Tran, resources.GetString("Label_Tran.ToolTip"))
        '
        'VTrackBar1
        '
        resources.ApplyResources(Me.VTrackBar1, "VTrackBar1")
        Me.VTrackBar1.Name = "VTrackBar1"
        Me.ToolTip1.SetToolTip(Me.VTrackBar1, resources.GetString("VTrackBar1.ToolTip"))
        '
        'Panel颜色
        '
        resources.ApplyResources(Me.Panel颜色, "Panel颜色")
        Me.Panel颜色.BackColor = System.Drawing.Color.LightGray
        Me.Panel颜色.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel颜色.Controls.Add(Me.MColor8)
        Me.Panel颜色.Controls.Add(Me.MColor7)
        Me.Panel颜色.Controls.Add(Me.MColor6)
        Me.Panel颜色.Controls.Add(Me.MColor5)
        Me.Panel颜色.Controls.Add(Me.MColor4)
        Me.Panel颜色.Controls.Add(Me.MColor3)
        Me.Panel颜色.Controls.Add(Me.MColor2)
        Me.Panel颜色.Controls.Add(Me.MColor1)
        Me.Panel颜色.Name = "Panel颜色"
        Me.ToolTip1.SetToolTip(Me.Panel颜色, resources.GetString("Panel颜色.ToolTip"))
        '
        'MColor8
        '
        resources.ApplyResources(Me.MColor8, "MColor8")
        Me.MColor8.BackColor = System.Drawing.Color.Black
        Me.MColor8.Name = "MColor8"
        Me.ToolTip1.SetToolTip(Me.MColor8, resources.GetString("MColor8.ToolTip"))
        '
        'MColor7
        '
        resources.ApplyResources(Me.MColor7, "MColor7")
        Me.MColor7.BackColor = System.Drawing.Color.Red
        Me.MColor7.Name = "MColor7"
        Me.ToolTip1.SetToolTip(Me.MColor7, resources.GetString("MColor7.ToolTip"))
        '
        'MColor6
        '
        resources.ApplyResources(Me.MColor6, "MColor6")
        Me.MColor6.BackColor = System.Drawing.Color.LimeGreen
        Me.MColor6.Name = "MColor6"
        Me.ToolTip1.SetToolTip(Me.MColor6, resources.GetString("MColor6.ToolTip"))
        '
        'MColor5
        '
        resources.ApplyResources(Me.MColor5, "MColor5")
        Me.MColor5.BackColor = System.Drawing.Color.Blue
        Me.MColor5.Name = "MColor5"
        Me.ToolTip1.SetToolTip(Me.MColor5, resources.GetString("MColor5.ToolTip"))
        '
        'MColor4
        '
        resources.ApplyResources(Me.MColor4, "MColor4")
        Me.MColor4.BackColor = System.Drawing.Color.Cyan
        Me.MColor4.Name = "MColor4"
        Me.ToolTip1.SetToolTip(Me.MColor4, resources.GetString("MColor4.ToolTip"))
        '
        'MColor3
        '
        resources.ApplyResources(Me.MColor3, "MColor3")
        Me.MColor3.BackColor = System.Drawing.Color.Magenta
        Me.MColor3.Name = "MColor3"
        Me.ToolTip1.SetToolTip(Me.MColor3, resources.GetString("MColor3.ToolTip"))
        '
        'MColor2
        '
        resources.ApplyResources(Me.MColor2, "MColor2")
        Me.MColor2.BackColor = System.Drawing.Color.Yellow
        Me.MColor2.Name = "MColor2"
        Me.ToolTip1.SetToolTip(Me.MColor2, resources.GetString("MColor2.ToolTip"))
        '
        'MColor1
        '
        resources.ApplyResources(Me.MColor1, "MColor1")
        Me.MColor1.BackColor = System.Drawing.Color.White
        Me.MColor1.Name = "MColor1"
        Me.ToolTip1.SetToolTip(Me.MColor1, resources.GetString("MColor1.ToolTip"))
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.ComboBox2)
        Me.Panel1.Controls.Add(Me.ComboBox1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Name = "Panel1"
        Me.ToolTip1.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.ToolTip1.SetToolTip(Me.Button1, resources.GetString("Button1.ToolTip"))
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ComboBox2
        '
        resources.ApplyResources(Me.ComboBox2, "ComboBox2")
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Name = "ComboBox2"
        Me.ToolTip1.SetToolTip(Me.ComboBox2, resources.GetString("ComboBox2.ToolTip"))
        '
        'ComboBox1
        '
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Name = "ComboBox1"
        Me.ToolTip1.SetToolTip(Me.ComboBox1, resources.GetString("ComboBox1.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.ToolTip1.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'BtSelectFolder
        '
        resources.ApplyResources(Me.BtSelectFolder, "BtSelectFolder")
        Me.BtSelectFolder.Name = "BtSelectFolder"
        Me.ToolTip1.SetToolTip(Me.BtSelectFolder, resources.GetString("BtSelectFolder.ToolTip"))
        Me.BtSelectFolder.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        resources.ApplyResources(Me.ListView1, "ListView1")
        Me.ListView1.BackColor = System.Drawing.SystemColors.Control
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ListView1.LabelEdit = True
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Name = "ListView1"
        Me.ToolTip1.SetToolTip(Me.ListView1, resources.GetString("ListView1.ToolTip"))
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'ContextMenuStrip1
        '
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.删除ToolStripMenuItem, Me.重命名ToolStripMenuItem, Me.复制ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ToolTip1.SetToolTip(Me.ContextMenuStrip1, resources.GetString("ContextMenuStrip1.ToolTip"))
        '
        '删除ToolStripMenuItem
        '
        resources.ApplyResources(Me.删除ToolStripMenuItem, "删除ToolStripMenuItem")
        Me.删除ToolStripMenuItem.Name = "删除ToolStripMenuItem"
        '
        '重命名ToolStripMenuItem
        '
        resources.ApplyResources(Me.重命名ToolStripMenuItem, "重命名ToolStripMenuItem")
        Me.重命名ToolStripMenuItem.Name = "重命名ToolStripMenuItem"
        '
        '复制ToolStripMenuItem
        '
        resources.ApplyResources(Me.复制ToolStripMenuItem, "复制ToolStripMenuItem")
        Me.复制ToolStripMenuItem.Name = "复制ToolStripMenuItem"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        resources.ApplyResources(Me.ImageList1, "ImageList1")
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Timer切换
        '
        Me.Timer切换.Interval = 200
        '
        'Timer_check
        '
        Me.Timer_check.Interval = 500
        '
        'Timer画线
        '
        Me.Timer画线.Interval = 50
        '
        'ImageVSImage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.BtSelectFolder)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel颜色)
        Me.Controls.Add(Me.Panel线型)
        Me.Controls.Add(Me.Panel线宽)
        Me.Controls.Add(Me.Panel透明度)
        Me.Controls.Add(Me.Panel图形)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PanelCam)
        Me.Controls.Add(Me.Panel7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ImageVSImage"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox联动, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        CType(Me.PictureBox保存, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox移动, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox图形, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox画笔1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox画笔2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox透明度, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox画笔3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox颜色, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox荧光笔, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox线型, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox橡皮刷, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox线宽, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox删除, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel线宽.ResumeLayout(False)
        Me.Panel线型.ResumeLayout(False)
        Me.Panel图形.ResumeLayout(False)
        CType(Me.PictureBox矩形, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox圆形, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox三角, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel透明度.ResumeLayout(False)
        Me.Panel_Tran.ResumeLayout(False)
        Me.Panel_Tran.PerformLayout()
        Me.Panel颜色.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
