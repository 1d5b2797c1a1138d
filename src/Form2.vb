''' <summary>
''' Edits a project file. Load copies the seven data-file paths from the globals into text boxes.
''' Each Browse button can replace one path through Excel's open dialog. Save writes all seven under
''' section Selveria.net of a chosen .Prj file. Filters, Keys, Boxes and the button array in
''' ButtonBrowse_Click all keep one row order (Dxd, DL, PM, ZM, HP, JK, Cfg), so index i means the
''' same file in each, and a row added to one must be added to all four.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' The file types in the order of the rows: the open filter and the project key of each.
    ''' </summary>
    Private ReadOnly Filters() As String = {"内业小宝项目导线点文件(*.Dxd),*.Dxd", "内业小宝项目断链文件(*.DL),*.DL", "内业小宝项目平曲线文件(*.PM),*.PM", "内业小宝项目纵断面文件(*.ZM),*.ZM", "内业小宝项目横坡文件(*.HP),*.HP", "内业小宝项目加宽文件(*.JK),*.JK", "内业小宝项目配置文件(*.cfg),*.cfg"}
    Private ReadOnly Keys() As String = {"DxdPath", "DLPath", "PmPath", "ZmPath", "HPPath", "JKPath", "CFGPath"}

    Private Function Boxes() As TextBox()
        Return {TextDxd, TextDL, TextPM, TextZM, TextHP, TextJK, TextCfg}
    End Function

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the files that loaded are shown; a failed path holds display text, not a path.
        Dim paths() As String = {strDxdPath, strDLpath, strPmpath, strZmpath, strHPpath, strJKpath, strCfgpath}
        Dim loaded() As Boolean = {booDxdPath, booDLpath, booPmpath, booZmpath, booHPpath, booJKpath, booCfgpath}
        For i = 0 To 6
            If loaded(i) Then Boxes()(i).Text = paths(i)
        Next
    End Sub

    Private Sub ButtonBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDxd.Click, ButtonDL.Click, ButtonPM.Click, ButtonZM.Click, ButtonHP.Click, ButtonJK.Click, ButtonCfg.Click
        ' The sender picks the row: ButtonPM gives i = 2, hence the *.PM filter and TextPM.
        Dim i As Integer = Array.IndexOf(New Button() {ButtonDxd, ButtonDL, ButtonPM, ButtonZM, ButtonHP, ButtonJK, ButtonCfg}, sender)
        Dim path As String = xlApp.GetOpenFilename(Filters(i), , "选择文件")
        ' A cancelled dialog returns Boolean False, which becomes the string "False" here; LCase
        ' makes the test ignore case.
        If LCase(path) <> "false" Then Boxes()(i).Text = path
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim PrjPath As String = xlApp.GetSaveAsFilename("", "内业小宝项目文件(*.Prj),*.Prj", , "保存")
        If LCase(PrjPath) = "false" Then Exit Sub
        For i = 0 To 6
            ' Every box is written, empty ones too, so a cleared row writes an empty value over
            ' any earlier one in that .Prj.
            WriteINI("Selveria.net", Keys(i), Boxes()(i).Text, PrjPath)
        Next
        MsgBox("项目文件保存成功！" & vbCrLf & PrjPath, MsgBoxStyle.OkOnly, "提示")
        Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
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
