Imports System.Reflection

''' <summary>
''' Answers the modal dialogs that open while it lives: a timer on the test's thread presses the
''' button captioned Reply, or closes the dialog when there is none, and keeps what each dialog said.
''' </summary>
Friend Class Answerer
    Implements IDisposable

    Private WithEvents Ticker As New Timer With {.Interval = 50}
    Private ReadOnly Reply As String
    Private ReadOnly Prepare As Action(Of Form)
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(Optional ByVal reply As String = "OK", Optional ByVal prepare As Action(Of Form) = Nothing)
        Me.Reply = reply
        Me.Prepare = prepare
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
            Dim message = dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim texts = dialog.Controls.Cast(Of Control).Select(Function(c) c.Text)
            Seen.Add(If(message Is Nothing, "", CStr(message.GetValue(dialog))) & "|" & dialog.Text & "|" & String.Join("|", texts))
            If Prepare IsNot Nothing Then Prepare(dialog)
            Dim button = dialog.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = Reply)
            If button Is Nothing Then dialog.Close() Else button.PerformClick()
        Next
    End Sub

    Public ReadOnly Property All As String
        Get
            Return String.Join(vbLf, Seen)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
    End Sub
End Class

Friend Module Helpers
    Public ReadOnly Sig As String = String.Join(vbLf, "Jane Doe", "Sales Manager", "Acme Ltd", "Tel: +44 20 7946 0000",
        "Mobile: 07700 900123", "jane.doe@acme.example", "www.acme.example", "1 High Street, London")

    ''' <summary>Calls a private event handler of a form as its event would.</summary>
    Public Sub Raise(ByVal target As Object, ByVal handler As String, ByVal e As EventArgs)
        target.GetType.GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {target, e})
    End Sub

    ''' <summary>Loads the settings and keyword lists from the test registry, as the main window does.</summary>
    Public Sub LoadLists()
        GetSettings()
        ReadSearchStrings(sPhoneWorkStrings, sPhoneMobileStrings, sPhoneFaxStrings, sPhoneHomeStrings, sTitleStrings, sCompanyStrings, sWebStrings, sEmailStrings)
    End Sub

    ''' <summary>
    ''' Opens the main window on the given clipboard text (Nothing empties the clipboard) as the tray's
    ''' Open does; unless tipDue is set, today's tip counts as already shown.
    ''' </summary>
    Public Function OpenMain(ByVal clip As String, Optional ByVal tipDue As Boolean = False) As frmMain
        iLastTipShownDate = If(tipDue, 0, Now.Day)
        If clip Is Nothing Then Clipboard.Clear() Else Clipboard.SetText(clip)
        Dim form As New frmMain With {.WindowState = FormWindowState.Normal}
        mainWindow = form
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Public Function Beside(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function
End Module
