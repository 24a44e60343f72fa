Namespace BelbeFen
''' <summary>
''' Shared state of the program (folders, licence, theme) and the small helpers the other
''' modules and forms call unqualified.
''' </summary>
Public Module ModVariable

#Region "Enums and classes"

    ''' <summary>Pointages.Type values.</summary>
    Public Enum EcStatut
        Travail = 1
        Pause = 2
        Repas = 3
        Absence = 4
        Maladie = 5
        Congé = 6
        Recup = 7
        RTT = 8
    End Enum

    ''' <summary>A web account of a staff member, as GetUserWeb returns it.</summary>
    Public Class DefUserWeb
        ''' <summary>Personnels.ID</summary>
        Public Property ID As Integer
        ''' <summary>Account status from the web service (shown as Statut + 1 on the tile).</summary>
        Public Property Statut As Integer
    End Class

#End Region

#Region "Folders and state"

    ''' <summary>Data folder (Params.xml, Base.db3, PDF, Photos, Langage...). Moves to the network folder in network mode.</summary>
    Public AppPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Pointeuse")
    ''' <summary>This workstation's own folder (Network.xml, Message.xml, the log).</summary>
    Public LocalPath As String = AppPath
    ''' <summary>SQLite database file.</summary>
    Public DataDB As String = Path.Combine(AppPath, "Base.db3")

    ''' <summary>This workstation's ID (key of the Network table).</summary>
    Public IDComputer As String = String.Empty
    Public Internet As Boolean = False

    ''' <summary>Licence state, a ModPostVersion.EcLicence value (-1 = server error).</summary>
    Public Licence As Integer = EcLicence.Demo
    Public NotRegist As Boolean = False
    Public DateFinRegist As Date

    ''' <summary>Set when the program must close (update installed, About, settings).</summary>
    Public CloseSoft As Boolean = False
    ''' <summary>Set by the settings when a restart is needed.</summary>
    Public AppRestart As Boolean = False

    ''' <summary>Base date of the time-of-day settings (only the time part counts).</summary>
    Public DateOrigine As Date = New Date(1900, 1, 1)
    Public Temp_Time As Date

    ''' <summary>Country names, same order as FrmMain.ImageList_Pays.</summary>
    Public Pays() As String = {}

    ''' <summary>Web accounts of the staff (filled from GetUserWeb).</summary>
    Public UserWeb As New List(Of DefUserWeb)

#End Region

