' Stand-in for the commercial CAD component: the drawing control, render settings and constants.

Namespace vdScrollableControl

    ''' <summary>The drawing surface. It owns a document from the start (no window handle needed) and draws nothing.</summary>
    Public Class vdScrollableControl
        Inherits UserControl
        Public ReadOnly Property BaseControl As New vdBaseControl
        Public Property ShowLayoutPopupMenu As Boolean
        ' The layout tabs are not shown on this plain surface.
        Public Sub ReFillTabs()
        End Sub
    End Class

    Public Class vdBaseControl
        Public ReadOnly Property ActiveDocument As New vdDocument
        Public Sub EnsureDocument()
        End Sub
    End Class

End Namespace

Namespace VectorDraw.Render

    ''' <summary>Display settings: values are kept, nothing is drawn.</summary>
    Public Class vdRender
        Public Enum Mode
            Wire3d
            HiddenLine
            Render
        End Enum
        Public Enum RenderingQualityMode
            High
        End Enum
        Public Property BkColor As Color
        Public Sub Refresh()
        End Sub
    End Class

End Namespace

Namespace VectorDraw.Professional.Constants

    Public Enum VdConstDimType
        dimAligned
    End Enum

    Public Enum VdConstLineWeight
        LW_158
    End Enum

End Namespace
