''' <summary>
''' Runs a principal components analysis on the shared data set and appends each stage as a
''' plain-text section to the report string sDocu. OK_Button_Click drives a fixed pipeline: read the
''' dialog options, optionally rebuild the data with rows and columns swapped, centre or standardise
''' dData in place, build a covariance or correlation matrix, take its eigen decomposition into
''' EIGEN, then project the data onto the eigenvectors to get component scores in dPC. Later steps
''' read the arrays filled by earlier ones, so the call order in OK_Button_Click must be kept. Text
''' scatter plots, and optionally bitmap plots on frmGraph, pair each component with the next one,
''' up to the count chosen in cboPC.
''' </summary>
Public Class dlgPCA

    ''' <summary>
    ''' True when the treatment layout was chosen; when False the data is rebuilt transposed by
    ''' switchData before anything else runs.
    ''' </summary>
    Private RowisTreat As Boolean
    Private withCovariance As Boolean
    Private withZscore As Boolean
    ''' <summary>
    ''' Highest component number to plot, clamped by readValues to the range 2..iGroupSu.
    ''' </summary>
    Private iPC As Integer
    ''' <summary>
    ''' Side length in pixels of each drawn plot square, clamped by readValues to 200..600.
    ''' </summary>
    Private iGraphSize As Integer
    ''' <summary>
    ''' COV, COR and EIGEN are sized 0..iGroupSu in both dimensions by setReDim; every loop here
    ''' starts at 1, so row and column 0 of COV and COR stay at zero.
    ''' </summary>
    Private COV(,) As Double
    Private COR(,) As Double
    ''' <summary>
    ''' Holds the eigen decomposition: column 0 holds the eigenvalues (EIGEN(i, 0)) and column j
    ''' holds the loadings of each group on component j (EIGEN(group, j)), which is how
    ''' showEigenvalues, findPC and the plots read it.
    ''' </summary>
    Private EIGEN(,) As Double
    ''' <summary>
    ''' Component scores indexed (component, observation), filled by findPC.
    ''' </summary>
    Private dPC(,) As Double
    ''' <summary>
    ''' dProp and dCumul are indexed 1..iGroupSu; element 0 stays at zero so that dCumul(i - 1) is
    ''' valid for i = 1.
    ''' </summary>
    Private dProp() As Double
    Private dCumul() As Double
    Private bGraphicMode As Boolean
    Private kBlack As New Pen(Color.Black, 1)
    Private kBlue As New Pen(Color.Blue, 1)
    Private kRed As New Pen(Color.Red, 1)
    Private kPink As New Pen(Color.Pink, 1)
    Private kGreen As New Pen(Color.Green, 1)
    Private dFont As New Font("Courier New", 10)
    Private dBlack As New SolidBrush(Color.Black)
    Private dBlue As New SolidBrush(Color.Blue)
    Private dRed As New SolidBrush(Color.Red)
    Private dPink As New SolidBrush(Color.Pink)
    Private dGreen As New SolidBrush(Color.Green)
    ''' <summary>
    ''' Shared by every DrawString call in graphPCABipolar, which switches its flags to vertical
    ''' text and back, so its state carries over between plots.
    ''' </summary>
    Private dFormat As New StringFormat

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' Setting DialogResult before Close lets a caller that opened the dialog modally read the
        ' outcome.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub dlgPCA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        ' The dialog becomes an MDI child of frmMain and is then centred inside it using the two
        ' windows' sizes.
        Me.MdiParent = frmMain

        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        ' Defaults: treatment layout, covariance matrix, z-score standardisation, no drawn
        ' graphics, and a plot size of 480 (the Integer is converted implicitly to the text
        ' "480").
        radioSubject.Checked = False
        radioTreatment.Checked = True

        radioCorrelation.Checked = False
        radioCovariance.Checked = True

        radioCenterData.Checked = False
        radioZscore.Checked = True

        CheckBoxGraphic.Checked = False
        TextBoxGraphSize.Text = 480
        TextBoxGraphSize.Enabled = False

        ' The choices run from 2 to iGroupSu because at least two components are needed for one
        ' scatter plot; when iGroupSu is below 2 nothing is added and the box keeps no text, so
        ' readValues falls back to 2 and then clamps it.
        With cboPC
            For i = 2 To iGroupSu
                .Items.Add(i)
                .Text = "2"
            Next
        End With

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Each show step below appends its own section to sDocu in the order called, so reordering
        ' these calls reorders the printed report.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        readValues()
        ' switchData runs before setReDim so the matrices are sized from whatever iGroupSu holds
        ' after the data has been rebuilt.
        If Not RowisTreat Then switchData()

        setReDim()
        showData()
        ' Means and SDs are printed here, before showZscore or showDifference overwrite dData,
        ' dMean and dSampleSD with adjusted values.
        showMeanSd()

        ' Both branches change dData in place and set dMean to 0, so the matrix code below
        ' subtracts zero means and findPC projects the adjusted data, not the raw data.
        If withZscore Then
            showZscore()
        Else
            showDifference()
        End If

        If withCovariance Then
            findCovariance()
            showCovariance()
        Else
            findCorrelation()
            showCorrelation()
        End If

        ' The eigen step reads COV or COR depending on withCovariance, so it must follow the
        ' matching find call.
        findEigenValueAndVector()
        showEigenvalues()
        showScreePlot()
        showEigenvector()

        ' suggestPrinName sorts its own copy of the loadings, so EIGEN reaches findPC unchanged.
        suggestPrinName()

        findPC()
        showPC()
        showPC2()

        showScatterPlotForPC()

        ' graphReady must run before graphPCA because it creates the bitmap and the Graphics
        ' object g that graphPCABipolar draws on.
        If bGraphicMode Then
            frmGraph.Show()
            graphReady()
            graphPCA()
        End If

        writeTheResults()
        Me.Close()
        frmDocu.richText.Focus()

    End Sub

    Private Sub CheckBoxGraphic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxGraphic.CheckedChanged

        ' The size box is only editable while drawn graphics are requested; readValues reads it
        ' either way.
        If CheckBoxGraphic.Checked Then
            TextBoxGraphSize.Enabled = True
        Else
            TextBoxGraphSize.Enabled = False
        End If

    End Sub
    Private Sub readValues()

        If radioTreatment.Checked Then
            RowisTreat = True
        Else
            RowisTreat = False
        End If

        If radioCorrelation.Checked Then
            withCovariance = False
        Else
            withCovariance = True
        End If

        If radioZscore.Checked Then
            withZscore = True
        Else
            withZscore = False
        End If

        If CheckBoxGraphic.Checked Then
            bGraphicMode = True
        Else
            bGraphicMode = False
        End If

        ' Int on the box text converts it to a number and floors it, so "512.7" gives 512; text
        ' that cannot be converted raises an exception and falls back to 480.
        Try
            iGraphSize = Int(TextBoxGraphSize.Text)
        Catch ex As Exception
            iGraphSize = 480
        End Try

        ' For example an entry of 1000 becomes 600 and 50 becomes 200.
        If iGraphSize < 200 Then iGraphSize = 200
        If iGraphSize > 600 Then iGraphSize = 600

        Try
            ' Same fallback pattern for the component count; with iGroupSu = 4 an entry of "7"
            ' becomes 4 and "1" becomes 2.
            iPC = Int(cboPC.Text)
        Catch ex As Exception
            iPC = 2
        End Try

        If iPC < 2 Then iPC = 2
        If iPC > iGroupSu Then iPC = iGroupSu

    End Sub
    ''' <summary>
    ''' Writes the current dData out as brace-delimited text, one "{ ... }" block per observation
    ''' holding that observation's value from every group, so observations and groups swap roles in
    ''' the new text.
    ''' </summary>
    Private Sub switchData()
        '   This is to transpose the data matrix in the case of radioSubject.Checked

        Dim ii, jj As Integer
        Dim s1, s2 As String
        s1 = ""
        s2 = ""

        For jj = 1 To iLess
            s1 = s1 & "{ "
            For ii = 1 To iGroupSu
                s1 = s1 & dData(ii, jj) & " "
            Next
            s1 = s1 & " } "
        Next
        ' The user's text in the code window is saved, replaced by the generated text while
        ' initialJob runs, then put back, so the window looks unchanged afterward.
        s2 = frmCode.richText.Text
        frmCode.richText.Text = s1
        initialJob()
        frmCode.richText.Text = s2
    End Sub
    Private Sub setReDim()

        ' ReDim discards earlier contents, so each run starts with zeroed matrices sized for the
        ' current number of groups.
        ReDim COV(iGroupSu, iGroupSu)
        ReDim COR(iGroupSu, iGroupSu)
        ReDim EIGEN(iGroupSu, iGroupSu)

    End Sub
    ''' <summary>
    ''' Prints the working data with one row per observation and one column per group, then a legend
    ''' mapping "Group n" to its name; dData is indexed (group, observation).
    ''' </summary>
    Private Sub showData()

        Dim s1 As String
        Dim i, j, intWidth As Integer

        s1 = ""
        intWidth = 8

        s1 = s1 & "DATA" & vbCrLf & vbCrLf
        s1 = s1 & "     ID "

        For i = 1 To iGroupSu
            s1 = s1 & writeStringRight(intWidth, "Group " & i)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "    ----"

        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(intWidth, "-")
        Next
        s1 = s1 & vbCrLf
        For i = 1 To iLess
            s1 = s1 & writeIntegerRight(intWidth - 1, i) & " "
            For j = 1 To iGroupSu
                s1 = s1 & writeDRight(intWidth, dData(j, i))
            Next
            s1 = s1 & vbCrLf
        Next
        s1 = s1 & vbCrLf
        For i = 1 To iGroupSu
            s1 = s1 & "      Group " & i & ": " & sGroupName(i) & vbCrLf
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    Private Sub showMeanSd()

        Dim s1 As String
        Dim i As Integer

        s1 = ""

        s1 = s1 & "SIMPLE STATISTICS" & vbCrLf & vbCrLf
        ' The header padding grows with iDeci so the labels stay over the value columns, which are
        ' 8 + iDeci characters wide.
        s1 = s1 & writeSymbol(iDeci, " ") & "    Mean" & writeSymbol(iDeci, " ") & "      SD  Condition" & vbCrLf
        s1 = s1 & "    " & writeSymbol(iDeci, "-") & "--------" & writeSymbol(iDeci, "-") & "-------------------" & vbCrLf

        For i = 1 To iGroupSu
            s1 = s1 & writeDAR(8 + iDeci, dMean(i)) & writeDAR(8 + iDeci, dSampleSD(i)) & "  " & writeStringLeft(16, sGroupName(i)) & vbCrLf
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Standardises every group to mean 0 and SD 1 in place, then prints the result; a group whose
    ''' sample SD is zero gives Infinity or NaN values, since Double division by zero does not raise
    ''' an exception.
    ''' </summary>
    Private Sub showZscore()

        Dim s1 As String
        Dim i, j, intWidth, deci As Integer

        s1 = ""
        intWidth = 8
        deci = iDeci

        ' Printed decimals are held to 2..4 whatever iDeci is; the same clamp appears in the other
        ' matrix printers.
        If deci < 2 Then
            deci = 2
        ElseIf deci > 4 Then
            deci = 4
        End If

        For i = 1 To iGroupSu
            For j = 1 To iLess
                dData(i, j) = (dData(i, j) - dMean(i)) / dSampleSD(i)
            Next
        Next
        ' Means and SDs are reset to match the standardised data, so later code that subtracts
        ' dMean subtracts zero.
        For i = 1 To iGroupSu
            dMean(i) = 0
            dSampleSD(i) = 1
        Next
        ' The minimum and maximum are recomputed from the standardised values and are not carried
        ' over from the raw data.
        For i = 1 To iGroupSu
            dMin(i) = dData(i, 1)
            dMax(i) = dData(i, 1)
            For j = 1 To iLess
                If dData(i, j) < dMin(i) Then dMin(i) = dData(i, j)
                If dData(i, j) > dMax(i) Then dMax(i) = dData(i, j)
            Next
        Next

        s1 = s1 & "STANDARDIZED DATA (Z-SCORES)" & vbCrLf & vbCrLf
        s1 = s1 & "     ID "

        For i = 1 To iGroupSu
            s1 = s1 & writeStringRight(intWidth, "Group " & i)
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & "    ----"

        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(intWidth, "-")
        Next

        s1 = s1 & vbCrLf
        For i = 1 To iLess
            s1 = s1 & writeIntegerRight(intWidth - 1, i) & " "
            For j = 1 To iGroupSu
                s1 = s1 & writeDoubleRight(intWidth, deci, dData(j, i))
            Next
            s1 = s1 & vbCrLf
        Next

        s1 = s1 & vbCrLf

        For i = 1 To iGroupSu
            s1 = s1 & "      Group " & i & ": " & sGroupName(i) & vbCrLf
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Centres each group by subtracting its mean in place, keeping the original scale, then prints
    ''' the centred data.
    ''' </summary>
    Private Sub showDifference()

        Dim s1 As String
        Dim i, j, intWidth, deci As Integer

        s1 = ""
        intWidth = 8
        deci = iDeci

        If deci < 2 Then
            deci = 2
        ElseIf deci > 4 Then
            deci = 4
        End If

        For i = 1 To iGroupSu
            For j = 1 To iLess
                dData(i, j) = dData(i, j) - dMean(i)
            Next
        Next

        ' Zeroing dMean means findCovariance and findCorrelation treat the already centred data as
        ' having mean zero.
        For i = 1 To iGroupSu
            dMean(i) = 0
        Next

        For i = 1 To iGroupSu
            dMin(i) = dMin(i) - dMean(i)
            dMax(i) = dMax(i) - dMean(i)
        Next
        s1 = s1 & "DATA ADJUST (X - Mu)" & vbCrLf & vbCrLf
        s1 = s1 & "     ID "

        For i = 1 To iGroupSu
            s1 = s1 & writeStringRight(intWidth, "Group " & i)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "    ----"

        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(intWidth, "-")
        Next
        s1 = s1 & vbCrLf
        For i = 1 To iLess
            s1 = s1 & writeIntegerRight(intWidth - 1, i) & " "
            For j = 1 To iGroupSu
                s1 = s1 & writeDoubleRight(intWidth, deci, dData(j, i))
            Next
            s1 = s1 & vbCrLf
        Next
        s1 = s1 & vbCrLf
        For i = 1 To iGroupSu
            s1 = s1 & "      Group " & i & ": " & sGroupName(i) & vbCrLf
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Sample covariance with divisor iLess - 1, so at least two observations are required. After
    ''' z-scoring, these values equal the correlations.
    ''' </summary>
    Private Sub findCovariance()

        Dim i, i2, i3 As Integer
        Dim dsum As Double

        For i = 1 To iGroupSu
            For i2 = 1 To iGroupSu
                dsum = 0
                For i3 = 1 To iLess
                    dsum = dsum + (dData(i, i3) - dMean(i)) * (dData(i2, i3) - dMean(i2))
                Next
                ' The matrix is symmetric because the same products are summed for (i, i2) and
                ' (i2, i).
                COV(i, i2) = dsum / (iLess - 1)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Prints COV as a square table whose rows and columns are labelled "Group n", followed by the
    ''' name legend.
    ''' </summary>
    Private Sub showCovariance()

        Dim s1 As String
        Dim i, j, intWidth, deci As Integer

        s1 = ""
        intWidth = 8
        deci = iDeci

        If deci < 2 Then
            deci = 2
        ElseIf deci > 4 Then
            deci = 4
        End If

        s1 = s1 & "COVARIANCE MATRIX" & vbCrLf & vbCrLf
        s1 = s1 & "    " & writeSymbol(intWidth, " ") & "|"
        For i = 1 To iGroupSu
            s1 = s1 & writeStringRight(intWidth, "Group " & i)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "    " & writeSymbol(intWidth, "-") & "+"
        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(intWidth, "-")
        Next
        s1 = s1 & vbCrLf

        For i = 1 To iGroupSu
            s1 = s1 & "    " & writeStringLeft(intWidth, "Group " & i) & "|"
            For j = 1 To iGroupSu
                s1 = s1 & writeDoubleRight(intWidth, deci, COV(i, j))
            Next
            s1 = s1 & vbCrLf
        Next

        s1 = s1 & vbCrLf
        For i = 1 To iGroupSu
            s1 = s1 & "      Group " & i & ": " & sGroupName(i) & vbCrLf
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Pearson correlation: the cross-product sum divided by the square roots of the two sums of
    ''' squares. Divisors cancel, so none appears; a constant group gives 0/0, which is NaN.
    ''' </summary>
    Private Sub findCorrelation()

        Dim i, i2, i3 As Integer
        Dim d1, d2, d3 As Double

        For i = 1 To iGroupSu
            For i2 = 1 To iGroupSu
                d1 = 0
                d2 = 0
                d3 = 0
                For i3 = 1 To iLess
                    d3 = d3 + (dData(i, i3) - dMean(i)) * (dData(i2, i3) - dMean(i2))
                    d1 = d1 + (dData(i, i3) - dMean(i)) ^ 2
                    d2 = d2 + (dData(i2, i3) - dMean(i2)) ^ 2
                Next
                COR(i, i2) = d3 / Math.Sqrt(d1) / Math.Sqrt(d2)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Same table layout as showCovariance, filled from COR.
    ''' </summary>
    Private Sub showCorrelation()

        Dim s1 As String
        Dim i, j, intWidth, deci As Integer

        s1 = ""
        intWidth = 8
        deci = iDeci

        If deci < 2 Then
            deci = 2
        ElseIf deci > 4 Then
            deci = 4
        End If

        s1 = s1 & "CORRELATION MATRIX" & vbCrLf & vbCrLf
        s1 = s1 & "    " & writeSymbol(intWidth, " ") & "|"
        For i = 1 To iGroupSu
            s1 = s1 & writeStringRight(intWidth, "Group " & i)
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & "    " & writeSymbol(intWidth, "-") & "+"
        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(intWidth, "-")
        Next

        s1 = s1 & vbCrLf
        For i = 1 To iGroupSu
            s1 = s1 & "    " & writeStringLeft(intWidth, "Group " & i) & "|"
            For j = 1 To iGroupSu
                s1 = s1 & writeDoubleRight(intWidth, deci, COR(i, j))
            Next
            s1 = s1 & vbCrLf
        Next

        s1 = s1 & vbCrLf

        For i = 1 To iGroupSu
            s1 = s1 & "      Group " & i & ": " & sGroupName(i) & vbCrLf
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Copies whichever matrix was chosen into a fresh array of the same bounds and hands it to
    ''' findEigenFromSymmetricMatrix; the returned array replaces EIGEN, so the ReDim just before
    ''' the call only sets a size that the assignment then overrides.
    ''' </summary>
    Private Sub findEigenValueAndVector()

        Dim i, i2, sizeCOV As Integer
        Dim COVSymm(,) As Double

        ' UBound gives iGroupSu here because setReDim sized COV as 0..iGroupSu.
        sizeCOV = UBound(COV, 1)
        ReDim COVSymm(sizeCOV, sizeCOV)

        If withCovariance Then
            For i = 1 To sizeCOV
                For i2 = 1 To sizeCOV
                    COVSymm(i, i2) = COV(i, i2)
                Next
            Next
        Else
            For i = 1 To sizeCOV
                For i2 = 1 To sizeCOV
                    COVSymm(i, i2) = COR(i, i2)
                Next
            Next
        End If

        ReDim EIGEN(sizeCOV, sizeCOV)
        EIGEN = findEigenFromSymmetricMatrix(COVSymm)

    End Sub
    ''' <summary>
    ''' Turns the eigenvalues in EIGEN(i, 0) into proportions of their sum and running totals,
    ''' stored in dProp and dCumul for showPC, and marks with "*" the components kept by an 80%
    ''' rule.
    ''' </summary>
    Private Sub showEigenvalues()

        Dim i, deci As Integer
        Dim dSum As Double
        Dim s2() As String
        Dim s1 As String

        s1 = ""
        dSum = 0
        deci = iDeci

        If deci < 2 Then
            deci = 2
        ElseIf deci > 4 Then
            deci = 4
        End If

        ReDim dProp(iGroupSu)
        ReDim dCumul(iGroupSu)
        ReDim s2(iGroupSu)

        For i = 1 To iGroupSu
            dSum = dSum + EIGEN(i, 0)
        Next

        dProp(0) = 0

        For i = 1 To iGroupSu
            dProp(i) = EIGEN(i, 0) / dSum
            dCumul(i) = dCumul(i - 1) + dProp(i)
        Next

        ' A component is starred while the running total before it is still under 0.8. With
        ' eigenvalues 3, 1, 0.5, 0.5 (sum 5) the totals are 0.6, 0.8, 0.9, 1.0: i = 1 stars PCs 1
        ' and 2, and i = 2 and i = 3 blank PCs 3 and 4.
        For i = 1 To iGroupSu - 1
            If dCumul(i) < 0.8 Then ' 80% of the information
                s2(i) = "*"
                s2(i + 1) = "*"
            Else
                s2(i + 1) = " "
            End If
        Next
        ' PC1 is always starred, even when it alone passes 80%.
        s2(1) = "*"

        s1 = s1 & "EIGENVALUES" & vbCrLf & vbCrLf
        s1 = s1 & "    No  Eigenvalue  Proportion  Cumulative  " & vbCrLf
        s1 = s1 & "    ----------------------------------------" & vbCrLf
        For i = 1 To iGroupSu
            s1 = s1 & "    " & writeIntegerRight(2, i)
            s1 = s1 & writeDoubleRight(12, deci, EIGEN(i, 0))
            s1 = s1 & writeDoubleRight(12, deci, dProp(i))
            s1 = s1 & writeDoubleRight(12, deci, dCumul(i))
            s1 = s1 & " " & s2(i)
            s1 = s1 & vbCrLf
        Next
        s1 = s1 & "    ----------------------------------------" & vbCrLf
        s1 = s1 & "   Sum" & writeDoubleRight(12, deci, dSum) & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Draws a text chart of the eigenvalues on a 21-row grid, putting each component's number (its
    ''' last digit) in column 4 * n - 3 at a height proportional to its eigenvalue.
    ''' </summary>
    Private Sub showScreePlot()

        Dim s1, s2 As String
        Dim ia, ja, intHei, intWid, intFac, intBox As Integer
        Dim arraySP(,) As String

        s1 = ""
        intHei = 20
        intWid = iGroupSu * 4 + 4

        ReDim arraySP(intHei, intWid)

        For ia = 0 To intHei
            For ja = 1 To intWid
                arraySP(ia, ja) = " "
            Next
        Next

        ' The scale is set from EIGEN(1, 0): each 4 rows stand for intFac units. For a first
        ' eigenvalue of 7, intFac = Int(1.75) + 1 = 2, so a value of 7 lands on row 7 * 20 / 5 / 2
        ' = 14, between the axis labels 6 (row 12) and 8 (row 16).
        intFac = Int(EIGEN(1, 0) / 4) + 1
        s2 = "Eigenvalues"
        For ia = 1 To iGroupSu
            ' Assigning the Double to an Integer rounds to the nearest whole number, not down.
            intBox = EIGEN(ia, 0) * intHei / 5 / intFac
            ja = 4 * ia - 3
            arraySP(intBox, ja) = (ia Mod 10).ToString
        Next

        s1 = s1 & "SCREE PLOT OF EIGENVALUES" & vbCrLf & vbCrLf
        ' Rows 17 down to 7 carry the 11 letters of "Eigenvalues", one per row from top to bottom,
        ' as a vertical axis title.
        For ia = intHei To 0 Step -1
            If ia < intHei - 2 And ia > intHei - 14 Then
                intBox = intHei - 2 - ia
                s1 = s1 & "   " & Mid(s2, intBox, 1)
            Else
                s1 = s1 & "    "
            End If

            ' Every fourth row gets a tick labelled Int(ia / 4) * intFac; the other rows get a
            ' plain axis bar.
            If ia Mod 4 = 0 Then
                s1 = s1 & writeIntegerRight(3, Int(ia / 4) * intFac) & " + "
            Else
                s1 = s1 & "    | "
            End If
            For ja = 1 To intWid
                s1 = s1 & arraySP(ia, ja)
            Next
            s1 = s1 & vbCrLf
        Next

        s1 = s1 & "         -"
        For ja = 1 To intWid
            ' "+" falls on columns 1, 5, 9, ..., the same columns where the components are
            ' plotted, so each tick sits under its component number.
            If (ja + 3) Mod 4 = 0 Then
                s1 = s1 & "+"
            Else
                s1 = s1 & "-"
            End If
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "       "
        For ia = 1 To iGroupSu
            s1 = s1 & writeIntegerRight(4, ia)
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & "         Component Numbers" & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Prints the eigenvectors with groups as rows and components as columns; the column width
    ''' follows iDeciP, while the decimals shown are held to 2..4.
    ''' </summary>
    Private Sub showEigenvector()

        Dim s1, s3 As String
        Dim i, j, intDeci As Integer

        s1 = ""
        s3 = ""
        intDeci = iDeci

        If intDeci < 2 Then
            intDeci = 2
        ElseIf intDeci > 4 Then
            intDeci = 4
        End If

        s1 = s1 & "EIGENVECTOR" & vbCrLf & vbCrLf
        s1 = s1 & writeSymbol(18, " ")
        For i = 1 To iGroupSu
            s3 = "PC" + i.ToString
            s1 = s1 & writeStringLeft(8, s3)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "    " & writeSymbol(8, "-") & "+"
        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(iDeciP + 4, "-")
        Next
        s1 = s1 & vbCrLf

        For i = 1 To iGroupSu
            s1 = s1 & "    " & writeStringLeft(8, "Group " & i) & "|"
            For j = 1 To iGroupSu
                s1 = s1 & writeDoubleRight(4 + iDeciP, intDeci, EIGEN(i, j))
            Next
            s1 = s1 & vbCrLf
        Next

        s1 = s1 & vbCrLf
        For i = 1 To iGroupSu
            s1 = s1 & "      Group " & i & ": " & sGroupName(i) & vbCrLf
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' For each component, lists the group names in order of the absolute size of their loadings,
    ''' with "-" before names whose loading is negative, to help interpret what the component
    ''' measures.
    ''' </summary>
    Private Sub suggestPrinName()

        Dim s1, s5 As String
        Dim i, j, k As Integer, sVa(,) As String
        Dim EIGEN2(,) As Double, dTemp As Double

        s1 = ""
        ReDim EIGEN2(iGroupSu, iGroupSu)
        ReDim sVa(iGroupSu, iGroupSu)

        ' Each column of sVa starts with the group names in group order, so swaps in the sort
        ' below keep every name beside its own loading.
        For i = 1 To iGroupSu
            For j = 1 To iGroupSu
                EIGEN2(i, j) = EIGEN(i, j)
                sVa(j, i) = sGroupName(j)
            Next
        Next

        ' Exchange sort on a copy of each eigenvector column, largest absolute value first.
        ' Loadings 0.2, -0.9, 0.4 for groups A, B, C end as -0.9, 0.4, 0.2 and print as "-B > C >
        ' A".
        For j = 1 To iGroupSu
            For k = 1 To iGroupSu - 1
                For i = k + 1 To iGroupSu
                    If Math.Abs(EIGEN2(k, j)) < Math.Abs(EIGEN2(i, j)) Then
                        dTemp = EIGEN2(k, j)
                        EIGEN2(k, j) = EIGEN2(i, j)
                        EIGEN2(i, j) = dTemp
                        s5 = sVa(k, j)
                        sVa(k, j) = sVa(i, j)
                        sVa(i, j) = s5
                    End If
                Next
            Next
        Next

        s1 = s1 & "GUIDE FOR NAMING THE PRINCIPAL COMPONENTS (PC)" & vbCrLf & vbCrLf

        For j = 1 To iGroupSu
            s1 = s1 & "    PC" & j & ": "
            For i = 1 To iGroupSu
                If EIGEN2(i, j) < 0 Then s1 = s1 & "-"
                s1 = s1 & sVa(i, j)
                If i < iGroupSu Then s1 = s1 & " > "
            Next
            s1 = s1 & vbCrLf
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Score of observation i2 on component i is the sum over groups of that component's loading
    ''' times the adjusted data value, so scores reflect the centring or z-scoring done earlier.
    ''' </summary>
    Private Sub findPC()

        Dim i, i2, i3 As Integer
        Dim dSum As Double

        ReDim dPC(iGroupSu, iLess)
        For i = 1 To iGroupSu
            For i2 = 1 To iLess
                dSum = 0
                For i3 = 1 To iGroupSu
                    dSum = dSum + EIGEN(i3, i) * dData(i3, i2)
                Next
                dPC(i, i2) = dSum
            Next
        Next

    End Sub
    ''' <summary>
    ''' Prints the score table with one row per observation and one column per component, then rows
    ''' P and CP taken from dProp and dCumul, which showEigenvalues must already have filled.
    ''' </summary>
    Private Sub showPC()

        Dim s1 As String
        Dim i, j, intWidth As Integer

        s1 = ""
        intWidth = 10
        s1 = s1 & "PRINCIPAL COMPONENTS" & vbCrLf & vbCrLf
        s1 = s1 & "    ID"
        For i = 1 To iGroupSu
            s1 = s1 & writeStringRight(intWidth, "PC" + i.ToString)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "    --"
        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(intWidth, "-")
        Next
        s1 = s1 & vbCrLf
        For j = 1 To iLess
            s1 = s1 & "   " & writeIntegerRight(3, j)
            For i = 1 To iGroupSu
                s1 = s1 & writeDoubleRight(intWidth, iDeci, dPC(i, j))
            Next
            s1 = s1 & vbCrLf
        Next

        s1 = s1 & "    --"
        For i = 1 To iGroupSu
            s1 = s1 & writeSymbol(intWidth, "-")
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "    P "
        For i = 1 To iGroupSu
            s1 = s1 & writeDoubleRight(intWidth, iDeci, dProp(i))
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "    CP"
        For i = 1 To iGroupSu
            s1 = s1 & writeDoubleRight(intWidth, iDeci, dCumul(i))
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & "      P : Proportion" & vbCrLf
        s1 = s1 & "      CP: Cumulative Proportion" & vbCrLf
        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    Private Sub showPC2()

        '   This subroutine is incomplete. All principal components are printed so far.

        Dim s1 As String
        Dim i, i2 As Integer

        s1 = ""
        ' Each component is written as a brace-enclosed list of its scores, with a line break
        ' after every tenth value.
        For i = 1 To iGroupSu
            s1 = s1 & "    [PC" & i & "] = { " & vbCrLf
            For i2 = 1 To iLess
                s1 = s1 & writeDouble(iDeci, dPC(i, i2)) & " "
                If i2 Mod 10 = 0 Then s1 = s1 & vbCrLf
            Next
            s1 = s1 & "}" & vbCrLf
        Next

        s1 = s1 & vbCrLf
        s1 = s1 & vbCrLf

        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Plots consecutive pairs of components: with iPC = 3 this produces PC1 against PC2 and then
    ''' PC2 against PC3. Row 0 of dArray is never used; rows 1 and 2 hold the x and y scores.
    ''' </summary>
    Private Sub showScatterPlotForPC()

        Dim dArray(2, iLess) As Double
        Dim i, i2, i3 As Integer

        For i = 1 To iPC - 1
            i2 = i + 1
            For i3 = 1 To iLess
                dArray(1, i3) = dPC(i, i3)
                dArray(2, i3) = dPC(i + 1, i3)
            Next
            arrayScatterPlot(dArray, i, i2)
        Next

    End Sub
    ''' <summary>
    ''' Renders a character biplot: observation scores as their ID's last digit on a 61 by 25 grid,
    ''' and each group's loadings as a letter joined to the centre by a dashed line, with score
    ''' scales on the top and right edges and loading scales on the bottom and left.
    ''' </summary>
    Private Sub arrayScatterPlot(ByVal dArray(,) As Double, ByVal jX As Integer, ByVal jY As Integer)

        Dim storage(,) As Integer, toWrite(,) As String
        Dim locationX, locationY As Integer
        Dim zMinX, zMaxX, zDiffX, zSepX, zMinY, zMaxY, zDiffY, zSepY As Double
        Dim px, py, PicHei, PicWid As Integer
        Dim s1, Ma, Mb As String, Mc() As String, Mg As Object, i, j As Integer
        Dim iX, iY, iMidX, iMidY, iFrom, iTo, iK, iLine As Integer

        s1 = ""
        PicHei = 24
        PicWid = 60
        ReDim storage(PicHei, PicWid)
        ReDim toWrite(PicHei, PicWid)

        For py = 0 To PicHei
            For px = 0 To PicWid
                storage(py, px) = 0
            Next
        Next

        ' The number of points plotted is taken from iElement(1).
        i = iElement(1)

        zMinX = dArray(1, 1)
        zMaxX = dArray(1, 1)
        For j = 1 To i
            If dArray(1, j) < zMinX Then zMinX = dArray(1, j)
            If dArray(1, j) > zMaxX Then zMaxX = dArray(1, j)
        Next

        zMinY = dArray(2, 1)
        zMaxY = dArray(2, 1)
        For j = 1 To i
            If dArray(2, j) < zMinY Then zMinY = dArray(2, j)
            If dArray(2, j) > zMaxY Then zMaxY = dArray(2, j)
        Next

        ' Both axes share one range, so that distances read the same horizontally and vertically.
        If zMinX < zMinY Then
            zMinY = zMinX
        Else
            zMinX = zMinY
        End If
        If zMaxX > zMaxY Then
            zMaxY = zMaxX
        Else
            zMaxX = zMaxY
        End If

        ' The range is widened to whole numbers and made symmetric about zero. For scores from
        ' -2.3 to 3.2, Int gives -3 and 4, so both axes run from -4 to 4, giving a step of 8 / 60
        ' per column and 8 / 24 per row.
        zMinX = Int(zMinX)
        zMaxX = Int(zMaxX + 1)
        If Math.Abs(zMinX) > Math.Abs(zMaxX) Then
            zMaxX = Math.Abs(zMinX)
        Else
            zMinX = -1 * Math.Abs(zMaxX)
        End If
        zMinY = zMinX
        zMaxY = zMaxX

        zDiffX = zMaxX - zMinX
        zSepX = zDiffX / PicWid

        zDiffY = zMaxY - zMinY
        zSepY = zDiffY / PicHei

        For j = 1 To i
            ' With that range, a point at (1.0, 2.0) lands in column Int(5 / (8 / 60)) = 37 and
            ' row Int(6 / (1 / 3)) = 18.
            locationX = Int((dArray(1, j) - zMinX) / zSepX)
            locationY = Int((dArray(2, j) - zMinY) / zSepY)
            ' A point past either edge is moved to the top-right corner on both axes, not just
            ' clipped on the edge it crosses.
            If locationX > PicWid Or locationY > PicHei Then
                locationX = PicWid
                locationY = PicHei
            End If
            ' When two points fall in the same cell, the later observation overwrites the earlier
            ' one.
            storage(locationY, locationX) = j
        Next

        For py = 0 To PicHei
            For px = 0 To PicWid
                If storage(py, px) = 0 Then
                    toWrite(py, px) = " "
                Else
                    toWrite(py, px) = storage(py, px) Mod 10
                End If
            Next
        Next

        '   Here starts the new part.
        For j = 1 To iGroupSu
            ' Loadings are assumed to lie in -1..1 and map linearly onto the grid: -1 goes to
            ' column 0, 0 to the centre and 1 to the edge. For example a loading of 0.5 goes to
            ' column 1.5 * 30 = 45, and on the 24-row axis to row 18. Values outside the range are
            ' clamped to the border.
            iX = (EIGEN(j, jX) + 1) * PicWid / 2
            iY = (EIGEN(j, jY) + 1) * PicHei / 2
            If iX > PicWid Then iX = PicWid
            If iX < 0 Then iX = 0
            If iY > PicHei Then iY = PicHei
            If iY < 0 Then iY = 0

            ' Group j is marked with the j-th capital letter, starting at "A".
            toWrite(iY, iX) = Chr(64 + j)

            ' The dashed line from the letter to the centre (30, 12) is drawn twice: once stepping
            ' along columns, interpolating the row, and once stepping along rows, interpolating
            ' the column, so that both shallow and steep lines are drawn without gaps.
            iMidY = PicHei / 2 : iMidX = PicWid / 2
            If iX < iMidX Then
                iFrom = iX : iTo = iMidX
            Else
                iFrom = iMidX : iTo = iX
            End If

            If iX = iMidX Then
                For iK = iFrom To iTo
                    ' Only blank cells are overwritten, so observation digits and group letters
                    ' stay visible where a line crosses them.
                    If toWrite(iY, iK) = " " Then toWrite(iY, iK) = "-"
                Next
            Else
                For iK = iFrom To iTo
                    iLine = (iMidY - iY) * (iK - iX) / (iMidX - iX) + iY
                    If toWrite(iLine, iK) = " " Then toWrite(iLine, iK) = "-"
                Next
            End If

            If iY < iMidY Then
                iFrom = iY : iTo = iMidY
            Else
                iFrom = iMidY : iTo = iY
            End If

            If iY = iMidY Then
                For iK = iFrom To iTo
                    If toWrite(iK, iX) = " " Then toWrite(iK, iX) = "-"
                Next
            Else
                For iK = iFrom To iTo
                    iLine = (iMidX - iX) * (iK - iY) / (iMidY - iY) + iX
                    If toWrite(iK, iLine) = " " Then toWrite(iK, iLine) = "-"
                Next
            End If
        Next
        ' The origin is marked last, so it shows even where a point or line would cover it.
        toWrite(PicHei / 2, PicWid / 2) = "+"
        '   The new part ends here.

        Ma = "PC" & jX.ToString
        Mb = "PC" & jY.ToString
        ' Mc holds the y-axis title one character per row from the bottom up: for "PC2", Mc(2) =
        ' "P", Mc(1) = "C" and Mc(0) = "2", so printing rows from the top down spells the title
        ' downward at the foot of the plot.
        Mg = Len(Mb)
        If Mg > PicHei Then Mg = PicHei
        ReDim Mc(PicHei)

        For px = 0 To PicHei
            If px < Mg Then
                Mc(px) = Mid(Mb, Mg - px, 1)
            Else
                Mc(px) = " "
            End If
        Next

        s1 = s1 & "PRINCIPAL COMPONENTS ANALYSIS (" & Ma & " VS. " & Mb & ")" & vbCrLf & vbCrLf
        s1 = s1 & "         "
        For px = 0 To 4
            ' The top scale gives score values every 15 columns, from zMinX to zMaxX.
            s1 = s1 & writeDAL(15, zMinX + zSepX * 15 * px)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "         +--------------+--------------+--------------+--------------+ " & vbCrLf

        For py = PicHei To 0 Step -1
            s1 = s1 & "  " & Mc(py)
            ' Every sixth row carries ticks: the left label is the loading scale from 1 at the top
            ' down to -1 at the bottom (1 - 0.5 * Int((24 - py) / 6)), and the right label is the
            ' score value zMinY + zSepY * py.
            If Int(py / 6) = py / 6 Then
                s1 = s1 & writeDAR(4, 1 - 0.5 * Int((PicHei - py) / 6)) & " +"
            Else
                s1 = s1 & "     |"
            End If
            For px = 0 To PicWid
                s1 = s1 & toWrite(py, px)
            Next
            If Int(py / 6) = py / 6 Then
                s1 = s1 & "+ " & writeDFL(zMinY + zSepY * 6 * Int(py / 6)) & vbCrLf
            Else
                s1 = s1 & "| " & vbCrLf
            End If
        Next

        s1 = s1 & "         +--------------+--------------+--------------+--------------+ " & vbCrLf
        s1 = s1 & "         "
        For px = 0 To 4
            ' The bottom scale gives loading values -1 to 1 in steps of 0.5, matching how the
            ' group letters were placed.
            s1 = s1 & writeDAL(15, -1 + 0.5 * px)
        Next
        s1 = s1 & vbCrLf
        s1 = s1 & "         " & Ma & vbCrLf & vbCrLf

        s1 = s1 & "      Each digit represents a unit digit of subject's ID." & vbCrLf
        s1 = s1 & "      + represents the origin (0, 0)." & vbCrLf & vbCrLf

        For i = 1 To iGroupSu
            s1 = s1 & "      " & Chr(64 + i) & ": " & sGroupName(i) & vbCrLf
        Next
        s1 = s1 & vbCrLf

        s1 = s1 & vbCrLf
        sDocu = sDocu & s1

    End Sub
    ''' <summary>
    ''' Sizes the picture to hold one plot per consecutive pair of components stacked vertically.
    ''' With iGraphSize = 480 and iPC = 3 the height is 640 * 2 + 50 = 1330. Any previous g and b
    ''' are disposed before the new bitmap and Graphics object replace them.
    ''' </summary>
    Private Sub graphReady()

        frmGraph.PictureBox1.Width = 800
        frmGraph.PictureBox1.Height = (iGraphSize + 160) * (iPC - 1) + 50
        If g IsNot Nothing Then g.Dispose()
        If b IsNot Nothing Then b.Dispose()
        b = New Bitmap(frmGraph.PictureBox1.Width, frmGraph.PictureBox1.Height)
        g = Graphics.FromImage(b)

        frmGraph.PictureBox1.Image = b
        g.Clear(Color.White)

    End Sub
    ''' <summary>
    ''' Drawn counterpart of showScatterPlotForPC, pairing the same consecutive components and
    ''' passing the same score rows to graphPCABipolar.
    ''' </summary>
    Private Sub graphPCA()

        Dim dArray(2, iLess) As Double
        Dim i, i2, i3 As Integer

        For i = 1 To iPC - 1
            i2 = i + 1
            For i3 = 1 To iLess
                dArray(1, i3) = dPC(i, i3)
                dArray(2, i3) = dPC(i + 1, i3)
            Next
            graphPCABipolar(dArray, i, i2)
        Next

    End Sub
    ''' <summary>
    ''' Draws one pixel biplot on the shared Graphics g: observation IDs at their scores and group
    ''' names at their loadings, with red lines from the centre. It uses the same symmetric
    ''' whole-number range as arrayScatterPlot, with score scales on the top and right and loading
    ''' scales on the bottom and left.
    ''' </summary>
    Private Sub graphPCABipolar(ByVal dArray(,) As Double, ByVal jX As Integer, ByVal jY As Integer)

        Dim locationX, locationY As Integer
        Dim zMinX, zMaxX, zDiffX, zSepX, zMinY, zMaxY, zDiffY, zSepY As Double
        Dim px, py As Integer
        Dim Ma, Mb As String, Mg As Object, i, j As Integer

        ' Frame part
        Dim i2, i3, pi, pj, hx, wy, Hx2, Wy2, Wx, Hy As Integer
        Dim left, top As Integer

        left = 80
        ' Each plot is placed below the one before it, iGraphSize + 160 pixels apart, which
        ' matches the picture height set in graphReady.
        top = 80 + (jX - 1) * (iGraphSize + 160)
        Wx = iGraphSize : Hy = iGraphSize
        hx = left + Wx : wy = top + Hy

        Mg = iLess

        zMinX = dArray(1, 1)
        zMaxX = dArray(1, 1)

        For j = 1 To Mg
            If dArray(1, j) < zMinX Then zMinX = dArray(1, j)
            If dArray(1, j) > zMaxX Then zMaxX = dArray(1, j)
        Next

        zMinY = dArray(2, 1)
        zMaxY = dArray(2, 1)
        For j = 1 To Mg
            If dArray(2, j) < zMinY Then zMinY = dArray(2, j)
            If dArray(2, j) > zMaxY Then zMaxY = dArray(2, j)
        Next


        If zMinX < zMinY Then
            zMinY = zMinX
        Else
            zMinX = zMinY
        End If
        If zMaxX > zMaxY Then
            zMaxY = zMaxX
        Else
            zMaxX = zMaxY
        End If

        ' Same widening as in arrayScatterPlot: the range is rounded outward to integers and made
        ' symmetric about zero, so the centre of the square is the origin for both scores and
        ' loadings.
        zMinX = Int(zMinX)
        zMaxX = Int(zMaxX + 1)
        If Math.Abs(zMinX) > Math.Abs(zMaxX) Then
            zMaxX = Math.Abs(zMinX)
        Else
            zMinX = -1 * Math.Abs(zMaxX)
        End If
        zMinY = zMinX
        zMaxY = zMaxX

        zDiffX = zMaxX - zMinX
        zSepX = zDiffX / Wx

        zDiffY = zMaxY - zMinY
        zSepY = zDiffY / Hy

        ' The frame is drawn 20 pixels outside the plotting square on every side.
        pi = left - 20 : pj = top - 20 : Hx2 = hx + 20 : Wy2 = wy + 20
        g.DrawLine(kBlack, pi, pj, pi, Wy2)
        g.DrawLine(kBlack, pi, Wy2, Hx2, Wy2)
        g.DrawLine(kBlack, Hx2, Wy2, Hx2, pj)
        g.DrawLine(kBlack, Hx2, pj, pi, pj)

        Ma = "PC" & jX.ToString
        Mb = "PC" & jY.ToString

        g.DrawString("PRINCIPAL COMPONENTS ANALYSIS (" & Ma & " VS. " & Mb & ")", dFont, dBlack, pi - 20, pj - 45, dFormat)
        ' The y-axis title is drawn with vertical text; the flags are then set back so the later
        ' labels that use dFormat are horizontal again.
        dFormat.FormatFlags = StringFormatFlags.DirectionVertical
        g.DrawString(Mb, dFont, dBlack, pi - 60, Wy2 - 120, dFormat)
        dFormat.FormatFlags = StringFormatFlags.DisplayFormatControl
        g.DrawString(Ma, dFont, dBlack, pi + 10, Wy2 + 36, dFormat)

        ' Add Scale for X-axis and Y-axis
        '   Label for X-axis:
        For i = 0 To 4
            ' Five ticks per edge at quarter widths: the top ticks show score values from zMinX to
            ' zMaxX, and the bottom ticks show the loading values -1, -0.5, 0, 0.5 and 1.
            px = left + i * Wx / 4
            g.DrawLine(kBlack, px, pj, px, pj - 5)
            g.DrawString(wDD(zMinX + zSepX * Wx / 4 * i), dFont, dBlack, px - 5, pj - 25, dFormat)
            g.DrawLine(kBlack, px, Wy2, px, Wy2 + 5)
            g.DrawString(wDD(-1 + 0.5 * i), dFont, dBlack, px - 5, Wy2 + 15, dFormat)
        Next

        '   Label for Y-axis:
        For i = 0 To 4
            ' On the y edges the left labels run from the loading 1 at the top down to -1, and the
            ' right labels run from zMaxY at the top down to zMinY.
            py = top + i * Hy / 4
            g.DrawLine(kBlack, pi, py, pi - 5, py)
            g.DrawString(wDD(1 - 0.5 * i), dFont, dBlack, pi - 40, py - 8)
            g.DrawLine(kBlack, Hx2, py, Hx2 + 5, py)
            g.DrawString(wDD(zMinY + zSepY * Hy / 4 * (4 - i)), dFont, dBlack, Hx2 + 10, py - 8)
        Next


        For i = 1 To iLess
            i2 = left + Int((dArray(1, i) - zMinX) / zSepX)
            ' Pixel rows grow downward, so the score's offset is subtracted from the bottom of the
            ' square so that larger scores appear higher.
            i3 = top + Hy - Int((dArray(2, i) - zMinY) / zSepY)
            ' Each observation is labelled with its full index, not only the last digit used in
            ' the text plot.
            g.DrawString(i, dFont, dBlack, i2, i3 - 8, dFormat)
        Next

        For j = 1 To iGroupSu
            ' i and px are reused here as the pixel centre of the square, where each loading line
            ' starts.
            i = left + Wx / 2
            px = top + Hy / 2
            ' As in the text plot, a loading of -1..1 maps across the full width or height and is
            ' clamped to it, then flipped vertically and offset by left and top into picture
            ' coordinates.
            locationX = (EIGEN(j, jX) + 1) * Wx / 2
            locationY = (EIGEN(j, jY) + 1) * Hy / 2
            If locationX > Wx Then locationX = Wx
            If locationX < 0 Then locationX = 0
            If locationY > Hy Then locationY = Hy
            If locationY < 0 Then locationY = 0
            locationY = Hy - locationY

            locationX = locationX + left
            locationY = locationY + top
            g.DrawString(sGroupName(j), dFont, dBlue, locationX, locationY - 8, dFormat)
            g.DrawLine(kRed, i, px, locationX, locationY)
        Next

    End Sub

End Class
