<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.LabelDxd = New System.Windows.Forms.Label
        Me.TextDxd = New System.Windows.Forms.TextBox
        Me.ButtonDxd = New System.Windows.Forms.Button
        Me.LabelDL = New System.Windows.Forms.Label
        Me.TextDL = New System.Windows.Forms.TextBox
        Me.ButtonDL = New System.Windows.Forms.Button
        Me.LabelPM = New System.Windows.Forms.Label
        Me.TextPM = New System.Windows.Forms.TextBox
        Me.ButtonPM = New System.Windows.Forms.Button
        Me.LabelZM = New System.Windows.Forms.Label
        Me.TextZM = New System.Windows.Forms.TextBox
        Me.ButtonZM = New System.Windows.Forms.Button
        Me.LabelHP = New System.Windows.Forms.Label
        Me.TextHP = New System.Windows.Forms.TextBox
        Me.ButtonHP = New System.Windows.Forms.Button
        Me.LabelJK = New System.Windows.Forms.Label
        Me.TextJK = New System.Windows.Forms.TextBox
        Me.ButtonJK = New System.Windows.Forms.Button
        Me.LabelCfg = New System.Windows.Forms.Label
        Me.TextCfg = New System.Windows.Forms.TextBox
        Me.ButtonCfg = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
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
        Me.PictureBox2.Size = New System.Drawing.Size(494, 50)
        Me.PictureBox2.TabIndex = 0
        '
        'LabelDxd
        '
        Me.LabelDxd.AutoSize = True
        Me.LabelDxd.Location = New System.Drawing.Point(12, 65)
        Me.LabelDxd.Name = "LabelDxd"
        Me.LabelDxd.Size = New System.Drawing.Size(100, 17)
        Me.LabelDxd.TabIndex = 1
        Me.LabelDxd.Text = "导线点(*.Dxd)"
        '
        'TextDxd
        '
        Me.TextDxd.Location = New System.Drawing.Point(115, 62)
        Me.TextDxd.Name = "TextDxd"
        Me.TextDxd.Size = New System.Drawing.Size(330, 23)
        Me.TextDxd.TabIndex = 2
        '
        'ButtonDxd
        '
        Me.ButtonDxd.Location = New System.Drawing.Point(451, 61)
        Me.ButtonDxd.Name = "ButtonDxd"
        Me.ButtonDxd.Size = New System.Drawing.Size(30, 25)
        Me.ButtonDxd.TabIndex = 3
        Me.ButtonDxd.Text = "..."
        Me.ButtonDxd.UseVisualStyleBackColor = True
        '
        'LabelDL
        '
        Me.LabelDL.AutoSize = True
        Me.LabelDL.Location = New System.Drawing.Point(12, 97)
        Me.LabelDL.Name = "LabelDL"
        Me.LabelDL.Size = New System.Drawing.Size(100, 17)
        Me.LabelDL.TabIndex = 4
        Me.LabelDL.Text = "断链(*.DL)"
        '
        'TextDL
        '
        Me.TextDL.Location = New System.Drawing.Point(115, 94)
        Me.TextDL.Name = "TextDL"
        Me.TextDL.Size = New System.Drawing.Size(330, 23)
        Me.TextDL.TabIndex = 5
        '
        'ButtonDL
        '
        Me.ButtonDL.Location = New System.Drawing.Point(451, 93)
        Me.ButtonDL.Name = "ButtonDL"
        Me.ButtonDL.Size = New System.Drawing.Size(30, 25)
        Me.ButtonDL.TabIndex = 6
        Me.ButtonDL.Text = "..."
        Me.ButtonDL.UseVisualStyleBackColor = True
        '
        'LabelPM
        '
        Me.LabelPM.AutoSize = True
        Me.LabelPM.Location = New System.Drawing.Point(12, 129)
        Me.LabelPM.Name = "LabelPM"
        Me.LabelPM.Size = New System.Drawing.Size(100, 17)
        Me.LabelPM.TabIndex = 7
        Me.LabelPM.Text = "平曲线(*.PM)"
        '
        'TextPM
        '
        Me.TextPM.Location = New System.Drawing.Point(115, 126)
        Me.TextPM.Name = "TextPM"
        Me.TextPM.Size = New System.Drawing.Size(330, 23)
        Me.TextPM.TabIndex = 8
        '
        'ButtonPM
        '
        Me.ButtonPM.Location = New System.Drawing.Point(451, 125)
        Me.ButtonPM.Name = "ButtonPM"
        Me.ButtonPM.Size = New System.Drawing.Size(30, 25)
        Me.ButtonPM.TabIndex = 9
        Me.ButtonPM.Text = "..."
        Me.ButtonPM.UseVisualStyleBackColor = True
        '
        'LabelZM
        '
        Me.LabelZM.AutoSize = True
        Me.LabelZM.Location = New System.Drawing.Point(12, 161)
        Me.LabelZM.Name = "LabelZM"
        Me.LabelZM.Size = New System.Drawing.Size(100, 17)
        Me.LabelZM.TabIndex = 10
        Me.LabelZM.Text = "纵断面(*.ZM)"
        '
        'TextZM
        '
        Me.TextZM.Location = New System.Drawing.Point(115, 158)
        Me.TextZM.Name = "TextZM"
        Me.TextZM.Size = New System.Drawing.Size(330, 23)
        Me.TextZM.TabIndex = 11
        '
        'ButtonZM
        '
        Me.ButtonZM.Location = New System.Drawing.Point(451, 157)
        Me.ButtonZM.Name = "ButtonZM"
        Me.ButtonZM.Size = New System.Drawing.Size(30, 25)
        Me.ButtonZM.TabIndex = 12
        Me.ButtonZM.Text = "..."
        Me.ButtonZM.UseVisualStyleBackColor = True
        '
        'LabelHP
        '
        Me.LabelHP.AutoSize = True
        Me.LabelHP.Location = New System.Drawing.Point(12, 193)
        Me.LabelHP.Name = "LabelHP"
        Me.LabelHP.Size = New System.Drawing.Size(100, 17)
        Me.LabelHP.TabIndex = 13
        Me.LabelHP.Text = "横坡超高(*.HP)"
        '
        'TextHP
        '
        Me.TextHP.Location = New System.Drawing.Point(115, 190)
        Me.TextHP.Name = "TextHP"
        Me.TextHP.Size = New System.Drawing.Size(330, 23)
        Me.TextHP.TabIndex = 14
        '
        'ButtonHP
        '
        Me.ButtonHP.Location = New System.Drawing.Point(451, 189)
        Me.ButtonHP.Name = "ButtonHP"
        Me.ButtonHP.Size = New System.Drawing.Size(30, 25)
        Me.ButtonHP.TabIndex = 15
        Me.ButtonHP.Text = "..."
        Me.ButtonHP.UseVisualStyleBackColor = True
        '
        'LabelJK
        '
        Me.LabelJK.AutoSize = True
        Me.LabelJK.Location = New System.Drawing.Point(12, 225)
        Me.LabelJK.Name = "LabelJK"
        Me.LabelJK.Size = New System.Drawing.Size(100, 17)
        Me.LabelJK.TabIndex = 16
        Me.LabelJK.Text = "宽度加宽(*.JK)"
        '
        'TextJK
        '
        Me.TextJK.Location = New System.Drawing.Point(115, 222)
        Me.TextJK.Name = "TextJK"
        Me.TextJK.Size = New System.Drawing.Size(330, 23)
        Me.TextJK.TabIndex = 17
        '
        'ButtonJK
        '
        Me.ButtonJK.Location = New System.Drawing.Point(451, 221)
        Me.ButtonJK.Name = "ButtonJK"
        Me.ButtonJK.Size = New System.Drawing.Size(30, 25)
        Me.ButtonJK.TabIndex = 18
        Me.ButtonJK.Text = "..."
        Me.ButtonJK.UseVisualStyleBackColor = True
        '
        'LabelCfg
        '
        Me.LabelCfg.AutoSize = True
        Me.LabelCfg.Location = New System.Drawing.Point(12, 257)
        Me.LabelCfg.Name = "LabelCfg"
        Me.LabelCfg.Size = New System.Drawing.Size(100, 17)
        Me.LabelCfg.TabIndex = 19
        Me.LabelCfg.Text = "配置(*.cfg)"
        '
        'TextCfg
        '
        Me.TextCfg.Location = New System.Drawing.Point(115, 254)
        Me.TextCfg.Name = "TextCfg"
        Me.TextCfg.Size = New System.Drawing.Size(330, 23)
        Me.TextCfg.TabIndex = 20
        '
        'ButtonCfg
        '
        Me.ButtonCfg.Location = New System.Drawing.Point(451, 253)
        Me.ButtonCfg.Name = "ButtonCfg"
        Me.ButtonCfg.Size = New System.Drawing.Size(30, 25)
        Me.ButtonCfg.TabIndex = 21
        Me.ButtonCfg.Text = "..."
        Me.ButtonCfg.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(300, 292)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(85, 27)
        Me.ButtonSave.TabIndex = 22
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(396, 292)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(85, 27)
        Me.ButtonCancel.TabIndex = 23
        Me.ButtonCancel.Text = "取消"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 330)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.LabelDxd)
        Me.Controls.Add(Me.TextDxd)
        Me.Controls.Add(Me.ButtonDxd)
        Me.Controls.Add(Me.LabelDL)
        Me.Controls.Add(Me.TextDL)
        Me.Controls.Add(Me.ButtonDL)
        Me.Controls.Add(Me.LabelPM)
        Me.Controls.Add(Me.TextPM)
        Me.Controls.Add(Me.ButtonPM)
        Me.Controls.Add(Me.LabelZM)
        Me.Controls.Add(Me.TextZM)
        Me.Controls.Add(Me.ButtonZM)
        Me.Controls.Add(Me.LabelHP)
        Me.Controls.Add(Me.TextHP)
        Me.Controls.Add(Me.ButtonHP)
        Me.Controls.Add(Me.LabelJK)
        Me.Controls.Add(Me.TextJK)
        Me.Controls.Add(Me.ButtonJK)
        Me.Controls.Add(Me.LabelCfg)
        Me.Controls.Add(Me.TextCfg)
        Me.Controls.Add(Me.ButtonCfg)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "项目"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelDxd As System.Windows.Forms.Label
    Friend WithEvents TextDxd As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDxd As System.Windows.Forms.Button
    Friend WithEvents LabelDL As System.Windows.Forms.Label
    Friend WithEvents TextDL As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDL As System.Windows.Forms.Button
    Friend WithEvents LabelPM As System.Windows.Forms.Label
    Friend WithEvents TextPM As System.Windows.Forms.TextBox
    Friend WithEvents ButtonPM As System.Windows.Forms.Button
    Friend WithEvents LabelZM As System.Windows.Forms.Label
    Friend WithEvents TextZM As System.Windows.Forms.TextBox
    Friend WithEvents ButtonZM As System.Windows.Forms.Button
    Friend WithEvents LabelHP As System.Windows.Forms.Label
    Friend WithEvents TextHP As System.Windows.Forms.TextBox
    Friend WithEvents ButtonHP As System.Windows.Forms.Button
    Friend WithEvents LabelJK As System.Windows.Forms.Label
    Friend WithEvents TextJK As System.Windows.Forms.TextBox
    Friend WithEvents ButtonJK As System.Windows.Forms.Button
    Friend WithEvents LabelCfg As System.Windows.Forms.Label
    Friend WithEvents TextCfg As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCfg As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
