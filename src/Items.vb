Option Strict Off
Option Explicit On

''' <summary>
''' Wraps a Collection of clsItem objects, looked up by 1-based position or by string key.
''' </summary>
Friend Class Items
	Implements System.Collections.IEnumerable
	
	Private mCol As Collection
	
	Function AddObject(ByRef obj As clsItem, Optional ByRef sKey As String = "") As Object
		
	End Function
	
	''' <summary>
	''' Returns the new member so the caller can keep working with it after it has been stored.
	''' </summary>
	Function Add(ByRef tagName As Object, ByRef id As Object, ByRef naming As Object, ByRef Order As Object, Optional ByRef sKey As String = "") As clsItem
		'create a new object
		Dim objNewMember As clsItem
		objNewMember = New clsItem
		
		'set the properties passed into the method
		If IsReference(tagName) Then
			objNewMember.tagName = tagName
		Else
			objNewMember.tagName = tagName
		End If
		If IsReference(id) Then
			objNewMember.id = id
		Else
			objNewMember.id = id
		End If
		If IsReference(naming) Then
			objNewMember.naming = naming
		Else
			objNewMember.naming = naming
		End If
		If IsReference(Order) Then
			objNewMember.Order = Order
		Else
			objNewMember.Order = Order
		End If
		' An empty key stores the item without a key, so it can be found only by position. A key
		' already in use makes Collection.Add throw and nothing is added.
		If Len(sKey) = 0 Then
			mCol.Add(objNewMember)
		Else
			mCol.Add(objNewMember, sKey)
		End If
		
		'return the object created
		Add = objNewMember
		objNewMember = Nothing
		
	End Function
	
	''' <summary>
	''' An Integer argument is a 1-based position and a String argument is a key, so x(1) is the
	''' first item added.
	''' </summary>
	Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As clsItem
		Get
			'used when referencing an element in the collection
			'vntIndexKey contains either the Index or Key to the collection,
			'this is why it is declared as a Variant
			'Syntax: Set foo = x.Item(xyz) or Set foo = x.Item(ByVal/key)
			Item = mCol.Item(vntIndexKey)
		End Get
	End Property
	
	
	Public ReadOnly Property Count() As Integer
		Get
			'used when retrieving the number of elements in the
			'collection. Syntax: Debug.Print x.Count
			Count = mCol.Count
		End Get
	End Property
	
	Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
		
	End Function
	
	''' <summary>
	''' Removing an item shifts every later item down one position, while keys stay the same.
	''' </summary>
	Sub Remove(ByRef vntIndexKey As Object)
		'used when removing an element from the collection
		'vntIndexKey contains either the Index or Key, which is why
		'it is declared as a Variant
		'Syntax: x.Remove(xyz)
		
		mCol.Remove(vntIndexKey)
	End Sub
	
	
	
	
	Private Sub Class_Initialize_Renamed()
		'creates the collection when this class is created
		mCol = New Collection
	End Sub
	
	Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
	
	Private Sub Class_Terminate_Renamed()
		'destroys collection when this class is terminated
		mCol = Nothing
	End Sub
	''' <summary>
	''' Clears the collection reference before base finalization runs.
	''' </summary>
	Protected Overrides Sub Finalize()
		Class_Terminate_Renamed()
		MyBase.Finalize()
	End Sub
End Class
