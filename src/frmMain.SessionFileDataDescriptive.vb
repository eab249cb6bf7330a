' Keeps a session across runs and routes the main form's menu commands to the analysis routines.
' Settings and window geometry are saved to mylastset.ini, and the data text to mylastjob.ini,
' both in the startup folder; makeLastSet and readLastSet must use the same line order. Data and
' result files go through file dialogs into and out of frmCode.richText and frmDocu.richText. Each
' analysis command calls unloadChildren, then shows its help routine if the data text is too short
' or the documentation text begins with "help". Otherwise it parses the data with initialJob or
' initialJobForCat and either opens an MDI child dialog or writes results directly.
Imports System
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Windows.Forms
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads mylastset.ini line by line in the order makeLastSet writes it: decimal-comma flag,
    ''' free-decimals flag, decimal count, four numbers each (top, left, width, height) for this
    ''' form, frmDocu and frmCode, then the layout choice. Each string is converted implicitly to
    ''' the target type. A missing file or a line that cannot be converted throws and lands in the
    ''' Catch block, which applies the defaults.
    ''' </summary>
    Private Sub readLastSet()
        Dim objReader As StreamReader = Nothing
        Try
            objReader = New StreamReader(Application.StartupPath + "\mylastset.ini")
            Dim s As String = ""
            isDecimalComma = objReader.ReadLine()
            bFreeDeci = objReader.ReadLine()
            iDeci = objReader.ReadLine()
            ' Decimal counts outside 0 to 6 fall back to 2.
            If iDeci < 0 Or iDeci > 6 Then
                iDeci = 2
            End If
            ' iDeciP is never below 4: iDeci 2 gives iDeciP 4, and iDeci 5 gives iDeciP 5.
            If iDeci < 4 Then
                iDeciP = 4
            Else
                iDeciP = iDeci
            End If
            Dim intMainTop As Int64 = objReader.ReadLine()
            Dim intMainLeft As Int64 = objReader.ReadLine()
            Dim intMainWidth As Int64 = objReader.ReadLine()
            Dim intMainHeight As Int64 = objReader.ReadLine()
            Dim intDocuTop As Int64 = objReader.ReadLine()
            Dim intDocuLeft As Int64 = objReader.ReadLine()
            Dim intDocuWidth As Int64 = objReader.ReadLine()
            Dim intDocuHeight As Int64 = objReader.ReadLine()
            Dim intCodeTop As Int64 = objReader.ReadLine()
            Dim intCodeLeft As Int64 = objReader.ReadLine()
            Dim intCodeWidth As Int64 = objReader.ReadLine()
            Dim intCodeHeight As Int64 = objReader.ReadLine()
            isWindowsCHV = objReader.ReadLine()
            objReader.Close()
            ' Saved geometry is applied only when all four main-form values are positive, so a
            ' main window saved at top 0 or left 0 also takes the defaults. The frmDocu and
            ' frmCode values are applied unchecked.
            If intMainTop > 0 And intMainLeft > 0 And intMainWidth > 0 And intMainHeight > 0 Then
                Me.Top = intMainTop
                Me.Left = intMainLeft
                Me.Width = intMainWidth
                Me.Height = intMainHeight
                frmDocu.Top = intDocuTop
                frmDocu.Left = intDocuLeft
                frmDocu.Width = intDocuWidth
                frmDocu.Height = intDocuHeight
                frmCode.Top = intCodeTop
                frmCode.Left = intCodeLeft
                frmCode.Width = intCodeWidth
                frmCode.Height = intCodeHeight

            Else
                ' This branch resets the decimal count even if the file held a valid one.
                ' isDecimalComma and bFreeDeci keep the values read from the file.
                iDeci = 2
                iDeciP = 4
                Me.Top = 10
                Me.Left = 10
                Me.Width = 800
                Me.Height = 600
                frmDocu.Top = 0
                frmDocu.Left = 0
                frmDocu.Width = 500
                frmDocu.Height = 300
                frmCode.Top = 30
                frmCode.Left = 30
                frmCode.Width = 500
                frmCode.Height = 300
                ' Tiles the children and records choice 2, so frmMain_Resize keeps the same
                ' arrangement.
                LayoutMdi(MdiLayout.TileHorizontal)
                isWindowsCHV = 2
            End If
        Catch ex As Exception
            If objReader IsNot Nothing Then
                objReader.Close()
            End If
            bFreeDeci = True
            iDeci = 2
            iDeciP = 4
            Me.Top = 10
            Me.Left = 10
            Me.Width = 800
            Me.Height = 600
            frmDocu.Top = 0
            frmDocu.Left = 0
            frmDocu.Width = 500
            frmDocu.Height = 300
            frmCode.Top = 30
            frmCode.Left = 30
            frmCode.Width = 500
            frmCode.Height = 300
            LayoutMdi(MdiLayout.TileHorizontal)
            isWindowsCHV = 2
        End Try

    End Sub
    ''' <summary>
    ''' Restores the last data text into frmCode from mylastjob.ini. Any failure, including a
    ''' missing file, is ignored and leaves the text box as it was.
    ''' </summary>
    Private Sub readLastData()
        Try
            Dim objReader As New StreamReader(Application.StartupPath + "\mylastjob.ini")
            Dim s As String = ""
            Do
                ' ReadLine strips line endings, and CRLF is added back only while more characters
                ' follow. A file holding "1 2\r\n3\r\n" comes back as "1 2\r\n3", losing the final
                ' line break.
                s = s & objReader.ReadLine()
                If objReader.Peek() <> -1 Then
                    s = s & ChrW(13) & ChrW(10)
                End If
            Loop Until objReader.Peek() = -1
            frmCode.richText.Text = s
            objReader.Close()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies the stored Key setting into sMyKey. An exception leaves sMyKey unchanged.
    ''' </summary>
    Private Sub readKey()
        Try
            sMyKey = My.Settings.Key
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Disposing this form ends the whole application.
    ''' </summary>
    Private Sub frmMain_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Application.Exit()
        Me.Close()

    End Sub


    ''' <summary>
    ''' Both context menu items are re-enabled on every mouse press, but the menu is shown at the
    ''' cursor only for the right button.
    ''' </summary>
    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ContextMenuStrip1.Items(0).Enabled = True
        ContextMenuStrip1.Items(1).Enabled = True
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(Cursor.Position)
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the MDI arrangement after each resize: 1 means cascade, 2 means tile horizontally,
    ''' and any other value means tile vertically.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If isWindowsCHV = 1 Then
            LayoutMdi(MdiLayout.Cascade)
        ElseIf isWindowsCHV = 2 Then
            LayoutMdi(MdiLayout.TileHorizontal)
        Else
            LayoutMdi(MdiLayout.TileVertical)
        End If
    End Sub

    ''' <summary>
    ''' Loads a user-chosen text file into frmCode and puts "Data: " plus the name from
    ''' showFileNameOnly in its caption. Errors show only the stack trace in a message box.
    ''' </summary>
    Private Sub OpenADataFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenADataFileToolStripMenuItem.Click
        unloadChildren()
        Dim objReader As StreamReader
        Dim dig As New OpenFileDialog
        Dim dres As DialogResult
        Dim s As String = ""
        Dim sFileName As String
        Try
            dig.AddExtension = True
            dig.Multiselect = False
            dig.Filter = "Text files (*.txt)|*.txt|All files(*.*)|*.*"
            dres = dig.ShowDialog
            If dres = DialogResult.OK Then
                ' Both properties are dialog option settings, true by default, so this test passes
                ' whenever the dialog returned OK with them unchanged.
                If dig.CheckFileExists And dig.CheckPathExists Then
                    sFileName = dig.FileName
                    ' Reads with the system ANSI code page unless a byte-order mark is found. The
                    ' data save handler below writes UTF-8 with a byte-order mark.
                    objReader = New StreamReader(sFileName, Encoding.Default)
                    frmCode.Text = "Data: " & showFileNameOnly(sFileName)
                    ' Rebuilds the text with CRLF between lines and none after the last, as
                    ' readLastData does.
                    Do
                        s = s & objReader.ReadLine()
                        If objReader.Peek() <> -1 Then
                            s = s & ChrW(13) & ChrW(10)
                        End If
                    Loop Until objReader.Peek() = -1
                    frmCode.richText.Text = s
                    objReader.Close()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
            Dim myerror As Boolean = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes frmCode's text to the chosen file, overwriting it, as UTF-8 with a byte-order mark.
    ''' The caption changes before the write, so it names the file even if writing fails.
    ''' </summary>
    Private Sub SaveTheDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTheDataToolStripMenuItem.Click
        unloadChildren()
        Dim objWriter As StreamWriter
        Dim dig As New SaveFileDialog
        Dim dres As DialogResult
        Dim s As String = ""
        Dim sFileName As String
        Try
            dig.AddExtension = True
            dig.Filter = "Text files (*.txt)|*.txt|All files(*.*)|*.*"
            dres = dig.ShowDialog
            If dres = DialogResult.OK Then
                sFileName = dig.FileName
                frmCode.Text = "Data: " & showFileNameOnly(sFileName)
                ' The False argument replaces any existing content instead of appending.
                objWriter = New StreamWriter(sFileName, False, Encoding.UTF8)
                s = frmCode.richText.Text
                objWriter.Write(s)
                objWriter.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
            Dim myerror As Boolean = True
        End Try
    End Sub
    ''' <summary>
    ''' Writes frmDocu's text (the results) to the chosen file, overwriting it. The single-argument
    ''' StreamWriter constructor uses UTF-8 without a byte-order mark. frmCode's caption is not
    ''' touched.
    ''' </summary>
    Private Sub SaveTheResultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTheResultsToolStripMenuItem.Click
        unloadChildren()
        Dim objWriter As StreamWriter
        Dim dig As New SaveFileDialog
        Dim dres As DialogResult
        Dim s As String = ""
        Dim sFileName As String
        Try
            dig.AddExtension = True
            dig.Filter = "Text files (*.txt)|*.txt|All files(*.*)|*.*"
            dres = dig.ShowDialog
            If dres = DialogResult.OK Then
                sFileName = dig.FileName
                objWriter = New StreamWriter(sFileName)
                s = frmDocu.richText.Text
                objWriter.Write(s)
                objWriter.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
            Dim myerror As Boolean = True
        End Try
    End Sub

    ''' <summary>
    ''' Saves the data text and then the settings before exiting. Neither call is inside a Try, so a
    ''' write error surfaces as an unhandled exception before the exit.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        makeLastData()
        makeLastSet()
        Application.Exit()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stores frmCode's text verbatim; readLastData reads it back at the next start.
    ''' </summary>
    Private Sub makeLastData()
        Dim objWriter As New StreamWriter(Application.StartupPath + "\mylastjob.ini")
        objWriter.Write(frmCode.richText.Text)
        objWriter.Close()
    End Sub
    ''' <summary>
    ''' Builds 16 CRLF-terminated lines in exactly the order readLastSet reads them. Booleans are
    ''' written as their text form, which readLastSet converts back on load. Adding or moving a line
    ''' here requires the same change in readLastSet.
    ''' </summary>
    Private Sub makeLastSet()
        Dim s As String = ""
        s = s & isDecimalComma & ChrW(13) & ChrW(10)
        s = s & bFreeDeci & ChrW(13) & ChrW(10)
        s = s & iDeci & ChrW(13) & ChrW(10)

        Dim objWriter As New StreamWriter(Application.StartupPath + "\mylastset.ini")
        s = s & Me.Top & ChrW(13) & ChrW(10)
        s = s & Me.Left & ChrW(13) & ChrW(10)
        s = s & Me.Width & ChrW(13) & ChrW(10)
        s = s & Me.Height & ChrW(13) & ChrW(10)
        s = s & frmDocu.Top & ChrW(13) & ChrW(10)
        s = s & frmDocu.Left & ChrW(13) & ChrW(10)
        s = s & frmDocu.Width & ChrW(13) & ChrW(10)
        s = s & frmDocu.Height & ChrW(13) & ChrW(10)
        s = s & frmCode.Top & ChrW(13) & ChrW(10)
        s = s & frmCode.Left & ChrW(13) & ChrW(10)
        s = s & frmCode.Width & ChrW(13) & ChrW(10)
        s = s & frmCode.Height & ChrW(13) & ChrW(10)
        s = s & isWindowsCHV & ChrW(13) & ChrW(10)

        objWriter.Write(s)
        objWriter.Close()
    End Sub

    ''' <summary>
    ''' Follows the shared command pattern. Mid on a shorter string returns only what exists, so
    ''' documentation starting "Help me" matches "help". Data text of one character, such as "5",
    ''' also goes to help.
    ''' </summary>
    Private Sub RearrangeDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RearrangeDataToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howRearrangeData()
        Else
            initialJob()
            ' The empty Then branch lets illegal data fall through to the help call after the If.
            If Not isLegalData Then
            Else
                dlgRearrange.MdiParent = Me
                dlgRearrange.Show()
                Exit Sub
            End If
            howRearrangeData()
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' Parses with initialJobForCat rather than initialJob. The data must pass both
    ''' isAtLeastTwoGroup and isEqualNoOfElement, and each failure shows help. When both pass, the
    ''' rows and columns are switched and the results are written without opening a dialog.
    ''' </summary>
    Private Sub SwitchRowsColsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SwitchRowsColsToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howSwitchRowsCols()
        Else
            initialJobForCat()
            If Not isLegalData Then
            Else
                If Not isAtLeastTwoGroup() Then
                    howSwitchRowsCols()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    howSwitchRowsCols()
                    Exit Sub
                End If
                switchRowCol()
                writeTheResults()
                Exit Sub
            End If
            howSwitchRowsCols()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, shows dlgGrouping as an MDI child of this form; otherwise shows the grouping
    ''' help.
    ''' </summary>
    Private Sub GroupingDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupingDataToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howGroupingData()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgGrouping.MdiParent = Me
                dlgGrouping.Show()
                Exit Sub
            End If
            howGroupingData()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, opens dlgRandomSample as an MDI child; otherwise shows its help.
    ''' </summary>
    Private Sub RandomSampleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomSampleToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howRandomSample()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgRandomSample.MdiParent = Me
                dlgRandomSample.Show()
                Exit Sub
            End If
            howRandomSample()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, opens dlgGenerateNewDataSets as an MDI child; otherwise shows its help.
    ''' </summary>
    Private Sub NewDataFromTheOriginalDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDataFromTheOriginalDataToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howNewDataFromTheOriginal()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgGenerateNewDataSets.MdiParent = Me
                dlgGenerateNewDataSets.Show()
                Exit Sub
            End If
            howNewDataFromTheOriginal()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' No dialog here: on legal data, showDataTable1D builds the table and writeTheResults outputs
    ''' it directly.
    ''' </summary>
    Private Sub MakeATableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MakeATableToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howMakeATable()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                showDataTable1D()
                writeTheResults()
                Exit Sub
            End If
            howMakeATable()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, countHowManyData runs and writeTheResults outputs the result immediately;
    ''' otherwise the counting help is shown.
    ''' </summary>
    Private Sub CountDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CountDataToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howCountData()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                countHowManyData()
                writeTheResults()
                Exit Sub
            End If
            howCountData()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, showBasic and writeTheResults produce output at once; otherwise howBasic is
    ''' shown.
    ''' </summary>
    Private Sub BasicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howBasic()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                showBasic()
                writeTheResults()
                Exit Sub
            End If
            howBasic()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, opens dlgDotPlot as an MDI child; otherwise shows its help.
    ''' </summary>
    Private Sub DotPlotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DotPlotToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howDotPlot()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgDotPlot.MdiParent = Me
                dlgDotPlot.Show()
                Exit Sub
            End If
            howDotPlot()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, opens dlgBoxAndWhiskers as an MDI child; otherwise shows its help.
    ''' </summary>
    Private Sub BoxandWhiskersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoxandWhiskersToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howBoxAndWhiskers()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgBoxAndWhiskers.MdiParent = Me
                dlgBoxAndWhiskers.Show()
                Exit Sub
            End If
            howBoxAndWhiskers()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' On legal data, opens dlgStemAndLeaf as an MDI child; otherwise shows its help.
    ''' </summary>
    Private Sub StemandLeafToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StemandLeafToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howStemAndLeaf()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgStemAndLeaf.MdiParent = Me
                dlgStemAndLeaf.Show()
                Exit Sub
            End If
            howStemAndLeaf()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern, showing dlgFrequencyTable on legal data or howFrequencyTable
    ''' otherwise.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howFrequencyTable()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgFrequencyTable.MdiParent = Me
                dlgFrequencyTable.Show()
                Exit Sub
            End If
            howFrequencyTable()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, opens dlgHistogram as an MDI child; otherwise shows its help.
    ''' </summary>
    Private Sub HistogramToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistogramToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howHistogram()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgHistogram.MdiParent = Me
                dlgHistogram.Show()
                Exit Sub
            End If
            howHistogram()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' On legal data, opens dlgKernelDensity as an MDI child; otherwise shows its help.
    ''' </summary>
    Private Sub KernelDensityEstimationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KernelDensityEstimationToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howKernelDensity()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                dlgKernelDensity.MdiParent = Me
                dlgKernelDensity.Show()
                Exit Sub
            End If
            howKernelDensity()
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Applies the same two checks as the row/column switch, at least two groups of equal size,
    ''' before opening dlgScatterPlot. Unlike the switch, it parses with initialJob.
    ''' </summary>
    Private Sub ScatterplotToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScatterplotToolStripMenuItem.Click
        unloadChildren()
        Dim tt As String = Trim(frmCode.richText.Text)
        Dim td As String = Trim(frmDocu.richText.Text)
        Dim lcasetd As String = LCase(Mid(td, 1, 4))
        If Len(tt) < 2 Or lcasetd = "help" Then
            howScatterPlot()
        Else
            initialJob()
            If Not isLegalData Then
            Else
                If Not isAtLeastTwoGroup() Then
                    howScatterPlot()
                    Exit Sub
                End If
                If Not isEqualNoOfElement() Then
                    howScatterPlot()
                    Exit Sub
                End If
                dlgScatterPlot.MdiParent = Me
                dlgScatterPlot.Show()
                Exit Sub
            End If
            howScatterPlot()
            Exit Sub
        End If
    End Sub
End Class
