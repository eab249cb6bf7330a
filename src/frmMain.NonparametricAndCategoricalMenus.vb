' Handles the menu commands for the nonparametric and categorical tests, and each one ends by
' showing usage help, showing a data-format message, or opening a test dialog inside this form.
' Every handler first calls unloadChildren and then reads the trimmed text of frmCode and frmDocu.
' Code text shorter than two characters, or documentation text that starts with "help" in any
' letter case, sends control to a how... routine. Otherwise an initialJob variant runs, followed
' by isLegalData and the group-shape checks in a fixed order, and each failure jumps to a message
' routine chosen for that test. A handler gives a dialog Me as MdiParent and shows it only after
' every check passes, except the count command, which writes its results directly.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Menu"

#Region "Menu Test Ho: Non Parametric Tests for Two Sample Locations"


    ''' <summary>
    ''' Opens the runs-test dialog only when isLegalData is True and isTwoGroup returns True. Both
    ''' failures show the same dataFormat2b message and leave the handler at once.
    ''' </summary>
    Private Sub WaldWolfowitzRunsTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WaldWolfowitzRunsTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        ' Or does not short-circuit, so both sides are always evaluated. Mid on a shorter string
        ' returns only the characters that exist, so documentation text "He" gives "he" and does
        ' not match. Example: code text " x " trims to "x", which has length 1, so help is shown
        ' whatever the documentation says. Code text "1 2" with documentation "HELP please" also
        ' shows help, because LCase turns "HELP" into "help".
        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howWaldWolfowitzRunsTest2()
        Else

            ' isLegalData is read right after this call, so initialJob must stay ahead of the
            ' check for the check to reflect the current code text.
            initialJob()
            If isLegalData = False Then
                dataFormat2b()
                Exit Sub
            End If

            If isTwoGroup() = False Then
                dataFormat2b()
                Exit Sub
            End If

            ' Setting MdiParent before Show makes the dialog open as a child window inside this
            ' MDI form instead of as a separate top-level window.
            dlgWaldWolfowitzRunsTest.MdiParent = Me
            dlgWaldWolfowitzRunsTest.Show()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same gate and checks as the runs test. Here the dialog opens in the Else branch of
    ''' the two-group check instead of after it, which has the same effect because the failing
    ''' branch exits first.
    ''' </summary>
    Private Sub MannWhitneyUTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MannWhitneyUTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howMannWhitneyUTest()
        Else

            initialJob()
            If isLegalData = False Then
                dataFormat2b()
                Exit Sub
            End If

            If isTwoGroup() = False Then
                dataFormat2b()
                Exit Sub
            Else
                dlgMannWhitneyU.MdiParent = Me
                dlgMannWhitneyU.Show()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Follows the same sequence as the Mann-Whitney handler, with illegal data and a failed
    ''' two-group check both showing dataFormat2b.
    ''' </summary>
    Private Sub KolmogorovSmirnovTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KolmogorovSmirnovTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howKolmogorovSmirnovTest()
        Else

            initialJob()
            If isLegalData = False Then
                dataFormat2b()
                Exit Sub
            End If

            If isTwoGroup() = False Then
                dataFormat2b()
                Exit Sub
            Else
                dlgKolmogorovSmirnovTest.MdiParent = Me
                dlgKolmogorovSmirnovTest.Show()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Follows the same sequence as the Mann-Whitney handler. Only legal data that passes
    ''' isTwoGroup reaches the Fligner-Policello dialog.
    ''' </summary>
    Private Sub FlignerPolicelloTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FlignerPolicelloTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howFlignerPolicelloTest()
        Else

            initialJob()
            If isLegalData = False Then
                dataFormat2b()
                Exit Sub
            End If

            If isTwoGroup() = False Then
                dataFormat2b()
                Exit Sub
            Else
                dlgFlignerPolicelloTest.MdiParent = Me
                dlgFlignerPolicelloTest.Show()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Uses isAtLeastTwoGroup rather than isTwoGroup, then isEqualNoOfElement, so any input that
    ''' both of these accept opens the paired sign-test dialog. Every failure funnels through setnow
    ''' to dataFormat2.
    ''' </summary>
    Private Sub TwoSampleSignTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoSampleSignTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howSignTestPaired()
        Else

            initialJob()
            If isLegalData = False Then
                GoTo setnow
            End If

            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            Else

                If isEqualNoOfElement() = False Then
                    GoTo setnow
                End If

                dlgSignTestPaired.MdiParent = Me
                dlgSignTestPaired.Show()
            End If
            ' Without this Exit Sub the success path would fall through into setnow and show the
            ' format message after the dialog.
            Exit Sub


