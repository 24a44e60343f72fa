Namespace BelbeFen
    ''' <summary>Service button: Texte painted in the centre.</summary>
    Public Class BService

        Private _Texte As String = String.Empty

        Public Property Texte As String
            Get
                Return _Texte
            End Get
            Set(value As String)
                _Texte = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using Brush As New SolidBrush(ForeColor)
                Using Format As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisWord}
                    e.Graphics.DrawString(_Texte, Font, Brush, New RectangleF(4, 4, Width - 8, Height - 8), Format)
                End Using
            End Using
        End Sub

    End Class
End Namespace
