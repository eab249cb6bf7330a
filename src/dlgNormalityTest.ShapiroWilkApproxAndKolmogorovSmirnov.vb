' Turns a normality statistic into a reported p-value or p-range and appends the result as text to
' the shared sDocu buffer. findPapprox takes a Shapiro-Wilk W for sample size N and interpolates p
' from built-in cut-point tables (for N up to 50) or from straight-line cut points (for N from 51
' to 2000). KSnormalityTest builds the sample and theoretical cumulative curves for group iGr and
' finds their largest gap, Dmax. It writes a summary block and then calls
' sayCriticalOfKSnormality. That method compares Dmax with three critical values and prints one of
' four p-bands. It then passes a single p from inside that band to sayComments.
Imports System.Math

Partial Public Class dlgNormalityTest
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------
    '   This script calculates the p-value of the Shapiro-Wilk
    '   W test. Returns a quasi-continuous answer, and does not give
    '   discrete values as in traditional tables.
    '
    Private Sub findPapprox(ByVal N As Integer, ByVal dW As Double)
        Dim alpha01 As Double
        ' Each array is one column of W cut points, indexed directly by N. The interpolation below
        ' ties the columns, in declaration order, to p = 0.01, 0.02, 0.05, 0.10, 0.50, 0.90, 0.95,
        ' 0.98 and 0.99.
        Dim alpha01q002(50) As Double
        Dim alpha01q005(50) As Double
        Dim alpha01q01(50) As Double
        Dim alpha01q02(50) As Double
        Dim alpha01q05(50) As Double
        Dim alpha01q1(50) As Double
        Dim alpha01q5(50) As Double
        Dim alpha01q10(50) As Double
        Dim alpha01q50(50) As Double
        ' For N above 50, these nine values take the place of the table columns, in the same p
        ' order.
        Dim Nalpha001 As Object
        Dim Nalpha005 As Object
        Dim Nalpha01 As Object
        Dim Nalpha02 As Object
        Dim Nalpha05 As Object
        Dim Nalpha10 As Object
        Dim Nalpha50 As Object
        Dim Nalpha90 As Object
        Dim Nalpha95 As Object

        ' Rows 0 to 2 of every column are filled but never read, because N below 3 leaves through
        ' the range check first.
        alpha01q002(0) = 1
        alpha01q002(1) = 1
        alpha01q002(2) = 1
        alpha01q002(3) = 0.753
        alpha01q002(4) = 0.687
        alpha01q002(5) = 0.686
        alpha01q002(6) = 0.713
        alpha01q002(7) = 0.73
        alpha01q002(8) = 0.749
        alpha01q002(9) = 0.764
        alpha01q002(10) = 0.781
        alpha01q002(11) = 0.792
        alpha01q002(12) = 0.805
        alpha01q002(13) = 0.814
        alpha01q002(14) = 0.825
        alpha01q002(15) = 0.835
        alpha01q002(16) = 0.844
        alpha01q002(17) = 0.851
        alpha01q002(18) = 0.858
        alpha01q002(19) = 0.863
        alpha01q002(20) = 0.868
        alpha01q002(21) = 0.873
        alpha01q002(22) = 0.878
        alpha01q002(23) = 0.881
        alpha01q002(24) = 0.884
        alpha01q002(25) = 0.888
        alpha01q002(26) = 0.891
        alpha01q002(27) = 0.894
        alpha01q002(28) = 0.896
        alpha01q002(29) = 0.898
        alpha01q002(30) = 0.9
        alpha01q002(31) = 0.902
        alpha01q002(32) = 0.904
        alpha01q002(33) = 0.906
        alpha01q002(34) = 0.908
        alpha01q002(35) = 0.91
        alpha01q002(36) = 0.912
        alpha01q002(37) = 0.914
        alpha01q002(38) = 0.916
        alpha01q002(39) = 0.917
        alpha01q002(40) = 0.919
        alpha01q002(41) = 0.92
        alpha01q002(42) = 0.922
        alpha01q002(43) = 0.923
        alpha01q002(44) = 0.924
        alpha01q002(45) = 0.926
        alpha01q002(46) = 0.927
        alpha01q002(47) = 0.928
        alpha01q002(48) = 0.929
        alpha01q002(49) = 0.929
        alpha01q002(50) = 0.93
        alpha01q005(0) = 1
        alpha01q005(1) = 1
        alpha01q005(2) = 1
        alpha01q005(3) = 0.756
        alpha01q005(4) = 0.707
        alpha01q005(5) = 0.715
        alpha01q005(6) = 0.743
        alpha01q005(7) = 0.76
        alpha01q005(8) = 0.778
        alpha01q005(9) = 0.791
        alpha01q005(10) = 0.806
        alpha01q005(11) = 0.817
        alpha01q005(12) = 0.828
        alpha01q005(13) = 0.837
        alpha01q005(14) = 0.846
        alpha01q005(15) = 0.855
        alpha01q005(16) = 0.863
        alpha01q005(17) = 0.869
        alpha01q005(18) = 0.874
        alpha01q005(19) = 0.879
        alpha01q005(20) = 0.884
        alpha01q005(21) = 0.888
        alpha01q005(22) = 0.892
        alpha01q005(23) = 0.895
        alpha01q005(24) = 0.898
        alpha01q005(25) = 0.901
        alpha01q005(26) = 0.904
        alpha01q005(27) = 0.906
        alpha01q005(28) = 0.908
        alpha01q005(29) = 0.91
        alpha01q005(30) = 0.912
        alpha01q005(31) = 0.914
        alpha01q005(32) = 0.915
        alpha01q005(33) = 0.917
        alpha01q005(34) = 0.919
        alpha01q005(35) = 0.92
        alpha01q005(36) = 0.922
        alpha01q005(37) = 0.924
        alpha01q005(38) = 0.925
        alpha01q005(39) = 0.927
        alpha01q005(40) = 0.928
        alpha01q005(41) = 0.929
        alpha01q005(42) = 0.93
        alpha01q005(43) = 0.932
        alpha01q005(44) = 0.933
        alpha01q005(45) = 0.934
        alpha01q005(46) = 0.935
        alpha01q005(47) = 0.936
        alpha01q005(48) = 0.937
        alpha01q005(49) = 0.937
        alpha01q005(50) = 0.938
        alpha01q01(0) = 1
        alpha01q01(1) = 1
        alpha01q01(2) = 1
        alpha01q01(3) = 0.767
        alpha01q01(4) = 0.748
        alpha01q01(5) = 0.762
        alpha01q01(6) = 0.788
        alpha01q01(7) = 0.803
        alpha01q01(8) = 0.818
        alpha01q01(9) = 0.829
        alpha01q01(10) = 0.842
        alpha01q01(11) = 0.85
        alpha01q01(12) = 0.859
        alpha01q01(13) = 0.866
        alpha01q01(14) = 0.874
        alpha01q01(15) = 0.881
        alpha01q01(16) = 0.887
        alpha01q01(17) = 0.892
        alpha01q01(18) = 0.897
        alpha01q01(19) = 0.901
        alpha01q01(20) = 0.905
        alpha01q01(21) = 0.908
        alpha01q01(22) = 0.911
        alpha01q01(23) = 0.914
        alpha01q01(24) = 0.916
        alpha01q01(25) = 0.918
        alpha01q01(26) = 0.92
        alpha01q01(27) = 0.923
        alpha01q01(28) = 0.924
        alpha01q01(29) = 0.926
        alpha01q01(30) = 0.927
        alpha01q01(31) = 0.929
        alpha01q01(32) = 0.93
        alpha01q01(33) = 0.931
        alpha01q01(34) = 0.933
        alpha01q01(35) = 0.934
        alpha01q01(36) = 0.935
        alpha01q01(37) = 0.936
        alpha01q01(38) = 0.938
        alpha01q01(39) = 0.939
        alpha01q01(40) = 0.94
        alpha01q01(41) = 0.941
        alpha01q01(42) = 0.942
        alpha01q01(43) = 0.943
        alpha01q01(44) = 0.944
        alpha01q01(45) = 0.945
        alpha01q01(46) = 0.945
        alpha01q01(47) = 0.946
        alpha01q01(48) = 0.947
        alpha01q01(49) = 0.947
        alpha01q01(50) = 0.947
        alpha01q02(0) = 1
        alpha01q02(1) = 1
        alpha01q02(2) = 1
        alpha01q02(3) = 0.789
        alpha01q02(4) = 0.792
        alpha01q02(5) = 0.806
        alpha01q02(6) = 0.826
        alpha01q02(7) = 0.838
        alpha01q02(8) = 0.851
        alpha01q02(9) = 0.859
        alpha01q02(10) = 0.869
        alpha01q02(11) = 0.876
        alpha01q02(12) = 0.883
        alpha01q02(13) = 0.889
        alpha01q02(14) = 0.895
        alpha01q02(15) = 0.9
        alpha01q02(16) = 0.906
        alpha01q02(17) = 0.91
        alpha01q02(18) = 0.914
        alpha01q02(19) = 0.917
        alpha01q02(20) = 0.92
        alpha01q02(21) = 0.923
        alpha01q02(22) = 0.926
        alpha01q02(23) = 0.928
        alpha01q02(24) = 0.93
        alpha01q02(25) = 0.931
        alpha01q02(26) = 0.933
        alpha01q02(27) = 0.935
        alpha01q02(28) = 0.936
        alpha01q02(29) = 0.937
        alpha01q02(30) = 0.939
        alpha01q02(31) = 0.94
        alpha01q02(32) = 0.941
        alpha01q02(33) = 0.942
        alpha01q02(34) = 0.943
        alpha01q02(35) = 0.944
        alpha01q02(36) = 0.945
        alpha01q02(37) = 0.946
        alpha01q02(38) = 0.947
        alpha01q02(39) = 0.948
        alpha01q02(40) = 0.949
        alpha01q02(41) = 0.95
        alpha01q02(42) = 0.951
        alpha01q02(43) = 0.951
        alpha01q02(44) = 0.952
        alpha01q02(45) = 0.953
        alpha01q02(46) = 0.953
        alpha01q02(47) = 0.954
        alpha01q02(48) = 0.954
        alpha01q02(49) = 0.955
        alpha01q02(50) = 0.955
        alpha01q05(0) = 1
        alpha01q05(1) = 1
        alpha01q05(2) = 1
        alpha01q05(3) = 0.959
        alpha01q05(4) = 0.935
        alpha01q05(5) = 0.927
        alpha01q05(6) = 0.927
        alpha01q05(7) = 0.928
        alpha01q05(8) = 0.932
        alpha01q05(9) = 0.935
        alpha01q05(10) = 0.938
        alpha01q05(11) = 0.94
        alpha01q05(12) = 0.943
        alpha01q05(13) = 0.945
        alpha01q05(14) = 0.947
        alpha01q05(15) = 0.95
        alpha01q05(16) = 0.952
        alpha01q05(17) = 0.954
        alpha01q05(18) = 0.956
        alpha01q05(19) = 0.957
        alpha01q05(20) = 0.959
        alpha01q05(21) = 0.96
        alpha01q05(22) = 0.961
        alpha01q05(23) = 0.962
        alpha01q05(24) = 0.963
        alpha01q05(25) = 0.964
        alpha01q05(26) = 0.965
        alpha01q05(27) = 0.965
        alpha01q05(28) = 0.966
        alpha01q05(29) = 0.966
        alpha01q05(30) = 0.967
        alpha01q05(31) = 0.967
        alpha01q05(32) = 0.968
        alpha01q05(33) = 0.968
        alpha01q05(34) = 0.969
        alpha01q05(35) = 0.969
        alpha01q05(36) = 0.97
        alpha01q05(37) = 0.97
        alpha01q05(38) = 0.971
        alpha01q05(39) = 0.971
        alpha01q05(40) = 0.972
        alpha01q05(41) = 0.972
        alpha01q05(42) = 0.972
        alpha01q05(43) = 0.973
        alpha01q05(44) = 0.973
        alpha01q05(45) = 0.973
        alpha01q05(46) = 0.974
        alpha01q05(47) = 0.974
        alpha01q05(48) = 0.974
        alpha01q05(49) = 0.974
        alpha01q05(50) = 0.974
        alpha01q1(0) = 1
        alpha01q1(1) = 1
        alpha01q1(2) = 1
        alpha01q1(3) = 0.998
        alpha01q1(4) = 0.987
        alpha01q1(5) = 0.979
        alpha01q1(6) = 0.974
        alpha01q1(7) = 0.972
        alpha01q1(8) = 0.972
        alpha01q1(9) = 0.972
        alpha01q1(10) = 0.972
        alpha01q1(11) = 0.973
        alpha01q1(12) = 0.973
        alpha01q1(13) = 0.974
        alpha01q1(14) = 0.975
        alpha01q1(15) = 0.975
        alpha01q1(16) = 0.976
        alpha01q1(17) = 0.977
        alpha01q1(18) = 0.978
        alpha01q1(19) = 0.978
        alpha01q1(20) = 0.979
        alpha01q1(21) = 0.98
        alpha01q1(22) = 0.98
        alpha01q1(23) = 0.981
        alpha01q1(24) = 0.981
        alpha01q1(25) = 0.981
        alpha01q1(26) = 0.982
        alpha01q1(27) = 0.982
        alpha01q1(28) = 0.982
        alpha01q1(29) = 0.982
        alpha01q1(30) = 0.983
        alpha01q1(31) = 0.983
        alpha01q1(32) = 0.983
        alpha01q1(33) = 0.983
        alpha01q1(34) = 0.983
        alpha01q1(35) = 0.984
        alpha01q1(36) = 0.984
        alpha01q1(37) = 0.984
        alpha01q1(38) = 0.984
        alpha01q1(39) = 0.984
        alpha01q1(40) = 0.985
        alpha01q1(41) = 0.985
        alpha01q1(42) = 0.985
        alpha01q1(43) = 0.986
        alpha01q1(44) = 0.985
        alpha01q1(45) = 0.985
        alpha01q1(46) = 0.985
        alpha01q1(47) = 0.985
        alpha01q1(48) = 0.985
        alpha01q1(49) = 0.985
        alpha01q1(50) = 0.985
        alpha01q5(0) = 1
        alpha01q5(1) = 1
        alpha01q5(2) = 1
        alpha01q5(3) = 0.999
        alpha01q5(4) = 0.992
        alpha01q5(5) = 0.986
        alpha01q5(6) = 0.981
        alpha01q5(7) = 0.979
        alpha01q5(8) = 0.978
        alpha01q5(9) = 0.978
        alpha01q5(10) = 0.978
        alpha01q5(11) = 0.979
        alpha01q5(12) = 0.979
        alpha01q5(13) = 0.979
        alpha01q5(14) = 0.98
        alpha01q5(15) = 0.98
        alpha01q5(16) = 0.981
        alpha01q5(17) = 0.981
        alpha01q5(18) = 0.982
        alpha01q5(19) = 0.982
        alpha01q5(20) = 0.983
        alpha01q5(21) = 0.983
        alpha01q5(22) = 0.984
        alpha01q5(23) = 0.984
        alpha01q5(24) = 0.984
        alpha01q5(25) = 0.985
        alpha01q5(26) = 0.985
        alpha01q5(27) = 0.985
        alpha01q5(28) = 0.985
        alpha01q5(29) = 0.985
        alpha01q5(30) = 0.985
        alpha01q5(31) = 0.986
        alpha01q5(32) = 0.986
        alpha01q5(33) = 0.986
        alpha01q5(34) = 0.986
        alpha01q5(35) = 0.986
        alpha01q5(36) = 0.986
        alpha01q5(37) = 0.987
        alpha01q5(38) = 0.987
        alpha01q5(39) = 0.987
        alpha01q5(40) = 0.987
        alpha01q5(41) = 0.987
        alpha01q5(42) = 0.987
        alpha01q5(43) = 0.987
        alpha01q5(44) = 0.987
        alpha01q5(45) = 0.988
        alpha01q5(46) = 0.988
        alpha01q5(47) = 0.988
        alpha01q5(48) = 0.988
        alpha01q5(49) = 0.988
        alpha01q5(50) = 0.988
        alpha01q10(0) = 1
        alpha01q10(1) = 1
        alpha01q10(2) = 1
        alpha01q10(3) = 1
        alpha01q10(4) = 0.996
        alpha01q10(5) = 0.991
        alpha01q10(6) = 0.986
        alpha01q10(7) = 0.985
        alpha01q10(8) = 0.984
        alpha01q10(9) = 0.984
        alpha01q10(10) = 0.983
        alpha01q10(11) = 0.984
        alpha01q10(12) = 0.984
        alpha01q10(13) = 0.984
        alpha01q10(14) = 0.984
        alpha01q10(15) = 0.984
        alpha01q10(16) = 0.985
        alpha01q10(17) = 0.985
        alpha01q10(18) = 0.986
        alpha01q10(19) = 0.986
        alpha01q10(20) = 0.986
        alpha01q10(21) = 0.987
        alpha01q10(22) = 0.987
        alpha01q10(23) = 0.987
        alpha01q10(24) = 0.987
        alpha01q10(25) = 0.988
        alpha01q10(26) = 0.988
        alpha01q10(27) = 0.988
        alpha01q10(28) = 0.988
        alpha01q10(29) = 0.988
        alpha01q10(30) = 0.988
        alpha01q10(31) = 0.988
        alpha01q10(32) = 0.988
        alpha01q10(33) = 0.989
        alpha01q10(34) = 0.989
        alpha01q10(35) = 0.989
        alpha01q10(36) = 0.989
        alpha01q10(37) = 0.989
        alpha01q10(38) = 0.989
        alpha01q10(39) = 0.989
        alpha01q10(40) = 0.989
        alpha01q10(41) = 0.989
        alpha01q10(42) = 0.988
        alpha01q10(43) = 0.99
        alpha01q10(44) = 0.99
        alpha01q10(45) = 0.99
        alpha01q10(46) = 0.99
        alpha01q10(47) = 0.99
        alpha01q10(48) = 0.99
        alpha01q10(49) = 0.99
        alpha01q10(50) = 0.99
        alpha01q50(0) = 1
        alpha01q50(1) = 1
        alpha01q50(2) = 1
        alpha01q50(3) = 1
        alpha01q50(4) = 0.997
        alpha01q50(5) = 0.993
        alpha01q50(6) = 0.989
        alpha01q50(7) = 0.988
        alpha01q50(8) = 0.987
        alpha01q50(9) = 0.986
        alpha01q50(10) = 0.986
        alpha01q50(11) = 0.986
        alpha01q50(12) = 0.986
        alpha01q50(13) = 0.986
        alpha01q50(14) = 0.986
        alpha01q50(15) = 0.987
        alpha01q50(16) = 0.987
        alpha01q50(17) = 0.987
        alpha01q50(18) = 0.988
        alpha01q50(19) = 0.988
        alpha01q50(20) = 0.988
        alpha01q50(21) = 0.989
        alpha01q50(22) = 0.989
        alpha01q50(23) = 0.989
        alpha01q50(24) = 0.989
        alpha01q50(25) = 0.989
        alpha01q50(26) = 0.989
        alpha01q50(27) = 0.99
        alpha01q50(28) = 0.99
        alpha01q50(29) = 0.99
        alpha01q50(30) = 0.99
        alpha01q50(31) = 0.99
        alpha01q50(32) = 0.99
        alpha01q50(33) = 0.99
        alpha01q50(34) = 0.99
        alpha01q50(35) = 0.99
        alpha01q50(36) = 0.99
        alpha01q50(37) = 0.99
        alpha01q50(38) = 0.99
        alpha01q50(39) = 0.991
        alpha01q50(40) = 0.991
        alpha01q50(41) = 0.991
        alpha01q50(42) = 0.991
        alpha01q50(43) = 0.991
        alpha01q50(44) = 0.991
        alpha01q50(45) = 0.991
        alpha01q50(46) = 0.991
        alpha01q50(47) = 0.991
        alpha01q50(48) = 0.991
        alpha01q50(49) = 0.991
        alpha01q50(50) = 0.991

        ' Outside 3..2000 a note replaces the p-value and control jumps to done, so the output
        ' line is still terminated.
        If N < 3 Or N > 2000 Then
            sDocu = sDocu & "    (p-value is available only when 3 <= N <= 2000. Your N is " & N & ".)"
            GoTo done
        End If

        If N > 50 Then

            ' Each cut point is a straight line in N that equals the table's row-50 value at N =
            ' 50 and reaches intercept plus slope at N = 2000. Example: at N = 1025 the fraction
            ' (N-50)/1950 is 0.5, so this cut point is 0.93 + 0.03005 = 0.96005.
            Nalpha001 = CDbl(N - 50) * 0.06009999999999993 / 1950 + 0.93
            Nalpha005 = CDbl(N - 50) * 0.052200000000000024 / 1950 + 0.938
            Nalpha01 = CDbl(N - 50) * 0.043500000000000094 / 1950 + 0.947
            Nalpha02 = CDbl(N - 50) * 0.03600000000000003 / 1950 + 0.955
            Nalpha05 = CDbl(N - 50) * 0.02100000000000002 / 1950 + 0.974
            Nalpha10 = CDbl(N - 50) * 0.014000000000000012 / 1950 + 0.985
            Nalpha50 = CDbl(N - 50) * 0.011500000000000066 / 1950 + 0.988
            Nalpha90 = CDbl(N - 50) * 0.009800000000000031 / 1950 + 0.99
            Nalpha95 = CDbl(N - 50) * 0.008900000000000019 / 1950 + 0.991
            ' The ElseIf ladder finds the first cut point that dW falls below. A W under the
            ' lowest cut point only gets the bound "p < 0.01".
            If dW < Nalpha001 Then
                sDocu = sDocu & "    p < 0.01"
            ElseIf dW < Nalpha005 Then
                ' Each band maps W linearly onto its p range: p = pLow + (pHigh - pLow) * (dW -
                ' Wlow) / (Whigh - Wlow). A branch is reached only when Wlow <= dW < Whigh, so the
                ' divisor is never zero. A band whose two cut points are equal is simply skipped.
                alpha01 = 0.01 * (dW - Nalpha001) / (Nalpha005 - Nalpha001) + 0.01
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < Nalpha01 Then
                alpha01 = 0.03 * (dW - Nalpha005) / (Nalpha01 - Nalpha005) + 0.02
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < Nalpha02 Then
                alpha01 = 0.05 * (dW - Nalpha01) / (Nalpha02 - Nalpha01) + 0.05
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < Nalpha05 Then
                ' This band spans p from 0.10 to 0.50, which is the widest step of the ladder. A
                ' small move in W here moves p a lot.
                alpha01 = 0.4 * (dW - Nalpha02) / (Nalpha05 - Nalpha02) + 0.1
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < Nalpha10 Then
                alpha01 = 0.4 * (dW - Nalpha05) / (Nalpha10 - Nalpha05) + 0.5
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < Nalpha50 Then
                alpha01 = 0.05 * (dW - Nalpha10) / (Nalpha50 - Nalpha10) + 0.9
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < Nalpha90 Then
                alpha01 = 0.03 * (dW - Nalpha50) / (Nalpha90 - Nalpha50) + 0.95
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < Nalpha95 Then
                alpha01 = 0.01 * (dW - Nalpha90) / (Nalpha95 - Nalpha90) + 0.98
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            Else
                ' dW at or above the top cut point gives only the bound "p > 0.99".
                sDocu = sDocu & "    p > 0.99"

            End If

            ' This suffix starts with four spaces, while the table path below uses a single space.
            sDocu = sDocu & "    (using Shapiro-Wilk table)"

        Else

            ' Worked example, N = 20 and dW = 0.93: the row's cut points run 0.868, 0.884, 0.905,
            ' 0.920, 0.959. 0.93 first falls below 0.959, so p = 0.4 * (0.93 - 0.920) / (0.959 -
            ' 0.920) + 0.1, which is about 0.203.
            If dW < alpha01q002(N) Then
                sDocu = sDocu & "    p < 0.01"
            ElseIf dW < alpha01q005(N) Then
                alpha01 = 0.01 * (dW - alpha01q002(N)) / (alpha01q005(N) - alpha01q002(N)) + 0.01
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < alpha01q01(N) Then
                alpha01 = 0.03 * (dW - alpha01q005(N)) / (alpha01q01(N) - alpha01q005(N)) + 0.02
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < alpha01q02(N) Then
                alpha01 = 0.05 * (dW - alpha01q01(N)) / (alpha01q02(N) - alpha01q01(N)) + 0.05
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < alpha01q05(N) Then
                alpha01 = 0.4 * (dW - alpha01q02(N)) / (alpha01q05(N) - alpha01q02(N)) + 0.1
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < alpha01q1(N) Then
                alpha01 = 0.4 * (dW - alpha01q05(N)) / (alpha01q1(N) - alpha01q05(N)) + 0.5
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < alpha01q5(N) Then
                alpha01 = 0.05 * (dW - alpha01q1(N)) / (alpha01q5(N) - alpha01q1(N)) + 0.9
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < alpha01q10(N) Then
                alpha01 = 0.03 * (dW - alpha01q5(N)) / (alpha01q10(N) - alpha01q5(N)) + 0.95
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            ElseIf dW < alpha01q50(N) Then
                alpha01 = 0.01 * (dW - alpha01q10(N)) / (alpha01q50(N) - alpha01q10(N)) + 0.98
                sDocu = sDocu & "    p = " & writeDouble(iDeciP, alpha01)
            Else
                sDocu = sDocu & "    p > 0.99"

            End If
            sDocu = sDocu & " (using Shapiro-Wilk table)"
        End If

