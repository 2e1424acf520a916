' Shows one line of a tips text file kept beside the program as a "tip of the day", starting at
' the tip after the last number stored in the registry. On load the form opens the file, counts
' its lines with GetNumberOfTips, and then ShowTip rewinds and reads forward to the requested line
' each time one is shown. Next and Previous wrap the number around that count. The stream and its
' reader stay open for the form's life; on closing they are released and the current number is
' saved.
Option Strict On
Option Explicit On 
Imports System.ComponentModel
Imports System.IO
Public Class frmTips
    Dim fsTips As FileStream
    Dim srTips As StreamReader
    ''' <summary>
    ''' One-based line number of the tip on screen; saved as LastTip when the form closes.
    ''' </summary>
    Dim iTipNumber As Integer
    Dim iNumTips As Integer

    Private Sub frmTips_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Kept hidden until a tip is actually shown, so a failed load closes without appearing.
        Me.Visible = False

        'Get the string that specifies the last tip viewed
        'and increment it.
        iTipNumber = CInt(modReg.GetRegSetting(REG_ROOT, "LastTip", "0"))
        ' A stored 4 shows tip 5; the default "0" on a first run gives tip 1.
        iTipNumber += 1

        ' Both buttons stay disabled until ShowTip succeeds and re-enables them.
        cmdNext.Enabled = False
        cmdPrevious.Enabled = False

        Try
            fsTips = New FileStream(Application.StartupPath & "\tips.txt", FileMode.Open, FileAccess.Read)
        Catch ex As Exception
            MsgBox("Could not open the tips file.  Please try" & vbCrLf & "running setup again and select ""Repair"".", MsgBoxStyle.Exclamation)
            Me.Close()
        End Try

        Try
            srTips = New StreamReader(fsTips)
        Catch ex As Exception
            Me.Close()
        End Try

        iNumTips = GetNumberOfTips()

        ' A stored last tip of 10 in a 10-line file gives 11 here, which wraps to 1.
        If iTipNumber > iNumTips Then
            iTipNumber = 1
        End If

        If ShowTip(iTipNumber) Then
            Me.TopMost = Not Me.TopMost
            Me.TopMost = Not Me.TopMost

            Me.Visible = True
            Me.Focus()
        Else
            Me.Close()
        End If
    End Sub

    ' Function returns false if no more tips can be displayed.
    Private Function ShowTip(ByVal TipNumber As Integer) As Boolean
        Dim i As Integer
        Dim sTemp As String = Nothing

        ' Numbers below 1 skip the read loop and leave sTemp Nothing, so they also return False.
        If TipNumber > iNumTips Then
            Return False
        End If

        ' GetNumberOfTips leaves the shared reader at end of file; the stream must be rewound and
        ' the reader's buffered text discarded, or ReadLine would continue from stale data.
        fsTips.Seek(0, SeekOrigin.Begin)
        srTips.DiscardBufferedData()

        Try
            For i = 1 To TipNumber
                sTemp = srTips.ReadLine
            Next
        Catch ex As Exception
            Return False
        End Try

        ' Nothing and an empty line both equal vbNullString here, so a blank line fails and leaves
        ' the buttons disabled.
        If sTemp <> vbNullString Then
            Me.Text = "Tip of the day number " & TipNumber.ToString & " of " & iNumTips.ToString
            lblTip.Text = sTemp
            lblTip.Refresh()
            Me.Refresh()
            cmdNext.Enabled = True
            cmdPrevious.Enabled = True
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        cmdNext.Enabled = False
        cmdPrevious.Enabled = False

        iTipNumber += 1
        If iTipNumber > iNumTips Then
            iTipNumber = 1
        End If

        If Not ShowTip(iTipNumber) Then
            lblTip.Text = "Unable to show tip"
        End If
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        cmdNext.Enabled = False
        cmdPrevious.Enabled = False

        iTipNumber -= 1
        ' Stepping back from tip 1 wraps to the last tip.
        If iTipNumber = 0 Then
            iTipNumber = iNumTips
        End If

        If Not ShowTip(iTipNumber) Then
            lblTip.Text = "Unable to show tip"
        End If
    End Sub

    Public Function GetNumberOfTips() As Integer
        Dim iTemp As Integer
        Dim strTemp As String
        iTemp = 0
        Do
            Try
                strTemp = srTips.ReadLine
                'If we've reached the end of the file
                ' the readline operation will return nothing
                ' - exit the loop.
                If strTemp Is Nothing Then
                    Exit Do
                End If
                iTemp += 1
            Catch ex As Exception
                'The read operation threw an exception -
                'discontinue - we've probably reached the end of the file.
                Exit Do
            End Try
        Loop
        Return iTemp
    End Function

    Private Sub frmTips_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If srTips IsNot Nothing Then srTips.Close()
        If fsTips IsNot Nothing Then fsTips.Close()
        ' The next load then starts at the tip after this one.
        modReg.SaveRegSetting(REG_ROOT, "LastTip", iTipNumber.ToString)
    End Sub

    Private Sub chkDontShow_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDontShow.CheckedChanged
        ' Stored as the inverse of the box, as a "True" or "False" string; bShowTips is updated so
        ' the running program sees the change at once.
        modReg.SaveRegSetting(REG_ROOT, "ShowTips", (Not chkDontShow.Checked).ToString)
        modMain.bShowTips = Not chkDontShow.Checked
    End Sub

    Private Sub frmTips_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        ElseIf e.KeyChar = ChrW(Keys.Escape) Then
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
        End If
    End Sub
End Class
