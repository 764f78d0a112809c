''' <summary>
''' Calculates and draws a two-row staggered layout of round parts from a part diameter, spacing,
''' advance and number across. The three text boxes are tied by advance = diameter + spacing: each
''' LostFocus handler rewrites another box to keep that relation, then DisplayValues derives the
''' staggered step across, step around and cut-to-cut width into labels. Those labels act as shared
''' state, since CalculateCutWidth, the up-down handler and the drawing routine read their text back
''' rather than recomputing. btnDisplayGraphic_Click scales these values to pixels and draws the
''' parts with dimension lines into a new bitmap in PictureBox1, which can then be copied or saved.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Treats spacing as fixed and recomputes advance from the new diameter, e.g. diameter 2 with
    ''' spacing 0.25 gives advance 2.25, before the labels are refreshed from the new advance.
    ''' </summary>
    Private Sub txtPartDiameter_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartDiameter.LostFocus
        If Not IsNumeric(txtPartDiameter.Text) Then
            ' A blank or bare dot keeps the old diameter, which advance - spacing still holds.
            txtPartDiameter.Text = Convert.ToSingle(txtAdvance.Text) - Convert.ToSingle(txtSpacing.Text)
        End If
        txtAdvance.Text = (Convert.ToSingle(txtPartDiameter.Text) + Convert.ToSingle(txtSpacing.Text)).ToString()

        DisplayValues()
    End Sub

    Private Sub txtPartDiameter_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPartDiameter.KeyPress

        ' Setting Handled to True discards the key, so the box only receives keystrokes that
        ' NumbersOnly accepts.
        e.Handled = NumbersOnly(e.KeyChar, txtPartDiameter)

    End Sub
    ''' <summary>
    ''' Returns True to reject a typed character. Digits and backspace pass, as does a decimal point
    ''' when the box has none yet. Letters, a minus sign and other control keys such as Ctrl+V are
    ''' rejected, so negative values cannot be typed.
    ''' </summary>
    Private Function NumbersOnly(ByVal pstrChar As Char, ByVal oTextBox As TextBox) As Boolean

        ' A second point is let through only when the whole text is selected, because the
        ' keystroke then replaces everything, including the old point.
        If pstrChar = "." And InStr(oTextBox.Text, ".") And oTextBox.SelectionLength = (oTextBox.Text.Length) Then
            Return False
        ElseIf (pstrChar = "." And InStr(oTextBox.Text, ".")) Then
            'disallow duplictate "." decimals in textbox 
            Return True
        ElseIf ((Not pstrChar = ".") And (Not pstrChar = vbBack)) Then
            ' Only digits pass here; IIf turns IsNumeric's answer into the reject flag.
            Return IIf(IsNumeric(pstrChar), False, True)
        Else
            ' Reached only for backspace or a first decimal point, both accepted.
            Return False
        End If

    End Function


    Private Sub txtAdvance_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAdvance.KeyPress
        e.Handled = NumbersOnly(e.KeyChar, txtAdvance)

    End Sub

    Private Sub txtSpacing_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSpacing.KeyPress
        e.Handled = NumbersOnly(e.KeyChar, txtSpacing)

    End Sub

    ''' <summary>
    ''' sender is late-bound here, so SelectAll is resolved at run time on the TextBox; text typed
    ''' after focusing replaces the whole value.
    ''' </summary>
    Private Sub txtPartDiameter_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPartDiameter.GotFocus
        sender.SelectAll()
        DisplayValues()

    End Sub

    Private Sub txtSpacing_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpacing.GotFocus
        sender.SelectAll()
        DisplayValues()

    End Sub

    Private Sub txtAdvance_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdvance.GotFocus
        sender.SelectAll()
        DisplayValues()

    End Sub

    ''' <summary>
    ''' Selects the first two characters of the up-down's text, so a typed count overwrites a count
    ''' of up to two digits.
    ''' </summary>
    Private Sub numNoAcross_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles numNoAcross.GotFocus
        numNoAcross.Select(0, 2)
        DisplayValues()


    End Sub

    ''' <summary>
    ''' Returns 2·√(x² − (x/2)²), which equals x·√3. DisplayValues passes half the advance, so the
    ''' result is advance·sin 60°: advance 1 gives x = 0.5, √0.1875 ≈ 0.4330, and a step across of
    ''' about 0.8660.
    ''' </summary>
    Private Function CalculateStepAcross(ByVal x As Single) As Single
        Return Math.Sqrt(Math.Pow(x, 2) - Math.Pow((x / 2), 2)) * 2

    End Function

    ''' <summary>
    ''' Each label is written from the text boxes, then the cut width parses the step-across label
    ''' just written, so that line must stay after the first. All three conversions throw
    ''' FormatException if a box holds non-numeric text.
    ''' </summary>
    Private Sub DisplayValues()

        lblDisplayStaggeredStepAcross.Text = CalculateStepAcross(Convert.ToSingle(txtAdvance.Text) / 2)

        ' Step around is half the advance: the vertical offset between neighbouring parts in the
        ' two staggered rows.
        lblDisplayStaggeredStepAround.Text = Convert.ToSingle(txtAdvance.Text) / 2

        lblDisplayCutToCutWidth.Text = CalculateCutWidth(Convert.ToSingle(lblDisplayStaggeredStepAcross.Text), Convert.ToSingle(txtPartDiameter.Text))


    End Sub

    ''' <summary>
    ''' A blank, non-numeric or zero advance falls back to advance = diameter with zero spacing. Any
    ''' other value keeps the diameter and recomputes spacing.
    ''' </summary>
    Private Sub txtAdvance_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdvance.LostFocus
        If Not IsNumeric(txtAdvance.Text) Then
            txtAdvance.Text = txtPartDiameter.Text
            txtSpacing.Text = "0"
        ElseIf Convert.ToSingle(txtAdvance.Text) = 0 Then
            txtAdvance.Text = txtPartDiameter.Text
            txtSpacing.Text = "0"
        Else
            ' e.g. diameter 2 and advance 2.25 give spacing 0.25; an advance below the diameter
            ' gives a negative spacing.
            txtSpacing.Text = Convert.ToSingle(txtAdvance.Text) - Convert.ToSingle(txtPartDiameter.Text)
        End If
        DisplayValues()

    End Sub

    ''' <summary>
    ''' Diameter stays fixed: a blank or non-numeric spacing becomes 0, and advance is rebuilt as
    ''' spacing + diameter, e.g. 0.25 + 2 = 2.25.
    ''' </summary>
    Private Sub txtSpacing_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpacing.LostFocus
        If Not IsNumeric(txtSpacing.Text) Then
            txtSpacing.Text = "0"
            txtAdvance.Text = txtPartDiameter.Text
        ElseIf Convert.ToSingle(txtSpacing.Text) = 0 Then
            txtAdvance.Text = txtPartDiameter.Text
        Else
            txtAdvance.Text = Convert.ToSingle(txtSpacing.Text) + Convert.ToSingle(txtPartDiameter.Text)
        End If
        DisplayValues()

    End Sub

    ''' <summary>
    ''' Cut-to-cut width runs from the left edge of the first part to the right edge of the last:
    ''' (count − 1) × step across + diameter. With 3 across, step 0.866 and diameter 0.9 that is 2 ×
    ''' 0.866 + 0.9 = 2.632. The diameter term is read from txtPartDiameter.
    ''' </summary>
    Private Function CalculateCutWidth(ByVal xstep As Single, ByVal dia As Single) As Single
        'number of rows = numNoAcross.value - 1
        Dim numerrows As Single

        numerrows = (numNoAcross.Value - 1)

        Return (numerrows * xstep) + Convert.ToSingle(txtPartDiameter.Text)

    End Function

    ''' <summary>
    ''' Only the cut width depends on the count, so only it is recomputed. The empty-label check
    ''' skips the recalculation while the step-across label has no text, since parsing an empty
    ''' string would throw.
    ''' </summary>
    Private Sub numNoAcross_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numNoAcross.ValueChanged

        If lblDisplayStaggeredStepAcross.Text = "" Then
            Exit Sub
        End If
        lblDisplayCutToCutWidth.Text = CalculateCutWidth(Convert.ToSingle(lblDisplayStaggeredStepAcross.Text), Convert.ToSingle(txtPartDiameter.Text))

    End Sub

    Private Sub txtAdvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAdvance.Click
        sender.SelectAll()
    End Sub

    Private Sub txtPartDiameter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPartDiameter.Click
        sender.SelectAll()

    End Sub

    Private Sub txtSpacing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpacing.Click
        sender.SelectAll()

    End Sub
    Private Sub numNoAcross_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numNoAcross.Click
        numNoAcross.Select(0, 2)

    End Sub

    ''' <summary>
    ''' Depends on the designer-set text of the step-across label and the diameter box being numeric
    ''' at load.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblDisplayCutToCutWidth.Text = CalculateCutWidth(Convert.ToSingle(lblDisplayStaggeredStepAcross.Text), Convert.ToSingle(txtPartDiameter.Text))

    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Clicking the picture puts its bitmap on the clipboard.
        Clipboard.SetDataObject(PictureBox1.Image)

    End Sub

    Private Sub btnSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveImage.Click
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Image.Save with only a file name does not choose the format from the extension.
            PictureBox1.Image.Save(SaveFileDialog1.FileName)
        End If

    End Sub

    ''' <summary>
    ''' Builds the layout drawing. Sizes come from the boxes and result labels times a
    ''' pixels-per-unit factor, and the geometry is laid out around the origin, which is later moved
    ''' to the bitmap centre.
    ''' </summary>
    Private Sub btnDisplayGraphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisplayGraphic.Click

#Region "Declarations"
        Dim ptArray(), ptMatWidth(2), ptMatWidth1(2) As Point
        Dim pointAcross, stepAcrossPx, stepAroundPx As Integer
        Dim og_to_og, x, y, diameterPx, bh, bw, cts As Integer
        Dim cix As Double
        Dim ciy, halfHeight, halfWidth As Single
        Dim mcount As Integer
#End Region
        Dim extLine(2), extLine2(2) As Point, extLine3(2), extLine4(2) As Point
        Dim va, vpx As PointF, advanceSize As PointF
        Dim fb As Font, fontheight As Integer
        Dim halfpt, spacingPx As Integer
        Dim ifactor As Single
        Dim mw As Single

        Dim trig60, leaderLength As Single
        Dim vx, vx1, vy1 As Single
        Dim vy As Single
        Dim tString As String
        ' Pixels per unit of length: 75 at 1:1, doubled or halved for the other scales, so a
        ' diameter of 1 draws 75 pixels wide at 1:1.
        If rdb2to1.Checked = True Then
            ifactor = 150
        ElseIf rdb1to1.Checked = True Then
            ifactor = 75
        ElseIf rdb1to2.Checked = True Then
            ifactor = 37.5
        Else
            ifactor = 18.75
        End If
        ' Label font size in points. Larger text also enlarges the bitmap, because the final width
        ' and height include text measurements.
        If rdbFnt8.Checked = True Then
            fontheight = 8

        ElseIf rdbFnt10.Checked = True Then
            fontheight = 10
        ElseIf rdbFnt12.Checked = True Then
            fontheight = 12
        Else
            fontheight = 14
        End If

        pointAcross = Convert.ToInt32(numNoAcross.Value)
        ' The drawing reads the result labels, so it shows whatever DisplayValues last wrote.
        ' Convert.ToInt16 rounds half to even and throws OverflowException above 32767, e.g. a
        ' diameter over about 436.9 at 1:1.
        stepAcrossPx = Convert.ToInt16((CDbl(lblDisplayStaggeredStepAcross.Text) * ifactor))
        stepAroundPx = Convert.ToInt16((CDbl(lblDisplayStaggeredStepAround.Text) * ifactor))
        diameterPx = Convert.ToInt16((CDbl(txtPartDiameter.Text) * ifactor))
        ' halfpt is an Integer, so 75 / 2 = 37.5 becomes 38. halfpt and diameterPx / 2 can therefore
        ' differ by half a pixel.
        halfpt = diameterPx / 2
        spacingPx = Convert.ToInt16((CDbl(txtSpacing.Text) * ifactor))
        ' og_to_og is the advance in pixels, the vertical offset from each part to its ghost in
        ' the next row.
        og_to_og = Convert.ToInt16((CDbl(txtAdvance.Text) * ifactor))


        ' Index 0 is unused, so ptArray(1) to ptArray(pointAcross) hold the parts. Each entry is
        ' the top-left corner of a part's bounding square, as DrawArc expects, not its centre.
        ' ptArray(2) is written unconditionally, so at least two across are needed.
        ReDim ptArray(pointAcross)
        ' Centres the row about x = 0. Example at 1:1 with diameter 1, spacing 0 and 3 across:
        ' stepAcrossPx 65, stepAroundPx 38, halfpt 38, so X = −(2 × 32.5 + 38) = −103 and Y = 57 −
        ' 38 = 19; part 2 sits at (−38, −19).
        ptArray(1).X = (-1 * (((pointAcross - 1) * (stepAcrossPx / 2)) + halfpt))
        ptArray(1).Y = (stepAroundPx * 1.5) - halfpt
        ptArray(2).X = ptArray(1).X + stepAcrossPx
        ptArray(2).Y = ptArray(1).Y - stepAroundPx

        ' Odd-numbered parts share part 1's Y and even-numbered ones are raised by one step
        ' around, which gives the 50% stagger; X moves one step across per part. Part 3 in the
        ' example lands at (27, 19).
        For mcount = 3 To numNoAcross.Value
            If mcount Mod 2 = 0 Then
                ptArray(mcount).X = ptArray(1).X + ((mcount - 1) * stepAcrossPx)
                ptArray(mcount).Y = ptArray(1).Y - stepAroundPx
            Else
                ptArray(mcount).X = ptArray(1).X + ((mcount - 1) * stepAcrossPx)
                ptArray(mcount).Y = ptArray(1).Y
            End If
        Next

        ' This first bitmap only provides a Graphics for MeasureString before the final size is
        ' known; it is disposed once the text-based size is set below.
        halfHeight = (stepAroundPx * 3) + (diameterPx / 2)
        halfWidth = ((pointAcross - 1) * stepAcrossPx) + diameterPx
        bw = (halfWidth * 2)
        bh = (halfHeight * 2)
        ' cts is the cut width in pixels, rounded to whole pixels on assignment to an Integer.
        cts = CDbl(lblDisplayCutToCutWidth.Text) * ifactor
        Dim mybitmap As Bitmap
        mybitmap = New Bitmap(bw, bh)
        Dim g As Graphics = Graphics.FromImage(mybitmap)
        fb = New Font(FontFamily.GenericMonospace, fontheight, FontStyle.Regular, GraphicsUnit.Point)
        advanceSize = g.MeasureString("Advance", fb).ToPointF
        Dim ab As Brush
        ab = Brushes.Black
        va = g.MeasureString(Math.Round(Convert.ToDouble(lblDisplayStaggeredStepAround.Text), 4), fb).ToPointF

        ReDim extLine(2)
        ' Step-around extension lines: one leaves near the top of part 1 and one near the top of
        ' part 2, both running left past the parts by 1.2 widths of the word Advance, so they lie
        ' one step around apart vertically.
        extLine(0).X = ptArray(1).X + (diameterPx / 2) - (halfpt / 3)
        extLine(0).Y = ptArray(1).Y + (diameterPx / 2) - halfpt
        extLine(1).X = ptArray(1).X - (advanceSize.X * 1.2)
        extLine(1).Y = extLine(0).Y

        ReDim extLine2(2)
        extLine2(0).X = ptArray(1).X + (diameterPx / 2) + stepAcrossPx - (halfpt / 3)
        extLine2(0).Y = ptArray(1).Y + (diameterPx / 2) - stepAroundPx - halfpt
        extLine2(1).X = extLine(1).X
        extLine2(1).Y = extLine2(0).Y

        ' Final size: three step arounds plus a diameter plus room for 12.5 text lines in height,
        ' and the parts' span plus 1.2 Advance widths on each side in width.
        bh = (3 * stepAroundPx) + diameterPx + (advanceSize.Y * 2.5) + (advanceSize.Y * 10)
        bw = ((pointAcross - 1) * stepAcrossPx) + diameterPx + (advanceSize.X * 1.2 * 2)


        g.Dispose()
        mybitmap.Dispose()
        mybitmap = New Bitmap(bw, bh)
        g = Graphics.FromImage(mybitmap)
        For x = 0 To bw - 1
            For y = 0 To bh - 1
                mybitmap.SetPixel(x, y, Color.White)
            Next
        Next

        g.Clear(Color.White)

        ' Moves the origin to the bitmap centre, so the zero-centred coordinates above land in the
        ' middle of the image.
        g.TranslateTransform(bw / 2, bh / 2)
        vpx = g.MeasureString(GetRndStr(lblDisplayStaggeredStepAcross.Text, 4), fb).ToPointF

        Dim ghostPen, partPen, dimensionPen As Pen
        partPen = New Pen(Color.Black, 2)
        ghostPen = New Pen(Color.Black, 1)
        dimensionPen = New Pen(Color.Black, 1)
        partPen.DashStyle = Drawing2D.DashStyle.Solid
        ghostPen.DashStyle = Drawing2D.DashStyle.Dash
        dimensionPen.DashStyle = Drawing2D.DashStyle.Solid
        g.DrawArc(partPen, ptArray(1).X, ptArray(1).Y, diameterPx, diameterPx, 0, 360)
        g.DrawArc(partPen, ptArray(2).X, ptArray(2).Y, diameterPx, diameterPx, 0, 360)
        For mcount = 3 To numNoAcross.Value
            If mcount Mod 2 = 0 Then
                g.DrawArc(partPen, ptArray(mcount).X, ptArray(mcount).Y, diameterPx, diameterPx, 0, 360)
            Else
                g.DrawArc(partPen, ptArray(mcount).X, ptArray(mcount).Y, diameterPx, diameterPx, 0, 360)
            End If
        Next

        ' Dashed ghost parts one advance above, following the same stagger: even-numbered ones are
        ' raised a further step around.
        g.DrawArc(ghostPen, ptArray(1).X, ptArray(1).Y - og_to_og, diameterPx, diameterPx, 0, 360)

        For mcount = 2 To numNoAcross.Value
            If mcount Mod 2 = 0 Then
                g.DrawArc(ghostPen, (ptArray(1).X + (stepAcrossPx * (mcount - 1))), (ptArray(1).Y - og_to_og - stepAroundPx), diameterPx, diameterPx, 0, 360)
            Else
                g.DrawArc(ghostPen, (ptArray(1).X + (stepAcrossPx * (mcount - 1))), (ptArray(1).Y - og_to_og), diameterPx, diameterPx, 0, 360)
            End If
        Next


        ' A blank or non-numeric material width is replaced with 0 so the conversion below cannot
        ' throw; the two width lines then coincide at x = 0.
        If Not IsNumeric(txtMaterialWidth.Text) Then
            txtMaterialWidth.Text = "0"
        End If
        mw = CDbl(txtMaterialWidth.Text) * ifactor
        ReDim ptMatWidth(2)

        ' Material-width lines sit at ±mw/2, symmetric about the centre, and run from the
        ' mid-height of part 1 to six text heights below the parts.
        ptMatWidth(0).X = (-1 * mw / 2)
        ptMatWidth(0).Y = ptArray(1).Y + halfpt
        ptMatWidth(1).X = ptMatWidth(0).X
        ptMatWidth(1).Y = ptArray(1).Y + diameterPx + (vpx.Y * 6)

        ReDim ptMatWidth1(2)
        ptMatWidth1(0).X = ptMatWidth(0).X * -1
        ptMatWidth1(0).Y = ptMatWidth(0).Y
        ptMatWidth1(1).X = ptMatWidth1(0).X
        ptMatWidth1(1).Y = ptMatWidth(1).Y
        g.DrawLine(dimensionPen, ptMatWidth(0).X, ptMatWidth(0).Y, ptMatWidth(1).X, ptMatWidth(1).Y)
        ' With an even count the last part is in the raised position, so the right-hand line
        ' starts one step around higher to reach it.
        If ((numNoAcross.Value) Mod 2) = 0 Then
            g.DrawLine(dimensionPen, ptMatWidth1(0).X, ptMatWidth1(0).Y - stepAroundPx, ptMatWidth1(1).X, ptMatWidth1(1).Y)
        Else
            g.DrawLine(dimensionPen, ptMatWidth1(0).X, ptMatWidth1(0).Y, ptMatWidth1(1).X, ptMatWidth1(1).Y)
        End If

        vpx = g.MeasureString(GetRndStr(txtMaterialWidth.Text, 4), fb).ToPointF
        va = g.MeasureString("Material Width", fb).ToPointF
        ' The value sits two text lines above the lower end of the lines with the caption under
        ' it, both centred between the width lines.
        g.DrawString(GetRndStr(txtMaterialWidth.Text, 2), fb, ab, ptMatWidth(0).X + ((mw - vpx.X) / 2), (ptMatWidth(1).Y - (vpx.Y * 2)))
        g.DrawString("Material Width", fb, ab, ptMatWidth(0).X + ((mw - va.X) / 2), (ptMatWidth(1).Y - va.Y))

        ' Arrows run from the caption's left edge out to the left line and from its right edge out
        ' to the right line.
        dimensionPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        g.DrawLine(dimensionPen, ptMatWidth(0).X + ((mw - va.X) / 2), Convert.ToInt16(ptMatWidth(1).Y - vpx.Y), ptMatWidth(1).X, Convert.ToInt16(ptMatWidth(1).Y - vpx.Y))
        g.DrawLine(dimensionPen, Convert.ToInt16(ptMatWidth(0).X + ((mw - va.X) / 2) + va.X), Convert.ToInt16(ptMatWidth1(1).Y - vpx.Y), ptMatWidth1(1).X, Convert.ToInt16(ptMatWidth1(1).Y - vpx.Y))
        dimensionPen.EndCap = Drawing2D.LineCap.Flat

        dimensionPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        dimensionPen.StartCap = Drawing2D.LineCap.ArrowAnchor
        ' cix = halfpt/√2 is the offset along each axis to the 45° point on the circle; halfpt 38
        ' gives about 26.87. The first line is the diameter of ghost part 2, between its
        ' upper-left and lower-right 45° points, with arrowheads at both ends.
        cix = Math.Sqrt(halfpt * halfpt / 2)
        vy = ptArray(2).Y + halfpt - og_to_og - cix
        vx = ptArray(2).X + halfpt - cix
        g.DrawLine(dimensionPen, vx, vy, Convert.ToSingle(ptArray(2).X + halfpt + cix), Convert.ToSingle(ptArray(2).Y - og_to_og + halfpt + cix))
        dimensionPen.EndCap = Drawing2D.LineCap.Flat

        ' The leader continues up and left at 45° from the upper-left point by halfpt − cix plus
        ' one text height, then a short tick of a quarter text width carries the diameter note.
        ciy = halfpt - cix + vpx.Y
        g.DrawLine(dimensionPen, vx, vy, vx - ciy, vy - ciy)
        dimensionPen.StartCap = Drawing2D.LineCap.Flat
        g.DrawLine(dimensionPen, vx - ciy, vy - ciy, vx - ciy + (vpx.X / 4), vy - ciy)
        g.DrawString(GetRndStr(txtPartDiameter.Text, 4) & " Dia.", fb, ab, (vx - ciy + (vpx.X / 4)), (vy - ciy - (vpx.Y / 2)))

        dimensionPen.StartCap = Drawing2D.LineCap.ArrowAnchor

        ' The spacing arrow points at the middle of the gap between ghost parts 1 and 2. From
        ' ghost part 1's centre it goes halfpt + spacingPx/2, half the advance, at 30° above
        ' horizontal, the same direction as the step to part 2, because step across = advance·sin
        ' 60° and step around = advance·cos 60°.
        vy = ptArray(1).Y + halfpt - ((halfpt + (spacingPx / 2)) / 2) - og_to_og

        trig60 = System.Math.Sin(60 * (System.Math.PI / 180))
        vx = ptArray(1).X + halfpt + (trig60 * (halfpt + (spacingPx / 2)))
        leaderLength = halfpt - ((halfpt + (spacingPx / 2)) / 2) + vpx.Y
        ' The leader rises by leaderLength and moves left by cos 60° of it; the labels are
        ' right-aligned to the end of the short tick drawn left from there.
        vy1 = vy - leaderLength
        trig60 = System.Math.Cos(60 * (System.Math.PI / 180))
        vx1 = vx - (trig60 * leaderLength)
        g.DrawLine(dimensionPen, vx, vy, vx1, vy1)
        dimensionPen.StartCap = Drawing2D.LineCap.Flat
        g.DrawLine(dimensionPen, vx1, vy1, vx1 - (vpx.X / 10), vy1)
        vpx = g.MeasureString("Spacing", fb).ToPointF
        g.DrawString(GetRndStr(txtSpacing.Text, 4), fb, ab, (vx1 - (vpx.X / 10) - vpx.X), (vy1 - vpx.Y))
        g.DrawString("Spacing", fb, ab, (vx1 - (vpx.X / 10) - vpx.X), vy1)

        g.DrawLine(dimensionPen, extLine(0).X, extLine(0).Y, extLine(1).X, extLine(1).Y)
        g.DrawLine(dimensionPen, extLine2(0).X, extLine2(0).Y, extLine2(1).X, extLine2(1).Y)


        ' The step-around value is centred vertically between the two extension lines, and arrows
        ' run from it to each line.
        g.DrawString(GetRndStr(lblDisplayStaggeredStepAround.Text, 4), fb, ab, extLine2(1).X, extLine2(1).Y - ((extLine2(1).Y - extLine(1).Y) / 2) - (va.Y / 2))

        dimensionPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        g.DrawLine(dimensionPen, Convert.ToInt16(extLine(1).X + (vpx.X / 2)), Convert.ToInt16((extLine2(1).Y - ((extLine2(1).Y - extLine(1).Y) / 2) - (va.Y / 2)) + va.Y), Convert.ToInt16(extLine(1).X + (vpx.X / 2)), extLine(0).Y)
        g.DrawLine(dimensionPen, Convert.ToInt16(extLine2(1).X + (vpx.X / 2)), Convert.ToInt16((extLine2(1).Y - ((extLine2(1).Y - extLine(1).Y) / 2) + (va.Y / 2)) - va.Y), Convert.ToInt16(extLine(1).X + (vpx.X / 2)), extLine2(0).Y)

        dimensionPen.EndCap = Drawing2D.LineCap.Flat

        vpx = g.MeasureString(GetRndStr(lblDisplayStaggeredStepAcross.Text, 4), fb).ToPointF

        ' Step-across extension lines drop from the right edges of parts 1 and 2, which are one
        ' step across apart, to one text height below part 1's bottom.
        ReDim extLine3(2)
        extLine3(0).X = ptArray(1).X + (diameterPx / 2) + (halfpt)
        extLine3(0).Y = ptArray(1).Y + (diameterPx / 2) + (halfpt / 3)
        extLine3(1).X = extLine3(0).X
        extLine3(1).Y = ptArray(1).Y + (diameterPx / 2) + halfpt + vpx.Y

        ReDim extLine4(2)
        extLine4(0).X = ptArray(2).X + (diameterPx / 2) + (halfpt)
        extLine4(0).Y = ptArray(2).Y + (diameterPx / 2) + (halfpt / 3)
        extLine4(1).X = extLine4(0).X
        extLine4(1).Y = extLine3(1).Y

        g.DrawLine(dimensionPen, extLine3(0).X, extLine3(0).Y, extLine3(1).X, extLine3(1).Y)
        ' Drawn only for more than two parts; with two, part 2's right edge falls at about the x
        ' of the cut-width extension line drawn below.
        If pointAcross > 2 Then
            g.DrawLine(dimensionPen, extLine4(0).X, extLine4(0).Y, extLine4(1).X, extLine4(1).Y)
        End If

        dimensionPen.EndCap = Drawing2D.LineCap.ArrowAnchor

        g.DrawLine(dimensionPen, (extLine3(0).X + ((stepAcrossPx - vpx.X) / 2)), Convert.ToInt16(extLine3(1).Y - (vpx.Y / 2)), extLine3(1).X, Convert.ToInt16(extLine3(1).Y - (vpx.Y / 2)))
        g.DrawLine(dimensionPen, Convert.ToInt16(extLine3(0).X + ((stepAcrossPx - vpx.X) / 2) + vpx.X), Convert.ToInt16(extLine4(1).Y - (vpx.Y / 2)), extLine4(1).X, Convert.ToInt16(extLine4(1).Y - (vpx.Y / 2)))

        Dim bRect As SolidBrush
        bRect = New SolidBrush(Color.White)
        ' A white box is filled under the step-across value before the value is drawn, so outlines
        ' passing behind it do not cross the text.
        g.FillRectangle(bRect, extLine3(0).X + ((stepAcrossPx - vpx.X) / 2), extLine3(1).Y - vpx.Y, vpx.X, vpx.Y)


        g.DrawString(GetRndStr(lblDisplayStaggeredStepAcross.Text, 4), fb, ab, extLine3(0).X + ((stepAcrossPx - vpx.X) / 2), extLine3(1).Y - vpx.Y)

        dimensionPen.EndCap = Drawing2D.LineCap.Flat

        ReDim extLine(2)
        extLine(0).X = ptArray(1).X
        extLine(0).Y = ptArray(1).Y + halfpt + (halfpt / 3)
        extLine(1).X = extLine(0).X
        extLine(1).Y = ptArray(1).Y + (diameterPx / 2) + halfpt + (vpx.Y * 3)

        ReDim extLine2(2)
        ' The cut-width lines run from part 1's left edge to that edge plus the cut width, which
        ' is the right edge of the last part. With an even count that part is raised, so its line
        ' starts one step around higher.
        extLine2(0).X = ptArray(1).X + cts
        extLine2(1).X = extLine2(0).X
        extLine2(1).Y = extLine(1).Y

        g.DrawLine(dimensionPen, extLine(0).X, extLine(0).Y, extLine(1).X, extLine(1).Y)
        If ((numNoAcross.Value) Mod 2) = 0 Then
            extLine2(0).Y = ptArray(1).Y - stepAroundPx + (diameterPx / 2) + (halfpt / 3)
            g.DrawLine(dimensionPen, extLine2(0).X, extLine2(0).Y, extLine2(1).X, extLine2(1).Y)
        Else
            extLine2(0).Y = ptArray(1).Y + (diameterPx / 2) + (halfpt / 3)
            g.DrawLine(dimensionPen, extLine2(0).X, extLine2(0).Y, extLine2(1).X, extLine2(1).Y)
        End If

        vpx = g.MeasureString(GetRndStr(lblDisplayCutToCutWidth.Text, 4), fb).ToPointF
        g.DrawString(GetRndStr(lblDisplayCutToCutWidth.Text, 4), fb, ab, extLine(0).X + ((cts - vpx.X) / 2), extLine(1).Y - vpx.Y)

        dimensionPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        g.DrawLine(dimensionPen, extLine(0).X + ((cts - vpx.X) / 2), Convert.ToInt16(extLine(1).Y - (vpx.Y / 2)), extLine(1).X, Convert.ToInt16(extLine(1).Y - (vpx.Y / 2)))
        g.DrawLine(dimensionPen, Convert.ToInt16(extLine(0).X + ((cts - vpx.X) / 2) + vpx.X), Convert.ToInt16(extLine2(1).Y - (vpx.Y / 2)), extLine2(1).X, Convert.ToInt16(extLine2(1).Y - (vpx.Y / 2)))
        dimensionPen.EndCap = Drawing2D.LineCap.Flat

        va = g.MeasureString(GetRndStr(txtAdvance.Text, 4), fb).ToPointF
        vpx = g.MeasureString("Advance", fb).ToPointF

        ReDim extLine(2)
        ' Advance extension lines leave the top of the last part and the top of its ghost one
        ' advance above, running right past the part by 1.15 widths of the word Advance.
        extLine(0).X = ptArray(pointAcross).X + halfpt + (halfpt / 3)
        extLine(0).Y = ptArray(pointAcross).Y
        extLine(1).X = ptArray(pointAcross).X + diameterPx + (vpx.X * 1.15)
        extLine(1).Y = extLine(0).Y

        ReDim extLine2(2)
        extLine2(0).X = extLine(0).X
        extLine2(0).Y = ptArray(pointAcross).Y - og_to_og
        extLine2(1).X = extLine(1).X
        extLine2(1).Y = extLine2(0).Y

        g.DrawLine(dimensionPen, extLine2(0).X, extLine2(0).Y, extLine2(1).X, extLine2(1).Y)
        g.DrawLine(dimensionPen, extLine(0).X, extLine(0).Y, extLine(1).X, extLine(1).Y)

        ' The value goes above and the caption below the midpoint between the two lines, both
        ' right-aligned to the outer end of the lines; arrows then run from the text to each line.
        g.DrawString(GetRndStr(txtAdvance.Text, 4), fb, ab, extLine2(1).X - va.X, extLine2(1).Y - ((extLine2(1).Y - extLine(1).Y) / 2) - va.Y)
        g.DrawString("Advance", fb, ab, extLine2(1).X - vpx.X, extLine2(1).Y - ((extLine2(1).Y - extLine(1).Y) / 2))

        dimensionPen.EndCap = Drawing2D.LineCap.ArrowAnchor
        g.DrawLine(dimensionPen, Convert.ToInt16(extLine(1).X - (va.X / 2)), Convert.ToInt16(extLine(1).Y + ((extLine2(1).Y - extLine(1).Y) / 2) + va.Y), Convert.ToInt16(extLine(1).X - (va.X / 2)), extLine(0).Y)
        g.DrawLine(dimensionPen, Convert.ToInt16(extLine2(1).X - (va.X / 2)), Convert.ToInt16(extLine2(1).Y - ((extLine2(1).Y - extLine(1).Y) / 2) - va.Y), Convert.ToInt16(extLine2(1).X - (va.X / 2)), extLine2(0).Y)
        dimensionPen.EndCap = Drawing2D.LineCap.Flat

        tString = "( " & pointAcross.ToString() & " ) UP  50% NESTED"
        Dim fbHead As Font
        fbHead = New Font(FontFamily.GenericMonospace, fontheight * 2, FontStyle.Regular, GraphicsUnit.Point)
        vpx = g.MeasureString(tString, fbHead).ToPointF
        ' The bitmap is not disposed because the PictureBox keeps displaying it.
        g.Dispose()
        fb.Dispose()
        fbHead.Dispose()
        partPen.Dispose()
        ghostPen.Dispose()
        dimensionPen.Dispose()
        bRect.Dispose()

        PictureBox1.Width = mybitmap.Width
        PictureBox1.Height = mybitmap.Height
        PictureBox1.Image = mybitmap
        PictureBox1.Refresh()
        ' Toggling AutoScroll around the move to (0, 0) resets the panel's scroll position, so the
        ' new picture shows from its top-left corner.
        pnlPictureBox.AutoScroll = False
        PictureBox1.Location = New Point(0, 0)
        pnlPictureBox.AutoScroll = True
        pnlPictureBox.Refresh()
    End Sub

    ''' <summary>
    ''' Rounds s to i places and pads with zeros to four decimal places whatever i is. For example,
    ''' 0.8660254 rounds to 0.866, fails the whole-number, one-place and two-place tests and matches
    ''' three places, giving 0.8660; 3 gives 3.0000 and 2.5 gives 2.5000. Throws on non-numeric s.
    ''' </summary>
    Private Function GetRndStr(ByVal s As String, ByVal i As Integer) As String

        Dim iVal As Double

        iVal = Math.Round(Convert.ToDouble(s), i)

        ' A value equal to its ceiling is a whole number, which gets all four zeros.
        If Math.Ceiling(iVal) = iVal Then
            s = iVal.ToString & ".0000"
        ElseIf Math.Round(Convert.ToDouble(s), 1) = iVal Then
            s = iVal.ToString & "000"
        ElseIf Math.Round(Convert.ToDouble(s), 2) = iVal Then
            s = iVal.ToString & "00"
        ElseIf Math.Round(Convert.ToDouble(s), 3) = iVal Then
            s = iVal.ToString & "0"
        Else
            s = iVal.ToString
        End If

        Return s

    End Function

    Private Sub txtMaterialWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMaterialWidth.KeyPress
        ' Same key filter as the other boxes; non-numeric text left in this box is reset to 0 when
        ' drawing.
        e.Handled = NumbersOnly(e.KeyChar, txtMaterialWidth)

    End Sub
End Class
