<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the shown main window as a user would: fields set, Check or Box clicked, and what the
''' window then shows is read back.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    ''' <summary>
    ''' Each test builds and shows its own window, but DrawIshape keeps its collection, Ca and flags
    ''' in shared members, so earlier tests can leave state behind. That shared state and the real
    ''' window on screen are why parallel runs are turned off for the assembly.
    ''' </summary>
    Private ReadOnly form As New MainForm()

    Public Sub New()
        form.Show()
        ' Show raises Load, which fills imlVerdict with the green and red images and picks the
        ' second code. Pumping messages once lets the window finish painting before any field is
        ' set.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Only the four plate sizes are set. ReadValues must also accept E, Fy, Ry and Ca, so Check
    ''' reports only if those boxes already hold numbers.
    ''' </summary>
    Private Sub Fill(h As String, b As String, tw As String, tf As String)
        form.txtH.Text = h
        form.txtB.Text = b
        form.txtTw.Text = tw
        form.txtTf.Text = tf
    End Sub

    ''' <summary>
    ''' btnCheck_Click takes the 1401 path only when the combo text is exactly "1401"; any other
    ''' choice runs the 1392 checks.
    ''' </summary>
    Private Sub Check(code As String, Optional seismic As Boolean = False, Optional special As Boolean = False)
        form.cmbCode.SelectedItem = code
        form.chkSeismic.Checked = seismic
        form.chkSpecial.Checked = special
        form.btnCheck.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The smallest rectangle that holds every pixel of the given colour.</summary>
    Private Shared Function Bounds(bmp As Bitmap, col As Color) As Rectangle
        ' The bounds start inverted, so the first matching pixel sets all four. If nothing
        ' matches, right stays -1 and Empty is returned. Only pixels of exactly the given ARGB
        ' value count.
        Dim left = bmp.Width, top = bmp.Height, right = -1, bottom = -1
        For y = 0 To bmp.Height - 1
            For x = 0 To bmp.Width - 1
                If bmp.GetPixel(x, y).ToArgb() = col.ToArgb() Then
                    left = Math.Min(left, x) : right = Math.Max(right, x)
                    top = Math.Min(top, y) : bottom = Math.Max(bottom, y)
                End If
            Next
        Next
        If right < 0 Then Return Rectangle.Empty
        ' Right and bottom are inclusive pixel indexes, hence the +1. For example, red pixels at x
        ' = 3 to 5 give a width of 3.
        Return Rectangle.FromLTRB(left, top, right + 1, bottom + 1)
    End Function

    <Fact>
    Public Sub Check1392ReportsFlangeAndWeb()
        Fill("100", "30", "0.8", "1.5")
        Check("1392")
        Dim report = form.rtbReport.Text
        Assert.Contains("کنترل فشردگی تیرورق مطابق مبحث دهم سال ۱۳۹۲", report)
        Assert.Contains("10≤10.97 OK", report)
        ' With a web h/tw of (100 - 2 × 1.5)/0.8 = 121.25, the ratio lies between the compact
        ' limit 108.542 and the slender limit 164.545.
        Assert.Contains("164.545>121.25>108.542 Not OK", report)
        Assert.DoesNotContain("لرزه ای", report)
    End Sub

    <Fact>
    Public Sub Check1401ReportsFlangeAndWeb()
        Fill("100", "30", "0.8", "1.5")
        Check("1401")
        Dim report = form.rtbReport.Text
        Assert.Contains("کنترل فشردگی تیرورق مطابق مبحث دهم سال ۱۴۰۱", report)
        Assert.Contains("جان مقطع غیرفشرده است", report)
        Assert.DoesNotContain("لرزه ای", report)
    End Sub

    <Fact>
    Public Sub SeismicMediumDuctilityCheck()
        Fill("100", "30", "0.8", "1.5")
        Check("1401", seismic:=True)
        Dim report = form.rtbReport.Text
        Assert.Contains("کنترل فشردگی لرزه ای تیرورق مطابق مبحث دهم سال ۱۴۰۱", report)
        Assert.Contains("(شکل پذیری متوسط)", report)
        Assert.Contains("10<10.229 OK", report)
        Assert.Contains("121.25 ≮ 101.216", report)
    End Sub

    <Fact>
    Public Sub SeismicSpecialDuctilityCheck()
        Fill("100", "30", "0.8", "1.5")
        Check("1392", seismic:=True, special:=True)
        Dim report = form.rtbReport.Text
        Assert.Contains("کنترل فشردگی لرزه ای تیرورق مطابق مبحث دهم سال ۱۳۹۲", report)
        Assert.Contains("(شکل پذیری ویژه)", report)
        ' The flange ratio (30/2)/1.5 = 10 exceeds the special-ductility limit 8.66, so the strict
        ' comparison fails.
        Assert.Contains("10≮8.66 Not OK", report)
    End Sub

    <Fact>
    Public Sub InertiaLabelShowsTheMomentOfInertia()
        Fill("100", "30", "0.8", "1.5")
        Check("1401")
        ' The flanges give 2 × (30 × 1.5³/12 + 45 × 49.25²) = 218317.5 and the web gives 0.8 ×
        ' 97³/12 = 60844.9. Their sum is 279162.4, which the label shows rounded.
        Assert.Equal("I = 279162 cm⁴", form.lblInertia.Text)
    End Sub

    <Fact>
    Public Sub VerdictPictureAndPlateColours()
        ' The flange, (40/2)/1.5 = 13.3, is non-compact; the web, 57/2 = 28.5, is compact.
        Fill("60", "40", "2", "1.5")
        Check("1401")
        ' Image 1 is the red one, which btnCheck_Click's routines choose for a non-compact
        ' section.
        Assert.Equal(Color.Red.ToArgb(), CType(form.picVerdict.Image, Bitmap).GetPixel(5, 5).ToArgb())
        Dim bmp = CType(form.picSection.Image, Bitmap)
        ' Scale min(400/40, 400/60) × 0.55 = 3.667: the flanges are 146.7 wide, the web 7.3.
        Dim flanges = Bounds(bmp, Color.Red)
        Dim web = Bounds(bmp, Color.Green)
        Assert.InRange(flanges.Width, 144, 148)
        Assert.InRange(web.Width, 6, 9)
        Assert.True(flanges.Contains(web))

        Fill("60", "30", "2", "1.5")
        Check("1401")
        Assert.Equal(Color.Green.ToArgb(), CType(form.picVerdict.Image, Bitmap).GetPixel(5, 5).ToArgb())
        Assert.True(Bounds(CType(form.picSection.Image, Bitmap), Color.Red).IsEmpty)
    End Sub

    <Fact>
    Public Sub SectionPictureIsCentredIn55PercentOfTheBox()
        Fill("100", "30", "2", "1.5")
        Check("1401")
        Dim bmp = CType(form.picSection.Image, Bitmap)
        ' btnCheck_Click sizes its bitmap from the picture box, so pixel positions map straight
        ' onto the control.
        Assert.Equal(form.picSection.Size, bmp.Size)
        ' Scale min(400/30, 400/100) × 0.55 = 2.2: 66 × 220, centred at (167, 90).
        Dim plates = Bounds(bmp, Color.Green)
        Assert.InRange(plates.Left, 166, 168)
        Assert.InRange(plates.Top, 89, 91)
        Assert.InRange(plates.Width, 65, 67)
        Assert.InRange(plates.Height, 219, 221)
    End Sub

    <Fact>
    Public Sub BoxButtonDrawsTheBoxSection()
        Fill("100", "30", "2", "1.5")
        ' No messages are pumped after the click. The reading below relies on Box.Draw having
        ' painted the control directly while the window is visible and on top.
        form.btnBox.PerformClick()
        ' Box draws on the control itself, so the screen is read back.
        Dim shot As New Bitmap(form.picSection.Width, form.picSection.Height)
        Using g = Graphics.FromImage(shot)
            g.CopyFromScreen(form.picSection.PointToScreen(Point.Empty), Point.Empty, shot.Size)
        End Using
        ' Scale min(400/30, 400/100) × 0.6 = 2.4: walls 72 × 240, centred at (164, 80).
        Dim walls = Bounds(shot, Color.FromArgb(208, 35, 35))
        Assert.InRange(walls.Left, 163, 165)
        Assert.InRange(walls.Top, 79, 81)
        Assert.InRange(walls.Width, 71, 73)
        Assert.InRange(walls.Height, 239, 241)
    End Sub

    <Fact>
    Public Sub NonNumberFieldIsNamedAndNothingComputed()
        Fill("100", "30", "abc", "1.5")
        Dim caption As String = Nothing
        ' MessageBox.Show blocks PerformClick, but this WinForms timer still ticks on the UI
        ' thread during the warning's modal loop. Each tick closes every other open form and keeps
        ' its caption, which ReadValues takes from the box's Tag.
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If f IsNot form Then caption = f.Text : f.Close()
                Next
            End Sub
        closer.Start()
        form.btnCheck.PerformClick()
        closer.Stop()
        Assert.Equal("tw", caption)
        ' ReadValues returned Nothing, so the click handler left before setting the label or
        ' either picture.
        Assert.Equal("", form.lblInertia.Text)
        Assert.Null(form.picSection.Image)
        Assert.Null(form.picVerdict.Image)
    End Sub

    <Fact>
    Public Sub CheckAddsTheSectionToTheCollectionAndTheList()
        ' MyCollection is shared and outlives the form, so it is emptied here so that Single can
        ' demand exactly one entry.
        DrawIshape.MyCollection.Clear()
        form.txtName.Text = "G1"
        Fill("100", "30", "0.8", "1.5")
        Check("1401", seismic:=True)
        Dim item = DrawIshape.MyCollection.Single()
        Assert.Equal("G1", item.Nam)
        Assert.Equal(0.8, item.tw)
        Assert.Equal(279162, item.I)
        Assert.False(item.IsCompacted)
        Assert.True(item.IsSeismicCompactControled)
        Assert.Equal("G1   I = 279162 cm⁴   غیرفشرده", form.lstSections.Items.Cast(Of String)().Single())
    End Sub

    <Fact>
    Public Sub SavedSectionsOpenAgainAndRefillTheFields()
        DrawIshape.MyCollection.Clear()
        form.txtName.Text = "G1"
        Fill("60", "30", "2", "1.5")
        Check("1401")
        form.txtName.Text = "G2"
        Fill("100", "30", "0.8", "1.5")
        form.txtCa.Text = "0.2"
        Check("1392", seismic:=True, special:=True)
        Dim saved = form.lstSections.Items.Cast(Of String)().ToList()
        Dim file = IO.Path.GetTempFileName()
        Try
            form.SaveSections(file)
            ' Swapping in an empty list means the entries shown afterwards can only have come from
            ' the file.
            DrawIshape.MyCollection = New List(Of IshapeClass)
            form.OpenSections(file)
        Finally
            IO.File.Delete(file)
        End Try
        Assert.Equal(saved, form.lstSections.Items.Cast(Of String)().ToList())
        ' G1 (60, 30, 2, 1.5) was compact under 1401, and that flag survives the round trip.
        Assert.True(DrawIshape.MyCollection(0).IsCompacted)

        ' Setting the index raises SelectedIndexChanged, which refills the fields from
        ' MyCollection at the same index.
        form.lstSections.SelectedIndex = 1
        Assert.Equal("G2", form.txtName.Text)
        Assert.Equal("0.8", form.txtTw.Text)
        Assert.Equal("0.2", form.txtCa.Text)
        Assert.True(form.chkSpecial.Checked)
        form.lstSections.SelectedIndex = 0
        Assert.Equal("60", form.txtH.Text)
        Assert.False(form.chkSeismic.Checked)
    End Sub

End Class
