' Wraps a VB Collection of name values, each with an optional string key, and gives lookup by key
' or 1-based index, a count, removal and For Each enumeration.
Option Strict Off
Option Explicit On
Friend Class clsFrame
	Implements System.Collections.IEnumerable
	Public document As Object
	
	'ローカル変数で、コレクションを保持します。 
    Private mCol As Collection
	''' <summary>
	''' An empty key adds the value without a key, and a key that is already present makes
	''' Collection.Add raise an error.
	''' </summary>
	Public Sub AddNames(ByRef names As Object, Optional ByRef key As String = "")
		'コレクションに追加します。 
		If Len(key) = 0 Then 
           mCol.Add(names)
        Else

            mCol.Add(names, key)
		End If
	End Sub


	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As String
		Get
			' A missing index or key does not raise an error here; the result is simply left
			' unset.
			On Error Resume Next
			Item = mCol.Item(vntIndexKey)
		End Get
	End Property


	Public ReadOnly Property Count() As Integer
		Get
			Count = mCol.Count
		End Get
	End Property


	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		GetEnumerator = mCol.GetEnumerator
	End Function

	Public Sub Remove(ByRef vntIndexKey As Object)
		mCol.Remove(vntIndexKey)
	End Sub
	
	
	Private Sub Class_Initialize_Renamed()
		'コレクションを作成します。 
        mCol = New Collection

	End Sub
    Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		'クラスが終了している場合、 
		'コレクションのインスタンスを終了します。 
        mCol = Nothing
	End Sub
End Class
