Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

<System.Serializable()> Partial Public Class frmMain

    Public Enum CloseWindowFlags
        DontClose = 0
        CloseWindow = 1
    End Enum

    ' Source text is stored here ready for other processes
    Private sLines() As String
    ' To see what mangling stage we are at
    Public iGuessType As Integer

    Private bDataHasChanged As Boolean
    Private bFirstRun As Boolean
    Private sCopyText As String
    Private bMouseDown As Boolean

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        ' Fix transparent labels for Windows 2000
        Dim MyLabel As Control
        ' Only direct children of the form are made transparent, so the gradient painted in Paint
        ' shows behind them.
        For Each MyLabel In Me.Controls
            If TypeOf MyLabel Is Label Or TypeOf MyLabel Is CheckBox Then
                MyLabel.BackColor = Color.Transparent
            End If
        Next
    End Sub

    Public Property AutoSave() As Boolean
        Get
            Return bAutoSave
        End Get
        Set(ByVal Value As Boolean)
            bAutoSave = Value
        End Set
    End Property

    ' Trying to reduce the flicker when the windows are redrawn
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' The value 128 is the Win32 extended style WS_EX_TOOLWINDOW (0x80). It gives a tool
            ' window frame and keeps the window out of the Alt+Tab list, on top of ShowInTaskbar
            ' being off.
            cp.ExStyle = cp.ExStyle Or 128
            Return cp
        End Get
    End Property

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hopefully run only once
        If bDebugMode Then DebugLogDetails(Nothing)

        ' Enable the resize test
        bFirstRun = True
        ' The sizes and positions for autostart
        ' Will be reset later on by GetSettings
        Visible = False

        ' The current position is the fallback, so a first run without stored values keeps the
        ' designer position. A stored value must parse as an integer for CInt.
        Top = CInt(GetRegSetting(REG_ROOT, "Top", Me.Top.ToString))
        Left = CInt(GetRegSetting(REG_ROOT, "Left", Me.Left.ToString))

        ' Need to set this up here because the parsing and saving depend upon
        ' its existence
        sVCard = New vCard

        ' We must do our bit for the lazy ones that can't RTFM.
        ' Will set defaults for a clean install and make backups
        ' and change version stuff
        GetSettings()

        ' Go off and get our search strings ready
        ReadSearchStrings(sPhoneWorkStrings, sPhoneMobileStrings, sPhoneFaxStrings, sPhoneHomeStrings, sTitleStrings, sCompanyStrings, sWebStrings, sEmailStrings)
        ' Paste in the sig block
        PasteData()

        Dim oneControl As Control

        ' Autosave path: write and open the contact, clear the flag so Closing does not prompt,
        ' then close without ever showing the window.
        If bAutoSave Then
            ' Autosave the vcard
            OpenVCard()
            ' So no questions are asked
            bDataHasChanged = False
            ' And quit
            Me.Close()
        Else
            ' Tips
            Dim tt As ToolTip
            Dim sTip As String
            Dim oneTip As frmTips

            ' The drop point is the sig block or edit box
            picBoxSwap.BringToFront()
            ' Paired with ResumeLayout below, so the tooltips, right-to-left setup and visibility
            ' changes are laid out once.
            SuspendLayout()
            WindowState = FormWindowState.Normal

            tt = ToolTip1
            tt.SetToolTip(txtPasteIn, "Drop and drag a signature block to here or edit the current text")
            tt.SetToolTip(picBoxSwap, "Swap the first and last names")
            tt.SetToolTip(picBoxLogo, "Click for more information about Welnefen")
            tt.SetToolTip(LinkLabel1, "Click for more information about Welnefen")
            tt.SetToolTip(cmdAbout2, "About " & Application.ProductName)
            tt.SetToolTip(cmdExport, "Export the contact as a VCard (VCF)")
            tt.SetToolTip(cmdClear, "Clear the contents of the edit box")
            tt.SetToolTip(cmdGuess, "Click to re-arrange name, title and company")
            tt.SetToolTip(cmdPaste, "Paste the contents of the Windows clipboard into the edit box")
            tt.SetToolTip(cmdSave, "Save the contact to your email client")
            tt.SetToolTip(cmdOptions, "Click to set options")
            tt.SetToolTip(cmdClose, "Close the window")

            sTip = "You cannot edit the fields in the ""Contact Details"" area directly." & vbCrLf
            sTip &= "Instead, edit the text in the ""edit box"""
            sTip &= " on the left."

            ' This is just to save having to set each individual control
            For Each oneControl In Me.Controls
                If Not oneControl.Name.ToUpper = "TXTPASTEIN" And oneControl.Name.StartsWith("txt") Then
                    tt.SetToolTip(oneControl, sTip)
                End If
            Next

            ' Be tidy
            tt = Nothing

            ' Disable Save and Options etc
            EnableButtons()
            ' RTL
            SetLeftRight()

            Visible = True

            ' Nasty trick to fix a weird bug with form visibility.
            TopMost = Not TopMost : TopMost = Not TopMost
            ' This needs to go after the visibility stuff otherwise it will
            ' bring the main window forward and into view - in the case of
            ' SigReader starting on Windows start up
            If bOnTop Then TopMost = bOnTop : BringToFront()
            ResumeLayout()

            ' We can only paste if we have something to paste - obviously!
            cmdPaste.Enabled = idataClipboard.GetDataPresent(DataFormats.UnicodeText)
            ' Give the edit box the focus so the mouse wheel works and then refresh
            Focus() : Refresh()

            ' Tips
            If bShowTips Then

                ' Only the day of the month is compared. Example: a tip shown on the 5th of one
                ' month is not shown again on the 5th of the next month, but is shown on any other
                ' day.
                If iLastTipShownDate <> Now.Day Then
                    ' Set the tip shown date to today
                    iLastTipShownDate = Now.Day()
                    ' We must be new.  Force the popup of the dialog and the sanity check - we can always
                    ' turn this off in the dialog window
                    oneTip = New frmTips
                    With oneTip
                        .TopMost = Not .TopMost : .TopMost = Not .TopMost
                        .ShowDialog(Me)
                    End With
                    oneTip = Nothing
                End If
            End If
        End If

        oneControl = Nothing
        txtPasteIn.Focus()
    End Sub

    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Load sets bFirstRun before the form is shown, so minimizing the window at any later time
        ' closes it instead of minimizing it. The form has no taskbar button and no minimize box
        ' to come back from.
        If bFirstRun AndAlso WindowState = FormWindowState.Minimized Then
            Close()
        End If
    End Sub

    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Just make sure Paste button is enabled if we are the active window, from the clipboard as
        ' it is now
        idataClipboard = If(Clipboard.GetDataObject, New DataObject)
        cmdPaste.Enabled = idataClipboard.GetDataPresent(DataFormats.UnicodeText)
    End Sub

    Private Sub frmMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Recreate bg
        Dim bRect As Rectangle
        Dim bg As LinearGradientBrush

        ' The gradient covers the whole window size, from LightSteelBlue at the top to White at
        ' the bottom.
        bRect = New Rectangle(0, 0, Width - 1, Height - 1)
        bg = New LinearGradientBrush(bRect, Color.LightSteelBlue, Color.White, LinearGradientMode.Vertical)

        If bDebugMode Then DebugLogDetails(Nothing)

        e.Graphics.FillRectangle(bg, bRect)

        bRect = New Rectangle
        bg.Dispose()
        bg = Nothing
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        If bDebugMode Then DebugLogDetails(Nothing)

        ' Errors are logged and the close always proceeds, because e.Cancel is never set.
        Try
            ' Do we want to save?  Do we want to close this app?
            If bDataHasChanged Then
                SaveWithConfirmation()
            End If

            ' Should not really break the unwritten rule and save win pos like this
            ' but if we want to always return to original position...
            SaveRegSetting(REG_ROOT, "Top", Me.Top.ToString)
            SaveRegSetting(REG_ROOT, "Left", Me.Left.ToString)

            mainWindow = Nothing
        Catch ex As Exception
            LogError("Unknown error closing the main window", ex, Nothing)
        End Try
    End Sub

    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        ' Fix easy access to the swap button.
        Dim pgb As PictureBox

        pgb = picBoxSwap

        ' The hit test is inclusive on both edges. For the designer box at (303, 71) of size
        ' 18x22, it accepts X from 303 to 321 and Y from 71 to 93. It does not check
        ' picBoxSwap.Enabled.
        If e.X >= pgb.Location.X And e.X <= pgb.Location.X + pgb.Width _
        And e.Y >= pgb.Location.Y And e.Y <= pgb.Location.Y + pgb.Height Then
            'They clicked the button
            picBoxSwap_Click(sender, EventArgs.Empty)
        End If

        pgb = Nothing
    End Sub

    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is on, so F1 reaches the form even while a child control has the focus. The
        ' file is opened through its registered viewer, and any failure to start it shows the
        ' message.
        Dim helpThing As New Process

        Try
            Select Case e.KeyCode
                Case Keys.F1
                    helpThing.StartInfo.FileName = Application.StartupPath & "\user manual.pdf"
                    helpThing.Start()
            End Select
        Catch
            MsgBox("The file """ & Application.StartupPath & "\user manual.pdf""" & vbCrLf & " is missing or you do not have Adobe Acrobat Reader installed", MsgBoxStyle.Exclamation)
        End Try

        helpThing = Nothing
    End Sub

    Private Sub CleanupText()
        Dim sText As String = Nothing
        Dim oneline As String

        ReplaceSeparators()

        ' Get the source
        For Each oneline In txtPasteIn.Lines
            ' Blank lines are dropped and only spaces are trimmed, so tabs stay. The rebuilt text
            ' ends with a trailing CRLF.
            If oneline <> vbNullString Then
                sText &= oneline.Trim(" "c) & vbCrLf
            End If
        Next

        txtPasteIn.Text = sText
        ' Always set guess back to zero after a paste
        iGuessType = 0
        EnableButtons()
    End Sub

    Private Sub ReplaceSeparators()
        Dim sText As String = txtPasteIn.Text

        ' "|", "¦" and ">" all become line breaks. For example, "Jane Doe | Sales Manager" becomes
        ' "Jane Doe " and " Sales Manager". CleanupText then trims the spaces and drops any empty
        ' lines this creates.
        sText = sText.Replace("|", vbCrLf)
        sText = sText.Replace("¦", vbCrLf)
        sText = sText.Replace(">", vbCrLf)

        ' Update the windows in case of strange chars
        txtPasteIn.Text = sText
        sText = Nothing
    End Sub

    Public Sub RefreshAllAndReparse()
        Dim sArray() As String
        Dim i As Integer
        Dim oneline As String
        Dim sName As String

        If bDebugMode Then DebugLogDetails(Nothing)

        Try
            txtPasteIn.Refresh() : Application.DoEvents()

            ' Set our text buffer to zero bytes
            sLines = Nothing
            ' Now add our stuff back in
            If txtPasteIn.Text <> vbNullString Then
                ' Get the source
                For Each oneline In txtPasteIn.Lines
                    ' Whitespace-only lines are skipped and each kept line is trimmed. sLines
                    ' grows by one slot per kept line, so its last index is the kept count minus
                    ' 1. If every line is blank, sLines stays Nothing, nothing is parsed, and the
                    ' fields keep their previous values.
                    If (Not oneline Is Nothing) AndAlso Trim(oneline) <> vbNullString Then
                        ReDim Preserve sLines(i)
                        sLines(i) = Trim(oneline)
                        i += 1
                    End If
                Next
                ' Don't parse invalid array
                If Not sLines Is Nothing Then
                    ' iGuessType selects the parsing variant and is cycled 0 to 4 by cmdGuess. The
                    ' result replaces sVCard, dropping edits made through the context menu or the
                    ' swap since the last parse.
                    sVCard = ParseSignature(sLines, iGuessType)

                    lblName.Text = sVCard.FullName
                    ' Clearing first and last runs their TextChanged handlers, which rebuild
                    ' lblName from the two fields. The name shown in the end therefore comes from
                    ' first and last, not from FullName set just above.
                    txtFirst.Text = vbNullString : txtLast.Text = vbNullString

                    sName = sVCard.FullName

                    If sName.IndexOf(" ") > -1 Then
                        ' The name contains a space but could be multiple
                        If CountChars(sName, " "c) > 1 Then
                            ' Example with "Mary Ann Smith": when splitting at the second space,
                            ' first is "Mary Ann" and last is "Smith". Otherwise first is "Mary"
                            ' and last is "Ann Smith". Only the first three words are used in the
                            ' second-space case.
                            If bSplitNamesAtSecondSpace Then
                                sArray = sName.Split(" "c)
                                txtFirst.Text = sArray(0) & " " & sArray(1)
                                txtLast.Text = sArray(2)
                            Else
                                txtFirst.Text = sName.Substring(0, sName.IndexOf(" "))
                                txtLast.Text = sName.Substring(sName.IndexOf(" ") + 1)
                            End If
                        Else
                            ' Default to normal name split
                            txtFirst.Text = sName.Substring(0, sName.IndexOf(" "))
                            txtLast.Text = sName.Substring(sName.IndexOf(" ") + 1)
                        End If
                        ' Put into the main structure
                        sVCard.FirstName = txtFirst.Text
                        sVCard.LastName = txtLast.Text
                    Else
                        txtFirst.Text = sVCard.FullName
                        sVCard.FirstName = txtFirst.Text
                    End If

                    ' Now fill in the rest
                    txtTitle.Text = sVCard.Title
                    txtCompany.Text = sVCard.Company
                    txtPhone.Text = sVCard.WorkPhone
                    txtPager.Text = sVCard.Pager
                    txtMobile.Text = sVCard.MobilePhone
                    txtFax.Text = sVCard.Fax
                    txtHome.Text = sVCard.HomePhone
                    txtAddress.Text = sVCard.Address
                    txtWeb.Text = sVCard.URL
                    txtEmail.Text = sVCard.Email
                End If
            End If
            ' Set up the menus again...
            EnableButtons()

            Me.Refresh()
        Catch ex As Exception
            LogError("RefreshAllAndReparse", ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' UpdateVcard runs first so that swaps and menu copies shown in the labels reach the file. The
    ''' temp file is opened through the shell, so the program registered for .vcf handles it. A
    ''' program already running may take the file without a new process, which is not waited for.
    ''' Any exception skips both the flag reset and the close.
    ''' </summary>
    Private Sub OpenVCard()
        Dim vcardPath As String = Nothing
        Dim vcard As New Process

        Try
            ' If they click the launch button, reparse
            UpdateVcard()
            ' Create a temp file and launch it
            vcardPath = CreateVCard(sVCard, Application.CommonAppDataPath & "\temp.vcf")
            With vcard
                With .StartInfo
                    .FileName = vcardPath
                    .UseShellExecute = True
                End With
                .EnableRaisingEvents = True
                If .Start() Then .WaitForInputIdle()
                ' It's all been saved
                bDataHasChanged = False
            End With
            If bCloseWindow Then Close()
        Catch ex As Exception
            LogError("cmdOutlook.Click - launch process", ex, vcardPath)
        End Try

        vcard = Nothing
    End Sub

    ''' <summary>
    ''' Copies the labels back into sVCard, since after parsing the labels hold the values the user
    ''' has accepted or corrected.
    ''' </summary>
    Private Sub UpdateVcard()
        ' Set these up with the sVCard stuff to save them again
        sVCard.FullName = lblName.Text
        sVCard.FirstName = txtFirst.Text
        sVCard.LastName = txtLast.Text

        sVCard.Title = txtTitle.Text
        sVCard.Company = txtCompany.Text
        sVCard.WorkPhone = txtPhone.Text
        sVCard.Pager = txtPager.Text
        sVCard.MobilePhone = txtMobile.Text
        sVCard.Fax = txtFax.Text
        sVCard.HomePhone = txtHome.Text
        sVCard.URL = txtWeb.Text
        sVCard.Email = txtEmail.Text
        sVCard.Address = txtAddress.Text
    End Sub

    Private Sub ClearText()
        Dim oneControl As Control

        ' Clear edit box fields
        lblName.Text = vbNullString : txtPasteIn.Text = vbNullString

        For Each oneControl In Me.Controls
            If TypeOf oneControl Is Label AndAlso oneControl.Name.StartsWith("txt") Then
                oneControl.Text = vbNullString : oneControl.Refresh()
            End If
        Next

        ' The clearing above raised txtPasteIn_TextChanged, which set bDataHasChanged. The reset
        ' below must stay after the clearing, or the next paste or close will ask to save an empty
        ' contact.
        oneControl = Nothing
        ' As you love your secretary...
        bDataHasChanged = False
    End Sub

    Private Sub EnableButtons()
        Dim bEnabled As Boolean
        Dim oneControl As Control

        Try
            ' Any txt* control other than the edit box that holds text enables the buttons. This
            ' is the same set of controls that gets the read-only tooltip in Load.
            For Each oneControl In Me.Controls
                If oneControl.Name.StartsWith("txt") _
                And (Not oneControl.Name.ToUpper = "TXTPASTEIN") _
                And (Not oneControl.Text = vbNullString) Then
                    bEnabled = True
                End If
            Next
        Catch
        End Try

        If bEnabled Then
            cmdSave.ForeColor = Color.Black
            cmdExport.ForeColor = Color.Black
            picBoxSwap.ForeColor = Color.Black
            cmdGuess.ForeColor = Color.Black
            cmdClear.ForeColor = Color.Black

            cmdSave.Enabled = True
            cmdExport.Enabled = True
            picBoxSwap.Enabled = True
            cmdGuess.Enabled = True
            cmdClear.Enabled = True

            cmdSave.FlatAppearance.BorderSize = 2
        Else
            cmdSave.ForeColor = Color.LightGray
            cmdExport.ForeColor = Color.LightGray
            cmdGuess.ForeColor = Color.LightGray
            cmdClear.ForeColor = Color.LightGray

            cmdSave.Enabled = False
            cmdExport.Enabled = False
            picBoxSwap.Enabled = False
            cmdGuess.Enabled = False
            cmdClear.Enabled = False

            cmdSave.FlatAppearance.BorderSize = 1
        End If

        cmdPaste.Enabled = idataClipboard.GetDataPresent(DataFormats.UnicodeText)
        If cmdPaste.Enabled Then
            cmdPaste.ForeColor = Color.Black
        Else
            cmdPaste.ForeColor = Color.LightGray
        End If

        oneControl = Nothing
    End Sub

    Public Sub PasteData()
        If bDebugMode Then DebugLogDetails(Nothing)

        ' If the germ you were culturing in that petri dish attacks...
        If bDataHasChanged Then
            SaveWithConfirmation()
        End If

        ' Parse clipboard data
        idataClipboard = If(Clipboard.GetDataObject, New DataObject)
        ' Formats are tried in order: Unicode text, RTF, OEM text, plain text. If none is present,
        ' the edit box keeps its text, but CleanupText still runs over it.
        If idataClipboard.GetDataPresent(DataFormats.UnicodeText) Then
            txtPasteIn.Text = CStr(idataClipboard.GetData(DataFormats.UnicodeText))
        ElseIf idataClipboard.GetDataPresent(DataFormats.Rtf) Then
            txtPasteIn.Text = CStr(idataClipboard.GetData(DataFormats.Rtf))
        ElseIf idataClipboard.GetDataPresent(DataFormats.OemText) Then
            txtPasteIn.Text = CStr(idataClipboard.GetData(DataFormats.OemText))
        ElseIf idataClipboard.GetDataPresent(DataFormats.Text) Then
            txtPasteIn.Text = CStr(idataClipboard.GetData(DataFormats.Text))
        End If

        CleanupText()
    End Sub

    Private Sub SaveVCard()
        Dim vcardPath As String = Nothing

        Try
            UpdateVcard()

            With SaveFileDialog1
                .AddExtension = True
                .CheckPathExists = True
                .DefaultExt = ".VCF"
                ' The default file name comes from FullName. An empty name offers just ".VCF".
                .FileName = sVCard.FullName & ".VCF"
                .Filter = "VCard files(*.VCF)|*.VCF;|All files (*.*)|*.*"
                .OverwritePrompt = True
                .RestoreDirectory = True
                .Title = "Save contact to VCard"

                ' Only OK writes the file and clears bDataHasChanged. The bCloseWindow check below
                ' runs whether the dialog was accepted, cancelled or failed.
                If .ShowDialog = DialogResult.OK Then
                    vcardPath = CreateVCard(sVCard, .FileName)
                    bDataHasChanged = False
                End If
            End With
        Catch ex As Exception
            LogError("cmdSave.Click - open dialog", ex, vcardPath)
        End Try

        ' Need let people have a choice with this sort of thing,
        ' especially when I added an option under Tools > Options
        If bCloseWindow Then Close()
    End Sub

    ''' <summary>
    ''' Prompts only when confirmation is on and autosave is off. Either answer clears
    ''' bDataHasChanged, even when the save dialog that follows a Yes is cancelled.
    ''' </summary>
    Private Sub SaveWithConfirmation()
        If bConfirmSave And Not bAutoSave Then
            Focus()
            If MsgBox("Save this contact?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                SaveVCard()
            Else
                bDataHasChanged = False
            End If
            bDataHasChanged = False
        End If
    End Sub

    Public Sub SetLeftRight()
        Dim oneControl As Control

        For Each oneControl In Me.Controls
            ' And binds tighter than Or. The test reads as (Label whose name starts with "txt") Or
            ' (any control named "lblName"), so lblName is switched to right-to-left as well.
            If TypeOf oneControl Is Label _
            And oneControl.Name.StartsWith("txt") _
            Or oneControl.Name = "lblName" Then
                ' This is here just in case the txt label control name changes
                ' (and controls that do not have txt as the first part)
                Try
                    If bRightToLeft Then
                        oneControl.RightToLeft() = RightToLeft.Yes
                    Else
                        oneControl.RightToLeft() = RightToLeft.No
                    End If
                Catch ex As Exception
                    ' Throw this line away
                End Try
            End If
        Next

        If bRightToLeft Then
            txtPasteIn.RightToLeft = RightToLeft.Yes
        Else
            txtPasteIn.RightToLeft = RightToLeft.No
        End If

        txtPasteIn.Refresh()

        oneControl = Nothing
    End Sub

    Private Sub txtPasteIn_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles txtPasteIn.DragDrop
        ' DragEnter allows a drop only when Unicode text is present, so this data is available
        ' here.
        Dim sData As String = e.Data.GetData(DataFormats.UnicodeText).ToString

        ' If the germ you were culturing in that petri dish attacks...
        If bDataHasChanged Then
            SaveWithConfirmation()
        End If

        txtPasteIn.Text = sData
        ' Always set guess back to zero after a paste
        CleanupText()
        Focus()
    End Sub

    Private Sub txtPasteIn_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles txtPasteIn.DragEnter
        If e.Data.GetDataPresent(DataFormats.UnicodeText) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub txtPasteIn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtPasteIn.MouseDown
        bMouseDown = True
    End Sub

    Private Sub txtPasteIn_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPasteIn.TextChanged
        If bDebugMode Then DebugLogDetails(Nothing)

        Try
            ' Two exact texts are handled specially. The first sends a made-up exception through
            ' LogError. The second shows a message and then replaces the text, which re-enters
            ' this handler once through the Else branch.
            If txtPasteIn.Text = "THROWMEANERROR" Then
                ' Test the error handler
                Dim newEx As New Exception("Test error message")
                newEx.Source = "Test error source"
                LogError("Test error", newEx, Nothing)
            ElseIf txtPasteIn.Text = "WHOSTHEDADDY" Then
                ' Easter egg
                MsgBox("GarveTra by Alex Morgan.  You wouldn't believe how" & vbCrLf & _
                    "how many hours went into this!  Thanks are due to:" & vbCrLf & vbCrLf & _
                   "Sam Brooks " & vbCrLf & "Jordan Reyes" & vbCrLf & "Chris Dalton" _
                   & vbCrLf & "Pat Quinn" & vbCrLf & "Robin Hale", MsgBoxStyle.Information, "So who is the daddy?")
                txtPasteIn.Text = "Alex Morgan" & vbCrLf & "Chief multiple hat wearer" _
                & vbCrLf & "Welnefen Ltd"
                RefreshAllAndReparse()
            Else
                ' Sort out input text formatting first so the parsing looks OK as well.
                Select Case txtPasteIn.Lines.Length
                    Case 0
                        ' Nothing to parse
                    Case 1
                        ' If we have input manually.
                        RefreshAllAndReparse()
                    Case Else
                        ' If pasted input.
                        RefreshAllAndReparse()
                End Select
            End If
        Catch ex As Exception
            LogError("Edit box text changed", ex, Nothing)
        End Try

        ' Every assignment to txtPasteIn.Text runs this handler, including the ones made by
        ' ReplaceSeparators, CleanupText and ClearText. So any code that sets the text and wants
        ' the contact treated as unchanged must reset bDataHasChanged after the assignment.
        bDataHasChanged = True
        EnableButtons()
    End Sub

    Private Sub lblName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblName.TextChanged
        EnableButtons()
    End Sub

    Private Sub txtFirst_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFirst.TextChanged
        ' FullName is always rebuilt as first, a space, then last. UpdateVcard later copies this
        ' label into sVCard.FullName.
        lblName.Text = txtFirst.Text & " " & txtLast.Text
        EnableButtons()
    End Sub

    Private Sub txtLast_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLast.TextChanged
        lblName.Text = txtFirst.Text & " " & txtLast.Text
        EnableButtons()
    End Sub

    Private Sub ContextMenu2_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu2.Popup
        Dim enableMenu As Boolean
        Dim hasselectedtext As Boolean
        Dim startPos As Integer
        ' Current clipboard data
        Dim dataObj As IDataObject = Clipboard.GetDataObject
        ' Get the line where the cursor is
        Dim lineNum As Integer
        Dim oneMenu As MenuItem
        Dim onect As RichTextBox

        Try
            ' Lets a line of the edit box be copied into a field and added to the search strings
            onect = txtPasteIn
            ' Get the start of the current selection
            SendMessage(onect.Handle, 176, 0, startPos)
            ' Get the line we are on - ZERO BASED INTEGER
            lineNum = SendMessage(onect.Handle, 201, startPos, 0)

            ' lineNum is the zero-based line holding the start of the selection. The length check
            ' keeps it inside Lines, whose count can be one short when the caret sits after the
            ' final line break. With no line there, no copy text is left over from before.
            sCopyText = ""
            If (onect.Text <> vbNullString) AndAlso (lineNum < onect.Lines.Length _
                   AndAlso Not onect.Lines(lineNum) = vbNullString) Then
                sCopyText = onect.Lines(lineNum)
                enableMenu = True
            End If

            onect = Nothing

            ' Every item, including Cut, Copy, Paste and Undo, first follows enableMenu. The lines
            ' below then override the editing items by their own state.
            For Each oneMenu In ContextMenu2.MenuItems
                oneMenu.Enabled = enableMenu
            Next

            ' Sets the items on the context pop up menu to be enabled or not

            ' Changes in selection for mnuCopy stuff
            hasselectedtext = (txtPasteIn.SelectionLength > 0)
            With ContextMenu2
                mnuCopyCopy.Enabled = hasselectedtext
                mnuCopyCut.Enabled = hasselectedtext
            End With

            mnuUndo.Enabled = txtPasteIn.CanUndo
            mnuCopyPaste.Enabled = dataObj.GetDataPresent(DataFormats.Text)

            If ExtractPhoneNumber(sCopyText, lMinPhone) <> vbNullString Then
                ' Enable if there is something to enable
                mnuCopyFax.Enabled = True
                mnuCopyHome.Enabled = True
                mnuCopyMobile.Enabled = True
                mnuCopyPager.Enabled = True
                mnuCopyTelephone.Enabled = True
            End If
        Catch
        Finally
            oneMenu = Nothing
        End Try
    End Sub

    Private Sub mnuCopyCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyCut.Click
        bMouseDown = False
        If txtPasteIn.SelectionLength > 0 Then
            txtPasteIn.Cut()
        End If
    End Sub

    Private Sub mnuCopyCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyCopy.Click
        bMouseDown = False
        If txtPasteIn.SelectionLength > 0 Then
            txtPasteIn.Copy()
        End If
    End Sub

    Private Sub mnuUndo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUndo.Click
        With txtPasteIn
            If .CanUndo Then .Undo()
        End With
    End Sub

    Private Sub mnuCopyPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyPaste.Click
        Dim paste_format As DataFormats.Format = DataFormats.GetFormat(DataFormats.UnicodeText)

        bMouseDown = False

        If txtPasteIn.CanPaste(paste_format) Then
            If (idataClipboard.GetDataPresent(DataFormats.UnicodeText)) Then
                txtPasteIn.Paste(paste_format)
            End If
        End If
    End Sub

    Private Sub mnuCopyTitle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyTitle.Click
        txtTitle.Text = sCopyText
    End Sub

    Private Sub mnuCopyCompany_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyCompany.Click
        txtCompany.Text = sCopyText
    End Sub

    Private Sub mnuCopyTelephone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyTelephone.Click
        ' Add the copied phone prefix to the array
        AddNewPrefix(sCopyText, sPhoneWorkStrings, LineTypes.WorkPhone)
        txtPhone.Text = sCopyText
    End Sub

    Private Sub mnuCopyPager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyPager.Click
        ' Add the copied phone prefix to the array
        AddNewPrefix(sCopyText, sPagerStrings, LineTypes.Pager)
        txtPager.Text = sCopyText
    End Sub

    Private Sub mnuCopyMobile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyMobile.Click
        ' Add the copied phone prefix to the array
        AddNewPrefix(sCopyText, sPhoneMobileStrings, LineTypes.MobilePhone)
        txtMobile.Text = sCopyText
    End Sub

    Private Sub mnuCopyFax_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyFax.Click
        ' Add the copied phone prefix to the array
        AddNewPrefix(sCopyText, sPhoneFaxStrings, LineTypes.Fax)
        txtFax.Text = sCopyText
    End Sub

    Private Sub mnuCopyHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyHome.Click
        ' Add the copied phone prefix to the array
        AddNewPrefix(sCopyText, sPhoneHomeStrings, LineTypes.HomePhone)
        txtHome.Text = sCopyText
    End Sub

    Private Sub mnuCopyEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyEmail.Click
        AddNewPrefix(sCopyText, sEmailStrings, LineTypes.Email)
        txtEmail.Text = sCopyText
    End Sub

    Private Sub mnuCopyWeb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopyWeb.Click
        AddNewPrefix(sCopyText, sWebStrings, LineTypes.Web)
        txtWeb.Text = sCopyText
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Close()
    End Sub

    Private Sub cmdOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOptions.Click
        ShowOptions()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        OpenVCard()
    End Sub

    Private Sub cmdExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExport.Click
        SaveVCard()
    End Sub

    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClear.Click
        ClearIt()
    End Sub

    Private Sub cmdPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPaste.Click
        PasteData()
    End Sub

    Private Sub cmdGuess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGuess.Click

        bDataHasChanged = True

        iGuessType += 1
        ' Try again cycles iGuessType 0, 1, 2, 3, 4, 0 and so on, and marks the contact as changed
        ' because the fields will be regenerated.
        If iGuessType > 4 Then
            ' Reset parsing
            ' Will force "Try again" only one way "up"
            iGuessType = 0
        End If
        RefreshAllAndReparse()
    End Sub

    Private Sub cmdAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbout2.Click
        ShowAbout()
    End Sub

    ''' <summary>
    ''' Each assignment below also runs the first and last TextChanged handlers. The explicit
    ''' rebuild leaves lblName as "First Last" with the swapped values.
    ''' </summary>
    Private Sub picBoxSwap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBoxSwap.Click
        Dim TempHold As String

        bDataHasChanged = True

        ' Allow swapping of first and last names if sVCard.FullName is garbled
        TempHold = txtFirst.Text
        ' The ever popular flip-flop!
        txtFirst.Text = txtLast.Text : txtLast.Text = TempHold
        ' And the rebuilding
        lblName.Text = txtFirst.Text & " " & txtLast.Text
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        BrowseToCB()
    End Sub

    Private Sub picBoxLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBoxLogo.Click
        BrowseToCB()
    End Sub

    Private Sub picBoxLogo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBoxLogo.MouseEnter
        Cursor = Cursors.Hand
    End Sub

    Private Sub picBoxLogo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBoxLogo.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub ClearIt()
        ' As you love your secretary...
        If bDataHasChanged Then
            SaveWithConfirmation()
        End If

        ' SaveWithConfirmation leaves the flag set when confirmation is off. It is reset here so
        ' ClearText starts from an unchanged state.
        bDataHasChanged = False
        ClearText()
        EnableButtons()
    End Sub

    Private Sub ShowAbout()
        Dim AboutWindow As frmAbout
        AboutWindow = New frmAbout
        AboutWindow.TopMost = Me.TopMost
        ' Go on about yourself and make me wait
        AboutWindow.ShowDialog()
        AboutWindow.Close()
        AboutWindow.Dispose()
    End Sub

    Private Sub ShowOptions()
        ' Call options window
        Dim oWin As frmOptions
        oWin = New frmOptions
        With oWin
            .StartPosition = FormStartPosition.CenterParent
            .TopMost = Me.TopMost
            .ShowDialog()
            .Close()
            .Dispose()
        End With

        oWin = Nothing
    End Sub

    Private Sub pbAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowAbout()
    End Sub

    Private Sub pbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()

    End Sub

    Private Sub pbOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowOptions()

    End Sub
End Class
