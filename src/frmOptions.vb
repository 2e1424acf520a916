' Shows check boxes for the program's shared settings and lets the user change them live. On load,
' each box is filled from the shared b-variables, and those values are copied into the form's b1
' fields as a snapshot. Each box's handler writes straight back into its shared variable, so a
' change takes effect before any save; three handlers also act on the main window at once. Close
' or Enter writes the shared values to the registry and updates startup, while Cancel or Escape
' copies the snapshot back. The form paints its own gradient background and frames the labels of
' enabled options.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color


Public Class frmOptions
    ''' <summary>
    ''' Snapshot of the shared settings taken on load, read only by RestoreVariables to undo live
    ''' changes when the dialog is cancelled.
    ''' </summary>
    Dim b1LoadWithWindows As Boolean
    Dim b1AutoSave As Boolean
    Dim b1OnTop As Boolean
    Dim b1SplitNamesAtSecondSpace As Boolean
    Dim b1CloseWindow As Boolean
    Dim b1RightToLeft As Boolean
    Dim b1ConfirmAddress As Boolean
    Dim b1ConfirmSave As Boolean
    Dim b1ShowTips As Boolean

    Private Sub frmOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting Checked to a value that differs from the box's current state raises its
        ' CheckedChanged handler. That handler writes the same value back to the shared variable
        ' and, for three of the boxes, also acts on the main window.
        chkLoadWithWindows.Checked = bLoadWithWindows
        chkAutoSave.Checked = bAutoSave
        chkOnTop.Checked = bOnTop
        chkSplitAt2Spaces.Checked = bSplitNamesAtSecondSpace
        chkClose.Checked = bCloseWindow
        chkRight2Left.Checked = bRightToLeft
        chkSave.Checked = bConfirmSave
        chkTips.Checked = bShowTips

        '----save settings
        b1LoadWithWindows = bLoadWithWindows
        b1AutoSave = bAutoSave
        b1OnTop = bOnTop
        b1SplitNamesAtSecondSpace = bSplitNamesAtSecondSpace
        b1CloseWindow = bCloseWindow
        b1RightToLeft = bRightToLeft
        b1ConfirmAddress = bConfirmAddress
        b1ConfirmSave = bConfirmSave
        b1ShowTips = bShowTips

        ToolTip1.SetToolTip(chkLoadWithWindows, "Automatically load when you logon to Windows")
        ToolTip1.SetToolTip(chkClose, "Automatically close when you save a contact.  Otherwise, keep the window on screen")
        ToolTip1.SetToolTip(chkOnTop, "Keep the window on top of all other windows")
        ToolTip1.SetToolTip(chkRight2Left, "Make all text read from right to left (for example for Arabic")
        ToolTip1.SetToolTip(chkSplitAt2Spaces, "If names have more than 2 words, treat the first 2 words as the first name")
        ToolTip1.SetToolTip(chkAutoSave, "Save contacts directly into your email client without seeing the window")
        ToolTip1.SetToolTip(chkSave, "Prompt me to save unsaved contacts")
        ToolTip1.SetToolTip(chkTips, "Show tips when you launch the application for the first time each day")


        ' Only top-level controls are visited, so controls nested inside a group box keep their
        ' own back color. A transparent back color lets the gradient drawn in frmOptions_Paint
        ' show behind labels, check boxes and group boxes.
        For Each ctrl As Control In Me.Controls
            If TypeOf (ctrl) Is Label _
            Or TypeOf (ctrl) Is CheckBox _
            Or TypeOf (ctrl) Is GroupBox Then
                ctrl.BackColor = Color.Transparent
            End If
        Next

        ' Applies the initial highlight, because the handlers fire only for boxes whose state
        ' actually changed during load.
        HighlightLabels()

    End Sub
