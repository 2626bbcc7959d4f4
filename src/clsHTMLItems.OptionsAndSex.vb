' Sets HTML form controls (select boxes, radio groups, text inputs) from a key string.
' SelectOption first hands the element to mblnSelectOption, which turns its innerHTML into
' clsSelectOption entries and matches each comma-separated key, first exactly and then as a
' substring. If that fails, SelectOption looks for the key in the raw HTML, copies the nearest
' value= attribute, and finally scans the visible option text. FillSexObj and FillMarriageObj
' choose the action by tag name, and send collections through CollectDoubleTag first. When that
' returns Nothing, they fall back to SelectSexByOrder or SelectMarriage, which pick by element
' order.
Option Strict Off
Option Explicit On

Partial Class clsHTMLItems

    '注意 SelectOption関数を使用する為には必ず
    '　　　初期化のときに必要な値をセットしておくこと。
    'RB、CHECKBOX、SELECT BOX等

    Private Function SelectOption(ByRef obj As Object, ByRef key As String, Optional ByVal vblnTryNewMethod As Boolean = True) As Boolean
        '引数 obj は HTML 上の要素(Object)
        '   key  は 「1.」のようにして選択すべき
        '           SelectBoxのテキストの一部を渡す。
        '           RadioButtonの場合は nameを渡せばいい
        'マッチしたか戻す。
        '戻り値かtrueの場合はSelectBoxのvalueが選択されている

        Dim strHTML As String
        Dim intLen As Integer
        Dim vobjItem As Object
        Dim Cnt As Integer
        Dim strText As String
        Dim inti As Integer
        Dim intValueEnd As Integer
        Dim strKEYwk As String
        Dim blnMatched As Boolean
        Dim strValue As String
        Dim strTextOrig As String
        Dim strTextOrigSJIS As String
        Dim inti2 As Integer

        On Error GoTo ERR_SelectOption

        ' An empty key returns the default False without touching the element.
        If key = "" Then Exit Function

        strHTML = ""
        strTextOrigSJIS = ""
        strTextOrig = ""
        strValue = ""

        If vblnTryNewMethod Then
            ' Passing False for vblnTryNewMethod skips the parsed-option matcher and goes straight
            ' to raw HTML searching.
            If mblnSelectOption(obj, key) Then
                Return True
            End If
        End If

        strHTML = obj.innerHTML

        inti = InStr(strHTML, key)

        If inti <= 0 Then
            ' The key is searched again in the text returned by RemoveOptionSpaces, because the
            ' raw innerHTML did not contain it.
            strHTML = RemoveOptionSpaces(strHTML)
            inti = InStr(strHTML, key)
        End If


        If inti <= 0 Then
            key = StrConv(key, VbStrConv.Wide) '半角を全角に変換する
            inti = InStr(strHTML, key)
        End If


        If inti <= 0 Then Exit Function

        ' Steps back from the matched text to the opening "<" of the enclosing tag, so the value=
        ' found next belongs to that option or to a later one.
        inti = InStrRev(strHTML, "<", inti)

        If inti <= 0 Then Exit Function

        strHTML = Mid(strHTML, inti)

        inti2 = InStr(strHTML, "value=")

        If inti2 > 0 Then
            intValueEnd = InStr(inti2, strHTML, ">")
            ' Example: for <option value="2">2.女性</option>, inti2 is 9 and intValueEnd is 18, so
            ' Mid takes 3 characters, giving "2" with its quotes; the quoted branch then strips
            ' them to 2.
            strValue = Mid(strHTML, inti2 + 6, intValueEnd - inti2 - 6)

            If strValue.StartsWith("""") AndAlso InStr(2, strValue, """") > 0 Then

                strValue = Mid(strValue, 2, InStr(2, strValue, """") - 2)
            Else
                ' An unquoted value such as value=2 selected> is cut at the first space, giving 2.
                inti = InStr(strValue, (" "))

                If inti > 0 Then
                    strValue = Left(strValue, inti - 1)
                End If
            End If


            obj.Value = strValue

            If strValue <> "" Then
                ' A string value must be non-empty; any other type must differ from 0. In both
                ' cases selectedindex must be 0 or more, which shows the browser accepted the
                ' value.
                If TypeName(obj.Value) = "String" AndAlso obj.value <> "" AndAlso obj.selectedindex >= 0 Then
                    Return True
                ElseIf obj.Value <> 0 AndAlso obj.selectedindex >= 0 Then
                    Return True
                End If
            End If
        End If

        ' 見つからなかったら 要素をまわしながらONにする
        strText = ""
        strKEYwk = ""
        blnMatched = False
        ' The text scan runs only for single-select lists; every other element type ends with
        ' False here.
        If obj.Type = "select-one" Then

            intLen = obj.length

            For Cnt = 0 To intLen - 1

                vobjItem = obj.Item(Cnt)

                strText = vobjItem.Text
                strText = RemoveSpaces(strText)

                If (InStr(strText, key) > 0) Then
                    blnMatched = True
                Else
                    ' When the trimmed option text does not contain key, it is narrowed to
                    ' half-width and tested again. The first option that matches is selected.
                    strKEYwk = StrConv(strText, VbStrConv.Narrow) '全角を半角に変換する
                    If (InStr(strKEYwk, key) > 0) Then
                        blnMatched = True
                    End If
                End If

                If blnMatched Then
                    'マッチした
                    vobjItem.Selected = True
                    Return True
                End If

            Next
        End If

    ' Both normal fall-through and the error handler end here, so any late-bound failure makes the
    ' function return False.
    Exit_SelectOption:
        SelectOption = False
        Exit Function

    ERR_SelectOption:
        Resume Exit_SelectOption

    End Function

    ''' <summary>
    ''' Tries up to three passes in order: an exact Compare against every parsed option, a substring
    ''' Instring test, then a plain text scan. Earlier keys in vstrKeys take priority within each
    ''' pass.
    ''' </summary>
    Private Function mblnSelectOption(ByRef obj As Object, ByRef vstrKeys As String, Optional ByRef boolRemoveSpaces As Boolean = False, Optional ByRef boolLoose As Boolean = False) As Boolean
        '引数 obj は HTML 上の要素(Object)
        '   vstrKeys  は 「1.」のようにして選択すべき
        '           SelectBoxのテキストの一部を渡す。
        '           複数の文字列は半角カンマで区切って渡す
        'マッチしたか戻す。
        '戻り値かtrueの場合はSelectBoxのvalueが選択されている

        Dim strHTML As String
        Dim intLen As Integer
        Dim vobjItem As Object
        Dim colValues As Collection
        Dim objoptionclass As clsSelectOption
        Dim strText As String
        Dim strKEYwk As String
        Dim strKey As String
        Dim arrKey() As String
        Dim strOrigHTML As String
        Dim strOrigHTMLSJIS As String

        Dim blnSelected As Boolean
        Dim i As Integer

        strHTML = ""
        strOrigHTMLSJIS = ""
        strOrigHTML = ""
        colValues = New Collection

        On Error GoTo ERR_mblnlSelectOption

        If vstrKeys = "" Then Exit Function

        arrKey = Split(vstrKeys, ",")
        strHTML = obj.innerHTML
        ' Line breaks and &nbsp; are removed so option text split across lines still compares as
        ' one string.
        strHTML = strHTML.Replace(vbLf, "").Replace(vbCr, "")
        strHTML = strHTML.Replace("&nbsp;", "")
        ' The loop ends only when strHTML is empty or SetData returns something other than True.
        ' Each successful SetData call must therefore shorten strHTML, or the loop never ends.
        Do
            If strHTML = "" Then Exit Do
            objoptionclass = New clsSelectOption()
            If objoptionclass.SetData(strHTML) <> True Then Exit Do
            colValues.Add(objoptionclass)
            objoptionclass = Nothing

        Loop
        For Each strKey In arrKey
            For Each objoptionclass In colValues
                ' After the first option that matches a key, Exit For moves on to the next key,
                ' even if setting that value did not take.
                If objoptionclass.Compare(strKey) = True Then
                    obj.Value = objoptionclass.Value
                    If objoptionclass.Value <> "" Then
                        If TypeName(obj.Value) = "String" AndAlso obj.value <> "" AndAlso obj.selectedindex >= 0 Then
                            Return True
                        ElseIf obj.Value <> 0 AndAlso obj.selectedindex >= 0 Then
                            Return True
                        End If
                    End If
                    Exit For
                End If
            Next

        Next
        For Each strKey In arrKey
            For Each objoptionclass In colValues
                ' Substring pass, run only after no key matched any option exactly.
                If objoptionclass.Instring(strKey) = True Then
                    obj.Value = objoptionclass.Value
                    If objoptionclass.Value <> "" Then
                        If TypeName(obj.Value) = "String" AndAlso obj.value <> "" AndAlso obj.selectedindex >= 0 Then
                            Return True
                        ElseIf obj.Value <> 0 AndAlso obj.selectedindex >= 0 Then
                            Return True
                        End If
                    End If
                    Exit For
                End If
            Next

        Next

        strText = ""
        strKEYwk = ""
        blnSelected = False
        ' Last resort, like the scan in SelectOption: an option is selected if its trimmed text,
        ' or that text narrowed to half-width, contains any of the keys.
        If obj.Type = "select-one" Then

            intLen = obj.length

            For i = 0 To intLen - 1

                vobjItem = obj.Item(i)

                strText = vobjItem.Text
                strText = RemoveSpaces(strText)
                For Each strKey In arrKey
                    If (InStr(strText, strKey) > 0) Then
                        blnSelected = True
                        Exit For
                    Else
                        'マッチしない場合は 全角を半角に変換してみる
                        strKEYwk = StrConv(strText, VbStrConv.Narrow)
                        If (InStr(strKEYwk, strKey) > 0) Then
                            blnSelected = True
                            Exit For
                        End If
                    End If
                Next

                If blnSelected Then
                    'マッチした
                    vobjItem.Selected = True
                    Return True
                End If

            Next
        End If

Exit_mblnSelectOption:
        Return False

ERR_mblnlSelectOption:
        ' Any error while parsing or setting returns False, so SelectOption goes on to its own
        ' fallbacks.
        Return False

    End Function

    Private Sub FillSexObj(ByRef obj As Object, ByRef lhs As Object, ByRef rhs As String)

        Dim objwk As Object
        Dim strTagName As String
        Dim strKey As String

        strKey = ""
        strTagName = ""

        ' With Resume Next, a failed late-bound call skips to the next line instead of leaving the
        ' Sub.
        On Error Resume Next

        If IsNothing(obj) Then
            Exit Sub
        End If

        If InStr(TypeName(obj), "Collection") > 0 Then
            '複数あるので 最初にindex[0].parentElementで風斬りしてみて風切れなければループする
            'でも、面倒なので

            objwk = CollectDoubleTag(obj)

            If objwk Is Nothing Then
                ' When SelectSexByOrder returns False, execution falls through to the tag-name
                ' dispatch with the collection itself.
                If SelectSexByOrder(obj, rhs) Then
                    Exit Sub
                End If
            Else
                FillSexObj(objwk, lhs, rhs)
                Exit Sub
            End If

        End If

        strTagName = obj.tagName

        If strTagName = "INPUT" OrElse strTagName = "TEXTAREA" Then

            If obj.type = "radio" Then
                ' A single radio element is checked whatever rhs contains. A text input or
                ' textarea receives rhs verbatim.
                obj.checked = True

            Else
                obj.Value = rhs

            End If

        ElseIf strTagName = "SELECT" Then
            ' rhs is passed ByRef as the key, so SelectOption may widen it.
            SelectOption(obj, rhs)

        ElseIf strTagName <> "" Then

        End If

    End Sub

    Private Sub FillMarriageObj(ByRef obj As Object, ByRef lhs As Object, ByRef rhs As String)

        Dim objwk As Object
        Dim strTagName As String
        Dim blnMarriageFlg As Boolean

        strTagName = ""

        On Error Resume Next

        ' Only a value containing 既婚 counts as married. Anything else, including an empty string,
        ' is written to text inputs as 未婚.
        blnMarriageFlg = (InStr(rhs, "既婚") > 0)

        If InStr(TypeName(obj), "Collection") > 0 Then
            '複数あるので 最初にindex[0].parentElementで風斬りしてみて風切れなければループする
            'でも、面倒なので

            objwk = CollectDoubleTag(obj)

            If objwk Is Nothing Then
                If SelectMarriage(obj, blnMarriageFlg) Then
                    Exit Sub
                End If
            Else
                FillMarriageObj(objwk, lhs, rhs)
                Exit Sub
            End If

        End If

        If Not IsNothing(obj) Then
            strTagName = obj.tagName
        End If

        If strTagName = "INPUT" Or strTagName = "TEXTAREA" Then

            If blnMarriageFlg Then
                obj.Value = "既婚"
            Else
                obj.Value = "未婚"
            End If

        ElseIf strTagName = "SELECT" Then

            SelectMarriage(obj, blnMarriageFlg)

        ElseIf strTagName <> "" Then


        End If

    End Sub
    ''' <summary>
    ''' Assumes the choices come in a fixed order, one for each sex. It finds whether 男 or 女 appears
    ''' first near the elements, then sets status on the first or second usable element.
    ''' </summary>
    Private Function SelectSexByOrder(ByRef objs As Object, ByRef Sex As String) As Boolean
        '「1.男性」「2.女性」という選択肢の順を利用
        '階層が深い
        On Error GoTo Exit_SelectSexByOrder


        Dim strHTML As String
        Dim intLenMen As Integer
        Dim intLenWomen As Integer
        Dim intEndIndex As Integer
        Dim intStartUp As Integer
        Dim intEndUp As Integer
        Dim intCnt As Integer
        Dim intMenPoint As Integer
        Dim intWomenPoint As Integer
        Dim intUp As Integer
        Dim msatarget As Object
        Dim obj As Object
        Dim colStatusObjects As Collection
        Dim blnReverse As Boolean
        Dim strObjectType As String

        ' A VB Collection is 1-based and a DOM collection is 0-based, so the start and end indices
        ' are shifted to match.
        If TypeName(objs) = "Collection" Then
            intLenMen = objs.Count
            intStartUp = 1
            intEndUp = 2
            intEndIndex = intLenMen
        Else
            intLenMen = objs.length
            intStartUp = 0
            intEndUp = 1
            intEndIndex = intLenMen - 1
        End If

        If intLenMen < 2 Then
            Exit Function
        End If

        strHTML = objs(intStartUp).outerhtml

        ' Character positions are used only to compare order. Example: 男 at position 20 and 女 at
        ' 40 give men 1 and women 2.
        intLenMen = InStr(strHTML, "男")
        intLenWomen = InStr(strHTML, "女")

        If intLenMen > 0 And intLenWomen > 0 Then
            If intLenMen < intLenWomen Then
                intMenPoint = 1
                intWomenPoint = 2
            Else
                intMenPoint = 2
                intWomenPoint = 1
            End If

        ElseIf intLenMen > 0 Then
            intMenPoint = 1
            intWomenPoint = 2

        ElseIf intLenWomen > 0 Then
            intMenPoint = 2
            intWomenPoint = 1

        Else

            ' When the first element's HTML names neither sex, up to five ancestor levels are
            ' searched. The first ancestor whose innerHTML contains either character is used.
            msatarget = objs.Item(intStartUp).parentElement

            For intUp = 1 To 5
                strHTML = msatarget.innerHTML
                intMenPoint = InStr(strHTML, "男")
                intWomenPoint = InStr(strHTML, "女")

                If intMenPoint > 0 Or intWomenPoint > 0 Then
                    Exit For
                End If

                msatarget = msatarget.parentElement
            Next
        End If


        If intMenPoint <= 0 And intWomenPoint <= 0 Then
            Exit Function
        End If

        ' When only 男 was found, 男 is treated as the first choice: Sex 男 picks element 1 and any
        ' other value picks element 2.
        If intMenPoint > 0 And intWomenPoint <= 0 Then

            If Sex = "男" Then
                blnReverse = True
            Else
                blnReverse = False
            End If

        ElseIf intMenPoint <= 0 And intWomenPoint > 0 Then


            If Sex = "男" Then

                blnReverse = False
            Else

                blnReverse = True
            End If

        Else

            ' Example: with 男 before 女, Sex 女 gives blnReverse False, which picks element 2, and
            ' Sex 男 picks element 1. A Sex value other than 男 or 女 always ends with element 2.
            If Sex = "女" And intMenPoint < intWomenPoint Then
                blnReverse = False

            ElseIf Sex = "女" And intWomenPoint < intMenPoint Then
                blnReverse = True

            ElseIf Sex = "男" And intMenPoint < intWomenPoint Then
                blnReverse = True

            Else
                blnReverse = False

            End If

        End If


        colStatusObjects = New Collection
        For intCnt = intStartUp To intEndIndex
            obj = objs.item(intCnt)
            strObjectType = obj.GetType.ToString
            ' Table, anchor and hidden elements are skipped, so the count of 1 or 2 refers only to
            ' visible, selectable inputs.
            If InStr(strObjectType, "TableClass") <= 0 AndAlso Not IsNothing(obj) AndAlso InStr(strObjectType, "Anchor") <= 0 AndAlso obj.type <> "hidden" Then
                colStatusObjects.Add(obj)
            End If
        Next

        ' If fewer than two elements remain, Item raises an error and the function returns False
        ' through Exit_SelectSexByOrder.
        If blnReverse Then
            obj = colStatusObjects.Item(1)
        Else
            obj = colStatusObjects.Item(2)
        End If

        ' status is set through late binding on whichever element was chosen.
        obj.status = True

        Return True

Exit_SelectSexByOrder:
        Exit Function
    End Function
    Private Function mblnSelectHTMLSelectElementClass(ByVal vobjSelectElement As mshtml.HTMLSelectElement, ByVal ParamArray vstrValues() As String) As Boolean
        Dim i As Integer
        Dim intLen As Integer
        Dim vobjItem As Object

        Try

            intLen = vobjSelectElement.length
            For i = 0 To intLen - 1

                vobjItem = vobjSelectElement.item(i)

            Next
        Catch ex As Exception

        End Try
        ' Returns False in every case. The loop only reads each option item, and the empty Catch
        ' swallows any exception from the element.
        Return False
    End Function

End Class
