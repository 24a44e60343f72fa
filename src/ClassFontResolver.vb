Namespace BelbeFen
''' <summary>
''' Font resolver for PDFsharp's Core build (Linux/Mono and Windows). A family name plus bold/italic
''' is mapped to a TrueType file: Liberation (fonts-liberation2), then DejaVu, then Windows' Fonts
''' folder. Times/serif families go to the serif faces, Courier/mono to the mono faces, all others
''' (Segoe UI Light, Arial...) to the sans faces. The face name is the file path.
''' </summary>
Public Class ClassFontResolver
    Implements IFontResolver

    Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
        Dim Name As String = familyName.ToLowerInvariant()
        ' 0 Regular, 1 Bold, 2 Italic, 3 Bold Italic
        Dim Idx As Integer = If(isBold, 1, 0) + If(isItalic, 2, 0)
        Dim Liberation() As String = {"Regular", "Bold", "Italic", "BoldItalic"}
        Dim Kind As String = "Sans"
        Dim DejaVu() As String = {"DejaVuSans", "DejaVuSans-Bold", "DejaVuSans-Oblique", "DejaVuSans-BoldOblique"}
        Dim Windows() As String = {"arial", "arialbd", "ariali", "arialbi"}
        If Name.Contains("times") OrElse (Name.Contains("serif") AndAlso Not Name.Contains("sans")) Then
            Kind = "Serif"
            DejaVu = {"DejaVuSerif", "DejaVuSerif-Bold", "DejaVuSerif-Italic", "DejaVuSerif-BoldItalic"}
            Windows = {"times", "timesbd", "timesi", "timesbi"}
        ElseIf Name.Contains("courier") OrElse Name.Contains("mono") Then
            Kind = "Mono"
            DejaVu = {"DejaVuSansMono", "DejaVuSansMono-Bold", "DejaVuSansMono-Oblique", "DejaVuSansMono-BoldOblique"}
            Windows = {"cour", "courbd", "couri", "courbi"}
        End If
        Dim WinFonts As String = Environment.GetFolderPath(Environment.SpecialFolder.Fonts)
        Dim Files As New List(Of String) From {
            "/usr/share/fonts/truetype/liberation2/Liberation" & Kind & "-" & Liberation(Idx) & ".ttf",
            "/usr/share/fonts/truetype/dejavu/" & DejaVu(Idx) & ".ttf"}
        If Name.StartsWith("segoe ui") Then
            Files.Add(Path.Combine(WinFonts, {If(Name.Contains("light"), "segoeuil", "segoeui"), "segoeuib", "segoeuii", "segoeuiz"}(Idx) & ".ttf"))
        End If
        Files.Add(Path.Combine(WinFonts, Windows(Idx) & ".ttf"))
        For Each F As String In Files
            If File.Exists(F) Then Return New FontResolverInfo(F)
        Next
        Return Nothing
    End Function

    Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
        Return File.ReadAllBytes(faceName)
    End Function

End Class
End Namespace
