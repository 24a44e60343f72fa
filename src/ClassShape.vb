Namespace BelbeFen
''' <summary>Rounded shapes for controls (Control.Region).</summary>
Public Class ClassShape

    ''' <summary>Which corners stay square. The callers only use None (all four corners rounded).</summary>
    Public Enum Corner
        None = 0
    End Enum

    ''' <summary>A rectangle of the given size whose four corners are rounded with the given radius.</summary>
    Public Shared Function RoundedRegion(Size As Size, Radius As Single, Optional Corners As Corner = Corner.None) As Region
        ' The arc diameter cannot exceed the shorter side.
        Dim D As Single = Math.Max(1.0F, Math.Min(Radius * 2, Math.Min(Size.Width, Size.Height)))
        Dim W As Single = Size.Width
        Dim H As Single = Size.Height
        Using Shape As New GraphicsPath
            Shape.AddArc(0, 0, D, D, 180, 90)
            Shape.AddArc(W - D, 0, D, D, 270, 90)
            Shape.AddArc(W - D, H - D, D, D, 0, 90)
            Shape.AddArc(0, H - D, D, D, 90, 90)
            Shape.CloseFigure()
            Return New Region(Shape)
        End Using
    End Function

End Class
End Namespace