#Region "Theme"

    Public ColorMenu As Color = Color.FromArgb(240, 240, 240)
    Public ColorMenuText As Color = Color.Black
    Public ColorMenuSelect As Color = Color.FromArgb(0, 120, 215)
    Public ColorMenuSelectText As Color = Color.White
    Public ColorEnteteBack As Color = Color.WhiteSmoke
    Public ColorEnteteSep As Color = Color.FromArgb(0, 120, 215)
    Public ColorEnteteText As Color = Color.Black
    Public ColorMainBack As Color = Color.FromArgb(230, 230, 230)
    Public ColorButtonBack As Color = Color.FromArgb(225, 225, 225)
    Public ColorPointageNoWork As Color = Color.White
    Public ColorPointageWork As Color = Color.FromArgb(0, 120, 215)
    Public ColorPointagePause As Color = Color.FromArgb(255, 185, 0)
    Public ColorPointageErreur As Color = Color.FromArgb(232, 17, 35)
    Public ColorParamBack As Color = Color.White
    Public ColorParamBackText As Color = Color.Black
    Public ColorParamBackSub As Color = Color.FromArgb(240, 240, 240)
    Public ColorParamBackTextSub As Color = Color.Black
    Public ColorButSelect As Color = Color.FromArgb(0, 120, 215)

    Public PictureOn As Image = MakePicture("On")
    Public PictureOff As Image = MakePicture("Off")
    Public PictureCheck As Image = MakePicture("Check")
    Public PictureUnCheck As Image = MakePicture("UnCheck")
    Public PictureDay As Image = MakePicture("Day")
    Public PictureNight As Image = MakePicture("Night")

    ''' <summary>Default theme pictures: a switch on/off (80x40), a check box (40x40), a sun and a moon (40x40).</summary>
    Private Function MakePicture(Kind As String) As Image
        Dim Blue As Color = Color.FromArgb(0, 120, 215)
        Dim Grey As Color = Color.FromArgb(160, 160, 160)
        Dim Bmp As Bitmap
        If Kind = "On" OrElse Kind = "Off" Then Bmp = New Bitmap(80, 40) Else Bmp = New Bitmap(40, 40)
        Using G As Graphics = Graphics.FromImage(Bmp)
            G.SmoothingMode = SmoothingMode.AntiAlias
            Select Case Kind
                Case "On", "Off"
                    Using Track As New GraphicsPath
                        Track.AddArc(4, 6, 28, 28, 90, 180)
                        Track.AddArc(48, 6, 28, 28, 270, 180)
                        Track.CloseFigure()
                        Using B As New SolidBrush(If(Kind = "On", Blue, Grey))
                            G.FillPath(B, Track)
                        End Using
                    End Using
                    G.FillEllipse(Brushes.White, If(Kind = "On", 51, 7), 9, 22, 22)
                Case "Check", "UnCheck"
                    If Kind = "Check" Then
                        Using B As New SolidBrush(Blue)
                            G.FillRectangle(B, 6, 6, 28, 28)
                        End Using
                        Using P As New Pen(Color.White, 4)
                            G.DrawLines(P, {New Point(11, 20), New Point(17, 27), New Point(29, 13)})
                        End Using
                    Else
                        G.FillRectangle(Brushes.White, 6, 6, 28, 28)
                        Using P As New Pen(Grey, 2)
                            G.DrawRectangle(P, 6, 6, 28, 28)
                        End Using
                    End If
                Case "Day"
                    Using B As New SolidBrush(Color.FromArgb(255, 185, 0))
                        G.FillEllipse(B, 8, 8, 24, 24)
                    End Using
                Case "Night"
                    Using B As New SolidBrush(Color.FromArgb(90, 100, 130))
                        G.FillEllipse(B, 6, 6, 28, 28)
                    End Using
                    G.CompositingMode = CompositingMode.SourceCopy
                    G.FillEllipse(Brushes.Transparent, 14, 2, 26, 26)
            End Select
        End Using
        Return Bmp
    End Function

#End Region

#Region "Log"

    Private ReadOnly LogLock As New Object

    ''' <summary>Log file of this workstation (LocalPath, so network mode keeps one log per machine).</summary>
    Public ReadOnly Property LogFile As String
        Get
            Return Path.Combine(LocalPath, "Log.txt")
        End Get
    End Property

    ''' <summary>Appends a dated line to LogFile. Never throws.</summary>
    Public Sub Log_Write(Texte As String)
        Try
            SyncLock LogLock
                Directory.CreateDirectory(LocalPath)
                File.AppendAllText(LogFile, Now.ToString("yyyy-MM-dd HH:mm:ss") & " : " & Texte & Environment.NewLine)
            End SyncLock
        Catch
        End Try
    End Sub

#End Region

#Region "Images and labels"

    ''' <summary>Sets the label's text and shrinks its font from MaxSize down to MinSize until the text fits the label's width.</summary>
    Public Sub TextSizeLabel(Lbl As Label, MaxSize As Single, Texte As String, Optional MinSize As Single = 8)
        Lbl.Text = Texte
        Dim FontSize As Single = MaxSize
        Dim NewFont As New Font(Lbl.Font.FontFamily, FontSize, Lbl.Font.Style)
        Do While FontSize > MinSize AndAlso TextRenderer.MeasureText(Texte, NewFont).Width > Lbl.Width
            FontSize = Math.Max(MinSize, FontSize - 1)
            NewFont.Dispose()
            NewFont = New Font(Lbl.Font.FontFamily, FontSize, Lbl.Font.Style)
        Loop
        Lbl.Font = NewFont
    End Sub

    ''' <summary>Image from PNG/JPEG/... bytes.</summary>
    Public Function ByteArrayToImage(Bytes As Byte()) As Image
        Using Ms As New MemoryStream(Bytes)
            Using Img As Image = Image.FromStream(Ms)
                Return New Bitmap(Img)
            End Using
        End Using
    End Function

    ''' <summary>PNG bytes of an image.</summary>
    Public Function ImageToByteArray(Img As Image) As Byte()
        Using Ms As New MemoryStream
            Img.Save(Ms, ImageFormat.Png)
            Return Ms.ToArray()
        End Using
    End Function

    ''' <summary>New image of the given size; with PreserveAspect the image is scaled to fit inside it.</summary>
    Public Function ResizeImage(Img As Image, Size As Size, PreserveAspect As Boolean) As Image
        Dim NewWidth As Integer = Size.Width
        Dim NewHeight As Integer = Size.Height
        If PreserveAspect Then
            Dim Ratio As Double = Math.Min(Size.Width / Img.Width, Size.Height / Img.Height)
            NewWidth = Math.Max(1, CInt(Img.Width * Ratio))
            NewHeight = Math.Max(1, CInt(Img.Height * Ratio))
        End If
        Dim NewImage As New Bitmap(NewWidth, NewHeight)
        Using G As Graphics = Graphics.FromImage(NewImage)
            G.InterpolationMode = InterpolationMode.HighQualityBicubic
            G.DrawImage(Img, 0, 0, NewWidth, NewHeight)
        End Using
        Return NewImage
    End Function

    ''' <summary>CODE_128 barcode picture of Code; Nothing for an empty code or one CODE_128 cannot hold.</summary>
    Public Function MakeBarCodeImg(Code As String) As Image
        If String.IsNullOrEmpty(Code) Then Return Nothing
        Try
            Dim Writer As New ZXing.BarcodeWriter With {
                .Format = ZXing.BarcodeFormat.CODE_128,
                .Options = New ZXing.Common.EncodingOptions With {.Width = 520, .Height = 140, .Margin = 10}
            }
            Return Writer.Write(Code)
        Catch ex As Exception
            Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
            Return Nothing
        End Try
    End Function

