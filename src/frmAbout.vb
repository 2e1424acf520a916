''' <summary>
''' The About box: the program's name and version, and an OK button that closes it.
''' </summary>
Public Class frmAbout
    Inherits System.Windows.Forms.Form

    Private lblAbout As New Label
    Private cmdOK As New Button

    Public Sub New()
        Text = "About " & Application.ProductName
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(280, 96)

        lblAbout.Text = Application.ProductName & vbCrLf & "Version " & Application.ProductVersion
        lblAbout.SetBounds(12, 12, 256, 40)
        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        cmdOK.SetBounds(193, 61, 75, 23)
        AcceptButton = cmdOK
        CancelButton = cmdOK
        Controls.AddRange(New Control() {lblAbout, cmdOK})
    End Sub
End Class
