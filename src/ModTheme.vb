Namespace BelbeFen
''' <summary>
''' The colour themes of Theme.xml. The start-up applies the theme named Params.Theme to the
''' ModVariable colours and pictures.
''' </summary>
Public Module ModTheme

    ''' <summary>
    ''' Filled only by Load and read by Apply and by the theme list in ParamOther. It starts empty,
    ''' so Apply changes nothing until a Load succeeds.
    ''' </summary>
    Public Themes As New List(Of DefTheme)

    ''' <summary>One theme: ARGB colours (Color.ToArgb) and PNG pictures (Nothing = no picture).</summary>
    Public Class DefTheme
        ''' <summary>
        ''' Name is the key that Apply compares with the name it is given. The default is an empty
        ''' string, so a theme with no Name element only matches an empty name.
        ''' </summary>
        Public Property Name As String = String.Empty
        ''' <summary>
        ''' Each colour is stored as a signed ToArgb integer, alpha byte included. For example,
        ''' opaque (0,120,215) is 0xFF0078D7, which is stored as -16746281. A missing element stays
        ''' 0, which FromArgb turns into fully transparent black.
        ''' </summary>
        Public Property ColorMenuBack As Integer
        Public Property ColorMenuText As Integer
        Public Property ColorMenuSelect As Integer
        Public Property ColorMenuSelectText As Integer
        Public Property ColorEnteteBack As Integer
        Public Property ColorEnteteSep As Integer
        Public Property ColorEnteteText As Integer
        Public Property ColorMainBack As Integer
        Public Property ColorButtonBack As Integer
        ''' <summary>Staff tile, not at work.</summary>
        Public Property ColorButton As Integer
        ''' <summary>Staff tile, at work.</summary>
        Public Property ColorButton1 As Integer
        ''' <summary>Staff tile, on a break.</summary>
        Public Property ColorButton2 As Integer
        ''' <summary>Staff tile, error.</summary>
        Public Property ColorButton3 As Integer
        ''' <summary>
        ''' Apply copies these four into ModVariable's ColorParamBack, ColorParamBackText,
        ''' ColorParamBackSub and ColorParamBackTextSub.
        ''' </summary>
        Public Property ColorParm As Integer
        Public Property ColorParmText As Integer
        Public Property ColorParmSub As Integer
        Public Property ColorParmSubText As Integer
        Public Property ColorSelect As Integer
        ''' <summary>
        ''' XmlSerializer writes and reads Byte() as base64 text. A missing element leaves the
        ''' property Nothing.
        ''' </summary>
        Public Property PictureOn As Byte()
        Public Property PictureOff As Byte()
        Public Property PictureCheck As Byte()
        Public Property PictureUnCheck As Byte()
        Public Property PictureDay As Byte()
        Public Property PictureNight As Byte()
    End Class

    ''' <summary>Reads Rep\Theme.xml into Themes; on failure Themes is left as it was.</summary>
    Public Sub Load(Rep As String)
        Try
            ' With no root attribute, XmlSerializer expects the List(Of DefTheme) root element to
            ' be named ArrayOfDefTheme.
            Dim SerializerXML As New XmlSerializer(GetType(List(Of DefTheme)))
            Using ReadStream As New StreamReader(Path.Combine(Rep, "Theme.xml"))
                Using ReadXML As New XmlTextReader(ReadStream)
                    ' A file that contains a DTD makes the reader throw, and the Catch below logs
                    ' it.
                    ReadXML.DtdProcessing = DtdProcessing.Prohibit
                    ' Themes is replaced only after the whole file has deserialized, so an error
                    ' partway through leaves the previous list in place.
                    Themes = DirectCast(SerializerXML.Deserialize(ReadXML), List(Of DefTheme))
                End Using
            End Using
        Catch ex As Exception
            ' The failure is only logged, and the caller cannot tell it apart from success. A
            ' missing Theme.xml also ends up here.
            Log_Write(MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

    ''' <summary>Sets ModVariable's theme colours and pictures from the theme of that name (none matching leaves them as they are).</summary>
    Public Sub Apply(Name As String)
        ' Linear search by exact name. When two themes share a name, the first one in the file
        ' wins.
        For i As Integer = 0 To Themes.Count - 1
            If Name = Themes(i).Name Then
                ' FromArgb(Integer) takes alpha from the stored value, so -16746281 gives opaque
                ' (0,120,215).
                ColorMenu = Color.FromArgb(Themes(i).ColorMenuBack)
                ColorMenuText = Color.FromArgb(Themes(i).ColorMenuText)
                ColorMenuSelect = Color.FromArgb(Themes(i).ColorMenuSelect)
                ColorMenuSelectText = Color.FromArgb(Themes(i).ColorMenuSelectText)
                ColorEnteteBack = Color.FromArgb(Themes(i).ColorEnteteBack)
                ColorEnteteSep = Color.FromArgb(Themes(i).ColorEnteteSep)
                ColorEnteteText = Color.FromArgb(Themes(i).ColorEnteteText)
                ColorMainBack = Color.FromArgb(Themes(i).ColorMainBack)
                ColorButtonBack = Color.FromArgb(Themes(i).ColorButtonBack)
                ' The four tile colours map in order to the not at work, at work, break and error
                ' states.
                ColorPointageNoWork = Color.FromArgb(Themes(i).ColorButton)
                ColorPointageWork = Color.FromArgb(Themes(i).ColorButton1)
                ColorPointagePause = Color.FromArgb(Themes(i).ColorButton2)
                ColorPointageErreur = Color.FromArgb(Themes(i).ColorButton3)
                ColorParamBack = Color.FromArgb(Themes(i).ColorParm)
                ColorParamBackText = Color.FromArgb(Themes(i).ColorParmText)
                ColorParamBackSub = Color.FromArgb(Themes(i).ColorParmSub)
                ColorParamBackTextSub = Color.FromArgb(Themes(i).ColorParmSubText)
                ColorButSelect = Color.FromArgb(Themes(i).ColorSelect)
                ' A theme with no picture sets the shared picture to Nothing instead of keeping
                ' the drawn default. Bytes that are not an image make ByteArrayToImage throw out
                ' of Apply, after the colours above have already been set.
                PictureOn = If(Themes(i).PictureOn Is Nothing, Nothing, ByteArrayToImage(Themes(i).PictureOn))
                PictureOff = If(Themes(i).PictureOff Is Nothing, Nothing, ByteArrayToImage(Themes(i).PictureOff))
                PictureCheck = If(Themes(i).PictureCheck Is Nothing, Nothing, ByteArrayToImage(Themes(i).PictureCheck))
                PictureUnCheck = If(Themes(i).PictureUnCheck Is Nothing, Nothing, ByteArrayToImage(Themes(i).PictureUnCheck))
                PictureDay = If(Themes(i).PictureDay Is Nothing, Nothing, ByteArrayToImage(Themes(i).PictureDay))
                PictureNight = If(Themes(i).PictureNight Is Nothing, Nothing, ByteArrayToImage(Themes(i).PictureNight))
                ' Stops at the first match, so later themes with the same name are never applied.
                Exit For
            End If
        Next
    End Sub

End Module
End Namespace
