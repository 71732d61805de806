Imports Padāvr
Namespace Global.Padāvr̥tti
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPadāvr̥tti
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPadāvr̥tti))
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.rbDirectory = New System.Windows.Forms.RadioButton()
        Me.rbSingleTextFile = New System.Windows.Forms.RadioButton()
        Me.cmdBrowse = New System.Windows.Forms.Button()
        Me.bgw = New System.ComponentModel.BackgroundWorker()
        Me.chkIgnorePunctuations = New System.Windows.Forms.CheckBox()
        Me.chkExcludeRoman = New System.Windows.Forms.CheckBox()
        Me.chkExcluedNumeral = New System.Windows.Forms.CheckBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ttp = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtFile
        '
        Me.txtFile.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtFile.Location = New System.Drawing.Point(0, 141)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(484, 20)
        Me.txtFile.TabIndex = 13
        Me.ttp.SetToolTip(Me.txtFile, "ਪਦਾਵ੍ਰੱਤਿ")
        '
        'rbDirectory
        '
        Me.rbDirectory.AutoSize = True
        Me.rbDirectory.Checked = True
        Me.rbDirectory.Location = New System.Drawing.Point(164, 14)
        Me.rbDirectory.Name = "rbDirectory"
        Me.rbDirectory.Size = New System.Drawing.Size(105, 17)
        Me.rbDirectory.TabIndex = 12
        Me.rbDirectory.TabStop = True
        Me.rbDirectory.Text = "Brwose Directory"
        Me.ttp.SetToolTip(Me.rbDirectory, "Option to Browse directory containing TXT or XML files for Input ")
        Me.rbDirectory.UseVisualStyleBackColor = True
        '
        'rbSingleTextFile
        '
        Me.rbSingleTextFile.AutoSize = True
        Me.rbSingleTextFile.Location = New System.Drawing.Point(299, 15)
        Me.rbSingleTextFile.Name = "rbSingleTextFile"
        Me.rbSingleTextFile.Size = New System.Drawing.Size(103, 17)
        Me.rbSingleTextFile.TabIndex = 11
        Me.rbSingleTextFile.Text = "Browse Text File"
        Me.ttp.SetToolTip(Me.rbSingleTextFile, "Option to Browse a TXT or XML file for Input ")
        Me.rbSingleTextFile.UseVisualStyleBackColor = True
        '
        'cmdBrowse
        '
        Me.cmdBrowse.Location = New System.Drawing.Point(164, 36)
        Me.cmdBrowse.Name = "cmdBrowse"
        Me.cmdBrowse.Size = New System.Drawing.Size(238, 42)
        Me.cmdBrowse.TabIndex = 10
        Me.cmdBrowse.Text = "Count"
        Me.ttp.SetToolTip(Me.cmdBrowse, "Browse the Input and Generate the frequecy list.")
        Me.cmdBrowse.UseVisualStyleBackColor = True
        '
        'bgw
        '
        '
        'chkIgnorePunctuations
        '
        Me.chkIgnorePunctuations.AutoSize = True
        Me.chkIgnorePunctuations.Checked = True
        Me.chkIgnorePunctuations.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIgnorePunctuations.Location = New System.Drawing.Point(27, 61)
        Me.chkIgnorePunctuations.Name = "chkIgnorePunctuations"
        Me.chkIgnorePunctuations.Size = New System.Drawing.Size(121, 17)
        Me.chkIgnorePunctuations.TabIndex = 9
        Me.chkIgnorePunctuations.Text = "Ignore Punctuations"
        Me.ttp.SetToolTip(Me.chkIgnorePunctuations, "Option to ignore the punctuation attached to a token while making the match for f" & _
        "requency of a token ")
        Me.chkIgnorePunctuations.UseVisualStyleBackColor = True
        '
        'chkExcludeRoman
        '
        Me.chkExcludeRoman.AutoSize = True
        Me.chkExcludeRoman.Checked = True
        Me.chkExcludeRoman.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExcludeRoman.Location = New System.Drawing.Point(27, 38)
        Me.chkExcludeRoman.Name = "chkExcludeRoman"
        Me.chkExcludeRoman.Size = New System.Drawing.Size(131, 17)
        Me.chkExcludeRoman.TabIndex = 8
        Me.chkExcludeRoman.Text = "Exclude Roman Script"
        Me.ttp.SetToolTip(Me.chkExcludeRoman, "Option to exclude roman script tokens while counting token frequency of non-roma" & _
        "n script text")
        Me.chkExcludeRoman.UseVisualStyleBackColor = True
        '
        'chkExcluedNumeral
        '
        Me.chkExcluedNumeral.AutoSize = True
        Me.chkExcluedNumeral.Checked = True
        Me.chkExcluedNumeral.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExcluedNumeral.Location = New System.Drawing.Point(27, 15)
        Me.chkExcluedNumeral.Name = "chkExcluedNumeral"
        Me.chkExcluedNumeral.Size = New System.Drawing.Size(111, 17)
        Me.chkExcluedNumeral.TabIndex = 7
        Me.chkExcluedNumeral.Text = "Exclude Numerals"
        Me.ttp.SetToolTip(Me.chkExcluedNumeral, "Option to exclude numerical tokens while counting token frequency")
        Me.chkExcluedNumeral.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(161, 81)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(9, 13)
        Me.lblStatus.TabIndex = 14
        Me.lblStatus.Text = "|"
        Me.ttp.SetToolTip(Me.lblStatus, "Status")
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Padāvr.My.Resources.Resources.BRIMELIN_IL
        Me.PictureBox1.Location = New System.Drawing.Point(434, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 15
        Me.PictureBox1.TabStop = False
        Me.ttp.SetToolTip(Me.PictureBox1, "Example Corpus Centre, Sampletown")
        '
        'frmPadāvr̥tti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(484, 161)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.rbDirectory)
        Me.Controls.Add(Me.rbSingleTextFile)
        Me.Controls.Add(Me.cmdBrowse)
        Me.Controls.Add(Me.chkIgnorePunctuations)
        Me.Controls.Add(Me.chkExcludeRoman)
        Me.Controls.Add(Me.chkExcluedNumeral)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(500, 200)
        Me.MinimumSize = New System.Drawing.Size(500, 200)
        Me.Name = "frmPadāvr̥tti"
        Me.Text = "Padāvr̥tti: Word Frequency Counter"
        Me.ttp.SetToolTip(Me, "पदावृत्ती")
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents rbDirectory As System.Windows.Forms.RadioButton
    Friend WithEvents rbSingleTextFile As System.Windows.Forms.RadioButton
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents bgw As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkIgnorePunctuations As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcludeRoman As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcluedNumeral As System.Windows.Forms.CheckBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ttp As System.Windows.Forms.ToolTip

End Class
End Namespace
