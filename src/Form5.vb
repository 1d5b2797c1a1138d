''' <summary>
''' An about box: Load shows the assembly version after 版本, OK closes it, and a double-click on the
''' title bar is ignored.
''' </summary>
Public Class Form5
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Version.ToString() gives all four parts, e.g. 1.2.0.0.
        LabelVersion.Text = "版本 " & My.Application.Info.Version.ToString()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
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
