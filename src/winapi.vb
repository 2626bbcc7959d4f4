''' <summary>
''' Native entry points for the toolbar. Every string call uses the ANSI "A" export, so text outside
''' the system code page can be lost.
''' </summary>
Module winapi
    Public Declare Function lngTest Lib "absub2005.dll" Alias _
        "lngTest" (ByVal v As Integer) As Integer

    ''' <summary>
    ''' Without MarshalAs, the Object arguments here and in GD cross as VARIANTs, unlike the
    ''' IUnknown/IDispatch declarations below.
    ''' </summary>
    Public Declare Function GetSubBrowsers Lib "absub2005.dll" Alias _
        "GetSubBrowsers" (ByRef Browser As Object, ByRef buf As Object, ByVal BufCount As Integer) As Integer

    Public Declare Function RefreshDoc Lib "absub2005.dll" Alias _
        "RefreshDoc" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByRef doc As Object) As Integer

    Public Declare Function GetDoc Lib "absub2005.dll" Alias _
        "GetDoc" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByRef Browser As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf As Object, ByVal BufCount As Integer) As Integer

    Public Declare Function GD Lib "absub2005.dll" Alias _
        "GD" (ByRef Browser As Object) As Object

    Public Declare Function GetDocArray Lib "absub2005.dll" Alias _
        "GetDocArray" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByRef Browser As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf As Object()) As Integer

    ''' <summary>
    ''' Ten separate ByRef slots, each marshalled as IDispatch. Callers get at most ten documents
    ''' per call.
    ''' </summary>
    Public Declare Function GetMultiDoc10 Lib "absub2005.dll" Alias _
        "GetMultiDoc10" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByRef Browser As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf0 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf1 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf2 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf3 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf4 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf5 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf6 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf7 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf8 As Object, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IDispatch)> ByRef buf9 As Object) As Integer

    Public Declare Function GetFramesLength Lib "absub2005.dll" Alias _
        "GetFramesLength" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)> ByRef Browser As Object) As Integer

    ''' <summary>
    ''' Returns zero on failure, including when the folder already exists.
    ''' </summary>
    Public Declare Function CreateDirectory Lib "kernel32" Alias "CreateDirectoryA" (ByVal lpPathName As String, ByRef lpSecurityAttributes As Integer) As Integer
    Public Declare Function OSWinHelp Lib "user32" Alias "WinHelpA" (ByVal hwnd As Integer, ByVal HelpFile As String, ByVal wCommand As Short, ByRef dwData As Integer) As Short
    ''' <summary>
    ''' lpReturnedString must already hold at least nSize characters. The return value is the count
    ''' copied, without the terminating null.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function GetPrivateProfileSection Lib "kernel32" Alias "GetPrivateProfileSectionA" (ByVal lpAppName As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' The result is a list of names, each ended by a null, with an extra null after the last one.
    ''' If the buffer is too small, the call returns nSize - 2.
    ''' </summary>
    Public Declare Function GetPrivateProfileSectionNames Lib "kernel32" Alias "GetPrivateProfileSectionNamesA" (ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Second declaration of the same export, so 0 can be passed as a null pointer. A null key
    ''' deletes the whole section, and a null value deletes just that key.
    ''' </summary>
    Public Declare Function WritePrivateProfileString2 Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As Integer, ByVal lpString As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' cch counts the terminating null, so the buffer needs cch characters.
    ''' </summary>
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer

    Public Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String) As Integer
    Public Declare Function SetWindowPos Lib "user32" Alias "SetWindowPos" (ByVal hwnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal msg As Integer, ByVal wparam As Integer, ByVal lparam As Integer) As Integer

    Public Const WM_CHAR = &H102
    Public Const WM_SETFOCUS As Integer = &H7
End Module
