Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ContextMenu2 As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyPaste As System.Windows.Forms.MenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mnuCopyCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyTitle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyCompany As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyTelephone As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyPager As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyMobile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyFax As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyHome As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyEmail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyWeb As System.Windows.Forms.MenuItem
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtPasteIn As System.Windows.Forms.RichTextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtMobile As System.Windows.Forms.Label
    Friend WithEvents txtPhone As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtLast As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFirst As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtWeb As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.Label
    Friend WithEvents txtAddress As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtHome As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtCompany As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents picBoxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuUndo As System.Windows.Forms.MenuItem
    Friend WithEvents picBoxSwap As System.Windows.Forms.PictureBox
    Friend WithEvents txtPager As System.Windows.Forms.Label
    Friend WithEvents cmdGuess As System.Windows.Forms.Button
    Friend WithEvents cmdPaste As System.Windows.Forms.Button
    Friend WithEvents cmdClear As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents cmdOptions As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdAbout2 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ContextMenu2 = New System.Windows.Forms.ContextMenu
        Me.mnuCopyCut = New System.Windows.Forms.MenuItem
        Me.mnuCopyCopy = New System.Windows.Forms.MenuItem
        Me.mnuCopyPaste = New System.Windows.Forms.MenuItem
        Me.mnuUndo = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuCopyTitle = New System.Windows.Forms.MenuItem
        Me.mnuCopyCompany = New System.Windows.Forms.MenuItem
        Me.mnuCopyTelephone = New System.Windows.Forms.MenuItem
        Me.mnuCopyPager = New System.Windows.Forms.MenuItem
        Me.mnuCopyMobile = New System.Windows.Forms.MenuItem
        Me.mnuCopyFax = New System.Windows.Forms.MenuItem
        Me.mnuCopyHome = New System.Windows.Forms.MenuItem
        Me.mnuCopyEmail = New System.Windows.Forms.MenuItem
        Me.mnuCopyWeb = New System.Windows.Forms.MenuItem
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picBoxSwap = New System.Windows.Forms.PictureBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtPasteIn = New System.Windows.Forms.RichTextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblName = New System.Windows.Forms.Label
        Me.txtMobile = New System.Windows.Forms.Label
        Me.txtPhone = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtLast = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtFirst = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtWeb = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtHome = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtCompany = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.txtPager = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdGuess = New System.Windows.Forms.Button
        Me.cmdPaste = New System.Windows.Forms.Button
        Me.cmdClear = New System.Windows.Forms.Button
        Me.cmdExport = New System.Windows.Forms.Button
        Me.cmdOptions = New System.Windows.Forms.Button
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdAbout2 = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.picBoxLogo = New System.Windows.Forms.PictureBox
        CType(Me.picBoxSwap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveFileDialog1
        '
        '
        'ContextMenu2
        '
        Me.ContextMenu2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCopyCut, Me.mnuCopyCopy, Me.mnuCopyPaste, Me.mnuUndo, Me.MenuItem1, Me.mnuCopyTitle, Me.mnuCopyCompany, Me.mnuCopyTelephone, Me.mnuCopyPager, Me.mnuCopyMobile, Me.mnuCopyFax, Me.mnuCopyHome, Me.mnuCopyEmail, Me.mnuCopyWeb})
        '
        'mnuCopyCut
        '
        Me.mnuCopyCut.Index = 0
        Me.mnuCopyCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.mnuCopyCut.Text = "Cu&t"
        '
        'mnuCopyCopy
        '
        Me.mnuCopyCopy.Index = 1
        Me.mnuCopyCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuCopyCopy.Text = "Cop&y"
        '
        'mnuCopyPaste
        '
        Me.mnuCopyPaste.Index = 2
        Me.mnuCopyPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuCopyPaste.Text = "&Paste"
        '
        'mnuUndo
        '
        Me.mnuUndo.Index = 3
        Me.mnuUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnuUndo.Text = "&Undo"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 4
        Me.MenuItem1.Text = "-"
        '
        'mnuCopyTitle
        '
        Me.mnuCopyTitle.Index = 5
        Me.mnuCopyTitle.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftT
        Me.mnuCopyTitle.ShowShortcut = False
        Me.mnuCopyTitle.Text = "T&itle"
        '
        'mnuCopyCompany
        '
        Me.mnuCopyCompany.Index = 6
        Me.mnuCopyCompany.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftC
        Me.mnuCopyCompany.ShowShortcut = False
        Me.mnuCopyCompany.Text = "&Company"
        '
        'mnuCopyTelephone
        '
        Me.mnuCopyTelephone.Index = 7
        Me.mnuCopyTelephone.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftP
        Me.mnuCopyTelephone.ShowShortcut = False
        Me.mnuCopyTelephone.Text = "&Phone"
        '
        'mnuCopyPager
        '
        Me.mnuCopyPager.Index = 8
        Me.mnuCopyPager.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftG
        Me.mnuCopyPager.ShowShortcut = False
        Me.mnuCopyPager.Text = "Pa&ger"
        '
        'mnuCopyMobile
        '
        Me.mnuCopyMobile.Index = 9
        Me.mnuCopyMobile.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftM
        Me.mnuCopyMobile.ShowShortcut = False
        Me.mnuCopyMobile.Text = "&Mobile"
        '
        'mnuCopyFax
        '
        Me.mnuCopyFax.Index = 10
        Me.mnuCopyFax.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF
        Me.mnuCopyFax.ShowShortcut = False
        Me.mnuCopyFax.Text = "&Fax"
        '
        'mnuCopyHome
        '
        Me.mnuCopyHome.Index = 11
        Me.mnuCopyHome.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftH
        Me.mnuCopyHome.ShowShortcut = False
        Me.mnuCopyHome.Text = "&Home"
        '
        'mnuCopyEmail
        '
        Me.mnuCopyEmail.Index = 12
        Me.mnuCopyEmail.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftE
        Me.mnuCopyEmail.ShowShortcut = False
        Me.mnuCopyEmail.Text = "&Email"
        '
        'mnuCopyWeb
        '
        Me.mnuCopyWeb.Index = 13
        Me.mnuCopyWeb.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftW
        Me.mnuCopyWeb.ShowShortcut = False
        Me.mnuCopyWeb.Text = "&Web"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'picBoxSwap
        '
        Me.picBoxSwap.BackColor = System.Drawing.Color.Transparent
        Me.picBoxSwap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picBoxSwap.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBoxSwap.Image = CType(resources.GetObject("picBoxSwap.Image"), System.Drawing.Image)
        Me.picBoxSwap.Location = New System.Drawing.Point(303, 71)
        Me.picBoxSwap.Name = "picBoxSwap"
        Me.picBoxSwap.Size = New System.Drawing.Size(18, 22)
        Me.picBoxSwap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBoxSwap.TabIndex = 72
        Me.picBoxSwap.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picBoxSwap, "Click to swap the first and last names")
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Location = New System.Drawing.Point(5, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(251, 292)
        Me.Label13.TabIndex = 22
        '
        'txtPasteIn
        '
        Me.txtPasteIn.AllowDrop = True
        Me.txtPasteIn.AutoWordSelection = True
        Me.txtPasteIn.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPasteIn.ContextMenu = Me.ContextMenu2
        Me.txtPasteIn.DetectUrls = False
        Me.txtPasteIn.HideSelection = False
        Me.txtPasteIn.Location = New System.Drawing.Point(9, 15)
        Me.txtPasteIn.Name = "txtPasteIn"
        Me.txtPasteIn.Size = New System.Drawing.Size(243, 208)
        Me.txtPasteIn.TabIndex = 0
        Me.txtPasteIn.Text = ""
        Me.txtPasteIn.WordWrap = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LinkLabel1.Location = New System.Drawing.Point(499, 283)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(183, 36)
        Me.LinkLabel1.TabIndex = 15
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Click here for info about Welnefen"
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblName.Location = New System.Drawing.Point(324, 33)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(160, 20)
        Me.lblName.TabIndex = 1
        '
        'txtMobile
        '
        Me.txtMobile.AllowDrop = True
        Me.txtMobile.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtMobile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMobile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMobile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtMobile.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMobile.Location = New System.Drawing.Point(324, 222)
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.Size = New System.Drawing.Size(160, 20)
        Me.txtMobile.TabIndex = 8
        '
        'txtPhone
        '
        Me.txtPhone.AllowDrop = True
        Me.txtPhone.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPhone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPhone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPhone.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPhone.Location = New System.Drawing.Point(324, 168)
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.Size = New System.Drawing.Size(160, 20)
        Me.txtPhone.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(265, 88)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 16)
        Me.Label12.TabIndex = 67
        Me.Label12.Text = "Last"
        '
        'txtLast
        '
        Me.txtLast.AllowDrop = True
        Me.txtLast.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtLast.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLast.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtLast.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtLast.Location = New System.Drawing.Point(324, 87)
        Me.txtLast.Name = "txtLast"
        Me.txtLast.Size = New System.Drawing.Size(160, 20)
        Me.txtLast.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Location = New System.Drawing.Point(265, 62)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 16)
        Me.Label11.TabIndex = 66
        Me.Label11.Text = "First"
        '
        'txtFirst
        '
        Me.txtFirst.AllowDrop = True
        Me.txtFirst.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFirst.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFirst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFirst.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFirst.Location = New System.Drawing.Point(324, 60)
        Me.txtFirst.Name = "txtFirst"
        Me.txtFirst.Size = New System.Drawing.Size(160, 20)
        Me.txtFirst.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(498, 225)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 16)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "Web"
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(498, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 16)
        Me.Label9.TabIndex = 64
        Me.Label9.Text = "Address:"
        '
        'txtWeb
        '
        Me.txtWeb.AllowDrop = True
        Me.txtWeb.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtWeb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeb.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtWeb.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtWeb.Location = New System.Drawing.Point(498, 250)
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.Size = New System.Drawing.Size(176, 20)
        Me.txtWeb.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(498, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "Email"
        '
        'txtEmail
        '
        Me.txtEmail.AllowDrop = True
        Me.txtEmail.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtEmail.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtEmail.Location = New System.Drawing.Point(498, 195)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(176, 20)
        Me.txtEmail.TabIndex = 13
        '
        'txtAddress
        '
        Me.txtAddress.AllowDrop = True
        Me.txtAddress.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtAddress.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAddress.Location = New System.Drawing.Point(498, 56)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(176, 106)
        Me.txtAddress.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(265, 277)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(64, 16)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "Home"
        '
        'txtHome
        '
        Me.txtHome.AllowDrop = True
        Me.txtHome.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtHome.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHome.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtHome.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHome.Location = New System.Drawing.Point(324, 276)
        Me.txtHome.Name = "txtHome"
        Me.txtHome.Size = New System.Drawing.Size(160, 20)
        Me.txtHome.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(265, 250)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 16)
        Me.Label6.TabIndex = 61
        Me.Label6.Text = "Fax"
        '
        'txtFax
        '
        Me.txtFax.AllowDrop = True
        Me.txtFax.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFax.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtFax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFax.Location = New System.Drawing.Point(324, 249)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(160, 20)
        Me.txtFax.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(265, 223)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "Mobile"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(265, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "Telephone"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(265, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Company"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(265, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Title"
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Location = New System.Drawing.Point(265, 34)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 16)
        Me.Label16.TabIndex = 47
        Me.Label16.Text = "Name"
        '
        'txtCompany
        '
        Me.txtCompany.AllowDrop = True
        Me.txtCompany.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtCompany.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCompany.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCompany.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtCompany.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCompany.Location = New System.Drawing.Point(324, 141)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(160, 20)
        Me.txtCompany.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label17.Location = New System.Drawing.Point(11, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 13)
        Me.Label17.TabIndex = 73
        Me.Label17.Text = "Edit Box"
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label19.Location = New System.Drawing.Point(264, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(81, 13)
        Me.Label19.TabIndex = 82
        Me.Label19.Text = "Contact Details"
        '
        'txtTitle
        '
        Me.txtTitle.AllowDrop = True
        Me.txtTitle.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtTitle.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTitle.Location = New System.Drawing.Point(324, 114)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(160, 20)
        Me.txtTitle.TabIndex = 4
        '
        'Timer1
        '
        '
        'txtPager
        '
        Me.txtPager.AllowDrop = True
        Me.txtPager.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtPager.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPager.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPager.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPager.Location = New System.Drawing.Point(324, 195)
        Me.txtPager.Name = "txtPager"
        Me.txtPager.Size = New System.Drawing.Size(160, 20)
        Me.txtPager.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(265, 196)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 16)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Pager"
        '
        'cmdGuess
        '
        Me.cmdGuess.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdGuess.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdGuess.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdGuess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdGuess.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdGuess.Location = New System.Drawing.Point(610, 20)
        Me.cmdGuess.Name = "cmdGuess"
        Me.cmdGuess.Size = New System.Drawing.Size(64, 24)
        Me.cmdGuess.TabIndex = 86
        Me.cmdGuess.Text = "&Try again"
        Me.cmdGuess.UseVisualStyleBackColor = False
        '
        'cmdPaste
        '
        Me.cmdPaste.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdPaste.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdPaste.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdPaste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdPaste.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdPaste.Location = New System.Drawing.Point(685, 20)
        Me.cmdPaste.Name = "cmdPaste"
        Me.cmdPaste.Size = New System.Drawing.Size(64, 24)
        Me.cmdPaste.TabIndex = 87
        Me.cmdPaste.Text = "&Paste"
        Me.cmdPaste.UseVisualStyleBackColor = False
        '
        'cmdClear
        '
        Me.cmdClear.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdClear.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClear.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdClear.Location = New System.Drawing.Point(685, 62)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(64, 24)
        Me.cmdClear.TabIndex = 88
        Me.cmdClear.Text = "C&lear"
        Me.cmdClear.UseVisualStyleBackColor = False
        '
        'cmdExport
        '
        Me.cmdExport.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdExport.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdExport.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdExport.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdExport.Location = New System.Drawing.Point(685, 146)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(64, 24)
        Me.cmdExport.TabIndex = 90
        Me.cmdExport.Text = "&Export"
        Me.cmdExport.UseVisualStyleBackColor = False
        '
        'cmdOptions
        '
        Me.cmdOptions.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdOptions.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOptions.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOptions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdOptions.Location = New System.Drawing.Point(685, 188)
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.Size = New System.Drawing.Size(64, 24)
        Me.cmdOptions.TabIndex = 91
        Me.cmdOptions.Text = "&Options"
        Me.cmdOptions.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdClose.Location = New System.Drawing.Point(685, 230)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(64, 24)
        Me.cmdClose.TabIndex = 92
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'cmdAbout2
        '
        Me.cmdAbout2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmdAbout2.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdAbout2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdAbout2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdAbout2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmdAbout2.Location = New System.Drawing.Point(685, 269)
        Me.cmdAbout2.Name = "cmdAbout2"
        Me.cmdAbout2.Size = New System.Drawing.Size(64, 24)
        Me.cmdAbout2.TabIndex = 93
        Me.cmdAbout2.Text = "&About"
        Me.cmdAbout2.UseVisualStyleBackColor = False
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.cmdSave.FlatAppearance.BorderSize = 2
        Me.cmdSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Black
        Me.cmdSave.Location = New System.Drawing.Point(685, 104)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(64, 24)
        Me.cmdSave.TabIndex = 89
        Me.cmdSave.Text = "&Save"
        Me.cmdSave.UseVisualStyleBackColor = False
        '
        'picBoxLogo
        '
        Me.picBoxLogo.BackColor = System.Drawing.Color.Transparent
        Me.picBoxLogo.Image = CType(resources.GetObject("picBoxLogo.Image"), System.Drawing.Image)
        Me.picBoxLogo.Location = New System.Drawing.Point(23, 225)
        Me.picBoxLogo.Name = "picBoxLogo"
        Me.picBoxLogo.Size = New System.Drawing.Size(205, 65)
        Me.picBoxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBoxLogo.TabIndex = 71
        Me.picBoxLogo.TabStop = False
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(753, 297)
        Me.Controls.Add(Me.cmdAbout2)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdOptions)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdClear)
        Me.Controls.Add(Me.cmdPaste)
        Me.Controls.Add(Me.cmdGuess)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPager)
        Me.Controls.Add(Me.picBoxSwap)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.picBoxLogo)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.txtMobile)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.txtLast)
        Me.Controls.Add(Me.txtFirst)
        Me.Controls.Add(Me.txtWeb)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.txtHome)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtPasteIn)
        Me.Controls.Add(Me.Label13)
        Me.ForeColor = System.Drawing.SystemColors.Window
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.Text = "Welnefen - Integrated Communications"
        Me.TransparencyKey = System.Drawing.Color.Firebrick
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.picBoxSwap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
