' Moves survey and alignment data between the Excel workbook, comma-separated UTF-16 text files
' and module-level arrays, and exports chosen worksheets as a standalone workbook. Each Save
' function reads a block of rows from the "已知数据" sheet, builds a header line such as
' RoadworksFile2.0-PM followed by one comma-joined record per line, and asks for the target path
' with Excel's save dialog. Each Open function reads a path that funOpenPrj stored, rejects the
' file unless its first line is the matching header, and fills the global array for that data
' kind, so funOpenPrj must run first. The Open and Save functions report 1 for success and 0 for
' failure, and the Save functions also return 1 when the dialog is cancelled.
Imports Microsoft.Office.Interop.Excel

Module modIO
    '打开和保存整理数据用的程序和函数
    '包括打开和保存"已知数据"的所有数据,如导线点坐标，平曲线要素，纵坡数据,断链数据等
    '相关保存命令自动把数据从已知数据工作表中拿出来保存
    Function CopyasNumber(ByVal sName As String) As Integer  '将文本格式的数字单元格转换为数字格式
        ' Sets the shared xlSheet, so code that uses xlSheet afterwards sees this sheet. Pasting
        ' values over the whole sheet replaces every formula with its current result. Activate
        ' comes first because Range.Select works only on the active sheet. Nothing assigns the
        ' result, so callers get 0.
        xlSheet = xlBook.Worksheets(sName)
        With xlSheet
            '激活到工作表
            .Activate()
            '复制所有的区域
            xlSheet.Cells.Copy()
            '选择性粘贴，转换所有内容为数值
            xlSheet.Cells.PasteSpecial(Paste:=Microsoft.Office.Interop.Excel.XlPasteType.xlPasteValues, _
                                       Operation:=Microsoft.Office.Interop.Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone)

            ' Leaves copy mode so the copied area is released before the next sheet is processed.
            xlApp.CutCopyMode = False
            .Range("A1").Select()
        End With

    End Function

    Sub SaveSheets(ByVal SheetNames As String)
        '另存为相关的一个或多个工作表
        On Error GoTo ErrHandler
        ' xlBook0 keeps the original workbook because xlBook is pointed at the new copy below; the
        ' save, cancel and error paths point xlBook back to it.
        Dim xlBook0 As Workbook
        xlBook0 = xlBook

        Dim arr() As String
        arr = Split(SheetNames, ",")

        ' All names are checked before anything is copied, so a missing sheet stops the export
        ' before any new workbook is created.
        For i = 0 To UBound(arr)
            If funHasSheet(arr(i)) = False Then
                MsgBox("模板中没有找到名字为：" & arr(i) & " 的工作表")
                Exit Sub
            End If
        Next
        xlSheet = xlBook.Worksheets("数据输入")
        Dim sFileName2 As String
        With xlSheet
            ' The default file name is B2 and E2 of 数据输入 joined by a space, with .xlsx appended
            ' unless it is already there; e.g. "K1" and "水准" give "K1 水准.xlsx".
            sFileName2 = Trim(.Range("B2").Value) & " " & Trim(.Range("E2").Value)
            If Right(sFileName2, 5) = ".xlsx" Then
                'do nothing
            Else
                sFileName2 = sFileName2 & ".xlsx"
            End If
        End With
        Dim sel As Sheets
        ' Split yields a string array, which Sheets accepts as a multi-sheet selection. Copy with
        ' no destination puts those sheets into a new workbook that becomes the active one, which
        ' is why xlBook is re-read from ActiveWorkbook.
        sel = xlApp.Sheets(Split(SheetNames, ","))
        sel.Copy()
        xlBook = xlApp.ActiveWorkbook   '当前激活的工作簿
        For i = 0 To UBound(arr)
            If funHasSheet(arr(i)) = False Then
                MsgBox("模板中没有找到名字为：" & arr(i) & " 的工作表")
                Exit Sub

            End If
            ' Values are pasted over formulas in the copy, so the saved file keeps the results
            ' without referring back to the template.
            CopyasNumber(arr(i))
        Next
        Dim sFileName As String
        ' The loop shows the dialog again only when the chosen file exists and the user declines
        ' to replace it.
        Do
            '使用文件另存为对话框让用户确定存放的文件夹及文件名,指定默认文件名:sFileName2
            sFileName = xlApp.GetSaveAsFilename(sFileName2, "Excel 工作表簿(*.xlsx),*.xlsx", , "保存")
            ' GetSaveAsFilename returns False when cancelled, which reads as the text "False"
            ' here; the unsaved copy is then discarded.
            If LCase(sFileName) = "false" Then
                xlBook.Close(False)
                xlBook = xlBook0
                Exit Do
            Else
                If PathFileExistsB(sFileName) Then
                    If MsgBox(sFileName & vbCrLf & "文件已经存在，要替换它吗？", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "确认保存") = MsgBoxResult.Yes Then
                        ' Alerts are turned off so SaveAs does not ask about overwriting a second
                        ' time.
                        xlApp.DisplayAlerts = False
                        xlBook.SaveAs(sFileName, XlFileFormat.xlOpenXMLWorkbook)
                        xlBook.Close(False)
                        xlBook = xlBook0
                        xlApp.DisplayAlerts = True
                        Exit Do
                    End If
                Else
                    xlApp.DisplayAlerts = False
                    xlBook.SaveAs(sFileName, XlFileFormat.xlOpenXMLWorkbook)
                    xlBook.Close(False)
                    xlBook = xlBook0
                    xlApp.DisplayAlerts = True
                    Exit Do

                End If

            End If
        Loop
        Exit Sub
