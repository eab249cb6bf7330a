' Runs a one-sample Wilcoxon signed-rank test on the first data column against a median the user
' types, and appends a text report to the shared sDocu buffer. OK_Button_Click drives a fixed
' chain: validate the median, read the alternative and significance level, compute differences,
' sort and rank the absolute differences with tie averaging, map ranks back to each observation,
' sum the signed ranks, then report an exact p-value when fewer than 15 nonzero differences
' remain, followed by a normal approximation. The steps share state only through the class fields,
' so each one reads arrays filled by earlier steps and the call order must be kept.
Option Strict Off
Option Explicit On

Public Class dlgWilcoxonSignedRankOneSample
	
	Dim dHypoMedian As Double
	''' <summary>
	''' 1 = two-sided, 2 = greater, 3 = less; set by readWhichAlt and branched on by every later
	''' step that picks a tail.
	''' </summary>
	Dim iWhichAlt As Integer
	Dim cAlt As String
	Dim sSigLevel As Single
	
	''' <summary>
	''' iEle counts all observations; iNforTest starts equal to it and findNforTest removes one per
	''' zero difference.
	''' </summary>
	Dim iEle As Integer
	Dim iNforTest As Integer
	
	''' <summary>
	''' Arrays are sized 0..iEle but only indices 1..iEle are used.
	''' </summary>
	Dim dDiff() As Double
	Dim dAbsDiff() As Double
	
	''' <summary>
	''' dSort holds |D| ascending, dRankSort the ranks in that sorted order, and dRank the rank of
	''' each observation in its original position.
	''' </summary>
	Dim dSort() As Double
	Dim dRankSort() As Double
	Dim dRank() As Double
	
	Dim Tpositive As Double
	Dim Tnegative As Double
	
	''' <summary>
	''' tsW is T+ reported as W; iW is the one-tailed cut point and iSmall/iBig the two-sided cut
	''' points.
	''' </summary>
	Dim tsW As Double
	Dim dBig As Double
	Dim dSmall As Double
	Dim iW As Integer
	Dim iBig As Integer
	Dim iSmall As Integer
	
	Dim dProbW As Double
	Dim dProbZ As Double
	
	Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
		
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
		
	End Sub
	
	
	
	Private Sub dlgWilcoxonSignedRankTest1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		
		Me.MdiParent = frmMain
		Me.Top = (frmMain.Height - Me.Height) / 2
		Me.Left = (frmMain.Width - Me.Width) / 2
		
		' The value from dQuartile(1, 2) is shown and also used as the default hypothesized
		' median.
		lblMedian.Text = wDD(dQuartile(1, 2))
		txtHypoMedian.Text = wDD(dQuartile(1, 2))
		
		With cboWhich
			.Items.Add("is not equal to")
			.Items.Add("is greater than")
			.Items.Add("is less than")
			.Text = "is not equal to"
		End With
		
		With cboSigLevel
			.Items.Add("10%")
			.Items.Add("5%")
			.Items.Add("1%")
			.Text = "5%"
		End With
		
		
	End Sub
	
	
	
	Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
		
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		
		activateOtherForms()
		
		showTable1MeanMedian()
		
		
		' isLegalHypoMedian has already written the error text to the report, so the dialog closes
		' without running the test.
		If Not isLegalHypoMedian() Then
			
			Me.Close()
			frmDocu.richText.Focus()
			Exit Sub
			
		End If
		
		readWhichAlt()
		readSigLevel()
		initializeValues()
		sayHypothesis()
		
		' Ranking must finish before matchDiffAndRank, and findTestStatistic must fill T+ and T-
		' before showWilcoxontable prints their totals.
		findRank()
		handleTieRank()
		matchDiffAndRank()
		findTestStatistic()
		
		showWilcoxontable()
		decideTestStatistic()
		showTestStatistic()
		
		findNforTest()
		
		' The exact permutation p-value is computed only for fewer than 15 nonzero differences;
		' larger samples get a note instead.
		If iNforTest < 15 Then
			
			findProbW()
			showProbW()
			sayDecideW()
			
		Else
			
			sayExcuse()
			
		End If
		
		findProbZ()
		sayDecideZ()
		
		writeTheResults()
		Me.Close()
		frmDocu.richText.Focus()
		
	End Sub
	
	Private Sub txtHypoMedian_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHypoMedian.TextChanged
		' Mirrors the typed median into the label as the user edits it.
		lblHypoMedian.Text = txtHypoMedian.Text
	End Sub
	
	
	Function isLegalHypoMedian() As Boolean
		
		Dim sTemp As String = ""
		
		If IsNumeric(txtHypoMedian.Text) Then
			
			isLegalHypoMedian = True
			' The text is passed through numCP before Val converts it to the stored median.
			dHypoMedian = Val(numCP(txtHypoMedian.Text))
			
		Else
			
			isLegalHypoMedian = False
			sTemp = sTemp & vbNewLine
			sTemp = sTemp & "  Median value must be a real number!" & vbNewLine
			sTemp = sTemp & vbNewLine
			
			'Append to txtDocu in frmMain
			sDocu = sDocu & sTemp
			writeTheResults()
			
		End If
		
	End Function
	
	
	Private Sub readWhichAlt()
		
		If cboWhich.Text = "is greater than" Then
			iWhichAlt = 2
			cAlt = " is greater than "
		ElseIf cboWhich.Text = "is less than" Then 
			iWhichAlt = 3
			cAlt = " is less than "
		Else
			iWhichAlt = 1
			cAlt = " is not equal to "
		End If
		
	End Sub
	
	Private Sub readSigLevel()
		
		sSigLevel = changePercent2Decimal(cboSigLevel.Text, 0.05!)
		
	End Sub
	
	Private Sub initializeValues()
		
		Tpositive = 0
		Tnegative = 0
		
		Dim i As Integer
		Dim ii As Integer = 0
		
		' Every per-run array is re-dimensioned here, so repeated runs start from empty arrays and
		' zero sums.
		iEle = iElement(1)
		iNforTest = iElement(1)
		ReDim dDiff(iEle)
		ReDim dAbsDiff(iEle)
		ReDim dSort(iEle)
		ReDim dRankSort(iEle)
		ReDim dRank(iEle)
		
		For i = 1 To iEle
			' Rounding lets equal |D| tie: 12.2 - 10 and 10 - 7.8 differ in the last bit.
			dDiff(i) = System.Math.Round(dData(1, i) - dHypoMedian, 10)
			dAbsDiff(i) = System.Math.Abs(dDiff(i))
		Next 
		
	End Sub
	
	Private Sub sayHypothesis()
		
		Dim sTemp As String = ""
		
		sTemp = sTemp & "WILCOXON SIGNED-RANK TEST (ONE SAMPLE)" & vbNewLine
		sTemp = sTemp & vbNewLine
		
		sTemp = sTemp & "  Ho: Median = " & CStr(dHypoMedian) & vbNewLine
		sTemp = sTemp & "  Ha: Median" & cAlt & CStr(dHypoMedian) & vbNewLine
		sTemp = sTemp & "      (significance level = " & cboSigLevel.Text & ")" & vbNewLine
		sTemp = sTemp & vbNewLine
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & sTemp
		
	End Sub
	
	Private Sub findRank()
		
		Dim temp As Double
		Dim i As Integer
		Dim ii As Integer
		Dim j As Integer
		
		'Make dSort the same as dAbsDiff
		For i = 1 To iEle
			dSort(i) = dAbsDiff(i)
		Next 
		
		'Pairwise sorting of dSort
		For i = 1 To iEle - 1
			For ii = i + 1 To iEle
				If dSort(i) > dSort(ii) Then
					temp = dSort(i)
					dSort(i) = dSort(ii)
					dSort(ii) = temp
				End If
			Next 
		Next 
		
		'dRankSort is based on dSort
		j = 0
		For i = 1 To iEle
			If dSort(i) > 0 Then j = j + 1
			dRankSort(i) = j
		Next 
		
	End Sub
	
	Private Sub handleTieRank()
		
		Dim i, j, k As Integer
		
		Dim tRank As Double
		
		' k is the first sorted position not yet assigned to a tie group; positions below k are
		' skipped.
		k = 1
		tRank = 0
		
		For i = 1 To iEle - 1
			If i >= k Then
				For j = i + 1 To iEle
					' Positions i..j-1 hold equal values with consecutive ranks, so the mean of
					' the first and last rank is the group average. Example: ranks 1 and 2 for two
					' 1s both become 1.5; a zero group stays 0.
					If dSort(i) < dSort(j) Then
						tRank = (dRankSort(i) + dRankSort(j - 1)) / 2
						For k = i To j - 1
							dRankSort(k) = tRank
						Next 
						k = j
						Exit For
					End If
				Next 
			End If
		Next 
		
		' The last group never meets a larger value inside the loop, so it is averaged here; a
		' single final element keeps its own rank.
		tRank = (dRankSort(k) + dRankSort(iEle)) / 2
		For i = k To iEle
			dRankSort(i) = tRank
		Next 
		
	End Sub
	
	Private Sub matchDiffAndRank()
		
		Dim i As Integer
		Dim ii As Integer
		
		For i = 1 To iEle
			For ii = 1 To iEle
				' The first match is enough because tied values share one rank after
				' handleTieRank; the exact equality test relies on the rounding done in
				' initializeValues.
				If dAbsDiff(i) = dSort(ii) Then
					dRank(i) = dRankSort(ii)
					Exit For
				End If
			Next 
		Next 
		
	End Sub
	
	Private Sub showWilcoxontable()
		
		Dim stemp As String = ""
		Dim String1 As String
		Dim i As Integer
		
		stemp = stemp & "   No         X         D    Sign      |D|    Rank   Rank(+)  Rank(-)" & vbNewLine
		stemp = stemp & "  " & writeSymbol(60, "-") & writeSymbol(8, "-") & vbNewLine
		
		For i = 1 To iEle
			
			stemp = stemp & writeIntegerRight(5, i)
			' An asterisk marks a zero difference, which is left out of the test and gets no rank
			' columns.
			If dDiff(i) = 0 Then
				stemp = stemp & "*"
			Else
				stemp = stemp & " "
			End If
			stemp = stemp & writeDRight(9, dData(1, i))
			stemp = stemp & writeDAR(10, dDiff(i))
			If dDiff(i) > 0 Then
				stemp = stemp & "      +  "
			ElseIf dDiff(i) < 0 Then 
				stemp = stemp & "      -  "
			Else
				stemp = stemp & "         "
			End If
			stemp = stemp & writeDAR(8, dAbsDiff(i))
			' A positive rank is written under Rank and again under Rank(+); a negative rank goes
			' under Rank, then skips the Rank(+) column to land under Rank(-).
			If dDiff(i) > 0 Then
				stemp = stemp & writeDRight(8, dRank(i))
				stemp = stemp & writeDRight(8, dRank(i))
			ElseIf dDiff(i) < 0 Then 
				stemp = stemp & writeDRight(8, dRank(i))
				stemp = stemp & writeDRight(16, dRank(i))
			Else
				'Do nothing
			End If
			
			stemp = stemp & vbNewLine
			
		Next 
		
		stemp = stemp & "  " & writeSymbol(60, "-") & writeSymbol(8, "-") & vbNewLine
		
		String1 = "X - " & CStr(dHypoMedian)
		' The totals row puts T+ and T- under the Rank(+) and Rank(-) columns.
		stemp = stemp & writeStringRight(25, String1) & writeDRight(33, Tpositive) & writeDRight(8, Tnegative) & vbNewLine
		
		stemp = stemp & vbNewLine
		stemp = stemp & vbNewLine
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & stemp
		
	End Sub
	
	Private Sub findTestStatistic()
		
		Dim i As Integer
		
		' Zero differences add nothing, so T+ + T- = n(n+1)/2 for n nonzero differences.
		For i = 1 To iEle
			If dDiff(i) > 0 Then
				Tpositive = Tpositive + dRank(i)
			ElseIf dDiff(i) < 0 Then 
				Tnegative = Tnegative + dRank(i)
			Else
				'Do nothing
			End If
		Next 
		
	End Sub
	
	
	Private Sub decideTestStatistic()
		
		' W reported is always T+, whichever alternative is chosen.
		tsW = Tpositive
		
		If Tpositive > Tnegative Then
			dSmall = Tnegative
			dBig = Tpositive
		Else
			dSmall = Tpositive
			dBig = Tnegative
		End If
		
		If iWhichAlt = 2 Then
			' Tie-averaged sums can end in .5, but the distribution is summed over whole numbers.
			' Floor keeps the upper tail inclusive, and 1 - P(W <= Ceiling(T-) - 1) the lower one.
			iW = System.Math.Floor(Tpositive)
		ElseIf iWhichAlt = 3 Then 
			iW = System.Math.Ceiling(Tnegative) - 1
		Else
			' Two-sided example with n = 6: T+ = 4.5, T- = 16.5 gives iSmall = 4 and iBig = 17,
			' symmetric about 21.
			iSmall = System.Math.Floor(dSmall)
			iBig = System.Math.Ceiling(dBig)
		End If
		
	End Sub
	
	Private Sub showTestStatistic()
		
		Dim stemp As String = ""
		
		stemp = stemp & "    T+ = " & CStr(Tpositive) & vbNewLine
		stemp = stemp & "    T- = " & CStr(Tnegative) & vbNewLine
		stemp = stemp & vbNewLine
		stemp = stemp & vbNewLine
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & stemp
		
	End Sub
	
	Private Sub findNforTest()
		
		'This function is based on dDiff,
		'so it should run earlier than findProbW().
		
		Dim i As Integer
		
		' This decrements the count initializeValues set, so it must run exactly once per
		' initializeValues call.
		For i = 1 To iEle
			If dDiff(i) = 0 Then
				iNforTest = iNforTest - 1
			End If
		Next 
		
	End Sub
	
	
	Private Sub findProbW()
		
		Dim i As Integer
		
		Dim iSum As Integer
		
		' Largest possible W; e.g. n = 6 gives 21.
		iSum = iNforTest * (iNforTest + 1) / 2
		dProbW = 0
		
		If iWhichAlt = 2 Then
			
			For i = iW To iSum
				' findWilcoxonPDF(i, n) values are added as point probabilities of W = i.
				dProbW = dProbW + findWilcoxonPDF(i, iNforTest)
			Next 
			
		ElseIf iWhichAlt = 3 Then 
			
			' Lower tail summed up to iW; showProbW turns it into 1 minus this sum. Example: T- =
			' 7.5 gives iW = 7, so the reported value is 1 - P(W <= 7).
			For i = 0 To iW
				dProbW = dProbW + findWilcoxonPDF(i, iNforTest)
			Next 
			
		Else
			
			'Two-tailed test
			For i = 0 To iSmall
				dProbW = dProbW + findWilcoxonPDF(i, iNforTest)
			Next 
			dProbW = dProbW * 2
			' When the smaller sum sits at the centre the two tails overlap and the doubled sum
			' can pass 1, so it is capped.
			If dProbW > 1 Then dProbW = 1
			
		End If
		
	End Sub
	
	Private Sub showProbW()
		
		Dim sTemp As String = ""
		
		sTemp = sTemp & "  Exact Permutation" & vbNewLine
		sTemp = sTemp & vbNewLine
		sTemp = sTemp & "    N for Test = " & CStr(iNforTest) & vbNewLine
		sTemp = sTemp & "    Test Statistic W = " & CStr(tsW) & vbNewLine
		sTemp = sTemp & vbNewLine
		
		If iWhichAlt = 2 Then
			sTemp = sTemp & "    P(>=" & CStr(System.Math.Ceiling(tsW)) & ") = " & writeDD(dProbW) & vbNewLine
		ElseIf iWhichAlt = 3 Then 
			' dProbW itself is replaced here, so sayDecideW must run after showProbW to compare
			' the final value.
			dProbW = 1 - dProbW
			sTemp = sTemp & "    P(<=" & CStr(System.Math.Floor(tsW)) & ") = " & writeDD(dProbW) & vbNewLine
		Else
			sTemp = sTemp & "    P(<=" & CStr(iSmall) & " or >=" & CStr(iBig) & ") = " & writeDD(dProbW) & vbNewLine
		End If
		
		sTemp = sTemp & vbNewLine
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & sTemp
		
	End Sub
	
	Private Sub sayDecideW()
		
		Dim sTemp As String = ""
		
		' Rejection needs a p-value strictly below the level.
		If dProbW < sSigLevel Then
			sTemp = sTemp & "    Reject the null hypothesis" & vbNewLine
			If iWhichAlt = 2 Then
				sTemp = sTemp & "    Population median is greater than " & CStr(dHypoMedian)
			ElseIf iWhichAlt = 3 Then 
				sTemp = sTemp & "    Population median is less than " & CStr(dHypoMedian)
			Else
				sTemp = sTemp & "    Population median is not equal to " & CStr(dHypoMedian)
			End If
			sTemp = sTemp & " at the significance level " & CStr(sSigLevel) & vbNewLine
		Else
			sTemp = sTemp & "    Fail to reject the null hypothesis at the significance level " & CStr(sSigLevel) & vbNewLine
			sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbNewLine
		End If
		
		sTemp = sTemp & vbNewLine
		sTemp = sTemp & vbNewLine
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & sTemp
		
	End Sub
	
	Private Sub sayExcuse()
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & "  Calculation of exact p-value was skipped because the sample size is big enough." & vbNewLine
		sDocu = sDocu & vbNewLine
		sDocu = sDocu & vbNewLine
		
	End Sub
	
	
	Private Sub findProbZ()
		
		Dim sTemp As String = ""
		
		Dim dExpect As Double
		Dim dVar As Double
		Dim dSD As Double
		Dim dZ As Double
		
		' Null mean n(n+1)/4 and variance n(n+1)(2n+1)/24 for n nonzero differences; CDbl makes
		' the product Double instead of Integer. Example: n = 20 gives E = 105 and Var = 717.5.
		dExpect = iNforTest * (iNforTest + 1) / 4
		dVar = CDbl(iNforTest) * (iNforTest + 1) * (2 * iNforTest + 1) / 24
		dSD = dVar ^ (0.5)
		
		sTemp = sTemp & "  Normal Approximation" & vbNewLine
		sTemp = sTemp & vbNewLine
		sTemp = sTemp & "    E(W)   = " & CStr(dExpect) & vbNewLine
		sTemp = sTemp & "    Var(W) = " & writeDD(dVar) & vbNewLine
		sTemp = sTemp & "    SD(W)  = " & writeDD(dSD) & vbNewLine
		sTemp = sTemp & vbNewLine
		
		dZ = (tsW - dExpect) / dSD
		sTemp = sTemp & "    Z = (" & CStr(tsW) & " - " & CStr(dExpect) & ") / " & writeDD(dSD) & " = " & writeDD(dZ) & vbNewLine
		
		If iWhichAlt = 2 Then
			' findRightFromZ gives the area to the right of Z, used directly for the upper tail
			' and as its complement for the lower tail.
			dProbZ = findRightFromZ(dZ)
			sTemp = sTemp & "    P(>Z) = " & writeDD(dProbZ) & vbNewLine
		ElseIf iWhichAlt = 3 Then 
			dProbZ = 1 - findRightFromZ(dZ)
			sTemp = sTemp & "    P(<Z) = " & writeDD(dProbZ) & vbNewLine
		Else
			' Two-sided p doubles the right-tail area beyond |Z|.
			dProbZ = 2 * findRightFromZ(System.Math.Abs(dZ))
			sTemp = sTemp & "    P(>|Z|) = " & writeDD(dProbZ) & vbNewLine
		End If
		
		sTemp = sTemp & vbNewLine
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & sTemp
		
	End Sub
	
	Private Sub sayDecideZ()
		
		Dim sTemp As String = ""
		
		' Same strict comparison as sayDecideW, applied to the normal-approximation p-value.
		If dProbZ < sSigLevel Then
			sTemp = sTemp & "    Reject the null hypothesis at the " & CStr(sSigLevel) & " significance level." & vbNewLine
			If iWhichAlt = 2 Then
				sTemp = sTemp & "    Population median is greater than " & CStr(dHypoMedian) & "." & vbNewLine
			ElseIf iWhichAlt = 3 Then 
				sTemp = sTemp & "    Population median is less than " & CStr(dHypoMedian) & "." & vbNewLine
			Else
				sTemp = sTemp & "    Population median is not equal to " & CStr(dHypoMedian) & "." & vbNewLine
			End If
		Else
			sTemp = sTemp & "    Fail to reject the null hypothesis at the " & CStr(sSigLevel) & " significance level." & vbNewLine
			sTemp = sTemp & "    There is not enough evidence to support the alternative hypothesis." & vbNewLine
		End If
		
		sTemp = sTemp & vbNewLine
		sTemp = sTemp & vbNewLine
		
		'Append to txtDocu in frmMain
		sDocu = sDocu & sTemp
		
	End Sub
End Class
