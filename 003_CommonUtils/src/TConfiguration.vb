''' <summary>
''' Holds the application's settings in public fields with built-in defaults, and moves them between
''' those fields and an INI file through one shared IniFileLib.INIFile instance. LoadFromFile reads
''' keys from the "Live!Doc" and "Appearance" sections. A field is overwritten only when its key can
''' be read and converted, so any key that is absent keeps the field's current value. Path fields go
''' through FileUtils.AddApplicationPath on load and FileUtils.ExtractApplicationPath on save, both
''' using the application name given to the constructor. SaveToFile clears every section and
''' rebuilds the file from the fields. Numbered keys are read in sequence until the first missing
''' index.
''' </summary>
Public Class TConfiguration
	''' <summary>
	''' Both loading and saving use this one instance. SaveToFile clears all its sections before
	''' rebuilding, so any section or key loaded earlier that this class does not write is dropped
	''' from the saved file.
	''' </summary>
	Private FIniFile As New IniFileLib.INIFile
	
	''' <summary>
	''' Set only by the constructor, and passed to every FileUtils path helper so that paths resolve
	''' against this application's location.
	''' </summary>
	Private FApplicationName As String = ""
	
	''' <summary>
	''' Public so that callers can name the file. DefaultConfigurationFile appends it to the
	''' application path.
	''' </summary>
	Public Const DEFAULT_CONFIGURATION_FILE As String = "Live!Doc.ini"
	''' <summary>
	''' These relative defaults reach AddApplicationPath only when LoadFromFile finds a file. When
	''' it returns False they keep their ".\" form.
	''' </summary>
	Const DEFAULT_LIVEDOC_LISTFILE As String = ".\Live!Doc List.xml"
	Const DEFAULT_REVISIONS_FOLDER As String = ".\Revisions"
	Const DEFAULT_MYLIVEDOCS_FOLDER As String = ".\My Live! Documents"
	Const DEFAULT_REVISIONS_PER_FILE As Integer = 5
	
	Const CONFIGURATION_SECTION As String = "Live!Doc"
	Const GUIAPPEARANCE_SECTION As String = "Appearance"
	
	Const DEFAULT_AUTOMATICTAGCLOUDFILEPATH As String = ".\Automatic_TagCloud.html"
	
	Const CONFIGURATION_LIVEDOCLIST_KEY As String = "LiveDocList"
	Const CONFIGURATION_REVISIONSFOLDER_KEY As String = "RevisionsFolder"
	Const CONFIGURATION_MYLIVEDOCSFOLDER_KEY As String = "MyLiveDocsFolder"
	Const CONFIGURATION_MAXREVISIONS_KEY As String = "MaxRevisions"
	Const CONFIGURATION_DETAILEDLOG_KEY As String = "DetailedLog"
	Const CONFIGURATION_AUTOASSIGNFAMILY_KEY As String = "AutoAssignFamily"
	Const CONFIGURATION_STATISTICSTIME_KEY As String = "StatisticsTime"
	Const CONFIGURATION_LIVEAREA_KEY As String = "LiveArea"
	Const CONFIGURATION_FILESOFINTEREST_KEY As String = "FilesOfInterest"
	Const CONFIGURATION_FILESTOIGNORE_KEY As String = "FilesToIgnore"
	Const CONFIGURATION_IGNORESYSTEMFOLDERS_KEY As String = "IgnoreSystemFolders"
	Const CONFIGURATION_AUTOSENDFILESOFINTEREST_KEY As String = "AutoSendFilesOfInterest"
	Const CONFIGURATION_SHOWNOTIFICATIONS_KEY As String = "ShowNotifications"
	Const CONFIGURATION_PUBLISHAUTOMATICTAGCLOUD_KEY As String = "PublishAutomaticTagCloud"
	Const CONFIGURATION_AUTOMATICTAGCLOUDFILEPATH_KEY As String = "AutomaticTagCloudFilePath"
	Const CONFIGURATION_AUTOMATICTAGCLOUDTAGINFO_KEY As String = "AutomaticTagCloudInfo"
	Const CONFIGURATION_AUTOMATICTAGCLOUDPARAMETER_KEY As String = "AutomaticTagCloudParameter"
	
	Const GUIAPPEARANCE_FORMMAIN_WINDOWPOSITION_X_KEY As String = "Main_WindowPosition_X"
	Const GUIAPPEARANCE_FORMMAIN_WINDOWPOSITION_Y_KEY As String = "Main_WindowPosition_Y"
	Const GUIAPPEARANCE_FORMMAIN_WINDOWSIZE_WIDTH_KEY As String = "Main_WindowSize_Width"
	Const GUIAPPEARANCE_FORMMAIN_WINDOWSIZE_HEIGHT_KEY As String = "Main_WindowSize_Height"
	''' <summary>
	''' This is a prefix, not a full key. The column index is appended directly and starts at 0,
	''' giving "Main_ColumnsWidth_0". LiveArea keys instead take "_" and start at 1.
	''' </summary>
	Const GUIAPPEARANCE_FORMMAIN_COLUMNSWIDTH_KEY As String = "Main_ColumnsWidth_"
	
	''' <summary>
	''' On load a boolean key becomes True only when its text equals this constant. Any other text
	''' in a present key yields False.
	''' </summary>
	Const TRUE_STRING As String = "True"
	Const FALSE_STRING As String = "False"
	
	Public LiveDocListFile As String = DEFAULT_LIVEDOC_LISTFILE
	Public RevisionsFolder As String = DEFAULT_REVISIONS_FOLDER
	Public MyLiveDocsFolder As String = DEFAULT_MYLIVEDOCS_FOLDER
	''' <summary>
	''' Replaced on every successful load from the keys LiveArea_1, LiveArea_2 and so on.
	''' </summary>
	Public LiveAreaList As List(Of String) = new List(Of String)
	Public MaxLiveDocs As Integer = -1
	Public DetailedLog As Boolean = False
	Public AutoAssignFamily As Boolean = False
	Public StatisticsTime As Integer = 0
	''' <summary>
	''' After a load this holds the INI text with spaces trimmed from both ends and converted to
	''' lower case. SaveToFile writes it back unchanged.
	''' </summary>
	Public FilesOfInterest As String = ""
	Public FilesToIgnore As String = ""
	Public AutoSendFilesOfInterest As Boolean = False
	Public IgnoreSystemFolders As Boolean = true
	
	Public ShowNotifications As Boolean = true
	
	Public MaxRevisions As Integer = DEFAULT_REVISIONS_PER_FILE
	
	Public PublishAutomaticTagCloud As Boolean = True
	
	Public AutomaticTagCloudFilePath As String = DEFAULT_AUTOMATICTAGCLOUDFILEPATH
	
	Public AutomaticTagCloudTagInfo As Integer = 0
	Public AutomaticTagCloudParameter As Integer = 0
	
	''' <summary>
	''' Holds the main window's position, size and column widths, which are persisted in the
	''' "Appearance" section.
	''' </summary>
	Public GUIAppearance As New TGUIAppearance
	
	''' <summary>
	''' Only records the name. No file is read here, so the fields keep their defaults until
	''' LoadFromFile is called.
	''' </summary>
	Public Sub New(aApplicationName As String)
		MyBase.New
		
		FApplicationName = aApplicationName
	End Sub
	
	''' <summary>
	''' The constant is concatenated with no separator inserted, so the result relies on
	''' GetApplicationPath ending in one.
	''' </summary>
	Public Function DefaultConfigurationFile() As String
		Return CommonUtils.FileUtils.GetApplicationPath(FApplicationName) + DEFAULT_CONFIGURATION_FILE
	End Function
	
	''' <summary>
	''' Returns False, touching no field, only when the file does not exist. Otherwise it returns
	''' True even if every key is missing. Each key has its own Try, so a missing section or key, or
	''' a failed conversion, leaves that field unchanged and reading continues. An exception raised
	''' by Load itself is outside these blocks and reaches the caller.
	''' </summary>
	Public Function LoadFromFile(aConfigurationFile As String) As Boolean
		If My.Computer.FileSystem.FileExists(aConfigurationFile) Then
			FIniFile.FileName = aConfigurationFile
			FIniFile.Load()
				Try
					LiveDocListFile = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_LIVEDOCLIST_KEY).Value.ToString()
				Catch ex As Exception
				End Try
				' This runs outside the Try, so the default or previous value is also passed
				' through AddApplicationPath when the key is missing.
				LiveDocListFile = CommonUtils.FileUtils.AddApplicationPath(FApplicationName, LiveDocListFile)
				
				Try
					RevisionsFolder = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_REVISIONSFOLDER_KEY).Value.ToString()
				Catch ex As Exception
				End Try
				RevisionsFolder = CommonUtils.FileUtils.AddApplicationPath(FApplicationName, RevisionsFolder)
				
				Try
					MyLiveDocsFolder = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_MYLIVEDOCSFOLDER_KEY).Value.ToString()
				Catch ex As Exception
				End Try
				MyLiveDocsFolder = CommonUtils.FileUtils.AddApplicationPath(FApplicationName, MyLiveDocsFolder)
				
				Try
					' The value is converted implicitly to Integer. Text that does not convert
					' throws, the exception is swallowed, and MaxRevisions keeps its previous
					' value.
					MaxRevisions =FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_MAXREVISIONS_KEY).Value
				Catch ex As Exception
				End Try
				Try
					' A missing key keeps the field's current value, but a present key with any
					' text other than TRUE_STRING sets False.
					DetailedLog = (FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_DETAILEDLOG_KEY).Value = TRUE_STRING)
				Catch ex As Exception
				End Try
				Try
					AutoAssignFamily = (FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_AUTOASSIGNFAMILY_KEY).Value = TRUE_STRING)
				Catch ex As Exception
				End Try
				
				Try
					StatisticsTime = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_STATISTICSTIME_KEY).Value
				Catch ex As Exception
				End Try

				Dim lKeyName As String
				Dim lKeyValue As String
				Dim lLiveAreaIndex As Integer = 0
				Dim lOK As Boolean = True
				' The list is cleared first so that repeated loads do not accumulate entries. The
				' loop stops at the first index whose lookup throws. For example, with LiveArea_1,
				' LiveArea_2 and LiveArea_4 in the file, the list gets two entries and LiveArea_4
				' is never read.
				LiveAreaList.Clear
				Do While lOK
					Try
						lKeyName = CONFIGURATION_LIVEAREA_KEY + "_" + (lLiveAreaIndex + 1).ToString()
						lKeyValue = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(lKeyName).Value.ToString()
						LiveAreaList.Add(lKeyValue)
					Catch ex As Exception
						lOK = False
					End Try
					If lOK
						lLiveAreaIndex = lLiveAreaIndex + 1
					End If
				Loop
				
				Try
					FilesOfInterest = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_FILESOFINTEREST_KEY).Value.ToString()
					' Only the space character is trimmed, so tabs or other whitespace at the ends
					' remain.
					FilesOfInterest = FilesOfInterest.Trim(New Char() {Chr(32)}).ToLower()
				Catch ex As Exception
				End Try
				Try
					FilesToIgnore = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_FILESTOIGNORE_KEY).Value.ToString()
					FilesToIgnore = FilesToIgnore.Trim(New Char() {Chr(32)}).ToLower()
				Catch ex As Exception
				End Try
				Try
					AutoSendFilesOfInterest = (FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_AUTOSENDFILESOFINTEREST_KEY).Value = TRUE_STRING)
				Catch ex As Exception
				End Try
				Try
					' The field defaults to true, so the feature stays on unless the key is
					' present with text other than TRUE_STRING.
					IgnoreSystemFolders = (FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_IGNORESYSTEMFOLDERS_KEY).Value = TRUE_STRING)
				Catch ex As Exception
				End Try
				
				Try
					ShowNotifications = (FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_SHOWNOTIFICATIONS_KEY).Value = TRUE_STRING)
				Catch ex As Exception
				End Try
				
				Try
					PublishAutomaticTagCloud = (FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_PUBLISHAUTOMATICTAGCLOUD_KEY).Value = TRUE_STRING)
				Catch ex As Exception
				End Try
				Try
					AutomaticTagCloudFilePath = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_AUTOMATICTAGCLOUDFILEPATH_KEY).Value.ToString()
				Catch ex As Exception
				End Try
				AutomaticTagCloudFilePath = CommonUtils.FileUtils.AddApplicationPath(FApplicationName, AutomaticTagCloudFilePath)
				
				Try
					AutomaticTagCloudTagInfo = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_AUTOMATICTAGCLOUDTAGINFO_KEY).Value
				Catch ex As Exception
				End Try
				Try
					AutomaticTagCloudParameter = FIniFile.Sections.Item(CONFIGURATION_SECTION).Keys.Item(CONFIGURATION_AUTOMATICTAGCLOUDPARAMETER_KEY).Value
				Catch ex As Exception
				End Try
				
				Try	
					' X and Y share one Try. If Y fails, the X already assigned is kept, and
					' position is not restored as a pair.
					GUIAppearance.FormMainAppearance.WindowPosition.X = FIniFile.Sections.Item(GUIAPPEARANCE_SECTION).Keys.Item(GUIAPPEARANCE_FORMMAIN_WINDOWPOSITION_X_KEY).Value
					GUIAppearance.FormMainAppearance.WindowPosition.Y = FIniFile.Sections.Item(GUIAPPEARANCE_SECTION).Keys.Item(GUIAPPEARANCE_FORMMAIN_WINDOWPOSITION_Y_KEY).Value
				Catch ex As Exception
				End Try
				Try
					GUIAppearance.FormMainAppearance.WindowSize.X = FIniFile.Sections.Item(GUIAPPEARANCE_SECTION).Keys.Item(GUIAPPEARANCE_FORMMAIN_WINDOWSIZE_WIDTH_KEY).Value
					GUIAppearance.FormMainAppearance.WindowSize.Y = FIniFile.Sections.Item(GUIAPPEARANCE_SECTION).Keys.Item(GUIAPPEARANCE_FORMMAIN_WINDOWSIZE_HEIGHT_KEY).Value
				Catch ex As Exception
				End Try
				
				Dim lWidth As Integer
				Dim lColumnKey As String
				Dim lColumnIndex As Integer = 0

				' Widths are cleared, then read from index 0 upward until the first key that is
				' missing or not an integer. For example, keys 0, 1 and 3 yield two widths.
				GUIAppearance.FormMainAppearance.ColumnsWidth.Clear
				lOK = True
				While lOK
					Try
						lColumnKey = GUIAPPEARANCE_FORMMAIN_COLUMNSWIDTH_KEY + lColumnIndex.ToString
						lWidth = FIniFile.Sections.Item(GUIAPPEARANCE_SECTION).Keys.Item(lColumnKey).Value
						GUIAppearance.FormMainAppearance.ColumnsWidth.Add(lWidth)
					Catch Ex as Exception
						lOK = false
					End Try
					If lOk
						lColumnIndex = lColumnIndex + 1
					End If
				End While
				
				Return True
			End If
		
		Return False'File doesn't exists
	End Function
	
	''' <summary>
	''' Returns True only after Save completes. Any exception outside the inner Try blocks, such as
	''' from path extraction, section creation or Save, makes it return False. The in-memory INI
	''' content may then be partly rebuilt, since Sections.Clear has already run.
	''' </summary>
	Public Function SaveToFile(aConfigurationFile As String) As Boolean
		FIniFile.Sections.Clear
		Try
			Dim lIniFileSection As IniFileLib.Section = FIniFile.Sections.Add(CONFIGURATION_SECTION)
			' The path keys are written outside any inner Try. A failure here skips everything
			' after it, and the file is not saved.
			Dim lLiveDocListFileToSave As String = CommonUtils.FileUtils.ExtractApplicationPath(FApplicationName, LiveDocListFile)
			lIniFileSection.Keys.Add(CONFIGURATION_LIVEDOCLIST_KEY).Value = lLiveDocListFileToSave
			Dim lRevisionsFolderToSave As String = CommonUtils.FileUtils.ExtractApplicationPath(FApplicationName, RevisionsFolder)
			lIniFileSection.Keys.Add(CONFIGURATION_REVISIONSFOLDER_KEY).Value = lRevisionsFolderToSave
			Dim lMyLiveDocFolderToSave As String = CommonUtils.FileUtils.ExtractApplicationPath(FApplicationName, MyLiveDocsFolder)
			lIniFileSection.Keys.Add(CONFIGURATION_MYLIVEDOCSFOLDER_KEY).Value = lMyLiveDocFolderToSave
			Try
				' Numbers and booleans are assigned directly rather than via TRUE_STRING.
				' LoadFromFile reads a boolean back as True only if the stored text equals
				' TRUE_STRING.
				lIniFileSection.Keys.Add(CONFIGURATION_MAXREVISIONS_KEY).Value = MaxRevisions
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_DETAILEDLOG_KEY).Value = DetailedLog
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_AUTOASSIGNFAMILY_KEY).Value = AutoAssignFamily
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_STATISTICSTIME_KEY).Value = StatisticsTime
			Catch ex As Exception
			End Try
			Try
				' Numbering starts at 1 to match LoadFromFile. For example, a list of "A" and "B"
				' is written as LiveArea_1=A and LiveArea_2=B.
				Dim lLiveAreaIndex As Integer = 0
				Dim lKeyName As String
				For Each lKeyValue As String In LiveAreaList
					lKeyName = CONFIGURATION_LIVEAREA_KEY + "_" + (lLiveAreaIndex + 1).ToString()
					lIniFileSection.Keys.Add(lKeyName).Value = lKeyValue
					lLiveAreaIndex = lLiveAreaIndex + 1
				Next
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_FILESOFINTEREST_KEY).Value = FilesOfInterest
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_FILESTOIGNORE_KEY).Value = FilesToIgnore
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_AUTOSENDFILESOFINTEREST_KEY).Value = AutoSendFilesOfInterest
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_IGNORESYSTEMFOLDERS_KEY).Value = IgnoreSystemFolders
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_SHOWNOTIFICATIONS_KEY).Value = ShowNotifications
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_PUBLISHAUTOMATICTAGCLOUD_KEY).Value = PublishAutomaticTagCloud
			Catch ex As Exception
			End Try
			Dim lAutomaticTagCloudFilePathToSave As String = CommonUtils.FileUtils.ExtractApplicationPath(FApplicationName, AutomaticTagCloudFilePath)
			lIniFileSection.Keys.Add(CONFIGURATION_AUTOMATICTAGCLOUDFILEPATH_KEY).Value = lAutomaticTagCloudFilePathToSave
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_AUTOMATICTAGCLOUDTAGINFO_KEY).Value = AutomaticTagCloudTagInfo
			Catch ex As Exception
			End Try
			Try
				lIniFileSection.Keys.Add(CONFIGURATION_AUTOMATICTAGCLOUDPARAMETER_KEY).Value = AutomaticTagCloudParameter
			Catch ex As Exception
			End Try
			
			Dim lWidth As Integer
			Dim lColumnIndex As Integer = 0

			' The appearance section is added after the main section, and its values are written
			' as text via ToString.
			Dim lIniFileGUIAppearanceSection As IniFileLib.Section = FIniFile.Sections.Add(GUIAPPEARANCE_SECTION)
			Try	
				lIniFileGUIAppearanceSection.Keys.Add(GUIAPPEARANCE_FORMMAIN_WINDOWPOSITION_X_KEY).Value = GUIAppearance.FormMainAppearance.WindowPosition.X.ToString
				lIniFileGUIAppearanceSection.Keys.Add(GUIAPPEARANCE_FORMMAIN_WINDOWPOSITION_Y_KEY).Value = GUIAppearance.FormMainAppearance.WindowPosition.Y.ToString
			Catch ex As Exception
			End Try
			Try
				lIniFileGUIAppearanceSection.Keys.Add(GUIAPPEARANCE_FORMMAIN_WINDOWSIZE_WIDTH_KEY).Value = GUIAppearance.FormMainAppearance.WindowSize.X.ToString
				lIniFileGUIAppearanceSection.Keys.Add(GUIAPPEARANCE_FORMMAIN_WINDOWSIZE_HEIGHT_KEY).Value = GUIAppearance.FormMainAppearance.WindowSize.Y.ToString
			Catch ex As Exception
			End Try
			
			Try
				' The index starts at 0, matching the keys LoadFromFile looks for. An exception
				' here stops the remaining widths but still lets the file be saved.
				For Each lWidth In GUIAppearance.FormMainAppearance.ColumnsWidth
					lIniFileGUIAppearanceSection.Keys.Add(GUIAPPEARANCE_FORMMAIN_COLUMNSWIDTH_KEY + lColumnIndex.ToString).Value = lWidth.ToString
					lColumnIndex = lColumnIndex + 1
				Next
			Catch ex as Exception
			End Try
			' Writes to the given path, not to the FileName set during a previous load.
			FIniFile.Save(aConfigurationFile)
			
			Return True
		Catch ex As Exception
		End Try
		
		Return false
	End Function
End Class
