' Links one form field name (LHS) to a user-info key (RHS) and fills that field in a late-bound
' HTML document. Fill is the entry point and handles only radio groups. It gets candidate strings
' from the parent's UserInfo through RHSValue, where PREF is expanded through gdicPrefecture, and
' splits them into RHSValues. It then finds the group's radio items, has the parent's HTMLRadio
' assign their IDs, and checks the first item whose label text matches a candidate. An exact match
' is tried first and a substring match second.
Option Strict Off
Option Explicit On 


Friend Class FillingTag
  Private mobjParent As clsHTMLItems
  Private mstrRHS As String
  Private mstrLHS As String
  ''' <summary>
  ''' An empty source tag makes IsRadio use the parent's HTMLRadioes table instead of parsing a tag.
  ''' </summary>
  Private mstrSourceTag As String = ""

  Sub New(ByVal vobjParent As clsHTMLItems)
    mobjParent = vobjParent
  End Sub

  Sub New(ByVal vobjParent As clsHTMLItems, ByVal vstrLHS As String, _
  ByVal vstrRHS As String)
    mobjParent = vobjParent
    mstrLHS = vstrLHS
    mstrRHS = vstrRHS
  End Sub

  Public Property RHS() As String
    Get
      RHS = mstrRHS
    End Get
    Set(ByVal Value As String)
      mstrRHS = Value
    End Set
  End Property

  Public Property LHS() As String
    Get
      LHS = mstrLHS
    End Get
    Set(ByVal Value As String)
      mstrLHS = Value
    End Set
  End Property

  Public Property SourceTag() As String
    Get
      SourceTag = mstrSourceTag
    End Get
    Set(ByVal Value As String)
      mstrSourceTag = Value
    End Set
  End Property

  Public Overrides Function Tostring() As String
    Tostring = mstrLHS & "=" & mstrRHS
  End Function

  ''' <summary>
  ''' Looks up the user's value for RHS. For PREF, a full prefecture name found in gdicPrefecture is
  ''' replaced by its comma list, for example "東京都" becomes "東京,東京都,関東". Values not in the table
  ''' pass through unchanged.
  ''' </summary>
  Default Friend ReadOnly Property RHSValue(ByVal vobjUser As clsUserInfo) As String
    Get
      RHSValue = vobjUser.GetUserInfo(RHS)
      Select Case RHS
        Case "PREF"
          If gdicPrefecture.ContainsKey(RHSValue) Then
            RHSValue = CType(gdicPrefecture(RHSValue), String)
          End If
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Returns an empty collection when the parent has no user. Empty pieces are skipped, so "a,,b"
  ''' gives two candidates.
  ''' </summary>
  Friend ReadOnly Property RHSValues() As Collection
    Get
      Dim lngIndex As Long, aryValues() As String
      Dim objUser As clsUserInfo

      RHSValues = New Collection
      objUser = mobjParent.UserInfo
      If IsNothing(objUser) Then
        Exit Property
      End If
      aryValues = Me.RHSValue(objUser).Split(CType(",", Char))
      With aryValues
        For lngIndex = .GetLowerBound(0) To .GetUpperBound(0)
          If aryValues(lngIndex) <> "" Then
            RHSValues.Add(aryValues(lngIndex))
          End If
        Next
      End With
    End Get
  End Property

  Public ReadOnly Property IsRadio() As Boolean
    Get
      If mstrSourceTag = "" Then
        IsRadio = mobjParent.HTMLRadioes.ContainsKey(mstrLHS)
      Else
        IsRadio = False
        ' String.StartsWith is case-sensitive here, and the type value must equal "radio" exactly.
        If mstrSourceTag.StartsWith("<INPUT") Then
          If GetTagValue(mstrSourceTag, "type") = "radio" Then
            IsRadio = True
          End If
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Wraps every element the document returns for the LHS name in an HTMLItem. Any exception,
  ''' including one raised while enumerating, makes the result Nothing.
  ''' </summary>
  Private Function mobjGetDocItems(ByVal doc) As Collection
    Try
      Dim objItem As HTMLItem
      Dim objHTMLItems As Object
      Dim varDocItem

      mobjGetDocItems = New Collection
      objHTMLItems = doc.all.namedItem(mstrLHS)
      For Each varDocItem In objHTMLItems
        objItem = New HTMLItem(varDocItem)
        mobjGetDocItems.Add(objItem)
        objItem.DebugPrint()
      Next
    Catch ex As Exception
      mobjGetDocItems = Nothing
    End Try
  End Function

  Private Function mobjGetDocRadioItems(ByVal doc) As Collection
    Try
      Dim lngIndex As Integer
      Dim objItem As HTMLItem
      Dim objHTMLRadio As HTMLRadio
      Dim objDocItems As Collection
      Dim strName As String
      objDocItems = mobjGetDocItems(doc)
      ' Walks backwards so that Remove(lngIndex) never shifts an item that has not been visited
      ' yet. strName ends holding the name of the lowest-indexed radio.
      For lngIndex = objDocItems.Count To 1 Step -1
        objItem = CType(objDocItems(lngIndex), HTMLItem)
        If Not objItem.IsRadio Then
          objDocItems.Remove(lngIndex)
        Else
          strName = GetTagValue(objItem.Text, "name")
          objItem.DebugPrint()
        End If
      Next
      ' Any exception here, such as a name missing from HTMLRadioes, makes the function return
      ' Nothing, and mblnFillRadio then reports False.
      objHTMLRadio = _
           CType(mobjParent.HTMLRadioes(strName), HTMLRadio)
      objHTMLRadio.DebugCheck(objDocItems)
      objHTMLRadio.ApplyID(objDocItems)
      
      mobjGetDocRadioItems = objDocItems
    Catch ex As Exception
      mobjGetDocRadioItems = Nothing
    End Try
  End Function

  ''' <summary>
  ''' Expands a two-element range into a list of ages, for example (20, 23) gives "20,21,22,23". If
  ''' the end is below the start, only the start is returned. An input that cannot be indexed
  ''' returns "".
  ''' </summary>
  Private Function mstrRangeToAges(ByVal vobjRange) As Object
    Dim lngStart As Integer, lngEnd As Integer, lngIndex As Integer
    Dim strAges As String

    Try
      lngStart = vobjRange(0)
      lngEnd = vobjRange(1)
      strAges = lngStart.ToString
      For lngIndex = lngStart + 1 To lngEnd
        strAges = strAges & "," & lngIndex.ToString
      Next
      mstrRangeToAges = strAges
    Catch ex As Exception
      mstrRangeToAges = ""
    End Try
  End Function


  ''' <summary>
  ''' Returns True only after it checks one radio item. An empty candidate list, a missing radio
  ''' group or an empty radio group returns False before any label is read.
  ''' </summary>
  Private Function mblnFillRadio(ByVal doc) As Boolean
    Dim objDocItem As HTMLItem
    Dim objHTMLLabel As HTMLLabel
    Dim lngIndex As Long, varLabelNode As String, objDocItems As Collection
    Dim objRHSValues As Collection, varRange As Object
    Dim varID As String, varRHS As String
    Dim strAges As String
    
    objRHSValues = Me.RHSValues
    If objRHSValues.Count = 0 Then
      mblnFillRadio = False
      Exit Function
    End If
    objDocItems = mobjGetDocRadioItems(doc)
    If IsNothing(objDocItems) Then
      mblnFillRadio = False
      Exit Function
    ElseIf objDocItems.Count = 0 Then
      mblnFillRadio = False
      Exit Function
    End If
    
    ' Every candidate is tried for an exact match before any substring test. An exact match for a
    ' later candidate therefore beats a substring match for an earlier one.
    For lngIndex = 1 To objRHSValues.Count
      varRHS = CType(objRHSValues.Item(lngIndex), String)
      'Start of Perfect Fit
      For Each objDocItem In objDocItems
        varID = objDocItem.ID
        If mobjParent.HTMLLabels.ContainsKey(varID) Then
          objHTMLLabel = CType(mobjParent.HTMLLabels(varID), HTMLLabel)
          varLabelNode = objHTMLLabel.AllText
          If varLabelNode = varRHS Then
            objDocItem.Item.checked = True
            mblnFillRadio = True
            Exit Function
          End If
        End If
      Next
    Next
    
    For lngIndex = 1 To objRHSValues.Count
      varRHS = CType(objRHSValues.Item(lngIndex), String)
      'Start of 部分一致
      For Each objDocItem In objDocItems
        varID = objDocItem.ID
        If mobjParent.HTMLLabels.ContainsKey(varID) Then
          objHTMLLabel = CType(mobjParent.HTMLLabels(varID), HTMLLabel)
          varLabelNode = objHTMLLabel.AllText
          ' For AGE, a label that InterpretRange turns into a start/end pair is replaced by its
          ' explicit age list. For example, a label read as 20 to 23 becomes "20,21,22,23", and
          ' the user's "22" is then found by InStr.
          Select Case RHS
            Case "AGE"
              varRange = InterpretRange(varLabelNode)
              strAges = CType(mstrRangeToAges(varRange), String)
              If strAges <> "" Then
                varLabelNode = strAges
              End If
          End Select
          ' InStr is a substring test, so a short candidate can match inside a longer label. The
          ' first item in document order wins.
          If InStr(varLabelNode, varRHS) > 0 Then
            objDocItem.Item.checked = True
            mblnFillRadio = True
            Exit Function
          End If
        End If
      Next
    Next


    mblnFillRadio = False
  End Function

  ''' <summary>
  ''' Fields that are not radio groups are never filled and always return False.
  ''' </summary>
  Friend Function Fill(ByVal doc) As Boolean
    If IsRadio Then
      Fill = mblnFillRadio(doc)
    Else
      Fill = False
    End If
  End Function

End Class
