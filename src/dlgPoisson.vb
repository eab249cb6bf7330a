' Computes a Poisson distribution for a user-entered mean m and appends it as text tables with
' asterisk bar charts to the shared sDocu string. The OK handler drives a fixed sequence: read m,
' size the arrays from m, fill the point probabilities and their maximum, then the lower and upper
' cumulative sums, and optionally a sum over a user range. Fields carry state between these steps,
' so each step relies on the ones before it having run. The two range text boxes switch the range
' option on and off as they are edited.
Option Explicit On
Option Strict On

Imports System.Math

Public Class dlgPoisson
    ' User parameters
    Private dMean As Double

    ' Arrays and their related parameters
    Private iNum As Integer
    Private dProb() As Double       ' Probability
    Private dMax As Double          ' Maximum probability

    ''' <summary>
    ''' Holds running sums P(X &lt;= i) at first; findProbSumGreater later overwrites it with P(X
    ''' &gt;= i).
    ''' </summary>
    Private dProbSumLess() As Double
    Private dProbSumGreater() As Double

    ''' <summary>
    ''' Inclusive bounds of the optional range, read from the two range text boxes.
    ''' </summary>
    Private iLower As Integer
    Private iUpper As Integer

    ' Buttons
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()


    End Sub


    ' Form
    Private Sub dlgPoisson_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Form components
        Me.MdiParent = frmMain
        ' Centres the dialog over frmMain using the two forms' current sizes.
        Me.Top = CInt((frmMain.Height - Me.Height) / 2)
        Me.Left = CInt((frmMain.Width - Me.Width) / 2)

        CheckBoxLfromU.Checked = False


        ' Focus on txtM
        txtM.Focus()

    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK

        ' The steps below must keep this order: sizing needs m, the bar scale needs dMax, and the
        ' lower sums must be written before findProbSumGreater replaces them.
        activateOtherForms()

        readMean()

        redimArray()

        findProbability()
        findMax()
        writeProbability()

        findProbSumLess()
        writeProbSumLess()

        findProbSumGreater()
        writeProbSumGreater()

        If (CheckBoxLfromU.Checked = True) Then
            If (readLowerUpper()) Then
                findPfromLtoU()
            Else
                sayInputError()
            End If
        End If


        writeTheResults()

        Me.Close()

        frmDocu.richText.Focus()

    End Sub


    Private Sub readMean()
        Dim bOK As Boolean = True

        If (IsNumeric(txtM.Text)) Then
            ' A negative or non-numeric entry falls back to m = 5, and a note is added to the
            ' output first.
            dMean = strToDouble(txtM.Text)
            If (dMean < 0) Then
                sDocu = sDocu + "    ! The value m must be a positive real number. NOW m is set as m = 5" + vbCrLf
                dMean = 5
                bOK = False
            End If
        Else
            sDocu = sDocu + "    ! The value m must be a positive real number. Now m is set as m = 5" + vbCrLf
            dMean = 5
            bOK = False
        End If

        ' Two blank lines separate the fallback note from the tables that follow.
        If (bOK = False) Then
            sDocu = sDocu + vbCrLf + vbCrLf
        End If


    End Sub


    ''' <summary>
    ''' Table covers X = 0..iNum, with iNum = floor(12 * sqrt(m)), raised to floor(m + 6 * sqrt(m))
    ''' when that is larger, and at least 10. For m = 4, iNum =
    ''' 24; for m = 0.25, 12 * 0.5 = 6, so iNum = 10. ReDim with iNum gives iNum + 1 slots.
    ''' </summary>
    Private Sub redimArray()
        iNum = CInt(Int((dMean ^ 0.5) * 12))
        If (iNum < dMean + (dMean ^ 0.5) * 6) Then
            iNum = CInt(Int(dMean + (dMean ^ 0.5) * 6))
        End If
        If (iNum < 10) Then
            iNum = 10
        End If
        ReDim dProb(iNum)
        ReDim dProbSumLess(iNum)
        ReDim dProbSumGreater(iNum)
    End Sub

    Private Sub findProbability()
        Dim e As Double = 2.718281828
        Dim dNume, dTemp As Double
        Dim i, j As Integer
        Dim dDeno As Integer = 1

        ' Computes e^-m once; each table entry then multiplies it by m^i / i!.
        dNume = 1 / (e ^ dMean)
        dProb(0) = dNume
        For i = 1 To iNum
            dTemp = dNume
            ' Builds m^i / i! as the product (m/1)(m/2)...(m/i). For m = 2 and i = 3 this gives
            ' e^-2 * 8/6. dDeno is reset to 1 after each i.
            For j = 1 To i
                dTemp *= dMean
                dTemp /= dDeno
                dDeno += 1
            Next
            dProb(i) = dTemp
            dDeno = 1
        Next

    End Sub

    Private Sub findMax()
        Dim i As Integer
        dMax = dProb(0)
        For i = 1 To iNum
            If (dProb(i) > dMax) Then
                dMax = dProb(i)
            End If
        Next

    End Sub

    Private Sub writeProbability()
        Dim i, j, iTemp1, iTemp2 As Integer

        ' Scales bars so the largest probability maps to 50. For dMax = 0.2, iTemp1 = 250. If dMax
        ' is not positive, iTemp1 stays 0 and no bars are drawn.
        If (dMax > 0) Then
            iTemp1 = CInt(Int(50 / dMax))
        End If

        sDocu += "POISSON PROBABILITY WHEN m = " + CStr(dMean) + vbCrLf + vbCrLf
        For i = 0 To iNum
            sDocu += "    P(X = " + writeIntegerRight(3, i) + ") = " _
                  + writeDoubleRight(6, 4, dProb(i)) + " "
            iTemp2 = CInt(Int(iTemp1 * dProb(i)))
            ' Step 2 prints one star per two units. Continuing the example, a probability of 0.2
            ' gives 50 units and 25 stars.
            For j = 1 To iTemp2 Step 2
                sDocu += "*"
            Next
            sDocu += vbCrLf
        Next
        sDocu += vbCrLf + vbCrLf

    End Sub

    Private Sub findProbSumLess()
        Dim i As Integer

        dProbSumLess(0) = dProb(0)
        For i = 1 To iNum
            dProbSumLess(i) = dProbSumLess(i - 1) + dProb(i)
        Next
    End Sub

    Private Sub writeProbSumLess()
        Dim i, j, iTemp As Integer

        sDocu += "CUMULATIVE POISSON PROBABILITY (1) WHEN m = " + CStr(dMean) + vbCrLf + vbCrLf
        For i = 0 To iNum
            sDocu += "    P(X <=" + writeIntegerRight(3, i) + ") = " _
                  + writeDoubleRight(6, 4, dProbSumLess(i)) + " "

            ' Cumulative values lie in 0..1, so a fixed scale of 80 is used. A value of 1 gives 40
            ' stars.
            iTemp = CInt(Int(dProbSumLess(i) * 80))
            For j = 1 To iTemp Step 2
                sDocu += "*"
            Next
            sDocu += vbCrLf

        Next
        sDocu += vbCrLf + vbCrLf
    End Sub

    Private Sub findProbSumGreater()
        Dim i As Integer

        ' Sums from the top of the table downwards into dProbSumLess, so entry i becomes P(i <= X
        ' <= iNum); probability above iNum is not included.
        dProbSumLess(iNum) = dProb(iNum)
        For i = iNum - 1 To 0 Step -1
            dProbSumLess(i) = dProbSumLess(i + 1) + dProb(i)
        Next
    End Sub

    Private Sub writeProbSumGreater()
        Dim i, j, iTemp As Integer

        sDocu += "CUMULATIVE POISSON PROBABILITY (2) WHEN m = " + CStr(dMean) + vbCrLf + vbCrLf
        For i = 0 To iNum
            sDocu += "    P(X >=" + writeIntegerRight(3, i) + ") = " _
                  + writeDoubleRight(6, 4, dProbSumLess(i)) + " "

            iTemp = CInt(Int(dProbSumLess(i) * 80))
            For j = 1 To iTemp Step 2
                sDocu += "*"
            Next
            sDocu += vbCrLf

        Next
        sDocu += vbCrLf + vbCrLf
    End Sub


    ''' <summary>
    ''' Returns False if either box holds non-numeric text, either bound is negative, or Lower
    ''' exceeds Upper. An empty box counts as 0. CInt rounds fractional input, so 2.5 becomes 2.
    ''' </summary>
    Function readLowerUpper() As Boolean
        readLowerUpper = True

        If (IsNumeric(TextBoxLower.Text)) Then
            iLower = CInt(strToDouble(TextBoxLower.Text))
        ElseIf (TextBoxLower.Text = "") Then
            iLower = 0
        Else
            readLowerUpper = False
        End If

        If (IsNumeric(TextBoxUpper.Text)) Then
            iUpper = CInt(strToDouble(TextBoxUpper.Text))
        ElseIf (TextBoxUpper.Text = "") Then
            iUpper = 0
        Else
            readLowerUpper = False
        End If

        If (iLower < 0) Then
            readLowerUpper = False
        End If
        If (iUpper < 0) Then
            readLowerUpper = False
        End If
        ' For example, Lower "3" with an empty Upper gives iUpper = 0, which fails this check.
        If (iLower > iUpper) Then
            readLowerUpper = False
        End If

    End Function

    Private Sub findPfromLtoU()
        Dim i As Integer
        Dim dTemp As Double = 0

        ' Calls findPoissonProbability for each i rather than reading dProb, so the range is not
        ' limited to 0..iNum.
        For i = iLower To iUpper
            dTemp += findPoissonProbability(dMean, i)
        Next

        sDocu += "CUMULATIVE POISSON PROBABILITY (3) WHEN m = " + CStr(dMean) + vbCrLf + vbCrLf
        sDocu += "    P(" + CStr(iLower) + " <= X <= " + CStr(iUpper) + ") = "
        sDocu += writeDouble(iDeciP, dTemp) + vbCrLf
        sDocu += vbCrLf
        sDocu += vbCrLf

    End Sub


    ''' <summary>
    ''' Reports the bounds as they stand after readLowerUpper.
    ''' </summary>
    Private Sub sayInputError()
        sDocu += "    P(" + CStr(iLower) + " <= X <= " + CStr(iUpper) + ") " _
              + "cannot be calculated. Please check the followings." + vbCrLf
        sDocu += vbCrLf
        sDocu += "    Lower = " + CStr(iLower)
        sDocu += "  --> This value must be a positive integer less than or equal to the Upper." + vbCrLf
        sDocu += "    Upper = " + CStr(iUpper)
        sDocu += "  --> This value must be a positive integer greater than or equal to the Lower." + vbCrLf
        sDocu += vbCrLf
        sDocu += vbCrLf
    End Sub


    Private Sub TextBoxLower_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxLower.TextChanged
        ' Editing either box ticks the range option. Clearing either one unticks it, even when the
        ' other box still holds text.
        If (TextBoxLower.Text = "") Then
            CheckBoxLfromU.Checked = False
        Else
            CheckBoxLfromU.Checked = True
        End If
    End Sub

    Private Sub TextBoxUpper_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxUpper.TextChanged
        If (TextBoxUpper.Text = "") Then
            CheckBoxLfromU.Checked = False
        Else
            CheckBoxLfromU.Checked = True
        End If
    End Sub
End Class
