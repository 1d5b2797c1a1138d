Module ZdmModule
    '中线直曲表
    Public Structure DataZDM
        ''' <summary>
        ''' Holds the number parsed from the text; BpdzhA holds the same chainage after it has
        ''' passed through AddDL.
        ''' </summary>
        Dim BpdzhA_dlq As Double     '变坡点桩号A
        Dim BpdzhA As Double     '变坡点桩号A
        Dim BpdzhAstr As String  '变坡点桩号A(字符，含低软区标识)
        Dim BpdgcA As Double     '变坡点高程A
        Dim BpdzhB_dlq As Double     '变坡点桩号B
        Dim BpdzhB As Double     '变坡点桩号B
        Dim BpdzhBstr As String  '变坡点桩号B(字符，含低软区标识)
        Dim BpdgcB As Double     '变坡点高程B
        Dim BpdzhC_dlq As Double     '变坡点桩号C
        Dim BpdzhC As Double     '变坡点桩号C
        Dim BpdzhCstr As String  '变坡点桩号C(字符，含低软区标识)
        Dim BpdgcC As Double     '变坡点高程C
        Dim Qdzh As Double           '曲线起点
        Dim Qdgc As Double           '曲线起点高程
        Dim Zdzh As Double           '曲线终点
        Dim Rz As Double         '曲线半径
        Dim Qzp As Double            '起点纵坡
        Dim Hzp As Double            '后纵坡
        Dim Zpc As Double            '纵坡差
    End Structure

    Public Function qsj(ByVal ZhA As String, ByVal GcA As Double, ByVal ZhB As String, ByVal GcB As Double, ByVal ZhC As String, ByVal GcC As Double, ByVal R As Double) As ZdmModule.DataZDM
        '已知三个变坡点求切线
        qsj.BpdzhAstr = ZhA
        ' A leading "*" is stripped and AddDL is called with True; otherwise the raw string goes
        ' to AddDL.
        If Left(ZhA, 1) = "*" Then
            qsj.BpdzhA_dlq = Val(Replace(ZhA, "*", ""))
            qsj.BpdzhA = AddDL(qsj.BpdzhA_dlq, True)
        Else
            qsj.BpdzhA_dlq = Val(ZhA)
            qsj.BpdzhA = AddDL(ZhA)
        End If
        qsj.BpdzhBstr = ZhB
        If Left(ZhB, 1) = "*" Then
            qsj.BpdzhB_dlq = Val(Replace(ZhB, "*", ""))
            qsj.BpdzhB = AddDL(qsj.BpdzhB_dlq, True)
        Else
            qsj.BpdzhB_dlq = Val(ZhB)
            qsj.BpdzhB = AddDL(ZhB)
        End If
        qsj.BpdzhCstr = ZhC
        If Left(ZhC, 1) = "*" Then
            qsj.BpdzhC_dlq = Val(Replace(ZhC, "*", ""))
            qsj.BpdzhC = AddDL(qsj.BpdzhC_dlq, True)
        Else
            qsj.BpdzhC_dlq = Val(ZhC)
            qsj.BpdzhC = AddDL(ZhC)
        End If
        qsj.BpdgcA = GcA
        qsj.BpdgcB = GcB
        qsj.BpdgcC = GcC
        ' A zero radius becomes 0.0001, so the tangent length is almost zero and SqxGc never
        ' divides by zero.
        If R = 0 Then
            qsj.Rz = 0.0001
        Else
            qsj.Rz = R
        End If
        '计算起点纵坡
        qsj.Qzp = (qsj.BpdgcB - qsj.BpdgcA) / (qsj.BpdzhB - qsj.BpdzhA)
        '计算后纵坡
        qsj.Hzp = (qsj.BpdgcC - qsj.BpdgcB) / (qsj.BpdzhC - qsj.BpdzhB)
        '计算纵坡差
        qsj.Zpc = qsj.Hzp - qsj.Qzp
        '计算切线长
        Dim T As Double
        ' For example, R=10000, Qzp=0.02 and Hzp=-0.01 give Zpc=-0.03 and T=150, so the curve runs
        ' from B-150 to B+150 and starts 3 below GcB.
        T = Math.Abs(0.5 * qsj.Rz * qsj.Zpc)
        '求曲线起点
        qsj.Qdzh = qsj.BpdzhB - T
        '求曲线终点
        qsj.Zdzh = qsj.Qdzh + 2 * T
        '求曲线起点高程
        qsj.Qdgc = qsj.BpdgcB - qsj.Qzp * T
    End Function

    Public Function SqxGc(jsdzh As Double, ZDMsj As ZdmModule.DataZDM) As Double
        '对于竖曲线，已知变坡点求计算中桩高程
        If jsdzh < ZDMsj.Qdzh Then
            ' Before the curve, the incoming grade line is extended back from the curve start.
            SqxGc = ZDMsj.Qdgc + ZDMsj.Qzp * (jsdzh - ZDMsj.Qdzh)
        ElseIf jsdzh > ZDMsj.Zdzh Then
            ' After the curve, the outgoing grade line through B is used.
            SqxGc = ZDMsj.BpdgcB + (jsdzh - ZDMsj.BpdzhB) * ZDMsj.Hzp
        ElseIf jsdzh >= ZDMsj.Qdzh And jsdzh <= ZDMsj.Zdzh Then
            ' Parabola in x = distance from the curve start; the x²/(2R) term is signed by Zpc.
            ' With the qsj example, x=150 gives GcB-1.125 and x=300 gives GcB-1.5, which meets the
            ' outgoing grade; Zpc=0 gives a straight line.
            SqxGc = ZDMsj.Qdgc + ZDMsj.Qzp * (jsdzh - ZDMsj.Qdzh) + Math.Sign(ZDMsj.Zpc) * (jsdzh - ZDMsj.Qdzh) * (jsdzh - ZDMsj.Qdzh) / ZDMsj.Rz / 2
        End If
    End Function

    Public Function FindSqxZh(jsdzh As Double) As Integer
        '由计算里程查找在直曲表中的位置,范围之内返回序号,范围之外返回负数
        On Error GoTo err_

        ' Nothing is looked up when PathFileExistsB rejects strZmpath.
        If Not PathFileExistsB(strZmpath) Then
            Return -1
        End If
        ' Chainages beyond the last record's C point are out of range; otherwise the first record
        ' whose curve end is at or past jsdzh wins, and if none is, the loop leaves UBound+1.
        If jsdzh <= PlanZM(UBound(PlanZM)).BpdzhC Then

            For FindSqxZh = 0 To UBound(PlanZM)
                If jsdzh <= PlanZM(FindSqxZh).Zdzh Then
                    Exit For
                End If
            Next
        Else
            Return -1
        End If
        Exit Function
