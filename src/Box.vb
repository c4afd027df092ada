' Draws a hollow rectangular section (two flanges and two side walls) into a PictureBox, with a
' dimension arrow and value label for each size. The constructor stores each size twice: h, b, tw
' and tf become the working values that Draw scales to pixels in place, while the Real_ copies
' keep the given values for the label text. Draw paints the background, scales the working values,
' moves the origin, then calls Dimentions, which reads the already scaled values.
Option Explicit On
Option Strict On

Imports System
Imports System.Drawing.Imaging

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class Box
    ''' <summary>
    ''' Working sizes: the constructor gives them the input values, and Draw multiplies them into
    ''' pixel units.
    ''' </summary>
    Public Property h As Double
    Public Property b As Double
    Public Property tw As Double
    Public Property tf As Double

    ''' <summary>
    ''' These are never scaled, so labels show the input numbers, not pixel lengths.
    ''' </summary>
    Public Property Real_h As Double
    Public Property Real_b As Double
    Public Property Real_tw As Double
    Public Property Real_tf As Double

    Public Sub New(_h As Double, _b As Double, _tw As Double, _tf As Double)
        Me.h = _h
        Me.b = _b
        Me.tw = _tw
        Me.tf = _tf

        Me.Real_h = Me.h
        Me.Real_b = Me.b
        Me.Real_tw = Me.tw
        Me.Real_tf = Me.tf
    End Sub

    Public Sub Draw(ByVal PictureBox1 As PictureBox)

        Dim hatchBrush As HatchBrush = New HatchBrush( _
                System.Drawing.Drawing2D.HatchStyle.BackwardDiagonal, _
                Color.Black, _
                Color.FromArgb(208, 35, 35))

        Dim formGraphics As Graphics = PictureBox1.CreateGraphics()
        formGraphics.Clear(Color.WhiteSmoke)

        Dim myColor1 As Color = Color.FromArgb(84, 30, 30)
        Dim myColor2 As Color = Color.FromArgb(54, 0, 0)
        Dim myMode As System.Drawing.Drawing2D.LinearGradientMode = _
            Drawing2D.LinearGradientMode.ForwardDiagonal
        Dim myLinearGradientBrush As LinearGradientBrush = New LinearGradientBrush( _
        PictureBox1.ClientRectangle, myColor1, myColor2, myMode)
        formGraphics.FillRectangle(myLinearGradientBrush, PictureBox1.ClientRectangle)
        myLinearGradientBrush.Dispose()

        ' The shape is fitted to the tighter axis and then shrunk to 60%. For example, a 400x300
        ' box with b=200, h=100 gives min(2, 3)*0.6 = 1.2, so b becomes 240 and h becomes 120.
        Dim ratio As Double = Math.Min(PictureBox1.Width / b, _
            PictureBox1.Height / h) * 0.6
        b *= ratio
        h *= ratio
        tf *= ratio
        tw *= ratio
        ' This shifts the origin so the scaled shape is centred. With the example above, the shift
        ' is ((400-240)/2, (300-120)/2) = (80, 90), and the later shapes are drawn from (0, 0).
        formGraphics.TranslateTransform( _
            CSng((PictureBox1.Width - b) / 2), _
            CSng((PictureBox1.Height - h) / 2))

        ' This must run after scaling and translation so the arrows share the walls' pixel space.
        ' The walls are filled afterwards, so they cover any arrow parts that overlap them.
        Dimentions(formGraphics)

        ' The top and bottom flanges span the full width b. The side walls use h - 2*tf so they
        ' fit between the flanges without overlapping them.
        formGraphics.FillRectangle(hatchBrush, New RectangleF(0, 0, CSng(b), CSng(tf)))

        formGraphics.FillRectangle(hatchBrush, New RectangleF(0, CSng(h - tf), CSng(b), CSng(tf)))

        formGraphics.FillRectangle(hatchBrush, New RectangleF(0, CSng(tf), CSng(tw), CSng(h - 2 * tf)))

        formGraphics.FillRectangle(hatchBrush, New RectangleF(CSng(b - tw), CSng(tf), CSng(tw), CSng(h - 2 * tf)))
        hatchBrush.Dispose()
        formGraphics.Dispose()

    End Sub

    Private Sub Dimentions(formGraphics As Graphics)
        ' Draw B
        Dim myPenUp As Pen = New Pen(Color.FromArgb(168, 0, 0), 5)
        myPenUp.StartCap = Drawing2D.LineCap.ArrowAnchor
        myPenUp.EndCap = Drawing2D.LineCap.RoundAnchor
        ' This offset is 10% of the scaled width, taken negative. It is used as a Y value above
        ' the top edge for the b arrow and as an X value left of the left edge for the h arrow.
        Dim y As Double = -1 * b * 0.1
        Dim p1, p2 As New PointF
        p1.X = 0
        p1.Y = CSng(y)
        ' Each arrow runs from one end of the width to a third of it, leaving the middle third
        ' free.
        p2.X = CSng(b / 3)
        p2.Y = CSng(y)
        formGraphics.DrawLine(myPenUp, p1, p2)
        Dim p3, p4 As New PointF
        p3.X = CSng(b)
        p3.Y = CSng(y)
        p4.X = CSng(b - (b / 3))
        p4.Y = CSng(y)
        formGraphics.DrawLine(myPenUp, p3, p4)

        Dim drawString As String = CStr(Real_b)
        Dim drawFont As Font = New Font("Arial", 9, FontStyle.Bold)
        Dim drawBrush As SolidBrush = New SolidBrush(Color.White)

        Dim bLabelSize As SizeF = formGraphics.MeasureString(drawString, drawFont)

        ' This centres the label over b. Its bottom is set 20% of the text height above the arrow
        ' line.
        Dim x As Single = CSng(b / 2 - (bLabelSize.Width / 2))
        Dim textY As Single = CSng(y - bLabelSize.Height - (bLabelSize.Height * 0.2))

        Dim drawFormat As New StringFormat
        formGraphics.DrawString(drawString, drawFont, drawBrush, x, textY, drawFormat)
        drawFormat.Dispose()

        ' Draw H
        Dim myPenLeft As Pen = New Pen(Color.FromArgb(168, 0, 0), 5)
        myPenLeft.StartCap = Drawing2D.LineCap.ArrowAnchor
        myPenLeft.EndCap = Drawing2D.LineCap.RoundAnchor
        Dim p11, p22 As New PointF
        p11.X = CSng(y)
        p11.Y = 0
        p22.X = CSng(y)
        ' The two h arrows each cover 2/5 of the height from the top and bottom ends, leaving the
        ' middle fifth free.
        p22.Y = CSng(2 * h / 5)
        formGraphics.DrawLine(myPenLeft, p11, p22)
        Dim p33, p44 As New PointF
        p33.X = CSng(y)
        p33.Y = CSng(h)
        p44.X = CSng(y)
        p44.Y = CSng(h - 2 * h / 5)
        formGraphics.DrawLine(myPenLeft, p33, p44)

        drawString = CStr(Real_h)
        Dim hLabelSize As SizeF = formGraphics.MeasureString(drawString, drawFont)
        x = CSng(y - hLabelSize.Width - (hLabelSize.Width * 0.2))
        textY = CSng(h / 2 - (hLabelSize.Height / 2))
        drawFormat = New StringFormat
        formGraphics.DrawString(drawString, drawFont, drawBrush, x, textY, drawFormat)
        drawFormat.Dispose()

        ' Draw tw
        Dim p111, p222 As New PointF
        ' The tw arrows are drawn at mid-height and reuse the b pen. One starts at the inner face
        ' of the right wall, and one starts at the outer edge.
        p111.X = CSng(b - tw)
        p111.Y = CSng(h / 2)
        p222.X = CSng(b - (b / 3))
        p222.Y = CSng(h / 2)
        formGraphics.DrawLine(myPenUp, p111, p222)
        Dim p333, p444 As New PointF
        p333.X = CSng(b)
        p333.Y = CSng(h / 2)
        p444.X = CSng(b - tw + (b / 3))
        p444.Y = CSng(h / 2)
        formGraphics.DrawLine(myPenUp, p333, p444)

        drawString = CStr(Real_tw)
        Dim twLabelSize As SizeF = formGraphics.MeasureString(drawString, drawFont)
        ' This places the tw label just past the inner end of the outer arrow, offset by half the
        ' label width.
        x = CSng(b - tw + (b / 3) + (twLabelSize.Width / 2))
        textY = CSng(h / 2 - (twLabelSize.Height / 2))
        drawFormat = New StringFormat
        formGraphics.DrawString(drawString, drawFont, drawBrush, x, textY, drawFormat)
        drawFormat.Dispose()

        ' Draw tf
        Dim p1111, p2222 As New PointF
        ' The tf arrows lie on the vertical centreline, starting at the inner face of the bottom
        ' flange and at the bottom edge.
        p1111.X = CSng(b / 2)
        p1111.Y = CSng(h - tf)
        p2222.X = CSng(b / 2)
        p2222.Y = CSng(h - h / 5)
        formGraphics.DrawLine(myPenUp, p1111, p2222)
        Dim p3333, p4444 As New PointF
        p3333.X = CSng(b / 2)
        p3333.Y = CSng(h)
        p4444.X = CSng(b / 2)
        p4444.Y = CSng(h - tf + (h / 5))
        formGraphics.DrawLine(myPenUp, p3333, p4444)

        drawString = CStr(Real_tf)
        Dim tfLabelSize As SizeF = formGraphics.MeasureString(drawString, drawFont)
        x = CSng(b / 2 - (tfLabelSize.Width / 2))
        textY = CSng(h - tf + (h / 5) + (tfLabelSize.Height / 2))

        drawFormat = New StringFormat
        formGraphics.DrawString(drawString, drawFont, drawBrush, x, textY, drawFormat)
        drawFormat.Dispose()
        ' The pens, font and brush are created once in this method and used by all four
        ' dimensions, so they are disposed only here.
        myPenUp.Dispose()
        myPenLeft.Dispose()
        drawFont.Dispose()
        drawBrush.Dispose()
    End Sub

End Class
