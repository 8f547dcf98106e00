''' <summary>
''' Small system helpers: the ShellExecute declaration used by the file helpers, a busy-wait Sleep
''' used while polling files, a date trimmer, and a launcher that runs the shell helper program with
''' a verb and a link.
''' </summary>
Public Module SysUtils

#Region "Declarations"
    Declare Auto Function ShellExecute Lib "shell32.dll" Alias "ShellExecute" _
     (ByVal hWnd As Integer, _
      ByVal lpOperation As String, _
      ByVal lpFile As String, _
      ByVal lpParameters As String, _
      ByVal lpDirectory As String, _
      ByVal nShowCmd As Integer) As Integer
#End Region

#Region "Source: Net Developers' Guide"
    ''' <summary>
    ''' This spins on the tick count instead of yielding, so the thread stays busy and handles no
    ''' messages for the whole wait. Zero or a negative value returns at once.
    ''' </summary>
    Public Sub Sleep(ByVal Milliseconds As Integer)
        Dim Tick As Integer

        If Milliseconds > 0 Then
            Tick = My.Computer.Clock.TickCount + Milliseconds
            Do
                ' do nothing - wait
            Loop Until (My.Computer.Clock.TickCount >= Tick)
        End If
    End Sub

    ''' <summary>
    ''' Sets aDate to midnight of the same day.
    ''' </summary>
    Public Sub RemoveTimeOfDate(ByRef aDate As DateTime)
        ' The date is turned into short-date text in the current culture and parsed back, which
        ' drops the time part.
        aDate = CDate(aDate.ToShortDateString)

    End Sub
#End Region

#Region "Launching Shell extension"
    Public Function ExecuteShellExtension(ByVal aLiveDocLink As String, ByVal aShellExtensionOperation As String) As Boolean
        Const SW_SHOWNORMAL As Integer = 1
        Dim Result As Integer
        Dim ShellExtensionPath As String

        ' The helper is found through its App Paths entry; if none is registered, the relative
        ' ".\" path is used as it stands.
        ShellExtensionPath = AddApplicationPath(CommonConstants.LIVEDOCSHELL_APPLICATION_NAME, ".\Live!Doc Shell.exe")
        ' With the verb "-copylink" and the link livedoc:"C:\a b.live", the arguments become
        ' -copylink "livedoc:C:\a b.live": inner quotes are removed and the whole link is quoted
        ' once. ShellExecute results above 32 mean success.
        Result = ShellExecute(-1, "open", ShellExtensionPath, aShellExtensionOperation & " """ & Replace(aLiveDocLink, """", "") & """", "", SW_SHOWNORMAL)

        Return Result > 32
    End Function
#End Region

End Module
