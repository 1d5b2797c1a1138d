' Turns a base point, azimuth, two angles and four offsets into up to nine rounded layout
' coordinates, writes them to the "数据输入" worksheet, and previews the selected points as a labelled
' schematic rectangle. The base point comes either from the X/Y/W boxes or, in line mode, from a
' station passed through CalcXY. Title1 and Title2 switch between these modes through
' title1_Click, which sets the shared flag CalcHasSqxModel that ButtonCalc_Click, FunSaveSubData
' and CoBZh_SelectedIndexChanged all read. Parameter sets are saved to and loaded from .Sub files
' with one section per station. SubPath remembers which file CoBZh's items came from, so selecting
' an item reloads its keys.
Imports Excel = Microsoft.Office.Interop.Excel
Public Class Form8
    ''' <summary>
    ''' True only after Title2 was accepted in title1_Click (line mode); then the base point is
    ''' computed from the station in CoBZh instead of being read from TextX/TextY/TextW.
    ''' </summary>
    Dim CalcHasSqxModel As Boolean
    ''' <summary>
    ''' Path of the .Sub file last opened by TSButtionOpen_Click; CoBZh_SelectedIndexChanged reads
    ''' every section from this file, so it must be set before the station list is used.
    ''' </summary>
    Dim SubPath As String
    Dim LastTime As Integer
    ' 屏蔽标题栏的双击
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Message &HA3 with WParam 2 is a double-click on the caption; returning early stops the
        ' base form from maximizing or restoring, while every other message is passed on.
        If m.WParam.ToInt32 = 2 Then
            If m.Msg = &HA3 Then Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub

