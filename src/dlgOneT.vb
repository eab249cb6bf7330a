' Runs a one-sample test of a population mean from a sample size, mean and standard deviation, and
' appends the report to the shared text sDocu. The load handler fills the inputs from the first
' data set and snapshots them, and OK reads the inputs into fields, computes the standard error
' and test statistic, then appends the sections in report order. The report runs the test twice,
' with the normal distribution and then with the t-distribution. Each critical value step stores
' the bounds in dCriticalLeft and dCriticalRight, which sayReject compares against dTS, so each
' critical value step must come before its sayReject call.
Option Explicit On

Public Class dlgOneT
    '-----------------------------------------------------------------------------------------------------------
    ' dlgOneT.vb   : dialog form for a test for a population mean
    '
    ' Category:  dialog form
    '
    ' These variables are defined in module 'modPublicVar' : global variables
    '
    '   sDocu     : to form a summary statistics of the input data
    '
    '-----------------------------------------------------------------------------------------------------------

    'user input
    Private iGivenN As Integer, iNt As Integer
    ''' <summary>
    ''' dMt and dSt, with iNt, hold the values shown when the form loaded, so OK can tell whether
    ''' the user edited them.
    ''' </summary>
    Private dGivenMean As Double, dMt As Double
    Private dGivenSD As Double, dSt As Double
    ''' <summary>
    ''' True when any edited value differs from its loaded one; the plots of the stored data are
    ''' then skipped, because they would not match the numbers tested.
    ''' </summary>
    Private bValuesModified As Boolean
    Private dHypotheticalMean As Double
    Private cHypotheticalMean As String
    ''' <summary>
    ''' 1 is two-sided, 2 is greater than, 3 is less than; 4 means the combo text matched none of
    ''' these, and every section then omits its option-specific lines.
    ''' </summary>
    Private iWhichOpt As Integer
    Private cWhichOpt As String
    Private cProb As String
    Private sSigLevel As Single

    'program
    Private dCriticalLeft As Object
    Private dCriticalRight As Object
    Private dNewSE As Double
    Private dTS As Double
    Private dProb As Double
    Private iDF As Integer

#Region "Form-Level Events (Load, Click)"
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        activateOtherForms()
        ' Cancel discards the pending report text.
        sDocu = ""
        Me.Close()
    End Sub
    Private Sub dlgOneT_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        activateOtherForms()
    End Sub
    Private Sub dlgOneT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.MdiParent = frmMain

        With Me
            ' Centres the dialog inside the main form.
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            .Text = "5%"
        End With

        With cboWhich
            .Items.Add("is not equal to")
            .Items.Add("is greater than")
            .Items.Add("is less than")
            .Text = "is not equal to"
        End With

        txtN.Text = iElement(1)
        txtMean.Text = wDD(dMean(1))
        ' The default hypothesised mean is the sample mean converted with CInt, which rounds, so a
        ' mean of 52.6 gives 53.
        txtHypoMean.Text = CInt(dMean(1))
        txtSD.Text = wDD(dSampleSD(1))

        ' These snapshots go through the same conversions as the read routines, so unchanged text
        ' yields equal values in isValuesModified.
        iNt = txtN.Text
        dMt = Val(numCP(txtMean.Text))
        dSt = Val(numCP(txtSD.Text))
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        activateOtherForms()

        readGivenN()
        readGivenMean()
        readGivenSD()
        ' Needs the three given values already read, so it must follow the three read calls.
        isValuesModified()
        readHypotheticalMean()
        readCboWhich()
        readSigLevel()
        ' Needs N, mean, SD and the hypothesised mean, so it runs after all reads and before any
        ' report section that prints dNewSE, dTS or iDF.
        findTS()

        If bValuesModified = False Then
            drawDotPlotInBox(1)
            drawBoxWhiskersInBox(1)
        End If

        showBasicInfo()

        sayHypothesis()

        sayTS()

        sayCriticalValueWithZ()
        sayPvalueWithZ()
        ' Judges the result against the normal critical values just stored.
        sayReject()

        sayCriticalValueWithT()
        sayPvalueWithT()
        ' Called again so the decision uses the t critical values that sayCriticalValueWithT just
        ' stored.
        sayReject()

        writeTheResults()
        Me.Close()

        frmDocu.richText.Focus()
    End Sub
#End Region

