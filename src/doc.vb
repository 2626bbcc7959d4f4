' Declares a class holding only one public string field, key.
Option Strict Off
Option Explicit On 
Friend Class doc
  Public key As String
End Class
