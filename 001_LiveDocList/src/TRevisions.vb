' Holds the data records and settings for document revisions. TLiveDocRevision describes one
' stored revision and TLiveDocLocation one place where a document was found.
' TLiveDocRevisionOptions groups three nested option objects: one for revision count, one for
' revisions folder size and one for daily cleaning. Its constructor creates those objects first,
' then Initialize overwrites some of their defaults. The overloaded = and <> compare two option
' sets field by field, with the folder limit compared in bytes.
Imports CommonUtils
Imports System.IO

Public Class TLiveDocRevision

#Region "Private"

#End Region


#Region "Public"

    Public FilePath As String 'Path into the Revisions Folder
    Public RevisionDate As Date
    Public RevisionHash As String
    ''' <summary>
    ''' Size is an Int64, so files larger than 2 GB can be recorded without overflow.
    ''' </summary>
    Public RevisionSize As Int64

#End Region

End Class

Public Class TLiveDocLocation

#Region "Private"

#End Region


#Region "Public"

    Public FilePath As String = ""
    Public LocationDate As Date
    ''' <summary>
    ''' Friend, so only code in the same assembly can set or read this flag; it starts False for
    ''' every new location.
    ''' </summary>
    Friend ToBeDeleted As Boolean = False

#End Region

End Class

Public Class TLiveDocRevisionOptions

#Region "Private"

    Private FRevisionsCountOptions As New TRevisionsCountOptions
    Private FRevisionsFolderOptions As New TRevisionsFolderOptions
    Private FDailyRevisionsCleaningOptions As New TDailyRevisionsCleaningOptions

#End Region


#Region "Public"

    ''' <summary>
    ''' Each unit is 1024 times the one before it; GetSizeInBytes applies the matching power of
    ''' 1024.
    ''' </summary>
    Public Enum TSizeUnits
        rfsuBytes
        rfsuKbytes
        rfsuMbytes
        rfsuGbytes
    End Enum

    Public Property RevisionsCount() As TRevisionsCountOptions
        Get
            Return FRevisionsCountOptions
        End Get
        Set(ByVal Value As TRevisionsCountOptions)
            FRevisionsCountOptions = Value
        End Set
    End Property

    Public Property RevisionsFolder() As TRevisionsFolderOptions
        Get
            Return FRevisionsFolderOptions
        End Get
        Set(ByVal Value As TRevisionsFolderOptions)
            FRevisionsFolderOptions = Value
        End Set
    End Property

    Public Property DailyRevisionsCleaning() As TDailyRevisionsCleaningOptions
        Get
            Return FDailyRevisionsCleaningOptions
        End Get
        Set(ByVal Value As TDailyRevisionsCleaningOptions)
            FDailyRevisionsCleaningOptions = Value
        End Set
    End Property

#End Region

#Region "Interface"

#End Region

#Region "Implementation"

    ''' <summary>
    ''' Runs from the constructor after the nested option objects exist, so these values replace the
    ''' ones set by the nested Initialize methods. For example, RevisionsCount.Max and
    ''' DailyRevisionsCleaning.Max become 1 here, not the 0 their own classes set.
    ''' </summary>
    Private Sub Initialize()
        RevisionsCount.Max = 1
        RevisionsCount.Limit = False
        RevisionsFolder.MaxSize = 0
        RevisionsFolder.SizeUnits = TSizeUnits.rfsuBytes
        RevisionsFolder.Limit = False
        DailyRevisionsCleaning.Max = 1
        DailyRevisionsCleaning.Enabled = False
    End Sub

#End Region

    Public Class TRevisionsCountOptions

#Region "Private"

        Private FMaxRevisionsCount As Integer
        Private FLimitRevisionsCount As Boolean

#End Region


#Region "Public"

        Public Property Max() As Integer
            Get
                Return FMaxRevisionsCount
            End Get
            Set(ByVal Value As Integer)
                FMaxRevisionsCount = Value
            End Set
        End Property

        Public Property Limit() As Boolean
            Get
                Return FLimitRevisionsCount
            End Get
            Set(ByVal Value As Boolean)
                FLimitRevisionsCount = Value
            End Set
        End Property

#End Region

#Region "Interface"

#End Region

#Region "Implementation"

        ''' <summary>
        ''' Gives a standalone instance a maximum of 0 with limiting off. An instance created
        ''' through the outer options class gets a maximum of 1 instead.
        ''' </summary>
        Private Sub Initialize()
            FMaxRevisionsCount = 0
            FLimitRevisionsCount = False
        End Sub

#End Region

#Region "Constructor"

        Public Sub New()
            MyBase.New()
            Initialize()
        End Sub

#End Region

    End Class

    Public Class TRevisionsFolderOptions

#Region "Private"

        ''' <summary>
        ''' Stored in the units chosen by FFolderSizeUnits, not in bytes; MaxSizeInBytes does the
        ''' conversion.
        ''' </summary>
        Private FMaxRevisionsFolderSize As Double
        ''' <summary>
        ''' Not set by Initialize, so it keeps the Double default of 0 until MinSizeInBytes is
        ''' assigned.
        ''' </summary>
        Private FMinRevisionsFolderSize As Double
        Private FFolderSizeUnits As TSizeUnits
        Private FLimitRevisionsFolderSize As Boolean

#End Region


