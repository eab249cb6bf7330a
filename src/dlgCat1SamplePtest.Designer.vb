<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgCat1SamplePtest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblCat = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxRatio = New System.Windows.Forms.TextBox
        Me.cboThreeChoice = New System.Windows.Forms.ComboBox
        Me.lblRatio = New System.Windows.Forms.Label
        Me.lblP = New System.Windows.Forms.Label
        Me.lblCat2 = New System.Windows.Forms.Label
        Me.cboCat = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFreq = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtTotal = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboSigLevel = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblF = New System.Windows.Forms.Label
        Me.txtProp = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.RadioProp = New System.Windows.Forms.RadioButton
        Me.RadioFreq = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(323, 191)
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Ho: The ratio of"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Ha: The ratio of"
        '
        'lblCat
        '
        Me.lblCat.AutoSize = True
        Me.lblCat.Location = New System.Drawing.Point(97, 16)
        Me.lblCat.Name = "lblCat"
        Me.lblCat.Size = New System.Drawing.Size(33, 13)
        Me.lblCat.TabIndex = 4
        Me.lblCat.Text = "lblCat"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(155, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "is equal to"
        '
        'TextBoxRatio
        '
        Me.TextBoxRatio.Location = New System.Drawing.Point(216, 13)
        Me.TextBoxRatio.Name = "TextBoxRatio"
        Me.TextBoxRatio.Size = New System.Drawing.Size(53, 20)
        Me.TextBoxRatio.TabIndex = 6
        Me.TextBoxRatio.Text = "0.5"
        '
        'cboThreeChoice
        '
        Me.cboThreeChoice.FormattingEnabled = True
        Me.cboThreeChoice.Location = New System.Drawing.Point(158, 39)
        Me.cboThreeChoice.Name = "cboThreeChoice"
        Me.cboThreeChoice.Size = New System.Drawing.Size(99, 21)
        Me.cboThreeChoice.TabIndex = 7
        '
        'lblRatio
        '
        Me.lblRatio.AutoSize = True
        Me.lblRatio.Location = New System.Drawing.Point(265, 42)
        Me.lblRatio.Name = "lblRatio"
        Me.lblRatio.Size = New System.Drawing.Size(22, 13)
        Me.lblRatio.TabIndex = 8
        Me.lblRatio.Text = "0.5"
        '
        'lblP
        '
        Me.lblP.AutoSize = True
        Me.lblP.Location = New System.Drawing.Point(265, 21)
        Me.lblP.Name = "lblP"
        Me.lblP.Size = New System.Drawing.Size(67, 13)
        Me.lblP.TabIndex = 9
        Me.lblP.Text = "Proportion  ="
        '
        'lblCat2
        '
        Me.lblCat2.AutoSize = True
        Me.lblCat2.Location = New System.Drawing.Point(97, 42)
        Me.lblCat2.Name = "lblCat2"
        Me.lblCat2.Size = New System.Drawing.Size(39, 13)
        Me.lblCat2.TabIndex = 15
        Me.lblCat2.Text = "lblCat2"
        '
        'cboCat
        '
        Me.cboCat.FormattingEnabled = True
        Me.cboCat.Location = New System.Drawing.Point(76, 15)
        Me.cboCat.Name = "cboCat"
        Me.cboCat.Size = New System.Drawing.Size(115, 21)
        Me.cboCat.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(136, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Freq.  ="
        '
        'txtFreq
        '
        Me.txtFreq.Location = New System.Drawing.Point(185, 17)
        Me.txtFreq.Name = "txtFreq"
        Me.txtFreq.Size = New System.Drawing.Size(72, 20)
        Me.txtFreq.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(208, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Sample Size:  N = "
        '
        'txtTotal
        '
        Me.txtTotal.Location = New System.Drawing.Point(300, 15)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(93, 20)
        Me.txtTotal.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(23, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Name  ="
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboSigLevel)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblCat2)
        Me.GroupBox1.Controls.Add(Me.lblCat)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBoxRatio)
        Me.GroupBox1.Controls.Add(Me.cboThreeChoice)
        Me.GroupBox1.Controls.Add(Me.lblRatio)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 72)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'cboSigLevel
        '
        Me.cboSigLevel.FormattingEnabled = True
        Me.cboSigLevel.Location = New System.Drawing.Point(383, 13)
        Me.cboSigLevel.Name = "cboSigLevel"
        Me.cboSigLevel.Size = New System.Drawing.Size(62, 21)
        Me.cboSigLevel.TabIndex = 38
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(275, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Significance level = "
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblF)
        Me.GroupBox2.Controls.Add(Me.txtProp)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.RadioProp)
        Me.GroupBox2.Controls.Add(Me.RadioFreq)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblP)
        Me.GroupBox2.Controls.Add(Me.txtFreq)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 34)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(460, 70)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        '
        'lblF
        '
        Me.lblF.AutoSize = True
        Me.lblF.Location = New System.Drawing.Point(265, 42)
        Me.lblF.Name = "lblF"
        Me.lblF.Size = New System.Drawing.Size(69, 13)
        Me.lblF.TabIndex = 17
        Me.lblF.Text = "Frequency  ="
        '
        'txtProp
        '
        Me.txtProp.Location = New System.Drawing.Point(186, 40)
        Me.txtProp.Name = "txtProp"
        Me.txtProp.Size = New System.Drawing.Size(70, 20)
        Me.txtProp.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(136, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Prop.  ="
        '
        'RadioProp
        '
        Me.RadioProp.AutoSize = True
        Me.RadioProp.Location = New System.Drawing.Point(16, 40)
        Me.RadioProp.Name = "RadioProp"
        Me.RadioProp.Size = New System.Drawing.Size(103, 17)
        Me.RadioProp.TabIndex = 14
        Me.RadioProp.TabStop = True
        Me.RadioProp.Text = "Using Proportion"
        Me.RadioProp.UseVisualStyleBackColor = True
        '
        'RadioFreq
        '
        Me.RadioFreq.AutoSize = True
        Me.RadioFreq.Location = New System.Drawing.Point(16, 17)
        Me.RadioFreq.Name = "RadioFreq"
        Me.RadioFreq.Size = New System.Drawing.Size(105, 17)
        Me.RadioFreq.TabIndex = 13
        Me.RadioFreq.TabStop = True
        Me.RadioFreq.Text = "Using Frequency"
        Me.RadioFreq.UseVisualStyleBackColor = True
        '
        'dlgCat1SamplePtest
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(481, 232)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTotal)
        Me.Controls.Add(Me.cboCat)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCat1SamplePtest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "One Sample Proportion Test"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCat As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRatio As System.Windows.Forms.TextBox
    Friend WithEvents cboThreeChoice As System.Windows.Forms.ComboBox
    Friend WithEvents lblRatio As System.Windows.Forms.Label
    Friend WithEvents lblP As System.Windows.Forms.Label
    Friend WithEvents lblCat2 As System.Windows.Forms.Label
    Friend WithEvents cboCat As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFreq As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboSigLevel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RadioProp As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFreq As System.Windows.Forms.RadioButton
    Friend WithEvents lblF As System.Windows.Forms.Label
    Friend WithEvents txtProp As System.Windows.Forms.TextBox

End Class