' This label sits inside the Else block, so only the GoTo statements above reach it. The help
' branch skips it entirely.
setnow:
            dataFormat2()
            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' The paired signed-rank test requires isTwoGroup and then isEqualNoOfElement to pass, with
    ''' the length check run only inside the Else. Failures show dataFormat2a rather than the
    ''' dataFormat2 used by the sign test.
    ''' </summary>
    Private Sub WilcoxonSignedRankTestPairedSamplesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WilcoxonSignedRankTestPairedSamplesToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howWilcoxonSignedRankTest()
        Else

            initialJob()
            If isLegalData = False Then
                GoTo setnow
            End If

            If isTwoGroup() = False Then
                GoTo setnow
            Else

                If isEqualNoOfElement() = False Then
                    GoTo setnow
                End If

                dlgWilcoxonSignedRankPairedSample.MdiParent = Me
                dlgWilcoxonSignedRankPairedSample.Show()
            End If
            Exit Sub

setnow:  'if data not valid, jump here
            dataFormat2a()
            Exit Sub
        End If

    End Sub

#End Region

#Region "Test Ho: Non Parametric Test for Several Locations"

    ''' <summary>
    ''' Uses initialJobWithSingleElement instead of initialJob, as do the median, Jonckheere and
    ''' page-trend handlers. Illegal data and a failed isAtLeastTwoGroup both show dataFormat3.
    ''' </summary>
    Private Sub KruskalWallisHTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KruskalWallisHTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howKruskalWallisHTest()
        Else

            initialJobWithSingleElement()
            If isLegalData = False Then
                dataFormat3()
                Exit Sub
            End If

            If isAtLeastTwoGroup() = False Then
                dataFormat3()
                Exit Sub
            End If

            dlgKruskalWallis.MdiParent = Me
            dlgKruskalWallis.Show()
        End If

    End Sub


    ''' <summary>
    ''' The setnow label sits after End If. The help branch therefore falls out of the If into the
    ''' Exit Sub and never reaches the label.
    ''' </summary>
    Private Sub MedianTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MedianTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howMoodsMedianTest()
        Else

            initialJobWithSingleElement()
            If isLegalData = False Then
                GoTo setnow
            End If

            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            End If

            dlgMoodsMedian.MdiParent = Me
            dlgMoodsMedian.Show()
        End If

        ' The help path and the success path share this exit. Without it, both would go on to show
        ' dataFormat3.
        Exit Sub
setnow:
        dataFormat3()

    End Sub

    ''' <summary>
    ''' Uses the same structure as the median handler: initialJobWithSingleElement, then the
    ''' legality and at-least-two-groups checks, with every failure showing dataFormat3.
    ''' </summary>
    Private Sub JonckheereTerpstraTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JonckheereTerpstraTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howJonckheereTest()
        Else

            initialJobWithSingleElement()
            If isLegalData = False Then
                GoTo setnow
            End If

            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            End If

            dlgJonckheere.MdiParent = Me
            dlgJonckheere.Show()
        End If

        Exit Sub
setnow:
        dataFormat3()

    End Sub

    ''' <summary>
    ''' Returns right after help instead of using an Else, so the remaining steps run at the outer
    ''' level. ElseIf means isEqualNoOfElement is asked only after isAtLeastTwoGroup has passed.
    ''' Both failures show dataFormat3c.
    ''' </summary>
    Private Sub FriedmanTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FriedmanTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howFriedmanTest()
            Exit Sub
        End If

        initialJob()
        If isLegalData = False Then
            GoTo setnow
        End If

        If isAtLeastTwoGroup() = False Then
            GoTo setnow
        ElseIf isEqualNoOfElement() = False Then
            GoTo setnow
        End If

        dlgFriedmanTest.MdiParent = Me
        dlgFriedmanTest.Show()

        Exit Sub
