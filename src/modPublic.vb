Imports Excel = Microsoft.Office.Interop.Excel
Module modPublic
    '公共变量和公共函数
    Public xlApp As Excel.Application
    Public xlBook As Excel.Workbook
    Public xlSheet As Excel.Worksheet

    ''' <summary>
    ''' isOpenLastMould reuses the last template in 打开模板; booXltOpend is set once a template
    ''' holding 数据输入 is open; form1ReAddSheetsNames makes Form1 list the sheets again.
    ''' </summary>
    Public isOpenLastMould, booXltOpend, form1ReAddSheetsNames As Boolean

    '注册信息
    Public USBDriverIs As String
    Public RegRightCode As String
    Public MachineNumber As Long
    ''' <summary>
    ''' Added to the top of gaocheng's random ranges: 0 in a registered copy, a spoiler otherwise.
    ''' </summary>
    Public WhosYourDaddy As Integer = SpoilerMM
    Private Const SpoilerMM As Integer = 500

    '控制点：全部、平面点、水准点
    Public YzKzd(), YzPmd(), YzSzd() As PMmodule.PMpoint
    Public PlanZM() As ZdmModule.DataZDM
    Public PlanPM() As XyCalc.DataLinePer
    Public PlanDL() As DataDL
    Public PlanHP(), PlanJK() As caclHp.DataHpJk

    ''' <summary>
    ''' One chain break: written start chainage Qdzh, length L, Zdzh = Qdzh + L and L2 the running
    ''' sum of L up to this break.
    ''' </summary>
    Public Structure DataDL
        Dim Qdzh As Double
        Dim L As Double
        Dim Zdzh As Double
        Dim L2 As Double
    End Structure

    '项目文件及其各数据文件
    Public strPrjpath As String
    Public strDxdPath, strPmpath, strZmpath, strDLpath, strCfgpath, strHPpath, strJKpath As String
    Public booDxdPath, booPmpath, booZmpath, booDLpath, booCfgpath, booHPpath, booJKpath As Boolean

    Public ActiveSheetName, SaveSheetsName As String
    Public IsCalcSZ, IsCalcPM As Boolean

    Private Const WebSite As String = "http://www.updates.example/"

    ''' <summary>1 when xlBook holds a sheet of that name, else 0.</summary>
    Public Function funHasSheet(ByVal sheetName As String) As Integer
        For i = 1 To xlBook.Worksheets.Count
            If xlBook.Worksheets(i).Name = sheetName Then Return 1
        Next
        Return 0
    End Function

    Public Function PathFileExistsB(ByVal path As String) As Boolean
        Return System.IO.File.Exists(path) Or System.IO.Directory.Exists(path)
    End Function

    ''' <summary>The file's name without folder and extension.</summary>
    Public Function getNameInPath(ByVal path As String) As String
        Dim name As String = path.Substring(Math.Max(path.LastIndexOf("\"), path.LastIndexOf("/")) + 1)
        If name.Contains(".") Then name = name.Substring(0, name.LastIndexOf("."))
        Return name
    End Function

    ''' <summary>The page's text, "" when it can't be had.</summary>
    Public Function FunGetWeb(ByVal url As String) As String
        Try
            Using client As New System.Net.WebClient With {.Encoding = System.Text.Encoding.UTF8}
                Return client.DownloadString(url)
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>Opens the default browser at a page of the product's site: help, index, selveria or qqgroup.</summary>
    Public Sub GoWeb(ByVal page As String)
        Try
            ' Mono cannot hand a URL to the shell; xdg-open is the desktop's default opener there.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start("xdg-open", WebSite & page & ".html")
            Else
                Process.Start(WebSite & page & ".html")
            End If
        Catch ex As Exception
            MsgBox("无法打开浏览器：" & WebSite & page & ".html", , "提示")
        End Try
    End Sub

    '注册：解密狗为含 RoadWorks.Lic 的可移动盘
    ''' <summary>
    ''' The root of the first removable drive that holds RoadWorks.Lic, "NoFile" when removable
    ''' drives exist but none holds it, "NoDrv" when there is none.
    ''' </summary>
    Public Function FunFindDriverAppLoad() As String
        Dim drives = System.IO.DriveInfo.GetDrives().Where(Function(d) d.DriveType = System.IO.DriveType.Removable And d.IsReady).ToList()
        If drives.Count = 0 Then Return "NoDrv"
        For Each drive In drives
            Dim root As String = drive.RootDirectory.FullName.TrimEnd("\"c, "/"c)
            If System.IO.File.Exists(root & "\RoadWorks.Lic") Then Return root
        Next
        Return "NoFile"
    End Function

    Private Declare Auto Function GetVolumeInformation Lib "kernel32" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As System.Text.StringBuilder, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As System.Text.StringBuilder, ByVal nFileSystemNameSize As Integer) As Boolean

    ''' <summary>The drive's volume serial number, 0 where the system can't tell.</summary>
    Public Function GetDiskNumber(ByVal drive As String) As Long
        On Error GoTo L0
        Dim serial As Integer
        If GetVolumeInformation(drive & "\", Nothing, 0, serial, 0, 0, Nothing, 0) Then Return serial And &HFFFFFFFFL
L0:
        Return 0
    End Function

    ''' <summary>
    ''' 1 when RegRightCode is the registration code of MachineNumber, else 0. WhosYourDaddy is set
    ''' to 0 when registered and to the spoiler otherwise.
    ''' </summary>
    Public Function IsReged() As Integer
        Dim hash() As Byte
        Using sha As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
            hash = sha.ComputeHash(System.Text.Encoding.ASCII.GetBytes("RoadWorks2:" & MachineNumber))
        End Using
        Dim expected As String = BitConverter.ToString(hash, 0, 8).Replace("-", "")
        If String.Equals(Trim(RegRightCode & ""), expected, StringComparison.OrdinalIgnoreCase) Then
            WhosYourDaddy = 0
            Return 1
        End If
        WhosYourDaddy = SpoilerMM
        Return 0
    End Function
End Module
