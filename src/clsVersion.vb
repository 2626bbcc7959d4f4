'clsVersion
Option Explicit On 
Imports System.Reflection

Public Class clsVersion

  ''' <summary>
  ''' Reads the file version of the running assembly's file again on every access. MyMinor and
  ''' MyBuild work the same way.
  ''' </summary>
  Public Shared ReadOnly Property MyMajor() As Long
    Get
      MyMajor = Diagnostics.FileVersionInfo.GetVersionInfo( _
                 System.Reflection.Assembly.GetExecutingAssembly.Location()).FileMajorPart
    End Get
  End Property

  Public Shared ReadOnly Property MyMinor() As Long
    Get
      MyMinor = Diagnostics.FileVersionInfo.GetVersionInfo( _
                 System.Reflection.Assembly.GetExecutingAssembly.Location()).FileMinorPart
    End Get
  End Property

  Public Shared ReadOnly Property MyBuild() As Long
    Get
      MyBuild = Diagnostics.FileVersionInfo.GetVersionInfo( _
                 System.Reflection.Assembly.GetExecutingAssembly.Location()).FileBuildPart
    End Get
  End Property

  ''' <summary>
  ''' An instance method that reports only the shared version of the running file, never any
  ''' instance state.
  ''' </summary>
  Public Overrides Function Tostring() As String
    Tostring = MyMajor.ToString() & "." & MyMinor.ToString() & "." & MyBuild.ToString
  End Function

  ''' <summary>
  ''' Reads the stored value from the registry, with "0" as the default, and combines it with the
  ''' running major through prvMax. If the stored text cannot be converted, or the read fails, the
  ''' running major is used. The minor and build properties follow the same pattern.
  ''' </summary>
  Public Shared ReadOnly Property StoredLatestMajor() As Long
    Get
      Try
        Dim strMajor As String
        strMajor = GetRegData("StoredLatestMajor", "0")
        StoredLatestMajor = prvMax(CLng(strMajor), MyMajor)
      Catch ex As Exception
        StoredLatestMajor = MyMajor
      End Try
    End Get
  End Property

  Public Shared ReadOnly Property StoredLatestMinor() As Long
    Get
      Try
        Dim strMinor As String
        strMinor = GetRegData("StoredLatestMinor", "0")
        StoredLatestMinor = prvMax(CLng(strMinor), MyMinor)
      Catch ex As Exception
        StoredLatestMinor = MyMinor
      End Try
    End Get
  End Property

  Public Shared ReadOnly Property StoredLatestBuild() As Long
    Get
      Try
        Dim strBuild As String
        strBuild = GetRegData("StoredLatestBuild", "0")
        StoredLatestBuild = prvMax(CLng(strBuild), MyBuild)
      Catch ex As Exception
        StoredLatestBuild = MyBuild
      End Try
    End Get
  End Property

  Public Shared Function StoredVersionToString() As String
    StoredVersionToString = StoredLatestMajor.ToString() & "." & _
             StoredLatestMinor.ToString() & "." & StoredLatestBuild.ToString
  End Function

  ''' <summary>
  ''' Compares major, then minor, then build. Stored 1.2.3 against (1, 3, 0) gives True, and against
  ''' (1, 2, 3) gives False, because an equal version is not newer. An exception leaves the default
  ''' False.
  ''' </summary>
  Public Shared Function IsNewThanStoredVersion _
        (ByVal vlngMajor As Long, ByVal vlngMinor As Long, ByVal vlngBuild As Long) _
                 As Boolean
    Try
      If vlngMajor > StoredLatestMajor Then
        IsNewThanStoredVersion = True
        Exit Function
      ElseIf vlngMajor < StoredLatestMajor Then
        IsNewThanStoredVersion = False
        Exit Function
      End If
      If vlngMinor > StoredLatestMinor Then
        IsNewThanStoredVersion = True
        Exit Function
      ElseIf vlngMinor < StoredLatestMinor Then
        IsNewThanStoredVersion = False
        Exit Function
      End If
      If vlngBuild > StoredLatestBuild Then
        IsNewThanStoredVersion = True
        Exit Function
      End If
      IsNewThanStoredVersion = False
    Catch ex As Exception
    End Try
  End Function

  ''' <summary>
  ''' Writes the three parts one after another. Exceptions are swallowed, so a failure partway
  ''' leaves the earlier parts already written.
  ''' </summary>
  Public Shared Sub StoreVersion(ByVal vlngMajor As Long, _
         ByVal vlngMinor As Long, ByVal vlngBuild As Long)
    Try
      SetRegData("StoredLatestMajor", vlngMajor.ToString)
      SetRegData("StoredLatestMinor", vlngMinor.ToString)
      SetRegData("StoredLatestBuild", vlngBuild.ToString)
    Catch ex As Exception
    End Try
  End Sub

End Class