' Any error, such as UBound on an unfilled PlanZM, also yields -1.
err_:
        Return -1
    End Function

    Public Function CalcOneSJz(zh As Double) As Double
        '计算单点设计值
        '得到处于哪个曲线段内
        On Error GoTo err_

        Dim lngZh As Integer
        lngZh = FindSqxZh(zh)
        If lngZh <> -1 Then
            '计算设计值
            If lngZh > UBound(PlanZM) Then
                CalcOneSJz = SqxGc(zh, PlanZM(lngZh - 1))
            Else
                CalcOneSJz = SqxGc(zh, PlanZM(lngZh))
            End If
            Exit Function
        End If
err_:
        CalcOneSJz = -1
    End Function

    Public Function CalcSJz() As Integer
        '计算中线设计值
        On Error GoTo err_
        '将数据写到电子表格
        xlSheet = xlBook.Worksheets("数据输入")
        With xlSheet    '首先清除设计值
            ' Old results are cleared from row 8 to the sheet's last row before rewriting.
            .Range("C8:D1048576").ClearContents()
            .Range("G8:I1048576").ClearContents()

            Dim pmData As DataXYZW
            Dim i As Integer, i2 As Integer
            Dim Zh As String, CJ As String
            Dim dblZh() As Double, dblCj() As Double, dblFW() As Double, bloSFD() As Boolean
            ' Hidden rows are skipped whatever they hold; the first visible row with an empty
            ' column A ends the loop. i is the row offset and i2 the count of rows processed.
            Do Until .Rows(i + 8 & ":" & i + 8).Hidden = False And Len(.Range("A" & i + 8).Value) = 0

                If Len(.Range("A" & i + 8).Value) <> 0 And .Rows(i + 8 & ":" & i + 8).Hidden = False Then
                    Zh = .Range("A" & i + 8).Value
                    ReDim Preserve dblZh(i2)
                    ReDim Preserve dblCj(i2)
                    ReDim Preserve dblFW(i2)
                    ReDim Preserve bloSFD(i2)
                    '设中桩号
                    If Left(Zh, 1) = "*" Then   '设中桩号
                        dblZh(i2) = Val(Replace(Zh, "*", ""))
                        bloSFD(i2) = True
                    Else
                        dblZh(i2) = Val(Zh)
                        bloSFD(i2) = False
                    End If
                    dblZh(i2) = AddDL(dblZh(i2), bloSFD(i2))
                    CJ = .Range("B" & i + 8).Value
                    dblCj(i2) = GetDA(CJ, 0)
                    dblFW(i2) = GetDA(CJ, 1)         '第1个参数为1表示方位
                    If dblFW(i2) = 0 Then   '如果未输入方位默认90度
                        dblFW(i2) = 90
                    End If
                    ' Pmzs supplies X, Y, Z, P and K for this chainage, angle and direction.
                    pmData = Pmzs(dblZh(i2), dblCj(i2), dblFW(i2))

                    ' Each column is written only when its path flag is set.
                    If booPmpath Then
                        .Range("C" & i + 8).Value = pmData.X
                        .Range("D" & i + 8).Value = pmData.Y
                    End If
                    If booZmpath Then
                        .Range("G" & i + 8).Value = pmData.Z
                    End If
                    ' A direction of 0 was turned into 90 above, so rows without a direction still
                    ' get slope and width.
                    If dblCj(i2) <> 0 And dblFW(i2) = 90 Then   '夹角不等于零才计算设计值
                        If booHPpath Then
                            .Range("H" & i + 8).Value = pmData.P
                        End If
                        If booJKpath Then
                            .Range("I" & i + 8).Value = pmData.K
                        End If
                    End If
                    i2 = i2 + 1
                    i = i + 1
                Else
                    i = i + 1
                End If
            Loop
            .Range("G7").Value = "设中高程"
            .Range("H7").Value = "设计横坡"
            .Range("I7").Value = "设计宽度"
        End With
        ' Success returns 1 before reaching the handler; any error returns 0.
        xlSheet.Activate()
        Return 1
err_:
        Return 0
    End Function
End Module
