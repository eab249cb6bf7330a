Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Parametric Statistics Inference"
	
	''' <summary>
	''' Once initialJob accepts the data, z values are found with no group-count or length check, so
	''' data with one group or with several groups reaches findZvalues in the same way.
	''' </summary>
	Private Sub FindZValuesToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindZValuesToolStripMenuItem1.Click
        ' This runs first on every path, the help path included, before anything else is shown.
        unloadChildren()
        ' This guard is repeated in every handler. Data comes from frmCode and the help request
        ' from frmDocu. Fewer than two characters of data after trimming, or trimmed documentation
        ' text starting with "help" in any case, shows usage help. Any text beginning with those
        ' four letters counts, so "helper" also matches. VB "Or" does not short-circuit, so both
        ' sides are always evaluated.
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            ' On this branch initialJob is skipped, so isLegalData still holds whatever an earlier
            ' click left in it. Nothing on this path reads it, so that stale value does no harm
            ' here.
            howFindZvalues()
        Else
            ' initialJob runs only after the input is long enough and no help was requested, so a
            ' help request never processes the data in frmCode.
            initialJob()
            ' isLegalData is read right after initialJob in every handler, so initialJob must keep
            ' running before that check.
            If Not isLegalData Then
                ' The same help routine serves both a help request and data that initialJob
                ' rejects, so the output alone does not tell the user which of the two cases
                ' occurred.
                howFindZvalues()
            Else
                ' This is the only command that opens no dialog. Results are computed and written
                ' straight away, in that order.
                findZvalues()
                writeTheResults()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' Only isLegalData gates this dialog. This handler checks no group count, so any data that
	''' initialJob accepts opens dlgNormalityTest, whether it holds one group or several.
	''' </summary>
	Private Sub NormalityTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalityTestToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            ' The help text is shown in place of the dialog, and the handler then ends without
            ' opening any form, because the Else branch is skipped.
            howNormalityTest()
        Else
            initialJob()
            If Not isLegalData Then
                howNormalityTest()
            Else
                ' MdiParent is set before Show so the form opens inside this window. The form's
                ' class name refers to the Visual Basic default instance, so repeated clicks reuse
                ' one instance while it is alive.
                dlgNormalityTest.MdiParent = Me
                ' Show, unlike ShowDialog, returns at once. This handler therefore finishes while
                ' the dialog stays open, and the user works in it alongside the main window.
                dlgNormalityTest.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' As with the normality test, the interval dialog opens for any data that initialJob accepts.
	''' The handler makes no group-count or length check of its own.
	''' </summary>
	Private Sub ConfidienceIntervalForMeanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfidienceIntervalForMeanToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howConfidenceInterval()
        Else
            initialJob()
            If Not isLegalData Then
                howConfidenceInterval()
            Else
                dlgCI.MdiParent = Me
                dlgCI.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' This handler checks no group count, so data with several groups still reaches dlgOneT if
	''' initialJob accepts it. Any limit on the number of groups must come from initialJob or the
	''' dialog.
	''' </summary>
	Private Sub OneGroupTTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneGroupTTestToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howOneGroupTTest()
        Else
            initialJob()
            If Not isLegalData Then
                howOneGroupTTest()
            Else
                dlgOneT.MdiParent = Me
                dlgOneT.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' Three gates run in a fixed order: isLegalData, then isTwoGroup, then isEqualNoOfElement. The
	''' first one that fails shows the help text, and the later checks never run.
	''' </summary>
	Private Sub PearsonCorrelationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PearsonCorrelationToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howPearsonCorrelation()
        Else
            initialJob()
            If Not isLegalData Then
                howPearsonCorrelation()
            Else
                ' Correlation needs exactly two groups. The Exit Sub calls stop after help is
                ' shown, so the dialog never opens on bad input.
                If Not isTwoGroup() Then
                    ' Every failure in this handler shows the same help routine, so a wrong group
                    ' count and unequal group sizes look the same to the user.
                    howPearsonCorrelation()
                    Exit Sub
                End If
                ' The two groups must have the same element count, because the values are used in
                ' pairs.
                If Not isEqualNoOfElement() Then
                    ' Example: groups of 5 and 6 values pass isTwoGroup but fail here, so the help
                    ' text appears and dlgPearsonCorr stays closed.
                    howPearsonCorrelation()
                    Exit Sub
                End If
                ' This line is reached only when all three checks pass, for example with two
                ' groups of 8 values each.
                dlgPearsonCorr.MdiParent = Me
                dlgPearsonCorr.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' The standard deviation interval, like the mean interval, is gated only by isLegalData, with
	''' no group-count check in this handler.
	''' </summary>
	Private Sub ConfidenceIntervalForStandardDeviationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfidenceIntervalForStandardDeviationToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howCIforStandardDeviation()
        Else
            initialJob()
            If Not isLegalData Then
                howCIforStandardDeviation()
            Else
                dlgCIforSD.MdiParent = Me
                dlgCIforSD.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' The chi-square variance dialog also opens for any data that initialJob accepts. It has no
	''' group or length gate here, unlike the F test and Bartlett handlers below.
	''' </summary>
	Private Sub ChiSquareTestForVarianceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiSquareTestForVarianceToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howVarianceChiSquareTest()
        Else
            initialJob()
            If Not isLegalData Then
                howVarianceChiSquareTest()
            Else
                dlgVarianceChiSquare.MdiParent = Me
                dlgVarianceChiSquare.Show()
            End If
        End If
	End Sub
	
	
	Private Sub FtestForEqualityOfTwoVariancesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FtestForEqualityOfTwoVariancesToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howTwoGroupVarianceFtest()
        Else
            initialJob()
            If Not isLegalData Then
                howTwoGroupVarianceFtest()
            Else
                ' The F test checks only for exactly two groups. Unequal group sizes are allowed
                ' here, unlike correlation and regression.
                If Not isTwoGroup() Then
                    ' Example: three groups fail here even when their sizes are equal. Two groups
                    ' of 6 and 9 values pass on to dlgFtest, because no length check follows.
                    howTwoGroupVarianceFtest()
                    Exit Sub
                End If
                dlgFtest.MdiParent = Me
                dlgFtest.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' The Bartlett variance test is bound through the Handles clause to ToolStripMenuItem1.
	''' Renaming the menu item means updating this clause.
	''' </summary>
	Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howVarianceBartlettTest()
        Else
            initialJob()
            If Not isLegalData Then
                howVarianceBartlettTest()
            Else
                ' Bartlett accepts two or more groups, not exactly two.
                If Not isAtLeastTwoGroup() Then
                    ' Example: a single group fails and shows the Bartlett help, while two, three
                    ' or more groups pass. Group lengths are not compared in this handler.
                    howVarianceBartlettTest()
                    Exit Sub
                End If
                dlgVarianceBartlett.MdiParent = Me
                dlgVarianceBartlett.Show()
            End If
        End If
	End Sub
#End Region
	
#Region "Regression"
	
	Private Sub LinearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            ' Help for linear regression appears for a help request, for rejected data, for a
            ' group count other than two and for unequal lengths, all through this one routine.
            howSimpleLinearRegression()
        Else
            initialJob()
            If Not isLegalData Then
                howSimpleLinearRegression()
            Else
                ' Every simple regression needs two groups of equal length.
                If Not isTwoGroup() Then
                    ' Example: three groups of 5 values each fail here even though their lengths
                    ' match, because the group count is checked before the lengths are.
                    howSimpleLinearRegression()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    ' Example: two groups of 10 and 12 values pass the group-count check but stop
                    ' here. Only equal lengths, such as 10 and 10, reach the dialog.
                    howSimpleLinearRegression()
                    Exit Sub
                End If
                dlgRegSimpleLinear.MdiParent = Me
                dlgRegSimpleLinear.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' This handler and the cubic, rational and square-root handlers after it repeat the linear
	''' handler's gates and help behaviour exactly. Only the help routine and the dialog they open
	''' differ.
	''' </summary>
	Private Sub QuadraticToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuadraticToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howSimpleQuadraticRegression()
        Else
            initialJob()
            If Not isLegalData Then
                howSimpleQuadraticRegression()
            Else
                If Not isTwoGroup() Then
                    howSimpleQuadraticRegression()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    howSimpleQuadraticRegression()
                    Exit Sub
                End If
                dlgRegSimpleQuadratic.MdiParent = Me
                dlgRegSimpleQuadratic.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' The cubic fit uses the same two-group, equal-length gate, and dlgRegSimpleCubic opens only
	''' after both checks pass.
	''' </summary>
	Private Sub CubicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CubicToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howSimpleCubicRegression()
        Else
            initialJob()
            If Not isLegalData Then
                howSimpleCubicRegression()
            Else
                If Not isTwoGroup() Then
                    howSimpleCubicRegression()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    howSimpleCubicRegression()
                    Exit Sub
                End If
                dlgRegSimpleCubic.MdiParent = Me
                dlgRegSimpleCubic.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' The rational fit keeps the same order of checks. Its help routine covers every rejection,
	''' just as in the linear handler.
	''' </summary>
	Private Sub RationalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RationalToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howSimpleRationalRegression()
        Else
            initialJob()
            If Not isLegalData Then
                howSimpleRationalRegression()
            Else
                If Not isTwoGroup() Then
                    howSimpleRationalRegression()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    howSimpleRationalRegression()
                    Exit Sub
                End If
                dlgRegSimpleRational.MdiParent = Me
                dlgRegSimpleRational.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' For the square-root fit, any failed check likewise shows the method's own help and exits
	''' before the dialog is touched.
	''' </summary>
	Private Sub SquareRootToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SquareRootToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howSimpleSquareRootRegression()
        Else
            initialJob()
            If Not isLegalData Then
                howSimpleSquareRootRegression()
            Else
                If Not isTwoGroup() Then
                    howSimpleSquareRootRegression()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    howSimpleSquareRootRegression()
                    Exit Sub
                End If
                dlgRegSimpleSquareRoot.MdiParent = Me
                dlgRegSimpleSquareRoot.Show()
            End If
        End If
	End Sub
	
	
	Private Sub CubeRootToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CubeRootToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howSimpleCubeRootRegression()
        Else
            initialJob()
            If Not isLegalData Then
                ' From this handler through the sigmoid handler, invalid data shows dataFormat2a
                ' instead of the method help. Usage help appears only for empty input or a help
                ' request.
                dataFormat2a()
            Else
                If Not isTwoGroup() Then
                    ' The group-count and length failures here also show dataFormat2a. For
                    ' example, three groups or two groups of unequal length both get the same
                    ' format text as rejected data.
                    dataFormat2a()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    dataFormat2a()
                    Exit Sub
                End If
                dlgRegSimpleCubeRoot.MdiParent = Me
                dlgRegSimpleCubeRoot.Show()
            End If
        End If
	End Sub
	
	
	Private Sub ExponentialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExponentialToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            ' As in the cube-root handler, the exponential help appears only on this branch. Every
            ' data-related rejection below shows dataFormat2a instead.
            howSimpleExponentialRegression()
        Else
            initialJob()
            If Not isLegalData Then
                dataFormat2a()
            Else
                If Not isTwoGroup() Then
                    dataFormat2a()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    dataFormat2a()
                    Exit Sub
                End If
                dlgRegSimpleExponential.MdiParent = Me
                dlgRegSimpleExponential.Show()
            End If
        End If
	End Sub
	
	
	Private Sub LogarithmicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogarithmicToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            ' The logarithmic handler follows the same split: its own help for empty input or a
            ' help request, and dataFormat2a for rejected data, the wrong group count or unequal
            ' lengths.
            howSimpleLogarithmicRegression()
        Else
            initialJob()
            If Not isLegalData Then
                dataFormat2a()
            Else
                If Not isTwoGroup() Then
                    dataFormat2a()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    dataFormat2a()
                    Exit Sub
                End If
                dlgRegSimpleLogarithmic.MdiParent = Me
                dlgRegSimpleLogarithmic.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' The Handles clause, not the method name, binds this to LogisticSigmoidToolStripMenuItem.
	''' </summary>
	Private Sub SigmoidToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogisticSigmoidToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howSimpleSigmoidRegression()
        Else
            initialJob()
            If Not isLegalData Then
                ' The sigmoid handler is the last one to show dataFormat2a. The multiple
                ' regression handlers that follow use dataFormat3a instead.
                dataFormat2a()
            Else
                If Not isTwoGroup() Then
                    dataFormat2a()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    dataFormat2a()
                    Exit Sub
                End If
                dlgRegSimpleSigmoid.MdiParent = Me
                dlgRegSimpleSigmoid.Show()
            End If
        End If
	End Sub
	
	
	Private Sub LinearToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearToolStripMenuItem1.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howMultipleLinearRegression()
        Else
            ' The multiple regression check runs before initialJob. If it fails, the format text
            ' is shown and nothing else runs.
            If Not isGoodForMultipleRegression() Then
                dataFormat3a()
                Exit Sub
            End If
            ' Because initialJob runs only after isGoodForMultipleRegression passes, that check
            ' runs before anything initialJob would set during this click.
            initialJob()
            If Not isLegalData Then
                dataFormat3a()
            ElseIf Not isAtLeastThreeGroup() Then
                dataFormat3a()
            ElseIf Not isEqualNoOfElement() Then
                dataFormat3a()
            Else
                dlgRegMultiLinear.MdiParent = Me
                ' This is reached only with three or more groups of one common length, after the
                ' extra multiple regression check and all three gates have passed.
                dlgRegMultiLinear.Show()
            End If
        End If
	End Sub
	
	
	''' <summary>
	''' The interaction regression runs the same gates as multiple linear regression but without
	''' isGoodForMultipleRegression. It is also the only handler here that traps runtime errors.
	''' </summary>
	Private Sub TwoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoToolStripMenuItem.Click
        ' Any runtime error anywhere in this handler, including while opening the dialog, jumps to
        ' ErrHandler and shows the data format text.
        On Error GoTo ErrHandler
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            ' A help request or short input shows the interaction help, not dataFormat3a, unless
            ' an error is raised while that help is shown.
            howTwoInteractiveRegression()
        Else
            initialJob()
            If Not isLegalData Then
                dataFormat3a()
            ElseIf Not isAtLeastThreeGroup() Then
                dataFormat3a()
            ElseIf Not isEqualNoOfElement() Then
                dataFormat3a()
            Else
                dlgRegMultiLinearInteract.MdiParent = Me
                dlgRegMultiLinearInteract.Show()
            End If
        End If
		
		' Without this Exit Sub, control would fall into ErrHandler and show the format text after
		' a successful run.
		Exit Sub

ErrHandler: 
		' This handler does not catch an error raised inside dataFormat3a itself, because Visual
		' Basic passes an error raised while a handler is already active on to the caller.
		dataFormat3a()
		
	End Sub
#End Region
	
#Region "Bravivio Statistics Randomness Assumption Non-Parametric Test"
	
	Private Sub RandomnessTestForSequenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomnessTestForSequenceToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            ' The sequence randomness help appears only for empty input or a help request.
            ' Rejected data gets the one-group format text instead.
            howRandomnessTest()
        Else
            initialJob()
            If Not isLegalData Then
                ' Invalid data for the one-sample non-parametric tests shows the one-group format
                ' text (dataFormat1), not the test help.
                dataFormat1()
            Else
                dlgRandom1.MdiParent = Me
                ' No group-count check is made, so any data that initialJob accepts opens
                ' dlgRandom1.
                dlgRandom1.Show()
            End If
        End If
    End Sub


    ''' <summary>
    ''' The sign test follows the same pattern as the sequence randomness test: method help for
    ''' empty input or a help request, dataFormat1 for rejected data, and no group check.
    ''' </summary>
    Private Sub OneSampleSignTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneSampleSignTestToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howSignTest()
        Else
            initialJob()
            If Not isLegalData Then
                dataFormat1()
            Else
                dlgSignTest.MdiParent = Me
                dlgSignTest.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The one-sample Wilcoxon handler is gated the same way. Only isLegalData stands between
    ''' accepted data and dlgWilcoxonSignedRankOneSample.
    ''' </summary>
    Private Sub WilcoxonSignedRankTestOneSampleToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WilcoxonSignedRankTestOneSampleToolStripMenuItem1.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howWilcoxonSignedRankTestOneSample()
        Else
            initialJob()
            If Not isLegalData Then
                dataFormat1()
            Else
                dlgWilcoxonSignedRankOneSample.MdiParent = Me
                dlgWilcoxonSignedRankOneSample.Show()
            End If
        End If
    End Sub


	
	Private Sub RandomnessTestForTwoSamplesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomnessTestForTwoSamplesToolStripMenuItem.Click
        unloadChildren()
        If Len(Trim(frmCode.richText.Text)) < 2 Or VB.LCase(VB.Mid(Trim(frmDocu.richText.Text), 1, 4)) = "help" Then
            howRandomnessTest2()
        Else
            initialJob()
            If Not isLegalData Then
                ' Rejected data here shows dataFormat2b, the same text as a wrong group count,
                ' rather than the two-sample randomness help.
                dataFormat2b()
            Else
                ' The two-sample randomness test needs exactly two groups but does not require
                ' equal counts. Failures show dataFormat2b.
                If Not isTwoGroup() Then
                    ' Example: a single group or three groups stop here. Two groups of 7 and 12
                    ' values pass, because lengths are not compared.
                    dataFormat2b()
                    Exit Sub
                End If
                dlgRandom2.MdiParent = Me
                ' The dialog becomes an MDI child and opens modelessly, like every other dialog in
                ' this menu.
                dlgRandom2.Show()
            End If
        End If
    End Sub

#End Region

End Class
