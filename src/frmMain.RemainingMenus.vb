' Routes each menu command on the main MDI form to one of three outcomes: help text, a parameter
' dialog shown as an MDI child, or a calculation followed by writeTheResults. Every statistical
' command uses the same gate. If the trimmed data window holds fewer than two characters, or the
' result window starts with "help" in any letter case, the command shows its help text instead of
' running. Otherwise initialJob runs, or FirstWork for the two-factor layouts, and a fixed chain
' of checks follows in order. The first failed check jumps to a help or data-format routine, so
' later checks never see bad input. The remaining items open standalone tool dialogs, reload the
' data window, arrange the MDI windows, or append fixed text to the shared sDocu.
Imports System.IO
Imports System.Math


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A legal sample that passes isTwoByTwoSample opens dlgMcNemar. Each failure calls
    ''' howMcNemarTest directly and returns, with no GoTo label.
    ''' </summary>
    Private Sub McNemarTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles McNemarTestToolStripMenuItem.Click

        Dim sData As String
        Dim sDocu As String

        ' Every handler in this class calls unloadChildren before it reads or shows any window.
        unloadChildren()
        ' The text is trimmed, so a data window holding only spaces or line breaks counts as empty
        ' and leads to help.
        sData = Trim(frmCode.richText.Text)
        ' This local sDocu shadows the sDocu declared outside the method, so reading the result
        ' window here leaves that outer buffer unchanged.
        sDocu = Trim(frmDocu.richText.Text)
        ' Example: data "7" has length 1 and gives help; result text "Help me" gives Mid "Help",
        ' then "help", so help wins even when the data is valid. An empty result window gives ""
        ' from Mid and does not match. Or evaluates both sides, which is harmless because both are
        ' plain string reads.
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howMcNemarTest()
        Else
            ' isLegalData is read only after initialJob has run on the current data window text.
            ' The same order is used in every handler below that calls initialJob.
            initialJob()
            If Not isLegalData Then
                howMcNemarTest()
                Exit Sub
            End If

            ' This check runs only for legal data, so isTwoByTwoSample is never reached after
            ' isLegalData has failed.
            If Not isTwoByTwoSample() Then
                howMcNemarTest()
                Exit Sub
            End If

            '***** display a dialog window to choose values *****
            dlgMcNemar.MdiParent = Me
            dlgMcNemar.Show()
        End If

    End Sub

    ''' <summary>
    ''' Three checks must pass in order: legal data, at least two groups, and equal element counts.
    ''' Any failure jumps to the single Here label.
    ''' </summary>
    Private Sub CochranQTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CochranQTestToolStripMenuItem.Click

        '*** distribution-free test
        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howCochranQTest()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If

            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            If Not isEqualNoOfElement() Then
                GoTo Here
            End If

            '***** display a dialog window to choose values *****
            dlgCochranQ.MdiParent = Me
            ' dlgCochranQ opens only after all three checks have passed.
            dlgCochranQ.Show()
            ' Without this exit, the success path would fall through into Here and print the help
            ' text after showing the dialog.
            Exit Sub

' This label is reached only through GoTo from the failed checks above.
Here:       howCochranQTest()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the dialog-based tests, this handler computes and writes its result at once. No
    ''' dialog opens.
    ''' </summary>
    Private Sub ContingencyCoefficientToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContingencyCoefficientToolStripMenuItem.Click

        '*** measurement of relationship for nominal data
        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howContingencyCoefficient()
            Exit Sub
        Else
            initialJob()
            ' Illegal data gets the help text directly here. The later failures route through the
            ' labels below.
            If Not isLegalData Then
                howContingencyCoefficient()
                Exit Sub
            End If

            ' Both labels, Here and Here2, call the same help routine, so the output does not show
            ' which check failed.
            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            If Not isEqualNoOfElement() Then
                GoTo Here2
            End If

            ' This is the compute-then-write pair also used by Covariance, Covariance Matrix,
            ' Table and Inverse: the calculation runs first and writeTheResults follows.
            findContingencyCoef()
            writeTheResults()
            Exit Sub

