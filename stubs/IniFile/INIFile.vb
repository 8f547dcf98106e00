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

    ''' <summary>
    ''' Sections and keys alike: found by name, ignoring case; a missing name throws.
    ''' </summary>
    Public Class NamedItems(Of T As {NamedItem, New})
        Inherits KeyedCollection(Of String, T)

        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub

        Public Overloads Function Add(ByVal Name As String) As T
            Dim Item As New T With {.Name = Name}
            Add(Item)
            Return Item
        End Function

        Protected Overrides Function GetKeyForItem(ByVal Item As T) As String
            Return Item.Name
        End Function
    End Class

    Public Class NamedItem
        Public Name As String
    End Class

    Public Class Sections
        Inherits NamedItems(Of Section)
    End Class

    Public Class Section
        Inherits NamedItem
        Public ReadOnly Keys As New Keys
    End Class

    Public Class Keys
        Inherits NamedItems(Of Key)
    End Class

    Public Class Key
        Inherits NamedItem
        Public Value As String = ""
    End Class

End Namespace