Private Sub frmOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        'Create a rectangle that matches the form's dimensions.
        Dim formRectangle As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)

        'Create a LinearGradientBrush from the rectangle and two different Colors
        Dim lbBrush As LinearGradientBrush
        ' Vertical mode blends from light steel blue at the top edge to white at the bottom,
        ' across the form's full height.
        lbBrush = New LinearGradientBrush(formRectangle, LightSteelBlue, White, LinearGradientMode.Vertical)


        'Fill the rectangle with the LinearGradientBrush.
        e.Graphics.FillRectangle(lbBrush, formRectangle)
        ' The brush holds a GDI+ resource, so it is released after each paint rather than left for
        ' the garbage collector.
        lbBrush.Dispose()

    End Sub

    Private Sub frmOptions_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The gradient is scaled to the whole form, so a resize must repaint all of it and not
        ' only the newly exposed area; otherwise old bands of the blend would remain.
        Invalidate()
    End Sub
    Private Sub frmOptions_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        If e.KeyChar = Chr(13) Then  'return key is pressed
            ' Enter behaves like the Close button: settings are saved to the registry before the
            ' dialog closes with OK.
            SaveSettings()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        ElseIf e.KeyChar = Chr(27) Then 'escape key is pressed
            ' Escape behaves like the Cancel button and puts the snapshot back before closing.
            RestoreVariables()
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        End If

    End Sub


#Region "controllers"
    ''' <summary>
    ''' The shared value is updated first so that SetLeftRight reads the new setting. Any exception
    ''' from the main window is swallowed, so the highlight still updates.
    ''' </summary>
    Private Sub chkRight2Left_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRight2Left.CheckedChanged
        bRightToLeft = chkRight2Left.Checked
        Try
            mainWindow.SetLeftRight()
        Catch
        End Try
        HighlightLabels()
    End Sub
    Private Sub chkSplitAt2Spaces_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSplitAt2Spaces.CheckedChanged
        bSplitNamesAtSecondSpace = chkSplitAt2Spaces.Checked
        Try
            ' Names are parsed again under the new splitting rule.
            mainWindow.RefreshAllAndReparse()
        Catch

        End Try
        HighlightLabels()
    End Sub
    Private Sub chkOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOnTop.CheckedChanged
        bOnTop = chkOnTop.Checked
        Try
            ' Applied to the main window at once, before any save.
            mainWindow.TopMost = bOnTop
        Catch

        End Try
        HighlightLabels()
    End Sub
    Private Sub chkLoadWithWindows_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLoadWithWindows.CheckedChanged
        bLoadWithWindows = chkLoadWithWindows.Checked
        HighlightLabels()
    End Sub
    Private Sub chkClose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClose.CheckedChanged
        bCloseWindow = chkClose.Checked
        HighlightLabels()
    End Sub
    Private Sub chkAutoSave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoSave.CheckedChanged
        bAutoSave = chkAutoSave.Checked
        HighlightLabels()
    End Sub
    Private Sub chkTips_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTips.CheckedChanged
        bShowTips = chkTips.Checked
        HighlightLabels()
    End Sub
    Private Sub chkSave_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSave.CheckedChanged
        bConfirmSave = chkSave.Checked
        HighlightLabels()
    End Sub