Here:       howContingencyCoefficient()
            ' This exit keeps the Here path from falling into Here2 and printing the help text
            ' twice.
            Exit Sub

Here2:      howContingencyCoefficient()
        End If

    End Sub

    ''' <summary>
    ''' Four checks run in order. is0and1Only(2) is tested last, only after isTwoGroup and the
    ''' equal-count check have passed.
    ''' </summary>
    Private Sub SimpleLogisticRegressionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleLogisticRegressionToolStripMenuItem.Click

        '*** regression for binary scale in nominal data
        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howSimpleLogisticRegression()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If

            If Not isTwoGroup() Then
                GoTo Here
            End If

            If Not isEqualNoOfElement() Then
                GoTo Here
            End If

            ' A failure of this value check lands on the same Here label as the other three
            ' checks.
            If Not is0and1Only(2) Then
                GoTo Here
            End If

            '***** display a dialog window to choose values *****
            dlgBinaryLogisticReg.MdiParent = Me
            dlgBinaryLogisticReg.Show()
            Exit Sub

Here:       howSimpleLogisticRegression()
        End If

    End Sub

#Region "Distribution Curves"
    '
    Private Sub StandardNormalDistributionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StandardNormalDistributionToolStripMenuItem.Click
        ' The distribution-curve dialogs skip the data gate entirely. They open as MDI children
        ' whatever the data window holds.
        unloadChildren()
        dlgZcurve.MdiParent = Me
        dlgZcurve.Show()
        Exit Sub

    End Sub

    Private Sub StudentsTDistributionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StudentsTDistributionToolStripMenuItem.Click
        unloadChildren()
        dlgTcurve.MdiParent = Me
        dlgTcurve.Show()
        Exit Sub

    End Sub

    Private Sub ChiSquareDistributionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiSquareDistributionToolStripMenuItem.Click
        unloadChildren()
        dlgChi2Curve.MdiParent = Me
        dlgChi2Curve.Show()
        Exit Sub

    End Sub

    Private Sub FDistributionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FDistributionToolStripMenuItem.Click
        unloadChildren()
        dlgFcurve.MdiParent = Me
        dlgFcurve.Show()
        Exit Sub

    End Sub

#End Region

    Private Sub UTableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UTableToolStripMenuItem.Click

        ' The same direct-open pattern applies here: no data check and no initialJob.
        unloadChildren()
        dlgUtable.MdiParent = Me
        dlgUtable.Show()
        Exit Sub

    End Sub

#Region "Random Numbers"
    '
    Private Sub RandomNumbersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomNumbersToolStripMenuItem.Click

        ' The random-number tools in this region also open without reading the data or result
        ' windows.
        unloadChildren()
        dlgRandomNumber.MdiParent = Me
        dlgRandomNumber.Show()
        Exit Sub

    End Sub

    Private Sub RandomNumbersFromNormalDistributionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomNumbersFromNormalDistributionToolStripMenuItem.Click

        unloadChildren()
        dlgRandomNumberNormal.MdiParent = Me
        dlgRandomNumberNormal.Show()
        Exit Sub

    End Sub

    Private Sub CentralLimitTheoremToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CentralLimitTheoremToolStripMenuItem.Click

        unloadChildren()
        dlgCLT.MdiParent = Me
        dlgCLT.Show()
        Exit Sub

    End Sub

#End Region

    Private Sub ChiSquareDistributionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiSquareDistributionToolStripMenuItem1.Click

        ' This menu item is a different item from ChiSquareDistributionToolStripMenuItem above and
        ' opens dlgStudyChiSq, not dlgChi2Curve.
        unloadChildren()
        dlgStudyChiSq.MdiParent = Me
        dlgStudyChiSq.Show()
        Exit Sub


    End Sub

    Private Sub BinomialProbabilityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BinomialProbabilityToolStripMenuItem.Click

        ' This handler opens its dialog like the ones above but has no trailing Exit Sub. The
        ' effect is the same.
        unloadChildren()
        dlgBinom.MdiParent = Me
        dlgBinom.Show()

    End Sub

    Private Sub PoissonProbabilityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoissonProbabilityToolStripMenuItem.Click

        ' The Poisson dialog opens through the same direct path, with no data gate.
        unloadChildren()
        dlgPoisson.MdiParent = Me
        dlgPoisson.Show()

    End Sub

