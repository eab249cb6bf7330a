' Runs a Durbin rank test for a balanced incomplete block design on the shared data table and
' appends the report text to sDocu. OK_Button_Click drives a fixed pipeline. It can transpose the
' data, reads the options, ranks each block with midranks for ties and zero for missing cells, and
' sums ranks per treatment. It then checks that every block and every treatment has the same count
' of present cells, and only then computes T1, T2 and their p-values. Results pass between steps
' through class fields (sRank, sRankSum, jt/jk/jb/jr, dA, dC, dT1, dCriT), so each step relies on
' the earlier ones having run. An optional resampling pass reruns the same ranking steps on
' redrawn data to estimate a p-value for T1.
Imports System.Math

Public Class dlgDurbinTest

	Dim isSetForSubject As Boolean
	Dim sSigLevel As Single
	Dim dSigLevel As Double
	Dim iBlock As Integer
	Dim iTreat As Integer
	Dim iSi() As Integer
	''' <summary>
	''' sRank(i, j) is the rank of treatment j within block i after adjustRank. A value of 0 marks a
	''' missing cell, and every present cell ends with a rank of at least 1; isGoodDataFormat and
	''' the display code rely on this.
	''' </summary>
	Dim sRank(,) As Double
	''' <summary>
	''' Rank sum per treatment, indexed 1 to iTreat. The resampling loop overwrites it and
	''' reverseData puts it back.
	''' </summary>
	Dim sRankSum() As Double
	Dim dRSqSum As Double
	''' <summary>
	''' iTie(i, j) is the length of the tie run that sorted position j of block i belongs to, so a
	''' sorted row 3, 5, 5, 7 gives 1, 2, 2, 1.
	''' </summary>
	Dim iTie(,) As Integer
	''' <summary>
	''' Set by isGoodDataFormat only when the counts pass: t treatments, k present cells per block,
	''' b blocks, r present cells per treatment.
	''' </summary>
	Dim jt, jk, jb, jr As Integer
	Dim dC, dA, dT1, dT2 As Double
	Dim jDF1, jDF2 As Integer

	Dim dTS As Double
	''' <summary>
	''' dCriT is shared: showPostHocZ and showPostHocT each set it, and the showPostHocZ2 or
	''' showPostHocT2 call that follows reads the value just set.
	''' </summary>
	Dim dCriX, dCriF, dCriT As Double
	Dim dProX, dProF As Double

	Dim bMonteCarlo As Boolean ' True if MonteCarlo simulation is performed.
	Dim iMonteN As Integer ' # of Monte-Carlo simulation
	''' <summary>
	''' Copies made by copyForLater before the resampling loop changes the ranks.
	''' </summary>
	Dim sRankOld(,) As Double
	Dim sRankSumOld() As Double
	''' <summary>
	''' dPG counts only strictly larger simulated T1 values; dPGE also counts equal ones and is the
	''' value reported.
	''' </summary>
	Dim dPG As Double
	Dim dPGE As Double

	Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub dlgDurbinTest_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Me.MdiParent = frmMain
		With Me
			.Top = (frmMain.Height - .Height) / 2
			.Left = (frmMain.Width - .Width) / 2
		End With
		With Me.cboSigLevel
			.Items.Add("10%")
			.Items.Add("5%")
			.Items.Add("1%")
			.Text = "5%"
		End With
		Me.radioSubject.Checked = True
		Me.radioTreatment.Checked = False
		' MonteCarlo
		' check box
		Me.CheckBoxMonteCarlo.Checked = False
		' iMonteN
		Me.TextBoxMonteCarlo.Text = 20000
		Me.TextBoxMonteCarlo.Enabled = False
	End Sub

	''' <summary>
	''' Order matters here. switchData must run before setInitialValues so that iGroupSu and iLess
	''' describe the transposed table, and the ties, ranks, missing-cell adjustment and rank sums
	''' must be ready before isGoodDataFormat counts present cells and sets jt, jk, jb and jr for
	''' findTS.
	''' </summary>
	Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		activateOtherForms()
		Call checkRadioButton()
		If Not isSetForSubject Then
			Call switchData()
		End If
		Call checkMonteCarloSimulation()
		Call readSigLevel()
		Call setInitialValues()
		Call findHowManyTies()
		Call findRank()
		Call adjustRank()
		Call findRankSum()
		If CBool(isGoodDataFormat()) Then
			Call findTS()
			Call showTitleHypothesis()
			Call showTable()
			Call showRanks()
			Call showDF()
			Call showCA()
			Call showT1T2()
			Call showConcordanceW()
			Call showProbX()
			Call sayComments(dProX)
			If dProX < dSigLevel Then
				Call showPostHocZ()
				Call showPostHocZ2()
			End If
			Call showProbF()
			Call sayComments(dProF)
			If dProF < dSigLevel Then
				Call showPostHocT()
				Call showPostHocT2()
			End If
			' Resampling runs after every other statistic is reported, because it overwrites
			' dData, the ranks and the findTS results in place.
			If bMonteCarlo Then
				Call copyForLater()
				Call testMonteCarloMethod()
				Call sayComments(dPGE)
				Call reverseData()
			End If
			Call writeTheResults()
		Else
			' When the counts are unequal, no statistics are computed and howDurbinTest is called
			' instead.
			Call howDurbinTest()
		End If
		Me.Close()
		frmDocu.richText.Focus()
	End Sub

	Private Sub CheckBoxMonteCarlo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxMonteCarlo.CheckedChanged
		If Me.CheckBoxMonteCarlo.Checked Then
			Me.TextBoxMonteCarlo.Enabled = True
		Else
			Me.TextBoxMonteCarlo.Enabled = False
		End If
	End Sub

	Private Sub checkRadioButton()
		If Me.radioSubject.Checked Then
			isSetForSubject = True
		Else
			isSetForSubject = False
		End If
	End Sub

	''' <summary>
	''' Rebuilds the table with rows and columns swapped: one brace group per column of dData,
	''' listing that column's value from each row. The text is fed through initialJob by placing it
	''' in frmCode.richText for the call; the editor text is saved first and put back afterwards.
	''' </summary>
	Private Sub switchData()
		Dim i1, i, j As Integer
		Dim sCode, sData As String
		sData = ""
		sCode = ""
		For i = 1 To iLess
			sData = sData & "{ "
			For i1 = 1 To iGroupSu
				sData = sData & dData(i1, i) & " "
			Next i1
			sData = sData & " } "
		Next i
		sCode = frmCode.richText.Text
		frmCode.richText.Text = sData
		initialJob()
		frmCode.richText.Text = sCode
	End Sub

	Private Sub checkMonteCarloSimulation()
		' Check to see if MonteCarlo Simulation is requested.

		On Error GoTo L0
		If Me.CheckBoxMonteCarlo.Checked Then
			bMonteCarlo = True
		Else
			bMonteCarlo = False
		End If

		If bMonteCarlo Then
			' A non-numeric entry raises an error and jumps to L0, which sets 20000. Otherwise the
			' value is kept within 1 to 50000, so 70000 becomes 50000 and 0 becomes 1.
			iMonteN = Int(Me.TextBoxMonteCarlo.Text)
		End If
		If iMonteN > 50000 Then
			iMonteN = 50000
		End If
		If iMonteN < 1 Then
			iMonteN = 1
		End If
		Exit Sub
L0:
		iMonteN = 20000
	End Sub

	Private Sub readSigLevel()
		' Turns the chosen percentage text into the level used in every p-value comparison,
		' passing 0.05 as the second argument. The Single copy is the one printed in the report
		' text.
		sSigLevel = changePercent2Decimal(Me.cboSigLevel.Text, 0.05)
		dSigLevel = sSigLevel
	End Sub

	Private Sub setInitialValues()
		' Rows of the data are blocks and columns are treatments. Arrays are sized from these
		' counts and used from index 1.
		iBlock = iGroupSu
		iTreat = iLess
		dTS = 0
		ReDim iTie(iBlock, iTreat)
		' Ranking sum
		ReDim iSi(iBlock)
		ReDim sRank(iBlock, iTreat)
		ReDim sRankSum(iTreat)
	End Sub

	Private Sub findHowManyTies()
		Dim dDiff(,) As Double
		Dim i, j, k, i1, j1 As Integer
		ReDim dDiff(iBlock, iTreat + 1)

		For i = 1 To iBlock
			For j = 1 To iTreat
				dDiff(i, j) = dDataSorted(i, j)
			Next j
			' The sentinel is one more than the row's largest sorted value, so it never equals the
			' last real value, and the final run is always closed on the last pass.
			dDiff(i, iTreat + 1) = dDataSorted(i, iTreat) + 1
		Next i

		For i = 1 To iBlock
			k = 0
			For j = 1 To iTreat
				If (dDiff(i, j) = dDiff(i, j + 1)) Then
					k = k + 1
				Else
					' When a run of k matches ends at position j, positions j-k through j all get
					' the run length k+1.
					For j1 = j To j - k Step -1
						iTie(i, j1) = k + 1
					Next j1
					k = 0
				End If
			Next j
		Next i
	End Sub

	Private Sub findRank()
		Dim i, j, j1 As Integer
		Dim dRank(,) As Single
		Dim dRank2(,) As Single
		ReDim dRank(iBlock, iTreat)
		ReDim dRank2(iBlock, iTreat)

		For i = 1 To iBlock
			For j = 1 To iTreat
				dRank(i, j) = j
			Next j
		Next i

		For i = 1 To iBlock
			' The first cell of a run gets its position plus half the extra run length, and later
			' equal cells copy it. For the sorted row 3, 5, 5, 7, position 2 gets 2 + 0.5 * 1 =
			' 2.5 and position 3 copies it, giving 1, 2.5, 2.5, 4.
			dRank2(i, 1) = dRank(i, 1) + 0.5 * (iTie(i, 1) - 1)
			For j = 2 To iTreat
				If (dDataSorted(i, j) = dDataSorted(i, j - 1)) Then
					dRank2(i, j) = dRank2(i, j - 1)
				Else
					dRank2(i, j) = dRank(i, j) + 0.5 * (iTie(i, j) - 1)
				End If
			Next j
		Next i

		' Each original value takes the rank of its first equal in the sorted row. Tied values
		' share one rank, so the first match is enough.
		For i = 1 To iBlock
			For j = 1 To iTreat
				For j1 = 1 To iTreat
					If (dData(i, j) = dDataSorted(i, j1)) Then
						sRank(i, j) = dRank2(i, j1)
						Exit For
					End If
				Next j1
			Next j
		Next i
	End Sub

	''' <summary>
	''' Cells below dMissingValue + 0.5 count as missing: they get rank 0, and present ranks in that
	''' block drop by the missing count. When the missing marker sorts below every present value, a
	''' row of missing, 4, 2 sorts to ranks 1, 2, 3; then 4 gets 3 - 1 = 2 and 2 gets 1, giving
	''' ranks 1 to k.
	''' </summary>
	Private Sub adjustRank()
		Dim i, j As Integer
		Dim iCount() As Integer
		ReDim iCount(iBlock)

		For i = 1 To iBlock
			iCount(i) = 0
		Next i

		For i = 1 To iBlock
			For j = 1 To iTreat
				If (dData(i, j) < dMissingValue + 0.5) Then
					iCount(i) = iCount(i) + 1
				End If
			Next j
		Next i

		For i = 1 To iBlock
			If (iCount(i) = 0) Then
				' do nothing
			Else
				For j = 1 To iTreat
					If (dData(i, j) < dMissingValue + 0.5) Then
						sRank(i, j) = 0.0
					Else
						sRank(i, j) = sRank(i, j) - iCount(i)
					End If
				Next j
			End If
		Next i
	End Sub

	Private Sub findRankSum()
		Dim i, j As Integer
		For j = 1 To iTreat
			sRankSum(j) = 0
		Next j
		For i = 1 To iBlock
			For j = 1 To iTreat
				sRankSum(j) = sRankSum(j) + sRank(i, j)
			Next j
		Next i
	End Sub

	''' <summary>
	''' Counts cells with rank above 0 per block and per treatment. The check passes only if all
	''' blocks share one count and all treatments share one. The result is untyped, and the caller
	''' converts it with CBool.
	''' </summary>
	Function isGoodDataFormat()
		Dim bIs As Boolean
		Dim i, j As Integer
		Dim iSum(iTreat), iI(iBlock) As Integer
		' For block
		bIs = True
		For i = 1 To iBlock
			iI(i) = 0
		Next i
		For j = 1 To iTreat
			iSum(j) = 0
		Next j
		For i = 1 To iBlock
			For j = 1 To iTreat
				If (sRank(i, j) > 0) Then
					iI(i) = iI(i) + 1
					iSum(j) = iSum(j) + 1
				End If
			Next j
		Next i
		For i = 2 To iBlock
			If (iI(1) = iI(i)) Then
				' "GOOD" 
			Else
				bIs = False
			End If
		Next i
		For j = 2 To iTreat
			If (iSum(1) = iSum(j)) Then
				' "GOOD" 
			Else
				bIs = False
			End If
		Next j

		If bIs Then
			jt = iTreat
			jb = iBlock
			jk = iI(1)
			jr = iSum(1)
		End If

		Return bIs
	End Function

	Private Sub findTS()
		Dim i, j As Integer
		dC = (jb * jk * (jk + 1) ^ 2) / 4
		dA = 0
		For i = 1 To iBlock
			For j = 1 To iTreat
				dA = dA + sRank(i, j) ^ 2
			Next j
		Next i
		dRSqSum = 0
		For j = 1 To iTreat
			dRSqSum = dRSqSum + sRankSum(j) ^ 2
		Next j

		' Worked case with b = 4, t = 4, k = 3, r = 3 and no ties: C = 48 and A = 4 * (1 + 4 + 9)
		' = 56. Rank sums 3, 6, 6, 9 give a sum of squares of 162, so T1 = 3 / 8 * (162 - 144) =
		' 6.75. DF2 = 5, so T2 = (6.75 / 3) * 5 / (12 - 4 - 6.75) = 9.
		dT1 = (jt - 1) / (dA - dC) * (dRSqSum - jr * dC)
		dT2 = (dT1 / (jt - 1)) * (jb * jk - jb - jt + 1) / (jb * jk - jb - dT1)

		jDF1 = jt - 1
		jDF2 = jb * jk - jb - jt + 1

		' The chi-square pair uses t - 1 degrees of freedom and the F pair uses DF1 and DF2.
		' showProbX and showProbF print these pairs as the critical value and the right-tail
		' probability.
		dCriX = findChiFromP(dSigLevel, jt - 1)
		dProX = findRightFromChi(dT1, jt - 1)
		dCriF = findFfromRight(dSigLevel, jDF1, jDF2)
		dProF = findRightFromF(dT2, jDF1, jDF2)
	End Sub

	Private Sub showTitleHypothesis()
		Dim sData As String
		sData = ""
		sData = sData & "DURBIN TEST" & vbCrLf
		sData = sData & "  (Balanced Incomplete Block Design)" & vbCrLf & vbCrLf
		sData = sData & "    Ho: The treatments are not different." & vbCrLf
		sData = sData & "    Ha: At least one of the treatments is different from another." & vbCrLf
		sData = sData & "        (Significance level = " & sSigLevel & ")" & vbCrLf & vbCrLf & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showTable()
		Dim sData As String
		Dim i, j As Integer
		sData = ""
		sData = sData & "  DATA TABLE" & vbCrLf & vbCrLf
		sData = sData & "              Treatment" & vbCrLf
		sData = sData & "   Block "
		For j = 1 To iTreat
			sData = sData & writeIntegerRight(8, j)
		Next j
		sData = sData & vbCrLf
		sData = sData & "  --------"
		For j = 1 To iTreat
			sData = sData & writeSymbol(8, "-")
		Next j
		sData = sData & "-" & vbCrLf
		For i = 1 To iBlock
			sData = sData & writeIntegerRight(7, i) & " |"
			For j = 1 To iTreat
				' Missing cells print as "."; showRanks leaves them blank instead, because their
				' rank is 0.
				If (dData(i, j) < dMissingValue + 0.5) Then
					sData = sData & writeStringRight(8, ".")
				Else
					sData = sData & writeStringRight(8, dData(i, j).ToString())
				End If
			Next j
			sData = sData & vbCrLf
		Next i
		sData = sData & "  --------"
		For j = 1 To iTreat
			sData = sData & writeSymbol(8, "-")
		Next j
		sData = sData & "-"
		sData = sData & vbCrLf & vbCrLf & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showRanks()
		Dim sData As String
		Dim i, j As Integer
		sData = ""
		sData = sData & "   RANKS IN EACH BLOCK" & vbCrLf
		sData = sData & vbCrLf
		sData = sData & "              Treatment" & vbCrLf
		sData = sData & "   Block "
		For j = 1 To iTreat
			sData = sData & writeIntegerRight(8, j)
		Next j
		sData = sData & vbCrLf
		sData = sData & "  --------"
		For j = 1 To iTreat
			sData = sData & writeSymbol(8, "-")
		Next j
		sData = sData & "-" & vbCrLf
		For i = 1 To iBlock
			sData = sData & writeIntegerRight(7, i) & " |"
			For j = 1 To iTreat
				If (sRank(i, j) = 0.0) Then
					sData = sData & writeSymbol(8, " ")
				Else
					sData = sData & writeStringRight(8, sRank(i, j).ToString())
				End If
			Next j
			sData = sData & vbCrLf
		Next i
		sData = sData & "  --------"
		For j = 1 To iTreat
			sData = sData & writeSymbol(8, "-")
		Next j
		sData = sData & "-" & vbCrLf
		sData = sData & "   Sum   "
		For j = 1 To iTreat
			sData = sData & writeDoubleRight(8, 1, sRankSum(j))
		Next j
		sData = sData & vbCrLf
		sData = sData & "   Mean  "
		For j = 1 To iTreat
			' Mean rank divides each sum by r, the count of present cells per treatment.
			sData = sData & writeDoubleRight(8, 2, sRankSum(j) / jr)
		Next j
		sData = sData & vbCrLf
		sData = sData & vbCrLf
		sData = sData & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showDF()
		Dim sData As String
		sData = ""
		sData = sData & "    Number of treatments(t) = " & jt & vbCrLf
		sData = sData & "    Number of treatments per block(k) = " & jk & vbCrLf
		sData = sData & "    Number of blocks(b) = " & jb & vbCrLf
		sData = sData & "    Number of times each treatment appears(r) = " & jr & vbCrLf & vbCrLf
		' Degree of freddom is as follows: 
		sData = sData & "    DF1 = t - 1 = " & jDF1 & vbCrLf
		sData = sData & "    DF2 = bk - b - t + 1 = " & jDF2 & vbCrLf & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showCA()
		Dim i, j, iCount As Integer
		Dim sData As String
		sData = ""
		' The formula for A is shown abbreviated: the first two present ranks of block 1, "...",
		' then the last present rank of the last block. The value printed is still the full dA.
		sData = sData & "    C  = " & jb & " * " & jk & " * (" & jk & " + 1) ^ 2 / 4 = " & writeDD(dC) & vbCrLf
		sData = sData & "    A  = "
		iCount = 0
		For j = 1 To iTreat
			If (sRank(1, j) > 0) Then
				iCount = iCount + 1
				sData = sData & sRank(1, j) & " ^ 2 + "
				If iCount > 1 Then
					sData = sData & "..."
					Exit For
				End If
			End If
		Next j
		For j = iTreat To 1 Step -1
			If (sRank(jb, j) > 0) Then
				sData = sData & " + " & sRank(jb, j) & " ^ 2 = "
				Exit For
			End If
		Next j
		sData = sData & writeDD(dA) & vbCrLf & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showT1T2()
		Dim i, j, iCount As Integer
		Dim sData As String
		sData = ""
		iCount = 0
		sData = sData & "    T1 = (" & jt & " - 1) / (" & writeDD(dA) & " - " & writeDD(dC) & ") * " & vbCrLf
		sData = sData & "         ("
		' With fewer than four treatments every rank sum is listed. Otherwise only the first two
		' are listed, then "... +" and the last.
		If (iTreat < 4) Then
			For j = 1 To iTreat - 1
				sData = sData & sRankSum(j) & " ^ 2 + "
			Next j
		Else
			For j = 1 To iTreat - 1
				iCount = iCount + 1
				sData = sData & sRankSum(j) & " ^ 2 + "
				If iCount > 1 Then
					sData = sData & "... + "
					Exit For
				End If
			Next j
		End If
		sData = sData & sRankSum(iTreat) & " ^ 2 - " & jr & " * " & writeDD(dC) & ") " & vbCrLf
		sData = sData & "       = " & writeDD(dT1) & vbCrLf
		sData = sData & vbCrLf
		sData = sData & "    T2 = ((" & writeDD(dT1) & " / (" & jt & " - 1)) / " & vbCrLf
		sData = sData & "         ((" & jb & " * " & jk & " - " & jb & " - " & writeDD(dT1)
		sData = sData & ") / " & "(" & jb & " * " & jk & " - " & jb & " - " & jt & " + 1))) " & vbCrLf
		sData = sData & "       = " & writeDD(dT2) & vbCrLf & vbCrLf
		sData = sData & vbCrLf

		sDocu = sDocu & sData
	End Sub

	Private Sub showConcordanceW()
		Dim sData As String
		Dim c, W As Double
		Dim i, jumm As Integer

		W = 0
		sData = ""
		c = 0
		' jumm is an Integer, so a quotient that is not whole is rounded. With k = 3, r = 3 and t
		' = 4: jumm = 2 and c = 9 + 25 + 49 + 81 = 164. The base is 16 * 9 * 16 / 4 / 4 = 144, so
		' rank sums with a sum of squares of 162 give W = 18 / 20 = 0.9.
		jumm = (jk * jr - jr) / (jt - 1)
		For i = 1 To jt
			c = c + (jr + (i - 1) * jumm) ^ 2
		Next i
		W = jb ^ 2 * jk ^ 2 * (jk + 1) ^ 2 / 4 / jt
		W = (dRSqSum - W) / (c - W)
		sData = sData & "KENDALL'S COEFFICIENT OF CONCORDANCE" & vbCrLf & vbCrLf
		sData = sData & "    W = " & writeDD(W) & vbCrLf & vbCrLf & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showProbX()
		Dim sData As String
		sData = ""
		sData = sData & "DURBIN TEST USING CHI-SQUARE DISTRIBTUION" & vbCrLf & vbCrLf
		sData = sData & "    Test Statistic: T1 = " & writeDD(dT1) & vbCrLf
		sData = sData & "    Critical value: Chi(" & sSigLevel & ", " & jt - 1 & ") = " & writeDD(dCriX) & vbCrLf
		sData = sData & "    P(Chi>T1) = " & writeDD(dProX) & vbCrLf & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showPostHocZ()
		Dim sData As String
		Dim sAlpha, Z, iDF As Double
		Dim i, j As Integer

		sData = ""
		sData = sData & "  Multiple Comparisons" & vbCrLf & vbCrLf
		sAlpha = dSigLevel / 2
		Z = findZfromRight(sAlpha)
		' The value from findZfromRight at half the significance level scales sqrt(t r (k^2 - 1) /
		' 6 / (t - 1)). For t = 4, r = 3 and k = 3 the root is sqrt(5.33), about 2.31. A cell is
		' marked when the rank-sum gap exceeds this.
		dCriT = Z * (jt * jr * (jk ^ 2 - 1) / 6 / (jt - 1)) ^ 0.5
		sData = sData & "    Critical Value = " & writeDD(dCriT) & vbCrLf & vbCrLf
		sData = sData & "    TR  "
		For j = 1 To iTreat
			sData = sData & " " & j & " "
		Next j
		sData = sData & vbCrLf
		For i = 1 To iTreat
			sData = sData & "     " & i & "  "
			For j = 1 To iTreat
				If (Abs(sRankSum(i) - sRankSum(j)) > dCriT) Then
					sData = sData & " X "
				Else
					sData = sData & "   "
				End If
			Next j
			sData = sData & vbCrLf
		Next i
		sData = sData & vbCrLf
		sData = sData & "      TR: Treatment" & vbCrLf
		sData = sData & "       X: Two treatments show significant difference." & vbCrLf
		sData = sData & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showPostHocZ2()
		Dim sData As String
		Dim i, j As Integer

		sData = ""
		For i = 1 To iTreat
			' Reads dCriT as set by showPostHocZ, so it must come right after it. Each differing
			' treatment is listed with a trailing comma.
			sData = sData & "    Treatment " & i & " differs from "
			For j = 1 To iTreat
				If (Abs(sRankSum(i) - sRankSum(j)) > dCriT) Then
					sData = sData & j & ", "
				End If
			Next j
			sData = sData & vbCrLf
		Next i
		sData = sData & vbCrLf
		sData = sData & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showProbF()
		Dim sData As String
		sData = ""
		sData = sData & "DURBIN TEST USING F-DISTRIBUTION" & vbCrLf
		sData = sData & "    (considered slightly more accurate test than above)" & vbCrLf & vbCrLf
		sData = sData & "    Test Statistic: T2 = " & writeDD(dT2) & vbCrLf
		sData = sData & "    Critical value: F(" & sSigLevel & ", " & jDF1 & ", " & jDF2 & ") = " & writeDD(dCriF) & vbCrLf
		sData = sData & "    P(F>T2) = " & writeDD(dProF) & vbCrLf & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub sayComments(ByVal dP As Double)
		Dim sData As String
		sData = ""
		' The comparison is strictly less than, so a p-value exactly at the level fails to reject.
		If (dP < dSigLevel) Then
			sData = sData & "    Reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
			sData = sData & "    At least one of the treatments is different from another." & vbCrLf
		Else
			sData = sData & "    Fail to reject the null hypothesis at the " & sSigLevel & " significance level." & vbCrLf
			sData = sData & "    There is not enough evidence to support the alternative hypothesis." & vbCrLf
		End If
		sData = sData & vbCrLf
		sData = sData & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showPostHocT()
		Dim sData As String
		Dim i, j, iDF As Integer
		Dim dAlpha, Z, dSSTR, se, Q, P As Double
		sData = ""
		sData = sData & "  Multiple Comparisons" & vbCrLf & vbCrLf
		iDF = jb * jk - jb - jt + 1
		dAlpha = dSigLevel / 2
		Z = findTfromRight(iDF, dAlpha)
		' Same example: 2 * 8 * 3 / 5 * (1 - 6.75 / 8) = 9.6 * 0.15625 = 1.5, so se is about 1.22.
		' The loops list every ordered pair, including each treatment with itself. Each p-value
		' doubles the right tail of the gap divided by se.
		se = Sqrt(2 * (dA - dC) * jr / iDF * (1 - dT1 / jb / (jk - 1)))
		dCriT = Z * se
		sData = sData & "    Critical Value for |Diff| = " & writeDD(dCriT) & vbCrLf & vbCrLf
		sData = sData & "  Treatment  |D|   p-value " & vbCrLf
		sData = sData & "  -------------------------" & vbCrLf

		For i = 1 To iTreat
			For j = 1 To iTreat
				dSSTR = Abs(sRankSum(i) - sRankSum(j))
				Q = dSSTR / se
				P = 2 * findRightFromT(Q, iDF)
				sData = sData & writeIntegerRight(4, i) & " vs " & writeIntegerLeft(2, j)
				sData = sData & writeDRight(5, dSSTR) & writeD4R(10, P)
				If P < dSigLevel Then
					sData = sData & " *"
				Else
					sData = sData & "  "
				End If
				sData = sData & vbCrLf
			Next j
			sData = sData & vbCrLf
		Next i

		sData = sData & "  |D|: |RankSumi - RankSumj|" & vbCrLf
		sData = sData & "  *: significantly different" & vbCrLf
		sData = sData & vbCrLf
		sData = sData & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub showPostHocT2()
		Dim sData As String
		Dim i, j As Integer

		sData = ""
		For i = 1 To iTreat
			sData = sData & "    Treatment " & i & " differs from "
			For j = 1 To iTreat
				' Uses dCriT as just set by showPostHocT.
				If (Abs(sRankSum(i) - sRankSum(j)) > dCriT) Then
					sData = sData & j & ", "
				End If
			Next j
			sData = sData & vbCrLf
		Next i
		sData = sData & vbCrLf
		sData = sData & vbCrLf
		sDocu = sDocu & sData
	End Sub

	Private Sub copyForLater()
		' Keep original values before the MonteCarlo

		Dim i, j As Integer
		' Only these saved rank sums are used again, by reverseData.
		ReDim sRankOld(iBlock, iTreat)
		ReDim sRankSumOld(iTreat)

		For i = 1 To iBlock
			For j = 1 To iTreat
				sRankOld(i, j) = sRank(i, j)
			Next j
		Next i
		For j = 1 To iTreat
			sRankSumOld(j) = sRankSum(j)
		Next j
	End Sub

	Private Sub testMonteCarloMethod()
		Dim sData As String
		Dim i, j, k, i1, i2, m, n, p, dPF, iAll, iSucc, iSuccE, iDiff As Integer
		Dim dCV, dT1Org As Double
		Dim dPool() As Double
		Dim total As Integer
		Dim Subscript As Integer

		sData = ""
		dCV = dRSqSum
		total = iTotalElement
		ReDim dPool(total)
		m = 0
		For i = 1 To iGroupSu
			' The pool holds only present cells, iterating iElement(i) entries of each row, and m
			' ends as their count.
			For j = 1 To iElement(i)
				If (dData(i, j) > dMissingValue + 0.5) Then
					m = m + 1
					dPool(m) = dData(i, j)
				End If
			Next j
		Next i

		i2 = 0
		i1 = 0
		iAll = iMonteN
		p = 0
		' Keep original T1
		dT1Org = dT1
		dT1 = 0
		' initialize the generator with a random seed
		Call Randomize()
		For k = 1 To iAll
			For i = 1 To iBlock
				For j = 1 To iTreat
					' Rnd lies in [0, 1), so Subscript runs from 1 to m and values are drawn with
					' replacement. Missing cells are never overwritten, so each block keeps its
					' pattern and k and r stay the same.
					Subscript = Int((m * Rnd()) + 1)
					If (dData(i, j) > dMissingValue + 0.5) Then
						dData(i, j) = dPool(Subscript)
					End If
				Next j
			Next i
			' dDataSorted must be refreshed first, because findHowManyTies and findRank read it.
			' isGoodDataFormat is not rerun; the earlier jt, jk, jb and jr are reused.
			Call sortNewData()
			Call findHowManyTies()
			Call findRank()
			Call adjustRank()
			Call findRankSum()
			Call findTS()
			If dT1 > dT1Org Then
				i2 = i2 + 1
			ElseIf dT1 = dT1Org Then
				i1 = i1 + 1
			Else
				' do nothing
			End If
		Next k
		' For example, 20000 rounds with 480 larger and 20 equal give dPG = 0.024 and dPGE =
		' 0.025.
		dPG = i2 / iAll
		iSucc = i1 + i2
		dPGE = iSucc / iAll

		sData = sData & "BOOTSTRAPPING" & vbCrLf & vbCrLf
		sData = sData & "    Test Statistic: dT1 = " & writeDD(dT1Org) & vbCrLf & vbCrLf
		sData = sData & "    Number of Simulations = " & iAll & vbCrLf
		sData = sData & "    Number of Successes (dT1 >= " & writeDD(dT1Org) & ") = " & iSucc & vbCrLf & vbCrLf
		sData = sData & "    P(Success) = " & iSucc & " / " & iAll & " = " & writeDD(dPGE) & vbCrLf
		sData = sData & vbCrLf
		sDocu = sDocu & sData
	End Sub

	''' <summary>
	''' Copies each block row of dData and sorts it ascending with an exchange sort, comparing every
	''' later cell with position j.
	''' </summary>
	Private Sub sortNewData()
		Dim i, j, i1, i2, total As Integer
		Dim t As Double
		For i = 1 To iBlock
			For j = 1 To iTreat
				dDataSorted(i, j) = dData(i, j)
			Next j
		Next i
		For i1 = 1 To iBlock
			For j = 1 To iTreat - 1
				For i2 = j + 1 To iTreat
					If dDataSorted(i1, j) > dDataSorted(i1, i2) Then
						t = dDataSorted(i1, j)
						dDataSorted(i1, j) = dDataSorted(i1, i2)
						dDataSorted(i1, i2) = t
					End If
				Next
			Next

		Next
	End Sub

	''' <summary>
	''' Only the rank sums are put back. sRank, dData and the findTS results keep the values of the
	''' final simulated round.
	''' </summary>
	Private Sub reverseData()
		Dim i, j As Integer
		For j = 1 To iTreat
			sRankSum(j) = sRankSumOld(j)
		Next j
	End Sub

End Class
