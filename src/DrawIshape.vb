' Checks whether the flanges and web of an I-shaped section meet local slenderness limits, writes
' each check into a RichTextBox, and draws the section with its dimensions. The constructor stores
' the dimensions and material values, derives the clear web height and computes the moment of
' inertia. One of the four control entry points then runs the flange and web checks, which record
' failures in two per-instance flags. From those flags it picks a green or red hatch brush for
' each part and sets a pass or fail image. Draw must follow a control call, because it fills with
' those brushes and then disposes them together with the Graphics it receives. Ca and the seismic
' switch are shared by all instances and are read by the seismic checks.
Imports System.Drawing.Drawing2D
Imports system.math
Public Class DrawIshape

    ''' <summary>
    ''' When True, each control entry point also runs the seismic flange and web checks after the
    ''' ordinary ones. Because the field is Shared, setting it on one instance affects every
    ''' instance.
    ''' </summary>
    Public Shared IsSeismicCompactControled As Boolean = False
    Public Shared IsSecialDuct As Boolean = False
    Public Shared MyCollection As New List(Of TirVaragh.IshapeClass)
    ''' <summary>
    ''' Both brushes are rebuilt by each control entry point, green for a passing part and red for a
    ''' failing one, and Draw fills with them and then disposes them.
    ''' </summary>
    Public Flange_Brush As HatchBrush
    Public Web_Brush As HatchBrush
    ''' <summary>
    ''' Overall pass flag. Each control entry point sets it to True first and clears it if the
    ''' flange or web flag is False. Because it is Shared, it holds the result of the most recent
    ''' control call on any instance.
    ''' </summary>
    Public Shared IsCompacted As Boolean = True
    ''' <summary>
    ''' Coefficient read by the seismic web checks, both to choose among three limits and to scale
    ''' them. It is Shared and never assigned in this class.
    ''' </summary>
    Public Shared Ca As Double
    ''' <summary>
    ''' Cleared by any failing flange check, whether ordinary or seismic. The control entry points
    ''' read it to choose the flange brush colour and to set IsCompacted.
    ''' </summary>
    Private FlangeIsCompacted As Boolean = True
    ''' <summary>
    ''' Cleared by any failing web check and read the same way as FlangeIsCompacted.
    ''' </summary>
    Private WebIsCompacted As Boolean = True
    ''' <summary>
    ''' Holds the result of CalcInertiaMoment, rounded to a whole number. Because it is Shared, each
    ''' new instance overwrites the value set by the previous one.
    ''' </summary>
    Public Shared InertiaMoment As Double

    ' Instance or Dynamic
    Public Function control_Compact_1401(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        WriteTitle(rtb, "کنترل فشردگی تیرورق مطابق مبحث دهم سال ۱۴۰۱ " & ChrW(&HF076) & vbNewLine)
        WriteText(rtb, Color.Black, vbNewLine)
        ' The flange check runs before the web check. Each appends its heading, formula lines and
        ' verdict at the caret and may clear only its own flag.
        control_Compact_Flange_1401(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Compact_Web_1401(rtb)
        Return rtb
    End Function
    ''' <summary>
    ''' Same layout as control_Compact_1401, but it calls the flange check whose slender limit uses
    ''' 0.95 instead of 0.64. The web limits are the same in both. picBox and iml are not read here.
    ''' </summary>
    Public Function control_Compact(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        WriteTitle(rtb, "کنترل فشردگی تیرورق مطابق مبحث دهم سال ۱۳۹۲ " & ChrW(&HF076) & vbNewLine)
        WriteText(rtb, Color.Black, vbNewLine)
        control_Compact_Flange(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Compact_Web(rtb)
        Return rtb
    End Function
    ''' <summary>
    ''' Writes the moderate-ductility seismic checks, whose limits put Fy × Ry under the square
    ''' root. The twin without the suffix uses E/Fy alone and different web formulas.
    ''' </summary>
    Public Function control_Seismic_Compact_1401(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        WriteTitle(rtb, "کنترل فشردگی لرزه ای تیرورق مطابق مبحث دهم سال ۱۴۰۱ " & ChrW(&HF076) & vbNewLine)
        WriteText(rtb, Color.Black, "(شکل پذیری متوسط) " & vbNewLine & vbNewLine)
        WriteText(rtb, Color.Black, vbNewLine)
        control_Seismic_Compact_Flange_1401(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Seismic_Compact_Web_1401(rtb)
        Return rtb
    End Function
    Public Function control_Seismic_Compact(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        WriteTitle(rtb, "کنترل فشردگی لرزه ای تیرورق مطابق مبحث دهم سال ۱۳۹۲ " & ChrW(&HF076) & vbNewLine)
        WriteText(rtb, Color.Black, "(شکل پذیری متوسط) " & vbNewLine & vbNewLine)
        WriteText(rtb, Color.Black, vbNewLine)
        control_Seismic_Compact_Flange(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Seismic_Compact_Web(rtb)
        Return rtb
    End Function

    ' Special Case Or MiniX
    Public Function control_Compact_SP_1401(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        ' Writes the same text and runs the same two checks as control_Compact_1401. The SP paths
        ' differ from the others only in the seismic step.
        WriteTitle(rtb, "کنترل فشردگی تیرورق مطابق مبحث دهم سال ۱۴۰۱ " & ChrW(&HF076) & vbNewLine)
        WriteText(rtb, Color.Black, vbNewLine)
        control_Compact_Flange_1401(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Compact_Web_1401(rtb)
        Return rtb
    End Function
    Public Function control_Compact_SP(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        WriteTitle(rtb, "کنترل فشردگی تیرورق مطابق مبحث دهم سال ۱۳۹۲ " & ChrW(&HF076) & vbNewLine)
        WriteText(rtb, Color.Black, vbNewLine)
        control_Compact_Flange(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Compact_Web(rtb)
        Return rtb
    End Function
    Public Function control_Seismic_Compact_SP_1401(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        WriteTitle(rtb, "کنترل فشردگی لرزه ای تیرورق مطابق مبحث دهم سال ۱۴۰۱ " & ChrW(&HF076) & vbNewLine)
        ' Calls the special-ductility seismic checks, which use the 0.3 flange factor and the 2.45
        ' web formulas. Unlike control_Seismic_Compact_1401, it adds no extra blank line before
        ' the flange check.
        WriteText(rtb, Color.Black, "(شکل پذیری ویژه) " & vbNewLine & vbNewLine)
        control_Seismic_Compact_Flange_SP_1401(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Seismic_Compact_Web_SP_1401(rtb)
        Return rtb
    End Function
    Public Function control_Seismic_Compact_SP(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        WriteTitle(rtb, "کنترل فشردگی لرزه ای تیرورق مطابق مبحث دهم سال ۱۳۹۲ " & ChrW(&HF076) & vbNewLine)
        WriteText(rtb, Color.Black, "(شکل پذیری ویژه) " & vbNewLine & vbNewLine)
        control_Seismic_Compact_Flange_SP(rtb)
        rtb.SelectedText = vbNewLine & vbNewLine
        control_Seismic_Compact_Web_SP(rtb)
        Return rtb
    End Function


    ' Instance or Dynamic 1401
    Public Function control_1401(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        ' The overall flag is reset before the checks, and the two part flags read afterwards
        ' decide its final value.
        IsCompacted = True
        control_Compact_1401(rtb, picBox, iml)
        If IsSeismicCompactControled Then
            rtb.SelectedText = vbNewLine & vbNewLine
            control_Seismic_Compact_1401(rtb, picBox, iml)
        End If
        ' A failure in either part makes the whole section fail. Seismic failures count too,
        ' because the seismic checks clear the same two flags.
        If Not FlangeIsCompacted Or Not WebIsCompacted Then IsCompacted = False
        ' Compact Flange Brush
        FlangeBrush(Color.Green)
        WebBrush(Color.Green)
        ' Both brushes start green and are replaced with red ones here when their part failed.
        ' FlangeBrush and WebBrush dispose the previous brush first, so only the last one created
        ' survives for Draw.
        If Not FlangeIsCompacted Then FlangeBrush(Color.Red)
        If Not WebIsCompacted Then WebBrush(Color.Red)
        ' Compact
        If IsCompacted Then
            ' Image 0 of the list marks a passing section and image 1 a failing one, so the
            ' ImageList needs at least two images.
            picBox.Image = iml.Images.Item(0)
        Else
            picBox.Image = iml.Images.Item(1)
        End If
        Return rtb
    End Function
    ' Instance or Dynamic
    Public Function control(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        ' Same sequence as control_1401, using the other rule set for both the ordinary and
        ' seismic checks.
        IsCompacted = True
        control_Compact(rtb, picBox, iml)
        If IsSeismicCompactControled Then
            rtb.SelectedText = vbNewLine & vbNewLine
            control_Seismic_Compact(rtb, picBox, iml)
        End If
        If Not FlangeIsCompacted Or Not WebIsCompacted Then IsCompacted = False
        ' Compact Flange Brush
        FlangeBrush(Color.Green)
        WebBrush(Color.Green)
        If Not FlangeIsCompacted Then FlangeBrush(Color.Red)
        If Not WebIsCompacted Then WebBrush(Color.Red)
        ' Compact
        If IsCompacted Then
            picBox.Image = iml.Images.Item(0)
        Else
            picBox.Image = iml.Images.Item(1)
        End If
        Return rtb
    End Function

    ' Special Case Or MiniX 1401
    Public Function control_SP_1401(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        ' Same sequence as control_1401, except that the optional seismic step runs the
        ' special-ductility checks.
        IsCompacted = True
        control_Compact_SP_1401(rtb, picBox, iml)
        If IsSeismicCompactControled Then
            rtb.SelectedText = vbNewLine & vbNewLine
            control_Seismic_Compact_SP_1401(rtb, picBox, iml)
        End If
        If Not FlangeIsCompacted Or Not WebIsCompacted Then IsCompacted = False
        ' Compact Flange Brush
        FlangeBrush(Color.Green)
        WebBrush(Color.Green)
        If Not FlangeIsCompacted Then FlangeBrush(Color.Red)
        If Not WebIsCompacted Then WebBrush(Color.Red)
        ' Compact
        If IsCompacted Then
            picBox.Image = iml.Images.Item(0)
        Else
            picBox.Image = iml.Images.Item(1)
        End If
        Return rtb
    End Function
    ''' <summary>
    ''' Special-ductility counterpart of control, using the rule set without the numeric suffix.
    ''' </summary>
    Public Function control_SP(ByRef rtb As RichTextBox, ByVal picBox As PictureBox, ByVal iml As System.Windows.Forms.ImageList)
        IsCompacted = True
        control_Compact_SP(rtb, picBox, iml)
        If IsSeismicCompactControled Then
            rtb.SelectedText = vbNewLine & vbNewLine
            control_Seismic_Compact_SP(rtb, picBox, iml)
        End If
        If Not FlangeIsCompacted Or Not WebIsCompacted Then IsCompacted = False
        ' Compact Flange Brush
        FlangeBrush(Color.Green)
        WebBrush(Color.Green)
        If Not FlangeIsCompacted Then FlangeBrush(Color.Red)
        If Not WebIsCompacted Then WebBrush(Color.Red)
        ' Compact
        If IsCompacted Then
            picBox.Image = iml.Images.Item(0)
        Else
            picBox.Image = iml.Images.Item(1)
        End If
        Return rtb
    End Function

    ''' <summary>
    ''' Persian headings are written right-aligned in Tahoma 10. The selection format is set before
    ''' SelectedText so that the inserted text takes that format.
    ''' </summary>
    Private Sub WriteTitle(ByVal rtb As RichTextBox, ByVal s As String)
        rtb.SelectionColor = Color.Black
        rtb.SelectionAlignment = HorizontalAlignment.Right
        rtb.SelectionFont = New Font("Tahoma", 10)
        rtb.SelectedText = s
    End Sub

    ' Flange Brushes
    Private Sub FlangeBrush(ByVal col As Color)
        ' The previous brush is disposed before it is replaced, so setting green and then red
        ' leaves only one live brush.
        If Flange_Brush IsNot Nothing Then Flange_Brush.Dispose()
        Flange_Brush = New HatchBrush(System.Drawing.Drawing2D.HatchStyle.Cross, Color.Black, col)
    End Sub

    ' Web Brushes
    Private Sub WebBrush(ByVal col As Color)
        If Web_Brush IsNot Nothing Then Web_Brush.Dispose()
        Web_Brush = New HatchBrush(System.Drawing.Drawing2D.HatchStyle.Cross, Color.Black, col)
    End Sub

    ''' <summary>
    ''' Formulas and numeric comparisons are written left-aligned in a smaller Cambria font,
    ''' formatted the same way as in WriteTitle before the text is inserted.
    ''' </summary>
    Private Sub WriteFormula(ByVal rtb As RichTextBox, ByVal colo As Color, ByVal txt As String)
        rtb.SelectionColor = colo
        rtb.SelectionAlignment = HorizontalAlignment.Left
        rtb.SelectionFont = New Font("Cambria", 8)
        rtb.SelectedText = txt
    End Sub

    ''' <summary>
    ''' Same format as WriteTitle but with a colour chosen by the caller: dark slate blue for check
    ''' headings, and green or red for verdicts.
    ''' </summary>
    Sub WriteText(ByVal rtb As RichTextBox, ByVal color As Color, ByVal txt As String)
        rtb.SelectionColor = color
        rtb.SelectionAlignment = HorizontalAlignment.Right
        rtb.SelectionFont = New Font("Tahoma", 10)
        rtb.SelectedText = txt
    End Sub


    ''' <summary>
    ''' Special-ductility seismic flange check: the half-flange slenderness (B/2)/tf, rounded to
    ''' three places, must not exceed 0.3 × sqrt(E/(Fy × Ry)). For example, with E/(Fy × Ry) = 900
    ''' the limit is 9, so a 30 wide, 1.5 thick flange gives 10 and fails.
    ''' </summary>
    Public Function control_Seismic_Compact_Flange_SP_1401(ByRef rtb As RichTextBox)
        ' یافتن کران بالایی برای کنترل فشردگی لرزه ای در بال
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای بال مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_b / 2 / Real_tf, 3)
        ' Ry sits under the root with Fy, so an Ry above 1 lowers the limit. With E/Fy = 900 and
        ' Ry = 1.1, the root is 28.604 and the limit is 8.581.
        Dim DM As Double = Math.Round(0.3 * Math.Sqrt(E / (Fy * Ry)), 3)

        ' Both branches print the same formula line. Only the comparison sign, the verdict colour
        ' and the flag differ.
        If FM <= DM Then
            WriteFormula(rtb, Color.Black, " (B/2) / t < 0.3 × sqrt(E/(Fy × Ry))" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "<" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    بال مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & "   " & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, " (B/2) / t < 0.3 × sqrt(E/(Fy × Ry))" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≮" & DM & " Not OK" & vbNewLine)
            WriteText(rtb, Color.Red, "    بال مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            ' Only the failing branch touches the flag, so this check can turn a passing flange
            ' into a failing one but never the reverse.
            FlangeIsCompacted = False
        End If

        Return rtb
    End Function
    ''' <summary>
    ''' Same check without Ry in the limit: 0.3 × sqrt(E/Fy). With E/Fy = 900 the limit is again 9.
    ''' </summary>
    Public Function control_Seismic_Compact_Flange_SP(ByRef rtb As RichTextBox)
        ' یافتن کران بالایی برای کنترل فشردگی لرزه ای در بال
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای بال مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_b / 2 / Real_tf, 3)
        Dim DM As Double = Math.Round(0.3 * Math.Sqrt(E / (Fy)), 3)

        If FM <= DM Then
            WriteFormula(rtb, Color.Black, " (B/2) / t < 0.3 × sqrt(E/Fy)" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "<" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    بال مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & "   " & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, " (B/2) / t < 0.3 × sqrt(E/Fy)" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≮" & DM & " Not OK" & vbNewLine)
            WriteText(rtb, Color.Red, "    بال مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            FlangeIsCompacted = False
        End If

        Return rtb
    End Function
    ''' <summary>
    ''' Special-ductility seismic web check with Ry. The clear-web slenderness h/tw is compared with
    ''' one of three limits chosen by Ca. For Ca up to 0.113 it uses the 2.45 formula; otherwise it
    ''' uses the larger of the 2.26 formula and the 1.56 floor.
    ''' </summary>
    Public Function control_Seismic_Compact_Web_SP_1401(ByRef rtb As RichTextBox)
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای جان مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_ht / Real_tw, 3)
        ' All three limits are computed before the choice is made. With sqrt(E/(Fy × Ry)) = 30 and
        ' Ca = 0.05, EM2 = 73.5 × 0.948 = 69.678.
        Dim EM2 As Double = Math.Round(2.45 * Math.Sqrt(E / (Fy * Ry)) * (1 - 1.04 * Ca), 3)
        Dim Em1 As Double = Math.Round(2.26 * Math.Sqrt(E / (Fy * Ry)) * (1 - 0.38 * Ca), 3)
        Dim DM As Double = Math.Round(1.56 * Math.Sqrt(E / (Fy * Ry)), 3)

        ' 1
        Dim MS As String = " h / tw < 2.45 × sqrt(E/(Fy × Ry)) × (1 - 1.04 × Ca)" & vbNewLine
        Dim An As String = FM & " < " & EM2 & vbNewLine
        Dim AnNot As String = FM & " ≮ " & EM2 & vbNewLine
        ' 2
        Dim MS2 As String = " h / tw < 2.26 × sqrt(E/(Fy × Ry)) × (1 - 0.38 × Ca)" & vbNewLine
        Dim An2 As String = FM & " < " & Em1 & vbNewLine
        Dim AnNot2 As String = FM & " ≮ " & Em1 & vbNewLine
        ' 3
        Dim MS3 As String = " h / tw < 1.56 × sqrt(E/(Fy × Ry))" & vbNewLine
        Dim An3 As String = FM & " < " & DM & vbNewLine
        Dim AnNot3 As String = FM & " ≮ " & DM & vbNewLine
        Dim msf, anf, annotf As String
        Dim numf As Double
        ' Example with the root equal to 30 and Ca = 0.2: Em1 = 67.8 × 0.924 = 62.647 and DM =
        ' 46.8, so Em1 becomes the limit. Em1 falls as Ca rises, and DM takes over once Ca passes
        ' about 0.815.
        If Ca <= 0.113 Then
            msf = MS
            anf = An
            annotf = AnNot
            numf = EM2
        Else
            If Em1 >= DM Then
                msf = MS2
                anf = An2
                annotf = AnNot2
                numf = Em1
            Else
                msf = MS3
                anf = An3
                annotf = AnNot3
                numf = DM
            End If
        End If

        ' The comparison is strict, so a ratio equal to the chosen limit takes the failing branch
        ' and clears WebIsCompacted.
        If FM < numf Then
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, anf)
            WriteText(rtb, Color.Green, "    جان مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, annotf)
            WriteText(rtb, Color.Red, "    جان مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            WebIsCompacted = False
        End If
        Return rtb
    End Function
    ''' <summary>
    ''' Special-ductility web check without Ry, with a Ca threshold of 0.125. Below the threshold
    ''' the limit is 2.45 × (1 − 0.93 Ca); above it the limit is the larger of 0.77 × (2.93 − Ca)
    ''' and 1.49. Each is multiplied by sqrt(E/Fy).
    ''' </summary>
    Public Function control_Seismic_Compact_Web_SP(ByRef rtb As RichTextBox)
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای جان مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_ht / Real_tw, 3)
        Dim EM2 As Double = Math.Round(2.45 * Math.Sqrt(E / (Fy)) * (1 - 0.93 * Ca), 3)
        ' With sqrt(E/Fy) = 30 and Ca = 0.5, Em1 = 23.1 × 2.43 = 56.133, which is above DM = 44.7,
        ' so Em1 is the limit. Em1 drops below DM once Ca passes about 0.995.
        Dim Em1 As Double = Math.Round(0.77 * Math.Sqrt(E / (Fy)) * (2.93 - Ca), 3)
        Dim DM As Double = Math.Round(1.49 * Math.Sqrt(E / (Fy)), 3)

        ' 1
        Dim MS As String = " h / tw < 2.45 × sqrt(E/Fy) × (1-0.93 × Ca)" & vbNewLine
        Dim An As String = FM & " < " & EM2 & vbNewLine
        Dim AnNot As String = FM & " ≮ " & EM2 & vbNewLine
        ' 2
        Dim MS2 As String = " h / tw < 0.77 × sqrt(E/Fy) × (2.93 - Ca)" & vbNewLine
        Dim An2 As String = FM & " < " & Em1 & vbNewLine
        Dim AnNot2 As String = FM & " ≮ " & Em1 & vbNewLine
        ' 3
        Dim MS3 As String = " h / tw < 1.49 × sqrt(E/Fy)" & vbNewLine
        Dim An3 As String = FM & " < " & DM & vbNewLine
        Dim AnNot3 As String = FM & " ≮ " & DM & vbNewLine
        Dim msf, anf, annotf As String
        Dim numf As Double
        If Ca <= 0.125 Then
            msf = MS
            anf = An
            annotf = AnNot
            numf = EM2
        Else
            If Em1 >= DM Then
                msf = MS2
                anf = An2
                annotf = AnNot2
                numf = Em1
            Else
                msf = MS3
                anf = An3
                annotf = AnNot3
                numf = DM
            End If
        End If

        If FM < numf Then
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, anf)
            WriteText(rtb, Color.Green, "    جان مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, annotf)
            WriteText(rtb, Color.Red, "    جان مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            WebIsCompacted = False
        End If
        Return rtb
    End Function


    ''' <summary>
    ''' Moderate-ductility seismic web check with Ry. For Ca up to 0.113 the limit is 3.76 ×
    ''' sqrt(E/(Fy × Ry)) × (1 − 3.05 Ca). Otherwise it is the larger of 2.61 × root × (1 − 0.49 Ca)
    ''' and 1.56 × root.
    ''' </summary>
    Public Function control_Seismic_Compact_Web_1401(ByRef rtb As RichTextBox)
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای جان مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_ht / Real_tw, 3)
        ' With the root equal to 30, Ca = 0.1 gives EM2 = 112.8 × 0.695 = 78.396. Ca = 0.2 gives
        ' Em1 = 78.3 × 0.902 = 70.627, which is above DM = 46.8.
        Dim EM2 As Double = Math.Round(3.76 * Math.Sqrt(E / (Fy * Ry)) * (1 - 3.05 * Ca), 3)
        Dim Em1 As Double = Math.Round(2.61 * Math.Sqrt(E / (Fy * Ry)) * (1 - 0.49 * Ca), 3)
        Dim DM As Double = Math.Round(1.56 * Math.Sqrt(E / (Fy * Ry)), 3)

        ' 1
        Dim MS As String = " h / tw < 3.76 × sqrt(E/(Fy × Ry)) × (1-3.05 × Ca)" & vbNewLine
        Dim An As String = FM & " < " & EM2 & vbNewLine
        Dim AnNot As String = FM & " ≮ " & EM2 & vbNewLine
        ' 2
        Dim MS2 As String = " h / tw < 2.61 × sqrt(E/(Fy × Ry)) × (1 - 0.49 × Ca)" & vbNewLine
        Dim An2 As String = FM & " < " & Em1 & vbNewLine
        Dim AnNot2 As String = FM & " ≮ " & Em1 & vbNewLine
        ' 3
        Dim MS3 As String = " h / tw < 1.56 × sqrt(E/(Fy × Ry))" & vbNewLine
        Dim An3 As String = FM & " < " & DM & vbNewLine
        Dim AnNot3 As String = FM & " ≮ " & DM & vbNewLine
        Dim msf, anf, annotf As String
        Dim numf As Double
        If Ca <= 0.113 Then
            msf = MS
            anf = An
            annotf = AnNot
            numf = EM2
        Else
            If Em1 >= DM Then
                msf = MS2
                anf = An2
                annotf = AnNot2
                numf = Em1
            Else
                msf = MS3
                anf = An3
                annotf = AnNot3
                numf = DM
            End If
        End If

        If FM < numf Then
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, anf)
            WriteText(rtb, Color.Green, "    جان مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, annotf)
            WriteText(rtb, Color.Red, "    جان مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            WebIsCompacted = False
        End If
        Return rtb
    End Function
    ''' <summary>
    ''' Moderate-ductility web check without Ry, with a Ca threshold of 0.125. Above the threshold
    ''' it uses 1.12 × sqrt(E/Fy) × (2.33 − Ca), unless that falls below the 1.49 floor.
    ''' </summary>
    Public Function control_Seismic_Compact_Web(ByRef rtb As RichTextBox)
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای جان مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_ht / Real_tw, 3)
        Dim EM2 As Double = Math.Round(3.76 * Math.Sqrt(E / (Fy)) * (1 - 2.75 * Ca), 3)
        ' With sqrt(E/Fy) = 30, Ca = 0.1 falls below the threshold and gives EM2 = 112.8 × 0.725 =
        ' 81.78. Ca = 0.5 gives Em1 = 33.6 × 1.83 = 61.488, above DM = 44.7. Ca = 2 gives Em1 =
        ' 11.088, so DM is used instead.
        Dim Em1 As Double = Math.Round(1.12 * Math.Sqrt(E / (Fy)) * (2.33 - Ca), 3)
        Dim DM As Double = Math.Round(1.49 * Math.Sqrt(E / (Fy)), 3)

        ' 1
        Dim MS As String = " h / tw < 3.76 × sqrt(E/Fy) × (1-2.75 × Ca)" & vbNewLine
        Dim An As String = FM & " < " & EM2 & vbNewLine
        Dim AnNot As String = FM & " ≮ " & EM2 & vbNewLine
        ' 2
        Dim MS2 As String = " h / tw < 1.12 × sqrt(E/Fy) × (2.33 - Ca)" & vbNewLine
        Dim An2 As String = FM & " < " & Em1 & vbNewLine
        Dim AnNot2 As String = FM & " ≮ " & Em1 & vbNewLine
        ' 3
        Dim MS3 As String = " h / tw < 1.49 × sqrt(E/Fy)" & vbNewLine
        Dim An3 As String = FM & " < " & DM & vbNewLine
        Dim AnNot3 As String = FM & " ≮ " & DM & vbNewLine
        Dim msf, anf, annotf As String
        Dim numf As Double
        If Ca <= 0.125 Then
            msf = MS
            anf = An
            annotf = AnNot
            numf = EM2
        Else
            If Em1 >= DM Then
                msf = MS2
                anf = An2
                annotf = AnNot2
                numf = Em1
            Else
                msf = MS3
                anf = An3
                annotf = AnNot3
                numf = DM
            End If
        End If

        If FM < numf Then
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, anf)
            WriteText(rtb, Color.Green, "    جان مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, msf)
            WriteFormula(rtb, Color.Black, annotf)
            WriteText(rtb, Color.Red, "    جان مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            WebIsCompacted = False
        End If
        Return rtb
    End Function


    ''' <summary>
    ''' Moderate-ductility seismic flange check: (B/2)/tf against 0.38 × sqrt(E/(Fy × Ry)). With
    ''' that root equal to 30 the limit is 11.4, so a flange ratio of 10 passes.
    ''' </summary>
    Public Function control_Seismic_Compact_Flange_1401(ByRef rtb As RichTextBox)
        ' یافتن کران بالایی برای کنترل فشردگی لرزه ای در بال
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای بال مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_b / 2 / Real_tf, 3)
        Dim DM As Double = Math.Round(0.38 * Math.Sqrt(E / (Fy * Ry)), 3)

        If FM <= DM Then
            WriteFormula(rtb, Color.Black, " b / t < 0.38 × sqrt(E/(Fy × Ry))" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "<" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    بال مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & "   " & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, " b / t < 0.38 × sqrt(E/(Fy × Ry))" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≮" & DM & " Not OK" & vbNewLine)
            WriteText(rtb, Color.Red, "    بال مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            FlangeIsCompacted = False
        End If

        Return rtb
    End Function
    ''' <summary>
    ''' Same as control_Seismic_Compact_Flange_1401 but without Ry. Its limit equals the compact
    ''' flange limit DM used by the ordinary flange checks.
    ''' </summary>
    Public Function control_Seismic_Compact_Flange(ByRef rtb As RichTextBox)
        ' یافتن کران بالایی برای کنترل فشردگی لرزه ای در بال
        WriteText(rtb, Color.DarkSlateBlue, "کنترل فشردگی لرزه ای بال مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_b / 2 / Real_tf, 3)
        Dim DM As Double = Math.Round(0.38 * Math.Sqrt(E / (Fy)), 3)

        If FM <= DM Then
            WriteFormula(rtb, Color.Black, " b / t < 0.38 × sqrt(E/Fy)" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "<" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    بال مقطع فشرده لرزه ای است " & ChrW(&HF0FC) & "   " & vbNewLine)
        Else
            WriteFormula(rtb, Color.Black, " b / t < 0.38 × sqrt(E/Fy)" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≮" & DM & " Not OK" & vbNewLine)
            WriteText(rtb, Color.Red, "    بال مقطع غیرفشرده لرزه ای است x" & vbNewLine)
            FlangeIsCompacted = False
        End If

        Return rtb
    End Function

    ' Properties Constructor Methods and Sub's
    Public Property h() As Double
    Public Property b() As Double
    Public Property tw() As Double
    Public Property tf() As Double
    Public Property E() As Double
    Public Property Fy() As Double
    Public Property Ry() As Double
    ''' <summary>
    ''' The Real_ values keep the section as constructed. Draw scales h, b, tw and tf in place,
    ''' while every check, the inertia calculation and the dimension labels read the Real_ copies.
    ''' </summary>
    Public Property Real_h() As Double
    ''' <summary>
    ''' Clear web height, h − 2 × tf. It is the numerator of the web slenderness and is also used in
    ''' GetKc.
    ''' </summary>
    Public Property Real_ht() As Double
    Public Property Real_b() As Double
    Public Property Real_tw() As Double
    Public Property Real_tf() As Double

    ''' <summary>
    ''' Arguments are stored as given. A zero tf or tw makes the Double slenderness ratios come out
    ''' as Infinity or NaN rather than throwing an exception.
    ''' </summary>
    Public Sub New(ByVal _h As Double, ByVal _b As Double, ByVal _tw As Double, ByVal _tf As Double, ByVal _E As Double, ByVal _Fy As Double, ByVal _Ry As Double)
        E = _E
        Fy = _Fy
        h = _h
        b = _b
        tw = _tw
        tf = _tf
        Ry = _Ry

        Real_h = h
        ' Example: h = 60 and tf = 1.5 give Real_ht = 57.
        Real_ht = h - 2 * tf
        Real_b = b
        Real_tw = tw
        Real_tf = tf


        ' Runs last so that it reads the Real_ values set just above. It overwrites the Shared
        ' InertiaMoment.
        CalcInertiaMoment()

    End Sub

    Public Sub CalcInertiaMoment()
        ' Sums the web rectangle about its own centroid and, for each flange, its own term plus
        ' the parallel-axis term at (h − tf)/2. Example with h = 60, b = 30, tw = 1, tf = 1.5:
        ' 15432.75 + 2 × (8.4375 + 45 × 29.25²) = 92450.25, stored as 92450.
        InertiaMoment = Math.Round((Real_h - 2 * Real_tf) ^ 3 * Real_tw / 12 + 2 * (Real_tf ^ 3 * Real_b / 12 + Real_tf * Real_b * (Real_h / 2 - Real_tf / 2) ^ 2), 0)
    End Sub
    ''' <summary>
    ''' Fills the picture area with a light diagonal gradient and scales the section to fit. It then
    ''' moves the origin so the section is centred, draws the dimensions, and fills the two flanges
    ''' and the web with the brushes chosen by the last control call.
    ''' </summary>
    Public Sub Draw(PictureBox1 As PictureBox, formGraphics As Graphics)
        Dim ButtomColor = Color.White
        Dim TopColor = Color.WhiteSmoke
        Dim gradientMode As Drawing2D.LinearGradientMode = LinearGradientMode.ForwardDiagonal
        Dim rect = PictureBox1.ClientRectangle

        ' Create a gradient brush.
        Dim gradientBrush As LinearGradientBrush = New LinearGradientBrush(
            rect, ButtomColor, TopColor, gradientMode)

        formGraphics.FillRectangle(gradientBrush, PictureBox1.ClientRectangle)
        gradientBrush.Dispose()
        ' Takes the more limiting axis so the whole section fits, then keeps 55% of that scale to
        ' leave room for the labels. Example: a 400 × 300 box with b = 30 and h = 60 gives
        ' min(13.33, 5) × 0.55 = 2.75.
        Dim ratio As Double = Math.Min(PictureBox1.Width / b, PictureBox1.Height / h) * 0.55 ' % safty margine 

        ' From here on these four fields hold drawing units, while the Real_ fields keep the
        ' original sizes.
        b = b * ratio
        h = h * ratio
        tf = tf * ratio
        tw = tw * ratio
        ' Create the translation transformation.
        formGraphics.TranslateTransform(CSng((PictureBox1.Width - b) / 2), CSng((PictureBox1.Height - h) / 2))
        ' In the example above, b becomes 82.5 and h becomes 165, so the origin moves to (158.75,
        ' 67.5) and the section is drawn from (0, 0). Dimentions draws in these shifted
        ' coordinates before the section is filled over them.
        Dimentions(formGraphics, PictureBox1)

        ' The top flange starts at y = 0 and the bottom flange ends at h. The web fills the gap
        ' between them, centred on b/2.
        formGraphics.FillRectangle(Flange_Brush, New RectangleF(0, 0, CSng(b), CSng(tf))) 'Rec1
        formGraphics.FillRectangle(Flange_Brush, New RectangleF(0, CSng(h - tf), CSng(b), CSng(tf))) 'Rec2
        formGraphics.FillRectangle(Web_Brush, New RectangleF(CSng(b / 2 - tw / 2), CSng(tf), CSng(tw), CSng(h - 2 * tf))) 'Reck3

        ' Flange_Brush and Web_Brush are disposed here, so one of the control methods must rebuild
        ' them before the next Draw. The caller's Graphics is also disposed, and the caller must not
        ' use it afterwards.
        Flange_Brush.Dispose()
        Web_Brush.Dispose()
        formGraphics.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the dimension arrows and labels in the scaled, translated coordinates that Draw sets
    ''' up, so it must run after the transform and the rescaling. Each dimension is two segments
    ''' with the arrowhead at the start point on the section edge, leaving a gap in the middle for
    ''' the label.
    ''' </summary>
    Sub Dimentions(ByVal formGraphics As System.Drawing.Graphics, ByVal PictureBox1 As System.Windows.Forms.PictureBox)

        ' B
        Dim pen As New Pen(Color.FromArgb(168, 0, 0), 5)
        pen.StartCap = LineCap.ArrowAnchor
        pen.EndCap = LineCap.Flat
        ' The offset is one tenth of the scaled width and negative, so the width dimension sits
        ' above the top flange and the overall height dimension sits to the left of the section.
        Dim shift1 As Double = -1 * b * 0.1

        Dim Pa As New PointF(0, CSng(shift1))
        ' Each segment runs from a flange tip toward the middle third, and the label is centred on
        ' b/2 over the gap.
        Dim Pb As New PointF(CSng(b / 3), CSng(shift1))

        formGraphics.DrawLine(pen, Pa, Pb)

        Dim Pf As New PointF(CSng(b), CSng(shift1))
        Dim Pe As New PointF(CSng(b - b / 3), CSng(shift1))
        formGraphics.DrawLine(pen, Pf, Pe)


        ' Labels show the unscaled Real_ sizes followed by cm.
        Dim st As String = "B : " & Real_b & " cm"
        Dim myFont As New Font("Cambria", 9, FontStyle.Bold)
        Dim mybrush As New SolidBrush(Color.Black)
        Dim bLabelSize As SizeF = formGraphics.MeasureString(st, myFont)

        Dim wid As Single = CSng(b / 2 - bLabelSize.Width / 2)
        Dim high As Single = CSng(shift1 - bLabelSize.Height * 0.5)

        ' Set format of string.
        Dim drawFormat As New StringFormat
        formGraphics.DrawString(st, myFont, mybrush, wid, high, drawFormat)
        ' ******** H ***********
        Dim pen2 As New Pen(Color.FromArgb(168, 0, 0), 5)
        pen2.StartCap = LineCap.ArrowAnchor
        pen2.EndCap = LineCap.Flat

        ' The clear-height arrows sit a tenth of b to the right of the section. They run from the
        ' inner flange faces at tf and h − tf toward 2/5 and 3/5 of h.
        Dim Pc2 As New PointF(CSng(b + b * 0.1), CSng(tf))
        Dim Pd2 As New PointF(CSng(b + b * 0.1), CSng(2 * h / 5))

        formGraphics.DrawLine(pen2, Pc2, Pd2)
        Dim Pc3 As New PointF(CSng(b + b * 0.1), CSng(h - tf))
        Dim Pd3 As New PointF(CSng(b + b * 0.1), CSng(h - 2 * h / 5))
        formGraphics.DrawLine(pen2, Pc3, Pd3)

        Dim st2 As String = "h=" & Real_ht & " cm"
        ' The text is measured without its "h=" prefix, so placement depends only on the width of
        ' the number and unit.
        Dim htLabelSize As SizeF = formGraphics.MeasureString(Real_ht & " cm", myFont)

        Dim wid2 As Single = CSng(b - htLabelSize.Width * 0.2)
        Dim high2 As Single = CSng(h / 2 - htLabelSize.Height / 2)

        ' Set format of string.
        Dim drawFormat2 As New StringFormat
        formGraphics.DrawString(st2, myFont, mybrush, wid2, high2, drawFormat2)

        ' ******** H entire***********
        Dim pen3 As New Pen(Color.FromArgb(168, 0, 0), 5)
        pen3.StartCap = LineCap.ArrowAnchor
        pen3.EndCap = LineCap.Flat

        ' The overall height arrows run from the outer faces at 0 and h toward the same 2/5 and
        ' 3/5 marks, on the left side at shift1.
        Dim Pa4 As New PointF(CSng(shift1), 0)
        Dim Pb4 As New PointF(CSng(shift1), CSng(2 * h / 5))

        formGraphics.DrawLine(pen3, Pa4, Pb4)
        Dim Pc4 As New PointF(CSng(shift1), CSng(h))
        Dim Pd4 As New PointF(CSng(shift1), CSng(h - 2 * h / 5))
        formGraphics.DrawLine(pen3, Pc4, Pd4)

        Dim st5 As String = "H=" & Real_h & " cm"
        Dim hLabelSize As SizeF = formGraphics.MeasureString(Real_h & " cm", myFont)

        ' The label's right edge lands at shift1, so the text ends at the arrow line.
        Dim wid5 As Single = CSng(shift1 - hLabelSize.Width)
        Dim high5 As Single = CSng(h / 2 - hLabelSize.Height / 2)

        ' Set format of string.
        Dim drawFormat5 As New StringFormat
        formGraphics.DrawString(st5, myFont, mybrush, wid5, high5, drawFormat5)

        ' *******Tw***********
        Dim pen4 As New Pen(Color.FromArgb(239, 139, 29), 5)
        pen4.StartCap = LineCap.ArrowAnchor
        pen4.EndCap = LineCap.Flat

        ' The web thickness arrows point at the two web faces from b/5 and b − b/5, at mid-height,
        ' in a different colour from the overall dimensions.
        Dim Pa6 As New PointF(CSng(b / 2 - tw / 2), CSng(h / 2))
        Dim Pb6 As New PointF(CSng(b / 5), CSng(h / 2))
        formGraphics.DrawLine(pen4, Pa6, Pb6)
        Dim Pc6 As New PointF(CSng(b / 2 + tw / 2), CSng(h / 2))
        Dim Pd6 As New PointF(CSng(b - b / 5), CSng(h / 2))
        formGraphics.DrawLine(pen4, Pc6, Pd6)

        Dim st6 As String = Real_tw & " cm"
        Dim twLabelSize As SizeF = formGraphics.MeasureString(st6, myFont)
        ' The label is centred on the outer end of the right-hand arrow and sits just above
        ' mid-height.
        Dim wid6 As Single = CSng(b - b / 5 - twLabelSize.Width / 2)
        Dim high6 As Single = CSng(h / 2 - twLabelSize.Height)
        ' Set format of string.
        Dim drawFormat6 As New StringFormat
        formGraphics.DrawString(st6, myFont, mybrush, wid6, high6, drawFormat6)


        ' *******Tf***********
        Dim Pa7 As New PointF(CSng(b - b / 6), CSng(h - tf))
        ' The flange thickness arrows at x = b − b/6 point at the bottom flange faces, h − tf and
        ' h, from a fifth of h outside them.
        Dim Pb7 As New PointF(CSng(b - b / 6), CSng(h - h / 5))
        formGraphics.DrawLine(pen4, Pa7, Pb7)
        Dim Pc7 As New PointF(CSng(b - b / 6), CSng(h))
        Dim Pd7 As New PointF(CSng(b - b / 6), CSng(h - tf + h / 5))
        formGraphics.DrawLine(pen4, Pc7, Pd7)

        Dim st7 As String = Real_tf & " cm"
        Dim tfLabelSize As SizeF = formGraphics.MeasureString(st7, myFont)
        Dim wid7 As Single = CSng(b - b / 6 - tfLabelSize.Width / 2)
        ' The label sits below the end of the lower arrow.
        Dim high7 As Single = CSng(h - tf + h / 5 + tfLabelSize.Height / 2)
        ' Set format of string.
        Dim drawFormat7 As New StringFormat
        formGraphics.DrawString(st7, myFont, mybrush, wid7, high7, drawFormat7)
        ' Every pen, font, brush and string format created here is disposed. The Graphics belongs
        ' to Draw, which disposes it.
        pen.Dispose()
        pen2.Dispose()
        pen3.Dispose()
        pen4.Dispose()
        myFont.Dispose()
        mybrush.Dispose()
        drawFormat.Dispose()
        drawFormat2.Dispose()
        drawFormat5.Dispose()
        drawFormat6.Dispose()
        drawFormat7.Dispose()
    End Sub

    ' Compact1401
    Public Function control_Compact_Flange_1401(ByRef rtb As RichTextBox)
        '//////////////////////// مقطع فشرده بال
        WriteText(rtb, Color.DarkSlateBlue, " کنترل فشردگی بال مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim Kc As Double = GetKc()
        ' FL = 0.7 × Fy feeds the slender limit, and Kc comes from the web slenderness through
        ' GetKc.
        Dim FL As Double = 0.7 * Fy
        ' Rounding to three places before comparing keeps the comparison consistent with the
        ' numbers printed in the report.
        Dim FM As Double = Math.Round(Real_b / 2 / Real_tf, 3)
        Dim DM As Double = Math.Round(0.38 * Math.Sqrt(E / Fy), 3)
        ' Example with E/Fy = 900 and Kc = 0.76: sqrt(0.76 × 900 / 0.7) = 31.259, so DL = 20.006
        ' while DM = 11.4. A ratio of 10 is compact, 15 is non-compact and 25 is slender.
        Dim DL As Double = Math.Round(0.64 * Math.Sqrt(Kc * E / FL), 3)

        ' There are three outcomes: at or below DM is compact, above DL is slender, and in between
        ' is non-compact. Both failing outcomes clear FlangeIsCompacted, so callers see only pass
        ' or fail.
        If FM <= DM Then
            WriteFormula(rtb, Color.Black, "if => (B/2) / tf ≤ 0.38 × sqrt(E/Fy) => OK" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≤" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    بال مقطع فشرده است " & ChrW(&HF0FC) & "   " & vbNewLine)
        Else
            If FM > DL Then
                WriteFormula(rtb, Color.Black, "if => (B/2) / tf > 0.64× sqrt(Kc×E/FL) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, FM & ">" & DL & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    بال مقطع لاغر است x" & vbNewLine)
                FlangeIsCompacted = False
            Else
                WriteFormula(rtb, Color.Black, "if =>  0.64 × sqrt(Kc×E/FL) > (B/2) / tf > 0.38 × sqrt(E/Fy) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, DL & ">" & FM & ">" & DM & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    بال مقطع غیرفشرده است x" & vbNewLine)
                FlangeIsCompacted = False
            End If
        End If
        Return rtb
    End Function
    ' Compact-1392
    Public Function control_Compact_Flange(ByRef rtb As RichTextBox)
        '//////////////////////// مقطع فشرده بال
        WriteText(rtb, Color.DarkSlateBlue, " کنترل فشردگی بال مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim Kc As Double = GetKc()
        Dim FL As Double = 0.7 * Fy
        Dim FM As Double = Math.Round(Real_b / 2 / Real_tf, 3)
        Dim DM As Double = Math.Round(0.38 * Math.Sqrt(E / Fy), 3)
        ' Same three-way flange check, but the slender limit uses 0.95. In the example above this
        ' gives 0.95 × 31.259 = 29.696, so a ratio of 25 is non-compact here but slender in
        ' control_Compact_Flange_1401.
        Dim DL As Double = Math.Round(0.95 * Math.Sqrt(Kc * E / FL), 3)

        If FM <= DM Then
            WriteFormula(rtb, Color.Black, "if => (B/2) / tf ≤ 0.38 × sqrt(E/Fy) => OK" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≤" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    بال مقطع فشرده است " & ChrW(&HF0FC) & "   " & vbNewLine)
        Else
            If FM > DL Then
                WriteFormula(rtb, Color.Black, "if => (B/2) / tf > 0.95 × sqrt(Kc×E/FL) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, FM & ">" & DL & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    بال مقطع لاغر است x" & vbNewLine)
                FlangeIsCompacted = False
            Else
                WriteFormula(rtb, Color.Black, "if =>  0.95 × sqrt(Kc×E/FL) > (B/2) / tf > 0.38 × sqrt(E/Fy) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, DL & ">" & FM & ">" & DM & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    بال مقطع غیرفشرده است x" & vbNewLine)
                FlangeIsCompacted = False
            End If
        End If
        Return rtb
    End Function
    ''' <summary>
    ''' Kc = 4 / sqrt(h/tw) using the clear web height, clamped to the range 0.35 to 0.76. For
    ''' example, h/tw = 100 gives 0.4; 16 gives 1, clamped to 0.76; and 200 gives 0.283, raised to
    ''' 0.35.
    ''' </summary>
    Private Function GetKc() As Double
        Dim KcVal = 4 / Math.Sqrt(Real_ht / Real_tw)
        If KcVal <= 0.35 Then KcVal = 0.35
        If KcVal >= 0.76 Then KcVal = 0.76
        Return KcVal
    End Function
    ' Compact-1401
    Public Function control_Compact_Web_1401(ByRef rtb As RichTextBox)
        '//////////////////////// مقطع فشرده جان
        WriteText(rtb, Color.DarkSlateBlue, " کنترل فشردگی جان مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_ht / Real_tw, 3)
        ' A web with h/tw up to 3.76 sqrt(E/Fy) is compact, above 5.7 sqrt(E/Fy) is slender, and
        ' in between is non-compact. With E/Fy = 900 the limits are 112.8 and 171, so a clear
        ' height of 57 with tw = 0.4 gives 142.5 and is non-compact.
        Dim DM As Double = Math.Round(3.76 * Math.Sqrt(E / Fy), 3)
        Dim DL As Double = Math.Round(5.7 * Math.Sqrt(E / Fy), 3)

        If FM <= DM Then
            WriteFormula(rtb, Color.Black, "if => h / tw ≤ 3.76 × sqrt(E/Fy) => Ok" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≤" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    جان مقطع فشرده است " & ChrW(&HF0FC) & vbNewLine)
        Else
            If FM > DL Then
                WriteFormula(rtb, Color.Black, "if => h / tw > 5.7 × sqrt(E/Fy) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, FM & ">" & DL & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    جان مقطع لاغر است x" & vbNewLine & vbNewLine)
                WebIsCompacted = False
            Else
                WriteFormula(rtb, Color.Black, "if => 5.7 × sqrt(E/Fy) > h / tw > 3.76 × sqrt(E/Fy) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, DL & ">" & FM & ">" & DM & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    جان مقطع غیرفشرده است x" & vbNewLine & vbNewLine)
                WebIsCompacted = False
            End If
        End If
        Return rtb
    End Function
    ' Compact-1392
    Public Function control_Compact_Web(ByRef rtb As RichTextBox)
        '//////////////////////// مقطع فشرده جان
        WriteText(rtb, Color.DarkSlateBlue, " کنترل فشردگی جان مقطع •" & vbTab & vbNewLine)
        ' Calculate coeficients
        Dim FM As Double = Math.Round(Real_ht / Real_tw, 3)
        ' Same limits and output as control_Compact_Web_1401. The ordinary checks of the two rule
        ' sets differ only in the flange slender factor.
        Dim DM As Double = Math.Round(3.76 * Math.Sqrt(E / Fy), 3)
        Dim DL As Double = Math.Round(5.7 * Math.Sqrt(E / Fy), 3)

        If FM <= DM Then
            WriteFormula(rtb, Color.Black, "if => h / tw ≤ 3.76 × sqrt(E/Fy) => Ok" & vbNewLine)
            WriteFormula(rtb, Color.Black, FM & "≤" & DM & " OK" & vbNewLine)
            WriteText(rtb, Color.Green, "    جان مقطع فشرده است " & ChrW(&HF0FC) & vbNewLine)
        Else
            If FM > DL Then
                WriteFormula(rtb, Color.Black, "if => h / tw > 5.7 × sqrt(E/Fy) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, FM & ">" & DL & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    جان مقطع لاغر است x" & vbNewLine & vbNewLine)
                WebIsCompacted = False
            Else
                WriteFormula(rtb, Color.Black, "if => 5.7 × sqrt(E/Fy) > h / tw > 3.76 × sqrt(E/Fy) => Not OK" & vbNewLine)
                WriteFormula(rtb, Color.Black, DL & ">" & FM & ">" & DM & " Not OK" & vbNewLine)
                WriteText(rtb, Color.Red, "    جان مقطع غیرفشرده است x" & vbNewLine & vbNewLine)
                WebIsCompacted = False
            End If
        End If
        Return rtb
    End Function
End Class