#Region "Drop-Down with End"

    Private Sub OptionsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem1.Click

        ' The options dialog needs no data and opens the same way.
        unloadChildren()
        dlgOptions.MdiParent = Me
        dlgOptions.Show()

    End Sub

    Private Sub ViewDataWindowToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDataWindowToolStripMenuItem1.Click

        ' stream is assigned only on the branch that reads the file.
        Dim stream As StreamReader

        unloadChildren()
        ' The data window is shown first and filled after, so it appears even when loading below
        ' fails.
        frmCode.MdiParent = Me
        frmCode.Show()

        Dim sData As String = ""

        ' Any exception raised inside this block, such as a missing file, is caught and ignored.
        ' The data window then keeps the text it already had.
        Try
            ' Text kept in sCodeOri takes precedence, and the file is read only when sCodeOri is
            ' empty.
            If Len(sCodeOri) > 0 Then
                frmCode.richText.Text = sCodeOri
            Else
                ' The path is formed by joining the application startup folder, a backslash and
                ' the fixed file name.
                stream = New StreamReader((System.Windows.Forms.Application.StartupPath & "\mylastjob.ini"))

                ' Do...Loop While runs its body at least once. On an empty file ReadLine returns
                ' Nothing, which & treats as empty, so sData stays "". Example: lines "a" and "b"
                ' become "a" & vbCrLf & "b". No line break follows the last line, because Peek is
                ' -1 by then.
                Do
                    sData &= stream.ReadLine
                    If stream.Peek <> -1 Then
                        sData &= vbCrLf
                    End If
                Loop While stream.Peek <> -1
                ' This assignment replaces the whole window content rather than appending to it.
                frmCode.richText.Text = sData

                stream.Close()
            End If

        Catch ex As Exception

        End Try

        ' bExpired is tested after loading whether or not the load succeeded. When it is set, the
        ' data window stays visible but cannot be edited.
        If bExpired Then
            frmCode.richText.Enabled = False
        End If


    End Sub

    Private Sub ViewResultWindowToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewResultWindowToolStripMenuItem1.Click

        unloadChildren()
        ' The result window is shown with its content left unchanged.
        frmDocu.MdiParent = Me
        frmDocu.Show()

    End Sub

    Private Sub CascadeToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem1.Click

        unloadChildren()
        ' The layout is applied after unloadChildren, so LayoutMdi arranges only the children that
        ' are still open.
        LayoutMdi(MdiLayout.Cascade)
        ' isWindowsCHV records the chosen layout: 1 for cascade, 2 for tile horizontal and 3 for
        ' tile vertical.
        isWindowsCHV = 1

    End Sub

    Private Sub TileHorizontalToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem1.Click

        unloadChildren()
        ' Tile horizontal records 2 in the same field.
        LayoutMdi(MdiLayout.TileHorizontal)
        isWindowsCHV = 2

    End Sub

    Private Sub TileVerticalToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem1.Click

        unloadChildren()
        ' Tile vertical records 3.
        LayoutMdi(MdiLayout.TileVertical)
        isWindowsCHV = 3

    End Sub