#Region "User-defined Functions"
    Private Sub readGivenN()
        If IsNumeric(txtN.Text) = True Then
            ' Non-numeric text falls back to the size of the first data set, and the absolute
            ' value turns a negative entry positive.
            iGivenN = Val(txtN.Text)
        Else
            iGivenN = iElement(1)
        End If
        iGivenN = Math.Abs(iGivenN)
    End Sub
    Private Sub readGivenMean()
        If IsNumeric(txtMean.Text) = True Then
            ' Text failing IsNumeric falls back to the first data set's mean.
            dGivenMean = Val(numCP(txtMean.Text))
        Else
            dGivenMean = dMean(1)
        End If
    End Sub
    Private Sub readGivenSD()
        ' Any conversion error jumps to L0, as does non-numeric text, so dGivenSD always ends up
        ' holding a value.
        On Error GoTo L0

        If IsNumeric(txtSD.Text) = False Then GoTo L0
        dGivenSD = Val(numCP(txtSD.Text))
        Exit Sub
L0:     dGivenSD = dSampleSD(1)
    End Sub
    Private Sub isValuesModified()
        bValuesModified = False
        ' Stops at the first difference; the result only needs to say whether anything changed.
        If iNt <> iGivenN Then bValuesModified = True : Exit Sub
        If dMt <> dGivenMean Then bValuesModified = True : Exit Sub
        If dSt <> dGivenSD Then bValuesModified = True : Exit Sub
    End Sub
    Private Sub readHypotheticalMean()
        If IsNumeric(txtHypoMean.Text) = True Then
            Debug.Print("yes")
            dHypotheticalMean = Val(numCP(txtHypoMean.Text))
            ' The text is kept as typed for the hypothesis lines, while the converted number is
            ' used in the arithmetic.
            cHypotheticalMean = txtHypoMean.Text
        Else
            dHypotheticalMean = CInt(dMean(1))
            cHypotheticalMean = dHypotheticalMean
        End If
    End Sub
    Private Sub readCboWhich()
        If cboWhich.Text = "is not equal to" Then
            iWhichOpt = 1
        ElseIf cboWhich.Text = "is greater than" Then
            iWhichOpt = 2
        ElseIf cboWhich.Text = "is less than" Then
            iWhichOpt = 3
        Else
            iWhichOpt = 4
        End If
    End Sub
    Private Sub readSigLevel()
        ' Converts the combo text, such as "5%", into a decimal level through
        ' changePercent2Decimal, with 0.05 passed as the second argument.
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
    End Sub
    Private Sub findTS()
        ' For N = 25, SD = 10, mean = 52 and hypothesised mean 50, SE = 10 / 5 = 2, TS = (52 - 50)
        ' / 2 = 1, and DF = 24.
        dNewSE = dGivenSD / Math.Sqrt(iGivenN)
        dTS = (dGivenMean - dHypotheticalMean) / dNewSE

        iDF = iGivenN - 1

    End Sub
    Private Sub showBasicInfo()
        Dim sCaption As String

        sCaption = ""
        sCaption += "BASIC STATISTICS" & vbCrLf
        sCaption += vbCrLf
        sCaption += "   Sample       N         Mean           SD           SE " & vbCrLf
        sCaption += "  -------------------------------------------------------" & vbCrLf
        sCaption += "      1  "
        ' Each figure is right-aligned in a fixed width so the row lines up under the column
        ' headings.
        sCaption = sCaption & writeIntegerRight(8, iGivenN) & " "
        sCaption = sCaption & writeDAR(12, dGivenMean) & " "
        sCaption = sCaption & writeDAR(12, dGivenSD) & " "
        sCaption = sCaption & writeDAR(12, dNewSE) & vbCrLf
        sCaption += vbCrLf
        sCaption = sCaption & "  Standard error(SE) = " & writeDouble(iDeci, dGivenSD) & " / " & iGivenN & "^0.5 = " & writeDouble(iDeci, dNewSE) & vbCrLf
        sCaption = sCaption & "  Degree of freedom = " & iGivenN & " - 1 = " & iDF & vbCrLf
        sCaption += vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
    Private Sub sayHypothesis()
        Dim sCaption As String

        sCaption = ""
        sCaption = "TEST FOR A POPULATION MEAN" & vbCrLf
        sCaption += vbCrLf
        ' The null line is always written; the alternative line depends on iWhichOpt and is left
        ' out when it is 4.
        sCaption += "  Ho: Population mean is equal to " & cHypotheticalMean & "." & vbCrLf
        If iWhichOpt = 1 Then
            sCaption += "  Ha: Population mean is not equal to " & cHypotheticalMean & "." & vbCrLf
        ElseIf iWhichOpt = 2 Then
            sCaption += "  Ha: Population mean is greater than " & cHypotheticalMean & "." & vbCrLf
        ElseIf iWhichOpt = 3 Then
            sCaption += "  Ha: Population mean is less than " & cHypotheticalMean & "." & vbCrLf
        Else
        End If
        sCaption += "      (significance level = " & sSigLevel & ")" & vbCrLf
        sCaption += vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
    Private Sub sayTS()
        Dim sCaption As String

        sCaption = ""
        sCaption = sCaption & "    Test Statistic(TS) = (" & writeDD(dGivenMean) & " - " & dHypotheticalMean & ") / "
        sCaption = sCaption & writeDD(dNewSE) & " = " & writeDD(dTS) & vbCrLf
        sCaption += vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
    Private Sub sayCriticalValueWithZ()
        Dim sCaption As String

        Dim dAlpha As Double

        sCaption = ""

        dAlpha = sSigLevel

        sCaption += "  Using Normal Distribution" & vbCrLf & vbCrLf
        If iWhichOpt = 1 Then
            ' Two-sided: the upper bound cuts off alpha / 2 in the right tail, and the lower bound
            ' is its mirror by symmetry.
            dCriticalRight = findZfromRight(dAlpha / 2)
            dCriticalLeft = -1 * dCriticalRight

            sCaption += "    Critical values:"
            sCaption = sCaption & " Z(" & Format(1 - dAlpha / 2, "0.######") & ") = " & writeDD(dCriticalLeft)
            sCaption = sCaption & " and Z(" & Format(dAlpha / 2, "0.######") & ") = " & writeDD(dCriticalRight)

        ElseIf iWhichOpt = 2 Then
            dCriticalRight = findZfromRight(dAlpha)

            sCaption += "    Critical value:"
            sCaption = sCaption & " Z(" & Format(dAlpha, "0.######") & ") = " & writeDD(dCriticalRight)
        ElseIf iWhichOpt = 3 Then
            ' Less-than case: the upper-tail value for alpha, negated, bounds the lower tail.
            dCriticalLeft = findZfromRight(dAlpha) * -1
            sCaption += "    Critical value:"
            sCaption = sCaption & " Z(" & Format(1 - dAlpha, "0.######") & ") = " & writeDD(dCriticalLeft)
        Else
        End If
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
    Private Sub sayPvalueWithZ()
        Dim sCaption As String
        Dim dZscore As Double

        sCaption = ""

        dZscore = Math.Abs(dTS)
        ' The right-tail area is taken for |TS| and then adjusted for each alternative.
        dProb = findRightFromZ(dZscore)

        If iWhichOpt = 1 Then
            ' Two-sided p doubles the single tail; with TS = 1 the right tail is about 0.1587,
            ' giving about 0.3174.
            dProb = 2 * dProb
            sCaption = sCaption & "    P(Z<" & writeDD(-1 * dZscore) & " or Z>" & writeDD(dZscore) & ") = " & writeDD(dProb)
        ElseIf iWhichOpt = 2 Then
            If dTS < 0 Then
                ' A negative TS lies left of zero, so its right-tail area is one minus the tail
                ' beyond |TS|; TS = -1 gives about 0.8413.
                dProb = 1 - dProb
            End If
            sCaption = sCaption & "    P(Z>" & writeDD(dTS) & ") = " & writeDD(dProb)
        ElseIf iWhichOpt = 3 Then
            If dTS > 0 Then
                ' Mirror of the greater-than case: a positive TS has most of the area below it.
                dProb = 1 - dProb
            End If
            sCaption = sCaption & "    P(Z<" & writeDD(dTS) & ") = " & writeDD(dProb)
        Else
        End If

        ' A p-value exactly equal to the level is printed with the ">" sign.
        If dProb < sSigLevel Then
            sCaption = sCaption & " < " & sSigLevel & vbCrLf
        Else
            sCaption = sCaption & " > " & sSigLevel & vbCrLf
        End If

        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
    Private Sub sayCriticalValueWithT()
        Dim sCaption As String

        Dim dAlpha As Double

        sCaption = ""

        dAlpha = sSigLevel

        sCaption += "  Using t-Distribution" & vbCrLf & vbCrLf
        sCaption += "    Degree of Freedom = " & iDF & vbCrLf
        If iWhichOpt = 1 Then
            ' Same layout as the normal case, but the bounds come from the t-distribution with iDF
            ' degrees of freedom.
            dCriticalRight = findTfromRight(iDF, dAlpha / 2)
            dCriticalLeft = -1 * dCriticalRight

            sCaption += "    Critical values:"
            sCaption = sCaption & " t(" & Format(1 - dAlpha / 2, "0.######") & ", " & iDF & ") = " & writeDD(dCriticalLeft)
            sCaption = sCaption & " and t(" & Format(dAlpha / 2, "0.######") & ", " & iDF & ") = " & writeDD(dCriticalRight)

        ElseIf iWhichOpt = 2 Then
            dCriticalRight = findTfromRight(iDF, dAlpha)

            sCaption += "    Critical value:"
            sCaption = sCaption & " t(" & Format(dAlpha, "0.######") & ", " & iDF & ") = " & writeDD(dCriticalRight)
        ElseIf iWhichOpt = 3 Then
            dCriticalLeft = findTfromRight(iDF, dAlpha) * -1
            sCaption += "    Critical value:"
            sCaption = sCaption & " t(" & Format(1 - dAlpha, "0.######") & ", " & iDF & ") = " & writeDD(dCriticalLeft)
        Else
        End If
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
    Private Sub sayPvalueWithT()
        Dim sCaption As String
        Dim dTscore As Double


        sCaption = ""

        dTscore = Math.Abs(dTS)
        ' findRightFromT takes the score first and the degrees of freedom second, unlike
        ' findTfromRight.
        dProb = findRightFromT(dTscore, iDF)
        If iWhichOpt = 1 Then
            ' The tail adjustments below match sayPvalueWithZ, but use the t right-tail area.
            dProb = 2 * dProb
            sCaption = sCaption & "    P(t<" & writeDD(-1 * dTscore) & " or t>" & writeDD(dTscore) & ") = " & writeDD(dProb)
        ElseIf iWhichOpt = 2 Then
            If dTS < 0 Then
                dProb = 1 - dProb
            End If
            sCaption = sCaption & "    P(t>" & writeDD(dTS) & ") = " & writeDD(dProb)
        ElseIf iWhichOpt = 3 Then
            If dTS > 0 Then
                dProb = 1 - dProb
            End If
            sCaption = sCaption & "    P(t<" & writeDD(dTS) & ") = " & writeDD(dProb)
        Else
        End If

        If dProb < sSigLevel Then
            sCaption = sCaption & " < " & sSigLevel & vbCrLf
        Else
            sCaption = sCaption & " > " & sSigLevel & vbCrLf
        End If

        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
    ''' <summary>
    ''' Decides by comparing dTS with the stored critical bounds rather than with dProb, so its
    ''' output depends on which critical value step ran last.
    ''' </summary>
    Private Sub sayReject()
        Dim sCaption As String

        sCaption = ""

        If iWhichOpt = 1 Then
            ' A TS equal to a bound is not rejected, since both comparisons are strict.
            If (dTS < dCriticalLeft) Or (dTS > dCriticalRight) Then
                sCaption = sCaption & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                sCaption = sCaption & "    Population mean is not equal to " & dHypotheticalMean & "." & vbCrLf
            Else
                sCaption = sCaption & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                sCaption = sCaption & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
            End If
        ElseIf iWhichOpt = 2 Then
            If dTS > dCriticalRight Then
                sCaption = sCaption & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                sCaption = sCaption & "    Population mean is greater than " & dHypotheticalMean & "." & vbCrLf
            Else
                sCaption = sCaption & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                sCaption = sCaption & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
            End If
        ElseIf iWhichOpt = 3 Then
            If dTS < dCriticalLeft Then
                sCaption = sCaption & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                sCaption = sCaption & "    Population mean is less than " & dHypotheticalMean & "." & vbCrLf
            Else
                sCaption = sCaption & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
                sCaption = sCaption & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
            End If
        Else
        End If
        sCaption += vbCrLf
        sCaption += vbCrLf

        sDocu += sCaption
    End Sub
#End Region

    ' txt event -------------------------------------------------------------------------------
    Private Sub txtHypoMean_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHypoMean.TextChanged
        ' Mirrors the hypothesised mean into the label as the user types.
        lblHypoMean.Text = txtHypoMean.Text
    End Sub

End Class
