<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form4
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
        Me.LabelPmdMin = New System.Windows.Forms.Label
        Me.TextPmdMin = New System.Windows.Forms.TextBox
        Me.LabelPmdMax = New System.Windows.Forms.Label
        Me.TextPmdMax = New System.Windows.Forms.TextBox
        Me.LabelTcMin = New System.Windows.Forms.Label
        Me.TextTcMin = New System.Windows.Forms.TextBox
        Me.LabelTcMax = New System.Windows.Forms.Label
        Me.TextTcMax = New System.Windows.Forms.TextBox
        Me.LabelDcMin = New System.Windows.Forms.Label
        Me.TextDcMin = New System.Windows.Forms.TextBox
        Me.LabelDcMax = New System.Windows.Forms.Label
        Me.TextDcMax = New System.Windows.Forms.TextBox
        Me.LabelInaMin = New System.Windows.Forms.Label
        Me.TextInaMin = New System.Windows.Forms.TextBox
        Me.LabelInaMax = New System.Windows.Forms.Label
        Me.TextInaMax = New System.Windows.Forms.TextBox
        Me.LabelszdMin = New System.Windows.Forms.Label
        Me.TextszdMin = New System.Windows.Forms.TextBox
        Me.LabelszdMax = New System.Windows.Forms.Label
        Me.TextszdMax = New System.Windows.Forms.TextBox
        Me.LabelspeedZD = New System.Windows.Forms.Label
        Me.TextspeedZD = New System.Windows.Forms.TextBox
        Me.LabelVarTitle = New System.Windows.Forms.Label
        Me.TextVarTitle = New System.Windows.Forms.TextBox
        Me.LabelActiveSheetName = New System.Windows.Forms.Label
        Me.TextActiveSheetName = New System.Windows.Forms.TextBox
        Me.LabelSaveSheetsName = New System.Windows.Forms.Label
        Me.TextSaveSheetsName = New System.Windows.Forms.TextBox
        Me.LabelHPmode = New System.Windows.Forms.Label
        Me.ComboHPmode = New System.Windows.Forms.ComboBox
        Me.LabelJKmode = New System.Windows.Forms.Label
        Me.ComboJKmode = New System.Windows.Forms.ComboBox
        Me.CheckShowZdgc = New System.Windows.Forms.CheckBox
        Me.CheckShowZjd = New System.Windows.Forms.CheckBox
        Me.CheckShowMeters = New System.Windows.Forms.CheckBox
        Me.CheckShowPjOnInfo = New System.Windows.Forms.CheckBox
        Me.CheckisOpenLastMould = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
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
        Me.PictureBox2.Size = New System.Drawing.Size(449, 50)
        Me.PictureBox2.TabIndex = 0
        '
        'LabelPmdMin
        '
        Me.LabelPmdMin.AutoSize = True
        Me.LabelPmdMin.Location = New System.Drawing.Point(12, 65)
        Me.LabelPmdMin.Name = "LabelPmdMin"
        Me.LabelPmdMin.Size = New System.Drawing.Size(115, 17)
        Me.LabelPmdMin.TabIndex = 1
        Me.LabelPmdMin.Text = "平面偏差最小(mm)"
        '
        'TextPmdMin
        '
        Me.TextPmdMin.Location = New System.Drawing.Point(137, 62)
        Me.TextPmdMin.Name = "TextPmdMin"
        Me.TextPmdMin.Size = New System.Drawing.Size(80, 23)
        Me.TextPmdMin.TabIndex = 2
        '
        'LabelPmdMax
        '
        Me.LabelPmdMax.AutoSize = True
        Me.LabelPmdMax.Location = New System.Drawing.Point(232, 65)
        Me.LabelPmdMax.Name = "LabelPmdMax"
        Me.LabelPmdMax.Size = New System.Drawing.Size(115, 17)
        Me.LabelPmdMax.TabIndex = 3
        Me.LabelPmdMax.Text = "平面偏差最大(mm)"
        '
        'TextPmdMax
        '
        Me.TextPmdMax.Location = New System.Drawing.Point(357, 62)
        Me.TextPmdMax.Name = "TextPmdMax"
        Me.TextPmdMax.Size = New System.Drawing.Size(80, 23)
        Me.TextPmdMax.TabIndex = 4
        '
        'LabelTcMin
        '
        Me.LabelTcMin.AutoSize = True
        Me.LabelTcMin.Location = New System.Drawing.Point(12, 95)
        Me.LabelTcMin.Name = "LabelTcMin"
        Me.LabelTcMin.Size = New System.Drawing.Size(115, 17)
        Me.LabelTcMin.TabIndex = 5
        Me.LabelTcMin.Text = "塔尺读数最小(m)"
        '
        'TextTcMin
        '
        Me.TextTcMin.Location = New System.Drawing.Point(137, 92)
        Me.TextTcMin.Name = "TextTcMin"
        Me.TextTcMin.Size = New System.Drawing.Size(80, 23)
        Me.TextTcMin.TabIndex = 6
        '
        'LabelTcMax
        '
        Me.LabelTcMax.AutoSize = True
        Me.LabelTcMax.Location = New System.Drawing.Point(232, 95)
        Me.LabelTcMax.Name = "LabelTcMax"
        Me.LabelTcMax.Size = New System.Drawing.Size(115, 17)
        Me.LabelTcMax.TabIndex = 7
        Me.LabelTcMax.Text = "塔尺读数最大(m)"
        '
        'TextTcMax
        '
        Me.TextTcMax.Location = New System.Drawing.Point(357, 92)
        Me.TextTcMax.Name = "TextTcMax"
        Me.TextTcMax.Size = New System.Drawing.Size(80, 23)
        Me.TextTcMax.TabIndex = 8
        '
        'LabelDcMin
        '
        Me.LabelDcMin.AutoSize = True
        Me.LabelDcMin.Location = New System.Drawing.Point(12, 125)
        Me.LabelDcMin.Name = "LabelDcMin"
        Me.LabelDcMin.Size = New System.Drawing.Size(115, 17)
        Me.LabelDcMin.TabIndex = 9
        Me.LabelDcMin.Text = "倒尺读数最小(m)"
        '
        'TextDcMin
        '
        Me.TextDcMin.Location = New System.Drawing.Point(137, 122)
        Me.TextDcMin.Name = "TextDcMin"
        Me.TextDcMin.Size = New System.Drawing.Size(80, 23)
        Me.TextDcMin.TabIndex = 10
        '
        'LabelDcMax
        '
        Me.LabelDcMax.AutoSize = True
        Me.LabelDcMax.Location = New System.Drawing.Point(232, 125)
        Me.LabelDcMax.Name = "LabelDcMax"
        Me.LabelDcMax.Size = New System.Drawing.Size(115, 17)
        Me.LabelDcMax.TabIndex = 11
        Me.LabelDcMax.Text = "倒尺读数最大(m)"
        '
        'TextDcMax
        '
        Me.TextDcMax.Location = New System.Drawing.Point(357, 122)
        Me.TextDcMax.Name = "TextDcMax"
        Me.TextDcMax.Size = New System.Drawing.Size(80, 23)
        Me.TextDcMax.TabIndex = 12
        '
        'LabelInaMin
        '
        Me.LabelInaMin.AutoSize = True
        Me.LabelInaMin.Location = New System.Drawing.Point(12, 155)
        Me.LabelInaMin.Name = "LabelInaMin"
        Me.LabelInaMin.Size = New System.Drawing.Size(115, 17)
        Me.LabelInaMin.TabIndex = 13
        Me.LabelInaMin.Text = "高程偏差最小(mm)"
        '
        'TextInaMin
        '
        Me.TextInaMin.Location = New System.Drawing.Point(137, 152)
        Me.TextInaMin.Name = "TextInaMin"
        Me.TextInaMin.Size = New System.Drawing.Size(80, 23)
        Me.TextInaMin.TabIndex = 14
        '
        'LabelInaMax
        '
        Me.LabelInaMax.AutoSize = True
        Me.LabelInaMax.Location = New System.Drawing.Point(232, 155)
        Me.LabelInaMax.Name = "LabelInaMax"
        Me.LabelInaMax.Size = New System.Drawing.Size(115, 17)
        Me.LabelInaMax.TabIndex = 15
        Me.LabelInaMax.Text = "高程偏差最大(mm)"
        '
        'TextInaMax
        '
        Me.TextInaMax.Location = New System.Drawing.Point(357, 152)
        Me.TextInaMax.Name = "TextInaMax"
        Me.TextInaMax.Size = New System.Drawing.Size(80, 23)
        Me.TextInaMax.TabIndex = 16
        '
        'LabelszdMin
        '
        Me.LabelszdMin.AutoSize = True
        Me.LabelszdMin.Location = New System.Drawing.Point(12, 185)
        Me.LabelszdMin.Name = "LabelszdMin"
        Me.LabelszdMin.Size = New System.Drawing.Size(115, 17)
        Me.LabelszdMin.TabIndex = 17
        Me.LabelszdMin.Text = "闭合差最小(mm)"
        '
        'TextszdMin
        '
        Me.TextszdMin.Location = New System.Drawing.Point(137, 182)
        Me.TextszdMin.Name = "TextszdMin"
        Me.TextszdMin.Size = New System.Drawing.Size(80, 23)
        Me.TextszdMin.TabIndex = 18
        '
        'LabelszdMax
        '
        Me.LabelszdMax.AutoSize = True
        Me.LabelszdMax.Location = New System.Drawing.Point(232, 185)
        Me.LabelszdMax.Name = "LabelszdMax"
        Me.LabelszdMax.Size = New System.Drawing.Size(115, 17)
        Me.LabelszdMax.TabIndex = 19
        Me.LabelszdMax.Text = "闭合差最大(mm)"
        '
        'TextszdMax
        '
        Me.TextszdMax.Location = New System.Drawing.Point(357, 182)
        Me.TextszdMax.Name = "TextszdMax"
        Me.TextszdMax.Size = New System.Drawing.Size(80, 23)
        Me.TextszdMax.TabIndex = 20
        '
        'LabelspeedZD
        '
        Me.LabelspeedZD.AutoSize = True
        Me.LabelspeedZD.Location = New System.Drawing.Point(12, 215)
        Me.LabelspeedZD.Name = "LabelspeedZD"
        Me.LabelspeedZD.Size = New System.Drawing.Size(115, 17)
        Me.LabelspeedZD.TabIndex = 21
        Me.LabelspeedZD.Text = "转点读数幅度(m)"
        '
        'TextspeedZD
        '
        Me.TextspeedZD.Location = New System.Drawing.Point(137, 212)
        Me.TextspeedZD.Name = "TextspeedZD"
        Me.TextspeedZD.Size = New System.Drawing.Size(80, 23)
        Me.TextspeedZD.TabIndex = 22
        '
        'LabelVarTitle
        '
        Me.LabelVarTitle.AutoSize = True
        Me.LabelVarTitle.Location = New System.Drawing.Point(232, 215)
        Me.LabelVarTitle.Name = "LabelVarTitle"
        Me.LabelVarTitle.Size = New System.Drawing.Size(115, 17)
        Me.LabelVarTitle.TabIndex = 23
        Me.LabelVarTitle.Text = "转点编号前缀"
        '
        'TextVarTitle
        '
        Me.TextVarTitle.Location = New System.Drawing.Point(357, 212)
        Me.TextVarTitle.Name = "TextVarTitle"
        Me.TextVarTitle.Size = New System.Drawing.Size(80, 23)
        Me.TextVarTitle.TabIndex = 24
        '
        'LabelActiveSheetName
        '
        Me.LabelActiveSheetName.AutoSize = True
        Me.LabelActiveSheetName.Location = New System.Drawing.Point(12, 245)
        Me.LabelActiveSheetName.Name = "LabelActiveSheetName"
        Me.LabelActiveSheetName.Size = New System.Drawing.Size(115, 17)
        Me.LabelActiveSheetName.TabIndex = 25
        Me.LabelActiveSheetName.Text = "计算后激活表"
        '
        'TextActiveSheetName
        '
        Me.TextActiveSheetName.Location = New System.Drawing.Point(137, 242)
        Me.TextActiveSheetName.Name = "TextActiveSheetName"
        Me.TextActiveSheetName.Size = New System.Drawing.Size(300, 23)
        Me.TextActiveSheetName.TabIndex = 26
        '
        'LabelSaveSheetsName
        '
        Me.LabelSaveSheetsName.AutoSize = True
        Me.LabelSaveSheetsName.Location = New System.Drawing.Point(12, 275)
        Me.LabelSaveSheetsName.Name = "LabelSaveSheetsName"
        Me.LabelSaveSheetsName.Size = New System.Drawing.Size(115, 17)
        Me.LabelSaveSheetsName.TabIndex = 27
        Me.LabelSaveSheetsName.Text = "保存的工作表"
        '
        'TextSaveSheetsName
        '
        Me.TextSaveSheetsName.Location = New System.Drawing.Point(137, 272)
        Me.TextSaveSheetsName.Name = "TextSaveSheetsName"
        Me.TextSaveSheetsName.Size = New System.Drawing.Size(300, 23)
        Me.TextSaveSheetsName.TabIndex = 28
        '
        'LabelHPmode
        '
        Me.LabelHPmode.AutoSize = True
        Me.LabelHPmode.Location = New System.Drawing.Point(12, 305)
        Me.LabelHPmode.Name = "LabelHPmode"
        Me.LabelHPmode.Size = New System.Drawing.Size(115, 17)
        Me.LabelHPmode.TabIndex = 29
        Me.LabelHPmode.Text = "横坡插值模式"
        '
        'ComboHPmode
        '
        Me.ComboHPmode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboHPmode.Items.AddRange(New Object() {"1", "3", "4", "5"})
        Me.ComboHPmode.Location = New System.Drawing.Point(137, 302)
        Me.ComboHPmode.Name = "ComboHPmode"
        Me.ComboHPmode.Size = New System.Drawing.Size(80, 25)
        Me.ComboHPmode.TabIndex = 30
        '
        'LabelJKmode
        '
        Me.LabelJKmode.AutoSize = True
        Me.LabelJKmode.Location = New System.Drawing.Point(232, 305)
        Me.LabelJKmode.Name = "LabelJKmode"
        Me.LabelJKmode.Size = New System.Drawing.Size(115, 17)
        Me.LabelJKmode.TabIndex = 31
        Me.LabelJKmode.Text = "加宽插值模式"
        '
        'ComboJKmode
        '
        Me.ComboJKmode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboJKmode.Items.AddRange(New Object() {"1", "3", "4", "5"})
        Me.ComboJKmode.Location = New System.Drawing.Point(357, 302)
        Me.ComboJKmode.Name = "ComboJKmode"
        Me.ComboJKmode.Size = New System.Drawing.Size(80, 25)
        Me.ComboJKmode.TabIndex = 32
        '
        'CheckShowZdgc
        '
        Me.CheckShowZdgc.AutoSize = True
        Me.CheckShowZdgc.Location = New System.Drawing.Point(12, 334)
        Me.CheckShowZdgc.Name = "CheckShowZdgc"
        Me.CheckShowZdgc.Size = New System.Drawing.Size(200, 21)
        Me.CheckShowZdgc.TabIndex = 33
        Me.CheckShowZdgc.Text = "显示转点高程"
        '
        'CheckShowZjd
        '
        Me.CheckShowZjd.AutoSize = True
        Me.CheckShowZjd.Location = New System.Drawing.Point(232, 334)
        Me.CheckShowZjd.Name = "CheckShowZjd"
        Me.CheckShowZjd.Size = New System.Drawing.Size(200, 21)
        Me.CheckShowZjd.TabIndex = 34
        Me.CheckShowZjd.Text = "中间点写入中视"
        '
        'CheckShowMeters
        '
        Me.CheckShowMeters.AutoSize = True
        Me.CheckShowMeters.Location = New System.Drawing.Point(12, 360)
        Me.CheckShowMeters.Name = "CheckShowMeters"
        Me.CheckShowMeters.Size = New System.Drawing.Size(200, 21)
        Me.CheckShowMeters.TabIndex = 35
        Me.CheckShowMeters.Text = "读数以米为单位"
        '
        'CheckShowPjOnInfo
        '
        Me.CheckShowPjOnInfo.AutoSize = True
        Me.CheckShowPjOnInfo.Location = New System.Drawing.Point(232, 360)
        Me.CheckShowPjOnInfo.Name = "CheckShowPjOnInfo"
        Me.CheckShowPjOnInfo.Size = New System.Drawing.Size(200, 21)
        Me.CheckShowPjOnInfo.TabIndex = 36
        Me.CheckShowPjOnInfo.Text = "偏距单独成列"
        '
        'CheckisOpenLastMould
        '
        Me.CheckisOpenLastMould.AutoSize = True
        Me.CheckisOpenLastMould.Location = New System.Drawing.Point(12, 386)
        Me.CheckisOpenLastMould.Name = "CheckisOpenLastMould"
        Me.CheckisOpenLastMould.Size = New System.Drawing.Size(200, 21)
        Me.CheckisOpenLastMould.TabIndex = 37
        Me.CheckisOpenLastMould.Text = "打开上次使用的模板"
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(256, 418)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(85, 27)
        Me.ButtonOK.TabIndex = 38
        Me.ButtonOK.Text = "确定"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(352, 418)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(85, 27)
        Me.ButtonSave.TabIndex = 39
        Me.ButtonSave.Text = "保存"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'Form4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(449, 456)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.LabelPmdMin)
        Me.Controls.Add(Me.TextPmdMin)
        Me.Controls.Add(Me.LabelPmdMax)
        Me.Controls.Add(Me.TextPmdMax)
        Me.Controls.Add(Me.LabelTcMin)
        Me.Controls.Add(Me.TextTcMin)
        Me.Controls.Add(Me.LabelTcMax)
        Me.Controls.Add(Me.TextTcMax)
        Me.Controls.Add(Me.LabelDcMin)
        Me.Controls.Add(Me.TextDcMin)
        Me.Controls.Add(Me.LabelDcMax)
        Me.Controls.Add(Me.TextDcMax)
        Me.Controls.Add(Me.LabelInaMin)
        Me.Controls.Add(Me.TextInaMin)
        Me.Controls.Add(Me.LabelInaMax)
        Me.Controls.Add(Me.TextInaMax)
        Me.Controls.Add(Me.LabelszdMin)
        Me.Controls.Add(Me.TextszdMin)
        Me.Controls.Add(Me.LabelszdMax)
        Me.Controls.Add(Me.TextszdMax)
        Me.Controls.Add(Me.LabelspeedZD)
        Me.Controls.Add(Me.TextspeedZD)
        Me.Controls.Add(Me.LabelVarTitle)
        Me.Controls.Add(Me.TextVarTitle)
        Me.Controls.Add(Me.LabelActiveSheetName)
        Me.Controls.Add(Me.TextActiveSheetName)
        Me.Controls.Add(Me.LabelSaveSheetsName)
        Me.Controls.Add(Me.TextSaveSheetsName)
        Me.Controls.Add(Me.LabelHPmode)
        Me.Controls.Add(Me.ComboHPmode)
        Me.Controls.Add(Me.LabelJKmode)
        Me.Controls.Add(Me.ComboJKmode)
        Me.Controls.Add(Me.CheckShowZdgc)
        Me.Controls.Add(Me.CheckShowZjd)
        Me.Controls.Add(Me.CheckShowMeters)
        Me.Controls.Add(Me.CheckShowPjOnInfo)
        Me.Controls.Add(Me.CheckisOpenLastMould)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.ButtonSave)
        Me.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form4"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "设置"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelPmdMin As System.Windows.Forms.Label
    Friend WithEvents TextPmdMin As System.Windows.Forms.TextBox
    Friend WithEvents LabelPmdMax As System.Windows.Forms.Label
    Friend WithEvents TextPmdMax As System.Windows.Forms.TextBox
    Friend WithEvents LabelTcMin As System.Windows.Forms.Label
    Friend WithEvents TextTcMin As System.Windows.Forms.TextBox
    Friend WithEvents LabelTcMax As System.Windows.Forms.Label
    Friend WithEvents TextTcMax As System.Windows.Forms.TextBox
    Friend WithEvents LabelDcMin As System.Windows.Forms.Label
    Friend WithEvents TextDcMin As System.Windows.Forms.TextBox
    Friend WithEvents LabelDcMax As System.Windows.Forms.Label
    Friend WithEvents TextDcMax As System.Windows.Forms.TextBox
    Friend WithEvents LabelInaMin As System.Windows.Forms.Label
    Friend WithEvents TextInaMin As System.Windows.Forms.TextBox
    Friend WithEvents LabelInaMax As System.Windows.Forms.Label
    Friend WithEvents TextInaMax As System.Windows.Forms.TextBox
    Friend WithEvents LabelszdMin As System.Windows.Forms.Label
    Friend WithEvents TextszdMin As System.Windows.Forms.TextBox
    Friend WithEvents LabelszdMax As System.Windows.Forms.Label
    Friend WithEvents TextszdMax As System.Windows.Forms.TextBox
    Friend WithEvents LabelspeedZD As System.Windows.Forms.Label
    Friend WithEvents TextspeedZD As System.Windows.Forms.TextBox
    Friend WithEvents LabelVarTitle As System.Windows.Forms.Label
    Friend WithEvents TextVarTitle As System.Windows.Forms.TextBox
    Friend WithEvents LabelActiveSheetName As System.Windows.Forms.Label
    Friend WithEvents TextActiveSheetName As System.Windows.Forms.TextBox
    Friend WithEvents LabelSaveSheetsName As System.Windows.Forms.Label
    Friend WithEvents TextSaveSheetsName As System.Windows.Forms.TextBox
    Friend WithEvents LabelHPmode As System.Windows.Forms.Label
    Friend WithEvents ComboHPmode As System.Windows.Forms.ComboBox
    Friend WithEvents LabelJKmode As System.Windows.Forms.Label
    Friend WithEvents ComboJKmode As System.Windows.Forms.ComboBox
    Friend WithEvents CheckShowZdgc As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowZjd As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowMeters As System.Windows.Forms.CheckBox
    Friend WithEvents CheckShowPjOnInfo As System.Windows.Forms.CheckBox
    Friend WithEvents CheckisOpenLastMould As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
End Class
