' Replacement for the IniFile library (not served): only the members that the project calls.
' Reading and writing the INI text is handed on to the NuGet package ini-parser-netstandard.
Imports System.Collections.ObjectModel
Imports IniParser
Imports IniParser.Model

Namespace IniFileLib

    Public Class INIFile
        Public FileName As String = ""
        Public ReadOnly Sections As New Sections

        Public Sub Load()
            Load(FileName)
        End Sub

        Public Sub Load(ByVal Path As String)
            FileName = Path
            Sections.Clear()
            For Each SectionData As SectionData In New FileIniDataParser().ReadFile(Path).Sections
                Dim Section As Section = Sections.Add(SectionData.SectionName)
                For Each KeyData As KeyData In SectionData.Keys
                    Section.Keys.Add(KeyData.KeyName).Value = KeyData.Value
                Next
            Next
        End Sub

        Public Sub Save(ByVal Path As String)
            Dim Data As New IniData
            For Each Section As Section In Sections
                Data.Sections.AddSection(Section.Name)
                For Each Key As Key In Section.Keys
                    Data(Section.Name).AddKey(Key.Name, Key.Value)
                Next
            Next
            Call New FileIniDataParser().WriteFile(Path, Data)
        End Sub
    End Class

    Public Class Sections
        Inherits KeyedCollection(Of String, Section)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Public Overloads Function Add(ByVal Name As String) As Section
            Dim Section As New Section With {.Name = Name}
            Add(Section)
            Return Section
        End Function

        Protected Overrides Function GetKeyForItem(ByVal Item As Section) As String
            Return Item.Name
        End Function
    End Class

    Public Class Section
        Public Name As String
        Public ReadOnly Keys As New Keys
    End Class

    Public Class Keys
        Inherits KeyedCollection(Of String, Key)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Public Overloads Function Add(ByVal Name As String) As Key
            Dim Key As New Key With {.Name = Name}
            Add(Key)
            Return Key
        End Function

        Protected Overrides Function GetKeyForItem(ByVal Item As Key) As String
            Return Item.Name
        End Function
    End Class

    Public Class Key
        Public Name As String
        Public Value As String = ""
    End Class

End Namespace