ErrHandler:
        MsgBox("文件保存失败！", MsgBoxStyle.OkOnly, "提示")
        ' The copy is closed only if it was already made. If the failure came before sel.Copy,
        ' xlBook is still the original and is left open.
        If xlBook IsNot xlBook0 Then xlBook.Close(False)
        xlBook = xlBook0
        xlApp.DisplayAlerts = True

    End Sub

    Function UnicodeFileWrite(ByVal sFileName As String, ByVal vVar As String) As Integer
        '以Unicode方式写文件的程序
        On Error GoTo ErrHandler
        ' Opens for overwrite (append False) with UTF-16 little-endian encoding, which writes a
        ' byte order mark at the start of the file.
        Dim objWriter As New System.IO.StreamWriter(sFileName, False, System.Text.Encoding.Unicode)
        ' The readers split on vbCrLf, so the last line ends with it on every system.
        objWriter.NewLine = vbCrLf
        ' WriteLine adds a vbCrLf after vVar. Because the Save functions already end their text
        ' with one, the file ends with an empty line that the readers' Len checks skip.
        objWriter.WriteLine(vVar)
        objWriter.Close()
        UnicodeFileWrite = 1
        Exit Function
ErrHandler:
        UnicodeFileWrite = 0

    End Function

    Function UnicodeFileRead(ByVal sFileName As String) As String
        '以Unicode方式读文件的程序
        On Error GoTo ErrHandler
        ' File.ReadAllText honours a byte order mark, so files from UnicodeFileWrite are decoded
        ' as UTF-16; only unmarked files fall back to the system's default code page. Any read
        ' error, such as a missing file, yields an empty string, which then fails the header check
        ' in the callers.
        UnicodeFileRead = System.IO.File.ReadAllText(sFileName, System.Text.Encoding.Default)
        Exit Function
