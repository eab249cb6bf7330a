''' <summary>
''' Builds the fixed help texts and data-format texts that the menu commands fall back on. Every
''' routine assembles its block in a local string, appends it to the shared sDocu text and then
''' calls writeTheResults, so the append has to come before that call for the block to be written.
''' sDocu is appended to and never cleared here, so a block lands below whatever sDocu already
''' holds. The dataFormat routines each describe one layout of groups. The how-routines each
''' describe one menu command in frmMain, with a sample data set the user can copy.
''' </summary>
Module modHelp

    ' Help texts shown by the menu handlers when the Data window is empty, when the
    ' Results window starts with "help", or when the data do not fit the chosen job.

    Public Sub dataFormat1()

        ' sTmp starts empty on every call, so a routine contributes only its own block. sDocu is
        ' the only text carried between calls.
        Dim sTmp As String = ""

        ' A line of spaces opens the block and leaves a gap above the heading. The lines are
        ' padded with trailing spaces and end with vbCrLf.
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR ONE GROUP                                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " One group of at least two numbers is needed. The numbers    " & vbCrLf
        sTmp &= " are bounded by curly brackets and separated by spaces. A    " & vbCrLf
        sTmp &= " group name may be given within square brackets:             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The sample holds eight numbers, well above the minimum of two that the text asks for.
        sTmp &= "    [Score] = { 92 85 89 91 94 88 90 86 }                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' A bare vbCrLf after the last padded line adds an empty line, so whatever is appended to
        ' sDocu next starts one line lower.
        sTmp &= vbCrLf
        ' Appending rather than assigning keeps any text sDocu already held, and this block goes
        ' below it.
        sDocu &= sTmp
        ' writeTheResults is called only after the append, so it sees the whole block.
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Unlike dataFormat1, this block allows commas as separators and words as values. It also
    ''' warns that case matters, so by its rule "Red" and "red" would count as two categories.
    ''' </summary>
    Public Sub dataFormat1Category()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR ONE GROUP OF CATEGORIES                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " One group of at least two categories is needed. The         " & vbCrLf
        sTmp &= " categories (words or numbers, no spaces inside) are         " & vbCrLf
        sTmp &= " bounded by curly brackets and separated by spaces or        " & vbCrLf
        sTmp &= " commas. Upper and lower case letters are different:         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Seven values in three categories: red four times, blue twice and green once.
        sTmp &= "    [Color] = { red blue red green blue red red }            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Groups are tied by position: the k-th value of every group makes one row across them, which
    ''' is why the sizes must match.
    ''' </summary>
    Public Sub dataFormat2()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR GROUPS OF EQUAL SIZE                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two or more groups are needed, each with the same number    " & vbCrLf
        sTmp &= " of values. The k-th values of all groups belong together    " & vbCrLf
        sTmp &= " (the same subject, or the same column of a table):          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Both groups hold five values, so 72 and 75 form the first subject and 65 and 70 the
        ' second.
        sTmp &= "    [Before] = { 72 65 80 58 77 }                            " & vbCrLf
        sTmp &= "    [After]  = { 75 70 79 64 80 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Narrows dataFormat2 to exactly two groups, each with a fixed role by position: the first is
    ''' X and the second is Y.
    ''' </summary>
    Public Sub dataFormat2a()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR PAIRED DATA (X AND Y)                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two groups with the same number of values are needed.       " & vbCrLf
        sTmp &= " The first group is X and the second is Y; the k-th values   " & vbCrLf
        sTmp &= " of both groups form one pair:                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The eight pairs run (1,3), (2,5) and on to (8,17). Swapping the two lines would swap X
        ' and Y.
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 3 5 6 9 10 13 14 17 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' This layout does not require the groups to match in size, as long as there are two groups
    ''' with at least two numbers each.
    ''' </summary>
    Public Sub dataFormat2b()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR TWO INDEPENDENT GROUPS                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two groups of numbers are needed, each with at least two    " & vbCrLf
        sTmp &= " numbers. The groups may differ in size:                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Five and six values, showing that unequal sizes fit this format.
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 83 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' The two groups must line up category by category, and either their totals agree or the
    ''' second group holds proportions.
    ''' </summary>
    Public Sub dataFormat2c()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR OBSERVED AND EXPECTED FREQUENCIES           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two groups with the same number of values are needed: the   " & vbCrLf
        sTmp &= " observed and the expected frequencies. Both must have the   " & vbCrLf
        sTmp &= " same sum. The second group may instead hold expected        " & vbCrLf
        sTmp &= " proportions that add up to 1. The dialog asks which row     " & vbCrLf
        sTmp &= " holds the observed frequencies:                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Both rows sum to 100 (30+22+48 and 25+25+50), which meets the equal-sum rule. Written as
        ' proportions, the second row would be 0.25 0.25 0.5, adding up to 1.
        sTmp &= "    [Observed] = { 30 22 48 }                                " & vbCrLf
        sTmp &= "    [Expected] = { 25 25 50 }                                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' The rule is two counts at once: the number of groups must equal the number of values in
    ''' every group.
    ''' </summary>
    Public Sub dataFormat2e()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR A SQUARE MATRIX                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Each group is one row of the matrix. The number of groups   " & vbCrLf
        sTmp &= " must equal the number of values in each group:              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three rows of three values make a 3 by 3 matrix. A fourth row without a fourth value in
        ' each row would break the square shape.
        sTmp &= "    [Row1] = { 4 7 2 }                                       " & vbCrLf
        sTmp &= "    [Row2] = { 3 6 1 }                                       " & vbCrLf
        sTmp &= "    [Row3] = { 2 5 3 }                                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' The category counterpart of dataFormat2b: two groups, sizes free, words allowed and commas
    ''' accepted as separators.
    ''' </summary>
    Public Sub dataFormat2Category()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR TWO GROUPS OF CATEGORIES                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two groups of categories are needed, each with at least     " & vbCrLf
        sTmp &= " two. The categories (words or numbers, no spaces inside)    " & vbCrLf
        sTmp &= " are bounded by curly brackets and separated by spaces or    " & vbCrLf
        sTmp &= " commas. The groups may differ in size:                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Six and eight values, showing that the two groups may differ in size.
        sTmp &= "    [Before] = { yes no yes yes no yes }                     " & vbCrLf
        sTmp &= "    [After]  = { yes yes no yes yes yes yes no }             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Same rules as dataFormat2b, but any number of groups from two upward is allowed.
    ''' </summary>
    Public Sub dataFormat3()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR TWO OR MORE GROUPS                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two or more groups of numbers are needed, each with at      " & vbCrLf
        sTmp &= " least two numbers. The groups may differ in size:           " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The group sizes are 4, 3 and 5, showing that they need not match.
        sTmp &= "    [A] = { 23 25 21 27 }                                    " & vbCrLf
        sTmp &= "    [B] = { 30 28 33 }                                       " & vbCrLf
        sTmp &= "    [C] = { 19 22 20 24 18 }                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' The role of a group comes from its position: the last group is Y and every group before it
    ''' is a predictor.
    ''' </summary>
    Public Sub dataFormat3a()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR MULTIPLE REGRESSION                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Three or more groups with the same number of values are     " & vbCrLf
        sTmp &= " needed. The last group is the dependent variable Y and      " & vbCrLf
        sTmp &= " the others are the independent variables X1, X2, ...        " & vbCrLf
        ' The interaction form allows only three groups, which matches the three-group sample
        ' below.
        sTmp &= " With interaction, exactly three groups: X1, X2 and Y.       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three groups of six values each. Moving a line would change which variable is treated as
        ' Y.
        sTmp &= "    [X1] = { 1 2 3 4 6 7 }                                   " & vbCrLf
        sTmp &= "    [X2] = { 3 4 1 5 6 2 }                                   " & vbCrLf
        sTmp &= "    [Y]  = { 12 14 13 21 29 20 }                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Equal lengths are still required, so a missing entry must be written out rather than left
    ''' out.
    ''' </summary>
    Public Sub dataFormat3b()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR BLOCKS WITH MISSING VALUES                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two or more groups with the same number of values are       " & vbCrLf
        sTmp &= " needed. By default each group is one subject (block) and    " & vbCrLf
        sTmp &= " its k-th value is the result of treatment k; the dialog     " & vbCrLf
        sTmp &= " can take each group as a treatment instead. A treatment     " & vbCrLf
        sTmp &= " missing in a block is written as a single dot:              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Ann] = { 7 9 8 }                                        " & vbCrLf
        ' Bob's dot marks his missing second treatment, so his group still has three entries and
        ' all four lengths stay at three.
        sTmp &= "    [Bob] = { 6 . 7 }                                        " & vbCrLf
        sTmp &= "    [Cal] = { 9 7 6 }                                        " & vbCrLf
        sTmp &= "    [Dan] = { 8 5 6 }                                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' The same layout as dataFormat3b, but every block is complete and no dots are used.
    ''' </summary>
    Public Sub dataFormat3c()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR BLOCKS AND TREATMENTS                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two or more groups with the same number of values are       " & vbCrLf
        sTmp &= " needed. By default each group is one subject (block) and    " & vbCrLf
        sTmp &= " its k-th value is the result of treatment k; the dialog     " & vbCrLf
        sTmp &= " can take each group as a treatment instead:                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Four blocks by three treatments. By default, Ann scored 7, 9 and 8 on treatments 1 to 3.
        sTmp &= "    [Ann] = { 7 9 8 }                                        " & vbCrLf
        sTmp &= "    [Bob] = { 6 5 7 }                                        " & vbCrLf
        sTmp &= "    [Cal] = { 9 7 6 }                                        " & vbCrLf
        sTmp &= "    [Dan] = { 8 5 6 }                                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' One group per variable and one position per observation, so all groups must be the same
    ''' length.
    ''' </summary>
    Public Sub dataFormat3d()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR A COVARIANCE MATRIX                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Groups with the same number of values are needed, one       " & vbCrLf
        sTmp &= " group for each variable. The k-th values of all groups      " & vbCrLf
        sTmp &= " are one observation:                                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three variables with five observations each. The fourth position (175, 72, 35) is one
        ' person's observation.
        sTmp &= "    [Height] = { 170 165 180 175 160 }                       " & vbCrLf
        sTmp &= "    [Weight] = {  68  60  80  72  55 }                       " & vbCrLf
        sTmp &= "    [Age]    = {  30  25  41  35  22 }                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Here the group names carry the design instead of the positions: each group has two bracketed
    ''' level names, and the sizes are not constrained by position.
    ''' </summary>
    Public Sub dataformat4()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR TWO FACTORS WITH REPLICATION                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Each group has two names within square brackets: a level    " & vbCrLf
        sTmp &= " of the first factor, then a level of the second factor.     " & vbCrLf
        sTmp &= " Its values are the replicates for that pair of levels.      " & vbCrLf
        sTmp &= " Every pair of levels needs its own group:                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Two levels of each factor give 2 x 2 = 4 groups, each with four replicates. Leaving out
        ' one pair of levels would break the rule that every pair needs its own group.
        sTmp &= "    [Female][Math]    = { 90 88 78 84 }                      " & vbCrLf
        sTmp &= "    [Female][Science] = { 79 68 80 82 }                      " & vbCrLf
        sTmp &= "    [Male][Math]      = { 90 92 86 88 }                      " & vbCrLf
        sTmp &= "    [Male][Science]   = { 80 72 84 80 }                      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Groups are raters and positions are subjects, so every rater must score the same number of
    ''' subjects.
    ''' </summary>
    Public Sub dataFormat7()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " DATA FORMAT FOR RATERS AND SUBJECTS                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Two or more groups with the same number of values are       " & vbCrLf
        sTmp &= " needed. Each group is one rater (judge), and its k-th       " & vbCrLf
        sTmp &= " value is the rank or score given to subject k:              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Three raters by five subjects. Subject 2 got 2, 1 and 3 from JudgeA, JudgeB and JudgeC.
        sTmp &= "    [JudgeA] = { 1 2 3 4 5 }                                 " & vbCrLf
        sTmp &= "    [JudgeB] = { 2 1 3 5 4 }                                 " & vbCrLf
        sTmp &= "    [JudgeC] = { 1 3 2 4 5 }                                 " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' frmMain's Rearrange Data handler shows this when the trimmed data are shorter than two
    ''' characters, or when isLegalData is not set after parsing. Otherwise it opens dlgRearrange.
    ''' </summary>
    Public Sub howRearrangeData()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE REARRANGE DATA?                              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Empty fields take the defaults this text names: all values on one line, separated by a
        ' space.
        sTmp &= " Writes the data again as [name] = { ... }. Give how many    " & vbCrLf
        sTmp &= " values go on a line (empty: all on one line) and the        " & vbCrLf
        sTmp &= " delimiter (empty: a space). Values may be sorted and        " & vbCrLf
        sTmp &= " their order reversed.                                       " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Besides the short-data and illegal-data cases, frmMain shows this when isAtLeastTwoGroup or
    ''' isEqualNoOfElement fails. Because that handler parses with initialJobForCat, the text allows
    ''' words.
    ''' </summary>
    Public Sub howSwitchRowsCols()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SWITCH ROWS AND COLUMNS?                     " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Makes the k-th values of all groups a new group k, so       " & vbCrLf
        sTmp &= " rows become columns. Two or more groups with the same       " & vbCrLf
        sTmp &= " number of values are needed; words are allowed:             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' By the rule stated above, these two groups of three become three groups of two: {1 4},
        ' {2 5} and {3 6}.
        sTmp &= "    [A] = { 1 2 3 }                                          " & vbCrLf
        sTmp &= "    [B] = { 4 5 6 }                                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Shown by frmMain's Grouping Data handler in place of dlgGrouping whenever the data are too
    ''' short or fail to parse.
    ''' </summary>
    Public Sub howGroupingData()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE GROUPING DATA?                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Divides each group into the number of subgroups you give    " & vbCrLf
        ' This line tells the user which subgroup counts the dialog accepts, and that any other
        ' count becomes 2.
        sTmp &= " (1 up to the size of the first group, otherwise 2).         " & vbCrLf
        sTmp &= " Type A takes consecutive values, type B every n-th one.     " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Ten values split into two subgroups. Type A would give 62 75 81 68 94 and 77 85 73 88
        ' 79.
        sTmp &= "    [Score] = { 62 75 81 68 94 77 85 73 88 79 }              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Shown by frmMain's Random Sample handler in place of dlgRandomSample when the data are
    ''' missing or cannot be parsed.
    ''' </summary>
    Public Sub howRandomSample()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE RANDOM SAMPLE?                               " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Draws values at random, without replacement, from each      " & vbCrLf
        ' The text names two dialog options: an empty count means every value, and 'Same order?'
        ' keeps the drawn values in their input order.
        sTmp &= " group. Give how many (empty: all); tick 'Same order?' to    " & vbCrLf
        sTmp &= " keep the values in their original order.                    " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Score] = { 62 75 81 68 94 77 85 73 88 79 }              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Shown in place of dlgGenerateNewDataSets when the data are too short or isLegalData is not
    ''' set.
    ''' </summary>
    Public Sub howNewDataFromTheOriginal()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE NEW DATA FROM THE ORIGINAL?                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Makes new data sets from each group: square, cube,          " & vbCrLf
        sTmp &= " square root, cube root, natural logarithm, and the          " & vbCrLf
        ' Taken value by value, the first values of the sample pair give 92 x 98 = 9016.
        sTmp &= " product of each pair of groups, value by value.             " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' frmMain's Make a Table handler uses no dialog: with legal data it calls showDataTable1D and
    ''' writeTheResults at once, and this text appears only when that path is not taken.
    ''' </summary>
    Public Sub howMakeATable()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE MAKE A TABLE?                                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Shows the groups as a table, one numbered column for each   " & vbCrLf
        sTmp &= " group, with the mean of each group below.                   " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' For this sample, the means below the columns work out to 451/5 = 90.2 for Female and
        ' 452/5 = 90.4 for Male.
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Like Make a Table, Count Data writes straight to the results through countHowManyData, so
    ''' this text is the fallback for short or illegal data.
    ''' </summary>
    Public Sub howCountData()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE COUNT DATA?                                  " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Lists the different values of each group in order and       " & vbCrLf
        sTmp &= " counts how many times each one occurs.                      " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' In this sample, 3 occurs three times, 2 and 5 twice each, and 1, 4 and 6 once each,
        ' which adds up to the ten values.
        sTmp &= "    [Dice] = { 3 5 2 6 3 1 5 3 4 2 }                         " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Reached from frmMain's Basic handler, which otherwise calls showBasic and writeTheResults
    ''' directly.
    ''' </summary>
    Public Sub howBasic()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE BASIC STATISTICS?                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Shows for each group: N, sum, mean, variance, SD, SE,       " & vbCrLf
        sTmp &= " range, minimum, quartiles, maximum, IQR, mode, central      " & vbCrLf
        sTmp &= " moments, skewness and kurtosis.                             " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' The range, one of the listed figures, is 94 - 85 = 9 for Female and 98 - 84 = 14 for
        ' Male.
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' frmMain opens dlgDotPlot only once the data parse. The size limits given here belong to that
    ''' dialog.
    ''' </summary>
    Public Sub howDotPlot()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE DOT PLOT?                                    " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Draws a dot plot of each group on one scale in the graph    " & vbCrLf
        ' The size must be between 100 and 600. The same range appears in the box-and-whisker
        ' help.
        sTmp &= " window. Give the size (100 - 600); labels may be            " & vbCrLf
        sTmp &= " written vertically.                                         " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Shown in place of dlgBoxAndWhiskers for short or unparseable data.
    ''' </summary>
    Public Sub howBoxAndWhiskers()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE BOX-AND-WHISKER PLOT?                        " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Draws a box-and-whisker plot of each group, as text and     " & vbCrLf
        sTmp &= " in the graph window, and lists the quartiles. Give the      " & vbCrLf
        sTmp &= " size (100 - 600). Outliers get extra plots.                 " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Same two-group sample as the dot plot help, so the user can compare both plots on one
        ' data set.
        sTmp &= "    [Female] = { 92 85 89 91 94 }                            " & vbCrLf
        sTmp &= "    [Male]   = { 98 88 84 92 90 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Only the first group is used. In the two-group samples of other help texts, the second group
    ''' would be left out of the diagram.
    ''' </summary>
    Public Sub howStemAndLeaf()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE STEM-AND-LEAF DIAGRAM?                       " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Makes a stem-and-leaf diagram of the first group, with      " & vbCrLf
        sTmp &= " the leaves as given and sorted. Give the interval of the    " & vbCrLf
        sTmp &= " stems, e.g. 10 or 5.                                        " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' With an interval of 10, the ten scores spread over the stems from the 60s to the 90s.
        sTmp &= "    [Score] = { 62 75 81 68 94 77 85 73 88 79 }              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Shown in place of dlgFrequencyTable when frmMain's handler for this command finds the data
    ''' too short or not legal.
    ''' </summary>
    Public Sub howFrequencyTable()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE FREQUENCY TABLE?                             " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Counts the values of each group in classes of equal         " & vbCrLf
        sTmp &= " width. Give the interval (class width) and, if wanted,      " & vbCrLf
        sTmp &= " the value to start with.                                    " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' With width 10 and start 60, the ten values fall 2, 4, 3 and 1 into the 60s, 70s, 80s and
        ' 90s.
        sTmp &= "    [Score] = { 62 75 81 68 94 77 85 73 88 79 }              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Like the stem-and-leaf help, this command works on the first group only. The graph window is
    ''' optional here.
    ''' </summary>
    Public Sub howHistogram()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE HISTOGRAM?                                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Makes a histogram of the first group, as text and, if       " & vbCrLf
        sTmp &= " wanted, in the graph window. Give the start and the         " & vbCrLf
        sTmp &= " interval (class width).                                     " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Score] = { 62 75 81 68 94 77 85 73 88 79 }              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' Shown in place of dlgKernelDensity for short or illegal data. The Gaussian kernel is always
    ''' listed, and the others only when ticked.
    ''' </summary>
    Public Sub howKernelDensity()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE KERNEL DENSITY ESTIMATION?                   " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Estimates the density of the first group with a Gaussian    " & vbCrLf
        sTmp &= " kernel and, if ticked, Epanechnikov, biweight, triweight    " & vbCrLf
        ' The user supplies both the domain and the bandwidth, and the bandwidth may be left to
        ' automatic choice.
        sTmp &= " and uniform kernels. Give the domain and the bandwidth      " & vbCrLf
        sTmp &= " (or automatic); a graph is optional.                        " & vbCrLf
        sTmp &= " Data: one or more groups of at least two numbers each.      " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= "    [Score] = { 62 75 81 68 94 77 85 73 88 79 }              " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

    ''' <summary>
    ''' frmMain checks for at least two groups and for equal lengths before opening dlgScatterPlot,
    ''' and it shows this text when either check fails.
    ''' </summary>
    Public Sub howScatterPlot()

        Dim sTmp As String = ""

        sTmp &= "                                                             " & vbCrLf
        sTmp &= " HOW TO USE THE SCATTER PLOT?                                " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= " Plots the k-th values of one group against those of         " & vbCrLf
        sTmp &= " another, for the first two groups or for all pairs of       " & vbCrLf
        sTmp &= " groups. Two or more groups with the same number of          " & vbCrLf
        sTmp &= " values are needed:                                          " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        ' Eight values in each group give eight points, the first at (1,3) and the last at (8,17).
        sTmp &= "    [X] = { 1 2 3 4 5 6 7 8 }                                " & vbCrLf
        sTmp &= "    [Y] = { 3 5 6 9 10 13 14 17 }                            " & vbCrLf
        sTmp &= "                                                             " & vbCrLf
        sTmp &= vbCrLf
        sDocu &= sTmp
        writeTheResults()

    End Sub

End Module