#End Region

    Private Sub HowToUseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HowToUseToolStripMenuItem.Click

        Dim sTmp As String = ""

        unloadChildren()
        '***** Display result *****
        sTmp = ""
        ' The closing paragraph of this text describes the same empty-data and "help" gate that
        ' the analysis handlers test.
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE BRAVIVIO?                                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " 1. Data must be input in the Data Window.                   " & vbCrLf
        sTmp &= " 2. Data must be bounded by curley brackets. Group name      " & vbCrLf
        sTmp &= "    may be used within square brackets:                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " 3. For two-way ANOVA (with replication) and one-way MANOVA, " & vbCrLf
        sTmp &= "    the following data set is required:                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Female][Math]     = { 90 88 78 84 80 }                  " & vbCrLf
        sTmp &= "    [Female][Language] = { 88 86 91 92 82 }                  " & vbCrLf
        sTmp &= "    [Female][Science]  = { 79 68 80 82 89 }                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Male][Math]       = { 90 92 86 88 84 }                  " & vbCrLf
        sTmp &= "    [Male][Language]   = { 84 84 82 79 75 }                  " & vbCrLf
        sTmp &= "    [Male][Science]    = { 80 72 84 80 90 }                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " 4. For one-way ANCOVA, the second group name must have only " & vbCrLf
        sTmp &= "    two categories:                                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Science][Salary]   = { 35 47 65 51 45 }                 " & vbCrLf
        sTmp &= "    [Science][Years]    = {  2  7 22 14  4 }                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Humanities][Salary]= { 68 54 38 59 47 36 32 }           " & vbCrLf
        sTmp &= "    [Humanities][Years] = { 28 17  6 19 10  5  4 }           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Business][Salary]  = { 46 39 47 63 68 }                 " & vbCrLf
        sTmp &= "    [Business][Years]   = {  5  1  7 18 22 }                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " 5. Choose an appropriate command or test from the menu.     " & vbCrLf
        sTmp &= " 6. The result will be displayed in the Result Window.       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "  Select a menu when the code window is empty or the result  " & vbCrLf
        sTmp &= "  window has the word 'help', then you can get a brief       " & vbCrLf
        sTmp &= "  explanation for your choice." & vbCrLf
        sTmp &= vbCrLf
        sTmp &= vbCrLf
        ' No local sDocu exists in this method, so the text is appended to the outer sDocu before
        ' writeTheResults is called.
        sDocu &= sTmp
        writeTheResults()


    End Sub

    Private Sub AboutBravivioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutBravivioToolStripMenuItem.Click

        Dim sTmp As String = ""

        unloadChildren()
        '***** Display result *****
        sTmp = ""
        sTmp &= "                                                                " & vbCrLf
        sTmp &= "                    +------------------+                        " & vbCrLf
        sTmp &= "                    | Bravivio v3.6     |                        " & vbCrLf
        sTmp &= "                    +------------------+                        " & vbCrLf
        sTmp &= "                                                                " & vbCrLf
        sTmp &= " Personal user can use the application without any limitation.  " & vbCrLf
        sTmp &= " You can also find the Android version, Statistics Study,       " & vbCrLf
        sTmp &= " at Google Play.                                                " & vbCrLf
        sTmp &= "                                                                " & vbCrLf
        sTmp &= "                                                                " & vbCrLf
        sTmp &= "                                                                " & vbCrLf
        sTmp &= " Comments and suggestions about Bravivio are appreciated!        " & vbCrLf
        sTmp &= " www.stats-app.example                                          " & vbCrLf
        sTmp &= "                                                                " & vbCrLf
        sTmp &= " copyright Bravivio LLC                                          " & vbCrLf
        sTmp &= "                                                                " & vbCrLf
        ' The text is added through the same path as HowToUse: it is appended to the outer sDocu,
        ' then writeTheResults runs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Unlike ViewDataWindowToolStripMenuItem1, this item only shows the window. It neither reloads
    ''' sCodeOri or the file nor applies the bExpired lock.
    ''' </summary>
    Private Sub ViewDataWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDataWindowToolStripMenuItem.Click

        unloadChildren()
        frmCode.MdiParent = Me
        frmCode.Show()

    End Sub

    Private Sub ViewResultWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewResultWindowToolStripMenuItem.Click

        unloadChildren()
        frmDocu.MdiParent = Me
        frmDocu.Show()


    End Sub

    ''' <summary>
    ''' The empty-data gate shows howCovariance, but a failed check shows dataFormat2 instead, so
    ''' the two entry paths print different guidance.
    ''' </summary>
    Private Sub CovarianceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CovarianceToolStripMenuItem.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howCovariance()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If

            If Not isTwoGroup() Then
                GoTo Here
            End If

            ' This check uses the two-sample equal-count variant, not isEqualNoOfElement.
            If Not isEqualNoOfElementTwoSamples() Then
                GoTo Here
            End If


            runCovariance()
            writeTheResults()
            Exit Sub