ErrHandler:
        UnicodeFileRead = ""

    End Function

    Function FunOpenYZD() As Integer '读入导线点文件
        Dim xi As Integer
        Dim zi As Integer
        On Error GoTo ErrHandler
        Dim i As Integer
        With xlSheet
            Dim strdxdText As String
            strdxdText = UnicodeFileRead(strDxdPath)
            Dim dxdArr() As String
            ' Index 0 must be the header; each later non-empty line is one point.
            dxdArr = Split(strdxdText, vbCrLf)
            If dxdArr(0) = "RoadworksFile2.0-dxd" Then
                For i = 1 To UBound(dxdArr)
                    If Len(dxdArr(i)) Then
                        Dim arr() As String

                        '存为:name,x,y,z 以,间隔
                        arr = Split(dxdArr(i), ",")
                        ' The entry index follows the file line index. A blank line in the middle
                        ' of the list therefore leaves a default entry in its slot, while trailing
                        ' empty pieces after the final vbCrLf are skipped without growing the
                        ' array. A line with fewer than four fields, or with a non-numeric
                        ' coordinate, jumps to ErrHandler and leaves YzKzd partly filled.
                        ReDim Preserve YzKzd(i - 1)
                        YzKzd(i - 1).Name = arr(0)
                        YzKzd(i - 1).X = CDbl(arr(1))
                        YzKzd(i - 1).Y = CDbl(arr(2))
                        YzKzd(i - 1).Z = CDbl(arr(3))

                    End If
                Next
                ' A closing entry named 不计算 with all coordinates set to -1 is appended after the
                ' file's points. Its nonzero values put it at the end of both YzPmd and YzSzd
                ' below.
                i = UBound(YzKzd) + 1
                ReDim Preserve YzKzd(i)
                YzKzd(i).Name = "不计算"
                YzKzd(i).X = -1
                YzKzd(i).Y = -1
                YzKzd(i).Z = -1
            Else
                FunOpenYZD = 0
                Exit Function
            End If

            ' Truncating both lists to one element drops entries from an earlier load; xi and zi
            ' then refill them from index 0.
            ReDim Preserve YzPmd(0)
            ReDim Preserve YzSzd(0)
            For i = 0 To UBound(YzKzd)
                ' A point goes to YzPmd when both X and Y are nonzero, and to YzSzd when Z is
                ' nonzero, so it can land in both lists or in neither. For example, "A,100,200,0"
                ' goes only to YzPmd and "B,0,0,35.2" only to YzSzd.
                If YzKzd(i).X <> 0 And YzKzd(i).Y <> 0 Then
                    ReDim Preserve YzPmd(xi)
                    YzPmd(xi) = YzKzd(i)
                    xi = xi + 1
                End If
                If YzKzd(i).Z <> 0 Then
                    ReDim Preserve YzSzd(zi)
                    YzSzd(zi) = YzKzd(i)
                    zi = zi + 1
                End If
            Next
        End With
        FunOpenYZD = 1
        Exit Function
ErrHandler:
        FunOpenYZD = 0

    End Function

    Function FunSavePM() As Integer '保存平曲线数据
        '保存平曲线数据的有关程序和函数
        Dim data() As XyCalc.DataLinePer
        On Error GoTo ErrHandler
        xlSheet = xlBook.Worksheets("已知数据")
        Dim n As Integer
        Dim tempStr As String
        Dim sFileName As String
        With xlSheet
            n = 0
            ReDim Preserve data(n)
            ' Rows from 4 down are read until column K (Length) is empty, and Val turns blank or
            ' non-numeric cells into 0. With no rows, data keeps its single default element and
            ' one line of zeros is written.
            Do While Len(.Range("K" & (n + 4)).Value)
                ReDim Preserve data(n)
                data(n).Qdzh = Val(.Range("G" & (n + 4)).Value)
                data(n).QdW = Val(.Range("H" & (n + 4)).Value)
                data(n).QdX = Val(.Range("I" & (n + 4)).Value)
                data(n).QdY = Val(.Range("J" & (n + 4)).Value)
                data(n).Length = Val(.Range("K" & (n + 4)).Value)
                data(n).QdR = Val(.Range("L" & (n + 4)).Value)
                data(n).ZdR = Val(.Range("M" & (n + 4)).Value)
                n = n + 1
            Loop
            tempStr = "RoadworksFile2.0-PM" & vbCrLf
            ' The column order written here is the order in which FunOpenPM indexes arr(0) to
            ' arr(6), so both must change together.
            For i = 0 To UBound(data)
                tempStr = tempStr & CStr(data(i).Qdzh) & "," & CStr(data(i).QdW) & "," & CStr(data(i).QdX) & "," & CStr(data(i).QdY) &
                "," & CStr(data(i).Length) & "," & CStr(data(i).QdR) & "," & CStr(data(i).ZdR) & vbCrLf
            Next

            '使用文件另存为对话框让用户确定存放的文件夹及文件名
            sFileName = xlApp.GetSaveAsFilename("", "内业小宝项目平曲线文件(*.PM),*.PM", , "保存")
            ' A cancelled dialog writes nothing and still returns 1. A failed write only shows a
            ' message and also returns 1.
            If LCase(sFileName) = "false" Then
                'do nothing
            Else
                If UnicodeFileWrite(sFileName, tempStr) = 1 Then
                    MsgBox("平曲线文件保存成功！" & vbCrLf & sFileName, MsgBoxStyle.OkOnly, "提示")
                Else
                    MsgBox("平曲线文件保存失败！", MsgBoxStyle.OkOnly, "提示")
                End If

            End If
        End With

        Return 1
