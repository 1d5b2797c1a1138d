''' <summary>
''' Interpolates cross slope (HP) and widening (JK) values by station, for either the left or the
''' right side. Station rows are read from the worksheet 已知数据 and saved as a text file: the first
''' line is a format tag, followed by one "station,left,right" line per row. Loading such a file
''' turns each pair of consecutive lines into one segment in PlanHP or PlanJK. funGetHP and funGetJK
''' find the segment that contains a station and pass it to CalcInsertValue, whose curve shape comes
''' from the shared HPmode or JKmode. A file must be loaded before lookups give results, and PDHPzh
''' and PDJKzh also need the file to still exist at its path.
''' </summary>
Module caclHp

    ''' <summary>
    ''' Curve shape that funGetHP passes to CalcInsertValue: 1 is linear and 3, 4 or 5 are the
    ''' polynomial easings; any other value makes CalcInsertValue return 0.
    ''' </summary>
    Public HPmode As Long
    ''' <summary>
    ''' Curve shape that funGetJK passes to CalcInsertValue, with the same values as HPmode.
    ''' </summary>
    Public JKmode As Long

    '计算高程、加宽

    '已知直线坡度 = (终点高-起点高)/长度
    '里程-起点里程 = 起点高程 + 坡度 * 长度
    Private Function CalcInsertValue(zh As Double, Wc As DataHpJk, ByVal LorR As Long, Optional ByVal model As Long = 1) As Double
        ' Returns the value at station zh inside segment Wc. LorR below zero reads the left pair
        ' NumLA to NumLB, otherwise the right pair NumRA to NumRB. bai is the covered fraction, 0
        ' at ZhA and 1 at ZhB, and each model turns it into a 0..1 weight on the end-minus-start
        ' difference. A model other than 1, 3, 4 or 5 reaches End Function and returns 0.
        Dim bai As Double
        '起止里程有效性
        If zh < Wc.ZhA Or zh > Wc.ZhB Then
            ' Stations outside [ZhA, ZhB] give -1, the same result as a zero-length segment below.
            CalcInsertValue = -1
            Exit Function
        End If

        '模式1：直线段
        If model = 1 Then
            '计算直线坡度
            Wc.L = Wc.ZhB - Wc.ZhA
            ' A zero-length segment would divide by zero, so it also yields -1.
            If Wc.L = 0 Then Return -1
            ' Example: ZhA=100, ZhB=200, zh=125, NumRA=2, NumRB=-2 gives 25*(-4)/100+2 = 1.
            If LorR < 0 Then
                '如果以前台为计算终点
                CalcInsertValue = (zh - Wc.ZhA) * (Wc.NumLB - Wc.NumLA) / Wc.L + Wc.NumLA
            Else
                '如果以前台为计算起点
                CalcInsertValue = (zh - Wc.ZhA) * (Wc.NumRB - Wc.NumRA) / Wc.L + Wc.NumRA
            End If
            Return CalcInsertValue
        End If

        '模式3：抛物线高次3
        If model = 3 Then
            '计算坡度
            '先求高
            Wc.L = Wc.ZhB - Wc.ZhA
            If Wc.L = 0 Then Return -1
            ' The weight 3b²−2b³ has zero slope at both ends. Example: ZhA=100, ZhB=200, zh=150
            ' gives b=0.5 and weight 0.75−0.25=0.5, so with NumLA=2 and NumLB=4 the result is 3.
            bai = (zh - Wc.ZhA) / Wc.L
            If LorR < 0 Then
                '如果以前台为计算终点
                CalcInsertValue = (3 * bai ^ 2 - 2 * bai ^ 3) * (Wc.NumLB - Wc.NumLA) + Wc.NumLA
            Else
                '如果以前台为计算起点
                CalcInsertValue = (3 * bai ^ 2 - 2 * bai ^ 3) * (Wc.NumRB - Wc.NumRA) + Wc.NumRA
            End If
            Return CalcInsertValue
        End If
        '抛物线高次4
        If model = 4 Then
            Wc.L = Wc.ZhB - Wc.ZhA
            If Wc.L = 0 Then Return -1
            ' The weight 4b³−3b⁴ also runs from 0 to 1 but rises later: at b=0.5 it is
            ' 0.5−0.1875=0.3125.
            bai = (zh - Wc.ZhA) / Wc.L
            If LorR < 0 Then
                '如果以前台为计算终点
                CalcInsertValue = (4 * bai ^ 3 - 3 * bai ^ 4) * (Wc.NumLB - Wc.NumLA) + Wc.NumLA
            Else
                '如果以前台为计算起点
                CalcInsertValue = (4 * bai ^ 3 - 3 * bai ^ 4) * (Wc.NumRB - Wc.NumRA) + Wc.NumRA
            End If
            Return CalcInsertValue
        End If
        '模式5：抛物线高次5
        If model = 5 Then
            Wc.L = Wc.ZhB - Wc.ZhA
            If Wc.L = 0 Then Return -1
            ' The weight 5b⁴−4b⁵ rises later still: at b=0.5 it is 0.3125−0.125=0.1875, and it
            ' reaches 1 at b=1.
            bai = (zh - Wc.ZhA) / Wc.L
            If LorR < 0 Then
                '如果以前台为计算终点
                CalcInsertValue = (5 * bai ^ 4 - 4 * bai ^ 5) * (Wc.NumLB - Wc.NumLA) + Wc.NumLA
            Else
                '如果以前台为计算起点
                CalcInsertValue = (5 * bai ^ 4 - 4 * bai ^ 5) * (Wc.NumRB - Wc.NumRA) + Wc.NumRA
            End If
            Return CalcInsertValue
        End If

    End Function
    ''' <summary>
    ''' Format tags are written as the first line of each file and compared exactly on load, so each
    ''' loader rejects the other kind of file.
    ''' </summary>
    Public Const FileHPString As String = "RoadHdmFile2.0-HP"
    Public Const FileJKString As String = "RoadHdmFile2.0-JK"

    Public Function FunSaveHPFile() As Long
        On Error GoTo Fail
        ' Rows start at worksheet row 4. Columns S, T and U hold station text, left value and
        ' right value, and the first empty S cell ends the list.
        xlSheet = xlBook.Worksheets("已知数据")
        Dim i As Long
        Dim DataHP() As DataHpJk
        Dim Str As String
        Dim [Cstr] As String

        With xlSheet
            i = 0
            ' Sizing the array before the loop keeps UBound valid when row 4 is empty; in that
            ' case the file gets one line with an empty station and zeros.
            ReDim Preserve DataHP(i)
            Do While Len(.Range("S" & (i + 4)).Value) <> 0
                ReDim Preserve DataHP(i)
                DataHP(i).ZHAstr = .Range("S" & (i + 4)).Value
                ' Val turns non-numeric cells into 0 instead of raising an error.
                DataHP(i).NumLA = Val(.Range("T" & (i + 4)).Value)
                DataHP(i).NumRA = Val(.Range("U" & (i + 4)).Value)
                i = i + 1
            Loop
            Str = FileHPString & vbCrLf
            For i = 0 To UBound(DataHP)
                Str = Str & DataHP(i).ZHAstr & "," & DataHP(i).NumLA & "," & DataHP(i).NumRA & vbCrLf
            Next i
            ' Excel's GetSaveAsFilename returns False when the dialog is cancelled; the next test
            ' catches this, and nothing is written.
            [Cstr] = xlApp.GetSaveAsFilename("", "内业小宝项目横坡文件(*.HP),*.HP", , "保存")
            If LCase([Cstr]) <> "false" Then
                If UnicodeFileWrite([Cstr], Str) = 1 Then
                    MsgBox("横坡超高文件保存成功！" & vbCrLf & [Cstr], vbOKOnly, "提示")
                Else
                    MsgBox("横坡超高文件保存失败！", vbOKOnly, "失败")
                End If
            End If
        End With
        ' 1 is also returned after a cancel or a failed write; 0 comes only from a raised error.
        Return 1
