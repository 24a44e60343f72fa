Namespace BelbeFen
    ''' <summary>
    ''' Staff tile: photo, name (Text1), status line (Text2) and small marks for break and meal
    ''' taken today, executive staff, web account, today's status picture and fingerprint.
    ''' </summary>
    Public Class BPointage

        Public Property Cadre As Boolean
        Public Property CadreStatut As Boolean
        Public Property Fingerprint As Boolean
        Public Property Pause As Boolean
        Public Property Repas As Boolean
        Public Property IdPause As Integer = -1
        Public Property IdPointage As Integer = -1
        Public Property Statut As Integer
        Public Property StatutWeb As Integer
        Public Property StatutImage As Integer

        Private _ImageBouton As Image
        Private _Text1 As String = String.Empty
        Private _Text2 As String = String.Empty

        Public Property ImageBouton As Image
            Get
                Return _ImageBouton
            End Get
            Set(value As Image)
                _ImageBouton = value
                Invalidate()
            End Set
        End Property

        Public Property Text1 As String
            Get
                Return _Text1
            End Get
            Set(value As String)
                _Text1 = value
                Invalidate()
            End Set
        End Property

        Public Property Text2 As String
            Get
                Return _Text2
            End Get
            Set(value As String)
                _Text2 = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim G As Graphics = e.Graphics
            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            If _ImageBouton IsNot Nothing Then G.DrawImage(_ImageBouton, 10, 10, 64, 64)

            Using Brush As New SolidBrush(ForeColor)
                Using Format As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisWord}
                    G.DrawString(_Text1, Font, Brush, New RectangleF(82, 10, Width - 90, 64), Format)
                    Using SmallFont As New Font(Font.FontFamily, Font.Size * 0.7F, Font.Style)
                        G.DrawString(_Text2, SmallFont, Brush, New RectangleF(10, 80, Width - 20, 26), Format)
                    End Using
                End Using
            End Using

            ' Marks, right to left along the bottom.
            Dim X As Single = Width - 10
            If Pause Then X = DrawMark(G, X, "P", Color.FromArgb(255, 185, 0))
            If Repas Then X = DrawMark(G, X, "R", Color.FromArgb(16, 124, 16))
            If Cadre Then X = DrawMark(G, X, "C", If(CadreStatut, Color.FromArgb(16, 124, 16), Color.Gray))
            If StatutWeb > 0 Then X = DrawMark(G, X, "W" & If(StatutWeb > 1, CStr(StatutWeb - 1), ""), Color.FromArgb(0, 99, 177))
            If StatutImage = 1 Then X = DrawMark(G, X, "Cg", Color.FromArgb(135, 100, 184))
            If StatutImage = 2 Then X = DrawMark(G, X, "Ag", Color.FromArgb(135, 100, 184))
            If Fingerprint Then X = DrawMark(G, X, "E", Color.DimGray)
        End Sub

        ' Draws one small rounded mark ending at X and returns the X where the next one ends.
        Private Function DrawMark(G As Graphics, X As Single, Text As String, BackMark As Color) As Single
            Using MarkFont As New Font(Font.FontFamily, 8.0F, FontStyle.Bold)
                Dim W As Single = Math.Max(22, G.MeasureString(Text, MarkFont).Width + 6)
                Dim Rect As New RectangleF(X - W, Height - 32, W, 22)
                Using Path As New Drawing2D.GraphicsPath
                    Path.AddArc(Rect.Left, Rect.Top, 10, 10, 180, 90)
                    Path.AddArc(Rect.Right - 10, Rect.Top, 10, 10, 270, 90)
                    Path.AddArc(Rect.Right - 10, Rect.Bottom - 10, 10, 10, 0, 90)
                    Path.AddArc(Rect.Left, Rect.Bottom - 10, 10, 10, 90, 90)
                    Path.CloseFigure()
                    Using Brush As New SolidBrush(BackMark)
                        G.FillPath(Brush, Path)
                    End Using
                End Using
                Using Format As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    G.DrawString(Text, MarkFont, Brushes.White, Rect, Format)
                End Using
                Return X - W - 4
            End Using
        End Function

    End Class
End Namespace
