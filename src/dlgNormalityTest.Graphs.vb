' Draws four normality diagnostics for group z-scores onto the shared Graphics object g, and
' writes one text chart into the report string sDocu. The four drawings are a histogram with a
' normal density curve, a Q-Q plot, a P-P plot and a Kolmogorov-Smirnov CDF chart, each placed at
' a fixed vertical offset (0, 350, 850 and 1400) so they stack on one tall page. Everything reads
' form-level state: dSortedZscore, dTheoryZscore, iElement, iLess, iN1, iDmaxX, iLeftOrRight,
' dDmax, and the shared pens, font and format. graphPPplot plots dCDFzScore and dCDFTheory, which
' makePPplot fills, so makePPplot should run first for that plot to show current data.
Option Strict Off
Option Explicit On

Partial Public Class dlgNormalityTest
	Inherits System.Windows.Forms.Form
    ' these pens are for drawing lines
	
	Private Sub graphHistogram()
		
		' Sorts z-scores into 17 half-unit bins covering -4 to 4, scales the tallest bar to 200
		' px, and overlays a dotted standard normal density curve.
		Dim kLayer As Integer
		Dim bTheory, bTheoryHeight As Double
		Dim iHeight, iBar() As Integer
		Dim iHalfIntervalWidth As Integer
		Dim iEachBarHeight As Integer
		Dim iInterval As Integer 'the horizontal width of the graph
		Dim iOriginX, iOriginY As Integer 'the original position of the graph
		Dim iVerriX As Integer 'the horizontal position of the ticky mark
		Dim iVerriY As Integer 'the vertical position of the ticky mark
		Dim iBarTop As Integer
		Dim iDotY As Integer

        iOriginX = 40
        iOriginY = 0
        iInterval = 520
        iEachBarHeight = 200

        iVerriX = iOriginX
        ' Baseline y is 0 + 200 + 60 = 260; bars rise from it and tick labels hang below it.
        iVerriY = iOriginY + iEachBarHeight + 60
        g.DrawString("HISTOGRAM OF THE Z-VALUES (" & sGroupName(1) & ")", dFont, dColor, iOriginX, iOriginY + 10, dFormat)
        g.DrawLine(kBlack, iVerriX, iVerriY, iVerriX + iInterval, iVerriY)

		For kLayer = 0 To 8
            ' Ticks sit 60 px apart starting at x = 60, labelled -4 to 4, so one z unit spans 60
            ' px and z = 0 falls at x = 300.
            iVerriX = iOriginX + 20 + kLayer * 3 * 20
			g.DrawLine(kBlack, iVerriX, iVerriY, iVerriX, iVerriY - 5)
            g.DrawString(CStr(kLayer - 4), dFont, dColor, CSng(iVerriX - 5), CSng(iVerriY + 5), dFormat)
		Next kLayer
		
		ReDim iBar(16)
		For kLayer = 0 To 16
			iBar(kLayer) = 0
		Next kLayer
		
		For kLayer = 1 To iLess
            ' Bin index is twice the z-score shifted by 4, rounded by CInt; for example z = 1.3
            ' gives 10.6, which becomes bin 11, and z = 0 gives bin 8. Only the first iLess sorted
            ' values are counted.
            iHeight = CInt(2 * (dSortedZscore(kLayer) + 4))
            ' Values beyond about ±4 are clamped into the end bins rather than dropped.
            If iHeight < 0 Then iHeight = 0
            If iHeight > 16 Then iHeight = 16
            iBar(iHeight) = iBar(iHeight) + 1
        Next kLayer
		
		' Despite its name, this ends up holding the largest bin count, which is used to normalise
		' the bar heights.
		iHalfIntervalWidth = 0
		For kLayer = 0 To 16
			If iBar(kLayer) > iHalfIntervalWidth Then iHalfIntervalWidth = iBar(kLayer)
		Next kLayer
		
		For kLayer = 0 To 16
			' Scales each count against the maximum; with a maximum of 12, a count of 3 becomes
			' 3/12 × 200 = 50 px.
			iBar(kLayer) = iBar(kLayer) / iHalfIntervalWidth * iEachBarHeight
		Next kLayer
		
		For kLayer = 0 To 16
			' Bar k starts at x = 45 + 30k and is 30 px wide, so its centre 60 + 30k lines up with
			' the tick for z = (k − 8)/2; for example, bar 8 spans 285 to 315 around the z = 0
			' tick.
			iVerriX = iOriginX + 3 * 1.66666666666667 + kLayer * 3 * 10
			iBarTop = iVerriY - iBar(kLayer)
			g.DrawRectangle(kBlack, iVerriX, iBarTop, 30, iBar(kLayer))
        Next kLayer
		
		For kLayer = 0 To iInterval - 10
			iVerriX = iOriginX + kLayer
			' Maps 511 pixel columns onto z from -4.25 to 4.25, which is 510/8.5 = 60 px per unit,
			' matching the tick spacing.
			bTheory = 8.5 / (iInterval - 10) * kLayer - 4.25
			bTheoryHeight = (1 / Math.Sqrt(6.283185307179586) * Math.Pow(2.718281828459045, -1 * bTheory ^ 2 / 2))
			' Density × 500 puts the curve's peak (about 0.399) near 199 px, close to the 200 px
			' tallest bar. It is a visual overlay, not a scaled expected count.
			iDotY = CInt(bTheoryHeight * 2.5 * iEachBarHeight)
			iDotY = iVerriY - iDotY
            g.FillEllipse(System.Drawing.Brushes.Blue, iVerriX - 2, iDotY - 2, 3, 3)
        Next kLayer
	End Sub
	
	''' <summary>
	''' Draws a Q-Q plot in a 370 px square at y = 380, with sorted z-scores across and theoretical
	''' z-scores upward, both spanning -4 to 4 (45 px per unit), plus the identity line.
	''' </summary>
	Private Sub graphQQplot()
		Dim dXper1000, dXtheor1000, dYper1000 As Double
        Dim iOriginX, iOriginY As Integer
        Dim dBoxX, dBoxY, dMaxX, dMaxY As Integer
		Dim iLayer As Integer
		Dim iDotX, iDotY As Integer
		Dim iLeftX, iRightX, iTopY, iBottomY As Integer
		Dim iSizeOfSquare, iMargin As Integer
		Dim iOutside As Integer
		
		iMargin = 40
		iOriginX = iMargin
		iOriginY = 350
        iSizeOfSquare = 350 + 10
		dBoxX = iOriginX + 10
		dBoxY = iOriginY + 30
		dMaxY = dBoxY + 5
		dMaxX = dBoxX + 5
		g.DrawString("Q-Q PLOT (" & sGroupName(1) & ")", dFont, dColor, iMargin + 5, iOriginY + 5, dFormat)
		'Draw a square
        g.DrawRectangle(kBlack, CInt(dBoxX), CInt(dBoxY), iSizeOfSquare + 10, iSizeOfSquare + 10)
        ' Five ticks, 90 px apart, go on each side. The left labels run 4, 2, 0, -2, -4 downward,
        ' and the bottom labels run -4 to 4.
        For iLayer = 0 To 4
            iLeftX = CInt(dBoxX - 3)
            iTopY = CInt(dBoxY + 5 + iLayer * iSizeOfSquare / 4)
            g.DrawLine(kBlack, iLeftX, iTopY, iLeftX + 6, iTopY)
            g.DrawLine(kBlack, iLeftX + 10 + iSizeOfSquare, iTopY, iLeftX + 16 + iSizeOfSquare, iTopY)
            ' Negative labels are shifted further left to make room for the minus sign.
            If iLayer < 3 Then
                g.DrawString(CStr(4 - 2 * iLayer), dFont, dColor, CSng(iLeftX - 11), CSng(iTopY - 7), dFormat)
            Else
                g.DrawString(CStr(4 - 2 * iLayer), dFont, dColor, CSng(iLeftX - 20), CSng(iTopY - 7), dFormat)
            End If
            iLeftX = CInt(dBoxX + 5 + iLayer * iSizeOfSquare / 4)
            iTopY = CInt(dBoxY - 3)
            g.DrawLine(kBlack, iLeftX, iTopY, iLeftX, iTopY + 6)
            g.DrawLine(kBlack, iLeftX, iTopY + 10 + iSizeOfSquare, iLeftX, iTopY + 16 + iSizeOfSquare)
            g.DrawString(CStr(2 * iLayer - 4), dFont, dColor, CSng(iLeftX - 5), CSng(iTopY + 20 + iSizeOfSquare))
        Next iLayer

        ' dFormat is shared, so the flag is restored right after the vertical caption; otherwise
        ' later strings would also draw vertically.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
		g.DrawString("Normal Theoretical Quantiles", dFont, dColor, dBoxX - 35, dBoxY + 5, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        g.DrawString("Normal Data Quantiles", dFont, dColor, dBoxX + 5, dBoxY + iSizeOfSquare + 35, dFormat)
		' 8 z-units over 360 px gives 45 px per unit; for example, z = 2 lands 90 px from the
		' centre.
		dYper1000 = 8 / iSizeOfSquare
		dXper1000 = 8 / iSizeOfSquare
		iOutside = 0
        For iLayer = 1 To CInt(iElement(1))
            dXtheor1000 = dSortedZscore(iLayer) / dYper1000
            ' Only the data z-score is range-checked. Points more than 180 px (4 units) from the
            ' centre are counted, not drawn, and the count is reported below the plot.
            If dXtheor1000 < CDbl(-1 * iSizeOfSquare) / 2 Or dXtheor1000 > iSizeOfSquare / 2 Then
                iOutside = iOutside + 1
            Else
                iDotX = CInt(dMaxX + iSizeOfSquare / 2 + CInt(dXtheor1000))
                iDotY = CInt(dMaxY + iSizeOfSquare / 2 - CInt(dTheoryZscore(iLayer) / dXper1000))
                g.DrawEllipse(kBlack, iDotX - 2, iDotY - 2, 5, 5)
            End If
        Next iLayer

        ' Reference diagonal from (-4, -4) at bottom-left to (4, 4) at top-right; normal data
        ' falls along it.
        g.DrawLine(kBlack, dMaxX, dMaxY + iSizeOfSquare, dMaxX + iSizeOfSquare, dMaxY)

        g.DrawString("Number of extreme value not appeared: " & iOutside, dFont, dColor, CSng(dBoxX), CSng(dBoxY + iSizeOfSquare + 50), dFormat)

    End Sub
	
	''' <summary>
	''' Builds a text P-P plot for group iGr as a 25-row by 61-column character grid, appended to
	''' sDocu. It also stores the cumulative probabilities of the observed and theoretical z-scores
	''' in dCDFzScore and dCDFTheory.
	''' </summary>
	Private Sub makePPplot(ByVal iGr As Integer)
		Dim sEXPforParsing, SCUMULexp(), SCUMULprob(,) As String
		Dim dXper2400, dYper2400 As Double
		Dim AUDZ(), dXexp() As Double
        Dim iLayer, kLayer As Integer
        Dim iPlotX, iPlotY As Integer
		sEXPforParsing = "      E CUMUL PROB       "
		
		ReDim SCUMULexp(24)
		ReDim SCUMULprob(24, 60)
		ReDim AUDZ(4)
		ReDim dXexp(4)
		
		For iLayer = 0 To 24
			' Row iLayer takes character 25 − iLayer, so printing rows from 24 down to 0 spells
			' the caption top to bottom down the left margin.
			SCUMULexp(iLayer) = Mid(sEXPforParsing, 24 - iLayer + 1, 1)
		Next iLayer
		For iLayer = 1 To CInt(iElement(iGr))
			dCDFzScore(iLayer) = findLeftFromZ(dSortedZscore(iLayer))
			dCDFTheory(iLayer) = findLeftFromZ(dTheoryZscore(iLayer))
		Next iLayer
		
		' Each column covers 1/60 of probability and each row 1/24, so 0.5 maps to column 30 and
		' row 12.
		dXper2400 = 1 / 60
		dYper2400 = 1 / 24
		
		
        For iLayer = 0 To 24
            For kLayer = 0 To 60
                SCUMULprob(iLayer, kLayer) = "0"
            Next kLayer
        Next iLayer
		
        For iLayer = 1 To CInt(iElement(iGr))
            iPlotX = CInt(dCDFzScore(iLayer) / dXper2400)
            iPlotY = CInt(dCDFTheory(iLayer) / dYper2400)
            ' Counts are kept as strings and incremented through CDbl and CStr; points whose
            ' rounded cell falls outside the grid are skipped.
            If iPlotX >= 0 And iPlotX <= 60 And iPlotY >= 0 And iPlotY <= 24 Then SCUMULprob(iPlotY, iPlotX) = CStr(CDbl(SCUMULprob(iPlotY, iPlotX)) + 1)
        Next iLayer
		
		' Axis labels for rows 0, 6, 12, 18 and 24, selected by iLayer \ 6, giving 0, 0.25, 0.5,
		' 0.75 and 1.
		AUDZ(0) = 0
		AUDZ(1) = 0.25
		AUDZ(2) = 0.5
		AUDZ(3) = 0.75
        AUDZ(4) = 1

        sDocu = sDocu & "  P-P PLOT " & vbNewLine & vbNewLine
        sDocu = sDocu & "            +--------------+--------------+--------------+--------------+ " & vbNewLine
		For iLayer = 24 To 0 Step -1
            sDocu = sDocu & "    " & SCUMULexp(iLayer)

            ' Labelled rows use "+" edges and unlabelled rows use "|".
            If iLayer Mod 6 = 0 Then
                sDocu = sDocu & modMyFunction.writeDoubleRight(6, 2, AUDZ(iLayer \ 6)) & "+"
            Else
                sDocu = sDocu & "      |"
            End If

			iPlotX = Int(iLayer * 60 / 24)
			For kLayer = 0 To 60
				' Counts above 9 show as "*" to keep one character per cell, and counts 1 to 9
				' show as the digit.
				If CDbl(SCUMULprob(iLayer, kLayer)) > 9 Then
                    sDocu = sDocu & "*"
                ElseIf CDbl(SCUMULprob(iLayer, kLayer)) = 0 Then
                    ' An empty cell gets "/" where row/column equals exactly 24/60, for example
                    ' (2, 5) or (12, 30), which traces the diagonal every fifth column. Column 0
                    ' gives an infinite or NaN ratio, so it stays blank.
                    If (iLayer / kLayer) = 0.4 Then
                        sDocu = sDocu & "/"
                    Else
                        sDocu = sDocu & " "
                    End If
                Else
                    sDocu = sDocu & SCUMULprob(iLayer, kLayer)
                End If
			Next kLayer

            If (iLayer Mod 6) = 0 Then
                sDocu = sDocu & "+ "
            Else
                sDocu = sDocu & "| "
            End If

            sDocu = sDocu & vbNewLine
		Next iLayer
        sDocu = sDocu & "            +--------------+--------------+--------------+--------------+ " & vbNewLine
		
		dXexp(0) = 0
		dXexp(1) = 0.25
        dXexp(2) = 0.5
		dXexp(3) = 0.75
		dXexp(4) = 1

        sDocu = sDocu & "    "
		' Bottom scale 0 to 1 in quarter steps, spaced to sit under the grid's "+" frame marks.
		For iLayer = 0 To 4
            sDocu = sDocu & modMyFunction.writeDoubleRight(9, 2, dXexp(iLayer)) & "      "
		Next iLayer
        sDocu = sDocu & vbNewLine & vbNewLine
        sDocu = sDocu & "            OBSERVED CUMULATIVE PROBABILITY" & vbNewLine & vbNewLine
        sDocu = sDocu & "            (Numbers in the plot represent the frequency. " & vbNewLine
        sDocu = sDocu & "             * represent the frequency more than 9.)" & vbNewLine & vbNewLine
        sDocu = sDocu & "            (The linearity is the evidence that the measurements are normally distributed.)" & vbNewLine
        sDocu = sDocu & vbNewLine & vbNewLine
	End Sub
	''' <summary>
	''' Draws the graphical P-P plot at y = 850: observed cumulative probability across, expected
	''' cumulative probability upward, 360 px per unit, with an identity diagonal.
	''' </summary>
	Private Sub graphPPplot()
		Dim dXper2400, dYper2400 As Double
		Dim iLayer As Integer
		
		Dim dXtheor2400, dYtheor2400 As Double
        Dim iOriginX, iOriginY As Integer
        Dim dBoxX, dBoxY, dMaxX, dMaxY As Integer
		Dim iPlotX, iPlotY As Integer
		Dim iLeftX, iRightX, iTopY, iBottomY As Integer
		Dim iSizeOfSquare, iMargin As Integer
		iMargin = 40
		iOriginX = iMargin
		iOriginY = 850
        iSizeOfSquare = 360
		dBoxX = iOriginX + 10
		dBoxY = iOriginY + 30
		dMaxY = dBoxY + 5
		dMaxX = dBoxX + 5
        g.DrawString("P-P PLOT (" & sGroupName(1) & ")", dFont, dColor, iMargin, iOriginY + 5, dFormat)
        g.DrawRectangle(kBlack, CInt(dBoxX), CInt(dBoxY), iSizeOfSquare + 10, iSizeOfSquare + 10)
		
		' Six ticks, 72 px apart, per side. The left labels run from 1.00 at the top down to 0.00,
		' and the bottom labels run 0.00 to 1.00.
		For iLayer = 0 To 5
			iLeftX = CInt(dBoxX - 3)
			iTopY = CInt(dBoxY + 5 + iLayer * iSizeOfSquare / 5)
			g.DrawLine(kBlack, iLeftX, iTopY, iLeftX + 6, iTopY)
			g.DrawLine(kBlack, iLeftX + 10 + iSizeOfSquare, iTopY, iLeftX + 16 + iSizeOfSquare, iTopY)
            g.DrawString(wDD(1 - (iLayer / 5), 2), dFont, dColor, CSng(iLeftX - 27), CSng(iTopY - 7), dFormat)
            'Vertical axe
            iLeftX = CInt(dBoxX + 5 + iLayer * iSizeOfSquare / 5)
            iTopY = CInt(dBoxY - 3)
            g.DrawLine(kBlack, iLeftX, iTopY, iLeftX, iTopY + 6)
            g.DrawLine(kBlack, iLeftX, iTopY + 10 + iSizeOfSquare, iLeftX, iTopY + 16 + iSizeOfSquare)
            g.DrawString(wDD(iLayer / 5, 2), dFont, dColor, CSng(iLeftX - 5), CSng(iTopY + 20 + iSizeOfSquare))
        Next iLayer

        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
		g.DrawString("Expected Cumulative Probability", dFont, dColor, dBoxX - 50, dBoxY + 5, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
		g.DrawString("Observed Cumulative Probability", dFont, dColor, dBoxX + 5, dBoxY + iSizeOfSquare + 35, dFormat)
		
		' One pixel per 1/360 of probability, so 0.25 lands 90 px from the origin.
		dXper2400 = 1 / iSizeOfSquare
		dYper2400 = 1 / iSizeOfSquare
        ' Loops over group 1's count and plots whatever dCDFzScore and dCDFTheory hold. The y
        ' value is measured up from the bottom edge, and points are not clamped to the box.
        For iLayer = 1 To CInt(iElement(1))
            iPlotX = dMaxX + CInt(dCDFzScore(iLayer) / dXper2400)
            iPlotY = dMaxY + iSizeOfSquare - CInt(dCDFTheory(iLayer) / dYper2400)
            g.DrawEllipse(kBlack, iPlotX - 2, iPlotY - 2, 5, 5)
        Next iLayer
        g.DrawLine(kBlack, dMaxX, dMaxY + iSizeOfSquare, dMaxX + iSizeOfSquare, dMaxY)
	End Sub
	
	''' <summary>
	''' Draws the Kolmogorov-Smirnov chart at y = 1400: the normal CDF as a blue curve, the sample's
	''' step CDF in red, and a black segment marking Dmax.
	''' </summary>
	Private Sub graphCDFwithNormal()
		Dim dMargin As Double
		Dim dCda, dZcon, dSmax, dZmin, dZmax As Double
		Dim iLayer As Integer
		Dim iZ, iSmax, kLayer As Integer
		Dim iLeftY, iLeftX, iRightY, iRightX, iHor, iVer, iResult As Integer
		Dim iTick As Integer
		Dim iOriginY, iOriginX As Integer
        Dim iInterval As Integer
		Dim iHeight As Integer
        Dim iZcaseMax As Integer
        Dim iR() As Integer
		
		iOriginX = 40
		iOriginY = 1400
		iInterval = 360
		iHeight = 360
		
		g.DrawString("KOLMOGOROV-SMIRNOV NORMALITY TEST (D)", dFont, dBlack, iOriginX, iOriginY - 45, dFormat)
        g.DrawString("(Cumulative Distribution Function)", dFont, dBlack, iOriginX, iOriginY - 30, dFormat)
        g.DrawRectangle(kBlack, iOriginX - 10, iOriginY - 10, iInterval + 20, iHeight + 20)
		g.DrawLine(kRed, iOriginX + 20, iOriginY + iHeight + 45, iOriginX + 40, iOriginY + iHeight + 45)
        g.DrawString(sGroupName(1) & " CDF", dFont, dBlack, iOriginX + 50, iOriginY + iHeight + 35, dFormat)
		g.DrawLine(jBlue, iOriginX + 20, iOriginY + iHeight + 60, iOriginX + 40, iOriginY + iHeight + 60)
        g.DrawString("Normal CDF", dFont, dBlack, iOriginX + 50, iOriginY + iHeight + 50, dFormat)
		' Eleven vertical ticks, 36 px apart, on both sides, and nine bottom ticks, 45 px apart,
		' one per z unit.
		For iLayer = 0 To 10
			iTick = iOriginY + iLayer * iHeight / 10
			g.DrawLine(kBlack, iOriginX - 10, iTick, iOriginX - 5, iTick)
			g.DrawLine(kBlack, iOriginX + iInterval + 5, iTick, iOriginX + iInterval + 10, iTick)
		Next iLayer
		For iLayer = 0 To 8
			iTick = iOriginX + iLayer * iInterval / 8
            g.DrawLine(kBlack, iTick, iOriginY + iHeight + 5, iTick, iOriginY + iHeight + 8)
        Next iLayer

        ' Right-hand labels 0.0 to 1.0 in steps of 0.2, drawn from the bottom up.
        For iLayer = 0 To 10 Step 2
            iTick = iOriginY + iHeight - iLayer * iHeight / 10
            g.DrawString(wDD(iLayer / 10, 2), dFont, dBlack, CSng(iOriginX + iInterval + 15), CSng(iTick - 5))
        Next iLayer

        dZmin = -4
        dZmax = 4
        iTick = CInt(iOriginX + 0 * iInterval / 10)
        g.DrawString(wDD(dZmin, 2), dFont, dBlack, CSng(iTick - 10), CSng(iOriginY + iHeight + 15), dFormat)
		iTick = CInt(iOriginX + 5 * iInterval / 10)
        g.DrawString(wDD((dZmin + dZmax) / 2, 2), dFont, dBlack, CSng(iTick - 6), CSng(iOriginY + iHeight + 15), dFormat)
		iTick = CInt(iOriginX + 10 * iInterval / 10)
        g.DrawString(wDD(dZmax, 2), dFont, dBlack, CSng(iTick - 6), CSng(iOriginY + iHeight + 15), dFormat)

	
		dZcon = -4
		dCda = 0
		
		iZcaseMax = 0
		' In this method the ...Y variables hold x pixels and the ...X variables hold y pixels.
		iLeftY = iOriginX
		iLeftX = iOriginY + iHeight
		' iR keeps the curve's y pixel for each of the 361 columns, so the Dmax marker can reach
		' the normal curve at the same x.
		ReDim iR(iInterval)
        For iZ = 0 To iInterval
            ' Column iZ maps to z = 8·iZ/360 − 4; for example, iZ = 180 gives z = 0.
            dZcon = 8 * iZ / iInterval - 4
            dCda = findLeftFromZ(dZcon)
            iZcaseMax = CInt(dCda * iHeight)
            iRightY = iOriginX + iZ
            iRightX = iOriginY + iHeight - iZcaseMax
            iR(iZ) = iRightX
            g.DrawLine(jBlue, iRightY, iRightX, iLeftY, iLeftX)
            iLeftY = iRightY
            iLeftX = iRightX
        Next iZ

        iRightY = iOriginX
        iRightX = iOriginY + iHeight

        ' Each sorted value draws a horizontal run at the previous step height to its own x, then
        ' a rise to iZ/iN1 of the height. For example, with iN1 = 20 and iZ = 5, the rise reaches
        ' 90 px; z = 1 lands at 225 px across.
        For iZ = 1 To iN1
            iHor = CInt((dSortedZscore(iZ) - dZmin) / (dZmax - dZmin) * iInterval)
            If iHor < 0 Then iHor = 0
            If iHor > iInterval Then iHor = iInterval
            iHor = iHor + iOriginX
			
            iVer = CInt(iHeight * iZ / iN1)
            If iVer < 0 Then iVer = 0
            If iVer > iHeight Then iVer = iHeight
            iVer = iOriginY + iHeight - iVer
            ' now we deal with a vertical line
            g.DrawLine(kRed, iRightY, iRightX, iHor, iRightX)
            g.DrawLine(kRed, iHor, iRightX, iHor, iVer)
            ' The Dmax step is the one before point iZ. iLeftOrRight chooses whether the gap is
            ' measured at the start of the horizontal run (previous x) or at its end (current x),
            ' both at the previous step height. The label sits 10 px right, midway along the gap.
            If iDmaxX = (iZ - 1) Then
                If iLeftOrRight = 0 Then
                    g.DrawEllipse(kBlack, iRightY - 2, iRightX - 2, 5, 5)
                    g.DrawEllipse(kBlack, iRightY - 2, iR(iRightY - iOriginX) - 2, 5, 5)
                    g.DrawLine(kBlack, iRightY, iRightX, iRightY, iR(iRightY - iOriginX))
                    iLeftY = iRightY + 10
                    iLeftX = (iRightX + iR(iRightY - iOriginX)) / 2
                    g.DrawString("Dmax = " & modMyFunction.wDD(dDmax, iDeci), dFont, dBlack, CSng(iLeftY), CSng(iLeftX), dFormat)
                Else
                    g.DrawEllipse(kBlack, iHor - 3, iRightX - 3, 5, 5)
                    g.DrawEllipse(kBlack, iHor - 3, iR(iHor - iOriginX) - 3, 5, 5)
                    g.DrawLine(kBlack, iHor, iRightX, iHor, iR(iHor - iOriginX))
                    iLeftY = iHor + 10
                    iLeftX = (iRightX + iR(iHor - iOriginX)) / 2
                    g.DrawString("Dmax = " & modMyFunction.wDD(dDmax, iDeci), dFont, dBlack, CSng(iLeftY), CSng(iLeftX), dFormat)
                End If
            End If
            iRightY = iHor
            iRightX = iVer
        Next iZ
        ' Closes the step curve from the last point to the top-right corner, where z = 4 and the
        ' cumulative value is 1.
        g.DrawLine(kRed, iHor, iVer, iOriginX + iInterval, iOriginY)

    End Sub
End Class
