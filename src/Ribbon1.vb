' Excel ribbon handlers for a road-survey workbook: they open a workbook from a template, check
' registration, load a project's control points and alignment files, write chosen points into the
' "数据输入" sheet, and start calculations or saves. State is shared through variables such as xlApp,
' xlBook, xlSheet, the path strings, the booXxx flags and the YzPmd/YzSzd point arrays. Order
' therefore matters: ButtonNewModel sets xlApp, xlBook and booXltOpend before a project can be
' opened, and loadPrj fills the point arrays that ClearAddDxd turns into dropdown items, whose
' indexes funSetKzd then uses. A background thread checks for a newer build after a delay.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports System.Threading
Public Class Ribbon1
    ''' <summary>
    ''' Created once with the ribbon and reused by ButtonCalcObject, so the form keeps its state
    ''' between openings.
    ''' </summary>
    Public FrmObject As New Form8 '中桩计算菜单，不可删掉

    ''' <summary>
    ''' 添加下拉控件一个项目
    ''' </summary>
    ''' <param name="e">下拉控件的名字</param>
    ''' <param name="strText">项目文字</param>
    ''' <param name="IsPmd">0为水准点，否则为平面点</param>
    ''' <param name="H">下拉框提示名称</param>
    Public Function AddItem(ByVal e As RibbonDropDown, ByVal strText As String, ByVal IsPmd As Double, ByVal H As Double) As Integer
        ' Any failure, such as a null dropdown, jumps to the handler and returns 0; success
        ' returns 1.
        On Error GoTo ErrHandler
        Dim item As RibbonDropDownItem = Me.Factory.CreateRibbonDropDownItem
        item.Label = strText
        ' The tooltip shows the elevation, e.g. H=12.5 gives "H=12.5".
        item.ScreenTip = "H=" & H.ToString
        ' Only zero versus non-zero is tested; ClearAddDxd passes each point's X here, so a point
        ' with X=0 gets the szd image and any other X gets pmd.
        If IsPmd = 0 Then
            item.Image = My.Resources.szd
        Else
            item.Image = My.Resources.pmd
        End If

        e.Items.Add(item)
        Return 1
ErrHandler:
        Return 0
    End Function

    ''' <summary>
    ''' A single instance lives as long as the ribbon, so each ShowDialog from ButtonChoiceSheets
    ''' reopens the same form with its earlier choices.
    ''' </summary>
    Dim FormChoiceSave As Form1 = New Form1

    Private Sub Ribbon1_Load(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load
        ' Runs once when the ribbon loads, before any button can be pressed.
        Call gaocheng.FunCjcs()
    End Sub

    Private Sub ButtonNewModel_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonNewModel.Click
        ' Later handlers use xlApp without setting it, so they depend on this button having run
        ' first; ButtonCalcWorks checks for Nothing, the others do not.
        xlApp = Globals.ThisAddIn.Application
        Dim newPath As String
        Try
            ' When isOpenLastMould is set, the remembered template is reused, and the file dialog
            ' appears only if that file no longer exists.
            If isOpenLastMould = False Then
                newPath = xlApp.GetOpenFilename("Excel 模板,*.xlt;*.xltx;*.xltm,Excel 2007-2016模板(*.xltx),*.xltx,Excel 2007-2016 启用宏的模板(*.xltm),*.xltm,Excel 97-2003模板(*.xlt),*.xlt", , "打开模板文件")
            Else
                ' The empty default makes File.Exists false, so a first run falls through to the
                ' dialog.
                newPath = GetSetting("selveria.net", "RoadWorks2", "MouldLastPath", "")
                If System.IO.File.Exists(newPath) = False Then
                    newPath = xlApp.GetOpenFilename("Excel 模板,*.xlt;*.xltx;*.xltm,Excel 2007-2016模板(*.xltx),*.xltx,Excel 2007-2016 启用宏的模板(*.xltm),*.xltm,Excel 97-2003模板(*.xlt),*.xlt", , "打开模板文件")
                End If
            End If
        Catch ex As Exception

            ' The catch only shows an explanation about older Excel versions being unable to read
            ' newer template contents.
            MsgBox("打开模板是空白，这是什么原因呢？" & Chr(13) & Chr(10) & "这是因为你的Excel版本太老导致的，无法读取2007之后新Excel版本保存文件里面的部分内容。 " & Chr(13) & Chr(10) & "解决方法是：用Excel直接打开官方模板文件，重新另存为[Excel 模板]文件。重新使用内业小宝即可打开。", , "打不开模板")
        End Try
        ' GetOpenFilename returns the text "False" on cancel; lower-casing catches it in any
        ' capitalisation.
        If Not LCase(newPath) = "false" Then
            xlBook = xlApp.Workbooks.Open(newPath)

            '在这里增加更新检查
            Dim td As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf CkeckNewVer))
            ' ThreadStart passes no argument, so CkeckNewVer runs with entry = 0, which means it
            ' waits 10 seconds before checking.
            td.Start()
            '检查初始是否注册
            USBDriverIs = FunFindDriverAppLoad()
            ' With a drive found, the license code comes from RoadWorks.Lic on that drive and the
            ' machine number from its disk; otherwise a fixed machine number is used.
            If USBDriverIs <> "NoFile" And USBDriverIs <> "NoDrv" Then
                RegRightCode = ModIniFile.ReadINI("Lic", "Code", "", USBDriverIs & "\RoadWorks.Lic")
                MachineNumber = GetDiskNumber(USBDriverIs)
            Else
                MachineNumber = 24781410
            End If
            ' An unregistered result stops here, after the workbook was already opened, leaving
            ' booXltOpend and the project buttons unchanged.
            If IsReged() = 0 Then
                MsgBox("对不起，亲爱的用户，请注册之后体验正版！" & Chr(13) & Chr(10) & "如果你是已注册用户，先插入解密狗，再重启Excel", vbOKOnly + vbInformation, "请注册之后体验正版")
                Exit Sub
            ElseIf funHasSheet("数据输入") = 1 Then
                SaveSetting("selveria.net", "RoadWorks2", "MouldLastPath", newPath)
                booXltOpend = True
                ButtonOpenPrj.Enabled = True
                ButtonCalcWorks.Enabled = True
                ButtonSaveSheets.Enabled = True

                Me.ButtonPrj.Enabled = True
                form1ReAddSheetsNames = True
            Else
                ' A wrong workbook clears booXltOpend, so ButtonOpenPrj refuses to open a project
                ' until a valid template is opened.
                booXltOpend = False
                MsgBox("被打开的文件不是测量内业小宝项目模板文件", , "打开错误")
            End If
        End If

    End Sub

    Private Sub ButtonOpenPrj_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonOpenPrj.Click
        ' Needs a valid template opened by ButtonNewModel, because the loaders write into its
        ' sheets.
        If booXltOpend Then
            Dim Prjpath As String
            Prjpath = xlApp.GetOpenFilename("内业小宝项目文件(*.Prj),*.Prj;", , "打开项目文件")
            If Not LCase(Prjpath) = "false" Then
                If funOpenPrj(Prjpath) = 1 Then
                    strPrjpath = Prjpath
                    ' Clears the arrays of any previously opened project before loadPrj reads the
                    ' new one.
                    ReDim YzKzd(0)
                    ReDim PlanZM(0)
                    ReDim PlanPM(0)
                    ReDim PlanDL(0)
                    ReDim PlanHP(0)
                    ReDim PlanJK(0)
                    loadPrj(strPrjpath)
                    ' The group label shows the project name followed by " - 控制点设置".
                    Group2.Label = getNameInPath(strPrjpath) & " - 控制点设置"
                End If
            End If
        Else
            MsgBox("请先打开模板文件", , "提示")
        End If
    End Sub

    ''' <summary>
    ''' Reads six parts in a fixed order (control points, chain breaks, horizontal curve, profile,
    ''' cross slope, widening, then configuration) and reports each to the Form3 progress window at
    ''' 0/20, 30, 50, 70, 80, 90 and 100. Ends with Return 1 whatever each step reported, so callers
    ''' must check the booXxx flags for what loaded.
    ''' </summary>
    Public Function loadPrj(ByVal prjpath As String) As Integer
        Dim open_Msg As Form3 = New Form3
        open_Msg.Show()
        open_Msg.TopMost = True
        '1导线点2水准点
        If FunOpenYZD() = 1 Then
            open_Msg.SendInfo(0, "读取导线点文件内容成功")
            open_Msg.SendInfo(0, "└" & strDxdPath)
            If ClearAddDxd() = 1 Then

                open_Msg.SendInfo(20, "载入导线点成功")
            Else
                open_Msg.SendInfo(20, "载入导线点失败")
            End If
            booDxdPath = True
        Else
            open_Msg.SendInfo(20, "读取导线点文件内容失败")
            ' On failure the path string is turned into display text: an empty path becomes "无文件",
            ' and "a.dxd" becomes "错误文件：a.dxd". After that it no longer holds a usable path.
            If Len(strDxdPath) = 0 Then
                strDxdPath = "无文件"
            Else
                strDxdPath = "错误文件：" & strDxdPath
            End If
            open_Msg.SendInfo(20, "└" & strDxdPath)
            booDxdPath = False
        End If
        '3断链
        If FunOpenDL() = 1 Then

            open_Msg.SendInfo(30, "读取断链文件内容成功")
            open_Msg.SendInfo(30, "└" & strDLpath)
            booDLpath = True
        Else
            open_Msg.SendInfo(30, "读取断链文件内容失败")
            If Len(strDLpath) = 0 Then
                strDLpath = "无文件"
            Else
                strDLpath = "错误文件：" & strDLpath
            End If
            open_Msg.SendInfo(30, "└" & strDLpath)
            booDLpath = False
        End If
        '4平曲线
        If FunOpenPM() = 1 Then

            open_Msg.SendInfo(50, "读取平曲线文件内容成功")
            open_Msg.SendInfo(50, "└" & strPmpath)
            ' Any one of the curve, profile, slope or widening parts enables ButtonCalcXYZ;
            ' nothing here disables it, so it stays enabled from an earlier project.
            Me.ButtonCalcXYZ.Enabled = True
            booPmpath = True
        Else
            open_Msg.SendInfo(50, "读取平曲线文件内容失败")
            If Len(strPmpath) = 0 Then
                strPmpath = "无文件"
            Else
                strPmpath = "错误文件：" & strPmpath
            End If
            open_Msg.SendInfo(50, "└" & strPmpath)
            booPmpath = False
        End If
        '5纵断面
        If FunOpenZM() = 1 Then

            open_Msg.SendInfo(70, "读取纵断面文件内容成功")
            open_Msg.SendInfo(70, "└" & strZmpath)
            Me.ButtonCalcXYZ.Enabled = True
            booZmpath = True
        Else
            open_Msg.SendInfo(70, "读取纵断面文件内容失败")
            If Len(strZmpath) = 0 Then
                strZmpath = "无文件"
            Else
                strZmpath = "错误文件：" & strZmpath
            End If
            open_Msg.SendInfo(70, "└" & strZmpath)
            booZmpath = False
        End If
        '6横坡
        If caclHp.FunOpenHPFile(strHPpath) = 1 Then

            open_Msg.SendInfo(80, "读取横坡文件内容成功")
            open_Msg.SendInfo(80, "└" & strHPpath)
            Me.ButtonCalcXYZ.Enabled = True
            booHPpath = True
        Else
            open_Msg.SendInfo(80, "读取横坡文件内容失败")
            If Len(strHPpath) = 0 Then
                strHPpath = "无文件"
            Else
                strHPpath = "错误文件：" & strHPpath
            End If
            open_Msg.SendInfo(80, "└" & strHPpath)
            booHPpath = False
        End If
        '7加宽
        If caclHp.FunOpenJKFile(strJKpath) = 1 Then

            open_Msg.SendInfo(90, "读取加宽文件内容成功")
            open_Msg.SendInfo(90, "└" & strJKpath)
            Me.ButtonCalcXYZ.Enabled = True
            booJKpath = True
        Else
            open_Msg.SendInfo(90, "读取加宽文件内容失败")
            If Len(strJKpath) = 0 Then
                strJKpath = "无文件"
            Else
                strJKpath = "错误文件：" & strJKpath
            End If
            open_Msg.SendInfo(90, "└" & strJKpath)
            booJKpath = False
        End If
        '8配置
        If funOpenCfg(strCfgpath) = 1 Then

            open_Msg.SendInfo(100, "读取配置文件内容成功")
            open_Msg.SendInfo(100, "└" & strCfgpath)
            booCfgpath = True
        Else
            open_Msg.SendInfo(100, "读取配置文件内容失败")
            If Len(strCfgpath) = 0 Then
                strCfgpath = "无文件"
            Else
                strCfgpath = "错误文件：" & strCfgpath
            End If
            open_Msg.SendInfo(100, "└" & strCfgpath)
            booCfgpath = False
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Empties all four control-point dropdowns, then refills them from YzPmd (plane points into
    ''' QGps/HGps) and YzSzd (level points into QDsz/HDsz). Item i matches array index i, which
    ''' funSetKzd relies on. Any error returns 0.
    ''' </summary>
    Public Function ClearAddDxd() As Integer
        On Error GoTo ErrHandler

        Me.QGps.Items.Clear()
        Me.HGps.Items.Clear()
        Me.QDsz.Items.Clear()
        Me.HDsz.Items.Clear()

        ' The test is UBound > 0, so an array holding only element 0 leaves the lists empty; with
        ' UBound 3 each list gets 4 items.
        If UBound(YzPmd) > 0 Then
            Dim i As Integer
            For i = 0 To UBound(YzPmd)
                AddItem(QGps, YzPmd(i).Name, YzPmd(i).X, YzPmd(i).Z)
                AddItem(HGps, YzPmd(i).Name, YzPmd(i).X, YzPmd(i).Z)
                ' DoEvents keeps Excel responsive while many items are added.
                System.Windows.Forms.Application.DoEvents()
            Next

        Else
            QGps.Items.Clear()
            QGps.Items.Clear()
        End If
        If UBound(YzSzd) > 0 Then
            Dim i As Integer
            For i = 0 To UBound(YzSzd)
                AddItem(QDsz, YzSzd(i).Name, YzSzd(i).X, YzSzd(i).Z)
                AddItem(HDsz, YzSzd(i).Name, YzSzd(i).X, YzSzd(i).Z)
                System.Windows.Forms.Application.DoEvents()

            Next

        Else
            QDsz.Items.Clear()
            HDsz.Items.Clear()
        End If
        Return 1

