<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usbio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usbio))
        Me.Status = New System.Windows.Forms.Label()
        Me.RB0 = New System.Windows.Forms.CheckBox()
        Me.RB1 = New System.Windows.Forms.CheckBox()
        Me.RB2 = New System.Windows.Forms.CheckBox()
        Me.RB3 = New System.Windows.Forms.CheckBox()
        Me.RB4 = New System.Windows.Forms.CheckBox()
        Me.RB5 = New System.Windows.Forms.CheckBox()
        Me.RB6 = New System.Windows.Forms.CheckBox()
        Me.RB7 = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ach4 = New System.Windows.Forms.TextBox()
        Me.ach3 = New System.Windows.Forms.TextBox()
        Me.ach2 = New System.Windows.Forms.TextBox()
        Me.ach1 = New System.Windows.Forms.TextBox()
        Me.ach5 = New System.Windows.Forms.TextBox()
        Me.ach0 = New System.Windows.Forms.TextBox()
        Me.RD0 = New System.Windows.Forms.CheckBox()
        Me.RD1 = New System.Windows.Forms.CheckBox()
        Me.RD2 = New System.Windows.Forms.CheckBox()
        Me.RD3 = New System.Windows.Forms.CheckBox()
        Me.RD4 = New System.Windows.Forms.CheckBox()
        Me.RD5 = New System.Windows.Forms.CheckBox()
        Me.RD6 = New System.Windows.Forms.CheckBox()
        Me.RD7 = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rwButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.portbAsOut = New System.Windows.Forms.RadioButton()
        Me.portbAsInp = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PORTB = New System.Windows.Forms.TextBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.led7 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led6 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led5 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led4 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led3 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led2 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led0 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led8 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led9 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led10 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led11 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led13 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led12 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led14 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.led15 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.portdAsOut = New System.Windows.Forms.RadioButton()
        Me.portdAsInp = New System.Windows.Forms.RadioButton()
        Me.PORTD = New System.Windows.Forms.TextBox()
        Me.ShapeContainer3 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Status
        '
        Me.Status.AutoSize = True
        Me.Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Status.Location = New System.Drawing.Point(149, 236)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(90, 24)
        Me.Status.TabIndex = 0
        Me.Status.Text = "Unknown"
        '
        'RB0
        '
        Me.RB0.AutoSize = True
        Me.RB0.Location = New System.Drawing.Point(19, 19)
        Me.RB0.Name = "RB0"
        Me.RB0.Size = New System.Drawing.Size(47, 17)
        Me.RB0.TabIndex = 9
        Me.RB0.Text = "RB0"
        Me.RB0.UseVisualStyleBackColor = True
        '
        'RB1
        '
        Me.RB1.AutoSize = True
        Me.RB1.Location = New System.Drawing.Point(74, 19)
        Me.RB1.Name = "RB1"
        Me.RB1.Size = New System.Drawing.Size(47, 17)
        Me.RB1.TabIndex = 10
        Me.RB1.Text = "RB1"
        Me.RB1.UseVisualStyleBackColor = True
        '
        'RB2
        '
        Me.RB2.AutoSize = True
        Me.RB2.Location = New System.Drawing.Point(129, 19)
        Me.RB2.Name = "RB2"
        Me.RB2.Size = New System.Drawing.Size(47, 17)
        Me.RB2.TabIndex = 11
        Me.RB2.Text = "RB2"
        Me.RB2.UseVisualStyleBackColor = True
        '
        'RB3
        '
        Me.RB3.AutoSize = True
        Me.RB3.Location = New System.Drawing.Point(184, 19)
        Me.RB3.Name = "RB3"
        Me.RB3.Size = New System.Drawing.Size(47, 17)
        Me.RB3.TabIndex = 12
        Me.RB3.Text = "RB3"
        Me.RB3.UseVisualStyleBackColor = True
        '
        'RB4
        '
        Me.RB4.AutoSize = True
        Me.RB4.Location = New System.Drawing.Point(239, 19)
        Me.RB4.Name = "RB4"
        Me.RB4.Size = New System.Drawing.Size(47, 17)
        Me.RB4.TabIndex = 13
        Me.RB4.Text = "RB4"
        Me.RB4.UseVisualStyleBackColor = True
        '
        'RB5
        '
        Me.RB5.AutoSize = True
        Me.RB5.Location = New System.Drawing.Point(294, 19)
        Me.RB5.Name = "RB5"
        Me.RB5.Size = New System.Drawing.Size(47, 17)
        Me.RB5.TabIndex = 14
        Me.RB5.Text = "RB5"
        Me.RB5.UseVisualStyleBackColor = True
        '
        'RB6
        '
        Me.RB6.AutoSize = True
        Me.RB6.Location = New System.Drawing.Point(349, 19)
        Me.RB6.Name = "RB6"
        Me.RB6.Size = New System.Drawing.Size(47, 17)
        Me.RB6.TabIndex = 15
        Me.RB6.Text = "RB6"
        Me.RB6.UseVisualStyleBackColor = True
        '
        'RB7
        '
        Me.RB7.AutoSize = True
        Me.RB7.Location = New System.Drawing.Point(404, 19)
        Me.RB7.Name = "RB7"
        Me.RB7.Size = New System.Drawing.Size(47, 17)
        Me.RB7.TabIndex = 16
        Me.RB7.Text = "RB7"
        Me.RB7.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 224)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 13)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "AN5"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(17, 185)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "AN4"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(17, 146)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(28, 13)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "AN3"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(17, 107)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(28, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "AN2"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(17, 68)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(28, 13)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "AN1"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(17, 29)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(28, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "AN0"
        '
        'ach4
        '
        Me.ach4.BackColor = System.Drawing.SystemColors.HighlightText
        Me.ach4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ach4.Location = New System.Drawing.Point(64, 182)
        Me.ach4.Name = "ach4"
        Me.ach4.ReadOnly = True
        Me.ach4.Size = New System.Drawing.Size(94, 21)
        Me.ach4.TabIndex = 52
        '
        'ach3
        '
        Me.ach3.BackColor = System.Drawing.SystemColors.HighlightText
        Me.ach3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ach3.Location = New System.Drawing.Point(64, 143)
        Me.ach3.Name = "ach3"
        Me.ach3.ReadOnly = True
        Me.ach3.Size = New System.Drawing.Size(94, 21)
        Me.ach3.TabIndex = 51
        '
        'ach2
        '
        Me.ach2.BackColor = System.Drawing.SystemColors.HighlightText
        Me.ach2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ach2.Location = New System.Drawing.Point(64, 104)
        Me.ach2.Name = "ach2"
        Me.ach2.ReadOnly = True
        Me.ach2.Size = New System.Drawing.Size(94, 21)
        Me.ach2.TabIndex = 50
        '
        'ach1
        '
        Me.ach1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.ach1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ach1.Location = New System.Drawing.Point(64, 65)
        Me.ach1.Name = "ach1"
        Me.ach1.ReadOnly = True
        Me.ach1.Size = New System.Drawing.Size(94, 21)
        Me.ach1.TabIndex = 49
        '
        'ach5
        '
        Me.ach5.BackColor = System.Drawing.SystemColors.HighlightText
        Me.ach5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ach5.Location = New System.Drawing.Point(64, 221)
        Me.ach5.Name = "ach5"
        Me.ach5.ReadOnly = True
        Me.ach5.Size = New System.Drawing.Size(94, 21)
        Me.ach5.TabIndex = 53
        '
        'ach0
        '
        Me.ach0.BackColor = System.Drawing.SystemColors.HighlightText
        Me.ach0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ach0.Location = New System.Drawing.Point(64, 26)
        Me.ach0.Name = "ach0"
        Me.ach0.ReadOnly = True
        Me.ach0.Size = New System.Drawing.Size(94, 21)
        Me.ach0.TabIndex = 54
        '
        'RD0
        '
        Me.RD0.AutoSize = True
        Me.RD0.Location = New System.Drawing.Point(12, 22)
        Me.RD0.Name = "RD0"
        Me.RD0.Size = New System.Drawing.Size(48, 17)
        Me.RD0.TabIndex = 41
        Me.RD0.Text = "RD0"
        Me.RD0.UseVisualStyleBackColor = True
        '
        'RD1
        '
        Me.RD1.AutoSize = True
        Me.RD1.Location = New System.Drawing.Point(66, 22)
        Me.RD1.Name = "RD1"
        Me.RD1.Size = New System.Drawing.Size(48, 17)
        Me.RD1.TabIndex = 42
        Me.RD1.Text = "RD1"
        Me.RD1.UseVisualStyleBackColor = True
        '
        'RD2
        '
        Me.RD2.AutoSize = True
        Me.RD2.Location = New System.Drawing.Point(120, 22)
        Me.RD2.Name = "RD2"
        Me.RD2.Size = New System.Drawing.Size(48, 17)
        Me.RD2.TabIndex = 43
        Me.RD2.Text = "RD2"
        Me.RD2.UseVisualStyleBackColor = True
        '
        'RD3
        '
        Me.RD3.AutoSize = True
        Me.RD3.Location = New System.Drawing.Point(174, 22)
        Me.RD3.Name = "RD3"
        Me.RD3.Size = New System.Drawing.Size(48, 17)
        Me.RD3.TabIndex = 44
        Me.RD3.Text = "RD3"
        Me.RD3.UseVisualStyleBackColor = True
        '
        'RD4
        '
        Me.RD4.AutoSize = True
        Me.RD4.Location = New System.Drawing.Point(228, 22)
        Me.RD4.Name = "RD4"
        Me.RD4.Size = New System.Drawing.Size(48, 17)
        Me.RD4.TabIndex = 45
        Me.RD4.Text = "RD4"
        Me.RD4.UseVisualStyleBackColor = True
        '
        'RD5
        '
        Me.RD5.AutoSize = True
        Me.RD5.Location = New System.Drawing.Point(282, 22)
        Me.RD5.Name = "RD5"
        Me.RD5.Size = New System.Drawing.Size(48, 17)
        Me.RD5.TabIndex = 46
        Me.RD5.Text = "RD5"
        Me.RD5.UseVisualStyleBackColor = True
        '
        'RD6
        '
        Me.RD6.AutoSize = True
        Me.RD6.Location = New System.Drawing.Point(336, 22)
        Me.RD6.Name = "RD6"
        Me.RD6.Size = New System.Drawing.Size(48, 17)
        Me.RD6.TabIndex = 47
        Me.RD6.Text = "RD6"
        Me.RD6.UseVisualStyleBackColor = True
        '
        'RD7
        '
        Me.RD7.AutoSize = True
        Me.RD7.Location = New System.Drawing.Point(390, 22)
        Me.RD7.Name = "RD7"
        Me.RD7.Size = New System.Drawing.Size(48, 17)
        Me.RD7.TabIndex = 48
        Me.RD7.Text = "RD7"
        Me.RD7.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rwButton)
        Me.GroupBox1.Controls.Add(Me.ach0)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ach5)
        Me.GroupBox1.Controls.Add(Me.ach4)
        Me.GroupBox1.Controls.Add(Me.ach3)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.ach2)
        Me.GroupBox1.Controls.Add(Me.ach1)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 298)
        Me.GroupBox1.TabIndex = 55
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Analog Input Channels AD0 to AD5"
        '
        'rwButton
        '
        Me.rwButton.Location = New System.Drawing.Point(79, 266)
        Me.rwButton.Name = "rwButton"
        Me.rwButton.Size = New System.Drawing.Size(100, 26)
        Me.rwButton.TabIndex = 60
        Me.rwButton.Text = "Analog Read"
        Me.rwButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.portbAsOut)
        Me.GroupBox2.Controls.Add(Me.portbAsInp)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.PORTB)
        Me.GroupBox2.Controls.Add(Me.RB6)
        Me.GroupBox2.Controls.Add(Me.RB7)
        Me.GroupBox2.Controls.Add(Me.RB5)
        Me.GroupBox2.Controls.Add(Me.RB4)
        Me.GroupBox2.Controls.Add(Me.RB3)
        Me.GroupBox2.Controls.Add(Me.RB2)
        Me.GroupBox2.Controls.Add(Me.RB1)
        Me.GroupBox2.Controls.Add(Me.RB0)
        Me.GroupBox2.Controls.Add(Me.ShapeContainer1)
        Me.GroupBox2.Location = New System.Drawing.Point(25, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(564, 102)
        Me.GroupBox2.TabIndex = 56
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Digital Channel PORTB"
        '
        'portbAsOut
        '
        Me.portbAsOut.AutoSize = True
        Me.portbAsOut.Location = New System.Drawing.Point(470, 66)
        Me.portbAsOut.Name = "portbAsOut"
        Me.portbAsOut.Size = New System.Drawing.Size(91, 17)
        Me.portbAsOut.TabIndex = 21
        Me.portbAsOut.Text = "Use as output"
        Me.portbAsOut.UseVisualStyleBackColor = True
        '
        'portbAsInp
        '
        Me.portbAsInp.AutoSize = True
        Me.portbAsInp.Checked = True
        Me.portbAsInp.Location = New System.Drawing.Point(469, 43)
        Me.portbAsInp.Name = "portbAsInp"
        Me.portbAsInp.Size = New System.Drawing.Size(85, 17)
        Me.portbAsInp.TabIndex = 20
        Me.portbAsInp.TabStop = True
        Me.portbAsInp.Text = "Use as Input"
        Me.portbAsInp.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(447, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 16)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "==    0x"
        '
        'PORTB
        '
        Me.PORTB.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PORTB.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PORTB.Location = New System.Drawing.Point(492, 17)
        Me.PORTB.MaxLength = 2
        Me.PORTB.Name = "PORTB"
        Me.PORTB.ReadOnly = True
        Me.PORTB.Size = New System.Drawing.Size(50, 20)
        Me.PORTB.TabIndex = 17
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.led7, Me.led6, Me.led5, Me.led4, Me.led3, Me.led2, Me.led1, Me.led0})
        Me.ShapeContainer1.Size = New System.Drawing.Size(558, 83)
        Me.ShapeContainer1.TabIndex = 19
        Me.ShapeContainer1.TabStop = False
        '
        'led7
        '
        Me.led7.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led7.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led7.Location = New System.Drawing.Point(400, 28)
        Me.led7.Name = "led7"
        Me.led7.Size = New System.Drawing.Size(16, 17)
        '
        'led6
        '
        Me.led6.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led6.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led6.Location = New System.Drawing.Point(345, 28)
        Me.led6.Name = "led6"
        Me.led6.Size = New System.Drawing.Size(16, 17)
        '
        'led5
        '
        Me.led5.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led5.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led5.Location = New System.Drawing.Point(290, 28)
        Me.led5.Name = "led5"
        Me.led5.Size = New System.Drawing.Size(16, 17)
        '
        'led4
        '
        Me.led4.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led4.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led4.Location = New System.Drawing.Point(235, 28)
        Me.led4.Name = "led4"
        Me.led4.Size = New System.Drawing.Size(16, 17)
        '
        'led3
        '
        Me.led3.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led3.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led3.Location = New System.Drawing.Point(180, 28)
        Me.led3.Name = "led3"
        Me.led3.Size = New System.Drawing.Size(16, 17)
        '
        'led2
        '
        Me.led2.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led2.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led2.Location = New System.Drawing.Point(125, 28)
        Me.led2.Name = "led2"
        Me.led2.Size = New System.Drawing.Size(16, 17)
        '
        'led1
        '
        Me.led1.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led1.Location = New System.Drawing.Point(70, 28)
        Me.led1.Name = "led1"
        Me.led1.Size = New System.Drawing.Size(16, 17)
        '
        'led0
        '
        Me.led0.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led0.FillColor = System.Drawing.Color.Black
        Me.led0.FillGradientColor = System.Drawing.Color.Black
        Me.led0.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led0.Location = New System.Drawing.Point(15, 28)
        Me.led0.Name = "led0"
        Me.led0.Size = New System.Drawing.Size(16, 17)
        '
        'led8
        '
        Me.led8.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led8.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led8.Location = New System.Drawing.Point(8, 32)
        Me.led8.Name = "led8"
        Me.led8.Size = New System.Drawing.Size(16, 17)
        '
        'led9
        '
        Me.led9.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led9.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led9.Location = New System.Drawing.Point(62, 32)
        Me.led9.Name = "led9"
        Me.led9.Size = New System.Drawing.Size(16, 17)
        '
        'led10
        '
        Me.led10.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led10.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led10.Location = New System.Drawing.Point(116, 32)
        Me.led10.Name = "led10"
        Me.led10.Size = New System.Drawing.Size(16, 17)
        '
        'led11
        '
        Me.led11.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led11.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led11.Location = New System.Drawing.Point(170, 32)
        Me.led11.Name = "led11"
        Me.led11.Size = New System.Drawing.Size(16, 17)
        '
        'led13
        '
        Me.led13.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led13.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led13.Location = New System.Drawing.Point(278, 32)
        Me.led13.Name = "led13"
        Me.led13.Size = New System.Drawing.Size(16, 17)
        '
        'led12
        '
        Me.led12.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led12.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led12.Location = New System.Drawing.Point(224, 32)
        Me.led12.Name = "led12"
        Me.led12.Size = New System.Drawing.Size(16, 17)
        '
        'led14
        '
        Me.led14.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led14.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led14.Location = New System.Drawing.Point(332, 32)
        Me.led14.Name = "led14"
        Me.led14.Size = New System.Drawing.Size(16, 17)
        '
        'led15
        '
        Me.led15.BorderColor = System.Drawing.SystemColors.ButtonFace
        Me.led15.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
        Me.led15.Location = New System.Drawing.Point(386, 32)
        Me.led15.Name = "led15"
        Me.led15.Size = New System.Drawing.Size(16, 17)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.portdAsOut)
        Me.GroupBox3.Controls.Add(Me.portdAsInp)
        Me.GroupBox3.Controls.Add(Me.PORTD)
        Me.GroupBox3.Controls.Add(Me.RD7)
        Me.GroupBox3.Controls.Add(Me.RD1)
        Me.GroupBox3.Controls.Add(Me.RD5)
        Me.GroupBox3.Controls.Add(Me.RD2)
        Me.GroupBox3.Controls.Add(Me.RD4)
        Me.GroupBox3.Controls.Add(Me.RD3)
        Me.GroupBox3.Controls.Add(Me.RD6)
        Me.GroupBox3.Controls.Add(Me.RD0)
        Me.GroupBox3.Controls.Add(Me.ShapeContainer3)
        Me.GroupBox3.Location = New System.Drawing.Point(25, 127)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(564, 95)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Digital Channel Port D"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(447, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 16)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "==    0x"
        '
        'portdAsOut
        '
        Me.portdAsOut.AutoSize = True
        Me.portdAsOut.Location = New System.Drawing.Point(469, 68)
        Me.portdAsOut.Name = "portdAsOut"
        Me.portdAsOut.Size = New System.Drawing.Size(91, 17)
        Me.portdAsOut.TabIndex = 23
        Me.portdAsOut.Text = "Use as output"
        Me.portdAsOut.UseVisualStyleBackColor = True
        '
        'portdAsInp
        '
        Me.portdAsInp.AutoSize = True
        Me.portdAsInp.Checked = True
        Me.portdAsInp.Location = New System.Drawing.Point(469, 45)
        Me.portdAsInp.Name = "portdAsInp"
        Me.portdAsInp.Size = New System.Drawing.Size(85, 17)
        Me.portdAsInp.TabIndex = 22
        Me.portdAsInp.TabStop = True
        Me.portdAsInp.Text = "Use as Input"
        Me.portdAsInp.UseVisualStyleBackColor = True
        '
        'PORTD
        '
        Me.PORTD.BackColor = System.Drawing.SystemColors.HighlightText
        Me.PORTD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PORTD.Location = New System.Drawing.Point(492, 19)
        Me.PORTD.MaxLength = 2
        Me.PORTD.Name = "PORTD"
        Me.PORTD.ReadOnly = True
        Me.PORTD.Size = New System.Drawing.Size(52, 20)
        Me.PORTD.TabIndex = 20
        '
        'ShapeContainer3
        '
        Me.ShapeContainer3.Location = New System.Drawing.Point(3, 16)
        Me.ShapeContainer3.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer3.Name = "ShapeContainer3"
        Me.ShapeContainer3.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.led15, Me.led14, Me.led12, Me.led13, Me.led11, Me.led10, Me.led9, Me.led8})
        Me.ShapeContainer3.Size = New System.Drawing.Size(558, 76)
        Me.ShapeContainer3.TabIndex = 49
        Me.ShapeContainer3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.LinkLabel1)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.GroupBox2)
        Me.GroupBox4.Controls.Add(Me.GroupBox3)
        Me.GroupBox4.Controls.Add(Me.Status)
        Me.GroupBox4.Location = New System.Drawing.Point(226, 11)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(602, 299)
        Me.GroupBox4.TabIndex = 59
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Digital I/O"
        '
        'Button1
        '
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.Location = New System.Drawing.Point(558, 263)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(28, 24)
        Me.Button1.TabIndex = 62
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(28, 269)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(211, 13)
        Me.LinkLabel1.TabIndex = 61
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Devloped by:- devboard.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(27, 236)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 24)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Hardware :-"
        '
        'Timer1
        '
        Me.Timer1.Interval = 3000
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'usbio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(965, 603)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "usbio"
        Me.Text = "USB IO Board "
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Status As System.Windows.Forms.Label
    Friend WithEvents RB0 As System.Windows.Forms.CheckBox
    Friend WithEvents RB1 As System.Windows.Forms.CheckBox
    Friend WithEvents RB2 As System.Windows.Forms.CheckBox
    Friend WithEvents RB3 As System.Windows.Forms.CheckBox
    Friend WithEvents RB4 As System.Windows.Forms.CheckBox
    Friend WithEvents RB5 As System.Windows.Forms.CheckBox
    Friend WithEvents RB6 As System.Windows.Forms.CheckBox
    Friend WithEvents RB7 As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ach4 As System.Windows.Forms.TextBox
    Friend WithEvents ach3 As System.Windows.Forms.TextBox
    Friend WithEvents ach2 As System.Windows.Forms.TextBox
    Friend WithEvents ach1 As System.Windows.Forms.TextBox
    Friend WithEvents ach5 As System.Windows.Forms.TextBox
    Friend WithEvents ach0 As System.Windows.Forms.TextBox
    Friend WithEvents RD0 As System.Windows.Forms.CheckBox
    Friend WithEvents RD1 As System.Windows.Forms.CheckBox
    Friend WithEvents RD2 As System.Windows.Forms.CheckBox
    Friend WithEvents RD3 As System.Windows.Forms.CheckBox
    Friend WithEvents RD4 As System.Windows.Forms.CheckBox
    Friend WithEvents RD5 As System.Windows.Forms.CheckBox
    Friend WithEvents RD6 As System.Windows.Forms.CheckBox
    Friend WithEvents RD7 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PORTB As System.Windows.Forms.TextBox
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents led7 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led6 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led5 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led4 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led3 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led0 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led8 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led9 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led10 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led11 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led13 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led12 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led14 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents led15 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PORTD As System.Windows.Forms.TextBox
    Friend WithEvents ShapeContainer3 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents portbAsOut As System.Windows.Forms.RadioButton
    Friend WithEvents portbAsInp As System.Windows.Forms.RadioButton
    Friend WithEvents portdAsOut As System.Windows.Forms.RadioButton
    Friend WithEvents portdAsInp As System.Windows.Forms.RadioButton
    Friend WithEvents rwButton As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
