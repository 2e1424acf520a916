Imports Microsoft.Win32

''' <summary>
''' One test a job, through the forms and modules as the program joins them.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' The loader is driven as the tray would drive it: its tray icon's tooltip, a double-click
    ''' that opens the main window, and a Paste item that reuses that window. Setting
    ''' iLastTipShownDate to today's day first marks today's tip as shown, so no tip dialog opens
    ''' along the way.
    ''' </summary>
    <Fact>
    Public Sub TrayIconShowsTheClipboardAndOpensOneMainWindow()
        Clipboard.SetText(Sig)
        iLastTipShownDate = Now.Day
        ' The runner's own arguments may read as /D, so the "Debug Mode On" box is answered too.
        Using answers As New Answerer, loader As New frmLoader
            ' DoEvents lets the loader finish loading before its mutex and tray icon are checked.
            loader.Show() : Application.DoEvents()
            ' Loading may have read the runner's arguments as /D and turned debug mode on, so it
            ' is switched off before the window is opened.
            bDebugMode = False
            Assert.True(bMutexCreated)
            Assert.True(loader.NotifyIcon1.Visible)
            Assert.NotNull(loader.NotifyIcon1.Icon)

            ' A mouse move over the icon copies the clipboard into the tooltip, cut to its first
            ' 63 characters. In this signature the first four lines and their breaks take 54
            ' characters, so the tooltip ends partway through the mobile line.
            Raise(loader, "NotifyIcon1_MouseMove", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
            Assert.Equal(Sig.Substring(0, 63), loader.NotifyIcon1.Text)

            ' The double-click handler opens the main window and stores it in the shared
            ' mainWindow, which the next assertions read.
            Raise(loader, "NotifyIcon1_DoubleClick", EventArgs.Empty)
            Dim opened = mainWindow
            Assert.True(opened.Visible)
            Assert.Equal("Sales Manager", opened.txtTitle.Text)

            ' The Paste item is clicked while a window is still open. The same window must be
            ' reused, and it must parse the new clipboard: name on the first line, and the company
            ' recognised from its keyword on the second.
            Clipboard.SetText("John Smith" & vbLf & "Widgets Inc")
            Raise(loader, "mnuPaste_Click", EventArgs.Empty)
            Assert.Same(opened, mainWindow)
            Assert.Equal("John Smith", opened.lblName.Text)
            Assert.Equal("Widgets Inc", opened.txtCompany.Text)
            ' Closing clears mainWindow, so the next test starts with no window from this one.
            opened.Close()
            ' Mono's finalizer removes a tray icon that is still shown after its display has gone.
            loader.NotifyIcon1.Visible = False
        End Using
    End Sub

    <Fact>
    Public Sub OpenParsesTheClipboardIntoTheFields()
        Dim form = OpenMain(Sig)
        Assert.Equal("Jane Doe", form.lblName.Text)
        Assert.Equal("Jane", form.txtFirst.Text)
        Assert.Equal("Doe", form.txtLast.Text)
        Assert.Equal("Sales Manager", form.txtTitle.Text)
        Assert.Equal("Acme Ltd", form.txtCompany.Text)
        Assert.Equal("+44 20 7946 0000", form.txtPhone.Text)
        Assert.Equal("07700 900123", form.txtMobile.Text)
        Assert.Equal("jane.doe@acme.example", form.txtEmail.Text)
        Assert.Equal("http://www.acme.example", form.txtWeb.Text)
        ' Trim removes any line break the address box holds around the address line.
        Assert.Equal("1 High Street, London", form.txtAddress.Text.Trim)
        form.Close()
    End Sub

    <Fact>
    Public Sub EditingOrDroppingTextReparsesAndSeparatorsSplitLines()
        ' The vertical bar, broken bar and greater-than signs split a line as line breaks do. One
        ' pasted line therefore becomes three lines, and blank lines are filtered out before
        ' comparing because the split can leave some.
        Dim form = OpenMain("Jane Doe | Sales Manager ¦ Acme Ltd")
        Assert.Equal({"Jane Doe", "Sales Manager", "Acme Ltd"}, form.txtPasteIn.Lines.Where(Function(l) l <> "").ToArray)
        Assert.Equal("Acme Ltd", form.txtCompany.Text)

        ' Setting Text alone, with no button, is enough to reparse the fields.
        form.txtPasteIn.Text = "Alex Morgan" & vbLf & "Chief Engineer"
        Assert.Equal("Alex Morgan", form.lblName.Text)
        Assert.Equal("Chief Engineer", form.txtTitle.Text)

        ' The drop handler is called directly with a Unicode text data object. Its ">" splits the
        ' text into a name and a company, just as pasted text is split.
        Dim dropped As New DataObject(DataFormats.UnicodeText, "John Smith > Widgets Inc")
        Raise(form, "txtPasteIn_DragDrop", New DragEventArgs(dropped, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
        Assert.Equal("John Smith", form.lblName.Text)
        Assert.Equal("Widgets Inc", form.txtCompany.Text)
        form.Close()
    End Sub

    ''' <summary>
    ''' Each Try Again press moves iGuessType on by one and reparses. The two unknown lines go to
    ''' title/company, then company only, then title only, then neither, then swapped. The state is
    ''' recorded before each of the five presses, so the last press wraps 4 back to 0.
    ''' </summary>
    <Fact>
    Public Sub TryAgainCyclesTheFiveGuesses()
        Dim form = OpenMain("Jane Doe" & vbLf & "Foo Bar" & vbLf & "Baz Qux")
        Dim seen As New List(Of String)
        For i = 1 To 5
            seen.Add(form.iGuessType & ":" & form.txtTitle.Text & "/" & form.txtCompany.Text)
            form.cmdGuess.PerformClick()
        Next
        Assert.Equal({"0:Foo Bar/Baz Qux", "1:/Foo Bar", "2:Foo Bar/", "3:/", "4:Baz Qux/Foo Bar"}, seen.ToArray)
        Assert.Equal(0, form.iGuessType)
        form.Close()
    End Sub

    <Fact>
    Public Sub SwapExchangesFirstAndLastNameAlsoFromItsSpotOnTheForm()
        Dim form = OpenMain("Jane Doe")
        ' The swap handler reverses the name's two words, so the displayed name shows the last
        ' name first.
        Raise(form, "picBoxSwap_Click", EventArgs.Empty)
        Assert.Equal("Doe Jane", form.lblName.Text)
        Dim spot = form.picBoxSwap.Location
        ' A left mouse-down on the form, one pixel inside the swap picture's location, swaps
        ' again. First and last names are back where the paste put them.
        Raise(form, "frmMain_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, spot.X + 1, spot.Y + 1, 0))
        Assert.Equal("Jane", form.txtFirst.Text)
        Assert.Equal("Doe", form.txtLast.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ClearAsksToSaveChangesThenPasteReadsTheClipboardAgain()
        Dim form = OpenMain(Sig)
        ' bConfirmSave is shared module state. It is set so Clear asks before discarding, and
        ' reset in Finally so other tests see no prompt.
        bConfirmSave = True
        Try
            ' Editing the pasted text gives Clear a change to ask about. Answering No discards it
            ' without saving.
            form.txtPasteIn.Text = "Alex Morgan"
            Using answers As New Answerer("No")
                form.cmdClear.PerformClick()
                Assert.Contains("Save this contact?", answers.All)
            End Using
            Assert.Equal("", form.txtPasteIn.Text)
            Assert.Equal("", form.txtTitle.Text)
            Assert.False(form.cmdSave.Enabled)

            ' The clipboard still holds the signature, so Paste refills the fields from it.
            form.cmdPaste.PerformClick()
            Assert.Equal("Sales Manager", form.txtTitle.Text)
        Finally
            bConfirmSave = False
        End Try
        form.Close()
    End Sub

    <Fact>
    Public Sub SaveWritesTheVCardAndHandsItToTheMailProgram()
        ' The card is written to temp.vcf under the common application data folder. It and the
        ' error log are deleted first, so what is read afterwards comes from this run.
        Dim temp = Path.Combine(Application.CommonAppDataPath, "temp.vcf")
        File.Delete(temp)
        File.Delete(Beside("error.txt"))
        Dim form = OpenMain(Sig)
        ' Swapping before saving proves the card is built from the edited fields, not from the
        ' original parse: FN reads last name first.
        Raise(form, "picBoxSwap_Click", EventArgs.Empty)
        form.cmdSave.PerformClick()
        Dim card = File.ReadAllText(temp)
        Assert.Contains("FN:Doe Jane", card)
        Assert.Contains("TEL;CELL;VOICE:07700 900123", card)
        ' No mail program starts here, so the hand-over is logged and the window stays.
        Assert.Contains("(cmdOutlook.Click - launch process)", File.ReadAllText(Beside("error.txt")))
        form.Close()
    End Sub

    <Fact>
    Public Sub ExportSavesTheVCardWhereTheDialogSaysAndClosesWhenAsked()
        ' A unique name in the temp folder keeps runs from reading each other's export.
        Dim target = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".VCF")
        Dim form = OpenMain(Sig)
        ' bCloseWindow makes the main window close once the export is saved. It is reset after the
        ' dialog so later tests keep their windows.
        bCloseWindow = True
        ' Before Save is pressed, the callback overwrites the file-name combo box, the one holding
        ' the suggested ".VCF" name, with the target path.
        Using answers As New Answerer("Save", Sub(dialog) dialog.Controls.OfType(Of ComboBox).First(Function(c) c.Text.EndsWith(".VCF")).Text = target)
            form.cmdExport.PerformClick()
            ' The suggested file name is the full name followed by ".VCF".
            Assert.Contains("Jane Doe.VCF", answers.All)
        End Using
        bCloseWindow = False
        Assert.Contains("ORG:Acme Ltd", File.ReadAllText(target))
        ' mainWindow is Nothing because the window closed after exporting.
        Assert.Null(mainWindow)
        File.Delete(target)
    End Sub

    <Fact>
    Public Sub ContextMenuCopiesTheCaretLineIntoAFieldAndLearnsItsPrefix()
        Dim form = OpenMain("Jane Doe" & vbLf & "Acme Ltd" & vbLf & "Handy: 07700 900123" & vbLf & "Natel 07700 900124")
        Dim box = form.txtPasteIn
        ' Lines are counted from zero, so the caret sits at the start of the second line. The
        ' popup handler enables the copy items for the line holding the caret.
        box.SelectionStart = box.GetFirstCharIndexFromLine(1)
        Raise(form, "ContextMenu2_Popup", EventArgs.Empty)
        Assert.True(form.mnuCopyTitle.Enabled)
        form.mnuCopyTitle.PerformClick()
        ' Copy to Title takes the whole caret line as the title, even though it reads like a
        ' company.
        Assert.Equal("Acme Ltd", form.txtTitle.Text)

        ' The caret is three characters into the line, so the line is found from any caret
        ' position, not only its start.
        box.SelectionStart = box.GetFirstCharIndexFromLine(2) + 3
        Raise(form, "ContextMenu2_Popup", EventArgs.Empty)
        Using answers As New Answerer("Yes")
            ' Copying to Mobile offers to learn the word before the number, upper-cased, as a
            ' mobile prefix. Answering Yes adds it.
            form.mnuCopyMobile.PerformClick()
            Assert.Contains("add HANDY to your list of prefixes for mobile numbers", answers.All)
        End Using
        ' The whole line goes into the mobile box, label included.
        Assert.Equal("Handy: 07700 900123", form.txtMobile.Text)

        ' A second prefix lands right after the first, in memory and in the registry alike.
        box.SelectionStart = box.GetFirstCharIndexFromLine(3)
        ' The caret now sits at the start of the fourth line, whose word before the number is
        ' learned next.
        Raise(form, "ContextMenu2_Popup", EventArgs.Empty)
        Using answers As New Answerer("Yes")
            form.mnuCopyMobile.PerformClick()
            Assert.Contains("add NATEL to your list", answers.All)
        End Using
        ' Both learned prefixes sit at the end of the list, in the order they were added.
        Assert.Equal({"HANDY", "NATEL"}, sPhoneMobileStrings.Skip(sPhoneMobileStrings.Length - 2))
        ' The registry list must match the list in memory entry for entry.
        Assert.Equal(sPhoneMobileStrings, GetAllRegSettings(REG_ROOT, REG_KEY_MOBILE))

        ' After the last line break there is no line to copy, and nothing is left over from before.
        box.SelectionStart = box.TextLength
        Raise(form, "ContextMenu2_Popup", EventArgs.Empty)
        ' Both items are disabled, so the popup resets the items it enabled for earlier lines.
        Assert.False(form.mnuCopyTitle.Enabled)
        Assert.False(form.mnuCopyMobile.Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub OptionsSaveToTheRegistryAndCancelRestores()
        ' A three-word name shows whether the split-name option moves the split from the first
        ' space to the second.
        Dim form = OpenMain("Mary Ann Smith")
        Using options As New frmOptions
            options.Show()
            ' Ticking the box reparses the open main window at once, before the dialog closes.
            options.chkSplitAt2Spaces.Checked = True
            Assert.Equal("Mary Ann", form.txtFirst.Text)
            ' Keep on top is applied to the open main window at once, too.
            options.chkOnTop.Checked = True
            Assert.True(form.TopMost)
            options.chkLoadWithWindows.Checked = True
            ' Close keeps the choices. The Run key gets the executable's path under the product
            ' name, so the program loads with Windows.
            options.cmdClose.PerformClick()
        End Using
        Assert.Equal("True", GetRegSetting(REG_ROOT, "2Spaces", "?"))
        Assert.Equal("True", GetRegSetting(REG_ROOT, "KeepOnTop", "?"))
        Assert.Equal(Application.ExecutablePath, Registry.CurrentUser.OpenSubKey(REGKEY_STARTUP).GetValue(Application.ProductName))

        ' Escape, sent through the KeyPress handler as character 27, cancels. The globals, TopMost
        ' and the name split all return to what they were when this dialog opened.
        Using options As New frmOptions
            options.Show()
            options.chkSplitAt2Spaces.Checked = False
            options.chkOnTop.Checked = False
            options.chkLoadWithWindows.Checked = False
            Raise(options, "frmOptions_KeyPress", New KeyPressEventArgs(Chr(27)))
        End Using
        Assert.True(bSplitNamesAtSecondSpace)
        Assert.True(bLoadWithWindows)
        Assert.True(form.TopMost)
        Assert.Equal("Mary Ann", form.txtFirst.Text)

        ' Enter, character 13, keeps the unticked choices. The registry holds "False", and the Run
        ' key value is removed.
        Using options As New frmOptions
            options.Show()
            options.chkSplitAt2Spaces.Checked = False
            options.chkOnTop.Checked = False
            options.chkLoadWithWindows.Checked = False
            Raise(options, "frmOptions_KeyPress", New KeyPressEventArgs(Chr(13)))
        End Using
        Assert.Equal("False", GetRegSetting(REG_ROOT, "2Spaces", "?"))
        Assert.Null(Registry.CurrentUser.OpenSubKey(REGKEY_STARTUP).GetValue(Application.ProductName))
        ' A fresh dialog reads back the saved state, so its box opens unticked.
        Using options As New frmOptions
            options.Show()
            Assert.False(options.chkLoadWithWindows.Checked)
        End Using
        Assert.False(bLoadWithWindows)
        form.Close()
    End Sub

    <Fact>
    Public Sub TipOfTheDayShowsOnTheFirstOpenAndWrapsAndRemembers()
        ' The tip count shown in the caption is the number of lines in tips.txt beside the
        ' program.
        Dim tips = File.ReadAllLines(Beside("tips.txt"))
        ' LastTip "0" with ShowTips on makes the next due opening show tip number 1.
        SaveRegSetting(REG_ROOT, "LastTip", "0")
        SaveRegSetting(REG_ROOT, "ShowTips", "True")
        Using answers As New Answerer("Close")
            OpenMain("Jane Doe", tipDue:=True)
            ' The caption gives the tip's number and the total count, and the dialog's text is the
            ' first line of the file.
            Assert.Contains("|Tip of the day number 1 of " & tips.Length & "|", answers.All)
            Assert.Contains(tips(0), answers.All)
        End Using
        mainWindow.Close()

        ' A new tips window opens on number 2, so the tip last shown is remembered and the next
        ' one follows.
        Using tip As New frmTips
            tip.Show()
            Assert.Equal("Tip of the day number 2 of " & tips.Length, tip.Text)
            ' Two Previous presses go from tip 2 to tip 1 and then wrap round to the last tip.
            tip.cmdPrevious.PerformClick()
            tip.cmdPrevious.PerformClick()
            Assert.Equal(tips.Last, tip.lblTip.Text)
            ' Next from the last tip wraps round to the first.
            tip.cmdNext.PerformClick()
            Assert.Equal(tips(0), tip.lblTip.Text)
            ' Ticking Don't Show and closing saves ShowTips "False", and LastTip "1" for the tip
            ' on screen at close.
            tip.chkDontShow.Checked = True
            tip.Close()
        End Using
        Assert.False(bShowTips)
        Assert.Equal("False", GetRegSetting(REG_ROOT, "ShowTips", "?"))
        Assert.Equal("1", GetRegSetting(REG_ROOT, "LastTip", "?"))
        ' Only the registry is restored to showing tips.
        SaveRegSetting(REG_ROOT, "ShowTips", "True")
    End Sub

    <Fact>
    Public Sub AMissingTipsFileIsReportedAndTheWindowStillOpens()
        ' The tips file is renamed away, and Finally renames it back so later tests find it.
        File.Move(Beside("tips.txt"), Beside("tips.moved"))
        Try
            Using answers As New Answerer
                Dim form = OpenMain("Jane Doe", tipDue:=True)
                ' The missing file is reported in a message box, and the window still opens.
                Assert.Contains("Could not open the tips file.", answers.All)
                Assert.True(form.Visible)
                form.Close()
            End Using
        Finally
            File.Move(Beside("tips.moved"), Beside("tips.txt"))
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheNameAndVersion()
        Dim form = OpenMain("Jane Doe")
        Using answers As New Answerer
            ' The About box is answered with OK. The text recorded for it includes its label:
            ' name, a CRLF, then "Version" and the version.
            form.cmdAbout2.PerformClick()
            Assert.Contains(Application.ProductName & vbCrLf & "Version " & Application.ProductVersion, answers.All)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub F1HandsTheManualBesideTheProgramOn()
        ' The manual is first checked to exist and begin with the PDF signature. The message that
        ' follows therefore comes from failing to open it, not from a missing file.
        Assert.StartsWith("%PDF-", File.ReadAllText(Beside("user manual.pdf")))
        Dim form = OpenMain("Jane Doe")
        ' No PDF reader starts here, so the program says it could not open the manual.
        Using answers As New Answerer
            Raise(form, "frmMain_KeyDown", New KeyEventArgs(Keys.F1))
            Assert.Contains("\user manual.pdf""" & vbCrLf & " is missing", answers.All)
        End Using
        form.Close()
    End Sub

    <Fact>
    Public Sub LogoAndLinkBrowseToTheMakersPage()
        Dim form = OpenMain("Jane Doe")
        ' The error log is deleted after the window opens, so only entries from the two clicks are
        ' counted.
        File.Delete(Beside("error.txt"))
        ' No browser starts here, so the hand-over is logged.
        Raise(form, "picBoxLogo_Click", EventArgs.Empty)
        Raise(form, "LinkLabel1_LinkClicked", New LinkLabelLinkClickedEventArgs(form.LinkLabel1.Links(0)))
        Dim log = File.ReadAllText(Beside("error.txt"))
        ' Splitting on the browse marker gives one more piece than it has occurrences. Two
        ' occurrences, one per click, give three pieces.
        Assert.Equal(2, log.Split({"(Browse to Welnefen)"}, StringSplitOptions.None).Length - 1)
        form.Close()
    End Sub

    <Fact>
    Public Sub CloseKeepsThePositionAndMinimisingCloses()
        Dim form = OpenMain("Jane Doe")
        ' Moving the window and then closing it saves its position. Closing also clears
        ' mainWindow.
        form.Location = New Drawing.Point(123, 45)
        form.Close()
        Assert.Null(mainWindow)
        Assert.Equal("45", GetRegSetting(REG_ROOT, "Top", "?"))

        ' The next opening puts the window back at the saved position.
        form = OpenMain("Jane Doe")
        Assert.Equal(New Drawing.Point(123, 45), form.Location)
        ' With no window manager here, minimising does not resize; the resize it brings is raised by hand.
        form.WindowState = FormWindowState.Minimized
        ' Once minimised, the size-change handler closes the window.
        Raise(form, "frmMain_SizeChanged", EventArgs.Empty)
        Assert.Null(mainWindow)
    End Sub

    <Fact>
    Public Sub AutoSaveHandsTheCardOnWithoutShowingTheWindow()
        Dim temp = Path.Combine(Application.CommonAppDataPath, "temp.vcf")
        File.Delete(temp)
        ' With AutoSave on in the registry, opening saves the card and closes the form at once.
        ' The form is already disposed when OpenMain returns.
        SaveRegSetting(REG_ROOT, "AutoSave", "True")
        Try
            Dim form = OpenMain(Sig)
            Assert.True(form.IsDisposed)
        Finally
            SaveRegSetting(REG_ROOT, "AutoSave", "False")
            ' The flag is cleared in memory as well as in the registry, since the form loaded it
            ' and later tests share it.
            bAutoSave = False
        End Try
        Assert.Contains("FN:Jane Doe", File.ReadAllText(temp))
    End Sub

    <Fact>
    Public Sub CommandLineWritesTheDirectoryCsvAndEnds()
        ' A fresh folder serves as the program's working directory, so its output files are this
        ' run's alone.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)).FullName
        File.WriteAllText(Path.Combine(folder, "MY SIG.TXT"), Sig.Replace(vbLf, vbCrLf))
        Dim card = New vCard With {.FullName = "John Smith", .Company = "Widgets Inc"}.ToString
        File.WriteAllText(Path.Combine(folder, "CARD.VCF"), card)
        ' The program runs once per file, under mono, with that file as its argument. The text
        ' file's name holds a space, so it is quoted.
        For Each name In {"""MY SIG.TXT""", "CARD.VCF"}
            Dim run As New ProcessStartInfo("mono", """" & Beside("GarveTra.exe") & """ " & name) With {.WorkingDirectory = folder, .UseShellExecute = False}
            Using program = Process.Start(run)
                ' Each run must end within 60 seconds with exit code 0.
                Assert.True(program.WaitForExit(60000))
                Assert.Equal(0, program.ExitCode)
            End Using
        Next
        ' The CSV is written beside the input under the same name with a .CBI extension.
        Dim rows = File.ReadAllLines(Path.Combine(folder, "MY SIG.CBI"))
        Assert.StartsWith("DN,objectClass,cn,", rows(0))
        ' In otherTelephone, "+44 20 7946 0000" appears as 2079460000 and "07700 900123" as
        ' 7700900123, joined by a semicolon.
        Assert.Contains(",Doe,jane.doe@acme.example,Jane,+44 20 7946 0000,07700 900123,2079460000;7700900123,Acme Ltd,", rows(1))
        ' A card with no numbers leaves the phone columns empty and otherTelephone a lone
        ' semicolon.
        Assert.Contains(",Smith,,John,,,;,Widgets Inc,", File.ReadAllLines(Path.Combine(folder, "CARD.CBI"))(1))
        ' The .VCF input is read without being rewritten.
        Assert.Equal(card, File.ReadAllText(Path.Combine(folder, "CARD.VCF")))
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub DebugModeLogsBesideTheProgramAndTheTestErrorIsLogged()
        File.Delete(Beside("debug.log"))
        File.Delete(Beside("error.txt"))
        ' Debug mode is shared state, so Finally switches it off even if an assertion fails.
        bDebugMode = True
        Try
            Dim form = OpenMain(Sig)
            Assert.Equal("Sales Manager", form.txtTitle.Text)
            ' This text makes the program raise its test error, which ends up in error.txt.
            form.txtPasteIn.Text = "THROWMEANERROR"
            form.Close()
        Finally
            bDebugMode = False
        End Try
        Assert.Contains("-----", File.ReadAllText(Beside("debug.log")))
        Assert.Contains("Error: Test error message in Test error source (Test error)", File.ReadAllText(Beside("error.txt")))
    End Sub

    <Fact>
    Public Sub FirstRunWritesDefaultSettingsAndListsAndLaterRunsReadThem()
        ' Deleting the whole settings key, without failing if it is absent, makes the next load a
        ' first run that writes defaults.
        Registry.CurrentUser.DeleteSubKeyTree(REG_ROOT, False)
        LoadLists()
        Assert.Equal(9, lMinPhone)
        Assert.True(bShowTips)
        Assert.Equal("9", Registry.CurrentUser.OpenSubKey(REG_ROOT).GetValue("MinPhoneNumLength"))
        Assert.Equal(DeskPhoneStrings, GetAllRegSettings(REG_ROOT, REG_KEY_WORKPHONE))
        Assert.Equal(TitleStrings, sTitleStrings)

        SaveRegSetting(REG_ROOT, "MinPhoneNumLength", "7")
        ' With the defaults filling the list without a gap, index Length + 2 directly follows
        ' them. The list stays gapless, so BOSS is read back last.
        SaveSearchString(REG_ROOT, REG_KEY_TITLE, TitleStrings.Length + 2, "BOSS")
        LoadLists()
        Assert.Equal(7, lMinPhone)
        Assert.Equal("BOSS", sTitleStrings.Last)
        ' The minimum is set back, and the title subkey is removed so the final load rewrites the
        ' default titles for the tests that follow.
        SaveRegSetting(REG_ROOT, "MinPhoneNumLength", "9")
        Registry.CurrentUser.DeleteSubKeyTree(REG_ROOT & "\" & REG_KEY_TITLE)
        LoadLists()
    End Sub

    <Fact>
    Public Sub EmptyClipboardOpensAnEmptyWindowWithPasteOff()
        ' Nothing empties the clipboard, so the window opens with no text.
        Dim form = OpenMain(Nothing)
        ' The activation handler enables Paste only while the clipboard holds text.
        Raise(form, "frmMain_Activated", EventArgs.Empty)
        Assert.Equal("", form.txtPasteIn.Text)
        Assert.False(form.cmdPaste.Enabled)
        Clipboard.SetText("Jane Doe")
        Raise(form, "frmMain_Activated", EventArgs.Empty)
        Assert.True(form.cmdPaste.Enabled)
        ' PasteData reads the clipboard and parses it, leaving Paste enabled.
        form.PasteData()
        Assert.Equal("Jane Doe", form.lblName.Text)
        Assert.True(form.cmdPaste.Enabled)
        form.Close()
    End Sub
End Class