ErrHandler:

        Return 0
    End Function

    '计算工作表
    Private Sub ButtonCalcWorks_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonCalcWorks.Click, ButtonCalcWorks2.Click
        ' Does nothing until ButtonNewModel has set xlApp; screen updating is off while the sheets
        ' are recalculated.
        If Not xlApp Is Nothing Then
            xlApp.ScreenUpdating = False
            '检查初始是否注册
            USBDriverIs = FunFindDriverAppLoad()
            If USBDriverIs <> "NoFile" And USBDriverIs <> "NoDrv" Then
                RegRightCode = ModIniFile.ReadINI("Lic", "Code", "", USBDriverIs & "\RoadWorks.Lic")
                MachineNumber = GetDiskNumber(USBDriverIs)
            Else
                MachineNumber = 24781410
            End If
            ' Registration is re-read before every calculation, the same way as in ButtonNewModel.
            If IsReged() = 0 Then
                Exit Sub
            Else
                ' FunTxsj runs before FunWriteB1, in that order.
                Call gaocheng.FunTxsj()
                Call PMmodule.FunWriteB1()
            End If

            ' Returns the user to the sheet named in ActiveSheetName after the calculation
            ' switched sheets.
            xlSheet = xlBook.Worksheets(ActiveSheetName)
            xlSheet.Activate()
            xlApp.ScreenUpdating = True
        Else
        End If

    End Sub

    Private Sub ButtonPrj_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonPrj.Click
        Dim setfrm As Form2 = New Form2
        setfrm.ShowDialog()
    End Sub


    Private Sub ButtonSaveDxd_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSaveDxd.Click
        FunSaveYZD()
    End Sub

    Private Sub QDsz_SelectionChanged(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles QDsz.SelectionChanged
        ' Level points are paired by index: the end list mirrors the start choice, position 3
        ' writes the start point, and the explicit call writes the end point through position 4.
        HDsz.SelectedItemIndex = QDsz.SelectedItemIndex
        Call funSetKzd(3)
        HDsz_SelectionChanged(sender, e)
    End Sub


    Private Sub HDsz_SelectionChanged(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles HDsz.SelectionChanged
        Call funSetKzd(4)
    End Sub

    ''' <summary>
    ''' Writes the selected point into "数据输入": 3 puts the start level point's name and elevation
    ''' into E5/E6, 4 puts the end one into F5/F6, 1 puts the start plane point's name into A6 and
    ''' X/Y/Z into B4:B6, and 2 puts the end one into C6 and D4:D6. Other values write nothing and
    ''' return 1. An invalid index, e.g. -1 when nothing is selected, raises an error and returns 0.
    ''' </summary>
    Public Function funSetKzd(ByVal postion As Integer) As Integer
        On Error GoTo ErrHandler
        xlSheet = xlBook.Worksheets("数据输入")
        With xlSheet
            If postion = 3 Then
                .Range("E5").Value = YzSzd(QDsz.SelectedItemIndex).Name
                .Range("E6").Value = YzSzd(QDsz.SelectedItemIndex).Z
            ElseIf postion = 4 Then
                .Range("F5").Value = YzSzd(HDsz.SelectedItemIndex).Name
                .Range("F6").Value = YzSzd(HDsz.SelectedItemIndex).Z
            ElseIf postion = 1 Then
                .Range("A6").Value = YzPmd(QGps.SelectedItemIndex).Name
                .Range("B4").Value = YzPmd(QGps.SelectedItemIndex).X
                .Range("B5").Value = YzPmd(QGps.SelectedItemIndex).Y
                .Range("B6").Value = YzPmd(QGps.SelectedItemIndex).Z
            ElseIf postion = 2 Then
                .Range("C6").Value = YzPmd(HGps.SelectedItemIndex).Name
                .Range("D4").Value = YzPmd(HGps.SelectedItemIndex).X
                .Range("D5").Value = YzPmd(HGps.SelectedItemIndex).Y
                .Range("D6").Value = YzPmd(HGps.SelectedItemIndex).Z
            End If
           
        End With

        Return 1
ErrHandler:
        Return 0
    End Function

    Private Sub ButtonSet_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSet.Click
        Dim setfrm As Form4 = New Form4
        setfrm.ShowDialog()
    End Sub


    Private Sub QGps_SelectionChanged(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles QGps.SelectionChanged
        ' The end point is the next item, or the previous one when the last item is picked: with 5
        ' items, picking 1 selects 2, and picking 4 selects 3. With a single item the end index
        ' becomes -1.
        If QGps.SelectedItemIndex = QGps.Items.Count - 1 Then
            HGps.SelectedItemIndex = QGps.SelectedItemIndex - 1
        Else
            HGps.SelectedItemIndex = QGps.SelectedItemIndex + 1
        End If
        Call funSetKzd(1)

        HGps_SelectionChanged(sender, e)
    End Sub

    Private Sub HGps_SelectionChanged(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles HGps.SelectionChanged
        Call funSetKzd(2)
    End Sub

    Private Sub ButtonAbout_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonAbout.Click
        Dim abt As Form5 = New Form5
        abt.ShowDialog()

    End Sub

    Private Sub ButtonSaveZM_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSaveZM.Click
        ' FunSaveZM returning 0 is reported as too few points, needing at least 3 grade-change
        ' points (one vertical curve).
        If FunSaveZM() = 0 Then MsgBox("纵断面数据保存失败，至少需要1个竖曲线数据（3个变坡点数据）", , "提示")

    End Sub

    Private Sub ButtonCalcXYZ_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonCalcXYZ.Click
        xlApp.ScreenUpdating = False
        ZdmModule.CalcSJz()
        xlApp.ScreenUpdating = True
    End Sub

    ''' <summary>
    ''' entry = 0 is the background call: it waits 10 s, re-reads registration and calls IsReged,
    ''' discarding its result, and stays silent when no update exists. Any other entry value comes
    ''' from HelpUpdate: it checks at once and reports when the version is current. Any error ends
    ''' the sub silently through the empty handler.
    ''' </summary>
    Private Sub CkeckNewVer(Optional ByVal entry As Long = 0)
        On Error GoTo ErrHandler
        Dim strHtml As String
        If entry = 0 Then
            System.Threading.Thread.Sleep(10000)
            strHtml = FunGetWeb("http://www.updates.example/blog/blogview.asp?logID=86")
            USBDriverIs = FunFindDriverAppLoad()
            If USBDriverIs <> "NoFile" And USBDriverIs <> "NoDrv" Then
                RegRightCode = ModIniFile.ReadINI("Lic", "Code", "", USBDriverIs & "\RoadWorks.Lic")
                MachineNumber = GetDiskNumber(USBDriverIs)
            Else
                MachineNumber = 24781410
            End If
            IsReged()
        Else
            strHtml = FunGetWeb("http://www.updates.example/blog/blogview.asp?logID=86")
        End If


        ' IndexOf is 0-based and Mid is 1-based, so the start IndexOf+7 lands 6 characters after
        ' the "b". This skips "build" plus one separator: "build:12345" yields "12345". Val then
        ' compares that number with the add-in's revision.
        If Val(Mid(strHtml, strHtml.IndexOf("build") + 7, 5)) > My.Application.Info.Version.Revision Then
            ' The home button image changes to signal the update; it is bound to the help page
            ' handler.
            ButtonHome.Image = My.Resources.homenew
            If MsgBox("测量内业小宝软件有新更新，是否确定去官网查看，手动下载！", vbYesNo, "新更新提示") = MsgBoxResult.Yes Then GoWeb("index")
        Else
            If entry <> 0 Then MsgBox("当前版本已经是最新版本！", , "新更新提示")
        End If
        Exit Sub
ErrHandler:

    End Sub

    Private Sub ButtonReg_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonReg.Click
        Dim abt As Form6 = New Form6
        abt.ShowDialog()
    End Sub

    Private Sub ButtonSavePM_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSavePM.Click
        ' Yes recalculates every element's start values from the first row before saving; No saves
        ' the rows exactly as entered.
        If MsgBox("是否重新计算平曲线要素起点桩号和起点方位角和起点坐标等要素?" & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "【是】  将重新计算要素再保存平曲线要素，适用于顺接线路" & Chr(13) & Chr(10) & "【否】  将不重新计算要素直接保存平曲线要素，适用于非顺接线路，自己已经完整输入了每一个线元完整要素。", vbYesNo, "重新计算平曲线要素") = MsgBoxResult.Yes Then
            ButtonCalcPqxKey_Click(sender, e)
        End If
        FunSavePM()

    End Sub

    ''' <summary>
    ''' Walks the "已知数据" sheet from row 4 down while column K (length) is filled, reading the start
    ''' and end radii from L and M. Row 4 takes its start station, azimuth, X and Y from G:J as
    ''' given. Each later row's start station is the previous start plus the previous length, e.g.
    ''' G4=1000 and K4=250 give G5=1250. Its azimuth and coordinates come from FunPMZS on the
    ''' previous element at that station and are written back to G:J.
    ''' </summary>
    Private Sub ButtonCalcPqxKey_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonCalcPqxKey.Click
        Dim pmxy() As DataLinePer
        On Error GoTo ErrHandler
        xlApp.ScreenUpdating = False
        xlSheet = xlBook.Worksheets("已知数据")
        With xlSheet
            Dim xyz As DataXYZW
            Dim i As Integer = 0
            ' The array gets its first slot before the loop, so it exists even when K4 is empty.
            ReDim Preserve pmxy(i)
            Do Until Len(.Range("K" & i + 4).Value) = 0


                ReDim Preserve pmxy(i)
                pmxy(i).Length = Val(.Range("K" & i + 4).Value)
                pmxy(i).QdR = Val(.Range("L" & i + 4).Value)
                pmxy(i).ZdR = Val(.Range("M" & i + 4).Value)
                If i > 0 Then
                    pmxy(i).Qdzh = pmxy(i - 1).Qdzh + pmxy(i - 1).Length
                    xyz = FunPMZS(pmxy(i - 1), pmxy(i).Qdzh, 0, 90)
                    pmxy(i).QdW = DMS(xyz.W)
                    pmxy(i).QdX = xyz.X
                    pmxy(i).QdY = xyz.Y
                    .Range("G" & i + 4).Value = pmxy(i).Qdzh
                    .Range("H" & i + 4).Value = pmxy(i).QdW
                    .Range("I" & i + 4).Value = pmxy(i).QdX
                    .Range("J" & i + 4).Value = pmxy(i).QdY

                Else
                    pmxy(i).Qdzh = Val(.Range("G" & i + 4).Value)
                    pmxy(i).QdW = Val(.Range("H" & i + 4).Value)
                    pmxy(i).QdX = Val(.Range("I" & i + 4).Value)
                    pmxy(i).QdY = Val(.Range("J" & i + 4).Value)
                End If

                ' The degrees returned by DEG are divided by 180/π to store the azimuth in
                ' radians.
                pmxy(i).QdW2 = DEG(pmxy(i).QdW) / (180 / Math.PI)

                ' Q records the curve direction before the radii are altered: 0 when both radii
                ' are zero, -1 if either radius is negative, and 1 otherwise.
                If pmxy(i).QdR = 0 And pmxy(i).ZdR = 0 Then
                    pmxy(i).Q = 0
                Else
                    If pmxy(i).QdR < 0 Or pmxy(i).ZdR < 0 Then
                        pmxy(i).Q = -1
                    Else
                        pmxy(i).Q = 1
                    End If
                End If
                ' A zero radius is stored as 1.0E+45, an effectively unbounded radius, for the
                ' next row's FunPMZS call.
                If pmxy(i).QdR = 0 Then pmxy(i).QdR = 1.0E+45
                If pmxy(i).ZdR = 0 Then pmxy(i).ZdR = 1.0E+45
                i = i + 1
            Loop
        End With
        xlApp.ScreenUpdating = True
        Exit Sub
ErrHandler:
        xlApp.ScreenUpdating = True
        MsgBox("1.请检查是否第一个线元要素未提供完整" & Chr(13) & Chr(10) & "2.检查是否有长度等于0或者长度小于0的线元", , "提示")
        Err.Clear()
    End Sub

    Private Sub ButtonSaveDL_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSaveDL.Click
        FunSaveDL()

    End Sub

    Private Sub ButtonSaveSheets_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSaveSheets.Click
        xlApp.ScreenUpdating = False
        ' Screen updating stays off while SaveSheets writes the sheets listed in SaveSheetsName.
        SaveSheets(SaveSheetsName)
        xlApp.ScreenUpdating = True
    End Sub

    Private Sub ButtonCalcObject_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonCalcObject.Click
        ' With an alignment loaded the form opens on its Title2 page, otherwise on Title1, before
        ' it is shown.
        If booPmpath Then
            FrmObject.title1_Click(FrmObject.Title2, e)
        Else
            FrmObject.title1_Click(FrmObject.Title1, e)
        End If
        FrmObject.ShowDialog()

    End Sub

    Private Sub ButtonChoiceSheets_Click(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonChoiceSheets.Click
        FormChoiceSave.ShowDialog()

    End Sub

    ''' <summary>
    ''' Both the help entry and the home button open the help page.
    ''' </summary>
    Private Sub HelpBook_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles HelpBook.Click, ButtonHome.Click
        GoWeb("help")
    End Sub

    Private Sub HelpVideo_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles HelpVideo.Click
        GoWeb("index")
    End Sub

    Private Sub HelpSelveria_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles HelpSelveria.Click
        GoWeb("selveria")
    End Sub

    Private Sub HelpQQgroup_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles HelpQQgroup.Click
        GoWeb("qqgroup")
    End Sub


    Private Sub HelpUpdate_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles HelpUpdate.Click
        ' A non-zero entry checks immediately on the UI thread and also reports when the version
        ' is already current.
        CkeckNewVer(1)
    End Sub

    Private Sub ButtonSaveHP_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSaveHP.Click
        FunSaveHPFile()
    End Sub

    Private Sub ButtonSaveJK_Click(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSaveJK.Click
        FunSaveJKFile()
    End Sub
End Class