Here:       dataFormat2()
        End If

    End Sub

    ''' <summary>
    ''' No group-count check runs here. Only legality and equal element counts are required before
    ''' runCovMatrix.
    ''' </summary>
    Private Sub CovarianceMatrixToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CovarianceMatrixToolStripMenuItem1.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howCovMatrix()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If


            If Not isEqualNoOfElement() Then
                GoTo Here
            End If


            runCovMatrix()
            writeTheResults()
            Exit Sub
' This label is the single failure target for both checks and prints dataFormat3d.
Here:       dataFormat3d()
        End If
    End Sub

    Private Sub BinomialProbabilitiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BinomialProbabilitiesToolStripMenuItem.Click

        unloadChildren()
        ' The table dialogs open without the data gate, like the probability tools.
        dlgBiProbTable.MdiParent = Me
        dlgBiProbTable.Show()

    End Sub

    Private Sub PoissonTableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PoissonTableToolStripMenuItem.Click

        unloadChildren()
        dlgPoissonTable.MdiParent = Me
        dlgPoissonTable.Show()

    End Sub

    ''' <summary>
    ''' Every failure, including illegal data, prints dataFormat2. howChiHomogeneityTest appears
    ''' only through the empty-data gate.
    ''' </summary>
    Private Sub ChiSquareHomogeneityTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChiSquareHomogeneityTestToolStripMenuItem.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howChiHomogeneityTest()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                dataFormat2()
                Exit Sub
            End If

            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            If Not isEqualNoOfElement() Then
                GoTo Here2
            End If


            ' The dialog opens only when all three checks have passed.
            dlgChiHomogeneity.MdiParent = Me
            dlgChiHomogeneity.Show()
            Exit Sub

Here:       dataFormat2()
            Exit Sub

Here2:      dataFormat2()
        End If

    End Sub

    Private Sub TableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableToolStripMenuItem.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howTable()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If

            ' Only legality is checked, so any legal data, whatever its group count or lengths,
            ' goes straight to showDescriptiveTable.
            showDescriptiveTable()
            writeTheResults()
            Exit Sub

' On failure, dataFormat1 prints the data-format guidance.
Here:       dataFormat1()
        End If

    End Sub

    Private Sub InverseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InverseToolStripMenuItem.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howFindInverseMatrix()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If

            ' Three conditions must hold in order: legal data, equal element counts, and iGroupSu
            ' equal to iLess.
            If Not isEqualNoOfElement() Then
                GoTo Here
            End If


            ' This comparison runs only after the equal-count check has passed. Any mismatch
            ' prints dataFormat2e.
            If iGroupSu <> iLess Then
                GoTo Here
            End If


            runFindInverseMatrix()
            writeTheResults()
            Exit Sub

Here:       dataFormat2e()
        End If

    End Sub

    Private Sub WhichTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhichTestToolStripMenuItem1.Click

        unloadChildren()
        ' This item skips the data gate and every data check. whichTest runs, then
        ' writeTheResults.
        whichTest()
        writeTheResults()

    End Sub

    Private Sub PrincipalComponentAnalysisToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrincipalComponentAnalysisToolStripMenuItem.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howPCA()
            Exit Sub
        Else
            initialJob()
            ' Illegal data shows howPCA directly, and the later failures reach the same routine
            ' through Here or Here2.
            If Not isLegalData Then
                howPCA()
                Exit Sub
            End If

            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            If Not isEqualNoOfElement() Then
                GoTo Here2
            End If

            '***** display a dialog window to choose values *****
            dlgPCA.MdiParent = Me
            dlgPCA.Show()
            Exit Sub

Here:       howPCA()
            Exit Sub

Here2:      howPCA()
        End If

    End Sub

    ''' <summary>
    ''' Only legality and at least two groups are checked. Groups of unequal length are not rejected
    ''' here.
    ''' </summary>
    Private Sub OneWayANOVAToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneWayANOVAToolStripMenuItem1.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howOneWayANOVA()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                ' On illegal data, dataFormat3 prints the format guidance and the handler returns.
                dataFormat3()
                Exit Sub
            End If

            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            '***** display a dialog window to choose values *****
            dlgANOVA.MdiParent = Me
            dlgANOVA.Show()
            Exit Sub

