<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlgNormalityTest
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Significance level chosen in the combo box, always one of 0.1, 0.05 or 0.01 after
    ''' readSigLevel runs; the Double copy is kept in step with the Single on every path through
    ''' readSigLevel.
    ''' </summary>
    Dim sSigLevel As Single
    Dim dSigLevel As Double '2015
    ''' <summary>
    ''' Test flags copied from the check boxes by checkWhichTest; each one gates a test call in
    ''' OK_Button_Click, and bShapiro gates two calls.
    ''' </summary>
    Dim bJarque, bShapiro, bKS, bWS, bAgoD, bAgoK, bRJ As Boolean
    ''' <summary>
    ''' Working copy of one group's sample, indexed 1..n, sized by makeArraySize and put in
    ''' ascending order by makeSort.
    ''' </summary>
    Dim dSortedData() As Double
    ''' <summary>
    ''' Count and printable list of observations with |z| &gt; 4, rebuilt from scratch on each
    ''' findOutlier call.
    ''' </summary>
    Dim iHowManyOutlier As Integer
    Dim sOutlier As String
    ''' <summary>
    ''' Number of histogram categories between z = -4 and 4. The step width in findCategory is
    ''' derived from it.
    ''' </summary>
    Dim iHowManyCat As Integer = 48
    Dim iN1 As Integer
    ''' <summary>
    ''' Parallel to dSortedData: entry i is the z-score of the i-th smallest value, so this array is
    ''' ascending too.
    ''' </summary>
    Dim dSortedZscore() As Double
    Dim dCDFzScore() As Double
    ''' <summary>
    ''' Normal quantiles at the plotting positions from makeTheoreticalZscore, index-aligned with
    ''' dSortedZscore.
    ''' </summary>
    Dim dTheoryZscore() As Double
    Dim dCDFTheory() As Double
    ''' <summary>
    ''' Set by checkEligibility before any array work; when True the whole per-group computation is
    ''' skipped.
    ''' </summary>
    Dim bAllSameValues As Boolean
    ''' <summary>
    ''' Lower histogram edge and category width, both written by findCategory.
    ''' </summary>
    Dim dMinZ As Double
    Dim dOneStep As Double
    'for normality test
    Dim dCentralMoment2 As Double
    Dim dCentralMoment3 As Double
    Dim dCentralMoment4 As Double
    Dim dSkew As Double
    Dim dSampleSkew As Double
    Dim dKurt As Double
    Dim dExcessKurt As Double
    Dim dSampleExcessKurt As Double
    Dim dSES, dSEK As Double
    ''' <summary>
    ''' Histogram category edges and counts, indexed 0..iHowManyCat; sHisto is a text grid with 71
    ''' columns per category.
    ''' </summary>
    Dim dCat() As Double
    Dim iHisto() As Integer
    Dim dHisto() As Double
    Dim sHisto(,) As String
    Dim dAi() As Double
    Dim dAT(,) As Double
    Dim dDmax As Double
    Dim iDmaxX As Integer
    Dim iLeftOrRight As Integer
    ''' <summary>
    ''' Pens, brushes, font and format are created once per form instance and shared by every
    ''' drawing call.
    ''' </summary>
    Dim kBlack As New System.Drawing.Pen(Color.Black, 1.0F)
    Dim jBlue As New System.Drawing.Pen(Color.Blue, 1.0F)
    Dim kBlue As New System.Drawing.Pen(Color.Blue, 2.0F)
    Dim kLightBlue As New System.Drawing.Pen(Color.LightBlue, 1.0F)
    Dim kRed As New System.Drawing.Pen(Color.Red, 1.0F)
    Dim dFont As New Font("Courier New", 10)
    Dim dColor As New SolidBrush(System.Drawing.Color.Black)
    Dim dBlack As New SolidBrush(System.Drawing.Color.Black)
    Dim dFormat As New StringFormat

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Base Dispose sits in the Finally block, so it runs even if disposing the component list
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkRJ = New System.Windows.Forms.CheckBox
        Me.chkAgoK = New System.Windows.Forms.CheckBox
        Me.chkAgoD = New System.Windows.Forms.CheckBox
        Me.chkWS = New System.Windows.Forms.CheckBox
        Me.chkKS = New System.Windows.Forms.CheckBox
        Me.chkShapiro = New System.Windows.Forms.CheckBox
        Me.chkJarque = New System.Windows.Forms.CheckBox
        Me.chkGraphic = New System.Windows.Forms.CheckBox
        Me.cboSigLevel = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(183, 238)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkRJ)
        Me.GroupBox1.Controls.Add(Me.chkAgoK)
        Me.GroupBox1.Controls.Add(Me.chkAgoD)
        Me.GroupBox1.Controls.Add(Me.chkWS)
        Me.GroupBox1.Controls.Add(Me.chkKS)
        Me.GroupBox1.Controls.Add(Me.chkShapiro)
        Me.GroupBox1.Controls.Add(Me.chkJarque)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(317, 183)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'chkRJ
        '
        Me.chkRJ.AutoSize = True
        Me.chkRJ.Location = New System.Drawing.Point(14, 157)
        Me.chkRJ.Name = "chkRJ"
        Me.chkRJ.Size = New System.Drawing.Size(152, 17)
        Me.chkRJ.TabIndex = 6
        Me.chkRJ.Text = "Ryan-Joiner Normality Test"
        Me.chkRJ.UseVisualStyleBackColor = True
        '
        'chkAgoK
        '
        Me.chkAgoK.AutoSize = True
        Me.chkAgoK.Location = New System.Drawing.Point(14, 134)
        Me.chkAgoK.Name = "chkAgoK"
        Me.chkAgoK.Size = New System.Drawing.Size(161, 17)
        Me.chkAgoK.TabIndex = 5
        Me.chkAgoK.Text = "D'Agostino's K-Squared Test"
        Me.chkAgoK.UseVisualStyleBackColor = True
        '
        'chkAgoD
        '
        Me.chkAgoD.AutoSize = True
        Me.chkAgoD.Location = New System.Drawing.Point(14, 111)
        Me.chkAgoD.Name = "chkAgoD"
        Me.chkAgoD.Size = New System.Drawing.Size(165, 17)
        Me.chkAgoD.TabIndex = 4
        Me.chkAgoD.Text = "D'Agostino's D Normality Test"
        Me.chkAgoD.UseVisualStyleBackColor = True
        '
        'chkWS
        '
        Me.chkWS.AutoSize = True
        Me.chkWS.Location = New System.Drawing.Point(14, 88)
        Me.chkWS.Name = "chkWS"
        Me.chkWS.Size = New System.Drawing.Size(119, 17)
        Me.chkWS.TabIndex = 3
        Me.chkWS.Text = "W/S Normality Test"
        Me.chkWS.UseVisualStyleBackColor = True
        '
        'chkKS
        '
        Me.chkKS.AutoSize = True
        Me.chkKS.Location = New System.Drawing.Point(14, 65)
        Me.chkKS.Name = "chkKS"
        Me.chkKS.Size = New System.Drawing.Size(193, 17)
        Me.chkKS.TabIndex = 2
        Me.chkKS.Text = "Kolmogorov-Smirnov Normality Test"
        Me.chkKS.UseVisualStyleBackColor = True
        '
        'chkShapiro
        '
        Me.chkShapiro.AutoSize = True
        Me.chkShapiro.Location = New System.Drawing.Point(14, 42)
        Me.chkShapiro.Name = "chkShapiro"
        Me.chkShapiro.Size = New System.Drawing.Size(124, 17)
        Me.chkShapiro.TabIndex = 1
        Me.chkShapiro.Text = "Shapiro-Wilk W Test"
        Me.chkShapiro.UseVisualStyleBackColor = True
        '
        'chkJarque
        '
        Me.chkJarque.AutoSize = True
        Me.chkJarque.Location = New System.Drawing.Point(14, 19)
        Me.chkJarque.Name = "chkJarque"
        Me.chkJarque.Size = New System.Drawing.Size(107, 17)
        Me.chkJarque.TabIndex = 0
        Me.chkJarque.Text = "Jarque-Bera Test"
        Me.chkJarque.UseVisualStyleBackColor = True
        '
        'chkGraphic
        '
        Me.chkGraphic.AutoSize = True
        Me.chkGraphic.Location = New System.Drawing.Point(21, 228)
        Me.chkGraphic.Name = "chkGraphic"
        Me.chkGraphic.Size = New System.Drawing.Size(119, 17)
        Me.chkGraphic.TabIndex = 2
        Me.chkGraphic.Text = "Show graphic result"
        Me.chkGraphic.UseVisualStyleBackColor = True
        '
        'cboSigLevel
        '
        Me.cboSigLevel.FormattingEnabled = True
        Me.cboSigLevel.Location = New System.Drawing.Point(262, 12)
        Me.cboSigLevel.Name = "cboSigLevel"
        Me.cboSigLevel.Size = New System.Drawing.Size(62, 21)
        Me.cboSigLevel.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(156, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Significance Level ="
        '
        'dlgNormalityTest
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(341, 279)
        Me.Controls.Add(Me.cboSigLevel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkGraphic)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgNormalityTest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Normality Test"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAgoK As System.Windows.Forms.CheckBox
    Friend WithEvents chkAgoD As System.Windows.Forms.CheckBox
    Friend WithEvents chkWS As System.Windows.Forms.CheckBox
    Friend WithEvents chkKS As System.Windows.Forms.CheckBox
    Friend WithEvents chkShapiro As System.Windows.Forms.CheckBox
    Friend WithEvents chkJarque As System.Windows.Forms.CheckBox
    Friend WithEvents chkGraphic As System.Windows.Forms.CheckBox
    Friend WithEvents chkRJ As System.Windows.Forms.CheckBox
    Friend WithEvents cboSigLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Leaves the dialog without computing; the cleared report text means any text appended earlier
    ''' is not carried into a later run.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' activate the main form
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Call activateOtherForms()
        ' Clears the report text so nothing built so far is written out.
        sDocu = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Attaches the dialog to the main MDI form and centres it within it; the "/" result is a
    ''' Double rounded into the integer Top and Left, e.g. (600 - 318) / 2 = 141.
    ''' </summary>
    Private Sub dlgNormalityTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.MdiParent = frmMain
        With Me
            .Top = (frmMain.Height - .Height) / 2
            .Left = (frmMain.Width - .Width) / 2
        End With

        With cboSigLevel
            .Items.Add("10%")
            .Items.Add("5%")
            .Items.Add("1%")
            ' Sets the default shown level; readSigLevel parses this text when OK is pressed.
            .Text = "5%"
        End With

        ' By default every test is selected and graphs are off.
        chkJarque.Checked = True
        chkShapiro.Checked = True
        chkKS.Checked = True
        chkWS.Checked = True
        chkAgoD.Checked = True
        chkAgoK.Checked = True
        chkRJ.Checked = True
        chkGraphic.Checked = False

    End Sub

    ''' <summary>
    ''' Runs the full computation for group 1 and appends everything to sDocu, which writeTheResults
    ''' outputs at the end.
    ''' </summary>
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        ' Control values are read into fields before unloadChildren and the other set-up calls
        ' run.
        Call readSigLevel()
        Call checkWhichTest()
        Call unloadChildren()

        Call initialJob()
        Call initializeValues()

        ' With illegal data the report is not written; dataFormat1 handles it and the click ends.
        If isLegalData = False Then
            Call dataFormat1()
            Exit Sub
        End If

        ' Loop index passed to every per-group routine.
        Dim iGr As Integer
        ' Only group 1 is processed, and graphs are drawn only for group 1.
        For iGr = 1 To 1
            Call makeTitle(iGr)
            Call checkEligibility(iGr)
            ' With every value equal the sample SD is zero, and findZscore would divide by it, so
            ' such a sample only gets the "not possible" message.
            If bAllSameValues = True Then
                Call sayNo(iGr)
            Else
                ' Order matters: the data must be copied and sorted before z-scores, and z-scores
                ' must exist before outliers and histogram counts. Categories must be built before
                ' the histogram frequencies.
                Call makeArraySize(iGr)
                Call copyData(iGr)
                Call makeSort(iGr)
                Call findZscore(iGr)
                Call findOutlier(iGr)
                Call makeTheoreticalZscore(iGr)
                Call findCategory()
                Call findHistoFreq(iGr)
                Call makeHistoLimit(iGr)
                Call findHistoSum(iGr)
                Call findHistoFromz()
                Call resizeHistoZ()
                Call fillHistoWithString(iGr)
                Call makeZhistogram(iGr)
                Call makeQQplot(iGr)
                Call makePPplot(iGr)
                Call sayHypothesis(iGr)
                Call showCentralMoments(iGr)
                Call findSkewnessKurtosis(iGr)
                Call showSkewness(iGr)
                Call showKurtosis(iGr)
                If bJarque = True Then
                    Call JarqueBeraTest(iGr)
                End If
                ' The Shapiro-Wilk box enables two separate Shapiro-Wilk routines, which run one
                ' after the other.
                If bShapiro = True Then
                    Call ShapiroWilkWtest(iGr)
                End If
                If bShapiro = True Then
                    Call ShapiroWilkWtestASR94(iGr)
                End If
                If bKS = True Then
                    Call KSnormalityTest(iGr)
                End If
                If bWS = True Then
                    Call WSnormalityTest(iGr)
                End If
                If bAgoD = True Then
                    Call DDnormalityTest(iGr)
                End If
                If bAgoK = True Then
                    Call DAgostinoK2Test(iGr)
                End If
                If bRJ = True Then
                    Call RyanJoinerTest(iGr)
                End If
                ' Inside this loop iGr is always 1, so the graph window depends only on the check
                ' box; it is shown before the drawing routines are called.
                If iGr = 1 And chkGraphic.Checked = True Then
                    frmGraph.Show()
                    Call graphReady()
                    Call graphHistogram()
                    Call graphQQplot()
                    Call graphPPplot()
                    Call graphCDFwithNormal()
                End If
            End If
        Next iGr

        ' Reached for both the normal path and the all-equal path, so the sayNo message is written
        ' out too.
        Call writeTheResults()

    End Sub

    ''' <summary>
    ''' Uses the group's stored maximum and minimum; with a single observation max equals min, so
    ''' that sample is also reported as not testable.
    ''' </summary>
    Private Sub checkEligibility(ByVal iGr As Integer)

        ' This is false only when every observation has the same value.
        If dMax(iGr) > dMin(iGr) Then
            bAllSameValues = False
        Else
            bAllSameValues = True
        End If

    End Sub

    Private Sub initializeValues()

        iN1 = iElement(1)  ' number of data in group 1

    End Sub

    ''' <summary>
    ''' changePercent2Decimal gets 0.05 as its fallback; "1%" becomes 0.01 and is kept, while "2%"
    ''' becomes 0.02 and is replaced by 0.05.
    ''' </summary>
    Private Sub readSigLevel()

        On Error GoTo L1
        sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05)
        ' Single values are compared with a tolerance rather than for equality. Any level other
        ' than 10% or 1%, including typed text, becomes 5%.
        If Math.Abs(sSigLevel - 0.1) < 0.0001 Then
            'OK
        ElseIf Math.Abs(sSigLevel - 0.01) < 0.0001 Then
            'OK
        Else
            sSigLevel = 0.05
        End If
        ' Both the Single and the Double copy must be set on every path.
        dSigLevel = sSigLevel ' 2015
        Exit Sub
' A failure to convert the combo text also falls back to 5%.
L1:
        sSigLevel = 0.05
        dSigLevel = sSigLevel ' 2015
    End Sub

    ''' <summary>
    ''' Snapshots the check boxes into flags so that the computation reads fields, not controls.
    ''' </summary>
    Private Sub checkWhichTest()

        If chkJarque.Checked = True Then
            bJarque = True
        Else
            bJarque = False
        End If
        If chkShapiro.Checked = True Then
            bShapiro = True
        Else
            bShapiro = False
        End If
        If chkKS.Checked = True Then
            bKS = True
        Else
            bKS = False
        End If
        If chkWS.Checked = True Then
            bWS = True
        Else
            bWS = False
        End If
        If chkAgoD.Checked = True Then
            bAgoD = True
        Else
            bAgoD = False
        End If
        If chkAgoK.Checked = True Then
            bAgoK = True
        Else
            bAgoK = False
        End If
        If chkRJ.Checked = True Then
            bRJ = True
        Else
            bRJ = False
        End If

    End Sub

    ''' <summary>
    ''' Appends the heading and a blank line to the shared report text; later routines append after
    ''' it.
    ''' </summary>
    Private Sub makeTitle(ByVal iGr As Integer)

        ' write test title
        sDocu = sDocu & "NORMALITY TESTS FOR " & sGroupName(iGr) & vbCrLf & vbCrLf

    End Sub

    ''' <summary>
    ''' Appends the all-values-equal message followed by two blank lines.
    ''' </summary>
    Private Sub sayNo(ByVal IGr As Integer)

        sDocu = sDocu & "    It is not possible to do the normality test because all observations "
        sDocu = sDocu & "in sample " & IGr & " are equal.." & vbCrLf
        sDocu = sDocu & vbCrLf
        sDocu = sDocu & vbCrLf

    End Sub

    ''' <summary>
    ''' ReDim without Preserve clears every array, so values left over from an earlier OK click are
    ''' lost each time.
    ''' </summary>
    Private Sub makeArraySize(ByVal iGr As Integer)

        Dim N As Integer
        N = iElement(iGr)
        ' Sized to n so that indexes 1..n hold the sample; index 0 stays unused. The category
        ' arrays hold iHowManyCat + 1 edges, 0..iHowManyCat.
        ReDim dSortedData(N)
        ReDim dSortedZscore(N)
        ReDim dCDFzScore(N)
        ReDim dTheoryZscore(N)
        ReDim dCDFTheory(N)
        ReDim dCat(iHowManyCat)
        ReDim iHisto(iHowManyCat)
        ReDim dHisto(iHowManyCat)
        ReDim sHisto(iHowManyCat, 70)

    End Sub

    ''' <summary>
    ''' Copies row iGr of the shared data table, positions 1..n, so sorting leaves the original
    ''' order in dData untouched.
    ''' </summary>
    Private Sub copyData(ByVal iGr As Integer)

        Dim i As Integer
        For i = 1 To iElement(iGr)
            dSortedData(i) = dData(iGr, i)
        Next i

    End Sub

    ''' <summary>
    ''' Each pass j leaves the smallest remaining value at position j. Example 3, 1, 2: j = 1 swaps
    ''' 3 and 1 to give 1, 3, 2; j = 2 swaps 3 and 2 to give 1, 2, 3. With n = 1 the outer loop does
    ''' not run.
    ''' </summary>
    Private Sub makeSort(ByVal iGr As Integer)

        Dim i, j As Integer
        Dim Sw As Double
        Sw = dSortedData(1)
        ' Exchange sort into ascending order over indexes 1..n, with O(n²) comparisons. Index 0 is
        ' not used.
        For j = 1 To iElement(iGr) - 1
            For i = j + 1 To iElement(iGr)
                If dSortedData(j) > dSortedData(i) Then
                    Sw = dSortedData(j)
                    dSortedData(j) = dSortedData(i)
                    dSortedData(i) = Sw
                End If
            Next i
        Next j

    End Sub

    ''' <summary>
    ''' Uses the group's stored mean and sample SD; for mean 10, SD 2 and value 14, z = (14 - 10) /
    ''' 2 = 2.
    ''' </summary>
    Private Sub findZscore(ByVal iGr As Integer)

        Dim i As Integer
        For i = 1 To iElement(iGr)
            ' Only reached when checkEligibility found max > min, so the sample SD is nonzero. z
            ' is taken from the sorted data, so dSortedZscore stays in ascending order.
            dSortedZscore(i) = (dSortedData(i) - dMean(iGr)) / dSampleSD(iGr)
        Next i

    End Sub

    ''' <summary>
    ''' Because dSortedZscore is ascending, the listed outliers come out from most negative to most
    ''' positive; a z of exactly ±4 is not counted, while z = -4.5 is.
    ''' </summary>
    Private Sub findOutlier(ByVal iGr As Integer)

        Dim i, N As Integer
        N = iElement(iGr)
        iHowManyOutlier = 0
        sOutlier = ""

        For i = 1 To N

            ' The ±4 cutoff matches the z range covered by the histogram categories in
            ' findCategory.
            If dSortedZscore(i) < (-4.0) Or dSortedZscore(i) > (4.0) Then
                iHowManyOutlier = iHowManyOutlier + 1
                sOutlier = sOutlier & "        " & dSortedData(i) & _
                " (z = " & writeDouble(iDeci, dSortedZscore(i)) & ")" & vbCrLf

            End If

        Next i

    End Sub
    ''' <summary>
    ''' Position i uses the i-th plotting position, which rises with i, so the resulting quantiles
    ''' ascend in step with the sorted sample.
    ''' </summary>
    Private Sub makeTheoreticalZscore(ByVal iGr As Integer)

        Dim p As Double
        Dim N, i As Integer
        ' Uses plotting positions p = (2i - 1) / (2n), which never reach 0 or 1, so every
        ' theoretical z is finite. For n = 5, p = 0.1, 0.3, 0.5, 0.7, 0.9.
        N = 2 * iElement(iGr)
        For i = 1 To iElement(iGr)
            p = (2 * i - 1) / N
            dTheoryZscore(i) = findZfromLeft(p)
        Next i

    End Sub
    ''' <summary>
    ''' Depends only on iHowManyCat, not on the data, so the edges are the same for every group.
    ''' </summary>
    Private Sub findCategory()

        Dim i As Integer
        i = 0
        dMinZ = -4.0
        ' Builds iHowManyCat + 1 edges spanning z = -4 to 4. With 48 categories the step is 8 / 48
        ' ≈ 0.1667, dCat(0) = -4 and dCat(48) = 4.
        dOneStep = 8.0 / iHowManyCat
        For i = 0 To iHowManyCat
            ' Each edge is computed from its index instead of by adding the step repeatedly, so
            ' rounding does not build up and the last edge lands on 4 up to one rounding of the
            ' product.
            dCat(i) = -4.0 + i * dOneStep
        Next i

    End Sub


End Class
