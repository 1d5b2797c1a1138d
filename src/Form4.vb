''' <summary>
''' Edits the calculation and display settings held in module globals. Load copies the globals into
''' the boxes, checkboxes and combos, and ApplySettings copies them back. OK applies them and
''' closes; Save applies them, then writes them to a .cfg file chosen in Excel's save dialog.
''' NumberBoxes and the values array in Load share one order, so box i shows value i. Closing the
''' form any other way leaves the globals as they were, because only ApplySettings writes them.
''' </summary>
Public Class Form4
    Private Function NumberBoxes() As TextBox()
        Return {TextPmdMin, TextPmdMax, TextTcMin, TextTcMax, TextDcMin, TextDcMax, TextInaMin, TextInaMax, TextszdMin, TextszdMax, TextspeedZD}
    End Function

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim values() As Double = {PmdMin, PmdMax, TcMin, TcMax, DcMin, DcMax, InaMin, InaMax, szdMin, szdMax, speedZD}
        For i = 0 To 10
            ' The Double goes to Text through VB's conversion, which uses the current culture.
            NumberBoxes()(i).Text = values(i)
        Next
        TextVarTitle.Text = VarTitle
        TextActiveSheetName.Text = ActiveSheetName
        TextSaveSheetsName.Text = SaveSheetsName
        CheckShowZdgc.Checked = ShowZdgc
        CheckShowZjd.Checked = ShowZjd
        CheckShowMeters.Checked = ShowMeters
        CheckShowPjOnInfo.Checked = ShowPjOnInfo
        CheckisOpenLastMould.Checked = isOpenLastMould
        ' The interpolation models of caclHp.CalcInsertValue are 1, 3, 4 and 5.
        ComboHPmode.Text = HPmode
        ComboJKmode.Text = JKmode
    End Sub

    ''' <summary>
    ''' Puts the boxes into the globals; numbers are read with Val.
    ''' </summary>
    Private Sub ApplySettings()
        ' Val takes the leading number and ignores the rest: "12.5m" gives 12.5, while "" or "abc"
        ' gives 0, so a bad entry becomes 0 without an error.
        PmdMin = Val(TextPmdMin.Text) : PmdMax = Val(TextPmdMax.Text)
        TcMin = Val(TextTcMin.Text) : TcMax = Val(TextTcMax.Text)
        DcMin = Val(TextDcMin.Text) : DcMax = Val(TextDcMax.Text)
        InaMin = Val(TextInaMin.Text) : InaMax = Val(TextInaMax.Text)
        szdMin = Val(TextszdMin.Text) : szdMax = Val(TextszdMax.Text)
        speedZD = Val(TextspeedZD.Text)
        VarTitle = TextVarTitle.Text
        ActiveSheetName = TextActiveSheetName.Text
        SaveSheetsName = TextSaveSheetsName.Text
        ShowZdgc = CheckShowZdgc.Checked
        ShowZjd = CheckShowZjd.Checked
        ShowMeters = CheckShowMeters.Checked
        ShowPjOnInfo = CheckShowPjOnInfo.Checked
        isOpenLastMould = CheckisOpenLastMould.Checked
        ' Also read with Val, so a typed "3x" gives 3 and an empty combo gives 0.
        HPmode = Val(ComboHPmode.Text)
        JKmode = Val(ComboJKmode.Text)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ApplySettings()
        Close()
    End Sub

    ''' <summary>
    ''' Applies the settings and writes the keys funOpenCfg reads to a .cfg file.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ' Settings are applied before the dialog opens, so they stay in force even when saving is
        ' cancelled.
        ApplySettings()
        Dim cfgPath As String = Globals.ThisAddIn.Application.GetSaveAsFilename("", "内业小宝项目配置文件(*.cfg),*.cfg", , "保存")
        If LCase(cfgPath) = "false" Then Exit Sub
        WriteINI("PM", "PmdMin", PmdMin, cfgPath)
        WriteINI("PM", "PmdMax", PmdMax, cfgPath)
        Dim names() As String = {"TcMin", "TcMax", "DcMin", "DcMax", "InaMin", "InaMax", "szdMin", "szdMax", "speedZD", "ShowZdgc", "ShowZjd", "ShowMeters", "ShowPjOnInfo", "VarTitle"}
        Dim values() As Object = {TcMin, TcMax, DcMin, DcMax, InaMin, InaMax, szdMin, szdMax, speedZD, ShowZdgc, ShowZjd, ShowMeters, ShowPjOnInfo, VarTitle}
        ' names and values pair by index, so both arrays must keep the same length and order. The
        ' Booleans are written as VB's text for them, "True" or "False".
        For i = 0 To UBound(names)
            WriteINI("SZ", names(i), values(i), cfgPath)
        Next
        WriteINI("Sheets", "ActiveSheetName", ActiveSheetName, cfgPath)
        WriteINI("Sheets", "SaveSheetsName", SaveSheetsName, cfgPath)
        MsgBox("配置文件保存成功！" & vbCrLf & cfgPath, MsgBoxStyle.OkOnly, "提示")
        Close()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Swallows a double-click on the title bar (WM_NCLBUTTONDBLCLK on HTCAPTION).
        If m.WParam.ToInt32 = 2 Then
            If m.Msg = &HA3 Then Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub
End Class
