Public Class MainForm

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' DrawIshape shows image 0 for a compact section and image 1 for a non-compact one.
        For Each col As Color In New Color() {Color.Green, Color.Red}
            Dim bmp As New Bitmap(imlVerdict.ImageSize.Width, imlVerdict.ImageSize.Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(col)
            End Using
            imlVerdict.Images.Add(bmp)
        Next
        cmbCode.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' Reads the boxes as numbers. The first one that is empty or not a number is named in a
    ''' message, and Nothing is returned.
    ''' </summary>
    Private Function ReadValues(ParamArray boxes As TextBox()) As Double()
        Dim values(boxes.Length - 1) As Double
        For i As Integer = 0 To boxes.Length - 1
            If Not IsNumeric(boxes(i).Text) Then
                MessageBox.Show("مقدار " & CStr(boxes(i).Tag) & " عدد نیست", CStr(boxes(i).Tag), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                boxes(i).Focus()
                Return Nothing
            End If
            values(i) = CDbl(boxes(i).Text)
        Next
        Return values
    End Function

    Private Sub btnCheck_Click(sender As Object, e As EventArgs) Handles btnCheck.Click
        Dim v As Double() = ReadValues(txtH, txtB, txtTw, txtTf, txtE, txtFy, txtRy, txtCa)
        If v Is Nothing Then Return

        DrawIshape.Ca = v(7)
        DrawIshape.IsSeismicCompactControled = chkSeismic.Checked
        DrawIshape.IsSecialDuct = chkSpecial.Checked
        ' A new instance for each section, because its flange and web flags only ever go False.
        Dim section As New DrawIshape(v(0), v(1), v(2), v(3), v(4), v(5), v(6))

        ' The report is written in front of one empty line: Mono's RichTextBox throws when the
        ' selection colour is set on an empty last line after a right-aligned one.
        rtbReport.Text = vbNewLine
        rtbReport.SelectionStart = 0
        If cmbCode.Text = "1401" Then
            If DrawIshape.IsSecialDuct Then
                section.control_SP_1401(rtbReport, picVerdict, imlVerdict)
            Else
                section.control_1401(rtbReport, picVerdict, imlVerdict)
            End If
        Else
            If DrawIshape.IsSecialDuct Then
                section.control_SP(rtbReport, picVerdict, imlVerdict)
            Else
                section.control(rtbReport, picVerdict, imlVerdict)
            End If
        End If
        lblInertia.Text = "I = " & DrawIshape.InertiaMoment & " cm⁴"

        ' Drawn into a bitmap shown as the Image, so the section stays on screen.
        If picSection.Image IsNot Nothing Then picSection.Image.Dispose()
        Dim bmp As New Bitmap(picSection.Width, picSection.Height)
        picSection.Image = bmp
        section.Draw(picSection, Graphics.FromImage(bmp))
        picSection.Invalidate()

        DrawIshape.MyCollection.Add(New IshapeClass With {
            .Nam = txtName.Text, .h = v(0), .b = v(1), .tw = v(2), .tf = v(3), .E = v(4), .Fy = v(5), .Ca = v(7),
            .I = DrawIshape.InertiaMoment, .IsCompacted = DrawIshape.IsCompacted,
            .IsSecialDuct = DrawIshape.IsSecialDuct, .IsSeismicCompactControled = DrawIshape.IsSeismicCompactControled})
        ShowSections()
    End Sub

    ''' <summary>Lists DrawIshape.MyCollection, so an item's index in the list is its index there.</summary>
    Private Sub ShowSections()
        lstSections.Items.Clear()
        For Each item As IshapeClass In DrawIshape.MyCollection
            lstSections.Items.Add(item.Nam & "   I = " & item.I & " cm⁴   " & If(item.IsCompacted, "فشرده", "غیرفشرده"))
        Next
    End Sub

    Private Sub lstSections_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSections.SelectedIndexChanged
        If lstSections.SelectedIndex < 0 Then Return
        Dim item As IshapeClass = DrawIshape.MyCollection(lstSections.SelectedIndex)
        txtName.Text = item.Nam
        txtH.Text = CStr(item.h)
        txtB.Text = CStr(item.b)
        txtTw.Text = CStr(item.tw)
        txtTf.Text = CStr(item.tf)
        txtE.Text = CStr(item.E)
        txtFy.Text = CStr(item.Fy)
        txtCa.Text = CStr(item.Ca)
        chkSeismic.Checked = item.IsSeismicCompactControled
        chkSpecial.Checked = item.IsSecialDuct
    End Sub

    Friend Sub SaveSections(fileName As String)
        Using stream As IO.FileStream = IO.File.Create(fileName)
            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            formatter.Serialize(stream, DrawIshape.MyCollection)
        End Using
    End Sub

    Friend Sub OpenSections(fileName As String)
        Using stream As IO.FileStream = IO.File.OpenRead(fileName)
            Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
            DrawIshape.MyCollection = CType(formatter.Deserialize(stream), List(Of IshapeClass))
        End Using
        ShowSections()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If dlgSave.ShowDialog() = DialogResult.OK Then SaveSections(dlgSave.FileName)
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        If dlgOpen.ShowDialog() = DialogResult.OK Then OpenSections(dlgOpen.FileName)
    End Sub

    Private Sub btnBox_Click(sender As Object, e As EventArgs) Handles btnBox.Click
        Dim v As Double() = ReadValues(txtH, txtB, txtTw, txtTf)
        If v Is Nothing Then Return

        ' Box.Draw paints on the control itself, so the previous picture is taken away first.
        If picSection.Image IsNot Nothing Then picSection.Image.Dispose()
        picSection.Image = Nothing
        picSection.Refresh()
        Dim boxSection As New Box(v(0), v(1), v(2), v(3))
        boxSection.Draw(picSection)
    End Sub

End Class
