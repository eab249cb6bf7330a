''' <summary>
''' An MDI child window that shows text in a single rich text box, loads it from and saves it to
''' text files, changes its font, and offers a right-click menu for select, copy and paste. Every
''' change to the box copies its full text into sCodeOri, so that variable follows the box while
''' this form is open. The open, save and font handlers each call unloadChildren before showing
''' their dialog. The context menu's item states are recomputed on every mouse press in the box,
''' before the menu is shown for a right click.
''' </summary>
Public Class frmCode


    Private Sub frmCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MdiParent = frmMain
        ' Each fallback checks Font.Name because a Font made for a family that isn't installed
        ' silently gets a substitute family instead of failing; four monospaced faces are tried in
        ' order, and the last is kept unchecked.
        richText.Font = New System.Drawing.Font("Courier New", 10)
        If richText.Font.Name <> "Courier New" Then
            richText.Font = New System.Drawing.Font("Lucida Console", 10)
            If richText.Font.Name <> "Lucida Console" Then
                richText.Font = New System.Drawing.Font("Consolas", 10)
                If richText.Font.Name <> "Consolas" Then
                    richText.Font = New System.Drawing.Font("Lucida Sans Typewriter", 10)
                End If
            End If
        End If
    End Sub
    Private Sub frmCode_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Sizing errors are ignored. The box fills the form with fixed margins, e.g. a 400x300
        ' form gives a 380x256 box at (4,4).
        On Error Resume Next
        richText.Location = New Point(4, 4)
        richText.Size = New Size(Me.Width - 20, Me.Height - 44)
    End Sub

    Private Sub richText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles richText.MouseDown
        Dim xx As Long
        xx = Len(Trim(richText.Text))
        ' Trim makes whitespace-only text count as empty. With a selection, items 0, 1 and 8 are
        ' off and 3, 4 and 6 on; with text but no selection, only item 3 is off; with empty text,
        ' items 1, 3 and 6 are off.
        If xx > 0 Then
            If Len(richText.SelectedText) > 0 Then
                ContextMenuStrip1.Items.Item(0).Enabled = False
                ContextMenuStrip1.Items.Item(1).Enabled = False
                ContextMenuStrip1.Items.Item(3).Enabled = True
                ContextMenuStrip1.Items.Item(4).Enabled = True
                ContextMenuStrip1.Items.Item(6).Enabled = True
                ContextMenuStrip1.Items.Item(8).Enabled = False
            Else
                ContextMenuStrip1.Items.Item(0).Enabled = True
                ContextMenuStrip1.Items.Item(1).Enabled = True
                ContextMenuStrip1.Items.Item(3).Enabled = False
                ContextMenuStrip1.Items.Item(4).Enabled = True
                ContextMenuStrip1.Items.Item(6).Enabled = True
                ContextMenuStrip1.Items.Item(8).Enabled = True
            End If
        Else
            ContextMenuStrip1.Items.Item(0).Enabled = True
            ContextMenuStrip1.Items.Item(1).Enabled = False
            ContextMenuStrip1.Items.Item(3).Enabled = False
            ContextMenuStrip1.Items.Item(4).Enabled = True
            ContextMenuStrip1.Items.Item(6).Enabled = False
            ContextMenuStrip1.Items.Item(8).Enabled = True
        End If
        ' The enabling above runs for any button, but the menu opens only on a right click, at the
        ' cursor's screen position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim ScreenPosition As Point
            ScreenPosition = Cursor.Position
            ContextMenuStrip1.Show(New Point(ScreenPosition))
        End If
    End Sub

    Private Sub OpenADataFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenADataFileToolStripMenuItem.Click

        unloadChildren()

        Dim sFile As String
        Dim strFileData As String

        ' [ OpenFileDialog ]
        Dim oDialog As New OpenFileDialog

        Dim sR As System.IO.StreamReader


        Dim dlgResult As DialogResult


        strFileData = ""
        Try

            With oDialog

                .AddExtension = True
                .Multiselect = False
                .Filter = "Text files (*.txt)|*.txt|All files(*.*)|*.*"
                dlgResult = .ShowDialog()

                If dlgResult = DialogResult.OK Then

                    ' These are dialog options (True by default), not checks on the chosen file,
                    ' so the branch runs unless they were turned off.
                    If .CheckFileExists And .CheckPathExists Then ' If Files & Paths Exists Then..

                        sFile = .FileName
                        ' Reads with the system ANSI code page unless a byte-order mark is found. The
                        ' data save handler below writes UTF-8 with a byte-order mark.
                        sR = New System.IO.StreamReader(sFile, System.Text.Encoding.Default)
                        Me.Text = "Data: " + showFileNameOnly(sFile)

                        ' Lines are rejoined with CRLF and no separator after the last line, so
                        ' "a" LF "b" LF becomes "a" CRLF "b". An empty file yields an empty box.
                        Do
                            strFileData = strFileData & sR.ReadLine
                            If sR.Peek <> -1 Then strFileData = strFileData & vbCrLf
                        Loop While sR.Peek <> -1

                        richText.Text = strFileData

                        sR.Close()

                    End If

                End If

            End With
        Catch ex As Exception
            ' Any failure only shows the exception's stack trace in a message box.
            MsgBox(ex.StackTrace.ToString)
        End Try

    End Sub

    Private Sub SaveTheDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveTheDataToolStripMenuItem.Click

        unloadChildren()

        Dim oDialog As New SaveFileDialog

        Dim dlgResult As DialogResult
        Dim strFileData As String

        Dim sW As System.IO.StreamWriter
        Dim strFile As String

        strFileData = ""

        Try

            With oDialog

                .AddExtension = True
                .Filter = "Text files (*.txt)|*.txt|All files(*.*)|*.*"

                dlgResult = .ShowDialog()

                If dlgResult = DialogResult.OK Then

                    strFile = .FileName
                    Me.Text = "Data: " + showFileNameOnly(strFile)
                    ' False overwrites any existing file. Encoding.UTF8 writes a byte-order mark,
                    ' which the open handler's reader detects.
                    sW = New System.IO.StreamWriter(strFile, False, System.Text.Encoding.UTF8)
                    strFileData = richText.Text
                    sW.Write(strFileData)
                    sW.Close()

                End If

            End With

        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
        End Try

    End Sub

    Private Sub FontsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FontsToolStripMenuItem.Click

        unloadChildren()

        Dim oFontDialog As New FontDialog

        ' The dialog starts from the current font, so Cancel leaves the box unchanged.
        oFontDialog.Font = richText.Font

        Try
            If oFontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                richText.Font = oFontDialog.Font
            End If

        Catch ex As Exception
            MsgBox(ex.StackTrace.ToString)
        End Try

    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        richText.SelectAll()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ' Copying relies on the focused control handling Ctrl+C for its current selection.
        SendKeys.Send("^(c)")
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        ' Replaces the selection, or inserts at the caret, with the clipboard's plain text; with
        ' no text on the clipboard, the selection is simply removed.
        richText.SelectedText = Clipboard.GetText()
    End Sub

    Private Sub richText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles richText.TextChanged
        ' This also runs when the open handler assigns loaded text.
        sCodeOri = richText.Text
    End Sub
End Class