ErrHandler:
        Return 0

    End Function
    Function FunOpenPM() As Integer
        '读入pm文件
        On Error GoTo ErrHandler
        Dim strPmText As String
        strPmText = UnicodeFileRead(strPmpath)
        Dim pmArr() As String
        pmArr = Split(strPmText, vbCrLf)
        If pmArr(0) = "RoadworksFile2.0-PM" Then
            Dim arr() As String
            Dim i As Integer
            ' The loop runs to UBound - 1 and reads pmArr(i + 1), which skips the header, so
            ' PlanPM(i) matches data line i + 1.
            For i = 0 To UBound(pmArr) - 1
                '导入平曲线的文本 
                '存为:qdzh,qdw,qdx,qdy,length,qdr,zdr
                If Len(pmArr(i + 1)) Then
                    arr = Split(pmArr(i + 1), ",")

                    ReDim Preserve PlanPM(i)

                    PlanPM(i).Qdzh = arr(0)
                    PlanPM(i).QdW = arr(1)
                    ' 57.29577951308238 is 180/π, so QdW2 is the value from XyCalc.DEG converted
                    ' from degrees to radians.
                    PlanPM(i).QdW2 = XyCalc.DEG(arr(1)) / 57.29577951308238
                    PlanPM(i).QdX = arr(2)
                    PlanPM(i).QdY = arr(3)
                    PlanPM(i).Length = arr(4)
                    ' Q is 0 only when both radii are 0, -1 when either is negative, and 1
                    ' otherwise; e.g. "0,-300" gives -1 and "500,0" gives 1.
                    If arr(5) = 0 And arr(6) = 0 Then
                        PlanPM(i).Q = 0
                    Else
                        If arr(5) < 0 Or arr(6) < 0 Then
                            PlanPM(i).Q = -1   '左偏
                        Else
                            PlanPM(i).Q = 1    '右偏
                        End If
                    End If
                    ' A zero radius is stored as 10^45 instead of 0, so QdR and ZdR never hold
                    ' zero after loading.
                    If CDbl(arr(5)) = 0 Then
                        PlanPM(i).QdR = 10 ^ 45
                    Else
                        PlanPM(i).QdR = arr(5)
                    End If

                    If CDbl(arr(6)) = 0 Then
                        PlanPM(i).ZdR = 10 ^ 45
                    Else
                        PlanPM(i).ZdR = arr(6)
                    End If


                End If
            Next
        Else
            FunOpenPM = 0
            Exit Function
        End If

        FunOpenPM = 1
        Exit Function

