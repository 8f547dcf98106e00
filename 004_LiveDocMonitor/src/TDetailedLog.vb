' Appends timestamped event lines to a text log file. Initialize opens the file for appending and
' must succeed before any Record method is called. Every Record method formats a message and
' passes it through RecordLogLine, and Finish closes the writer.
Imports System.IO
Imports System.Windows.Forms

Public Class TDetailedLog

	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	''''' Attributes
	'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
	Private FLogFileName As String
	Private LogFile As StreamWriter

	Public Sub New(ByVal LogFileName As String)
		FLogFileName = LogFileName
	End Sub

	Public Function Initialize() As Boolean
		Try

			' True appends to an existing file and creates it if absent. Any failure, such as a
			' bad path or denied access, returns False and leaves the writer unset.
			LogFile = New StreamWriter(FLogFileName, True)
			Return True

		Catch ex As Exception

			Return False

		End Try
	End Function

	Public Sub RecordLogLine(ByVal LogLine As String)

		LogFile.WriteLine(DateTime.Now.ToString() & " : " & LogLine)
		' Flushing after each line keeps the file current even if Finish is never reached.
		LogFile.Flush()

	End Sub

	Public Sub RecordFileCreated(ByVal FilePath As String, ByVal Hash As String)
		RecordLogLine("New file created at " + FilePath + " with the hash " + Hash)
	End Sub

	Public Sub RecordFileRenamed(ByVal OriginalFilePath As String, ByVal RenamedFilePath As String)
		RecordLogLine(OriginalFilePath + " renamed to " + RenamedFilePath)
	End Sub

	Public Sub RecordFileDeleted(ByVal FilePath As String)
		RecordLogLine("Deleted file at " + FilePath)
	End Sub

	Public Sub RecordFileChanged(ByVal FilePath As String, ByVal NewHash As String)
		RecordLogLine("Content of file " + FilePath + " has changed. Its new hash is " + NewHash)
	End Sub

	Public Sub RecordNewRevision(ByVal FilePath As String, ByVal NewHash As String)
		RecordLogLine("A new revision of " + FilePath + " has been registered with the hash " + NewHash)
	End Sub

	Public Sub RecordCopyDetected(ByVal FilePath As String, ByVal CopyFilePath As String)
		RecordLogLine("The file " + CopyFilePath + " has been detected as a copy of " + FilePath)
	End Sub

	Public Sub Finish()
		LogFile.Close()
	End Sub

End Class
