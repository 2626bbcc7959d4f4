' Plain record for one form element: its tag, name, data type, block name, source index and
' on-screen position and size; DataType starts empty.
Option Strict Off
Option Explicit On
Friend Class clsHTMLItem
	Public tagName As Object
	Public Name As String
	Public DataType As String
    Public Left_Renamed As Integer
    Public Top As Integer
    Public Height As Integer
    Public Width As Integer
	Public BlockName As String
	Public sourceIndex As Integer
	
	Private Sub Class_Initialize_Renamed()
		DataType = ""
	End Sub
    Public Sub New()
		MyBase.New()
		Class_Initialize_Renamed()
	End Sub
End Class
