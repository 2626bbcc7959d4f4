' Holds one user's profile (kanji, kana and romaji names, birth date, phone, fax, mobile and email
' parts, postal address, job, icon and login values) that is read from and written back to an INI
' file, and turns it into formatted text. GetFromProfile reads the section named by tag, then
' switches to an "Address" section chosen by AddressID for the postal fields, and keeps a snapshot
' of each value it loaded so that WriteToProfile writes only the keys whose values changed.
' Read-only properties recompute joined, padded or era-style text from the split fields on every
' read. GetUserInfo maps a token name to one of these values, and GetMailInfo builds a single
' %20-encoded summary line. The section name in appname is shared state, so every method that
' touches the file sets it first; with Option Strict Off, Boolean and Short values convert
' implicitly to and from the file's text.
Option Strict Off
Option Explicit On

''' <summary>
''' The public fields hold the live, editable values. Callers set them directly and read the derived
''' properties below, which do no caching.
''' </summary>
Friend Class clsUserInfo
    Public Visible As Boolean
    Public Zip1 As String
    Public Zip2 As String
    Public Prefecture As String
    Public Address1 As String
    Public Address2 As String
    Public Address3 As String
    Public Address4 As String
    Public Tel1 As String
    Public Tel2 As String
    Public Tel3 As String
    Public Fax1 As String
    Public Fax2 As String
    Public Fax3 As String
    Public MobileTel1 As String
    Public MobileTel2 As String
    Public MobileTel3 As String
    Public Email1 As String
    Public Email2 As String
    Public MobileEmail1 As String
    Public MobileEmail2 As String
    Public Name1 As String
    Public Name2 As String
    Public NameKana1 As String
    Public NameKana2 As String
    Public NameRome1 As String
    Public NameRome2 As String
    Public HandleName As String
    Public Female As Boolean
    Public BirthYear As String
    Public BirthMonth As String
    Public BirthDay As String
    Public Marriage As Boolean
    Public Job1 As String
    Public Job2 As String
    ''' <summary>
    ''' Serves as the INI section name for every field except the postal ones, so it must be set
    ''' before GetFromProfile, WriteToProfile or CheckVisible is called.
    ''' </summary>
    Public tag As String
    Public IconFileName As String
    Public BuiltInIcon As String
    Public IconFileEnabled As Boolean
    ''' <summary>
    ''' Apart from being stored in the user section, AddressID picks the section that holds the
    ''' postal fields: 0 means "Address" and any other value n means "Address" followed by n, so 3
    ''' gives "Address3".
    ''' </summary>
    Public AddressID As Short
    Public DisplayName As String
    Public ID As String
    Public Password As String
    ''' <summary>
    ''' Each init field holds the value GetFromProfile last read. WriteToProfile compares the
    ''' current field against it and skips the write when they match, so unchanged keys are left as
    ''' they are in the file.
    ''' </summary>
    Private initZip1 As String
    Private initZip2 As String
    Private initPrefecture As String
    Private initAddress1 As String
    Private initAddress2 As String
    Private initAddress3 As String
    Private initAddress4 As String
    Private initTel1 As String
    Private initTel2 As String
    Private initTel3 As String
    Private initFax1 As String
    Private initFax2 As String
    Private initFax3 As String
    Private initMobileTel1 As String
    Private initMobileTel2 As String
    Private initMobileTel3 As String
    Private initEmail1 As String
    Private initEmail2 As String
    Private initMobileEmail1 As String
    Private initMobileEmail2 As String
    Private initName1 As String
    Private initName2 As String
    Private initNameKana1 As String
    Private initNameKana2 As String
    Private initNameRome1 As String
    Private initNameRome2 As String
    Private initHandleName As String
    Private initFemale As Boolean
    Private initBirthYear As String
    Private initBirthMonth As String
    Private initBirthDay As String
    Private initMarriage As Boolean
    Private initJob1 As String
    Private initJob2 As String
    Private initVisible As Boolean
    Private initTag As String
    Private initIconFileName As String
    Private initBuiltInIcon As String
    Private initIconFileEnabled As Boolean
    Private initAddressID As Short
    Private initDisplayName As String
    Private initID As String
    Private initPassword As String
    ''' <summary>
    ''' Path of the INI file. The constructor assigns it once from Module1.UserDataIniFileName.
    ''' </summary>
    Private mstrProfileName As String
    ''' <summary>
    ''' Current INI section for reads and writes. GetFromProfile leaves it pointing at the address
    ''' section; the other file methods reset it to tag before use.
    ''' </summary>
    Private appname As String
    '----- 後方互換性のために残してみる ----------
    Private mvarFullName As String
    Private mvarZip As String
    Private mvarFullNameKana As String
    Private mvarAge As Short
    Private mvarTel As String
    Private mvarFax As String
    Private mvarEmail As String
    Private mvarBirth As String
    '---------------------------------------------
    Public ReadOnly Property BirthMonthZeroPad() As String
        Get
            ' Putting "00" in front and keeping the last two characters pads the value to two
            ' digits: "7" becomes "07", "12" stays "12" and an empty month gives "00".
            BirthMonthZeroPad = Right("00" & BirthMonth, 2)
        End Get
    End Property
    Public ReadOnly Property BirthDayZeroPad() As String
        Get
            BirthDayZeroPad = Right("00" & BirthDay, 2)
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing when all three parts are empty. If any one part is present, the missing
    ''' parts simply come out empty, so a BirthYear of "1985" alone gives "1985//".
    ''' </summary>
    Public ReadOnly Property BirthDate() As String
        Get
            '誕生日の入力がある場合にはテキスト化
            If BirthYear <> "" Or BirthMonth <> "" Or BirthDay <> "" Then
                BirthDate = BirthYear & "/" & BirthMonth & "/" & BirthDay
            End If
        End Get
    End Property
    ''' <summary>
    ''' Padding comes from the ZeroPad properties, so year "1985", month "7" and day "3" give
    ''' "19850703", and an empty month still contributes "00".
    ''' </summary>
    Public ReadOnly Property BirthDateNoDelimiter() As String
        Get
            '誕生日の入力がある場合にはテキスト化
            If BirthYear <> "" Or BirthMonth <> "" Or BirthDay <> "" Then
                BirthDateNoDelimiter = BirthYear & Me.BirthMonthZeroPad & Me.BirthDayZeroPad
            End If
        End Get
    End Property
    Public ReadOnly Property BirthDateZeroPad() As String
        Get
            '誕生日の入力がある場合にはテキスト化
            If BirthYear <> "" Or BirthMonth <> "" Or BirthDay <> "" Then
                BirthDateZeroPad = BirthYear & "/" & Me.BirthMonthZeroPad & "/" & Me.BirthDayZeroPad
            End If
        End Get
    End Property
    ''' <summary>
    ''' Year, month and day are followed by 年, 月 and 日 with no padding, so "1985", "7" and "3" give
    ''' "1985年7月3日".
    ''' </summary>
    Public ReadOnly Property BirthDateJapaneseStyle() As String
        Get
            '誕生日の入力がある場合にはテキスト化
            If BirthYear <> "" Or BirthMonth <> "" Or BirthDay <> "" Then
                BirthDateJapaneseStyle = BirthYear & "年" & BirthMonth & "月" & BirthDay & "日"
            End If
        End Get
    End Property
    Public ReadOnly Property BirthDateJapaneseStyleZeroPad() As String
        Get
            '誕生日の入力がある場合にはテキスト化
            If BirthYear <> "" Or BirthMonth <> "" Or BirthDay <> "" Then
                BirthDateJapaneseStyleZeroPad = BirthYear & "年" & Me.BirthMonthZeroPad & "月" & Me.BirthDayZeroPad & "日"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both the local part and the domain must be non-empty, otherwise Nothing is returned, so a
    ''' half-filled address never yields a lone "@".
    ''' </summary>
    Public ReadOnly Property Email() As String
        Get
            'メールの入力がある場合にはテキスト化
            If Email1 <> "" And Email2 <> "" Then
                Email = Email1 & "@" & Email2
            End If
        End Get
    End Property
    Public ReadOnly Property MobileEmail() As String
        Get
            'メールの入力がある場合にはテキスト化
            If MobileEmail1 <> "" AndAlso MobileEmail2 <> "" Then
                MobileEmail = MobileEmail1 & "@" & MobileEmail2
            End If
        End Get
    End Property
    ''' <summary>
    ''' The getter joins Fax1 to Fax3 with hyphens whenever any part is present, so Fax1 "03" alone
    ''' gives "03--". The setter stores into mvarFax and leaves those parts unchanged.
    ''' </summary>
    Public Property Fax() As String
        Get
            'FAXの入力がある場合にはテキスト化
            If Fax1 <> "" Or Fax2 <> "" Or Fax3 <> "" Then
                Fax = Fax1 & "-" & Fax2 & "-" & Fax3
            End If
        End Get
        Set(ByVal Value As String)
            mvarFax = Value
        End Set
    End Property
    Public ReadOnly Property FaxNoHyphen() As String
        Get
            FaxNoHyphen = Fax1 & Fax2 & Fax3
        End Get
    End Property
    ''' <summary>
    ''' Any non-empty part triggers the join, and missing parts leave adjacent hyphens: "03", "" and
    ''' "5678" give "03--5678". When all parts are empty the result is Nothing.
    ''' </summary>
    Public ReadOnly Property Tel() As String
        Get
            'TELの入力がある場合にはテキスト化
            If Tel1 <> "" Or Tel2 <> "" Or Tel3 <> "" Then
                Tel = Tel1 & "-" & Tel2 & "-" & Tel3
            End If
        End Get
    End Property
    Public ReadOnly Property TelNoHyphen() As String
        Get
            TelNoHyphen = Tel1 & Tel2 & Tel3
        End Get
    End Property
    Public ReadOnly Property MobileTel() As String
        Get
            'TELの入力がある場合にはテキスト化
            If MobileTel1 <> "" Or MobileTel2 <> "" Or MobileTel3 <> "" Then
                MobileTel = MobileTel1 & "-" & MobileTel2 & "-" & MobileTel3
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each per-part fallback decides on its own, so one number can mix sources: with MobileTel1
    ''' "090", MobileTel2 empty and Tel2 "1234", the part 1 and part 2 properties return "090" and
    ''' "1234".
    ''' </summary>
    Public ReadOnly Property MobileTel1OrTel1() As String
        Get
            If MobileTel1 <> "" Then
                MobileTel1OrTel1 = MobileTel1
            Else
                MobileTel1OrTel1 = Tel1
            End If
        End Get
    End Property
    Public ReadOnly Property MobileTel2OrTel2() As String
        Get
            If MobileTel2 <> "" Then
                MobileTel2OrTel2 = MobileTel2
            Else
                MobileTel2OrTel2 = Tel2
            End If
        End Get
    End Property
    Public ReadOnly Property MobileTel3OrTel3() As String
        Get
            If MobileTel3 <> "" Then
                MobileTel3OrTel3 = MobileTel3
            Else
                MobileTel3OrTel3 = Tel3
            End If
        End Get
    End Property
    ''' <summary>
    ''' The choice rests on part 3 alone. When MobileTel3 is empty, parts 2 and 3 both come from Tel
    ''' even if MobileTel2 is filled. The hyphen is always present, so two empty sources give "-".
    ''' </summary>
    Public ReadOnly Property MobileTel23OrTel23() As String
        Get
            If MobileTel3 <> "" Then
                MobileTel23OrTel23 = MobileTel2 & "-" & MobileTel3
            Else
                MobileTel23OrTel23 = Tel2 & "-" & Tel3
            End If
        End Get
    End Property
    ''' <summary>
    ''' The fallback applies to the whole joined mobile number, so Tel is used only when all three
    ''' mobile parts are empty.
    ''' </summary>
    Public ReadOnly Property MobileTelorTel() As String
        Get
            MobileTelorTel = MobileTel
            If MobileTelorTel = "" Then
                MobileTelorTel = Tel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the MobileTel…OrTel… properties, with the landline part taken first.
    ''' </summary>
    Public ReadOnly Property Tel1OrMobile1() As String
        Get
            If Tel1 <> "" Then
                Tel1OrMobile1 = Tel1
            Else
                Tel1OrMobile1 = MobileTel1
            End If
        End Get
    End Property
    Public ReadOnly Property Tel2OrMobile2() As String
        Get
            If Tel2 <> "" Then
                Tel2OrMobile2 = Tel2
            Else
                Tel2OrMobile2 = MobileTel2
            End If
        End Get
    End Property
    Public ReadOnly Property Tel3OrMobile3() As String
        Get
            If Tel3 <> "" Then
                Tel3OrMobile3 = Tel3
            Else
                Tel3OrMobile3 = MobileTel3
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirrors MobileTel23OrTel23: Tel3 alone decides whether both parts come from Tel or from
    ''' MobileTel.
    ''' </summary>
    Public ReadOnly Property Tel23OrMobile23() As String
        Get
            If Tel3 <> "" Then
                Tel23OrMobile23 = Tel2 & "-" & Tel3
            Else
                Tel23OrMobile23 = MobileTel2 & "-" & MobileTel3
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only Tel1 is tested. If Tel2 and Tel3 are filled but Tel1 is empty, the result switches to
    ''' MobileTel, which is Nothing when no mobile part is set.
    ''' </summary>
    Public ReadOnly Property TelOrMobile() As String
        Get
            If Tel1 <> "" Then
                TelOrMobile = Tel
            Else
                TelOrMobile = MobileTel
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same Tel1 test as TelOrMobile, but the chosen number is joined without hyphens, so
    ''' an empty source yields "" instead of Nothing.
    ''' </summary>
    Public ReadOnly Property TelOrMobileNoHyphen() As String
        Get
            If Tel1 <> "" Then
                TelOrMobileNoHyphen = TelNoHyphen
            Else
                TelOrMobileNoHyphen = MobileTelNoHyphen
            End If
        End Get
    End Property
    Public ReadOnly Property MobileTelNoHyphen() As String
        Get
            MobileTelNoHyphen = MobileTel1 & MobileTel2 & MobileTel3
        End Get
    End Property
    ''' <summary>
    ''' The fallback to TelNoHyphen happens only when the plain join of all three mobile parts is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property MobileTelOrTelNoHyphen() As String
        Get
            MobileTelOrTelNoHyphen = MobileTelNoHyphen
            If MobileTelOrTelNoHyphen = "" Then
                MobileTelOrTelNoHyphen = TelNoHyphen
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when any birth part is empty, because Exit Property leaves the default value. A
    ''' non-numeric BirthYear jumps to errhandler before anything is assigned and also yields 0. A
    ''' non-numeric month or day leaves the already assigned year difference minus one. The setter
    ''' does nothing.
    ''' </summary>
    Public Property Age() As Short
        Get
            Dim CenturyYY As Short
            Dim MM As Short
            Dim DD As Short
            Dim TodayDate As Date

            On Error GoTo errhandler

            If (BirthYear = "") Or (BirthMonth = "") Or (BirthDay = "") Then
                Exit Property
            End If

            ' 現在の年月日を得る
            TodayDate = Today
            CenturyYY = Year(TodayDate)
            MM = Month(TodayDate)
            DD = DateAndTime.Day(TodayDate)

            ' すでに誕生日を過ぎていれば必要量１を加える
            Age = CenturyYY - Int(CDbl(BirthYear)) - 1
            If (MM > Int(CDbl(BirthMonth))) Or _
               ((MM = Int(CDbl(BirthMonth))) And (DD >= Int(CDbl(BirthDay)))) Then
                Age = Age + 1
            End If
errhandler:
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property
    ''' <summary>
    ''' The kana halves are joined with a full-width space made by StrConv, as in FullName. The
    ''' setter only stores into mvarFullNameKana.
    ''' </summary>
    Public Property FullNameKana() As String
        Get
            FullNameKana = NameKana1 & StrConv(" ", VbStrConv.Wide) & NameKana2
        End Get
        Set(ByVal Value As String)
            mvarFullNameKana = Value
        End Set
    End Property

    Public ReadOnly Property FullNameKanaNoSpace() As String
        Get
            FullNameKanaNoSpace = NameKana1 & NameKana2
        End Get
    End Property
    ''' <summary>
    ''' Romaji uses an ordinary half-width space, unlike the kanji and kana full names.
    ''' </summary>
    Public ReadOnly Property FullNameRome() As String
        Get
            FullNameRome = NameRome1 & " " & NameRome2
        End Get
    End Property
    Public ReadOnly Property FullNameRomeNoSpace() As String
        Get
            FullNameRomeNoSpace = NameRome1 & NameRome2
        End Get
    End Property

    ''' <summary>
    ''' Both halves are required, otherwise the result is Nothing, so the ZIPT token in GetUserInfo
    ''' then yields just "〒".
    ''' </summary>
    Public Property Zip() As String
        Get
            'ZIPコードの入力がある場合にはハイフン連結してテキスト化
            If Zip1 <> "" And Zip2 <> "" Then
                Zip = Zip1 & "-" & Zip2
            End If
        End Get
        Set(ByVal Value As String)
            mvarZip = Value
        End Set
    End Property
    ''' <summary>
    ''' Follows the same both-halves rule as Zip but joins without the hyphen: "123" and "4567" give
    ''' "1234567".
    ''' </summary>
    Public ReadOnly Property ZipNoHaifun() As String
        Get
            'ZIPコードの入力がある場合にはハイフン連結してテキスト化
            If Zip1 <> "" And Zip2 <> "" Then
                ZipNoHaifun = Zip1 & Zip2
            End If
        End Get
    End Property
    ''' <summary>
    ''' The two name halves are joined with a full-width space. The setter only stores into
    ''' mvarFullName and leaves Name1 and Name2 unchanged.
    ''' </summary>
    Public Property FullName() As String
        Get
            FullName = Name1 & StrConv(" ", VbStrConv.Wide) & Name2
        End Get
        Set(ByVal Value As String)
            mvarFullName = Value
        End Set
    End Property
    Public ReadOnly Property FullNameNoSpace() As String
        Get
            FullNameNoSpace = Name1 & Name2
        End Get
    End Property

    ''' <summary>
    ''' Only BirthYear is checked with IsNumeric; in the 1989 branch the month and day also go
    ''' through CShort. Years from 1990 on give 平成, years before 1926 give 大正, and 1926 to 1988 give
    ''' 昭和.
    ''' </summary>
    Public ReadOnly Property BirthYearType() As String
        Get
            Dim y As Short
            If Not IsNumeric(BirthYear) Then
                BirthYearType = ""
            Else
                y = CShort((BirthYear))
                If y >= 1990 Then
                    BirthYearType = "平成"
                ElseIf y < 1926 Then
                    BirthYearType = "大正"
                ElseIf y = 1989 Then
                    ' This test must come before the general y >= 1926 branch below, which would
                    ' otherwise classify all of 1989 as 昭和. Only month 1, days 1 to 7 stay 昭和.
                    If CShort((BirthMonth)) = 1 And CShort((BirthDay)) <= 7 Then
                        BirthYearType = "昭和"
                    Else
                        BirthYearType = "平成"
                    End If
                ElseIf y >= 1926 Then
                    BirthYearType = "昭和"
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Era-style year number for the era that BirthYearType names. For example, 1990 gives 2, 1980
    ''' gives 55 and 1920 gives 9. BirthYear must convert with CShort, and for 1989 BirthMonth and
    ''' BirthDay must convert too.
    ''' </summary>
    Public ReadOnly Property BirthYearJapan() As Short
        Get
            Dim y As Short
            y = CShort(BirthYear)
            If y >= 1990 Then
                BirthYearJapan = y - 1988
            ElseIf y < 1926 Then
                BirthYearJapan = y - 1911
            ElseIf y = 1989 Then
                ' As in BirthYearType, the 1989 test comes before the y >= 1926 branch. Days 1 to
                ' 7 of month 1 count as year 64, and every later date in 1989 restarts at 1.
                If CShort(BirthMonth) = 1 And CShort(BirthDay) <= 7 Then
                    BirthYearJapan = 64
                Else
                    BirthYearJapan = 1
                End If
            ElseIf y >= 1926 Then
                BirthYearJapan = y - 1925
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads every user-section field into both the init snapshot and the public fields, then reads
    ''' the postal fields from the address section. Because of On Error Resume Next, any statement
    ''' whose conversion fails is skipped: a "Visible" value that is not Boolean text, for example,
    ''' leaves that snapshot field and its public copy at their earlier values, and the rest still
    ''' load.
    ''' </summary>
    Public Sub GetFromProfile()

        On Error Resume Next

        appname = tag
        ' Boolean defaults reach prvGetProfileStr as the text "False", and the returned text
        ' converts back to Boolean implicitly. AddressID converts to Short the same way.
        initVisible = Me.prvGetProfileStr("Visible", False)
        initName1 = Me.prvGetProfileStr("Name1", "")
        initName2 = Me.prvGetProfileStr("Name2", "")
        initNameKana1 = Me.prvGetProfileStr("NameKana1", "")
        initNameKana2 = Me.prvGetProfileStr("NameKana2", "")
        initNameRome1 = Me.prvGetProfileStr("NameRome1", "")
        initNameRome2 = Me.prvGetProfileStr("NameRome2", "")
        initHandleName = Me.prvGetProfileStr("HandleName", "")
        initFemale = Me.prvGetProfileStr("Female", False)
        initBirthYear = Me.prvGetProfileStr("BirthYear", "")
        initBirthMonth = Me.prvGetProfileStr("BirthMonth", "")
        initBirthDay = Me.prvGetProfileStr("BirthDay", "")
        initEmail1 = Me.prvGetProfileStr("Email1", "")
        initEmail2 = Me.prvGetProfileStr("Email2", "")
        initMobileEmail1 = Me.prvGetProfileStr("MobileEmail1", "")
        initMobileEmail2 = Me.prvGetProfileStr("MobileEmail2", "")
        initTel1 = Me.prvGetProfileStr("Tel1", "")
        initTel2 = Me.prvGetProfileStr("Tel2", "")
        initTel3 = Me.prvGetProfileStr("Tel3", "")
        initFax1 = Me.prvGetProfileStr("Fax1", "")
        initFax2 = Me.prvGetProfileStr("Fax2", "")
        initFax3 = Me.prvGetProfileStr("Fax3", "")
        initMobileTel1 = Me.prvGetProfileStr("MobileTel1", "")
        initMobileTel2 = Me.prvGetProfileStr("MobileTel2", "")
        initMobileTel3 = Me.prvGetProfileStr("MobileTel3", "")
        initMarriage = Me.prvGetProfileStr("Marriage", False)
        initJob1 = Me.prvGetProfileStr("Job1", "")
        initJob2 = Me.prvGetProfileStr("Job2", "")
        initIconFileName = Me.prvGetProfileStr("IconFileName", "")
        initBuiltInIcon = Me.prvGetProfileStr("BuiltInIcon", "")
        initIconFileEnabled = Me.prvGetProfileStr("IconFileEnabled", "False")
        initAddressID = Me.prvGetProfileStr("AddressID", "0")
        initDisplayName = Me.prvGetProfileStr("DisplayName", "")
        initID = Me.prvGetProfileStr("ID", "")
        initPassword = Me.prvGetProfileStr("Password", "")

        ' The public fields are copied from the snapshot only after all reads finish. Snapshot and
        ' live values therefore start out equal, and WriteToProfile sees no change until a field
        ' is edited.
        Visible = initVisible
        Name1 = initName1
        Name2 = initName2
        NameKana1 = initNameKana1
        NameKana2 = initNameKana2
        NameRome1 = initNameRome1
        NameRome2 = initNameRome2
        HandleName = initHandleName
        Female = initFemale
        BirthYear = initBirthYear
        BirthMonth = initBirthMonth
        BirthDay = initBirthDay
        Email1 = initEmail1
        Email2 = initEmail2
        MobileEmail1 = initMobileEmail1
        MobileEmail2 = initMobileEmail2
        Tel1 = initTel1
        Tel2 = initTel2
        Tel3 = initTel3
        Fax1 = initFax1
        Fax2 = initFax2
        Fax3 = initFax3
        MobileTel1 = initMobileTel1
        MobileTel2 = initMobileTel2
        MobileTel3 = initMobileTel3
        Marriage = initMarriage
        Job1 = initJob1
        Job2 = initJob2
        IconFileName = initIconFileName
        BuiltInIcon = initBuiltInIcon
        IconFileEnabled = initIconFileEnabled
        AddressID = initAddressID
        ' An empty stored DisplayName falls back to Name2. The snapshot keeps the empty value, so
        ' the next WriteToProfile writes Name2 out as DisplayName whenever Name2 is non-empty.
        If initDisplayName <> "" Then
            DisplayName = initDisplayName
        Else
            DisplayName = Name2
        End If
        ' The section switch must come after AddressID is assigned and before the postal reads.
        ' The postal fields are read straight into the public fields, with no init snapshot.
        If AddressID = 0 Then
            appname = "Address"
        Else
            appname = "Address" & CStr(AddressID)
        End If
        Zip1 = Me.prvGetProfileStr("Zip1", "")
        Zip2 = Me.prvGetProfileStr("Zip2", "")
        Prefecture = Me.prvGetProfileStr("Prefecture", "")
        Address1 = Me.prvGetProfileStr("Address1", "")
        Address2 = Me.prvGetProfileStr("Address2", "")
        Address3 = Me.prvGetProfileStr("Address3", "")
        Address4 = Me.prvGetProfileStr("Address4", "")

        ' ID and Password were already read into the snapshot from the user section, so switching
        ' to the address section does not affect them.
        ID = initID
        Password = initPassword
    End Sub

    ''' <summary>
    ''' Writes each user-section field back under tag, normalising text first: kana become hiragana,
    ''' and romaji, birth parts, email parts and phone parts become narrow (half-width) characters.
    ''' The snapshot comparison happens after normalisation, so typing full-width digits that narrow
    ''' to the stored value causes no write.
    ''' </summary>
    Public Sub WriteToProfile(Optional ByVal Index As Short = 0)
        appname = tag
        ' Booleans are passed to a String parameter, so they are written as the text True or False
        ' and compared with the snapshot in that form.
        Me.prvWriteProfileStr("Visible", Visible, initVisible)
        Me.prvWriteProfileStr("Name1", Name1, initName1)
        Me.prvWriteProfileStr("Name2", Name2, initName2)
        Me.prvWriteProfileStr("NameKana1", StrConv(NameKana1, VbStrConv.Hiragana), initNameKana1)
        Me.prvWriteProfileStr("NameKana2", StrConv(NameKana2, VbStrConv.Hiragana), initNameKana2)
        Me.prvWriteProfileStr("NameRome1", StrConv(NameRome1, VbStrConv.Narrow), initNameRome1)
        Me.prvWriteProfileStr("NameRome2", StrConv(NameRome2, VbStrConv.Narrow), initNameRome2)
        Me.prvWriteProfileStr("HandleName", HandleName, initHandleName)
        Me.prvWriteProfileStr("Female", Female, initFemale)
        Me.prvWriteProfileStr("BirthYear", StrConv(BirthYear, VbStrConv.Narrow), initBirthYear)
        Me.prvWriteProfileStr("BirthMonth", StrConv(BirthMonth, VbStrConv.Narrow), initBirthMonth)
        Me.prvWriteProfileStr("BirthDay", StrConv(BirthDay, VbStrConv.Narrow), initBirthDay)
        Me.prvWriteProfileStr("Email1", StrConv(Email1, VbStrConv.Narrow), initEmail1)
        Me.prvWriteProfileStr("Email2", StrConv(Email2, VbStrConv.Narrow), initEmail2)
        Me.prvWriteProfileStr("MobileEmail1", StrConv(MobileEmail1, VbStrConv.Narrow), initMobileEmail1)
        Me.prvWriteProfileStr("MobileEmail2", StrConv(MobileEmail2, VbStrConv.Narrow), initMobileEmail2)
        Me.prvWriteProfileStr("Tel1", StrConv(Tel1, VbStrConv.Narrow), initTel1)
        Me.prvWriteProfileStr("Tel2", StrConv(Tel2, VbStrConv.Narrow), initTel2)
        Me.prvWriteProfileStr("Tel3", StrConv(Tel3, VbStrConv.Narrow), initTel3)
        Me.prvWriteProfileStr("Fax1", StrConv(Fax1, VbStrConv.Narrow), initFax1)
        Me.prvWriteProfileStr("Fax2", StrConv(Fax2, VbStrConv.Narrow), initFax2)
        Me.prvWriteProfileStr("Fax3", StrConv(Fax3, VbStrConv.Narrow), initFax3)
        Me.prvWriteProfileStr("MobileTel1", StrConv(MobileTel1, VbStrConv.Narrow), initMobileTel1)
        Me.prvWriteProfileStr("MobileTel2", StrConv(MobileTel2, VbStrConv.Narrow), initMobileTel2)
        Me.prvWriteProfileStr("MobileTel3", StrConv(MobileTel3, VbStrConv.Narrow), initMobileTel3)
        Me.prvWriteProfileStr("Marriage", Marriage, initMarriage)
        Me.prvWriteProfileStr("Job1", Job1, initJob1)
        Me.prvWriteProfileStr("Job2", Job2, initJob2)
        Me.prvWriteProfileStr("IconFileName", IconFileName, initIconFileName)
        Me.prvWriteProfileStr("BuiltInIcon", BuiltInIcon, initBuiltInIcon)
        Me.prvWriteProfileStr("IconFileEnabled", IconFileEnabled, initIconFileEnabled)
        ' AddressID and its snapshot are both turned into text, so the comparison is between
        ' strings, for example "0" against "0".
        Me.prvWriteProfileStr("AddressID", CStr(AddressID), CStr(initAddressID))
        Me.prvWriteProfileStr("DisplayName", DisplayName, initDisplayName)
        Me.prvWriteProfileStr("ID", ID, initID)
        Me.prvWriteProfileStr("Password", Password, initPassword)
    End Sub

    ''' <summary>
    ''' Reads the Visible key directly from the file under tag, ignoring the in-memory Visible field
    ''' and its snapshot, and returns the stored text. The default is False, which becomes the text
    ''' "False".
    ''' </summary>
    Public Function CheckVisible() As Object
        appname = tag
        CheckVisible = Me.prvGetProfileStr("Visible", False)
    End Function

    Private Sub prvWriteProfileStr(ByRef key As String, ByRef val_Renamed As String, ByRef initval As String)
        ' A value equal to its snapshot is not sent to the file at all, so an unchanged key is
        ' neither created nor rewritten.
        If val_Renamed = initval Then Exit Sub
        ' WritePrivateProfileString stores key=value in the section named by appname inside the
        ' file mstrProfileName.
        Dim retval As Object = winapi.WritePrivateProfileString(appname, key, val_Renamed, mstrProfileName)
    End Sub

    Private Function prvGetProfileStr(ByRef key As String, Optional ByRef defval As String = "") As String
        ' A default of Nothing is replaced with "" before the lookup, and the lookup uses
        ' whichever section appname currently holds.
        If IsNothing(defval) Then defval = ""
        prvGetProfileStr = GetProfileStr(mstrProfileName, appname, key, defval)
    End Function

    Private Sub Class_Initialize_Renamed()
        mstrProfileName = Module1.UserDataIniFileName
    End Sub

    Public Sub New()
        MyBase.New()
        ' The INI path is fixed when the instance is created, so a later change to
        ' Module1.UserDataIniFileName does not reach existing instances.
        Class_Initialize_Renamed()
    End Sub
    Public Function Sex() As String
        ' Returns 女 when Female is True and 男 otherwise, which includes a new instance whose
        ' Female is still False.
        If Female = True Then
            Sex = "女"
        Else
            Sex = "男"
        End If
    End Function
    ''' <summary>
    ''' Builds one line of profile text, with "%20" for spaces and "%20|%20" between sections, in
    ''' this order: name with kana in parentheses, sex, birth date with age and job, email, postal
    ''' code with address, then phone. Age is 0 when a birth part is missing, so that section then
    ''' shows "0歳".
    ''' </summary>
    Public Function GetMailInfo() As String
        Dim Buf As String
        Dim SP As String 'Space
        Dim SEP As String

        ' 空白を%20で表す
        SP = "%20"
        SEP = "%20|%20"

        ' 差込データ作成
        Buf = Name1 & SP & Name2 & "(" & NameKana1 & SP & NameKana2 & ")" & SP & SEP
        Buf = Buf & Sex() & SEP
        Buf = Buf & BirthDate & "生" & SP & CStr(Age) & "歳" & SP & Job1 & SEP
        Buf = Buf & Email & SEP
        Buf = Buf & "〒" & Zip & SP & Address1 & SP & Address2 & SP & Address3 & SP & Address4 & SEP
        Buf = Buf & "TEL" & SP & Tel

        ' This also encodes spaces that come from the field values themselves, so an Address1 of
        ' "1 2" becomes "1%202".
        Buf = Replace(Buf, " ", "%20")

        ' 関数値にセット
        GetMailInfo = Buf
    End Function
    ' Meta付き
    Friend Function GetUserInfo(ByVal rhs As String) As String
        ' Resolves one token name to text about this user. Names with no branch below, and names
        ' starting with BIRTHYEARCNT, give "".
        Dim val_Renamed As String
        val_Renamed = ""
        If rhs = "" Then
            GetUserInfo = ""
            Exit Function

        End If
        '##AB0Prefecture1もPrefecture1も同じ、后方互換性を保つため
        If rhs.StartsWith("AB0") Then
            rhs = Mid(rhs, 4)
        End If
        '##SYM_Prefecture1もPrefecture1も同じ
        If rhs.StartsWith("SYM_") Then
            GetUserInfo = Mid(rhs, 5)
            Exit Function

        End If
        If rhs.StartsWith("BIRTHYEARCNT") Then
            GetUserInfo = ""
            Exit Function
        End If
        ' Each branch appends to val_Renamed, which starts as "", so a name with no branch
        ' produces that empty string.
        Select Case rhs
            '##Name
            Case "NAME"
                val_Renamed = val_Renamed & FullName
            Case "NAME_NOSPACE"
                val_Renamed = val_Renamed & FullNameNoSpace
            Case "NAME1"
                val_Renamed = val_Renamed & Name1
            Case "NAME2"
                val_Renamed = val_Renamed & Name2
            ' Returns the kana as held in memory without conversion. Kana typed in katakana
            ' therefore stays katakana until WriteToProfile has saved it as hiragana and it has
            ' been reloaded.
            Case "NAMEHIRAGANA"
                val_Renamed = val_Renamed & FullNameKana
            Case "NAMEHIRAGANA_NOSPACE"
                val_Renamed = val_Renamed & FullNameKanaNoSpace
            Case "NAMEHIRAGANA1"
                val_Renamed = val_Renamed & NameKana1
            Case "NAMEHIRAGANA2"
                val_Renamed = val_Renamed & NameKana2
            Case "NAMEKATAKANA"
                ' The katakana tokens convert on every read, so the output is katakana whichever
                ' kana form is held.
                val_Renamed = val_Renamed & StrConv(FullNameKana, VbStrConv.Katakana)
            Case "NAMEKATAKANA_NOSPACE"
                val_Renamed = val_Renamed & StrConv(FullNameKanaNoSpace, VbStrConv.Katakana)
            Case "NAMEKATAKANA1"
                val_Renamed = val_Renamed & StrConv(NameKana1, VbStrConv.Katakana)
            Case "NAMEKATAKANA2"
                val_Renamed = val_Renamed & StrConv(NameKana2, VbStrConv.Katakana)
            Case "NAMEROME"
                val_Renamed = val_Renamed & FullNameRome
            Case "NAMEROME_NOSPACE"
                val_Renamed = val_Renamed & FullNameRomeNoSpace
            Case "NAMEROME1"
                val_Renamed = val_Renamed & NameRome1
            Case "NAMEROME2"
                val_Renamed = val_Renamed & NameRome2
            Case "HANDLENAME"
                val_Renamed = val_Renamed & HandleName
                '##Birthday
            Case "BIRTHDATE"
                val_Renamed = val_Renamed & BirthDate
            Case "BIRTHDATE_ZEROPAD"
                val_Renamed = val_Renamed & BirthDateZeroPad
            Case "BIRTHDATE_NO_DELIMITER"
                val_Renamed = val_Renamed & BirthDateNoDelimiter
            Case "BIRTHDATE_Z"
                ' Replaces each slash with a full-width slash, so "1985/7/3" becomes "1985／7／3".
                val_Renamed = val_Renamed & BirthDate.Replace("/", "／")
            Case "BIRTHDATE_Z_ZEROPAD"
                val_Renamed = val_Renamed & BirthDateZeroPad.Replace("/", "／")
            Case "BIRTHDATE_JAPANESE_STYLE"
                val_Renamed = val_Renamed & BirthDateJapaneseStyle
            Case "BIRTHDATE_JAPANESE_STYLE_ZEROPAD"
                val_Renamed = val_Renamed & BirthDateJapaneseStyleZeroPad
            Case "BIRTHYEAR"
                val_Renamed = val_Renamed & BirthYear
            Case "BIRTHYEAR_JAPAN"
                val_Renamed = val_Renamed & CStr(BirthYearJapan)
            Case "BIRTHYEAR1"
                ' The BIRTHYEAR digit tokens slice the year string by position. For "1985",
                ' BIRTHYEAR1 gives "1", BIRTHYEAR34 gives "85" and BIRTHYEAR234 gives "985". A
                ' shorter year gives "" for positions past its end.
                val_Renamed = val_Renamed & Mid(BirthYear, 1, 1)
            Case "BIRTHYEAR2"
                val_Renamed = val_Renamed & Mid(BirthYear, 2, 1)
            Case "BIRTHYEAR3"
                val_Renamed = val_Renamed & Mid(BirthYear, 3, 1)
            Case "BIRTHYEAR4"
                val_Renamed = val_Renamed & Mid(BirthYear, 4, 1)
            Case "BIRTHYEAR12"
                val_Renamed = val_Renamed & Mid(BirthYear, 1, 2)
            Case "BIRTHYEAR23"
                val_Renamed = val_Renamed & Mid(BirthYear, 2, 2)
            Case "BIRTHYEAR34"
                val_Renamed = val_Renamed & Mid(BirthYear, 3, 2)
            Case "BIRTHYEAR234"
                val_Renamed = val_Renamed & Mid(BirthYear, 2, 3)
            ' These two names produce an empty string.
            Case "BIRTHYEAR21", "BIRTHYEAR22"

            Case "BIRTHYEARTYPE"
                val_Renamed = val_Renamed & BirthYearType
            Case "BIRTHMONTH"
                val_Renamed = val_Renamed & BirthMonth
            Case "BIRTHMONTH_ZEROPAD"
                val_Renamed = val_Renamed & BirthMonthZeroPad
            ' BIRTHMONTH1 and BIRTHMONTH2 give the tens and units digits, with "0" as the tens for
            ' a one-digit month: "7" gives "0" and "7", "12" gives "1" and "2". An empty month
            ' gives "" for both.
            Case "BIRTHMONTH1"
                If Len(BirthMonth) = 1 Then
                    val_Renamed = val_Renamed & "0"
                Else
                    val_Renamed = val_Renamed & Left(BirthMonth, 1)
                End If
            Case "BIRTHMONTH2"
                val_Renamed = val_Renamed & Right(BirthMonth, 1)
            Case "BIRTHDAY"
                val_Renamed = val_Renamed & BirthDay
            Case "BIRTHDAY_ZEROPAD"
                val_Renamed = val_Renamed & BirthDayZeroPad
            ' Splits the day the same way as the month tokens above: "3" gives "0" and "3".
            Case "BIRTHDAY1"
                If Len(BirthDay) = 1 Then
                    val_Renamed = val_Renamed & "0"
                Else
                    val_Renamed = val_Renamed & Left(BirthDay, 1)
                End If
            Case "BIRTHDAY2"
                val_Renamed = val_Renamed & Right(BirthDay, 1)
            ' AGE and AGENENDAI both give the plain age. Age is recomputed on each read and is 0
            ' when a birth part is missing, so these tokens then give "0".
            Case "AGE"
                val_Renamed = val_Renamed & CStr(Age)
            Case "AGENENDAI"
                val_Renamed = val_Renamed & CStr(Age)
            ' AGE1 and AGE2 give the tens and units digits, with "0" as the tens for a one-digit
            ' age. For ages of 100 or more AGE1 takes only the first digit, so 105 gives "1" and
            ' "5".
            Case "AGE1"
                If Len(CStr(Age)) = 1 Then
                    val_Renamed = val_Renamed & "0"
                Else
                    val_Renamed = val_Renamed & Left(CStr(Age), 1)
                End If
            Case "AGE2"
                val_Renamed = val_Renamed & Right(CStr(Age), 1)
                '##Sex
            Case "SEX_MAN"
                If Female = False Then
                    val_Renamed = val_Renamed & Sex()
                End If
            Case "SEX_WOMAN"
                If Female = True Then
                    val_Renamed = val_Renamed & Sex()
                End If
            Case "SEX"
                val_Renamed = val_Renamed & Sex()
                '##Zip
            Case "ZIP", "ZIPCODE"
                val_Renamed = val_Renamed & Zip
            Case "ZIPNOHAIFUN"
                val_Renamed = val_Renamed & ZipNoHaifun
            Case "ZIPT"
                val_Renamed = val_Renamed & ("〒" & Zip)
            Case "ZIP1", "ZIPCODE1"
                val_Renamed = val_Renamed & Zip1
            Case "ZIP2", "ZIPCODE2"
                val_Renamed = val_Renamed & Zip2
            Case "ZIPCODEND"
                val_Renamed = val_Renamed & Zip1 & Zip2
            ' Assigns "" rather than appending, so this token always yields empty text.
            Case "ZIPOPT"
                val_Renamed = ""
            Case "ZIPADDRESS"
                ' The prefecture comes before the postal code here, and every part is separated by
                ' a single space, so empty address lines leave runs of spaces.
                val_Renamed = val_Renamed & "〒" & Prefecture & " " & Zip & " " & Address1 & " " & Address2 & " " & Address3 & " " & Address4
                '##Prefecture
            Case "PREF", "PREFSEL", "PREFECTURE"
                val_Renamed = val_Renamed & Prefecture
            Case "ADDRESS"
                ' Empty lines leave consecutive spaces: with only Prefecture "P" and Address1 "A1"
                ' set, the result is "P A1" followed by three spaces.
                val_Renamed = val_Renamed & Prefecture & " " & Address1 & " " & Address2 & " " & Address3 & " " & Address4
            Case "ADDRESS1"
                val_Renamed = val_Renamed & Address1
            Case "ADDRESS2"
                val_Renamed = val_Renamed & Address2
            Case "ADDRESS3"
                val_Renamed = val_Renamed & Address3
            Case "ADDRESS4"
                val_Renamed = val_Renamed & Address4
                '##Tel
            Case "TEL"
                val_Renamed = val_Renamed & Tel
            Case "TEL_NO_HYPHEN"
                val_Renamed = val_Renamed & TelNoHyphen
            Case "TEL1"
                val_Renamed = val_Renamed & Tel1
            Case "TEL2"
                val_Renamed = val_Renamed & Tel2
            Case "TEL3"
                val_Renamed = val_Renamed & Tel3
            Case "TEL23"
                ' The hyphen is always inserted, so empty Tel2 and Tel3 give "-". The TEL token,
                ' by contrast, gives "" when all parts are empty.
                val_Renamed = val_Renamed & Tel2 & "-" & Tel3
                '##Fax
            Case "FAX"
                val_Renamed = val_Renamed & Fax
            Case "FAX_NO_HYPHEN"
                val_Renamed = val_Renamed & FaxNoHyphen
            Case "FAX1"
                val_Renamed = val_Renamed & Fax1
            Case "FAX2"
                val_Renamed = val_Renamed & Fax2
            Case "FAX3"
                val_Renamed = val_Renamed & Fax3
                '##MobileTel
            Case "MOBILE_TEL"
                val_Renamed = val_Renamed & MobileTel
            Case "MOBILE_TEL_NO_HYPHEN"
                val_Renamed = val_Renamed & MobileTelNoHyphen
            Case "MOBILE_TEL1"
                val_Renamed = val_Renamed & MobileTel1
            Case "MOBILE_TEL2"
                val_Renamed = val_Renamed & MobileTel2
            Case "MOBILE_TEL3"
                val_Renamed = val_Renamed & MobileTel3
            Case "MOBILE_TEL23"
                val_Renamed = val_Renamed & MobileTel2 & "-" & MobileTel3
                '##MobileTel
            Case "MOBILE_TEL_NO_HYPHEN"
                val_Renamed = val_Renamed & MobileTelNoHyphen
            Case "MOBILE_TEL1"
                val_Renamed = val_Renamed & MobileTel1
            Case "MOBILE_TEL2"
                val_Renamed = val_Renamed & MobileTel2
            Case "MOBILE_TEL3"
                val_Renamed = val_Renamed & MobileTel3
            Case "MOBILE_TEL23"
                val_Renamed = val_Renamed & MobileTel2 & "-" & MobileTel3
            ' The OR tokens map to the fallback properties above, and each follows that property's
            ' rule; TEL_OR_MOBILE_TEL, for example, decides on Tel1 alone.
            Case "MOBILE_TEL_OR_TEL"
                val_Renamed = val_Renamed & MobileTelorTel
            Case "MOBILE_TEL_OR_TEL_NO_HYPHEN"
                val_Renamed = val_Renamed & MobileTelOrTelNoHyphen
            Case "MOBILE_TEL1_OR_TEL1"
                val_Renamed = val_Renamed & MobileTel1OrTel1
            Case "MOBILE_TEL2_OR_TEL2"
                val_Renamed = val_Renamed & MobileTel2OrTel2
            Case "MOBILE_TEL3_OR_TEL3"
                val_Renamed = val_Renamed & MobileTel3OrTel3
            Case "MOBILE_TEL23_OR_TEL23"
                val_Renamed = val_Renamed & MobileTel23OrTel23
            Case "TEL_OR_MOBILE_TEL"
                val_Renamed = val_Renamed & TelOrMobile
            Case "TEL_OR_MOBILE_TEL_NO_HYPHEN"
                val_Renamed = val_Renamed & TelOrMobileNoHyphen
            Case "TEL1_OR_MOBILE_TEL1"
                val_Renamed = val_Renamed & Tel1OrMobile1
            Case "TEL2_OR_MOBILE_TEL2"
                val_Renamed = val_Renamed & Tel2OrMobile2
            Case "TEL3_OR_MOBILE_TEL3"
                val_Renamed = val_Renamed & Tel3OrMobile3
            Case "TEL23_OR_MOBILE_TEL23"
                val_Renamed = val_Renamed & Tel23OrMobile23
                '##Email
            Case "EMAIL"
                val_Renamed = val_Renamed & Email
            Case "EMAIL1"
                val_Renamed = val_Renamed & Email1
            Case "EMAIL2"
                val_Renamed = val_Renamed & Email2
            Case "MOBILE_EMAIL"
                val_Renamed = val_Renamed & MobileEmail
            Case "MOBILE_EMAIL1"
                val_Renamed = val_Renamed & MobileEmail1
            Case "MOBILE_EMAIL2"
                val_Renamed = val_Renamed & MobileEmail2
            Case "JOB"
                val_Renamed = val_Renamed & Job1
            Case "MARRIAGE"
                ' Produces one of two text constants from Dic, depending on the Marriage flag.
                If Marriage = True Then
                    val_Renamed = val_Renamed & Dic.MARRIAGE_TRUE_WORDS_C
                Else
                    val_Renamed = val_Renamed & Dic.MARRIAGE_FALSE_WORDS_C
                End If
            Case "ID"
                val_Renamed = val_Renamed & ID
            Case "PASSWORD"
                val_Renamed = val_Renamed & Password
        End Select
        ' Always a string: a property that returned Nothing was concatenated onto "", so an empty
        ' BIRTHDATE or TEL comes back as "".
        GetUserInfo = val_Renamed
    End Function
End Class
