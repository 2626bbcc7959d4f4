' Holds the settings of one link button and moves them between its fields and link.ini in the
' application folder; OEM links write to OEM.INI there instead. A caller sets Editable, then calls
' GetFromProfile with a section name, which stores that name as the section every later read uses.
' WriteToProfile and DeleteProfile use id as the section. GetNewID and DeleteProfile both update
' the shared MaxLinkID counter. CopyTo copies the persistent settings into another instance, and
' GetAllLinks lists the sections present in link.ini.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class clsLink
	
	' *********************************************************************
	' *********************************************************************
	
	Public NoHeaderFlag As Boolean 'ヘッダつけないフラグ（デフォルトは無効）
	Public ChildNoHeaderFlag As Boolean 'ヘッダつけないフラグ（デフォルトは無効）
	
	' *********************************************************************
	' *********************************************************************
	
	
	Public Name As String = "" '作成者が指定するユーザ定義名称（表示名）
	Public URL As String = "" 'フル URL, or (prip.java?)action=help
	Public FrameURL As String = "" 'ユーザが参照するフレーム相対URL
	
	' --------------------------------------------------
	
	Private Const ID_PREFIX As String = "LINK"
	
	
	Private prvHeaderURL As String = "" 'ヘッダー付きフル URL
	Private prvHeaderRoot As String = "" 'フル URL ヘッダーのベース部分
	Private prvHeaderFunc As String = "" 'フル URL の (?ACTION)=XXXX の部分（Prip.javaへのリンクの場合、それを手動実行可能にする）
	Private prvHeaderFuncLen As Short 'フル URL の Prip.javaへのリンクの場合の、相対へ変換するサーバフォルダ部分の文字列長
	
	''' <summary>
	''' Members take the values 0, 1 and 2 in declaration order, and InputMode is saved to and read
	''' from the INI as that number.
	''' </summary>
	Public Enum InputModes
		noinput
		autoinput
		manualinput
	End Enum
	Public InputMode As InputModes = InputModes.autoinput '自動入力 オプション
	
	''' <summary>
	''' Members take the values 0 to 3 in declaration order, and ButtonType is written to the INI as
	''' that number.
	''' </summary>
	Public Enum LinkButtonTypes
		icontype '１：アイコンタイプ
		captiontype '２：キャプションタイプ
		iconwithcaption '３:アイコン＆キャプションタイプ
		graphic '４:グラフィックタイプ
	End Enum
	
	Public IconFileName As String = "" 'アイコンビットマップ（Visual BASICのボタングラフィックシステムを使用：形式は未知）
	Public BitmapFileName As String = "" 'フルパス（現状では LINK.INI にも含めずアプリ側で設定）
	Public ButtonType As LinkButtonTypes 'ボタンの種類
	Public Visible As Boolean 'ボタンの表示可否
	Public Editable As Boolean '一般ユーザのカスタムを許可するか
	
	''' <summary>
	''' Also the INI section name for reads after GetFromProfile and for all writes; GetNewID builds
	''' it as "LINK" plus a number.
	''' </summary>
	Public id As String = "" 'ファイル上の識別名 'LINKXX
	Public Order As Short 'ボタンの表示順
	Public OEM As Boolean 'オリジナルリンク（デフォルトFalse）
	''' <summary>
	''' CopyTo sets this on the target to the source's current Order.
	''' </summary>
	Public OriginalOrder As Short '初期値を保存（コピー後に変更できるように）
	Public Comment As String = "" 'ファイル上の注釈 （未使用）
	Public ToolTipText As String = "" 'ボタンのヒント／ステータスバー表示文字列（未使用）
	Public InternalIcon As Short 'SCEWINブックマークからの変換フラグ
	
	''' <summary>
	''' Set once by the constructor; every non-OEM read and write goes to this file.
	''' </summary>
	Private profilename As String = "" 'ベースとなるINIファイルパス
	Private appname As String = "" '操作するアプリケーション名
	
	Private Changed As Boolean '更新された
	
	' *********************************************************************
	
	Public Sub CopyTo(ByRef obj As clsLink)
		' *********************************************************************
		With obj
			' Copies the persistent settings field by field; NoHeaderFlag, ChildNoHeaderFlag,
			' Comment, ToolTipText and InternalIcon are not copied, and the target keeps its own
			' profile path.
			.Name = Name
			.IconFileName = IconFileName
			.BitmapFileName = BitmapFileName
			.ButtonType = ButtonType
			.URL = URL
			.InputMode = InputMode
			.Visible = Visible
			.Order = Order
			' The target's OriginalOrder takes the source's Order, not the source's OriginalOrder,
			' so the copy starts with both equal.
			.OriginalOrder = Order
			.Editable = Editable
			.id = id
			.FrameURL = FrameURL
			.OEM = OEM
		End With
		' *********************************************************************
	End Sub
	
	Public Sub GetNewID()
		' *********************************************************************
		Dim wkno As Integer
		' MaxLinkID is held outside this class and shared by all links: with MaxLinkID at 7 this
		' sets it to 8 and id to "LINK8".
		wkno = MaxLinkID + 1
		MaxLinkID = wkno
		id = ID_PREFIX & CStr(wkno)
		' *********************************************************************
	End Sub
	
	Public Sub GetFromProfile(ByRef idstr As String)
		' *********************************************************************
		Dim appname As String
		appname = ""
		' With Resume Next a failed conversion skips only its own assignment, so a non-numeric
		' InputMode or Order in the file leaves that field's previous value.
		On Error Resume Next
		id = idstr
		appname = id
		' Storing the section name in the field is what makes the following prvGetProfileStr reads
		' target this link, so it must come before them.
		Me.appname = appname
		' Name, URL and InputMode are read only if Editable was set before the call; otherwise
		' they keep their current values.
		If Editable Then
			Name = prvGetProfileStr("Name")
			URL = prvGetProfileStr("URL")
			InputMode = CShort(prvGetProfileStr("InputMode"))
		End If
		' A missing Order key yields the default "0", so Order becomes 0. A missing IconFileName
		' keeps the current value, while BitmapFileName becomes empty. ButtonType and Visible are
		' not read here.
		Order = CShort(prvGetProfileStr("Order", "0"))
		IconFileName = prvGetProfileStr("IconFileName", IconFileName)
		BitmapFileName = prvGetProfileStr("BitmapFileName")
		' *********************************************************************
	End Sub
	
	Public Sub GetFromOEMProfile(ByRef idstr As String)
		' *********************************************************************
		'*** 未使用 ***
		' *********************************************************************
	End Sub
	
	Public Sub WriteToProfile()
		' *********************************************************************
		Dim appname As String
		appname = ""
		On Error Resume Next
		appname = id
		' OEM links write only ButtonType and Visible, to OEM.INI, and skip everything else.
		If OEM Then
			WriteToOEMProfile()
			Exit Sub
		End If
		' For non-editable links the Name, URL, InputMode and Order keys in the file are left as
		' they are.
		If Editable Then
			WriteProfileStr(appname, "Name", Name)
			WriteProfileStr(appname, "URL", URL)
			WriteProfileStr(appname, "InputMode", CStr(InputMode))
			WriteProfileStr(appname, "Order", CStr(Order))
		End If
		
		' This changes the field itself, not only the saved value: "Home.GIF" becomes "home.gif"
		' and is then cleared, so an empty IconFileName is both saved and kept.
		IconFileName = StrConv(IconFileName, vbLowerCase) '.Javaに対応
		If Right(IconFileName, 4) = ".gif" Then IconFileName = ""
		
		WriteProfileStr(appname, "IconFileName", IconFileName)
		WriteProfileStr(appname, "BitmapFileName", BitmapFileName)
		' Enums are saved as numbers, so captiontype becomes "1"; Visible is saved as "True" or
		' "False".
		WriteProfileStr(appname, "ButtonType", CStr(ButtonType))
		WriteProfileStr(appname, "Visible", CStr(Visible))
		' *********************************************************************
	End Sub
	
	Public Sub WriteToOEMProfile()
		' *********************************************************************
		Dim appname As String
		appname = ""
		On Error Resume Next
		appname = id
		WriteOEMProfileStr(appname, "ButtonType", CStr(ButtonType))
		WriteOEMProfileStr(appname, "Visible", CStr(Visible))
		' *********************************************************************
	End Sub
	
	Private Sub WriteProfileStr(ByRef a As String, ByRef key As String, ByRef val_Renamed As String)
		' *********************************************************************
		Dim rc As Object
		' Writes key and value under section a in profilename; the return value is not checked.
		rc = WritePrivateProfileString(a, key, val_Renamed, profilename)
		' *********************************************************************
	End Sub
	
	Private Sub WriteOEMProfileStr(ByRef a As String, ByRef key As String, ByRef val_Renamed As String)
		' *********************************************************************
		Dim rc As Object
		' Targets OEM.INI in the application folder rather than profilename.
		rc = WritePrivateProfileString(a, key, val_Renamed, VB6.GetPath & "\OEM.INI")
		' *********************************************************************
	End Sub
	
	' *********************************************************************
	' *********************************************************************
	
	Private Sub Class_Initialize_Renamed()
		' *********************************************************************
		profilename = VB6.GetPath & "\link.ini"
		Changed = False
		NoHeaderFlag = False
		' *********************************************************************
	End Sub
	''' <summary>
	''' The constructor runs the initializer, so profilename points to link.ini before any read or
	''' write can happen.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Public Sub DeleteProfile()
		' *********************************************************************
		Dim appname As String
		Dim rc As Object
		appname = id
		' Passing zero for both key and value addresses the whole section named by id instead of a
		' single key.
		rc = WritePrivateProfileString2(appname, CInt(Nothing), CInt(Nothing), profilename)
		' The counter drops only when the highest id is deleted: with MaxLinkID 8, deleting
		' "LINK8" sets it to 7, while deleting "LINK3" leaves it at 8.
		If ID_PREFIX & CStr(MaxLinkID) = id Then
			MaxLinkID = MaxLinkID - 1
		End If
		' *********************************************************************
	End Sub
	
	Public Function GetAllLinks() As String
		' *********************************************************************
		Dim res As Integer
		Dim allnames As String
		' The 10240-character buffer of spaces receives the section names, each ended by a null
		' character. The whole buffer is returned, trailing spaces included, and res is ignored,
		' so the caller must split on nulls.
		allnames = New String(" "c, 10240)
		res = GetPrivateProfileSectionNames(allnames, Len(allnames), profilename)
		GetAllLinks = allnames
		' *********************************************************************
	End Function
	Private Function prvGetProfileStr(ByRef key As String, Optional ByRef defval As String = "") As String
		' *********************************************************************
		If IsNothing(defval) Then defval = ""
		prvGetProfileStr = GetProfileStr(profilename, appname, key, defval)
		' *********************************************************************
	End Function
	
	' ----------------------------------------------------
	
	Public Property HeaderURL() As String
		Get
			' *********************************************************************
			' *********************************************************************
			HeaderURL = ""
			
			' *********************************************************************
			Exit Property
		End Get
		Set(ByVal Value As String)
			' *********************************************************************
		End Set
	End Property
	
	
	Public ReadOnly Property HeaderRoot() As String
		Get
			' *********************************************************************
			' *********************************************************************
			HeaderRoot = ""
			
			' *********************************************************************
			Exit Property
		End Get
	End Property
	
	Public ReadOnly Property HeaderFunc() As String
		Get
			' *********************************************************************
			' *********************************************************************
			HeaderFunc = ""
			
			' *********************************************************************
			Exit Property
		End Get
	End Property
	
	Public ReadOnly Property HeaderFuncLen() As Short
		Get
			' *********************************************************************
			HeaderFuncLen = prvHeaderFuncLen
			' *********************************************************************
		End Get
	End Property
End Class