#Region "有线路计算"
    ''' <summary>
    ''' Builds a 3×3 grid PtXY(0..8) around the base point and writes the subset chosen in CoBOut to
    ''' the worksheet, then hides the form. Index 4 is the base, 1 and 7 lie at D1 and D2 along
    ''' direction W+A, and each of those three rows is shifted by D3 (indices 2, 5, 8) and by D4 (0,
    ''' 3, 6) along the second direction.
    ''' </summary>
    Private Sub ButtonCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCalc.Click
        Dim XYZW As XyCalc.DataXYZW
        Dim iPt As Integer
        Dim PtXY(8) As XyCalc.DataXYZW
        Dim i, xltou As Integer
        Dim angle(1), dl(3) As Double
        ' In line mode, X/Y/W come from CalcXY, so whatever is typed in the three boxes is
        ' ignored.
        If CalcHasSqxModel = False Then
            XYZW.X = Val(TextX.Text)
            XYZW.Y = Val(TextY.Text)
            XYZW.W = Val(TextW.Text)
        Else
            XYZW = CalcXY()
        End If
        ' A blank angle box defaults to 90 degrees, which makes the first offset direction
        ' perpendicular to W.
        If Len(TextA.Text) = 0 Then
            angle(0) = 90
        Else
            angle(0) = Val(TextA.Text)
        End If
        If Len(TextB.Text) = 0 Then
            angle(1) = 90
        Else
            ' The second direction is measured from the first, so B is turned into its supplement;
            ' a blank box gives 90 and a typed 90 also gives 90.
            angle(1) = 180 - Val(TextB.Text)
        End If
        dl(0) = Val(TextD1.Text)
        dl(1) = Val(TextD2.Text)
        dl(2) = Val(TextD3.Text)
        dl(3) = Val(TextD4.Text)
        ' When X and Y are both -1, every output point becomes (-1, -1) and no trigonometry runs.
        If XYZW.X = -1 And XYZW.Y = -1 Then
            For i = 0 To 8
                PtXY(i).X = -1
                PtXY(i).Y = -1
            Next
        Else
            ' Angles are in degrees and converted with PI/180, X uses Cos and Y uses Sin. Example:
            ' base (100, 200), W=0, A blank gives 90, D1=-5: X = 100 + (-5)·cos 90° ≈ 100, Y = 200
            ' + (-5)·sin 90° = 195, so point 1 is (100, 195) after myRound with 3.
            PtXY(1).X = myRound(XYZW.X + dl(0) * Math.Cos(Math.PI * (XYZW.W + angle(0)) / 180), 3)
            PtXY(1).Y = myRound(XYZW.Y + dl(0) * Math.Sin(Math.PI * (XYZW.W + angle(0)) / 180), 3)
            PtXY(4).X = myRound(XYZW.X, 3)
            PtXY(4).Y = myRound(XYZW.Y, 3)
            PtXY(7).X = myRound(XYZW.X + dl(1) * Math.Cos(Math.PI * (XYZW.W + angle(0)) / 180), 3)
            PtXY(7).Y = myRound(XYZW.Y + dl(1) * Math.Sin(Math.PI * (XYZW.W + angle(0)) / 180), 3)
            ' Dividing by Sin(angle(1)) lengthens the slanted step so its perpendicular part
            ' equals D3. Continuing the example with B blank (90) and D3=-2: direction
            ' 0+90+90=180°, so point 2 = (100 + (-2)·(-1), 195) = (102, 195), and D4=2 gives point
            ' 0 = (98, 195).
            PtXY(2).X = myRound(PtXY(1).X + dl(2) / Math.Sin(Math.PI * angle(1) / 180) * Math.Cos(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(2).Y = myRound(PtXY(1).Y + dl(2) / Math.Sin(Math.PI * angle(1) / 180) * Math.Sin(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(5).X = myRound(PtXY(4).X + dl(2) / Math.Sin(Math.PI * angle(1) / 180) * Math.Cos(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(5).Y = myRound(PtXY(4).Y + dl(2) / Math.Sin(Math.PI * angle(1) / 180) * Math.Sin(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(8).X = myRound(PtXY(7).X + dl(2) / Math.Sin(Math.PI * angle(1) / 180) * Math.Cos(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(8).Y = myRound(PtXY(7).Y + dl(2) / Math.Sin(Math.PI * angle(1) / 180) * Math.Sin(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(0).X = myRound(PtXY(1).X + dl(3) / Math.Sin(Math.PI * angle(1) / 180) * Math.Cos(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(0).Y = myRound(PtXY(1).Y + dl(3) / Math.Sin(Math.PI * angle(1) / 180) * Math.Sin(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(3).X = myRound(PtXY(4).X + dl(3) / Math.Sin(Math.PI * angle(1) / 180) * Math.Cos(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(3).Y = myRound(PtXY(4).Y + dl(3) / Math.Sin(Math.PI * angle(1) / 180) * Math.Sin(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(6).X = myRound(PtXY(7).X + dl(3) / Math.Sin(Math.PI * angle(1) / 180) * Math.Cos(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
            PtXY(6).Y = myRound(PtXY(7).Y + dl(3) / Math.Sin(Math.PI * angle(1) / 180) * Math.Sin(Math.PI * (XYZW.W + angle(0) + angle(1)) / 180), 3)
        End If
        '计算坐标完成
        '确定输出数据模式
        xlSheet = xlBook.Worksheets("数据输入")
        ' The sheet must exist in the workbook held in xlBook; the worksheet is activated so that
        ' the written rows are visible.
        xlSheet.Activate()
        With xlSheet

            ' Each base is the character code of the first label; Chr(i + xltou) then gives
            ' consecutive labels down column A. These bases are each one more than StartCode in
            ' DrawStructureRect, so the preview labels match the sheet labels.
            Select Case CobOrder.SelectedIndex
                Case 0
                    xltou = -23887 ' ⒈开始
                Case 1
                    xltou = &H41 'A开始
                Case 2
                    xltou = -23847 '①开始
                Case 3
                    xltou = -23867 '⑴开始
            End Select
            '确定数据开始行
            If ChBAdd.Checked = True Then
                ' Append mode: End(xlUp) from the last sheet row finds the last filled cell in
                ' column A, and writing starts one row below it.
                iPt = .Range("A" & .Rows.Count).End(Excel.XlDirection.xlUp).Row + 1
            Else
                ' Overwrite mode clears columns A–D from row 8 to the last row of the sheet and
                ' always starts at row 8, leaving rows 1–7 untouched.
                .Range("A8:D1048576").ClearContents()
                iPt = 8
            End If

            '将中桩值写入excel文件
            If CalcHasSqxModel Then
                ' A numeric station is written as chainage text, for example 12345.6 formats as
                ' "K12+345.600"; anything else, such as a starred or annotated station, is copied
                ' verbatim. Outside line mode B2 is emptied.
                If IsNumeric(CoBZh.Text) Then
                    .Range("B2").Value = Format(Val(CoBZh.Text), "K0+000.000")
                Else
                    .Range("B2").Value = CoBZh.Text
                End If
            Else
                .Range("B2").Value = ""
            End If
            ' The mode is matched by text, while the preview uses CoBOut.SelectedIndex; both rely
            ' on the item order set in Form8_Load. If none of the four texts match, nothing is
            ' written.
            Select Case CoBOut.Text
                Case "九点"
                    For i = 0 To 8
                        .Range("A" & i + iPt).Value = Chr(i + xltou).ToString
                        .Range("C" & i + iPt).Value = PtXY(i).X
                        .Range("D" & i + iPt).Value = PtXY(i).Y
                    Next
                ' Six points keep the D3 and D4 columns (indices 0, 2, 3, 5, 6, 8) and drop the
                ' three offset-free points 1, 4 and 7.
                Case "六点"
                    For i = 0 To 5
                        .Range("A" & i + iPt).Value = Chr(i + xltou).ToString
                        Select Case i
                            Case 0
                                .Range("C" & i + iPt).Value = PtXY(0).X
                                .Range("D" & i + iPt).Value = PtXY(0).Y
                            Case 1
                                .Range("C" & i + iPt).Value = PtXY(2).X
                                .Range("D" & i + iPt).Value = PtXY(2).Y
                            Case 2
                                .Range("C" & i + iPt).Value = PtXY(3).X
                                .Range("D" & i + iPt).Value = PtXY(3).Y
                            Case 3
                                .Range("C" & i + iPt).Value = PtXY(5).X
                                .Range("D" & i + iPt).Value = PtXY(5).Y
                            Case 4
                                .Range("C" & i + iPt).Value = PtXY(6).X
                                .Range("D" & i + iPt).Value = PtXY(6).Y
                            Case 5
                                .Range("C" & i + iPt).Value = PtXY(8).X
                                .Range("D" & i + iPt).Value = PtXY(8).Y
                        End Select
                    Next
                ' Four corners are indices 0, 2, 6 and 8, written with the first four labels.
                Case "四角点"
                    For i = 0 To 3
                        .Range("A" & i + iPt).Value = Chr(i + xltou).ToString
                        Select Case i
                            Case 0
                                .Range("C" & i + iPt).Value = PtXY(0).X
                                .Range("D" & i + iPt).Value = PtXY(0).Y
                            Case 1
                                .Range("C" & i + iPt).Value = PtXY(2).X
                                .Range("D" & i + iPt).Value = PtXY(2).Y
                            Case 2
                                .Range("C" & i + iPt).Value = PtXY(6).X
                                .Range("D" & i + iPt).Value = PtXY(6).Y
                            Case 3
                                .Range("C" & i + iPt).Value = PtXY(8).X
                                .Range("D" & i + iPt).Value = PtXY(8).Y
                        End Select
                    Next
                ' i*3+1 picks indices 1, 4 and 7, the points that lie on the D1–base–D2 line with
                ' no D3/D4 shift.
                Case "轴线点"
                    For i = 0 To 2
                        .Range("A" & i + iPt).Value = Chr(i + xltou).ToString
                        .Range("C" & i + iPt).Value = PtXY(i * 3 + 1).X
                        .Range("D" & i + iPt).Value = PtXY(i * 3 + 1).Y
                    Next
            End Select
        End With

        ' The form is hidden rather than closed, so its fields and inputs persist for the next
        ' time it is shown.
        Me.Hide()
    End Sub
    '选择输入数据模式
    Private Sub ChooseCalcModel(ByVal hasPqx As Boolean)
        ' In line mode the station box is the input and X/Y/W become read-only outputs filled by
        ' CoBZh_LostFocus; otherwise the roles swap and the labels are renamed to match. Label
        ' colours mark which group is active.
        If hasPqx Then
            CoBZh.Enabled = True
            Labelx.Text = "中桩X"
            TextX.Enabled = False
            Labely.Text = "中桩Y"
            TextY.Enabled = False
            Labelw.Text = "切线W"
            TextW.Enabled = False
            Labelzh.ForeColor = SystemColors.ControlText
            Labelx.ForeColor = SystemColors.GrayText
            Labely.ForeColor = SystemColors.GrayText
            Labelw.ForeColor = SystemColors.GrayText
        Else
            CoBZh.Enabled = False
            Labelx.Text = "起点X"
            TextX.Enabled = True
            Labely.Text = "起点Y"
            TextY.Enabled = True
            Labelw.Text = "前向W"
            TextW.Enabled = True

            Labelzh.ForeColor = SystemColors.GrayText
            Labelx.ForeColor = SystemColors.ControlText
            Labely.ForeColor = SystemColors.ControlText
            Labelw.ForeColor = SystemColors.ControlText
        End If
    End Sub
    ''' <summary>
    ''' Lists are filled only while empty, so running this again does not duplicate items. The item
    ''' order fixes the indices used by ButtonCalc_Click, DrawStructureRect and the M/N keys in .Sub
    ''' files.
    ''' </summary>
    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初始化输出选择
        If CoBOut.Items.Count < 1 Then
            CoBOut.Items.Add("九点")
            CoBOut.Items.Add("六点")
            CoBOut.Items.Add("四角点")
            CoBOut.Items.Add("轴线点")
            CoBOut.Text = "九点"
        End If
        If CobOrder.Items.Count < 1 Then
            CobOrder.Items.Add("⒈")
            CobOrder.Items.Add("A")
            CobOrder.Items.Add("①")
            CobOrder.Items.Add("⑴")
            CobOrder.Text = "⒈"
        End If
        ' "清除数据" is a command item: CoBZh_SelectedIndexChanged clears the inputs when it is chosen
        ' instead of loading a section.
        If CoBZh.Items.Count < 1 Then CoBZh.Items.Add("清除数据")
        '初始化Tooltip
        If Len(ToolTip1.GetToolTip(TextA)) = 0 Then
            ' Tooltips are set only once; the check on TextA's tooltip stands for the whole group.
            ToolTip1.SetToolTip(TextA, "①单位度.例如22.8942°" & vbNewLine & "②不填写默认为90度" & vbNewLine & "③鼠标双击让α=β")
            ToolTip1.SetToolTip(TextB, "①单位度.例如22.8942°" & vbNewLine & "②不填写默认为90度" & vbNewLine & "③鼠标双击让β=α")
            ToolTip1.SetToolTip(TextD1, "①左边填入负数，右边填入正数" & vbNewLine & "②鼠标双击让D1=-D2")
            ToolTip1.SetToolTip(TextD2, "①左边填入负数，右边填入正数" & vbNewLine & "②鼠标双击让D2=-D1")
            ToolTip1.SetToolTip(TextD3, "①小桩号侧填入负数，大桩号侧填入正数" & vbNewLine & "②鼠标双击让D3=-D4")
            ToolTip1.SetToolTip(TextD4, "①小桩号侧填入负数，大桩号侧填入正数" & vbNewLine & "②鼠标双击让D4=-D3")
            ToolTip1.SetToolTip(TextX, "①有线路计算模式下表示线路中桩X坐标" & vbNewLine & "②无线路计算模式下表示起点X坐标")
            ToolTip1.SetToolTip(TextY, "①有线路计算模式下表示线路中桩Y坐标" & vbNewLine & "②无线路计算模式下表示起点Y坐标")
            ToolTip1.SetToolTip(TextW, "①单位度.例如22.8942°" & vbNewLine & "②有线路计算模式下表示线路中桩切线方位角" & vbNewLine & "③无线路计算模式下表示前进方向的方位角")
            ToolTip1.SetToolTip(CoBZh, "①桩号用数字表示K12+000表示为12000" & vbNewLine & "②如果需要计算长链中小桩号区间的桩号， " & _
                                "在桩号前面加 * 号" & vbNewLine & "③用 " & Chr(34) & "/ " & Chr(34) & "符号加在桩号后面表示注释和备注。比如填写为：" & "12000/8#盖梁")
            ToolTip1.SetToolTip(ChBAdd, "①追加计算结果")
        End If


    End Sub
    ''' <summary>
    ''' Returns the base point for the station in CoBZh. A leading "*" sets the flag passed to
    ''' XyCalc.AddDL, and the adjusted station goes to XyCalc.Pmzs with 0 and 90.
    ''' </summary>
    Private Function CalcXY() As XyCalc.DataXYZW
        Dim ADD As Boolean
        Dim Zh As Double
        ' Empty text, like any text that is not a number, reads as station 0.
        If CoBZh.Text.StartsWith("*") Then
            ' Replace removes every asterisk, not only the first. Val stops at the first character
            ' it cannot parse, so "12000/8#盖梁" reads as 12000 and the note after "/" is ignored.
            Zh = Val(Replace(CoBZh.Text, "*", ""))
            ADD = True
        Else
            Zh = Val(CoBZh.Text)
            ADD = False
        End If
        Zh = XyCalc.AddDL(Zh, ADD)
        CalcXY = XyCalc.Pmzs(Zh, 0, 90)
    End Function
    ''' <summary>
    ''' Leaving the station box fills X/Y/W for display. The command item and empty text are
    ''' skipped, so clearing the box keeps the last values.
    ''' </summary>
    Private Sub CoBZh_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CoBZh.LostFocus
        Dim z As XyCalc.DataXYZW
        If CoBZh.Text <> "清除数据" And CoBZh.Text <> "" Then
            z = CalcXY()
            TextX.Text = z.X
            TextY.Text = z.Y
            TextW.Text = z.W
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Items other than "清除数据" are section names from the file at SubPath. The section's Model key
    ''' decides the mode, and title1_Click is called only when the current mode differs, which
    ''' avoids resetting the view needlessly.
    ''' </summary>
    Private Sub CoBZh_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CoBZh.SelectedIndexChanged
        Dim selSubName As String = CoBZh.Items(CoBZh.SelectedIndex)
        If selSubName = "清除数据" Then
            TextA.Text = ""
            TextB.Text = ""
            TextX.Text = ""
            TextY.Text = ""
            TextW.Text = ""
            TextD1.Text = ""
            TextD2.Text = ""
            TextD3.Text = ""
            TextD4.Text = ""
        Else
            ' FunSaveSubData writes Model with CStr of a Boolean, so the comparison lowercases it
            ' before checking for "true".
            If LCase(ReadINI(selSubName, "Model", "", SubPath)) = "true" Then

                ' In line mode X/Y/W are not read from the file, because they are recomputed from
                ' the station, which is the section name itself.
                If CalcHasSqxModel = False Then
                    title1_Click(Title2, e)
                End If

                ' M and N are stored indices into CobOrder and CoBOut. Each assignment, like each
                ' D text assignment below, raises the change handlers and redraws the preview.
                CobOrder.SelectedIndex = ReadINI(selSubName, "M", "0", SubPath)
                CoBOut.SelectedIndex = ReadINI(selSubName, "N", "0", SubPath)

                ' A missing key yields -1, not blank, so a partial section still produces a
                ' drawable rectangle.
                TextD1.Text = ReadINI(selSubName, "D1", "-1", SubPath)
                TextD2.Text = ReadINI(selSubName, "D2", "-1", SubPath)
                TextD3.Text = ReadINI(selSubName, "D3", "-1", SubPath)
                TextD4.Text = ReadINI(selSubName, "D4", "-1", SubPath)
                TextA.Text = ReadINI(selSubName, "A", "-1", SubPath)
                TextB.Text = ReadINI(selSubName, "B", "-1", SubPath)
                Textinfo.Text = ReadINI(selSubName, "Info", "", SubPath)
                ToolTip1.SetToolTip(Textinfo, Textinfo.Text)
            Else
                If CalcHasSqxModel = True Then
                    title1_Click(Title1, e)
                End If

                ' Outside line mode the base point is stored explicitly under X, Y and W.
                TextX.Text = ReadINI(selSubName, "X", "-1", SubPath)
                TextY.Text = ReadINI(selSubName, "Y", "-1", SubPath)
                TextW.Text = ReadINI(selSubName, "W", "-1", SubPath)
                CobOrder.SelectedIndex = ReadINI(selSubName, "M", "0", SubPath)
                CoBOut.SelectedIndex = ReadINI(selSubName, "N", "0", SubPath)
                TextD1.Text = ReadINI(selSubName, "D1", "-1", SubPath)
                TextD2.Text = ReadINI(selSubName, "D2", "-1", SubPath)
                TextD3.Text = ReadINI(selSubName, "D3", "-1", SubPath)
                TextD4.Text = ReadINI(selSubName, "D4", "-1", SubPath)
                TextA.Text = ReadINI(selSubName, "A", "-1", SubPath)
                TextB.Text = ReadINI(selSubName, "B", "-1", SubPath)
                Textinfo.Text = ReadINI(selSubName, "Info", "", SubPath)
                ToolTip1.SetToolTip(Textinfo, Textinfo.Text)
            End If
        End If
    End Sub
#End Region

#Region "结构物矩形图"
    ''' <summary>
    ''' Draws a schematic, not to scale: only the signs and relative order of D1/D2 and of D3/D4
    ''' choose grid slots. PN picks which labels to draw (matching CoBOut's order) and Model picks
    ''' the label base. Returns 1 after drawing.
    ''' </summary>
    Function DrawStructureRect(ByVal D1 As Double, ByVal D2 As Double, ByVal D3 As Double, ByVal D4 As Double, ByVal PN As Integer, ByVal Model As Integer)
        ' Any runtime error jumps to ErrHandler and returns 0 instead of raising.
        ' TextD1_TextChanged ignores the result.
        On Error GoTo ErrHandler
        ' Template grid in the coordinates of a 622-wide picture, scaled by BiLi. Index
        ' (col-1)*5+row gives five columns starting at x = 80, 193, 306, 419, 532, and each step
        ' in row moves +10 in x and -15 in y. Index 0 is never selected, because col and row are
        ' always at least 1.
        Dim Point(25) As Point
        Dim BiLi As Single
        BiLi = PBView.Width / 622
        Point(0).X = 0 : Point(0).Y = 0
        Point(1).X = 0 + 80 * BiLi : Point(1).Y = 0 + 110 * BiLi
        Point(2).X = 0 + 90 * BiLi : Point(2).Y = 0 + 95 * BiLi
        Point(3).X = 0 + 100 * BiLi : Point(3).Y = 0 + 80 * BiLi
        Point(4).X = 0 + 110 * BiLi : Point(4).Y = 0 + 65 * BiLi
        Point(5).X = 0 + 120 * BiLi : Point(5).Y = 0 + 50 * BiLi
        Point(6).X = 0 + 193 * BiLi : Point(6).Y = 0 + 110 * BiLi
        Point(7).X = 0 + 203 * BiLi : Point(7).Y = 0 + 95 * BiLi
        Point(8).X = 0 + 213 * BiLi : Point(8).Y = 0 + 80 * BiLi
        Point(9).X = 0 + 223 * BiLi : Point(9).Y = 0 + 65 * BiLi
        Point(10).X = 0 + 233 * BiLi : Point(10).Y = 0 + 50 * BiLi
        Point(11).X = 0 + 306 * BiLi : Point(11).Y = 0 + 110 * BiLi
        Point(12).X = 0 + 316 * BiLi : Point(12).Y = 0 + 95 * BiLi
        Point(13).X = 0 + 326 * BiLi : Point(13).Y = 0 + 80 * BiLi
        Point(14).X = 0 + 336 * BiLi : Point(14).Y = 0 + 65 * BiLi
        Point(15).X = 0 + 346 * BiLi : Point(15).Y = 0 + 50 * BiLi
        Point(16).X = 0 + 419 * BiLi : Point(16).Y = 0 + 110 * BiLi
        Point(17).X = 0 + 429 * BiLi : Point(17).Y = 0 + 95 * BiLi
        Point(18).X = 0 + 439 * BiLi : Point(18).Y = 0 + 80 * BiLi
        Point(19).X = 0 + 449 * BiLi : Point(19).Y = 0 + 65 * BiLi
        Point(20).X = 0 + 459 * BiLi : Point(20).Y = 0 + 50 * BiLi
        Point(21).X = 0 + 532 * BiLi : Point(21).Y = 0 + 110 * BiLi
        Point(22).X = 0 + 542 * BiLi : Point(22).Y = 0 + 95 * BiLi
        Point(23).X = 0 + 552 * BiLi : Point(23).Y = 0 + 80 * BiLi
        Point(24).X = 0 + 562 * BiLi : Point(24).Y = 0 + 65 * BiLi
        Point(25).X = 0 + 572 * BiLi : Point(25).Y = 0 + 50 * BiLi

        Dim Lp1, ltp1 As Integer
        Dim Lp2, ltp2 As Integer

        ' Maps D1/D2 to column slots: 1 = more negative, 2 = less negative, 3 = zero, 4 = smaller
        ' positive, 5 = larger positive. Example: D1=-5, D2=5 gives Lp1=1, Lp2=5; D1=-5, D2=-3
        ' gives 1 and 2; equal values give the same slot, so the outline collapses to a line.
        If D1 <= 0 And D2 <= 0 Then
            If D1 < 0 And D2 < 0 Then
                If D1 < D2 Then
                    Lp1 = 1 : Lp2 = 2
                ElseIf D1 > D2 Then
                    Lp1 = 2 : Lp2 = 1
                Else
                    Lp1 = 1 : Lp2 = 1
                End If
            Else
                If D1 < 0 And D2 = 0 Then
                    Lp1 = 1 : Lp2 = 3
                ElseIf D1 = 0 And D2 < 0 Then
                    Lp1 = 3 : Lp2 = 1
                ElseIf D1 = 0 And D2 = 0 Then
                    Lp1 = 3 : Lp2 = 3
                End If
            End If
        ElseIf D1 <= 0 And D2 > 0 Then
            If D1 < 0 And D2 > 0 Then
                Lp1 = 1 : Lp2 = 5
            ElseIf D1 = 0 And D2 > 0 Then
                Lp1 = 3 : Lp2 = 5
            End If
        ElseIf D1 > 0 And D2 <= 0 Then
            If D1 > 0 And D2 < 0 Then
                Lp1 = 5 : Lp2 = 1
            ElseIf D1 > 0 And D2 = 0 Then
                Lp1 = 5 : Lp2 = 3
            End If
        ElseIf D1 > 0 And D2 > 0 Then
            If D1 < D2 Then
                Lp1 = 4 : Lp2 = 5
            ElseIf D1 > D2 Then
                Lp1 = 5 : Lp2 = 4
            Else
                Lp1 = 5 : Lp2 = 5
            End If
        End If

        ' The same slot rule applied to D3/D4 picks the row within each column.
        If D3 <= 0 And D4 <= 0 Then
            If D3 < 0 And D4 < 0 Then
                If D3 < D4 Then
                    ltp1 = 1 : ltp2 = 2
                ElseIf D3 > D4 Then
                    ltp1 = 2 : ltp2 = 1
                Else
                    ltp1 = 1 : ltp2 = 1
                End If
            Else
                If D3 < 0 And D4 = 0 Then
                    ltp1 = 1 : ltp2 = 3
                ElseIf D3 = 0 And D4 < 0 Then
                    ltp1 = 3 : ltp2 = 1
                ElseIf D3 = 0 And D4 = 0 Then
                    ltp1 = 3 : ltp2 = 3
                End If
            End If
        ElseIf D3 <= 0 And D4 > 0 Then
            If D3 < 0 And D4 > 0 Then
                ltp1 = 1 : ltp2 = 5
            ElseIf D3 = 0 And D4 > 0 Then
                ltp1 = 3 : ltp2 = 5
            End If
        ElseIf D3 > 0 And D4 <= 0 Then
            If D3 > 0 And D4 < 0 Then
                ltp1 = 5 : ltp2 = 1
            ElseIf D3 > 0 And D4 = 0 Then
                ltp1 = 5 : ltp2 = 3
            End If
        ElseIf D3 > 0 And D4 > 0 Then
            If D3 < D4 Then
                ltp1 = 4 : ltp2 = 5
            ElseIf D3 > D4 Then
                ltp1 = 5 : ltp2 = 4
            Else
                ltp1 = 5 : ltp2 = 5
            End If
        End If

        ' The drawing is made on a temporary Graphics and is not kept by PBView, so it disappears
        ' on the next repaint; that is why TextD1_TextChanged also handles the form's Paint.
        Dim g As Graphics = PBView.CreateGraphics
        Dim brush As New SolidBrush(System.Drawing.Color.FromArgb(220, Drawing.Color.Red))
        Dim FontRed As Font = New Font("隶书", 11, FontStyle.Bold)
        Dim pen As Pen = New Pen(System.Drawing.Color.FromArgb(80, Drawing.Color.Red), 4)
        ' Refresh repaints PBView from its Image first, so the previous outline and labels are
        ' wiped before the new ones are drawn.
        PBView.Refresh()

        ' The four lines go (Lp1,ltp1) → (Lp1,ltp2) → (Lp2,ltp2) → (Lp2,ltp1) → back, each point
        ' shifted by (10, 15)·BiLi, while the labels below are placed at the unshifted grid
        ' points.
        g.DrawLine(pen, Point(SubLineToPoint(Lp1, ltp1)).X + 10 * BiLi, Point(SubLineToPoint(Lp1, ltp1)).Y + 15 * BiLi, Point(SubLineToPoint(Lp1, ltp2)).X + 10 * BiLi, Point(SubLineToPoint(Lp1, ltp2)).Y + 15 * BiLi)
        g.DrawLine(pen, Point(SubLineToPoint(Lp1, ltp2)).X + 10 * BiLi, Point(SubLineToPoint(Lp1, ltp2)).Y + 15 * BiLi, Point(SubLineToPoint(Lp2, ltp2)).X + 10 * BiLi, Point(SubLineToPoint(Lp2, ltp2)).Y + 15 * BiLi)
        g.DrawLine(pen, Point(SubLineToPoint(Lp2, ltp2)).X + 10 * BiLi, Point(SubLineToPoint(Lp2, ltp2)).Y + 15 * BiLi, Point(SubLineToPoint(Lp2, ltp1)).X + 10 * BiLi, Point(SubLineToPoint(Lp2, ltp1)).Y + 15 * BiLi)
        g.DrawLine(pen, Point(SubLineToPoint(Lp2, ltp1)).X + 10 * BiLi, Point(SubLineToPoint(Lp2, ltp1)).Y + 15 * BiLi, Point(SubLineToPoint(Lp1, ltp1)).X + 10 * BiLi, Point(SubLineToPoint(Lp1, ltp1)).Y + 15 * BiLi)

        ' Each base is one less than xltou in ButtonCalc_Click, so Chr(StartCode + n) is the label
        ' written for PtXY(n-1). An index outside 0–3 leaves StartCode at 0.
        Dim StartCode As Integer
        Select Case Model
            Case 0 : StartCode = -23888
            Case 1 : StartCode = &H40
            Case 2 : StartCode = -23848
            Case 3 : StartCode = -23868
        End Select
        ' Nine labels: 1, 3, 7 and 9 on the corners, 2, 4, 6 and 8 on the side midpoints, and 5 at
        ' the midpoint of the diagonal (Lp2,ltp1)–(Lp1,ltp2), which is the centre.
        If PN = 0 Then
            g.DrawString(Chr(StartCode + 1), FontRed, brush, Point((Lp1 - 1) * 5 + ltp1).X, Point((Lp1 - 1) * 5 + ltp1).Y)
            g.DrawString(Chr(StartCode + 3), FontRed, brush, Point((Lp1 - 1) * 5 + ltp2).X, Point((Lp1 - 1) * 5 + ltp2).Y)
            g.DrawString(Chr(StartCode + 7), FontRed, brush, Point((Lp2 - 1) * 5 + ltp1).X, Point((Lp2 - 1) * 5 + ltp1).Y)
            g.DrawString(Chr(StartCode + 9), FontRed, brush, Point((Lp2 - 1) * 5 + ltp2).X, Point((Lp2 - 1) * 5 + ltp2).Y)

            g.DrawString(Chr(StartCode + 4), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp1).X + Point((Lp1 - 1) * 5 + ltp1).X) / 2, (Point((Lp2 - 1) * 5 + ltp1).Y + Point((Lp1 - 1) * 5 + ltp1).Y) / 2)
            g.DrawString(Chr(StartCode + 6), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp2).X + Point((Lp1 - 1) * 5 + ltp2).X) / 2, (Point((Lp2 - 1) * 5 + ltp2).Y + Point((Lp1 - 1) * 5 + ltp2).Y) / 2)
            g.DrawString(Chr(StartCode + 2), FontRed, brush, (Point((Lp1 - 1) * 5 + ltp2).X + Point((Lp1 - 1) * 5 + ltp1).X) / 2, (Point((Lp1 - 1) * 5 + ltp2).Y + Point((Lp1 - 1) * 5 + ltp1).Y) / 2)
            g.DrawString(Chr(StartCode + 8), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp2).X + Point((Lp2 - 1) * 5 + ltp1).X) / 2, (Point((Lp2 - 1) * 5 + ltp2).Y + Point((Lp2 - 1) * 5 + ltp1).Y) / 2)

            g.DrawString(Chr(StartCode + 5), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp1).X + Point((Lp1 - 1) * 5 + ltp2).X) / 2, (Point((Lp2 - 1) * 5 + ltp1).Y + Point((Lp1 - 1) * 5 + ltp2).Y) / 2)

        ElseIf PN = 1 Then
            ' Six labels: 1/2 and 5/6 on the corners of the Lp1 and Lp2 sides, 3/4 halfway between
            ' them along ltp1 and ltp2.
            g.DrawString(Chr(StartCode + 1), FontRed, brush, Point((Lp1 - 1) * 5 + ltp1).X, Point((Lp1 - 1) * 5 + ltp1).Y)
            g.DrawString(Chr(StartCode + 2), FontRed, brush, Point((Lp1 - 1) * 5 + ltp2).X, Point((Lp1 - 1) * 5 + ltp2).Y)
            g.DrawString(Chr(StartCode + 5), FontRed, brush, Point((Lp2 - 1) * 5 + ltp1).X, Point((Lp2 - 1) * 5 + ltp1).Y)
            g.DrawString(Chr(StartCode + 6), FontRed, brush, Point((Lp2 - 1) * 5 + ltp2).X, Point((Lp2 - 1) * 5 + ltp2).Y)

            g.DrawString(Chr(StartCode + 3), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp1).X + Point((Lp1 - 1) * 5 + ltp1).X) / 2, (Point((Lp2 - 1) * 5 + ltp1).Y + Point((Lp1 - 1) * 5 + ltp1).Y) / 2)
            g.DrawString(Chr(StartCode + 4), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp2).X + Point((Lp1 - 1) * 5 + ltp2).X) / 2, (Point((Lp2 - 1) * 5 + ltp2).Y + Point((Lp1 - 1) * 5 + ltp2).Y) / 2)
        ElseIf PN = 2 Then
            ' Four labels on the corners, numbered along the Lp1 side first, then along the Lp2
            ' side.
            g.DrawString(Chr(StartCode + 1), FontRed, brush, Point((Lp1 - 1) * 5 + ltp1).X, Point((Lp1 - 1) * 5 + ltp1).Y)
            g.DrawString(Chr(StartCode + 2), FontRed, brush, Point((Lp1 - 1) * 5 + ltp2).X, Point((Lp1 - 1) * 5 + ltp2).Y)
            g.DrawString(Chr(StartCode + 3), FontRed, brush, Point((Lp2 - 1) * 5 + ltp1).X, Point((Lp2 - 1) * 5 + ltp1).Y)
            g.DrawString(Chr(StartCode + 4), FontRed, brush, Point((Lp2 - 1) * 5 + ltp2).X, Point((Lp2 - 1) * 5 + ltp2).Y)

        ElseIf PN = 3 Then
            ' Three labels: 1 at the middle of the Lp1 side, 2 at the centre, 3 at the middle of
            ' the Lp2 side.
            g.DrawString(Chr(StartCode + 1), FontRed, brush, (Point((Lp1 - 1) * 5 + ltp2).X + Point((Lp1 - 1) * 5 + ltp1).X) / 2, (Point((Lp1 - 1) * 5 + ltp2).Y + Point((Lp1 - 1) * 5 + ltp1).Y) / 2)
            g.DrawString(Chr(StartCode + 3), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp2).X + Point((Lp2 - 1) * 5 + ltp1).X) / 2, (Point((Lp2 - 1) * 5 + ltp2).Y + Point((Lp2 - 1) * 5 + ltp1).Y) / 2)
            g.DrawString(Chr(StartCode + 2), FontRed, brush, (Point((Lp2 - 1) * 5 + ltp1).X + Point((Lp1 - 1) * 5 + ltp2).X) / 2, (Point((Lp2 - 1) * 5 + ltp1).Y + Point((Lp1 - 1) * 5 + ltp2).Y) / 2)
        End If
        ' All four GDI objects were created in this call, so they are released here once drawing
        ' is done.
        g.Dispose() : brush.Dispose() : FontRed.Dispose() : pen.Dispose()

        Return 1
ErrHandler: Return 0
    End Function

    ''' <summary>
    ''' Converts a (column, row) slot pair, each 1–5, to an index in the 26-point template; for
    ''' example (2, 3) gives 8.
    ''' </summary>
    Function SubLineToPoint(ByVal lineA As Integer, ByVal lineB As Integer) As Integer
        SubLineToPoint = (lineA - 1) * 5 + lineB
    End Function

    ''' <summary>
    ''' ControlLightLight marks the selected title, so hovering recolours only the unselected one.
    ''' </summary>
    Private Sub title1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Title1.MouseHover, Title2.MouseHover

        If CType(sender.BackColor, Color) <> SystemColors.ControlLightLight Then
            sender.BackColor = SystemColors.GradientInactiveCaption
        End If

    End Sub


    Private Sub title1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Title1.MouseLeave, Title2.MouseLeave
        If CType(sender.BackColor, Color) <> SystemColors.ControlLightLight Then
            sender.BackColor = SystemColors.Control
        End If
    End Sub

    ''' <summary>
    ''' Re-highlights on movement only from the plain Control colour, which keeps the selected
    ''' title's colour untouched.
    ''' </summary>
    Private Sub title1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Title1.MouseMove, Title2.MouseMove
        If CType(sender.BackColor, Color) = SystemColors.Control Then
            sender.BackColor = SystemColors.GradientInactiveCaption
        End If
    End Sub

    ''' <summary>
    ''' Switches calculation mode. Title1 always succeeds, while Title2 needs booPmpath and
    ''' otherwise falls back to Title1 by calling itself. The same Click events also trigger
    ''' TextD1_TextChanged, which redraws the preview.
    ''' </summary>
    Public Sub title1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Title1.Click, Title2.Click
        Title1.BackColor = SystemColors.Control
        Title2.BackColor = SystemColors.Control
        sender.BackColor = SystemColors.ControlLightLight
        If sender.name = "Title1" Then
            CalcHasSqxModel = False
            ChooseCalcModel(CalcHasSqxModel)
            ' Append-saving is allowed only in line mode, where each station gets its own section;
            ' in the other mode every save goes to section "0".
            TSButtionSaveAdd.Enabled = False
            PBView.Image = My.Resources.obj0
        Else
            If booPmpath = True Then
                CalcHasSqxModel = True
                ChooseCalcModel(CalcHasSqxModel)
                PBView.Image = My.Resources.obj1
                TSButtionSaveAdd.Enabled = True
            Else
                title1_Click(Title1, e)
                MsgBox("请打开包含平曲线的项目文件， 再进行该模式下的结构物计算。", vbOKOnly, "提示")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Double-click mirrors the partner box: D1/D2 and D3/D4 become negatives of each other, giving
    ''' a span centred on the base, while A and B are copied as they are.
    ''' </summary>
    Private Sub TextD1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextD1.DoubleClick, TextD2.DoubleClick, TextD3.DoubleClick, TextD4.DoubleClick, TextA.DoubleClick, TextB.DoubleClick
        Select Case sender.name
            Case "TextD1"
                TextD1.Text = -Val(TextD2.Text)
            Case "TextD2"
                TextD2.Text = -Val(TextD1.Text)
            Case "TextD3"
                TextD3.Text = -Val(TextD4.Text)
            Case "TextD4"
                TextD4.Text = -Val(TextD3.Text)
            Case "TextA"
                TextA.Text = Val(TextB.Text)
            Case "TextB"
                TextB.Text = Val(TextA.Text)

        End Select
        ' sender is late-bound, so this works for every TextBox wired above; the selection length
        ' is set to the whole text length.
        sender.SelectionLength = Len(sender.Text)
    End Sub

    ''' <summary>
    ''' Redraws the status text and preview after any change that affects them: the four offsets,
    ''' either list, a mode switch or a form repaint.
    ''' </summary>
    Private Sub TextD1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Paint, TextD1.TextChanged, Title1.Click, Title2.Click, TextD2.TextChanged, TextD3.TextChanged, TextD4.TextChanged, CobOrder.SelectedIndexChanged, CoBOut.SelectedIndexChanged
        ' Nothing is drawn until all four offsets have text; a single empty box resets the status
        ' to "就绪".
        If Len(TextD1.Text) = 0 Or Len(TextD2.Text) = 0 Or Len(TextD3.Text) = 0 Or Len(TextD4.Text) = 0 Then
            TSSLinfo2.Text = "就绪"
            Exit Sub
        End If
        ' The size shown is |D2-D1| X |D4-D3|; with D1=-5, D2=5, D3=-2, D4=2 that is "10 X 4". The
        ' station is formatted from CoBZh even outside line mode.
        TSSLinfo2.Text = " 桩号 " & Format(Val(CoBZh.Text), "K0+000.000") & "  结构尺寸 " & Math.Abs(Val(TextD2.Text) - Val(TextD1.Text)) & " X " & Math.Abs(Val(TextD4.Text) - Val(TextD3.Text)) & "    "
        DrawStructureRect(Val(TextD1.Text), Val(TextD2.Text), Val(TextD3.Text), Val(TextD4.Text), CoBOut.SelectedIndex, CobOrder.SelectedIndex)
    End Sub

#End Region

#Region "保存数据"
    ''' <summary>
    ''' Saves the current inputs as one INI-style section of a .Sub file chosen by the user.
    ''' IsAdd=False replaces an existing file after confirmation, while IsAdd=True writes into it,
    ''' replacing only keys of the same section. Returns 1 on success or cancel, 0 on error.
    ''' </summary>
    Function FunSaveSubData(ByVal IsAdd As Boolean) As Integer
        On Error GoTo ErrHandler
        Dim SavePath As String
        Dim SubName As String
        Dim PmxyzwSave As XyCalc.DataXYZW
        Dim AngleSave(1), DlSave(3) As Double
        If CalcHasSqxModel = False Then
            PmxyzwSave.X = Val(TextX.Text)
            PmxyzwSave.Y = Val(TextY.Text)
            PmxyzwSave.W = Val(TextW.Text)
            ' Every save made outside line mode uses section "0", so a second such save into the
            ' same file overwrites the first.
            SubName = "0"
        Else
            ' In line mode the raw station text, including any "*" or "/" note, becomes the
            ' section name, which is also what TSButtionOpen_Click later lists in CoBZh.
            SubName = CoBZh.Text
        End If
        If Len(TextA.Text) = 0 Then
            AngleSave(0) = 90
        Else
            AngleSave(0) = Val(TextA.Text)
        End If
        If Len(TextB.Text) = 0 Then
            AngleSave(1) = 90
        Else
            ' B is saved as typed, not as the 180-B used in ButtonCalc_Click, so reloading
            ' restores the box exactly; blank A or B is stored as 90.
            AngleSave(1) = Val(TextB.Text)
        End If
        DlSave(0) = Val(TextD1.Text)
        DlSave(1) = Val(TextD2.Text)
        DlSave(2) = Val(TextD3.Text)
        DlSave(3) = Val(TextD4.Text)
        Dim InfoSave As String = Textinfo.Text
        ' Excel's GetSaveAsFilename returns False when cancelled, which turns into the string
        ' "False" here; hence the lowercase check.
        SavePath = xlApp.GetSaveAsFilename("", "内业小宝结构物数据文件(*.Sub),*.Sub", , "保存")
        If LCase(SavePath) <> "false" Then
            If PathFileExistsB(SavePath) Then
                If IsAdd = False Then
                    If MsgBox(SavePath & vbNewLine & "文件已经存在，要替换它吗？", vbYesNo + MsgBoxStyle.Exclamation, "确认保存") = vbYes Then
                        My.Computer.FileSystem.DeleteFile(SavePath)
                    Else
                        ' Declining the replacement leaves the file alone and returns the default
                        ' 0 without any message.
                        Exit Function
                    End If
                End If
            End If
            ' Model is written first so CoBZh_SelectedIndexChanged can choose the mode before
            ' reading the other keys.
            WriteINI(SubName, "Model", CStr(CalcHasSqxModel), SavePath)
            If CalcHasSqxModel = True Then
                WriteINI(SubName, "ZH", SubName, SavePath)
            Else
                WriteINI(SubName, "X", PmxyzwSave.X, SavePath)
                WriteINI(SubName, "Y", PmxyzwSave.Y, SavePath)
                WriteINI(SubName, "W", PmxyzwSave.W, SavePath)
            End If
            WriteINI(SubName, "D1", DlSave(0), SavePath)
            WriteINI(SubName, "D2", DlSave(1), SavePath)
            WriteINI(SubName, "D3", DlSave(2), SavePath)
            WriteINI(SubName, "D4", DlSave(3), SavePath)
            WriteINI(SubName, "A", AngleSave(0), SavePath)
            WriteINI(SubName, "B", AngleSave(1), SavePath)
            ' M and N hold list indices, and loading restores them as SelectedIndex.
            WriteINI(SubName, "M", CobOrder.SelectedIndex, SavePath)
            WriteINI(SubName, "N", CoBOut.SelectedIndex, SavePath)
            WriteINI(SubName, "Info", InfoSave, SavePath)

            TSSLinfo1.Text = "成功保存到:" & SavePath
            MsgBox("内业小宝结构物数据文件保存成功！" & vbNewLine & SavePath, , "提示")
        End If
        Return 1
ErrHandler: MsgBox("内业小宝结构物数据文件保存失败！", , "失败")
        Return 0
    End Function

    ''' <summary>
    ''' Save without appending: an existing file is deleted after confirmation and rewritten with
    ''' only the current section.
    ''' </summary>
    Private Sub TSButtionSaveNoadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSButtionSaveNoadd.Click
        FunSaveSubData(False)
    End Sub

    ''' <summary>
    ''' Save with appending: enabled only in line mode by title1_Click, so several stations can
    ''' share one file.
    ''' </summary>
    Private Sub TSButtionSaveAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSButtionSaveAdd.Click
        FunSaveSubData(True)
    End Sub

    ''' <summary>
    ''' Loads the section names of a .Sub file into CoBZh so that picking one restores its
    ''' parameters. Cancelling returns the string "False" and changes nothing.
    ''' </summary>
    Private Sub TSButtionOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSButtionOpen.Click
        Dim filename As String
        filename = xlApp.GetOpenFilename("内业小宝结构物数据文件(*.Sub),*.Sub", , "打开结构物数据文件")

        If LCase(filename) <> "false" Then
            Dim strArray() As String
            ' The result of ReadSection is split on commas, and each piece becomes one item. No
            ' items means the old list and SubPath are kept.
            strArray = Split(ReadSection(filename), ",")
            If UBound(strArray) < 0 Then
                Exit Sub
            Else
                ' SubPath is set before the list is filled, because selecting an item reads from
                ' this path.
                SubPath = filename

                CoBZh.Items.Clear()
                Dim i As Integer
                For i = 0 To UBound(strArray)
                    CoBZh.Items.Add(strArray(i))
                Next
                CoBZh.Text = strArray(0)
                ' The command item is added after the sections so it stays last, and the first
                ' section is shown as the current text.
                CoBZh.Items.Add("清除数据")

                TSSLinfo1.Text = filename
            End If
        End If
    End Sub

#End Region

End Class
