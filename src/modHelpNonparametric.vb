''' <summary>
''' Help texts of the Nonparametric and Categorical menus (frmMain.NonparametricAndCategoricalMenus.vb). Each is shown when the
''' Data window is empty, when the Results window starts with "help", or when the data do not
''' fit the test.
''' </summary>
Module modHelpNonparametric

    ''' <summary>
    ''' Builds the help text for the Wald-Wolfowitz runs test and passes it on. Every Sub in this
    ''' module takes the same three steps: fill the local sTmp line by line, append it to sDocu,
    ''' then call writeTheResults. Each line ends with vbCrLf, so the block keeps its line breaks.
    ''' </summary>
    Public Sub howWaldWolfowitzRunsTest2()

        ' sTmp starts empty on every call, so the block is rebuilt from scratch and cannot repeat
        ' text from an earlier call.
        Dim sTmp As String = ""

        ' The blank lines above and below frame the block. Pad any new line with trailing spaces
        ' to the width of its neighbours so the text stays a straight column in a fixed-width
        ' font.
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE WALD-WOLFOWITZ RUNS TEST?                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether two independent samples come from the " & vbCrLf
        sTmp &= " same distribution. The values of both samples are sorted    " & vbCrLf
        sTmp &= " together and the runs of values from the same sample are    " & vbCrLf
        sTmp &= " counted: too few runs mean the samples differ.              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups of data (at least two values each):        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The samples hold 6 and 7 values, 13 in all. Sorted together they read 78F 84M 85F 88M
        ' 89F 90M 91F 92F 94F 96M 97M 98M 99M, which gives 8 runs.
        sTmp &= "    [Female] = { 92 85 89 91 94 78 }                         " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 96 90 99 97 }                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The extra vbCrLf leaves one empty line after the block, which separates it from whatever
        ' is appended to sDocu next.
        sTmp &= vbCrLf

        ' The text is appended with &= rather than assigned, so anything already in sDocu stays in
        ' front of it. Appending before the call puts the help text in sDocu by the time
        ' writeTheResults runs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Mann-Whitney U help text in the same way as the runs test Sub.
    ''' </summary>
    Public Sub howMannWhitneyUTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE MANN-WHITNEY U TEST?                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares the locations (medians) of two independent" & vbCrLf
        sTmp &= " samples. All values are ranked together and U is found from " & vbCrLf
        sTmp &= " the rank sum of each sample. It needs no normal population. " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups of data (at least two values each):        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Ranking the 11 values together gives Female ranks 2, 4, 6, 7 and 8 (sum 27) and Male
        ' ranks 1, 3, 5, 9, 10 and 11 (sum 39). Together they total 11·12/2 = 66. Then U = 27 −
        ' 5·6/2 = 12 for Female and 39 − 6·7/2 = 18 for Male, and 12 + 18 = 5·6.
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 96 90 99 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' Appending before the call puts the text in sDocu when writeTheResults runs, as in every
        ' Sub here.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the two-sample Kolmogorov-Smirnov help text. Its example data are the same as in the
    ''' runs test text.
    ''' </summary>
    Public Sub howKolmogorovSmirnovTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE KOLMOGOROV-SMIRNOV TEST?                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The two-sample test compares the empirical distribution     " & vbCrLf
        sTmp &= " functions of two independent samples. The test statistic D  " & vbCrLf
        sTmp &= " is the largest distance between the two functions.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups of data (at least two values each):        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The empirical functions step by 1/6 for Female and 1/7 for Male. At x = 94 Female
        ' reaches 6/6 while Male is at 3/7, so D = 4/7 ≈ 0.571. No other point gives a larger gap.
        sTmp &= "    [Female] = { 92 85 89 91 94 78 }                         " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 96 90 99 97 }                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The block goes to the end of sDocu, after any text already there.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Fligner-Policello help text. Its example data are the same as in the Mann-Whitney
    ''' text.
    ''' </summary>
    Public Sub howFlignerPolicelloTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE FLIGNER-POLICELLO TEST?                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares the medians of two independent samples    " & vbCrLf
        sTmp &= " whose spreads may differ (robust rank-order test). Each     " & vbCrLf
        sTmp &= " value is placed among the values of the other sample.       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups of data (at least two values each):        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The Female values have 3, 1, 2, 3 and 3 Male values below them (92, 85, 89, 91, 94).
        ' These placements sum to 12, the same as the Female U in the Mann-Whitney text.
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 96 90 99 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for the sign test on paired samples. The two example groups must keep
    ''' the same order so that each position forms one pair.
    ''' </summary>
    Public Sub howSignTestPaired()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE TWO SAMPLE SIGN TEST?                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares two paired samples, e.g. before and after," & vbCrLf
        sTmp &= " by the signs of the differences Group 1 - Group 2. Zero     " & vbCrLf
        sTmp &= " differences are dropped; the count of positive signs follows" & vbCrLf
        sTmp &= " the binomial distribution B(n, 0.5) under Ho.               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values, in pairs:  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The differences Before − After are −3, −4, −1, +1, −6, −6, −4 and −4. None is zero, so n
        ' = 8 with one positive sign, which is compared with B(8, 0.5).
        sTmp &= "    [Before] = { 72 80 65 78 84 70 75 81 }                   " & vbCrLf
        sTmp &= "    [After]  = { 75 84 66 77 90 76 79 85 }                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The block is appended to sDocu and the results are written.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Wilcoxon signed-rank help text. It uses the same paired data as the sign test.
    ''' </summary>
    Public Sub howWilcoxonSignedRankTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE WILCOXON SIGNED-RANK TEST?                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares two paired samples by ranking the absolute" & vbCrLf
        sTmp &= " differences Group 2 - Group 1 and summing the ranks of the  " & vbCrLf
        sTmp &= " positive and the negative differences.                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values, in pairs:  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' After − Before gives 3, 4, 1, −1, 6, 6, 4 and 4. The absolute values have tied ranks:
        ' 1.5 for both 1s, 3 for the 3, 5 for each 4 and 7.5 for both 6s. Only −1 is negative, so
        ' the negative sum is 1.5 and the positive sum is 36 − 1.5 = 34.5.
        sTmp &= "    [Before] = { 72 80 65 78 84 70 75 81 }                   " & vbCrLf
        sTmp &= "    [After]  = { 75 84 66 77 90 76 79 85 }                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' Appending, not replacing, keeps earlier text in sDocu.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Kruskal-Wallis help text for three or more independent groups. The groups may
    ''' differ in size.
    ''' </summary>
    Public Sub howKruskalWallisHTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE KRUSKAL-WALLIS H TEST?                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares the locations of three or more independent" & vbCrLf
        sTmp &= " samples, a rank version of one-way ANOVA. All values are    " & vbCrLf
        sTmp &= " ranked together; H is compared with chi-square (k-1 df).    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data for each sample:                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The three groups hold 5, 4 and 6 values, so N = 15 and the chi-square has 3 − 1 = 2
        ' degrees of freedom. The values 25 and 30 each appear twice, so each pair shares a mean
        ' rank.
        sTmp &= "    [A] = { 27 31 25 30 29 }                                 " & vbCrLf
        sTmp &= "    [B] = { 33 35 30 36 }                                    " & vbCrLf
        sTmp &= "    [C] = { 24 26 22 28 25 23 }                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The text goes to sDocu, then writeTheResults is called.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for Mood's median test. Its example data are the same as in the
    ''' Kruskal-Wallis text.
    ''' </summary>
    Public Sub howMoodsMedianTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE MEDIAN TEST?                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Mood's median test asks whether two or more independent     " & vbCrLf
        sTmp &= " samples have the same median. The values above and not above" & vbCrLf
        sTmp &= " the overall median are counted in each sample, and the table" & vbCrLf
        sTmp &= " of counts is tested with chi-square.                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data for each sample:                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The 15 values sorted give an overall median of 28, the 8th value. Above 28 there are 3
        ' values in A, 4 in B and 0 in C. Not above it there are 2, 0 and 6, which makes a 2 × 3
        ' table for chi-square.
        sTmp &= "    [A] = { 27 31 25 30 29 }                                 " & vbCrLf
        sTmp &= "    [B] = { 33 35 30 36 }                                    " & vbCrLf
        sTmp &= "    [C] = { 24 26 22 28 25 23 }                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Jonckheere-Terpstra help text. Here the order of the data sets carries meaning:
    ''' it is the direction of the trend being tested.
    ''' </summary>
    Public Sub howJonckheereTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE JONCKHEERE-TERPSTRA TEST?                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether the medians of independent samples    " & vbCrLf
        sTmp &= " rise (or fall) in the order the samples are given. Write the" & vbCrLf
        sTmp &= " samples in the order of the trend you expect.               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data for each sample, in order:          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' For each pair of groups in the given order, count the later values above each earlier
        ' value, with a tie counting 0.5. Low–Middle gives 18.5, Low–High 25 and Middle–High 18.5.
        ' So J = 62 out of a possible 65, which points to a rising trend.
        sTmp &= "    [Low]    = { 22 24 25 23 26 }                            " & vbCrLf
        sTmp &= "    [Middle] = { 25 27 29 28 }                               " & vbCrLf
        sTmp &= "    [High]   = { 30 28 33 31 32 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and choose the order of medians. " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The help block is appended to sDocu, then the results are written.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Friedman help text. Here each data set is a subject (a row), not a group. The
    ''' text also mentions the dialog choice that swaps this layout.
    ''' </summary>
    Public Sub howFriedmanTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE FRIEDMAN TEST?                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares three or more treatments given to every   " & vbCrLf
        sTmp &= " subject (a complete block design). Values are ranked within " & vbCrLf
        sTmp &= " each subject, and the rank sums of treatments are tested.   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one data set for each subject; each data set holds the" & vbCrLf
        sTmp &= " values of the treatments in the same order:                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Ranking within each subject gives Subject1 the ranks 2, 4, 3, 1. Across all four
        ' subjects the treatment rank sums are 10, 16, 10 and 4, which total 4·(1+2+3+4) = 40.
        sTmp &= "    [Subject1] = { 7.0 9.9 8.5 5.1 }                         " & vbCrLf
        sTmp &= "    [Subject2] = { 5.3 5.7 4.7 3.5 }                         " & vbCrLf
        sTmp &= "    [Subject3] = { 4.9 7.6 5.5 2.8 }                         " & vbCrLf
        sTmp &= "    [Subject4] = { 8.8 8.9 8.1 3.3 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again. If each data set holds one      " & vbCrLf
        sTmp &= " treatment instead, choose so in the dialog.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Quade help text. It uses the same one-row-per-subject layout as the Friedman
    ''' text.
    ''' </summary>
    Public Sub howQuadeTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE QUADE TEST?                                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Like the Friedman test, the Quade test compares treatments  " & vbCrLf
        sTmp &= " in a complete block design, but it weights each subject     " & vbCrLf
        sTmp &= " (block) by the rank of its range.                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one data set for each subject; each data set holds the" & vbCrLf
        sTmp &= " values of the treatments in the same order:                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The subject ranges are 7, 3, 17, 30 and 10. Ranking them gives the weights 2, 1, 4, 5
        ' and 3, so Subject4, with the widest range, counts most.
        sTmp &= "    [Subject1] = { 31 27 24 }                                " & vbCrLf
        sTmp &= "    [Subject2] = { 31 28 31 }                                " & vbCrLf
        sTmp &= "    [Subject3] = { 45 29 46 }                                " & vbCrLf
        sTmp &= "    [Subject4] = { 21 18 48 }                                " & vbCrLf
        sTmp &= "    [Subject5] = { 42 36 46 }                                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again. If each data set holds one      " & vbCrLf
        sTmp &= " treatment instead, choose so in the dialog.                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The text goes to the end of sDocu before writeTheResults runs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for Page's L trend test. The treatments within each subject must be
    ''' written in the order of the expected rise.
    ''' </summary>
    Public Sub howPageTrendTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE PAGE'S L TREND TEST?                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether the treatments of a complete block    " & vbCrLf
        sTmp &= " design rise in the order they are given. Values are ranked  " & vbCrLf
        sTmp &= " within each subject, and L = sum of j * (rank sum of j).    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one data set for each subject, with the treatments in " & vbCrLf
        sTmp &= " the order of the trend you expect:                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The within-subject ranks are 1 2 3 4, 1 3 2 4, 1 2 4 3 and 1 2 3 4. This gives rank sums
        ' of 4, 9, 12 and 15, so L = 1·4 + 2·9 + 3·12 + 4·15 = 118.
        sTmp &= "    [Subject1] = { 2.1 2.9 3.5 4.2 }                         " & vbCrLf
        sTmp &= "    [Subject2] = { 1.8 2.6 2.4 3.9 }                         " & vbCrLf
        sTmp &= "    [Subject3] = { 2.5 2.7 3.8 3.6 }                         " & vbCrLf
        sTmp &= "    [Subject4] = { 1.9 3.1 3.3 4.0 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Skillings-Mack help text. A single dot in the data marks a missing value.
    ''' </summary>
    Public Sub howSkillingsMackTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SKILLINGS-MACK TEST?                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares treatments in a block design where some   " & vbCrLf
        sTmp &= " values are missing. Values are ranked within each block;    " & vbCrLf
        sTmp &= " a missing value gets the mean rank (Si + 1) / 2 of a block. " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one data set for each block; write a missing value as " & vbCrLf
        sTmp &= " a single dot. Every block needs at least two values:        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Block2 and Block4 each have three values, so Si = 3 and each missing cell gets the rank
        ' (3 + 1) / 2 = 2. A full block of four would use 2.5 instead.
        sTmp &= "    [Block1] = { 3.2 4.1 3.8 4.3 }                           " & vbCrLf
        sTmp &= "    [Block2] = { 3.1 3.9 3.4  .  }                           " & vbCrLf
        sTmp &= "    [Block3] = { 4.3 4.7 4.5 4.6 }                           " & vbCrLf
        sTmp &= "    [Block4] = { 3.5 4.2  .  4.6 }                           " & vbCrLf
        sTmp &= "    [Block5] = { 3.6 4.6 4.2 4.8 }                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The help block is appended, then the results are written.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Durbin help text for balanced incomplete blocks. A dot marks a treatment that is
    ''' absent from a block.
    ''' </summary>
    Public Sub howDurbinTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE DURBIN TEST?                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares treatments in a balanced incomplete block " & vbCrLf
        sTmp &= " design: every block holds the same number of treatments (k) " & vbCrLf
        sTmp &= " and every treatment appears the same number of times (r).   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one data set for each block, with one place for every " & vbCrLf
        sTmp &= " treatment; write a treatment not in the block as a dot:     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Each of the 4 blocks holds k = 3 treatments, and each of the 4 treatments appears in r =
        ' 3 blocks. That fits the balance rule, since 4 · 3 = 4 · 3 observations.
        sTmp &= "    [Block1] = { 3 5 2 . }                                   " & vbCrLf
        sTmp &= "    [Block2] = { 4 6 . 1 }                                   " & vbCrLf
        sTmp &= "    [Block3] = { 7 . 8 3 }                                   " & vbCrLf
        sTmp &= "    [Block4] = { . 9 6 4 }                                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Siegel-Tukey help text for comparing spread rather than location.
    ''' </summary>
    Public Sub howSiegelTukeyTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SIEGEL-TUKEY TEST?                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether two independent samples differ in     " & vbCrLf
        sTmp &= " spread (variability). Values are ranked from both ends      " & vbCrLf
        sTmp &= " toward the middle, and the rank sums are compared as in the " & vbCrLf
        sTmp &= " Mann-Whitney U test.                                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups of data (at least two values each):        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Group A holds the three smallest and the two largest of the 12 values, while B sits in
        ' the middle. Ranking from both ends therefore gives A most of the low ranks.
        sTmp &= "    [A] = { 10 16 18 25 30 12 }                              " & vbCrLf
        sTmp &= "    [B] = { 19 20 21 18 22 17 }                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The text is appended to sDocu and writeTheResults is called.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for Levene's test. Its example reuses the Siegel-Tukey groups and adds
    ''' a third.
    ''' </summary>
    Public Sub howVarianceLeveneTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE LEVENE'S TEST FOR VARIANCE?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether two or more samples have equal        " & vbCrLf
        sTmp &= " variances. A one-way ANOVA is run on the absolute deviations" & vbCrLf
        sTmp &= " of the values from their group mean (or median).            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one group of data for each sample:                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The group means are 18.5, 19.5 and 19. The mean absolute deviation is 6 for A and 1.5
        ' for B, and the ANOVA compares values like these.
        sTmp &= "    [A] = { 10 16 18 25 30 12 }                              " & vbCrLf
        sTmp &= "    [B] = { 19 20 21 18 22 17 }                              " & vbCrLf
        sTmp &= "    [C] = { 14 23 19 28 11 }                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Spearman help text. The two data sets are paired by position, so they must be the
    ''' same length.
    ''' </summary>
    Public Sub howSpearmanTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SPEARMAN RANK CORRELATION TEST?              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test measures how well the relation of two paired       " & vbCrLf
        sTmp &= " variables fits a monotone line. Each variable is ranked and " & vbCrLf
        sTmp &= " the correlation of the ranks (rs) is tested.                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input two groups with the same number of values, in pairs:  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The Math ranks are 5 3 6 1 4 7 2 and the Science ranks are 5 3 7 1 2 6 4. The squared
        ' rank differences sum to 10, so rs = 1 − 6·10 / (7·48) ≈ 0.821.
        sTmp &= "    [Math]    = { 86 72 90 65 78 94 70 }                     " & vbCrLf
        sTmp &= "    [Science] = { 80 75 92 60 74 88 79 }                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The block goes to sDocu, then the results are written.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for Kendall's W. Each data set is one rater, and positions within it
    ''' are the subjects.
    ''' </summary>
    Public Sub howKendallCoefficient()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE KENDALL COEFFICIENT W?                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Kendall's coefficient of concordance W measures how well    " & vbCrLf
        sTmp &= " several raters agree when they rank the same subjects.      " & vbCrLf
        sTmp &= " W is 1 for full agreement and 0 for none.                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input one data set for each rater; each data set gives the  " & vbCrLf
        sTmp &= " ranks (or scores) of the subjects in the same order:        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The subject rank sums across the three raters are 4, 6, 8, 13 and 14, with a mean of 9.
        ' Their squared deviations give S = 76, so W = 12·76 / (3²·(5³ − 5)) ≈ 0.844.
        sTmp &= "    [Rater1] = { 1 2 3 4 5 }                                 " & vbCrLf
        sTmp &= "    [Rater2] = { 2 1 3 5 4 }                                 " & vbCrLf
        sTmp &= "    [Rater3] = { 1 3 2 4 5 }                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for counting nominal data. Unlike the tests above, it tells the user to
    ''' choose the menu again with no dialog step.
    ''' </summary>
    Public Sub howCategoryCount()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE COUNT NOMINAL DATA?                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Nominal data are names (words or codes). This counts how    " & vbCrLf
        sTmp &= " often each name appears in each data set, with its ratio.   " & vbCrLf
        sTmp &= " For two or more data sets of the same size, the names are   " & vbCrLf
        sTmp &= " also cross-tabulated pair by pair.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input the data within curly brackets:                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Color counts red 3, blue 2 and green 1 of 6, so red's ratio is 0.5. Both sets hold 6
        ' values, which meets the same-size condition for a cross-table of Color by Size.
        sTmp &= "    [Color] = { red blue red green blue red }                " & vbCrLf
        sTmp &= "    [Size]  = { S M S L M M }                                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again.                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The help block is appended, then the results are written.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for the one-sample proportion test on nominal data.
    ''' </summary>
    Public Sub howOneSampleProportionTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE ONE SAMPLE PROPORTION TEST?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares the proportion of one category in a sample" & vbCrLf
        sTmp &= " with a hypothesized proportion, by the normal approximation " & vbCrLf
        sTmp &= " and the exact binomial distribution.                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input the nominal data of one sample:                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The example has 6 yes out of 10 answers, an observed proportion of 0.6. The dialog then
        ' compares this with the hypothesized value.
        sTmp &= "    [Answer] = { yes no yes yes no yes no yes yes no }       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again, pick the category and type the  " & vbCrLf
        sTmp &= " hypothesized proportion in the dialog.                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for the two-sample proportion test. The two samples may differ in size.
    ''' </summary>
    Public Sub howTwoSampleProportionTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE TWO SAMPLE PROPORTION TEST?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test compares the proportions of one category in two    " & vbCrLf
        sTmp &= " independent samples (z test with pooled proportion).        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input the nominal data of two samples:                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Male has 5 yes out of 8 and Female has 3 out of 10. The pooled proportion is therefore
        ' (5 + 3) / 18 ≈ 0.444.
        sTmp &= "    [Male]   = { yes no yes yes no yes no yes }              " & vbCrLf
        sTmp &= "    [Female] = { no no yes no yes no no yes no no }          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and pick the category in the     " & vbCrLf
        sTmp &= " dialog.                                                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The text goes to the end of sDocu before writeTheResults runs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for the chi-square goodness-of-fit test. It asks for two rows with
    ''' equal sums.
    ''' </summary>
    Public Sub howChi2GoodnessOfFitTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE CHI-SQUARE GOODNESS-OF-FIT TEST?             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether observed frequencies fit expected     " & vbCrLf
        sTmp &= " ones. Input two rows of the same length with equal sums:    " & vbCrLf
        sTmp &= " the observed frequencies and the expected frequencies:      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Both rows sum to 100. Chi-square = (49 + 9 + 25 + 225) / 25 = 12.32 with 4 − 1 = 3
        ' degrees of freedom.
        sTmp &= "    [Observed] = { 18 22 20 40 }                             " & vbCrLf
        sTmp &= "    [Expected] = { 25 25 25 25 }                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and tell the dialog which row    " & vbCrLf
        sTmp &= " holds the observed frequencies.                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The same append-then-write step as the other Subs.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the help text for the chi-square independence test. Each data set is one row of the
    ''' table.
    ''' </summary>
    Public Sub howChi2IndependenceTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE CHI-SQUARE INDEPENDENCE TEST?                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether the row and the column variables of a " & vbCrLf
        sTmp &= " contingency table are independent. Input each row of the    " & vbCrLf
        sTmp &= " table of counts as a data set of the same length:           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The row sums are 65 and 75, the column sums 45, 50 and 45, and the total 140. The
        ' expected Male count in column 1 is 65·45/140 ≈ 20.9, and the table has (2 − 1)(3 − 1) =
        ' 2 degrees of freedom.
        sTmp &= "    [Male]   = { 20 30 15 }                                  " & vbCrLf
        sTmp &= "    [Female] = { 25 20 30 }                                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' The help block is appended, then the results are written.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Fisher exact test help text. It lists the table shapes that the text says are
    ''' accepted.
    ''' </summary>
    Public Sub howFisherExactTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE FISHER EXACT TEST?                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The test asks whether the rows and columns of a small table " & vbCrLf
        sTmp &= " of counts are independent, using exact probabilities. Counts" & vbCrLf
        sTmp &= " must be whole numbers of zero or more. Tables of 2 x 2 to   " & vbCrLf
        sTmp &= " 2 x 5, 3 x 2 to 5 x 2 and 3 x 3 are accepted.               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Input each row of the table as a data set:                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' This 2 × 2 example has row sums 10 and 6, column sums 9 and 7, and a total of 16.
        sTmp &= "    [Treated] = { 8 2 }                                      " & vbCrLf
        sTmp &= "    [Control] = { 1 5 }                                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Then choose the menu again and fill in the dialog.          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf

        ' As in every Sub here, the block is added after any text already in sDocu, then
        ' writeTheResults is called.
        sDocu &= sTmp
        writeTheResults()

    End Sub

End Module
