<Serializable()> Partial Friend Module modMain

    Public lMinPhone As Long

    Public sVCard As vCard

    Public idataClipboard As IDataObject

    Public sEmailElements(3) As String

    Enum LineTypes
        Unknown
        Name
        Title
        Company
        WorkPhone
        Pager
        MobilePhone
        Fax
        HomePhone
        Address
        Email
        Web
        First
        Last
    End Enum

    Enum Guess
        NoGuess
        NoTitle
        NoCompany
        NoCompanyOrTitle
        CompanyIn2TitleIn3
    End Enum

    Public Function ParseSignature(ByVal sLines() As String, ByVal iGuessType As Integer) As vCard
        ' Parse the multi-line string into an object with logical grouping

        ' Signature usually Contains an email address and
        ' Last name, First name, middle name, first middle, etc?
        ' maybe more than one first name before the lastname if more than an email address is preset

        Dim sVCard As New vCard
        Dim bMatched As Boolean
        Dim sLine As String
        Dim S As String
        Dim X As Integer

        If bDebugMode Then DebugLogDetails("Enter")

        Try

            ' The first line is always taken as the full name and then cleared so that none of the
            ' later passes can treat it as a title, company or address line.
            sVCard.FullName = sLines(0) ' the caller does real processing since it will do it twice if necessary so avoid double processing
            sLines(0) = Nothing         ' remove line from processing

            'Data is as follows:
            'Line2: Desired title
            'Line3: Desired company

            'If there are only three lines:
            'line2: name
            'line3: Company or tile
            'line4: vcard goodness


            'Strip out fillers if less than 5 lines
            'Not necessary if at least five lines, but doesn't hurt
            X = 0
            If bDebugMode Then DebugLogDetails("Enter Strip Fillers")
            ' For Each hands out a copy of each element, so clearing sLine alone would not change
            ' the array; X tracks the index so that sLines(X) can be cleared too.
            For Each sLine In sLines
                If IsStringSingleCharacter(sLine) Then
                    sLine = Nothing
                    sLines(X) = Nothing
                End If

                If Not sLine Is Nothing Then
                    ' A line that contains an e-mail or web marker but no such address is dropped
                    ' here, before the main loop, so it can never be guessed as a title, company or
                    ' address. A line with the address is left for the main loop to read.
                    For Each S In sEmailStrings
                        If Trim$(sLine).IndexOf(S) > -1 AndAlso ExtractEmail(sLine) = Nothing Then
                            sLine = Nothing
                            sLines(X) = Nothing
                            Exit For
                        End If
                    Next
                End If

                If Not sLine Is Nothing Then
                    For Each S In sWebStrings
                        If Trim$(sLine).IndexOf(S) > -1 AndAlso ExtractURL(sLine) = Nothing Then
                            sLine = Nothing
                            sLines(X) = Nothing
                            Exit For
                        End If
                    Next
                End If
                X += 1
            Next sLine
            If bDebugMode Then DebugLogDetails("Leave Strip Fillers")

            X = 0
            If bDebugMode Then DebugLogDetails("Enter Main Loop")
            ' One line can fill several fields, such as an e-mail and a phone number. Any line
            ' that matched anything is cleared afterwards, so only unrecognised lines reach the
            ' guessing and address steps.
            For Each sLine In sLines                    ' go through each line of the signature
                S = Nothing
                bMatched = False
                ' This skips both cleared entries and empty strings.
                If Not sLine Is Nothing And sLine <> Nothing Then
                    S = ExtractEmail(sLine)
                    If S <> Nothing Then
                        sVCard.Email = S
                        bMatched = True
                    End If

                    S = ExtractURL(sLine)
                    If S <> Nothing Then
                        sVCard.URL = S
                        bMatched = True
                    End If

                    ' The extracted value is used only to test whether the line holds a phone
                    ' number. ReadMultipleNumbers then sorts the numbers into work, pager, mobile,
                    ' fax and home.
                    If Not ExtractPhoneNumber(sLine, lMinPhone) Is Nothing Then
                        ReadMultipleNumbers(sLine, sVCard, sPhoneWorkStrings, sPagerStrings, sPhoneMobileStrings, sPhoneFaxStrings, sPhoneHomeStrings)
                        bMatched = True
                    End If

                    Dim TypeOfData As Integer
                    TypeOfData = FindKnownData(sLine, sVCard, sTitleStrings, sCompanyStrings)
                    If TypeOfData <> LineTypes.Unknown Then

                        bMatched = True
                    End If

                End If
                ' Clearing matched lines here keeps them out of the fixed-position guesses and the
                ' address block below.
                If bMatched Then sLines(X) = Nothing
                X += 1
            Next sLine
            If bDebugMode Then DebugLogDetails("Leave Main Loop")

            'Guess Title, Company, and Address

            Select Case iGuessType

                ' The guesses fill only fields still empty after the main loop, and they read only
                ' positions 1 and 2.
                Case Guess.NoGuess
                    TitleIsLine2(sLines, sVCard)
                    CompanyIsLine3(sLines, sVCard)

                Case Guess.NoTitle
                    CompanyIsLine2(sLines, sVCard)

                Case Guess.NoCompany
                    TitleIsLine2(sLines, sVCard)

                Case Guess.NoCompanyOrTitle

                Case Guess.CompanyIn2TitleIn3
                    CompanyIsLine2(sLines, sVCard)
                    TitleIsLine3(sLines, sVCard)
            End Select

            Dim fillerLine As String
            ' Every remaining non-empty line becomes part of the address, except a line equal to
            ' the company.
            sVCard.AddressLines.Clear()

            For Each fillerLine In sLines
                If (fillerLine IsNot Nothing) AndAlso (fillerLine <> sVCard.Company) Then
                    sVCard.Address += fillerLine + System.Environment.NewLine
                    sVCard.AddressLines.Add(fillerLine)
                End If
            Next
        Catch ex As Exception
            LogError("ParseSignature", ex, Nothing)
        End Try

        If bDebugMode Then DebugLogDetails("Leave")

        ' This runs after the Try block, so names are put in proper case even when parsing stopped
        ' on an error.
        With sVCard
            .FirstName = StrConv(.FirstName, VbStrConv.ProperCase)
            .LastName = StrConv(.LastName, VbStrConv.ProperCase)
            .FullName = StrConv(.FullName, VbStrConv.ProperCase)
        End With

        Return sVCard
    End Function                                        ' ParseSignature


    Private Sub TitleIsLine2(ByRef sLines() As String, ByRef sVCard As vCard)
        If sVCard.Title = Nothing Then
            If sLines.Length > 1 Then
                sVCard.Title = sLines(1)
                sLines(1) = Nothing
            End If
        End If
    End Sub

    Private Sub CompanyIsLine3(ByRef sLines() As String, ByRef sVCard As vCard)

        If sVCard.Company = Nothing Then
            If sLines.Length > 2 Then
                sVCard.Company = sLines(2)
                sLines(2) = Nothing
            End If
        End If
    End Sub

    Private Sub TitleIsLine3(ByRef sLines() As String, ByRef sVCard As vCard)
        If sVCard.Title = Nothing Then
            If sLines.Length > 2 Then
                sVCard.Title = sLines(2)
                sLines(2) = Nothing
            End If
        End If
    End Sub

    Private Sub CompanyIsLine2(ByRef sLines() As String, ByRef sVCard As vCard)
        If sVCard.Company = Nothing Then
            If sLines.Length > 1 Then
                sVCard.Company = sLines(1)
                sLines(1) = Nothing
            End If
        End If
    End Sub

    Public sPhoneWorkStrings() As String
    Public sPagerStrings() As String
    Public sPhoneMobileStrings() As String
    Public sPhoneFaxStrings() As String
    Public sPhoneHomeStrings() As String
    Public sTitleStrings() As String
    Public sCompanyStrings() As String
    Public sEmailStrings() As String
    Public sWebStrings() As String

    Public bCloseWindow As Boolean
    Public bSplitNamesAtSecondSpace As Boolean
    Public bLoadWithWindows As Boolean
    Public bRightToLeft As Boolean
    Public bAutoSave As Boolean
    Public bConfirmAddress As Boolean
    Public bOnTop As Boolean
    Public bConfirmSave As Boolean
    Public bShowTips As Boolean
    Public sIconFile As String
    Public iLastTipShownDate As Integer
    Public bMutexCreated As Boolean

    Public bDebugMode As Boolean

    Public mainWindow As frmMain
    Public optionsWindow As frmOptions


    ''' <summary>
    ''' Writes a header and one row to Filename and also returns the row. Any exception is
    ''' swallowed, and the text built so far is returned.
    ''' </summary>
    Public Function ConvertVCardToCSV(ByRef VCard As vCard, ByVal Filename As String) As String
        ConvertVCardToCSV = vbNullString
        ' The sn and givenName columns rely on FirstName and LastName being split from FullName
        ' first.
        PopulateVCardFirstAndLast(VCard)

        Try
            Dim objWriter As New System.IO.StreamWriter(Filename)
            ' There are 17 columns, including mail twice. The row below must keep this exact
            ' order. Only the DN values and the objectCategory value are quoted.
            objWriter.WriteLine("DN,objectClass,cn,description,distinguishedName,instanceType,displayName,name,objectCategory,sn,mail,givenName,telephoneNumber,mobile,otherTelephone,company,mail")

            With VCard
                'Line 1
                ConvertVCardToCSV = """CN=" & .FullName & ",OU=Demo Contacts,OU=Dravira Meta Directory,O=Welnefen"""
                'objectClass=Contact, cn=fullname, description, distinguishedName, instanceType
                ConvertVCardToCSV = ConvertVCardToCSV & ",contact," & .FullName & ",D,""CN=" & .FullName & ",OU=Demo Contacts,OU=Dravira Meta Directory,O=Welnefen"",4,"
                'displayName, name
                ConvertVCardToCSV = ConvertVCardToCSV & .FullName & "," & .FullName & ","
                'objectCategory
                ConvertVCardToCSV = ConvertVCardToCSV & """CN=Person,CN=Schema,CN=Configuration,CN={67DC2D7A-C2C5-4185-ACE0-4676C0484A7A}"""

                ConvertVCardToCSV = ConvertVCardToCSV & "," & .LastName
                ConvertVCardToCSV = ConvertVCardToCSV & "," & .Email
                ConvertVCardToCSV = ConvertVCardToCSV & "," & .FirstName
                ConvertVCardToCSV = ConvertVCardToCSV & "," & .WorkPhone
                ConvertVCardToCSV = ConvertVCardToCSV & "," & .MobilePhone
                ' otherTelephone holds work and mobile as digits only, joined by ";". For example,
                ' "+1 (555) 123-4567" becomes "5551234567".
                ConvertVCardToCSV = ConvertVCardToCSV & "," & GetLast10Digits(.WorkPhone) & ";" & GetLast10Digits(.MobilePhone)
                ConvertVCardToCSV = ConvertVCardToCSV & "," & .Company
                ConvertVCardToCSV = ConvertVCardToCSV & "," & .Email
            End With

            objWriter.WriteLine(ConvertVCardToCSV)
            objWriter.Flush()
            objWriter.Close()
        Catch
        End Try

    End Function


    Private Function GetLast10Digits(ByVal Number As String) As String
        'Strips any non digit letters

        Dim rgxReplaceNonNumbers As New System.Text.RegularExpressions.Regex("\D")

        GetLast10Digits = rgxReplaceNonNumbers.Replace(Number, "")

        Try
            ' Right returns the whole string when it is shorter than 10 digits.
            GetLast10Digits = Right(GetLast10Digits, 10)
        Catch ex As Exception
        End Try

    End Function


    ''' <summary>
    ''' With no space, FirstName and LastName are left unchanged. For "A B C", the setting gives
    ''' First "A B" and Last "C". Otherwise it gives First "A" and Last "B C".
    ''' </summary>
    Public Sub PopulateVCardFirstAndLast(ByRef VCard As vCard)
        Dim fullName As String
        fullName = VCard.FullName
        Dim aryFirstLast() As String

        If fullName.IndexOf(" ") > -1 Then

            'More than one space
            'Split on second space
            If CountChars(fullName, " "c) > 1 Then
                If bSplitNamesAtSecondSpace Then
                    aryFirstLast = fullName.Split(" "c)
                    ' Only the first three words are used, so a fourth word is not kept.
                    VCard.FirstName = aryFirstLast(0) & " " & aryFirstLast(1)
                    VCard.LastName = aryFirstLast(2)
                Else
                    VCard.FirstName = fullName.Substring(0, fullName.IndexOf(" "))
                    VCard.LastName = fullName.Substring(fullName.IndexOf(" ") + 1)
                End If
            Else
                'Only one space
                VCard.FirstName = fullName.Substring(0, fullName.IndexOf(" "))
                VCard.LastName = fullName.Substring(fullName.IndexOf(" ") + 1)
            End If
        End If

    End Sub

    Public Function ConvertFileVCardToMemoryVCard(ByVal sLines() As String) As vCard
        Dim data As String
        Dim Tagtype As String
        Dim card As String
        ConvertFileVCardToMemoryVCard = New vCard
        Try
            For Each card In sLines
                Try
                    ' The tag is the text before the first ";" or ":", whichever comes first. For
                    ' example, "TEL;WORK;VOICE:555" gives TEL and "ORG:A;B" gives ORG. A line with
                    ' neither character ends the outer Try, and no later lines are read.
                    Tagtype = card.Substring(0, card.IndexOfAny(New Char() {";"c, ":"c})).ToUpper
                Catch
                    Tagtype = card.Substring(0, card.IndexOf(":")).ToUpper
                End Try

                ' The value is everything after the first colon in the line.
                data = GetDataFromVCardLine(card)
                With ConvertFileVCardToMemoryVCard
                    Select Case Tagtype
                        Case "FN"
                            .FullName = data
                        Case "ORG"
                            .Company = data
                        Case "TEL"
                            ' TEL lines need VOICE plus WORK, CELL or FAX, matched
                            ' case-sensitively anywhere in the line. A single line can set more
                            ' than one number.
                            If card.IndexOf("VOICE") > -1 And card.IndexOf("WORK") > -1 Then .WorkPhone = data
                            If card.IndexOf("VOICE") > -1 And card.IndexOf("CELL") > -1 Then .MobilePhone = data
                            If card.IndexOf("VOICE") > -1 And card.IndexOf("FAX") > -1 Then .Fax = data
                        Case "EMAIL"
                            .Email = data
                        Case "URL"
                            .URL = data
                    End Select
                End With
            Next
        Catch Ex As Exception
        End Try
    End Function


    Private Function GetDataFromVCardLine(ByVal Line As String) As String
        GetDataFromVCardLine = Nothing
        Try
            GetDataFromVCardLine = Line.Substring(Line.IndexOf(":") + 1)
        Catch ex As Exception
        End Try
    End Function

End Module
