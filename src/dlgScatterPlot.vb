''' <summary>
''' Builds scatter plots of grouped data, either of groups 1 and 2 or of every pair of groups, as
''' text added to sDocu and, if chosen, as a bitmap on frmGraph. OK_Button_Click runs everything in
''' order: readValues may replace the ranges of groups 1 and 2, and startScatterPlots writes one
''' text plot per ordered pair of distinct groups. When graphics are on, a graphReady method then
''' creates a fresh shared bitmap b and Graphics g before the matching draw method paints into them.
''' The radio buttons and check box only set the isTwo, isAll and bGraphicMode flags that these
''' methods read. Data, ranges and names come from dData, dMin, dMax, sGroupName, iElement, iGroupSu
''' and iLess.
''' </summary>
Public Class dlgScatterPlot
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The radio handlers keep isTwo and isAll opposite, and bGraphicMode follows CheckBoxGraphic.
    ''' </summary>
    Private isTwo, isAll, bGraphicMode As Boolean
    Private kBlack As New Pen(Color.Black, 1)
    Private kBlue As New Pen(Color.Blue, 1)
    Private kRed As New Pen(Color.Red, 1)
    Private kPink As New Pen(Color.Pink, 1)
    Private kGreen As New Pen(Color.Green, 1)
    Private dFont As New Font("Courier New", 10)
    Private dBlack As New SolidBrush(Color.Black)
    Private dBlue As New SolidBrush(Color.Blue)
    Private dRed As New SolidBrush(Color.Red)
    Private dPink As New SolidBrush(Color.Pink)
    Private dGreen As New SolidBrush(Color.Green)
    ''' <summary>
    ''' All DrawString calls share dFormat, so graphScatterPlot must set its flags back after
    ''' writing the vertical label.
    ''' </summary>
    Private dFormat As New StringFormat

    Private Sub dlgScatterPlot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me
            ' The offsets use only frmMain's size, not its position on screen.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With
        ' If this changes the state, RadioButtonTwo_CheckedChanged runs and fills the range boxes
        ' from groups 1 and 2.
        RadioButtonTwo.Checked = True
        isTwo = True
        isAll = False
        CheckBoxGraphic.Checked = False
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' readValues must run before any plotting so that the text plots and the graphic plots use
        ' the same ranges.
        readValues()
        startScatterPlots()
        If (bGraphicMode) Then
            frmGraph.Show()
            If (isTwo) Then
                graphReady()
                graphScatterPlot()
            Else
                graphReadyAll()
                graphScatterPlotsAll()
            End If
        End If
        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()
    End Sub

    Private Sub RadioButtonTwo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonTwo.CheckedChanged
        If (RadioButtonTwo.Checked) Then
            isTwo = True
            isAll = False
            txtXmin.Text = wDD(dMin(1))
            txtXmax.Text = wDD(dMax(1))
            txtYmin.Text = wDD(dMin(2))
            txtYmax.Text = wDD(dMax(2))
        Else
            isTwo = False
            isAll = True
            ' In all-pairs mode the boxes are blank, and readValues does not read them.
            txtXmin.Text = ""
            txtXmax.Text = ""
            txtYmin.Text = ""
            txtYmax.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' When the user switches options, both radio handlers fire and leave the same state.
    ''' </summary>
    Private Sub RadioButtonAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAll.CheckedChanged
        If (RadioButtonAll.Checked) Then
            isAll = True
            isTwo = False
            txtXmin.Text = ""
            txtXmax.Text = ""
            txtYmin.Text = ""
            txtYmax.Text = ""
        Else
            isAll = False
            isTwo = True
            txtXmin.Text = wDD(dMin(1))
            txtXmax.Text = wDD(dMax(1))
            txtYmin.Text = wDD(dMin(2))
            txtYmax.Text = wDD(dMax(2))
        End If
    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If (CheckBoxGraphic.Checked) Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    ''' <summary>
    ''' The entered limits replace a group's range only when they enclose the current range, so a
    ''' range can only widen. Example: x data from 2 to 8 with 0 and 10 entered gives a range of 0
    ''' to 10, but 3 and 10 is rejected because 3 &gt; 2. X and Y are checked separately.
    ''' </summary>
    Private Sub readValues()
        Dim X1max, Xlmax, Y1max, Ylmax As Double
        Try
            ' In all-pairs mode the locals stay 0, and the checks below pass only if a range is
            ' already 0 to 0, so no range changes.
            If (isTwo) Then
                X1max = Val(numCP(txtXmin.Text))
                Xlmax = Val(numCP(txtXmax.Text))
                Y1max = Val(numCP(txtYmin.Text))
                Ylmax = Val(numCP(txtYmax.Text))
            End If
        Catch ex As Exception
            ' If reading throws, the current ranges are used, and these pass the checks unchanged.
            X1max = dMin(1)
            Xlmax = dMax(1)
            Y1max = dMin(2)
            Ylmax = dMax(2)
        End Try

        ' An empty Then branch means the entered x limits are discarded.
        If X1max > Xlmax Or X1max > dMin(1) Or Xlmax < dMax(1) Then

        Else
            dMin(1) = X1max
            dMax(1) = Xlmax
        End If

        If Y1max > Ylmax Or Y1max > dMin(2) Or Ylmax < dMax(2) Then
            Exit Sub
        Else
            dMin(2) = Y1max
            dMax(2) = Ylmax
        End If
    End Sub

    ''' <summary>
    ''' Both A vs B and B vs A are plotted, so 3 groups give 6 plots, and the diagonal is skipped.
    ''' </summary>
    Private Sub startScatterPlots()
        Dim iGrp1, iGrp2, T1 As Integer
        If (isTwo) Then
            T1 = 2
        Else
            T1 = iGroupSu
        End If
        For iGrp1 = 1 To T1
            For iGrp2 = 1 To T1
                If iGrp1 = iGrp2 Then
                Else
                    drawScatter(iGrp1, iGrp2)
                End If
            Next iGrp2
        Next iGrp1
    End Sub

    ''' <summary>
    ''' Counts points in a text grid of rows 0 to 24 (group n) by columns 0 to 60 (group m), then
    ''' adds the framed picture to sDocu.
    ''' </summary>
    Private Sub drawScatter(ByVal m As Integer, ByVal n As Integer)
        Dim sDraft As String = ""
        Dim dInterval1, dInterval2, dScale1, dScale2 As Double
        Dim i, k, temp As Integer
        Dim jLen
        Dim iCount1 As Integer = 24
        Dim iCount2 As Integer = 60
        Dim icount(iCount1, iCount2) As Long

        ' The i-th values of the two groups are paired, so the shorter group sets how many pairs
        ' are plotted.
        Dim iPairs As Long = iElement(m)
        If iElement(n) < iPairs Then
            iPairs = iElement(n)
        End If

        For i = 0 To iCount1
            For k = 0 To iCount2
                icount(i, k) = 0
            Next k
        Next i
        dInterval1 = dMax(m) - dMin(m)
        ' The column width is the range divided by 60, so dMax falls in column 60. Example: a
        ' range of 0 to 30 gives a width of 0.5, and 7.3 falls in column 14.
        dInterval2 = dInterval1 / iCount2
        dScale1 = dMax(n) - dMin(n)
        dScale2 = dScale1 / iCount1
        For i = 1 To iPairs
            If dInterval2 = 0 Then
                ' A zero range sends every point to the middle column, 30; rows use the middle
                ' row, 12, the same way.
                k = iCount2 / 2
            Else
                k = Int((dData(m, i) - dMin(m)) / dInterval2)
            End If
            If dScale2 = 0 Then
                temp = iCount1 / 2
            Else
                temp = Int((dData(n, i) - dMin(n)) / dScale2)
            End If
            ' If either index is past its last cell, the point is counted in the top-right cell
            ' (24, 60).
            If k > iCount2 Or temp > iCount1 Then
                k = iCount2
                temp = iCount1
            End If
            icount(temp, k) = icount(temp, k) + 1
        Next i
        ' The y name is written down the left margin and ends at the bottom row: row i takes
        ' character jLen - i. Only the first 24 characters are used.
        jLen = Len(sGroupName(n))
        If jLen > iCount1 Then jLen = iCount1
        Dim ytxt(iCount1) As String
        For i = 0 To iCount1
            If i < jLen Then
                ytxt(i) = Mid(sGroupName(n), jLen - i, 1)
            Else
                ytxt(i) = " "
            End If
        Next i
        sDraft = "SCATTER PLOT (" & sGroupName(m) & " vs. " & sGroupName(n) & ")" & vbNewLine & vbNewLine
        sDraft = sDraft & "     +--------------+--------------+--------------+--------------+ " & vbNewLine
        For temp = iCount1 To 0 Step -1
            sDraft = sDraft & "  " & ytxt(temp)
            ' Rows that are multiples of 6 (0, 6, 12, 18, 24) get a '+' tick and a y label of dMin
            ' + dScale2*6*(row/6). Example: a range of 0 to 24 labels row 12 as 12.
            If Int(temp / 6) = temp / 6 Then
                sDraft = sDraft & " +"
            Else
                sDraft = sDraft & " |"
            End If
            For k = 0 To iCount2
                ' Each cell shows a space for no points, a digit for 1 to 9 points, or '*' above
                ' 9.
                If icount(temp, k) = 0 Then
                    sDraft = sDraft & " "
                ElseIf icount(temp, k) > 9 Then
                    sDraft = sDraft & "*"
                Else
                    sDraft = sDraft & icount(temp, k)
                End If
            Next k
            If Int(temp / 6) = temp / 6 Then
                Dim idraft As Integer = Int(temp / 6)
                sDraft = sDraft & "+ " & writeDFL(dMin(n) + dScale2 * 6 * idraft) & vbNewLine
            Else
                sDraft = sDraft & "|" & vbNewLine
            End If
        Next temp

        sDraft = sDraft & "     +--------------+--------------+--------------+--------------+ " & vbNewLine
        sDraft = sDraft & "     "
        ' The five x labels sit under the '+' marks at columns 0, 15, 30, 45 and 60.
        For i = 0 To 4
            sDraft = sDraft & writeDAL(15, dMin(m) + dInterval2 * 15 * i)
        Next i
        sDraft = sDraft & vbNewLine
        sDraft = sDraft & "     " & sGroupName(m) & vbNewLine
        sDraft = sDraft & vbNewLine
        sDraft = sDraft & "  " & iPairs & " pairs of data are plotted." & vbNewLine
        ' The search covers the whole draft, including the title and group names.
        If InStr(sDraft, "*") > 0 Then
            sDraft = sDraft & "  * represents more than 9 pairs of data." & vbNewLine
        End If
        sDraft = sDraft & vbNewLine
        sDraft = sDraft & vbNewLine
        sDocu = sDocu & sDraft
    End Sub

    ''' <summary>
    ''' Disposes the old g and b and makes a white bitmap as wide as the screen and 1000 pixels
    ''' tall. It must run before graphScatterPlot.
    ''' </summary>
    Private Sub graphReady()
        frmGraph.PictureBox1.Width = Screen.PrimaryScreen.Bounds.Width
        frmGraph.PictureBox1.Height = 1000
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)
    End Sub

    Private Sub graphScatterPlot()
        g.DrawString("SCATTER PLOT", dFont, dBlack, 40, 10, dFormat)
        Dim dInterval, dScale, xTemp, yTemp, dValue As Double
        Dim i, rLeft, rTop, xSize, ySize, X, Y, rBox As Integer

        rLeft = 80
        rTop = 50
        xSize = 360
        ySize = 360
        ' The frame is 10 pixels larger than the 360 by 360 plotting area on each side.
        g.DrawRectangle(kBlack, rLeft - 10, rTop - 10, xSize + 20, ySize + 20)
        ' From here rBox and ySize hold a quarter of the side (90) for the five tick positions,
        ' and ySize*4 is the full height.
        rBox = xSize / 4
        ySize = ySize / 4
        For i = 0 To 4
            g.DrawLine(kBlack, rLeft + i * rBox, rTop - 15, rLeft + i * rBox, rTop - 5)
            g.DrawLine(kBlack, rLeft + i * rBox, rTop + ySize * 4 + 5, rLeft + i * rBox, rTop + ySize * 4 + 15)
            g.DrawLine(kBlack, rLeft - 15, rTop + i * ySize, rLeft - 5, rTop + i * ySize)
            g.DrawLine(kBlack, rLeft + xSize + 5, rTop + i * ySize, rLeft + xSize + 15, rTop + i * ySize)
        Next i
        g.DrawString(sGroupName(1), dFont, dBlack, rLeft + 0 * rBox - 8, rTop + ySize * 4 + 30, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(sGroupName(2), dFont, dBlack, rLeft - 35, rTop + 0 * ySize - 8, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl

        dInterval = dMax(1) - dMin(1)
        dScale = dMax(2) - dMin(2)
        For i = 1 To iLess
            If dInterval = 0 Then
                X = xSize / 2
            Else
                ' Example: with a range of 0 to 10, the value 2.5 maps to X = 90. Points outside
                ' the range are clamped to the frame edge.
                X = (dData(1, i) - dMin(1)) / dInterval * xSize
            End If
            If X < 0 Then X = 0
            If X > xSize Then X = xSize
            If dScale = 0 Then
                Y = ySize * 2
            Else
                ' Y is inverted so that larger values plot higher, with dMax at the top (0).
                Y = ySize * 4 - CInt((dData(2, i) - dMin(2)) / dScale * ySize * 4)
            End If
            If Y < 0 Then Y = 0
            If Y > ySize * 4 Then Y = ySize * 4
            g.DrawEllipse(kBlack, rLeft + X - 3, rTop + Y - 3, 6, 6)
        Next i

        xTemp = dMax(1) - dMin(1)
        yTemp = dMax(2) - dMin(2)

        For i = 0 To 4
            dValue = dMin(1) + xTemp * i / 4
            g.DrawString(writeDAL(15, dValue), dFont, dBlack, rLeft + i * rBox - 8, rTop + ySize * 4 + 18, dFormat)
            ' The right-side labels run from dMax at the top (i = 0) down to dMin at the bottom.
            dValue = dMin(2) + yTemp * (4 - i) / 4
            g.DrawString(writeDFL(dValue), dFont, dBlack, rLeft + xSize + 16, rTop + i * ySize - 8, dFormat)
        Next i
    End Sub

    Private Sub graphReadyAll()
        ' Leaves a 40-pixel margin plus one 100-pixel cell per group. Example: 4 groups give 500
        ' by 500.
        frmGraph.PictureBox1.Width = (iGroupSu + 1) * 100
        frmGraph.PictureBox1.Height = (iGroupSu + 1) * 100
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)
        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)
    End Sub

    ''' <summary>
    ''' Draws an iGroupSu by iGroupSu grid of 100-pixel cells. Row j supplies y values, column k
    ''' supplies x values, and the diagonal cells hold group names.
    ''' </summary>
    Private Sub graphScatterPlotsAll()
        Dim dX, dY As Double
        Dim i, k As Integer
        Dim j, rLeft, rTop, xSize, ySize, xTemp, yTemp, yCenter, rBox, X, xInex, xExex, yInex, yExex, Y As Integer

        rLeft = 40
        rTop = 40
        rBox = 100
        xExex = rLeft + iGroupSu * rBox
        yExex = rTop + iGroupSu * rBox
        For i = 0 To iGroupSu
            X = rLeft + i * rBox
            Y = rTop
            g.DrawLine(kBlack, X, Y, X, yExex)
        Next i

        For i = 0 To iGroupSu
            X = rLeft
            Y = rTop + i * rBox
            g.DrawLine(kBlack, X, Y, xExex, Y)
        Next i

        For j = 1 To iGroupSu
            X = rLeft + (j - 1) * rBox + 40
            Y = rTop + (j - 1) * rBox + 45
            g.DrawString(sGroupName(j), dFont, dBlack, X - 30, Y, dFormat)
        Next j
        g.DrawString("SCATTER PLOT MATRIX", dFont, dBlack, rLeft, rTop - 20, dFormat)

        For j = 1 To iGroupSu
            For k = 1 To iGroupSu
                If j = k Then
                Else
                    ' Each cell is inset 5 pixels on every side, leaving a plotting area of 90 by
                    ' 90.
                    xInex = rLeft + (k - 1) * rBox + 5
                    xExex = xInex + rBox - 10
                    xSize = xExex - xInex
                    yInex = rTop + (j - 1) * rBox + 5
                    yExex = yInex + rBox - 10
                    ySize = yExex - yInex
                    yCenter = (yInex + yExex) / 2

                    For i = 1 To iLess
                        ' A group whose values are all equal is plotted at the middle of the cell.
                        If dMax(j) = dMin(j) Then
                            dY = 0.5
                        Else
                            dY = (dData(j, i) - dMin(j)) / (dMax(j) - dMin(j))
                        End If

                        If dMax(k) = dMin(k) Then
                            dX = 0.5
                        Else
                            dX = (dData(k, i) - dMin(k)) / (dMax(k) - dMin(k))
                        End If

                        xTemp = xInex + CInt(xSize * dX)
                        ' Reflects the point about the cell's centre, so this is about yExex -
                        ' ySize*dY, with larger values higher.
                        yTemp = 2 * yCenter - (yInex + CInt(ySize * dY))
                        g.DrawEllipse(kBlack, xTemp - 2, yTemp - 2, 4, 4)
                    Next i
                End If
            Next k
        Next j

    End Sub

End Class
