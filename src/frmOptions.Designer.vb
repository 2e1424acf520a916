<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents chkLoadWithWindows As System.Windows.Forms.CheckBox
    Friend WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents chkClose As System.Windows.Forms.CheckBox
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents chkOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents lblAuto As System.Windows.Forms.Label
    Friend WithEvents chkAutoSave As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFirst As System.Windows.Forms.Label
    Friend WithEvents lblRight As System.Windows.Forms.Label
    Friend WithEvents chkSplitAt2Spaces As System.Windows.Forms.CheckBox
    Friend WithEvents chkRight2Left As System.Windows.Forms.CheckBox
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents chkSave As System.Windows.Forms.CheckBox
    Friend WithEvents chkTips As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents lblTips As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblTips = New System.Windows.Forms.Label
        Me.chkTips = New System.Windows.Forms.CheckBox
        Me.lblAuto = New System.Windows.Forms.Label
        Me.chkAutoSave = New System.Windows.Forms.CheckBox
        Me.lblTop = New System.Windows.Forms.Label
        Me.chkOnTop = New System.Windows.Forms.CheckBox
        Me.lblClose = New System.Windows.Forms.Label
        Me.chkClose = New System.Windows.Forms.CheckBox
        Me.lblStart = New System.Windows.Forms.Label
        Me.chkLoadWithWindows = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblSave = New System.Windows.Forms.Label
        Me.chkSave = New System.Windows.Forms.CheckBox
        Me.lblFirst = New System.Windows.Forms.Label
        Me.lblRight = New System.Windows.Forms.Label
        Me.chkSplitAt2Spaces = New System.Windows.Forms.CheckBox
        Me.chkRight2Left = New System.Windows.Forms.CheckBox
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTips)
        Me.GroupBox1.Controls.Add(Me.chkTips)
        Me.GroupBox1.Controls.Add(Me.lblAuto)
        Me.GroupBox1.Controls.Add(Me.chkAutoSave)
        Me.GroupBox1.Controls.Add(Me.lblTop)
        Me.GroupBox1.Controls.Add(Me.chkOnTop)
        Me.GroupBox1.Controls.Add(Me.lblClose)
        Me.GroupBox1.Controls.Add(Me.chkClose)
        Me.GroupBox1.Controls.Add(Me.lblStart)
        Me.GroupBox1.Controls.Add(Me.chkLoadWithWindows)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 154)
        Me.GroupBox1.TabIndex = 83
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'lblTips
        '
        Me.lblTips.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTips.Location = New System.Drawing.Point(172, 128)
        Me.lblTips.Name = "lblTips"
        Me.lblTips.Size = New System.Drawing.Size(256, 16)
        Me.lblTips.TabIndex = 59
        Me.lblTips.Text = "Show me tips on launching"
        '
        'chkTips
        '
        Me.chkTips.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkTips.Location = New System.Drawing.Point(12, 128)
        Me.chkTips.Name = "chkTips"
        Me.chkTips.Size = New System.Drawing.Size(89, 24)
        Me.chkTips.TabIndex = 58
        Me.chkTips.Text = "&Show tips"
        '
        'lblAuto
        '
        Me.lblAuto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAuto.Location = New System.Drawing.Point(172, 102)
        Me.lblAuto.Name = "lblAuto"
        Me.lblAuto.Size = New System.Drawing.Size(256, 16)
        Me.lblAuto.TabIndex = 57
        Me.lblAuto.Text = "Create contacts directly in my email client"
        '
        'chkAutoSave
        '
        Me.chkAutoSave.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkAutoSave.Location = New System.Drawing.Point(12, 103)
        Me.chkAutoSave.Name = "chkAutoSave"
        Me.chkAutoSave.Size = New System.Drawing.Size(89, 16)
        Me.chkAutoSave.TabIndex = 56
        Me.chkAutoSave.Text = "&Auto create"
        '
        'lblTop
        '
        Me.lblTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTop.Location = New System.Drawing.Point(172, 76)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(256, 16)
        Me.lblTop.TabIndex = 55
        Me.lblTop.Text = "Keep the window on top of all other windows"
        '
        'chkOnTop
        '
        Me.chkOnTop.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkOnTop.Location = New System.Drawing.Point(12, 75)
        Me.chkOnTop.Name = "chkOnTop"
        Me.chkOnTop.Size = New System.Drawing.Size(82, 17)
        Me.chkOnTop.TabIndex = 54
        Me.chkOnTop.Text = "Stay on &top"
        '
        'lblClose
        '
        Me.lblClose.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblClose.Location = New System.Drawing.Point(172, 50)
        Me.lblClose.Name = "lblClose"
        Me.lblClose.Size = New System.Drawing.Size(256, 16)
        Me.lblClose.TabIndex = 53
        Me.lblClose.Text = "Automatically close when I save a contact"
        '
        'chkClose
        '
        Me.chkClose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkClose.Location = New System.Drawing.Point(12, 48)
        Me.chkClose.Name = "chkClose"
        Me.chkClose.Size = New System.Drawing.Size(118, 21)
        Me.chkClose.TabIndex = 52
        Me.chkClose.Text = "&Close after saving"
        '
        'lblStart
        '
        Me.lblStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStart.Location = New System.Drawing.Point(172, 24)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(256, 16)
        Me.lblStart.TabIndex = 51
        Me.lblStart.Text = "Automatically load when I logon to Windows"
        '
        'chkLoadWithWindows
        '
        Me.chkLoadWithWindows.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkLoadWithWindows.Location = New System.Drawing.Point(12, 24)
        Me.chkLoadWithWindows.Name = "chkLoadWithWindows"
        Me.chkLoadWithWindows.Size = New System.Drawing.Size(130, 18)
        Me.chkLoadWithWindows.TabIndex = 50
        Me.chkLoadWithWindows.Text = "Start with &Windows"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSave)
        Me.GroupBox2.Controls.Add(Me.chkSave)
        Me.GroupBox2.Controls.Add(Me.lblFirst)
        Me.GroupBox2.Controls.Add(Me.lblRight)
        Me.GroupBox2.Controls.Add(Me.chkSplitAt2Spaces)
        Me.GroupBox2.Controls.Add(Me.chkRight2Left)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 160)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(440, 96)
        Me.GroupBox2.TabIndex = 84
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Preferences"
        '
        'lblSave
        '
        Me.lblSave.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSave.Location = New System.Drawing.Point(172, 72)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(256, 16)
        Me.lblSave.TabIndex = 83
        Me.lblSave.Text = "Prompt me to save unsaved contacts"
        '
        'chkSave
        '
        Me.chkSave.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSave.Location = New System.Drawing.Point(12, 72)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.Size = New System.Drawing.Size(89, 16)
        Me.chkSave.TabIndex = 82
        Me.chkSave.Text = "As&k to save"
        '
        'lblFirst
        '
        Me.lblFirst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFirst.Location = New System.Drawing.Point(172, 48)
        Me.lblFirst.Name = "lblFirst"
        Me.lblFirst.Size = New System.Drawing.Size(256, 16)
        Me.lblFirst.TabIndex = 60
        Me.lblFirst.Text = "Use the first 2 words in names as the first name"
        '
        'lblRight
        '
        Me.lblRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRight.Location = New System.Drawing.Point(172, 24)
        Me.lblRight.Name = "lblRight"
        Me.lblRight.Size = New System.Drawing.Size(256, 16)
        Me.lblRight.TabIndex = 58
        Me.lblRight.Text = "Make all text read from right to left"
        '
        'chkSplitAt2Spaces
        '
        Me.chkSplitAt2Spaces.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkSplitAt2Spaces.Location = New System.Drawing.Point(12, 48)
        Me.chkSplitAt2Spaces.Name = "chkSplitAt2Spaces"
        Me.chkSplitAt2Spaces.Size = New System.Drawing.Size(144, 18)
        Me.chkSplitAt2Spaces.TabIndex = 56
        Me.chkSplitAt2Spaces.Text = "&First name has 2 words"
        '
        'chkRight2Left
        '
        Me.chkRight2Left.ForeColor = System.Drawing.SystemColors.WindowText
        Me.chkRight2Left.Location = New System.Drawing.Point(12, 24)
        Me.chkRight2Left.Name = "chkRight2Left"
        Me.chkRight2Left.Size = New System.Drawing.Size(111, 18)
        Me.chkRight2Left.TabIndex = 55
        Me.chkRight2Left.Text = "&Read right to left"
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdCancel.Location = New System.Drawing.Point(292, 264)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(64, 24)
        Me.cmdCancel.TabIndex = 93
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdClose.Location = New System.Drawing.Point(372, 264)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(64, 24)
        Me.cmdClose.TabIndex = 94
        Me.cmdClose.Text = "C&lose"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(450, 296)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
