<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LLTScan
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LLTScan))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdStart = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblStat3B = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblStatComplete = New System.Windows.Forms.Label
        Me.lblStat3A = New System.Windows.Forms.Label
        Me.lblStat2B = New System.Windows.Forms.Label
        Me.lblStat2A = New System.Windows.Forms.Label
        Me.lblStat1B = New System.Windows.Forms.Label
        Me.lblStat1A = New System.Windows.Forms.Label
        Me.panelAddDB = New System.Windows.Forms.Panel
        Me.lblPCAdd = New System.Windows.Forms.Label
        Me.pbAddPC = New System.Windows.Forms.PictureBox
        Me.pbar1 = New System.Windows.Forms.ProgressBar
        Me.pbComplete = New System.Windows.Forms.PictureBox
        Me.pb3 = New System.Windows.Forms.PictureBox
        Me.pb2 = New System.Windows.Forms.PictureBox
        Me.pb1 = New System.Windows.Forms.PictureBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.panelAddDB.SuspendLayout()
        CType(Me.pbAddPC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbComplete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(591, 367)
        Me.Panel1.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.White
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(127, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(464, 367)
        Me.Panel3.TabIndex = 1
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.cmdCancel)
        Me.Panel4.Controls.Add(Me.cmdStart)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 319)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(464, 48)
        Me.Panel4.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(23, 13)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdStart
        '
        Me.cmdStart.Location = New System.Drawing.Point(369, 13)
        Me.cmdStart.Name = "cmdStart"
        Me.cmdStart.Size = New System.Drawing.Size(75, 23)
        Me.cmdStart.TabIndex = 7
        Me.cmdStart.Text = "&Start Scan"
        Me.cmdStart.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(464, 341)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(456, 315)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(424, 239)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(425, 24)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Welcome to the AD User Last Logon Time Wizard"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(456, 315)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblStat3B)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lblStatComplete)
        Me.GroupBox1.Controls.Add(Me.lblStat3A)
        Me.GroupBox1.Controls.Add(Me.lblStat2B)
        Me.GroupBox1.Controls.Add(Me.lblStat2A)
        Me.GroupBox1.Controls.Add(Me.lblStat1B)
        Me.GroupBox1.Controls.Add(Me.lblStat1A)
        Me.GroupBox1.Controls.Add(Me.panelAddDB)
        Me.GroupBox1.Controls.Add(Me.pbComplete)
        Me.GroupBox1.Controls.Add(Me.pb3)
        Me.GroupBox1.Controls.Add(Me.pb2)
        Me.GroupBox1.Controls.Add(Me.pb1)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 52)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(414, 257)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Operation Tracking"
        '
        'lblStat3B
        '
        Me.lblStat3B.AutoSize = True
        Me.lblStat3B.Location = New System.Drawing.Point(228, 142)
        Me.lblStat3B.Name = "lblStat3B"
        Me.lblStat3B.Size = New System.Drawing.Size(48, 17)
        Me.lblStat3B.TabIndex = 37
        Me.lblStat3B.Text = "Status"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(115, 17)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Operation Status"
        '
        'lblStatComplete
        '
        Me.lblStatComplete.AutoSize = True
        Me.lblStatComplete.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatComplete.Location = New System.Drawing.Point(150, 234)
        Me.lblStatComplete.Name = "lblStatComplete"
        Me.lblStatComplete.Size = New System.Drawing.Size(152, 17)
        Me.lblStatComplete.TabIndex = 35
        Me.lblStatComplete.Text = "Operation Complete"
        '
        'lblStat3A
        '
        Me.lblStat3A.AutoSize = True
        Me.lblStat3A.Location = New System.Drawing.Point(54, 144)
        Me.lblStat3A.Name = "lblStat3A"
        Me.lblStat3A.Size = New System.Drawing.Size(130, 17)
        Me.lblStat3A.TabIndex = 33
        Me.lblStat3A.Text = "Updating Database"
        '
        'lblStat2B
        '
        Me.lblStat2B.AutoSize = True
        Me.lblStat2B.Location = New System.Drawing.Point(228, 109)
        Me.lblStat2B.Name = "lblStat2B"
        Me.lblStat2B.Size = New System.Drawing.Size(48, 17)
        Me.lblStat2B.TabIndex = 32
        Me.lblStat2B.Text = "Status"
        '
        'lblStat2A
        '
        Me.lblStat2A.AutoSize = True
        Me.lblStat2A.Location = New System.Drawing.Point(54, 109)
        Me.lblStat2A.Name = "lblStat2A"
        Me.lblStat2A.Size = New System.Drawing.Size(78, 17)
        Me.lblStat2A.TabIndex = 31
        Me.lblStat2A.Text = "Processing"
        '
        'lblStat1B
        '
        Me.lblStat1B.AutoSize = True
        Me.lblStat1B.Location = New System.Drawing.Point(228, 75)
        Me.lblStat1B.Name = "lblStat1B"
        Me.lblStat1B.Size = New System.Drawing.Size(48, 17)
        Me.lblStat1B.TabIndex = 30
        Me.lblStat1B.Text = "Status"
        '
        'lblStat1A
        '
        Me.lblStat1A.AutoSize = True
        Me.lblStat1A.Location = New System.Drawing.Point(54, 75)
        Me.lblStat1A.Name = "lblStat1A"
        Me.lblStat1A.Size = New System.Drawing.Size(69, 17)
        Me.lblStat1A.TabIndex = 29
        Me.lblStat1A.Text = "Initializing"
        '
        'panelAddDB
        '
        Me.panelAddDB.Controls.Add(Me.lblPCAdd)
        Me.panelAddDB.Controls.Add(Me.pbAddPC)
        Me.panelAddDB.Controls.Add(Me.pbar1)
        Me.panelAddDB.Location = New System.Drawing.Point(201, 142)
        Me.panelAddDB.Name = "panelAddDB"
        Me.panelAddDB.Size = New System.Drawing.Size(191, 71)
        Me.panelAddDB.TabIndex = 28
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
        Me.pbAddPC.Image = My.Resources.Resources.Upload_Database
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
        Me.pbComplete.Location = New System.Drawing.Point(113, 223)
        Me.pbComplete.Name = "pbComplete"
        Me.pbComplete.Size = New System.Drawing.Size(28, 28)
        Me.pbComplete.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbComplete.TabIndex = 27
        Me.pbComplete.TabStop = False
        '
        'pb3
        '
        Me.pb3.Location = New System.Drawing.Point(20, 131)
        Me.pb3.Name = "pb3"
        Me.pb3.Size = New System.Drawing.Size(28, 28)
        Me.pb3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb3.TabIndex = 26
        Me.pb3.TabStop = False
        '
        'pb2
        '
        Me.pb2.Location = New System.Drawing.Point(20, 98)
        Me.pb2.Name = "pb2"
        Me.pb2.Size = New System.Drawing.Size(28, 28)
        Me.pb2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb2.TabIndex = 25
        Me.pb2.TabStop = False
        '
        'pb1
        '
        Me.pb1.Location = New System.Drawing.Point(20, 64)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(28, 28)
        Me.pb1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pb1.TabIndex = 24
        Me.pb1.TabStop = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(17, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(375, 20)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "=============================================="
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 31)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 17)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Operation"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(64, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(328, 24)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "AD User Last Logon Time Scan Status"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(127, 367)
        Me.Panel2.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(3, 345)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Contoso Software Inc"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(14, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "PC Profile Manager"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.LogonTimeUsers
        Me.PictureBox1.Location = New System.Drawing.Point(12, 117)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 100)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'LLTScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(591, 367)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LLTScan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Last Logon Scan"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.panelAddDB.ResumeLayout(False)
        CType(Me.pbAddPC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbComplete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdStart As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents panelAddDB As System.Windows.Forms.Panel
    Friend WithEvents lblPCAdd As System.Windows.Forms.Label
    Friend WithEvents pbAddPC As System.Windows.Forms.PictureBox
    Friend WithEvents pbar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents pbComplete As System.Windows.Forms.PictureBox
    Friend WithEvents pb3 As System.Windows.Forms.PictureBox
    Friend WithEvents pb2 As System.Windows.Forms.PictureBox
    Friend WithEvents pb1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatComplete As System.Windows.Forms.Label
    Friend WithEvents lblStat3A As System.Windows.Forms.Label
    Friend WithEvents lblStat2B As System.Windows.Forms.Label
    Friend WithEvents lblStat2A As System.Windows.Forms.Label
    Friend WithEvents lblStat1B As System.Windows.Forms.Label
    Friend WithEvents lblStat1A As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblStat3B As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
