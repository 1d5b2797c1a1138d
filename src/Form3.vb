Public Class Form3
    ''' <summary>
    ''' Sets the progress bar (0 to 100) and adds text as a new line of the list.
    ''' </summary>
    Public Sub SendInfo(ByVal progress As Integer, ByVal text As String)
        ProgressBar1.Value = progress
        ListInfo.Items.Add(text)
        ListInfo.TopIndex = ListInfo.Items.Count - 1
        ' Shown while the project loads on the same thread, so it repaints here.
        Me.Refresh()
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Swallows a double-click on the title bar (WM_NCLBUTTONDBLCLK on HTCAPTION).
        If m.WParam.ToInt32 = 2 Then
            If m.Msg = &HA3 Then Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub
End Class
