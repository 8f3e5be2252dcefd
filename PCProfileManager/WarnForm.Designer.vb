<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarnForm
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbWarn = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbNoToAll = New System.Windows.Forms.CheckBox()
        Me.cbYesToAll = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdNo = New System.Windows.Forms.Button()
        Me.cmdyes = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.pbWarn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.Controls.Add(Me.pbWarn)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(116, 226)
        Me.Panel1.TabIndex = 0
        '
        'pbWarn
        '
        Me.pbWarn.Location = New System.Drawing.Point(18, 73)
        Me.pbWarn.Name = "pbWarn"
        Me.pbWarn.Size = New System.Drawing.Size(80, 80)
        Me.pbWarn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbWarn.TabIndex = 13
        Me.pbWarn.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.cbNoToAll)
        Me.Panel2.Controls.Add(Me.cbYesToAll)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.cmdNo)
        Me.Panel2.Controls.Add(Me.cmdyes)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(116, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(358, 226)
        Me.Panel2.TabIndex = 1
        '
        'cbNoToAll
        '
        Me.cbNoToAll.AutoSize = True
        Me.cbNoToAll.Location = New System.Drawing.Point(94, 202)
        Me.cbNoToAll.Name = "cbNoToAll"
        Me.cbNoToAll.Size = New System.Drawing.Size(70, 17)
        Me.cbNoToAll.TabIndex = 11
        Me.cbNoToAll.Text = "N&o To All"
        Me.cbNoToAll.UseVisualStyleBackColor = True
        '
        'cbYesToAll
        '
        Me.cbYesToAll.AutoSize = True
        Me.cbYesToAll.Location = New System.Drawing.Point(14, 202)
        Me.cbYesToAll.Name = "cbYesToAll"
        Me.cbYesToAll.Size = New System.Drawing.Size(74, 17)
        Me.cbYesToAll.TabIndex = 10
        Me.cbYesToAll.Text = "Y&es To All"
        Me.cbYesToAll.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(337, 23)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Label2"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdNo
        '
        Me.cmdNo.Location = New System.Drawing.Point(182, 148)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 23)
        Me.cmdNo.TabIndex = 8
        Me.cmdNo.Text = "&No"
        Me.cmdNo.UseVisualStyleBackColor = True
        '
        'cmdyes
        '
        Me.cmdyes.Location = New System.Drawing.Point(101, 148)
        Me.cmdyes.Name = "cmdyes"
        Me.cmdyes.Size = New System.Drawing.Size(75, 23)
        Me.cmdyes.TabIndex = 7
        Me.cmdyes.Text = "&Yes"
        Me.cmdyes.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(337, 54)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WarnForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(474, 226)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "WarnForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "WarnForm"
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbWarn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pbWarn As System.Windows.Forms.PictureBox
    Friend WithEvents cbNoToAll As System.Windows.Forms.CheckBox
    Friend WithEvents cbYesToAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdNo As System.Windows.Forms.Button
    Friend WithEvents cmdyes As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
