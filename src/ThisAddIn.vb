' Empty startup and shutdown handlers for the Excel add-in; neither does any work.
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class ThisAddIn

    Private Sub ThisAddIn_Startup() Handles Me.Startup
    End Sub

    Private Sub ThisAddIn_Shutdown() Handles Me.Shutdown
        ' 注意: Outlook 不再引发此事件。
    End Sub

End Class
