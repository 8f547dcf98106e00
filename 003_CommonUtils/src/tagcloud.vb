Imports System.Collections.Generic ' New .NET2.0 generic collection classes
Imports System
Imports System.Text
Imports System.IO

Public Class TTagItem
  Public Text As String
  Public URL As String
  Public Weight As Double
  Public Size As Integer
  Public Sub New(aText As String, aURL As String, aWeight As Double)
    Me.Text = aText
    Me.URL = aURL
    Me.Weight = aWeight
    Me.Size = 0
  End Sub
  Private Function FontSizeStyle(aFontSize As Integer) As String
    If aFontSize < 5 Then
      Return "xx-small"
    ElseIf (aFontSize < 15) Then
      Return "x-small"
    ElseIf (aFontSize < 25) Then
      Return "small"
    ElseIf (aFontSize < 35) Then
      Return "medium"
    ElseIf (aFontSize < 60) Then
      Return "large"
    ElseIf (aFontSize < 85) Then
      Return "x-large"
    Else
      Return "xx-large"
    End If
  End Function
  Public Function AsHTML() As String
    ' Weight is turned into text with the current culture, so a decimal may be written with a
    ' comma.
    AsHTML = "<a href=" & Chr(34) & System.Net.WebUtility.HtmlEncode(URL) & Chr(34) & " name=" & Chr(34) & Weight & _
    Chr(34) & " style=" & Chr(34) & "font-size:" & FontSizeStyle(Size) & "; font-family:Tahoma, Helvetica, Arial" & _
    Chr(34) & ">" & System.Net.WebUtility.HtmlEncode(Text) & "</a>"
    Return AsHTML.Normalize()
  End Function
End Class
Public Class TTagCloud

  Enum TTaggedInformation As Integer
    tiLiveDocuments = 0
    tiFamilies = 1
  End Enum

  ' file created when viewing live!doc iframe
  Private FHTMLTmpFilePath As String = ""
  Public Tags As System.Collections.Generic.List(Of TTagItem) = New System.Collections.Generic.List(Of TTagItem)

  Public Sub New()
  End Sub
  Private Sub CalculateTagsSize(ByRef aTagsList As Generic.List(Of TTagItem), MaxSize As Integer, MinSize As Integer)
    '//Calculate tags html sizes according to its weight
    'For each tag in the list, the word size expressed in % (size) is calculated,
    'Tags with a value under MinSize will not be displayed in the tag cloud
    Dim aTotWeight, maxFound, minFound As Double
    Dim WordSize As Integer
    Dim finter As Integer
    Dim tItem As TTagItem

    aTotWeight = 0
    For Each tItem In aTagsList
      '//Sum all the existing weights
      aTotWeight = aTotWeight + tItem.Weight
    Next tItem
    '//Get min and max percentages founds
    '//In order to decrease all the font sizes (eg there is a word "Medicine" with 25% of
    '//weight and the rest of the words do not surpass the 1%, the word medicine will be too
    '//much biger than the rest of the words)
    minFound = Double.MaxValue
    maxFound = 0
    For Each tItem In aTagsList
      ' A zero total weight would divide by zero, so every size is set to 0 instead.
      If aTotWeight > 0 Then
        ' CInt rounds to the nearest integer, with halves going to the even one. A weight of 1
        ' out of 300 gives 0.
        WordSize = CInt((tItem.Weight * 100) / aTotWeight)
      Else
        WordSize = 0
      End If
      If WordSize < minFound Then minFound = WordSize
      If WordSize > maxFound Then maxFound = WordSize
      '//Assign percentage value of each word
      tItem.Size = WordSize
    Next tItem
    ' When every share is equal, or the list is empty, rescaling is skipped so there is no
    ' division by zero. Sizes then stay raw percentages, e.g. four equal tags each get 25.
    If maxFound > minFound Then
      For Each tItem In aTagsList
        '//It will need a decreasing amount to any percentage between 0 and 100
        finter = CInt((tItem.Size - minFound) / (maxFound - minFound) * 100)
        If finter > MaxSize Then finter = MaxSize
        If finter < MinSize Then
          finter = 0
        End If
        '// Get the final value as percentage
        tItem.Size = finter
      Next tItem
    End If
  End Sub
  Public Function SaveToHTML(aHTMLFilePath As String, MinSize As Integer) As Boolean
    '//Generates an HTML page with the tag cloud allowing the customer to
    'check it in the browser
    Dim aStreamWriter As StreamWriter
    Dim tItem As TTagItem
    Try
      If My.Computer.FileSystem.FileExists(aHTMLFilePath) Then
        My.Computer.FileSystem.DeleteFile(aHTMLFilePath)
      End If
      aStreamWriter = New StreamWriter(aHTMLFilePath, False, System.Text.Encoding.Unicode)
      '//Tag list is not sorted, as it would take too much time
      '//Get the html size of each tag
      CalculateTagsSize(Tags, 100, MinSize)
      aStreamWriter.WriteLine("<HTML>")
      For Each tItem In Tags
        ' The comparison is strict, so a tag whose size equals MinSize is hidden too, as are the
        ' zeroed ones.
        If tItem.Size > MinSize Then
          aStreamWriter.WriteLine(tItem.AsHTML)
        End If
      Next tItem
      aStreamWriter.WriteLine("</HTML>")
      aStreamWriter.Close()
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  Public Sub Show(ByRef aHTMLBrowser As System.Windows.Forms.WebBrowser, MinSize As Integer)
    '//Show the tag cloud on screen
    FHTMLTmpFilePath = My.Computer.FileSystem.GetTempFileName
    My.Computer.FileSystem.DeleteFile(FHTMLTmpFilePath)
    FHTMLTmpFilePath = FHTMLTmpFilePath & ".html"
    If SaveToHTML(FHTMLTmpFilePath, MinSize) Then
      aHTMLBrowser.Navigate(New Uri(FHTMLTmpFilePath))
    Else
      MsgBox("Temporary HTML file could not be generated in " & FHTMLTmpFilePath & Chr(13) & _
             Chr(10) & "so tag cloud can not be viewed." & _
             " Please check whether this folder is writable and try again." _
             , MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Live!Doc Monitor")
    End If

  End Sub
  Public Sub Clear()
    Tags.Clear()
    If FHTMLTmpFilePath <> "" Then
      Try
        ' The path is cleared only if the delete succeeds, so a later Clear tries again.
        My.Computer.FileSystem.DeleteFile(FHTMLTmpFilePath)
        FHTMLTmpFilePath = ""
        '//Not a real problem, file is in temp folder
      Catch ex As Exception
      End Try
    End If
  End Sub

End Class