#End Region

#Region "Local backup"

    ''' <summary>Folder of the local backups.</summary>
    Private Const SauveLocalDir As String = "SauveLocal"

    ''' <summary>
    ''' Copies Params.xml and Base.db3 (or only NameFile when it is not empty) from AppPath to
    ''' AppPath\SauveLocal as "yyyyMMdd_HHmmss_" + name. Errors are logged; with ShowError they
    ''' are also shown.
    ''' </summary>
    Public Sub SauveLocal(NameFile As String, ShowError As Boolean)
        Dim Files As String() = {"Params.xml", Path.GetFileName(DataDB)}
        If NameFile <> String.Empty Then Files = {NameFile}
        Dim Stamp As String = Now.ToString("yyyyMMdd_HHmmss") & "_"
        For Each Name As String In Files
            Try
                Dim Source As String = Path.Combine(AppPath, Name)
                If File.Exists(Source) Then
                    Directory.CreateDirectory(Path.Combine(AppPath, SauveLocalDir))
                    File.Copy(Source, Path.Combine(AppPath, SauveLocalDir, Stamp & Name), True)
                End If
            Catch ex As Exception
                Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
                If ShowError Then MessageBox.Show(ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>Copies a backup made by SauveLocal over its original file in TargetDir (the date prefix is dropped).</summary>
    Public Sub RestorLocal(SourceFile As String, TargetDir As String)
        Try
            Dim Name As String = Path.GetFileName(SourceFile)
            ' "yyyyMMdd_HHmmss_" is 16 characters.
            If Name.Length > 16 AndAlso Name(8) = "_"c AndAlso Name(15) = "_"c Then Name = Name.Substring(16)
            File.Copy(SourceFile, Path.Combine(TargetDir, Name), True)
        Catch ex As Exception
            Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Other helpers"

    ''' <summary>
    ''' Minutes as "hhh:mm" with HourDigits digits for the hours (125 gives "002:05"); negative
    ''' values get a leading "-". Flag is always False at the callers and changes nothing.
    ''' </summary>
    Public Function Conv_Text_Minute(Minutes As Double, Flag As Boolean, HourDigits As Integer) As String
        Dim Total As Long = CLng(Math.Round(Math.Abs(Minutes)))
        Dim Texte As String = (Total \ 60).ToString(New String("0"c, HourDigits)) & ":" & (Total Mod 60).ToString("00")
        If Minutes < 0 AndAlso Total > 0 Then Texte = "-" & Texte
        Return Texte
    End Function

    ''' <summary>True when the folder exists; with Create a missing folder is made.</summary>
    Public Function TestDirectoryPDF(Rep As String, Create As Boolean) As Boolean
        Try
            If Not Directory.Exists(Rep) AndAlso Create Then Directory.CreateDirectory(Rep)
        Catch ex As Exception
            Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
        Return Directory.Exists(Rep)
    End Function

    ''' <summary>
    ''' Today's status of a staff member for the tile picture: 1 = a Holidays row covers today,
    ''' 2 = an Agenda entry today, 0 = nothing special.
    ''' </summary>
    Public Function TestStatutUser(IDUser As Integer) As Integer
        Try
            Using Connexion As New SQLite.SQLiteConnection("Data Source=" & DataDB)
                Connexion.Open()
                Dim Tables As String() = {"Holidays", "Agenda"}
                For i As Integer = 0 To Tables.Length - 1
                    Using Command As New SQLite.SQLiteCommand("SELECT COUNT(*) FROM " & Tables(i) & " WHERE IDUtilisateur=@ID AND Debut<@DayEnd AND (Fin IS NULL OR Fin>=@DayStart)", Connexion)
                        Command.Parameters.AddWithValue("@ID", IDUser)
                        Command.Parameters.AddWithValue("@DayStart", Date.Today)
                        Command.Parameters.AddWithValue("@DayEnd", Date.Today.AddDays(1))
                        If CLng(Command.ExecuteScalar()) > 0 Then Return i + 1
                    End Using
                Next
            End Using
        Catch ex As Exception
            Log_Write(Reflection.MethodBase.GetCurrentMethod().Name & " : " & ex.Message)
        End Try
        Return 0
    End Function

#End Region

End Module
End Namespace
