''' <summary>
''' Holds one contact's fields and renders them as a vCard 2.1 text block. The nested vAddress
''' collection stores address parts, splitting comma-separated lines, and its ToString joins them
''' into the seven semicolon-separated ADR fields. The outer ToString writes every property whether
''' empty or not, and passes the address and notes through QuotedPrintable so their line breaks stay
''' inside one property.
''' </summary>
Public Class vCard
    Public FirstName As String = ""
    Public LastName As String = ""
    Public FullName As String = ""
    Public Title As String = ""
    Public Company As String = ""
    Public URL As String = ""
    Public Email As String = ""
    Public Address As String
    Public LastModified As DateTime

    Public WorkPhone As String = ""
    Public Pager As String = ""
    Public MobilePhone As String = ""
    Public Fax As String = ""
    Public HomePhone As String = ""
    Public WorkPhoneGuessed As Boolean = False
    Public WorkPhoneGuessValue As String = ""
    Public Notes As String = ""

    Public Class vAddress
        Inherits CollectionBase

        Public Function Add(ByVal AddressLine As String) As String
            ' A comma at position 0 does not cause a split, so ",Paris" is stored whole. Otherwise
            ' the parts keep their spaces: "1 Main St, Springfield" adds "1 Main St" and "
            ' Springfield".
            If AddressLine.IndexOf(",") > 0 Then
                Dim aExplodedAddress() As String
                Dim AddressPart As String

                aExplodedAddress = AddressLine.Split(","c)

                For Each AddressPart In aExplodedAddress
                    InnerList.Add(AddressPart)
                Next
            Else
                InnerList.Add(AddressLine)
            End If

            ' Returns the line as passed, not the parts it was split into.
            Return AddressLine
        End Function

        Public Sub Remove(ByVal Index As Integer)
            ' The part at Index goes, even when an equal part stands before it.
            Dim oItem As String = InnerList(Index)

            If Not oItem Is Nothing Then
                MyBase.InnerList.RemoveAt(Index)
            End If
        End Sub

        Public Sub Clear()
            InnerList.Clear()
        End Sub

        Public Function Item(ByVal Index As Integer) As String
            Item = InnerList(Index)
        End Function

        Public Function ToString() As String
            Dim sAddress As String = Nothing
            Dim AddressPart As String = Nothing

            ' ADR has seven fields, so a shorter list gets empty fields in front and its parts
            ' fill the last positions: three parts give ";;;;a;b;c". With no parts, seven empty
            ' fields remain as ";;;;;;".
            If InnerList.Count < 7 Then
                For iCnt As Integer = 1 To 7 - InnerList.Count
                    AddressPart &= Nothing & ";"
                Next
            End If

            For Each sAddress In InnerList
                AddressPart &= sAddress & ";"
            Next

            ' Drops the ";" that follows the last part.
            AddressPart = AddressPart.Substring(0, AddressPart.Length - 1)

            ToString = AddressPart

        End Function
    End Class

    Public AddressLines As New vAddress

    Public Overrides Function ToString() As String

        Dim vCardString As String = "BEGIN:VCARD" & Environment.NewLine
        vCardString &= "VERSION:2.1" & Environment.NewLine
        vCardString &= "N:" & LastName & ";" & FirstName & Environment.NewLine
        vCardString &= "FN:" & FullName & Environment.NewLine
        vCardString &= "ORG:" & Company & Environment.NewLine
        vCardString &= "TITLE:" & Title & Environment.NewLine
        vCardString &= "TEL;WORK;VOICE:" & WorkPhone & Environment.NewLine
        vCardString &= "TEL;PAGER:" & Pager & Environment.NewLine
        vCardString &= "TEL;HOME;VOICE:" & HomePhone & Environment.NewLine
        vCardString &= "TEL;WORK;FAX:" & Fax & Environment.NewLine
        vCardString &= "TEL;CELL;VOICE:" & MobilePhone & Environment.NewLine

        ' Address parts may carry line breaks from their source text, so the joined fields are
        ' encoded like the notes.
        vCardString &= "ADR;WORK;ENCODING=QUOTED-PRINTABLE:" & QuotedPrintable(AddressLines.ToString) & Environment.NewLine
        vCardString &= "EMAIL;PREF;INTERNET:" & Email & Environment.NewLine
        vCardString &= "URL;WORK:" & URL & Environment.NewLine
        vCardString &= "NOTE;ENCODING=QUOTED-PRINTABLE:" & QuotedPrintable(Notes) & Environment.NewLine
        ' The time is converted to UTC first, and the backslashes make T and Z literal characters
        ' in the format.
        vCardString &= "REV:" & LastModified.ToUniversalTime.ToString("yyyyMMdd\THHmmss\Z") & Environment.NewLine
        vCardString &= "END:VCARD" & Environment.NewLine

        Return vCardString
    End Function

    ''' <summary>
    ''' Encodes the text of a property declared quoted-printable: "=" and the line breaks become
    ''' "=3D", "=0D" and "=0A", so a break no longer ends the property.
    ''' </summary>
    Private Shared Function QuotedPrintable(ByVal Text As String) As String
        ' "=" is replaced first; if done later, it would also rewrite the "=" inside "=0D" and
        ' "=0A". For example, "a=b" followed by CR LF becomes "a=3Db=0D=0A".
        Return Text.Replace("=", "=3D").Replace(vbCr, "=0D").Replace(vbLf, "=0A")
    End Function

End Class
