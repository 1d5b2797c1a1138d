<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form8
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
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.TSSLinfo2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TSSLinfo1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ChBAdd = New System.Windows.Forms.CheckBox()
        Me.CobOrder = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CoBOut = New System.Windows.Forms.ComboBox()
        Me.CoBZh = New System.Windows.Forms.ComboBox()
        Me.TextY = New System.Windows.Forms.TextBox()
        Me.Labely = New System.Windows.Forms.Label()
        Me.TextX = New System.Windows.Forms.TextBox()
        Me.Labelx = New System.Windows.Forms.Label()
        Me.TextW = New System.Windows.Forms.TextBox()
        Me.Labelw = New System.Windows.Forms.Label()
        Me.TextD4 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextD3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextD2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextD1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextB = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Labelzh = New System.Windows.Forms.Label()
        Me.ButtonCalc = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PBView = New System.Windows.Forms.PictureBox()
        Me.Title1 = New System.Windows.Forms.Label()
        Me.Title2 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.TSButtionSaveNoadd = New System.Windows.Forms.ToolStripButton()
        Me.TSButtionSaveAdd = New System.Windows.Forms.ToolStripButton()
        Me.TSButtionOpen = New System.Windows.Forms.ToolStripButton()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Textinfo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PBView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Controls.Add(Me.Textinfo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.StatusStrip1)
        Me.Panel1.Controls.Add(Me.ChBAdd)
        Me.Panel1.Controls.Add(Me.CobOrder)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.CoBOut)
        Me.Panel1.Controls.Add(Me.CoBZh)
        Me.Panel1.Controls.Add(Me.TextY)
        Me.Panel1.Controls.Add(Me.Labely)
        Me.Panel1.Controls.Add(Me.TextX)
        Me.Panel1.Controls.Add(Me.Labelx)
        Me.Panel1.Controls.Add(Me.TextW)
        Me.Panel1.Controls.Add(Me.Labelw)
        Me.Panel1.Controls.Add(Me.TextD4)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.TextD3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.TextD2)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.TextD1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.TextB)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TextA)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Labelzh)
        Me.Panel1.Controls.Add(Me.ButtonCalc)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 274)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(742, 161)
        Me.Panel1.TabIndex = 40
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSLinfo2, Me.TSSLinfo1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 135)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(742, 26)
        Me.StatusStrip1.TabIndex = 42
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'TSSLinfo2
        '
        Me.TSSLinfo2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TSSLinfo2.Name = "TSSLinfo2"
        Me.TSSLinfo2.Size = New System.Drawing.Size(32, 21)
        Me.TSSLinfo2.Text = "就绪"
        Me.TSSLinfo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TSSLinfo1
        '
        Me.TSSLinfo1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.TSSLinfo1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.TSSLinfo1.Name = "TSSLinfo1"
        Me.TSSLinfo1.Size = New System.Drawing.Size(36, 21)
        Me.TSSLinfo1.Text = "路径"
        '
        'ChBAdd
        '
        Me.ChBAdd.AutoSize = True
        Me.ChBAdd.Location = New System.Drawing.Point(552, 107)
        Me.ChBAdd.Name = "ChBAdd"
        Me.ChBAdd.Size = New System.Drawing.Size(51, 21)
        Me.ChBAdd.TabIndex = 41
        Me.ChBAdd.Text = "追加"
        Me.ChBAdd.UseVisualStyleBackColor = True
        '
        'CobOrder
        '
        Me.CobOrder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CobOrder.FormattingEnabled = True
        Me.CobOrder.Location = New System.Drawing.Point(432, 105)
        Me.CobOrder.Name = "CobOrder"
        Me.CobOrder.Size = New System.Drawing.Size(35, 25)
        Me.CobOrder.TabIndex = 38
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(397, 109)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(32, 17)
        Me.Label8.TabIndex = 40
        Me.Label8.Text = "输出"
        '
        'CoBOut
        '
        Me.CoBOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CoBOut.FormattingEnabled = True
        Me.CoBOut.Location = New System.Drawing.Point(469, 105)
        Me.CoBOut.Name = "CoBOut"
        Me.CoBOut.Size = New System.Drawing.Size(62, 25)
        Me.CoBOut.TabIndex = 39
        '
        'CoBZh
        '
        Me.CoBZh.FormattingEnabled = True
        Me.CoBZh.Location = New System.Drawing.Point(87, 15)
        Me.CoBZh.Name = "CoBZh"
        Me.CoBZh.Size = New System.Drawing.Size(99, 25)
        Me.CoBZh.TabIndex = 0
        '
        'TextY
        '
        Me.TextY.Enabled = False
        Me.TextY.Location = New System.Drawing.Point(432, 14)
        Me.TextY.Name = "TextY"
        Me.TextY.Size = New System.Drawing.Size(99, 23)
        Me.TextY.TabIndex = 2
        '
        'Labely
        '
        Me.Labely.AutoSize = True
        Me.Labely.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Labely.Location = New System.Drawing.Point(391, 20)
        Me.Labely.Name = "Labely"
        Me.Labely.Size = New System.Drawing.Size(39, 17)
        Me.Labely.TabIndex = 36
        Me.Labely.Text = "起点Y"
        '
        'TextX
        '
        Me.TextX.Enabled = False
        Me.TextX.Location = New System.Drawing.Point(258, 14)
        Me.TextX.Name = "TextX"
        Me.TextX.Size = New System.Drawing.Size(99, 23)
        Me.TextX.TabIndex = 1
        '
        'Labelx
        '
        Me.Labelx.AutoSize = True
        Me.Labelx.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Labelx.Location = New System.Drawing.Point(217, 20)
        Me.Labelx.Name = "Labelx"
        Me.Labelx.Size = New System.Drawing.Size(40, 17)
        Me.Labelx.TabIndex = 34
        Me.Labelx.Text = "起点X"
        '
        'TextW
        '
        Me.TextW.Enabled = False
        Me.TextW.Location = New System.Drawing.Point(604, 14)
        Me.TextW.Name = "TextW"
        Me.TextW.Size = New System.Drawing.Size(99, 23)
        Me.TextW.TabIndex = 3
        '
        'Labelw
        '
        Me.Labelw.AutoSize = True
        Me.Labelw.ForeColor = System.Drawing.SystemColors.GrayText
        Me.Labelw.Location = New System.Drawing.Point(563, 20)
        Me.Labelw.Name = "Labelw"
        Me.Labelw.Size = New System.Drawing.Size(44, 17)
        Me.Labelw.TabIndex = 32
        Me.Labelw.Text = "切线W"
        '
        'TextD4
        '
        Me.TextD4.Location = New System.Drawing.Point(604, 41)
        Me.TextD4.Name = "TextD4"
        Me.TextD4.Size = New System.Drawing.Size(99, 23)
        Me.TextD4.TabIndex = 7
        Me.TextD4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(557, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 17)
        Me.Label7.TabIndex = 29
        Me.Label7.Text = "距离D4"
        '
        'TextD3
        '
        Me.TextD3.Location = New System.Drawing.Point(432, 41)
        Me.TextD3.Name = "TextD3"
        Me.TextD3.Size = New System.Drawing.Size(99, 23)
        Me.TextD3.TabIndex = 6
        Me.TextD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(385, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 17)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "距离D3"
        '
        'TextD2
        '
        Me.TextD2.Location = New System.Drawing.Point(258, 41)
        Me.TextD2.Name = "TextD2"
        Me.TextD2.Size = New System.Drawing.Size(99, 23)
        Me.TextD2.TabIndex = 5
        Me.TextD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(211, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 17)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "距离D2"
        '
        'TextD1
        '
        Me.TextD1.Location = New System.Drawing.Point(87, 41)
        Me.TextD1.Name = "TextD1"
        Me.TextD1.Size = New System.Drawing.Size(99, 23)
        Me.TextD1.TabIndex = 4
        Me.TextD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(40, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 17)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "距离D1"
        '
        'TextB
        '
        Me.TextB.Location = New System.Drawing.Point(258, 71)
        Me.TextB.Name = "TextB"
        Me.TextB.Size = New System.Drawing.Size(99, 23)
        Me.TextB.TabIndex = 9
        Me.TextB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(211, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 17)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "夹角β"
        '
        'TextA
        '
        Me.TextA.Location = New System.Drawing.Point(86, 71)
        Me.TextA.Name = "TextA"
        Me.TextA.Size = New System.Drawing.Size(100, 23)
        Me.TextA.TabIndex = 8
        Me.TextA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(39, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 17)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "夹角α"
        '
        'Labelzh
        '
        Me.Labelzh.AutoSize = True
        Me.Labelzh.Location = New System.Drawing.Point(52, 17)
        Me.Labelzh.Name = "Labelzh"
        Me.Labelzh.Size = New System.Drawing.Size(32, 17)
        Me.Labelzh.TabIndex = 16
        Me.Labelzh.Text = "桩号"
        '
        'ButtonCalc
        '
        Me.ButtonCalc.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ButtonCalc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonCalc.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonCalc.Location = New System.Drawing.Point(604, 104)
        Me.ButtonCalc.Name = "ButtonCalc"
        Me.ButtonCalc.Size = New System.Drawing.Size(99, 27)
        Me.ButtonCalc.TabIndex = 12
        Me.ButtonCalc.Text = "计算"
        Me.ButtonCalc.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 50
        Me.ToolTip1.AutoPopDelay = 8000
        Me.ToolTip1.InitialDelay = 50
        Me.ToolTip1.ReshowDelay = 10
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel2.Controls.Add(Me.PBView)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(100, 54)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(642, 220)
        Me.Panel2.TabIndex = 46
        '
        'PBView
        '
        Me.PBView.Location = New System.Drawing.Point(5, 8)
        Me.PBView.Name = "PBView"
        Me.PBView.Size = New System.Drawing.Size(622, 202)
        Me.PBView.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PBView.TabIndex = 42
        Me.PBView.TabStop = False
        '
        'Title1
        '
        Me.Title1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Title1.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Title1.Location = New System.Drawing.Point(0, 63)
        Me.Title1.Name = "Title1"
        Me.Title1.Size = New System.Drawing.Size(100, 40)
        Me.Title1.TabIndex = 47
        Me.Title1.Text = "  无线路计算"
        Me.Title1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Title2
        '
        Me.Title2.BackColor = System.Drawing.SystemColors.Control
        Me.Title2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Title2.Location = New System.Drawing.Point(0, 103)
        Me.Title2.Name = "Title2"
        Me.Title2.Size = New System.Drawing.Size(100, 40)
        Me.Title2.TabIndex = 48
        Me.Title2.Text = "  有线路计算"
        Me.Title2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSButtionSaveNoadd, Me.TSButtionSaveAdd, Me.TSButtionOpen})
        Me.ToolStrip1.Location = New System.Drawing.Point(3, 244)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(94, 27)
        Me.ToolStrip1.TabIndex = 44
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'TSButtionSaveNoadd
        '
        Me.TSButtionSaveNoadd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSButtionSaveNoadd.Image = My.Resources.Resources.Save_NoAdd
        Me.TSButtionSaveNoadd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSButtionSaveNoadd.Name = "TSButtionSaveNoadd"
        Me.TSButtionSaveNoadd.Size = New System.Drawing.Size(23, 24)
        Me.TSButtionSaveNoadd.Text = "保存数据为结构物数据文件"
        '
        'TSButtionSaveAdd
        '
        Me.TSButtionSaveAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSButtionSaveAdd.Image = My.Resources.Resources.Save_Add
        Me.TSButtionSaveAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSButtionSaveAdd.Name = "TSButtionSaveAdd"
        Me.TSButtionSaveAdd.Size = New System.Drawing.Size(23, 24)
        Me.TSButtionSaveAdd.Text = "在【有线路计算】模式下，追加数据到结构物数据文件"
        '
        'TSButtionOpen
        '
        Me.TSButtionOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSButtionOpen.Image = My.Resources.Resources.Folder_open
        Me.TSButtionOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSButtionOpen.Name = "TSButtionOpen"
        Me.TSButtionOpen.Size = New System.Drawing.Size(23, 24)
        Me.TSButtionOpen.Text = "打开结构物数据文件"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Teal
        Me.PictureBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox2.Image = My.Resources.Resources.Title
        Me.PictureBox2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox2.InitialImage = My.Resources.Resources.Title
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(742, 54)
        Me.PictureBox2.TabIndex = 39
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(5, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(622, 202)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 42
        Me.PictureBox1.TabStop = False
        '
        'Textinfo
        '
        Me.Textinfo.Location = New System.Drawing.Point(432, 71)
        Me.Textinfo.Name = "Textinfo"
        Me.Textinfo.Size = New System.Drawing.Size(271, 23)
        Me.Textinfo.TabIndex = 43
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(397, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 17)
        Me.Label1.TabIndex = 44
        Me.Label1.Text = "备注"
        '
        'Form8
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 435)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Title2)
        Me.Controls.Add(Me.Title1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form8"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "结构物平面坐标计算"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PBView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonCalc As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Labelzh As System.Windows.Forms.Label
    Friend WithEvents TextB As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextA As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextD2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextD1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextD3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextD4 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextW As System.Windows.Forms.TextBox
    Friend WithEvents Labelw As System.Windows.Forms.Label
    Friend WithEvents TextY As System.Windows.Forms.TextBox
    Friend WithEvents Labely As System.Windows.Forms.Label
    Friend WithEvents TextX As System.Windows.Forms.TextBox
    Friend WithEvents Labelx As System.Windows.Forms.Label
    Friend WithEvents CoBZh As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents PBView As System.Windows.Forms.PictureBox
    Friend WithEvents Title1 As System.Windows.Forms.Label
    Friend WithEvents Title2 As System.Windows.Forms.Label
    Friend WithEvents ChBAdd As System.Windows.Forms.CheckBox
    Friend WithEvents CobOrder As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CoBOut As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TSButtionSaveNoadd As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSButtionSaveAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSButtionOpen As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TSSLinfo2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSSLinfo1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Textinfo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