Fail:
        Return 0
    End Function
    Public Function FunSaveJKFile() As Long
        On Error GoTo Fail
        ' Same layout as the cross-slope save, but using columns V, W and X and the JK tag.
        xlSheet = xlBook.Worksheets("已知数据")
        Dim i As Long
        Dim DataJK() As DataHpJk
        Dim Str As String
        Dim [Cstr] As String

        With xlSheet
            i = 0
            ReDim Preserve DataJK(i)
            Do While Len(.Range("V" & (i + 4)).Value) <> 0
                ReDim Preserve DataJK(i)
                DataJK(i).ZHAstr = .Range("V" & (i + 4)).Value
                DataJK(i).NumLA = Val(.Range("W" & (i + 4)).Value)
                DataJK(i).NumRA = Val(.Range("X" & (i + 4)).Value)
                i = i + 1
            Loop
            Str = FileJKString & vbCrLf
            For i = 0 To UBound(DataJK)
                Str = Str & DataJK(i).ZHAstr & "," & DataJK(i).NumLA & "," & DataJK(i).NumRA & vbCrLf
            Next i
            [Cstr] = xlApp.GetSaveAsFilename("", "内业小宝项目加宽文件(*.JK),*.JK", , "保存")
            If LCase([Cstr]) <> "false" Then
                If UnicodeFileWrite([Cstr], Str) = 1 Then
                    MsgBox("宽度加宽文件保存成功！" & vbCrLf & [Cstr], vbOKOnly, "提示")
                Else
                    MsgBox("宽度加宽文件保存失败！", vbOKOnly, "失败")
                End If
            End If
        End With
        Return 1
