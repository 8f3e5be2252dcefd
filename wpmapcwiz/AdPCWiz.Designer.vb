<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdPCWiz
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdPCWiz))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.cmdStart = New System.Windows.Forms.Button
        Me.gbAddStatus = New System.Windows.Forms.GroupBox
        Me.panelAddDB = New System.Windows.Forms.Panel
        Me.lblPCAdd = New System.Windows.Forms.Label
        Me.pbAddPC = New System.Windows.Forms.PictureBox
        Me.pbar1 = New System.Windows.Forms.ProgressBar
        Me.pbComplete = New System.Windows.Forms.PictureBox
        Me.pb3 = New System.Windows.Forms.PictureBox
        Me.pb2 = New System.Windows.Forms.PictureBox
        Me.pb1 = New System.Windows.Forms.PictureBox
        Me.lblStatComplete = New System.Windows.Forms.Label
        Me.lblStat3B = New System.Windows.Forms.Label
        Me.lblStat3A = New System.Windows.Forms.Label
        Me.lblStat2B = New System.Windows.Forms.Label
        Me.lblStat2A = New System.Windows.Forms.Label
        Me.lblStat1B = New System.Windows.Forms.Label
        Me.lblStat1A = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Panel10 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.ofPCList = New System.Windows.Forms.OpenFileDialog
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.gbAddStatus.SuspendLayout()
        Me.panelAddDB.SuspendLayout()
        CType(Me.pbAddPC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Black
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 554)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(794, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.White
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(794, 508)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(786, 482)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(780, 476)
        Me.Panel2.TabIndex = 3
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.White
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(173, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(607, 476)
        Me.Panel4.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(33, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(541, 271)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(579, 35)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Welcome to the Add PC Wizard"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Black
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(173, 476)
        Me.Panel3.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(7, 445)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 17)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Sample Software Co."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(21, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 17)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "PC Profile Manager"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources._2008AddMachinesTrans
        Me.PictureBox1.Location = New System.Drawing.Point(5, 183)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 125)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.Panel7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(786, 482)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.cmdStart)
        Me.Panel5.Controls.Add(Me.gbAddStatus)
        Me.Panel5.Controls.Add(Me.Label13)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(3, 83)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(780, 396)
        Me.Panel5.TabIndex = 3
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(597, 131)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(75, 23)
        Me.cmdStart.TabIndex = 5
        Me.cmdStart.Text = "&Start Scan"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'gbAddStatus
        '
        Me.gbAddStatus.Controls.Add(Me.panelAddDB)
        Me.gbAddStatus.Controls.Add(Me.pbComplete)
        Me.gbAddStatus.Controls.Add(Me.pb3)
        Me.gbAddStatus.Controls.Add(Me.pb2)
        Me.gbAddStatus.Controls.Add(Me.pb1)
        Me.gbAddStatus.Controls.Add(Me.lblStatComplete)
        Me.gbAddStatus.Controls.Add(Me.lblStat3B)
        Me.gbAddStatus.Controls.Add(Me.lblStat3A)
        Me.gbAddStatus.Controls.Add(Me.lblStat2B)
        Me.gbAddStatus.Controls.Add(Me.lblStat2A)
        Me.gbAddStatus.Controls.Add(Me.lblStat1B)
        Me.gbAddStatus.Controls.Add(Me.lblStat1A)
        Me.gbAddStatus.Controls.Add(Me.Label12)
        Me.gbAddStatus.Controls.Add(Me.Label11)
        Me.gbAddStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbAddStatus.Location = New System.Drawing.Point(92, 157)
        Me.gbAddStatus.Name = "gbAddStatus"
        Me.gbAddStatus.Size = New System.Drawing.Size(597, 234)
        Me.gbAddStatus.TabIndex = 4
        Me.gbAddStatus.TabStop = False
        Me.gbAddStatus.Text = "Scan Status"
        '
        'panelAddDB
        '
        Me.panelAddDB.Controls.Add(Me.lblPCAdd)
        Me.panelAddDB.Controls.Add(Me.pbAddPC)
        Me.panelAddDB.Controls.Add(Me.pbar1)
        Me.panelAddDB.Location = New System.Drawing.Point(385, 157)
        Me.panelAddDB.Name = "panelAddDB"
        Me.panelAddDB.Size = New System.Drawing.Size(191, 71)
        Me.panelAddDB.TabIndex = 23
        '
        'lblPCAdd
        '
        Me.lblPCAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCAdd.Location = New System.Drawing.Point(13, 35)
        Me.lblPCAdd.Name = "lblPCAdd"
        Me.lblPCAdd.Size = New System.Drawing.Size(165, 18)
        Me.lblPCAdd.TabIndex = 24
        Me.lblPCAdd.Text = "Adding"
        Me.lblPCAdd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pbAddPC
        '
        Me.pbAddPC.Location = New System.Drawing.Point(81, 3)
        Me.pbAddPC.Name = "pbAddPC"
        Me.pbAddPC.Size = New System.Drawing.Size(28, 28)
        Me.pbAddPC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbAddPC.TabIndex = 23
        Me.pbAddPC.TabStop = False
        '
        'pbar1
        '
        Me.pbar1.Location = New System.Drawing.Point(11, 56)
        Me.pbar1.Name = "pbar1"
        Me.pbar1.Size = New System.Drawing.Size(168, 12)
        Me.pbar1.TabIndex = 0
        '
        'pbComplete
        '
        Me.pbComplete.Location = New System.Drawing.Point(174, 191)
        Me.pbComplete.Name = "pbComplete"
        Me.pbComplete.Size = New System.Drawing.Size(28, 28)
        Me.pbComplete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbComplete.TabIndex = 22
        Me.pbComplete.TabStop = False
        '
        'pb3
        '
        Me.pb3.Location = New System.Drawing.Point(39, 147)
        Me.pb3.Name = "pb3"
        Me.pb3.Size = New System.Drawing.Size(28, 28)
        Me.pb3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb3.TabIndex = 21
        Me.pb3.TabStop = False
        '
        'pb2
        '
        Me.pb2.Location = New System.Drawing.Point(39, 103)
        Me.pb2.Name = "pb2"
        Me.pb2.Size = New System.Drawing.Size(28, 28)
        Me.pb2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb2.TabIndex = 20
        Me.pb2.TabStop = False
        '
        'pb1
        '
        Me.pb1.Location = New System.Drawing.Point(38, 59)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(28, 28)
        Me.pb1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb1.TabIndex = 19
        Me.pb1.TabStop = False
        '
        'lblStatComplete
        '
        Me.lblStatComplete.AutoSize = True
        Me.lblStatComplete.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatComplete.Location = New System.Drawing.Point(208, 202)
        Me.lblStatComplete.Name = "lblStatComplete"
        Me.lblStatComplete.Size = New System.Drawing.Size(152, 17)
        Me.lblStatComplete.TabIndex = 18
        Me.lblStatComplete.Text = "Operation Complete"
        '
        'lblStat3B
        '
        Me.lblStat3B.AutoSize = True
        Me.lblStat3B.Location = New System.Drawing.Point(312, 158)
        Me.lblStat3B.Name = "lblStat3B"
        Me.lblStat3B.Size = New System.Drawing.Size(48, 17)
        Me.lblStat3B.TabIndex = 17
        Me.lblStat3B.Text = "Status"
        '
        'lblStat3A
        '
        Me.lblStat3A.AutoSize = True
        Me.lblStat3A.Location = New System.Drawing.Point(72, 158)
        Me.lblStat3A.Name = "lblStat3A"
        Me.lblStat3A.Size = New System.Drawing.Size(205, 17)
        Me.lblStat3A.TabIndex = 16
        Me.lblStat3A.Text = "Adding Computers to Database"
        '
        'lblStat2B
        '
        Me.lblStat2B.AutoSize = True
        Me.lblStat2B.Location = New System.Drawing.Point(312, 114)
        Me.lblStat2B.Name = "lblStat2B"
        Me.lblStat2B.Size = New System.Drawing.Size(48, 17)
        Me.lblStat2B.TabIndex = 15
        Me.lblStat2B.Text = "Status"
        '
        'lblStat2A
        '
        Me.lblStat2A.AutoSize = True
        Me.lblStat2A.Location = New System.Drawing.Point(72, 114)
        Me.lblStat2A.Name = "lblStat2A"
        Me.lblStat2A.Size = New System.Drawing.Size(222, 17)
        Me.lblStat2A.TabIndex = 14
        Me.lblStat2A.Text = "Checking for Duplicate Computers"
        '
        'lblStat1B
        '
        Me.lblStat1B.AutoSize = True
        Me.lblStat1B.Location = New System.Drawing.Point(312, 70)
        Me.lblStat1B.Name = "lblStat1B"
        Me.lblStat1B.Size = New System.Drawing.Size(48, 17)
        Me.lblStat1B.TabIndex = 13
        Me.lblStat1B.Text = "Status"
        '
        'lblStat1A
        '
        Me.lblStat1A.AutoSize = True
        Me.lblStat1A.Location = New System.Drawing.Point(72, 70)
        Me.lblStat1A.Name = "lblStat1A"
        Me.lblStat1A.Size = New System.Drawing.Size(170, 17)
        Me.lblStat1A.TabIndex = 12
        Me.lblStat1A.Text = "Scanning Active Directory"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(21, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(555, 20)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "============================================================================" & _
            "="
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(72, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(452, 20)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Operation                                                    Operation Statu" & _
            "s"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(135, 14)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(537, 140)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = resources.GetString("Label13.Text")
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Black
        Me.Panel7.Controls.Add(Me.Label10)
        Me.Panel7.Controls.Add(Me.PictureBox2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(3, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(780, 80)
        Me.Panel7.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Label10.Location = New System.Drawing.Point(68, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(604, 41)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Add All Computers from Active Directory"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Right
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(696, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(84, 80)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 0
        Me.PictureBox2.TabStop = False
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel8)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(786, 482)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Panel10)
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(786, 482)
        Me.Panel8.TabIndex = 0
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.Label18)
        Me.Panel10.Controls.Add(Me.Label17)
        Me.Panel10.Controls.Add(Me.Label16)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(173, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(613, 482)
        Me.Panel10.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(46, 205)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(518, 120)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(46, 152)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(518, 26)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "You have now completed the Add PC Wizard."
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(21, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(584, 35)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "The Add PC Wizard is Complete"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel9
        '
        Me.Panel9.BackColor = System.Drawing.Color.Black
        Me.Panel9.Controls.Add(Me.Label14)
        Me.Panel9.Controls.Add(Me.Label15)
        Me.Panel9.Controls.Add(Me.PictureBox4)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(173, 482)
        Me.Panel9.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(22, 445)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(129, 17)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Sample Software"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(2, 11)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(168, 17)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Windows Profile Manager"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = My.Resources.Resources.ADAdd
        Me.PictureBox4.Location = New System.Drawing.Point(5, 179)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(150, 125)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 0
        Me.PictureBox4.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.cmdClose)
        Me.Panel1.Controls.Add(Me.cmdNext)
        Me.Panel1.Controls.Add(Me.cmdBack)
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 484)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(794, 70)
        Me.Panel1.TabIndex = 2
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(358, 22)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(75, 23)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(705, 22)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 23)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "&Next >"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdBack
        '
        Me.cmdBack.Location = New System.Drawing.Point(624, 22)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(75, 23)
        Me.cmdBack.TabIndex = 1
        Me.cmdBack.Text = "< &Back "
        Me.cmdBack.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(10, 22)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'ofPCList
        '
        Me.ofPCList.FileName = "PCList.txt"
        Me.ofPCList.Filter = "Text Files|*.txt|All Files|*.*"
        '
        'AdPCWiz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 576)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "AdPCWiz"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add PC Wizard"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.gbAddStatus.ResumeLayout(False)
        Me.gbAddStatus.PerformLayout()
        Me.panelAddDB.ResumeLayout(False)
        CType(Me.pbAddPC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbComplete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents gbAddStatus As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents pbComplete As System.Windows.Forms.PictureBox
    Friend WithEvents pb3 As System.Windows.Forms.PictureBox
    Friend WithEvents pb2 As System.Windows.Forms.PictureBox
    Friend WithEvents pb1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatComplete As System.Windows.Forms.Label
    Friend WithEvents lblStat3B As System.Windows.Forms.Label
    Friend WithEvents lblStat3A As System.Windows.Forms.Label
    Friend WithEvents lblStat2B As System.Windows.Forms.Label
    Friend WithEvents lblStat2A As System.Windows.Forms.Label
    Friend WithEvents lblStat1B As System.Windows.Forms.Label
    Friend WithEvents lblStat1A As System.Windows.Forms.Label
    Friend WithEvents panelAddDB As System.Windows.Forms.Panel
    Friend WithEvents lblPCAdd As System.Windows.Forms.Label
    Friend WithEvents pbAddPC As System.Windows.Forms.PictureBox
    Friend WithEvents pbar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ofPCList As System.Windows.Forms.OpenFileDialog

End Class
