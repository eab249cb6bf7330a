''' <summary>
''' Reads a plot size from the dialog and draws box-and-whisker plots of every group onto one bitmap
''' shown in frmGraph. The group statistics come from shared arrays (dMin, dMax, dMean, dQuartile,
''' dDataSorted, iElement, sGroupName, dTotMin, dTotMax), which this class reads but never writes.
''' OK runs a fixed sequence: read the size, size the bitmap, then draw a horizontal plot at the top
''' and, for fewer than 13 groups, a vertical plot below it. When outliers exist, it draws a second
''' pair 1000 pixels lower. Each "All" routine draws the value axis and calls a per-group routine,
''' and both map values with the same linear scale over dTotMin to dTotMax, so the ticks and boxes
''' line up.
''' </summary>
Public Class dlgBoxAndWhiskers
    '=====================================================================
    ' PURPOSE	    : To display Boxplot of all
    '                                 groups
    '===========================================================================
    Private iBoxWhiskerSize As Integer
    ''' <summary>
    ''' Draws the axis lines and ticks; the per-box routines declare local pens of the same name
    ''' that shadow this field and dispose them.
    ''' </summary>
    Private kBlack As New Pen(Color.Black, 1)
    Private kBlue As New Pen(Color.Blue, 2)
    ''' <summary>
    ''' Used for all text and also to measure group names in longestGroupNameLength, so changing it
    ''' changes the bitmap height.
    ''' </summary>
    Private dFont As New Font("Courier New", 10)
    Private dColor As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Shared by every DrawString call; the vertical routines switch it to DirectionVertical for
    ''' group names and then set it to DisplayFormatControl, so after a vertical plot its flags
    ''' differ from a freshly created StringFormat.
    ''' </summary>
    Private dFormat As New Drawing.StringFormat
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgBoxAndWhiskers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Centers the dialog inside frmMain; the default 240 lies within the 100 to 600 range that
        ' readBoxWhiskerSize accepts.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        TextBoxSize.Text = 240
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Must run before graphReady, because the bitmap height depends on iBoxWhiskerSize;
        ' graphReady in turn must run before any graph routine, since it creates g.
        Call readBoxWhiskerSize()
        Call drawBoxWhiskersAll()
        Call showQuartileInTable()
        Call writeTheResults()
        frmGraph.Show()
        Call graphReady()
        Call graphBoxWhiskersAll()
        ' The vertical plot is drawn only for 12 or fewer groups; with more groups only the
        ' horizontal plot appears.
        If iGroupSu < 13 Then Call graphBoxWhiskersAllVertical()
        ' The outlier plots go onto the same bitmap, 1000 pixels below the plain ones.
        If isThereOutlier() = True Then
            Call graphBoxWhiskersAllWithOutlier()
            If iGroupSu < 13 Then Call graphBoxWhiskersAllVerticalWithOutlier()
        End If
        Me.Close()
    End Sub

#Region " Subroutines & Functions for Menu: Descriptive Statistics, submenu: Boxplot "
    ''' <summary>
    ''' Any entry outside 100 to 600 pixels, for example "50" or "abc" (Val gives 0), becomes 360,
    ''' not the nearest limit.
    ''' </summary>
    Private Sub readBoxWhiskerSize()
        Dim iTempo As Integer
        Try
            ' Val returns a Double; a huge entry such as "1e20" overflows the Integer conversion,
            ' and the Catch turns that into 360.
            iTempo = Val(TextBoxSize.Text)
            If iTempo < 100 Or iTempo > 600 Then iTempo = 360
        Catch ex As Exception
            iTempo = 360
        End Try
        iBoxWhiskerSize = iTempo
    End Sub
    
    Private Sub graphReady()
        ' Width follows the primary screen; height is at least 2000 so the outlier plots, offset
        ' by 1000, fit on the same bitmap, and grows to hold the vertical outlier plot and its names.
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        ' With 5 groups, size 240 and a longest name of 60 pixels, the formula gives 1140 + 150 +
        ' 240 + 25 + 60 = 1615, so the 2000 minimum applies.
        frmGraph.PictureBox1.Height = Math.Max(2000, 1140 + iGroupSu * 30 + iBoxWhiskerSize + 25 + longestGroupNameLength())
        ' Disposes the previous Graphics and Bitmap so that repeated runs each draw on a fresh
        ' white image.
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        ' Associate the Bitmap b with the PictureBox1
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)
    End Sub
    ''' <summary>
    ''' Returns the widest group name in pixels, or 0 when there are no groups; because the vertical
    ''' plots draw names rotated downward, this width becomes vertical space in graphReady.
    ''' </summary>
    Private Function longestGroupNameLength() As Integer
        Dim i As Integer, iLen As Integer
        For i = 1 To iGroupSu
            iLen = Math.Max(iLen, TextRenderer.MeasureText(sGroupName(i), dFont).Width)
        Next i
        Return iLen
    End Function
    Private Sub graphBoxWhiskersAll()
        Dim i As Integer, kkk As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer
        Dim totalMin As Double, totalMax As Double
        Dim totalSpan As Double
        Dim xWidth As Integer, yWidth As Integer

        a = 40 : b = 10
        kkk = 20                'Width of Each Boxplot
        g.DrawString("BOX-AND-WHISKER PLOT(S)", dFont, dColor, a, b, dFormat)
        x = a + 40 : y = b + 40
        ' Here xWidth is the vertical extent of the stacked boxes, 30 pixels per group, not a
        ' horizontal width.
        xWidth = iGroupSu * (5 + kkk + 5)

        For i = 1 To iGroupSu
            Call graphOneBox(i, dTotMin, dTotMax)
        Next i


        totalMin = dTotMin
        totalMax = dTotMax
        totalSpan = totalMax - totalMin
        yWidth = y + xWidth
        ' The axis sits just below the last box; with 3 groups it is at y = 50 + 90 = 140, while
        ' the third box spans 105 to 125.
        Call g.DrawLine(kBlack, x - 20, yWidth, x + iBoxWhiskerSize + 20, yWidth)  '***
        For i = 0 To 4  'Draw Y as Magnitude
            ' The tick x values start at 80, the same offset graphOneBox uses, so with size 240
            ' the ticks fall at 80, 140, 200, 260 and 320.
            yWidth = CInt(x + (i * iBoxWhiskerSize / 4))
            g.DrawLine(kBlack, yWidth, y + xWidth - 5, yWidth, y + xWidth + 5)       '***
            ' The labels use the raw span, so when all data are equal every tick shows the same
            ' value, while the boxes use a span of 1.
            g.DrawString(wDD(totalMin + (i * totalSpan / 4)), dFont, dColor, yWidth - 10, y + xWidth + 10, dFormat)
        Next i
    End Sub
    ''' <summary>
    ''' Draws one horizontal box: a Q1 to Q3 rectangle 20 pixels tall, a full-height median line,
    ''' whiskers at mid-height out to dMin and dMax with short end caps, and a 4 by 4 mean square.
    ''' </summary>
    Private Sub graphOneBox(ByVal i As Integer, ByVal totalMin As Double, ByVal totalMax As Double)
        Dim xWidth As Integer
        Dim totalSpan As Double
        Dim xMin As Integer, xFirstQ As Integer, xSecondQ As Integer
        Dim xThirdQ As Integer, xMax As Integer, xMean As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer

        a = 80 : b = 20
        xWidth = iBoxWhiskerSize  '***
        totalSpan = dTotMax - dTotMin
        If totalSpan = 0 Then totalSpan = 1
        ' Maps a value to a pixel as a + (value - totalMin) / span * size, rounded to an integer.
        ' With range 0-100 and size 240, the value 25 lands at 80 + 60 = 140. The span comes from
        ' dTotMax - dTotMin, which callers also pass in; a zero span is taken as 1.
        xMin = ((dMin(i) - totalMin) / totalSpan * xWidth) + a
        xFirstQ = ((dQuartile(i, 1) - totalMin) / totalSpan * xWidth) + a
        xSecondQ = ((dQuartile(i, 2) - totalMin) / totalSpan * xWidth) + a
        xThirdQ = ((dQuartile(i, 3) - totalMin) / totalSpan * xWidth) + a
        xMax = ((dMax(i) - totalMin) / totalSpan * xWidth) + a
        xMean = ((dMean(i) - totalMin) / totalSpan * xWidth) + a
        Dim kBlack As New Pen(Color.Black, 1)
        Dim kBlue As New Pen(Color.Blue, 2)
        Dim yPosition As Integer
        ' Each row is 30 pixels apart, starting at 45 for group 1 (20 + 30 - 5).
        yPosition = 20 + i * (b + 10) - 5
        g.DrawRectangle(kBlack, xFirstQ, yPosition, xThirdQ - xFirstQ, b)
        g.DrawLine(kBlack, xMin, yPosition + 2, xMin, yPosition + 18)
        g.DrawLine(kBlack, xSecondQ, yPosition, xSecondQ, yPosition + 20)
        g.DrawLine(kBlack, xMax, yPosition + 2, xMax, yPosition + 18)
        g.DrawLine(kBlack, xMin, yPosition + 10, xFirstQ, yPosition + 10)
        g.DrawLine(kBlack, xThirdQ, yPosition + 10, xMax, yPosition + 10)
        g.FillRectangle(Brushes.Black, xMean - 2, yPosition + 8, 4, 4)

        ' The name is placed 25 pixels past the right end of the scale.
        g.DrawString(sGroupName(i), dFont, dColor, a + iBoxWhiskerSize + 25, yPosition, dFormat)
        kBlack.Dispose()
        kBlue.Dispose()

    End Sub
    ''' <summary>
    ''' Turns the horizontal layout sideways: the boxes run left to right and the value axis runs
    ''' top to bottom, placed below the horizontal plot at y = 140 + 30 per group.
    ''' </summary>
    Private Sub graphBoxWhiskersAllVertical()
        Dim i As Integer, kkk As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer
        Dim totalMin As Double, totalMax As Double
        Dim totalSpan As Double
        Dim xWidth As Integer, yWidth As Integer

        a = 40 : b = iGroupSu * 30 + 100
        kkk = 20                'Width of Each Boxplot
        x = a + 40 : y = b + 40
        xWidth = iGroupSu * (5 + kkk + 5)

        For i = 1 To iGroupSu
            Call graphOneBoxVertical(i, dTotMin, dTotMax)
        Next i


        totalMin = dTotMin
        totalMax = dTotMax
        totalSpan = totalMax - totalMin
        ' The vertical axis sits just right of the last box; with 3 groups it is at x = 170, while
        ' the third box spans 135 to 155.
        yWidth = x + xWidth
        Call g.DrawLine(kBlack, yWidth, y - 20, yWidth, y + iBoxWhiskerSize + 20)  '***
        For i = 0 To 4  'Draw Y as Magnitude
            yWidth = CInt(y + (i * iBoxWhiskerSize / 4))
            g.DrawLine(kBlack, x + xWidth - 5, yWidth, x + xWidth + 5, yWidth)       '***
            ' Uses (4 - i) because screen y grows downward, so the top tick shows the maximum and
            ' the bottom tick the minimum.
            g.DrawString(wDD(totalMin + ((4 - i) * totalSpan / 4)), dFont, dColor, x + xWidth + 10, yWidth - 8, dFormat)
        Next i
    End Sub

    ''' <summary>
    ''' Draws one vertical box, with its rectangle from Q3 (top) down to Q1 and whiskers along the
    ''' column centre 10 pixels in.
    ''' </summary>
    Private Sub graphOneBoxVertical(ByVal i As Integer, ByVal totalMin As Double, ByVal totalMax As Double)
        Dim xWidth As Integer
        Dim totalSpan As Double
        Dim yMin As Integer, yFirstQ As Integer, ySecondQ As Integer
        Dim yThirdQ As Integer, yMax As Integer, yMean As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer

        xWidth = iBoxWhiskerSize

        ' This equals the y that graphBoxWhiskersAllVertical uses for its top tick, which keeps
        ' the boxes and ticks aligned.
        a = 140 + iGroupSu * 30
        b = 20 'kkk
        totalSpan = dTotMax - dTotMin
        If totalSpan = 0 Then totalSpan = 1
        ' This reduces to a + size - offset, so the minimum lands at the bottom (a + size) and the
        ' maximum at the top (a); with 3 groups and size 240, a quarter of the range gives 230 +
        ' 240 - 60 = 410.
        yMin = 2 * a + xWidth - CInt((dMin(i) - totalMin) / totalSpan * xWidth + a)   'Formula in MS Word file.
        yFirstQ = 2 * a + xWidth - CInt((dQuartile(i, 1) - totalMin) / totalSpan * xWidth + a)
        ySecondQ = 2 * a + xWidth - CInt((dQuartile(i, 2) - totalMin) / totalSpan * xWidth + a)
        yThirdQ = 2 * a + xWidth - CInt((dQuartile(i, 3) - totalMin) / totalSpan * xWidth + a)
        yMax = 2 * a + xWidth - CInt((dMax(i) - totalMin) / totalSpan * xWidth + a)
        yMean = 2 * a + xWidth - CInt((dMean(i) - totalMin) / totalSpan * xWidth + a)
        Dim kBlack As New Pen(Color.Black, 1)
        Dim kBlue As New Pen(Color.Blue, 2)
        Dim xPosition As Integer
        ' Group 1 starts at x = 75 and each column is 30 pixels apart, matching the 30 pixels per
        ' group the axis routine reserves.
        xPosition = 50 + i * (b + 10) - 5
        g.DrawRectangle(kBlack, xPosition, yThirdQ, b, yFirstQ - yThirdQ)
        g.DrawLine(kBlack, xPosition + 2, yMin, xPosition + 18, yMin)
        g.DrawLine(kBlack, xPosition, ySecondQ, xPosition + 20, ySecondQ)
        g.DrawLine(kBlack, xPosition + 2, yMax, xPosition + 18, yMax)
        g.DrawLine(kBlack, xPosition + 10, yMin, xPosition + 10, yFirstQ)
        g.DrawLine(kBlack, xPosition + 10, yThirdQ, xPosition + 10, yMax)
        g.FillRectangle(Brushes.Black, xPosition + 8, yMean - 2, 4, 4)

        ' The shared format is rotated only for this name, then reset so the later horizontal text
        ' is not drawn vertically.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        ' The name runs downward from 25 pixels below the scale, which is why graphReady adds the
        ' longest name width to the height.
        g.DrawString(sGroupName(i), dFont, dColor, xPosition, a + iBoxWhiskerSize + 25, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        kBlack.Dispose()
        kBlue.Dispose()
    End Sub

    ''' <summary>
    ''' Has the same layout as graphBoxWhiskersAll, moved 1000 pixels down; its tick labels use CStr
    ''' rather than wDD, so they can show more digits.
    ''' </summary>
    Private Sub graphBoxWhiskersAllWithOutlier()
        Dim i As Integer, kkk As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer
        Dim totalMin As Double, totalMax As Double
        Dim totalSpan As Double
        Dim xWidth As Integer, yWidth As Integer

        a = 40 : b = 1010
        kkk = 20                'Width of Each Boxplot
        g.DrawString("BOX-AND-WHISKER PLOTS (WITH OUTLIER)", dFont, dColor, a, b, dFormat)
        x = a + 40 : y = b + 40
        xWidth = iGroupSu * (5 + kkk + 5)

        For i = 1 To iGroupSu
            Call graphOneBoxWithOutlier(i, dTotMin, dTotMax)
        Next i


        totalMin = dTotMin
        totalMax = dTotMax
        totalSpan = totalMax - totalMin
        yWidth = y + xWidth
        Call g.DrawLine(kBlack, x - 20, yWidth, x + iBoxWhiskerSize + 20, yWidth)  '***
        For i = 0 To 4  'Draw Y as Magnitude
            yWidth = CInt(x + (i * iBoxWhiskerSize / 4))
            g.DrawLine(kBlack, yWidth, y + xWidth - 5, yWidth, y + xWidth + 5)       '***
            g.DrawString(CStr(totalMin + (i * totalSpan / 4)), dFont, dColor, yWidth - 10, y + xWidth + 10, dFormat)
        Next i
    End Sub
    ''' <summary>
    ''' Draws a horizontal box whose whiskers stop at the last data point within 1.5 times the IQR
    ''' of the quartiles, with each point beyond that shown as a 6-pixel circle.
    ''' </summary>
    Private Sub graphOneBoxWithOutlier(ByVal i As Integer, ByVal totalMin As Double, ByVal totalMax As Double)
        Dim xMin As Integer, xMax As Integer
        Dim xWidth As Integer
        Dim totalSpan As Double
        Dim xFirstQ As Integer, xSecondQ As Integer
        Dim xThirdQ As Integer, xMean As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer

        a = 80 : b = 20
        xWidth = iBoxWhiskerSize  '***
        totalSpan = dTotMax - dTotMin
        If totalSpan = 0 Then totalSpan = 1
        xFirstQ = ((dQuartile(i, 1) - totalMin) / totalSpan * xWidth) + a
        xSecondQ = ((dQuartile(i, 2) - totalMin) / totalSpan * xWidth) + a
        xThirdQ = ((dQuartile(i, 3) - totalMin) / totalSpan * xWidth) + a
        xMean = ((dMean(i) - totalMin) / totalSpan * xWidth) + a
        Dim kBlack As New Pen(Color.Black, 1)
        Dim kBlue As New Pen(Color.Blue, 2)
        Dim yPosition As Integer
        yPosition = 1020 + i * (b + 10) - 5

        'Check if there are low outliers
        Dim iLowOutlierThresold As Integer
        ' A point is an outlier when it lies more than 1.5 times the IQR below Q1 or above Q3;
        ' with Q1 = 10 and Q3 = 20, -6 is an outlier (16 > 15) but -5 is not (15 is not > 15).
        Dim dIQR As Double = dQuartile(i, 3) - dQuartile(i, 1)
        Dim j As Integer, xLowOutlier As Integer
        ' Relies on dDataSorted being ascending: the scan from the low end circles each outlier
        ' and stops at the first non-outlier, which becomes the lower whisker end.
        For j = 1 To iElement(i)
            If dQuartile(i, 1) - dDataSorted(i, j) > 1.5 * dIQR Then
                xLowOutlier = ((dDataSorted(i, j) - totalMin) / totalSpan * xWidth) + a
                g.DrawEllipse(kBlack, xLowOutlier - 3, yPosition + 7, 6, 6)
            Else
                xMin = ((dDataSorted(i, j) - totalMin) / totalSpan * xWidth) + a 'Min, if no lower outliers
                Exit For
            End If
        Next j
        'Now check if there are high outliers
        For j = iElement(i) To 1 Step -1
            ' This mirrors the low scan from the top end; xLowOutlier is reused for the high
            ' points, and the first non-outlier sets the upper whisker end.
            If dDataSorted(i, j) - dQuartile(i, 3) > 1.5 * dIQR Then
                xLowOutlier = ((dDataSorted(i, j) - totalMin) / totalSpan * xWidth) + a
                g.DrawEllipse(kBlack, xLowOutlier - 3, yPosition + 7, 6, 6)
            Else
                xMax = ((dDataSorted(i, j) - totalMin) / totalSpan * xWidth) + a
                Exit For
            End If
        Next j

        ' It draws the same shapes as graphOneBox, except that the whisker ends come from the
        ' scans above instead of dMin and dMax.
        g.DrawRectangle(kBlack, xFirstQ, yPosition, xThirdQ - xFirstQ, b)
        g.DrawLine(kBlack, xMin, yPosition + 2, xMin, yPosition + 18)
        g.DrawLine(kBlack, xSecondQ, yPosition, xSecondQ, yPosition + 20)
        g.DrawLine(kBlack, xMax, yPosition + 2, xMax, yPosition + 18)
        g.DrawLine(kBlack, xMin, yPosition + 10, xFirstQ, yPosition + 10)
        g.DrawLine(kBlack, xThirdQ, yPosition + 10, xMax, yPosition + 10)
        g.FillRectangle(Brushes.Black, xMean - 2, yPosition + 8, 4, 4)

        g.DrawString(sGroupName(i), dFont, dColor, a + iBoxWhiskerSize + 25, yPosition, dFormat)
        kBlack.Dispose()
        kBlue.Dispose()

    End Sub

    Private Sub graphBoxWhiskersAllVerticalWithOutlier()
        Dim i As Integer, kkk As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer
        Dim totalMin As Double, totalMax As Double
        Dim totalSpan As Double
        Dim xWidth As Integer, yWidth As Integer

        ' The values are offset by 1000 from graphBoxWhiskersAllVertical, so y here equals the a
        ' that graphOneBoxVerticalWithOutlier uses.
        a = 40 : b = 1000 + iGroupSu * 30 + 100
        kkk = 20                'Width of Each Boxplot
        x = a + 40 : y = b + 40
        xWidth = iGroupSu * (5 + kkk + 5)

        For i = 1 To iGroupSu
            Call graphOneBoxVerticalWithOutlier(i, dTotMin, dTotMax)
        Next i


        totalMin = dTotMin
        totalMax = dTotMax
        totalSpan = totalMax - totalMin
        yWidth = x + xWidth
        Call g.DrawLine(kBlack, yWidth, y - 20, yWidth, y + iBoxWhiskerSize + 20)  '***
        For i = 0 To 4  'Draw Y as Magnitude
            yWidth = CInt(y + (i * iBoxWhiskerSize / 4))
            g.DrawLine(kBlack, x + xWidth - 5, yWidth, x + xWidth + 5, yWidth)       '***
            g.DrawString((CStr(totalMin + ((4 - i) * totalSpan / 4))), dFont, dColor, x + xWidth + 10, yWidth - 8, dFormat)
        Next i
    End Sub
    Private Sub graphOneBoxVerticalWithOutlier(ByVal i As Integer, ByVal totalMin As Double, ByVal totalMax As Double)
        Dim xWidth As Integer
        Dim totalSpan As Double
        Dim yMin As Integer, yFirstQ As Integer, ySecondQ As Integer
        Dim yThirdQ As Integer, yMax As Integer, yMean As Integer
        Dim x As Integer, y As Integer, a As Integer, b As Integer

        xWidth = iBoxWhiskerSize

        ' This base matches the 1140 + groups * 30 in graphReady's height formula, so the name
        ' below this plot fits on the bitmap.
        a = 1140 + iGroupSu * 30
        b = 20 'kkk
        totalSpan = dTotMax - dTotMin
        If totalSpan = 0 Then totalSpan = 1
        ' The yMin and yMax computed from dMin and dMax are replaced by the scans below, so the
        ' drawn whiskers end at the last non-outlier points.
        yMin = 2 * a + xWidth - CInt((dMin(i) - totalMin) / totalSpan * xWidth + a)   'Formula in MS Word file.
        yFirstQ = 2 * a + xWidth - CInt((dQuartile(i, 1) - totalMin) / totalSpan * xWidth + a)
        ySecondQ = 2 * a + xWidth - CInt((dQuartile(i, 2) - totalMin) / totalSpan * xWidth + a)
        yThirdQ = 2 * a + xWidth - CInt((dQuartile(i, 3) - totalMin) / totalSpan * xWidth + a)
        yMax = 2 * a + xWidth - CInt((dMax(i) - totalMin) / totalSpan * xWidth + a)
        yMean = 2 * a + xWidth - CInt((dMean(i) - totalMin) / totalSpan * xWidth + a)
        Dim kBlack As New Pen(Color.Black, 1)
        Dim kBlue As New Pen(Color.Blue, 2)
        Dim xPosition As Integer
        xPosition = 50 + i * (b + 10) - 5

        'Check if there are low outliers
        Dim iLowOutlierThresold As Integer
        Dim dIQR As Double = dQuartile(i, 3) - dQuartile(i, 1)
        Dim j As Integer, yLowOutlier As Integer
        ' It scans the ascending data from the low end; each outlier is circled in the column
        ' centre and the first non-outlier becomes the lower whisker end.
        For j = 1 To iElement(i)
            If dQuartile(i, 1) - dDataSorted(i, j) > 1.5 * dIQR Then
                yLowOutlier = 2 * a + xWidth - CInt((dDataSorted(i, j) - totalMin) / totalSpan * xWidth + a)
                g.DrawEllipse(kBlack, xPosition + 7, yLowOutlier - 3, 6, 6)
            Else
                yMin = 2 * a + xWidth - CInt((dDataSorted(i, j) - totalMin) / totalSpan * xWidth + a) 'Min, if no lower outliers
                Exit For
            End If
        Next j
        'Now check if there are high outliers
        For j = iElement(i) To 1 Step -1
            ' This mirrors the low scan from the top end; the first value within 1.5 times the IQR
            ' of Q3 becomes the upper whisker end.
            If dDataSorted(i, j) - dQuartile(i, 3) > 1.5 * dIQR Then
                yLowOutlier = 2 * a + xWidth - CInt((dDataSorted(i, j) - totalMin) / totalSpan * xWidth + a)
                g.DrawEllipse(kBlack, xPosition + 7, yLowOutlier - 3, 6, 6)
            Else
                yMax = 2 * a + xWidth - CInt((dDataSorted(i, j) - totalMin) / totalSpan * xWidth + a)
                Exit For
            End If
        Next j

        g.DrawRectangle(kBlack, xPosition, yThirdQ, b, yFirstQ - yThirdQ)
        g.DrawLine(kBlack, xPosition + 2, yMin, xPosition + 18, yMin)
        g.DrawLine(kBlack, xPosition, ySecondQ, xPosition + 20, ySecondQ)
        g.DrawLine(kBlack, xPosition + 2, yMax, xPosition + 18, yMax)
        g.DrawLine(kBlack, xPosition + 10, yMin, xPosition + 10, yFirstQ)
        g.DrawLine(kBlack, xPosition + 10, yThirdQ, xPosition + 10, yMax)
        g.FillRectangle(Brushes.Black, xPosition + 8, yMean - 2, 4, 4)

        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(i), dFont, dColor, xPosition, a + iBoxWhiskerSize + 25, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        kBlack.Dispose()
        kBlue.Dispose()
    End Sub

#End Region
End Class
