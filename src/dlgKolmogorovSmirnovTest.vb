' Runs a Kolmogorov-Smirnov two-sample test on two samples read from shared arrays (iElement,
' dDataSorted, dData, sGroupName). It appends a text report to sDocu and, when the checkbox is
' set, draws both step CDFs on frmGraph. OK_Button_Click drives one fixed pipeline: read the
' options, copy the sorted data and build each sample's EDF, and locate the largest CDF gap in two
' ways. It then computes exact, chi-square and Smirnov p-values, builds a 21-row by 49-column
' character plot and writes the report sections. The steps share state only through class fields,
' so call order matters: each step reads arrays sized or filled by earlier ones.
Imports System.Drawing

Public Class dlgKolmogorovSmirnovTest
    ''' <summary>
    ''' iWhichOpt is 1 for one-tailed and 2 for two-tailed; jN is the count of distinct pooled
    ''' values, set by findDmax.
    ''' </summary>
    Dim iWhichOpt, jN As Integer
    Dim sSigLevel As Single
    ''' <summary>
    ''' iWhichSample names the sample with more values (2 on a tie), and iBig and iSmall hold the
    ''' two sizes.
    ''' </summary>
    Dim iN1, iN2, iBig, iSmall, iWhichSample As Integer
    ''' <summary>
    ''' These are indexed 1 to jN, one entry per distinct pooled value. They hold the frequency in
    ''' each sample, the running totals of those frequencies, and the integer gap abs(jCF1*n2 -
    ''' jCF2*n1), which is n1*n2 times the relative gap.
    ''' </summary>
    Dim jF1(), jF2(), jCF1(), jCF2(), jDiff() As Integer
    ''' <summary>
    ''' coData holds the distinct pooled values in ascending order; cum1, cum2 and diff hold the
    ''' relative cumulative frequencies at each value and their absolute difference.
    ''' </summary>
    Dim coData(), cum1(), cum2(), diff() As Double
    ''' <summary>
    ''' jMax is the largest jDiff and jWhere the first coData index reaching it; insertVerticalLine
    ''' reads this class-level jWhere.
    ''' </summary>
    Dim jMax, jWhere As Integer
    ''' <summary>
    ''' dDataZ(group, i) and dEDF(group, i) are 1-based per sample and sized to the larger sample;
    ''' dDiff is indexed by position in the larger sample.
    ''' </summary>
    Dim dDataZ(,), dEDF(,), dDiff() As Double
    ''' <summary>
    ''' dMax is the reported statistic; dMaxWithSign keeps the sign of sample 1 EDF minus sample 2
    ''' EDF at the largest gap.
    ''' </summary>
    Dim dMax, dMaxWithSign As Double
    ''' <summary>
    ''' Suffix 1 marks one-tailed values and suffix 2 two-tailed ones; each one-tailed value is half
    ''' of its two-tailed partner.
    ''' </summary>
    Dim dExactP1, dExactP2, dChiP1, dChiP2, dSmirP1, dSmirP2 As Double
    ''' <summary>
    ''' iWhereMax is the index of the largest abs(dDiff) within sample iWhichGroup, used to place
    ''' the Dmax marker on the graph.
    ''' </summary>
    Dim iWhereMax, iWhichGroup As Integer
    Dim d1(,,), d2(,,), dCrit() As Double
    ''' <summary>
    ''' Count of arrangements whose gap reaches Dmax, and count of all arrangements, both from
    ''' findExactP.
    ''' </summary>
    Dim dBunja, dBunmo As Double
    ''' <summary>
    ''' Smallest and largest pooled values, the ends of the text plot's horizontal scale.
    ''' </summary>
    Dim dStart, dEnd As Double
    Dim seroSize, karoSize As Integer
    ''' <summary>
    ''' iBox1 holds 1 on sample 1's staircase and iBox2 holds 2 on sample 2's. iBox3 is their sum,
    ''' so a 3 marks a cell that both paths cross.
    ''' </summary>
    Dim iBox1(,), iBox2(,), iBox3(,) As Integer
    ''' <summary>
    ''' Printable form of iBox3: a space, a digit, or "|" for the Dmax line.
    ''' </summary>
    Dim cBox(,) As String
    Dim bGraphicMode As Boolean
    Dim kBlack As New Pen(Color.Black, 1)
    Dim kBlack2 As New Pen(Color.Black, 2)
    Dim kGray As New Pen(Color.Gray, 1)
    Dim kBlue As New Pen(Color.Blue, 1)
    Dim kLightBlue As New Pen(Color.LightBlue, 1)
    Dim kRed As New Pen(Color.Red, 1)
    Dim kOrange As New Pen(Color.Orange, 1)
    Dim dFont As New Font("Courier New", 10)
    Dim dRed As New SolidBrush(Color.Red)
    Dim dBlack As New SolidBrush(Color.Black)
    Dim dLightBlue As New SolidBrush(Color.LightBlue)
    Dim dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgKolmogorovSmirnovTwoSampleTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain

        With Me '//// This centers the dialog on the main form.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        '//// How the significance levels are shown in the combo box.
        With Me.cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' Defaults to 5%, the same value readSigLevel passes as its second argument.
            .Text = "5%"
        End With

        Me.optOneTailed.Checked = True
        Me.optTwoTailed.Checked = False
        Me.CheckBoxGraphic.Checked = False
        bGraphicMode = False
    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged
        If Me.CheckBoxGraphic.Checked Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK

        activateOtherForms() '//// modMySub2

        readWhichOpt()
        readSigLevel()
        ' The statistics must come before the report: initializeValues sizes dDataZ, dEDF and
        ' dDiff, and findDmax sizes coData and the frequency arrays that every later step reads.
        initializeValues()
        findEmpiricalDistributionFunction()
        findAbsoluteDifference()
        findDiffMax()
        ' findDmax runs after findDiffMax and overwrites dMax. The reported Dmax therefore comes
        ' from the distinct-value table, while dMaxWithSign, iWhereMax and iWhichGroup come from
        ' findDiffMax.
        findDmax()
        ' The exact test enumerates every arrangement of pooled labels, C(n1+n2, n1) of them, so
        ' it runs only for small totals; showPValue and sayComments test the same n1 + n2 < 25
        ' condition before reading its results.
        If (iN1 + iN2) < 25 Then findExactP()
        findChiP()
        findSmirnovP()
        findStartEndPoint()
        ' The text-plot steps run in this order because each fills the grid the next one reads:
        ' marks, connected staircases, combined sum, characters, then the vertical Dmax line.
        Call fillBoxWithZero()
        Call handleSample1()
        Call connectNumbers1()
        Call handleSample2()
        Call connectNumbers2()
        Call combineTwoBoxes()
        Call makeCharacterBox()
        Call insertVerticalLine()
        showTableTwoSamplesMedian()
        Call drawDotPlotInBox(2) '//// modDescriptive
        Call drawBoxWhiskersInBox(2) '//// modDescriptive
        ' Sections are appended to sDocu in call order, so the Dmax table and the character plot
        ' come before the title and hypotheses.
        showDataAndCRF()
        drawCDF()
        showTitle()
        sayHypothesis()
        showDmax()
        showPValue()
        sayComments()

        ' The pixel graph is drawn only when the checkbox was ticked; graphReady must run first
        ' because it creates the bitmap and Graphics object the other two draw on.
        If bGraphicMode Then
            frmGraph.Show()
            graphReady()
            graphGraph()
            graphFindDmax()
        End If

        writeTheResults() '//// modMySub
        Me.Close() '//// VERY IMPORTANT
        frmDocu.richText.Focus()
    End Sub

    Private Sub readWhichOpt()
        If Me.optOneTailed.Checked Then
            iWhichOpt = 1
        Else
            iWhichOpt = 2
        End If
    End Sub

    Private Sub readSigLevel()
        ' Converts the combo text, such as "5%", to a decimal, passing 0.05 as the second
        ' argument.
        sSigLevel = changePercent2Decimal(Me.cboSigLevel.Text, 0.05)
    End Sub

    ''' <summary>
    ''' Reads both sample sizes and records which is larger; sample 2 wins a tie because the test is
    ''' strict. It sizes the per-sample arrays to the larger size so both samples fit in one
    ''' two-dimensional array.
    ''' </summary>
    Private Sub initializeValues()
        iN1 = iElement(1)
        iN2 = iElement(2)
        If iN1 > iN2 Then
            iWhichSample = 1
            iBig = iN1
            iSmall = iN2
        Else
            iWhichSample = 2
            iBig = iN2
            iSmall = iN1
        End If
        ReDim dDataZ(2, iBig) '//// actual data
        ReDim dEDF(2, iBig) '//// empirical distribution function
        ReDim dDiff(iBig) '//// the difference of EDF

        Dim iGroup As Integer
        For iGroup = 1 To 2
            Dim iTemp1 As Integer = iElement(iGroup)
            Dim iB As Integer
            For iB = 1 To iTemp1
                ' Later steps rely on this copy being ascending, since dEDF assigns i/n to the
                ' i-th value.
                dDataZ(iGroup, iB) = dDataSorted(iGroup, iB)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gives the i-th sorted value of each sample the step height i/n; with n = 4 the steps are
    ''' 0.25, 0.5, 0.75 and 1. Tied values each get their own step here, unlike findDmax, which
    ''' works on distinct values.
    ''' </summary>
    Private Sub findEmpiricalDistributionFunction()
        Dim iGroup As Integer
        For iGroup = 1 To 2
            ' Index 0 holds the height below the smallest value.
            dEDF(iGroup, 0) = 0
            Dim iB, iTemp2 As Integer
            iTemp2 = iElement(iGroup)
            For iB = 1 To iTemp2
                dEDF(iGroup, iB) = 1.0R * iB / iElement(iGroup)
            Next
        Next
    End Sub

    ''' <summary>
    ''' For each value x in the larger sample, finds the other sample's EDF at x and stores own EDF
    ''' minus other EDF at x's position. The other EDF is 0 below its first value, 1 at or above its
    ''' last, and otherwise i/n for the bracket other(i) &lt;= x &lt; other(i+1). Example: larger
    ''' sample 1, 3, 5 against 2, 4 gives 1/3, then 2/3 - 1/2 = 0.1667, then 1 - 1 = 0.
    ''' </summary>
    Private Sub findAbsoluteDifference()
        Dim iGroup, iB As Integer
        Dim bUpperSampleFound As Boolean

        If iWhichSample = 1 Then
            For iGroup = 1 To iN1
                ' The inner loop only searches for the bracket, and each branch leaves with Exit
                ' For. When the other sample has a single value the loop body never runs and that
                ' dDiff entry stays 0.
                For iB = 1 To iN2 - 1
                    bUpperSampleFound = (dDataZ(1, iGroup) < dDataZ(2, 1))
                    If bUpperSampleFound = True Then
                        dDiff(iGroup) = dEDF(1, iGroup)
                        Exit For
                    End If
                    bUpperSampleFound = (dDataZ(1, iGroup) >= dDataZ(2, iN2))
                    If bUpperSampleFound = True Then
                        dDiff(iGroup) = dEDF(1, iGroup) - dEDF(2, iN2)
                        Exit For
                    End If
                    bUpperSampleFound = (dDataZ(1, iGroup) >= dDataZ(2, iB)) And (dDataZ(1, iGroup) < dDataZ(2, iB + 1))
                    If bUpperSampleFound = True Then
                        dDiff(iGroup) = dEDF(1, iGroup) - dEDF(2, iB)
                        Exit For
                    End If
                Next
            Next
        Else
            ' Mirror of the branch above with sample 2 as the larger one, so dDiff here is sample
            ' 2 EDF minus sample 1 EDF.
            For iGroup = 1 To iN2
                For iB = 1 To iN1 - 1
                    bUpperSampleFound = (dDataZ(2, iGroup) < dDataZ(1, 1))
                    If bUpperSampleFound = True Then
                        dDiff(iGroup) = dEDF(2, iGroup)
                        Exit For
                    End If
                    bUpperSampleFound = (dDataZ(2, iGroup) >= dDataZ(1, iN1))
                    If bUpperSampleFound = True Then
                        dDiff(iGroup) = dEDF(2, iGroup) - dEDF(1, iN1)
                        Exit For
                    End If
                    bUpperSampleFound = (dDataZ(2, iGroup) >= dDataZ(1, iB)) And (dDataZ(2, iGroup) < dDataZ(1, iB + 1))
                    If bUpperSampleFound = True Then
                        dDiff(iGroup) = dEDF(2, iGroup) - dEDF(1, iB)
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Picks the signed dDiff of greatest magnitude, preferring the positive one when magnitudes
    ''' tie, and the first index where abs(dDiff) peaks.
    ''' </summary>
    Private Sub findDiffMax()
        Dim dMax1, dMax2 As Double
        dMax1 = dDiff(1)
        dMax2 = dDiff(1)
        Dim i, iB As Integer
        For i = 1 To iBig
            If dDiff(i) < dMax1 Then dMax1 = dDiff(i)
            If dDiff(i) > dMax2 Then dMax2 = dDiff(i)
        Next

        If Math.Abs(dMax1) > Math.Abs(dMax2) Then
            dMaxWithSign = dMax1
        Else
            dMaxWithSign = dMax2
        End If

        '//// MAVImethod
        Dim dTemp As Object = 0
        ' The strict comparison keeps the first position of the largest gap.
        For iB = 1 To iBig
            If Math.Abs(dDiff(iB)) > dTemp Then
                dTemp = Math.Abs(dDiff(iB))
                iWhereMax = iB
            End If
        Next

        ' dDiff is larger sample minus other sample. When sample 2 is larger or equal in size,
        ' flipping the sign makes dMaxWithSign always mean sample 1 EDF minus sample 2 EDF.
        ' iWhichGroup records which sample iWhereMax indexes.
        iWhichGroup = 1
        If iBig = iN2 Then
            dMaxWithSign = dMaxWithSign * -1 '//// MAVImethod
            iWhichGroup = 2
        End If

        ' findDmax replaces this dMax when it runs next.
        dMax = Math.Abs(dMaxWithSign)
    End Sub

    ''' <summary>
    ''' Pools the raw values of both samples, sorts them and builds a table over the distinct
    ''' values: occurrences per sample, cumulative counts, relative cumulative frequencies and their
    ''' gap. Working on distinct values means tied values are counted together before the gap is
    ''' measured.
    ''' </summary>
    Private Sub findDmax()
        Dim jTemp, i, j, o As Integer
        Dim dClass(), dHolder As Double
        jTemp = iN1 + iN2
        ReDim dClass(jTemp)

        For i = 1 To iN1
            dClass(i) = dData(1, i)
        Next

        For i = 1 To iN2
            dClass(iN1 + i) = dData(2, i)
        Next

        ' Exchange sort of the pooled values into ascending order.
        For i = 1 To jTemp - 1
            For j = i + 1 To jTemp
                If dClass(i) > dClass(j) Then
                    dHolder = dClass(i)
                    dClass(i) = dClass(j)
                    dClass(j) = dHolder
                End If
            Next j
        Next i

        ' Each strict rise between neighbours starts a new distinct value; sorted 1, 2, 2, 5 gives
        ' jN = 3. At least one value is needed, since coData(1) is read without a check.
        jN = 1
        For j = 1 To jTemp - 1
            If dClass(j) < dClass(j + 1) Then
                jN = jN + 1
            End If
        Next j

        ReDim coData(jN)
        ReDim cum1(jN)
        ReDim cum2(jN)
        ReDim diff(jN)
        ReDim jF1(jN)
        ReDim jF2(jN)
        ReDim jCF1(jN)
        ReDim jCF2(jN)
        ReDim jDiff(jN)

        coData(1) = dClass(1)
        i = 1
        For j = 2 To jTemp
            If dClass(j - 1) < dClass(j) Then
                i = i + 1
                coData(i) = dClass(j)
            End If
        Next

        ' Counts exact matches of each distinct value in each sample, resetting i before each
        ' count.
        i = 0
        For j = 1 To jN
            For o = 1 To iN1
                If coData(j) = dData(1, o) Then i = i + 1
            Next
            jF1(j) = i
            i = 0
            For o = 1 To iN2
                If coData(j) = dData(2, o) Then i = i + 1
            Next
            jF2(j) = i
            i = 0
        Next

        jCF1(1) = jF1(1)
        jCF2(1) = jF2(1)
        For j = 2 To jN
            jCF1(j) = jCF1(j - 1) + jF1(j)
            jCF2(j) = jCF2(j - 1) + jF2(j)
        Next

        ' jDiff is the gap scaled by n1*n2, so maxima compare exactly as integers. Example: n1 =
        ' 3, n2 = 2, jCF1 = 2, jCF2 = 1 gives abs(4 - 3) = 1, while diff = abs(2/3 - 1/2) = 1/6.
        For j = 1 To jN
            cum1(j) = 1.0R * jCF1(j) / iN1
            cum2(j) = 1.0R * jCF2(j) / iN2
            diff(j) = Math.Abs(cum1(j) - cum2(j))
            jDiff(j) = Math.Abs(jCF1(j) * iN2 - jCF2(j) * iN1)
        Next

        ' Strict > keeps the first distinct value reaching the largest jDiff, and dMax takes that
        ' value's diff.
        dMax = diff(1)
        jMax = jDiff(1)
        jWhere = 1
        For j = 2 To jN
            If jDiff(j) > jMax Then
                dMax = diff(j)
                jMax = jDiff(j)
                jWhere = j
            End If
        Next
    End Sub

    ''' <summary>
    ''' Computes the exact permutation p-value by visiting every way to assign n1 labels "1" and n2
    ''' labels "2" to the pooled positions. It measures the largest EDF gap of each arrangement and
    ''' counts those at least the observed dMax. Each position is its own step of 1/n, so the
    ''' enumeration runs over positions, not data values.
    ''' </summary>
    Private Sub findExactP()
        Dim jMore As Boolean
        Dim jTotalN, i, j, jHolder, o As Integer
        Dim jTemp(), jTemp1(), jTemp2() As Double
        Dim jClass() As Integer
        Dim dMaxNow As Double

        jTotalN = iN1 + iN2

        dBunja = 0
        dBunmo = 0

        ReDim jClass(jTotalN)
        ReDim jTemp(jTotalN)
        ReDim jTemp1(jTotalN)
        ReDim jTemp2(jTotalN)

        ' Start from 1...1 2...2, the smallest arrangement in lexicographic order.
        For i = 1 To iN1
            jClass(i) = 1
        Next

        For i = iN1 + 1 To jTotalN
            jClass(i) = 2
        Next


        jMore = True

        ' Each pass turns the rightmost adjacent "1 2" into "2 1" and sorts the positions after it
        ' ascending, giving the next arrangement in lexicographic order. Once no "1 2" remains
        ' (all 2s before all 1s), every i sets jMore False and the loop ends. For n1 = n2 = 2 the
        ' loop visits 5 arrangements after the first.
        While jMore = True
            For i = jTotalN To 2 Step -1
                If jClass(i - 1) = 1 And jClass(i) = 2 Then
                    jMore = True

                    jClass(i - 1) = 2 '//// Changing two elements
                    jClass(i) = 1

                    ' Sorting from i+1 is enough because position i now holds a 1, the smallest
                    ' label.
                    For o = i + 1 To jTotalN - 1
                        For j = o + 1 To jTotalN
                            If jClass(o) > jClass(j) Then
                                jHolder = jClass(o)
                                jClass(o) = jClass(j)
                                jClass(j) = jHolder
                            End If
                        Next j
                    Next o

                    ' Running counts of each label, which the next loop turns into EDFs.
                    jTemp1(0) = 0.0
                    jTemp2(0) = 0.0
                    For j = 1 To jTotalN
                        If jClass(j) = 1 Then
                            jTemp1(j) = jTemp1(j - 1) + 1
                            jTemp2(j) = jTemp2(j - 1)
                        Else
                            jTemp1(j) = jTemp1(j - 1)
                            jTemp2(j) = jTemp2(j - 1) + 1
                        End If
                    Next j


                    For j = 1 To jTotalN
                        jTemp1(j) = jTemp1(j) / iN1
                        jTemp2(j) = jTemp2(j) / iN2
                    Next

                    For j = 1 To jTotalN
                        jTemp(j) = Math.Abs(jTemp1(j) - jTemp2(j))
                    Next
                    dMaxNow = 0
                    For j = 1 To jTotalN
                        If jTemp(j) > dMaxNow Then dMaxNow = jTemp(j)
                    Next j

                    ' An arrangement counts toward the numerator when its largest gap is at least
                    ' the observed dMax from findDmax. The margin lets equal gaps computed another
                    ' way count: |0 − 6/7| can come out 1 ulp below |1 − 1/7|.
                    If dMaxNow < dMax - 0.000000001 Then
                    Else
                        dBunja = dBunja + 1.0R
                    End If
                    dBunmo = dBunmo + 1.0R
                    Exit For
                Else
                    jMore = False
                End If
            Next i
        End While

        ' The starting arrangement is never measured in the loop. Its gap is 1 at position n1,
        ' never below dMax, so it is added to both counts here. The denominator then equals
        ' C(n1+n2, n1), e.g. 6 for two samples of size 2.
        dBunja = dBunja + 1.0R
        dBunmo = dBunmo + 1.0R
        dExactP2 = dBunja / dBunmo '//// exact
        dExactP1 = dExactP2 / 2.0R
    End Sub

    '//// Chi-square approximation
    Private Sub findChiP()
        ' Computes x = 4 * D^2 * n1 * n2 / (n1 + n2) and refers it to a chi-square with 2 degrees
        ' of freedom; D = 0.5 with n1 = n2 = 10 gives x = 4 * 0.25 * 100 / 20 = 5. The two-tailed
        ' value doubles the one-tailed one and can exceed 1, which showPValue checks.
        Dim x As Double
        x = 4.0R * (dMax ^ 2.0R) * iN1 * iN2 / (iN1 + iN2)
        dChiP1 = findRightFromChi(x, 2)
        dChiP2 = 2.0R * dChiP1
    End Sub

    '//// Smirnov approximation
    Private Sub findSmirnovP()
        ' Scales Dmax by sqrt(n1*n2/(n1+n2)) and evaluates a truncated series chosen by the range
        ' of x; below 0.27 the tail is taken as 1, and from 3.1 up as 0. Example: D = 0.5 with n1
        ' = n2 = 10 gives x = 1.118, the third branch, y = e^-2.5 = 0.0821, and P2 of about 2 *
        ' (0.0821 - 0.00005) = 0.164.
        Dim dE, dA, myY As Double
        dE = 2.718281828459
        dA = 3.1415926536
        Dim x As Double = dMax * (iN1 * iN2 / (iN1 + iN2)) ^ 0.5R
        If x < 0.27 Then
            dSmirP2 = 1.0R
        ElseIf x < 1 Then
            ' Small-x form using y = e^(-pi^2/(8x^2)) and three terms.
            myY = dE ^ (-1.0R * dA ^ 2.0R / 8.0R / (x ^ 2.0R))
            dSmirP2 = 1.0R - (2.0R * dA) ^ 0.5R / x * (myY + myY ^ 9.0R + myY ^ 25.0R)
        ElseIf x < 3.1 Then
            myY = dE ^ (-2.0R * (x ^ 2.0R))
            dSmirP2 = 2.0R * (myY - myY ^ 4.0R + myY ^ 9.0R - myY ^ 16.0R)
        Else
            dSmirP2 = 0.0R
        End If
        dSmirP1 = dSmirP2 / 2.0R
    End Sub

    '//// THE GRAPHIC PORTION BEGINS ///////////////////////////////////////////
    Private Sub findStartEndPoint()
        ' Ends of the text plot's horizontal axis, taken from the sorted distinct values built by
        ' findDmax.
        dStart = coData(1)
        dEnd = coData(jN)
    End Sub

    ''' <summary>
    ''' The grid has rows 0 to 20 (row = 20 * EDF, so 0.05 per row) and columns 0 to 48 spanning the
    ''' data range. The loop clears only iBox1 and iBox2; combineTwoBoxes overwrites every cell of
    ''' iBox3.
    ''' </summary>
    Private Sub fillBoxWithZero()
        Dim a, b As Integer
        seroSize = 20 '//// number of rows
        karoSize = 48 '//// number of columns
        ReDim iBox1(20, 48) '//// This is for sample 1.
        ReDim iBox2(20, 48) '//// This is for sample 2.
        ReDim iBox3(20, 48) '//// This is for combining iBox1 and iBox2.
        For a = 0 To seroSize
            For b = 0 To karoSize
                iBox1(a, b) = 0
                iBox2(a, b) = 0
            Next
        Next

    End Sub

    ''' <summary>
    ''' Marks each sample 1 value at column (x - dStart)/(dEnd - dStart)*48 and row 20*EDF, both
    ''' rounded on assignment to Integer and clamped to the grid. Example: dStart 0, dEnd 10, and x
    ''' = 3 as the 2nd of 5 values give column 14.4, rounded to 14, and row 8. The local jWhere
    ''' hides the field, so the value insertVerticalLine reads is untouched.
    ''' </summary>
    Private Sub handleSample1()
        Dim i, giWhere, jWhere As Integer
        '//// Handling the starting and ending number
        iBox1(0, 0) = 1
        iBox1(20, 48) = 1

        For i = 1 To iN1
            giWhere = (dDataZ(1, i) - dStart) / (dEnd - dStart) * 48
            If giWhere < 0 Then giWhere = 0
            If giWhere > 48 Then giWhere = 48

            jWhere = 20 * dEDF(1, i)
            If jWhere < 0 Then jWhere = 0
            If jWhere > 20 Then jWhere = 20

            iBox1(jWhere, giWhere) = 1
        Next
    End Sub

    ''' <summary>
    ''' Joins the marks of iBox1 into a staircase, scanning rows upward and columns left to right.
    ''' For each mark after the first, it fills the previous mark's row from the previous column to
    ''' this one, then fills this column from the previous row to this one. The current mark then
    ''' becomes the previous one, so the flag stays True after the first mark. Filled cells met
    ''' later in the same row only extend the same segment.
    ''' </summary>
    Private Sub connectNumbers1()
        Dim jFirst1, giFirst1, jSecond1, giSecond1 As Integer
        Dim jX, jY As Integer '//// jX => row,  jY => column
        Dim giX, jXX As Integer
        Dim bCookieJarBaby1 As Boolean

        bCookieJarBaby1 = False
        For jX = 0 To 20
            For jY = 0 To 48
                If (iBox1(jX, jY) = 1 And bCookieJarBaby1 = False) Then
                    bCookieJarBaby1 = True
                    jFirst1 = jX
                    giFirst1 = jY
                ElseIf (iBox1(jX, jY) = 1 And bCookieJarBaby1 = True) Then
                    bCookieJarBaby1 = False
                    jSecond1 = jX
                    giSecond1 = jY

                    For giX = giFirst1 To giSecond1
                        iBox1(jFirst1, giX) = 1
                    Next giX

                    For jXX = jFirst1 To jSecond1
                        iBox1(jXX, giSecond1) = 1
                    Next jXX

                    bCookieJarBaby1 = True
                    jFirst1 = jX
                    giFirst1 = jY
                End If
            Next jY
        Next jX
    End Sub

    ''' <summary>
    ''' Same placement as handleSample1 for sample 2, marking with 2 so the sum in iBox3 can tell
    ''' the samples apart.
    ''' </summary>
    Private Sub handleSample2()
        Dim i, giWhere, jWhere As Integer
        '//// Handling the starting and ending number
        iBox2(0, 0) = 2
        iBox2(20, 48) = 2

        For i = 1 To iN2
            giWhere = (dDataZ(2, i) - dStart) / (dEnd - dStart) * 48
            If giWhere < 0 Then giWhere = 0
            If giWhere > 48 Then giWhere = 48

            jWhere = 20 * dEDF(2, i)
            If jWhere < 0 Then jWhere = 0
            If jWhere > 20 Then jWhere = 20

            iBox2(jWhere, giWhere) = 2
        Next
    End Sub

    ''' <summary>
    ''' Same staircase fill as connectNumbers1, applied to the 2-marks of iBox2.
    ''' </summary>
    Private Sub connectNumbers2()
        Dim jFirst1, giFirst1, jSecond1, giSecond1 As Integer
        Dim jX, jY As Integer '// jX => row,  jY => column
        Dim giX, jXX As Integer
        Dim bCookieJarBaby1 As Boolean
        bCookieJarBaby1 = False
        For jX = 0 To 20
            For jY = 0 To 48
                If iBox2(jX, jY) = 2 And bCookieJarBaby1 = False Then
                    bCookieJarBaby1 = True
                    jFirst1 = jX
                    giFirst1 = jY
                ElseIf iBox2(jX, jY) = 2 And bCookieJarBaby1 = True Then
                    bCookieJarBaby1 = False
                    jSecond1 = jX
                    giSecond1 = jY

                    For giX = giFirst1 To giSecond1
                        iBox2(jFirst1, giX) = 2
                    Next giX

                    For jXX = jFirst1 To jSecond1
                        iBox2(jXX, giSecond1) = 2
                    Next jXX

                    bCookieJarBaby1 = True
                    jFirst1 = jX
                    giFirst1 = jY
                End If
            Next jY
        Next jX
    End Sub

    ''' <summary>
    ''' The sum is 0 for empty cells, 1 or 2 for a single sample's path, and 3 where the paths share
    ''' a cell.
    ''' </summary>
    Private Sub combineTwoBoxes()
        Dim i, j As Integer
        For i = 0 To 20
            For j = 0 To 48
                iBox3(i, j) = iBox1(i, j) + iBox2(i, j)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Blank for 0, otherwise the digit, so "3" shows where both staircases meet.
    ''' </summary>
    Private Sub makeCharacterBox()
        Dim a, b As Integer
        ReDim cBox(20, 48)
        For a = 20 To 0 Step -1
            For b = 0 To 48
                If iBox3(a, b) = 0 Then
                    cBox(a, b) = " "
                Else
                    cBox(a, b) = iBox3(a, b).ToString
                End If
            Next b
        Next a
    End Sub

    ''' <summary>
    ''' Draws the Dmax line at the column of coData(jWhere), the value findDmax chose. The position
    ''' usually falls between two columns. For floor(position) and the next column it counts the
    ''' blank cells between the lowest and highest occupied rows, which is the visible gap between
    ''' the staircases. Example: position 14.4 compares columns 14 and 15.
    ''' </summary>
    Private Sub insertVerticalLine()
        Dim jX, jY As Integer '//// jX => row,  jY => column
        Dim jSecond1 As Integer = 0
        Dim jFirst1 As Integer = 0
        Dim i As Integer
        Dim giX As Integer = 0
        Dim dPosition As Double

        dPosition = coData(jWhere) - coData(1)
        dPosition = dPosition / (coData(jN) - coData(1)) * karoSize
        Dim giWhich() As Integer
        Dim giLeft As Integer = Int(dPosition) '//// Over and under 0.5.
        ReDim giWhich(2)

        For i = 0 To 1
            For jX = 0 To seroSize
                If iBox3(jX, giLeft + i) > 0 Then
                    jFirst1 = jX
                    Exit For
                End If
            Next jX

            For jX = seroSize To 0 Step -1
                If iBox3(jX, giLeft + i) > 0 Then
                    jSecond1 = jX
                    Exit For
                End If
            Next jX

            giX = 0
            For jY = jFirst1 To jSecond1
                If cBox(jY, giLeft + i) = " " Then
                    giX = giX + 1
                End If
            Next
            giWhich(i) = giX
        Next

        ' The right column is used only if its gap is strictly larger.
        If giWhich(0) < giWhich(1) Then giLeft = giLeft + 1

        For jX = 0 To seroSize
            If iBox3(jX, giLeft) > 0 Then
                jFirst1 = jX
                Exit For
            End If
        Next jX

        For jX = seroSize To 0 Step -1
            If iBox3(jX, giLeft) > 0 Then
                jSecond1 = jX
                Exit For
            End If
        Next jX

        ' Only blank cells become "|", so the staircase digits stay visible.
        For jX = jFirst1 To jSecond1
            If cBox(jX, giLeft) = " " Then cBox(jX, giLeft) = "|"
        Next

    End Sub

    ''' <summary>
    ''' Writes one row per distinct pooled value, leaving zero frequencies blank. A star marks every
    ''' row whose jDiff equals jMax, so tied maxima are all starred even though jWhere names only
    ''' the first.
    ''' </summary>
    Private Sub showDataAndCRF()
        sDocu = sDocu & "FINDING Dmax" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  Data F1 F2   Cum1  Cum2   |Diff|" & vbCrLf
        sDocu = sDocu & "----------------------------------" & vbCrLf
        Dim j As Integer
        For j = 1 To jN
            sDocu = sDocu & writeDRight(6, coData(j)) & " "
            If jF1(j) > 0 Then
                sDocu = sDocu & writeIntegerRight(2, jF1(j)) & " "
            Else
                sDocu = sDocu & "   "
            End If
            If jF2(j) > 0 Then
                sDocu = sDocu & writeIntegerRight(2, jF2(j)) & " "
            Else
                sDocu = sDocu & "   "
            End If

            sDocu = sDocu & writeD3R(6, cum1(j)) & " "
            sDocu = sDocu & writeD3R(6, cum2(j)) & " "

            sDocu = sDocu & writeD4R(7, diff(j))

            If jDiff(j) = jMax Then
                sDocu = sDocu & "*" & vbCrLf
            Else
                sDocu = sDocu & vbCrLf
            End If
        Next
        sDocu = sDocu & "----------------------------------" & vbCrLf
        sDocu = sDocu & writeIntegerRight(9, iN1)
        sDocu = sDocu & writeIntegerRight(3, iN2)
        sDocu = sDocu & "        " & "Dmax = " & writeD4R(7, dMax) & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "  F1: Frequency for sample 1" & vbCrLf
        sDocu = sDocu & "  F2: Frequency for sample 2" & vbCrLf
        sDocu = sDocu & "  Cum1: Cumulative Relative Frequency for sample 1" & vbCrLf
        sDocu = sDocu & "  Cum2: Cumulative Relative Frequency for sample 2" & vbCrLf
        sDocu = sDocu & "  |Diff| = |Cum1 - Cum2|" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub drawCDF()
        Dim a, b As Integer
        sDocu = sDocu & "CUMULATIVE DISTRIBUTION FUNCTION (CDF)" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "       +-----------+-----------+-----------+-----------+" & vbCrLf
        ' Prints row 20 (EDF 1) first so the plot reads upward, labelling every fourth row with
        ' a/20: 1.0, 0.8, down to 0.0.
        For a = 20 To 0 Step -1
            sDocu = sDocu & "      |"
            For b = 0 To 48
                sDocu = sDocu & cBox(a, b)
            Next

            If (a Mod 4) = 0 Then
                sDocu = sDocu & "+ " & writeDFL(a / 20) & vbCrLf
            Else
                sDocu = sDocu & "|" & vbCrLf
            End If
        Next

        sDocu = sDocu & "       +-----------+-----------+-----------+-----------+" & vbCrLf
        ' Axis labels sit at 0, 1/4, 1/2, 3/4 and the whole of the data range, spaced 12
        ' characters to match the border segments; dStart 0 and dEnd 8 give 0, 2, 4, 6, 8.
        sDocu = sDocu & writeDAR(8, dStart)
        sDocu = sDocu & writeDAR(12, (3 * dStart + dEnd) / 4)
        sDocu = sDocu & writeDAR(12, (dStart + dEnd) / 2)
        sDocu = sDocu & writeDAR(12, (dStart + 3 * dEnd) / 4)
        sDocu = sDocu & writeDAR(12, dEnd) & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub showTitle()
        sDocu = sDocu & "KOLMOGOROV-SMIRNOV TWO-SAMPLE TEST" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    ''' <summary>
    ''' For one-tailed tests the direction follows dMaxWithSign, sample 1 EDF minus sample 2 EDF. A
    ''' positive value means sample 1's CDF rises earlier, so population 1 is stated to have smaller
    ''' values; zero falls into the "larger" wording.
    ''' </summary>
    Private Sub sayHypothesis()
        sDocu = sDocu & "    Ho: The two populations are almost the same." & vbCrLf

        If iWhichOpt = 2 Then
            sDocu = sDocu & "    Ha: The two populations are different." & vbCrLf
        ElseIf dMaxWithSign > 0 Then
            sDocu = sDocu & "    Ha: Population 1 tends to have smaller values than population 2." & vbCrLf
        Else
            sDocu = sDocu & "    Ha: Population 1 tends to have larger values than population 2." & vbCrLf
        End If

        sDocu = sDocu & "        (significance level = " & sSigLevel & ")" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub showDmax()
        sDocu = sDocu & "    Test Statistic" & vbCrLf
        sDocu = sDocu & "    Dmax = " & writeDD(dMax) & "  " & _
        "(The maximum vertical distance between two CDFs.)" & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    Private Sub showPValue()
        ' The exact p-value appears only under the total-size condition in which findExactP ran.
        ' The one-tailed line prints half the numerator over the full denominator, matching
        ' dExactP1.
        If iN1 + iN2 < 25 Then
            If iWhichOpt = 2 Then
                sDocu = sDocu & "    Exact P(>= Dmax) = " & _
                dBunja & " / " & dBunmo & " = " & writeDD(dExactP2)
            Else
                sDocu = sDocu & "    Exact P(>= Dmax) = " & _
                dBunja / 2.0R & " / " & dBunmo & " = " & writeDD(dExactP1)
            End If
            sDocu = sDocu & vbCrLf
            sDocu = sDocu & vbCrLf
        End If

        If dSmirP2 <= 1 Then
            If iWhichOpt = 2 Then
                sDocu = sDocu & "    P(>= Dmax) = " & writeDD(dSmirP2)
            Else
                sDocu = sDocu & "    P(>=Dmax) = " & writeDD(dSmirP1)
            End If
            sDocu = sDocu & "      (with Smirnov approximation, 1948)" & vbCrLf
            sDocu = sDocu & vbCrLf
        End If

        ' The chi-square section is left out when the doubled p-value exceeds 1, that is, when
        ' dChiP1 is above 0.5.
        If dChiP2 <= 1 Then
            If iWhichOpt = 2 Then
                sDocu = sDocu & "    P(> Dmax) = " & writeDD(dChiP2)
            Else
                sDocu = sDocu & "    P(> Dmax) = " & writeDD(dChiP1)
            End If
            sDocu = sDocu & "      (with Chi-square approximation)" & vbCrLf
            sDocu = sDocu & "                              " & _
            "(valid when sample size is big enough)" & vbCrLf
            sDocu = sDocu & vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Decides with the exact p-value when n1 + n2 &lt; 25 and with the chi-square one otherwise;
    ''' the Smirnov value is reported but never used here. Rejection needs p strictly below the
    ''' significance level.
    ''' </summary>
    Private Sub sayComments()
        Dim dTemp1, dTemp2 As Double
        If iN1 + iN2 < 25 Then
            dTemp1 = dExactP1
            dTemp2 = dExactP2
        Else
            dTemp1 = dChiP1
            dTemp2 = dChiP2
        End If

        If iWhichOpt = 2 Then
            If dTemp2 < sSigLevel Then
                sDocu = sDocu & "    Reject the null hypothesis at the " & _
                               sSigLevel & " significance level." & vbCrLf
                sDocu = sDocu & "    The two populations are different." & vbCrLf
            Else
                sDocu = sDocu & "    Fail to reject the null hypothesis at the " & _
                               sSigLevel & " significance level." & vbCrLf
                sDocu = sDocu & "    There is not enough evidence to support the " & _
                                "alternative hypothesis." & vbCrLf
            End If
        Else
            If dTemp1 < sSigLevel Then
                sDocu = sDocu & "    Reject the null hypothesis at the " & _
                               sSigLevel & " significance level." & vbCrLf
                ' Uses the same sign rule as sayHypothesis to state the direction.
                If dMaxWithSign > 0 Then
                    sDocu = sDocu & "    Population 1 tends to have smaller values than population 2." & vbCrLf
                Else
                    sDocu = sDocu & "    Population 1 tends to have larger values than population 2." & vbCrLf
                End If
            Else
                sDocu = sDocu & "    Fail to reject the null hypothesis at the " & _
                               sSigLevel & " significance level." & vbCrLf
                sDocu = sDocu & "    There is not enough evidence to support the " & _
                                "alternative hypothesis." & vbCrLf
            End If
        End If

        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
    End Sub

    ''' <summary>
    ''' Sizes the picture box to the primary screen width by 1000 pixels. It disposes any earlier
    ''' shared Graphics and Bitmap before replacing them, so each run draws on a fresh white image.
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

    ''' <summary>
    ''' Draws both EDFs as step plots inside a 360 by 360 pixel area at (80, 60). x maps linearly
    ''' from the smaller first value to the larger last value of the two samples, and y = 60 + 360 -
    ''' 360*EDF because screen y grows downward. Example: a mid-range value with EDF 0.5 lands at
    ''' (260, 240).
    ''' </summary>
    Private Sub graphGraph()
        Dim xMin, xMax As Double
        Dim X1, Y1 As Integer
        Dim i, idx, iPos As Integer
        Dim valueX, valueY As Integer
        Dim widthOfX, heightOfY, startPointX, startPointY As Integer

        startPointX = 80
        startPointY = 60
        widthOfX = 360
        heightOfY = 360

        g.DrawString("KOLMOGOROV-SMIRNOV TWO-SAMPLE TEST", dFont, dBlack, _
        startPointX, (startPointY - 50), dFormat)
        g.DrawString("(Cumulative Distribution Function)", dFont, dBlack, _
        startPointX, (startPointY - 35), dFormat)

        g.DrawRectangle(kBlack, startPointX - 10, startPointY - 10, _
        widthOfX + 20, heightOfY + 20)

        g.DrawLine(kRed, startPointX + 20, startPointY + heightOfY + 45, _
        startPointX + 40, startPointY + heightOfY + 45)
        g.DrawString(sGroupName(1), dFont, dBlack, _
        startPointX + 50, startPointY + heightOfY + 35, dFormat)
        g.DrawLine(kBlue, startPointX + 20, startPointY + heightOfY + 60, _
        startPointX + 40, startPointY + heightOfY + 60)
        g.DrawString(sGroupName(2), dFont, dBlack, _
        startPointX + 50, startPointY + heightOfY + 50, dFormat)

        ' Tick marks every tenth on the left, right and bottom edges.
        For i = 0 To 10
            iPos = startPointY + i * heightOfY / 10
            g.DrawLine(kBlack, startPointX - 10, iPos, startPointX - 5, iPos)

            g.DrawLine(kBlack, startPointX + widthOfX + 5, iPos, startPointX + widthOfX + 10, iPos)

            iPos = startPointX + i * widthOfX / 10
            g.DrawLine(kBlack, iPos, startPointY + heightOfY + 5, iPos, startPointY + heightOfY + 10)
        Next

        ' Right-side labels every 0.2, placed from the bottom up.
        For i = 0 To 10 Step 2
            iPos = startPointY + heightOfY - i * heightOfY / 10
            g.DrawString(wDD(i / 10), dFont, dBlack, startPointX + _
            widthOfX + 15, iPos - 5)
        Next

        xMin = dDataZ(1, 1)
        If dDataZ(2, 1) < xMin Then xMin = dDataZ(2, 1)

        xMax = dDataZ(1, iN1)
        If dDataZ(2, iN2) > xMax Then xMax = dDataZ(2, iN2)

        iPos = startPointX + 0 * widthOfX / 10
        g.DrawString(wD(xMin, 2), dFont, dBlack, _
        iPos - 10, startPointY + heightOfY + 15, dFormat)
        iPos = startPointX + 5 * widthOfX / 10
        g.DrawString(wD((xMin + xMax) / 2, 2), dFont, dBlack, _
        iPos - 10, startPointY + heightOfY + 15, dFormat)
        iPos = startPointX + 10 * widthOfX / 10
        g.DrawString(wD(xMax, 2), dFont, dBlack, _
        iPos - 10, startPointY + heightOfY + 15, dFormat)

        X1 = startPointX
        Y1 = startPointY + heightOfY

        ' Each step goes across at the previous height to the new x, then up to the new EDF; X1
        ' and Y1 carry the previous corner, starting at bottom-left.
        For idx = 1 To iN1

            valueX = ((dDataZ(1, idx) - xMin) / (xMax - xMin)) * widthOfX
            If valueX < 0 Then valueX = 0
            If valueX > widthOfX Then valueX = widthOfX
            valueX = valueX + startPointX

            valueY = heightOfY * dEDF(1, idx)
            If valueY < 0 Then valueY = 0
            If valueY > heightOfY Then valueY = heightOfY
            valueY = startPointY + heightOfY - valueY

            g.DrawLine(kRed, X1, Y1, valueX, Y1)
            g.DrawLine(kRed, valueX, Y1, valueX, valueY)

            X1 = valueX
            Y1 = valueY
        Next idx
        ' The last EDF is 1, so this closing segment runs along the top edge to the right corner.
        g.DrawLine(kRed, valueX, valueY, startPointX + widthOfX, startPointY)

        X1 = startPointX
        Y1 = startPointY + heightOfY

        For idx = 1 To iN2

            valueX = ((dDataZ(2, idx) - xMin) / (xMax - xMin)) * widthOfX
            If valueX < 0 Then valueX = 0
            If valueX > widthOfX Then valueX = widthOfX
            valueX = valueX + startPointX

            valueY = heightOfY * dEDF(2, idx)
            If valueY < 0 Then valueY = 0
            If valueY > heightOfY Then valueY = heightOfY
            valueY = startPointY + heightOfY - valueY

            g.DrawLine(kBlue, X1, Y1, valueX, Y1)
            g.DrawLine(kBlue, valueX, Y1, valueX, valueY)

            X1 = valueX
            Y1 = valueY
        Next idx
        g.DrawLine(kBlue, valueX, valueY, startPointX + widthOfX, startPointY)
    End Sub

    ''' <summary>
    ''' Marks the largest gap found by findDiffMax with a circle on sample iWhichGroup's curve at
    ''' iWhereMax, a second circle biggerDmax pixels away vertically, and a line between them.
    ''' biggerDmax = dMaxWithSign * 360, negated for group 2, which puts the second circle on the
    ''' other sample's curve. For group 1 a positive gap means the other curve is lower, further
    ''' down the screen; dMaxWithSign 0.25 gives a 90-pixel line downward.
    ''' </summary>
    Private Sub graphFindDmax()
        Dim xMin, xMax As Double
        Dim biggerDmax As Integer

        Dim Dmax1, Dmax2 As Integer

        Dim widthOfX, heightOfY, startPointX, startPointY As Integer

        startPointX = 80
        startPointY = 60
        widthOfX = 360
        heightOfY = 360

        xMin = dDataZ(1, 1)
        If dDataZ(2, 1) < xMin Then xMin = dDataZ(2, 1)

        xMax = dDataZ(1, iN1)
        If dDataZ(2, iN2) > xMax Then xMax = dDataZ(2, iN2)

        biggerDmax = dMaxWithSign * heightOfY

        If iWhichGroup = 2 Then biggerDmax = biggerDmax * -1

        If iWhichGroup = 1 Then
            Dmax1 = startPointX + CInt(((dDataZ(1, iWhereMax) - xMin) / _
                                    (xMax - xMin)) * widthOfX)
            Dmax2 = startPointY + heightOfY - CInt(heightOfY * dEDF(1, iWhereMax))
        Else
            Dmax1 = startPointX + CInt(((dDataZ(2, iWhereMax) - xMin) / _
                                     (xMax - xMin)) * widthOfX)
            Dmax2 = startPointY + heightOfY - CInt(heightOfY * dEDF(2, iWhereMax))
        End If

        g.DrawEllipse(kBlack, Dmax1 - 3, Dmax2 - 3, 6, 6)
        g.DrawEllipse(kBlack, Dmax1 - 3, Dmax2 + biggerDmax - 3, 6, 6)
        g.DrawLine(kBlack, Dmax1, Dmax2, Dmax1, Dmax2 + biggerDmax)

        ' The label goes to the right in the left half of the plot, otherwise 120 pixels to the
        ' left; it shows dMax from findDmax, while the line length comes from dMaxWithSign.
        If Dmax1 < (startPointX + widthOfX / 2) Then
            g.DrawString("Dmax = " & wDD(dMax, iDeci), dFont, dBlack, _
            Dmax1 + 10, Dmax2 + biggerDmax / 2, dFormat)
        Else
            g.DrawString(writeStringRight(12, "Dmax = " & _
            writeDouble(iDeci, dMax)), dFont, dBlack, _
            Dmax1 - 120, Dmax2 + (biggerDmax / 2), dFormat)
        End If
    End Sub
    '//// THE GRAPHIC PORTION ENDS /////////////////////////////////////////////
End Class
