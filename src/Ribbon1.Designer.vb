<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Component 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Ribbon1))
        Me.TabRoadWorks = Me.Factory.CreateRibbonTab
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.ButtonNewModel = Me.Factory.CreateRibbonButton
        Me.ButtonOpenPrj = Me.Factory.CreateRibbonButton
        Me.ButtonCalcWorks = Me.Factory.CreateRibbonSplitButton
        Me.ButtonCalcWorks2 = Me.Factory.CreateRibbonButton
        Me.ButtonCalcXYZ = Me.Factory.CreateRibbonButton
        Me.ButtonCalcObject = Me.Factory.CreateRibbonButton
        Me.ButtonCalcPqxKey = Me.Factory.CreateRibbonButton
        Me.ButtonSaveSheets = Me.Factory.CreateRibbonSplitButton
        Me.ButtonChoiceSheets = Me.Factory.CreateRibbonButton
        Me.ButtonSaveDxd = Me.Factory.CreateRibbonButton
        Me.ButtonSavePM = Me.Factory.CreateRibbonButton
        Me.ButtonSaveZM = Me.Factory.CreateRibbonButton
        Me.ButtonSaveDL = Me.Factory.CreateRibbonButton
        Me.ButtonSaveHP = Me.Factory.CreateRibbonButton
        Me.ButtonSaveJK = Me.Factory.CreateRibbonButton
        Me.Separator2 = Me.Factory.CreateRibbonSeparator
        Me.ButtonPrj = Me.Factory.CreateRibbonButton
        Me.ButtonSet = Me.Factory.CreateRibbonButton
        Me.ButtonAbout = Me.Factory.CreateRibbonButton
        Me.Group2 = Me.Factory.CreateRibbonGroup
        Me.Label1 = Me.Factory.CreateRibbonLabel
        Me.QGps = Me.Factory.CreateRibbonDropDown
        Me.HGps = Me.Factory.CreateRibbonDropDown
        Me.Separator1 = Me.Factory.CreateRibbonSeparator
        Me.Label2 = Me.Factory.CreateRibbonLabel
        Me.QDsz = Me.Factory.CreateRibbonDropDown
        Me.HDsz = Me.Factory.CreateRibbonDropDown
        Me.Group3 = Me.Factory.CreateRibbonGroup
        Me.ButtonReg = Me.Factory.CreateRibbonButton
        Me.ButtonHome = Me.Factory.CreateRibbonSplitButton
        Me.HelpBook = Me.Factory.CreateRibbonButton
        Me.HelpVideo = Me.Factory.CreateRibbonButton
        Me.HelpQQgroup = Me.Factory.CreateRibbonButton
        Me.HelpSelveria = Me.Factory.CreateRibbonButton
        Me.HelpUpdate = Me.Factory.CreateRibbonButton
        Me.TabRoadWorks.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.Group2.SuspendLayout()
        Me.Group3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabRoadWorks
        '
        Me.TabRoadWorks.Groups.Add(Me.Group1)
        Me.TabRoadWorks.Groups.Add(Me.Group2)
        Me.TabRoadWorks.Groups.Add(Me.Group3)
        Me.TabRoadWorks.KeyTip = "XB"
        Me.TabRoadWorks.Label = "测量内业小宝"
        Me.TabRoadWorks.Name = "TabRoadWorks"
        '
        'Group1
        '
        Me.Group1.Items.Add(Me.ButtonNewModel)
        Me.Group1.Items.Add(Me.ButtonOpenPrj)
        Me.Group1.Items.Add(Me.ButtonCalcWorks)
        Me.Group1.Items.Add(Me.ButtonSaveSheets)
        Me.Group1.Items.Add(Me.Separator2)
        Me.Group1.Items.Add(Me.ButtonPrj)
        Me.Group1.Items.Add(Me.ButtonSet)
        Me.Group1.Items.Add(Me.ButtonAbout)
        Me.Group1.Label = "功能"
        Me.Group1.Name = "Group1"
        '
        'ButtonNewModel
        '
        Me.ButtonNewModel.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonNewModel.Image = CType(resources.GetObject("ButtonNewModel.Image"), System.Drawing.Image)
        Me.ButtonNewModel.KeyTip = "AA"
        Me.ButtonNewModel.Label = "打开模板"
        Me.ButtonNewModel.Name = "ButtonNewModel"
        Me.ButtonNewModel.ShowImage = True
        '
        'ButtonOpenPrj
        '
        Me.ButtonOpenPrj.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonOpenPrj.Enabled = False
        Me.ButtonOpenPrj.Image = CType(resources.GetObject("ButtonOpenPrj.Image"), System.Drawing.Image)
        Me.ButtonOpenPrj.KeyTip = "BB"
        Me.ButtonOpenPrj.Label = "打开项目"
        Me.ButtonOpenPrj.Name = "ButtonOpenPrj"
        Me.ButtonOpenPrj.ShowImage = True
        '
        'ButtonCalcWorks
        '
        Me.ButtonCalcWorks.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonCalcWorks.Enabled = False
        Me.ButtonCalcWorks.Image = CType(resources.GetObject("ButtonCalcWorks.Image"), System.Drawing.Image)
        Me.ButtonCalcWorks.Items.Add(Me.ButtonCalcWorks2)
        Me.ButtonCalcWorks.Items.Add(Me.ButtonCalcXYZ)
        Me.ButtonCalcWorks.Items.Add(Me.ButtonCalcObject)
        Me.ButtonCalcWorks.Items.Add(Me.ButtonCalcPqxKey)
        Me.ButtonCalcWorks.KeyTip = "EE"
        Me.ButtonCalcWorks.Label = "计算  "
        Me.ButtonCalcWorks.Name = "ButtonCalcWorks"
        '
        'ButtonCalcWorks2
        '
        Me.ButtonCalcWorks2.KeyTip = "D"
        Me.ButtonCalcWorks2.Label = "资料计算(&D)"
        Me.ButtonCalcWorks2.Name = "ButtonCalcWorks2"
        Me.ButtonCalcWorks2.ShowImage = True
        '
        'ButtonCalcXYZ
        '
        Me.ButtonCalcXYZ.Enabled = False
        Me.ButtonCalcXYZ.KeyTip = "P"
        Me.ButtonCalcXYZ.Label = "坐标计算(&P)"
        Me.ButtonCalcXYZ.Name = "ButtonCalcXYZ"
        Me.ButtonCalcXYZ.ShowImage = True
        '
        'ButtonCalcObject
        '
        Me.ButtonCalcObject.KeyTip = "O"
        Me.ButtonCalcObject.Label = "结构物计算(&O)"
        Me.ButtonCalcObject.Name = "ButtonCalcObject"
        Me.ButtonCalcObject.ShowImage = True
        '
        'ButtonCalcPqxKey
        '
        Me.ButtonCalcPqxKey.KeyTip = "S"
        Me.ButtonCalcPqxKey.Label = "补充平曲线(&S)"
        Me.ButtonCalcPqxKey.Name = "ButtonCalcPqxKey"
        Me.ButtonCalcPqxKey.ShowImage = True
        '
        'ButtonSaveSheets
        '
        Me.ButtonSaveSheets.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonSaveSheets.Enabled = False
        Me.ButtonSaveSheets.Image = CType(resources.GetObject("ButtonSaveSheets.Image"), System.Drawing.Image)
        Me.ButtonSaveSheets.Items.Add(Me.ButtonChoiceSheets)
        Me.ButtonSaveSheets.Items.Add(Me.ButtonSaveDxd)
        Me.ButtonSaveSheets.Items.Add(Me.ButtonSavePM)
        Me.ButtonSaveSheets.Items.Add(Me.ButtonSaveZM)
        Me.ButtonSaveSheets.Items.Add(Me.ButtonSaveDL)
        Me.ButtonSaveSheets.Items.Add(Me.ButtonSaveHP)
        Me.ButtonSaveSheets.Items.Add(Me.ButtonSaveJK)
        Me.ButtonSaveSheets.KeyTip = "DD"
        Me.ButtonSaveSheets.Label = "保存  "
        Me.ButtonSaveSheets.Name = "ButtonSaveSheets"
        '
        'ButtonChoiceSheets
        '
        Me.ButtonChoiceSheets.KeyTip = "W"
        Me.ButtonChoiceSheets.Label = "选择工作表保存(&W)"
        Me.ButtonChoiceSheets.Name = "ButtonChoiceSheets"
        Me.ButtonChoiceSheets.ShowImage = True
        '
        'ButtonSaveDxd
        '
        Me.ButtonSaveDxd.KeyTip = "K"
        Me.ButtonSaveDxd.Label = "保存导线点(&K)"
        Me.ButtonSaveDxd.Name = "ButtonSaveDxd"
        Me.ButtonSaveDxd.ShowImage = True
        '
        'ButtonSavePM
        '
        Me.ButtonSavePM.KeyTip = "P"
        Me.ButtonSavePM.Label = "保存平曲线(&P)"
        Me.ButtonSavePM.Name = "ButtonSavePM"
        Me.ButtonSavePM.ShowImage = True
        '
        'ButtonSaveZM
        '
        Me.ButtonSaveZM.KeyTip = "Z"
        Me.ButtonSaveZM.Label = "保存纵断面(&Z)"
        Me.ButtonSaveZM.Name = "ButtonSaveZM"
        Me.ButtonSaveZM.ShowImage = True
        '
        'ButtonSaveDL
        '
        Me.ButtonSaveDL.KeyTip = "D"
        Me.ButtonSaveDL.Label = "保存断链(&D)"
        Me.ButtonSaveDL.Name = "ButtonSaveDL"
        Me.ButtonSaveDL.ShowImage = True
        '
        'ButtonSaveHP
        '
        Me.ButtonSaveHP.KeyTip = "H"
        Me.ButtonSaveHP.Label = "保存横坡超高(&H)"
        Me.ButtonSaveHP.Name = "ButtonSaveHP"
        Me.ButtonSaveHP.ShowImage = True
        '
        'ButtonSaveJK
        '
        Me.ButtonSaveJK.KeyTip = "J"
        Me.ButtonSaveJK.Label = "保存宽度加宽(&J)"
        Me.ButtonSaveJK.Name = "ButtonSaveJK"
        Me.ButtonSaveJK.ShowImage = True
        '
        'Separator2
        '
        Me.Separator2.Name = "Separator2"
        '
        'ButtonPrj
        '
        Me.ButtonPrj.Enabled = False
        Me.ButtonPrj.Image = CType(resources.GetObject("ButtonPrj.Image"), System.Drawing.Image)
        Me.ButtonPrj.Label = "项目"
        Me.ButtonPrj.Name = "ButtonPrj"
        Me.ButtonPrj.ShowImage = True
        '
        'ButtonSet
        '
        Me.ButtonSet.Image = CType(resources.GetObject("ButtonSet.Image"), System.Drawing.Image)
        Me.ButtonSet.Label = "设置"
        Me.ButtonSet.Name = "ButtonSet"
        Me.ButtonSet.ShowImage = True
        '
        'ButtonAbout
        '
        Me.ButtonAbout.Image = CType(resources.GetObject("ButtonAbout.Image"), System.Drawing.Image)
        Me.ButtonAbout.Label = "关于"
        Me.ButtonAbout.Name = "ButtonAbout"
        Me.ButtonAbout.ShowImage = True
        '
        'Group2
        '
        Me.Group2.Items.Add(Me.Label1)
        Me.Group2.Items.Add(Me.QGps)
        Me.Group2.Items.Add(Me.HGps)
        Me.Group2.Items.Add(Me.Separator1)
        Me.Group2.Items.Add(Me.Label2)
        Me.Group2.Items.Add(Me.QDsz)
        Me.Group2.Items.Add(Me.HDsz)
        Me.Group2.Label = "控制点设置"
        Me.Group2.Name = "Group2"
        '
        'Label1
        '
        Me.Label1.Label = "平面点选择"
        Me.Label1.Name = "Label1"
        '
        'QGps
        '
        Me.QGps.KeyTip = "P1"
        Me.QGps.Label = "测站点"
        Me.QGps.Name = "QGps"
        Me.QGps.Tag = "pm"
        '
        'HGps
        '
        Me.HGps.KeyTip = "P2"
        Me.HGps.Label = "后视点"
        Me.HGps.Name = "HGps"
        Me.HGps.Tag = "pm"
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        '
        'Label2
        '
        Me.Label2.Label = "水准点选择"
        Me.Label2.Name = "Label2"
        '
        'QDsz
        '
        Me.QDsz.KeyTip = "P3"
        Me.QDsz.Label = "首水准点"
        Me.QDsz.Name = "QDsz"
        Me.QDsz.Tag = "sz"
        '
        'HDsz
        '
        Me.HDsz.KeyTip = "P4"
        Me.HDsz.Label = "尾水准点"
        Me.HDsz.Name = "HDsz"
        Me.HDsz.Tag = "sz"
        '
        'Group3
        '
        Me.Group3.Items.Add(Me.ButtonReg)
        Me.Group3.Items.Add(Me.ButtonHome)
        Me.Group3.Label = "晨星工作室"
        Me.Group3.Name = "Group3"
        '
        'ButtonReg
        '
        Me.ButtonReg.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonReg.Image = CType(resources.GetObject("ButtonReg.Image"), System.Drawing.Image)
        Me.ButtonReg.Label = "注册"
        Me.ButtonReg.Name = "ButtonReg"
        Me.ButtonReg.ShowImage = True
        '
        'ButtonHome
        '
        Me.ButtonHome.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonHome.Image = CType(resources.GetObject("ButtonHome.Image"), System.Drawing.Image)
        Me.ButtonHome.Items.Add(Me.HelpBook)
        Me.ButtonHome.Items.Add(Me.HelpVideo)
        Me.ButtonHome.Items.Add(Me.HelpQQgroup)
        Me.ButtonHome.Items.Add(Me.HelpSelveria)
        Me.ButtonHome.Items.Add(Me.HelpUpdate)
        Me.ButtonHome.Label = "帮助  "
        Me.ButtonHome.Name = "ButtonHome"
        '
        'HelpBook
        '
        Me.HelpBook.KeyTip = "H"
        Me.HelpBook.Label = "查看帮助(&H)"
        Me.HelpBook.Name = "HelpBook"
        Me.HelpBook.ShowImage = True
        '
        'HelpVideo
        '
        Me.HelpVideo.KeyTip = "V"
        Me.HelpVideo.Label = "查看视频教程(&V)"
        Me.HelpVideo.Name = "HelpVideo"
        Me.HelpVideo.ShowImage = True
        '
        'HelpQQgroup
        '
        Me.HelpQQgroup.KeyTip = "Q"
        Me.HelpQQgroup.Label = "访问QQ群(&Q)"
        Me.HelpQQgroup.Name = "HelpQQgroup"
        Me.HelpQQgroup.ShowImage = True
        '
        'HelpSelveria
        '
        Me.HelpSelveria.KeyTip = "C"
        Me.HelpSelveria.Label = "访问官网(&C)"
        Me.HelpSelveria.Name = "HelpSelveria"
        Me.HelpSelveria.ShowImage = True
        '
        'HelpUpdate
        '
        Me.HelpUpdate.KeyTip = "N"
        Me.HelpUpdate.Label = "检查更新(&N)"
        Me.HelpUpdate.Name = "HelpUpdate"
        Me.HelpUpdate.ShowImage = True
        '
        'Ribbon1
        '
        Me.Name = "Ribbon1"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.TabRoadWorks)
        Me.TabRoadWorks.ResumeLayout(False)
        Me.TabRoadWorks.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.Group2.ResumeLayout(False)
        Me.Group2.PerformLayout()
        Me.Group3.ResumeLayout(False)
        Me.Group3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabRoadWorks As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonNewModel As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonOpenPrj As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonCalcWorks As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ButtonCalcWorks2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonCalcXYZ As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonCalcObject As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSaveSheets As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents ButtonChoiceSheets As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSaveDxd As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSavePM As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSaveZM As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSaveDL As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Separator2 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents ButtonPrj As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSet As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonAbout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Label1 As Microsoft.Office.Tools.Ribbon.RibbonLabel
    Friend WithEvents QGps As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents HGps As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents Separator1 As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents Label2 As Microsoft.Office.Tools.Ribbon.RibbonLabel
    Friend WithEvents QDsz As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents HDsz As Microsoft.Office.Tools.Ribbon.RibbonDropDown
    Friend WithEvents Group3 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonReg As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonCalcPqxKey As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group2 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents ButtonHome As Microsoft.Office.Tools.Ribbon.RibbonSplitButton
    Friend WithEvents HelpBook As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents HelpVideo As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents HelpQQgroup As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents HelpSelveria As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents HelpUpdate As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSaveHP As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ButtonSaveJK As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

Partial Class ThisRibbonCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property Ribbon1() As RoadWorks.Ribbon1
        Get
            Return Me.GetRibbon(Of RoadWorks.Ribbon1)()
        End Get
    End Property
End Class
