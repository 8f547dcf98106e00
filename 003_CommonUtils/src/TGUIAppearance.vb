''' <summary>
''' Holds main-form layout values (window position, a size stored as a Point, and a list of column
''' widths) in a nested instance created with each TGUIAppearance.
''' </summary>
Public Class TGUIAppearance
    Public Class TFormMainAppearance
        Public WindowPosition As System.Drawing.Point
        Public WindowSize As System.Drawing.Point
        Public ColumnsWidth As New List(Of Integer)
    End Class

    Public FormMainAppearance As New TFormMainAppearance
End Class
