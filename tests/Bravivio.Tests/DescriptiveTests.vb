''' <summary>The Data and Descriptive menus, driven through their dialogs.</summary>
Public Class DescriptiveTests

    ''' <summary>
    ''' Ten distinct values that sum to 782, so the mean is 78.2. Sorted they read 62 68 73 75 77 79
    ''' 81 85 88 94, which gives the median 78 and the Tukey hinges 73 and 85 asserted in
    ''' BasicStatistics.
    ''' </summary>
    Private Const A As String = "[A] = { 62 75 81 68 94 77 85 73 88 79 }"
    ''' <summary>
    ''' The second group B sums to 83, giving the mean 8.3 checked in MakeATableAndCountData. vbCrLf
    ''' puts each group on its own line, as several groups are written in the code window.
    ''' </summary>
    Private Const AB As String = A & vbCrLf & "[B] = { 3 5 6 9 10 13 14 17 2 4 }"

    ''' <summary>
    ''' The reports' widths and decimals follow the settings that the last session saved in
    ''' mylastset.ini; each test starts from those of a first start (readLastSet without a file).
    ''' </summary>
    Public Sub New()
        ' xUnit builds a new instance of the class for every test, so these globals are reset
        ' before each one. Expected strings such as 78.2, with a point rather than a comma, depend
        ' on isDecimalComma being False.
        Ui.Run(Sub()
                   isDecimalComma = False
                   bFreeDeci = True
                   iDeci = 2
                   iDeciP = 4
               End Sub)
    End Sub

    ''' <summary>The Results window, with its lines joined by vbLf.</summary>
    Private Shared Function R() As String
        ' Dropping every CR lets the expected text use vbLf alone, whether the window stores CRLF
        ' or LF line ends.
        Return Ui.Results().Replace(vbCr, "")
    End Function

    ''' <summary>Empties the graph window, so a later drawing can only come from the job under test.</summary>
    Private Shared Sub ClearGraph()
        ' Without this, a bitmap left over from an earlier test would make Drawn return True even
        ' if the job under test drew nothing.
        Ui.Run(Sub() Ui.Forms.frmGraph.PictureBox1.Image = Nothing)
    End Sub

    ''' <summary>True if the graph window shows a bitmap with a pixel that is not white in rows y0 to y1.</summary>
    Private Shared Function Drawn(Optional ByVal y0 As Integer = 0, Optional ByVal y1 As Integer = 999) As Boolean
        ' Returns at the first non-white pixel, so a blank or missing bitmap costs a full scan or
        ' nothing. ToArgb compares alpha too, so a transparent pixel counts as drawn.
        Return Ui.Run(Function()
                          Dim bmp As System.Drawing.Bitmap = TryCast(Ui.Forms.frmGraph.PictureBox1.Image, System.Drawing.Bitmap)
                          If bmp Is Nothing Then Return False
                          ' Clamping to Height - 1 keeps GetPixel inside the bitmap. If y0 is
                          ' already past the last row, the loop does not run and the result is
                          ' False.
                          For y As Integer = y0 To Math.Min(y1, bmp.Height - 1)
                              For x As Integer = 0 To bmp.Width - 1
                                  If bmp.GetPixel(x, y).ToArgb() <> System.Drawing.Color.White.ToArgb() Then Return True
                              Next
                          Next
                          Return False
                      End Function)
    End Function

    <Fact>
    Public Sub RearrangeDataSortedReversedThreeInALine()
        ' Ui.Menu is given the data text and the menu item. The dialog it opens is then filled and
        ' confirmed inside Ui.Run, as in every dialog test here.
        Ui.Menu(A, Function(m) m.RearrangeDataToolStripMenuItem)
        Ui.Run(Sub()
                   With Ui.Forms.dlgRearrange
                       .txtHowManyDataInLine.Text = "3"
                       .txtDelimiter.Text = ","
                       .chkSort.Checked = True
                       .chkReverse.Checked = True
                       .OK_Button.PerformClick()
                   End With
               End Sub)
        ' Sorted and reversed, the values run 94 down to 62, three per line. Each full line ends
        ' with ", " before the break, and the lone last value 62 has no comma.
        Assert.Equal("[A] = { 94, 88, 85, " & vbLf & "81, 79, 77, " & vbLf & "75, 73, 68, " & vbLf & "62 }", R().Trim())
    End Sub

    <Fact>
    Public Sub SwitchRowsAndColumnsTakesWords()
        ' The words x, y and z are kept as they are rather than rejected. Two groups of three
        ' become three groups of two, named by position.
        Ui.Menu("[A] = { x y z }" & vbCrLf & "[B] = { 1 2 3 }", Function(m) m.SwitchRowsColsToolStripMenuItem)
        Dim s As String = R()
        Assert.Contains("[Group 1] = { x 1 }" & vbLf & "[Group 2] = { y 2 }" & vbLf & "[Group 3] = { z 3 }", s)
        ' Guards against an extra group built from the column count beyond the shortest group.
        Assert.DoesNotContain("[Group 4]", s)
    End Sub

    <Fact>
    Public Sub DivideRawDataIntoThreeSubgroups()
        Ui.Menu(A, Function(m) m.GroupingDataToolStripMenuItem)
        Ui.Run(Sub()
                   Ui.Forms.dlgGrouping.txtSubGroup.Text = "3"
                   Ui.Forms.dlgGrouping.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        ' Type A: blocks of Int(10 / 3) = 3 consecutive values; type B: value k to subgroup k Mod 3.
        Assert.Contains("TYPE A " & vbLf & "{ 62 75 81 }" & vbLf & "{ 68 94 77 }" & vbLf & "{ 85 73 88 }" & vbLf & "{ 79 }", s)
        ' Zero-based indexes 0, 3, 6 and 9 of A (62, 68, 85, 79) leave remainder 0. Indexes 1, 4,
        ' 7 go to the second subgroup and 2, 5, 8 to the third.
        Assert.Contains("TYPE B " & vbLf & "{ 62 68 85 79 }" & vbLf & "{ 75 94 73 }" & vbLf & "{ 81 77 88 }", s)
    End Sub

    <Fact>
    Public Sub DivideRawDataLaterGroupShorterThanTheSubgroups()
        ' A has ten values and B three, so the subgroup count must fit the shortest group.
        Ui.Menu("[A] = { 1 2 3 4 5 6 7 8 9 10 }" & vbCrLf & "[B] = { 20 30 40 }", Function(m) m.GroupingDataToolStripMenuItem)
        Ui.Run(Sub()
                   Ui.Forms.dlgGrouping.txtSubGroup.Text = "4"
                   Ui.Forms.dlgGrouping.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        ' B has only 3 values, so 4 subgroups fall back to 2 for every group.
        Assert.Contains("GROUPING INTO 2 SUBGROUPS", s)
        ' With 2 subgroups, type A cuts A into blocks of Int(10 / 2) = 5.
        Assert.Contains("GROUP 1, TYPE A " & vbLf & "{ 1 2 3 4 5 }" & vbLf & "{ 6 7 8 9 10 }", s)
        ' Type B deals B's indexes 0 and 2 (20, 40) to one subgroup and index 1 (30) to the other.
        Assert.Contains("GROUP 2, TYPE B " & vbLf & "{ 20 40 }" & vbLf & "{ 30 }", s)
    End Sub

    <Fact>
    Public Sub RandomSampleKeepsTheOriginalOrder()
        ' Mirrors A so that each sampled value can be mapped back to its position. A's values are
        ' all distinct, so Array.IndexOf finds exactly one place.
        Dim values As Integer() = {62, 75, 81, 68, 94, 77, 85, 73, 88, 79}
        Ui.Menu(A, Function(m) m.RandomSampleToolStripMenuItem)
        Ui.Run(Sub()
                   Ui.Forms.dlgRandomSample.txtHowManyData.Text = "4"
                   Ui.Forms.dlgRandomSample.chkSameOrder.Checked = True
                   Ui.Forms.dlgRandomSample.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        Assert.Contains("RANDOM SAMPLE FROM GROUP 1 (N = 4)", s)
        ' Takes the text between the first "{" and the first "}" of the report, the one sample
        ' group printed.
        Dim inner As String = s.Substring(s.IndexOf("{"c) + 1, s.IndexOf("}"c) - s.IndexOf("{"c) - 1)
        ' Splits on single spaces and converts with CInt. A value that is not in A gives position
        ' -1.
        Dim pos As Integer() = inner.Split(" "c).Select(Function(v) Array.IndexOf(values, CInt(v))).ToArray()
        ' Four distinct positions mean no value of A was drawn twice.
        Assert.Equal(4, pos.Distinct().Count())
        Assert.DoesNotContain(-1, pos)
        ' Positions already in ascending order show that the sample kept A's original order.
        Assert.Equal(pos.OrderBy(Function(p) p), pos)
    End Sub

    <Fact>
    Public Sub GenerateNewDataSetsAllKinds()
        ' Q holds -1, so its square root and natural log must print n/a while its cube root stays
        ' -1.
        Ui.Menu("[P] = { 1 4 8 }" & vbCrLf & "[Q] = { 2 3 -1 }", Function(m) m.NewDataFromTheOriginalDataToolStripMenuItem)
        Ui.Run(Sub()
                   With Ui.Forms.dlgGenerateNewDataSets
                       For Each c As CheckBox In {.CheckBoxCube, .CheckBoxProduct, .CheckBoxSquareRoot, .CheckBoxCubeRoot, .CheckBoxNaturalLog}
                           c.Checked = True
                       Next
                       .OK_Button.PerformClick()
                   End With
               End Sub)
        Dim s As String = R()
        ' numpy: P^2, Q^3, P*Q, sqrt, cbrt, log.
        For Each line As String In {"P ^ 2 = { 1 16 64 }", "Q ^ 3 = { 8 27 -1 }", "P * Q = { 2 12 -8 }",
                                    "P ^ 0.5 = { 1 2 2.828427 }", "Q ^ 0.5 = { 1.414214 1.732051 n/a }",
                                    "Q ^ (1/3) = { 1.259921 1.44225 -1 }", "Ln(P) = { 0 1.386294 2.079442 }",
                                    "Ln(Q) = { 0.693147 1.098612 n/a }"}
            ' Each expected line is matched as a substring, so the order of the sections is not
            ' checked. Numbers are rounded to six decimals with trailing zeros dropped, e.g. the
            ' cube root of 3, 1.4422495, prints as 1.44225.
            Assert.Contains(line, s)
        Next
    End Sub

    <Fact>
    Public Sub MakeATableAndCountData()
        Ui.Menu(AB, Function(m) m.MakeATableToolStripMenuItem)
        Dim s As String = R()
        ' Row 5 of the table pairs A's fifth value 94 with B's fifth value 10.
        Assert.Contains("     5          94          10", s)
        Assert.Contains("  Mean        78.2         8.3", s)
        ' Loading new data replaces A and B, so this report only reflects D.
        Ui.Menu("[D] = { 3 5 2 6 3 1 5 3 4 2 }", Function(m) m.CountDataToolStripMenuItem)
        s = R()
        ' Sorted 1 2 2 3 3 3 4 5 5 6: counts 1 2 3 1 2 1 of 10.
        Assert.Contains("     2    2      2" & vbLf & "     3    3      3" & vbLf & "     4    4      1", s)
        ' The last value row is followed by a dashed rule and the total count 10 of D.
        Assert.Contains("     6    6      1" & vbLf & "  -----------------" & vbLf & "                10", s)
    End Sub

    <Fact>
    Public Sub BasicStatistics()
        Ui.Menu(A, Function(m) m.BasicToolStripMenuItem)
        Dim s As String = R()
        ' numpy / scipy.stats: var(ddof=1), std(ddof=1), sem, Tukey hinges, skew, kurtosis (bias=False).
        For Each line As String In {"Sample variance = 805.6 / 9 = 89.511111", "Sample standard deviation = 89.511111^0.5 = 9.461031",
                                    "Standard error of the mean = 9.461031 / (10^0.5) = 2.991841", "Q1 (Tukey)  = 73",
                                    "Q2 (Median) = 78", "Q3 (Tukey)  = 85", "m3 = (Sum(X-Mean)^3) / N = -26.544",
                                    "Sample skewness (G1) = Sqrt(N(N-1))/(N-2) * g1 = -0.043533",
                                    "Kurtosis (a4) = m4 / m2 ^ 2 = 2.377243", "((N+1)*g2 + 6) = -0.13666"}
            ' The squared deviations from 78.2 sum to 805.6. The lower half 62 68 73 75 77 has
            ' median 73, and the upper half 79 81 85 88 94 has median 85.
            Assert.Contains(line, s)
        Next
    End Sub

    <Fact>
    Public Sub BasicStatisticsWithAMode()
        Ui.Menu("[A] = { 62 75 81 90 55 75 68 }", Function(m) m.BasicToolStripMenuItem)
        ' 75 is the only value that occurs twice. The trailing vbLf proves nothing else follows
        ' Mode on that line.
        Assert.Contains("    Mode = 75" & vbLf, R())
    End Sub

    <Fact>
    Public Sub DotPlotTextAndGraph()
        Ui.Menu(AB, Function(m) m.DotPlotToolStripMenuItem)
        ClearGraph()
        ' The dialog is confirmed with its default settings.
        Ui.Run(Sub() Ui.Forms.dlgDotPlot.OK_Button.PerformClick())
        Dim s As String = R()
        ' Axis labels at thirds of 62..94.
        Assert.Contains("          62       72.67       83.33          94", s)
        ' The labels step by (94 - 62) / 3 = 10.667. A plot is also printed for the second group.
        Assert.Contains("DOT PLOT FOR B", s)
        Assert.True(Drawn())
        ' All values equal: the graph's range is taken as 1 instead of dividing by zero.
        Ui.Menu("[E] = { 5 5 5 5 }", Function(m) m.DotPlotToolStripMenuItem)
        ClearGraph()
        Ui.Run(Sub() Ui.Forms.dlgDotPlot.OK_Button.PerformClick())
        Assert.Contains("DOT PLOT FOR E", R())
        Assert.True(Drawn())
    End Sub

    <Fact>
    Public Sub BoxAndWhiskersWithOutliers()
        ' C is built so that 1 and 200 lie beyond the fences while A has no outliers.
        Ui.Menu(A & vbCrLf & "[C] = { 1 50 51 52 53 54 55 56 57 200 }", Function(m) m.BoxandWhiskersToolStripMenuItem)
        ClearGraph()
        Ui.Run(Sub() Ui.Forms.dlgBoxAndWhiskers.OK_Button.PerformClick())
        Dim s As String = R()
        ' Tukey hinges of C: 51, 53.5, 56; fences 43.5 and 63.5.
        Assert.Contains("       1        62        73        78        85        94", s)
        ' Rows show minimum, Q1, median, Q3 and maximum. The minimum and maximum here are the
        ' outliers 1 and 200 themselves.
        Assert.Contains("       2         1        51      53.5        56       200", s)
        Assert.Contains("  C Outliers: 1 200 ", s)
        ' Two groups must leave drawing both in rows 0 to 999 and in rows 1000 to 1999, so the
        ' picture extends beyond row 1000.
        Assert.True(Drawn(0, 999))
        Assert.True(Drawn(1000, 1999))
        ' Columns 2 wide from 0: B's maximum 51 opens column 26, so its whisker runs from Q3 (15) to 26.
        Ui.Menu("[A] = { 0 24 48 72 96 }" & vbCrLf & "[B] = { 0 10 20 30 51 }", Function(m) m.BoxandWhiskersToolStripMenuItem)
        ' No ClearGraph here, because only the text plot is checked.
        Ui.Run(Sub() Ui.Forms.dlgBoxAndWhiskers.OK_Button.PerformClick())
        Assert.Contains("   |   |----|    |*   |----------|                         | B", R())
        ' All values equal: the graph is drawn, not ended by a division by zero.
        Ui.Menu("[E] = { 5 5 5 5 }", Function(m) m.BoxandWhiskersToolStripMenuItem)
        ClearGraph()
        Ui.Run(Sub() Ui.Forms.dlgBoxAndWhiskers.OK_Button.PerformClick())
        ' A single group of equal values prints 5 for every figure.
        Assert.Contains("       1       5       5       5       5       5", R())
        Assert.True(Drawn(0, 999))
    End Sub

    <Fact>
    Public Sub StemAndLeafWithSplitStems()
        Ui.Menu(A, Function(m) m.StemandLeafToolStripMenuItem)
        Ui.Run(Sub()
                   ' The interval the dialog proposes for A is 10, and it is checked before being
                   ' changed to 5.
                   Assert.Equal("10", Ui.Forms.dlgStemAndLeaf.cboInterval.Text)
                   Ui.Forms.dlgStemAndLeaf.cboInterval.Text = "5"
                   Ui.Forms.dlgStemAndLeaf.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        ' Interval 5: 75 77 79 on the stem 7*, 85 88 on 8*, none on 9*.
        Assert.Contains("   30.0% (   3)   7*|579", s)
        ' 94 sits on the lower stem 9. The empty 9* stem is still printed with 0.0% and a count of
        ' 0. Each percentage is a count divided by 10.
        Assert.Contains("   20.0% (   2)   8*|58" & vbLf & "   10.0% (   1)   9 |4" & vbLf & "    0.0% (   0)   9*|", s)
        Assert.Contains("(Sorted)", s)
        Assert.Contains("Stem = numbers X 10 (* means stem with higher leaves)", s)
        ' Tenths with interval 1: 3.3 / 0.1 is 32.99999999999999, still leaf 3.
        Ui.Menu("[D] = { 3.3 4.1 5.6 4.8 }", Function(m) m.StemandLeafToolStripMenuItem)
        Ui.Run(Sub()
                   Ui.Forms.dlgStemAndLeaf.cboInterval.Text = "1"
                   Ui.Forms.dlgStemAndLeaf.OK_Button.PerformClick()
               End Sub)
        ' 4.1 and 4.8 share the stem 4, so it holds 2 of the 4 values.
        Assert.Contains("   25.0% (   1)   3 |3" & vbLf & "   50.0% (   2)   4 |18" & vbLf & "   25.0% (   1)   5 |6", R())
    End Sub

    <Fact>
    Public Sub FrequencyTableWidthTen()
        ' ToolStripMenuItem8 is the item that EmptyDataShowsEachMenusHelp pairs with the FREQUENCY
        ' TABLE help.
        Ui.Menu(AB, Function(m) m.ToolStripMenuItem8)
        Ui.Run(Sub()
                   Ui.Forms.dlgFrequencyTable.cboInterval.Text = "10"
                   Ui.Forms.dlgFrequencyTable.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        ' A's values 62 and 68 fall in 60 to 70, with midpoint 65.0 and a running total of 2.
        Assert.Contains("    60 <= X <  70     2    0.2000        65.0         2      0.2000", s)
        ' 73, 75, 77 and 79 raise the running total to 6 of 10.
        Assert.Contains("    70 <= X <  80     4    0.4000        75.0         6      0.6000", s)
        Assert.Contains("    90 <= X < 100     1    0.1000        95.0        10      1.0000", s)
        ' B starts at 0: 2 3 4 5 6 9 below 10, then 10 13 14 17.
        Assert.Contains(" 0 <= X < 10     6    0.6000", s)
        ' B's classes start at 0, separately from A's start at 60.
        Assert.Contains("10 <= X < 20     4    0.4000", s)
    End Sub

    <Fact>
    Public Sub FrequencyTableDecimalWidthKeepsEveryValue()
        Ui.Menu("[X] = { 1.05 1.1 1.23 1.4 1.41 1.6 1.79 1.8 2.0 }", Function(m) m.ToolStripMenuItem8)
        Ui.Run(Sub()
                   Ui.Forms.dlgFrequencyTable.cboInterval.Text = "0.2"
                   Ui.Forms.dlgFrequencyTable.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        ' Six classes from 1.0; counted with exact fractions (python): 2 1 2 2 1 1.
        Assert.Contains("    1.2 <= X < 1.4     1    0.1111", s)
        Assert.Contains("    1.4 <= X < 1.6     2    0.2222", s)
        ' Classes of 0.2 from 1.0 hold 1.05 1.1 | 1.23 | 1.4 1.41 | 1.6 1.79 | 1.8 | 2.0. So 1.4,
        ' 1.6, 1.8 and 2.0 must each land in the class they open, not the one below.
        Assert.Contains("    2.0 <= X < 2.2     1    0.1111        2.10         9      1.0000", s)
    End Sub

    <Fact>
    Public Sub HistogramTextAndGraph()
        Ui.Menu(A, Function(m) m.HistogramToolStripMenuItem)
        ClearGraph()
        Ui.Run(Sub()
                   With Ui.Forms.dlgHistogram
                       .txtStart.Text = "60"
                       .cboInterval.Text = "10"
                       .CheckBoxGraphic.Checked = True
                       .OK_Button.PerformClick()
                   End With
               End Sub)
        Dim s As String = R()
        ' One star per value, padded with spaces to 60 columns before the count, e.g. 2 stars plus
        ' 58 spaces.
        Assert.Contains("    60.0 <= X <   70.0 |**" & Space(58) & "|   2", s)
        Assert.Contains("    70.0 <= X <   80.0 |****" & Space(56) & "|   4", s)
        Assert.Contains("    90.0 <= X <  100.0 |*" & Space(59) & "|   1", s)
        Assert.True(Drawn())
    End Sub

    <Fact>
    Public Sub HistogramValueOnAClassEdgeGoesUp()
        Ui.Menu("[D] = { 1.0 1.1 1.2 1.3 1.4 1.45 1.6 1.6 1.7 1.8 2.0 2.1 }", Function(m) m.HistogramToolStripMenuItem)
        Ui.Run(Sub()
                   Ui.Forms.dlgHistogram.txtStart.Text = "1"
                   Ui.Forms.dlgHistogram.cboInterval.Text = "0.2"
                   Ui.Forms.dlgHistogram.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        ' Counted with exact fractions (python): 2 2 2 3 1 2, as 1.2, 1.4 and 1.6 open their classes.
        Assert.Contains("     1.0 <= X <    1.2 |**" & Space(58) & "|   2", s)
        Assert.Contains("     1.2 <= X <    1.4 |**" & Space(58) & "|   2", s)
        Assert.Contains("     1.4 <= X <    1.6 |**" & Space(58) & "|   2", s)
    End Sub

    <Fact>
    Public Sub KernelDensityGaussianAndEpanechnikov()
        Ui.Menu(A, Function(m) m.KernelDensityEstimationToolStripMenuItem)
        ClearGraph()
        Ui.Run(Sub()
                   With Ui.Forms.dlgKernelDensity
                       ' The starting point the dialog proposes for A is checked before any option
                       ' is changed.
                       Assert.Equal("49.8169", .txtDstart.Text)
                       .chkEpanechnikov.Checked = True
                       .CheckBoxGraphic.Checked = True
                       .OK_Button.PerformClick()
                   End With
               End Sub)
        Dim s As String = R()
        ' h = 1.06 s n^-0.2 and 2.34 s n^-0.2; the top label is 1.2 times the largest density on the
        ' 61 points from 49.8169 to 106.5831 (numpy: 0.04306 and 0.04185).
        Dim gauss As String = s.Substring(s.IndexOf("GAUSSIAN KERNEL" & vbLf))
        Dim epan As String = s.Substring(s.IndexOf("EPANECHNIKOV KERNEL" & vbLf))
        Assert.Contains("Bandwidth = 6.327678", gauss)
        Assert.Contains("      0.043 +", gauss)
        Assert.Contains("Bandwidth = 13.968647", epan)
        Assert.Contains("      0.042 +", epan)
        ' Both the rows 0 to 700 and the rows 701 to 1329 must show drawing after both kernels are
        ' run.
        Assert.True(Drawn(0, 700))
        Assert.True(Drawn(701, 1329))
    End Sub

    <Fact>
    Public Sub KernelDensityManualBandwidthNotANumber()
        Ui.Menu(A, Function(m) m.KernelDensityEstimationToolStripMenuItem)
        Ui.Run(Sub()
                   Ui.Forms.dlgKernelDensity.radioManual.Checked = True
                   ' Non-numeric text in the manual bandwidth box.
                   Ui.Forms.dlgKernelDensity.txtBandwidth.Text = "abc"
                   Ui.Forms.dlgKernelDensity.OK_Button.PerformClick()
               End Sub)
        ' Falls back to the rule of thumb 1.06 s n^-0.2, as in automatic mode.
        Assert.Contains("Bandwidth = 6.327678", R())
    End Sub

    <Fact>
    Public Sub ScatterPlotTwoGroupsThenAll()
        Dim xy As String = "[X] = { 1 2 3 4 5 6 7 8 }" & vbCrLf & "[Y] = { 3 5 6 9 10 13 14 17 }"
        Ui.Menu(xy, Function(m) m.ScatterplotToolStripMenuItem)
        ClearGraph()
        Ui.Run(Sub()
                   Ui.Forms.dlgScatterPlot.CheckBoxGraphic.Checked = True
                   Ui.Forms.dlgScatterPlot.OK_Button.PerformClick()
               End Sub)
        Dim s As String = R()
        Assert.Contains("SCATTER PLOT (X vs. Y)", s)
        Assert.Contains("SCATTER PLOT (Y vs. X)", s)
        Assert.Contains("  Y +1", s)
        ' Y spans 3 to 17, so its quarter steps of 3.5 give the label 13.5 below 17.
        Assert.Contains("+ 13.5" & vbLf, s)
        ' X spans 1 to 8, and its labels step by (8 - 1) / 4 = 1.75.
        Assert.Contains("     1              2.75           4.5            6.25           8", s)
        Assert.Contains("  8 pairs of data are plotted.", s)
        Assert.True(Drawn())
        Ui.Menu(xy & vbCrLf & "[Z] = { 8 7 6 5 4 3 2 1 }", Function(m) m.ScatterplotToolStripMenuItem)
        Ui.Run(Sub()
                   Ui.Forms.dlgScatterPlot.RadioButtonAll.Checked = True
                   Ui.Forms.dlgScatterPlot.CheckBoxGraphic.Checked = True
                   Ui.Forms.dlgScatterPlot.OK_Button.PerformClick()
               End Sub)
        s = R()
        ' With three groups and All chosen, every ordered pair of different groups is plotted: 3 *
        ' 2 = 6 headings.
        Assert.Equal(6, s.Split({"SCATTER PLOT ("}, StringSplitOptions.None).Length - 1)
        Assert.Contains("SCATTER PLOT (Z vs. Y)", s)
        ' The graph after the All run is 400 pixels wide.
        Assert.Equal(400, Ui.Run(Function() Ui.Forms.frmGraph.PictureBox1.Image.Width))
    End Sub

    <Fact>
    Public Sub EmptyDataShowsEachMenusHelp()
        ' This array and titles are matched by index, so an item added to one needs its heading at
        ' the same place in the other.
        Dim items As Func(Of frmMain, ToolStripItem)() = {
            Function(m) m.RearrangeDataToolStripMenuItem, Function(m) m.SwitchRowsColsToolStripMenuItem,
            Function(m) m.GroupingDataToolStripMenuItem, Function(m) m.RandomSampleToolStripMenuItem,
            Function(m) m.NewDataFromTheOriginalDataToolStripMenuItem, Function(m) m.MakeATableToolStripMenuItem,
            Function(m) m.CountDataToolStripMenuItem, Function(m) m.BasicToolStripMenuItem,
            Function(m) m.DotPlotToolStripMenuItem, Function(m) m.BoxandWhiskersToolStripMenuItem,
            Function(m) m.StemandLeafToolStripMenuItem, Function(m) m.ToolStripMenuItem8,
            Function(m) m.HistogramToolStripMenuItem, Function(m) m.KernelDensityEstimationToolStripMenuItem,
            Function(m) m.ScatterplotToolStripMenuItem}
        Dim titles As String() = {"REARRANGE DATA", "SWITCH ROWS AND COLUMNS", "GROUPING DATA", "RANDOM SAMPLE",
            "NEW DATA FROM THE ORIGINAL", "MAKE A TABLE", "COUNT DATA", "BASIC STATISTICS", "DOT PLOT",
            "BOX-AND-WHISKER PLOT", "STEM-AND-LEAF DIAGRAM", "FREQUENCY TABLE", "HISTOGRAM",
            "KERNEL DENSITY ESTIMATION", "SCATTER PLOT"}
        For i As Integer = 0 To items.Length - 1
            ' Empty data must make every item print its help instead of running the job.
            Ui.Menu("", items(i))
            Assert.StartsWith("HOW TO USE THE " & titles(i) & "?", R().Trim())
        Next
    End Sub

    <Fact>
    Public Sub ResultsStartingWithHelpShowHelpNotTheJob()
        Ui.Run(Sub()
                   ' The data is valid, so only the Docu text can turn the job into help.
                   Ui.Forms.frmCode.richText.Text = A
                   ' Leading spaces and mixed case are used here, and upper case below, to show
                   ' that both still count as a help request.
                   Ui.Forms.frmDocu.richText.Text = "  Help me"
                   Ui.Forms.frmMain.BasicToolStripMenuItem.PerformClick()
               End Sub)
        Dim s As String = R()
        Assert.StartsWith("HOW TO USE THE BASIC STATISTICS?", s.Trim())
        ' No part of the statistics report may follow the help.
        Assert.DoesNotContain("DESCRIPTIVE STATISTICS", s)
        Ui.Run(Sub()
                   Ui.Forms.frmDocu.richText.Text = "HELP"
                   Ui.Forms.frmMain.HistogramToolStripMenuItem.PerformClick()
               End Sub)
        Assert.StartsWith("HOW TO USE THE HISTOGRAM?", R().Trim())
        ' The help is shown without the histogram dialog being opened.
        Assert.False(Ui.Run(Function() Application.OpenForms.OfType(Of dlgHistogram)().Any()))
    End Sub

    <Fact>
    Public Sub RejectedDataShowsWhyAndTheHelp()
        ' Unequal groups cannot be switched.
        Ui.Menu("[A] = { 1 2 3 }" & vbCrLf & "[B] = { 4 5 }", Function(m) m.SwitchRowsColsToolStripMenuItem)
        Dim s As String = R()
        ' Groups are reported by position as X1 and X2, not by their names A and B.
        Assert.Contains("All groups must have the same number of elements!" & vbLf & vbLf & "    N(X1) = 3" & vbLf & "    N(X2) = 2", s)
        Assert.Contains("HOW TO USE THE SWITCH ROWS AND COLUMNS?", s)
        ' The switched table must not be produced once the check fails.
        Assert.DoesNotContain("SWITCH THE ROWS AND THE COLUMNS", s)
        ' A scatter plot needs two groups.
        Ui.Menu(A, Function(m) m.ScatterplotToolStripMenuItem)
        s = R()
        ' The reason comes first and the help follows it.
        Assert.StartsWith("AT LEAST TWO GROUPS OF DATA ARE REQUIRED!", s)
        Assert.Contains("HOW TO USE THE SCATTER PLOT?", s)
        ' A rejected data set must not open the dialog.
        Assert.False(Ui.Run(Function() Application.OpenForms.OfType(Of dlgScatterPlot)().Any()))
        ' Every group needs two values.
        Ui.Menu("[A] = { 1 2 }" & vbCrLf & "[B] = { 7 }", Function(m) m.BasicToolStripMenuItem)
        s = R()
        ' B holds a single value, so the check fails although A has two.
        Assert.StartsWith("At least two elements in each group are required!", s)
        Assert.Contains("HOW TO USE THE BASIC STATISTICS?", s)
    End Sub

End Class
