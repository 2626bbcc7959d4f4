' Holds the program's shared globals and the helpers that classify web form fields into
' personal-information types. Main exits if another copy is running, prepares the INI paths,
' starts msubCheckLatestVersion on a worker thread, loads registry settings into globals, fills
' typeSelectable and KeyDict, then shows frmMain and runs the message loop. CheckKeyword scores
' label text, CheckAntiKeyword returns a positive value when label text rules a type out, and
' CheckName scores a field's name attribute, all through InstrMulti. GetTagValue, CutToken,
' RemoveFontTag and GetAllOptions read names, values and option labels from raw HTML or from
' late-bound page elements.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Diagnostics.Process
Imports System.IO
Imports System.Threading
Imports System.Xml
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module Module1

    '２重入力形式隠しタグ検知用、キーコンスト
    Public Const TEL_NO_HYPHEN_C As String = "TEL_NO_HYPHEN"
    Public Const TEL_C As String = "TEL"
    Public Const TEL1_C As String = "TEL1"
    Public Const TEL2_C As String = "TEL2"
    Public Const TEL3_C As String = "TEL3"
    Public Const TEL23_C As String = "TEL23"
    Public Const FAX_NO_HYPHEN_C As String = "FAX_NO_HYPHEN"
    Public Const MOBILE_TEL_C As String = "MOBILE_TEL"
    Public Const MOBILE_TEL1_C As String = "MOBILE_TEL1"
    Public Const MOBILE_TEL2_C As String = "MOBILE_TEL2"
    Public Const MOBILE_TEL3_C As String = "MOBILE_TEL3"
    Public Const MOBILE_TEL23_C As String = "MOBILE_TEL23"
    Public Const MOBILE_TEL_NO_HYPHEN_C As String = "MOBILE_TEL_NO_HYPHEN"
    Public Const MOBILE_TEL_OR_TEL_C As String = "MOBILE_TEL_OR_TEL"
    Public Const MOBILE_TEL1_OR_TEL1_C As String = "MOBILE_TEL1_OR_TEL1"
    Public Const MOBILE_TEL2_OR_TEL2_C As String = "MOBILE_TEL2_OR_TEL2"
    Public Const MOBILE_TEL3_OR_TEL3_C As String = "MOBILE_TEL3_OR_TEL3"
    Public Const MOBILE_TEL23_OR_TEL23_C As String = "MOBILE_TEL23_OR_TEL23"
    Public Const MOBILE_TEL_OR_TEL_NO_HYPHEN_C As String = "MOBILE_TEL_OR_TEL_NO_HYPHEN"
    Public Const TEL_OR_MOBILE_TEL_C As String = "TEL_OR_MOBILE_TEL"
    Public Const TEL1_OR_MOBILE_TEL1_C As String = "TEL1_OR_MOBILE_TEL1"
    Public Const TEL2_OR_MOBILE_TEL2_C As String = "TEL2_OR_MOBILE_TEL2"
    Public Const TEL3_OR_MOBILE_TEL3_C As String = "TEL3_OR_MOBILE_TEL3"
    Public Const TEL23_OR_MOBILE_TEL23_C As String = "TEL23_OR_MOBILE_TEL23"
    Public Const TEL_OR_MOBILE_TEL_NO_HYPHEN_C As String = "TEL_OR_MOBILE_TEL_NO_HYPHEN"
    Public Const MOBILE_EMAIL_C As String = "MOBILE_EMAIL"
    Public Const MOBILE_EMAIL1_C As String = "MOBILE_EMAIL1"
    Public Const MOBILE_EMAIL2_C As String = "MOBILE_EMAIL2"
    Public Const MARRIAGE_C As String = "MARRIAGE"
    Public Const BIRTH_YEAR_C As String = "BIRTHYEAR"
    Public Const BIRTH_YEAR34_C As String = "BIRTHYEAR34"
    Public Const BIRTH_YEAR_JAPAN_C As String = "BIRTHYEAR_JAPAN"

    'aibar独自セレクトボックス判別用キーコンスト
    Public Const PREF_SPECIAL_C As String = "pref"
    Public Const AGE_SPECIAL_C As String = "age"
    Public Const YEARTYPE_SPECIAL_C As String = "yeartype"
    Public Const MONTHTYPE_SPECIAL_C As String = "monthtype"
    Public Const DAYTYPE_SPECIAL_C As String = "daytype"
    Public Const BIRTHTYPE_SPECIAL_C As String = "birthtype"
    Public Const SEX_SPECIAL_C As String = "sextype"
    Public Const MOBILE_EMAIL_SPECIAL_C As String = "mobileemail"
    Public Const AIBAR_NAME_C As String = "abnt"

    Public Const COMMENS_COUNT_C As Integer = 30

    ''' <summary>
    ''' Number of Application.DoEvents calls gsubSleep makes in each 10 ms slice. Main sets it to
    ''' 500 and sets glngWaitTime to 300.
    ''' </summary>
    Public glngDoEventsCount As Integer
    Public glngWaitTime As Integer
    Public Const STR_CONST_ENABLED As String = "ConstEnabled"
    Public Const IDS_STATUS_HIT As String = "Hit !!!"


    ''' <summary>
    ''' Application and section names that GetRegData and SetRegData pass to GetSetting and
    ''' SaveSetting. Changing either one makes every previously stored setting unreadable, including
    ''' the registration value.
    ''' </summary>
    Public Const cnstApp As String = "melvatec"
    Public Const cnstSection As String = "data"

    Public glngTitleBarHeight As Integer

    Public fMainForm As frmMain

    Public gfrmFloatMain As frmFloatMain

    Public gblnExpert As Boolean
    Public gblnHideBar As Boolean
    Public gblnConstEnabled As Boolean
    Public glngConstLeft As Integer
    Public glngConstTop As Integer
    Public glngConstWidth As Integer
    Public glngConstHeight As Integer
    Public gblnNoHeader As Boolean

    ''' <summary>
    ''' Chooses the start page in gstrGetFirstPageURL: 1 returns the literal "HOME", 3 returns
    ''' gstrFirstPageURL, and 2 or any other value returns gstrKenshoInfoURL. Main sets it to 2 in
    ''' the expert branch.
    ''' </summary>
    Public glngFirstPageMode As Integer

    Public gstrFirstPageURL As String

    ''' <summary>
    ''' Chooses where gstrGetExpertFrameURL and gstrGetExpertHeaderURL take the control panel from:
    ''' 1 is the remote page, 2 is the copy under the application folder, and 3 is the base held in
    ''' gstrControlPanelURL. Main always sets 0, which also makes gblnNoHeader True.
    ''' </summary>
    Public glngControlPanelMode As Integer

    Public gstrControlPanelURL As String

    ''' <summary>
    ''' Main sets it to 1 in the expert branch and derives gblnHideBar as "nonzero", so gblnHideBar
    ''' is True whenever that branch runs.
    ''' </summary>
    Public glngBarMode As Integer

    Public gblnHist As Boolean

    Public Const EXPERT_URL As String = "http://www.aibar-home.example/aibar/expert/index.htm"
    Private Const SUPPORT_URL As String = "http://www.aibar-home.example/aibar/support"
    Private Const KENSHO_INFO As String = "http://www.aibar-home.example/aibar/index.htm"
    Private Const VERSION_INFO As String = "http://www.aibar-home.example/aibar/version.xml"
    Private Const SUPPORT_URL2 As String = "http://mirror.aibar-home.example/aibar/support"
    Private Const KENSHO_INFO2 As String = "http://mirror.aibar-home.example/aibar/index.htm"
    Private Const VERSION_INFO2 As String = "http://mirror.aibar-home.example/aibar/version.xml"

    Public Const KENSHO_URL As String = "http://www.aibar-home.example/aibar/control02/index.htm"
    Public Const KENSHOHEADER_URL As String = "http://www.aibar-home.example/aibar/control02/header.htm"
    Public Const USERPREFIX_TEXT As String = "aib00"
    Public Const USERURL_TEXT As String = "aib00user"
    Public Const CONTENTS_FRAME_NAME As String = "aib00contents"

    ''' <summary>
    ''' Zero-based array of label fragments, as returned by Split in InitKeyDict.
    ''' </summary>
    Public KeyDict() As String
    Public MaxLinkID As Integer

    Public gCntFrameInfo As Int16

    Public Const DEFAULT_SIZE As Int16 = 20
    Public Const OEMProfileName As String = "OEM.INI"

    ''' <summary>
    ''' One-based collection whose items expose a tag member. GetNextUser walks it to find the entry
    ''' that follows a given tag.
    ''' </summary>
    Public Users As VB.Collection

    Public BrowserBuf(1024) As Object

    Public Const MAILMAGA_MODE_ON As String = "メルマガモード On"
    Public Const MAILMAGA_MODE_OFF As String = "メルマガモード Off"

    ''' <summary>
    ''' Standard Windows application-desktop-toolbar edge (ABE_), message (ABM_), notification
    ''' (ABN_) and state (ABS_) codes. Their values must match the Win32 definitions, so they must
    ''' not be renumbered.
    ''' </summary>
    Public Const ABE_LEFT As Short = 0
    Public Const ABE_TOP As Short = 1
    Public Const ABE_RIGHT As Short = 2
    Public Const ABE_BOTTOM As Short = 3

    Public Const ABM_NEW As Short = &H0S
    Public Const ABM_ACTIVATE As Short = &H6S
    Public Const ABM_GETAUTOHIDEBAR As Short = &H7S
    Public Const ABM_GETSTATE As Short = &H4S
    Public Const ABM_GETTASKBARPOS As Short = &H5S
    Public Const ABM_QUERYPOS As Short = &H2S
    Public Const ABM_REMOVE As Short = &H1S
    Public Const ABM_SETAUTOHIDEBAR As Short = &H8S
    Public Const ABM_SETPOS As Short = &H3S
    Public Const ABM_WINDOWPOSCHANGED As Short = &H9S

    Public Const ABN_FULLSCREENAPP As Short = &H2S
    Public Const ABN_POSCHANGED As Short = &H1S
    Public Const ABN_STATECHANGE As Short = &H0S
    Public Const ABN_WINDOWARRANGE As Short = &H3S

    Public Const ABS_AUTOHIDE As Short = &H1S
    Public Const ABS_ALWAYSONTOP As Short = &H2S

    ''' <summary>
    ''' Standard SetWindowPos insert-after handles and flags. HWND_TOPMOST is -1 and HWND_NOTOPMOST
    ''' is -2, and they must keep their sign when widened to a handle argument.
    ''' </summary>
    Public Const HWND_TOPMOST As Short = -&H1S
    Public Const HWND_TOP As Short = &H0S
    Public Const HWND_NOTOPMOST As Short = -&H2S
    Public Const HWND_DESKTOP As Short = &H0S
    Public Const HWND_BROADCAST As Integer = &HFFFF&
    Public Const HWND_BOTTOM As Short = &H1S

    Public Const SWP_NOMOVE As Short = &H2S
    Public Const SWP_NOSIZE As Short = &H1S
    Public Const SWP_NOACTIVATE As Short = &H10S


    Public Const USER_TAG As String = "USER"


    Public Const SPI_GETWORKAREA As Short = 48

    ''' <summary>
    ''' The layout mirrors the Win32 RECT: four 32-bit integers in left, top, right, bottom order.
    ''' SetRect fills it by reference, so reordering or retyping the fields breaks the marshalled
    ''' layout.
    ''' </summary>
    Public Structure RECT
        Dim Left_Renamed As Integer
        Dim Top As Integer
        Dim Right_Renamed As Integer
        Dim Bottom As Integer
    End Structure
    ''' <summary>
    ''' Returns milliseconds since system start as a 32-bit value. gsubSleep compares the difference
    ''' between two readings against its requested wait.
    ''' </summary>
    Public Declare Function GetTickCount Lib "kernel32" () As Integer

    Public Declare Function FlashWindow Lib "user32" (ByVal hwnd As Integer, ByVal bInvert As Integer) As Integer

    Public Declare Function SetRect Lib "user32" (ByRef lpRect As RECT, ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As Integer

    ''' <summary>
    ''' SetWindowLong with GWL_WNDPROC replaces a window procedure and returns the old one, and
    ''' CallWindowProc forwards a message to such an old procedure. lpPrevWndProc and gHW are the
    ''' module-level slots for that address and for the window handle.
    ''' </summary>
    Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Integer, ByVal hwnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer

    '情報タイプ
    Public Const typeFullName As Short = 1
    Public Const typeNameKana As Short = 2
    Public Const typeBirthDate As Short = 3
    Public Const typeBirthYear As Short = 4
    Public Const typeBirthMonth As Short = 5
    Public Const typeBirthDay As Short = 6
    Public Const typeAge As Short = 7
    Public Const typeSex As Short = 8
    Public Const typeZip As Short = 9
    Public Const typePref As Short = 10
    Public Const typeCity As Short = 11
    Public Const typeApart As Short = 12
    Public Const typeTel As Short = 13
    Public Const typeFax As Short = 14
    Public Const typeEmail As Short = 15
    Public Const typeHandleName As Short = 16
    Public Const typeMarriage As Short = 17
    Public Const typeID As Short = 18
    Public Const typePasswd As Short = 19
    Public Const typeOtherName As Short = 20
    Public Const typeComment As Short = 21
    Public Const typeQuiz As Short = 22
    Public Const typePet As Short = 23
    Public Const typeMobileTel As Short = 24
    Public Const typeMobileEmail As Short = 25
    Public Const typeAddressKana As Short = 26
    Public Const typePresent As Short = 27
    Public Const typeJob As Short = 28
    ''' <summary>
    ''' These two codes lie outside 1 to 28. typeSelectable, the initialisation loop in Main and
    ''' GetInfoTypeName therefore do not cover them, and GetInfoTypeName returns Nothing for them.
    ''' </summary>
    Public Const typeFamilyNum As Short = 119
    Public Const typeChildrenNum As Short = 120

    ''' <summary>
    ''' Indexed directly by type code 1 to 28, and element 0 is never set. Main fills it: True for
    ''' the birth-date parts, age, sex, marriage, job, prefecture, mobile email, quiz, pet and
    ''' present, and False for every other code in the range.
    ''' </summary>
    Public typeSelectable(28) As Boolean

    Public glisJobExamples As SortedList
    ''' <summary>
    ''' Set by msubInitProfile. They stay Nothing if that routine fails before assigning them,
    ''' because it swallows its exceptions.
    ''' </summary>
    Private mstrUserDataIniFileName As String
    Private mstrSystemIniFileName As String
    Private mstrJobExampleFileName As String

    Public g_uSide As Short
    Public g_fAppRegistered As Boolean
    Public Const GWL_WNDPROC As Short = -4
    Public lpPrevWndProc As Integer
    Public gHW As Integer
    Public Const WM_USER As Short = 1024

    ''' <summary>
    ''' Lower-case field names beginning with ab0. GetConventionValue upper-cases the part before
    ''' the first underscore and drops the first three characters, so ab0tel1 maps to TEL1 and
    ''' matches the TEL1_C key. Names beginning ab0birthyear keep the full AB0BIRTHYEAR form.
    ''' </summary>
    Public Const ab0Name As String = "ab0name"
    Public Const ab0Name1 As String = "ab0name1"
    Public Const ab0Name2 As String = "ab0name2"
    Public Const ab0NameHiragana As String = "ab0namehiragana"
    Public Const ab0NameHiragana1 As String = "ab0namehiragana1"
    Public Const ab0NameHiragana2 As String = "ab0namehiragana2"
    Public Const ab0NameKatakana As String = "ab0namekatakana"
    Public Const ab0NameKatakana1 As String = "ab0namekatakana1"
    Public Const ab0NameKatakana2 As String = "ab0namekatakana2"
    Public Const ab0NameRome As String = "ab0namerome"
    Public Const ab0NameRome1 As String = "ab0namerome1"
    Public Const ab0NameRome2 As String = "ab0namerome2"
    Public Const ab0HandleName As String = "ab0handlename"
    Public Const ab0Age As String = "ab0age"
    Public Const ab0Sex As String = "ab0sex"
    Public Const ab0BirthYear As String = "ab0birthyear"
    Public Const ab0BirthYear1 As String = "ab0birthyear1"
    Public Const ab0BirthYear2 As String = "ab0birthyear2"
    Public Const ab0BirthYear3 As String = "ab0birthyear3"
    Public Const ab0BirthYear4 As String = "ab0birthyear4"
    Public Const ab0BirthYear12 As String = "ab0birthyear12"
    Public Const ab0BirthYear34 As String = "ab0birthyear34"
    Public Const ab0BirthMonth As String = "ab0birthmonth"
    Public Const ab0BirthMonth1 As String = "ab0birthmonth1"
    Public Const ab0BirthMonth2 As String = "ab0birthmonth2"
    Public Const ab0BirthDay As String = "ab0birthday"
    Public Const ab0BirthDay1 As String = "ab0birthday1"
    Public Const ab0BirthDay2 As String = "ab0birthday2"
    Public Const ab0BirthDate As String = "ab0birthdate"
    Public Const ab0ZipCode As String = "ab0zipcode"
    Public Const ab0ZipCode1 As String = "ab0zipcode1"
    Public Const ab0ZipCode2 As String = "ab0zipcode2"
    Public Const ab0ZipCodeND As String = "ab0zipcodend"
    Public Const ab0Prefecture As String = "ab0prefecture"
    Public Const ab0Address As String = "ab0address"
    Public Const ab0Address1 As String = "ab0address1"
    Public Const ab0Address2 As String = "ab0address2"
    Public Const ab0Address3 As String = "ab0address3"
    Public Const ab0Address123 As String = "ab0address123"
    Public Const ab0ZipAddress As String = "ab0zipaddress"
    Public Const ab0Tel As String = "ab0tel"
    Public Const ab0Tel1 As String = "ab0tel1"
    Public Const ab0Tel2 As String = "ab0tel2"
    Public Const ab0Tel3 As String = "ab0tel3"
    Public Const ab0Fax As String = "ab0fax"
    Public Const ab0Fax1 As String = "ab0fax1"
    Public Const ab0Fax2 As String = "ab0fax2"
    Public Const ab0Fax3 As String = "ab0fax3"
    Public Const ab0Email As String = "ab0email"
    Public Const ab0Email1 As String = "ab0email1"
    Public Const ab0Email2 As String = "ab0email2"
    Public Const ab0Job As String = "ab0job"

    Public gobjCurrentUserInfo As clsUserInfo

#Region "職種リスト"
    Private Sub msubInitJobExamples()
    End Sub
    Public Sub gsubWriteJobExamples()
    End Sub
#End Region

#Region "情報タイプからその英語名を返す"
    ''' <summary>
    ''' Maps a type code to its short English key through a Select over codes 1 to 28; typeMobileTel
    ''' (24), for example, gives "MTel". Any other value, such as typeFamilyNum or typeChildrenNum,
    ''' matches no Case and the function returns Nothing.
    ''' </summary>
    Public Function GetInfoTypeName(ByVal vlngType As Long) As String
        Select Case vlngType
            Case typeFullName
                GetInfoTypeName = "Name"
            Case typeNameKana
                GetInfoTypeName = "Kana"
            Case typeBirthDate
                GetInfoTypeName = "BDate"
            Case typeBirthYear
                GetInfoTypeName = "BYear"
            Case typeBirthMonth
                GetInfoTypeName = "BMon"
            Case typeBirthDay
                GetInfoTypeName = "BDay"
            Case typeAge
                GetInfoTypeName = "Age"
            Case typeSex
                GetInfoTypeName = "Sex"
            Case typeZip
                GetInfoTypeName = "Zip"
            Case typePref
                GetInfoTypeName = "Pref"
            Case typeCity
                GetInfoTypeName = "City"
            Case typeApart
                GetInfoTypeName = "Apart"
            Case typeTel
                GetInfoTypeName = "Tel"
            Case typeFax
                GetInfoTypeName = "Fax"
            Case typeEmail
                GetInfoTypeName = "Email"
            Case typeHandleName
                GetInfoTypeName = "HandleName"
            Case typeMarriage
                GetInfoTypeName = "Marriage"
            Case typeID
                GetInfoTypeName = "ID"
            Case typePasswd
                GetInfoTypeName = "Passwd"
            Case typeOtherName
                GetInfoTypeName = "OtherName"
            Case typeComment
                GetInfoTypeName = "Comment"
            Case typeQuiz
                GetInfoTypeName = "Quiz"
            Case typePet
                GetInfoTypeName = "Pet"
            Case typeMobileTel
                GetInfoTypeName = "MTel"
            Case typeMobileEmail
                GetInfoTypeName = "MEmail"
            Case typeAddressKana
                GetInfoTypeName = "AddressKana"
            Case typePresent
                GetInfoTypeName = "Present"
            Case typeJob
                GetInfoTypeName = "Job"
        End Select
    End Function
#End Region

#Region "サポートURL情報"
    ''' <summary>
    ''' Reads mblnMainSite at call time. Before the version-check thread finishes it reflects the
    ''' initial True; afterwards it follows the site that actually answered.
    ''' </summary>
    Public ReadOnly Property gstrSupportURL() As String
        Get
            If mblnMainSite Then
                Return (SUPPORT_URL)
            Else
                Return (SUPPORT_URL2)
            End If
        End Get
    End Property
    Public ReadOnly Property gstrKenshoInfoURL() As String
        Get
            If mblnMainSite Then
                Return (KENSHO_INFO)
            Else
                Return (KENSHO_INFO2)
            End If
        End Get
    End Property

    Private ReadOnly Property mstrSupportURL(ByVal vblnMainSite As Boolean) As String
        Get
            If vblnMainSite Then
                Return (SUPPORT_URL)
            Else
                Return (SUPPORT_URL2)
            End If
        End Get
    End Property

    Private ReadOnly Property gstrKenshoInfoURL(ByVal vblnMainSite As Boolean) As String
        Get
            If vblnMainSite Then
                Return (KENSHO_INFO)
            Else
                Return (KENSHO_INFO2)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Private parameterised form used by msubCheckLatestVersion. That routine asks for the
    ''' preferred site first and then passes Not the preferred site as the fallback.
    ''' </summary>
    Private ReadOnly Property gstrLatestVersionInfoURL(ByVal vblnMainSite As Boolean) As String
        Get
            If vblnMainSite Then
                Return (VERSION_INFO)
            Else
                Return (VERSION_INFO2)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Loads the XML at vstrURL and reads the Major, Minor and Build attributes of its root
    ''' element; a root element with Major="2" Minor="1" Build="15" yields 2, 1 and 15 and returns
    ''' True. Any failure sets all three outputs to 0 and returns False. Failures include a network
    ''' error, malformed XML or a missing attribute, because GetAttribute then returns an empty
    ''' string that CLng cannot convert.
    ''' </summary>
    Private Function mblnGetLatestVersion(ByVal vstrURL As String, ByRef rlngMajor As Long, ByRef rlngMinor As Long, ByRef rlngBuild As Long) As Boolean
        '最新バージョン情報を取得する
        Dim objXmlDoc As New XmlDocument
        Dim objXmlSettings As New XmlReaderSettings
        Dim objXmlElement As XmlElement
        Dim blnRet As Boolean
        ' With Ignore, a document that carries a DOCTYPE loads with the DTD skipped. Under the
        ' default Prohibit setting the reader would throw on it.
        objXmlSettings.DtdProcessing = DtdProcessing.Ignore
        blnRet = False
        Try
            ' The Using block closes the reader and its underlying stream as soon as the document
            ' is loaded, before the attributes are read from the in-memory copy.
            Using objXmlReader As XmlReader = XmlReader.Create(vstrURL, objXmlSettings)
                objXmlDoc.Load(objXmlReader)
            End Using
            objXmlElement = objXmlDoc.DocumentElement
            rlngMajor = CLng(objXmlElement.GetAttribute("Major"))
            rlngMinor = CLng(objXmlElement.GetAttribute("Minor"))
            rlngBuild = CLng(objXmlElement.GetAttribute("Build"))
            blnRet = True
        Catch ex As Exception
            rlngMajor = 0
            rlngMinor = 0
            rlngBuild = 0
            blnRet = False
        End Try
        mblnGetLatestVersion = blnRet
    End Function

    ''' <summary>
    ''' Runs on the worker thread that Main starts. It tries the site recorded under the MainSite
    ''' registry value and falls back to the other site. When only the fallback answers, it flips
    ''' mblnMainSite and stores the opposite MainSite value, so the next start tries the working
    ''' site first. A version newer than the stored one is saved and offered for download, and any
    ''' exception ends the routine silently.
    ''' </summary>
    Private Sub msubCheckLatestVersion()
        'バージョンの比較
        Dim blnRet As Boolean
        Dim rblnRet As Boolean
        Dim lngBuild As Long
        Dim lngMinor As Long
        Dim lngMajor As Long
        Try
            Dim strMainSite As String
            ' The default CStr(1) is "1", so a missing MainSite value means the primary site. Any
            ' stored value other than "1" selects the mirror.
            strMainSite = GetRegData("MainSite", CStr(1))
            mblnMainSite = (strMainSite = "1")
            blnRet = mblnGetLatestVersion(gstrLatestVersionInfoURL(mblnMainSite), lngMajor, lngMinor, lngBuild)
            If blnRet Then
                'OK
            Else
                'バックアップを試す
                rblnRet = mblnGetLatestVersion(gstrLatestVersionInfoURL(Not mblnMainSite), lngMajor, lngMinor, lngBuild)
                ' Reached only when the preferred site failed. The flip and the registry write
                ' happen only if the fallback really answered, so a total outage leaves the stored
                ' preference unchanged.
                If rblnRet Then
                    mblnMainSite = Not mblnMainSite
                    If strMainSite = "1" Then
                        SetRegData("MainSite", "0")
                    Else
                        SetRegData("MainSite", "1")
                    End If
                End If
            End If
            If blnRet OrElse rblnRet Then
                ' The new version is stored before the prompt, so it is recorded whether or not
                ' the user chooses to download it.
                If clsVersion.IsNewThanStoredVersion(lngMajor, lngMinor, lngBuild) Then
                    clsVersion.StoreVersion(lngMajor, lngMinor, lngBuild)
                    If MsgBox("最新バージョン " & clsVersion.StoredVersionToString() & " がリリースされました。ダウンロードしますか？", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Start(gstrSupportURL)
                    End If
                End If
            End If
            ' Start here is Process.Start, imported at module level, which hands the URL to the
            ' system's default handler. It runs even when neither fetch succeeded, as long as no
            ' earlier step threw.
            Start(gstrKenshoInfoURL)
        Catch ex As Exception
            'ネットがつながらなかった場合など
        End Try
    End Sub


    ''' <summary>
    ''' Shared with the worker thread. msubCheckLatestVersion may overwrite it while the UI thread
    ''' reads it through gstrSupportURL and gstrKenshoInfoURL.
    ''' </summary>
    Private mblnMainSite As Boolean = True
#End Region

#Region "Main"
    ''' <summary>
    ''' STAThread gives the UI thread the single-threaded apartment that Windows Forms and COM-based
    ''' page objects need.
    ''' </summary>
    <STAThread()> Public Sub Main()
        Dim blnResult As Boolean = True
        ' From here on, a failing step is skipped and startup continues. An unconvertible registry
        ' value, for example, leaves its global at the default.
        On Error Resume Next
        ' GetProcessesByName includes the current process, so an upper bound above 0 means at
        ' least two processes of this name exist, and this one ends at once.
        If UBound(GetProcessesByName(GetCurrentProcess.ProcessName)) > 0 Then
            End
        End If

        glngDoEventsCount = 500
        glngWaitTime = 300

        '最新バージョンの確認
        mblnMainSite = True

        Dic.gsubInitDic()

        'プロファイル初期設定
        msubInitProfile()

        Call msubInitJobExamples()


        Dim tdA As Thread

        ' The version check starts after Dic.gsubInitDic and msubInitProfile, because it reads
        ' registry settings through GetRegData.
        tdA = New Thread(AddressOf msubCheckLatestVersion)
        tdA.Start()
        ' An empty FirstMessage value marks the first run. The welcome message is shown once, and
        ' both marker values are written so later starts skip it.
        If GetRegData("FirstMessage", "") = "" Then
            MsgBox("大幅に改善されたmelvaTecの自動入力機能の威力をお試しください")
            SetRegData("FirstMessage", "True")
            SetRegData("V09Message", "True")
        End If

        gblnExpert = gblnCheckRegist() Or blnResult
        If gblnExpert Then
            gblnConstEnabled = False
            ' Window geometry defaults to 0, 0, 600 and 400. If CInt cannot convert a stored
            ' value, the error is skipped by On Error Resume Next and that global stays at 0.
            glngConstLeft = CInt(GetRegData("ConstLeft", CStr(0)))
            glngConstTop = CInt(GetRegData("ConstTop", CStr(0)))
            glngConstWidth = CInt(GetRegData("ConstWidth", CStr(600)))
            glngConstHeight = CInt(GetRegData("ConstHeight", CStr(400)))

            glngFirstPageMode = 2
            gstrFirstPageURL = GetRegData("FirstPageUrl", "http://")

            glngControlPanelMode = 0   '強制に基本モードにする
            ' Derived from the forced mode, so gblnNoHeader is True in both branches.
            gblnNoHeader = (glngControlPanelMode = 0)
            gstrControlPanelURL = GetRegData("ControlPanelUrl", "http://")

            glngBarMode = 1

            gblnHideBar = (glngBarMode <> 0)
            gblnHist = False
        Else
            glngControlPanelMode = 0   '強制に基本モードにする
            gblnNoHeader = (glngControlPanelMode = 0)
        End If

        '自動か手動入力（初期値）
        mblnAuto = True


        '情報種別ごとに初期設定
        For ltmpType As Integer = 1 To 28
            ' Every code from 1 to 28 appears in exactly one Case, so each element of
            ' typeSelectable in that range is assigned. Adding a type code needs both a Case here
            ' and a larger array.
            Select Case ltmpType
                Case typeFullName, typeNameKana, typeHandleName
                    typeSelectable(ltmpType) = False
                Case typeBirthDate, typeBirthYear, typeBirthMonth, typeBirthDay
                    typeSelectable(ltmpType) = True

                Case typeAge, typeSex, typeMarriage, typeJob
                    typeSelectable(ltmpType) = True
                Case typeZip, typeCity, typeApart
                    typeSelectable(ltmpType) = False
                Case typePref
                    typeSelectable(ltmpType) = True

                Case typeTel, typeFax, typeEmail, typeMobileTel
                    typeSelectable(ltmpType) = False
                Case typeMobileEmail
                    typeSelectable(ltmpType) = True
                Case typeQuiz, typePet, typePresent
                    typeSelectable(ltmpType) = True

                Case typeID, typePasswd, typeOtherName, typeComment, typeAddressKana
                    typeSelectable(ltmpType) = False
            End Select
        Next ltmpType

        InitKeyDict()

        ' The main form is created after mblnAuto was set through its backing field rather than
        ' the gblnAuto property, whose setter calls into fMainForm.
        fMainForm = New frmMain
        fMainForm.Show()
        ' Application.Run with no form argument keeps the message loop going after frmMain closes.
        ' The process ends only when something calls Application.Exit or ends the program.
        Application.Run()
    End Sub
#End Region


#Region "Resource loader"
    Public Sub LoadResStrings(ByRef frm As Form)
        On Error Resume Next
        Exit Sub
        If IsNumeric(frm.Tag) Then
            frm.Text = VB6.LoadResString(CType(frm.Tag, Int16))
        End If
        Dim ctl As Control
        Dim font As Object
        Dim typ As String
        Dim typ1 As Int16
        font = frm.Font
        font.Name = VB6.LoadResString(20)
        font.size = CShort(VB6.LoadResString(21))
        For Each ctl In frm.Controls
            ctl.Font = font
            typ = TypeName(ctl)
            Select Case typ
                Case "Label"
                    ctl.Text = VB6.LoadResString(CType(ctl.Tag, Int16))
                Case "Menu"
                    ctl.Text = VB6.LoadResString(CType(ctl.Text, Int16))
                Case "TabStrip"  'タブにはフォントを設定しない
                Case "Toolbar"
                Case "ListView"
                Case Else
                    typ1 = 0
                    typ1 = CType(Val(ctl.Tag), Int16)
                    If typ1 > 0 Then
                        ctl.Text = VB6.LoadResString(typ1)
                    End If
                    typ1 = 0
            End Select
        Next
    End Sub
#End Region

#Region "PrintParents: 親オブジェクトを再帰的に使用する関数"
    Public Function PrintParents(ByVal obj As Object) As Boolean
        On Error GoTo Done
        Do
            obj = obj.parentElement
        Loop
Done:
    End Function
#End Region

#Region "InstrMulti: 複数のキーワードに対するInStr"
    ''' <summary>
    ''' Tries the keys in argument order and returns the 1-based position of the first key that
    ''' occurs in target, or 0 if none does; a key containing commas is split and its parts are
    ''' tried in order. The position belongs to the first matching key, not to the earliest match in
    ''' the text, so InstrMulti("お名前と住所", "住所", "名前") returns 5. An empty key or empty comma part
    ''' matches at 1 whenever target is non-empty.
    ''' </summary>
    Public Function InstrMulti(ByVal target As String, ByVal ParamArray vstrKeys() As String) As Long
        '複数のキーワードのInStrの結果で最初に見つかったものを返す
        '結果が０しかない場合は０を返す
        Dim x As Long
        Dim key As String
        Dim lngPos As Long

        For x = 0 To vstrKeys.GetUpperBound(0)
            key = vstrKeys(CType(x, Int32))
            ' InStr returns a position, which If treats as True when it is nonzero, so any comma
            ' anywhere in the key switches to the split path.
            If InStr(key, ",") Then
                Dim atarr() As String
                Dim z As Integer
                atarr = key.Split(",")
                For z = LBound(atarr) To UBound(atarr)
                    lngPos = InStr(target, atarr(z))
                    If lngPos > 0 Then
                        Return lngPos
                    End If
                Next z
            Else
                lngPos = InStr(target, key)
                If lngPos > 0 Then
                    Return lngPos
                End If
            End If
        Next
        InstrMulti = 0
    End Function
#End Region

#Region "ReplaceMultiToNull: 複数のキーワードに対する置き換え"
    ''' <summary>
    ''' Deletes every occurrence of each key in argument order, with the same comma splitting as
    ''' InstrMulti; matching is ordinal and case-sensitive. Because removals run one after another,
    ''' an earlier key can break up or join text that a later key would have matched. An empty key
    ''' or comma part makes String.Replace throw.
    ''' </summary>
    Public Function ReplaceMultiToNull(ByVal target As String, ByVal ParamArray vstrKeys() As String) As String
        '複数のキーワードの置き換え可能な結果を返す
        Dim x As Long
        Dim key As String
        For x = 0 To vstrKeys.GetUpperBound(0)
            key = vstrKeys(CType(x, Int32))
            If InStr(key, ",") Then
                Dim atarr() As String
                Dim z As Integer
                atarr = key.Split(",")
                For z = LBound(atarr) To UBound(atarr)
                    target = target.Replace(atarr(z), "")
                Next z
            Else
                target = target.Replace(key, "")
            End If

        Next
        Return target
    End Function
#End Region

#Region "MultipleString: 複数の文字列を増やす"
    ''' <summary>
    ''' Builds the comma-separated cross product of two comma lists, with the first list as the
    ''' outer loop. MultipleString("a,b", "1,2") returns "a1,a2,b1,b2", a form that InstrMulti and
    ''' ReplaceMultiToNull accept as one key. An empty argument acts as a single empty part, so
    ''' MultipleString("", "x") returns "x".
    ''' </summary>
    Public Function MultipleString(ByVal vstr1 As String, ByVal vstr2 As String) As String
        Dim x As Long
        Dim y As Integer
        Dim tmpstr As String
        Dim vstr1arr() As String
        Dim vstr2arr() As String

        tmpstr = ""
        vstr1arr = vstr1.Split(CChar(","))
        vstr2arr = vstr2.Split(CChar(","))
        For x = LBound(vstr1arr) To UBound(vstr1arr)
            For y = LBound(vstr2arr) To UBound(vstr2arr)
                If tmpstr = "" Then
                    tmpstr = vstr1arr(x) & vstr2arr(y)
                Else
                    tmpstr = tmpstr & "," & vstr1arr(x) & vstr2arr(y)
                End If
            Next y
        Next x
        MultipleString = tmpstr


    End Function
#End Region

#Region "StatusBarText: ステータスバーに文字列を書き出す"
    Public Property StatusBarText() As String
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
#End Region

#Region "gblnAuto: 自動、手動入力フラグ"
    Private mblnAuto As Boolean
    ''' <summary>
    ''' The setter stores the flag before calling curForm_NoHit on the main form, so that call
    ''' already sees the new value. On Error Resume Next keeps the assignment when fMainForm is
    ''' Nothing or the call fails.
    ''' </summary>
    Public Property gblnAuto() As Boolean
        Get
            gblnAuto = mblnAuto
        End Get
        Set(ByVal Value As Boolean)
            On Error Resume Next
            mblnAuto = Value
            fMainForm.curForm_NoHit()

        End Set
    End Property
#End Region

#Region "RemoveSpaces: 文字列処理(空白消去)"
    ''' <summary>
    ''' Removes ASCII spaces and full-width spaces only; tabs and line breaks remain. The ByRef
    ''' argument itself is not changed.
    ''' </summary>
    Public Function RemoveSpaces(ByRef target As String) As String
        Dim newstr As String
        newstr = Replace(target, " ", "")
        newstr = Replace(newstr, "　", "")
        RemoveSpaces = newstr
    End Function

    ''' <summary>
    ''' Drops half-width and full-width spaces outside angle brackets and keeps them inside, so "a
    ''' b&lt;x y&gt;c d" becomes "ab&lt;x y&gt;cd". The flag turns on at "&lt;" and off at "&gt;",
    ''' with no nesting. An empty target yields Nothing because the result starts unassigned.
    ''' </summary>
    Public Function RemoveOptionSpaces(ByRef target As String) As String
        Dim blnOptionFlag As Boolean = False
        Dim x As Integer
        Dim tmpchar As String
        Dim rtnstring As String
        For x = 1 To Len(target)
            tmpchar = Mid(target, x, 1)
            If tmpchar = "<" Then
                blnOptionFlag = True
            End If
            If tmpchar = ">" Then
                blnOptionFlag = False
            End If
            ' And binds tighter than Or. A character is therefore kept when it is not a space of
            ' either width, or when it lies inside a tag.
            If tmpchar <> " " And tmpchar <> "　" Or blnOptionFlag Then
                rtnstring = rtnstring & tmpchar
            End If
        Next
        RemoveOptionSpaces = rtnstring
    End Function
#End Region

#Region "UserDataIniFileName: ユーザーデータのiniファイル名"

    ''' <summary>
    ''' Nothing until msubInitProfile has run successfully. It points at the per-machine copy, not
    ''' at the template beside the executable.
    ''' </summary>
    Public ReadOnly Property UserDataIniFileName() As String
        Get
            UserDataIniFileName = mstrUserDataIniFileName
        End Get
    End Property
#End Region

#Region "SystemIniFileName: システムのiniファイル名"
    Public ReadOnly Property SystemIniFileName() As String
        Get
            SystemIniFileName = mstrSystemIniFileName
        End Get
    End Property
#End Region

#Region "msubInitProfile: プロファイル初期設定"
    ''' <summary>
    ''' Makes sure two nested folders exist under the common application-data folder and places
    ''' userdata.ini and system.ini there. Each file is copied from the application folder only when
    ''' the target is missing, so existing user data survives restarts. Any failure, such as missing
    ''' write permission, is swallowed and leaves the remaining file-name fields unassigned.
    ''' </summary>
    Private Sub msubInitProfile()
        Try
            Dim strUserDataIniFileName_Template As String
            Dim strSystemIniFileName_Template As String
            strUserDataIniFileName_Template = VB6.GetPath & "\userdata.ini"
            strSystemIniFileName_Template = VB6.GetPath & "\system.ini"
            Dim strAppDataPath As String
            Dim strBelnelixPath As String
            Dim strAibarPath As String
            strAppDataPath = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            strBelnelixPath = strAppDataPath & "\Belnelix"
            If Not System.IO.Directory.Exists(strBelnelixPath) Then
                System.IO.Directory.CreateDirectory(strBelnelixPath)
            End If
            strAibarPath = strBelnelixPath & "\aiBAR"
            If Not System.IO.Directory.Exists(strAibarPath) Then
                System.IO.Directory.CreateDirectory(strAibarPath)
            End If
            Dim strUserDataIniFileName As String
            Dim strSystemIniFileName As String
            strUserDataIniFileName = strAibarPath & "\userdata.ini"
            strSystemIniFileName = strAibarPath & "\system.ini"

            If Not System.IO.File.Exists(strUserDataIniFileName) AndAlso
               System.IO.File.Exists(strUserDataIniFileName_Template) Then
                System.IO.File.Copy(strUserDataIniFileName_Template, strUserDataIniFileName)
                ' File.Copy carries over the template's attributes, so a read-only template would
                ' produce a read-only copy. Resetting the attributes to Normal lets later profile
                ' writes succeed.
                System.IO.File.SetAttributes(strUserDataIniFileName, IO.FileAttributes.Normal)
            End If
            ' Assigned even when no template existed and nothing was copied, so the name can point
            ' at a file that does not exist yet.
            mstrUserDataIniFileName = strUserDataIniFileName
            If Not System.IO.File.Exists(strSystemIniFileName) AndAlso
               System.IO.File.Exists(strSystemIniFileName_Template) Then
                System.IO.File.Copy(strSystemIniFileName_Template, strSystemIniFileName)
                System.IO.File.SetAttributes(strSystemIniFileName, IO.FileAttributes.Normal)
            End If
            mstrSystemIniFileName = strSystemIniFileName
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "GetProfileStr: プロファイル入力関数"
    Public Function GetProfileStr(ByVal profilename As String, ByVal app As String, ByVal key As String, ByVal defval As String) As String
        Dim sVal As String
        Dim lSize As Int16
        Dim X As Int16
        Dim sBuf As New VB6.FixedLengthString(512)
        If IsNothing(app) Then app = ""
        If IsNothing(key) Then key = ""
        ' The section and key are upper-cased and NUL-terminated before the lookup into a
        ' 512-character buffer. A returned length of 0 yields defval, which also happens when the
        ' key exists with an empty value. Otherwise the text is cut to the returned length and
        ' trailing NULs and spaces are trimmed, so " abc  " comes back as " abc".
        app = StrConv(app, VbStrConv.Uppercase)
        key = StrConv(key, VbStrConv.Uppercase)
        '*** Call the API GetPrivateProfileString.
        lSize = winapi.GetPrivateProfileString(app & vbNullChar, key & vbNullChar, "", sBuf.Value, Len(sBuf.Value) - 1, profilename)
        '*** If the return size is 0 then that means no information is there
        '*** in INI file so load the default value.
        If lSize = 0 Then
            GetProfileStr = defval
        Else
            sVal = sBuf.Value
            sVal = Left(sVal, lSize)
            ' Scans from the right and stops at the first character that is neither NUL (0) nor
            ' space (32). A value made only of spaces therefore ends as an empty string, not as
            ' defval.
            Do While sVal <> "" '* Right trim with 0 & 32
                X = CShort(Asc(Right(sVal, 1)))
                If X = 0 Or X = 32 Then
                    sVal = Left(sVal, Len(sVal) - 1)
                Else
                    Exit Do
                End If
            Loop
            GetProfileStr = sVal
        End If
    End Function
#End Region

#Region "WriteProfiletr: プロファイル書き込み関数"
    ''' <summary>
    ''' Passes the arguments straight through, without the upper-casing that GetProfileStr applies.
    ''' Profile key matching is case-insensitive, so GetProfileStr still finds values written here.
    ''' </summary>
    Public Sub WriteProfileStr(ByRef profilename As String, ByRef a As String, ByRef key As String, ByRef val_Renamed As String, ByRef defval As String)
        winapi.WritePrivateProfileString(a, key, val_Renamed, profilename)
    End Sub
#End Region

#Region "GetFullPath: フルパスに変換"
    ''' <summary>
    ''' Only a leading "." is expanded, by replacing that one character with the application folder:
    ''' ".\x.ini" becomes the folder followed by "\x.ini". Any other path, including an absolute
    ''' one, is returned unchanged.
    ''' </summary>
    Public Function GetFullPath(ByVal fn As String) As String
        Dim fns As String
        fns = fn
        If Left(fns, 1) = "." Then
            fns = VB6.GetPath & Mid(fns, 2)
        End If
        GetFullPath = fns
    End Function
#End Region

#Region "InitKeyDict: キーワード辞書"
    ''' <summary>
    ''' Builds the list as one colon-joined string and splits it. The doubled colon after アパート
    ''' leaves an empty string among the KeyDict entries.
    ''' </summary>
    Private Sub InitKeyDict()
        Dim strKeyDic As String
        strKeyDic = "〒:郵便番号:県"
        strKeyDic = strKeyDic & ":ふりがな:フリガナ:カナ"
        strKeyDic = strKeyDic & ":年令:年齢:年代:才:歳:齢"
        strKeyDic = strKeyDic & ":年月日"
        strKeyDic = strKeyDic & ":住所:市郡区:市区:番地:マンション:アパート:"
        strKeyDic = strKeyDic & ":電話:Ｔｅｌ:Tel:連絡先"
        strKeyDic = strKeyDic & ":名:なまえ"
        strKeyDic = strKeyDic & ":メール:ﾒｰﾙ:ｍａｉｌ:mail"
        strKeyDic = strKeyDic & ":男:性別"
        strKeyDic = strKeyDic & ":職"
        KeyDict = Split(strKeyDic, ":")
    End Sub
#End Region

#Region "GetTagName: タグの名前属性値を取得する"
    ''' <summary>
    ''' Prefers the orgnm attribute and falls back to name only when orgnm is absent or empty. Both
    ''' lookups go through GetTagValue's substring search.
    ''' </summary>
    Public Function GetTagName(ByVal vstrTag As String) As String
        Dim strTagName As String
        strTagName = GetTagValue(vstrTag, "orgnm")
        If strTagName = "" Then
            strTagName = GetTagValue(vstrTag, "name")
        End If
        GetTagName = strTagName
    End Function
#End Region

#Region "GetTagValue: タグから属性値を取得する"
    ''' <summary>
    ''' With an empty valtype, returns the element name: the text after an optional "&lt;" up to the
    ''' first space, or up to a trailing "&gt;". So "&lt;INPUT type=text&gt;" gives "INPUT" and
    ''' "&lt;BR&gt;" gives "BR". Otherwise it returns the value of the first "valtype=" found
    ''' anywhere in the tag. That search is case-sensitive and not tied to an attribute boundary, so
    ''' "name" also matches inside "username=". A missing attribute or an unclosed double quote
    ''' gives "".
    ''' </summary>
    Public Function GetTagValue(ByVal tag As String, ByVal valtype As String) As String
        Dim buffer As String
        Dim openidx, closeidx, closeidx2 As Integer
        buffer = ""
        On Error Resume Next
        If IsNothing(tag) Then
            Return ("")
        End If
        If IsNothing(valtype) Then
            valtype = ""
        End If
        '----
        buffer = ""
        If valtype = "" Then
            'タイプが指定されていない場合はタグの開始文字列から
            '最初のスペースまでを取得する（フォームの開始）
            If tag.StartsWith("<") Then
                buffer = Mid(tag, 2)
            Else
                buffer = tag
            End If
            openidx = InStr(buffer, " ")
            If openidx > 0 Then
                buffer = Left(buffer, openidx - 1)
                Return (buffer)
            End If
            If buffer.EndsWith(">") Then
                Return (Left(buffer, buffer.Length() - 1))
            Else
                Return (buffer)
            End If

        Else
            '指定された属性値を取得する
            openidx = InStr(tag, valtype & "=")
            If openidx <= 0 Then
                Return (buffer)
            End If
            ' A double-quoted value runs from after the opening quote to the next quote. For
            ' <INPUT name="ab0tel1" type=text>, "name=" starts at 8, the quote is at 13 and the
            ' closing quote at 21, so Mid(tag, 14, 7) returns ab0tel1. Single quotes are not
            ' treated as quotes and stay in the result.
            If Mid(tag, openidx + Len(valtype) + 1, 1) = """" Then
                closeidx = InStr(openidx + Len(valtype) + 2, tag, """")
                If closeidx <= 0 Then
                    Return (buffer)
                End If
                buffer = Mid(tag, openidx + Len(valtype) + 2, closeidx - openidx - Len(valtype) - 2)
            Else
                ' An unquoted value ends at whichever comes first of the next space or ">",
                ' counted from the attribute start; "type=radio>" gives radio. With neither
                ' present, the value runs to the end of the tag.
                closeidx = InStr(openidx, tag, " ")
                closeidx2 = InStr(openidx, tag, ">")
                If closeidx = 0 And closeidx2 = 0 Then
                    buffer = Mid(tag, openidx + Len(valtype) + 1)
                Else
                    If (closeidx > 0 And closeidx2 > 0 And closeidx < closeidx2) Or _
                    closeidx2 = 0 Then
                        buffer = Mid(tag, openidx + Len(valtype) + 1, closeidx - openidx - Len(valtype) - 1)
                    Else
                        buffer = Mid(tag, openidx + Len(valtype) + 1, closeidx2 - openidx - Len(valtype) - 1)
                    End If
                End If
            End If
            Return (buffer)
        End If
    End Function
#End Region

#Region "CheckKeyword: キーワードチェック関数"
    ''' <summary>
    ''' Lower-cases and trims the label, looks for positive words for keytype, then removes or
    ''' vetoes phrases that would give false hits. A nonzero raw score is normalised at the end: 3
    ''' if blnTmp was set, else 2 if nobasho was set, else 1. blnTmp therefore wins over nobasho,
    ''' and both flags are ignored when the score ends at 0. A keytype with no Case returns 0, and
    ''' the early Return statements in the birth-date branch bypass the normalisation.
    ''' </summary>
    Public Function CheckKeyword(ByVal keytype As Int16, ByVal Text As String) As Int32
        'キーワードが見つかった場合キーワードのタイプを返す
        'タイプには
        '単独の場合は「1」
        '続きの入力を要求する場合は「2」
        'アドレス等を要求する場合は３を返す
        Dim nobasho As Boolean
        Dim agehanbetu As Boolean
        Dim tyoseiteki As Int32
        Dim blnTmp As Boolean
        If IsNothing(Text) Then
            Return (0)
        End If
        If Text = "" Then
            Return (0)
        End If
        ' Lower-casing lets the English keywords match whatever the case of the label; kana and
        ' kanji have no case and are unaffected. Trim matters for exact comparisons such as Text =
        ' "名".
        Text = StrConv(Text, VbStrConv.Lowercase).Trim
        Select Case keytype
            ' The replacements run in order so that variants collapse onto 名前 before the compound
            ' words are searched. "ペットのお名前" becomes "ペットの名前" and then "ペット名前", which matches.
            Case typeOtherName
                '「その他の名前」
                Text = Text.Replace("なまえ", "名前")
                Text = Text.Replace("お名前", "名前")
                Text = Text.Replace("名称", "名前")
                Text = Text.Replace("氏名", "名前")
                Text = Text.Replace("の名前", "名前")
                Text = Text.Replace("に名前", "名前")
                tyoseiteki = InstrMulti(Text, "犬名前", "わんこ名前", "猫名前", "ペット名前", "弁当名", _
                                             "サイト名", "大切な方名前", "国名", "商品名", "母さん名前", "キャラクター名", "ビーチ名")
            ' An example name together with 例 counts directly, and so does a bare 名. Otherwise the
            ' label is first tested as typeOtherName through recursion; any hit there means the
            ' label names something else, so the full-name score becomes 0.
            Case typeFullName
                If InstrMulti(Text, "山田", "太郎", "花子") > 0 AndAlso InStr(Text, "例") > 0 Then
                    '山田とか入っていればいいやー
                    tyoseiteki = 1
                ElseIf Text = "名" Then
                    tyoseiteki = 1
                Else
                    tyoseiteki = CheckKeyword(typeOtherName, Text)
                    If tyoseiteki > 0 Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = InstrMulti(Text, "氏名", "名前", "名字", "姓", "漢字", "name", "名：", "名（", "名:", "名(")
                    End If
                End If
                ' A name label that also asks for a reading or romaji belongs to typeNameKana, so
                ' any such word vetoes it. Instruction phrases such as 半角カナ are removed first, so
                ' "氏名（半角カナ不可）" still scores 1.
                If tyoseiteki > 0 Then
                    'かながきでないと駄目
                    Text = Replace(Text, "半角カナ", "")
                    Text = Replace(Text, "半角カタカナ", "")
                    Text = Replace(Text, "カタカナは全角", "")
                    tyoseiteki = InstrMulti(Text, "ひらがな", "ひら仮名", "カタカナ", "かな", "カナ", _
                                                 "ローマ字", "英字", "読み", "よみ", "アルファベット")
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If
            ' A reading word such as ふりがな sets nobasho and gives 2. A generic 名前 or name word
            ' gives 1 unless it names a pet or a site. Whichever path scored, 漢字 then cancels the
            ' result.
            Case typeNameKana
                '「氏名カナ」
                If InstrMulti(Text, "やまだ", "ヤマダ", "たろう", "タロウ", "はなこ", "ハナコ") > 0 AndAlso InStr(Text, "例") > 0 Then
                    '山田とか入っていればいいやー
                    tyoseiteki = 1
                Else
                    tyoseiteki = InstrMulti(Text, "ふりがな", "ひら仮名", "フリガナ", "よみがな", "かな", "ﾌﾘｶﾞﾅ")
                End If
                If tyoseiteki > 0 Then
                    '氏名を要求する
                    nobasho = True
                Else
                    'ドメインは条件から除外
                    Text = Text.Replace("ドメイン", "")
                    Text = Text.Replace("なまえ", "名前")
                    tyoseiteki = InstrMulti(Text, "名前")
                    If tyoseiteki Then
                        '犬の名前は条件から除外
                        tyoseiteki = InstrMulti(Text, "犬の名前", "わんこの名前", "猫の名前", "ペットの名前", "弁当の名前", "サイトの名前")
                        If tyoseiteki Then
                            tyoseiteki = 0
                        Else
                            tyoseiteki = 1
                        End If
                    ElseIf Text = "名" Then
                        tyoseiteki = 1
                    ElseIf InstrMulti(Text, "読み") > 0 AndAlso InstrMulti(Text.Replace("読み込み", ""), "読み") > 0 Then
                        tyoseiteki = 1
                    Else
                        tyoseiteki = InstrMulti(Text, "氏名", "名字", "姓", "ひらがな", "ひら仮名", "name", _
                                        "カナ表記", "よみ", "ローマ字", "英字", "アルファベット", "セイ", "メイ", _
                                        "名：", "名（", "名:", "名(")
                    End If
                End If
                If tyoseiteki > 0 Then
                    '漢字は条件から除外
                    tyoseiteki = InstrMulti(Text, "漢字")
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If
            ' Direct date words give 2, unless the label is a dog's birthday or an age
            ' calculation, which return 0 at once. Without those words, a label containing 年, 月
            ' and 日 together with 例 or 場合 returns 1 immediately. Failing that, a standalone 月 or 日
            ' (checked by mblnCheckMonthDay) or an era word such as 西暦 gives 1.
            Case typeBirthDate
                tyoseiteki = InstrMulti(Text, "年月日", "生年", "誕生日")
                If tyoseiteki > 0 Then
                    '年月日でも犬だと条件から除外
                    If InstrMulti(Text, "犬の誕生日") > 0 Then
                        Return 0
                    End If
                    '年令の計算なら条件から除外
                    If InstrMulti(Text, "年齢") > 0 Then
                        If InstrMulti(Text, "計算") > 0 Then
                            Return 0
                        End If
                    End If
                End If
                '日付を要求する
                If tyoseiteki > 0 Then
                    nobasho = True
                Else
                    If InStr(Text, "年") > 0 AndAlso InStr(Text, "月") > 0 AndAlso InStr(Text, "日") > 0 Then
                        If InstrMulti(Text, "例", "場合") > 0 Then
                            Return 1
                        End If
                    End If
                    '月か日だけでもＯＫにする
                    agehanbetu = (mblnCheckMonthDay(Text, "月") Or mblnCheckMonthDay(Text, "日"))
                    ' When a standalone 月 or 日 was found, common calendar words such as 毎日, 曜日 or
                    ' 来月 cancel it. When neither was found, only 西暦 or 昭和 can still score.
                    If agehanbetu = False Then
                        tyoseiteki = InstrMulti(Text, "西暦", "昭和")
                    Else
                        '月や日、毎日は条件から除外
                        tyoseiteki = InstrMulti(Text, "毎日", "ヶ月", "ケ月", "先月", "今月", "来月", "平日", "祝日", "曜日", "何日", "正月", "松月", "満月", "半月", "休日")
                        If tyoseiteki Then
                            tyoseiteki = 0
                        Else
                            tyoseiteki = 1
                        End If
                    End If
                End If
            ' 性別 alone gives 2. When 年 also appears, nobasho stays False and the result is 1.
            ' Without 性別, 男 or 女 anywhere gives 1.
            Case typeSex
                tyoseiteki = InstrMulti(Text, "性別")
                If tyoseiteki > 0 Then
                    '年＝性別か年齢なのか不明→性別とする
                    If InstrMulti(Text, "年") <= 0 Then
                        '性別は男女両方とも引っかかってくる
                        nobasho = True
                    End If
                Else
                    tyoseiteki = InstrMulti(Text, "男", "女")
                End If
            ' 〒 or 郵便番号 gives 2, except that a label containing 要郵便番号 gives 1.
            Case typeZip
                tyoseiteki = InstrMulti(Text, "〒", "郵便番号")
                If tyoseiteki > 0 Then
                    If InstrMulti(Text, "要郵便番号") <= 0 Then
                        'ZIPアドレス１を要求する
                        nobasho = True
                    End If
                End If
            ' 都道府県以下 is removed because it contains 府県, and 関東近郊 is removed because the 北海道 test
            ' looks for 関東. Any label containing 北海道 scores 1 through one branch or the other,
            ' whatever else it contains.
            Case typePref
                Text = Text.Replace("都道府県以下", "")
                Text = Text.Replace("関東近郊", "")
                tyoseiteki = InstrMulti(Text, "府県", "県名", "都道府県名のみ", "都道府県のみ")
                If InStr(Text, "北海道") > 0 AndAlso (InStr(Text, "東京") > 0 Or InStr(Text, "関東") > 0 Or InStr(Text, "地域") > 0) Then
                    tyoseiteki = 1
                ElseIf InStr(Text, "北海道") > 0 Then
                    tyoseiteki = 1
                End If
            ' 市場 is removed because it contains 市, which the address word list matches. A label
            ' containing 要郵便番号 sets blnTmp and ends as 3, and address words end as 1. In both
            ' cases 市外局, 区別 (which contains 区) or prefecture-only phrases cancel the score.
            Case typeCity
                Text = Text.Replace("市場", "")
                tyoseiteki = InstrMulti(Text, "要郵便番号")
                If tyoseiteki > 0 Then
                    '郵便番号１を要求する
                    blnTmp = True
                Else
                    tyoseiteki = InstrMulti(Text, "住所", "市郡区", "都道府県以下", "市", "区", "町", "住まい", "番地", "届先", "届け先", "配送先")
                End If
                If tyoseiteki > 0 Then
                    '市外局番は条件から除外
                    tyoseiteki = InstrMulti(Text, "市外局", "区別", "都道府県名のみ", "都道府県のみ")
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If
            ' Building words give 2, and the broader 建物 or 建造物 give 1.
            Case typeApart
                tyoseiteki = InstrMulti(Text, "マンション", "アパート", "ビル名", "ｱﾊﾟｰﾄ", "ﾏﾝｼｮﾝ", "ﾋﾞﾙ名")
                If tyoseiteki > 0 Then
                    '建物などを要求する
                    nobasho = True
                Else
                    tyoseiteki = InstrMulti(Text, "建物", "建造物")
                End If
            ' Both 住所 and a furigana word are required. The score is the position of the furigana
            ' word, which is normalised to 1.
            Case typeAddressKana
                tyoseiteki = InstrMulti(Text, "住所")
                If tyoseiteki > 0 Then
                    tyoseiteki = InstrMulti(Text, "フリガナ", "ﾌﾘｶﾞﾅ", "ふりがな")
                End If
            ' A MOBILE_OK_WORDS_C hit scores directly. Otherwise the 携帯電話 phrases are removed
            ' before the TEL_WORDS_C search so they cannot contribute a match. TEL_WORDS_C, 市外局番
            ' or a space followed by "03-" then gives 2, and 連絡先 alone gives 1. Any MAIL_WORDS_C
            ' word cancels the score afterwards.
            Case typeTel
                If InstrMulti(Text, Dic.MOBILE_OK_WORDS_C) > 0 Then
                    tyoseiteki = 1
                Else
                    Text = Text.Replace("携帯電話番号", "")
                    Text = Text.Replace("携帯電話", "")
                    tyoseiteki = InstrMulti(Text, Dic.TEL_WORDS_C, "市外局番", " 03-")
                    If tyoseiteki > 0 Then
                        'TEL１を要求する
                        nobasho = True
                    Else
                        tyoseiteki = InstrMulti(Text, "連絡先")

                    End If
                End If
                If tyoseiteki > 0 Then
                    'メールは条件から除外
                    tyoseiteki = InstrMulti(Text, Dic.MAIL_WORDS_C)
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If
            ' The strap phrases are removed before the MOBILE_WORDS_C search so they cannot
            ' contribute a match. A sample number pattern or a MOBILE_WORDS_C word gives 2, and
            ' 連絡先 gives 1. Mail or address words then cancel the score.
            Case typeMobileTel
                Text = ReplaceMultiToNull(Text, "携帯ストラップ", "携帯ｽﾄﾗｯﾌﾟ")

                tyoseiteki = InstrMulti(Text, "090(080)-xxxx-", "090-", Dic.MOBILE_WORDS_C)
                If tyoseiteki > 0 Then
                    'TEL１を要求する
                    nobasho = True
                Else
                    tyoseiteki = InstrMulti(Text, "連絡先")
                End If
                If tyoseiteki > 0 Then
                    'メールは条件から除外
                    tyoseiteki = InstrMulti(Text, Dic.MAIL_WORDS_C, _
                                                Dic.ADDRESS_WORDS_C)
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If
            Case typeFax
                tyoseiteki = InstrMulti(Text, "fax", "ｆａｘ")
                If tyoseiteki Then
                    tyoseiteki = tyoseiteki
                End If
            ' First removes phrases that are not about the address field. A MAIL_WORDS_C word or
            ' an at sign then gives 3 if ADDRESS_WORDS_C also matches, and 2 otherwise. 連絡先 or a
            ' CONFIRM_WORDS_C word gives 1, and a TEL_WORDS_C word cancels any of these.
            Case typeEmail
                Text = ReplaceMultiToNull(Text, "携帯電話番号", "本人確認", "国際メールサービス", Dic.MAIL_MAGAZINE_WORDS_C)
                ' Unlike the typeMobileEmail branch, MOBILE_MAIL_WORDS_C phrases are removed here,
                ' so they cannot supply the mail match for a general email field.
                Text = ReplaceMultiToNull(Text, Dic.MOBILE_MAIL_WORDS_C)

                tyoseiteki = InstrMulti(Text, Dic.MAIL_WORDS_C, "＠", "@")

                If tyoseiteki > 0 Then
                    If InstrMulti(Text, Dic.ADDRESS_WORDS_C) > 0 Then
                        blnTmp = True
                    Else
                        nobasho = True
                    End If
                Else
                    tyoseiteki = InstrMulti(Text, "連絡先", Dic.CONFIRM_WORDS_C)

                End If
                If tyoseiteki > 0 Then
                    'TEL１は条件から除外
                    tyoseiteki = InstrMulti(Text, Dic.TEL_WORDS_C)
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If

                If tyoseiteki > 0 Then
                    tyoseiteki = tyoseiteki + 1
                End If
            Case typeMobileEmail
                Text = ReplaceMultiToNull(Text, "携帯ストラップ", "携帯ｽﾄﾗｯﾌﾟ", "携帯電話番号", "本人確認", "国際メールサービス", Dic.MAIL_MAGAZINE_WORDS_C)

                tyoseiteki = InstrMulti(Text, Dic.MAIL_WORDS_C, "＠", "@")

                If tyoseiteki > 0 Then
                    If InstrMulti(Text, Dic.ADDRESS_WORDS_C) > 0 Then
                        blnTmp = True
                    Else
                        nobasho = True
                    End If
                Else
                    tyoseiteki = InstrMulti(Text, "連絡先", Dic.CONFIRM_WORDS_C)

                End If
                If tyoseiteki > 0 Then
                    'TEL１は条件から除外
                    tyoseiteki = InstrMulti(Text, Dic.TEL_WORDS_C)
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If
                '携帯電話の場合は加点する
                If tyoseiteki = 0 AndAlso _
                   InstrMulti(Text, Dic.MOBILE_WORDS_C, "docomo.ne.jp") > 0 Then
                    ' This bonus runs after the TEL veto, while blnTmp and nobasho keep whatever
                    ' the mail search set. Take a label whose mail and address words were vetoed
                    ' by a phone word but which mentions a mobile word: it ends as 3.
                    tyoseiteki = 1
                End If

            ' Scores on a 年令, 年齢 or 年代 hit, or on an age-like string (a digit with 才, 歳 or 代, as
            ' IsAgeString checks). 歳 is then folded into 才, so one pair of phrases excludes both
            ' "20歳以上" and "20才以下" style range labels.
            Case typeAge
                'タグ内タグ（名前）に「年齢」が入っていた場合は年齢とする
                tyoseiteki = InstrMulti(Text, "年令", "年齢", "年代")
                If tyoseiteki = 0 And IsAgeString(Text) Then
                    tyoseiteki = 1
                End If
                Text = Text.Replace("歳", "才")
                If tyoseiteki > 0 Then
                    '明らかにほかの意味の場合は排除
                    If InstrMulti(Text, "才以下", "才以上") > 0 Then
                        tyoseiteki = 0
                    End If
                End If
            Case typeHandleName
                'ハンドル
                tyoseiteki = InstrMulti(Text, "ハンドル", "ニックネーム", "ﾊﾝﾄﾞﾙ", "ﾆｯｸﾈｰﾑ", "ペンネーム", "ﾍﾟﾝﾈｰﾑ")


            Case typeMarriage
                'キーワードが結婚記念日を含んでいればその時点で放棄する
                tyoseiteki = InstrMulti(Text, "結婚記念日")
                If tyoseiteki <= 0 Then
                    tyoseiteki = InstrMulti(Text, "結婚")
                Else
                    '結婚記念日なら選択しない
                    tyoseiteki = 0
                End If
                ' This fallback runs whenever the score is still 0, including after the 結婚記念日
                ' veto. A label with both 結婚記念日 and 既婚 therefore still scores.
                If tyoseiteki = 0 Then
                    tyoseiteki = InstrMulti(Text, "既婚", "未婚", "配偶者", "婚姻")
                End If
            Case typeID
                ' The domain string is removed because it contains "id". Any other text containing
                ' id, such as "valid", still matches.
                Text = ReplaceMultiToNull(Text, "ido.ne.jp")
                tyoseiteki = InstrMulti(Text, "id", "ｉｄ")

            Case typePasswd
                tyoseiteki = InstrMulti(Text, "パスワード", "ﾊﾟｽﾜｰﾄﾞ", "パスワ－ド", "ﾊﾟｽﾜ-ﾄﾞ", "pass word", "password")

            Case typeComment
                tyoseiteki = InstrMulti(Text, "一言", "感想", "備考", "意見", "要望", "規約", "コメント", "どう思", "意気込み", "問い合", "質問", "ひとこと")
                ' Any label with both 自由 and 書 scores 1, even when none of the listed words
                ' occurs.
                If InStr(Text, "自由") > 0 AndAlso InStr(Text, "書") > 0 Then
                    tyoseiteki = 1
                End If
            Case typePet
                tyoseiteki = InstrMulti(Text, "犬", "猫", "ペット", "わんこ")
            Case typeJob
                ' 職場 and 就職 are removed because they contain 職, which the search below matches.
                Text = ReplaceMultiToNull(Text, "職場", "就職")
                tyoseiteki = InstrMulti(Text, "仕事", "会社員", "主婦", "職")
                tyoseiteki = tyoseiteki

            Case typeQuiz
                tyoseiteki = InstrMulti(Text, "クイズ")
        End Select
        If tyoseiteki > 0 Then
            If blnTmp Then
                tyoseiteki = 3
            Else

                If nobasho Then
                    tyoseiteki = 2
                Else
                    tyoseiteki = 1
                End If
            End If
        End If
        CheckKeyword = tyoseiteki

    End Function
#End Region

#Region "CheckAntiKeyword: アンチキーワードをチェックする"
    ''' <summary>
    ''' Returns a positive value when the label rules keytype out, and 0 otherwise. Text is ByRef
    ''' and is lower-cased and rewritten in place, so the caller's string changes. Unlike
    ''' CheckKeyword it does not trim. For every type except typeQuiz, a quiz label that also has an
    ''' answer or hint word is rejected before the per-type checks.
    ''' </summary>
    Public Function CheckAntiKeyword(ByVal keytype As Int16, ByRef Text As String) As Int32
        'アンチキーワードが見つかった場合は正の値を返す
        Dim tyoseiteki As Int32
        If IsNothing(Text) Then
            Return (0)
        End If
        If Text = "" Then
            Return (0)
        End If
        Text = StrConv(Text, VbStrConv.Lowercase)
        If keytype <> typeQuiz Then
            'クイズの場合は既存の処理で飛ばしてる
            tyoseiteki = InstrMulti(Text, "クイズ")
            If tyoseiteki > 0 Then
                tyoseiteki = InstrMulti(Text, "答", "ヒント", "ﾋﾝﾄ", "当てはまる", "入力")
                If tyoseiteki > 0 Then
                    Return (tyoseiteki)
                End If
            End If
        End If
        Select Case keytype
            ' Romaji, pet-name and similar words reject the label unless it says the name cannot
            ' be written in kana. Otherwise, when 漢字 is present, only handle, vehicle, company,
            ' department or login words reject it. Without 漢字, reading words such as ふりがな reject
            ' it as well.
            Case typeFullName
                Text = Replace(Text, "半角カナ", "")
                Text = Replace(Text, "半角カタカナ", "")
                Text = Replace(Text, "カタカナは全角", "")
                Text = Replace(Text, "ひらがな・カタカナは「全角」", "")
                Text = Text.Replace("なまえ", "名前")
                Text = Text.Replace("お名前", "名前")
                Text = Text.Replace("の名前", "名前")
                tyoseiteki = InstrMulti(Text, "ローマ字", "英字", "アルファベット", "犬名前", "サイト名", "わんこ名前", "弁当名前", "大切な方名前", "国名", "おいしいヨーグルト")
                If tyoseiteki Then
                    If InstrMulti(Text, "かなで表記できない") Then
                        tyoseiteki = 0
                    End If
                Else
                    If InstrMulti(Text, "漢字") > 0 Then
                        tyoseiteki = InstrMulti(Text, "ハンドル", "ニックネーム", "ペンネーム", "車", _
                         "法人", "部署", "社名", _
                         "ログインid" _
                        )

                    Else
                        tyoseiteki = InstrMulti(Text, _
                         "ふりがな", "フリガナ", "ひらがな", "カタカナ", _
                         "ハンドル", "ニックネーム", "ペンネーム", "車", _
                         "法人", "部署", "社名", _
                         "ログインid" _
                        )
                    End If
                End If

            ' Any of these words rejects a kana-name label: 漢字, address-reading phrases, handle,
            ' vehicle, company, department, password, login and pet-name words.
            Case typeNameKana
                Text = Text.Replace("なまえ", "名前")
                Text = Text.Replace("お名前", "名前")
                Text = Text.Replace("の名前", "名前")
                tyoseiteki = InstrMulti(Text, "漢字", "住所ふりがな", "住所フリガナ", "ハンドル", "ニックネーム", "ペンネーム", "車", "法人", "部署", "パスワード", "社名", "ログインid", "犬名前", "サイト名", "わんこ名前", "弁当名前", "大切な方名前", "国名", "おいしいヨーグルト")
            ' 都道府県名 is folded into 都道府県 first. Address words reject a prefecture field unless the
            ' label also mentions 都道府県. City-level, delivery-address or 備考 words are added on top,
            ' so "市区町村" alone rejects it while "住所（都道府県）" does not.
            Case typePref
                Text = Text.Replace("都道府県名", "都道府県")
                tyoseiteki = InstrMulti(Text, "住所", "住まい")
                If tyoseiteki > 0 Then
                    'アンチキーワードが一つでも引っかかればアウト
                    If InstrMulti(Text, "都道府県のみ", "都道府県だけ", "都道府県") > 0 Then
                        tyoseiteki = 0
                    End If
                End If
                If tyoseiteki > 0 Then
                    If InStr(Text, "住まいの都道府県") > 0 Then
                        tyoseiteki = 0
                    End If
                End If
                tyoseiteki = tyoseiteki + InstrMulti(Text, "住所ふりがな", "住所フリガナ", "市郡区", "市", "区", "町", "番地", "配送先", "備考")
            ' For zip, city and building fields, these words mark the label as not asking for the
            ' user's own address: phone, mail, page, workplace, travel, estimate, prefecture-only,
            ' delivery, family and 備考.
            Case typeZip, typeCity, typeApart
                tyoseiteki = InstrMulti(Text, "住所ふりがな", "住所フリガナ", Dic.TEL_WORDS_C, _
                                              Dic.MAIL_WORDS_C, _
                                              Dic.PAGE_WORDS_C, _
                                              "勤め", "勤務", "市外局", _
                                              "旅行", "行きたい", "住みたい", "サイト", "見積", "都道府県のみ", "都道府県だけ", "都道府県名のみ", "都道府県名だけ", "配送先", "家族", "備考")

            Case typeAddressKana
                tyoseiteki = InstrMulti(Text, Dic.TEL_WORDS_C, Dic.MAIL_WORDS_C, Dic.PAGE_WORDS_C, _
                                               "勤め", "勤務", "市外局", _
                                               "旅行", "行きたい", "住みたい", "サイト", "見積", "都道府県のみ", "都道府県だけ", "都道府県名のみ", "都道府県名だけ", "配送先", "家族", "備考" _
                        )
            ' Age, blood-type, pet and event-date words reject a birth-date part unless 生年 also
            ' appears; so do words such as 日本 that merely contain 日. When none of those is
            ' present, 年代 or 未婚 reject it.
            Case typeBirthDate, typeBirthYear, typeBirthMonth, typeBirthDay
                tyoseiteki = InstrMulti(Text, "年令", "年齢", "血液", "日清", "日進", "日新", "日本", "ワンちゃん", "犬", "猫", "ペット", _
                                               "開催期日")
                If tyoseiteki > 0 Then
                    '生年なら除外しない
                    tyoseiteki = InstrMulti(Text, "生年")
                    If tyoseiteki > 0 Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                Else
                    tyoseiteki = InstrMulti(Text, "年代", "未婚")
                End If
            Case typeAge
                tyoseiteki = InstrMulti(Text, "年月日", "生年", "西暦", "昭和", "子", "車", "月", "結婚記念日")
            Case typeTel
                ' Mobile-OK phrases are removed before the veto search so their mobile words
                ' cannot reject the landline field. A label that mentions 自宅電話 together with an
                ' "or" word and a mobile word is accepted again.
                Text = ReplaceMultiToNull(Text, Dic.MOBILE_OK_WORDS_C)
                tyoseiteki = InstrMulti(Text, Dic.MAIL_WORDS_C, "勤務", "携帯電話は不可", "携帯電話番号", "配送先", Dic.MOBILE_WORDS_C)
                If InStr(Text, "自宅電話") > 0 Then
                    If InstrMulti(Text, "または", "又は", "でもok", "でもよい") > 0 AndAlso InstrMulti(Text, Dic.MOBILE_WORDS_C) > 0 Then
                        tyoseiteki = 0
                    End If
                End If
            Case typeMobileTel
                tyoseiteki = InstrMulti(Text, Dic.MAIL_WORDS_C, "勤務", "配送先", "自宅電話", "市外局番", " 03-")
            ' A mobile word alone rejects a PC email field. The label is still accepted in three
            ' cases: it only notes mobile restrictions the user understands, it offers PC or
            ' mobile with または, or it says mobile addresses are refused (不可, できません and so on, with
            ' 出来 folded to でき). Without a mobile word, phone, password, work and magazine-ID words
            ' reject it.
            Case typeEmail
                tyoseiteki = InstrMulti(Text, Dic.MOBILE_WORDS_C)
                If tyoseiteki > 0 Then
                    If InstrMulti(Text, "制約", "制限") > 0 Then
                        If InstrMulti(Text, "理解") > 0 Then
                            Return 0
                        End If
                    End If
                End If

                If tyoseiteki > 0 Then
                    '携帯電話合わせかどうか調べる
                    If InstrMulti(Text, Dic.PC_WORDS_C) > 0 Then
                        If InstrMulti(Text, "または", "又は") > 0 Then
                            Return 0
                        End If
                    End If
                    Text = Text.Replace("出来", "でき")
                    tyoseiteki = InstrMulti(Text, "不可", "できません", "できない", "遠慮", "だめ", "対応していません", "たいおうしていない", "おりません", "入力しない", "記入しない", _
                                                  "ご利用になれません", "いただけません", "されない", _
                                                  "されません", "携帯電話以外")
                    If tyoseiteki > 0 Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If

                Else
                    tyoseiteki = InstrMulti(Text, Dic.TEL_WORDS_C, Dic.PASSWD_WORDS_C, "勤務", "magazine id", "magazineid", "プリメール")
                End If

            ' The reverse of typeEmail: a mobile word together with a refusal phrase rejects the
            ' mobile-email field, and without a mobile word a phone word does. PC, password, work
            ' and magazine-ID words then add to the score in every case.
            Case typeMobileEmail
                If InstrMulti(Text, Dic.MOBILE_WORDS_C) > 0 Then
                    Text = Text.Replace("出来", "でき")
                    tyoseiteki = InstrMulti(Text, "不可", "できません", "できない", "遠慮", "だめ", "対応していません", "たいおうしていない", "おりません", "入力しない", "記入しない", _
                                                  "ご利用になれません", "いただけません", "されない", "されません", "携帯電話以外")
                Else
                    tyoseiteki = InstrMulti(Text, Dic.TEL_WORDS_C)
                End If
                tyoseiteki = tyoseiteki + InstrMulti(Text, _
                                                      Dic.PC_WORDS_C, Dic.PASSWD_WORDS_C, "勤務", "magazine id", "magazineid", "プリメール")
            Case typeMarriage
                tyoseiteki = InstrMulti(Text, "結婚記念日", "結婚年月日")

            Case typeSex
                ' This instruction sentence is removed because it contains 名前, which the list
                ' below treats as grounds to reject a sex field.
                Text = ReplaceMultiToNull(Text, "下記の項目をチェックし、ご住所、名前をご記入ください")
                tyoseiteki = InstrMulti(Text, "名前", "氏名", "なまえ", "名字", "姓", "漢字", "name", _
                                          "ふりがな", "フリガナ", "よみがな", "ひらがな", "ローマ字", "英字", "読み", _
                                          "カナ表記", "よみ", "アルファベット", "年齢／性別", "女性の若手", "男性の若手")
                tyoseiteki = tyoseiteki
        End Select
        Return (tyoseiteki)
    End Function
#End Region

#Region "項目名をチェックする"
    ''' <summary>
    ''' Scores the field's name attribute rather than its label, after lower-casing and removing all
    ''' spaces. Text is ByRef, so the caller sees these changes and any later removals. Most
    ''' branches return exactly 0 or 1, but several return a raw InstrMulti position, and
    ''' typeBirthDate returns a sum of positions, so only zero versus positive is meaningful.
    ''' </summary>
    Public Function CheckName(ByVal keytype As Int16, ByRef Text As String) As Int32
        Dim tyoseiteki As Int32
        Dim buffer As String
        If IsNothing(Text) Then
            Return (0)
        End If
        Text = StrConv(Text, VbStrConv.Lowercase)
        Text = RemoveSpaces(Text)
        If Text = "" Then
            Return (0)
        End If
        Select Case keytype
            ' Handle-style names return 0, and the exact names 姓 and 名 return 1. Otherwise a name
            ' word returns 1 unless a reading or handle word also occurs, so "lastname" gives 1
            ' and "name_kana" gives 0.
            Case typeFullName
                buffer = Text
                tyoseiteki = InstrMulti(buffer, "handle", "nick", "ハンドル", "ニックネーム", "ペンネーム", _
                                                 "penname", "sitename")
                If tyoseiteki > 0 Then
                    Return (0)
                ElseIf Text = "姓" Or Text = "名" Then
                    Return (1)
                End If
                buffer = Text
                tyoseiteki = InstrMulti(buffer, "firstname", "mei", "lastname", _
                                                 "familyname", "sei", "氏名", "名前", "name", "namae", "kanji", "fname", "lname", "姓名")
                If tyoseiteki > 0 Then
                    buffer = Text
                    tyoseiteki = InstrMulti(buffer, "ふりがな", "フリガナ", "かな", "カナ", "kana", "yomi", _
                                                   "furi", "huri", "handle", "nick", "読み")
                    If tyoseiteki Then
                        Return (0)
                    End If
                    Return (1)
                End If

            ' The reading list includes the plain word name, so an attribute such as "name" scores
            ' here too. Kanji, address or handle words then return 0, so "namekanji" gives 0.
            Case typeNameKana
                '「氏名カナ」
                buffer = Text
                tyoseiteki = InstrMulti(buffer, _
                                              "handle", "nick", "ハンドル", "ニックネーム", "ペンネーム", _
                                              "penname", "sitename")
                If tyoseiteki > 0 Then
                    Return (0)
                Else
                    tyoseiteki = InstrMulti(buffer, _
                             "ふりがな", "フリガナ", "カナ", "kana", "yomi", _
                             "furi", "huri", "name", "読み", "よみ")
                    If tyoseiteki > 0 Then
                        tyoseiteki = InstrMulti(buffer, "漢字", "kanji", "住所", "handle", "nick")
                        If tyoseiteki Then
                            Return (0)
                        End If
                        Return (1)
                    End If
                End If
            ' Strips words that contain 日 or 年 but are not birth parts, then adds the positions of
            ' a birth word, a day word, a month word and a year word. "birthday" gives 1 + 6 = 7,
            ' and any positive total counts.
            Case typeBirthDate
                Text = ReplaceMultiToNull(Text, "日頃", "年頃", "年令", "年齢", "年代", "holiday")
                tyoseiteki = InstrMulti(Text, "birth", "tanjo", "umare")
                tyoseiteki = tyoseiteki + InstrMulti(Text, "日", "day", "birth_d", "birthdd", "b_dd")
                tyoseiteki = tyoseiteki + InstrMulti(Text, "月", "month", "birth_m", "birthm", "b_mm")
                tyoseiteki = tyoseiteki + InstrMulti(Text, "年", "year", "yy", "birth_y", "birthy", "nen")
            Case typeBirthDay
                ' holiday is removed because it contains day.
                Text = ReplaceMultiToNull(Text, "日頃", "holiday")
                tyoseiteki = InstrMulti(Text, "日", "day", "birth_d", "birthdd", "userdd")
            Case typeBirthMonth
                tyoseiteki = InstrMulti(Text, "月", "month", "birth_m", "birthm", "usermm")
            Case typeBirthYear
                Text = ReplaceMultiToNull(Text, "年頃", "年令", "年齢", "年代")
                tyoseiteki = InstrMulti(Text, "年", "year", "yy", "birth_y", "birthy")
            ' AGE_SPECIAL_C is "age", which also occurs inside marriage, message, homepage and
            ' page, so those words veto the hit. year, month and day veto it as birth-date parts.
            Case typeAge
                tyoseiteki = InstrMulti(Text, "年令", "年齢", "年代", AGE_SPECIAL_C, "nenrei", "old")
                If tyoseiteki > 0 Then
                    tyoseiteki = InstrMulti(Text, "marriage", "message", "homepage", _
                                                   "year", "month", "day", "page")
                    If tyoseiteki Then
                        Return (0)
                    End If
                    Return (1)
                End If

            Case typeSex
                tyoseiteki = InstrMulti(Text, "性", "sex", "sei")
            ' Postal words score directly. Failing those, an address or apartment word gives 1
            ' unless the name also contains mail, so "address1" gives 1 and "mailaddress" gives 0.
            Case typeZip
                tyoseiteki = InstrMulti(Text, "〒", "郵便", "yubin", "yuubin", "zip", _
                                                "jip", "post")
                If tyoseiteki = 0 Then
                    tyoseiteki = InstrMulti(Text, "address", "add", "adr", "マンション", "アパート", "apart", "mansion")
                    If tyoseiteki Then
                        If InstrMulti(Text, "mail") <= 0 Then
                            Return (1)
                        Else
                            Return (0)
                        End If
                    End If
                End If
            Case typePref
                tyoseiteki = InstrMulti(Text, "県", PREF_SPECIAL_C, "todofuken")
            Case typeCity, typeApart
                ' The two exact names are delivery-address fields and are excluded outright;
                ' spaces were already removed, so the comparison holds even if the attribute had
                ' them. Japanese address words give 1 unless a reading word also appears. The
                ' English address, add and adr give 1 unless mail or page appears.
                If Text = "住所1配送先" OrElse _
                   Text = "住所2配送先" Then
                    Return (0)
                End If
                tyoseiteki = InstrMulti(Text, "住所", "市郡区", "市区", "住まい", Dic.JUUSHO_NAME_WORDS_C, "city", "where")
                If tyoseiteki = 0 Then
                    tyoseiteki = InstrMulti(Text, "address", "add", "adr")

                    If tyoseiteki Then
                        If InstrMulti(Text, "mail", "page") <= 0 Then
                            tyoseiteki = 1
                        Else
                            tyoseiteki = 0
                        End If
                    End If
                Else
                    tyoseiteki = InstrMulti(Text, _
                                                  "ふりがな", "フリガナ", "カナ", "kana", "yomi", _
                                                  "furi", "huri")
                    If tyoseiteki Then
                        tyoseiteki = 0
                    Else
                        tyoseiteki = 1
                    End If
                End If
                ' For typeApart only, building words are the last fallback when the address tests
                ' gave 0.
                If tyoseiteki = 0 And keytype = typeApart Then
                    tyoseiteki = InstrMulti(Text, "マンション", "アパート", "apart", "mansion", "build")
                End If

            ' Uses the same address tests as the city branch, except for Japanese address words. A
            ' Japanese address word leads to the raw position of a reading word, so it scores only
            ' when a reading word is also present. An English address name still returns 1.
            Case typeAddressKana
                If Text = "住所1配送先" OrElse _
                   Text = "住所2配送先" Then
                    Return (0)
                End If
                tyoseiteki = InstrMulti(Text, "住所", "市郡区", "市区", "住まい", Dic.JUUSHO_NAME_WORDS_C, "city", "where")
                If tyoseiteki = 0 Then
                    tyoseiteki = InstrMulti(Text, "address", "add", "adr")
                    If tyoseiteki Then
                        If InstrMulti(Text, "mail", "page") <= 0 Then
                            Return (1)
                        Else
                            Return (0)
                        End If
                    End If
                Else
                    tyoseiteki = InstrMulti(Text, _
                                                  "ふりがな", "フリガナ", "カナ", "kana", "yomi", _
                                                  "furi", "huri")
                End If
            Case typeTel
                tyoseiteki = InstrMulti(Text, "電話", "連絡先", "tel", "phone", "ｔｅｌ")
            Case typeMobileTel
                tyoseiteki = InstrMulti(Text, Dic.MOBILE_WORDS_C, "keitai", "連絡先", "tel", "phone", "ｔｅｌ")
            Case typeFax
                tyoseiteki = InstrMulti(Text, "fax", "ｆａｘ")
            Case typeEmail
                tyoseiteki = InstrMulti(Text, Dic.MAIL_WORDS_C, "confirm")
            Case typeMobileEmail
                tyoseiteki = InstrMulti(Text, _
                                             Dic.MOBILE_WORDS_C, "keitai", Dic.MAIL_WORDS_C, "confirm")
            Case typeHandleName
                tyoseiteki = InstrMulti(Text, "handle", "nick", "ハンドル", "ニックネーム", "ペンネーム", _
                                                "penname")

            Case typeID
                ' Matches userid or a full-width id anywhere, or the exact name id. A name such as
                ' "loginid" gives 0.
                tyoseiteki = InstrMulti(Text, "userid", "ｉｄ")
                If tyoseiteki = 0 Then
                    If Text = "id" Then
                        tyoseiteki = 1
                    End If
                End If
            Case typePasswd
                tyoseiteki = InstrMulti(Text, "password", "passwd")

            Case typeComment
                tyoseiteki = InstrMulti(Text, "note_")

            Case typeMarriage
                tyoseiteki = InstrMulti(Text, "marriage")
            Case typeJob
                tyoseiteki = InstrMulti(Text, "職", "occup", "job", "work", "shoku", "syoku", "facility")
        End Select
        Return (tyoseiteki)
    End Function
#End Region

#Region "SortCollection: コレクションをソートする"
    ''' <summary>
    ''' Bubble sort into ascending order, using the late-bound &gt; comparison of items. Each swap
    ''' re-inserts col(T) after position T+1 and then removes position T, so [3, 1] becomes [3, 1,
    ''' 3] and then [1, 3]. Re-inserted items get no key, so moved items lose their keys. A Nothing
    ''' collection is ignored.
    ''' </summary>
    Public Sub SortCollection(ByRef col As VB.Collection)
        Dim S, T As Integer
        If col Is Nothing Then
            Exit Sub
        End If
        For S = col.Count - 1 To 1 Step -1
            For T = 1 To S
                If col(T) > col(T + 1) Then
                    col.Add(col(T), , , T + 1)
                    col.Remove(T)
                End If
            Next
        Next
    End Sub
#End Region

#Region "IsSelectableTag: セレクトボックスも判断するチェック関数"
    ''' <summary>
    ''' "&lt;SELECT" is matched case-sensitively at the very start. Otherwise the type attribute
    ''' must be exactly radio or checkbox in lower case, as GetTagValue reads it. Any other tag
    ''' returns the default False.
    ''' </summary>
    Public Function IsSelectableTag(ByRef tag As String) As Boolean
        Dim strBuf As String
        If tag.StartsWith("<SELECT") Then
            Return True
        Else
            strBuf = GetTagValue(tag, "type")
            If strBuf = "radio" OrElse strBuf = "checkbox" Then
                Return (True)
            End If
        End If
    End Function
#End Region


#Region "Get Value: タグや項目名から数字を取得する"
    ''' <summary>
    ''' Blanks out leading non-digit characters in place and lets Val read the number that follows:
    ''' "abc12def" becomes "   12def" and returns 12. Because s is ByRef, the caller's string is
    ''' changed. Text with no digit becomes all spaces and returns 0, and an empty or Nothing string
    ''' also returns 0.
    ''' </summary>
    Public Function GetValue(ByRef s As String) As Int32
        Dim MyLen As Int16
        Dim X As Int16
        On Error GoTo ERROR_HANDLER
        If IsNothing(s) Then
            Return (0)
        End If
        If s = "" Then
            Return 0
        End If
        MyLen = CShort(Len(s))
        X = 1
        Do
            ' Only characters before the first digit are replaced. Val stops at the first
            ' character it cannot read, so text after the number does not affect the result.
            If Not (IsNumeric(Mid(s, X, 1))) Then
                'char-by-char replacement.
                Mid(s, X, 1) = " "
            Else
                Exit Do
            End If
            X = CShort(X + 1)
            If X > MyLen Then
                Exit Do
            End If
        Loop
        Return (CInt(Val(s)))
ERROR_HANDLER:
    End Function
#End Region

#Region "HaveIBrother: 自分は自分の兄弟かをチェックする"
    ''' <summary>
    ''' Counts the children of obj's parentElement whose late-bound type name equals obj's. obj
    ''' itself is one of them, so a count of 2 means at least one other sibling of the same type.
    ''' Returns True in that case, and Nothing otherwise, including when any property access fails.
    ''' </summary>
    Public Function HaveIBrother(ByRef obj As Object)
        ' ****************************************
        ' ***----**** Find out myself. ****----***
        ' ****************************************
        Dim i As Int16
        Dim comparecount As Int16
        Dim parent As Object
        Dim brother As Object
        Dim children As Int16
        On Error GoTo ERROR_HANDLER
        parent = obj.parentElement
        children = parent.children.length
        For i = 0 To children - 1
            brother = parent.children(i) 'Do I have sister here?
            If TypeName(obj) = TypeName(brother) Then
                comparecount = CShort(comparecount + 1)
                If comparecount >= 2 Then
                    Return (True)
                End If
            End If
        Next i
ERROR_HANDLER:
    End Function
#End Region

#Region "genaral: ｈｒｅｆ属性値を探して返す"
    ''' <summary>
    ''' Returns the raw text after the "=" that follows param, up to the next space or "&gt;",
    ''' without removing quotes. For "&lt;a href=x.htm target=_top&gt;" and href it returns "x.htm".
    ''' It returns Nothing when param= is absent, when no "&gt;" follows, or when the value is
    ''' empty.
    ''' </summary>
    Public Function GetParamValue(ByRef Text As String, ByRef param As String) As String
        Dim openidx As Integer
        Dim closeidx As Integer
        Dim closeidx2 As Integer
        openidx = InStr(Text, param & "=")
        If openidx <= 0 Then
            closeidx = 0
        Else

            openidx = InStr(openidx, Text, "=")
            closeidx = InStr(openidx, Text, ">")
            closeidx2 = InStr(openidx, Text, " ")
            If closeidx2 > 0 And closeidx2 < closeidx Then

                closeidx = closeidx2
            End If
            If closeidx <= 0 Then
                GoTo Done
            End If
            If openidx + 1 = closeidx Then
                GoTo Done
            End If
            GetParamValue = Mid(Text, openidx + 1, closeidx - openidx - 1)

        End If
Done:
    End Function
#End Region

#Region "GetAllOptions: すべての選択項目を取得する"
    ''' <summary>
    ''' obj and obj2 are two late-bound page elements sharing a name, such as two radio buttons.
    ''' Their ancestors are walked up together for at most five levels, recording sourceIndex, to
    ''' find a common container. That container's innerHTML is stripped of font-style tags and split
    ''' at "&lt;". Each fragment whose name equals obj's and whose value is non-empty adds the text
    ''' after its "&gt;" as an item keyed by that value.
    ''' </summary>
    Public Function GetAllOptions(ByRef obj As Object, ByRef obj2 As Object, Optional ByVal boolRemoveSpaces As Object = False) As VB.Collection
        ' ****************************************
        ' ***----**** Find out myself. ****----***
        ' ****************************************
        Dim colOptions As New VB.Collection
        Dim i, j As Int16
        Dim parent As Object, parent2 As Object
        Dim parents(5) As Int32
        Dim parents2(5) As Int32
        Dim obj_name As String
        Dim txt, buffer As String
        Dim buffers As String()
        Dim posBuf As Int32
        Dim val_Renamed As Object
        On Error Resume Next

        obj_name = obj.Name
        i = 1
        parent = obj
        parent2 = obj2

        Do While i <= 5
            parent = parent.parentElement
            parent2 = parent2.parentElement

            parents(i) = CInt(parent.sourceIndex)
            parents2(i) = CInt(parent2.sourceIndex)
            ' A shared ancestor ends the walk unless its type name contains Font, so a font
            ' wrapper is never chosen as the container.
            If InStr(TypeName(parent), "Font") = 0 And parent Is parent2 Then
                Exit Do
            End If
            ' If one chain reaches a node the other chain passed at a lower level, the two
            ' elements sit at different depths, and that node becomes the container; both
            ' directions are checked. After five levels without a match, the fifth ancestor of obj
            ' is used.
            If InStr(TypeName(parent), "Font") = 0 And i >= 2 Then
                For j = 1 To i - 1
                    If parents2(j) = parents(i) Then
                        GoTo Done
                    End If
                Next j
            End If
            If InStr(TypeName(parent2), "Font") = 0 And i >= 2 Then
                For j = 1 To i - 1
                    If parents2(i) = parents(j) Then
                        parent = parent2
                        GoTo Done
                    End If
                Next j
            End If

            i = i + 1
        Loop
Done:
        txt = parent.innerHTML
        txt = RemoveFontTag(txt)
        buffers = Split(txt, "<")
        For i = LBound(buffers) To UBound(buffers)
            buffer = buffers(i)
            If buffer <> "" Then
                If obj_name = GetTagValue(buffer, "name") Then '対象になる項目
                    '値が一致しているかチェック
                    val_Renamed = GetTagValue(buffer, "value")
                    If val_Renamed <> "" Then
                        posBuf = InStr(buffer, ">")
                        If posBuf > 0 Then
                            txt = Trim(Mid(buffer, posBuf + 1))
                            If txt <> "" Then
                                If boolRemoveSpaces Then
                                    txt = RemoveSpaces(txt)
                                End If
                                ' Collection keys must be unique and compare case-insensitively. A
                                ' repeated value raises an error that On Error Resume Next skips,
                                ' so the first label for that value is kept.
                                colOptions.Add(txt, val_Renamed)
                            End If
                        End If
                    End If

                End If
            End If

        Next i


        GetAllOptions = colOptions
        Exit Function

ERROR_HANDLER:
    End Function
#End Region

#Region "IsDoubleTag:Double Tagのチェック関数"


    ''' <summary>
    ''' Expects a late-bound collection of same-named elements. Returns True only for exactly two
    ''' elements whose types differ, one of them hidden, and whose values are equal. The length
    ''' check comes before the error handler, so an object without length raises to the caller.
    ''' </summary>
    Public Function IsDoubleTag(ByRef obj As Object) As Boolean

        If obj.length <> 2 Then
            Exit Function
        End If
        Dim txt1 As String
        Dim txt2 As String
        Dim val1 As String
        Dim val2 As String
        On Error GoTo ERROR_HANDLER
        txt1 = obj(0).Type
        txt2 = obj(1).Type
        val1 = obj(0).Value
        val2 = obj(1).Value

        If txt1 <> "hidden" And txt2 <> "hidden" Then
            Exit Function
        End If
        If txt1 = txt2 Then
            Exit Function
        End If
        If val1 <> val2 Then
            Exit Function
        End If
        Return (True)
        Exit Function
ERROR_HANDLER:
    End Function
#End Region

#Region "Double Tag:隠しタグの1つ目で指定"
    ''' <summary>
    ''' For a pair of same-named elements with the same value where one is hidden, returns the other
    ''' one. Otherwise returns Nothing.
    ''' </summary>
    Public Function CollectDoubleTag(ByRef obj As Object)

        If IsDoubleTag(obj) = False Then
            Exit Function
        End If
        If obj(0).Type = "hidden" Then
            Return (obj(1))
        End If
        Return (obj(0))
    End Function
#End Region

#Region "RemoveFontTag: Font系タグをはずす"
    ''' <summary>
    ''' GetAllOptions relies on this to read option labels directly after their input tag. Closing
    ''' FONT, SPAN, TT and STRONG tags and opening TT and STRONG are deleted by exact upper-case
    ''' match. Opening FONT or SPAN tags with attributes are cut from "&lt;" to "&gt;", so "&lt;FONT
    ''' color=red&gt;男&lt;/FONT&gt;" becomes "男". Lower-case tags are left alone, and tag is ByRef,
    ''' so the first replacements change the caller's string.
    ''' </summary>
    Public Function RemoveFontTag(ByRef tag As String) As String
        Dim newtag As String
        Dim splits() As String
        Dim i As Integer
        Dim buffer As String
        Dim head As String
        Dim buffer2 As Integer

        tag = Replace(tag, "</FONT>", "")

        tag = Replace(tag, "</SPAN>", "")

        tag = Replace(tag, "</TT>", "")
        tag = Replace(tag, "<TT>", "")
        tag = Replace(tag, "<STRONG>", "")
        tag = Replace(tag, "</STRONG>", "")
        splits = Split(tag, "<")
        For i = LBound(splits) To UBound(splits)
            buffer = splits(i)

            ' A fragment with no ">" is text that followed a stray "<". It is appended without
            ' that "<", so a literal less-than sign in text is dropped.
            If InStr(buffer, ">") Then
                head = Left(buffer, 4)
                If head = "FONT" Or head = "SPAN" Then
                    buffer2 = InStr(buffer, ">")
                    If buffer2 > 0 Then
                        buffer = Mid(buffer, buffer2 + 1)
                    End If
                    newtag = newtag & buffer
                Else
                    newtag = newtag & "<" & buffer
                End If
            Else
                newtag = newtag & buffer
            End If

        Next

        Return (newtag)
    End Function
#End Region

#Region "IsAgeString: 年齢を表す文字列かどうかチェックする関数"
    ''' <summary>
    ''' True when the text contains 才, 歳 or 代 together with a half-width or full-width digit. "20代"
    ''' and "３０歳" qualify, but "年代" does not.
    ''' </summary>
    Public Function IsAgeString(ByRef Text As String) As Boolean
        Dim tyoseiteki As Integer
        tyoseiteki = InstrMulti(Text, "才", "歳", "代")

        If tyoseiteki Then
            tyoseiteki = InstrMulti(Text, "0", "1", "2", "3", "4", "5", "6", "7", _
                          "8", "9")
            If tyoseiteki = 0 Then
                tyoseiteki = InstrMulti(Text, "０", "１", "２", "３", "４", "５", "６", "７", _
              "８", "９")
            End If
        End If

        If tyoseiteki > 0 Then
            Return (True)
        End If
    End Function
#End Region


#Region "GetNextUser: 次のユーザタグ取得"
    ''' <summary>
    ''' Returns the item after the first one whose tag equals tag. Both the last item and a missing
    ''' tag give Nothing, because the loop stops one short of the end.
    ''' </summary>
    Public Function GetNextUser(ByRef tag As String)
        Dim i As Integer
        For i = 1 To Users.Count - 1
            If Users.Item(i).tag = tag Then
                Return (Users(i + 1))
            End If
        Next
    End Function
#End Region

#Region "CutToken: タグを１つ切り出し、HTMLを返す関数"
    ''' <summary>
    ''' Removes one token from the front of html (ByRef) and returns it: either a tag up to its
    ''' closing "&gt;", or text up to the next "&lt;". Only leading spaces are trimmed, by LTrim. A
    ''' tag with no closing "&gt;" is returned whole, and html becomes empty.
    ''' </summary>
    Public Function CutToken(ByRef html As String) As String
        html = LTrim(html)
        If html.StartsWith("<") Then
            Dim buffer1 As String
            Dim buffer2 As String
            Dim onecnt As Long
            Dim openidx As Integer
            openidx = InStr(html, ">")
            If openidx > 0 Then
                buffer1 = Left(html, openidx)
                buffer2 = Mid(html, openidx + 1)
                ' Counts the double quotes in the candidate tag. An odd count means the ">" lies
                ' inside a quoted value, so the search moves to the next ">". For <a
                ' title="x>y">rest the first candidate has one quote and the second has two, so
                ' the token is <a title="x>y"> and html becomes rest.
                onecnt = buffer1.Length - buffer1.Replace("""", "").Length
                If onecnt Mod 2 = 1 Then
                    'どうも奇数だった
                    Do While openidx < html.Length

                        openidx = InStr(openidx + 1, html, ">")
                        If openidx <= 0 Then
                            Exit Do
                        End If
                        buffer1 = Left(html, openidx)
                        buffer2 = Mid(html, openidx + 1)
                        onecnt = buffer1.Length - buffer1.Replace("""", "").Length
                        If onecnt Mod 2 = 0 Then
                            Exit Do
                        End If
                    Loop
                End If

            End If
            If openidx > 0 Then
                html = buffer2
                Return (buffer1)
            End If
            CutToken = html
            html = ""
        Else
            Dim openidx As Integer
            openidx = InStr(html, "<")
            If openidx > 0 Then
                CutToken = Left(html, openidx - 1)
                html = Mid(html, openidx)
            Else
                CutToken = html
                html = ""
            End If
        End If
    End Function
#End Region

#Region "ShowHelp: ヘルプの表示"
    ''' <summary>
    ''' Opens the help file in the application folder with the finder command, passing the main
    ''' form's handle. An error is reported in a message box instead of being raised.
    ''' </summary>
    Public Sub ShowHelp()
        On Error Resume Next

        '*** Displays help according to a custom Help context ID ***
        Dim HlpFile As String = VB6.GetPath & "\aibar.hlp"

        Dim i As Int32 = fMainForm.Handle.ToInt32()
        Const HELP_CONTEXT As Int16 = 1 ' To open Help and display a specific topic
        Const HELP_CONTENTS As Int16 = 3
        Const HELP_FINDER As Int16 = 11
        Dim ret2 As Int16

        ret2 = winapi.OSWinHelp(i, HlpFile, HELP_FINDER, 0)

        If Err.Number <> 0 Then
            MsgBox(Err.Description)
        End If
    End Sub
#End Region

    '............................................................................
    '
    ' Function:      GetConventionValue
    '
    '............................................................................
#Region "GetConventionValue: ab0フィールド名から属性を取得する"
    ''' <summary>
    ''' Takes the part before the first underscore, upper-cases it and drops the first three
    ''' characters, so "ab0zipcode1_a" gives "ZIPCODE1". Names starting with AB0BIRTHYEAR are
    ''' returned whole, prefix included. A Nothing argument is replaced by "" in the caller's
    ''' variable.
    ''' </summary>
    Public Function GetConventionValue(ByRef nam As String) As String
        If IsNothing(nam) Then
            nam = ""
        End If
        Dim x As Integer
        Dim nam1 As String
        Dim converted_name As String

        x = InStr(nam, "_")
        If x > 0 Then
            nam1 = Left(nam, x - 1)
        Else
            nam1 = nam
        End If
        nam1 = StrConv(nam1, VbStrConv.Uppercase)
        If Left(nam1, 12) = "AB0BIRTHYEAR" Then
            converted_name = nam1
        Else
            converted_name = Mid(nam1, 4)
        End If
        GetConventionValue = converted_name
    End Function
#End Region

#Region "RemoveTypes: タイプを削除する"
    ''' <summary>
    ''' For each value in target, removes one matching item from from, searching from the end. So
    ''' from = {1, 2, 1} minus target {1} leaves {1, 2}. from is changed in place.
    ''' </summary>
    Public Sub RemoveTypes(ByRef from As VB.Collection, ByRef target As VB.Collection)
        Dim i, j As Integer
        Dim target_type As Integer
        For i = 1 To target.Count()
            target_type = CInt(target.Item(i))
            For j = from.Count() To 1 Step -1
                If from.Item(j) = target_type Then
                    from.Remove(j)
                    Exit For
                End If
            Next j
        Next i
    End Sub
#End Region

#Region "IsSameTypes: 二つのコレクションのタイプは同じかをチェック"
    ''' <summary>
    ''' True when both collections have the same count and every item of c1 occurs somewhere in c2.
    ''' Repeated items are not matched one-to-one, so {1, 1} and {1, 2} count as the same.
    ''' </summary>
    Public Function IsSameTypes(ByRef c1 As VB.Collection, ByRef c2 As VB.Collection) As Boolean
        Dim flag As Boolean
        Dim i, j, k As Integer
        Dim item1 As Integer
        IsSameTypes = False
        i = c1.Count()
        j = c2.Count()
        If i <> j Then
            Exit Function
        End If
        For i = 1 To c1.Count()
            item1 = CInt(c1.Item(i))
            flag = False
            For k = 1 To c2.Count()
                If c2.Item(k) = item1 Then
                    flag = True
                    Exit For
                End If
            Next k
            If flag = False Then
                Exit Function
            End If
        Next i

        IsSameTypes = True
    End Function
#End Region

#Region "prvMax:最大値を返す"
    Public Function prvMax(ByVal v1 As Long, ByVal v2 As Long) As Long
        If v1 >= v2 Then
            prvMax = v1
        Else
            prvMax = v2
        End If
    End Function
#End Region

#Region "mblnCheckMonthDay: アンチキーワードをのぞいて「月」か「日」がテキスト中に格納されているかをチェックする関数（キャラクタ・エンコードがShift-JISの場合のみ）"
    ''' <summary>
    ''' Checks only the first occurrence of vstrTarget. It fails if the character before it is a
    ''' digit (half-width or full-width) or a double-byte character in Shift-JIS, or if the
    ''' character after it is double-byte. "生まれ月" fails because れ precedes 月, while "月:" passes. The
    ''' character before is checked only when the target is at position 3 or later.
    ''' </summary>
    Private Function mblnCheckMonthDay(ByVal txt As String, ByVal vstrTarget As String) As Boolean
        Dim intPos As Integer
        Dim strHie As String = ""
        Dim intByteCount As Integer
        Dim strZenHan As String
        Dim strBefore As String = ""
        Dim strAfter As String = ""

        If IsNothing(txt) Then
            Return (False)
        End If
        If IsNothing(vstrTarget) OrElse vstrTarget = "" Then
            Return (False)
        End If

        txt = txt.Trim

        '改行を文字列に置き換える
        txt = txt.Replace("$cr$", "")
        ' Full-width spaces become ASCII ones, so a space next to the target counts as single-byte
        ' and does not fail the check.
        txt = txt.Replace("　", " ")
        If txt = "" Then
            Return (False)
        End If
        intPos = InStr(txt, vstrTarget)

        If intPos = 0 Then
            mblnCheckMonthDay = False
            Exit Function
        End If
        If intPos > 2 Then
            '直前が数字または全角文字ならNGとする
            strBefore = Mid(txt, intPos - 1, 1)

            ' Narrow converts full-width digits, so "１２月" fails just as "12月" does.
            strZenHan = StrConv(strBefore, VbStrConv.Narrow)
            If IsNumeric(strZenHan) Then
                mblnCheckMonthDay = False
                Exit Function
            End If

            intByteCount = System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(strBefore)
            If intByteCount = 2 Then
                mblnCheckMonthDay = False
                Exit Function
            End If
        End If
        '日、月のあとが全角文字ならNGとする
        If intPos = Len(txt) Then
            Return (True)
        Else
            strAfter = Mid(txt, intPos + 1, 1)
            intByteCount = System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(strAfter)
            If intByteCount = 2 Then
                mblnCheckMonthDay = False
                Exit Function
            End If
        End If
        Return (True)
    End Function
#End Region

#Region "GetCommandLineURL: コマンドラインで指定されたURLを返す"
    ''' <summary>
    ''' Command() returns the entire argument text unparsed, and that text is returned as the URL.
    ''' The literal KENSHO_INFO is swapped for gstrKenshoInfoURL.
    ''' </summary>
    Public Function GetCommandLineURL() As String
        Dim strData As String
        strData = Command()
        If strData = "KENSHO_INFO" Then
            strData = gstrKenshoInfoURL
        End If
        GetCommandLineURL = strData
    End Function

    Public Function GetCommandLineInputMode() As clsLink.InputModes
        GetCommandLineInputMode = clsLink.InputModes.autoinput
    End Function
#End Region

#Region "CompareURL: 文字列としては同じでも内部で処理される形が変わるのでそれらを全てチェックする"
    Public Function CompareURL(ByVal strURL1 As String, ByVal strURL2 As String) As Boolean
        Dim strtemp As String
        On Error GoTo ErrHandle
        If IsNothing(strURL1) Then
            strURL1 = ""
        End If
        If IsNothing(strURL2) Then
            strURL2 = ""
        End If
        strURL1 = StrConv(strURL1, vbNarrow)
        strURL2 = StrConv(strURL2, vbNarrow)
        If strURL1 = strURL2 Then
            Return (True)
        End If
        If strURL1.StartsWith("file:") Then
            strURL2 = Replace(strURL2, " ", "%20")
            If IsNothing(strURL2) Then
                Return (False)
            End If
            If strURL2.StartsWith("file:") Then
                Return (False)
            End If
            strtemp = "file://" & strURL2
            If strURL1 = strtemp Then
                Return (True)
            End If
        End If
        Return (False)
        Exit Function
ErrHandle:
        Return (False)
    End Function
#End Region

#Region "GetExpertFrameURL: expert editionのframe pageのURL"
    ''' <summary>
    ''' GetSetting and SaveSetting store values per user under the melvatec\data section of the VB
    ''' program-settings registry area.
    ''' </summary>
    Public Function GetRegData(ByVal strKey As String, Optional ByVal strDefault As String = "") As String
        GetRegData = GetSetting(cnstApp, cnstSection, strKey, strDefault)
    End Function

    Public Sub SetRegData(ByVal strKey As String, ByVal strValue As String)
        SaveSetting(cnstApp, cnstSection, strKey, strValue)
    End Sub

    ''' <summary>
    ''' Mode 1 returns the remote panel page and mode 2 the index.htm under the application folder.
    ''' Mode 3 returns gstrControlPanelURL with a "/" added if needed plus index.htm, so a base of
    ''' "panel" gives "panel/index.htm". In the expert case any other mode, including the 0 that
    ''' Main sets, returns Nothing. Outside the expert case the result is KENSHO_URL.
    ''' </summary>
    Public Function gstrGetExpertFrameURL() As String
        On Error Resume Next
        Dim strRet As String
        If gblnExpert Then
            Select Case glngControlPanelMode
                Case 1
                    strRet = KENSHO_URL
                Case 2
                    strRet = VB6.GetPath & "\control02\index.htm"
                Case 3
                    strRet = gstrControlPanelURL
                    If Right(strRet, 1) <> "/" Then
                        strRet = strRet & "/"
                    End If
                    strRet = strRet & "index.htm"
            End Select
        Else
            strRet = KENSHO_URL
        End If
        Return (strRet)
    End Function

#End Region

#Region "gstrGetExpertHeaderURL: expert editionのheader frame pageのURL"

    ''' <summary>
    ''' Mirrors gstrGetExpertFrameURL mode for mode, with header.htm in place of index.htm. The two
    ''' must stay in step so the frame page and its header come from the same source.
    ''' </summary>
    Public Function gstrGetExpertHeaderURL() As String
        On Error Resume Next
        Dim strRet As String
        If gblnExpert Then
            Select Case glngControlPanelMode
                Case 1
                    strRet = KENSHOHEADER_URL
                Case 2
                    strRet = VB6.GetPath & "\control02\header.htm"
                Case 3
                    strRet = gstrControlPanelURL
                    If Right(strRet, 1) <> "/" Then
                        strRet = strRet & "/"
                    End If
                    strRet = strRet & "header.htm"
            End Select
        Else
            strRet = KENSHOHEADER_URL
        End If
        Return (strRet)
    End Function

#End Region

#Region "gstrGetFirstPageURL: expert editionの最初のページのURL"
    Public Function gstrGetFirstPageURL() As String
        Dim strRet As String
        If gblnExpert Then
            Select Case glngFirstPageMode
                Case 1
                    strRet = "HOME"
                Case 2
                    strRet = gstrKenshoInfoURL
                Case 3
                    strRet = gstrFirstPageURL
                Case Else
                    strRet = gstrKenshoInfoURL
            End Select
        Else
            strRet = gstrKenshoInfoURL
        End If
        Return (strRet)
    End Function

#End Region

#Region "gcolGetIntersectCollection: 共通部分を求める。"
    ''' <summary>
    ''' The nested loops add an item once for every equal item in vcol2, in vcol1's order, so {1}
    ''' and {1, 1} give {1, 1}. Items are converted with CInt. A conversion error or a Nothing
    ''' argument is caught, and the function then returns Nothing.
    ''' </summary>
    Public Function gcolGetIntersectCollection(ByVal vcol1 As Collection, ByVal vcol2 As Collection) As Collection
        Dim colRet As New Collection
        Dim i, j As Integer
        Dim c, c2 As Integer
        Try
            For i = 1 To vcol1.Count
                c = CInt(vcol1.Item(i))
                For j = 1 To vcol2.Count
                    c2 = CInt(vcol2.Item(j))
                    If c = c2 Then
                        colRet.Add(c)
                    End If
                Next
            Next
            Return colRet
        Catch ex As Exception

        End Try
    End Function
#End Region

#Region "gcolGetSubtractCollection: 差を求める"

    ''' <summary>
    ''' Walks vcol1 from the end, so the result comes out reversed: {1, 2, 3} minus {2} gives {3,
    ''' 1}. Errors are handled as in gcolGetIntersectCollection.
    ''' </summary>
    Public Function gcolGetSubtractCollection(ByVal vcol1 As Collection, ByVal vcol2 As Collection) As Collection
        Dim blnAddFlag As Boolean
        Dim colRet As New Collection
        Dim i, j As Integer
        Dim c, c2 As Integer
        Try
            For i = vcol1.Count To 1 Step -1
                blnAddFlag = True
                c = CInt(vcol1.Item(i))
                For j = 1 To vcol2.Count
                    c2 = CInt(vcol2.Item(j))
                    If c = c2 Then
                        blnAddFlag = False
                    End If
                Next
                If blnAddFlag = True Then
                    colRet.Add(c)
                End If
            Next
            Return colRet
        Catch ex As Exception

        End Try
    End Function
#End Region

#Region "セレクトボックスを指定する"
    ''' <summary>
    ''' Selects the first item whose displayed text equals Item exactly. With no match, the current
    ''' selection is left unchanged.
    ''' </summary>
    Public Sub SelectCmb(ByRef cmb As System.Windows.Forms.ComboBox, ByVal Item As String)
        Dim j As Integer
        With cmb
            For j = 0 To .Items.Count - 1
                If VB6.GetItemString(cmb, j) = Item Then
                    .SelectedIndex = j
                    Exit For
                End If
            Next
        End With
    End Sub
#End Region

#Region "RegimstOK:REGIST_OK情報の書き込み"
    ''' <summary>
    ''' Writes REGIST_OK under the name from gstrRegist, which gblnCheckRegist reads back. Main
    ''' calls gblnCheckRegist only at startup, which is why the message defers the change to the
    ''' next run.
    ''' </summary>
    Public Sub RegistOK()
        Dim strkey As String
        On Error GoTo ERROR_HANDLER
        strkey = gstrRegist()
        SetRegData(strkey, "REGIST_OK")
        MsgBox("ご登録ありがとうございました。" & _
               "Expert機能は次回起動時より有効となります。")
        Exit Sub
ERROR_HANDLER:
        MsgBox(Err.Description & " at registration")

    End Sub
#End Region

#Region "RegimstOK:REGIST_OK情報の取得"
    ''' <summary>
    ''' Any error while reading returns the default False.
    ''' </summary>
    Public Function gblnCheckRegist() As Boolean
        Dim strKey As String
        On Error GoTo ERROR_HANDLER
        strKey = gstrRegist()
        strKey = GetRegData(strKey)
        Return (strKey = "REGIST_OK")
        Exit Function
ERROR_HANDLER:
    End Function
#End Region

#Region "gstrRegist:登録キーの文字列"
    ''' <summary>
    ''' Builds the fixed registry value name shared by RegistOK and gblnCheckRegist. Changing it
    ''' makes existing registrations invisible.
    ''' </summary>
    Public Function gstrRegist() As String
        Dim strRet As String
        On Error Resume Next

        strRet = "lsjgf6"

        strRet = strRet & "f"
        strRet = strRet & "k"
        strRet = strRet & "p"
        strRet = strRet & "0"
        Return (strRet)
    End Function
#End Region


#Region "フォーム内フォントの設定"
    Public Sub SetFormFont(ByRef frmTarget As Form)
        Exit Sub
        On Error Resume Next
        Dim ctl As Object
        Dim enm As System.Collections.IEnumerator
        enm = frmTarget.Controls.GetEnumerator()
        Do While enm.MoveNext
            ctl = enm.Current
            ctl.Font.Name = "ＭＳ Ｐゴシック"
        Loop
    End Sub
#End Region

#Region "gsubSleep: しばらく休止するサブルーチン"
    ''' <summary>
    ''' Waits about lngTime milliseconds in 10 ms sleeps, pumping messages glngDoEventsCount times
    ''' after each so the UI stays responsive. lngTime \ 10 caps the number of slices (300 gives
    ''' 30). The GetTickCount check ends the wait early once real elapsed time exceeds lngTime,
    ''' because the DoEvents calls can make each slice longer than 10 ms. Values under 10 return at
    ''' once.
    ''' </summary>
    Public Sub gsubSleep(ByVal lngTime As Integer)
        Dim j, i As Integer
        Dim times As Integer
        Dim tick As Integer
        tick = GetTickCount()
        times = lngTime \ 10
        For j = 1 To times
            System.Threading.Thread.Sleep(10)
            For i = 1 To glngDoEventsCount
                Application.DoEvents()
            Next
            If GetTickCount() - tick > lngTime Then
                Exit For
            End If
        Next
    End Sub
#End Region

    Private Class MyOleContainer
        Implements IMyOleContainer
    End Class


#Region "GetDoc2:"
    Public Function GetDoc2(ByVal doc As Object) As Integer
        Dim retval As Integer = 0
        Dim buf1 As Object = New Object()
        Dim buf2 As Object = New Object()
        Dim c_guid As System.Guid
        Dim lpUnknown As System.IntPtr
        Const docsize As Int16 = 1024
        Dim docs(docsize) As Object
        Dim docToPtr As System.IntPtr
        Dim DopDocumentPtr As System.IntPtr
        Dim objTemp As Object

        DopDocumentPtr = System.Runtime.InteropServices.Marshal.GetIUnknownForObject(doc)

        c_guid = New System.Guid("0000011b-0000-0000-C000-000000000046")
        retval = System.Runtime.InteropServices.Marshal.QueryInterface(DopDocumentPtr, c_guid, lpUnknown)
        System.Runtime.InteropServices.Marshal.Release(DopDocumentPtr)

        'ドキュメントを更新する
        winapi.RefreshDoc(doc)
        docs(0) = New Object()
        retval = winapi.GetDoc(lpUnknown.ToInt32(), docs, docsize)

        System.Runtime.InteropServices.Marshal.PtrToStructure(lpUnknown, buf1)
        buf1 = System.Runtime.InteropServices.Marshal.GetObjectForIUnknown(lpUnknown)

        buf2 = System.Runtime.InteropServices.Marshal.GetObjectForIUnknown(lpUnknown)
        DopDocumentPtr = System.Runtime.InteropServices.Marshal.GetIUnknownForObject(buf1)

        c_guid = New System.Guid("00000100-0000-0000-C000-000000000046")
        retval = System.Runtime.InteropServices.Marshal.QueryInterface(DopDocumentPtr, c_guid, docToPtr)
        System.Runtime.InteropServices.Marshal.Release(DopDocumentPtr)
        System.Runtime.InteropServices.Marshal.Release(lpUnknown)

        objTemp = System.Runtime.InteropServices.Marshal.GetObjectForIUnknown(docToPtr)
        System.Runtime.InteropServices.Marshal.Release(docToPtr)
    End Function

    Public Interface IMyOleContainer

    End Interface
#End Region

#Region "InterpretRange: 年齢Rangeの解釈"
    '年齢の項目
    '○才前半
    '○～x才
    '○以上
    '○未満、○以下
    Public Function InterpretRange(ByVal range As String)
        ' Parses an age-range label into a two-element Object array {low, high}. The flag bits in
        ' ridx record 未満 1, 以下 2, 以上 4, 代 8, a tilde 16, 代前半 32 and 代後半 64. The first number is
        ' read with Val and the text after it with GetValue. An empty label gives {0, 0}, and if
        ' the number text cannot be found again the function returns DBNull.Value.
        Dim ridx, ridx1 As Short
        ' ridx: range options flags
        ' ridx1: range value index
        Dim hantei(2) As Short
        Dim buf_hantei(2) As String
        Dim temp_age As Int16
        Dim tmpint As Short


        If range = "" Then
            Return New Object() {0, 0}
        End If
        InterpretRange = DBNull.Value
        ' Narrowing turns full-width digits into ASCII so Val can read them.
        range = StrConv(range, VbStrConv.Narrow)

        If InStr(range, "未満") > 0 Then
            ridx = CShort(ridx Or 1)
        End If
        If InStr(range, "以下") > 0 Then
            ridx = CShort(ridx Or 2)
        End If
        If InStr(range, "以上") > 0 Then
            ridx = CShort(ridx Or 4)
        End If
        If InStr(range, "代前半") > 0 Then
            '20代前半
            ridx = CShort(ridx Or 32)
        ElseIf InStr(range, "代後半") > 0 Then
            '20代後半
            ridx = CShort(ridx Or 64)
        ElseIf InStr(range, "代") > 0 Then
            '20代
            ridx = CShort(ridx Or 8)
        End If

        ' A leading tilde gets 0 prepended and a trailing one gets 999 appended, so "～30" reads as
        ' 0 to 30 and "20～" as 20 to 999.
        If InstrMulti(range, "～", "~") > 0 Then
            ridx = CShort(ridx Or 16)
            If range.StartsWith("～") OrElse range.StartsWith("~") Then
                range = "0" & range
            End If
            If range.EndsWith("～") OrElse range.EndsWith("~") Then
                range = range & "999"
            End If
        End If

        ' Skips leading non-digits one character at a time, so "約25歳" starts reading at 25.
        Do While range <> ""
            If IsNumeric(Left(range, 1)) Then
                ' found a number, stop
                Exit Do
            End If
            range = Mid(range, 2)

        Loop

        If range = "" Then
            Return New Object() {0, 0}
        End If

        '"10"
        hantei(1) = CShort(Val(range))

        ' Str gives a leading space for a non-negative number, which Trim removes, so the digits
        ' can be found and cut off. For "20代前半" the text left after them is "代前半".
        buf_hantei(1) = Trim(Str(hantei(1)))
        ridx1 = CShort(InStr(range, buf_hantei(1)))
        If ridx1 > 0 Then
            ' +++ 10
            range = Mid(range, ridx1 + Len(buf_hantei(1)))
            If range = "" Then
                Return New Object() {hantei(1), hantei(1)}
            End If
            '10～20?
            hantei(2) = CShort(GetValue(range))
            ' With no second number, the flags choose the range. 20代前半 (32) gives {20, 24}, 20代後半
            ' (64) {25, 29}, 20代 (8) {20, 29}, 20代以下 (2 or 8 = 10) {0, 29} and 20代以上 (12) {20,
            ' 999}. 30歳以上 (4) gives {30, 999}, 10歳以下 (2) {0, 10} and 10歳未満 (1) {0, 9}. Select Case
            ' matches exact flag values only, so any other combination falls to Case Else.
            If hantei(2) = 0 Then
                ' -- 0 is BAD
                Select Case ridx
                    Case 1
                        ' 10歳未満は0～9歳までとなる
                        If hantei(1) < 0 Then
                            hantei(1) = 1
                        End If
                        Return New Object() {0, hantei(1) - 1}
                    Case 2
                        ' 10歳以下は0～10歳までとなる
                        Return New Object() {0, hantei(1)}
                    Case 4
                        ' 10歳以上
                        Return New Object() {hantei(1), 999}
                    Case 32
                        '10代前半
                        tmpint = hantei(1) - hantei(1) Mod 10
                        Return New Object() {tmpint, tmpint + 4}
                    Case 64
                        '10代後半
                        tmpint = hantei(1) - hantei(1) Mod 10
                        Return New Object() {tmpint + 5, tmpint + 9}
                    Case 8
                        '10代
                        tmpint = hantei(1) - hantei(1) Mod 10
                        Return New Object() {tmpint, tmpint + 9}
                    Case 10
                        '10代以下
                        tmpint = hantei(1) - hantei(1) Mod 10
                        Return New Object() {0, tmpint + 9}
                    Case 12
                        '10代以上
                        tmpint = hantei(1) - hantei(1) Mod 10
                        Return New Object() {tmpint, 999}
                    ' With a tilde and no readable second number, the upper bound is the first
                    ' number plus 999. Otherwise a single number such as "25" gives {25, 25}.
                    Case Else
                        If (ridx And 16) <> 0 Then
                            '"x～" の後ろは９９９で返す
                            Return New Object() {hantei(1), hantei(1) + 999}
                        Else
                            Return New Object() {hantei(1), hantei(1)}
                        End If
                End Select
            Else
                ' Two numbers are put in ascending order, so "30～20" gives {20, 30}.
                If hantei(1) > hantei(2) Then
                    temp_age = hantei(2)
                    hantei(2) = hantei(1)
                    hantei(1) = temp_age
                End If
            End If
            '10代～20代の場合は上限を代の終わりにする
            If (ridx And 8) <> 0 AndAlso hantei(2) Mod 10 = 0 Then
                ' A decade range ends at the end of its upper decade. "20代～30代" sets flags 8 and
                ' 16, reads 20 and 30, and returns {20, 39}.
                hantei(2) = CShort(hantei(2) + 9)
            End If
            Return New Object() {hantei(1), hantei(2)}
        End If



    End Function

#End Region


End Module
