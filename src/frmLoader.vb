' Startup and tray form. If the first command-line argument names an existing file, the form reads
' the file's lines and parses them as a signature (.TXT) or a vCard (.VCF). It then writes a .CBI
' file next to the input and ends the process. Otherwise it takes a named mutex so that only one
' copy runs, loads settings, and stays in the tray. From the tray, a double-click or Paste creates
' or refreshes the shared main window and brings it forward, while Options shows a modal dialog.
' The shared mainWindow and optionsWindow fields decide which menu items are enabled.
Option Strict On
Option Explicit On

<Serializable()> Partial Public Class frmLoader

    ' Held for the life of the program, so the mutex is not collected and released early.
    Private newMutex As System.Threading.Mutex

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim oCreateParams As System.Windows.Forms.CreateParams
            oCreateParams = MyBase.CreateParams

            ' ORs in one extended style bit, so every bit the base class set is kept.
            oCreateParams.ExStyle = oCreateParams.ExStyle Or 128

            Return oCreateParams
            'Hide from Taskbar, without this Explorer would hide the currently running form
        End Get
    End Property

    Protected Overrides Sub WndProc(ByRef m As Message)
        Const WM_QUIT As Integer = &H11
        ' For this message the form closes and End runs, so MyBase.WndProc never sees it; all
        ' other messages go straight to the base handler.
        If m.Msg = WM_QUIT Then
            DieDie()
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub frmLoader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' The first argument is the path, spaces and all; upper-casing lets the extension
            ' tests match any case.
            Dim sFullPathToFile As String = If(My.Application.CommandLineArgs.FirstOrDefault, "").ToUpper
            ' A missing argument becomes "", which File.Exists rejects, so startup falls through
            ' to the single-instance check.
            If IO.File.Exists(sFullPathToFile) Then
                Dim sData() As String
                Dim oFile As IO.StreamReader = IO.File.OpenText(sFullPathToFile)

                Dim intLines As Integer
                ' The first pass only counts lines so the array can be sized exactly. For example,
                ' 3 lines gives ReDim sData(2) with indices 0 to 2, and an empty file gives
                ' sData(-1), an empty array.
                While oFile.Peek >= 0
                    oFile.ReadLine()
                    intLines += 1
                End While
                oFile.Close()
                ReDim sData(intLines - 1)
                oFile = IO.File.OpenText(sFullPathToFile)
                Dim intFileIndex As Integer = 0
                Do While oFile.Peek >= 0
                    sData(intFileIndex) = oFile.ReadLine
                    intFileIndex = intFileIndex + 1
                Loop
                oFile.Close()

                modReg.GetSettings()
                'We REALLY need to read these values sometime - why wait until sometime?
                modReg.ReadSearchStrings(modMain.sPhoneWorkStrings, modMain.sPhoneMobileStrings, modMain.sPhoneFaxStrings, modMain.sPhoneHomeStrings, modMain.sTitleStrings, modMain.sCompanyStrings, modMain.sWebStrings, modMain.sEmailStrings)
                Dim vCardObj As New vCard

                ' Any other extension leaves the empty vCard made above, and that empty card is
                ' still written out.
                If sFullPathToFile.EndsWith(".TXT") Then
                    vCardObj = ParseSignature(sData, 0)
                ElseIf sFullPathToFile.EndsWith(".VCF") Then
                    vCardObj = ConvertFileVCardToMemoryVCard(sData)
                End If
                ' The output path swaps the file's extension for .CBI, so the input is kept.
                modMain.ConvertVCardToCSV(vCardObj, IO.Path.ChangeExtension(sFullPathToFile, ".CBI"))

                ' The tray icon is disposed before End so it leaves the tray; the conversion run
                ' never reaches the mutex code.
                Me.Close()
                NotifyIcon1.Dispose()
                End
            End If

        Catch exx As Exception
            ' A failed conversion is only logged, and the normal tray startup continues.
            LogError("Converting the file argument", exx)
        End Try


        Try
            modMain.bMutexCreated = False
            ' The mutex is requested as initially owned, and the ByRef flag comes back False when
            ' the name already exists. The field keeps the mutex for the life of the process.
            newMutex = New System.Threading.Mutex(True, "COREBIZCARD", modMain.bMutexCreated)

            If Not modMain.bMutexCreated Then
                MsgBox("The GarveTra is already running!" & vbCrLf & vbCrLf & "Please double-click the icon in your system tray", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
                Me.Close()
                NotifyIcon1.Dispose()
                End
            End If
        Catch exx As Exception
            MsgBox("Unable to determine if this is the second time you have launched this application", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly)
            End
        End Try
        ' This is reached only when no file was converted, so settings are read once per run.
        GetSettings()
        ' The test is case-insensitive, but because it requires > 0, a "/D" at position 0 is
        ' ignored. For example, "x /d" gives index 2 and turns debug mode on.
        If Command().ToUpper.IndexOf("/D") > 0 Then
            bDebugMode = True
            MsgBox("Debug Mode On", MsgBoxStyle.OkOnly)
        End If
    End Sub

    Private Sub frmLoader_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        NotifyIcon1.Dispose()
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        Try
            Launch()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub NotifyIcon1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseMove
        Try
            ' An empty DataObject stands in for Nothing, so the text test fails and the product
            ' name is shown.
            idataClipboard = If(Clipboard.GetDataObject(), New DataObject)
            If idataClipboard.GetDataPresent(DataFormats.UnicodeText) Then
                Dim newToolTip As String = CStr(idataClipboard.GetData(DataFormats.UnicodeText))

                ' For example, a 100-character clip shows only its first 63 characters.
                If newToolTip.Length > 63 Then newToolTip = newToolTip.Substring(0, 63)
                NotifyIcon1.Text = newToolTip
            Else
                NotifyIcon1.Text = Application.ProductName
            End If

        Catch
            'Nothing in the clipboard
        End Try

    End Sub

    Private Sub DieDie()
        Me.Close()
        End
    End Sub

    Private Sub Launch()
        Try
            ' The first call builds the window; later calls ask the existing one to paste.
            If mainWindow Is Nothing Then
                mainWindow = New frmMain
            Else
                mainWindow.PasteData()
            End If
            'Loaded or not, put it in front
            With mainWindow
                .WindowState = FormWindowState.Normal
                .Visible = False
                .BringToFront()
                .Focus()
                ' Toggling TopMost twice leaves it unchanged; together with the hide and show,
                ' this puts the window in front.
                .TopMost = (Not .TopMost)
                .TopMost = (Not .TopMost)
                .Visible = True
                .Focus()
            End With
        Catch ex As Exception
            LogError("Error in launch window", ex, Nothing)
        End Try
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click

        DieDie()

    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        'Paste text to card
        Launch()
    End Sub

    Private Sub mnuOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptions.Click
        'Options wizard

        If optionsWindow Is Nothing Then
            ' After ShowDialog returns, the window is disposed and the field cleared, so each
            ' click builds a new dialog and the menu items can be enabled again.
            optionsWindow = New frmOptions
        End If

        With optionsWindow
            .StartPosition = FormStartPosition.CenterScreen
            .TopMost = TopMost
            .ShowDialog()
            .Close()
            .Dispose()
        End With

        optionsWindow = Nothing

    End Sub

    Private Sub ContextMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenu1.Popup
        ' Both items are enabled only while both window fields are Nothing.
        If mainWindow Is Nothing And optionsWindow Is Nothing Then
            mnuOptions.Enabled = True
            mnuPaste.Enabled = True
        Else
            mnuOptions.Enabled = False
            mnuPaste.Enabled = False
        End If
    End Sub


End Class
