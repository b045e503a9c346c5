<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.btnHLT2 = New System.Windows.Forms.Button
        Me.btnSpeed2 = New System.Windows.Forms.Button
        Me.btnRUN2 = New System.Windows.Forms.Button
        Me.lblAmps2 = New System.Windows.Forms.Label
        Me.lblVoltage2 = New System.Windows.Forms.Label
        Me.lblRPM2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.SrlPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.SrlPort2 = New System.IO.Ports.SerialPort(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblAmps1 = New System.Windows.Forms.Label
        Me.lblVoltage1 = New System.Windows.Forms.Label
        Me.lblRPM1 = New System.Windows.Forms.Label
        Me.txtSpeed1 = New System.Windows.Forms.TextBox
        Me.btnRUN1 = New System.Windows.Forms.Button
        Me.btnSpeed1 = New System.Windows.Forms.Button
        Me.btnHLT1 = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlOther1 = New System.Windows.Forms.Panel
        Me.btnOther1 = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblOther1 = New System.Windows.Forms.Label
        Me.pnlRun1 = New System.Windows.Forms.Panel
        Me.btnStatus1 = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tssPort1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspbPort1 = New System.Windows.Forms.ToolStripProgressBar
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblFaults1 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.pnlOther2 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnOther2 = New System.Windows.Forms.Button
        Me.lblOther2 = New System.Windows.Forms.Label
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip
        Me.tssPort2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspbPort2 = New System.Windows.Forms.ToolStripProgressBar
        Me.pnlRun2 = New System.Windows.Forms.Panel
        Me.btnStatus2 = New System.Windows.Forms.Button
        Me.txtSpeed2 = New System.Windows.Forms.TextBox
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblFaults2 = New System.Windows.Forms.Label
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuCOM1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCOM2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuModeSingle = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuModeDuel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlError1 = New System.Windows.Forms.Panel
        Me.btnError1 = New System.Windows.Forms.Button
        Me.txtError1 = New System.Windows.Forms.TextBox
        Me.pnlError2 = New System.Windows.Forms.Panel
        Me.txtError2 = New System.Windows.Forms.TextBox
        Me.btnError2 = New System.Windows.Forms.Button
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.pnlOther1.SuspendLayout()
        Me.pnlRun1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlOther2.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.pnlRun2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.pnlError1.SuspendLayout()
        Me.pnlError2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHLT2
        '
        Me.btnHLT2.BackColor = System.Drawing.Color.FloralWhite
        Me.btnHLT2.Location = New System.Drawing.Point(165, 39)
        Me.btnHLT2.Name = "btnHLT2"
        Me.btnHLT2.Size = New System.Drawing.Size(91, 26)
        Me.btnHLT2.TabIndex = 7
        Me.btnHLT2.Text = "HLT"
        Me.btnHLT2.UseVisualStyleBackColor = False
        '
        'btnSpeed2
        '
        Me.btnSpeed2.BackColor = System.Drawing.Color.FloralWhite
        Me.btnSpeed2.Location = New System.Drawing.Point(181, 1)
        Me.btnSpeed2.Name = "btnSpeed2"
        Me.btnSpeed2.Size = New System.Drawing.Size(75, 35)
        Me.btnSpeed2.TabIndex = 6
        Me.btnSpeed2.Text = "Speed"
        Me.btnSpeed2.UseVisualStyleBackColor = False
        '
        'btnRUN2
        '
        Me.btnRUN2.BackColor = System.Drawing.Color.FloralWhite
        Me.btnRUN2.Location = New System.Drawing.Point(84, 39)
        Me.btnRUN2.Name = "btnRUN2"
        Me.btnRUN2.Size = New System.Drawing.Size(75, 26)
        Me.btnRUN2.TabIndex = 5
        Me.btnRUN2.Text = "RUN"
        Me.btnRUN2.UseVisualStyleBackColor = False
        '
        'lblAmps2
        '
        Me.lblAmps2.AutoSize = True
        Me.lblAmps2.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmps2.Location = New System.Drawing.Point(134, 75)
        Me.lblAmps2.Name = "lblAmps2"
        Me.lblAmps2.Size = New System.Drawing.Size(60, 32)
        Me.lblAmps2.TabIndex = 21
        Me.lblAmps2.Text = "000"
        '
        'lblVoltage2
        '
        Me.lblVoltage2.AutoSize = True
        Me.lblVoltage2.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoltage2.Location = New System.Drawing.Point(134, 38)
        Me.lblVoltage2.Name = "lblVoltage2"
        Me.lblVoltage2.Size = New System.Drawing.Size(60, 32)
        Me.lblVoltage2.TabIndex = 20
        Me.lblVoltage2.Text = "000"
        '
        'lblRPM2
        '
        Me.lblRPM2.AutoSize = True
        Me.lblRPM2.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRPM2.Location = New System.Drawing.Point(118, 4)
        Me.lblRPM2.Name = "lblRPM2"
        Me.lblRPM2.Size = New System.Drawing.Size(76, 32)
        Me.lblRPM2.TabIndex = 19
        Me.lblRPM2.Text = "+000"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(27, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 32)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Amps:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(7, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(113, 32)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "Voltage:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(36, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 32)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "RPM:"
        '
        'SrlPort1
        '
        Me.SrlPort1.BaudRate = 4800
        '
        'SrlPort2
        '
        Me.SrlPort2.BaudRate = 4800
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 75)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 32)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Amps:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 32)
        Me.Label2.TabIndex = 34
        Me.Label2.Text = "Voltage:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(35, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 32)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "RPM:"
        '
        'lblAmps1
        '
        Me.lblAmps1.AutoSize = True
        Me.lblAmps1.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmps1.Location = New System.Drawing.Point(140, 75)
        Me.lblAmps1.Name = "lblAmps1"
        Me.lblAmps1.Size = New System.Drawing.Size(60, 32)
        Me.lblAmps1.TabIndex = 32
        Me.lblAmps1.Text = "000"
        '
        'lblVoltage1
        '
        Me.lblVoltage1.AutoSize = True
        Me.lblVoltage1.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoltage1.Location = New System.Drawing.Point(140, 38)
        Me.lblVoltage1.Name = "lblVoltage1"
        Me.lblVoltage1.Size = New System.Drawing.Size(60, 32)
        Me.lblVoltage1.TabIndex = 31
        Me.lblVoltage1.Text = "000"
        '
        'lblRPM1
        '
        Me.lblRPM1.AutoSize = True
        Me.lblRPM1.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRPM1.Location = New System.Drawing.Point(124, 4)
        Me.lblRPM1.Name = "lblRPM1"
        Me.lblRPM1.Size = New System.Drawing.Size(76, 32)
        Me.lblRPM1.TabIndex = 30
        Me.lblRPM1.Text = "+000"
        '
        'txtSpeed1
        '
        Me.txtSpeed1.Font = New System.Drawing.Font("Arial", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpeed1.Location = New System.Drawing.Point(86, 1)
        Me.txtSpeed1.MaxLength = 4
        Me.txtSpeed1.Multiline = True
        Me.txtSpeed1.Name = "txtSpeed1"
        Me.txtSpeed1.Size = New System.Drawing.Size(89, 34)
        Me.txtSpeed1.TabIndex = 29
        Me.txtSpeed1.Text = "+000"
        Me.txtSpeed1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnRUN1
        '
        Me.btnRUN1.BackColor = System.Drawing.Color.FloralWhite
        Me.btnRUN1.Location = New System.Drawing.Point(84, 39)
        Me.btnRUN1.Name = "btnRUN1"
        Me.btnRUN1.Size = New System.Drawing.Size(82, 26)
        Me.btnRUN1.TabIndex = 28
        Me.btnRUN1.Text = "RUN"
        Me.btnRUN1.UseVisualStyleBackColor = False
        '
        'btnSpeed1
        '
        Me.btnSpeed1.BackColor = System.Drawing.Color.FloralWhite
        Me.btnSpeed1.Location = New System.Drawing.Point(181, 1)
        Me.btnSpeed1.Name = "btnSpeed1"
        Me.btnSpeed1.Size = New System.Drawing.Size(75, 37)
        Me.btnSpeed1.TabIndex = 27
        Me.btnSpeed1.Text = "Speed"
        Me.btnSpeed1.UseVisualStyleBackColor = False
        '
        'btnHLT1
        '
        Me.btnHLT1.BackColor = System.Drawing.Color.FloralWhite
        Me.btnHLT1.Location = New System.Drawing.Point(172, 39)
        Me.btnHLT1.Name = "btnHLT1"
        Me.btnHLT1.Size = New System.Drawing.Size(84, 26)
        Me.btnHLT1.TabIndex = 26
        Me.btnHLT1.Text = "HLT"
        Me.btnHLT1.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        '
        'Timer2
        '
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Beige
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.pnlOther1)
        Me.Panel1.Controls.Add(Me.pnlRun1)
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(268, 304)
        Me.Panel1.TabIndex = 36
        '
        'pnlOther1
        '
        Me.pnlOther1.BackColor = System.Drawing.Color.Wheat
        Me.pnlOther1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOther1.Controls.Add(Me.btnOther1)
        Me.pnlOther1.Controls.Add(Me.Label10)
        Me.pnlOther1.Controls.Add(Me.lblOther1)
        Me.pnlOther1.Location = New System.Drawing.Point(-1, 228)
        Me.pnlOther1.Name = "pnlOther1"
        Me.pnlOther1.Size = New System.Drawing.Size(268, 51)
        Me.pnlOther1.TabIndex = 46
        '
        'btnOther1
        '
        Me.btnOther1.BackColor = System.Drawing.Color.FloralWhite
        Me.btnOther1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOther1.Location = New System.Drawing.Point(8, 4)
        Me.btnOther1.Name = "btnOther1"
        Me.btnOther1.Size = New System.Drawing.Size(70, 43)
        Me.btnOther1.TabIndex = 44
        Me.btnOther1.Text = "Read"
        Me.btnOther1.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(111, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(134, 17)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Resolver position"
        '
        'lblOther1
        '
        Me.lblOther1.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOther1.Location = New System.Drawing.Point(138, 25)
        Me.lblOther1.Margin = New System.Windows.Forms.Padding(0)
        Me.lblOther1.Name = "lblOther1"
        Me.lblOther1.Size = New System.Drawing.Size(84, 24)
        Me.lblOther1.TabIndex = 42
        Me.lblOther1.Text = "0000"
        '
        'pnlRun1
        '
        Me.pnlRun1.Controls.Add(Me.btnStatus1)
        Me.pnlRun1.Controls.Add(Me.btnRUN1)
        Me.pnlRun1.Controls.Add(Me.txtSpeed1)
        Me.pnlRun1.Controls.Add(Me.btnSpeed1)
        Me.pnlRun1.Controls.Add(Me.btnHLT1)
        Me.pnlRun1.Location = New System.Drawing.Point(3, 158)
        Me.pnlRun1.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlRun1.Name = "pnlRun1"
        Me.pnlRun1.Size = New System.Drawing.Size(258, 67)
        Me.pnlRun1.TabIndex = 43
        '
        'btnStatus1
        '
        Me.btnStatus1.BackColor = System.Drawing.Color.FloralWhite
        Me.btnStatus1.Location = New System.Drawing.Point(3, 1)
        Me.btnStatus1.Name = "btnStatus1"
        Me.btnStatus1.Size = New System.Drawing.Size(75, 66)
        Me.btnStatus1.TabIndex = 39
        Me.btnStatus1.Text = "Status"
        Me.btnStatus1.UseVisualStyleBackColor = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssPort1, Me.ToolStripStatusLabel1, Me.tspbPort1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 280)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.Size = New System.Drawing.Size(266, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 40
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tssPort1
        '
        Me.tssPort1.Name = "tssPort1"
        Me.tssPort1.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.tssPort1.Size = New System.Drawing.Size(94, 17)
        Me.tssPort1.Text = "PORT1 : COM1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(85, 17)
        Me.ToolStripStatusLabel1.Text = "                          "
        '
        'tspbPort1
        '
        Me.tspbPort1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.tspbPort1.MarqueeAnimationSpeed = 300
        Me.tspbPort1.Name = "tspbPort1"
        Me.tspbPort1.Size = New System.Drawing.Size(75, 16)
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Beige
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label7)
        Me.Panel4.Controls.Add(Me.lblFaults1)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.lblAmps1)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.lblVoltage1)
        Me.Panel4.Controls.Add(Me.lblRPM1)
        Me.Panel4.Location = New System.Drawing.Point(-1, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(268, 153)
        Me.Panel4.TabIndex = 38
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 116)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 20)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "Warning/Faults:"
        '
        'lblFaults1
        '
        Me.lblFaults1.AutoSize = True
        Me.lblFaults1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaults1.Location = New System.Drawing.Point(125, 117)
        Me.lblFaults1.Name = "lblFaults1"
        Me.lblFaults1.Size = New System.Drawing.Size(136, 17)
        Me.lblFaults1.TabIndex = 36
        Me.lblFaults1.Text = "0000000000000000"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Beige
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.pnlOther2)
        Me.Panel2.Controls.Add(Me.StatusStrip2)
        Me.Panel2.Controls.Add(Me.pnlRun2)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(268, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(271, 304)
        Me.Panel2.TabIndex = 37
        '
        'pnlOther2
        '
        Me.pnlOther2.BackColor = System.Drawing.Color.Wheat
        Me.pnlOther2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlOther2.Controls.Add(Me.Label9)
        Me.pnlOther2.Controls.Add(Me.btnOther2)
        Me.pnlOther2.Controls.Add(Me.lblOther2)
        Me.pnlOther2.Location = New System.Drawing.Point(-1, 228)
        Me.pnlOther2.Name = "pnlOther2"
        Me.pnlOther2.Size = New System.Drawing.Size(272, 51)
        Me.pnlOther2.TabIndex = 34
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(111, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(134, 17)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "Resolver position"
        '
        'btnOther2
        '
        Me.btnOther2.BackColor = System.Drawing.Color.FloralWhite
        Me.btnOther2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOther2.Location = New System.Drawing.Point(4, 4)
        Me.btnOther2.Name = "btnOther2"
        Me.btnOther2.Size = New System.Drawing.Size(70, 43)
        Me.btnOther2.TabIndex = 45
        Me.btnOther2.Text = "Read"
        Me.btnOther2.UseVisualStyleBackColor = False
        '
        'lblOther2
        '
        Me.lblOther2.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOther2.Location = New System.Drawing.Point(138, 25)
        Me.lblOther2.Name = "lblOther2"
        Me.lblOther2.Size = New System.Drawing.Size(74, 25)
        Me.lblOther2.TabIndex = 43
        Me.lblOther2.Text = "0000"
        '
        'StatusStrip2
        '
        Me.StatusStrip2.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tssPort2, Me.ToolStripStatusLabel2, Me.tspbPort2})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 280)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip2.Size = New System.Drawing.Size(269, 22)
        Me.StatusStrip2.SizingGrip = False
        Me.StatusStrip2.TabIndex = 33
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'tssPort2
        '
        Me.tssPort2.Name = "tssPort2"
        Me.tssPort2.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.tssPort2.Size = New System.Drawing.Size(97, 17)
        Me.tssPort2.Text = "PORT2 :  COM1"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(88, 17)
        Me.ToolStripStatusLabel2.Text = "                           "
        '
        'tspbPort2
        '
        Me.tspbPort2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.tspbPort2.MarqueeAnimationSpeed = 300
        Me.tspbPort2.Name = "tspbPort2"
        Me.tspbPort2.Size = New System.Drawing.Size(75, 16)
        '
        'pnlRun2
        '
        Me.pnlRun2.Controls.Add(Me.btnStatus2)
        Me.pnlRun2.Controls.Add(Me.btnHLT2)
        Me.pnlRun2.Controls.Add(Me.btnSpeed2)
        Me.pnlRun2.Controls.Add(Me.txtSpeed2)
        Me.pnlRun2.Controls.Add(Me.btnRUN2)
        Me.pnlRun2.Location = New System.Drawing.Point(5, 158)
        Me.pnlRun2.Name = "pnlRun2"
        Me.pnlRun2.Size = New System.Drawing.Size(261, 67)
        Me.pnlRun2.TabIndex = 32
        '
        'btnStatus2
        '
        Me.btnStatus2.BackColor = System.Drawing.Color.FloralWhite
        Me.btnStatus2.Location = New System.Drawing.Point(3, 1)
        Me.btnStatus2.Name = "btnStatus2"
        Me.btnStatus2.Size = New System.Drawing.Size(75, 66)
        Me.btnStatus2.TabIndex = 40
        Me.btnStatus2.Text = "Status"
        Me.btnStatus2.UseVisualStyleBackColor = False
        '
        'txtSpeed2
        '
        Me.txtSpeed2.Font = New System.Drawing.Font("Arial", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpeed2.Location = New System.Drawing.Point(84, 1)
        Me.txtSpeed2.MaxLength = 4
        Me.txtSpeed2.Multiline = True
        Me.txtSpeed2.Name = "txtSpeed2"
        Me.txtSpeed2.Size = New System.Drawing.Size(91, 34)
        Me.txtSpeed2.TabIndex = 30
        Me.txtSpeed2.Text = "+000"
        Me.txtSpeed2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Beige
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.lblFaults2)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.lblAmps2)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.lblVoltage2)
        Me.Panel3.Controls.Add(Me.lblRPM2)
        Me.Panel3.Location = New System.Drawing.Point(-1, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(271, 153)
        Me.Panel3.TabIndex = 31
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(3, 116)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Warning/Faults:"
        '
        'lblFaults2
        '
        Me.lblFaults2.AutoSize = True
        Me.lblFaults2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaults2.Location = New System.Drawing.Point(126, 117)
        Me.lblFaults2.Name = "lblFaults2"
        Me.lblFaults2.Size = New System.Drawing.Size(136, 17)
        Me.lblFaults2.TabIndex = 38
        Me.lblFaults2.Text = "0000000000000000"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCOM1, Me.mnuCOM2, Me.mnuMode, Me.mnuAbout})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(539, 24)
        Me.MenuStrip1.TabIndex = 38
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuCOM1
        '
        Me.mnuCOM1.Name = "mnuCOM1"
        Me.mnuCOM1.Size = New System.Drawing.Size(53, 20)
        Me.mnuCOM1.Text = "PORT1"
        '
        'mnuCOM2
        '
        Me.mnuCOM2.Name = "mnuCOM2"
        Me.mnuCOM2.Size = New System.Drawing.Size(56, 20)
        Me.mnuCOM2.Text = "PORT 2"
        '
        'mnuMode
        '
        Me.mnuMode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuModeSingle, Me.mnuModeDuel})
        Me.mnuMode.Name = "mnuMode"
        Me.mnuMode.Size = New System.Drawing.Size(50, 20)
        Me.mnuMode.Text = "Mode"
        '
        'mnuModeSingle
        '
        Me.mnuModeSingle.Checked = True
        Me.mnuModeSingle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuModeSingle.Name = "mnuModeSingle"
        Me.mnuModeSingle.Size = New System.Drawing.Size(106, 22)
        Me.mnuModeSingle.Text = "Single"
        '
        'mnuModeDuel
        '
        Me.mnuModeDuel.Name = "mnuModeDuel"
        Me.mnuModeDuel.Size = New System.Drawing.Size(106, 22)
        Me.mnuModeDuel.Text = "Duel"
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(52, 20)
        Me.mnuAbout.Text = "About"
        '
        'pnlError1
        '
        Me.pnlError1.BackColor = System.Drawing.Color.Red
        Me.pnlError1.Controls.Add(Me.btnError1)
        Me.pnlError1.Controls.Add(Me.txtError1)
        Me.pnlError1.Location = New System.Drawing.Point(18, 50)
        Me.pnlError1.Name = "pnlError1"
        Me.pnlError1.Size = New System.Drawing.Size(208, 168)
        Me.pnlError1.TabIndex = 38
        '
        'btnError1
        '
        Me.btnError1.Location = New System.Drawing.Point(133, 0)
        Me.btnError1.Name = "btnError1"
        Me.btnError1.Size = New System.Drawing.Size(75, 23)
        Me.btnError1.TabIndex = 1
        Me.btnError1.Text = "close"
        Me.btnError1.UseVisualStyleBackColor = True
        '
        'txtError1
        '
        Me.txtError1.BackColor = System.Drawing.Color.White
        Me.txtError1.Location = New System.Drawing.Point(15, 31)
        Me.txtError1.Multiline = True
        Me.txtError1.Name = "txtError1"
        Me.txtError1.ReadOnly = True
        Me.txtError1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtError1.Size = New System.Drawing.Size(178, 120)
        Me.txtError1.TabIndex = 0
        '
        'pnlError2
        '
        Me.pnlError2.BackColor = System.Drawing.Color.Red
        Me.pnlError2.Controls.Add(Me.txtError2)
        Me.pnlError2.Controls.Add(Me.btnError2)
        Me.pnlError2.Location = New System.Drawing.Point(282, 50)
        Me.pnlError2.Name = "pnlError2"
        Me.pnlError2.Size = New System.Drawing.Size(208, 168)
        Me.pnlError2.TabIndex = 39
        '
        'txtError2
        '
        Me.txtError2.BackColor = System.Drawing.Color.White
        Me.txtError2.Location = New System.Drawing.Point(15, 34)
        Me.txtError2.Multiline = True
        Me.txtError2.Name = "txtError2"
        Me.txtError2.ReadOnly = True
        Me.txtError2.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtError2.Size = New System.Drawing.Size(178, 120)
        Me.txtError2.TabIndex = 3
        '
        'btnError2
        '
        Me.btnError2.Location = New System.Drawing.Point(133, 0)
        Me.btnError2.Name = "btnError2"
        Me.btnError2.Size = New System.Drawing.Size(75, 23)
        Me.btnError2.TabIndex = 2
        Me.btnError2.Text = "close"
        Me.btnError2.UseVisualStyleBackColor = True
        '
        'Timer3
        '
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 328)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlError2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlError1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Motor Joy v1.5"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlOther1.ResumeLayout(False)
        Me.pnlOther1.PerformLayout()
        Me.pnlRun1.ResumeLayout(False)
        Me.pnlRun1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlOther2.ResumeLayout(False)
        Me.pnlOther2.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.pnlRun2.ResumeLayout(False)
        Me.pnlRun2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pnlError1.ResumeLayout(False)
        Me.pnlError1.PerformLayout()
        Me.pnlError2.ResumeLayout(False)
        Me.pnlError2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnHLT2 As System.Windows.Forms.Button
    Friend WithEvents btnSpeed2 As System.Windows.Forms.Button
    Friend WithEvents btnRUN2 As System.Windows.Forms.Button
    Friend WithEvents lblAmps2 As System.Windows.Forms.Label
    Friend WithEvents lblVoltage2 As System.Windows.Forms.Label
    Friend WithEvents lblRPM2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SrlPort1 As System.IO.Ports.SerialPort
    Friend WithEvents SrlPort2 As System.IO.Ports.SerialPort
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblAmps1 As System.Windows.Forms.Label
    Friend WithEvents lblVoltage1 As System.Windows.Forms.Label
    Friend WithEvents lblRPM1 As System.Windows.Forms.Label
    Friend WithEvents txtSpeed1 As System.Windows.Forms.TextBox
    Friend WithEvents btnRUN1 As System.Windows.Forms.Button
    Friend WithEvents btnSpeed1 As System.Windows.Forms.Button
    Friend WithEvents btnHLT1 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents txtSpeed2 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuCOM1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCOM2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblFaults1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblFaults2 As System.Windows.Forms.Label
    Friend WithEvents btnStatus1 As System.Windows.Forms.Button
    Friend WithEvents btnStatus2 As System.Windows.Forms.Button
    Friend WithEvents pnlError1 As System.Windows.Forms.Panel
    Friend WithEvents pnlError2 As System.Windows.Forms.Panel
    Friend WithEvents btnError1 As System.Windows.Forms.Button
    Friend WithEvents txtError1 As System.Windows.Forms.TextBox
    Friend WithEvents btnError2 As System.Windows.Forms.Button
    Friend WithEvents txtError2 As System.Windows.Forms.TextBox
    Friend WithEvents mnuMode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuModeDuel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuModeSingle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlRun2 As System.Windows.Forms.Panel
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip2 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssPort2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tssPort1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbPort1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tspbPort2 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblOther1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblOther2 As System.Windows.Forms.Label
    Friend WithEvents btnOther1 As System.Windows.Forms.Button
    Friend WithEvents pnlRun1 As System.Windows.Forms.Panel
    Friend WithEvents btnOther2 As System.Windows.Forms.Button
    Friend WithEvents pnlOther1 As System.Windows.Forms.Panel
    Friend WithEvents pnlOther2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label

End Class
