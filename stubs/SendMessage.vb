''' <summary>
''' Stand-in for user32's SendMessage, which cannot be loaded here. It answers the two edit-box
''' messages the program sends, from the text box whose handle it is given.
''' </summary>
Module User32Stub
    Private Const EM_GETSEL As Integer = 176
    Private Const EM_LINEFROMCHAR As Integer = 201

    ''' <summary>
    ''' EM_GETSEL puts the end of the selection in lParam and returns start and end packed in the
    ''' low and high words; EM_LINEFROMCHAR returns the zero-based line holding character wParam.
    ''' Any other message, or a handle that is no text box, returns 0.
    ''' </summary>
    Public Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
        Dim box As TextBoxBase = TryCast(Control.FromHandle(hWnd), TextBoxBase)
        If box Is Nothing Then Return 0

        Select Case wMsg
            Case EM_GETSEL
                lParam = box.SelectionStart + box.SelectionLength
                Return box.SelectionStart Or (lParam << 16)
            Case EM_LINEFROMCHAR
                Return box.GetLineFromCharIndex(wParam)
        End Select
        Return 0
    End Function
End Module
