''' <summary>
''' The rules the jobs rest on: phone labels, keywords and guesses, e-mail and web extraction, name
''' splitting, the vCard and CSV texts, reading a vCard and the keyword lists in the registry.
''' </summary>
Public Class RuleTests

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test starts from the lists stored in
    ''' the registry.
    ''' </summary>
    Public Sub New()
        LoadLists()
    End Sub

    ''' <summary>
    ''' All lines go into one card, so later lines see what earlier ones filled: a guessed work
    ''' number, and notes.
    ''' </summary>
    Private Function Numbers(ParamArray lines() As String) As vCard
        Dim card As New vCard
        For Each line In lines
            ReadMultipleNumbers(line, card, sPhoneWorkStrings, sPagerStrings, sPhoneMobileStrings, sPhoneFaxStrings, sPhoneHomeStrings)
        Next
        Return card
    End Function

    <Fact>
    Public Sub PhoneNumbersAreLabelledByTheWordBeforeThem()
        ' Each word before a number picks its field, with or without a colon.
        Dim card = Numbers("Tel: +44 20 7946 0000", "Mob 07700 900123", "Fax 020 7946 0001", "Home 020 7946 0002", "Pager 07623 123456")
        Assert.Equal("+44 20 7946 0000", card.WorkPhone)
        Assert.Equal("07700 900123", card.MobilePhone)
        Assert.Equal("020 7946 0001", card.Fax)
        Assert.Equal("020 7946 0002", card.HomePhone)
        Assert.Equal("07623 123456", card.Pager)
    End Sub

    <Fact>
    Public Sub OneLineCanHoldSeveralLabelledNumbersAndALabelAfterTheNumber()
        ' A line holding two labelled numbers fills both fields. A label in brackets after the
        ' number labels it, too.
        Dim card = Numbers("Tel 01234 567890 Fax 01234 567891", "07700 900123 (MOBILE)")
        Assert.Equal("01234 567890", card.WorkPhone)
        Assert.Equal("01234 567891", card.Fax)
        Assert.Equal("07700 900123", card.MobilePhone)
    End Sub

    <Fact>
    Public Sub UnlabelledNumbersFillWorkThenMobileThenNotes()
        ' Unlabelled numbers fill work, marked as guessed, then mobile. The third goes to Notes
        ' followed by a CRLF.
        Dim card = Numbers("01234 567890", "07700 900123", "0800 123 4567")
        Assert.Equal("01234 567890", card.WorkPhone)
        Assert.True(card.WorkPhoneGuessed)
        Assert.Equal("07700 900123", card.MobilePhone)
        Assert.Equal("0800 123 4567" & vbCrLf, card.Notes)
    End Sub

    <Fact>
    Public Sub ALabelledWorkNumberReplacesAGuessAndASecondGoesToNotes()
        ' A labelled Tel line displaces the guessed work number into Notes. The second
        ' work-labelled line is added to Notes whole, after it.
        Dim card = Numbers("01234 567890", "Tel 020 7946 0000", "Office 020 7946 0009")
        Assert.Equal("020 7946 0000", card.WorkPhone)
        Assert.False(card.WorkPhoneGuessed)
        Assert.Equal("01234 567890" & vbCrLf & "Office 020 7946 0009" & vbCrLf, card.Notes)
    End Sub

    <Fact>
    Public Sub AnUnknownLabelCountsAsWorkThenMobile()
        ' Unknown words before a number are treated like no label at all: work first, then mobile.
        Dim card = Numbers("Switchboard 020 7946 0000", "Reception 020 7946 0001")
        Assert.Equal("020 7946 0000", card.WorkPhone)
        Assert.Equal("020 7946 0001", card.MobilePhone)
    End Sub

    <Fact>
    Public Sub APhoneNumberNeedsTheMinimumOfDigits()
        ' Brackets and hyphens become spaces in the number. "12345678" has 8 digits, one short of
        ' the minimum of 9, so it gives Nothing.
        Assert.Equal("+44 20 7946 0000", ExtractPhoneNumber("Tel: +44 (20) 7946-0000", 9))
        Assert.Null(ExtractPhoneNumber("1 High Street", 9))
        Assert.Null(ExtractPhoneNumber("12345678", 9))
    End Sub

    <Fact>
    Public Sub TitleAndCompanyComeFromKeywordsAndTitleWinsALineWithBoth()
        Dim card As New vCard
        ' The line holds both a title word and a company word. Title is chosen, and the company is
        ' left empty.
        Assert.Equal(CInt(LineTypes.Title), FindKnownData("Senior Sales Ltd", card, sTitleStrings, sCompanyStrings))
        Assert.Equal("", card.Company)
        Assert.Equal(CInt(LineTypes.Company), FindKnownData("Widgets Inc", card, sTitleStrings, sCompanyStrings))
        Assert.Equal("Senior Sales Ltd", card.Title)
        Assert.Equal("Widgets Inc", card.Company)
        Assert.Equal(CInt(LineTypes.Unknown), FindKnownData("Sales Director", card, sTitleStrings, sCompanyStrings))
    End Sub

    <Theory>
    <InlineData(CInt(Guess.NoGuess), "Foo Bar", "Baz Qux", "")>
    <InlineData(CInt(Guess.NoTitle), "", "Foo Bar", "Baz Qux")>
    <InlineData(CInt(Guess.NoCompany), "Foo Bar", "", "Baz Qux")>
    <InlineData(CInt(Guess.NoCompanyOrTitle), "", "", "Foo Bar|Baz Qux")>
    <InlineData(CInt(Guess.CompanyIn2TitleIn3), "Baz Qux", "Foo Bar", "")>
    Public Sub EachGuessTypePlacesTheUnknownLinesItsOwnWay(ByVal guessType As Integer, ByVal title As String, ByVal company As String, ByVal address As String)
        ' The name line is followed by two lines that no keyword claims, so the guess type alone
        ' decides where they go. The last case puts the second line in company and the third in
        ' title.
        Dim card = ParseSignature({"Jane Doe", "Foo Bar", "Baz Qux"}, guessType)
        Assert.Equal(title, card.Title)
        Assert.Equal(company, card.Company)
        Assert.Equal(address, String.Join("|", card.AddressLines.Cast(Of String)))
    End Sub

    <Fact>
    Public Sub FillersAndEmailOrWebWordsWithoutAnAddressAreDropped()
        ' The lowercase name is capitalised and the dash line is dropped. "WEB acme.example" has
        ' neither http nor www, so it gives no URL, and the line with no known keyword becomes the
        ' address.
        Dim card = ParseSignature({"jane doe", "-----", "EMAIL jane@acme.example", "WEB www.acme.example", "WEB acme.example", "Acme Ltd", "Leeds"}, Guess.NoGuess)
        Assert.Equal("Jane Doe", card.FullName)
        Assert.Equal("jane@acme.example", card.Email)
        Assert.Equal("http://www.acme.example", card.URL)
        Assert.Equal("Acme Ltd", card.Company)
        Assert.Equal("Leeds" & Environment.NewLine, card.Address)
    End Sub

    <Fact>
    Public Sub EmailAddressesAreFoundInsideALine()
        Assert.Equal("jane.doe@acme.example", ExtractEmail("E: jane.doe@acme.example (work)"))
        ' Two addresses on one line are joined with nothing between them. A line starting with "@"
        ' gives Nothing.
        Assert.Equal("ann@x.example" & "bob@y.example", ExtractEmail("ann@x.example; bob@y.example"))
        Assert.Null(ExtractEmail("@acme.example"))
        Assert.Null(ExtractEmail("no address here"))
    End Sub

    <Fact>
    Public Sub WebAddressesAreFoundFromHttpOrWww()
        Assert.Equal("http://acme.example/team", ExtractURL("See http://acme.example/team for more"))
        Assert.Equal("http://www.acme.example", ExtractURL("Web: WWW.acme.example"))
        Assert.Null(ExtractURL("acme.example"))
    End Sub

    <Fact>
    Public Sub NamesSplitAtTheFirstSpaceOrTheSecondWhenSet()
        Dim card As New vCard With {.FullName = "Mary Ann Smith"}
        PopulateVCardFirstAndLast(card)
        Assert.Equal({"Mary", "Ann Smith"}, {card.FirstName, card.LastName})
        bSplitNamesAtSecondSpace = True
        PopulateVCardFirstAndLast(card)
        bSplitNamesAtSecondSpace = False
        Assert.Equal({"Mary Ann", "Smith"}, {card.FirstName, card.LastName})
        card = New vCard With {.FullName = "Cher"}
        PopulateVCardFirstAndLast(card)
        ' A one-word name leaves both first and last names empty.
        Assert.Equal({"", ""}, {card.FirstName, card.LastName})
    End Sub

    <Fact>
    Public Sub TheVCardTextHoldsEveryFieldAndTheAddressParts()
        Dim card As New vCard With {.FirstName = "Jane", .LastName = "Doe", .FullName = "Jane Doe", .Company = "Acme Ltd",
            .WorkPhone = "020 7946 0000", .Email = "jane@acme.example", .LastModified = New Date(2026, 1, 2, 3, 4, 5, DateTimeKind.Utc)}
        card.AddressLines.Add("1 High Street, London")
        card.AddressLines.Add("UK")
        card.Notes = "Tel=020 7946 0001" & vbCrLf
        ' The text ends with a line break, so the last split piece is empty and END:VCARD is
        ' second to last.
        Dim lines = card.ToString.Split({Environment.NewLine}, StringSplitOptions.None)
        Assert.Equal("BEGIN:VCARD", lines(0))
        Assert.Contains("N:Doe;Jane", lines)
        Assert.Contains("TEL;WORK;VOICE:020 7946 0000", lines)
        ' The address's comma becomes a semicolon, and the address lines fill the parts after four
        ' empty ones.
        Assert.Contains("ADR;WORK;ENCODING=QUOTED-PRINTABLE:;;;;1 High Street; London;UK", lines)
        ' The note is quoted-printable: "=" becomes =3D and the CRLF =0D=0A.
        Assert.Contains("NOTE;ENCODING=QUOTED-PRINTABLE:Tel=3D020 7946 0001=0D=0A", lines)
        Assert.Contains("REV:20260102T030405Z", lines)
        Assert.Equal("END:VCARD", lines(lines.Length - 2))

        Dim longAddress As New vCard.vAddress
        longAddress.Add("a,b,c,d,e,f,g,h")
        ' A one-line address with eight comma parts keeps all eight. An empty address is seven
        ' empty parts, six semicolons.
        Assert.Equal("a;b;c;d;e;f;g;h", longAddress.ToString)
        Assert.Equal(";;;;;;", New vCard.vAddress().ToString)
    End Sub

    <Fact>
    Public Sub TheCsvRowFollowsTheHeaderAndKeepsDigitsOnlyInOtherTelephone()
        Dim file = Path.GetTempFileName
        Dim card As New vCard With {.FullName = "Jane Doe", .Email = "jane@acme.example", .WorkPhone = "+1 (555) 123-4567", .MobilePhone = "07700 900123", .Company = "Acme Ltd"}
        ' The header goes into the file and the row is returned. The row starts with the quoted DN
        ' and ends with the company and the e-mail again.
        Dim row = ConvertVCardToCSV(card, file)
        Assert.Equal({"DN,objectClass,cn,description,distinguishedName,instanceType,displayName,name,objectCategory,sn,mail,givenName,telephoneNumber,mobile,otherTelephone,company,mail", row}, IO.File.ReadAllLines(file))
        Assert.StartsWith("""CN=Jane Doe,OU=Demo Contacts,OU=Dravira Meta Directory,O=Welnefen"",contact,Jane Doe,D,", row)
        Assert.EndsWith(",Doe,jane@acme.example,Jane,+1 (555) 123-4567,07700 900123,5551234567;7700900123,Acme Ltd,jane@acme.example", row)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub AVCardFileIsReadTagByTagUntilALineWithoutATag()
        ' Tags are matched whatever their case. Reading stops at the first line with no tag, so
        ' the TITLE and second FN after it are never read.
        Dim card = ConvertFileVCardToMemoryVCard({"BEGIN:VCARD", "FN:John Smith", "ORG:Widgets Inc;Sales", "TEL;WORK;VOICE:0123 456789",
            "TEL;CELL;VOICE:07700 111222", "TEL;WORK;FAX:0123 456780", "email;pref;internet:john@widgets.example", "URL;WORK:http://widgets.example",
            "not a tag", "TITLE:Boss", "FN:Someone Else"})
        Assert.Equal("John Smith", card.FullName)
        Assert.Equal("Widgets Inc;Sales", card.Company)
        Assert.Equal("0123 456789", card.WorkPhone)
        Assert.Equal("07700 111222", card.MobilePhone)
        Assert.Equal("", card.Fax)
        Assert.Equal("john@widgets.example", card.Email)
        Assert.Equal("http://widgets.example", card.URL)
    End Sub

    <Fact>
    Public Sub AKeywordListIsReadUpToItsFirstGap()
        Dim key = REG_ROOT & "\GapTest"
        ' Entries are saved at 2 and 3 and at 5, leaving a gap at 4. Reading returns only the
        ' first two.
        SaveSearchString(REG_ROOT, "GapTest", 2, "ONE")
        SaveSearchString(REG_ROOT, "GapTest", 3, "TWO")
        SaveSearchString(REG_ROOT, "GapTest", 5, "FOUR")
        Assert.Equal({"ONE", "TWO"}, GetAllRegSettings(REG_ROOT, "GapTest"))
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(key)
        ' Once the key is deleted, reading the list throws a NullReferenceException.
        Assert.Throws(Of NullReferenceException)(Function() GetAllRegSettings(REG_ROOT, "GapTest"))
    End Sub
End Class
