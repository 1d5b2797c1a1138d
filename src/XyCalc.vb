Module XyCalc
    '平面线元计算：坐标、方位角、断链
    ''' <summary>
    ''' A computed point: X north, Y east, Z design elevation, W tangent azimuth in degrees, P the
    ''' crossfall and K the width at that chainage.
    ''' </summary>
    Public Structure DataXYZW
        Dim X As Double
        Dim Y As Double
        Dim Z As Double
        Dim W As Double
        Dim P As Double
        Dim K As Double
    End Structure

    ''' <summary>
    ''' One horizontal alignment element. QdW is ddd.mmss and QdW2 the same in radians. A radius of
    ''' 1.0E+45 is a straight end; Q is 0 straight, 1 right and -1 left.
    ''' </summary>
    Public Structure DataLinePer
        Dim Qdzh As Double      '起点桩号
        Dim QdW As Double       '起点方位角(度.分秒)
        Dim QdW2 As Double      '起点方位角(弧度)
        Dim QdX As Double       '起点X
        Dim QdY As Double       '起点Y
        Dim Length As Double    '线元长度
        Dim QdR As Double       '起点半径
        Dim ZdR As Double       '终点半径
        Dim Q As Integer        '偏向
    End Structure

    ''' <summary>
    ''' ddd.mmss to decimal degrees, e.g. 45.3 gives 45.5. Decimal arithmetic keeps 45.3 from
    ''' reading as 45°29′59.99″.
    ''' </summary>
    Public Function DEG(ByVal dms As Double) As Double
        Dim value As Decimal = Math.Abs(CDec(dms))
        Dim d As Decimal = Decimal.Truncate(value)
        Dim m As Decimal = Decimal.Truncate((value - d) * 100)
        Dim s As Decimal = ((value - d) * 100 - m) * 100
        Return Math.Sign(dms) * CDbl(d + m / 60 + s / 3600)
    End Function

    ''' <summary>
    ''' Decimal degrees to ddd.mmss, e.g. 45.5 gives 45.3. Seconds are rounded to 1/100000, and a
    ''' second that rounds to 60 carries into the minutes (and those into the degrees).
    ''' </summary>
    Public Function DMS(ByVal degrees As Double) As Double
        Dim value As Double = Math.Abs(degrees)
        Dim d As Double = Math.Floor(value)
        Dim m As Double = Math.Floor((value - d) * 60)
        Dim s As Double = Math.Round(((value - d) * 60 - m) * 60, 5)
        If s >= 60 Then s -= 60 : m += 1
        If m >= 60 Then m -= 60 : d += 1
        Return Math.Sign(degrees) * CDbl(CDec(d) + CDec(m) / 100 + CDec(s) / 10000)
    End Function

    ''' <summary>
    ''' The point at chainage zh of one element, offset D metres at A degrees from the tangent (A =
    ''' 90 and D > 0: to the right). Curvature runs linearly from 1/QdR to 1/ZdR along the element
    ''' (straight, arc and clothoid alike); the azimuth turns towards Q. The centre line is
    ''' integrated with 5-point Gauss-Legendre over steps of at most 10 m.
    ''' </summary>
    Public Function FunPMZS(ByVal Xy As DataLinePer, ByVal zh As Double, ByVal D As Double, ByVal A As Double) As DataXYZW
        Dim k0 As Double = Curvature(Xy.QdR) * Math.Sign(Xy.Q)
        Dim k1 As Double = Curvature(Xy.ZdR) * Math.Sign(Xy.Q)
        Dim L As Double = Xy.Length
        Dim azimuth = Function(s As Double) Xy.QdW2 + k0 * s + If(L = 0, 0, (k1 - k0) * s * s / (2 * L))
        Dim nodes() As Double = {-0.906179845938664, -0.538469310105683, 0, 0.538469310105683, 0.906179845938664}
        Dim weights() As Double = {0.236926885056189, 0.478628670499366, 0.568888888888889, 0.478628670499366, 0.236926885056189}
        Dim sEnd As Double = zh - Xy.Qdzh
        Dim steps As Integer = Math.Max(1, CInt(Math.Ceiling(Math.Abs(sEnd) / 10)))
        Dim h As Double = sEnd / steps
        Dim x As Double = Xy.QdX, y As Double = Xy.QdY
        For i = 0 To steps - 1
            For j = 0 To 4
                Dim t As Double = azimuth(h * (i + 0.5 + nodes(j) / 2))
                x += weights(j) * h / 2 * Math.Cos(t)
                y += weights(j) * h / 2 * Math.Sin(t)
            Next
        Next
        Dim w As Double = azimuth(sEnd)
        FunPMZS.X = x + D * Math.Cos(w + A * Math.PI / 180)
        FunPMZS.Y = y + D * Math.Sin(w + A * Math.PI / 180)
        w = (w * 180 / Math.PI) Mod 360
        If w < 0 Then w += 360
        FunPMZS.W = w
    End Function

    ''' <summary>1/R by the radius' size; 0 stands for a straight end as 1.0E+45 does.</summary>
    Private Function Curvature(ByVal R As Double) As Double
        If R = 0 Then Return 0
        Return 1 / Math.Abs(R)
    End Function

    ''' <summary>
    ''' The point at continuous chainage zh on PlanPM, with the design elevation, crossfall and
    ''' width there. X and Y are -1 when no element holds zh.
    ''' </summary>
    Public Function Pmzs(ByVal zh As Double, ByVal D As Double, ByVal A As Double) As DataXYZW
        Pmzs.X = -1
        Pmzs.Y = -1
        If PlanPM IsNot Nothing Then
            For i = 0 To UBound(PlanPM)
                If zh >= PlanPM(i).Qdzh And zh <= PlanPM(i).Qdzh + PlanPM(i).Length Then
                    Pmzs = FunPMZS(PlanPM(i), zh, D, A)
                    Exit For
                End If
            Next
        End If
        Pmzs.Z = ZdmModule.CalcOneSJz(zh)
        Pmzs.P = caclHp.funGetHP(zh, D)
        Pmzs.K = caclHp.funGetJK(zh, D)
    End Function

    ''' <summary>
    ''' A written chainage as the continuous one through PlanDL: past break i it gains the running
    ''' sum of L up to that break. A chainage beyond the break's end (Qdzh + L) lies past it; one in
    ''' the stretch a long chain repeats (Qdzh to the end) lies before it, unless star (the * prefix,
    ''' the second pass). Only Qdzh and L are read, which FunOpenDL and FunSaveDL both set.
    ''' </summary>
    Public Function AddDL(ByVal zh As Double, Optional ByVal star As Boolean = False) As Double
        Dim add As Double = 0, sum As Double = 0
        If PlanDL IsNot Nothing Then
            For i = 0 To UBound(PlanDL)
                sum += PlanDL(i).L
                Dim zdzh As Double = PlanDL(i).Qdzh + PlanDL(i).L
                If zh > zdzh Or (star And zh >= PlanDL(i).Qdzh And zh <= zdzh) Then add = sum
            Next
        End If
        Return zh + add
    End Function

    ''' <summary>
    ''' 数据输入 column B: an offset, optionally followed by "/" and an angle in degrees, e.g.
    ''' "-5/60". n = 0 gives the offset, n = 1 the angle (0 when there is none).
    ''' </summary>
    Public Function GetDA(ByVal text As String, ByVal n As Integer) As Double
        Dim parts() As String = Split(text & "", "/")
        If n > UBound(parts) Then Return 0
        Return Val(parts(n))
    End Function
End Module
