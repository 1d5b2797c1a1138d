''' <summary>
''' Lets the user tick worksheets of the open Excel workbook and saves them through SaveSheets.
''' Loading rebuilds the list only when form1ReAddSheetsNames is set, then reads licence details
''' from the located drive and calls IsReged.
''' </summary>
Public Class Form1
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If form1ReAddSheetsNames Then
            LBSheets.Items.Clear()
            ' Excel's Sheets collection is 1-based, so the loop runs from 1 to Count.
            For ws = 1 To xlApp.Sheets.Count
                LBSheets.Items.Add(xlApp.Sheets(ws).Name)
            Next
            form1ReAddSheetsNames = False
        End If
        '2013.10.28
        USBDriverIs = FunFindDriverAppLoad()
        If USBDriverIs <> "NoFile" And USBDriverIs <> "NoDrv" Then
            RegRightCode = ReadINI("Lic", "Code", "", USBDriverIs & "\" & "RoadWorks.Lic")
            MachineNumber = GetDiskNumber(USBDriverIs)
        Else
            ' When no drive or licence file is found, no licence code is read and a fixed machine
            ' number is used.
            MachineNumber = 24781410
        End If
        IsReged()
    End Sub
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim bSheets As String = String.Empty
        For j = 0 To LBSheets.Items.Count - 1
            If LBSheets.GetItemChecked(j) Then
                bSheets += LBSheets.Items(j) & ","
            End If
        Next
        ' Drops the trailing comma, so ticking A and B gives "A,B".
        bSheets = bSheets.TrimEnd(",")
        If bSheets.Length = 0 Then
            MsgBox(Prompt:="请选择至少一个需要保存的工作表！", Title:="提示")
            Return
        End If
        xlApp.ScreenUpdating = False
        SaveSheets(bSheets)
        xlApp.ScreenUpdating = True
        Hide()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Hide()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WParam 2 with message 163 is a double-click on the title bar; dropping it stops that
        ' double-click from maximizing or restoring the form.
        If m.WParam.ToInt32 = 2 Then
            If m.Msg = 163 Then
                Return
            End If
        End If
        MyBase.WndProc(m)
    End Sub
End Class