ErrHandler:
        FunOpenPM = 0

    End Function

    Function FunSaveZM() As Integer '保存纵面数据
        Dim data() As ZdmModule.DataZDM
        On Error GoTo ErrHandler   '保存
        xlSheet = xlBook.Worksheets("已知数据")
        Dim n As Integer
        Dim tempStr As String
        Dim sFileName As String
        With xlSheet
            n = 0
            ReDim Preserve data(n)
            ' Each record is a window of three consecutive rows (n+4, n+5, n+6) in columns N and
            ' O, with the radius taken from column P of the middle row. Neighbouring records
            ' therefore share two points: rows 4–6 make record 0 and rows 5–7 make record 1. The
            ' loop ends when column N is empty at the window's third row.
            Do While Len(.Range("N" & (n + 6)).Value)
                ReDim Preserve data(n)
                data(n).BpdzhAstr = .Range("N" & (n + 4)).Value
                data(n).BpdgcA = Val(.Range("O" & (n + 4)).Value)
                data(n).BpdzhBstr = .Range("N" & (n + 5)).Value
                data(n).BpdgcB = Val(.Range("O" & (n + 5)).Value)
                data(n).BpdzhCstr = .Range("N" & (n + 6)).Value
                data(n).BpdgcC = Val(.Range("O" & (n + 6)).Value)
                data(n).Rz = Val(.Range("P" & (n + 5)).Value)
                n = n + 1
            Loop
            ' Fewer than three points make no vertical curve; the caller reports it.
            If n = 0 Then Return 0
            tempStr = "RoadworksFile2.0-ZM" & vbCrLf
            ' Fields are written in the order FunOpenZM reads them back, arr(0) to arr(6).
            For i = 0 To UBound(data)
                tempStr = tempStr & CStr(data(i).BpdzhAstr) & "," & CStr(data(i).BpdgcA) & "," & CStr(data(i).BpdzhBstr) & "," & CStr(data(i).BpdgcB) &
                "," & CStr(data(i).BpdzhCstr) & "," & CStr(data(i).BpdgcC) & "," & CStr(data(i).Rz) & vbCrLf
            Next

            '使用文件另存为对话框让用户确定存放的文件夹及文件名
            sFileName = xlApp.GetSaveAsFilename("", "内业小宝项目纵断面文件(*.ZM),*.ZM", , "保存")
            ' As in FunSavePM, a cancelled dialog or a failed write still returns 1.
            If LCase(sFileName) = "false" Then
                'do nothing
            Else
                If UnicodeFileWrite(sFileName, tempStr) = 1 Then
                    MsgBox("纵断面文件保存成功！" & vbCrLf & sFileName, MsgBoxStyle.OkOnly, "提示")
                Else
                    MsgBox("纵断面文件保存失败！", MsgBoxStyle.OkOnly, "失败")
                End If
            End If
        End With

        Return 1
ErrHandler:
        Return 0
    End Function


    Function FunOpenZM() As Integer '读入zm文件
        '读入zm文件,转化为ZDM(pdzha,pdpca,pdzhb,pdpcb,pdzhc,pdpcd,rz)
        '调用相关计算得出其它数据(预置竖曲线中的数据)
        On Error GoTo ErrHandler
        Dim strZmText As String
        strZmText = UnicodeFileRead(strZmpath)
        Dim pmArr() As String
        pmArr = Split(strZmText, vbCrLf)
        If pmArr(0) = "RoadworksFile2.0-ZM" Then
            Dim arr() As String
            Dim i As Integer
            ' As in FunOpenPM, PlanZM(i) corresponds to data line i + 1.
            For i = 0 To UBound(pmArr) - 1
                '导入纵断面的文本
                '存为:bpdzhA,bpdgcA,bpdzhB,bpdgcB,bpdzhC,bpdgcC,rz
                If Len(pmArr(i + 1)) Then
                    arr = Split(pmArr(i + 1), ",")
                    ReDim Preserve PlanZM(i)
                    PlanZM(i).BpdzhAstr = arr(0)    '变坡点的点号
                    PlanZM(i).BpdgcA = arr(1)   '变坡点的高程
                    PlanZM(i).BpdzhBstr = arr(2)    '变坡点的点号
                    PlanZM(i).BpdgcB = arr(3)   '变坡点的高程
                    PlanZM(i).BpdzhCstr = arr(4)    '变坡点的点号
                    PlanZM(i).BpdgcC = arr(5)   '变坡点的高程
                    PlanZM(i).Rz = arr(6)  '纵坡的半径
                    ' The whole record is replaced by the value ZdmModule.qsj returns from the
                    ' seven parsed fields, so the assignments above serve only as its inputs.
                    PlanZM(i) = ZdmModule.qsj(PlanZM(i).BpdzhAstr, PlanZM(i).BpdgcA, PlanZM(i).BpdzhBstr, PlanZM(i).BpdgcB, PlanZM(i).BpdzhCstr, PlanZM(i).BpdgcC, PlanZM(i).Rz)
                End If
            Next
        Else
            FunOpenZM = 0
            Exit Function
        End If
        FunOpenZM = 1
        Exit Function

