' Form that shows release notes in an embedded browser on the first run after an INI flag is set.
' Setup resolves the application folder and sets the title. IsFirstExecution reads the flag from
' an INI file in that folder and clears it, so it returns True at most once per setting of the
' flag. Execute then navigates to an HTML file and shows the form.
Imports System.IO
Imports System.Windows.Forms

Imports CommonUtils
Imports LiveDocShell
Imports IniFileLib

Partial Public Class TReleaseNewsManager
	Inherits Form

	Private FApplicationPath As String ' The path of the active application

	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''''' Constants
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	'''''''''''''''''''''''''''''''''''''''''''
	'''' Files
	Private Const RELEASE_NEWS_CONTROL_FILE As String = "ReleaseNews.ini"
	'''''''''''''''''''''''''''''''''''''''''''
	'''' Sections
	Private Const FIRST_EXECUTION_SECTION As String = "ReleaseNews"
	'''''''''''''''''''''''''''''''''''''''''''
	'''' Keys
	Private Const FIRST_EXECUTION_KEY As String = "FirstExecution"

	Public Sub Setup(ByVal ApplicationName As String)

		FApplicationPath = FileUtils.GetApplicationPath(ApplicationName)

		'-- Form's title
		Me.Text = ApplicationName + " v" + FileUtils.GetApplicationVersion + " Release News"

	End Sub

	Public Function IsFirstExecution() As Boolean

		' The folder path is joined directly to the file name, so it has to end with a separator.
		Dim RelNewsCtlFile As String = FApplicationPath + RELEASE_NEWS_CONTROL_FILE
		If My.Computer.FileSystem.FileExists(RelNewsCtlFile) Then

			Dim RelNewsCtlFileIni As New INIFile
			RelNewsCtlFileIni.Load(RelNewsCtlFile)

			Dim FirstExecution As Boolean = False
			Try
				' A missing section or key throws, and the empty handler treats that as not a
				' first execution.
				FirstExecution = (RelNewsCtlFileIni.Sections(FIRST_EXECUTION_SECTION).Keys(FIRST_EXECUTION_KEY).Value = 1)
			Catch ex As System.Exception
			End Try
			If FirstExecution Then

				'-- Set to false the first execution flag 
				RelNewsCtlFileIni.Sections.Clear()
				RelNewsCtlFileIni.Sections.Add(FIRST_EXECUTION_SECTION).Keys.Add(FIRST_EXECUTION_KEY).Value = 0
				RelNewsCtlFileIni.Save(RelNewsCtlFile)
			End If
			Return FirstExecution

		Else 
			Return False
		End If

	End Function

	Public Function Execute(ByVal ReleaseNewsHTMLFile As String) As Boolean
		Try
			'-- Visualize and navigate to the requested file
			wbReleaseNews.Navigate(New System.Uri(ReleaseNewsHTMLFile))
			'-- Show the form
			Me.Show()
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function
End Class
