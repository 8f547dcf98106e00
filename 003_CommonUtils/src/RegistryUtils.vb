' Finds the shell icon registered for a file extension. The extension's key under
' HKEY_CLASSES_ROOT names a file type, whose DefaultIcon value holds an icon source of the form
' "file,index". ExtractExeAndIcon splits that value, and GetIcon extracts the icon through
' shell32, returns a managed copy of the requested size and releases the native handles. A missing
' key or any failure gives Nothing.
Imports System.Drawing

Public Module RegistryUtils

#Region "Declarations"
    Declare Auto Function ExtractIconEx Lib "shell32.dll" Alias "ExtractIconEx" (ByVal lpFile As String, ByVal nIconIndex As Integer, ByRef phiconLarge As IntPtr, ByRef phiconSmall As IntPtr, ByVal nIcons As Integer) As Integer
    Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    Public Enum TIconSize
        isSmall
        isLarge
    End Enum
#End Region

    ''' <summary>
    ''' The value is split at the first comma, so "C:\Tools\app.exe,3" gives "C:\Tools\app.exe" and
    ''' 3. Without a comma, the whole value is the file and the index is 0. A non-numeric index
    ''' makes CInt throw, which GetIcon catches.
    ''' </summary>
    Private Sub ExtractExeAndIcon(ByVal IconResource As String, ByRef Executable As String, ByRef IconIndex As Integer)
        Dim aPos As Integer

        If IconResource.Contains(",") Then
            aPos = IconResource.IndexOf(",")
            Executable = IconResource.Remove(aPos)
            IconIndex = CInt(IconResource.Remove(0, aPos + 1))
        Else
            Executable = IconResource
            IconIndex = 0
        End If
    End Sub

    Public Function GetIcon(ByVal FileExtension As String, ByVal IconSize As TIconSize) As Icon
        Dim iconLarge As IntPtr
        Dim iconSmall As IntPtr
        Dim Result As Integer
        Dim FileType As String
        Dim DefaultIcon As String
        Dim ExeName As String = ""
        Dim IconIndex As Integer = 0

        Try
            ' FileExtension is given with its dot, for example ".txt". A missing key makes
            ' OpenSubKey return Nothing, so the chained call throws and the Catch returns Nothing.
            FileType = CStr(My.Computer.Registry.ClassesRoot.OpenSubKey(FileExtension, False).GetValue(""))
            If FileType IsNot Nothing Then
                DefaultIcon = CStr(My.Computer.Registry.ClassesRoot.OpenSubKey(FileType, False).OpenSubKey("DefaultIcon", False).GetValue(""))
                If DefaultIcon IsNot Nothing Then
                    ExtractExeAndIcon(DefaultIcon, ExeName, IconIndex)

                    ' One icon is requested at IconIndex, with both the large and the small handle
                    ' filled in.
                    Result = ExtractIconEx(ExeName, IconIndex, iconLarge, iconSmall, 1)

                    ' Both sizes are requested, so 2 means a large and a small icon were both
                    ' extracted. The icon returned is a copy that owns its handle, so both
                    ' extracted handles are destroyed.
                    If Result = 2 Then
                        Try
                            Select Case IconSize
                                Case TIconSize.isLarge
                                    Return CType(Icon.FromHandle(iconLarge).Clone(), Icon)
                                Case TIconSize.isSmall
                                    Return CType(Icon.FromHandle(iconSmall).Clone(), Icon)
                                ' Any other IconSize value returns Nothing, and the Finally still
                                ' destroys both handles.
                                Case Else
                                    Return Nothing
                            End Select
                        Finally
                            DestroyIcon(iconLarge)
                            DestroyIcon(iconSmall)
                        End Try
                    Else
                        Return Nothing
                    End If
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Module
