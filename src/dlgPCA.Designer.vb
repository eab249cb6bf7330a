<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgPCA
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
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radioTreatment = New System.Windows.Forms.RadioButton()
        Me.radioSubject = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.radioCorrelation = New System.Windows.Forms.RadioButton()
        Me.radioCovariance = New System.Windows.Forms.RadioButton()
        Me.CheckBoxGraphic = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxGraphSize = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.radioZscore = New System.Windows.Forms.RadioButton()
        Me.radioCenterData = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPC = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(316, 103)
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radioTreatment)
        Me.GroupBox1.Controls.Add(Me.radioSubject)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(187, 64)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'radioTreatment
        '
        Me.radioTreatment.AutoSize = True
        Me.radioTreatment.Location = New System.Drawing.Point(12, 36)
        Me.radioTreatment.Name = "radioTreatment"
        Me.radioTreatment.Size = New System.Drawing.Size(171, 17)
        Me.radioTreatment.TabIndex = 1
        Me.radioTreatment.TabStop = True
        Me.radioTreatment.Text = "Data in a row is for a condition."
        Me.radioTreatment.UseVisualStyleBackColor = True
        '
        'radioSubject
        '
        Me.radioSubject.AutoSize = True
        Me.radioSubject.Location = New System.Drawing.Point(12, 16)
        Me.radioSubject.Name = "radioSubject"
        Me.radioSubject.Size = New System.Drawing.Size(162, 17)
        Me.radioSubject.TabIndex = 0
        Me.radioSubject.TabStop = True
        Me.radioSubject.Text = "Data in a row is for a subject."
        Me.radioSubject.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.radioCorrelation)
        Me.GroupBox2.Controls.Add(Me.radioCovariance)
        Me.GroupBox2.Location = New System.Drawing.Point(336, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(121, 64)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'radioCorrelation
        '
        Me.radioCorrelation.AutoSize = True
        Me.radioCorrelation.Location = New System.Drawing.Point(12, 36)
        Me.radioCorrelation.Name = "radioCorrelation"
        Me.radioCorrelation.Size = New System.Drawing.Size(96, 17)
        Me.radioCorrelation.TabIndex = 1
        Me.radioCorrelation.TabStop = True
        Me.radioCorrelation.Text = "with correlation"
        Me.radioCorrelation.UseVisualStyleBackColor = True
        '
        'radioCovariance
        '
        Me.radioCovariance.AutoSize = True
        Me.radioCovariance.Location = New System.Drawing.Point(12, 16)
        Me.radioCovariance.Name = "radioCovariance"
        Me.radioCovariance.Size = New System.Drawing.Size(100, 17)
        Me.radioCovariance.TabIndex = 0
        Me.radioCovariance.TabStop = True
        Me.radioCovariance.Text = "with covariance"
        Me.radioCovariance.UseVisualStyleBackColor = True
        '
        'CheckBoxGraphic
        '
        Me.CheckBoxGraphic.AutoSize = True
        Me.CheckBoxGraphic.Location = New System.Drawing.Point(24, 82)
        Me.CheckBoxGraphic.Name = "CheckBoxGraphic"
        Me.CheckBoxGraphic.Size = New System.Drawing.Size(157, 17)
        Me.CheckBoxGraphic.TabIndex = 16
        Me.CheckBoxGraphic.Text = "Show graphic result: Size = "
        Me.CheckBoxGraphic.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(255, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "(200-600)"
        '
        'TextBoxGraphSize
        '
        Me.TextBoxGraphSize.Location = New System.Drawing.Point(178, 80)
        Me.TextBoxGraphSize.Name = "TextBoxGraphSize"
        Me.TextBoxGraphSize.Size = New System.Drawing.Size(71, 20)
        Me.TextBoxGraphSize.TabIndex = 19
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.radioZscore)
        Me.GroupBox3.Controls.Add(Me.radioCenterData)
        Me.GroupBox3.Location = New System.Drawing.Point(206, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(124, 63)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        '
        'radioZscore
        '
        Me.radioZscore.AutoSize = True
        Me.radioZscore.Location = New System.Drawing.Point(6, 36)
        Me.radioZscore.Name = "radioZscore"
        Me.radioZscore.Size = New System.Drawing.Size(88, 17)
        Me.radioZscore.TabIndex = 1
        Me.radioZscore.TabStop = True
        Me.radioZscore.Text = "with Z-scores"
        Me.radioZscore.UseVisualStyleBackColor = True
        '
        'radioCenterData
        '
        Me.radioCenterData.AutoSize = True
        Me.radioCenterData.Location = New System.Drawing.Point(6, 16)
        Me.radioCenterData.Name = "radioCenterData"
        Me.radioCenterData.Size = New System.Drawing.Size(115, 17)
        Me.radioCenterData.TabIndex = 0
        Me.radioCenterData.TabStop = True
        Me.radioCenterData.Text = "with Data centered"
        Me.radioCenterData.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(44, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "How many principal components?"
        '
        'cboPC
        '
        Me.cboPC.FormattingEnabled = True
        Me.cboPC.Location = New System.Drawing.Point(216, 109)
        Me.cboPC.Name = "cboPC"
        Me.cboPC.Size = New System.Drawing.Size(59, 21)
        Me.cboPC.TabIndex = 22
        '
        'dlgPCA
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(474, 144)
        Me.Controls.Add(Me.cboPC)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TextBoxGraphSize)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckBoxGraphic)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgPCA"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Principal Components Analysis"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents radioTreatment As System.Windows.Forms.RadioButton
    Friend WithEvents radioSubject As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents radioCorrelation As System.Windows.Forms.RadioButton
    Friend WithEvents radioCovariance As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBoxGraphic As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxGraphSize As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents radioZscore As System.Windows.Forms.RadioButton
    Friend WithEvents radioCenterData As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPC As System.Windows.Forms.ComboBox
End Class
