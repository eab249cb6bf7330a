' Three menu handlers that each close child windows and then either show a how-to text or open an
' analysis dialog as an MDI child of this form. Help is shown when the code box is nearly empty or
' the doc box asks for it. Otherwise the input is checked, and the first failed check shows a
' format text instead of the dialog.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub AnalysisOfVarianceMANOVAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalysisOfVarianceMANOVAToolStripMenuItem.Click
        isLegalData = True
        isLegalData2 = True
        unloadChildren()
        Dim strCode As String = Trim(frmCode.richText.Text)
        Dim strDocu As String = Trim(frmDocu.richText.Text)
        ' Both boxes are trimmed first; the code needs at least two characters, and a doc text
        ' such as "HELP me" lowercases to "help" and also picks the help path.
        If Len(strCode) < 2 Or LCase(Mid(strDocu, 1, 4)) = "help" Then
            howOneWayMANOVA()
        Else
            FirstWork()
            If bGoodCode = False Then
                howOneWayMANOVA()
            ElseIf JaCa <> 2 Then
                howOneWayMANOVA()
            Else
                dlgMANOVA.MdiParent = Me
                dlgMANOVA.Show()
            End If
        End If
    End Sub

    Private Sub GTestOfIndependenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GTestOfIndependenceToolStripMenuItem.Click
        unloadChildren()
        Dim strCode As String = Trim(frmCode.richText.Text)
        Dim strDocu As String = Trim(frmDocu.richText.Text)
        If Len(strCode) < 2 Or LCase(Mid(strDocu, 1, 4)) = "help" Then
            howGTest()
        Else
            ' In a single-line If, both statements after Then run only on failure, while
            ' initialJob always runs.
            initialJob() : If isLegalData = False Then dataFormat2() : Exit Sub
            ' Independence needs at least two groups of equal size; goodness of fit below instead
            ' needs exactly two groups with equal sums.
            If isAtLeastTwoGroup() = False Then dataFormat2() : Exit Sub
            If isEqualNoOfElement() = False Then dataFormat2() : Exit Sub
            dlgGtest.MdiParent = Me
            dlgGtest.Show()
        End If
    End Sub

    Private Sub GTestOfGoodnessOfFitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GTestOfGoodnessOfFitToolStripMenuItem.Click
        unloadChildren()
        Dim strCode As String = Trim(frmCode.richText.Text)
        Dim strDocu As String = Trim(frmDocu.richText.Text)
        If Len(strCode) < 2 Or LCase(Mid(strDocu, 1, 4)) = "help" Then
            howGtestGood()
        Else
            initialJob()
            ' The first failing check shows the format text and stops, so the dialog opens only
            ' when all four pass. handleDecimal reads group 2, so it waits for the group checks.
            If isLegalData = False Then dataFormat2c() : Exit Sub
            If isTwoGroup() = False Then dataFormat2c() : Exit Sub
            If isEqualNoOfElement() = False Then dataFormat2c() : Exit Sub
            handleDecimal()
            ' The sums are compared only after handleDecimal has run on the data.
            If isEqualSum() = False Then dataFormat2c() : Exit Sub
            dlgGtestGood.MdiParent = Me
            dlgGtestGood.Show()
        End If
    End Sub

End Class
