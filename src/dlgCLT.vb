' Builds a text report on the central limit theorem using dice and appends it to the shared sDocu
' string; OK then calls writeTheResults and closes the dialog. In the default mode, readSampleSize
' and readHowMany clamp the inputs. generateRandomNumbers fills iData, findEachMean averages each
' roll, countPerGroup bins those means into lCount, and showPlot and showEachMean write a
' histogram and the list of means. When the check box is set, findRawData instead counts every
' possible total of 1 to 7 dice into iDiceNumber, and writeTitle and drawSeroData print that exact
' distribution. The check box handler switches the mode flag, and the text handlers only keep the
' instruction labels current.
Imports System.Windows.Forms

Public Class dlgCLT

    ''' <summary>
    ''' lSampleSize is the number of dice per roll (1 to 500 when simulating, 1 to 7 for all
    ''' outcomes); lHowManyTimes is the number of rolls (1 to 1000).
    ''' </summary>
    Private lSampleSize, lHowManyTimes As Long
    ''' <summary>
    ''' iData(i, j) holds die j of roll i; row 0 and column 0 stay unused because every loop starts
    ''' at 1.
    ''' </summary>
    Private iData(,) As Integer
    ''' <summary>
    ''' Bin k counts means that round to 1 + k/12, so bin 0 is mean 1 and bin 60 is mean 6; it is
    ''' zeroed only in Load.
    ''' </summary>
    Private lCount(60) As Long
    ''' <summary>
    ''' iDiceNumber(q) counts the outcomes whose dice total is q + lSampleSize - 1.
    ''' </summary>
    Private iDiceNumber() As Long
    Private dMeanCLT() As Double
    Private dTotalMeanCLT As Double
    ''' <summary>
    ''' Selects the branch OK runs; only the check box click sets it.
    ''' </summary>
    Private isAllPossibleOutcomes As Boolean
    Private lblTemp1, lblTemp2, lblTemp3 As String

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
      ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Empties the shared report text so a cancel leaves nothing of this dialog behind.
        sDocu = ""
        Me.Close()
    End Sub

    Private Sub dlgCLT_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs however the dialog ends, so activateOtherForms is reached here even after a button
        ' handler has already called it.
        activateOtherForms()
    End Sub

    Private Sub dlgCLT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' The dialog becomes an MDI child of frmMain, so it is centred on frmMain's size.
        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        chkAllPossibleOutcomes.Checked = False

        ' The choices stop at 7 because findRawData only has loop cases up to seven dice; the box
        ' stays disabled until the check box is set.
        With Me.cboNumberOfDice
            .Items.Add("1")
            .Items.Add("2")
            .Items.Add("3")
            .Items.Add("4")
            .Items.Add("5")
            .Items.Add("6")
            .Items.Add("7")
            .Text = "4"
        End With
        Me.cboNumberOfDice.Enabled = False

        lblProc1.Text = "1. Roll 30 dice and find the mean."
        lblProc2.Text = "2. Repeat this process 100 times."
        lblProc3.Text = "3. Plot the means."
        For i = 0 To 60
            lCount(i) = 0
        Next i
        ' Seeds Rnd from the system timer.
        Randomize()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()

        ' Order matters: the readers set the sizes before generateRandomNumbers redimensions the
        ' arrays, and countPerGroup needs the means from findEachMean.
        If Not isAllPossibleOutcomes Then
            readSampleSize()
            readHowMany()
            generateRandomNumbers()
            findEachMean()
            countPerGroup()
            showPlot()
            showEachMean()
        Else
            ' The combo text can be typed, so a non-numeric or out-of-range value falls back to 4
            ' dice, keeping to the 1 to 7 cases of findRawData.
            If IsNumeric(Me.cboNumberOfDice.Text) Then
                lSampleSize = Me.cboNumberOfDice.Text
                If (lSampleSize > 7) Or (lSampleSize < 1) Then lSampleSize = 4
            Else
                lSampleSize = 4
            End If
            findRawData()
            writeTitle()
            drawSeroData()
        End If
        ' Both branches only append to sDocu; the result is written once, after either branch.
        writeTheResults()

        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub readSampleSize()
        Dim lTemp As Long

        ' Int floors before clamping, so "12.9" gives 12, "0" gives 1, "800" gives 500, and "abc"
        ' gives the default 30; txtSampleSize_TextChanged applies the same rules to the label.
        If IsNumeric(txtSampleSize.Text) Then
            lTemp = Int(CDbl(txtSampleSize.Text))
            If lTemp < 1 Then lSampleSize = 1 _
            Else If lTemp > 500 Then lSampleSize = 500 _
            Else lSampleSize = Int(lTemp)
        Else
            lSampleSize = 30
        End If

    End Sub

    Private Sub readHowMany()
        Dim lTemp As Long

        ' Same rules as readSampleSize, with a range of 1 to 1000 and a default of 100.
        If IsNumeric(txtHowManyTimes.Text) Then
            lTemp = Int(CDbl(txtHowManyTimes.Text))
            If lTemp < 1 Then lHowManyTimes = 1 _
            Else If lTemp > 1000 Then lHowManyTimes = 1000 _
            Else lHowManyTimes = Int(lTemp)
        Else
            lHowManyTimes = 100
        End If

    End Sub

    Private Sub generateRandomNumbers()
        Dim i, j As Long

        ' ReDim gives fresh zeroed arrays sized by the values just read.
        ReDim iData(lHowManyTimes, lSampleSize)
        ReDim dMeanCLT(lHowManyTimes)

        Randomize()
        For i = 1 To lHowManyTimes
            For j = 1 To lSampleSize
                ' Rnd returns values in [0, 1), so 6 * Rnd() + 1 lies in [1, 7) and Int yields
                ' faces 1 to 6 with equal chance.
                iData(i, j) = Int(6 * Rnd() + 1)
            Next j
        Next i

    End Sub

    Private Sub findEachMean()
        Dim ldTotalMeanCLT As Double
        Dim i, j As Long
        Dim ldTotalCLT As Double

        ' Keeps two sums: one per roll, reset on each row, and a grand total over all dice.
        ldTotalCLT = 0
        For i = 1 To lHowManyTimes
            ldTotalMeanCLT = 0
            For j = 1 To lSampleSize
                ldTotalMeanCLT = ldTotalMeanCLT + iData(i, j)
                ldTotalCLT = ldTotalCLT + iData(i, j)
            Next j
            dMeanCLT(i) = ldTotalMeanCLT / lSampleSize
        Next i
        ' Every roll has the same number of dice, so this equals the mean of the row means; for
        ' example, rolls (3,5) and (6,2) give 16 / 4 = 4.
        dTotalMeanCLT = ldTotalCLT / (lSampleSize * lHowManyTimes)

    End Sub

    Private Sub countPerGroup()
        Dim i, iTemp As Integer

        For i = 1 To lHowManyTimes
            ' Adding 0.5 before Int rounds 12 × (mean − 1) to the nearest bin; a mean of 3.5 gives
            ' 30.5, which becomes 30, the middle column. Means always lie from 1 to 6, so the
            ' index stays within 0 to 60.
            iTemp = Int(12 * dMeanCLT(i) - 12 + 0.5)
            lCount(iTemp) = lCount(iTemp) + 1
        Next i

    End Sub

    Private Sub showPlot()
        Dim i, iTemp1 As Integer
        Dim lMaxCount As Long

        lMaxCount = 0
        For i = 0 To 60
            If lCount(i) > lMaxCount Then lMaxCount = lCount(i)
        Next i

        sDocu = sDocu & "CENTRAL LIMIT THEOREM SIMULATION" & vbCrLf _
            & "  (Number of dice = " & lSampleSize & _
            "; Number of rollings = " & lHowManyTimes & ")" & vbCrLf

        sDocu = sDocu & vbCrLf
        ' Draws rows from the tallest count down; a column gets a star wherever its count reaches
        ' that row, forming vertical bars. The six leading spaces line column 0 up with the first
        ' '+'.
        For i = lMaxCount To 1 Step -1
            sDocu = sDocu & "      "
            For iTemp1 = 0 To 60
                If lCount(iTemp1) >= i Then sDocu = sDocu & "*" Else sDocu = sDocu & " "
            Next iTemp1
            sDocu = sDocu & "    " & vbCrLf
        Next i
        ' The ruler has a '+' every 12 columns, which is one unit of mean, under the labels 1 to
        ' 6.
        sDocu = sDocu & "  ----+-----------+-----------+-----------+-----------+-----------+----" & vbCrLf
        sDocu = sDocu & "      1           2           3           4           5           6    " & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub

    Private Sub showEachMean()
        Dim iTemp As Integer

        sDocu = sDocu & _
          "Means of " & lHowManyTimes & " rollings" & vbCrLf
        sDocu = sDocu & "  "
        ' Prints ten means per line, two spaces apart with none after the last; after every tenth,
        ' a new line starts with the same two-space indent.
        For iTemp = 1 To lHowManyTimes
            sDocu = sDocu & (writeDouble(iDeci, dMeanCLT(iTemp)))
            If iTemp < lHowManyTimes Then sDocu = sDocu & "  "
            If (iTemp Mod 10) = 0 Then
                sDocu = sDocu & vbCrLf
                sDocu = sDocu & "  "
            End If
        Next iTemp
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & "Mean of the sample means = " & _
            (writeDouble(iDeci, dTotalMeanCLT))
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub

    Private Sub findRawData()
        Dim dTemp As Double
        Dim i, j, k, l, m, n, p, iSum, q As Integer
        ' n dice total anywhere from n to 6n, which gives 5n + 1 distinct sums; 2 dice give 11
        ' sums, 2 to 12.
        Dim iLength As Integer = 6 + 5 * (lSampleSize - 1)

        ReDim iDiceNumber(iLength)
        iSum = 0

        ' Each case nests one loop per die to visit all 6^n outcomes exactly once; Case Else
        ' covers seven dice (279,936 outcomes), since OK clamps the count to 1 to 7.
        Select Case lSampleSize
            Case Is = 1
                For i = 1 To 6
                    iSum = i
                    dTemp = iSum / lSampleSize
                    ' (sum / n − 1) × n + 1 reduces to sum − n + 1, which maps the smallest total
                    ' to 1; with 2 dice a sum of 7 gives q = 6. Assigning to Integer rounds away
                    ' tiny floating-point error.
                    q = (dTemp - 1) * lSampleSize + 1
                    iDiceNumber(q) = iDiceNumber(q) + 1
                Next i
            Case Is = 2
                For i = 1 To 6
                    For j = 1 To 6
                        iSum = i + j
                        dTemp = iSum / lSampleSize
                        q = (dTemp - 1) * lSampleSize + 1
                        iDiceNumber(q) = iDiceNumber(q) + 1
                    Next j
                Next i
            Case Is = 3
                For i = 1 To 6
                    For j = 1 To 6
                        For k = 1 To 6
                            iSum = i + j + k
                            dTemp = iSum / lSampleSize
                            q = (dTemp - 1) * lSampleSize + 1
                            iDiceNumber(q) = iDiceNumber(q) + 1
                        Next k
                    Next j
                Next i
            Case Is = 4
                For i = 1 To 6
                    For j = 1 To 6
                        For k = 1 To 6
                            For l = 1 To 6
                                iSum = i + j + k + l
                                dTemp = iSum / lSampleSize
                                q = (dTemp - 1) * lSampleSize + 1
                                iDiceNumber(q) = iDiceNumber(q) + 1
                            Next l
                        Next k
                    Next j
                Next i
            Case Is = 5
                For i = 1 To 6
                    For j = 1 To 6
                        For k = 1 To 6
                            For l = 1 To 6
                                For m = 1 To 6
                                    iSum = i + j + k + l + m
                                    dTemp = iSum / lSampleSize
                                    q = (dTemp - 1) * lSampleSize + 1
                                    iDiceNumber(q) = iDiceNumber(q) + 1
                                Next m
                            Next l
                        Next k
                    Next j
                Next i
            Case Is = 6
                For i = 1 To 6
                    For j = 1 To 6
                        For k = 1 To 6
                            For l = 1 To 6
                                For m = 1 To 6
                                    For n = 1 To 6
                                        iSum = i + j + k + l + m + n
                                        dTemp = iSum / lSampleSize
                                        q = (dTemp - 1) * lSampleSize + 1
                                        iDiceNumber(q) = iDiceNumber(q) + 1
                                    Next n
                                Next m
                            Next l
                        Next k
                    Next j
                Next i
            Case Else
                For i = 1 To 6
                    For j = 1 To 6
                        For k = 1 To 6
                            For l = 1 To 6
                                For m = 1 To 6
                                    For n = 1 To 6
                                        For p = 1 To 6
                                            iSum = i + j + k + l + m + n + p
                                            dTemp = iSum / lSampleSize
                                            q = (dTemp - 1) * lSampleSize + 1
                                            iDiceNumber(q) = iDiceNumber(q) + 1
                                        Next p
                                    Next n
                                Next m
                            Next l
                        Next k
                    Next j
                Next i
        End Select

    End Sub

    Private Sub writeTitle()
        ' 6 ^ n is the number of outcomes counted; 4 dice give 1296.
        sDocu = sDocu & "CENTRAL LIMIT THEOREM SIMULATION" & vbCrLf _
            & "  (Number of dice = " & lSampleSize & _
            "; Number of outcomes = " & 6 ^ lSampleSize & ")" & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub

    Private Sub drawSeroData()
        Dim dTemp As Double
        Dim i, j, k As Integer
        Dim iTemp As Integer
        Dim iMaxLength As Integer = 36
        Dim lMaxCount As Long

        Dim iLength As Integer = 6 + 5 * (lSampleSize - 1)
        ' The distribution of totals is symmetric and peaks in the middle, so the middle entry is
        ' the maximum. With 2 dice, iLength is 11 and Int(12 / 2) = 6 points at sum 7, which has 6
        ' outcomes.
        lMaxCount = iDiceNumber(Int((iLength + 1) / 2))

        sDocu = sDocu & "    Freq  Mean  Relative frequency                     " & vbCrLf
        sDocu = sDocu & "    ---------------------------------------------------" & vbCrLf
        For i = 1 To iLength
            sDocu = sDocu & writeIntegerRight(8, iDiceNumber(i)) & "  "
            ' Maps entry i back to its mean; with 2 dice, i = 6 gives 3.5.
            dTemp = (i - 1) / lSampleSize + 1
            sDocu = sDocu & Format(dTemp, "0.00")
            ' '+' marks whole-number means and '|' marks the rest, forming the axis.
            If (dTemp = Int(dTemp)) Then sDocu = sDocu & " +" Else sDocu = sDocu & " |"
            ' Bars are capped at 36 stars: when the peak exceeds 36, each bar is scaled to count /
            ' peak × 36 and rounded on assignment; otherwise it gets one star per outcome. With 4
            ' dice the peak is 146, so a count of 73 draws 18 stars.
            If lMaxCount > iMaxLength Then
                iTemp = iDiceNumber(i) / lMaxCount * iMaxLength
            Else : iTemp = iDiceNumber(i)
            End If
            For j = 1 To iTemp
                sDocu = sDocu & "*"
            Next j
            sDocu = sDocu & vbCrLf
        Next i
        sDocu = sDocu & "    ---------------------------------------------------" & vbCrLf
        ' The footer shows the total number of outcomes and the mean of a single die, 3.50, which
        ' is the centre of every chart.
        sDocu = sDocu & _
            writeLongRight(8, (6 ^ lSampleSize)) & "  3.50" & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub

    Private Sub cboNumberOfDice_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumberOfDice.SelectedIndexChanged
        lblProc1.Text = "1. When you roll " + Me.cboNumberOfDice.Text + " dice,"

    End Sub

    Private Sub chkAllPossibleOutcomes_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllPossibleOutcomes.Click
        ' Enables only the inputs of the chosen mode and rewrites the steps; the unchecked branch
        ' shows the raw text, not yet clamped.
        If chkAllPossibleOutcomes.Checked Then
            isAllPossibleOutcomes = True
            txtSampleSize.Enabled = False
            txtHowManyTimes.Enabled = False
            cboNumberOfDice.Enabled = True
            lblProc1.Text = "1. When you roll " + Me.cboNumberOfDice.Text + " dice,"
            lblProc2.Text = "   find the means for all possible outcomes."
            lblProc3.Text = "2. Plot the means."
        Else
            isAllPossibleOutcomes = False
            txtSampleSize.Enabled = True
            txtHowManyTimes.Enabled = True
            cboNumberOfDice.Enabled = False
            lblProc1.Text = "1. Roll " + Me.txtSampleSize.Text + " dice and find the mean."
            lblProc2.Text = "2. Repeat this process " + Me.txtHowManyTimes.Text + " times."
            lblProc3.Text = "3. Plot the means."
        End If

    End Sub

    Private Sub txtSampleSize_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSampleSize.TextChanged
        ' This local hides the field of the same name, so the field is never set here.
        Dim lblTemp1 As String
        Dim sngTemp As Single

        ' Mirrors the clamping in readSampleSize so the label shows the count OK will use; Int
        ' drops any fraction.
        If Not IsNumeric(txtSampleSize.Text) Then
            lblTemp1 = "30"
        Else : sngTemp = txtSampleSize.Text
            If sngTemp > 500 Then
                lblTemp1 = "500"
            ElseIf sngTemp < 1 Then
                lblTemp1 = "1"
            Else : lblTemp1 = Int(sngTemp)
            End If
        End If
        lblProc1.Text = "1. Roll " + lblTemp1 + " dice and find the mean."

    End Sub

    Private Sub txtHowManyTimes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHowManyTimes.TextChanged
        ' This local also hides the field, with the same effect.
        Dim lblTemp2 As String = ""
        Dim sngTemp As Single

        ' Mirrors readHowMany, using the 1 to 1000 range and a default of 100.
        If Not IsNumeric(txtHowManyTimes.Text) Then
            lblTemp2 = "100"
        Else : sngTemp = txtHowManyTimes.Text
            If sngTemp > 1000 Then
                lblTemp2 = "1000"
            ElseIf sngTemp < 1 Then
                lblTemp2 = "1"
            Else : lblTemp2 = Int(sngTemp)
            End If
        End If
        lblProc2.Text = "2. Repeat this process " + lblTemp2 + " times."

    End Sub

End Class