setnow:     ' jump here when invalid data
        dataFormat3c()

    End Sub

    ''' <summary>
    ''' Has the same structure and checks as the Friedman handler, including the early return after
    ''' help and the dataFormat3c message on any failure.
    ''' </summary>
    Private Sub QuadeTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuadeTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howQuadeTest()
            Exit Sub
        End If

        initialJob()
        If isLegalData = False Then
            GoTo setnow
        End If

        If isAtLeastTwoGroup() = False Then
            GoTo setnow
        ElseIf isEqualNoOfElement() = False Then
            GoTo setnow
        End If

        dlgQuadeTest.MdiParent = Me
        dlgQuadeTest.Show()

        Exit Sub
setnow:     ' jump here when invalid data
        dataFormat3c()
    End Sub

    ''' <summary>
    ''' Runs the page-trend test, judging by the help routine and dialog it uses. Unlike most
    ''' handlers here, invalid data shows howPageTrendTest again instead of a dataFormat message.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howPageTrendTest()
            Exit Sub
        End If

        initialJobWithSingleElement()

        If isLegalData = False Then
            GoTo setnow
        End If

        If isAtLeastTwoGroup() = False Then
            GoTo setnow
        End If

        dlgPageTrend.MdiParent = Me
        dlgPageTrend.Show()

        Exit Sub

setnow:         'jump here when invalid data
        howPageTrendTest()

    End Sub

    ''' <summary>
    ''' Checks legality and the group count before reading, and checks equal group lengths only
    ''' afterwards. Every failure shows dataFormat3b.
    ''' </summary>
    Private Sub SkillingsMackTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkillingsMackTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howSkillingsMackTest()
        Else

            initialJob()

            If isLegalData = False Then
                GoTo setnow
            End If

            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            End If

            ' These three calls run in this order between the two kinds of checks, so
            ' isEqualNoOfElement below compares groups as they stand after
            ' handleMissingValuesInSMtest and initialJobAfterReading.
            readCodeOnly()
            handleMissingValuesInSMtest()
            initialJobAfterReading()

            ' This length check comes after the missing-value step. Moving it above readCodeOnly
            ' would test the groups before that step has run.
            If isEqualNoOfElement() = False Then
                GoTo setnow
            End If

            dlgSkillingsMack.MdiParent = Me
            dlgSkillingsMack.Show()

            Exit Sub
setnow:     'jump here when invalid data
            dataFormat3b()

        End If

    End Sub

    ''' <summary>
    ''' Runs the same sequence as the Skillings-Mack handler, including handleMissingValuesInSMtest.
    ''' A failure here shows howDurbinTest instead of dataFormat3b.
    ''' </summary>
    Private Sub DurbinTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DurbinTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howDurbinTest()
        Else

            initialJob()
            If isLegalData = False Then
                GoTo setnow
            End If

            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            End If

            readCodeOnly()
            handleMissingValuesInSMtest()
            initialJobAfterReading()

            If isEqualNoOfElement() = False Then
                GoTo setnow
            End If

            dlgDurbinTest.MdiParent = Me
            dlgDurbinTest.Show()

            Exit Sub
setnow:     'jump here when invalid data
            howDurbinTest()

        End If

    End Sub

#End Region

#Region "Test of General Location Profile: Non Parametric statistical"


#Region "Test of general profile by Siegel-Tukey Test For Scale"

    ''' <summary>
    ''' The Siegel-Tukey dialog needs legal data in exactly two groups. Either failure jumps to
    ''' setnow and shows dataFormat2b.
    ''' </summary>
    Private Sub SiegelTukeyTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SiegelTukeyTestToolStripMenuItem.Click
        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howSiegelTukeyTest()
        Else

            initialJob()
            'still ok before make rank is needed, so we dont need make rank here
            If isLegalData = False Then
                GoTo setnow
            End If

            If isTwoGroup() = False Then
                GoTo setnow
            End If

            dlgSiegelTukey.MdiParent = Me
            dlgSiegelTukey.Show()

            Exit Sub
setnow:
            dataFormat2b()

        End If

    End Sub


    ''' <summary>
    ''' Uses two labels so the message depends on which check failed. Illegal data goes to setnow3
    ''' and dataFormat1, and a failed isAtLeastTwoGroup goes to setnow1 and dataFormat3.
    ''' </summary>
    Private Sub LevenesTestForVarianceToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LevenesTestForVarianceToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howVarianceLeveneTest()
        Else

            initialJob()
            If isLegalData = False Then
                GoTo setnow3
            End If

            If isAtLeastTwoGroup() = False Then
                GoTo setnow1
            End If

            dlgVarianceLevene.MdiParent = Me
            dlgVarianceLevene.Show()

            Exit Sub
setnow3:
            dataFormat1()
            ' This exit keeps the illegal-data path from also running dataFormat3 under setnow1.
            Exit Sub
setnow1:
            dataFormat3()

        End If

    End Sub
#End Region

    ''' <summary>
    ''' Illegal data, a failed isTwoGroup and a failed isEqualNoOfElement all end in dataFormat2a,
    ''' whether directly or through setnow or setnow1.
    ''' </summary>
    Private Sub SpearmanRankCorrelationTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpearmanRankCorrelationTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howSpearmanTest()
        Else
            initialJob()
            If isLegalData = False Then
                dataFormat2a()
                Exit Sub
            End If

            If isTwoGroup() = False Then
                GoTo setnow
            ElseIf isEqualNoOfElement() = False Then
                GoTo setnow1
            End If

            ' makeRank runs only after every check has passed and before the dialog opens, so
            ' ranking never runs on groups that failed the two-group or equal-length checks.
            makeRank(1, 2)
            dlgSpearman.MdiParent = Me
            dlgSpearman.Show()
            Exit Sub
setnow:     ' jump here when invalid data
            dataFormat2a()
            Exit Sub
setnow1:
            dataFormat2a()
        End If

    End Sub

    ''' <summary>
    ''' Needs at least two groups with equal counts. Every failure, through either label or
    ''' directly, shows dataFormat7.
    ''' </summary>
    Private Sub KendallCoefficientWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KendallCoefficientWToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howKendallCoefficient()
        Else
            initialJob()
            If isLegalData = False Then
                dataFormat7()
                Exit Sub
            End If
            'easy to understant the data format
            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            ElseIf isEqualNoOfElement() = False Then
                GoTo setnow1
            End If

            dlgKendall.MdiParent = Me
            dlgKendall.Show()

            Exit Sub
setnow:     'kendall
            dataFormat7()
            Exit Sub
setnow1:
            dataFormat7()
        End If

    End Sub

#End Region

#Region "Menu Categorical Data: Test-Ho"

#Region "Test-Ho Prop and Count"

    ''' <summary>
    ''' Uses initialJobForCat, as do the two proportion handlers. No dialog opens: countCategory and
    ''' then writeTheResults run in that order straight away.
    ''' </summary>
    Private Sub CountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howCategoryCount()
        Else

            initialJobForCat()
            If isLegalData = False Then
                dataFormat1Category()
                Exit Sub
            End If

            countCategory()
            writeTheResults()

        End If

    End Sub

    ''' <summary>
    ''' The one-sample proportion dialog needs only isLegalData to pass after initialJobForCat. No
    ''' group-shape check runs here.
    ''' </summary>
    Private Sub OneSampleProportionTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneSampleProportionTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howOneSampleProportionTest()
        Else

            initialJobForCat()
            If isLegalData = False Then
                dataFormat1Category()
                Exit Sub
            End If

            dlgCat1SamplePtest.MdiParent = Me
            dlgCat1SamplePtest.Show()
        End If

    End Sub

    ''' <summary>
    ''' Requires legal data and isTwoGroup after initialJobForCat. Either failure shows
    ''' dataFormat2Category.
    ''' </summary>
    Private Sub TwoSampleProportionTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoSampleProportionTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howTwoSampleProportionTest()
        Else

            initialJobForCat()
            If isLegalData = False Then
                GoTo setnow
            End If

            If isTwoGroup() = False Then
                GoTo setnow
            End If

            dlgCat2SamplePtest.MdiParent = Me
            dlgCat2SamplePtest.Show()

            Exit Sub
setnow:
            dataFormat2Category()

        End If

    End Sub
#End Region

    Private Sub ChiSquareGoodnessofFitTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiSquareGoodnessofFitTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howChi2GoodnessOfFitTest()
        Else

            initialJob()

            'still ok before make rank is needed, so we dont need make rank here
            If isLegalData = False Then
                GoTo setnow
            End If

            ' The checks require two groups of equal length with equal sums. They stop at the
            ' first failing check, and every failure shows dataFormat2c. handleDecimal reads group
            ' 2, so it waits for the group checks.
            If isTwoGroup() = False Then
                GoTo setnow
            ElseIf isEqualNoOfElement() = False Then
                GoTo setnow
            End If
            handleDecimal()
            ' isEqualSum runs after handleDecimal, so the comparison uses the values as
            ' handleDecimal leaves them.
            If isEqualSum() = False Then
                GoTo setnow
            End If

            dlgChiGood.MdiParent = Me
            dlgChiGood.Show()

            Exit Sub
setnow:  'if data not valid, jump here
            dataFormat2c()
        End If

    End Sub

    ''' <summary>
    ''' Illegal data shows dataFormat2 directly. A failed group check and a failed length check
    ''' reach the same dataFormat2 through separate labels.
    ''' </summary>
    Private Sub ChiSquareIndependenceTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiSquareIndependenceTestToolStripMenuItem1.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howChi2IndependenceTest()
        Else
            initialJob()

            'still ok before make rank is needed, so we dont need make rank here
            If isLegalData = False Then
                dataFormat2()
                Exit Sub
            End If

            'easy to understant the data format
            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            ElseIf isEqualNoOfElement() = False Then
                GoTo setnow1
            End If

            dlgChiIndependence.MdiParent = Me
            dlgChiIndependence.Show()

            Exit Sub
setnow:   'if data not valid, jump here

            dataFormat2()
            Exit Sub
setnow1:   'if data not valid, jump here

            dataFormat2()

        End If

    End Sub

    ''' <summary>
    ''' After the group-count and equal-length checks, the ElseIf chain adds areDataIntegers and
    ''' areDataPositiveOrZero and stops at the first check that fails.
    ''' </summary>
    Private Sub FisherExactTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FisherExactTestToolStripMenuItem.Click

        unloadChildren()

        Dim str1 As String = Trim(frmCode.richText.Text)
        Dim str2 As String = Trim(frmDocu.richText.Text)

        If Len(str1) < 2 Or LCase(Mid(str2, 1, 4)) = "help" Then
            howFisherExactTest()
        Else

            initialJob()

            'still ok before make rank is needed, so we dont need make rank here
            If isLegalData = False Then
                GoTo setnow
            End If

            'easy to understant the data format
            If isAtLeastTwoGroup() = False Then
                GoTo setnow
            ElseIf isEqualNoOfElement() = False Then
                GoTo setnow
            ElseIf areDataIntegers() = False Then
                GoTo setnow1
            ElseIf areDataPositiveOrZero() = False Then
                GoTo setnow1
            End If

            dlgFisherExact.MdiParent = Me
            dlgFisherExact.Show()

            Exit Sub
' Both labels call howFisherExactTest, so invalid data of any kind brings up the help text rather
' than a data-format message.
setnow:
            howFisherExactTest()
            Exit Sub
setnow1:
            howFisherExactTest()

        End If


    End Sub
#End Region

#End Region

End Class