#Region "Private"

        ''' <summary>
        ''' Rfsubytes and any other value not listed fall through with the size unchanged. Example:
        ''' 2 with rfsuMbytes gives 2 * 1024 * 1024 = 2097152.
        ''' </summary>
        Private Function GetSizeInBytes(ByVal aSize As Double, ByVal aSizeUnits As TSizeUnits) As Double
            Dim Size As Double = aSize

            Select Case aSizeUnits
                Case TSizeUnits.rfsuKbytes
                    Size = Size * 1024
                Case TSizeUnits.rfsuMbytes
                    Size = Size * 1024 * 1024
                Case TSizeUnits.rfsuGbytes
                    Size = Size * 1024 * 1024 * 1024
            End Select
            GetSizeInBytes = Size
        End Function

#End Region

#Region "Public"

        Public Property MaxSize() As Double
            Get
                Return FMaxRevisionsFolderSize
            End Get
            Set(ByVal Value As Double)
                FMaxRevisionsFolderSize = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored and returned exactly as given, with no unit conversion and no check against
        ''' MaxSize.
        ''' </summary>
        Public Property MinSizeInBytes() As Double
            Get
                Return FMinRevisionsFolderSize
            End Get
            Set(ByVal Value As Double)
                FMinRevisionsFolderSize = Value
            End Set
        End Property

        Public Property SizeUnits() As TSizeUnits
            Get
                Return FFolderSizeUnits
            End Get
            Set(ByVal Value As TSizeUnits)
                FFolderSizeUnits = Value
            End Set
        End Property

        Public Property Limit() As Boolean
            Get
                Return FLimitRevisionsFolderSize
            End Get
            Set(ByVal Value As Boolean)
                FLimitRevisionsFolderSize = Value
            End Set
        End Property

        ''' <summary>
        ''' Calculated on each read from MaxSize and SizeUnits, so changing either one changes the
        ''' result. For example, MaxSize 1.5 with rfsuKbytes gives 1536.
        ''' </summary>
        Public ReadOnly Property MaxSizeInBytes() As Double
            Get
                Return GetSizeInBytes(MaxSize, SizeUnits)
            End Get
        End Property

#End Region

#Region "Interface"

#End Region

#Region "Implementation"

        ''' <summary>
        ''' Leaves the folder with no size limit: maximum 0 bytes and limiting off.
        ''' </summary>
        Private Sub Initialize()
            FMaxRevisionsFolderSize = 0
            FFolderSizeUnits = TSizeUnits.rfsuBytes
            FLimitRevisionsFolderSize = False
        End Sub

#End Region

#Region "Constructor"

        Public Sub New()
            MyBase.new()
            Initialize()
        End Sub

#End Region

    End Class

    Public Class TDailyRevisionsCleaningOptions
#Region "Private"

        Private FMaxRevisionsToKeepDaily As Integer
        Private FCleanRevisionsDaily As Boolean

#End Region


#Region "Public"

        Public Property Max() As Integer
            Get
                Return FMaxRevisionsToKeepDaily
            End Get
            Set(ByVal Value As Integer)
                FMaxRevisionsToKeepDaily = Value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return FCleanRevisionsDaily
            End Get
            Set(ByVal Value As Boolean)
                FCleanRevisionsDaily = Value
            End Set
        End Property

#End Region

#Region "Interface"

#End Region

#Region "Implementation"

        ''' <summary>
        ''' The outer options class later raises Max to 1 when it owns this object.
        ''' </summary>
        Private Sub Initialize()
            FMaxRevisionsToKeepDaily = 0
            FCleanRevisionsDaily = False
        End Sub

#End Region

#Region "Constructor"

        Public Sub New()
            MyBase.new()
            Initialize()
        End Sub

#End Region

    End Class

#Region "Operators Overload"

    ''' <summary>
    ''' Both operands must be non-Nothing, because every term reads a member through them. And does
    ''' not short-circuit, so every term is evaluated. The folder sizes are compared after
    ''' conversion, so 1 with rfsuKbytes equals 1024 with rfsuBytes. MinSizeInBytes is not compared.
    ''' </summary>
    Public Overloads Shared Operator =(ByVal aRevisionsOptions As TLiveDocRevisionOptions, ByVal anotherRevisionsOptions As TLiveDocRevisionOptions) As Boolean
        Return ((aRevisionsOptions.RevisionsCount.Max = anotherRevisionsOptions.RevisionsCount.Max) And _
                   (aRevisionsOptions.RevisionsCount.Limit = anotherRevisionsOptions.RevisionsCount.Limit) And _
                   (aRevisionsOptions.RevisionsFolder.MaxSizeInBytes = anotherRevisionsOptions.RevisionsFolder.MaxSizeInBytes) And _
                   (aRevisionsOptions.RevisionsFolder.Limit = anotherRevisionsOptions.RevisionsFolder.Limit) And _
                   (aRevisionsOptions.DailyRevisionsCleaning.Max = anotherRevisionsOptions.DailyRevisionsCleaning.Max) And _
                   (aRevisionsOptions.DailyRevisionsCleaning.Enabled = anotherRevisionsOptions.DailyRevisionsCleaning.Enabled))
    End Operator

    ''' <summary>
    ''' Defined as the exact negation of =, so the two operators can never disagree.
    ''' </summary>
    Public Overloads Shared Operator <>(ByVal aRevisionsOptions As TLiveDocRevisionOptions, ByVal anotherRevisionsOptions As TLiveDocRevisionOptions) As Boolean
        Return Not (aRevisionsOptions = anotherRevisionsOptions)
    End Operator

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Base construction and the field initializers run before Initialize, so the nested option
    ''' objects already exist when Initialize sets their values.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        Initialize()
    End Sub

#End Region

End Class
