' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), written from
' the program's calls: the Support functions, FixedLengthString and the two enums it uses.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Enum MouseButtonConstants
        RightButton = 2
    End Enum

    Public Enum FormShowConstants
        Modal = 1
    End Enum

    Public Module Support

        ' Twips per pixel, read once from the screen's DPI; 15 (96 DPI) when there is no screen.
        Private twipsX As Single
        Private twipsY As Single

        Private Sub ReadScreenDpi()
            If twipsX <> 0 Then Exit Sub
            twipsX = 15
            twipsY = 15
            Try
                Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                    If g.DpiX > 0 Then twipsX = 1440 / g.DpiX
                    If g.DpiY > 0 Then twipsY = 1440 / g.DpiY
                End Using
            Catch
            End Try
        End Sub

        Public Function TwipsPerPixelX() As Single
            ReadScreenDpi()
            Return twipsX
        End Function

        Public Function TwipsPerPixelY() As Single
            ReadScreenDpi()
            Return twipsY
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY()
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

        ' The program's folder, like VB6 App.Path: no trailing separator.
        Public Function GetPath() As String
            Dim asm As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
            If asm IsNot Nothing Then Return System.IO.Path.GetDirectoryName(asm.Location)
            Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar)
        End Function

        ' The program carries no string table, so no ID can be found.
        Public Function LoadResString(ByVal ID As Integer) As String
            Throw New System.Resources.MissingManifestResourceException("Resource with identifier '" & ID & "' not found")
        End Function

        ' The text a ComboBox or ListBox shows for its item at Index.
        Public Function GetItemString(ByVal Control As Control, ByVal Index As Integer) As String
            If TypeOf Control Is ListBox Then
                Dim lst As ListBox = CType(Control, ListBox)
                Return lst.GetItemText(lst.Items(Index))
            End If
            Dim cmb As ComboBox = CType(Control, ComboBox)
            Return cmb.GetItemText(cmb.Items(Index))
        End Function

        Public Sub ShowForm(ByVal Form As Form, Optional ByVal Modal As Integer = 0, Optional ByVal OwnerForm As Form = Nothing)
            If Modal = FormShowConstants.Modal Then
                Form.ShowDialog(OwnerForm)
            Else
                Form.Show()
            End If
        End Sub

    End Module

    ' A VB6 String * n: Value is always MaxChars long, NULs until first set, then padded with
    ' spaces or cut.
    Public Class FixedLengthString
        Private length As Integer
        Private text As String

        Public Sub New(ByVal MaxChars As Integer)
            length = MaxChars
            text = New String(Chr(0), MaxChars)
        End Sub

        Public Property Value() As String
            Get
                Return text
            End Get
            Set(ByVal value As String)
                text = Left(value & Space(length), length)
            End Set
        End Property
    End Class

End Namespace