Fail:
        Return 0
    End Function
    Function FunOpenHPFile(ByVal sFileName As String) As Long

        On Error GoTo Fail
        Dim Str_File As String
        Dim Arr_Text() As String
        Str_File = UnicodeFileRead(sFileName)
        ' Splitting on CrLf leaves an empty last element when the text ends with a line break, as
        ' saved files do.
        Arr_Text = Split(Str_File, vbCrLf)

        Dim i As Long
        If Arr_Text(0) = FileHPString Then
            Dim Arr_hp() As String
            Dim Arr_hp2() As String
            For i = 1 To UBound(Arr_Text) - 1
                If Len(Arr_Text(i + 1)) <> 0 Then
                    Arr_hp = Split(Arr_Text(i), ",")
                    Arr_hp2 = Split(Arr_Text(i + 1), ",")
                    ReDim Preserve PlanHP(i - 1)
                    PlanHP(i - 1).ZHAstr = Arr_hp(0)
                    ' A leading * marks a station that is passed to AddDL with True after the * is
                    ' stripped; other stations pass their text with False. The raw text stays in
                    ' ZHAstr.
                    If Left(Arr_hp(0), 1) = "*" Then
                        PlanHP(i - 1).ZhA_Dlq = Val(Replace(Arr_hp(0), "*", ""))
                        PlanHP(i - 1).ZhA = AddDL(PlanHP(i - 1).ZhA_Dlq, True)
                    Else
                        PlanHP(i - 1).ZhA_Dlq = Arr_hp(0)
                        PlanHP(i - 1).ZhA = AddDL(Arr_hp(0), False)
                    End If
                    PlanHP(i - 1).ZHBstr = Arr_hp2(0)
                    If Left(Arr_hp2(0), 1) = "*" Then
                        PlanHP(i - 1).ZhB_Dlq = Val(Replace(Arr_hp2(0), "*", ""))
                        PlanHP(i - 1).ZhB = AddDL(PlanHP(i - 1).ZhB_Dlq, True)
                    Else
                        PlanHP(i - 1).ZhB_Dlq = Arr_hp2(0)
                        PlanHP(i - 1).ZhB = AddDL(Arr_hp2(0), False)
                    End If
                    PlanHP(i - 1).NumLA = Val(Arr_hp(1))
                    PlanHP(i - 1).NumLB = Val(Arr_hp2(1))
                    PlanHP(i - 1).NumRA = Val(Arr_hp(2))
                    PlanHP(i - 1).NumRB = Val(Arr_hp2(2))
                End If
            Next i
            Return 1
        Else
            ' A wrong tag, or any error, leaves PlanHP with one element, which the UBound > 0 test
            ' in funGetHP treats as no data.
            ReDim Preserve PlanHP(0)
            Return 0
        End If
Fail:
        ReDim Preserve PlanHP(0)
        Return 0
    End Function
    Function FunOpenJKFile(ByVal sFileName As String) As Long

        On Error GoTo Fail
        Dim Str_File As String
        Dim Arr_Text() As String
        Str_File = UnicodeFileRead(sFileName)
        Arr_Text = Split(Str_File, vbCrLf)

        Dim i As Long
        ' Same parsing as FunOpenHPFile, filling PlanJK when the JK tag is found.
        If Arr_Text(0) = FileJKString Then
            Dim Arr_hp() As String
            Dim Arr_hp2() As String
            For i = 1 To UBound(Arr_Text) - 1
                If Len(Arr_Text(i + 1)) <> 0 Then
                    Arr_hp = Split(Arr_Text(i), ",")
                    Arr_hp2 = Split(Arr_Text(i + 1), ",")
                    ReDim Preserve PlanJK(i - 1)
                    PlanJK(i - 1).ZHAstr = Arr_hp(0)
                    If Left(Arr_hp(0), 1) = "*" Then
                        PlanJK(i - 1).ZhA_Dlq = Val(Replace(Arr_hp(0), "*", ""))
                        PlanJK(i - 1).ZhA = AddDL(PlanJK(i - 1).ZhA_Dlq, True)
                    Else
                        PlanJK(i - 1).ZhA_Dlq = Arr_hp(0)
                        PlanJK(i - 1).ZhA = AddDL(Arr_hp(0), False)
                    End If
                    PlanJK(i - 1).ZHBstr = Arr_hp2(0)
                    If Left(Arr_hp2(0), 1) = "*" Then
                        PlanJK(i - 1).ZhB_Dlq = Val(Replace(Arr_hp2(0), "*", ""))
                        PlanJK(i - 1).ZhB = AddDL(PlanJK(i - 1).ZhB_Dlq, True)
                    Else
                        PlanJK(i - 1).ZhB_Dlq = Arr_hp2(0)
                        PlanJK(i - 1).ZhB = AddDL(Arr_hp2(0), False)
                    End If
                    PlanJK(i - 1).NumLA = Val(Arr_hp(1))
                    PlanJK(i - 1).NumLB = Val(Arr_hp2(1))
                    PlanJK(i - 1).NumRA = Val(Arr_hp(2))
                    PlanJK(i - 1).NumRB = Val(Arr_hp2(2))
                End If
            Next i
            Return 1
        Else
            ReDim Preserve PlanJK(0)
            Return 0
        End If
