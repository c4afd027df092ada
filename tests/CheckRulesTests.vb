''' <summary>
''' The limits that the checks rest on, through DrawIshape's own check routines. E = 2,000,000,
''' Fy = 2400 and Ry = 1.15 throughout.
''' </summary>
Public Class CheckRulesTests

    Private Shared Function Report(check As Action(Of DrawIshape, RichTextBox), h As Double, b As Double, tw As Double, tf As Double) As String
        Dim rtb As New RichTextBox()
        check(New DrawIshape(h, b, tw, tf, 2000000, 2400, 1.15), rtb)
        Return rtb.Text
    End Function

    Private Shared ReadOnly Flange1392 As Action(Of DrawIshape, RichTextBox) = Sub(s, r) s.control_Compact_Flange(r)
    Private Shared ReadOnly Flange1401 As Action(Of DrawIshape, RichTextBox) = Sub(s, r) s.control_Compact_Flange_1401(r)
    Private Shared ReadOnly Web1392 As Action(Of DrawIshape, RichTextBox) = Sub(s, r) s.control_Compact_Web(r)
    Private Shared ReadOnly SeismicWeb1392 As Action(Of DrawIshape, RichTextBox) = Sub(s, r) s.control_Seismic_Compact_Web(r)
    Private Shared ReadOnly SeismicWeb1401 As Action(Of DrawIshape, RichTextBox) = Sub(s, r) s.control_Seismic_Compact_Web_1401(r)

    <Fact>
    Public Sub FlangeBandsAndTheTwoEditionsSlenderLimits()
        ' h = 102, tw = 1, tf = 1: h/tw = 100, so Kc = 0.4.
        Assert.Contains("بال مقطع فشرده است", Report(Flange1392, 102, 20, 1, 1))
        ' (32/2)/1 = 16 lies under 1392's slender limit 20.731 but over 1401's 13.966.
        Dim nonCompact = Report(Flange1392, 102, 32, 1, 1)
        Assert.Contains("20.731>16>10.97 Not OK", nonCompact)
        Assert.Contains("بال مقطع غیرفشرده است", nonCompact)
        Dim slender = Report(Flange1401, 102, 32, 1, 1)
        Assert.Contains("16>13.966 Not OK", slender)
        Assert.Contains("بال مقطع لاغر است", slender)
    End Sub

    <Fact>
    Public Sub KcIsClampedBetween035And076()
        ' h/tw = 16 gives Kc = 1.0, cut to 0.76; h/tw = 200 gives 0.283, raised to 0.35.
        Assert.Contains("50>19.251 Not OK", Report(Flange1401, 18, 100, 1, 1))
        Assert.Contains("50>13.064 Not OK", Report(Flange1401, 202, 100, 1, 1))
    End Sub

    <Fact>
    Public Sub WebBandsAndTheStrictSeismicComparisonAtEquality()
        Assert.Contains("جان مقطع لاغر است", Report(Web1392, 202, 30, 1, 1))
        ' h/tw = 108.542 equals both 3.76 × sqrt(E/Fy) and, at Ca = 0, the seismic limit.
        DrawIshape.Ca = 0
        Assert.Contains("108.542≤108.542 OK", Report(Web1392, 110.542, 30, 1, 1))
        Dim seismic = Report(SeismicWeb1392, 110.542, 30, 1, 1)
        Assert.Contains("108.542 ≮ 108.542", seismic)
        Assert.Contains("جان مقطع غیرفشرده لرزه ای است", seismic)
    End Sub

    <Fact>
    Public Sub SeismicWebLimitBranchesAroundTheCaThreshold()
        DrawIshape.Ca = 0.113
        Assert.Contains("3.76 × sqrt(E/(Fy × Ry)) × (1-3.05 × Ca)", Report(SeismicWeb1401, 100, 30, 1, 1))
        DrawIshape.Ca = 0.114
        Assert.Contains("2.61 × sqrt(E/(Fy × Ry)) × (1 - 0.49 × Ca)", Report(SeismicWeb1401, 100, 30, 1, 1))
        ' At Ca = 0.9 the second limit, 39.27, falls under the floor 1.56 × sqrt(E/(Fy × Ry)) = 41.994.
        DrawIshape.Ca = 0.9
        Dim floor = Report(SeismicWeb1401, 100, 30, 1, 1)
        Assert.Contains("h / tw < 1.56 × sqrt(E/(Fy × Ry))", floor)
        Assert.Contains("98 ≮ 41.994", floor)
    End Sub

End Class
