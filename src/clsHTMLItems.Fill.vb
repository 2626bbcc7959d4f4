' Fills an HTML document's form fields from user data, driven by the entries in FillingTags. Fill
' parses each entry as "name=KEY1+KEY2" and builds the value by joining UserInfo lookups. It
' resolves the name with GetDocItem and picks a helper by key for text, select, birth date, age,
' sex, job and similar fields. Each helper handles a single element and, where it checks for one,
' an HTMLElementCollection, usually skipping hidden items. Errors are resumed past, so one failing
' field does not stop the others.
Option Strict Off
Option Explicit On

Partial Friend Class clsHTMLItems

    Public Function Fill(ByRef doc As Object) As Boolean
        Dim strLhs As String = "", strRhs As String = "", i As Integer
        Dim obj As Object = Nothing, lhs As Object
        Dim strPref As String = ""
        Dim fDone As Boolean, fDone2 As Boolean
        Dim FillingTag As FillingTag
        Dim varValue As Object
        Dim pos As Integer
        Dim strItems1() As String
        Dim strItems2 As String = ""
        Dim strLhs2 As String = ""
        'イベントハンドラの中でエラーが起きても無視して次に進む
        On Error Resume Next
        ' boolYearJapan is cleared at the start of every run, so a value set during an earlier
        ' call does not carry into this one.
        boolYearJapan = False
        ' An empty FillingTags is the only case that returns False; any other run returns True,
        ' even if single fields fail.
        If FillingTags.Count = 0 Then Return False

        For i = 1 To FillingTags.Count ' Loop for each fieldTag
            fDone = False
            ' An entry may be a FillingTag object, which is kept so it can fill itself below; its
            ' ToString is still parsed like a plain string entry.
            varValue = FillingTags.Item(i)
            If TypeName(varValue) = "FillingTag" Then
                FillingTag = varValue
                fDone = True
            End If
            ' Example: "zip=+ZIP1+ZIP2" becomes "zip=ZIP1+ZIP2", and splitting at the last "="
            ' gives name "zip" and keys "ZIP1+ZIP2". Any earlier "=" stays inside the name.
            strItems2 = Replace(FillingTags.Item(i).ToString, "=+", "=")
            pos = InStrRev(strItems2, "=")
            strLhs = ""
            strLhs2 = ""
            If pos > 0 Then
                strLhs = Left(strItems2, pos - 1)
                strLhs2 = Mid(strItems2, pos + 1)
            End If
            strItems1 = Split(strLhs2, "+")
            ' The user values for the keys are joined with no separator, so ZIP1 "123" and ZIP2
            ' "4567" give "1234567".
            strRhs = CStr(ConnectRhs(strItems1))
            lhs = strLhs
            obj = Nothing
            ' obj is resolved only when there is a name, and it is also the element the page
            ' scrolls to after the loop.
            If strLhs <> "" Then obj = GetDocItem(doc, strLhs)
            ' A FillingTag entry is skipped below only when its own Fill returned True; otherwise
            ' it still goes through the key dispatch.
            If fDone = True Then fDone2 = FillingTag.Fill(doc)

            ' Order matters: specific keys are tested before the keys they contain, such as
            ' BIRTHYEARCNT, BIRTHYEARTYPE and BIRTHYEAR_JAPAN before BIRTHYEAR, PREFSEL before
            ' PREF, and AGENENDAI before AGE. Reordering changes which helper runs.
            If strLhs = "" Or (fDone And fDone2) Then
                GoTo NextFields
            ElseIf InStrMulti(strLhs2, "BIRTHYEARCNT") > 0 Then ' 間隔で生年月日記入欄に記入
                FillBirthYearCount(doc, strLhs, strLhs2)
            ElseIf InStrMulti(strLhs2, "ZIPNOHAIFUN") > 0 Then '振り分け郵便番号に分散記入
                FillText(doc, strLhs, strRhs)
            ElseIf InStrMulti(strLhs2, "MOBILE_EMAIL2") > 0 Then 'メルアドの変更
                FillTextSelect(doc, strLhs, strRhs)
            ElseIf InStrMulti(strLhs2, "NAME", "ADDRESS", "TEL", "FAX", "EMAIL", "ZIP", "ID", "PASSWORD") > 0 Then
                FillText(doc, strLhs, strRhs)
            ElseIf strRhs = "" Then
                'strRhsの中身がないなら処理を省略
                GoTo NextFields
            ElseIf InStrMulti(strLhs2, "PREFSEL") > 0 Then '選択形式都道府県選択
                ' The prefecture dictionary gives a second candidate, so FillSelect tries strRhs,
                ' then strPref, then the fixed "その他" option.
                strPref = CStr(Dic.gdicPrefecture.Item(strRhs))
                FillSelect(doc, strLhs, strRhs, strPref, "その他")
            ElseIf InStrMulti(strLhs2, "PREF") > 0 Then '他の都道府県選択
                strPref = CStr(Dic.gdicPrefecture.Item(strRhs))
                FillTextSelect(doc, strLhs, strRhs, strPref, "その他")
            ElseIf InStrMulti(strLhs2, "BIRTHDATE") > 0 Then '208から生年月日データを分割
                FillBirthDate(doc, strLhs, strRhs, "")
            ElseIf InStrMulti(strLhs2, "BIRTHYEARTYPE") > 0 Then ' 生年月日の年の種類
                FillBirthYearType(doc, strLhs, strLhs2)
            ElseIf InStrMulti(strLhs2, "AB0BIRTHYEAR") > 0 Then ' 誕生年の選択
                FillTextSelect(doc, strLhs, strRhs)
            ElseIf InStrMulti(strLhs2, "BIRTHYEAR_JAPAN") > 0 Then ' 誕生年和暦の選択
                FillBirthYear(doc, strLhs, strLhs2, True)
            ElseIf InStrMulti(strLhs2, "BIRTHYEAR", "BIRTHYEAR34") > 0 Then ' 誕生年の選択
                FillBirthYear(doc, strLhs, strLhs2, False)
            ElseIf InStrMulti(strLhs2, "BIRTHMONTH") > 0 Then '誕生月の選択
                FillTextSelect(doc, strLhs, strRhs)
            ElseIf InStrMulti(strLhs2, "BIRTHDAY") > 0 Then '誕生月・年・日の選択
                FillTextSelect(doc, strLhs, strRhs)
            ElseIf InStr(strLhs2, "MARRIAGE") > 0 Then
                FillMarriageObj(obj, strLhs, strRhs)
            ElseIf InStr(strLhs2, "AGENENDAI") > 0 Then '年代での年齢選択
                FillAgeNendaiObj(obj, strRhs)
            ElseIf InStr(strLhs2, "AGE") > 0 Then ' 年齢の選択
                FillAgeObj(obj, strRhs)
            ElseIf InStr(strLhs2, "SEX") > 0 Then
                FillSexObj(obj, strLhs, strRhs)
            ElseIf InStr(strLhs2, "JOB") > 0 Then
                FillJobObj(obj, strRhs)
            End If
