''' <summary>
''' Registers the copy. Load finds the removable drive that holds RoadWorks.Lic and takes that
''' drive's volume serial as MachineNumber, or a fixed number when there is no such drive. Register
''' writes the typed code into the drive's RoadWorks.Lic, reads it back into RegRightCode and lets
''' IsReged judge it.
''' </summary>
Public Class Form6
    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key drive and machine number are found as the ribbon finds them.
        USBDriverIs = FunFindDriverAppLoad()
        If USBDriverIs <> "NoFile" And USBDriverIs <> "NoDrv" Then
            MachineNumber = GetDiskNumber(USBDriverIs)
            LabelInfo.Text = "解密狗：" & USBDriverIs
        Else
            MachineNumber = 24781410
            LabelInfo.Text = "未找到解密狗"
        End If
        TextMachine.Text = MachineNumber
    End Sub

    Private Sub ButtonReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReg.Click
        If USBDriverIs = "NoFile" Or USBDriverIs = "NoDrv" Then
            MsgBox("未找到解密狗，请先插入解密狗再注册！", vbOKOnly + vbExclamation, "注册")
            Exit Sub
        End If
        ' The code is trimmed before it is written, and it is read back from the file rather than
        ' taken from the box, so IsReged sees exactly what the file now holds.
        WriteINI("Lic", "Code", Trim(TextCode.Text), USBDriverIs & "\RoadWorks.Lic")
        RegRightCode = ReadINI("Lic", "Code", "", USBDriverIs & "\RoadWorks.Lic")
        If IsReged() = 1 Then
            MsgBox("注册成功，感谢使用正版！", vbOKOnly + vbInformation, "注册")
        Else
            MsgBox("注册码错误，注册失败！", vbOKOnly + vbExclamation, "注册")
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Swallows a double-click on the title bar (WM_NCLBUTTONDBLCLK on HTCAPTION).
        If m.WParam.ToInt32 = 2 Then
            If m.Msg = &HA3 Then Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub
End Class
