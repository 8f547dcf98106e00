''' <summary>
''' Constants shared across the program: the link scheme, the text shown for a lost link, the names
''' used to look up helper programs, the license path in the ".\" form that AddApplicationPath
''' expands, the document extension, the trial limit and the verbs for the shell helper.
''' </summary>
Public Module CommonConstants

    'PRODUCT NAME
    Public Const PRODUCT_NAME As String = "Live!Doc"

    'PROTOCOL BROKER
    Public Const LIVEDOCPROTOCOL As String = "livedoc:"
    Public Const LIVEDOCLOST As String = ""
    Public Const LIVEDOCLOST_IN_SCREEN As String = "<< " & "Live!Doc lost" & " >>"
    'MONITOR APPLICATION NAMES
    Public Const LIVEDOCMONITOR_APPLICATION_NAME As String = "Live!Doc Monitor"
    Public Const LIVEDOCSENDTO_APPLICATION_NAME As String = "Live!Doc SendTo"
    Public Const LIVEDOCSHELL_APPLICATION_NAME As String = "Live!Doc Shell"

    'LICENSE FILE
    Public Const LICENSE_FILE As String = ".\Live!Doc.lic"

    'LIVE EXTENSION
    Public Const LIVEEXTENSION As String = ".live"

    'MAX LIVE DOCS IN TRIAL MODE
    Public Const MAXLIVEDOCSINTRIAL As Integer = 5

    'SUPPORT
    Public Const CONTACT_EMAIL As String = "support@vendor.example"

    'SHELL VERBS
    Public Const ACTIONPROPERTIES As String = "-properties"
    ''' <summary>
    ''' Each verb goes before the quoted link on the command line that ExecuteShellExtension builds.
    ''' </summary>
    Public Const ACTIONWHEREISIT As String = "-whereisit"
    Public Const ACTIONCOPYLINK As String = "-copylink"
    Public Const ACTIONFINDCOPIES As String = "-findcopies"

End Module
