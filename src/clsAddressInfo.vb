' Holds a postal address (two zip parts, a prefecture and four address lines) and moves it to and
' from the user data INI file, under the section named by tag. Set tag before calling
' GetFromProfile or WriteToProfile, because both copy it into the section name first. Address
' joins the parts for display.
Option Strict Off
Option Explicit On
Friend Class clsAddressInfo
	Public tag As String 'DataTyping Information.

    Public Zip1 As String
	Public Zip2 As String
	Public Prefecture As String
	Public Address1 As String
	Public Address2 As String
	Public Address3 As String
	Public Address4 As String
	
	Private initZip1 As String
	Private initZip2 As String
	Private initPrefecture As String
	Private initAddress1 As String
	Private initAddress2 As String
	Private initAddress3 As String
	Private initAddress4 As String
	
	Private profilename As String
	Private appname As String
	
	''' <summary>
	''' The write is skipped when the value still equals its recorded initial value, so unchanged
	''' fields leave the INI file untouched.
	''' </summary>
	Private Sub prvWriteProfileStr(ByRef key As String, ByRef val As String, ByRef initval As String)
		If val = initval Then
			Exit Sub
		End If
		Dim ret As Object = WritePrivateProfileString(appname, key, val, profilename)
	End Sub
	
	''' <summary>
	''' A Nothing default becomes an empty string before the lookup.
	''' </summary>
	Private Function prvGetProfileStr(ByRef key As String, Optional ByRef defval As String = "") As String
		If IsNothing(defval) Then
			defval = ""
		End If
		prvGetProfileStr = GetProfileStr(profilename, appname, key, defval)
	End Function
	
	Private Sub Class_Initialize_Renamed()
		profilename = UserDataIniFileName
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Public Sub GetFromProfile()
		' A read that fails is skipped, and the remaining fields are still loaded.
		On Error Resume Next
		appname = tag
        Zip1 = prvGetProfileStr("Zip1", "")
        Zip2 = prvGetProfileStr("Zip2", "")
        Prefecture = prvGetProfileStr("Prefecture", "")
        Address1 = prvGetProfileStr("Address1", "")
        Address2 = prvGetProfileStr("Address2", "")
        Address3 = prvGetProfileStr("Address3", "")
        Address4 = prvGetProfileStr("Address4", "")
	End Sub
	
    Public Sub WriteToProfile(Optional ByVal Index As Short = 0)
		appname = tag
        prvWriteProfileStr("Zip1", Zip1, initZip1)
        prvWriteProfileStr("Zip2", Zip2, initZip2)
        prvWriteProfileStr("Prefecture", Prefecture, initPrefecture)
        prvWriteProfileStr("Address1", Address1, initAddress1)
        prvWriteProfileStr("Address2", Address2, initAddress2)
        prvWriteProfileStr("Address3", Address3, initAddress3)
        prvWriteProfileStr("Address4", Address4, initAddress4)
	End Sub
	
	Public ReadOnly Property Address() As String
		Get
			' The parts are always joined with single spaces, so empty parts leave extra spaces:
			' prefecture "A" and Address1 "B" alone give "A B" followed by three spaces.
			Address = Prefecture & " " & Address1 & " " & Address2 & " " & Address3 & " " & Address4
		End Get
	End Property
End Class