ErrHandler:
        FunOpenZM = 0

    End Function

    Function FunOpenDL() As Integer '读入断链文件
        On Error GoTo ErrHandler
        Dim strDLText As String
        strDLText = UnicodeFileRead(strDLpath)
        Dim pmArr() As String
        pmArr = Split(strDLText, vbCrLf)
        If pmArr(0) = "RoadworksFile2.0-DL" Then
            Dim arr() As String
            Dim i As Integer
            For i = 0 To UBound(pmArr) - 1
                If Len(pmArr(i + 1)) Then
                    arr = Split(pmArr(i + 1), ",")
                    ReDim Preserve PlanDL(i)
                    PlanDL(i).Qdzh = arr(0)
                    PlanDL(i).L = arr(1)
                    ' Zdzh is Qdzh plus L, and L2 is the running sum of L over the lines so far.
                    ' For example, lines "100,5" and "300,-2" give Zdzh 105 and 298 and L2 5 and
                    ' 3.
                    PlanDL(i).Zdzh = PlanDL(i).Qdzh + PlanDL(i).L
                    If i = 0 Then
                        PlanDL(i).L2 = PlanDL(i).L
                    Else
                        PlanDL(i).L2 = PlanDL(i - 1).L2 + PlanDL(i).L
                    End If
                End If
            Next
        Else
            FunOpenDL = 0
            Exit Function
        End If
        FunOpenDL = 1
        Exit Function
ErrHandler:
        FunOpenDL = 0
    End Function

    Function FunSaveDL() As Integer
        '保存已知数据中的断链数据
        '可以保存的数据:起点桩号,长度
        On Error GoTo ErrHandler
        xlSheet = xlBook.Worksheets("已知数据")
        Dim n As Integer
        Dim tempStr As String
        Dim sFileName As String
        With xlSheet
            n = 0
            ' The shared PlanDL is cleared and refilled from columns Q and R starting at row 4, so
            ' saving also replaces the loaded chain-break data. Zdzh and L2 are not computed here
            ' and stay at their defaults until FunOpenDL runs.
            ReDim PlanDL(n)
            Do While Len(.Range("Q" & (n + 4)).Value)
                ReDim Preserve PlanDL(n)
                PlanDL(n).Qdzh = Val(.Range("Q" & (n + 4)).Value)
                PlanDL(n).L = Val(.Range("R" & (n + 4)).Value)
                n = n + 1
            Loop
            tempStr = "RoadworksFile2.0-DL" & vbCrLf
            For i = 0 To UBound(PlanDL)
                tempStr = tempStr & CStr(PlanDL(i).Qdzh) & "," & CStr(PlanDL(i).L) & vbCrLf
            Next
            '另存为

            sFileName = xlApp.GetSaveAsFilename("", "内业小宝项目断链文件(*.DL),*.DL", , "保存")
            If LCase(sFileName) = "false" Then
                'do nothing
            Else
                If UnicodeFileWrite(sFileName, tempStr) = 1 Then
                    MsgBox("断链文件保存成功！" & vbCrLf & sFileName, MsgBoxStyle.OkOnly, "提示")
                Else
                    MsgBox("断链文件保存失败！", MsgBoxStyle.OkOnly, "失败")
                End If
            End If
        End With

        Return 1
ErrHandler:
        Return 0

    End Function

    Function FunSaveYZD() As Integer '保存
        '将导线点数据保存为可以打开的*.Dxd文件,以RoadworksFile2.0-dxd开头
        '可以保存的数据:name,x,y,z
        On Error GoTo ErrHandler
        xlSheet = xlBook.Worksheets("已知数据")
        Dim n As Integer
        Dim tempStr As String
        Dim sFileName As String
        With xlSheet
            n = 0
            ' The shared YzKzd is cleared and refilled from columns A to D. The 不计算 entry is not
            ' added and YzPmd and YzSzd are not rebuilt; only FunOpenYZD does those steps.
            ReDim YzKzd(n)
            Do While Len(.Range("A" & (n + 4)).Value)
                ReDim Preserve YzKzd(n)
                YzKzd(n).Name = .Range("A" & (n + 4)).Value
                YzKzd(n).X = Val(.Range("B" & (n + 4)).Value)
                YzKzd(n).Y = Val(.Range("C" & (n + 4)).Value)
                YzKzd(n).Z = Val(.Range("D" & (n + 4)).Value)
                n = n + 1
            Loop
            tempStr = "RoadworksFile2.0-dxd" & vbCrLf
            For i = 0 To UBound(YzKzd)
                tempStr = tempStr & YzKzd(i).Name & "," & CStr(YzKzd(i).X) & "," & CStr(YzKzd(i).Y) & "," & CStr(YzKzd(i).Z) & vbCrLf
            Next
            '另存为

            sFileName = xlApp.GetSaveAsFilename("", "内业小宝项目导线点文件(*.Dxd),*.Dxd", , "保存")
            If LCase(sFileName) = "false" Then
                'do nothing
            Else
                If UnicodeFileWrite(sFileName, tempStr) = 1 Then
                    MsgBox("导线点文件保存成功！" & vbCrLf & sFileName, MsgBoxStyle.OkOnly, "提示")
                Else
                    MsgBox("导线点文件保存失败！", MsgBoxStyle.OkOnly, "失败")
                End If
            End If
        End With

        Return 1