Fail:
        ReDim Preserve PlanJK(0)
        Return 0
    End Function
    '横坡数据结构
    Public Structure DataHpJk
        Dim NumLA As Double
        Dim NumLB As Double
        Dim NumRA As Double
        Dim NumRB As Double
        Dim ZhA_Dlq As Double
        Dim ZhB_Dlq As Double
        Dim ZhA As Double
        Dim ZHAstr As String
        Dim ZHBstr As String
        Dim ZhB As Double
        Dim L As Double
    End Structure

    '根据里程判断横坡位于第几段
    '返回：应用第几段横坡数据，未找到返回-1
    Private Function PDHPzh(zh As Double) As Long
        On Error GoTo Fail
        ' Returns -1 when PathFileExistsB reports no file at strHPpath, even if PlanHP is filled.
        If Not PathFileExistsB(strHPpath) Then Return -1
        Dim i As Long
        Dim ci As Long
        ' Linear scan where the first match wins. A station on a shared boundary goes to the
        ' earlier segment; for data loaded from a file, that segment's end values equal the next
        ' segment's start values.
        For i = 0 To UBound(PlanHP)
            If zh >= PlanHP(i).ZhA And zh <= PlanHP(i).ZhB Then
                Return i
            Else
                ci = -1
            End If
        Next i
        Return ci
Fail:
        ' An error such as an unallocated PlanHP also ends as -1.
        Return -1
    End Function
    '根据里程判断加宽位于第几段
    '返回：应用第几段加宽数据，未找到返回-1
    Private Function PDJKzh(zh As Double) As Long
        On Error GoTo Fail
        ' Same rules as PDHPzh, checked against strJKpath and PlanJK.
        If Not PathFileExistsB(strJKpath) Then Return -1
        Dim i As Long
        Dim ci As Long
        For i = 0 To UBound(PlanJK)
            If zh >= PlanJK(i).ZhA And zh <= PlanJK(i).ZhB Then
                Return i
            Else
                ci = -1
            End If
        Next i
        Return ci
Fail:
        Return -1
    End Function

    Public Function funGetHP(zh As Double, D As Double, Optional ByVal mode As Long = 1) As Double
        On Error GoTo Fail
        ' At least two segments are needed; with one or none, the sentinel -999999 is returned.
        If UBound(PlanHP) > 0 Then
            ' Negative D reads the left values, zero or positive D the right ones. When PDHPzh
            ' gives -1, PlanHP(-1) raises an error and the handler returns -999999.
            If D < 0 Then
                funGetHP = CalcInsertValue(zh, PlanHP(PDHPzh(zh)), -1, HPmode)
            Else
                funGetHP = CalcInsertValue(zh, PlanHP(PDHPzh(zh)), 1, HPmode)
            End If
        Else
            funGetHP = -999999
        End If
        Exit Function
Fail:
        funGetHP = -999999
    End Function
    Public Function funGetJK(zh As Double, D As Double, Optional ByVal mode As Long = 1) As Double
        On Error GoTo Fail
        ' Same flow as funGetHP, using PlanJK, PDJKzh and JKmode.
        If UBound(PlanJK) > 0 Then
            If D < 0 Then
                funGetJK = CalcInsertValue(zh, PlanJK(PDJKzh(zh)), -1, JKmode)
            Else
                funGetJK = CalcInsertValue(zh, PlanJK(PDJKzh(zh)), 1, JKmode)
            End If
        Else
            funGetJK = -999999
        End If
        Exit Function
Fail:
        funGetJK = -999999
    End Function

End Module
