''' <summary>
''' Native entry points for the toolbar. Every string call uses the ANSI "A" export, so text outside
''' the system code page can be lost.
''' </summary>
Module winapi
    ''' <summary>
    ''' The frames of a document: its FRAME and IFRAME children in document order, each Nothing
    ''' where it did not load. Anything that is not a document has none.
    ''' </summary>
    Private Function mcolFrames(ByVal doc As Object) As List(Of mshtml.HTMLDocumentClass)
        If TypeOf doc Is mshtml.HTMLDocumentClass Then Return CType(doc, mshtml.HTMLDocumentClass).frames
        Return New List(Of mshtml.HTMLDocumentClass)
    End Function

    ''' <summary>
    ''' Does nothing; the documents are always current.
    ''' </summary>
    Public Function RefreshDoc(ByRef doc As Object) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Writes the frame documents into buf(0), buf(1) ... of the array handed in, at most
    ''' BufCount of them, and returns how many it wrote.
    ''' </summary>
    Public Function GetDoc(ByRef Browser As Object, ByRef buf As Object, ByVal BufCount As Integer) As Integer
        Dim f As List(Of mshtml.HTMLDocumentClass) = mcolFrames(Browser)
        GetDoc = Math.Min(f.Count, BufCount)
        For i As Integer = 0 To GetDoc - 1
            buf(i) = f(i)
        Next
    End Function

    ''' <summary>
    ''' Ten separate ByRef slots, so callers get at most ten documents per call. The return value
    ''' is the full frame count.
    ''' </summary>
    Public Function GetMultiDoc10(ByRef Browser As Object, ByRef buf0 As Object, ByRef buf1 As Object, ByRef buf2 As Object, ByRef buf3 As Object, ByRef buf4 As Object, ByRef buf5 As Object, ByRef buf6 As Object, ByRef buf7 As Object, ByRef buf8 As Object, ByRef buf9 As Object) As Integer
        Dim buf(9) As Object
        GetDoc(Browser, buf, 10)
        buf0 = buf(0) : buf1 = buf(1) : buf2 = buf(2) : buf3 = buf(3) : buf4 = buf(4)
        buf5 = buf(5) : buf6 = buf(6) : buf7 = buf(7) : buf8 = buf(8) : buf9 = buf(9)
        Return GetFramesLength(Browser)
    End Function

    Public Function GetFramesLength(ByRef Browser As Object) As Integer
        Return mcolFrames(Browser).Count
    End Function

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

    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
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
