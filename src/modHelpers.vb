''' <summary>
''' Helpers that pull contact details out of loose lines of text into a vCard, plus the file,
''' logging and registry work around that. FindKnownData files a line as a title or company.
''' ReadMultipleNumbers splits a line into labelled numbers; it uses ExtractSearchToken to find a
''' label anywhere in the line and FindSearchToken to map a label to a LineTypes value through the
''' caller's prefix lists. FindSearchToken compares those lists in upper case, and AddNewPrefix
''' stores new entries that way. Most routines catch their own exceptions and pass them to LogError,
''' so callers mostly get Nothing, zero or a partly filled vCard rather than an exception.
''' </summary>
Module modHelpers
    ''' <summary>
    ''' Returns the LineTypes value the line was filed under. The whole line, in its own casing,
    ''' goes into the first empty Title or Company that one of its space-separated words names.
    ''' Title is tried first, and Company only when no title word matched, so one line fills at most
    ''' one field. Both sides are upper-cased, so case is ignored, but words must match whole: with
    ''' "MANAGER" in TitleStrings, "Sales Manager" sets Title and "Management" does not.
    ''' </summary>
    Function FindKnownData(ByVal Line As String, ByVal VCard As vCard, ByVal TitleStrings() As String, ByVal CompanyStrings() As String) As Integer
        Dim searchString As String = Nothing
        Dim heading As String = Nothing
        Dim arrHeadings(-1) As String
        Dim LineType As LineTypes

        Try
            ' A Nothing or empty line skips both searches and leaves LineType at its zero default.
            If Not (Line = Nothing) Then
                arrHeadings = Line.ToUpper.Split(" ")

                LineType = LineTypes.Unknown

                'Title
                If LineType = LineTypes.Unknown And VCard.Title = Nothing Then
                    For Each heading In arrHeadings
                        For Each searchString In TitleStrings
                            If heading.ToUpper = searchString.ToUpper = True Then
                                LineType = LineTypes.Title
                                VCard.Title = Line
                                Exit For
                            End If
                        Next searchString
                        ' Exit For above only leaves the list loop; this check also leaves the
                        ' word loop, so the first matching word wins.
                        If LineType = LineTypes.Title Then Exit For
                    Next heading
                End If

                'Company
                If LineType = LineTypes.Unknown And VCard.Company = Nothing Then
                    For Each heading In arrHeadings
                        For Each searchString In CompanyStrings
                            If heading.ToUpper = searchString.ToUpper = True Then
                                LineType = LineTypes.Company
                                VCard.Company = Line
                                Exit For
                            End If
                        Next searchString
                        If LineType = LineTypes.Company Then Exit For
                    Next heading
                End If

            End If

        Catch ex As Exception
            LogError("FindKnownData", ex)
        End Try

        ' After a logged error, the value reached so far is still returned.
        Return LineType
    End Function
    ''' <summary>
    ''' Joins every run of digits with single spaces and adds a leading "+" when the text has a "+"
    ''' anywhere. lMinPhone is a floor on the count of digits alone; below it the result is Nothing.
    ''' For example, "Tel +44 (0)1234 567890" gives the runs 44, 0, 1234 and 567890, so the result
    ''' is "+44 0 1234 567890" with 13 digits.
    ''' </summary>
    Function ExtractPhoneNumber(ByVal sText As String, ByVal lMinPhone As Long) As String
        Dim Pattern As String = "[\d]+"
        Dim Match As Text.RegularExpressions.Match
        Dim Matches As Text.RegularExpressions.MatchCollection
        Dim Regex As New Text.RegularExpressions.Regex(Pattern)
        Dim lLength As Integer
        Dim sPhoneNumber As String = Nothing

        Try
            Matches = Regex.Matches(sText)
            If Matches.Count > 0 Then
                For Each Match In Matches
                    lLength = lLength + Match.Value.Length
                    sPhoneNumber = sPhoneNumber & Match.Value & " "
                Next
                sPhoneNumber = sPhoneNumber.Trim
                If sText.IndexOf("+") > -1 Then
                    sPhoneNumber = "+" & sPhoneNumber
                End If
            End If
        Catch ex As Exception
            LogError("ExtractPhoneNumber", ex)
        End Try

        ' This check sits outside the Try. If Regex.Matches throws, as it does on a Nothing text,
        ' lLength stays 0 and any positive floor returns Nothing.
        If lLength < lMinPhone Then
            sPhoneNumber = Nothing
        End If

        Return sPhoneNumber
    End Function
    ''' <summary>
    ''' Returns every address-like run in the line, or Nothing. The line must hold an "@" that is
    ''' not its first character. The pattern needs at least two characters before the "@" and three
    ''' after it, ending in one to four letters.
    ''' </summary>
    Function ExtractEmail(ByVal sLine As String) As String
        Dim Pattern As String = "[\w\-][\w\-\.]+@[\w\-][\w\-\.]+[a-zA-Z]{1,4}"
        Dim sReturn As String = Nothing
        Dim Pat As New Text.RegularExpressions.Regex(Pattern)
        Dim Match As Text.RegularExpressions.Match
        Dim Matches As Text.RegularExpressions.MatchCollection

        Try
            If Not sLine = Nothing Then
                If sLine.IndexOf("@") > 0 Then
                    If Pat.IsMatch(sLine) Then
                        Matches = Pat.Matches(sLine)
                        For Each Match In Matches
                            sReturn += Match.ToString
                        Next
                    End If
                    Return sReturn
                End If
            End If
        Catch ex As Exception
            LogError("ExtractEmail", ex, sLine)
        End Try

        Return sReturn
    End Function
    Function ExtractURL(ByVal sLine As String) As String
        Dim iChar As Integer
        Dim lLength As Integer
        Dim sChar As Char
        Dim sReturn As String = Nothing

        Try
            If Not sLine = Nothing Then
                lLength = sLine.Length
                If sLine.ToUpper.IndexOf("HTTP://") > -1 Then
                    iChar = sLine.ToUpper.IndexOf("HTTP://")
                    sReturn = "http://"
                    iChar += 7
                    If iChar < lLength Then
                        Do
                            sChar = sLine.Chars(iChar)
                            sReturn += sChar
                            iChar += 1
                        Loop Until Char.IsWhiteSpace(sChar) Or iChar = lLength
                    End If
                ElseIf sLine.ToUpper.IndexOf("WWW.") > -1 Then
                    ' Only when something follows the "www.", as for "http://" above.
                    If sLine.ToUpper.IndexOf("WWW.") + 4 < lLength Then
                        iChar = sLine.ToUpper.IndexOf("WWW.")
                        sReturn = "http://www."
                        iChar += 4
                        Do
                            sChar = sLine.Chars(iChar)
                            sReturn += sChar
                            iChar += 1
                        Loop Until Char.IsWhiteSpace(sChar) Or iChar = lLength
                    End If
                End If
            End If
        Catch

        End Try

        If Not sReturn = Nothing Then
            ' The loops above keep the white space that ends the address; it is dropped here.
            Return sReturn.TrimEnd
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Writes the vCard's ToString text to a file and returns the path. After logging any failure
    ''' it returns Nothing. FileMode.Create overwrites an existing file at a given name.
    ''' </summary>
    Function CreateVCard(ByVal sVCard As vCard, Optional ByVal sVCardFilename As String = Nothing) As String
        Dim FS As IO.FileStream
        Dim SR As IO.StreamWriter
        Dim vCardString As String

        Try
            If sVCardFilename = Nothing Then
                ' GetTempFileName creates an empty file under a unique name. That file is deleted
                ' and ".VCF" is appended, so only the file with the extension remains.
                sVCardFilename = System.IO.Path.GetTempFileName
                Kill(sVCardFilename)
                sVCardFilename = sVCardFilename & ".VCF"
            End If

            FS = New IO.FileStream(sVCardFilename, IO.FileMode.Create, IO.FileAccess.Write)
            ' The bytes follow Encoding.Default, so a reader must decode with the same encoding.
            SR = New IO.StreamWriter(FS, System.Text.Encoding.Default)
            With SR
                vCardString = sVCard.ToString
                .Write(vCardString)
                .Flush()
                .Close()
            End With
            FS.Close()

            FS = Nothing
            SR = Nothing
            Return (sVCardFilename)
        Catch ex As Exception
            LogError("CreateVCard", ex)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Appends one entry to error.txt in the startup folder: a time stamp, the exception message
    ''' and source tagged with sMessage, the extra data, and a stack trace. The trace is taken
    ''' inside LogError, so it shows the path that called the logger, not where the exception was
    ''' thrown. Failures while opening or writing the file are swallowed.
    ''' </summary>
    Sub LogError(ByVal sMessage As String, ByVal ex As System.Exception, Optional ByVal sExtraData As String = Nothing)
        Dim st As StackTrace = New StackTrace
        Dim strLogFilename As String = Windows.Forms.Application.StartupPath & "\error.txt"
        Dim strError As String = "Error: " & ex.Message & " in " & ex.Source & " (" & sMessage & ")"
        Dim SW As IO.StreamWriter
        Dim FS As IO.FileStream

        Try
            FS = New IO.FileStream(strLogFilename, IO.FileMode.Append, IO.FileAccess.Write)
            SW = New IO.StreamWriter(FS)
            With SW
                .WriteLine("Error at " & Now.ToString)
                .WriteLine()
                .WriteLine(strError)
                .WriteLine()
                ' A Nothing sExtraData still writes an empty line, so every entry keeps the same
                ' layout.
                .WriteLine(sExtraData)
                .WriteLine()
                .WriteLine(st.ToString)
                .Flush()
                .Close()
            End With
            FS.Close()
            FS = Nothing
            SW = Nothing

        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Walks a line holding one or more label-and-number pairs and files each number into the vCard
    ''' passed ByRef. Each pass reads an optional run of letters as the label and the text up to the
    ''' next letter as the number. It trims stray characters from both ends of the number and
    ''' resolves the label through FindSearchToken. A filled field is not overwritten, except a
    ''' guessed work number; the whole line goes to Notes instead.
    ''' </summary>
    Sub ReadMultipleNumbers(ByVal sLine As String, ByRef sVCard As vCard, ByVal sPhoneWorkStrings As String(), ByVal sPagerStrings As String(), ByVal sPhoneMobileStrings As String(), ByVal sPhoneFaxStrings As String(), ByVal sPhoneHomeStrings As String())
        Dim iStartPtr As Integer = 0
        Dim iPtr, iPriorPtr As Integer
        Dim sChar As Char
        Dim sToken, sNumber As String
        Dim iLine As Integer

        Try
            sLine = Trim(sLine)
            iLine = sLine.Length
            Do
                sChar = sLine.Substring(iStartPtr, 1)
                sToken = Nothing
                sNumber = Nothing
                iPtr = 0

                ' A label runs up to the first ".", "+", "(" or digit, so it keeps spaces and
                ' colons: "Tel: 0123" gives "Tel: " before the Trim below. The label also stops at
                ' the last character, which ends the walk when a line ends in letters.
                If Char.IsLetter(sChar) Then
                    ' Extract token
                    Do
                        ' Extract Token
                        sToken = sToken & sChar
                        iStartPtr += 1
                        If iStartPtr < iLine Then
                            sChar = sLine.Substring(iStartPtr, 1)
                        End If
                    Loop Until sChar = "."c Or sChar = "+"c Or sChar = "("c Or Char.IsDigit(sChar) Or iStartPtr > iLine - 2
                End If

                sToken = Trim(sToken)

                ' A number is read only when at least two characters remain. The scan stops on the
                ' next letter, which starts the next label. For "Tel: 0123 456789 Fax: 0123
                ' 456780", the first number is "0123 456789" and iStartPtr moves to the "F".
                If iStartPtr < (iLine - 1) Then
                    iPriorPtr = iStartPtr
                    Do
                        sChar = sLine.Substring(iPriorPtr, 1)
                        iPriorPtr += 1
                    Loop Until Char.IsLetter(sChar) Or iPriorPtr = iLine
                    ' At the end of the line, iPriorPtr already points past the last character. On
                    ' a letter it is stepped back one, so that letter begins the next label.
                    If iPriorPtr = iLine Then
                        sNumber = Trim((sLine.Substring(iStartPtr, iPriorPtr - iStartPtr)))
                    Else
                        iPriorPtr = iPriorPtr - 1
                        sNumber = Trim((sLine.Substring(iStartPtr, iPriorPtr - iStartPtr)))
                    End If

                    iStartPtr = iPriorPtr

                    ' Strip out non numbers from start of string
                    Do Until (IsNumeric(sNumber.Substring(0, 1)) = True) Or (sNumber.Substring(0, 1) = "+") Or (sNumber.Substring(0, 1) = "(")
                        sNumber = sNumber.Substring(1)
                    Loop

                    ' Strip out non numbers from end of string
                    Do Until IsNumeric(sNumber.Substring(sNumber.Length - 1, 1)) = True
                        sNumber = Trim(Left(sNumber, sNumber.Length - 1))
                    Loop

                    ' With no label before the number, the whole line is searched for known label
                    ' text. "0123 456789 (MOBILE)" can then be filed by its trailing label when
                    ' MOBILE is in the list.
                    If sToken = Nothing Then
                        sToken = ExtractSearchToken(sLine, sPhoneWorkStrings, sPagerStrings, sPhoneMobileStrings, sPhoneFaxStrings, sPhoneHomeStrings)
                    End If

                    If Not sToken = Nothing And Not sNumber = Nothing Then
                        iPtr = FindSearchToken(sToken, sPhoneWorkStrings, sPagerStrings, sPhoneMobileStrings, sPhoneFaxStrings, sPhoneHomeStrings)
                        ' An unrecognised label still files the number: as the work phone when
                        ' that is empty, otherwise as the mobile.
                        If iPtr = 0 Then
                            If sVCard.WorkPhone = Nothing Then
                                iPtr = LineTypes.WorkPhone
                            Else
                                iPtr = LineTypes.MobilePhone
                            End If
                        End If
                        Select Case iPtr
                            Case LineTypes.WorkPhone
                                ' A guessed work number, one filed without a label, gives way to a
                                ' labelled one. A labelled work number already present sends this
                                ' line to Notes.
                                If sVCard.WorkPhone = Nothing Or sVCard.WorkPhoneGuessed Then
                                    sVCard.WorkPhone = sNumber
                                    sVCard.WorkPhoneGuessed = False
                                    ' Note entries end in a line break. The guessed number that a
                                    ' labelled one replaces, if any, is kept in Notes.
                                    If sVCard.WorkPhoneGuessValue <> Nothing Then sVCard.Notes += sVCard.WorkPhoneGuessValue & vbCrLf
                                Else
                                    sVCard.Notes += sLine & vbCrLf
                                End If
                            Case LineTypes.Pager
                                If sVCard.Pager = Nothing Then
                                    sVCard.Pager = sNumber
                                Else
                                    sVCard.Notes += sLine & vbCrLf
                                End If
                            Case LineTypes.MobilePhone
                                If sVCard.MobilePhone = Nothing Then
                                    sVCard.MobilePhone = sNumber
                                Else
                                    sVCard.Notes += sLine & vbCrLf
                                End If
                            Case LineTypes.Fax
                                If sVCard.Fax = Nothing Then
                                    sVCard.Fax = sNumber
                                Else
                                    sVCard.Notes += sLine & vbCrLf
                                End If
                            Case LineTypes.HomePhone
                                If sVCard.HomePhone = Nothing Then
                                    sVCard.HomePhone = sNumber
                                Else
                                    sVCard.Notes += sLine & vbCrLf
                                End If
                        End Select
                    Else
                        ' If the token is Nothing then we have to guess that this is just a phone number
                        If sToken = Nothing Then
                            ' With no label anywhere in the line, the number is guessed as the
                            ' work phone and marked so a later labelled number can replace it.
                            ' When work and mobile are both filled, the line goes to Notes. A
                            ' label whose number was stripped to empty reaches this Else and files
                            ' nothing.
                            If sVCard.WorkPhone = Nothing Then
                                sVCard.WorkPhone = sNumber
                                sVCard.WorkPhoneGuessed = True
                                sVCard.WorkPhoneGuessValue = sNumber
                            Else
                                If sVCard.MobilePhone = Nothing Then
                                    sVCard.MobilePhone = sNumber
                                Else
                                    sVCard.Notes += sLine & vbCrLf
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Fewer than two characters remain, so there is nothing more to read.
                    Exit Do
                End If

            Loop Until iStartPtr = iLine

        Catch ex As Exception
            LogError("ReadMultipleNumbers", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Copies column 1 of a two-column array into a one-dimensional array, one item per row. The
    ''' row count is half of Length: a 3-by-2 array has Length 6, so iLargest is 2 and rows 0 to 2
    ''' are copied. An empty array, or a Nothing array through the Catch, gives an empty result.
    ''' </summary>
    Function ConvertArrayToOneDimension(ByVal sArray As String(,)) As String()
        Dim sItems(-1) As String
        Dim iLargest As Integer
        Dim iCounter As Integer

        Try
            If sArray.Length > 0 Then
                iLargest = CInt((sArray.Length / 2) - 1)
                ReDim sItems(iLargest)
                For iCounter = 0 To iLargest
                    sItems(iCounter) = sArray(iCounter, 1)
                Next
                Return sItems
            End If
        Catch ex As Exception
            LogError("ConvertArrayToOneDimension", ex)
        End Try

        Return sItems
    End Function
    ''' <summary>
    ''' Removes every non-digit, so "+44 (0)1234" becomes "4401234". A Nothing input makes
    ''' Regex.Replace throw, which is logged, and Nothing is returned.
    ''' </summary>
    Function StripNonDigits(ByVal sString As String) As String
        Dim sReturn As String = Nothing

        Try
            sReturn = Text.RegularExpressions.Regex.Replace(sString, "[\D]", "")
        Catch ex As Exception
            LogError("StripNonDigits", ex)
        End Try
        Return sReturn
    End Function
    ''' <summary>
    ''' Deletes every digit and keeps the rest, so "Tel2" gives "Tel".
    ''' </summary>
    Function StripDigits(ByVal sText As String) As String
        Dim sReturn As String = Nothing

        Try
            sReturn = Text.RegularExpressions.Regex.Replace(sText, "[\d]", "")
        Catch ex As Exception
            LogError("StripDigits", ex)
        End Try

        Return sReturn
    End Function

    ''' <summary>
    ''' True when every character equals the first one, found by removing all copies of the first
    ''' character and checking that nothing is left: "---" gives True and "-=-" gives False. Nothing
    ''' returns False. An empty string makes Substring throw; that is logged, and the function
    ''' returns the default False.
    ''' </summary>
    Function IsStringSingleCharacter(ByVal Text As String) As Boolean
        Dim sString As String

        If Not Text Is Nothing Then
            Try
                sString = Text.Replace(Text.Substring(0, 1), Nothing)
                Return (sString.Length = 0)
            Catch ex As Exception
                LogError("IsStringSingleCharacter", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Maps a label such as "TEL:" or "WORK FAX" to a LineTypes value, or to 0 when no list
    ''' matches. The label is upper-cased and split on spaces, and each word must equal a list entry
    ''' exactly, so the lists must be upper case.
    ''' </summary>
    Private Function FindSearchToken(ByVal sSearchToken As String, ByVal sPhoneWorkStrings As String(), ByVal sPagerStrings As String(), ByVal sPhoneMobileStrings As String(), ByVal sPhoneFaxStrings As String(), ByVal sPhoneHomeStrings As String()) As Integer
        Dim sSearchString As String
        Dim sTokenPart As String
        Dim arrSearchTokens(-1) As String
        Dim iReturn As Integer

        sSearchToken = UCase(sSearchToken)

        Try

            If sSearchToken.IndexOf(" ") > -1 Then
                arrSearchTokens = sSearchToken.Split(" ")
            Else
                ReDim arrSearchTokens(0)
                arrSearchTokens(0) = sSearchToken
            End If

            iReturn = 0

            For Each sTokenPart In arrSearchTokens
                For Each sSearchString In sPhoneWorkStrings
                    If sSearchString = sTokenPart Then
                        iReturn = LineTypes.WorkPhone
                        Exit For
                    End If
                Next sSearchString
            Next sTokenPart
            ' This pass runs even after a work match and overrides it, so "WORK PAGER" gives
            ' Pager. Mobile, fax and home are tried only while nothing has matched.
            For Each sTokenPart In arrSearchTokens
                For Each sSearchString In sPagerStrings
                    If sSearchString = sTokenPart Then
                        iReturn = LineTypes.Pager
                        Exit For
                    End If
                Next sSearchString
            Next sTokenPart
            If iReturn = 0 Then
                For Each sTokenPart In arrSearchTokens
                    For Each sSearchString In sPhoneMobileStrings
                        If sSearchString = sTokenPart Then
                            iReturn = LineTypes.MobilePhone
                            Exit For
                        End If
                    Next sSearchString
                Next sTokenPart
            End If
            If iReturn = 0 Then
                For Each sTokenPart In arrSearchTokens
                    For Each sSearchString In sPhoneFaxStrings
                        If sSearchString = sTokenPart Then
                            iReturn = LineTypes.Fax
                            Exit For
                        End If
                    Next sSearchString
                Next sTokenPart
            End If
            If iReturn = 0 Then
                For Each sTokenPart In arrSearchTokens
                    For Each sSearchString In sPhoneHomeStrings
                        If sSearchString = sTokenPart Then
                            iReturn = LineTypes.HomePhone
                            Exit For
                        End If
                    Next sSearchString
                Next sTokenPart
            End If

            ' This colon pass runs only when the bare pass found nothing. It compares each word
            ' with an entry plus ":", so "TEL:" matches an entry "TEL". Here every list waits for
            ' the one before, so work beats pager.
            If iReturn = 0 Then
                For Each sTokenPart In arrSearchTokens
                    For Each sSearchString In sPhoneWorkStrings
                        ' Appending the colon changes only the loop variable, not the caller's
                        ' array.
                        sSearchString = sSearchString & ":"
                        If sSearchString = sTokenPart Then
                            iReturn = LineTypes.WorkPhone
                            Exit For
                        End If
                    Next sSearchString
                Next sTokenPart
                If iReturn = 0 Then
                    For Each sTokenPart In arrSearchTokens
                        For Each sSearchString In sPagerStrings
                            sSearchString = sSearchString & ":"
                            If sSearchString = sTokenPart Then
                                iReturn = LineTypes.Pager
                                Exit For
                            End If
                        Next sSearchString
                    Next sTokenPart
                    If iReturn = 0 Then
                        For Each sTokenPart In arrSearchTokens
                            For Each sSearchString In sPhoneMobileStrings
                                sSearchString = sSearchString & ":"
                                If sSearchString = sTokenPart Then
                                    iReturn = LineTypes.MobilePhone
                                    Exit For
                                End If
                            Next sSearchString
                        Next sTokenPart
                        If iReturn = 0 Then
                            For Each sTokenPart In arrSearchTokens
                                For Each sSearchString In sPhoneFaxStrings
                                    sSearchString = sSearchString & ":"
                                    If sSearchString = sTokenPart Then
                                        iReturn = LineTypes.Fax
                                        Exit For
                                    End If
                                Next sSearchString
                            Next sTokenPart
                            If iReturn = 0 Then
                                For Each sTokenPart In arrSearchTokens
                                    For Each sSearchString In sPhoneHomeStrings
                                        sSearchString = sSearchString & ":"
                                        If sSearchString = sTokenPart Then
                                            iReturn = LineTypes.HomePhone
                                            Exit For
                                        End If
                                    Next sSearchString
                                Next sTokenPart
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LogError("FindSearchToken", ex)
        End Try

        Return iReturn

    End Function
    ''' <summary>
    ''' Finds a label written anywhere in the line and returns the matching list entry, or Nothing.
    ''' Only entries longer than two characters are tried. Each later match overwrites an earlier
    ''' one, so the last match in the order work, pager, mobile, fax, home is returned. The line is
    ''' upper-cased but the entries are not, so only upper-case entries can match.
    ''' </summary>
    Private Function ExtractSearchToken(ByVal sLine As String, ByVal sPhoneWorkStrings As String(), ByVal sPagerStrings As String(), ByVal sPhoneMobileStrings As String(), ByVal sPhoneFaxStrings As String(), ByVal sPhoneHomeStrings As String()) As String
        Dim sSearchString As String
        Dim sToken As String = Nothing

        sToken = Nothing

        sLine = sLine.ToUpper


        Try
            For Each sSearchString In sPhoneWorkStrings
                If sSearchString.Length > 2 Then
                    ' IndexOf > 0 skips an occurrence at the very start of the line. The bracketed
                    ' form, as in "(MOBILE)", is tried only when the plain text is not found past
                    ' the start.
                    If sLine.IndexOf(sSearchString) > 0 Then
                        sToken = sSearchString
                    ElseIf sLine.IndexOf("(" & sSearchString & ")") > 0 Then
                        sToken = sSearchString
                    End If
                End If
            Next
            For Each sSearchString In sPagerStrings
                If sSearchString.Length > 2 Then
                    If sLine.IndexOf(sSearchString) > 0 Then
                        sToken = sSearchString
                    ElseIf sLine.IndexOf("(" & sSearchString & ")") > 0 Then
                        sToken = sSearchString
                    End If
                End If
            Next
            For Each sSearchString In sPhoneMobileStrings
                If sSearchString.Length > 2 Then
                    If sLine.IndexOf(sSearchString) > 0 Then
                        sToken = sSearchString
                    ElseIf sLine.IndexOf("(" & sSearchString & ")") > 0 Then
                        sToken = sSearchString
                    End If
                End If
            Next
            For Each sSearchString In sPhoneFaxStrings
                If sSearchString.Length > 2 Then
                    If sLine.IndexOf(sSearchString) > 0 Then
                        sToken = sSearchString
                    ElseIf sLine.IndexOf("(" & sSearchString & ")") > 0 Then
                        sToken = sSearchString
                    End If
                End If
            Next
            For Each sSearchString In sPhoneHomeStrings
                If sSearchString.Length > 2 Then
                    If sLine.IndexOf(sSearchString) > 0 Then
                        sToken = sSearchString
                    ElseIf sLine.IndexOf("(" & sSearchString & ")") > 0 Then
                        sToken = sSearchString
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors here are logged under the tag "FindSearchToken".
            LogError("FindSearchToken", ex)
        End Try


        Return sToken

    End Function

    ''' <summary>
    ''' Offers to learn a new label from text that holds a number. It asks with a Yes/No box whether
    ''' to add the label to the list for iLineType. On Yes, it appends the label to the caller's
    ''' ByRef list and saves it to the registry. Nothing is offered when the label is already in the
    ''' list, compared without case.
    ''' </summary>
    Sub AddNewPrefix(ByVal sText As String, ByRef sPrefixStrings As String(), ByVal iLineType As Integer)
        Dim i As Integer
        Dim sPrefix As String = Nothing
        Dim sChecker As String
        Dim sUIText As String = Nothing
        Dim boolDoesExist As Boolean

        Dim reg As New System.Text.RegularExpressions.Regex("\w+:")

        Try
            ' i is the position of the first "(", "+" or digit. At -1 no prefix is built and
            ' nothing is offered.
            i = sText.IndexOfAny("(+0123456789".ToCharArray)

            If Not i = -1 Then
                ' A "word:" anywhere in the text wins; otherwise the text before the first "(",
                ' "+" or digit is taken. Either is upper-cased, as the lists are. For example,
                ' "Mob 07700 900123" gives "MOB" and "Tel: 020" gives "TEL".
                sPrefix = UCase(reg.Match(sText).Value)
                If sPrefix = Nothing Then
                    ' When the number starts the text, Left takes zero characters. The empty
                    ' prefix counts as Nothing, so "0123 456789" offers nothing.
                    sPrefix = UCase(Trim(Left(sText, i)))
                End If
                ' The colon is cut so the stored entry is the bare word; FindSearchToken's colon
                ' pass still matches "WORD:".
                If Right(sPrefix, 1) = ":" Then
                    sPrefix = Left(sPrefix, (sPrefix.Length - 1))
                End If
                ' The whole list is scanned, and one case-insensitive match is enough to skip the
                ' offer.
                For Each sChecker In sPrefixStrings
                    If UCase(sChecker) = sPrefix Then
                        boolDoesExist = True
                    End If
                Next
            End If
            If sPrefix <> Nothing And boolDoesExist = False Then

                ' These line types must stay in step with the Select that saves to the registry. Any
                ' other value leaves sUIText as Nothing and saves nothing to the registry, though
                ' an accepted prefix is still added in memory.
                Select Case iLineType
                    Case LineTypes.WorkPhone
                        sUIText = "desk phone numbers"
                    Case LineTypes.Pager
                        sUIText = "pager numbers"
                    Case LineTypes.MobilePhone
                        sUIText = "mobile numbers"
                    Case LineTypes.HomePhone
                        sUIText = "home phone numbers"
                    Case LineTypes.Fax
                        sUIText = "fax numbers"
                    Case LineTypes.Email
                        sUIText = "emails"
                    Case LineTypes.Web
                        sUIText = "web addresses"
                End Select

                ' Declining leaves both the in-memory list and the registry unchanged.
                If MsgBox("Do you want to add " & sPrefix & " to your list of prefixes for " & sUIText & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then

                    'Add to current set in RAM
                    ReDim Preserve sPrefixStrings(sPrefixStrings.Length)
                    ' The ReDim above sets the upper bound to the old Length, which grows the array
                    ' by one. For example, 3 entries become 4 slots and the prefix lands at index 3.
                    sPrefixStrings(sPrefixStrings.Length - 1) = sPrefix

                    'Add to Registry

                    Select Case iLineType
                        Case LineTypes.WorkPhone
                            ' The registry numbers its entries from 1, so the new entry, the
                            ' 4th in the example above, is value "4": iCount is Length + 1.
                            SaveSearchString(REG_ROOT, REG_KEY_WORKPHONE, sPrefixStrings.Length + 1, sPrefix)
                        Case LineTypes.Pager
                            SaveSearchString(REG_ROOT, REG_KEY_PAGER, sPrefixStrings.Length + 1, sPrefix)
                        Case LineTypes.MobilePhone
                            SaveSearchString(REG_ROOT, REG_KEY_MOBILE, sPrefixStrings.Length + 1, sPrefix)
                        Case LineTypes.HomePhone
                            SaveSearchString(REG_ROOT, REG_KEY_HOME, sPrefixStrings.Length + 1, sPrefix)
                        Case LineTypes.Fax
                            SaveSearchString(REG_ROOT, REG_KEY_FAX, sPrefixStrings.Length + 1, sPrefix)
                        Case LineTypes.Email
                            SaveSearchString(REG_ROOT, REG_KEY_EMAIL, sPrefixStrings.Length + 1, sPrefix)
                        Case LineTypes.Web
                            SaveSearchString(REG_ROOT, REG_KEY_WEB, sPrefixStrings.Length + 1, sPrefix)
                    End Select
                End If
            End If
        Catch ex As Exception
            LogError("AddNewPrefix", ex)
        End Try
    End Sub

    Function ParseEmailAddress(ByVal sEmailAddress As String) As String()
        Dim i As Integer
        Dim sAfter As String = Nothing
        Dim sFirstName As String = Nothing
        Dim sSurname As String = Nothing
        Dim sBefore As String = Nothing

        Dim sArrayReturned(3) As String

        Try
            i = sEmailAddress.IndexOf("@")
            ' An "@" at position 0 counts as none, and the slots stay Nothing.
            If i > 0 Then
                sBefore = sEmailAddress.Split("@")(0)
                sAfter = sEmailAddress.Split("@")(1)
                sArrayReturned(0) = StrConv(sBefore, VbStrConv.ProperCase)
                sArrayReturned(2) = sAfter

                ' A dot at the very start of the local part is ignored, leaving the whole local
                ' part in slot 0.
                i = sBefore.IndexOf(".")
                If i > 0 Then
                    sFirstName = sBefore.Split(".")(0)
                    sSurname = sBefore.Split(".")(1)
                    sArrayReturned(0) = StrConv(sFirstName, VbStrConv.ProperCase)
                    sArrayReturned(1) = StrConv(sSurname, VbStrConv.ProperCase)
                End If

                i = sAfter.IndexOf(".")
                If i > 0 Then
                    sBefore = sAfter.Split(".")(0)
                    sArrayReturned(2) = StrConv(sBefore, VbStrConv.ProperCase)
                End If

            End If
        Catch ex As Exception
            LogError("ParseEmailAddress", ex)
        End Try

        Return sArrayReturned

    End Function

    Function IsSingleLineOfEmailAddresses(ByVal sLine As String) As Boolean
        Dim sTokenPart As String
        Dim arrTokenParts() As String
        Dim boolReturn As Boolean = True

        If sLine.IndexOf(";") > 0 Then
            arrTokenParts = sLine.Split(";")
        Else
            arrTokenParts = sLine.Split(",")
        End If

        If arrTokenParts.Length > 0 Then
            For Each sTokenPart In arrTokenParts
                If sTokenPart.IndexOf("@") = -1 Then boolReturn = False
            Next
        Else
            boolReturn = False
        End If

        Return boolReturn

    End Function

    ''' <summary>
    ''' Writes the executable path under the REGKEY_STARTUP key of the current user, in a value
    ''' named after the product name; CreateSubKey opens the key or creates it. Registry errors
    ''' reach the caller.
    ''' </summary>
    Sub AddToStartup()
        Dim regKey As Microsoft.Win32.RegistryKey

        regKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REGKEY_STARTUP)
        regKey.SetValue(Windows.Forms.Application.ProductName, Windows.Forms.Application.ExecutablePath)
        regKey.Close()

        regKey = Nothing

    End Sub
    ''' <summary>
    ''' Deletes the value that AddToStartup writes. A missing key makes OpenSubKey return Nothing,
    ''' and the call on it throws. The empty Catch ignores that and every other error.
    ''' </summary>
    Sub RemoveFromStartup()
        Dim regKey As Microsoft.Win32.RegistryKey

        Try
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(REGKEY_STARTUP, True)
            ' An absent value is no error, so the key is still closed.
            regKey.DeleteValue(Windows.Forms.Application.ProductName, False)
            regKey.Close()
        Catch

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Counts occurrences of one character. Regex.Escape makes the character literal, so
    ''' CountChars("1.2.3", "."c) gives 2 rather than 5.
    ''' </summary>
    Function CountChars(ByVal sString As String, ByVal sChar As Char) As Integer
        Dim Matches As System.Text.RegularExpressions.MatchCollection

        Matches = System.Text.RegularExpressions.Regex.Matches(sString, System.Text.RegularExpressions.Regex.Escape(sChar))
        Return Matches.Count

    End Function
    ''' <summary>
    ''' Appends a trace entry to debug.log in the startup folder: a separator, the optional text,
    ''' the short time with milliseconds, and two frames of the stack text. Splitting on CR and LF
    ''' with empty parts removed leaves one entry per frame, with this method at entry 0. Entries 2
    ''' and 3 are each written from their last "." onward. There is no handler, so file or stack
    ''' errors reach the caller.
    ''' </summary>
    Sub DebugLogDetails(Optional ByVal sText As String = Nothing)
        Dim FS As IO.FileStream
        Dim sFilename As String
        Dim sArr() As String
        Dim sReturn As String
        Dim st As StackTrace = New StackTrace
        Dim SR As IO.StreamWriter

        sFilename = Windows.Forms.Application.StartupPath & "\debug.log"
        FS = New IO.FileStream(sFilename, IO.FileMode.Append, IO.FileAccess.Write)
        SR = New IO.StreamWriter(FS)
        With SR
            .WriteLine("-------------------------------------------------------")
            If Not sText = Nothing Then
                .WriteLine(sText)
            End If
            .WriteLine(Now.ToShortTimeString & "." & Now.Millisecond.ToString)
            sArr = st.ToString.Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            sReturn = sArr(2)
            .WriteLine(sReturn.Substring(sReturn.LastIndexOf(".")))
            sArr = st.ToString.Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            sReturn = sArr(3)
            .WriteLine(sReturn.Substring(sReturn.LastIndexOf(".")))
            .Flush()
            .Close()
        End With
        FS.Close()
        FS = Nothing
        SR = Nothing
    End Sub

    ''' <summary>
    ''' Opens a fixed web address through the shell, so the default browser handles it, in a
    ''' maximized window. A failure to start is logged rather than thrown.
    ''' </summary>
    Sub BrowseToCB()
        Dim myProc As New System.Diagnostics.Process

        Try
            With myProc
                .StartInfo.UseShellExecute = True
                .StartInfo.WindowStyle = ProcessWindowStyle.Maximized
                .StartInfo.FileName = "http://www.welnefen.example"
                .Start()
            End With
        Catch ex As Exception
            LogError("Browse to Welnefen", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Works as BrowseToCB does, for a different fixed address, and logs under its own tag.
    ''' </summary>
    Sub BrowseToCF()
        Dim myProc As New System.Diagnostics.Process

        Try
            With myProc
                .StartInfo.UseShellExecute = True
                .StartInfo.WindowStyle = ProcessWindowStyle.Maximized
                .StartInfo.FileName = "http://www.justgiving.com/cft"
                .Start()
            End With
        Catch ex As Exception
            LogError("Browse to CF", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Works as BrowseToCB does, for another fixed address, and logs under its own tag.
    ''' </summary>
    Sub BrowseToCFTrust()
        Dim myProc As New System.Diagnostics.Process

        Try
            With myProc
                .StartInfo.UseShellExecute = True
                .StartInfo.WindowStyle = ProcessWindowStyle.Maximized
                .StartInfo.FileName = "http://www.cftrust.org.uk/"
                .Start()
            End With
        Catch ex As Exception
            LogError("Browse to CFTrust", ex)
        End Try

    End Sub
End Module
