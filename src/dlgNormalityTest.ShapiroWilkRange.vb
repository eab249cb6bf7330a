' Turns a Shapiro-Wilk W statistic and sample size into a p-value range and appends it as one text
' line to sDocu, which it only extends and never clears. For N from 3 to 50 it compares W against
' per-N critical values; for larger N it uses log-linear thresholds; for smaller N it appends a
' notice instead.
Partial Public Class dlgNormalityTest
    Inherits System.Windows.Forms.Form

    Private Sub findPRange(ByVal N As Integer, ByVal dW As Double)
        ' Each array holds 51 entries indexed directly by N, so entries 0 to 2 are never read
        ' because N < 3 is handled first.
        Dim one(), two(), five(), ten(), fifty(), ninety() As Double

        one = New Double() {1, 1, 1, 0.753, 0.687, 0.686, 0.713, 0.73, 0.749, 0.764, 0.781, 0.792, 0.805, 0.814, 0.825, 0.835, 0.844, 0.851, 0.858, 0.863, 0.868, 0.873, 0.878, 0.881, 0.884, 0.888, 0.891, 0.894, 0.896, 0.898, 0.9, 0.902, 0.904, 0.906, 0.908, 0.91, 0.912, 0.914, 0.916, 0.917, 0.919, 0.92, 0.922, 0.923, 0.924, 0.926, 0.927, 0.928, 0.929, 0.929, 0.93}
        two = New Double() {1, 1, 1, 0.756, 0.707, 0.715, 0.743, 0.76, 0.778, 0.791, 0.806, 0.817, 0.828, 0.837, 0.846, 0.855, 0.863, 0.869, 0.874, 0.879, 0.884, 0.888, 0.892, 0.895, 0.898, 0.901, 0.904, 0.906, 0.908, 0.91, 0.912, 0.914, 0.915, 0.917, 0.919, 0.92, 0.922, 0.924, 0.925, 0.927, 0.928, 0.929, 0.93, 0.932, 0.933, 0.934, 0.935, 0.936, 0.937, 0.937, 0.938}
        five = New Double() {1, 1, 1, 0.767, 0.748, 0.762, 0.788, 0.803, 0.818, 0.829, 0.842, 0.85, 0.859, 0.866, 0.874, 0.881, 0.887, 0.892, 0.897, 0.901, 0.905, 0.908, 0.911, 0.914, 0.916, 0.918, 0.92, 0.923, 0.924, 0.926, 0.927, 0.929, 0.93, 0.931, 0.933, 0.934, 0.935, 0.936, 0.938, 0.939, 0.94, 0.941, 0.942, 0.943, 0.944, 0.945, 0.945, 0.946, 0.947, 0.947, 0.947}
        ten = New Double() {1, 1, 1, 0.789, 0.792, 0.806, 0.826, 0.838, 0.851, 0.859, 0.869, 0.876, 0.883, 0.889, 0.895, 0.9, 0.906, 0.91, 0.914, 0.917, 0.92, 0.923, 0.926, 0.928, 0.93, 0.931, 0.933, 0.935, 0.936, 0.937, 0.939, 0.94, 0.941, 0.942, 0.943, 0.944, 0.945, 0.946, 0.947, 0.948, 0.949, 0.95, 0.951, 0.951, 0.952, 0.953, 0.953, 0.954, 0.954, 0.955, 0.955}
        fifty = New Double() {1, 1, 1, 0.959, 0.935, 0.927, 0.927, 0.928, 0.932, 0.935, 0.938, 0.94, 0.943, 0.945, 0.947, 0.95, 0.952, 0.954, 0.956, 0.957, 0.959, 0.96, 0.961, 0.962, 0.963, 0.964, 0.965, 0.965, 0.966, 0.966, 0.967, 0.967, 0.968, 0.968, 0.969, 0.969, 0.97, 0.97, 0.971, 0.971, 0.972, 0.972, 0.972, 0.973, 0.973, 0.973, 0.974, 0.974, 0.974, 0.974, 0.974}
        ninety = New Double() {1, 1, 1, 0.998, 0.987, 0.979, 0.974, 0.972, 0.972, 0.972, 0.972, 0.973, 0.973, 0.974, 0.975, 0.975, 0.976, 0.977, 0.978, 0.978, 0.979, 0.98, 0.98, 0.981, 0.981, 0.981, 0.982, 0.982, 0.982, 0.982, 0.983, 0.983, 0.983, 0.983, 0.983, 0.984, 0.984, 0.984, 0.984, 0.984, 0.985, 0.985, 0.985, 0.986, 0.985, 0.985, 0.985, 0.985, 0.985, 0.985, 0.985}

        ' Checked first so the table lookups below never see an index under 3; N above 50 would
        ' overrun the arrays, hence the separate branch.
        If N < 3 Then
            sDocu = sDocu & "    (p-value is available only when N > 2. Your N is " & CStr(N) & ".)"
        ElseIf N > 50 Then
            ' Each threshold grows with ln N; this branch reports only three cut-offs, so its
            ' middle band 0.02 to 0.10 is coarser than the table bands.
            If (dW < 0.5587302 + 0.09881072 * Math.Log(N)) Then
                sDocu = sDocu & "    p < 0.01"
            ElseIf (dW < 0.6095232 + 0.08746211 * Math.Log(N)) Then
                sDocu = sDocu & "    0.01 < p < 0.02"
            ElseIf (dW < 0.6815476 + 0.07099547 * Math.Log(N)) Then
                sDocu = sDocu & "    0.02 < p < 0.10"
            Else
                sDocu = sDocu & "    p > 0.10"
            End If
            sDocu = sDocu & "    (approximated from the Shapiro-Wilk Table)"
        Else
            ' Bands are tried from the smallest critical value upward with strict comparisons, so
            ' a W exactly equal to a value falls into the next band. Example N = 10, dW = 0.85:
            ' 0.781, 0.806 and 0.842 are passed, 0.869 is not, giving "0.05 < p < 0.10".
            If (dW < one(N)) Then
                sDocu = sDocu & "    p < 0.01"
            ElseIf (dW < two(N)) Then
                sDocu = sDocu & "    0.01 < p < 0.02"
            ElseIf (dW < five(N)) Then
                sDocu = sDocu & "    0.02 < p < 0.05"
            ElseIf (dW < ten(N)) Then
                sDocu = sDocu & "    0.05 < p < 0.10"
            ElseIf (dW < fifty(N)) Then
                sDocu = sDocu & "    0.10 < p < 0.50"
            ElseIf (dW < ninety(N)) Then
                sDocu = sDocu & "    0.50 < p < 0.90"
            Else
                sDocu = sDocu & "    p > 0.90"
            End If
            sDocu = sDocu & "  (using Shapiro-Wilk Table)"
        End If

        ' Every branch ends here, so each call appends exactly one finished line.
        sDocu = sDocu & vbCrLf
    End Sub

End Class
