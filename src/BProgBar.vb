Namespace BelbeFen
    ''' <summary>Progress bar of the web data send (0 to 100).</summary>
    Public Class BProgBar
        Inherits UserControl

        Private _Value As Integer

        Public Property Value As Integer
            Get
                Return _Value
            End Get
            Set(value As Integer)
                _Value = Math.Max(0, Math.Min(100, value))
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim Cadre As New Rectangle(0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            Dim Barre As New Rectangle(1, 1, CInt((ClientSize.Width - 2) * _Value / 100), ClientSize.Height - 2)
            Using Pinceau As New SolidBrush(ForeColor)
                e.Graphics.FillRectangle(Pinceau, Barre)
            End Using
            Using Stylo As New Pen(Color.WhiteSmoke)
                e.Graphics.DrawRectangle(Stylo, Cadre)
            End Using
        End Sub
    End Class
End Namespace
