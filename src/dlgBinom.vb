' Computes binomial distribution results for n trials with success probability p and appends them
' as formatted text to the shared string sDocu. The two radio buttons keep the flags bShowAll and
' bShowSome opposite, and the OK handler branches on bShowSome. In range mode it validates four
' inputs, sums P(L <= X <= U) and adds a normal approximation. In table mode it reads n and p,
' then fills the class-level arrays in a fixed order: sizing comes first, then the exact
' probabilities, which feed the maximum, the bar chart and both cumulative tables. Either way
' writeTheResults is called, the dialog closes and focus moves to the rich text box of frmDocu.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Public Class dlgBinom
    ''' <summary>
    ''' Every calculation uses this as n; several methods declare a local iNum that shadows it, so
    ''' there the field is reached as Me.iNum.
    ''' </summary>
    Dim iNum As Integer     ' number of trials
    Dim sngProb As Single   ' probability for one trial
    ''' <summary>
    ''' Index k holds P(X = k), so this array and the two cumulative arrays are sized n + 1 by
    ''' makeReDim.
    ''' </summary>
    Dim dProb() As Double   ' probabilities 
    ''' <summary>
    ''' Largest entry of dProb, used only to scale the bar chart in writeProbability.
    ''' </summary>
    Dim dMax As Double      ' maximum probability value
    Dim dProbSumLess() As Double    ' cumulative probabilities at most.
    Dim dProbSumGreater() As Double ' cumulative probabilities at least.

    ''' <summary>
    ''' Kept opposite to each other by both radio button handlers; only bShowSome is read by the OK
    ''' handler.
    ''' </summary>
    Dim bShowAll As Boolean
    Dim bShowSome As Boolean
    ''' <summary>
    ''' Range-mode bounds of X, assigned only by checkFourNumbers.
    ''' </summary>
    Dim iLowerBound As Integer
    Dim iUpperBound As Integer
    ''' <summary>
    ''' Sum for P(L &lt;= X &lt;= U), filled by findProbFromLtoU and printed by sayProbFromLtoU.
    ''' </summary>
    Dim dProbLU As Double


    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Centres the dialog over frmMain and starts in table mode; checking the radio button also
    ''' fires its CheckedChanged handler, which sets the same flags.
    ''' </summary>
    Private Sub dlgBinom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.MdiParent = frmMain
        Me.Top = (frmMain.Height - Me.Height) / 2
        Me.Left = (frmMain.Width - Me.Width) / 2

        RadioButtonAll.Checked = True
        bShowSome = False
        bShowAll = True

        txtN.Focus()

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' 1 (blank)
        Call activateOtherForms()

        ' Range mode accepts n up to 10000, while table mode caps n at 200 and substitutes
        ' defaults instead of reporting an error.
        If bShowSome = True Then
            If checkFourNumbers() = True Then
                ' 2 P(a <= X <= b)
                Call findProbFromLtoU()
                Call sayProbFromLtoU()
                Call sayNormalApproximation()
            Else
                Call sayInputError()
            End If
        Else
            ' 3 table of probabilities
            Call readTwoNumbers()
            ' The order matters: the arrays must exist before findProbability fills dProb, findMax
            ' needs dProb to scale the bars, and both cumulative sums are built from dProb.
            Call makeReDim()
            Call findProbability()
            Call findMax()
            Call writeProbability()

            ' 4 cumulative probabilities [small <-> large]
            Call findCumulativeProbLess()
            Call writeCumulativeProbLess()

            Call findCumulativeProbGreater()
            Call writeCumulativeProbGreater()
        End If

        ' 5 display doc window
        Call writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

    End Sub


    ''' <summary>
    ''' Any failed check sets the result to False, but checking continues, so every field with
    ''' numeric text is still assigned. The bound checks at the end compare these values; for
    ''' example, n = 10, L = 3, U = 12 fails because U &gt; n.
    ''' </summary>
    Public Function checkFourNumbers() As Boolean
        Dim bOK As Boolean

        bOK = True
      If IsNumeric(txtN.Text) = True Then
         iNum = Val(txtN.Text)
         If iNum < 1 Or iNum > 10000 Then bOK = False
      Else
         bOK = False
      End If

        If IsNumeric(txtP.Text) = True Then
            sngProb = strToDouble(txtP.Text)
            If sngProb < 0 Or sngProb > 1 Then bOK = False
        Else
            bOK = False
        End If

        If IsNumeric(txtLbound.Text) = True Then
            ' strToDouble's result is stored in an Integer field; with Option Strict Off the
            ' conversion is implicit.
            iLowerBound = strToDouble(txtLbound.Text)
        Else
            bOK = False
        End If

        If IsNumeric(txtUbound.Text) = True Then
            iUpperBound = strToDouble(txtUbound.Text)
        Else
            bOK = False
        End If

        If iLowerBound < 0 Then bOK = False
        If iLowerBound > iUpperBound Then bOK = False
        If iUpperBound > iNum Then bOK = False

        checkFourNumbers = bOK
    End Function

    ''' <summary>
    ''' Echoes the values as last stored in the fields next to the rule each must satisfy; a field
    ''' whose text was not numeric keeps whatever value it held before.
    ''' </summary>
    Private Sub sayInputError()
        sDocu &= "Please check some of your input values:" & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "  n = " & writeIntegerLeft(8, iNum)
        sDocu &= "  --> This must be a positive integer less than or equal to 10000." & vbCrLf
        sDocu &= "  p = " & writeStringLeft(8, sngProb)
        sDocu &= "  --> This must be a number between 0 and 1, inclusively." & vbCrLf
        sDocu &= "  L = " & writeIntegerLeft(8, iLowerBound)
        sDocu &= "  --> Lower bound must be a positive integer between 0 and Upper bound, inclusively." & vbCrLf
        sDocu &= "  U = " & writeIntegerLeft(8, iUpperBound)
        sDocu &= "  --> Upper bound must be a positive integer between Lower bound and n, inclusively." & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub


    ''' <summary>
    ''' Unlike checkFourNumbers, this never rejects input: an invalid n becomes 10 and an invalid p
    ''' becomes 0.5, each with a warning line in the document. The two trailing blank lines appear
    ''' only if something was replaced.
    ''' </summary>
    Private Sub readTwoNumbers()
        Dim bOK As Boolean

        bOK = True
      If IsNumeric(txtN.Text) = True Then
         iNum = Val(txtN.Text)
         If iNum < 1 Or iNum > 200 Then
            sDocu &= "    ! Number of trials must be 1 <= n <= 200. Now n is set as n = 10" & vbCrLf
            iNum = 10
            bOK = False
         End If
      Else
         sDocu &= "    ! Number of trials must be 1 <= n <= 200. Now n is set as n = 10" & vbCrLf
         iNum = 10
         bOK = False
      End If

        If IsNumeric(txtP.Text) = True Then
            sngProb = (strToDouble(txtP.Text))
            If sngProb < 0 Or sngProb > 1 Then
                sDocu &= "    ! Probability must be between 0 and 1, inclusive. Now p is set as p = 0.5" & vbCrLf
                sngProb = 0.5
                bOK = False
            End If
        Else
            sDocu &= "    ! Probability must be between 0 and 1, inclusive. Now p is set as p = 0.5" & vbCrLf
            sngProb = 0.5
            bOK = False
        End If

        If bOK = False Then sDocu &= vbCrLf & vbCrLf
    End Sub


    ''' <summary>
    ''' The local iNum is the loop value k, while Me.iNum is n; the value of findPfromNPX(n, p, k)
    ''' is added for every k from L to U inclusive.
    ''' </summary>
    Private Sub findProbFromLtoU()
        Dim iNum As Integer

        dProbLU = 0
        For iNum = iLowerBound To iUpperBound
            dProbLU += findPfromNPX(Me.iNum, sngProb, iNum)
        Next
    End Sub

    Private Sub sayProbFromLtoU()
        sDocu &= "PROBABILITY IN BINOMIAL DISTRIBUTION" & vbCrLf & vbCrLf
        sDocu &= "    B( " & iNum & ", " & sngProb & " )" & vbCrLf
        sDocu &= "    P( " & iLowerBound & " <= X <= " & iUpperBound & " ) = " & writeDouble(iDeciP, dProbLU) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub

    Private Sub sayNormalApproximation()
        Dim dMean As Double
        Dim dVari As Double
        Dim dStan As Double
        Dim dLtmp As Double
        Dim dRtmp As Double
        Dim dZleft As Double
        Dim dZright As Double
        Dim dPconti As Double

        dMean = iNum * sngProb
        dVari = iNum * sngProb * (1 - sngProb)
        dStan = Math.Sqrt(dVari)
        ' p = 0 or p = 1 gives a variance of 0, so the z values below would divide by zero; the
        ' section is reported as unavailable instead.
        If dStan = 0 Then
            sDocu &= "NORMAL APPROXIMATION" & vbCrLf & vbCrLf
            sDocu &= "    Normal approximation cannot be calculated because the standard deviation is 0." & vbCrLf
            sDocu &= vbCrLf & vbCrLf
            Exit Sub
        End If
        dPconti = 0

        ' A continuity correction widens each bound by 0.5, but a bound at 0 or at n is left as
        ' is. Example: n = 10, p = 0.5, L = 3, U = 7 gives mean 5, standard deviation about
        ' 1.5811, interval 2.5 to 7.5, and z from about -1.5811 to 1.5811.
        If iLowerBound = 0 Then
            dLtmp = 0
        Else
            dLtmp = iLowerBound - 0.5
        End If

        If iUpperBound = iNum Then
            dRtmp = iNum
        Else
            dRtmp = iUpperBound + 0.5
        End If

        dZleft = (dLtmp - dMean) / dStan
        dZright = (dRtmp - dMean) / dStan

        ' Difference of findLeftFromZ evaluated at the right and left z values.
        dPconti = findLeftFromZ(dZright) - findLeftFromZ(dZleft)

        sDocu &= "NORMAL APPROXIMATION" & vbCrLf & vbCrLf
        sDocu &= "    Mean = " & iNum & " * " & sngProb & " = "
        sDocu &= writeDouble(iDeci, dMean) & vbCrLf
        sDocu &= "    Variance = " & iNum & " * " & sngProb & " * ( 1 - " & sngProb & " ) = "
        sDocu &= writeDouble(iDeci, dVari) & vbCrLf
        sDocu &= "    Standard deviation = " & writeDouble(iDeci, dVari) & " ^ 0.5 = "
        sDocu &= writeDouble(iDeci, dStan) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    P( " & dLtmp & " < X < " & dRtmp & " ) = "
        sDocu &= "P( " & writeDouble(iDeci, dZleft) & " < Z < " & writeDouble(iDeci, dZright) & " ) = "
        sDocu &= writeDouble(iDeciP, dPconti) & vbCrLf
        sDocu &= vbCrLf
        sDocu &= vbCrLf
    End Sub


    ''' <summary>
    ''' Indices run 0 through n, because New Double(iNum) declares an upper bound, not a length.
    ''' </summary>
    Private Sub makeReDim()
        dProb = New Double(iNum) {}
        dProbSumLess = New Double(iNum) {}
        dProbSumGreater = New Double(iNum) {}

    End Sub

    ''' <summary>
    ''' Builds each C(n, k) p^k (1 - p)^(n - k) as one running product. For every j from 1 to n it
    ''' multiplies by j, then divides by the next factor of k! and multiplies by p for the first k
    ''' steps, or divides by the next factor of (n - k)! and multiplies by 1 - p for the rest. The
    ''' factorials therefore never grow on their own. Example n = 2, k = 1: 1 * 1 / 1 * p = p, then
    ''' p * 2 / 1 * (1 - p) = 2p(1 - p).
    ''' </summary>
    Private Sub findProbability()
        Dim dProbTmp As Double
        Dim iNum1 As Integer
        Dim iNum2 As Integer
        Dim iNum1x As Integer
        Dim iNum2x As Integer

        dProbTmp = 1
        iNum1 = 1
        iNum2 = 1

        For iNum1x = 0 To iNum
            For iNum2x = 1 To iNum
                dProbTmp = dProbTmp * iNum2x
                If iNum2x <= iNum1x Then
                    dProbTmp = dProbTmp / iNum1
                    dProbTmp = dProbTmp * sngProb
                    iNum1 = iNum1 + 1
                Else
                    dProbTmp = dProbTmp / iNum2
                    dProbTmp = dProbTmp * (1 - sngProb)
                    iNum2 = iNum2 + 1
                End If
            Next iNum2x

            ' Counters and product are reset so the next k starts from 1.
            iNum1 = 1
            iNum2 = 1
            dProb(iNum1x) = dProbTmp
            dProbTmp = 1
        Next iNum1x
    End Sub

    Private Sub findMax()
        Dim iNum As Integer

        ' Scans indices 0 to n; the local iNum shadows the field n.
        dMax = dProb(0)
        For iNum = 1 To Me.iNum
            If dProb(iNum) > dMax Then dMax = dProb(iNum)
        Next
    End Sub

    Private Sub writeProbability()
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim i4 As Integer

        ' Scales the bars so the largest probability maps to about 50; because the star loop steps
        ' by 2, the longest bar gets about 25 stars. Example: dMax = 0.25 gives i1 = 200, and a
        ' probability of 0.1 gives i3 = 20 and 10 stars.
        i1 = Int(50 / dMax)
        sDocu &= "BINOMIAL PROBABILITY WHEN N = " & iNum & " AND P = " & Format(sngProb, "0.0###") & vbCrLf
        sDocu &= vbCrLf
        sDocu &= "    mean = " & writeDouble(iDeci, iNum * sngProb) & vbCrLf
        sDocu &= "    standard deviation = " & writeDouble(iDeci, (iNum * sngProb * (1 - sngProb)) ^ 0.5) & vbCrLf
        sDocu &= vbCrLf

        For i2 = 0 To iNum
            sDocu &= "    P(X =" & writeIntegerRight(4, i2) & ") = " & writeDoubleRight(6, 4, dProb(i2))
            sDocu &= "  "
            i3 = Int(dProb(i2) * i1)

            For i4 = 1 To i3 Step 2
                sDocu &= "*"
            Next i4
            sDocu &= vbCrLf
        Next i2
        sDocu &= vbCrLf & vbCrLf
    End Sub


    Private Sub findCumulativeProbLess()
        Dim iNum As Integer

        ' Running sum from the left, so entry k is P(X <= k) and entry n sums all of dProb.
        dProbSumLess(0) = dProb(0)
        For iNum = 1 To Me.iNum
            dProbSumLess(iNum) = dProbSumLess(iNum - 1) + dProb(iNum)
        Next
    End Sub

    Private Sub writeCumulativeProbLess()
        Dim iNum1 As Integer
        Dim iNum2 As Integer
        Dim iNum3 As Integer

        sDocu = sDocu & "CUMULATIVE BINOMIAL PROBABILITY (1) WHEN N = " & iNum & _
            " AND P = " & Format(sngProb, "0.0###") & vbCrLf & vbCrLf

        For iNum1 = 0 To iNum
            ' Uses a fixed scale of 80 rather than dMax, so with the step of 2 a cumulative value
            ' of 1 draws 40 stars and 0.5 draws 20.
            iNum2 = Int(dProbSumLess(iNum1) * 80)

            sDocu = sDocu & "    P(X <=" & writeIntegerRight(3, iNum1) & _
            ") = " & writeDoubleRight(6, 4, dProbSumLess(iNum1))

            sDocu = sDocu & "  "

            For iNum3 = 1 To iNum2 Step 2
                sDocu = sDocu & "*"
            Next

            sDocu = sDocu & vbCrLf
        Next

        sDocu = sDocu & vbCrLf & vbCrLf
    End Sub

    Private Sub findCumulativeProbGreater()
        Dim iNum As Integer

        ' Running sum from the right, seeded with P(X = n), so entry k is P(X >= k) and entry 0 is
        ' the total of dProb.
        dProbSumGreater(Me.iNum) = dProb(Me.iNum)
        For iNum = Me.iNum - 1 To 0 Step -1
            dProbSumGreater(iNum) = dProbSumGreater(iNum + 1) + dProb(iNum)
        Next
    End Sub

    Private Sub writeCumulativeProbGreater()
        Dim iNum1 As Integer
        Dim iNum2 As Integer
        Dim iNum3 As Integer

        sDocu = sDocu & "CUMULATIVE BINOMIAL PROBABILITY (2) WHEN N = " & iNum & _
            " AND P = " & Format(sngProb, "0.0###") & vbCrLf & vbCrLf

        For iNum1 = 0 To iNum
            ' Same fixed scale of 80 as the at-most table, so both charts are directly comparable.
            iNum2 = Int(dProbSumGreater(iNum1) * 80)

            sDocu = sDocu & "    P(X >=" & writeIntegerRight(3, iNum1) & _
            ") = " & writeDoubleRight(6, 4, dProbSumGreater(iNum1))

            sDocu = sDocu & "  "

            For iNum3 = 1 To iNum2 Step 2
                sDocu = sDocu & "*"
            Next

            sDocu = sDocu & vbCrLf
        Next

        sDocu = sDocu & vbCrLf & vbCrLf
    End Sub


    ''' <summary>
    ''' Entering either bound box switches to range mode, so typing bounds is enough to select it
    ''' before pressing OK.
    ''' </summary>
    Private Sub txtLbound_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLbound.GotFocus
        RadioButtonSome.Checked = True
    End Sub

    Private Sub txtUbound_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUbound.GotFocus
        RadioButtonSome.Checked = True
    End Sub


    ''' <summary>
    ''' Both handlers set the pair from their own button's state, so whichever fires last leaves the
    ''' flags matching the checked button.
    ''' </summary>
    Private Sub RadioButtonAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAll.CheckedChanged
        If RadioButtonAll.Checked Then
            bShowAll = True
            bShowSome = False
        Else
            bShowAll = False
            bShowSome = True
        End If
    End Sub

    Private Sub RadioButtonSome_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSome.CheckedChanged
        If RadioButtonSome.Checked Then
            bShowAll = False
            bShowSome = True
        Else
            bShowAll = True
            bShowSome = False
        End If
    End Sub
End Class
