''' <summary>
''' Help texts of the ANOVA, t-test, ANCOVA, covariance, categorical, multivariate and study menus
''' (frmMain.RemainingMenus.vb, frmMain.ManovaAndGTestMenus.vb, dlgANCOVA.vb) and of Help > Which Test?.
''' </summary>
Module modHelpAnova

    ''' <summary>
    ''' Builds the help text for the independent two-sample t-test in a local string, appends it to
    ''' the shared sDocu text and then calls writeTheResults. Every other help sub here follows the
    ''' same three steps except whichTest. sTmp starts empty on each call, but sDocu is only ever
    ''' appended to. So calling two help subs in a row leaves both blocks in sDocu, one after the
    ''' other.
    ''' </summary>
    Public Sub howTwoGroupTTest()

        ' The block is built in a local string first, so sDocu receives the whole help text in a
        ' single append instead of one line at a time.
        Dim sTmp As String = ""

        ' Each help line is padded with spaces to the width of this blank line and ends with
        ' vbCrLf, so the block keeps its columns when shown in a fixed-width font. The blank first
        ' and last lines set this block apart from text already in sDocu or appended later.
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE t-TEST (INDEPENDENT SAMPLES)?                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The t-test compares the means of two independent samples.   " & vbCrLf
        sTmp &= " Put each sample in its own group; the groups may have       " & vbCrLf
        sTmp &= " different numbers of data. In the dialog choose the two     " & vbCrLf
        sTmp &= " groups, the alternative hypothesis, the significance level  " & vbCrLf
        sTmp &= " and whether the variances are taken as equal.               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The example groups differ in size (6 and 5 values), as the text above allows. The sample
        ' means are 539/6 ≈ 89.83 for Female and 452/5 = 90.4 for Male.
        sTmp &= "    [Female] = { 92 85 89 91 94 88 }                         " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Parametric - Test for Two Population Means -          " & vbCrLf
        sTmp &= "       t-Test (Independent Samples)                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Appending rather than assigning keeps whatever sDocu already held. sDocu is extended
        ' before writeTheResults is called, so that call sees the new block if it reads sDocu.
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the paired t-test, built, appended and written the same way as howTwoGroupTTest.
    ''' The text stresses equal length and the same subject order because the values are matched by
    ''' position.
    ''' </summary>
    Public Sub howPairedTTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE PAIRED t-TEST?                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The paired t-test compares two measurements taken on the    " & vbCrLf
        sTmp &= " same subjects, e.g. before and after a treatment. It tests  " & vbCrLf
        sTmp &= " the mean of the differences. Put the two measurements in    " & vbCrLf
        sTmp &= " two groups of the same length, in the same subject order.   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Worked example: the Before minus After differences are 2, 4, -1, 5, 5 and 4, which sum
        ' to 19. So the mean difference the test works on is 19/6 ≈ 3.17. Both groups have six
        ' values, as the equal-length rule requires.
        sTmp &= "    [Before] = { 72 80 68 75 90 84 }                         " & vbCrLf
        sTmp &= "    [After]  = { 70 76 69 70 85 80 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Parametric - Test for Two Population Means -          " & vbCrLf
        sTmp &= "       Paired t-Test                                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the one-way ANOVA, with the same build, append and write sequence as the t-test
    ''' subs. The text says group lengths may differ, and the example below shows this.
    ''' </summary>
    Public Sub howOneWayANOVA()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE ONE-WAY ANOVA?                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " One-way analysis of variance tests whether the means of two " & vbCrLf
        sTmp &= " or more groups are equal. Put each group (level of the      " & vbCrLf
        sTmp &= " factor) in its own braces; the groups may differ in length. " & vbCrLf
        sTmp &= " The dialog gives the ANOVA table and, if wanted, multiple   " & vbCrLf
        sTmp &= " comparisons between the groups.                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Group sizes 5, 4 and 6 show unequal lengths. The means are 120/5 = 24, 116/4 = 29 and
        ' 135/6 = 22.5. With 15 values in 3 groups, the ANOVA has 2 and 12 degrees of freedom.
        sTmp &= "    [A] = { 23 25 21 27 24 }                                 " & vbCrLf
        sTmp &= "    [B] = { 30 28 31 27 }                                    " & vbCrLf
        sTmp &= "    [C] = { 22 20 25 23 21 24 }                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Parametric - Analysis of Variance - One-Way ANOVA     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the two-way ANOVA without replication. A group is a row and the position inside the
    ''' braces is the column, so the n-th values of all groups line up as one level of the second
    ''' factor.
    ''' </summary>
    Public Sub howTwoWayANOVA()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE TWO-WAY ANOVA (NO REPLICATION)?              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two-way ANOVA without replication tests the effects of two  " & vbCrLf
        sTmp &= " factors when each cell has one value. Each group is a row   " & vbCrLf
        sTmp &= " (a level of factor A); the n-th values of all groups form   " & vbCrLf
        sTmp &= " the columns (levels of factor B). All groups must have the  " & vbCrLf
        sTmp &= " same number of data.                                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three rows of four values give a 3 x 4 layout with one value per cell. The factor
        ' degrees of freedom are 2 and 3, and the error has 2 x 3 = 6. A fifth value in only one
        ' store would break the equal-length rule the text states.
        sTmp &= "    [Store1] = { 12 15 11 14 }                               " & vbCrLf
        sTmp &= "    [Store2] = { 10 13 10 12 }                               " & vbCrLf
        sTmp &= "    [Store3] = { 15 18 14 16 }                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Parametric - Analysis of Variance -                   " & vbCrLf
        sTmp &= "       Two-Way ANOVA (no replication)                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the two-way ANOVA with replication. Here each data set's name has two bracketed
    ''' parts instead of one, and the order of the parts decides which factor is A and which is B.
    ''' </summary>
    Public Sub howTwoWayANOVArepeated()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE TWO-WAY ANOVA (WITH REPLICATION)?            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two-way ANOVA with replication tests the effects of two     " & vbCrLf
        sTmp &= " factors and their interaction when each cell has several    " & vbCrLf
        sTmp &= " values. Name each cell by two group names: the first for    " & vbCrLf
        sTmp &= " factor A, the second for factor B.                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Each of the 2 x 2 cells has four values. The cell means are 85 and 89.25 for Female and
        ' 89 and 82.25 for Male. Math is higher for Male but Language is higher for Female, and
        ' this crossing is what the interaction term measures.
        sTmp &= "    [Female][Math]     = { 90 88 78 84 }                     " & vbCrLf
        sTmp &= "    [Female][Language] = { 88 86 91 92 }                     " & vbCrLf
        sTmp &= "    [Male][Math]       = { 90 92 86 88 }                     " & vbCrLf
        sTmp &= "    [Male][Language]   = { 84 84 82 79 }                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Parametric - Analysis of Variance -                   " & vbCrLf
        sTmp &= "       Two-Way ANOVA (with replication)                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the one-way ANCOVA. Each data set is named by group and then by variable, and the
    ''' text asks for exactly two variable names, one of which is picked as the covariate in the
    ''' dialog.
    ''' </summary>
    Public Sub howOneWayANCOVA()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE ONE-WAY ANCOVA?                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " One-way analysis of covariance compares the group means of a" & vbCrLf
        sTmp &= " dependent variable Y after adjusting for a covariate X. Name" & vbCrLf
        sTmp &= " each data set by the group and by the variable; the second  " & vbCrLf
        sTmp &= " name must have exactly two categories (Y and X). In the     " & vbCrLf
        sTmp &= " dialog choose which one is the covariate.                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Within each group, Salary and Years have the same length (5, 7 and 5 values), because
        ' each Y is paired with the X at the same position. The lengths may differ from group to
        ' group. The second name takes only the two values Salary and Years, matching the
        ' two-category rule above.
        sTmp &= "    [Science][Salary]    = { 35 47 65 51 45 }                " & vbCrLf
        sTmp &= "    [Science][Years]     = {  2  7 22 14  4 }                " & vbCrLf
        sTmp &= "    [Humanities][Salary] = { 68 54 38 59 47 36 32 }          " & vbCrLf
        sTmp &= "    [Humanities][Years]  = { 28 17  6 19 10  5  4 }          " & vbCrLf
        sTmp &= "    [Business][Salary]   = { 46 39 47 63 68 }                " & vbCrLf
        sTmp &= "    [Business][Years]    = {  5  1  7 18 22 }                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Parametric - Analysis of Covariance - One-Way ANCOVA  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the descriptive Table, which lists the statistics of all groups side by side. The
    ''' text sets a minimum of two values per group.
    ''' </summary>
    Public Sub howTable()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE DESCRIPTIVE TABLE?                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Table lists the descriptive statistics of every group side  " & vbCrLf
        sTmp &= " by side: size, sum, mean, median, quartiles, minimum,       " & vbCrLf
        sTmp &= " maximum, variance, standard deviation, standard error,      " & vbCrLf
        sTmp &= " skewness and kurtosis. Each group needs two or more data.   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Group sizes 5 and 6 meet the two-or-more rule stated above and show that the groups need
        ' not be equal in length.
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 86 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Descriptive - Table                                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the covariance. The text says the order of the two groups decides which one is X
    ''' and which one is Y.
    ''' </summary>
    Public Sub howCovariance()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE COVARIANCE?                                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Covariance measures how two variables vary together. Put    " & vbCrLf
        sTmp &= " the paired values of X and Y in two groups of the same      " & vbCrLf
        sTmp &= " length; the first group is X, the second Y. The sample and  " & vbCrLf
        sTmp &= " population covariances and the correlation are shown.       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Worked example: the means are 6 and 3, and the products of the deviations sum to 8 + 0 +
        ' 0 + 4 + 4 = 16. So the sample covariance is 16/4 = 4 and the population covariance is
        ' 16/5 = 3.2. The sums of squared deviations are 40 and 10, so the correlation is 16/√400
        ' = 0.8.
        sTmp &= "    [X] = { 2 4 6 8 10 }                                     " & vbCrLf
        sTmp &= "    [Y] = { 1 3 2 5 4 }                                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Descriptive - Covariance                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the covariance matrix, which needs all variables to have one value per subject in
    ''' the same order.
    ''' </summary>
    Public Sub howCovMatrix()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE COVARIANCE MATRIX?                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The covariance matrix shows the covariance of every pair of " & vbCrLf
        sTmp &= " variables. Put each variable in its own group; all groups   " & vbCrLf
        sTmp &= " must have the same number of data (one value per subject,   " & vbCrLf
        sTmp &= " in the same order).                                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three variables of five subjects each give a 3 x 3 matrix. The variances lie on the
        ' diagonal, and each covariance appears twice, once above the diagonal and once below it.
        sTmp &= "    [Height] = { 150 160 170 175 180 }                       " & vbCrLf
        sTmp &= "    [Weight] = {  50  58  66  70  78 }                       " & vbCrLf
        sTmp &= "    [Age]    = {  20  25  31  30  38 }                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Descriptive - Covariance Matrix                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the McNemar test. The text fixes how two groups of two counts map onto the rows and
    ''' columns of the 2 x 2 table.
    ''' </summary>
    Public Sub howMcNemarTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE McNEMAR TEST?                                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The McNemar test checks whether a yes/no answer changes     " & vbCrLf
        sTmp &= " between two paired observations, e.g. before and after. Put " & vbCrLf
        sTmp &= " the 2 x 2 table of counts in two groups of two counts: the  " & vbCrLf
        sTmp &= " first group is Case1 +, the second Case1 -; the first       " & vbCrLf
        sTmp &= " column is Case2 +, the second Case2 -. The test uses the    " & vbCrLf
        sTmp &= " two discordant cells.                                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Read as a 2 x 2 table, the discordant cells are 10 (Case1 +, Case2 -) and 4 (Case1 -,
        ' Case2 +). The uncorrected McNemar statistic (b − c)² / (b + c) on these cells is 36/14 ≈
        ' 2.57. The concordant counts 20 and 30 do not enter it.
        sTmp &= "    [Yes] = { 20 10 }                                        " & vbCrLf
        sTmp &= "    [No]  = {  4 30 }                                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Categorical - McNemar Test                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the Cochran Q test. The text gives the threshold for reading values as 0 or 1 and
    ''' notes that rows may be turned into treatments in the dialog.
    ''' </summary>
    Public Sub howCochranQTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE COCHRAN Q TEST?                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The Cochran Q test checks whether several treatments have   " & vbCrLf
        sTmp &= " the same rate of success when every subject gets every      " & vbCrLf
        sTmp &= " treatment. Give one group per subject with one result per   " & vbCrLf
        sTmp &= " treatment, 1 for success and 0 for failure (values below    " & vbCrLf
        sTmp &= " 0.5 count as 0). All groups must have the same length. In   " & vbCrLf
        sTmp &= " the dialog you may say the groups are treatments instead.   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Five subjects by three treatments: the treatment totals are 3, 5 and 1, and the subject
        ' totals are 2, 3, 1, 1 and 2 (N = 9). So Q = 2 × (3 × 35 − 81) / (3 × 9 − 19) = 48/8 = 6,
        ' with 2 degrees of freedom.
        sTmp &= "    [Subject1] = { 1 1 0 }                                   " & vbCrLf
        sTmp &= "    [Subject2] = { 1 1 1 }                                   " & vbCrLf
        sTmp &= "    [Subject3] = { 0 1 0 }                                   " & vbCrLf
        sTmp &= "    [Subject4] = { 0 1 0 }                                   " & vbCrLf
        sTmp &= "    [Subject5] = { 1 1 0 }                                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Categorical - Cochran Q Test                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the Measure of Association, where groups are rows of a contingency table and the
    ''' positions inside the braces are its columns.
    ''' </summary>
    Public Sub howContingencyCoefficient()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE MEASURE OF ASSOCIATION?                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Measure of Association shows how strongly two categorical   " & vbCrLf
        sTmp &= " variables are related in a contingency table: the           " & vbCrLf
        sTmp &= " chi-square, Phi, the contingency coefficient C and Cramer's " & vbCrLf
        sTmp &= " V. Each group is a row of counts; all rows must have the    " & vbCrLf
        sTmp &= " same number of counts (the columns).                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The row totals are 60 and 60, and the column totals are 45, 35 and 40 out of N = 120. So
        ' the expected count for Male in the first column is 60 × 45 / 120 = 22.5. The chi-square
        ' comes to about 11.43, Phi and Cramer's V to about 0.309 (they are equal for a table with
        ' two rows), and C to about 0.295.
        sTmp &= "    [Male]   = { 30 10 20 }                                  " & vbCrLf
        sTmp &= "    [Female] = { 15 25 20 }                                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Categorical - Measure of Association                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the chi-square homogeneity test. It uses the same row-by-column layout as the other
    ''' contingency helps, but each row is a separate sample.
    ''' </summary>
    Public Sub howChiHomogeneityTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE CHI-SQUARE HOMOGENEITY TEST?                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The chi-square homogeneity test checks whether two or more  " & vbCrLf
        sTmp &= " populations have the same distribution over categories.     " & vbCrLf
        sTmp &= " Each group holds the counts of one sample in each category; " & vbCrLf
        sTmp &= " all groups must have the same number of counts.             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Each city has 100 counts, so the expected counts are the column totals divided by 3:
        ' 100/3, 110/3 and 30. The third category, with 30 in every city, adds nothing to the
        ' chi-square.
        sTmp &= "    [CityA] = { 40 30 30 }                                   " & vbCrLf
        sTmp &= "    [CityB] = { 25 45 30 }                                   " & vbCrLf
        sTmp &= "    [CityC] = { 35 35 30 }                                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Categorical - Chi-Square Homogeneity Test             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the binary logistic regression. The text states the model, the two-group layout,
    ''' and that Y may only be 0 or 1.
    ''' </summary>
    Public Sub howSimpleLogisticRegression()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE BINARY LOGISTIC REGRESSION?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Binary logistic regression models the probability of a      " & vbCrLf
        sTmp &= " yes/no outcome Y from a variable X: P = 1/(1+e^-(A+BX)).    " & vbCrLf
        sTmp &= " Put X in the first group and Y, only 0 or 1, in the second  " & vbCrLf
        sTmp &= " group of the same length. The odds are counted for each     " & vbCrLf
        sTmp &= " value of X, so X should repeat.                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Each dose appears four times, so the observed share of Alive per dose is 1/4, 2/4, 3/4
        ' and 4/4. The odds at doses 1 to 3 are therefore 1/3, 1 and 3. Both groups hold 16
        ' values, matching the same-length rule.
        sTmp &= "    [Dose]  = { 1 1 1 1 2 2 2 2 3 3 3 3 4 4 4 4 }            " & vbCrLf
        sTmp &= "    [Alive] = { 0 0 0 1 0 0 1 1 0 1 1 1 1 1 1 1 }            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Categorical - Binary Logistic Regression              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the G-test of independence. It uses the same row layout as the Measure of
    ''' Association help.
    ''' </summary>
    Public Sub howGTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE G-TEST OF INDEPENDENCE?                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The G-test of independence (log-likelihood ratio test)      " & vbCrLf
        sTmp &= " checks whether two categorical variables are independent.   " & vbCrLf
        sTmp &= " Each group is a row of a contingency table of counts; all   " & vbCrLf
        sTmp &= " rows must have the same number of counts.                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' This is the same table as in howContingencyCoefficient, so the two outputs can be
        ' compared. With expected counts of 22.5, 17.5 and 20 per row, G = 2 Σ O ln(O/E) ≈ 2 ×
        ' (8.63 − 5.60 + 0 − 6.08 + 8.92) ≈ 11.74 on 2 degrees of freedom. This is close to the
        ' chi-square of about 11.43.
        sTmp &= "    [Male]   = { 30 10 20 }                                  " & vbCrLf
        sTmp &= "    [Female] = { 15 25 20 }                                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Categorical - G-Test of Independence                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the G-test of goodness of fit. The text allows the expected group to hold either
    ''' counts with the same sum or proportions that add up to 1.
    ''' </summary>
    Public Sub howGtestGood()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE G-TEST OF GOODNESS OF FIT?                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " The G-test of goodness of fit checks whether observed counts" & vbCrLf
        sTmp &= " follow expected counts. Give two groups of the same length: " & vbCrLf
        sTmp &= " observed counts and expected counts with the same sum, or   " & vbCrLf
        sTmp &= " expected proportions that add up to 1. In the dialog choose " & vbCrLf
        sTmp &= " which group holds the observed counts.                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The observed counts sum to 100, so the proportions give expected counts of 25, 50 and
        ' 25. G = 2 × (30 ln 1.2 + 50 ln 1 + 20 ln 0.8) ≈ 2 × (5.47 − 4.46) ≈ 2.01, on 2 degrees
        ' of freedom.
        sTmp &= "    [Observed] = { 30 50 20 }                                " & vbCrLf
        sTmp &= "    [Expected] = { 0.25 0.5 0.25 }                           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Categorical - G-Test of Goodness of Fit               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the one-way MANOVA. It uses the same group-then-variable naming as the ANCOVA and
    ''' replicated two-way helps, with several dependent variables per group.
    ''' </summary>
    Public Sub howOneWayMANOVA()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE ONE-WAY MANOVA?                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " One-way multivariate analysis of variance tests whether     " & vbCrLf
        sTmp &= " groups have the same means on several dependent variables   " & vbCrLf
        sTmp &= " at once. Name each data set by the group and by the         " & vbCrLf
        sTmp &= " variable; each group needs every variable with the same     " & vbCrLf
        sTmp &= " number of data.                                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three groups each carry both variables with five values, giving six data sets. A group
        ' that lacked one variable, or had a different length for one, would break the rule stated
        ' above.
        sTmp &= "    [Female][Math]     = { 90 88 78 84 80 }                  " & vbCrLf
        sTmp &= "    [Female][Language] = { 88 86 91 92 82 }                  " & vbCrLf
        sTmp &= "    [Male][Math]       = { 90 92 86 88 84 }                  " & vbCrLf
        sTmp &= "    [Male][Language]   = { 84 84 82 79 75 }                  " & vbCrLf
        sTmp &= "    [Other][Math]      = { 80 85 91 77 86 }                  " & vbCrLf
        sTmp &= "    [Other][Language]  = { 86 80 75 90 84 }                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Multivariate - Analysis of Variance(One-Way MANOVA)   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the principal components analysis, with one group per variable and values matched
    ''' by position across groups.
    ''' </summary>
    Public Sub howPCA()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE PRINCIPAL COMPONENTS ANALYSIS?               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Principal components analysis finds uncorrelated linear     " & vbCrLf
        sTmp &= " combinations of the variables that explain most of their    " & vbCrLf
        sTmp &= " variance. Put each variable in its own group, all of the    " & vbCrLf
        sTmp &= " same length (one value per subject, same order). In the     " & vbCrLf
        sTmp &= " dialog choose z-scores or deviations and correlation or     " & vbCrLf
        sTmp &= " covariance.                                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three variables of six subjects each, so at most three components can result, one per
        ' variable.
        sTmp &= "    [Math]    = { 90 88 78 84 80 72 }                        " & vbCrLf
        sTmp &= "    [Physics] = { 85 86 70 80 78 70 }                        " & vbCrLf
        sTmp &= "    [Art]     = { 60 75 80 70 82 66 }                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Multivariate - Principal Components Analysis(PCA)     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Help for the Inverse Matrix under the Study menu. Here groups are the rows of a square
    ''' matrix rather than samples.
    ''' </summary>
    Public Sub howFindInverseMatrix()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE INVERSE MATRIX?                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Inverse Matrix finds the inverse of a square matrix and its " & vbCrLf
        sTmp &= " determinant. Give each row of the matrix as a group; there  " & vbCrLf
        sTmp &= " must be as many rows as numbers in each row.                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The 3 x 3 example has determinant 2 × (3×4 − 1×1) − 1 × (1×4 − 1×0) + 0 = 22 − 4 = 18.
        ' This is not zero, so an inverse exists. The matrix is symmetric, so its inverse is
        ' symmetric as well.
        sTmp &= "    [Row1] = { 2 1 0 }                                       " & vbCrLf
        sTmp &= "    [Row2] = { 1 3 1 }                                       " & vbCrLf
        sTmp &= "    [Row3] = { 0 1 4 }                                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Menu: Study - Inverse Matrix                                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Builds the Which Test? guide, which maps each kind of question to menu paths. Unlike the
    ''' other subs, it only appends to sDocu and does not call writeTheResults. So whether the text
    ''' is shown depends on what the caller does next with sDocu.
    ''' </summary>
    Public Sub whichTest()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " WHICH TEST?                                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Each question line is followed by one or more "->" lines giving menu paths. Where a
        ' parametric and a nonparametric path are both listed, the parametric one comes first.
        sTmp &= " Two group means (independent samples):                      " & vbCrLf
        sTmp &= "   -> Parametric > Test for Two Population Means > t-Test    " & vbCrLf
        sTmp &= "   -> Nonparametric > Two Samples (Unpaired) > Mann-Whitney  " & vbCrLf
        sTmp &= " Two group means (paired samples):                           " & vbCrLf
        sTmp &= "   -> Parametric > Test for Two Population Means > Paired    " & vbCrLf
        sTmp &= "   -> Nonparametric > Two Samples (Paired) > Wilcoxon        " & vbCrLf
        sTmp &= " Means of three or more groups (one factor):                 " & vbCrLf
        sTmp &= "   -> Parametric > Analysis of Variance > One-Way ANOVA      " & vbCrLf
        sTmp &= "   -> Nonparametric > Three or More Samples > Kruskal-Wallis " & vbCrLf
        sTmp &= " Means by two factors:                                       " & vbCrLf
        sTmp &= "   -> Parametric > Analysis of Variance > Two-Way ANOVA      " & vbCrLf
        sTmp &= "   -> Nonparametric > Block Design > Friedman Test           " & vbCrLf
        ' The "..." shortens the path given in full in the ANCOVA help: Parametric - Analysis of
        ' Covariance - One-Way ANCOVA.
        sTmp &= " Means adjusted for a covariate -> ... One-Way ANCOVA        " & vbCrLf
        sTmp &= " Several dependent variables -> Multivariate > MANOVA        " & vbCrLf
        ' Variance tests are named only here; none of the help subs above describes them.
        sTmp &= " Variances -> Parametric > F-Test / Bartlett's Test          " & vbCrLf
        sTmp &= " Counts against expected counts:                             " & vbCrLf
        sTmp &= "   -> Categorical > Chi-Square / G-Test of Goodness of Fit   " & vbCrLf
        sTmp &= " Two categorical variables (contingency table):              " & vbCrLf
        ' This path continues on the next line so the block stays within the padded width. The
        ' McNemar entry is the paired choice among the contingency table tests.
        sTmp &= "   -> Categorical > Chi-Square Independence Test / G-Test of " & vbCrLf
        sTmp &= "      Independence / Fisher Exact Test / McNemar (paired)    " & vbCrLf
        sTmp &= " Relation of two variables -> Descriptive > Covariance,      " & vbCrLf
        sTmp &= "   Parametric > Pearson Correlation / Simple Regression      " & vbCrLf
        sTmp &= " Yes/no outcome -> Categorical > Binary Logistic Regression  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sDocu &= sTmp

    End Sub

End Module
