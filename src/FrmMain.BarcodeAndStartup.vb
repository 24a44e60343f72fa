Imports System.Data.SQLite

Namespace BelbeFen
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Declare Function HideCaret Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean

#Region "Web Data"
    Private Sub BackgroundWorker_DataWeb_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker_DataWeb.ProgressChanged
        BProgBar_Web.Value = e.ProgressPercentage
        BProgBar_Web.Refresh()
    End Sub

    ''' <summary>
    ''' This runs on the UI thread. It clears the send flag and records the time of the send.
    ''' </summary>
    Private Sub BackgroundWorker_DataWeb_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_DataWeb.RunWorkerCompleted
        BProgBar_Web.Value = 0
        BProgBar_Web.Visible = False
        TSendData = False
        LastSendData = Now
        Refresh_Bouton_Personnel()
    End Sub
#End Region

#Region "Barcode"
    Private Sub BarcodeSet()
        If Params.ActiveBarcode Then
            TextBox_Barcode.Text = String.Empty
            TextBox_Barcode.Focus()
        End If
    End Sub

    Private Sub TextBox_Barcode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Barcode.KeyPress
        ' The scanner ends each badge with Enter. Marking it handled keeps Enter out of the box.
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True

            Dim IDU As Integer = FindUserBarcode(TextBox_Barcode.Text)
            If IDU > 0 Then
                ' Fields come back joined by ';' in the requested order, so indexes 0 to 2 are
                ' Name, Statuts and IDPoint.
                Dim Selected_User = Split(SelectRecord("Personnels", "ID", IDU, "=", "Name;Statuts;IDPoint", "*", "", "", "=", "", "", "", "", ""), ";")
                Dim UserTxt = Selected_User(0)
                ' An empty or non-numeric status is read as 0, so the badge then clocks in.
                Dim UserStatut As Integer = CInt(Val(Selected_User(1)))
                Dim UserPoint As String = Val(Selected_User(2))

                ' 0 is not clocked in, 1 is working and 2 is on break. Any other status changes
                ' nothing.
                If UserStatut = 0 OrElse UserStatut = 1 Then
                    Select Case UserStatut
                        Case 0 'Pas encore pointer
                            ' The new row's ID is saved on the person so the clock-out can close
                            ' that same row.
                            Dim IDPoint = InsertRecordID("Pointages", "IDUtilisateur", IDU, "Debut", DateToDB(Now, True), "Type", 1, "Etat", True)
                            UpdateRecord("Personnels", IDU, "IDPoint", IDPoint, "IDPause", -1, "DebPointage", Lang.Debut_Travail & " : " & Now.ToShortTimeString, "DebPause", String.Empty, "Statuts", 1)
                        Case 1 'Déja pointer
                            Dim DateNow As Date = Now
                            Dim TDate As String = DateToDB(Now, True)
                            Dim DesignationTxt As String = String.Empty
                            ' 1 makes the comment optional and 2 makes it required. Any other
                            ' value stores an empty Designation.
                            Select Case Params.ActiveComment
                                Case 1 'Optionnel
                                    FrmDialog.Type = EcDialog.Question
                                    FrmDialog.Texte = Lang.CommentQuestion
                                    FrmDialog.ShowDialog()
                                    If FrmDialog.DialogResult = DialogResult.OK Then
                                        'Open The KB
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()
                                        If FrmClavierTexte.DialogResult = DialogResult.OK Then
                                            DesignationTxt = FrmClavierTexte.TexteClav
                                        End If
                                        FrmClavierTexte.Dispose()
                                    End If
                                    FrmDialog.Dispose()
                                Case 2 'Obligatoire
                                    ' Required mode: the keyboard reopens until non-empty text is
                                    ' confirmed, and cancelling only shows the warning and loops
                                    ' again.
                                    Do Until DesignationTxt <> String.Empty
                                        'Open The KB
                                        FrmClavierTexte.TexteClav = ""
                                        FrmClavierTexte.Text = Lang.PointageComment
                                        FrmClavierTexte.TypeClav = False
                                        FrmClavierTexte.ShowDialog()
                                        If FrmClavierTexte.DialogResult = DialogResult.OK AndAlso FrmClavierTexte.TexteClav <> String.Empty Then
                                            DesignationTxt = FrmClavierTexte.TexteClav
                                        Else
                                            FrmClavierTexte.Dispose()
                                            FrmDialog.Type = EcDialog.Erreur
                                            FrmDialog.Texte = Lang.CommentQuestionRequis
                                            FrmDialog.ShowDialog()
                                            FrmDialog.Dispose()
                                        End If
                                        If FrmClavierTexte.DialogResult = DialogResult.Cancel Then
                                            FrmClavierTexte.Dispose()
                                            FrmDialog.Type = EcDialog.Erreur
                                            FrmDialog.Texte = Lang.CommentQuestionRequis
                                            FrmDialog.ShowDialog()
                                            FrmDialog.Dispose()
                                        End If
                                    Loop
                                    FrmClavierTexte.Dispose()
                            End Select

                            ' This closes the row opened at clock-in by setting its end and
                            ' clearing Etat.
                            UpdateRecord("Pointages", UserPoint, "Fin", TDate, "Etat", False, "Type", 1, "Designation", DesignationTxt)

                            ' The person goes back to 0 with no shift or break. UserPoint was read
                            ' earlier, so the calendar lookup below still finds the row.
                            UpdateRecord("Personnels", IDU, "Statuts", 0, "IDPoint", -1, "IDPause", -1, "DebPause", String.Empty, "DebPointage", String.Empty)

                            If Networks.ActiveGoogle Then
                                ' The calendar entry runs from the stored start to the moment of
                                ' the scan.
                                UpdateCalendar(UserTxt, EcStatut.Travail, CDate(SelectRecord("Pointages", "ID", UserPoint, "=", "Debut", "*", "", "", "=", "", "", "", "", "")), DateNow)
                            End If
                    End Select


                    Refresh_Bouton_Personnel()
                ElseIf UserStatut = 2 Then

                    ' While on break, a scan records nothing and only shows the warning.
                    FrmDialog.Texte = Lang.WarningBreakBarcode
                    FrmDialog.Type = EcDialog.Erreur
                    FrmDialog.ShowDialog()
                    FrmDialog.Dispose()

                End If
            End If

            ' The box is cleared and refocused even for an unknown badge, so the next scan starts
            ' empty.
            TextBox_Barcode.Text = String.Empty
            TextBox_Barcode.Focus()

        End If
    End Sub

    Private Sub TextBox_Barcode_GotFocus(sender As Object, e As EventArgs) Handles TextBox_Barcode.GotFocus
        ' The caret is recreated each time the box gains focus, so it must be hidden again on
        ' every focus.
        Try
            HideCaret(Me.TextBox_Barcode.Handle)
        Catch ex As EntryPointNotFoundException
            ' user32 is not there under Mono: the caret stays.
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds every tile. A non-empty TService limits the tiles to that service, and status 99 is
    ''' never shown.
    ''' </summary>
    Private Sub Aff_Bouton_Personnel(Optional TService As String = "") 'Affiche les boutons
        For Each Old As Control In Panel_Personnel.Controls.Cast(Of Control).ToList() : Old.Dispose() : Next
        Panel_Personnel.Controls.Clear()
        Dim Xc As Integer = 0
        Dim Yc As Integer = 0

        Using sql As New SQLiteConnection
            sql.ConnectionString = "Data Source=" & DataDB
            sql.Open()
            Dim req As String = "SELECT * FROM Personnels WHERE Statuts<>99 "
            If TService <> String.Empty Then
                req = req & "AND Service=@TService "
            End If
            req = req & "ORDER BY Name"

            Using sqlcmd As New SQLiteCommand(req, sql)
                If TService <> String.Empty Then
                    sqlcmd.Parameters.AddWithValue("@TService", TService)
                End If
                Using Reader_Personnel As SQLiteDataReader = sqlcmd.ExecuteReader
                    While Reader_Personnel.Read
                        If Reader_Personnel.HasRows Then

                            ' Columns are the panel width divided by 220 (214 tile plus 6 gap),
                            ' rounded down; a 1000-wide panel gives 4 columns, so the fifth tile
                            ' wraps to Top 150. A panel narrower than 220 gives 0 columns, and
                            ' each tile then gets its own row, starting at Top 150.
                            If Xc >= Int(Panel_Personnel.Width / 220) Then
                                Yc += 1
                                Xc = 0
                            End If
                            Dim NewBPointage As New BPointage
                            With NewBPointage
                                .Font = New System.Drawing.Font("Segoe UI Light", 14.0!, System.Drawing.FontStyle.Regular)
                                .Left = Xc * 220
                                .Top = Yc * 150
                                .Width = 214
                                .Height = 144
                                .Visible = True

                                If Reader_Personnel("Type") = 0 Then
                                    .Cadre = False
                                Else
                                    .Cadre = True
                                End If

                                If Reader_Personnel("Picture") IsNot DBNull.Value Then
                                    .ImageBouton = ByteArrayToImage(Convert.FromBase64String(Reader_Personnel("Picture").ToString))
                                Else
                                    ' Built-in image used when the person has no picture.
                                    .ImageBouton = ByteArrayToImage(Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAEAAAABACAYAAACqaXHeAAAAAXNSR0IArs4c6QAAAARnQU1BAACxjwv8YQUAAAAJcEhZcwAADsMAAA7DAcdvqGQAAAN6SURBVHhe7dtZqE1RHMfxa56njKFEChkelCHlgUSRIUmUkpI8EZEpChkeDE+SkjEi45s5GQpFkSnKmJkoM5m+vwdv/7T32ets/3Xv/tXn8d6z1jp7WMP/VBQpUiTPNEdPDMIojMNYDMdAdEEDVLq0QH/MwV5cw2t8xUc8wUVsxlR0R2NEn2rohdW4jjf4gt+GX/iElziHmWiPaFMbY3AYr2B1+l8eYCN05USXhtC9fRZW55LSFbELfVEdUaQGhuIMrE6lpUHYia6IIt2wFT9hdagU77AQLeE+s6GHndWRLG5hBNxGT/xO0EPP6kAIK6G5hMvUwSTchNX4EI5AEyaXaYq10P1qNT6Ee5gGl2mFQ9CExmp8CJpELYfLtEHW934SG+AybXEFVqND2gKXaQctcqxGh7QNLqMBuAqr0SEVAwCXKQYAVX4A8ngIbofLVPkrQPOAS7AaHdImuExrHIPV6FB+YA1cRstU7dx8h9X4EN5iAVymEZbgGazGh6CH7AS4TE0MwQVYjQ9hB7Tl5jZNoEZajc9Kt9YsaOPFdXSJ3obViSyOog/cRztDi6AjL6sjpdBO0Hi4//b/pjd2Q4OQZYdIf6tzw6XQazaa6FhMg6DDTr26rM4l8RDaAtMsM8poEC7D6lwSOhbrgGijV2OW2aHbDdCkUbHDCVidS2IVoo5OiU/C6lwSqiuIOvVRpa8AvQ2Ow+pcEisQbbQ6HAmVxlidS+IAVC9UC1FEJ8S671XtNRfaIdIa3upcEh9wEKOhiVBduI7e+8ugI7LnsDqVlirJ7mI/psPdvEDf+DCo41qwvIDVkRDuYB/mQ7WG/3Vt0BG6NDVPPw19U1ajy+E9NNjaHRqMXIsmmkFFCuugubrVwDxpqq0CTD0s66Gs0aJED7cb0APKalDetGJUUcYpaMlctgrTftCW9GNYDfFAhVSLodszWLSgGYA9+Azrgz15Ck2hOyNIekAFzt9gfaBHehNpFpm5rlCTDz3lVa1pfZBn9zEZWo+UnIl4BOsDYnAempyVFBU9qSDJ+sexUFWZZo8l/QhDv+LQCFr/OBZ6ReqcQs+xVNGiZh7KOa3Ni47TNGNNFdXmr0c5Dzrzoh9rTEGqqOZflRjWP4yNyvZnIFU0AOU+68+TXuWpoltAzwDV/lYG+nle6ugq0DS4Mojm90ZFihTJMxUVfwBoR+kIuxzZuwAAAABJRU5ErkJggg=="))
                                End If

                                ' This only ever sets the flag on. A person with no fingerprint
                                ' keeps the control's own value.
                                If Params.ActiveFingerprint AndAlso Reader_Personnel("Fingerprint") IsNot DBNull.Value Then
                                    .Fingerprint = True
                                End If


                                ' 1 marks a web account. Later, at the per-tile pass, the UserWeb
                                ' entry replaces it with its own status plus one.
                                If Params.ActiveWebPoint Then
                                    If Reader_Personnel("WebPoint") IsNot DBNull.Value Then
                                        If CBool(Reader_Personnel("WebPoint").ToString) Then
                                            .StatutWeb = 1
                                        End If
                                    Else
                                        .StatutWeb = 0
                                    End If
                                Else
                                    .StatutWeb = 0
                                End If

                                ' The status picks the colour and the second line. A value outside
                                ' 0 to 2 keeps the default look.
                                .Statut = CInt(Reader_Personnel("Statuts"))


                                Select Case .Statut
                                    Case 0
                                        .BackColor = ColorPointageNoWork
                                    Case 1
                                        .BackColor = ColorPointageWork
                                        .Text2 = Reader_Personnel("DebPointage").ToString
                                    Case 2
                                        .BackColor = ColorPointagePause
                                        .Text2 = Reader_Personnel("DebPause").ToString
                                End Select

                                .Tag = Reader_Personnel("ID")
                                .Text1 = CStr(Reader_Personnel("Name"))
                                ' IDPoint and IDPause must hold a number; -1 means no open shift
                                ' or break.
                                .IdPointage = CInt(Reader_Personnel("IDPoint"))
                                .IdPause = CInt(Reader_Personnel("IDPause"))

                                .Region = ClassShape.RoundedRegion(.Size, 10, ClassShape.Corner.None)

                                Panel_Personnel.Controls.Add(NewBPointage)
                                AddHandler .Click, AddressOf Bouttons_Perso_Click
                            End With


                            Xc += 1
                        End If
                    End While
                End Using
            End Using
        End Using

        ' Every control here is a BPointage because the panel was cleared before filling.
        For Each Item As BPointage In Panel_Personnel.Controls
            Item.Pause = CountTypePointage(Item.Tag, EcStatut.Pause)
            Item.Repas = CountTypePointage(Item.Tag, EcStatut.Repas)
            Item.StatutImage = TestStatutUser(Item.Tag)
            If Item.Cadre Then Item.CadreStatut = CountTypePointage(Item.Tag, EcStatut.Travail)

            ' This stamp is set only when at least one tile exists.
            LastrefreshUser = Now

            If Item.StatutWeb > 0 Then 'Si compte web validé ou refusé ou en cours de valitation
                For u As Integer = 0 To UserWeb.Count - 1
                    ' Adding one keeps 0 meaning no web account.
                    If UserWeb.Item(u).ID = Item.Tag Then Item.StatutWeb = UserWeb.Item(u).Statut + 1
                Next
            End If

        Next

        Panel_Personnel.Refresh()
        ' Focus returns to the barcode box after the rebuild.
        BarcodeSet()
    End Sub

    ''' <summary>
    ''' The start-up sequence. Runs once: the timer disables itself first so a later tick cannot
    ''' repeat it.
    ''' </summary>
    Private Sub Timer_LoadForm_Tick(sender As Object, e As EventArgs) Handles Timer_LoadForm.Tick
        Timer_LoadForm.Enabled = False
        Main_HandleCreated(sender, e)
        ' This workstation's ID (Network table, messages); set before Timer_First uses it.
        IDComputer = ModPostVersion.GetID()
        ' AppPath must exist before Network.xml is looked up or saved below.
        If IO.Directory.Exists(AppPath) = False Then
            MkDir(AppPath)
        End If

        ' Network.xml decides which folder every later step uses: AppPath can move to the shared
        ' network folder, so all folder and file checks come after this block.
        If IO.File.Exists(IO.Path.Combine(AppPath, "Network.xml")) Then
            ModNetwork.Load()
            ' The network folder is used only when network mode is on and a path is set.
            If Networks.ActiveNetWork = True AndAlso If(Networks.NetWorkPath, "") <> String.Empty Then
                AppPath = Networks.NetWorkPath
                ' The database follows AppPath: in network mode every workstation opens the same Base.db3.
                DataDB = IO.Path.Combine(AppPath, "Base.db3")
                Log_Write("Mode Network")
            Else
                ' Without a usable network path, network mode is switched off and AppPath falls
                ' back to the local folder.
                Networks.ActiveNetWork = False
                Networks.NetWorkPath = String.Empty
                AppPath = LocalPath
                Log_Write("Mode Nomal")
            End If
        Else
            ' First start without Network.xml: the current AppPath is the local folder.
            LocalPath = AppPath
            ModNetwork.Save()
        End If

        If IO.Directory.Exists(IO.Path.Combine(AppPath, "PDF")) = False Then
            MkDir(IO.Path.Combine(AppPath, "PDF"))
        End If

        If IO.Directory.Exists(IO.Path.Combine(AppPath, "Photos")) = False Then
            MkDir(IO.Path.Combine(AppPath, "Photos"))
            ' The first built-in image is the default employee photo.
            ImagesAutre.Images(0).Save(IO.Path.Combine(AppPath, "Photos", "nobody.png"))
        End If

        ' Checked apart from the folder creation, so a deleted nobody.png is put back.
        If IO.File.Exists(IO.Path.Combine(AppPath, "Photos", "nobody.png")) = False Then
            ImagesAutre.Images(0).Save(IO.Path.Combine(AppPath, "Photos", "nobody.png"))
        End If

        If IO.Directory.Exists(IO.Path.Combine(AppPath, "Flags")) = False Then
            MkDir(IO.Path.Combine(AppPath, "Flags"))
            ' The built-in France flag first, then the shipped Flags folder over it.
            ImageList_Pays.Images(0).Save(IO.Path.Combine(AppPath, "Flags", "France.png"))
            My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(Application.StartupPath, "Flags"), IO.Path.Combine(AppPath, "Flags"), True)
        End If

        If Not IO.Directory.Exists(IO.Path.Combine(AppPath, "Langage")) Then
            MkDir(IO.Path.Combine(AppPath, "Langage"))
        End If

        ' French is written by ModLang.Save; the other languages are copied from the Other folder.
        If IO.File.Exists(IO.Path.Combine(AppPath, "Langage", "Francais.xml")) = False Then
            ModLang.Save("Francais")
        End If

        For Each NameLang As String In {"English.xml", "Portugues.xml", "Deutsch.xml", "Español.xml", "Italiano.xml", "Nederlands.xml"}
            If IO.File.Exists(IO.Path.Combine(AppPath, "Langage", NameLang)) = False Then
                My.Computer.FileSystem.CopyFile(IO.Path.Combine(Application.StartupPath, "Other", NameLang), IO.Path.Combine(AppPath, "Langage", NameLang), True)
            End If
        Next

        For Each NamePP As String In {"PP-fr.txt", "PP-us.txt", "PP-es.txt", "PP-de.txt"}
            If IO.File.Exists(IO.Path.Combine(AppPath, "Langage", NamePP)) = False Then
                IO.File.Copy(IO.Path.Combine(Application.StartupPath, "Other", NamePP), IO.Path.Combine(AppPath, "Langage", NamePP), True)
            End If
        Next

        ' token.json is a folder (the Google token store), not a file.
        If Not IO.Directory.Exists(IO.Path.Combine(AppPath, "token.json")) Then
            MkDir(IO.Path.Combine(AppPath, "token.json"))
        End If

        ' Images: the photos, sorted by file name, each shrunk to 64x64.
        ImagesAutre.Images.Clear()
        Dim Images As String() = IO.Directory.GetFiles(IO.Path.Combine(AppPath, "Photos"), "*.png")
        Array.Sort(Images)
        For i As Integer = 0 To Images.Length - 1
            ImagesAutre.Images.Add(ResizeImage(System.Drawing.Image.FromFile(Images(i)), New System.Drawing.Size(64, 64), True))
        Next

        ' Pays: same index as ImageList_Pays; "United_Kingdom.png" gives "United Kingdom".
        ImageList_Pays.Images.Clear()
        Pays = IO.Directory.GetFiles(IO.Path.Combine(AppPath, "Flags"), "*.png")
        For i As Integer = 0 To Pays.Length - 1
            ' A copy goes to the list, so the flag file is released at once.
            Using Flag As Image = System.Drawing.Image.FromFile(Pays(i))
                ImageList_Pays.Images.Add(New Bitmap(Flag))
            End Using
            Pays(i) = New IO.FileInfo(Pays(i)).Name
            Pays(i) = Pays(i).Replace(".png", String.Empty).Replace("_", " ")
        Next

        ' A custom logo: the layout columns are set to 40/30/30 to make room for it.
        If IO.File.Exists(IO.Path.Combine(AppPath, "logo.png")) Then
            TableLayoutPanel_Main.ColumnStyles(1).Width = 40
            TableLayoutPanel_Main.ColumnStyles(2).Width = 30
            TableLayoutPanel_Main.ColumnStyles(3).Width = 30
            ' The picture box gets a copy: an image read from a stream needs that stream for its life.
            Using fs As New IO.FileStream(IO.Path.Combine(AppPath, "logo.png"), IO.FileMode.Open, IO.FileAccess.Read), Logo As Image = System.Drawing.Image.FromStream(fs)
                PictureBox_Logo.Image = New Bitmap(Logo)
            End Using
        End If

        GC.Collect()

        If IO.File.Exists(IO.Path.Combine(AppPath, "Theme.xml")) = False Then
            My.Computer.FileSystem.CopyFile(IO.Path.Combine(Application.StartupPath, "Other", "Theme.xml"), IO.Path.Combine(AppPath, "Theme.xml"), True)
        End If

        ' Message.xml lives in LocalPath: each workstation keeps its own copy even in network mode.
        If IO.File.Exists(IO.Path.Combine(LocalPath, "Message.xml")) = False AndAlso IO.File.Exists(IO.Path.Combine(Application.StartupPath, "Other", "Message.xml")) = True Then
            My.Computer.FileSystem.CopyFile(IO.Path.Combine(Application.StartupPath, "Other", "Message.xml"), IO.Path.Combine(LocalPath, "Message.xml"), True)
        End If

        ' Chargement des paramétres
        ModParam.Load(AppPath)

        ' Vérification si c'est une mise à jours du logiciel: "Version 1.84" gives 1.84, compared
        ' with the version stored in the settings (written back at the end of this method).
        If Convert.ToDecimal("Version 1.84".Replace("Version", String.Empty).Replace(".", String.Empty).Replace(",", String.Empty).Trim(), System.Globalization.CultureInfo.CurrentCulture) / 100 > Params.VersionLogiciel Then
            Log_Write("New Version xml...")
            ' The theme and language files that exist are deleted and recopied from this release.
            If IO.File.Exists(IO.Path.Combine(AppPath, "Theme.xml")) = True Then
                IO.File.Delete(IO.Path.Combine(AppPath, "Theme.xml"))
                Application.DoEvents()
                My.Computer.FileSystem.CopyFile(IO.Path.Combine(Application.StartupPath, "Other", "Theme.xml"), IO.Path.Combine(AppPath, "Theme.xml"), True)
            End If

            ' Création des langages
            If IO.File.Exists(IO.Path.Combine(AppPath, "Langage", "Francais.xml")) = True Then
                IO.File.Delete(IO.Path.Combine(AppPath, "Langage", "Francais.xml"))
                Application.DoEvents()
                ModLang.Save("Francais")
            End If

            For Each NameLang As String In {"English.xml", "Portugues.xml", "Deutsch.xml", "Español.xml", "Italiano.xml", "Nederlands.xml"}
                If IO.File.Exists(IO.Path.Combine(AppPath, "Langage", NameLang)) = True Then
                    IO.File.Delete(IO.Path.Combine(AppPath, "Langage", NameLang))
                    Application.DoEvents()
                    My.Computer.FileSystem.CopyFile(IO.Path.Combine(Application.StartupPath, "Other", NameLang), IO.Path.Combine(AppPath, "Langage", NameLang), True)
                End If
            Next
        End If

        ' Stored version newer than this program in network mode: another workstation has
        ' already upgraded the shared data. Warn and carry on.
        If Convert.ToDecimal("Version 1.84".Replace("Version", String.Empty).Replace(".", String.Empty).Replace(",", String.Empty).Trim(), System.Globalization.CultureInfo.CurrentCulture) / 100 < Params.VersionLogiciel AndAlso Networks.ActiveNetWork = True Then
            Log_Write("No good Version Network...")
            FrmSplashScreen.Fermeture()
            FrmDialog.Texte = "Pointeuse " & Lang.NetworkNoGoodVersion
            FrmDialog.Type = EcDialog.FermerTemp
            FrmDialog.ShowDialog()
            FrmDialog.Dispose()
        End If

        ' Chargement des themes après la copie du fichier; the first theme named Params.Theme is
        ' applied (none matching leaves the colours as they are).
        ModTheme.Load(AppPath)
        ModTheme.Apply(Params.Theme)
        ' Applies the new colours to the header and main panels.
        Main_HandleCreated(sender, e)

        ' Chargement du langage
        ModLang.Load(Params.Langage)
        TextSizeLabel(Label_Main_Titre, 22, Lang.TitreSoftware, 8)
        Text = Lang.TitreSoftware
        Label_Bas.Text = Lang.Texte_Bas
        TextSizeLabel(Label_Time, 22, Format(Now, "HH:mm:ss - dd MMMM yyyy"), 8)
        PictureBox_Reduce.Visible = Params.AppReduce

        ' Création s'il n'existe pas de la base de données
        If IO.File.Exists(DataDB) = False Then
            ' The splash is closed before any modal dialog.
            FrmSplashScreen.Fermeture()
            ' FirtsRun tells a fresh install from a database that vanished on a set-up system.
            If Params.FirtsRun = True Then
                FrmFirtsRun.ShowDialog()
                FrmFirtsRun.Dispose()
                ' The wizard may change the language.
                TextSizeLabel(Label_Main_Titre, 22, Lang.TitreSoftware, 8)
                Label_Bas.Text = Lang.Texte_Bas
                Text = Lang.TitreSoftware
                Params.FirtsRun = False
                Dim NoRestore As Boolean = True
                Dim OldData As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "TELBELIX", "Time Clock")
                ' Old data in the Documents folder is offered once; RecupStore is set whatever the answer.
                If IO.File.Exists(IO.Path.Combine(OldData, "Base.db3")) = True AndAlso Params.RecupStore = False Then
                    FrmDialog.Texte = Lang.RecupStore
                    FrmDialog.Type = EcDialog.ValiderTemp
                    FrmDialog.ShowDialog()
                    If FrmDialog.DialogResult = DialogResult.OK Then
                        FrmDialog.Dispose()
                        NoRestore = False
                        Try
                            My.Computer.FileSystem.CopyFile(IO.Path.Combine(OldData, "Base.db3"), IO.Path.Combine(AppPath, "Base.db3"), True)
                            My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(OldData, "Photos"), IO.Path.Combine(AppPath, "Photos"), True)
                            My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(OldData, "PDF"), IO.Path.Combine(AppPath, "PDF"), True)
                            Application.DoEvents()
                        Catch ex As Exception
                            FrmDialog.Type = EcDialog.Erreur
                            FrmDialog.Texte = Lang.WarningRestore & vbCrLf & Lang.Contact_Tech
                            FrmDialog.ShowDialog()
                            FrmDialog.Dispose()
                            Log_Write("Erreur Restore Demo Data : " & ex.Message)
                        End Try

                        ' Restored data may come from an older schema (the version upgrade below
                        ' also runs on a first start).
                        ModSQLite.MakeTable("Network", "IDComputer Text,  Etat BIT")
                        ModSQLite.AddChampTable("Personnels", "Service TEXT")
                        ModSQLite.AddChampTable("Personnels", "Barcode TEXT")
                        ModSQLite.AddChampTable("Personnels", "Email TEXT")
                        ModSQLite.AddChampTable("Personnels", "DateRapport DATETIME")
                        ModSQLite.AddChampTable("Pointages", "Web DATETIME")
                        ModSQLite.AddChampTable("Personnels", "Web DATETIME")
                    Else
                        FrmDialog.Dispose()
                        NoRestore = True
                    End If

                    Params.RecupStore = True
                End If

                ' Nothing restored: OK copies the shipped demo database, any other answer
                ' creates an empty one.
                If NoRestore Then
                    FrmDialog.Texte = Lang.DemoBD
                    FrmDialog.Type = EcDialog.ValiderTemp
                    FrmDialog.ShowDialog()
                    If FrmDialog.DialogResult = DialogResult.OK Then
                        My.Computer.FileSystem.CopyFile(IO.Path.Combine(Application.StartupPath, "Other", "Base.db3"), IO.Path.Combine(AppPath, "Base.db3"), True)
                    Else
                        ModSQLite.MakeDb()
                    End If

                    FrmDialog.Dispose()
                End If
            Else
                ' Not a first run: a missing database is an error and a local backup is offered.
                FrmDialog.Texte = Lang.Erreur_DataBase & vbCrLf & Lang.DataBaseRescu
                FrmDialog.Type = EcDialog.Question
                FrmDialog.ShowDialog()
                If FrmDialog.DialogResult = DialogResult.OK Then
                    FrmDialog.Dispose()
                    FrmRecupSauvegarde.NameFile = "Base.db3"
                    FrmRecupSauvegarde.ShowDialog()
                    If FrmRecupSauvegarde.DialogResult = DialogResult.OK Then
                        ' The chosen backup (AppPath\SauveLocal) is restored into AppPath.
                        RestorLocal(IO.Path.Combine(AppPath, "SauveLocal", FrmRecupSauvegarde.NameFile), AppPath)
                        ModSQLite.MakeTable("Network", "IDComputer Text,  Etat BIT")
                        ModSQLite.AddChampTable("Personnels", "Service TEXT")
                        ModSQLite.AddChampTable("Personnels", "Barcode TEXT")
                        ModSQLite.AddChampTable("Personnels", "Email TEXT")
                        ModSQLite.AddChampTable("Personnels", "DateRapport DATETIME")
                        ModSQLite.AddChampTable("Pointages", "Web DATETIME")
                        ModSQLite.AddChampTable("Personnels", "Web DATETIME")
                        ModSQLite.AddChampTable("Personnels", "Fingerprint TEXT")
                    Else
                        ' Cancelling the backup choice falls back to an empty database.
                        ModSQLite.MakeDb()
                        ModSQLite.UpdateTable()
                        ModSQLite.AddChampTable("Personnels", "Fingerprint TEXT")
                    End If

                    FrmRecupSauvegarde.Dispose()
                Else
                    FrmDialog.Dispose()
                    ModSQLite.MakeDb()
                    ModSQLite.UpdateTable()
                    ModSQLite.AddChampTable("Personnels", "Fingerprint TEXT")
                End If
            End If
        End If

        ' Creation et modification des champs de la base de donnée (once per new version; also
        ' on a first start, where the stored version is 0).
        If Convert.ToDecimal("Version 1.84".Replace("Version", String.Empty).Replace(".", String.Empty).Replace(",", String.Empty).Trim(), System.Globalization.CultureInfo.CurrentCulture) / 100 > Params.VersionLogiciel Then
            Log_Write("New Version DB...")
            ' UpdateTable adds the tables and columns of the older upgrade (Network, Service,
            ' Barcode, Email, DateRapport, Web) and the newer ones (Agenda, Holidays, Type,
            ' WebPoint, Picture). It rebuilds Personnels and drops the columns it does not list,
            ' so Fingerprint is added after it.
            ModSQLite.UpdateTable()
            ModSQLite.AddChampTable("Personnels", "Fingerprint TEXT")
            ' Installs from before 1.71 with web data: when DelDataWeb succeeds, the Web marks
            ' are cleared so every record is sent again.
            If Params.ActiveWebData AndAlso Convert.ToDouble(Params.VersionLogiciel) < 1.71 Then
                If ModPostVersion.DelDataWeb() Then
                    Log_Write("Delete Data Web New Version...")
                    ModSQLite.UpdateRecordWhere("Pointages", "Web", String.Empty, "*")
                    ModSQLite.UpdateRecordWhere("Personnels", "Web", String.Empty, "*")
                End If
            End If

            ' Files that installs older than 1.75 may still hold.
            If Convert.ToDouble(Params.VersionLogiciel) < 1.75 Then
                If IO.File.Exists(IO.Path.Combine(AppPath, "Langage", "doc.rtf")) = True Then
                    My.Computer.FileSystem.DeleteFile(IO.Path.Combine(AppPath, "Langage", "doc.rtf"))
                End If

                If IO.File.Exists(IO.Path.Combine(AppPath, "Langage", "中国简约.xml")) = True Then
                    My.Computer.FileSystem.DeleteFile(IO.Path.Combine(AppPath, "Langage", "中国简约.xml"))
                End If
            End If
        End If

        ' Version des paramétres du logiciel
        Params.VersionLogiciel = Convert.ToDecimal("Version 1.84".Replace("Version", String.Empty).Replace(".", String.Empty).Replace(",", String.Empty).Trim(), System.Globalization.CultureInfo.CurrentCulture) / 100
        ' The background timers and the licence check start once the database and settings are ready.
        Timer_Baterry.Enabled = Params.ActiveBatteryLevel
        Timer_First.Enabled = True
        If BackgroundWorker_CheckLicence.IsBusy = False Then
            BackgroundWorker_CheckLicence.RunWorkerAsync()
        End If

        Application.DoEvents()
    End Sub

End Class
End Namespace
