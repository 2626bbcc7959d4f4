' Holds one item's tag name, id, naming, order and value as untyped fields.
Option Strict Off
Option Explicit On 
Friend Class clsItem
	Public tagName As Object
	Public id As Object
	Public naming As Object
	Public Order As Object
	Public Value As Object
End Class