Here:       dataFormat3()
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' The same legality, group and equal-count checks as Cochran Q apply here, but each failure
    ''' prints dataFormat2.
    ''' </summary>
    Private Sub TwoWayANOVAnoRepetitionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoWayANOVAnoRepetitionToolStripMenuItem1.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howTwoWayANOVA()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                dataFormat2()
                Exit Sub
            End If

            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            If Not isEqualNoOfElement() Then
                GoTo Here2
            End If


            ' Both table views are produced before the dialog opens: first the data as entered,
            ' then with rows and columns switched.
            showDataTable2D()
            showDataTable2DswitchRowCol()
            dlgANOVA2.MdiParent = Me
            dlgANOVA2.Show()

            Exit Sub

Here:       dataFormat2()
            Exit Sub

Here2:      dataFormat2()
        End If

    End Sub

    Private Sub TwoWayANOVArepetitionToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoWayANOVArepetitionToolStripMenuItem1.Click

        Dim sData As String
        Dim sDocu As String

        ' Both flags are set to True before anything else runs. This path never calls initialJob
        ' and tests bGoodCode and JaCa instead.
        isLegalData = True
        isLegalData2 = True
        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howTwoWayANOVArepeated()
            Exit Sub
        Else
            ' FirstWork replaces initialJob here, and its outcome is read through bGoodCode.
            FirstWork()
            If Not bGoodCode Then
                GoTo Here
            End If

            ' Only a JaCa value of exactly 2 opens dlgANOVA2R. Any other value prints dataformat4.
            If JaCa <> 2 Then
                GoTo Here
            End If

            dlgANOVA2R.MdiParent = Me
            dlgANOVA2R.Show()
            Exit Sub

Here:       dataformat4()
            Exit Sub
        End If

    End Sub

    Private Sub PairedTTestToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PairedTTestToolStripMenuItem1.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howPairedTTest()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If

            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            ' At least two groups are required, then the two-sample equal-count check must pass.
            ' Each failure prints dataFormat2.
            If Not isEqualNoOfElementTwoSamples() Then
                GoTo Here
            End If


            dlgPairedT.MdiParent = Me
            dlgPairedT.Show()
            Exit Sub

Here:       dataFormat2()
            Exit Sub


        End If

    End Sub

    ''' <summary>
    ''' This handler follows the same FirstWork, bGoodCode and JaCa = 2 path as the replicated
    ''' two-way ANOVA. It does not reset isLegalData first, and on failure it prints
    ''' howOneWayANCOVA.
    ''' </summary>
    Private Sub OneWayANCOVAToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OneWayANCOVAToolStripMenuItem1.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howOneWayANCOVA()
            Exit Sub
        Else
            FirstWork()
            If Not bGoodCode Then
                GoTo Here
            End If

            ' Any JaCa value other than 2 leads to the help text rather than the dialog.
            If JaCa <> 2 Then
                GoTo Here
            End If

            dlgANCOVA.MdiParent = Me
            dlgANCOVA.Show()
            Exit Sub

Here:       howOneWayANCOVA()
            Exit Sub


        End If

    End Sub

    ''' <summary>
    ''' Only legality and at least two groups are checked. Equal lengths are not required.
    ''' </summary>
    Private Sub TTestIndependentSamplesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TTestIndependentSamplesToolStripMenuItem.Click

        Dim sData As String
        Dim sDocu As String

        unloadChildren()
        sData = Trim(frmCode.richText.Text)
        sDocu = Trim(frmDocu.richText.Text)
        If Len(sData) < 2 Or LCase(Mid(sDocu, 1, 4)) = "help" Then
            howTwoGroupTTest()
            Exit Sub
        Else
            initialJob()
            If Not isLegalData Then
                GoTo Here
            End If

            If Not isAtLeastTwoGroup() Then
                GoTo Here
            End If

            dlgTwoT.MdiParent = Me
            dlgTwoT.Show()
            Exit Sub

' Every failed check prints dataFormat2b.
Here:       dataFormat2b()
            Exit Sub


        End If


    End Sub

End Class
