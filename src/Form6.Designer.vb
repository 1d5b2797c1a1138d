<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.LabelMachine = New System.Windows.Forms.Label
        Me.TextMachine = New System.Windows.Forms.TextBox
        Me.LabelCode = New System.Windows.Forms.Label
        Me.TextCode = New System.Windows.Forms.TextBox
        Me.LabelInfo = New System.Windows.Forms.Label
        Me.ButtonReg = New System.Windows.Forms.Button
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Teal
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox2.Image = My.Resources.Resources.Title
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(325, 50)
        Me.PictureBox2.TabIndex = 0
        '
        'LabelMachine
        '
        Me.LabelMachine.AutoSize = True
        Me.LabelMachine.Location = New System.Drawing.Point(12, 65)
        Me.LabelMachine.Name = "LabelMachine"
        Me.LabelMachine.Size = New System.Drawing.Size(60, 17)
        Me.LabelMachine.TabIndex = 1
        Me.LabelMachine.Text = "机器码"
        '
        'TextMachine
        '
        Me.TextMachine.ReadOnly = True
        Me.TextMachine.Location = New System.Drawing.Point(80, 62)
        Me.TextMachine.Name = "TextMachine"
        Me.TextMachine.Size = New System.Drawing.Size(233, 23)
        Me.TextMachine.TabIndex = 2
        '
        'LabelCode
        '
        Me.LabelCode.AutoSize = True
        Me.LabelCode.Location = New System.Drawing.Point(12, 97)
        Me.LabelCode.Name = "LabelCode"
        Me.LabelCode.Size = New System.Drawing.Size(60, 17)
        Me.LabelCode.TabIndex = 3
        Me.LabelCode.Text = "注册码"
        '
        'TextCode
        '
        Me.TextCode.Location = New System.Drawing.Point(80, 94)
        Me.TextCode.Name = "TextCode"
        Me.TextCode.Size = New System.Drawing.Size(233, 23)
        Me.TextCode.TabIndex = 4
        '
        'LabelInfo
        '
        Me.LabelInfo.Location = New System.Drawing.Point(12, 128)
        Me.LabelInfo.Name = "LabelInfo"
        Me.LabelInfo.Size = New System.Drawing.Size(300, 17)
        Me.LabelInfo.TabIndex = 5
        '
        'ButtonReg
        '
        Me.ButtonReg.Location = New System.Drawing.Point(228, 160)
        Me.ButtonReg.Name = "ButtonReg"
        Me.ButtonReg.Size = New System.Drawing.Size(85, 27)
        Me.ButtonReg.TabIndex = 6
        Me.ButtonReg.Text = "注册"
        Me.ButtonReg.UseVisualStyleBackColor = True
        '
        'Form6
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(325, 200)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.LabelMachine)
        Me.Controls.Add(Me.TextMachine)
        Me.Controls.Add(Me.LabelCode)
        Me.Controls.Add(Me.TextCode)
        Me.Controls.Add(Me.LabelInfo)
        Me.Controls.Add(Me.ButtonReg)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form6"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "注册"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelMachine As System.Windows.Forms.Label
    Friend WithEvents TextMachine As System.Windows.Forms.TextBox
    Friend WithEvents LabelCode As System.Windows.Forms.Label
    Friend WithEvents TextCode As System.Windows.Forms.TextBox
    Friend WithEvents LabelInfo As System.Windows.Forms.Label
    Friend WithEvents ButtonReg As System.Windows.Forms.Button
End Class
