' Owns a VB Collection of doc objects. Add creates one, sets its key, stores it under an optional
' string key and returns it, and the other members give lookup by 1-based index or key, a count,
' removal and enumeration.
Option Strict Off
Option Explicit On
Friend Class clsFrames
	Implements System.Collections.IEnumerable
	
	'ローカル変数で、コレクションを保持します。 
	Private mCol As Collection
	
    Public Function Add(ByRef key As String, Optional ByRef sKey As String = "") As doc
		'新しいオブジェクトを作成します。 
		Dim objNewMember As doc
        objNewMember = New doc
		'プロパティの設定値 
		objNewMember.key = key
		'コレクションに追加します。 
		If Len(sKey) = 0 Then
            mCol.Add(objNewMember)
        Else
            mCol.Add(objNewMember, sKey)
		End If
		
		Add = objNewMember
		objNewMember = Nothing
		
	End Function


	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As doc
		Get
			' Unlike clsFrame, a missing index or key raises an error here.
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
