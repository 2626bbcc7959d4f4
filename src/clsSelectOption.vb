' Parses one option entry out of markup text into a value attribute and display text, then matches
' user input against that text. SetData fills the fields. Compare and Instring then read them to
' test exact, space-stripped, numeric-range and substring matches.
Option Explicit On
Public Class clsSelectOption
    Private mstrValue As String = ""
    Private mstrText As String = ""
    Private mstrTrimedText As String = ""
    Private mstrWideText As String = ""

    ' *************************************************************************************************************************************************
    Property Value() As String
        Get
            Return mstrValue
        End Get
        Set(ByVal Value As String)
            ' Assignments are ignored, here and in Text; the fields are filled only by SetData.
            Exit Property
        End Set
    End Property
    Property Text() As String
        Get
            Return mstrText
        End Get
        Set(ByVal Value As String)
            Exit Property
        End Set
    End Property
    ReadOnly Property TrimedText() As String
        Get
            Return mstrTrimedText
        End Get
    End Property

    ' *************************************************************************************************************************************************
    Function SetData(ByRef vstrText As String) As Boolean
        Const mconTrue = True
        Const mconFalse = False
        Dim lblnFound As Boolean = Nothing
        Dim lstrWork As String = Nothing

        Try
            ' vstrText is ByRef, so the caller's string is trimmed too.
            vstrText = vstrText.Trim()

            Do Until False
                ' After a tag has been read, text starting with "<" ends the entry and is left for
                ' the caller; empty input or a closing-tag token also ends the loop.
                If (lblnFound And vstrText.StartsWith("<")) Then Exit Do
                If (vstrText = "") Then Exit Do
                lstrWork = CutToken(vstrText)
                If (lstrWork.StartsWith("</")) Then Exit Do
                If (lstrWork.StartsWith("<")) Then
                    mstrValue = GetTagValue(lstrWork, "value")
                    lblnFound = True
                Else
                    mstrText = lstrWork
                    mstrTrimedText = mstrText.Replace("　", "")
                    mstrTrimedText = mstrTrimedText.Replace(" ", "")
                    mstrWideText = StrConv(mstrTrimedText, VbStrConv.Wide)
                End If
            Loop
            SetData = mconTrue
        Catch ex As Exception
            ' Any exception returns False, and fields set before the failure keep their new
            ' values.
            SetData = mconFalse
        End Try

    End Function

    ' *************************************************************************************************************************************************
    Function Compare(ByVal vstrTarget As String) As Boolean
        Dim llngMin As Long = 0
        Dim llngMax As Long = 999999
        Dim lblnRange As Boolean
        Dim lstrArray() As String

        If (vstrTarget = mstrText) Then Return True
        If (vstrTarget = mstrTrimedText) Then Return True
        ' Only numeric targets go on to the range test against Text.
        If (IsNumeric(vstrTarget) = False) Then Return False

        Dim lstrWork As String = mstrText.Replace("～", "-")

        If (InStr(lstrWork, "-") <= 0) Then Return False


        ' Padding keeps both sides present after the split. "10～20" becomes " 10- 20"-style parts
        ' " 10" and "20 ", so target "15" matches. "-20" leaves the lower bound at 0, and "10-"
        ' leaves the upper bound at 999999. Only the first two parts are used.
        lstrWork = " " & lstrWork & " "
        lstrArray = lstrWork.Split("-"c)
        If (IsNumeric(lstrArray(0))) Then
            lblnRange = True
            llngMin = CLng(lstrArray(0))
        End If
        If (IsNumeric(lstrArray(1))) Then
            lblnRange = True
            llngMax = CLng(lstrArray(1))
        End If
        If (lblnRange = False) Then Return False
        Return ((llngMin <= CLng(vstrTarget)) And CLng(vstrTarget) <= llngMax)
    End Function

    Function Instring(ByVal vstrTarget As String) As Boolean
        ' An empty target matches any non-empty text, since InStr returns 1 for it.
        If (InStr(mstrText, vstrTarget) > 0) Then
            Instring = True
        ElseIf (InStr(mstrTrimedText, vstrTarget) > 0) Then
            Instring = True
        Else
            Instring = False
        End If
    End Function
End Class