ErrHandler:
        Return 0


    End Function

    Function funOpenCfg(ByVal cfgPath As String) As Integer '打开配置文件
        On Error GoTo ErrHandler
        ' When the file is missing, the function returns 0 and leaves every setting at its current
        ' value; otherwise each key is read with the literal shown as its third argument.
        If PathFileExistsB(cfgPath) Then
            '平面设计最大最小偏距的设置
            PmdMin = ReadINI("PM", "PmdMin", "-5", cfgPath)
            PmdMax = ReadINI("PM", "PmdMax", "5", cfgPath)
            '坡度设计最大最小的设置
            TcMin = ReadINI("SZ", "TcMin", "0.2", cfgPath)
            TcMax = ReadINI("SZ", "TcMax", "4.8", cfgPath)
            DcMin = ReadINI("SZ", "DcMin", "0", cfgPath)
            DcMax = ReadINI("SZ", "DcMax", "50", cfgPath)
            InaMin = ReadINI("SZ", "InaMin", "-3", cfgPath)
            InaMax = ReadINI("SZ", "InaMax", "3", cfgPath)
            '设置最大最小的设置
            szdMin = ReadINI("SZ", "szdMin", "-2", cfgPath)
            szdMax = ReadINI("SZ", "szdMax", "2", cfgPath)
            speedZD = ReadINI("SZ", "speedZD", "0.6", cfgPath)
            '数值设计的一些设置
            ShowZdgc = ReadINI("SZ", "ShowZdgc", "false", cfgPath)
            ShowZjd = ReadINI("SZ", "ShowZjd", "true", cfgPath)
            ShowMeters = ReadINI("SZ", "ShowMeters", "true", cfgPath)
            ShowPjOnInfo = ReadINI("SZ", "ShowPjOnInfo", "true", cfgPath)
            VarTitle = ReadINI("SZ", "VarTitle", "ZD", cfgPath)

            '下面是关于工作表的一些设置
            ActiveSheetName = ReadINI("Sheets", "ActiveSheetName", "水准表", cfgPath)
            SaveSheetsName = ReadINI("Sheets", "SaveSheetsName", "属于你自己项目表格", cfgPath)

            Return 1
        Else
            Return 0
        End If
ErrHandler:
        Return 0

    End Function

    Function funOpenPrj(ByVal PrjPath As String) As Integer '打开路路设计的有关数据
        On Error GoTo ErrHandler
        ' These are the paths the Open functions read: strDxdPath by FunOpenYZD, strPmpath by
        ' FunOpenPM, strZmpath by FunOpenZM and strDLpath by FunOpenDL, so this must run before
        ' them. strCfgpath, strHPpath and strJKpath are not used in this module.
        strDxdPath = ReadINI("Selveria.net", "DxdPath", "", PrjPath)
        strPmpath = ReadINI("Selveria.net", "PmPath", "", PrjPath)
        strZmpath = ReadINI("Selveria.net", "ZmPath", "", PrjPath)
        strDLpath = ReadINI("Selveria.net", "DLPath", "", PrjPath)
        strCfgpath = ReadINI("Selveria.net", "CFGPath", "", PrjPath)
        strHPpath = ReadINI("Selveria.net", "HPPath", "", PrjPath)
        strJKpath = ReadINI("Selveria.net", "JKPath", "", PrjPath)

        Return 1
ErrHandler:
        Return 0

    End Function


End Module
