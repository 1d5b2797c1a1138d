Imports System.Net

''' <summary>
''' Each test drives the add-in through its ribbon buttons and forms. Answering runs an action and
''' returns the messages it showed. Its extra arguments either handle the form the action opens or
''' answer its dialogs in turn. Excel.Answers queues the paths that the file dialogs return.
''' </summary>
Public Class JobTests
    <Fact>
    Public Sub LoadingTheAddInShowsTheRibbonAndSetsDefaults()
        ' Both values are cleared first, so the asserts below can only pass if Start sets them.
        TcMax = 0 : ActiveSheetName = ""
        Start()
        Dim tab = Ribbon.Tabs.Single()
        Assert.Equal("测量内业小宝", tab.Label)
        Assert.Equal({"功能", "控制点设置", "晨星工作室"}, tab.Groups.Select(Function(g) g.Label).ToArray())
        Assert.Equal(4.8, TcMax)
        Assert.Equal("水准表", ActiveSheetName)
        Assert.False(Ribbon.ButtonOpenPrj.Enabled)
    End Sub

    <Fact>
    Public Sub OpeningATemplateStopsAtTheLicenceCheck()
        Start()
        Excel.Answers.Enqueue(TemplatePath)
        ' The queued path answers the file dialog that the button opens. The licence check ends
        ' the run before anything loads, so both work buttons stay disabled.
        Dim shown = Answering(Sub() Ribbon.ButtonNewModel.PerformClick())
        Assert.Contains(shown, Function(m) m.Contains("请注册之后体验正版"))
        Assert.False(Ribbon.ButtonOpenPrj.Enabled)
        Assert.False(Ribbon.ButtonCalcWorks.Enabled)
        ' The update check the click started sleeps 10 s, then runs IsReged; let it end before
        ' other tests set up a registered run.
        Threading.Thread.Sleep(12000)
    End Sub

    <Fact>
    Public Sub OpeningAProjectLoadsItsFilesAndFillsTheControlPoints()
        OpenProject()
        Dim lines = CloseLoadingWindow()
        Assert.Contains("载入导线点成功", lines)
        Assert.Contains("读取配置文件内容成功", lines)
        ' In the written .Dxd, BM1 has zero plane coordinates, so the plane list offers only K1,
        ' K2 and the 不计算 entry, while QDsz holds four entries.
        Assert.Equal({"K1", "K2", "不计算"}, Ribbon.QGps.Items.Select(Function(i) i.Label).ToArray())
        Assert.Equal(4, Ribbon.QDsz.Items.Count)
        Assert.True(Ribbon.ButtonCalcXYZ.Enabled)
        ' Each of the five path flags is set once its file, named in the .Prj, has loaded.
        Assert.True(booPmpath And booZmpath And booDLpath And booHPpath And booJKpath)
        ' TP comes from the VarTitle key of the .cfg that WriteProject names in the .Prj.
        Assert.Equal("TP", VarTitle)
        Assert.EndsWith(" - 控制点设置", Ribbon.Group2.Label)
    End Sub

    <Fact>
    Public Sub PickingControlPointsWritesThemToTheInputSheet()
        OpenProject()
        CloseLoadingWindow()
        ' Index 0 picks K1 as the station, and K2 fills the backsight columns. Index 2 of QDsz
        ' puts BM1 and its 12.5 elevation into both benchmark columns, as the asserts read back.
        Ribbon.QGps.PerformSelect(0)
        Ribbon.QDsz.PerformSelect(2)
        Dim s = Sheet("数据输入")
        Assert.Equal({"K1", 1000.0, 2000.0, 10.0, "K2", 1100.0}, {s.Range("A6").Value, s.Range("B4").Value, s.Range("B5").Value, s.Range("B6").Value, s.Range("C6").Value, s.Range("D4").Value})
        Assert.Equal({"BM1", 12.5, "BM1", 12.5}, {s.Range("E5").Value, s.Range("E6").Value, s.Range("F5").Value, s.Range("F6").Value})
    End Sub

    <Fact>
    Public Sub ComputingRecordsFillsTheLevellingAndSettingOutSheets()
        OpenTemplate()
        ' Fill takes pairs of cell and value: BM1 at 10 to BM2 at 10.2, station K1 at (1000, 2000,
        ' 10) and backsight K2 at (1100, 2100, 11).
        Fill("数据输入", "E5", "BM1", "E6", 10, "F5", "BM2", "F6", 10.2, "A6", "K1", "B4", 1000, "B5", 2000, "B6", 10, "C6", "K2", "D4", 1100, "D5", 2100, "D6", 11)
        ' Thirteen points go into rows 8 to 20: stations 0 to 120 by 10, each 2 m to the left,
        ' with x running from 1010 to 1022.
        For i = 0 To 12
            Fill("数据输入", "A" & i + 8, CStr(i * 10), "B" & i + 8, "-2", "C" & i + 8, 1010 + i, "D" & i + 8, 2005, "E" & i + 8, 10.5)
        Next
        ' Unregistered, the button computes nothing.
        Ribbon.ButtonCalcWorks.PerformClick()
        Assert.Null(Sheet("水准表").Range("A5").Value)
        ' With WhosYourDaddy at 0, the same calls go on to compute.
        WhosYourDaddy = 0
        ' The station named 不计算 turns off both record sheets.
        Fill("数据输入", "A6", "不计算")
        PMmodule.FunWriteB1()
        Assert.Null(Sheet("放线记录表").Range("N3").Value)
        Fill("数据输入", "A6", "K1")
        ' FunTxsj returns 1 when it has written the levelling table, and 0 when it fails, as the
        ' last part of this test shows.
        Assert.Equal(1, gaocheng.FunTxsj())
        PMmodule.FunWriteB1()
        Dim level = Sheet("水准表")
        Assert.Equal("BM1", level.Range("A5").Value)
        ' The -2 from column B is written into the levelling sheet as the side text 左2米.
        Assert.Equal("左2米", level.Range("I6").Value)
        ' The last filled row of column A is the closing row, and its elevation must be BM2's
        ' 10.2.
        Assert.Equal(10.2, level.Range("G" & level.Range("A1048576").End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row).Value)
        ' From K1 (1000, 2000) to K2 (1100, 2100), dx = dy = 100, so S = 100√2 = 141.421 and the
        ' azimuth is 45°.
        Assert.Equal("S = 141.421  米", Sheet("放线记录表").Range("N3").Value)
        Assert.Equal("ɑ = 45°00′00.00″", Sheet("放线记录表").Range("N4").Value)
        ' Row 20 holds the thirteenth point, whose x was 1010 + 12 = 1022.
        Assert.Equal(1022.0, Sheet("平面位置检测表").Range("C20").Value)
        ' An error while the input is read leaves 水准表 unwritten and the run reports failure.
        OpenTemplate()
        Fill("数据输入", "E5", "BM1", "E6", 10, "F5", "BM2", "F6", 10.2, "A8", "1", "E8", 10.5)
        Sheet("数据输入").Range("E8").AddComment("9999999999")
        ' Exactly one message is shown, and FunTxsj returns 0.
        Assert.Single(Answering(Sub() Assert.Equal(0, gaocheng.FunTxsj())))
        Assert.Null(Sheet("水准表").Range("A5").Value)
    End Sub

    <Fact>
    Public Sub ComputingCoordinatesFillsPositionElevationCrossfallAndWidth()
        OpenProject()
        CloseLoadingWindow()
        Fill("数据输入", "A8", "50", "A9", "50", "B9", "5")
        Ribbon.ButtonCalcXYZ.PerformClick()
        Dim s = Sheet("数据输入")
        Assert.Equal(1035.355, CDbl(s.Range("C8").Value), 3)
        Assert.Equal(2035.355, CDbl(s.Range("D8").Value), 3)
        Assert.Equal(10.8875, CDbl(s.Range("G8").Value), 6)
        Assert.Null(s.Range("H8").Value)
        Assert.Equal({3.0, 4.5}, {s.Range("H9").Value, s.Range("I9").Value})
    End Sub

    ''' <summary>结构物计算 with the given boxes set, then 计算.</summary>
    Private Shared Function CalcStructure(x As String, code As String) As List(Of String)
        ' The handler receives the Form8 that the button opens. X, Y and W are set only when x is
        ' given, and a station code only when code is given; otherwise those boxes keep what they
        ' held.
        Return Answering(Sub() Ribbon.ButtonCalcObject.PerformClick(),
            CType(Sub(f As Form)
                      Dim form8 = CType(f, Form8)
                      If x IsNot Nothing Then form8.TextX.Text = x : form8.TextY.Text = "2000" : form8.TextW.Text = "0"
                      If code IsNot Nothing Then form8.CoBZh.Text = code
                      ' The four offsets bound the nine points: -5 and 5 across the line, and -3
                      ' and 3 along it.
                      form8.TextD1.Text = "-5" : form8.TextD2.Text = "5" : form8.TextD3.Text = "-3" : form8.TextD4.Text = "3"
                      Try
                          form8.ButtonCalc.PerformClick()
                      Catch
                          form8.Hide() ' a failed calculation leaves the form open; the checks report it
                      End Try
                  End Sub, Action(Of Form)))
    End Function

    <Fact>
    Public Sub ComputingAStructureWritesItsNinePoints()
        OpenTemplate()
        CalcStructure("1000", Nothing)
        Dim s = Sheet("数据输入")
        ' With W = 0 the line runs along x, so point ⒈ sits at 1000 - 3 and 2000 - 5, and point ⒌
        ' in row 12 is the centre itself.
        Assert.Equal({"⒈", 997.0, 1995.0}, {s.Range("A8").Value, s.Range("C8").Value, s.Range("D8").Value})
        Assert.Equal({"⒌", 1000.0, 2000.0}, {s.Range("A12").Value, s.Range("C12").Value, s.Range("D12").Value})
        OpenProject()
        CloseLoadingWindow()
        CalcStructure(Nothing, "50")
        ' A station of 50 on the project's 45° line from (1000, 2000) puts the centre at 1000 +
        ' 50·cos 45° = 1035.355.
        Assert.Equal("K0+050.000", Sheet("数据输入").Range("B2").Value)
        Assert.Equal(1035.355, CDbl(Sheet("数据输入").Range("C12").Value), 3)
        ' An empty station reads as 0, as any text that is not a number does.
        CalcStructure(Nothing, "")
        Assert.Equal(1000.0, CDbl(Sheet("数据输入").Range("C12").Value), 3)
    End Sub

    <Fact>
    Public Sub StructureDataIsSavedAndReadBack()
        OpenTemplate()
        Dim path = TempFile(".Sub")
        Dim read As String() = Nothing
        Dim shown = Answering(Sub() Ribbon.ButtonCalcObject.PerformClick(),
            CType(Sub(f As Form)
                      Dim form8 = CType(f, Form8)
                      form8.TextX.Text = "1000" : form8.TextY.Text = "2000" : form8.TextW.Text = "30"
                      form8.TextD1.Text = "-5" : form8.TextD2.Text = "5" : form8.TextD3.Text = "-3" : form8.TextD4.Text = "3"
                      form8.Textinfo.Text = "8#盖梁"
                      Excel.Answers.Enqueue(path)
                      ' Each file button takes its path from the queue. The boxes are cleared
                      ' before opening, so the asserts can only see values that the file put back.
                      form8.TSButtionSaveNoadd.PerformClick()
                      form8.TextX.Text = "" : form8.TextD1.Text = "" : form8.Textinfo.Text = ""
                      Excel.Answers.Enqueue(path)
                      form8.TSButtionOpen.PerformClick()
                      form8.CoBZh.SelectedIndex = 0
                      read = {form8.TextX.Text, form8.TextW.Text, form8.TextD1.Text, form8.Textinfo.Text, form8.CoBZh.Items(1)}
                      form8.Hide()
                  End Sub, Action(Of Form)))
        Assert.Contains(shown, Function(m) m.Contains("结构物数据文件保存成功"))
        Assert.Equal({"1000", "30", "-5", "8#盖梁", "清除数据"}, read)
    End Sub

    <Fact>
    Public Sub CompletingAlignmentElementsChainsThemFromRow4()
        OpenTemplate()
        Fill("已知数据", "G4", 0, "H4", 0, "I4", 0, "J4", 0, "K4", 100, "K5", 157.0796327, "L5", 100, "M5", 100, "K6", 50)
        Ribbon.ButtonCalcPqxKey.PerformClick()
        Dim s = Sheet("已知数据")
        ' Row 4 is a 100 m straight at azimuth 0 from (0, 0), so row 5 starts at station 100 with
        ' x = 100. Row 5 is a quarter circle of radius 100, of length 50π ≈ 157.0796327, turning
        ' right by 90°. Row 6 therefore starts at station 257.0796327, at azimuth 90 and at (200,
        ' 100).
        Assert.Equal({100.0, 0.0, 100.0, 0.0}, {"G5", "H5", "I5", "J5"}.Select(Function(cell) Math.Round(CDbl(s.Range(cell).Value), 6)))
        Assert.Equal(257.0796327, CDbl(s.Range("G6").Value), 6)
        Assert.Equal(90.0, CDbl(s.Range("H6").Value), 6)
        Assert.Equal(200.0, CDbl(s.Range("I6").Value), 3)
        Assert.Equal(100.0, CDbl(s.Range("J6").Value), 3)
        ' An azimuth too large to convert: the message, and Excel's display is turned back on.
        Fill("已知数据", "H4", "1E+30")
        Assert.Single(Answering(Sub() Ribbon.ButtonCalcPqxKey.PerformClick()))
        Assert.True(Excel.ScreenUpdating)
    End Sub

    <Fact>
    Public Sub ExportingSheetsSavesThemAsValuesInANewWorkbook()
        OpenTemplate()
        Dim template = xlBook
        Fill("水准表", "A5", "BM1", "B5", 1.234)
        Dim path = TempFile(".xlsx")
        Excel.Answers.Enqueue(path)
        Ribbon.ButtonSaveSheets.PerformClick()
        ' The export leaves xlBook on the template rather than moving it to the new workbook.
        Assert.Same(template, xlBook)
        Dim saved = Excel.Workbooks.Open(path)
        ' The new workbook holds the three record sheets in this order, with values such as the
        ' one typed into 水准表.
        Assert.Equal({"水准表", "放线记录表", "平面位置检测表"}, Enumerable.Range(1, saved.Worksheets.Count).Select(Function(i) saved.Worksheets(i).Name).ToArray())
        Assert.Equal(1.234, saved.Worksheets("水准表").Range("B5").Value)
    End Sub

    <Fact>
    Public Sub ChoosingSheetsExportsTheTickedOnesAndAsksForOne()
        OpenTemplate()
        Dim path = TempFile(".xlsx")
        Dim shown = Answering(Sub() Ribbon.ButtonChoiceSheets.PerformClick(),
            CType(Sub(f As Form)
                      Dim form1 = CType(f, Form1)
                      ' The first OK, with nothing ticked, only shows the warning and keeps the
                      ' form open, so the second OK can export the ticked sheet.
                      form1.ButtonOK.PerformClick()
                      form1.LBSheets.SetItemChecked(form1.LBSheets.Items.IndexOf("已知数据"), True)
                      Excel.Answers.Enqueue(path)
                      form1.ButtonOK.PerformClick()
                  End Sub, Action(Of Form)))
        Assert.Equal({"请选择至少一个需要保存的工作表！"}, shown)
        Assert.Equal("已知数据", Excel.Workbooks.Open(path).Worksheets(1).Name)
    End Sub

    ''' <summary>Clicks a save button with the file answered; returns the messages shown.</summary>
    Private Shared Function Save(button As Microsoft.Office.Tools.Ribbon.RibbonButton, path As String, ParamArray answers() As Object) As List(Of String)
        Excel.Answers.Enqueue(path)
        Return Answering(Sub() button.PerformClick(), answers)
    End Function

    <Fact>
    Public Sub SavingControlPointsWritesADxdFile()
        OpenTemplate()
        Fill("已知数据", "A4", "K1", "B4", 1000, "C4", 2000, "D4", 10, "A5", "BM1", "D5", 12)
        ' strDxdPath is set because FunOpenYZD reads the file back from that path.
        strDxdPath = TempFile(".Dxd")
        Assert.Contains("导线点文件保存成功", Save(Ribbon.ButtonSaveDxd, strDxdPath).Single())
        Assert.Equal(1, FunOpenYZD())
        ' Loading adds 不计算 after the points, and BM1, which has no plane coordinates, is left out
        ' of YzPmd.
        Assert.Equal({"K1", "BM1", "不计算"}, YzKzd.Select(Function(p) p.Name).ToArray())
        Assert.Equal({"K1", "不计算"}, YzPmd.Select(Function(p) p.Name).ToArray())
        Fill("已知数据", "A4:D5", Nothing)
        ' Saving the emptied rows rewrites the file, so K1 is gone from it.
        Save(Ribbon.ButtonSaveDxd, strDxdPath)
        Assert.DoesNotContain("K1", IO.File.ReadAllText(strDxdPath))
    End Sub

    <Fact>
    Public Sub SavingTheHorizontalAlignmentRecomputesAndWritesAPmFile()
        OpenTemplate()
        ' Row 4 is a 100 m straight from (0, 0) at azimuth 90. Row 5 is a 50 m arc whose radius is
        ' -200.
        Fill("已知数据", "G4", 0, "H4", 90, "I4", 0, "J4", 0, "K4", 100, "K5", 50, "L5", -200)
        strPmpath = TempFile(".PM")
        ' DialogResult.Yes answers the question that the save asks.
        Dim shown = Save(Ribbon.ButtonSavePM, strPmpath, DialogResult.Yes)
        Assert.Contains("平曲线文件保存成功", shown.Last())
        Assert.Equal(1, FunOpenPM())
        ' Running 100 m at 90° from (0, 0) ends at x 0, y 100, so element 1 starts there at
        ' station 100. The negative radius reads back as Q = -1.
        Assert.Equal({100.0, 90.0, 0.0, 100.0, -1}, {PlanPM(1).Qdzh, PlanPM(1).QdW, Math.Round(PlanPM(1).QdX, 6), PlanPM(1).QdY, PlanPM(1).Q})
    End Sub

    <Fact>
    Public Sub SavingTheVerticalProfileWritesAZmFileAndNeedsThreePoints()
        OpenTemplate()
        Fill("已知数据", "N4", "0", "O4", 10, "N5", "50", "O5", 11, "P5", 1000)
        ' Two profile points are refused; the third row is needed.
        Assert.Contains("纵断面数据保存失败", Answering(Sub() Ribbon.ButtonSaveZM.PerformClick()).Single())
        Fill("已知数据", "N6", "100", "O6", 10.5)
        strZmpath = TempFile(".ZM")
        Assert.Contains("纵断面文件保存成功", Save(Ribbon.ButtonSaveZM, strZmpath).Single())
        Assert.Equal(1, FunOpenZM())
        ' The grades +0.02 and -0.01 differ by 0.03, so with R = 1000 the tangent length is 1000 ×
        ' 0.03 / 2 = 15, and the curve runs from 35 to 65.
        Assert.Equal({35.0, 65.0, 1000.0}, {PlanZM(0).Qdzh, PlanZM(0).Zdzh, PlanZM(0).Rz})
    End Sub

    <Fact>
    Public Sub SavingChainBreaksWritesADlFile()
        OpenTemplate()
        Fill("已知数据", "Q4", 1000, "R4", 50, "Q5", 2000, "R5", -30)
        strDLpath = TempFile(".DL")
        Assert.Contains("断链文件保存成功", Save(Ribbon.ButtonSaveDL, strDLpath).Single())
        ' The +50 break at 1000 and the -30 break at 2000 add up, so 2100 becomes 2100 + 50 - 30 =
        ' 2120.
        Assert.Equal(2120.0, XyCalc.AddDL(2100))
        Assert.Equal(1, FunOpenDL())
        ' The breaks end at 1000 + 50 = 1050 and 2000 - 30 = 1970, and the second carries the
        ' running total 50 - 30 = 20.
        Assert.Equal({1050.0, 1970.0, 20.0}, {PlanDL(0).Zdzh, PlanDL(1).Zdzh, PlanDL(1).L2})
        ' With the rows emptied after a load, no loaded break is written again.
        Fill("已知数据", "Q4:R5", Nothing)
        Save(Ribbon.ButtonSaveDL, strDLpath)
        Assert.DoesNotContain("1000,50", IO.File.ReadAllText(strDLpath))
    End Sub

    <Fact>
    Public Sub SavingCrossfallWritesAnHpFile()
        OpenTemplate()
        ' Rows 4 and 5 read back as one record, whose end station keeps the text *100 and whose
        ' end left value is row 5's -4.
        Fill("已知数据", "S4", "0", "T4", -2, "U4", 2, "S5", "*100", "T5", -4, "U5", 4)
        Dim path = TempFile(".HP")
        Assert.Contains("横坡超高文件保存成功", Save(Ribbon.ButtonSaveHP, path).Single())
        Assert.Equal(1, caclHp.FunOpenHPFile(path))
        Assert.Equal({"0", "*100", "-4"}, {PlanHP(0).ZHAstr, PlanHP(0).ZHBstr, CStr(PlanHP(0).NumLB)})
    End Sub

    <Fact>
    Public Sub SavingWideningWritesAJkFile()
        OpenTemplate()
        Fill("已知数据", "V4", "0", "W4", 3.5, "X4", 3.75, "V5", "100", "W5", 4, "X5", 4.5)
        Dim path = TempFile(".JK")
        Assert.Contains("宽度加宽文件保存成功", Save(Ribbon.ButtonSaveJK, path).Single())
        Assert.Equal(1, caclHp.FunOpenJKFile(path))
        ' The JK record likewise spans rows 4 and 5, with column X giving the right widths 3.75
        ' and 4.5.
        Assert.Equal({0.0, 100.0, 3.75, 4.5}, {PlanJK(0).ZhA, PlanJK(0).ZhB, PlanJK(0).NumRA, PlanJK(0).NumRB})
    End Sub

    <Fact>
    Public Sub EditingAProjectWritesThePrjThatOpeningReads()
        OpenTemplate()
        Dim dxd = TempFile(".Dxd"), pm = TempFile(".PM"), prj = TempFile(".Prj")
        Dim shown = Answering(Sub() Ribbon.ButtonPrj.PerformClick(),
            CType(Sub(f As Form)
                      Dim form2 = CType(f, Form2)
                      ' The .Dxd path is typed in and the .PM path comes through its file button.
                      ' No ZM path is set, and it reads back as empty.
                      form2.TextDxd.Text = dxd
                      Excel.Answers.Enqueue(pm)
                      form2.ButtonPM.PerformClick()
                      Excel.Answers.Enqueue(prj)
                      form2.ButtonSave.PerformClick()
                  End Sub, Action(Of Form)))
        Assert.Contains("项目文件保存成功", shown.Single())
        Assert.Equal(1, funOpenPrj(prj))
        Assert.Equal({dxd, pm, ""}, {strDxdPath, strPmpath, strZmpath})
    End Sub

    <Fact>
    Public Sub SettingsApplyAndSaveAsACfgThatLoadsBack()
        Start()
        Dim cfg = TempFile(".cfg")
        Answering(Sub() Ribbon.ButtonSet.PerformClick(),
            CType(Sub(f As Form)
                      Dim form4 = CType(f, Form4)
                      form4.TextTcMax.Text = "4.5"
                      form4.CheckShowMeters.Checked = False
                      ' Index 1 of ComboHPmode gives mode 3, as the assert below reads.
                      form4.ComboHPmode.SelectedIndex = 1
                      Excel.Answers.Enqueue(cfg)
                      Try
                          form4.ButtonSave.PerformClick()
                      Catch
                          form4.Close() ' a failed save leaves the form open; the checks below report it
                      End Try
                  End Sub, Action(Of Form)))
        Assert.Equal({4.5, 3.0}, {TcMax, CDbl(HPmode)})
        Assert.False(ShowMeters)
        gaocheng.FunCjcs()
        Assert.Equal(1, funOpenCfg(cfg))
        Assert.Equal(4.5, TcMax)
        Assert.False(ShowMeters)
        Assert.Equal("水准表", ActiveSheetName)
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersion()
        Start()
        Dim text As String = Nothing
        Answering(Sub() Ribbon.ButtonAbout.PerformClick(),
            CType(Sub(f As Form)
                      Dim form5 = CType(f, Form5)
                      text = form5.LabelName.Text & " " & form5.LabelVersion.Text
                      form5.ButtonOK.PerformClick()
                  End Sub, Action(Of Form)))
        Assert.Equal("测量内业小宝 版本 2.0.0.0", text)
    End Sub

    <Fact>
    Public Sub RegisteringWithoutAKeyDriveWritesNothingAndAWrongCodeIsRefused()
        Start()
        Dim machine As String = Nothing
        Dim shown = Answering(Sub() Ribbon.ButtonReg.PerformClick(),
            CType(Sub(f As Form)
                      Dim form6 = CType(f, Form6)
                      machine = form6.TextMachine.Text
                      form6.TextCode.Text = "0123456789ABCDEF"
                      form6.ButtonReg.PerformClick()
                      form6.Close()
                  End Sub, Action(Of Form)))
        Assert.Equal("24781410", machine)
        Assert.Contains("未找到解密狗", shown.Single())
        RegRightCode = "0123456789ABCDEF"
        Assert.Equal(0, IsReged())
        Assert.True(WhosYourDaddy > 0)
    End Sub

    <Fact>
    Public Sub HelpItemsOpenTheBrowserAtTheirPages()
        Start()
        Dim folder = IO.Directory.CreateDirectory(TempFile("")).FullName
        Dim log = IO.Path.Combine(folder, "urls")
        ' A fake xdg-open at the front of PATH appends each address it is given to the log file,
        ' so the test sees what each help item opened without starting a browser.
        IO.File.WriteAllText(IO.Path.Combine(folder, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & log & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & IO.Path.Combine(folder, "xdg-open")).WaitForExit()
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", folder & ":" & path)
        Try
            For Each button In {Ribbon.ButtonHome, Ribbon.HelpVideo, Ribbon.HelpSelveria, Ribbon.HelpQQgroup}
                button.PerformClick()
            Next
            Dim waited = Diagnostics.Stopwatch.StartNew()
            ' The opens finish on their own, so the loop polls until the log has four lines,
            ' giving up after 10 s.
            Do Until IO.File.Exists(log) AndAlso IO.File.ReadAllLines(log).Length = 4 Or waited.ElapsedMilliseconds > 10000
                Threading.Thread.Sleep(100)
            Loop
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
        Dim urls = IO.File.ReadAllLines(log)
        ' The log is sorted because the four opens can finish in any order.
        Array.Sort(urls)
        Assert.Equal({"help", "index", "qqgroup", "selveria"}.Select(Function(p) "http://www.updates.example/" & p & ".html"), urls)
    End Sub

    <Fact>
    Public Sub CheckingForUpdatesReportsANewBuildOrTheLatest()
        Start()
        Dim server As New Sockets.TcpListener(IPAddress.Loopback, 0)
        server.Start()
        Dim requests As New List(Of String)
        ' serve answers one HTTP/1.0 request. It records the request line, skips the headers up to
        ' the blank line, and replies with page. Content-Length uses the string length, which
        ' equals the byte count for this ASCII text.
        Dim serve = Sub(page As String)
                        Using client = server.AcceptTcpClient(), stream = client.GetStream()
                            Dim reader As New IO.StreamReader(stream)
                            requests.Add(reader.ReadLine())
                            Do Until reader.ReadLine() = ""
                            Loop
                            Dim reply = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: " & page.Length & vbCrLf & vbCrLf & page)
                            stream.Write(reply, 0, reply.Length)
                        End Using
                    End Sub
        ' A setting points the update check's address at this machine: a proxy on loopback.
        Dim proxy = WebRequest.DefaultWebProxy
        ' Port 0 gave the listener a free port, and the proxy points the update request at it.
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", CType(server.LocalEndpoint, IPEndPoint).Port)
        Try
            ' Each server task answers one click. Build 00099 counts as newer, and its question is
            ' answered No; build 00000 counts as the latest.
            Dim server1 = Threading.Tasks.Task.Run(Sub() serve("<p>build:00099</p>"))
            Dim newer = Answering(Sub() Ribbon.HelpUpdate.PerformClick(), DialogResult.No)
            server1.Wait()
            Dim server2 = Threading.Tasks.Task.Run(Sub() serve("<p>build:00000</p>"))
            Dim latest = Answering(Sub() Ribbon.HelpUpdate.PerformClick())
            server2.Wait()
            Assert.Contains("有新更新", newer.Single())
            Assert.Contains("已经是最新版本", latest.Single())
            ' Sent through a proxy, the request line carries the full address, so it names the
            ' update page.
            Assert.All(requests, Sub(r) Assert.Contains("www.updates.example/blog/blogview.asp?logID=86", r))
        Finally
            WebRequest.DefaultWebProxy = proxy
            server.Stop()
        End Try
    End Sub
End Class
