Module modRegGraph

    Private kBlack As New System.Drawing.Pen(Color.Black, 1.0)
    Private kBlue As New System.Drawing.Pen(Color.Blue, 1.0)
    Private kLightBlue As New System.Drawing.Pen(Color.LightBlue, 1.0)
    Private kRed As New System.Drawing.Pen(Color.Red, 1.0)

    Private dFont As New System.Drawing.Font("Courier New", 10)
    Private dColor As New System.Drawing.SolidBrush(Color.Black)
    Private dBlack As New System.Drawing.SolidBrush(Color.Black)
    Private dBlue As New System.Drawing.SolidBrush(Color.Blue)
    Private dRed As New System.Drawing.SolidBrush(Color.Red)
    ''' <summary>
    ''' This one format object is shared by every routine. They switch it to DirectionVertical for
    ''' y-axis titles and back to DisplayFormatControl, so it must be left horizontal on exit.
    ''' </summary>
    Private dFormat As New System.Drawing.StringFormat

    'PURPOSE     : General algorithm of initialization of graph
    'PARAMETERS  : Global Variablled
    'RETURNS     : Nothing
    'MODIFIES    : Global and pictureBox
    'CALLS       : Nothing
    'CALLED BY   : Chart option is selected
    'DATA UP     : Yes
    'COMMENTS    : Should be called before any other general routine
    'PSEUDOCODE  :
    '       1. Sets the pictureBox width and height
    '       2. Creates bitmap field canvas
    '       3. Creates graphic structure from image
    '       4. Sets the display envinronment
    '       5. Clear the canvas and sets background of white
    Public Sub graphReady()
        ' Each call replaces b and g with a fresh white bitmap, so it must run before any drawing
        ' routine and throws away earlier drawing.
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        ' 1000 rows hold the residual plot, whose frame ends at y=790 with its labels below that.
        frmGraph.PictureBox1.Height = 1000
        'pictureBox image
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        'set up graphics from the image
        g = System.Drawing.Graphics.FromImage(b)
        ' The PictureBox shows the same bitmap that g draws on, so later routines add to this
        ' image.
        frmGraph.PictureBox1.Image = b
        'Clear the canvas and sets background of white
        g.Clear(System.Drawing.Color.White)
    End Sub
    'PURPOSE     : General algorithm of makeing the basic frame of the graph
    'PARAMETERS  : Global Variablled
    'RETURNS     : Nothing
    'MODIFIES    : pictureBox
    'CALLS       : Nothing
    'CALLED BY   : basic chart
    'DATA UP     : Yes
    'COMMENTS    : Should be called before any other general routine
    'PSEUDOCODE  :
    '       1. Declare local variables and initialize
    '       2. Draw a rectangle according to initial pen and size parameter
    '       3. Draw the groupName and sets the format for both X and Y variables
    '       4. Loop counter i for the tick sequence
    '          3.1. Draws ticks at given parts of x and y variable
    '       5. End the counter
    '       6. Obtain the maximum and minimun of x and y variables
    '       7. Loop counter i for each data observation
    '          5.1. Obtain the plotting position with proper scale
    '          5.2. Provide validator
    '          5.3. Draw the data point
    '       8. End the counter i
    '       9. Obtain the maximum and minimun of x and y variables
    '       10. Loop counter i for each corresponding tick to list the correct groupName
    '       11. End the counter
    Public Sub graphCommon()

        Dim i, j, k, kX, kY As Integer

        'pictureBox size
        Dim kStartX, kStartY, kWidth, kWidthY, kHeight, kHeightY, kTickWidth, kTickHeight As Integer
        Dim xRange, yRange, xTickGap, yTickGap As Double
        Dim numX, numY As Double

        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeightY = 360

        'Draw the basic frame according to initial pen an size parameter
        g.DrawRectangle(kBlack, kStartX - 10, kStartY - 10, kWidth + 20, kHeightY + 20)

        'Draw the groupName and sets the format for both X and Y variables
        g.DrawString(sGroupName(1), dFont, dColor, kStartX + 200, kStartY + kHeightY + 40, dFormat)
        ' The vertical flag must be reset right after the y title, or every later DrawString that
        ' passes dFormat would also draw vertically.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(2), dFont, dColor, kStartX - 40, kStartY + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        'Used as the tick seperate portion
        kTickWidth = CInt(kWidth / 4)
        ' 360/4 = 90, so ticks fall at x = 80, 170, 260, 350, 440 and at the same spacing down
        ' from y = 50. The frame is drawn 10 pixels outside this area, so ticks stand 5 to 15
        ' pixels beyond it.
        kTickHeight = CInt(kHeightY / 4)
        'Loop counter i for the tick sequence
        For i = 0 To 4
            'Draws ticks at given parts of x and y variable
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY - 15, kStartX + i * kTickWidth, kStartY - 5)
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY + kHeightY + 5, kStartX + i * kTickWidth, kStartY + kHeightY + 15)
            g.DrawLine(kBlack, kStartX - 15, kStartY + i * kTickHeight, kStartX - 5, kStartY + i * kTickHeight)
            g.DrawLine(kBlack, kStartX + kWidth + 5, kStartY + i * kTickHeight, kStartX + kWidth + 15, kStartY + i * kTickHeight)
        Next i
        'End the counter

        'Obtain the maximum and minimun of x and y variables
        xRange = dMax(1) - dMin(1)
        ' Both ranges must be nonzero. If dMax equals dMin, the scaling below produces NaN or
        ' infinity and CInt raises OverflowException.
        yRange = dMax(2) - dMin(2)
        'Loop counter i for each data observation
        For i = 1 To iLess
            'Obtain the plotting position with proper scale
            kX = CInt((dData(1, i) - dMin(1)) / xRange * kWidth)
            ' Clamping pins out-of-range values to the frame edge instead of drawing them outside
            ' it.
            If kX < 0 Then kX = 0
            If kX > kWidth Then kX = kWidth
            ' Pixel y grows downward, so subtracting from kHeightY puts dMin at the bottom and
            ' dMax at the top.
            kY = kHeightY - CInt((dData(2, i) - dMin(2)) / yRange * kHeightY)
            If kY < 0 Then kY = 0
            If kY > kHeightY Then kY = kHeightY
            'Draw the data point
            g.DrawEllipse(kBlack, kStartX + kX - 3, kStartY + kY - 3, 6, 6)
        Next i
        'End the counter i

        'Obtain the maximum and minimun of x and y variables
        xTickGap = dMax(1) - dMin(1)
        yTickGap = dMax(2) - dMin(2)
        'Loop counter i for each corresponding tick to list the correct groupName
        For i = 0 To 4
            ' Tick i is labelled a quarter of the range further on: dMin 0 and dMax 37 give 0,
            ' 9.25, 18.5, 27.75, 37. The y labels use (4 − i) so the minimum sits at the bottom
            ' tick. CStr prints the Double's full precision.
            numX = dMin(1) + xTickGap * i / 4
            numY = dMin(2) + yTickGap * i / 4
            g.DrawString(CStr(numY), dFont, dColor, kStartX + kWidth + 20, kStartY + (4 - i) * kTickHeight - 8, dFormat)
            g.DrawString(CStr(numX), dFont, dColor, kStartX + i * kTickWidth - 8, kStartY + kHeightY + 20, dFormat)
        Next i
        'End the counter
    End Sub
    'PURPOSE     : General algorithm of makeing the basic frame of the graph
    'PARAMETERS  : dMinX -> minimum x variable
    '              dMaxX -> maximum x variable
    '              dMinY -> minimum y variable
    '              dMaxY -> maximum y variable
    'RETURNS     : Nothing
    'MODIFIES    : pictureBox
    'CALLS       : writeDFL,
    '            : writeDAL
    'CALLED BY   : basic chart
    'DATA UP     : Yes
    'COMMENTS    : Should be called before any other general routine
    'PSEUDOCODE  :
    '       1. Declare local variables and initialize
    '       2. Draw a rectangle according to initial pen and size parameter
    '       3. Draw the groupName and sets the format for both X and Y variables
    '       4. Loop counter i for the tick sequence
    '          3.1. Draws ticks at given parts of x and y variable
    '       5. End the counter
    '       6. Obtain the maximum and minimun of x and y variables
    '       7. Loop counter i for each data observation
    '          5.1. Obtain the plotting position with proper scale
    '          5.2. Provide validator
    '          5.3. Draw the data point
    '       8. End the counter i
    '       9. Obtain the maximum and minimun of x and y variables
    '       10. Loop counter i for each corresponding tick to list the correct groupName
    '       11. End the counter
    Public Sub graphCommonWithMinMax(ByVal dMinX As Double, ByVal dMaxX As Double, _
                                     ByVal dMinY As Double, ByVal dMaxY As Double)

        Dim i, j, k, kX, kY As Integer
        'pictureBox size
        Dim kStartX, kStartY, kWidth, kWidthY, kHeight, kHeightY, kTickWidth, kTickHeight As Integer
        Dim xRange, yRange, xTickGap, yTickGap As Double
        ' numX and numY are Single, so tick values are narrowed to single precision before
        ' writeDFL and writeDAL format them.
        Dim numX, numY As Single
        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeightY = 360

        'Draw a rectangle according to initial pen and size parameter
        g.DrawRectangle(kBlack, kStartX - 10, kStartY - 10, kWidth + 20, kHeightY + 20)

        'Draw the groupName and sets the format for both X and Y variables
        g.DrawString(sGroupName(1), dFont, dColor, kStartX - 8, kStartY + kHeightY + 32, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(2), dFont, dColor, kStartX - 40, kStartY + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        'Used to house the tick seperataed portion
        kTickWidth = CInt(kWidth / 4)
        kTickHeight = CInt(kHeightY / 4)
        'Loop counter i for the tick sequence
        For i = 0 To 4
            'Draws ticks at given parts of x and y variable
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY - 15, kStartX + i * kTickWidth, kStartY - 5)
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY + kHeightY + 5, kStartX + i * kTickWidth, kStartY + kHeightY + 15)
            g.DrawLine(kBlack, kStartX - 15, kStartY + i * kTickHeight, kStartX - 5, kStartY + i * kTickHeight)
            g.DrawLine(kBlack, kStartX + kWidth + 5, kStartY + i * kTickHeight, kStartX + kWidth + 15, kStartY + i * kTickHeight)
        Next i
        'End the counter

        'Obtain the maximum and mininun of x and y variables
        xRange = dMaxX - dMinX
        yRange = dMaxY - dMinY
        'Loop counter i for each data observation
        For i = 1 To iLess
            'Obtain the plotting position with proper scale
            kX = CInt((dData(1, i) - dMinX) / xRange * kWidth)
            'provide the validator to check the data
            If kX < 0 Then kX = 0
            ' The caller's range can be narrower than the data, and points outside it are pinned
            ' to the frame edge.
            If kX > kWidth Then kX = kWidth
            kY = kHeightY - CInt((dData(2, i) - dMinY) / yRange * kHeightY)
            If kY < 0 Then kY = 0
            If kY > kHeightY Then kY = kHeightY
            ' draw data point
            g.DrawEllipse(kBlack, kStartX + kX - 3, kStartY + kY - 3, 6, 6)
        Next i
        'End the counter i

        'Obtain the maximum and mininun of x and y variables
        xTickGap = dMaxX - dMinX
        yTickGap = dMaxY - dMinY

        'Loop counter i for each corresponding tick to list the correct groupName
        For i = 0 To 4
            numX = dMinX + xTickGap * i / 4
            numY = dMinY + yTickGap * i / 4
            g.DrawString(writeDFL(numY), dFont, dColor, kStartX + kWidth + 20, kStartY + (4 - i) * kTickHeight - 8, dFormat)
            g.DrawString(writeDAL(15, numX), dFont, dColor, kStartX + i * kTickWidth - 8, kStartY + kHeightY + 20, dFormat)
        Next i
        'End the counter
    End Sub
    'PURPOSE     : General algorithm of graph plotting of residual graph
    'PARAMETERS  : Global Variablled
    'RETURNS     : Nothing
    'MODIFIES    : pictureBox
    'CALLS       : wDD
    'CALLED BY   : Simple linear regression analysis is called
    'DATA UP     : Yes
    'COMMENTS    : For simple linear regression
    'PSEUDOCODE  :
    '       1. Declare local variables, arrays and initialize
    '       2. Loop counter j for each tick
    '          2.1. Draw residual tick
    '          2.2  Draw residual grid line
    '       3. End the counter j
    '       4. Loop counter j for each grid line
    '          3.1. Draw x grid line
    '       5. End the counter j
    '       6. Draw the basic frame according to initial pen and size parameter
    '       7. Calculate the standard distance and variance
    '       8. Loop counter j for each data observation
    '          4.1. Calculate the standardized residual
    '          4.2. Obtain the plotting position with proper scale
    '          4.3. Draw the corresponding data point
    '       9. End the counter j
    Public Sub graphResidual()
        Dim i, j, k, kX, kY As Integer
        Dim dResi, dStan, dStdDev, dSumSq, dSumD As Double

        Dim dTick(4) As Double
        Dim kStartX, kStartY, kWidth, kHeightY, kTickWidth, kTickHeightY As Integer

        kStartX = 80
        ' Starting at 500 puts the residual plot below the scatter frame, which the other routines
        ' draw from y=40 to y=420.
        kStartY = 500
        kWidth = 360
        kHeightY = 240

        'dTick : (1)x Tick
        dTick(0) = dMin(1)
        dTick(4) = dMax(1)
        dTick(2) = (dTick(0) + dTick(4)) / 2
        dTick(1) = (dTick(0) + dTick(2)) / 2
        dTick(3) = (dTick(2) + dTick(4)) / 2

        g.DrawString("RESIDUAL PLOT", dFont, dColor, kStartX - 40, kStartY, dFormat)
        ' Moves the plot 40 pixels down to leave room for the title. All later positions use the
        ' shifted value, 540.
        kStartY = kStartY + 40
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString("Standardized Residuals", dFont, dColor, kStartX - 40, kStartY + 10, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        g.DrawString(sGroupName(1), dFont, dColor, kStartX - 5, kStartY + kHeightY + 36, dFormat)
        'plot y grid line and tick
        For j = 0 To 4
            kX = kStartX - 10 - 3
            kY = kStartY + j * kHeightY / 4

            'for the need of proper place set
            g.DrawLine(kBlack, kX, kY, kX + 6, kY)
            kX = kStartX + kWidth + 10 - 3
            g.DrawLine(kBlack, kX, kY, kX + 6, kY)
            If j < 3 Then
                ' Labels run 4, 2, 0, −2, −4 from top to bottom, matching the 30-pixel unit used
                ' for the points. One-character labels start 9 pixels further right than the
                ' negative ones, so the digits roughly line up in the monospaced font.
                g.DrawString(CStr(4 - 2 * j), dFont, dColor, kX + 19, kY - 8, dFormat)
            Else
                g.DrawString(CStr(4 - 2 * j), dFont, dColor, kX + 10, kY - 8, dFormat)
            End If
            'plot x grid line and tick
            kX = CInt(kStartX + (j * kWidth / 4))
            kY = kStartY - 10 - 3
            g.DrawLine(kBlack, kX, kY, kX, kY + 6)
            kY = kStartY + kHeightY + 10 - 3
            g.DrawLine(kBlack, kX, kY, kX, kY + 6)
            g.DrawString(wDD(dTick(j)), dFont, dColor, kX - 5, kY + 16)
        Next j
        'End the counters

        For j = 1 To 3
            kY = CInt(kStartY + j * kHeightY / 4)
            g.DrawLine(kBlue, kStartX - 10, kY, kStartX + kWidth + 10, kY)
        Next j
        'End the Counters

        'Draw the basic frame according to initial pen and size parameter
        g.DrawRectangle(kBlack, kStartX - 10, kStartY - 10, kWidth + 20, kHeightY + 20)

        dSumD = dMax(1) - dMin(1)
        ' This is Sxx = Σx² − (Σx)²/n, the corrected sum of squares of x.
        dSumSq = dSqSum(1) - dSum(1) ^ 2 / iLess
        dStdDev = 0
        'Loop counter j for each data observation
        For j = 1 To iLess
            dStdDev = dStdDev + (dData(2, j) - dYHat(j)) ^ 2

        Next j
        ' s = √(SSE/(n − 2)), because two degrees of freedom go to the fitted intercept and slope.
        ' iLess must be above 2.
        dStdDev = (dStdDev / (iLess - 2)) ^ 0.5
        'Loop counter j for each data observation
        For j = 1 To iLess
            'Calculate the standardized residual
            dStan = 1 - 1 / iLess - ((dData(1, j) - dMean(1)) ^ 2) / dSumSq
            dStan = dStan ^ 0.5
            dResi = (dData(2, j) - dYHat(j)) / dStdDev / dStan
            'Obtain the plotting position with proper scale
            kX = CInt(kStartX + (dData(1, j) - dMin(1)) * kWidth / dSumD)
            ' The vertical scale is kHeightY/8 = 30 pixels per unit, so residuals of ±4 reach the
            ' frame edges and a residual of 2 lands on the grid line at y = 600. Residuals beyond
            ' ±4, and x outside dMin..dMax, are not clamped and plot outside the frame.
            kY = CInt(kStartY + kHeightY / 2 - dResi * kHeightY / 8)
            ' Draw the corresponding data point
            g.DrawEllipse(kBlack, kX - 3, kY - 3, 6, 6)
        Next j
        'End the counter j
    End Sub
    'PURPOSE     : General algorithm of makeing the basic frame of the graph
    'PARAMETERS  : kX -> index of x variable
    '              kY -> index of y variable
    '              dMinX -> minimum x variable
    '              dMaxX -> maximum x variable
    '              dMinY -> minimum y variable
    '              dMaxY -> maximum y variable
    'RETURNS     : Nothing
    'MODIFIES    : pictureBox
    'CALLS       : writeDFL,
    '            : writeDAL
    'CALLED BY   : basic chart
    'DATA UP     : Yes
    'COMMENTS    : Should be called before any other general routine
    'PSEUDOCODE  :
    '       1. Declare local variables and initialize
    '       2. Draw a rectangle according to initial pen and size parameter
    '       3. Draw the groupName and sets the format for both X and Y variables
    '       4. Loop counter i for the tick sequence
    '          3.1. Draws ticks at given parts of x and y variable
    '       5. End the counter
    '       6. Obtain the maximum and minimun of x and y variables
    '       7. Loop counter i for each corresponding tick to list the correct groupName
    '       8. End the counter
    Public Sub makeFrameWithMinMax(ByVal kX As Integer, ByVal kY As Integer, _
                                   ByVal dMinX As Double, ByVal dMaxX As Double, _
                                   ByVal dMinY As Double, ByVal dMaxY As Double)
        Dim i, j As Integer
        'pictureBox size
        Dim kStartX, kStartY, kWidth, kWidthY, kHeight, kHeightY, kTickWidth, kTickHeight As Integer
        Dim xRange, yRange, xTickGap, yTickGap As Double
        Dim numX, numY As Single
        ' This draws only the frame, ticks and labels for the caller's range.
        ' makeScatterPlotForAll plots into the same 80,50 origin and 360×360 area, so the two must
        ' change together.
        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeightY = 360

        'Draw the basic frame according to initial pen an size parameter
        g.DrawRectangle(kBlack, kStartX - 10, kStartY - 10, kWidth + 20, kHeightY + 20)

        'Draw the groupName and sets the format for both X and Y variables
        g.DrawString(sGroupName(kX), dFont, dColor, kStartX - 8, kStartY + kHeightY + 32, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(kY), dFont, dColor, kStartX - 40, kStartY + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        'Set the initial plotting tick parameter
        kTickWidth = CInt(kWidth / 4)
        kTickHeight = CInt(kHeightY / 4)
        'Set the ticks
        For i = 0 To 4
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY - 15, kStartX + i * kTickWidth, kStartY - 5)
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY + kHeightY + 5, kStartX + i * kTickWidth, kStartY + kHeightY + 15)
            g.DrawLine(kBlack, kStartX - 15, kStartY + i * kTickHeight, kStartX - 5, kStartY + i * kTickHeight)
            g.DrawLine(kBlack, kStartX + kWidth + 5, kStartY + i * kTickHeight, kStartX + kWidth + 15, kStartY + i * kTickHeight)
        Next i
        'Obtain the ranges of x and y variables
        xRange = dMaxX - dMinX
        yRange = dMaxY - dMinY
        xTickGap = dMaxX - dMinX
        yTickGap = dMaxY - dMinY

        For i = 0 To 4
            numX = dMinX + xTickGap * i / 4
            numY = dMinY + yTickGap * i / 4

            g.DrawString(writeDFL(numY), dFont, dColor, kStartX + kWidth + 20, kStartY + (4 - i) * kTickHeight - 8, dFormat)
            g.DrawString(writeDAL(15, numX), dFont, dColor, kStartX + i * kTickWidth - 8, kStartY + kHeightY + 20, dFormat)
        Next i
        'End the counter
    End Sub
    'PURPOSE     : General algorithm of makeing the basic frame of the graph
    'PARAMETERS  : kX -> index of x variable
    '              kY -> index of y variable
    '              dMinX -> minimum x variable
    '              dMaxX -> maximum x variable
    '              dMinY -> minimum y variable
    '              dMaxY -> maximum y variable
    'RETURNS     : Nothing
    'MODIFIES    : pictureBox
    'CALLS       : writeDFL,
    '            : writeDAL
    'CALLED BY   : basic chart
    'DATA UP     : Yes
    'COMMENTS    : Should be called before any other general routine
    'PSEUDOCODE  :
    '       1. Declare local variables and initialize
    '       2. Draw a rectangle according to initial pen and size parameter
    '       3. Draw the groupName and sets the format for both X and Y variables
    '       4. Loop counter i for the tick sequence
    '          3.1. Draws ticks at given parts of x and y variable
    '       5. End the counter
    '       6. Obtain the maximum and minimun of x and y variables
    '       7. Loop counter i for each corresponding tick to list the correct groupName
    '       8. End the counter
    Public Sub makeFrameWithMinMax2(ByVal kX As Integer, ByVal kY As Integer, _
                               ByVal dMinX As Double, ByVal dMaxX As Double, _
                               ByVal dMinY As Double, ByVal dMaxY As Double)
        Dim i, j As Integer
        'pictureBox size
        Dim kStartX, kStartY, kWidth, kWidthY, kHeight, kHeightY, kTickWidth, kTickHeight As Integer
        Dim xRange, yRange, xTickGap, yTickGap As Double
        Dim numX, numY As Single
        ' Same as makeFrameWithMinMax, but axis titles come from sGroup2Name. It pairs with
        ' makeScatterPlotForAll2 and makeRegLineForAll2.
        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeightY = 360

        'Draw the basic frame according to initial pen an size parameter
        g.DrawRectangle(kBlack, kStartX - 10, kStartY - 10, kWidth + 20, kHeightY + 20)

        'Draw the groupName and sets the format for both X and Y variables
        g.DrawString(sGroup2Name(kX), dFont, dColor, kStartX - 8, kStartY + kHeightY + 32, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroup2Name(kY), dFont, dColor, kStartX - 40, kStartY + 20, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        'Set the initial plotting tick parameter
        kTickWidth = CInt(kWidth / 4)
        kTickHeight = CInt(kHeightY / 4)
        'Set the ticks
        For i = 0 To 4
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY - 15, kStartX + i * kTickWidth, kStartY - 5)
            g.DrawLine(kBlack, kStartX + i * kTickWidth, kStartY + kHeightY + 5, kStartX + i * kTickWidth, kStartY + kHeightY + 15)
            g.DrawLine(kBlack, kStartX - 15, kStartY + i * kTickHeight, kStartX - 5, kStartY + i * kTickHeight)
            g.DrawLine(kBlack, kStartX + kWidth + 5, kStartY + i * kTickHeight, kStartX + kWidth + 15, kStartY + i * kTickHeight)
        Next i
        'Obtain the ranges of x and y variables
        xRange = dMaxX - dMinX
        yRange = dMaxY - dMinY
        xTickGap = dMaxX - dMinX
        yTickGap = dMaxY - dMinY

        For i = 0 To 4
            numX = dMinX + xTickGap * i / 4
            numY = dMinY + yTickGap * i / 4

            g.DrawString(writeDFL(numY), dFont, dColor, kStartX + kWidth + 20, kStartY + (4 - i) * kTickHeight - 8, dFormat)
            g.DrawString(writeDAL(15, numX), dFont, dColor, kStartX + i * kTickWidth - 8, kStartY + kHeightY + 20, dFormat)
        Next i
        'End the counter
    End Sub
    'PURPOSE     : General algorithm for drawing different points for multiple regression line
    'PARAMETERS  : kX -> index of x variable
    '             kY -> index of y variable
    '             dMinX -> minimum x variable
    '             dMaxX -> maximum x variable
    '             dMinY -> minimum y variable
    '             dMaxY -> maximum y variable
    'RETURNS     : Nothing
    'MODIFIES    : pictureBox
    'CALLS       : Nothing
    'CALLED BY   : ANCOVA and multiple regression
    'DATA UP     : No
    'COMMENTS    : Scaled data point plotting
    'PSEUDOCODE  :
    '       1. Declare local variables and initialize
    '       2. Obtain the range of x variable
    '       3. Obtain the range of y variable
    '       4. Obtain the number of groups
    '       5. Loop counter k for each X variable
    '          5.1. Loop counter i for each spotnumber
    '               5.14.Convert to scaled data point plotting location
    '               5.15.Set sampleColor
    '               5.16.Draw scaled data point
    '       6. End counter k
    Public Sub makeScatterPlotForAll(ByVal kX As Integer, ByVal kY As Integer, _
                                     ByVal dMinX As Double, ByVal dMaxX As Double, _
                                     ByVal dMinY As Double, ByVal dMaxY As Double)
        Dim kPointX, kPointY, k, i, kPx, kPy, kGroupSu As Integer
        'kStartX -> coordinate of x axies
        'kStartY -> coordinate of ax
        Dim kStartX, kStartY, kWidth, kWidthY, kHeight, kHeightY, kTickWidth, kTickHeight As Integer
        Dim xRange, yRange As Double

        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeightY = 360

        kTickWidth = CInt(kWidth / 4)
        kTickHeight = CInt(kHeightY / 4)
        'Obtain the range of x variable
        xRange = dMaxX - dMinX
        'Obtain the range of y variable
        yRange = dMaxY - dMinY
        'Obtain the number of groups
        kGroupSu = CInt(iGroupSu / 2)
        'Loop counter k for each X variable
        For k = 1 To kGroupSu
            'loop the two colums in the spot, this variable is initialized to the column number in to spot k
            kPx = 2 * (k - 1) + kX
            kPy = 2 * (k - 1) + kY
            'Loop counter i for each sopt number
            For i = 1 To iElement(kPx)
                'Covert to proper location
                kPointX = CInt((dData(kPx, i) - dMinX) / xRange * kWidth)
                'Set validator
                If kPointX < 0 Then kPointX = 0
                If kPointX > kWidth Then kPointX = kWidth
                kPointY = kHeightY - CInt((dData(kPy, i) - dMinY) / yRange * kHeightY)
                'Set validator
                If kPointY < 0 Then kPointY = 0
                If kPointY > kHeightY Then kPointY = kHeightY

                kPointX = kStartX + kPointX
                kPointY = kStartY + kPointY

                ' Markers are: group 1 blue circle, 2 red square, 3 black triangle, 4 blue plus, 5
                ' red cross, 6 and later black circle. The legend in makeRegLineForAll draws the
                ' same shapes, so change both together.
                If k = 1 Then
                    g.DrawEllipse(kBlue, kPointX - 3, kPointY - 3, 6, 6)
                ElseIf k = 2 Then
                    g.DrawRectangle(kRed, kPointX - 3, kPointY - 3, 6, 6)
                ElseIf k = 3 Then
                    g.DrawLine(kBlack, kPointX - 3, kPointY + 3, kPointX + 3, kPointY + 3)
                    g.DrawLine(kBlack, kPointX - 3, kPointY + 3, kPointX, kPointY - 3)
                    g.DrawLine(kBlack, kPointX + 3, kPointY + 3, kPointX, kPointY - 3)
                ElseIf k = 4 Then
                    g.DrawLine(kBlue, kPointX - 3, kPointY, kPointX + 3, kPointY)
                    g.DrawLine(kBlue, kPointX, kPointY - 3, kPointX, kPointY + 3)
                ElseIf k = 5 Then
                    g.DrawLine(kRed, kPointX - 3, kPointY - 3, kPointX + 3, kPointY + 3)
                    g.DrawLine(kRed, kPointX + 3, kPointY - 3, kPointX - 3, kPointY + 3)
                Else
                    g.DrawEllipse(kBlack, kPointX - 3, kPointY - 3, 6, 6)
                End If
            Next i
        Next k
    End Sub
    Public Sub makeScatterPlotForAll2(ByVal kX As Integer, ByVal kY As Integer, _
                                      ByVal dMinX As Double, ByVal dMaxX As Double, _
                                      ByVal dMinY As Double, ByVal dMaxY As Double)
        Dim kPointX, kPointY, k, i, kPx, kPy, kGroupSu As Integer
        'kStartX -> coordinate of x axies
        'kStartY -> coordinate of ax
        Dim kStartX, kStartY, kWidth, kWidthY, kHeight, kHeightY, kTickWidth, kTickHeight As Integer
        Dim xRange, yRange As Double

        ' Same drawing as makeScatterPlotForAll, but group k keeps its own columns in dData2(k,
        ' col, i) with counts jElement(k, kX), so kX and kY are used without a per-group offset.
        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeightY = 360

        kTickWidth = CInt(kWidth / 4)
        kTickHeight = CInt(kHeightY / 4)
        'Obtain the range of x variable
        xRange = dMaxX - dMinX
        'Obtain the range of y variable
        yRange = dMaxY - dMinY
        If yRange = 0 Then yRange = 1
        'Obtain the number of groups
        kGroupSu = Ja1Su
        'Loop counter k for each X variable
        For k = 1 To kGroupSu
            'Loop counter i for each sopt number
            For i = 1 To jElement(k, kX)
                'Covert to proper location
                kPointX = CInt((dData2(k, kX, i) - dMinX) / xRange * kWidth)
                'Set validator
                If kPointX < 0 Then kPointX = 0
                If kPointX > kWidth Then kPointX = kWidth
                kPointY = kHeightY - CInt((dData2(k, kY, i) - dMinY) / yRange * kHeightY)
                'Set validator
                If kPointY < 0 Then kPointY = 0
                If kPointY > kHeightY Then kPointY = kHeightY

                kPointX = kStartX + kPointX
                kPointY = kStartY + kPointY

                If k = 1 Then
                    g.DrawEllipse(kBlue, kPointX - 3, kPointY - 3, 6, 6)
                ElseIf k = 2 Then
                    g.DrawRectangle(kRed, kPointX - 3, kPointY - 3, 6, 6)
                ElseIf k = 3 Then
                    g.DrawLine(kBlack, kPointX - 3, kPointY + 3, kPointX + 3, kPointY + 3)
                    g.DrawLine(kBlack, kPointX - 3, kPointY + 3, kPointX, kPointY - 3)
                    g.DrawLine(kBlack, kPointX + 3, kPointY + 3, kPointX, kPointY - 3)
                ElseIf k = 4 Then
                    g.DrawLine(kBlue, kPointX - 3, kPointY, kPointX + 3, kPointY)
                    g.DrawLine(kBlue, kPointX, kPointY - 3, kPointX, kPointY + 3)
                ElseIf k = 5 Then
                    g.DrawLine(kRed, kPointX - 3, kPointY - 3, kPointX + 3, kPointY + 3)
                    g.DrawLine(kRed, kPointX + 3, kPointY - 3, kPointX - 3, kPointY + 3)
                Else
                    g.DrawEllipse(kBlack, kPointX - 3, kPointY - 3, 6, 6)
                End If
            Next i
        Next k
    End Sub
    'PURPOSE     : General algorithm to draw multiple regression line
    'PARAMETERS  : kX -> index of x variable
    '             kY -> index of y variable
    '             dMinX -> minimum x variable
    '             dMaxX -> maximum x variable
    '             dMinY -> minimum y variable
    '             dMaxY -> maximum y variable
    'RETURNS     : Nothing
    'MODIFIES    : pictureBox
    'CALLS       : Nothing
    'CALLED BY   : ANCOVA, MULTIPLE REGESSION
    'DATA UP     : No
    'COMMENTS    : 4 possibilities to lay out the relation
    'PSEUDOCODE  :
    '       1. Declare local variables and initialize
    '       2. Obtain the range of x variable
    '       3. Obtain the range of y variable
    '       4. Obtain the number of groups
    '       5. Loop counter k for each X variable
    '          5.1. Initialize the correlation variable
    '          5.2. loop the two colums in the spot to calculate the correlation
    '          5.3. Loop counter i for each sopt number
    '               5.14.Calculate the slope
    '       6. End counter i
    '       7. Calculate the intercept
    '       8. Calculate the sum
    '       9. Loop counter m for for help with drawing line
    Public Sub makeRegLineForAll(ByVal kX As Integer, ByVal kY As Integer, _
                                 ByVal dMinX As Double, ByVal dMaxX As Double, _
                                 ByVal dMinY As Double, ByVal dMaxY As Double)

        Dim k, m, kPx, kPy, kFlag As Integer
        Dim cor, slope, intercept As Double
        Dim x1, y1, y2, dMax, dMay, dMix, dMiy As Double

        Dim kStartX, kStartY, kWidth, kHeight As Integer
        Dim xRange, yRange As Double

        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeight = 360

        Dim nstartx, ny, nheight, kTickWidth, kTickHeight, k1, k2, k3, k4, kk As Integer
        kTickWidth = CInt(kWidth / 4)
        kTickHeight = CInt(kHeight / 4)

        xRange = dMaxX - dMinX
        yRange = dMaxY - dMinY

        'graph
        Dim kGroupSu As Integer
        kGroupSu = CInt(iGroupSu / 2)
        For k = 1 To kGroupSu
            kPx = 2 * (k - 1) + kX
            kPy = 2 * (k - 1) + kY
            cor = 0.0
            For m = 1 To iElement(kPx)
                cor = cor + dData(kPx, m) * dData(kPy, m)
            Next m
            ' Despite the names, slope receives the least-squares intercept a = (Σy·Σx² − Σx·Σxy)
            ' / (nΣx² − (Σx)²) and intercept receives the slope b. Every later line uses y = slope
            ' + intercept * x. For the points (1,2), (2,4), (3,6): n=3, Σx=6, Σx²=14, Σy=12,
            ' Σxy=28, so slope = 0 and intercept = 2, which is the line y = 2x. The shared
            ' denominator is zero when all x in a group are equal, so each group needs at least
            ' two distinct x values.
            slope = (dSum(kPy) * dSqSum(kPx) - dSum(kPx) * cor) / _
                    (iElement(kPx) * dSqSum(kPx) - dSum(kPx) ^ 2)
            intercept = (iElement(kPx) * cor - dSum(kPx) * dSum(kPy)) / _
                    (iElement(kPx) * dSqSum(kPx) - dSum(kPx) ^ 2)

            ' k1 to k4 are declared outside the group loop. If fewer than two crossings are found,
            ' they keep the previous group's values, or zero for the first group.
            kFlag = 0

            ' The four tests find where the fitted line crosses the left, bottom, right and top
            ' edges of the plot range. The first crossing found fills k1,k2 and a later one fills
            ' k3,k4, so only the segment inside the frame is drawn. Example: with x 0..10, y 0..20
            ' and y = 5 + x, the line enters the left edge at y=5 and leaves the right edge at
            ' y=15, giving pixels (80,320) to (440,140).
            y1 = slope + intercept * dMinX
            ' The comparisons are strict, so a crossing exactly at a corner of the range matches
            ' neither of the edges that meet there.
            If y1 > dMinY And y1 < dMaxY Then
                kFlag = 1
                k1 = kStartX + CInt((dMinX - dMinX) / xRange * kWidth)
                k2 = kStartY + kHeight - CInt((y1 - dMinY) / yRange * kHeight)
            End If
            ' When intercept is zero the line is horizontal. x1 is then infinite or NaN, both
            ' comparisons are false, and this edge is skipped.
            x1 = (dMinY - slope) / intercept
            If x1 > dMinX And x1 < dMaxX Then
                If kFlag Then
                    k3 = kStartX + CInt((x1 - dMinX) / xRange * kWidth)
                    k4 = kStartY + kHeight - CInt((dMinY - dMinY) / yRange * kHeight)
                Else
                    kFlag = 1
                    k1 = kStartX + CInt((x1 - dMinX) / xRange * kWidth)
                    k2 = kStartY + kHeight - CInt((dMinY - dMinY) / yRange * kHeight)
                End If
            End If
            y1 = slope + intercept * dMaxX
            If y1 > dMinY And y1 < dMaxY Then
                If kFlag Then
                    k3 = kStartX + CInt((dMaxX - dMinX) / xRange * kWidth)
                    k4 = kStartY + kHeight - CInt((y1 - dMinY) / yRange * kHeight)
                Else
                    kFlag = 1
                    k1 = kStartX + CInt((dMaxX - dMinX) / xRange * kWidth)
                    k2 = kStartY + kHeight - CInt((y1 - dMinY) / yRange * kHeight)
                End If
            End If
            ' This branch writes k3,k4 without checking kFlag, so a top-edge crossing always
            ' becomes the second endpoint.
            x1 = (dMaxY - slope) / intercept
            If x1 > dMinX And x1 < dMaxX Then
                k3 = kStartX + CInt((x1 - dMinX) / xRange * kWidth)
                k4 = kStartY + kHeight - CInt((dMaxY - dMinY) / yRange * kHeight)
            End If

            ' The colour order must match the scatter markers and the legend below: blue, red,
            ' black, blue, red, then black for group 6 and beyond.
            If k = 1 Then
                g.DrawLine(kBlue, k1, k2, k3, k4)
            ElseIf k = 2 Then
                g.DrawLine(kRed, k1, k2, k3, k4)
            ElseIf k = 3 Then
                g.DrawLine(kBlack, k1, k2, k3, k4)
            ElseIf k = 4 Then
                g.DrawLine(kBlue, k1, k2, k3, k4)
            ElseIf k = 5 Then
                g.DrawLine(kRed, k1, k2, k3, k4)
            Else
                g.DrawLine(kBlack, k1, k2, k3, k4)
            End If
        Next k
        Dim naftx, nafty As Integer
        'legend
        naftx = 60
        nafty = kStartY + kHeight + 60
        ' Each row draws the group's scatter marker over a short line in the group's colour.
        g.DrawEllipse(kBlue, naftx + 10, nafty + 5, 6, 6)
        g.DrawLine(kBlue, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
        g.DrawString("Regression Line 1", dFont, dBlue, naftx + 30, nafty, dFormat)
        nafty = nafty + 15
        g.DrawRectangle(kRed, naftx + 10, nafty + 5, 6, 6)
        g.DrawLine(kRed, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
        g.DrawString("Regression Line 2", dFont, dRed, naftx + 30, nafty, dFormat)
        If kGroupSu > 2 Then
            nafty = nafty + 15
            g.DrawLine(kBlack, naftx + 10, nafty + 10, naftx + 16, nafty + 10)
            g.DrawLine(kBlack, naftx + 10, nafty + 10, naftx + 13, nafty + 4)
            g.DrawLine(kBlack, naftx + 16, nafty + 10, naftx + 13, nafty + 4)
            g.DrawLine(kBlack, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 3", dFont, dBlack, naftx + 30, nafty, dFormat)
        End If
        If kGroupSu > 3 Then
            nafty = nafty + 15
            g.DrawLine(kBlue, naftx + 10, nafty + 8, naftx + 16, nafty + 8)
            g.DrawLine(kBlue, naftx + 13, nafty + 5, naftx + 13, nafty + 11)
            g.DrawLine(kBlue, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 4", dFont, dBlue, naftx + 30, nafty, dFormat)
        End If
        If kGroupSu > 4 Then
            nafty = nafty + 15
            g.DrawLine(kRed, naftx + 10, nafty + 5, naftx + 16, nafty + 11)
            g.DrawLine(kRed, naftx + 10, nafty + 11, naftx + 16, nafty + 5)
            g.DrawLine(kRed, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 5", dFont, dRed, naftx + 30, nafty, dFormat)
        End If
        If kGroupSu > 5 Then
            nafty = nafty + 15
            g.DrawEllipse(kBlack, naftx + 10, nafty + 5, 6, 6)
            g.DrawLine(kBlack, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 6", dFont, dBlack, naftx + 30, nafty, dFormat)
        End If
        ' The title goes in the top margin, above the frame that starts at y=40.
        g.DrawString("Regression Lines for ANCOVA model", dFont, dBlack, 40, 10, dFormat)
    End Sub
    Public Sub makeRegLineForAll2(ByVal kX As Integer, ByVal kY As Integer, _
                                  ByVal dMinX As Double, ByVal dMaxX As Double, _
                                  ByVal dMinY As Double, ByVal dMaxY As Double)

        Dim k, m, kPx, kPy, kFlag As Integer
        Dim cor, slope, intercept As Double
        Dim x1, y1, y2, dMax, dMay, dMix, dMiy As Double

        Dim kStartX, kStartY, kWidth, kHeight As Integer
        Dim xRange, yRange As Double

        kStartX = 80
        kStartY = 50
        kWidth = 360
        kHeight = 360

        Dim nstartx, ny, nheight, kTickWidth, kTickHeight, k1, k2, k3, k4, kk As Integer
        kTickWidth = CInt(kWidth / 4)
        kTickHeight = CInt(kHeight / 4)

        xRange = dMaxX - dMinX
        yRange = dMaxY - dMinY

        'graph
        Dim kGroupSu As Integer
        ' One line per group up to Ja1Su. Group k's sums come from dSpotSum and dSpotSS, not from
        ' the column-pair layout.
        kGroupSu = Ja1Su
        For k = 1 To kGroupSu
            cor = 0.0
            For m = 1 To jElement(k, kX)
                cor = cor + dData2(k, kX, m) * dData2(k, kY, m)
            Next m
            ' As in makeRegLineForAll, slope holds the fitted intercept and intercept the fitted
            ' slope. dSpotSum(k, ·) and dSpotSS(k, kX) stand where the formula needs group k's Σ
            ' and Σx², and the group needs two distinct x values.
            slope = (dSpotSum(k, kY) * dSpotSS(k, kX) - dSpotSum(k, kX) * cor) / _
                    (jElement(k, kX) * dSpotSS(k, kX) - dSpotSum(k, kX) ^ 2)
            intercept = (jElement(k, kX) * cor - dSpotSum(k, kX) * dSpotSum(k, kY)) / _
                    (jElement(k, kX) * dSpotSS(k, kX) - dSpotSum(k, kX) ^ 2)

            kFlag = 0

            ' Same edge clipping as makeRegLineForAll.
            y1 = slope + intercept * dMinX
            If y1 > dMinY And y1 < dMaxY Then
                kFlag = 1
                k1 = kStartX + CInt((dMinX - dMinX) / xRange * kWidth)
                k2 = kStartY + kHeight - CInt((y1 - dMinY) / yRange * kHeight)
            End If
            x1 = (dMinY - slope) / intercept
            If x1 > dMinX And x1 < dMaxX Then
                If kFlag Then
                    k3 = kStartX + CInt((x1 - dMinX) / xRange * kWidth)
                    k4 = kStartY + kHeight - CInt((dMinY - dMinY) / yRange * kHeight)
                Else
                    kFlag = 1
                    k1 = kStartX + CInt((x1 - dMinX) / xRange * kWidth)
                    k2 = kStartY + kHeight - CInt((dMinY - dMinY) / yRange * kHeight)
                End If
            End If
            y1 = slope + intercept * dMaxX
            If y1 > dMinY And y1 < dMaxY Then
                If kFlag Then
                    k3 = kStartX + CInt((dMaxX - dMinX) / xRange * kWidth)
                    k4 = kStartY + kHeight - CInt((y1 - dMinY) / yRange * kHeight)
                Else
                    kFlag = 1
                    k1 = kStartX + CInt((dMaxX - dMinX) / xRange * kWidth)
                    k2 = kStartY + kHeight - CInt((y1 - dMinY) / yRange * kHeight)
                End If
            End If
            x1 = (dMaxY - slope) / intercept
            If x1 > dMinX And x1 < dMaxX Then
                k3 = kStartX + CInt((x1 - dMinX) / xRange * kWidth)
                k4 = kStartY + kHeight - CInt((dMaxY - dMinY) / yRange * kHeight)
            End If
            If k = 1 Then
                g.DrawLine(kBlue, k1, k2, k3, k4)
            ElseIf k = 2 Then
                g.DrawLine(kRed, k1, k2, k3, k4)
            ElseIf k = 3 Then
                g.DrawLine(kBlack, k1, k2, k3, k4)
            ElseIf k = 4 Then
                g.DrawLine(kBlue, k1, k2, k3, k4)
            ElseIf k = 5 Then
                g.DrawLine(kRed, k1, k2, k3, k4)
            Else
                g.DrawLine(kBlack, k1, k2, k3, k4)
            End If
        Next k
        Dim naftx, nafty As Integer
        'legend
        naftx = 60
        nafty = kStartY + kHeight + 60
        g.DrawEllipse(kBlue, naftx + 10, nafty + 5, 6, 6)
        g.DrawLine(kBlue, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
        g.DrawString("Regression Line 1", dFont, dBlue, naftx + 30, nafty, dFormat)
        nafty = nafty + 15
        g.DrawRectangle(kRed, naftx + 10, nafty + 5, 6, 6)
        g.DrawLine(kRed, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
        g.DrawString("Regression Line 2", dFont, dRed, naftx + 30, nafty, dFormat)
        If kGroupSu > 2 Then
            nafty = nafty + 15
            g.DrawLine(kBlack, naftx + 10, nafty + 10, naftx + 16, nafty + 10)
            g.DrawLine(kBlack, naftx + 10, nafty + 10, naftx + 13, nafty + 4)
            g.DrawLine(kBlack, naftx + 16, nafty + 10, naftx + 13, nafty + 4)
            g.DrawLine(kBlack, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 3", dFont, dBlack, naftx + 30, nafty, dFormat)
        End If
        If kGroupSu > 3 Then
            nafty = nafty + 15
            g.DrawLine(kBlue, naftx + 10, nafty + 8, naftx + 16, nafty + 8)
            g.DrawLine(kBlue, naftx + 13, nafty + 5, naftx + 13, nafty + 11)
            g.DrawLine(kBlue, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 4", dFont, dBlue, naftx + 30, nafty, dFormat)
        End If
        If kGroupSu > 4 Then
            nafty = nafty + 15
            g.DrawLine(kRed, naftx + 10, nafty + 5, naftx + 16, nafty + 11)
            g.DrawLine(kRed, naftx + 10, nafty + 11, naftx + 16, nafty + 5)
            g.DrawLine(kRed, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 5", dFont, dRed, naftx + 30, nafty, dFormat)
        End If
        If kGroupSu > 5 Then
            nafty = nafty + 15
            g.DrawEllipse(kBlack, naftx + 10, nafty + 5, 6, 6)
            g.DrawLine(kBlack, naftx, nafty + 8, naftx + 8 + 16, nafty + 8)
            g.DrawString("Regression Line 6", dFont, dBlack, naftx + 30, nafty, dFormat)
        End If
        g.DrawString("Regression Lines for ANCOVA model", dFont, dBlack, 40, 10, dFormat)
    End Sub
End Module