NextFields:
        Next
        ' obj comes from the last entry only, so the scroll happens only when that entry had a
        ' name that resolved to an element.
        If Not IsNothing(obj) Then '2012/11/20
            obj.scrollIntoView(True)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Each key is looked up through UserInfo.GetUserInfo and the results are appended in key order
    ''' into one string.
    ''' </summary>
    Private Function ConnectRhs(ByRef rhs() As String) As Object
        Dim i As Integer, sRet As String = ""
        For i = LBound(rhs) To UBound(rhs)
            sRet = sRet & UserInfo.GetUserInfo(rhs(i))
        Next i
        ConnectRhs = sRet
    End Function

    'textタグへの入力，対とするタグがない場合と常に入力する場合はこちらの関数を使ってよい
    Private Sub FillText(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String)
        ' The name is resolved against doc and the value is written by FillTextObj, which handles
        ' single elements and collections.
        Dim obj As Object
        On Error Resume Next
        obj = GetDocItem(doc, CStr(lhs))
        FillTextObj(obj, rhs)
    End Sub

    Private Sub FillTextObj(ByRef obj As Object, ByRef rhs As String)
        Dim i As Integer, objElmt As Object
        On Error Resume Next
        ' In a collection, hidden and radio items are left untouched and every other item gets
        ' rhs; a single element is written whatever its type.
        If InStr(TypeName(obj), "HTMLElementCollection") > 0 Then
            For i = 0 To obj.length - 1
                objElmt = obj(i)
                Select Case objElmt.type
                    Case "hidden", "radio"
                    Case Else
                        objElmt.Value = rhs
                End Select
            Next i
        Else
            If Not obj Is Nothing Then
                obj.Value = rhs
            End If
        End If
    End Sub

    'optionタグへの入力時は以下の関数をcallします
    Private Sub FillSelect(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String, Optional ByRef rhs2 As String = "", Optional ByRef rhs3 As String = "")
        ' In a collection, each non-hidden item is first assigned rhs directly. If it does not
        ' read back as rhs, SelectOption tries rhs, then rhs2, then rhs3, each only when non-empty
        ' and the previous try returned False.
        Dim obj As Object, objElmt As Object
        Dim i As Integer
        Dim fDone As Boolean
        On Error Resume Next
        obj = GetDocItem(doc, CStr(lhs))
        If InStr(TypeName(obj), "HTMLElementCollection") > 0 Then
            For i = 0 To obj.length - 1
                objElmt = obj(i)
                If objElmt.Type <> "hidden" Then
                    objElmt.Value = rhs
                    If objElmt.Value <> rhs Then
                        fDone = SelectOption(objElmt, rhs, True)
                        If Not fDone And Not rhs2 = "" Then
                            fDone = SelectOption(objElmt, rhs2, True)
                            If Not fDone And Not rhs3 = "" Then fDone = SelectOption(objElmt, rhs3, True)
                        End If
                    End If
                End If
            Next i
        Else
            ' A single element is handled only when it is a SELECT. It gets no direct assignment,
            ' and SelectOption runs only when its current value differs from rhs.
            If obj.tagName <> "SELECT" Then Exit Sub
            If Not obj.Value = rhs Then
                fDone = SelectOption(obj, rhs, True)
                If Not fDone And Not rhs2 = "" Then
                    fDone = SelectOption(obj, rhs2, True)
                    If Not fDone And Not rhs3 = "" Then fDone = SelectOption(obj, rhs3, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' For a collection, vstrRHS(0) is assigned directly, and if it is not accepted, vstrRHS(1)
    ''' onward go through SelectOption. The first success ends the whole sub. A single SELECT tries
    ''' every value from index 0.
    ''' </summary>
    Private Sub FillSelectMulti(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String, ByVal ParamArray vstrRHS() As String)
        Dim obj As Object
        Dim objElmt As Object
        Dim i As Integer, j As Integer
        Dim fDone As Boolean
        Dim strRhs As String
        On Error Resume Next
        obj = GetDocItem(doc, CStr(lhs))
        If InStr(TypeName(obj), "HTMLElementCollection") > 0 Then
            For i = 0 To obj.length - 1
                objElmt = obj(i)
                If objElmt.Type <> "hidden" Then
                    strRhs = vstrRHS(0)
                    objElmt.Value = strRhs
                    If objElmt.Value <> strRhs Then
                        For j = 1 To UBound(vstrRHS)
                            fDone = SelectOption(objElmt, vstrRHS(j), True)
                            If fDone = True Then Exit Sub
                        Next j
                    End If
                End If
            Next i
        End If
        If Not obj.tagName = "SELECT" Then Exit Sub
        For j = 0 To UBound(vstrRHS)
            fDone = SelectOption(obj, vstrRHS(j), True)
            If fDone = True Then Exit Sub
        Next j
    End Sub

    ''' <summary>
    ''' Works on an already resolved element and returns at once on Nothing. Unlike FillSelectMulti,
    ''' the collection fallback starts at index 0, and a single SELECT skips empty values: ("",
    ''' "Tokyo") tries only "Tokyo".
    ''' </summary>
    Private Sub FillSelectObj(ByRef obj As Object, ByVal ParamArray vstrRHS() As String)
        Dim objElmt As Object
        Dim i As Integer, j As Integer
        Dim fDone As Boolean
        Dim strTmp As String
        Dim strRhs As String
        On Error Resume Next
        If IsNothing(obj) Then Exit Sub
        strTmp = vstrRHS(0)
        If InStr(TypeName(obj), "HTMLElementCollection") > 0 Then
            For i = 0 To obj.length - 1
                objElmt = obj(i)
                If objElmt.Type <> "hidden" Then
                    objElmt.Value = strTmp
                    If objElmt.Value <> strTmp Then
                        For j = 0 To UBound(vstrRHS)
                            fDone = SelectOption(objElmt, vstrRHS(j), True)
                            If fDone Then Exit Sub
                        Next
                    End If
                End If
            Next i
        End If
        If Not obj.tagName = "SELECT" Then Exit Sub
        For j = 0 To UBound(vstrRHS)
            strRhs = vstrRHS(j)
            If strRhs <> "" Then fDone = SelectOption(obj, strRhs, True)
            If fDone Then Exit Sub
        Next j
    End Sub

    'radioタグへの入力時は以下の関数をcallしてください
    Private Sub FillRadio(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String)
        Dim obj As Object, objElmt As Object
        Dim i As Integer
        On Error Resume Next
        obj = GetDocItem(doc, CStr(lhs))
        ' A single radio is checked when its value is rhs. For a collection, the element whose value
        ' is rhs is checked; hidden ones are skipped. No value is written.
        If Not InStr(TypeName(obj), "HTMLElementCollection") > 0 Then
            If Not obj Is Nothing Then
                If obj.Value = rhs Then obj.checked = True
            End If
            Exit Sub
        End If
        For i = 0 To obj.length - 1
            objElmt = obj(i)
            If objElmt.Type <> "hidden" And objElmt.Value = rhs Then objElmt.checked = True
        Next i
    End Sub

    ''' <summary>
    ''' Applies the same checking rules as FillRadio to an element the caller has already resolved.
    ''' </summary>
    Private Sub FillRadioObj(ByRef obj As Object, ByRef rhs As String)
        Dim objElmt As Object
        Dim i As Integer
        On Error Resume Next
        If Not InStr(TypeName(obj), "HTMLElementCollection") > 0 Then
            If Not obj Is Nothing Then
                If obj.Value = rhs Then obj.checked = True
            End If
            Exit Sub
        End If
        For i = 0 To obj.length - 1
            objElmt = obj(i)
            If objElmt.Type <> "hidden" And objElmt.Value = rhs Then objElmt.checked = True
        Next i
    End Sub

    Private Sub WalkElementCollection(ByRef doc As Object, ByRef lhs As Object, ByRef rhs As String)
        Dim obj As Object
        Dim objElmt As Object
        Dim i As Integer
        On Error Resume Next
        obj = GetDocItem(doc, CStr(lhs))
        For i = 0 To obj.length
            objElmt = obj(i)
        Next i
    End Sub

    'TEXTの値とSELECT値を複合させたFILL
    Private Sub FillTextSelect(ByRef doc As Object, ByRef lhs As Object, ByVal ParamArray vstrRHS() As String)
        ' Resolves the name, stops when nothing is found, and hands the whole value list to
        ' FillTextSelectObj. Fill passes either one value or a value with prefecture fallbacks.
        Dim obj As Object

        On Error Resume Next
        obj = GetDocItem(doc, CStr(lhs))
        If IsNothing(obj) Then Exit Sub

        FillTextSelectObj(obj, vstrRHS)
    End Sub
End Class