#End Region
#Region "save & close"
    ''' <summary>
    ''' Writes the shared variables, not the check boxes, as the strings "True" or "False". The
    ''' minimum phone length and the address confirmation have no box here and are written with
    ''' their current values.
    ''' </summary>
    Private Sub SaveSettings()
        SaveRegSetting(REG_ROOT, "MinPhoneNumLength", lMinPhone.ToString)
        SaveRegSetting(REG_ROOT, "2Spaces", bSplitNamesAtSecondSpace.ToString)
        SaveRegSetting(REG_ROOT, "RightToLeft", bRightToLeft.ToString)
        SaveRegSetting(REG_ROOT, "CloseWindow", bCloseWindow.ToString)
        SaveRegSetting(REG_ROOT, "KeepOnTop", bOnTop.ToString)
        SaveRegSetting(REG_ROOT, "LoadAtStart", bLoadWithWindows.ToString)
        SaveRegSetting(REG_ROOT, "AutoSave", bAutoSave.ToString)
        SaveRegSetting(REG_ROOT, "ConfirmAddresses", bConfirmAddress.ToString)
        SaveRegSetting(REG_ROOT, "ConfirmSave", bConfirmSave.ToString)
        SaveRegSetting(REG_ROOT, "ShowTips", bShowTips.ToString)

        ' Startup registration follows the saved value on every save, so saving with the box
        ' cleared removes an existing entry.
        If bLoadWithWindows Then
            AddToStartup()
        Else
            RemoveFromStartup()
        End If
    End Sub
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        'save settings
        SaveSettings()
        ' Setting DialogResult tells the caller that the settings were accepted.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
#End Region

#Region "helper functions"
    ''' <summary>
    ''' Every enabled option gets a single border and a ghost white background on its label, and
    ''' every disabled one gets no border and a transparent background. Refresh repaints at once
    ''' instead of waiting for the next paint message.
    ''' </summary>
    Private Sub HighlightLabels()

        lblStart.BorderStyle = IIf(bLoadWithWindows, BorderStyle.FixedSingle, BorderStyle.None)
        lblAuto.BorderStyle = IIf(bAutoSave, BorderStyle.FixedSingle, BorderStyle.None)
        lblTop.BorderStyle = IIf(bOnTop, BorderStyle.FixedSingle, BorderStyle.None)
        lblFirst.BorderStyle = IIf(bSplitNamesAtSecondSpace, BorderStyle.FixedSingle, BorderStyle.None)
        lblClose.BorderStyle = IIf(bCloseWindow, BorderStyle.FixedSingle, BorderStyle.None)
        lblRight.BorderStyle = IIf(bRightToLeft, BorderStyle.FixedSingle, BorderStyle.None)
        lblSave.BorderStyle = IIf(bConfirmSave, BorderStyle.FixedSingle, BorderStyle.None)
        lblTips.BorderStyle = IIf(bShowTips, BorderStyle.FixedSingle, BorderStyle.None)

        lblStart.BackColor = IIf(bLoadWithWindows, GhostWhite, Transparent)
        lblAuto.BackColor = IIf(bAutoSave, GhostWhite, Transparent)
        lblTop.BackColor = IIf(bOnTop, GhostWhite, Transparent)
        lblFirst.BackColor = IIf(bSplitNamesAtSecondSpace, GhostWhite, Transparent)
        lblClose.BackColor = IIf(bCloseWindow, GhostWhite, Transparent)
        lblRight.BackColor = IIf(bRightToLeft, GhostWhite, Transparent)
        lblSave.BackColor = IIf(bConfirmSave, GhostWhite, Transparent)
        lblTips.BackColor = IIf(bShowTips, GhostWhite, Transparent)

        Refresh()

    End Sub

    ''' <summary>
    ''' Nothing reaches the registry before a save, so cancelling needs no registry write. The three
    ''' options that act on the main window at once are put back through their check boxes, whose
    ''' handlers apply them again.
    ''' </summary>
    Private Sub RestoreVariables()
        'restores variables with original value
        bLoadWithWindows = b1LoadWithWindows
        bAutoSave = b1AutoSave
        bOnTop = b1OnTop
        bSplitNamesAtSecondSpace = b1SplitNamesAtSecondSpace
        bCloseWindow = b1CloseWindow
        bRightToLeft = b1RightToLeft
        bConfirmAddress = b1ConfirmAddress
        bConfirmSave = b1ConfirmSave
        bShowTips = b1ShowTips
        chkOnTop.Checked = b1OnTop
        chkRight2Left.Checked = b1RightToLeft
        chkSplitAt2Spaces.Checked = b1SplitNamesAtSecondSpace
    End Sub
    ''' <summary>
    ''' No registry write happens here, since nothing was saved; the dialog returns Cancel.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        RestoreVariables()
        'close dialog
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region
End Class