done:
        ' Every path, including the out-of-range one, reaches this point, so each call ends with
        ' exactly one line break.
        sDocu = sDocu & vbCrLf


        Return

    End Sub

    '******************************************************
    '
    '   KS test for normality against most any data set
    '
    Private Sub KSnormalityTest(ByVal iGr As Integer)

        Dim N, i As Integer
        Dim d As Double

        ' The arrays are sized 0..N. Index 0 holds the common starting point 0 of both curves, and
        ' 1..N hold one entry per observation.
        N = iElement(iGr)
        d = 0

        Dim Sk(N) As Double
        Dim St(N) As Double
        ' dDmax is shared with the rest of the class, so it is reset here. Without the reset, a
        ' previous group's maximum could survive this run.
        dDmax = 0
        Sk(0) = 0
        St(0) = 0

        ' The sample curve is i / N, and VB's "/" returns a Double, so no truncation occurs. It
        ' only matches the theoretical value at the same index if dSortedZscore is ascending and
        ' 1-based. With N = 0 neither loop divides and Dmax stays 0.
        For i = 1 To N                  'Cumulative distributions
            Sk(i) = i / N
            St(i) = findLeftFromZ(dSortedZscore(i))
        Next i
        ' Starting at 0 is harmless because both curves are 0 there.
        For i = 0 To N                  'Find largest difference
            d = Abs(Sk(i) - St(i))
            If d > dDmax Then
                dDmax = d
                ' iDmaxX records the index of the largest gap, and iLeftOrRight records which
                ' comparison produced it. Both are left for other members to read.
                iDmaxX = i
            End If
        Next i
        ' The flag stays 0 when the largest gap came from the first loop. It becomes 1 only when
        ' the shifted comparison below beats it.
        iLeftOrRight = 0
        ' This compares the sample curve just before step i+1 with the theoretical value at i+1,
        ' which catches the gap on the lower side of each step. Example, N = 4 with theoretical
        ' values 0.3, 0.4, 0.6, 0.9: the first loop peaks at 0.15 (i = 3). Here |0 - 0.3| = 0.3
        ' wins, giving iDmaxX = 0 and iLeftOrRight = 1.
        For i = 0 To N - 1              'Check inverse difference
            d = Abs(Sk(i) - St(i + 1))
            If d > dDmax Then
                dDmax = d
                iDmaxX = i
                iLeftOrRight = 1
            End If
        Next i

        ' The summary block is written before the p-band, so the band text appears under these
        ' lines.
        sDocu = sDocu & "KOLMOGOROV-SMIRNOV NORMALITY TEST (D)" & vbCrLf & vbCrLf
        sDocu = sDocu & "    N = " & N & vbCrLf
        sDocu = sDocu & "    Mean = " & writeDouble(iDeci, dMean(iGr)) & vbCrLf
        sDocu = sDocu & "    SD = " & writeDouble(iDeci, dSampleSD(iGr)) & vbCrLf
        sDocu = sDocu & "    Dmax = " & writeDouble(iDeci, dDmax) & vbCrLf
        sDocu = sDocu & vbCrLf

        sayCriticalOfKSnormality(N, dDmax)     'The p-value

    End Sub

    ''' <summary>
    ''' Chooses three critical D values for N and reports which of four bands Dmax falls in. For N =
    ''' 4 with Dmax = 0.3, the cut points 0.417, 0.381 and 0.352 all exceed 0.3, so the result is "p
    ''' &gt; 0.10" and sayComments(0.11).
    ''' </summary>
    Private Sub sayCriticalOfKSnormality(ByVal N As Integer, ByVal dMax As Double)
        Dim text As String = ""
        Dim dhigh, dMid, dLow As Double
        ' Rows 4 to 30 are used. Columns 1, 2 and 3 are the cut points matched by the text below
        ' to p = 0.01, 0.05 and 0.10. Row 0..3 and column 0 stay zero and are never read.
        Dim dd(30, 3) As Double
        dd(4, 1) = 0.417
        dd(4, 2) = 0.381
        dd(4, 3) = 0.352
        dd(5, 1) = 0.405
        dd(5, 2) = 0.337
        dd(5, 3) = 0.315
        dd(6, 1) = 0.364
        dd(6, 2) = 0.319
        dd(6, 3) = 0.294
        dd(7, 1) = 0.348
        dd(7, 2) = 0.3
        dd(7, 3) = 0.276
        dd(8, 1) = 0.331
        dd(8, 2) = 0.285
        dd(8, 3) = 0.261
        dd(9, 1) = 0.311
        dd(9, 2) = 0.271
        dd(9, 3) = 0.249
        dd(10, 1) = 0.294
        dd(10, 2) = 0.258
        dd(10, 3) = 0.239
        dd(11, 1) = 0.284
        dd(11, 2) = 0.249
        dd(11, 3) = 0.23
        dd(12, 1) = 0.275
        dd(12, 2) = 0.242
        dd(12, 3) = 0.223
        dd(13, 1) = 0.268
        dd(13, 2) = 0.234
        dd(13, 3) = 0.214
        dd(14, 1) = 0.261
        dd(14, 2) = 0.227
        dd(14, 3) = 0.207
        dd(15, 1) = 0.257
        dd(15, 2) = 0.22
        dd(15, 3) = 0.201
        dd(16, 1) = 0.25
        dd(16, 2) = 0.213
        dd(16, 3) = 0.195
        dd(17, 1) = 0.245
        dd(17, 2) = 0.206
        dd(17, 3) = 0.189
        dd(18, 1) = 0.239
        dd(18, 2) = 0.2
        dd(18, 3) = 0.184
        dd(19, 1) = 0.235
        dd(19, 2) = 0.195
        dd(19, 3) = 0.179
        dd(20, 1) = 0.231
        dd(20, 2) = 0.19
        dd(20, 3) = 0.174
        dd(21, 1) = 0.226
        dd(21, 2) = 0.188
        dd(21, 3) = 0.172
        dd(22, 1) = 0.221
        dd(22, 2) = 0.186
        dd(22, 3) = 0.17
        dd(23, 1) = 0.215
        dd(23, 2) = 0.184
        dd(23, 3) = 0.169
        dd(24, 1) = 0.209
        dd(24, 2) = 0.182
        dd(24, 3) = 0.167
        dd(25, 1) = 0.203
        dd(25, 2) = 0.18
        dd(25, 3) = 0.165
        dd(26, 1) = 0.2
        dd(26, 2) = 0.177
        dd(26, 3) = 0.16
        dd(27, 1) = 0.197
        dd(27, 2) = 0.173
        dd(27, 3) = 0.156
        dd(28, 1) = 0.194
        dd(28, 2) = 0.169
        dd(28, 3) = 0.152
        dd(29, 1) = 0.191
        dd(29, 2) = 0.165
        dd(29, 3) = 0.148
        dd(30, 1) = 0.187
        dd(30, 2) = 0.161
        dd(30, 3) = 0.144

        ' With cut points of 1.0, any Dmax no larger than 1, including the 0 produced when N = 0,
        ' falls to "p > 0.10".
        If N < 4 Then
            dhigh = 1.0
            dMid = 1.0
            dLow = 1.0
        ElseIf N > 3 And N < 31 Then
            dhigh = dd(N, 1)
            dMid = dd(N, 2)
            dLow = dd(N, 3)
        Else
            ' Beyond the table, each cut point shrinks as 1 / sqrt(N). At N = 100 they are 0.1031,
            ' 0.0886 and 0.0805. At N = 31 they are about 0.185, 0.159 and 0.145, close to the
            ' row-30 values.
            dhigh = 1.031 / N ^ 0.5
            dMid = 0.886 / N ^ 0.5
            dLow = 0.805 / N ^ 0.5
        End If

        ' All comparisons are strict, so a Dmax exactly equal to a cut point is reported in the
        ' next, larger-p band.
        If dMax > dhigh Then
            text = "    p < 0.01"
        Else
            If dMax > dMid Then
                text = "    0.01 < p < 0.05"
            Else
                If dMax > dLow Then
                    text = "    0.05 < p < 0.10"
                Else
                    text = "    p > 0.10"
                End If
            End If
        End If

        sDocu = sDocu & text & vbCrLf & vbCrLf
        ' This repeats the same three comparisons so that sayComments gets one p that lies inside
        ' the printed band: 0.009, 0.045, 0.09 or 0.11.
        If dMax > dhigh Then
            sayComments(0.009)
        Else
            If dMax > dMid Then
                sayComments(0.045)
            Else
                If dMax > dLow Then
                    sayComments(0.09)
                Else
                    sayComments(0.11)
                End If
            End If
        End If

    End Sub

End Class ' dlgNormalityTest
