Public Class TGUIAppearance
    Public Class TFormMainAppearance
        Public WindowPosition As System.Drawing.Point
        Public WindowSize As System.Drawing.Point
        ''' <summary>
        ''' ColumnsWidth starts as Nothing and must be assigned before use.
        ''' </summary>
        Public ColumnsWidth As List(Of Integer)
    End Class

    Public FormMainAppearance As New TFormMainAppearance
End Class
