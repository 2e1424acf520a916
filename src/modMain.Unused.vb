' Shared state for modMain: StripBreaks turns each carriage return and each line feed into a
' space, so a CRLF pair becomes two spaces. The module also holds public flags, positions,
' phone-keyword arrays and single-character string constants.
Partial Module modMain
    Public Function StripBreaks(ByVal source As String) As String
        StripBreaks = Replace(Replace(source, Chr(13), " "), Chr(10), " ")
    End Function

    Public bAbove, bRunningPreferences As Boolean
    Public lDifference As Long
    Public lTopAbove, lLeftAbove As Long
    Public sAddressFormat As String

    Public sDeskPhoneStrings() As String
    Public sHomePhoneStrings() As String
    Public sFaxStrings() As String
    Public sMobilePhoneStrings() As String

    Public Const ORG_PHONE As String = "ф"
    Public Const ORG_FAX As String = "Ō"
    Public Const CELL_PHONE As String = "Γ"
    Public Const PAGER As String = "Θ"
    Public Const HOME As String = "Ρ"

End Module
