''' <summary>
''' Keeps the program's settings and keyword lists under HKEY_CURRENT_USER, and writes a default the
''' first time a read finds something missing. Each keyword list lives in its own subkey as string
''' values named "1", "2", … in array order. The Write routines store the built-in arrays there, and
''' GetAllRegSettings reads them back until a number is missing or empty. ReadSearchStrings ties the
''' two together, one category at a time. Single settings go through GetRegSetting, which falls back
''' on SaveRegSetting, and GetSettings loads the preferences that way, so a first run fills the
''' registry with defaults.
''' </summary>
Module modReg
    ''' <summary>
    ''' Every path here is relative to HKEY_CURRENT_USER, and each REG_KEY_ name below is a subkey
    ''' under REG_ROOT that holds one keyword list.
    ''' </summary>
    Public Const REG_ROOT As String = "Software\Welnefen\SigReader"
    Public Const REG_ROOT_PREFS As String = "Software\Welnefen\SigReader\Preferences"
    Public Const REG_KEY_WORKPHONE As String = "WorkPhoneSearchStrings"
    Public Const REG_KEY_PAGER As String = "PagerSearchStrings"
    Public Const REG_KEY_MOBILE As String = "MobilePhoneSearchStrings"
    Public Const REG_KEY_FAX As String = "FaxPhoneSearchStrings"
    Public Const REG_KEY_HOME As String = "HomePhoneSearchStrings"
    Public Const REG_KEY_TITLE As String = "TitleSearchStrings"
    Public Const REG_KEY_COMPANY As String = "CompanySearchStrings"
    Public Const REG_KEY_WEB As String = "WebSearchStrings"
    Public Const REG_KEY_EMAIL As String = "EmailSearchStrings"
    ''' <summary>
    ''' This is the per-user Run key path, where programs that start at logon are listed; no routine
    ''' in this module opens it.
    ''' </summary>
    Public Const REGKEY_STARTUP As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    ''' <summary>
    ''' These are the built-in uppercase keyword lists, copied to the registry when a category's
    ''' subkey is missing. Position matters, because index 0 becomes value "1", index 1 becomes "2",
    ''' and so on. Some words sit in more than one list, and "TEL." appears twice in
    ''' DeskPhoneStrings, so each copy gets its own numbered value.
    ''' </summary>
    Public CompanyStrings() As String = New String() {"SAS", "LTD", "ORG", "ORGANISATION", "ORGANIZATION", "PTY", "CORPORATION", "CORP", "LIMITED", "GMBH", "INC", "SOCIÉTÉ", "SARL", "SA"}
    Public EmailStrings() As String = New String() {"E MAIL", "EMAIL", "E-MAIL", "MAILTO", "MAIL ADR"}
    Public FaxStrings() As String = New String() {"FAX", "FACSIMILE", "F", "TÉL/FAX", "FAX DIRECT", "DIRECT FAX", "TELÉCOPIE", "F/"}
    Public HomePhoneStrings() As String = New String() {"HOME", "H", "DOMICILE", "DOM", "MAISON", "RÉSIDENCE", "H/"}
    Public MobilePhoneStrings() As String = New String() {"MOBILE", "MOB", "CELL PHONE", "CELL", "GSM", "M", "CELLPHONE", "M/", "P/", "PORTABLE", "PORT", "TÉL MOBILE", "NUMÉRO MOBILE", "NUMÉRO PORTABLE", "CELLULAR", "C"}
    Public TitleStrings() As String = New String() {"ENGINEER", "MANAGER", "SALES", "CIO", "CEO", "MANAGING", "EXECUTIVE", "COO", "CTO", "PRODUCER", "SENIOR", "PRINCIPAL", "CFO", "CONSULTANT", "DIRECTOR", "CHIEF", "INGÉNIER", "DIRECTEUR", "DIRECTEUR GÉNÉRAL", "PGD", "PRÉSIDENT", "PRÉSIDENT DIRECTEUR GÉNÉRAL", "CHEF DE PROJECT", "PROJECT MANAGER", "ASSISTANTE", "SECRÉTAIRE", "VENDEUR", "CHEF"}
    Public WebStrings() As String = New String() {"WORLDWIDEWEB", "URL", "WORLDWIDE WEB", "WEB", "WORLD WIDE WEB", "INTERNET"}
    Public DeskPhoneStrings() As String = New String() {"DESK", "PHONE", "T", "TELEPHONE", "DDI", "OFFICE", "WORK", "TEL", "TÉLÉPHONE", "DIRECT", "DIRECT LINE", "STANDARD", "PRINCIPAL", "OPÉRATRICE", "OPÉRATEUR", "NUMÉRO FIXE", "NUMÉRO DIRECT", "ASSISTANTE", "PH", "BUREAU", "FIXE", "LIGNE DIRECT", "TEL.", "PUBLIC", "O", "TÉL", "TEL."}
    Public PagerStrings() As String = New String() {"PAGER"}

    Public Sub WriteCompanyStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        ' CreateSubKey creates the subkey and any missing parents if absent, and returns it open
        ' for writing.
        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_COMPANY)

        ' Numbering starts at 1 because GetAllRegSettings starts reading at "1", so the 14 company
        ' words become values "1" to "14". Values numbered past the array's length are left as
        ' they were.
        i = 1
        For Each sString In CompanyStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    Public Sub WriteEmailStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        ' Same pattern as WriteCompanyStrings; the 5 email words become values "1" to "5".
        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_EMAIL)

        i = 1
        For Each sString In EmailStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    Public Sub WriteFaxStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_FAX)

        i = 1
        For Each sString In FaxStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    Public Sub WriteHomePhoneStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_HOME)

        i = 1
        For Each sString In HomePhoneStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    Public Sub WriteMobilePhoneStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_MOBILE)

        i = 1
        ' The 16 mobile keywords become values "1" to "16", including one-letter entries such as
        ' "M" and "C".
        For Each sString In MobilePhoneStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    Public Sub WriteTitleStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_TITLE)

        i = 1
        For Each sString In TitleStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    Public Sub WriteWebStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_WEB)

        i = 1
        For Each sString In WebStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub
    Public Sub WriteDeskPhoneStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        ' The desk-phone array is stored under the work-phone subkey, and its 27 entries become
        ' values "1" to "27".
        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_WORKPHONE)

        i = 1
        For Each sString In DeskPhoneStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    Public Sub WritePagerStrings()
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim i As Integer
        Dim sString As String

        oRegRoot = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(REG_ROOT + "\" + REG_KEY_PAGER)

        i = 1
        ' The pager list has a single entry, so only value "1" is written.
        For Each sString In PagerStrings
            oRegRoot.SetValue(i.ToString, sString)
            i += 1
        Next

        oRegRoot.Close()
    End Sub

    ''' <summary>
    ''' Reads one string value and, if it is absent, first stores sDefault there. For example, on a
    ''' first run GetRegSetting(REG_ROOT, "MinPhoneNumLength", "9") finds nothing, writes "9" and
    ''' returns "9"; later calls return whatever is stored.
    ''' </summary>
    Public Function GetRegSetting(ByVal sRegRoot As String, ByVal sRegValue As String, ByVal sDefault As String) As String
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim sReturn As String

        ' OpenSubKey returns Nothing for a missing key, so the GetValue below throws, and the
        ' Catch branch handles that case.
        oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot)

        Try
            sReturn = oRegRoot.GetValue(sRegValue)
            If sReturn Is Nothing Then
                'value doesn't exist, write default value and retry
                oRegRoot.Close()
                SaveRegSetting(sRegRoot, sRegValue, sDefault)
                oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot)
                ' Passing sDefault still yields the default if SaveRegSetting's write failed,
                ' because that failure is swallowed there.
                sReturn = oRegRoot.GetValue(sRegValue, sDefault)
            End If
        Catch
            'root key doesn't exist, create it, write defaults & retry
            SaveRegSetting(sRegRoot, sRegValue, sDefault)
            ' This reopens the key read-only now that SaveRegSetting has created it and written
            ' sDefault.
            oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot)
            sReturn = oRegRoot.GetValue(sRegValue, sDefault)
        End Try

        oRegRoot.Close()
        GetRegSetting = sReturn
    End Function

    ''' <summary>
    ''' Writes sValue as a string value, first creating the key and any missing parents. An
    ''' exception from SetValue is discarded, so a failed write is silent, and readers such as
    ''' GetRegSetting pass their own default on the re-read.
    ''' </summary>
    Public Sub SaveRegSetting(ByVal sRegRoot As String, ByVal sRegValue As String, ByVal sValue As String)
        Dim oRegRoot As Microsoft.Win32.RegistryKey

        Try
            ' The second argument True opens the key with write access, which SetValue below
            ' needs.
            oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot, True)

            If oRegRoot Is Nothing Then
                'root doesn't exist, so create it & open with write perms
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sRegRoot).Close()
                oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot, True)
                oRegRoot.Flush()
            End If
        Catch
            'root doesn't exist, so create it & open with write perms
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sRegRoot).Close()
            oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot, True)
        End Try

        Try
            ' A String argument makes SetValue store a REG_SZ value.
            oRegRoot.SetValue(sRegValue, sValue)
        Catch ex As Exception
        End Try

        oRegRoot.Close()
    End Sub

    ''' <summary>
    ''' Writes one keyword into the list subkey sRegRoot\sRegValue, creating it if needed, under the
    ''' value name iCount minus one. Because GetAllRegSettings starts at "1", iCount 2 writes the
    ''' first entry it returns, iCount 5 writes value "4", and iCount 1 writes value "0", which it
    ''' never reads.
    ''' </summary>
    Public Sub SaveSearchString(ByVal sRegRoot As String, ByVal sRegValue As String, ByVal iCount As Integer, ByVal sValue As String)
        Dim oRegRoot As Microsoft.Win32.RegistryKey

        Try
            oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot + "\" + sRegValue, True)

            If oRegRoot Is Nothing Then
                'root doesn't exist, so create it & open with write perms
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sRegRoot + "\" + sRegValue).Close()
                oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot + "\" + sRegValue, True)
                oRegRoot.Flush()
            End If
        Catch
            'root doesn't exist, so create it & open with write perms
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey(sRegRoot + "\" + sRegValue).Close()
            oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot + "\" + sRegValue, True)
        End Try

        Try
            oRegRoot.SetValue((iCount - 1).ToString, sValue)
        Catch ex As Exception
        End Try

        oRegRoot.Close()
    End Sub

    ''' <summary>
    ''' Replaces the caller's arrays, passed ByRef, with the stored keyword lists, one category at a
    ''' time in fixed order. GetAllRegSettings throws when a subkey is missing; that makes the
    ''' category's Write routine store the defaults, and the list is then read again. A subkey that
    ''' exists but lacks value "1" yields an empty array, which is kept.
    ''' </summary>
    Public Sub ReadSearchStrings(ByRef sPhoneWorkStrings() As String, ByRef sPhoneMobileStrings() As String, ByRef sPhoneFaxStrings() As String, ByRef sPhoneHomeStrings() As String, ByRef sTitleStrings() As String, ByRef sCompanyStrings() As String, ByRef sWebStrings() As String, ByRef sEmailStrings() As String)
        Try
            Try
                sPhoneWorkStrings = GetAllRegSettings(REG_ROOT, REG_KEY_WORKPHONE)
                If sPhoneWorkStrings Is Nothing Then
                    WriteDeskPhoneStrings()
                    sPhoneWorkStrings = GetAllRegSettings(REG_ROOT, REG_KEY_WORKPHONE)
                End If
            Catch
                ' Reached when the subkey is missing. The defaults are written and then read back,
                ' so the array matches what the registry now holds.
                WriteDeskPhoneStrings()
                sPhoneWorkStrings = GetAllRegSettings(REG_ROOT, REG_KEY_WORKPHONE)
            End Try


            Try
                ' The pager list goes to sPagerStrings rather than to one of the parameters.
                sPagerStrings = GetAllRegSettings(REG_ROOT, REG_KEY_PAGER)
                If sPagerStrings Is Nothing Then
                    WritePagerStrings()
                    sPagerStrings = GetAllRegSettings(REG_ROOT, REG_KEY_PAGER)
                End If
            Catch
                WritePagerStrings()
                sPagerStrings = GetAllRegSettings(REG_ROOT, REG_KEY_PAGER)
            End Try


            Try
                sPhoneMobileStrings = GetAllRegSettings(REG_ROOT, REG_KEY_MOBILE)
                If sPhoneMobileStrings Is Nothing Then
                    WriteMobilePhoneStrings()
                    sPhoneMobileStrings = GetAllRegSettings(REG_ROOT, REG_KEY_MOBILE)
                End If
            Catch
                WriteMobilePhoneStrings()
                sPhoneMobileStrings = GetAllRegSettings(REG_ROOT, REG_KEY_MOBILE)
            End Try


            Try
                sPhoneFaxStrings = GetAllRegSettings(REG_ROOT, REG_KEY_FAX)
                If sPhoneFaxStrings Is Nothing Then
                    WriteFaxStrings()
                    sPhoneFaxStrings = GetAllRegSettings(REG_ROOT, REG_KEY_FAX)
                End If
            Catch
                WriteFaxStrings()
                sPhoneFaxStrings = GetAllRegSettings(REG_ROOT, REG_KEY_FAX)
            End Try


            Try
                sPhoneHomeStrings = GetAllRegSettings(REG_ROOT, REG_KEY_HOME)
                If sPhoneHomeStrings Is Nothing Then
                    WriteHomePhoneStrings()
                    sPhoneHomeStrings = GetAllRegSettings(REG_ROOT, REG_KEY_HOME)
                End If
            Catch
                WriteHomePhoneStrings()
                sPhoneHomeStrings = GetAllRegSettings(REG_ROOT, REG_KEY_HOME)
            End Try


            Try
                sTitleStrings = GetAllRegSettings(REG_ROOT, REG_KEY_TITLE)
                If sTitleStrings Is Nothing Then
                    WriteTitleStrings()
                    sTitleStrings = GetAllRegSettings(REG_ROOT, REG_KEY_TITLE)
                End If
            Catch
                WriteTitleStrings()
                sTitleStrings = GetAllRegSettings(REG_ROOT, REG_KEY_TITLE)
            End Try


            Try
                sCompanyStrings = GetAllRegSettings(REG_ROOT, REG_KEY_COMPANY)
                If sCompanyStrings Is Nothing Then
                    WriteCompanyStrings()
                    sCompanyStrings = GetAllRegSettings(REG_ROOT, REG_KEY_COMPANY)
                End If
            Catch
                WriteCompanyStrings()
                sCompanyStrings = GetAllRegSettings(REG_ROOT, REG_KEY_COMPANY)
            End Try


            Try
                sWebStrings = GetAllRegSettings(REG_ROOT, REG_KEY_WEB)
                If sWebStrings Is Nothing Then
                    WriteWebStrings()
                    sWebStrings = GetAllRegSettings(REG_ROOT, REG_KEY_WEB)
                End If
            Catch
                WriteWebStrings()
                sWebStrings = GetAllRegSettings(REG_ROOT, REG_KEY_WEB)
            End Try


            Try
                sEmailStrings = GetAllRegSettings(REG_ROOT, REG_KEY_EMAIL)
                If sEmailStrings Is Nothing Then
                    WriteEmailStrings()
                    sEmailStrings = GetAllRegSettings(REG_ROOT, REG_KEY_EMAIL)
                End If
            Catch
                WriteEmailStrings()
                sEmailStrings = GetAllRegSettings(REG_ROOT, REG_KEY_EMAIL)
            End Try

        Catch ex As Exception
            ' Reached when a re-read inside an inner Catch throws. Categories after the failing
            ' one are skipped, and their arguments keep whatever the caller passed.
            LogError("ReadSearchStrings", ex, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads values "1", "2", … of subkey sRegRoot\sRegValue into an array, stopping at the first
    ''' number that is missing or empty. For example, "1"="FAX", "2"="F" and "4"="X" give {"FAX",
    ''' "F"}, because the missing "3" ends the loop. A missing subkey makes the first GetValue
    ''' throw, and that exception reaches the caller.
    ''' </summary>
    Function GetAllRegSettings(ByVal sRegRoot As String, ByVal sRegValue As String) As String()
        Dim i As Integer
        Dim oRegRoot As Microsoft.Win32.RegistryKey
        Dim sReturn(), sTempReturn As String

        ' ReDim to -1 gives a zero-length array, so a key without value "1" returns an empty array
        ' instead of Nothing.
        ReDim sReturn(-1)
        i = 0

        oRegRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(sRegRoot + "\" + sRegValue)

        Do
            ' A missing value comes back as "", and VB string comparison treats Nothing and "" as
            ' equal, so both the If and the Until stop on it.
            sTempReturn = oRegRoot.GetValue((i + 1).ToString, "")
            If sTempReturn <> Nothing Then
                ' The array grows by one slot per value found, keeping the entries already read.
                ReDim Preserve sReturn(i)
                sReturn(i) = sTempReturn
                i += 1
            End If
        Loop Until sTempReturn = Nothing

        oRegRoot.Close()

        GetAllRegSettings = sReturn
    End Function

    ''' <summary>
    ''' Loads the preferences into shared variables through GetRegSetting, so any missing setting is
    ''' written with its default. The stored text is then converted with CLng and CBool, which throw
    ''' on text they cannot parse, such as "nine"; nothing here catches that.
    ''' </summary>
    Public Sub GetSettings()
        lMinPhone = CLng(GetRegSetting(REG_ROOT, "MinPhoneNumLength", "9"))
        bSplitNamesAtSecondSpace = CBool(GetRegSetting(REG_ROOT, "2Spaces", "FALSE"))
        bRightToLeft = CBool(GetRegSetting(REG_ROOT, "RightToLeft", "FALSE"))
        bCloseWindow = CBool(GetRegSetting(REG_ROOT, "CloseWindow", "FALSE"))
        ' LoadAtStart and ShowTips default to TRUE, and the other flags default to FALSE.
        bLoadWithWindows = CBool(GetRegSetting(REG_ROOT, "LoadAtStart", "TRUE"))
        bAutoSave = CBool(GetRegSetting(REG_ROOT, "AutoSave", "FALSE"))
        bOnTop = CBool(GetRegSetting(REG_ROOT, "KeepOnTop", "FALSE"))
        bConfirmAddress = CBool(GetRegSetting(REG_ROOT, "ConfirmAddresses", "FALSE"))
        bConfirmSave = CBool(GetRegSetting(REG_ROOT, "ConfirmSave", "FALSE"))
        bShowTips = CBool(GetRegSetting(REG_ROOT, "ShowTips", "TRUE"))
        sIconFile = GetRegSetting(REG_ROOT, "Icon", "")
    End Sub


End Module
