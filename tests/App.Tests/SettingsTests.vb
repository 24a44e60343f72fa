''' <summary>The settings and statistics screens, local backup and restore, theme and language switching.</summary>
Public Class SettingsTests

    ''' <summary>The demo board, past the licence check (a licence that is not NotRegist).</summary>
    Private Shared Function StartDemo() As FrmMain
        ' NewDataFolder resets the settings and the data folder, and the two OK answers accept the
        ' first-run wizard and the demo question, so the start builds the demo staff that
        ' StartMain waits for as 4 tiles.
        NewDataFolder()
        AnswerOk("FrmFirtsRun")
        AnswerOk("FrmDialog")
        Dim main As FrmMain = StartTests.StartMain(4)
        ' Licence and NotRegist are set only after the background licence check has finished, so
        ' they take effect after that check has run rather than before it.
        Pump(Function() Not main.BackgroundWorker_CheckLicence.IsBusy)
        Licence = 1
        NotRegist = False
        Return main
    End Function

    ''' <summary>FrmLogin answered as a user does: the password typed on its keypad, then OK.</summary>
    Private Shared Sub LoginWith(pass As String)
        ' Only registers the answer: the keys are typed later, when a click on the board shows
        ' FrmLogin. The handler stays registered for every later FrmLogin in the test.
        Answer("FrmLogin", Sub(f)
                               Dim login As FrmLogin = DirectCast(f, FrmLogin)
                               For Each key As Char In pass
                                   ' Each character clicks the keypad button whose text is that
                                   ' character; First throws if no key carries it. An empty
                                   ' password clicks no key and goes straight to OK.
                                   DirectCast(login.TableLayoutPanel_Clavier.Controls.Cast(Of Control).First(Function(b) b.Text = key.ToString()), Button).PerformClick()
                               Next
                               login.Button_OK.PerformClick()
                           End Sub)
    End Sub

    <Fact>
    Public Sub Settings_1234_SwitchH24ServicesThemeLanguage_BoardReappliesAndParamsPersist()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' A second theme in the data folder's Theme.xml, read as the start reads it.
                  Dim themes As New XmlDocument()
                  themes.Load(Path.Combine(AppPath, "Theme.xml"))
                  ' A deep clone of the first theme keeps every field the loader reads, and only
                  ' the name and the main back colour are changed.
                  Dim dark As XmlNode = themes.DocumentElement.FirstChild.CloneNode(True)
                  dark("Name").InnerText = "Sombre"
                  dark("ColorMainBack").InnerText = Color.DimGray.ToArgb().ToString()
                  themes.DocumentElement.AppendChild(dark)
                  themes.Save(Path.Combine(AppPath, "Theme.xml"))
                  ' Re-reading Theme.xml lets the settings page offer "Sombre" in its theme list.
                  ModTheme.Load(AppPath)
                  ' Before the switch the board still shows the English title.
                  Assert.Equal("Time Clock", main.Label_Main_Titre.Text)

                  LoginWith("1234")
                  Answer("FrmParametre", Sub(f)
                                             Dim page As ParamOther = DirectCast(f, FrmParametre).ParamOther1
                                             ' One click flips H24 from its demo value (true) to
                                             ' false, which the 12-hour clock check and Params.H24
                                             ' below rely on.
                                             Click(page.PictureBox_H24)
                                             page.ComboBox_Theme.SelectedItem = "Sombre"
                                             page.ComboBox_Langage.SelectedItem = "Francais"
                                             ' The services checkbox belongs to FrmParametre
                                             ' itself, not to the ParamOther page, and is set
                                             ' before Save so that Save writes it too.
                                             DirectCast(f, FrmParametre).CheckBox_Service.Checked = True
                                             page.Button_Save.PerformClick()
                                             DirectCast(f, FrmParametre).Button_Close.PerformClick()
                                         End Sub)
                  ' The click shows FrmLogin, answered by LoginWith, then FrmParametre, answered
                  ' above. Both are modal, so the asserts below run only after the settings window
                  ' has closed.
                  Click(main.PictureBox_Parametre)

                  ' Back on the board: texts in French, the theme's colours, the services row, the 12-hour clock.
                  Assert.Equal("Pointeuse", main.Label_Main_Titre.Text)
                  ' The expected text comes from a fresh DefLang, the object this test compares
                  ' the bottom label against.
                  Assert.Equal(New ModLang.DefLang().Texte_Bas, main.Label_Bas.Text)
                  Assert.Equal(Color.DimGray.ToArgb(), main.Panel_Personnel.BackColor.ToArgb())
                  ' A height of 100 on row 5 is how the board shows the services row once
                  ' ActiveService is on.
                  Assert.Equal(100, main.TableLayoutPanel_Main.RowStyles(5).Height)
                  Assert.True(main.Panel_Service.Controls.Count > 0)
                  ' The board is rebuilt asynchronously, so the test pumps until the 4 demo tiles
                  ' are back.
                  Assert.True(Pump(Function() main.Panel_Personnel.Controls.Count = 4), "the board was not rebuilt")
                  ' hh with tt gives the 12-hour form. Pumping for up to 3 s lets a clock tick
                  ' match Now even across a second boundary, and the failure message shows the
                  ' label's actual text.
                  Assert.True(Pump(Function() main.Label_Time.Text = Format(Now, "hh:mm:ss tt - dd MMMM yyyy"), 3000), main.Label_Time.Text)

                  ' After a restart the saved file gives the same settings.
                  Params = New ModParam.DefPointage()
                  ' A fresh DefPointage followed by Load from Params.xml reads back only what Save
                  ' wrote to disk.
                  ModParam.Load(AppPath)
                  Assert.False(Params.H24)
                  Assert.True(Params.ActiveService)
                  Assert.Equal("Sombre", Params.Theme)
                  Assert.Equal("Francais", Params.Langage)
              End Sub)
    End Sub

    <Fact>
    Public Sub Settings_WrongOrEmptyPasswordOrNotRegistered_BackToBoardWithoutSettings()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  Dim opened As Integer = 0
                  Answer("FrmParametre", Sub(f)
                                             opened += 1
                                             f.Close()
                                         End Sub)
                  Answer("FrmStatistique", Sub(f)
                                               opened += 1
                                               f.Close()
                                           End Sub)
                  ' A wrong code, an empty one, and a five-digit code starting with the right
                  ' four; each is tried on both the settings and the statistics pictures.
                  For Each pass As String In {"9999", "", "12345"}
                      LoginWith(pass)
                      Click(main.PictureBox_Parametre)
                      Click(main.PictureBox_Data)
                  Next
                  ' Neither the settings window nor the statistics window was ever shown.
                  Assert.Equal(0, opened)
                  ' The board is left as it was: 4 tiles and the clock timer still running.
                  Assert.Equal(4, main.Panel_Personnel.Controls.Count)
                  Assert.True(main.Timer_Hour.Enabled)

                  ' Not registered: the registration prompt and About, no password asked.
                  NotRegist = True
                  Dim shown As New List(Of String)
                  For Each name As String In {"FrmLogin", "FrmDialog", "FrmAbout"}
                      ' Each handler keeps its own copy of the name, so it records the form it
                      ' answered.
                      Dim formName As String = name
                      Answer(formName, Sub(f)
                                           shown.Add(formName)
                                           f.Close()
                                       End Sub)
                  Next
                  Click(main.PictureBox_Parametre)
                  Click(main.PictureBox_Data)
                  ' Each click gives the registration FrmDialog and then FrmAbout, and FrmLogin
                  ' never appears.
                  Assert.Equal({"FrmDialog", "FrmAbout", "FrmDialog", "FrmAbout"}, shown)
                  Assert.Equal(0, opened)
              End Sub)
    End Sub

    <Fact>
    Public Sub Statistics_1234_DemoPeriod_UserAndGlobalPdfCsvWithTotalsOfTheRecords()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' The period covers 1 to 14 December 2026, both days included.
                  Dim first As New Date(2026, 12, 1)
                  Dim last As New Date(2026, 12, 14)
                  LoginWith("1234")
                  ' The FrmDialog answer stays registered, so every dialog the export buttons open
                  ' gets OK.
                  AnswerOk("FrmDialog")
                  ' Posted to the form's loop: the answering timer does not tick while one of its handlers
                  ' runs, and these buttons open FrmDialog.
                  Answer("FrmStatistique", Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                               Dim stats As FrmStatistique = DirectCast(f, FrmStatistique)
                                               stats.DateTimePicker_Debut.Value = first
                                               stats.DateTimePicker_Fin.Value = last
                                               ' With Alice selected the buttons export her own
                                               ' report; after the selection is cleared, the same
                                               ' buttons export the global one.
                                               stats.ListView_Personnel.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "Alice Martin").Selected = True
                                               stats.Button_PDF.PerformClick()
                                               stats.Button_CSV.PerformClick()
                                               stats.ListView_Personnel.SelectedItems.Clear()
                                               stats.Button_PDF.PerformClick()
                                               stats.Button_CSV.PerformClick()
                                               stats.Button_Close.PerformClick()
                                           End Sub)))
                  Click(main.PictureBox_Data)

                  ' The stamp is the first and last day as yyyyMMdd, joined: 20261201 then
                  ' 20261214.
                  Dim stamp As String = "2026120120261214"
                  For Each name As String In {"POINT_" & stamp & "_Alice Martin.pdf", "GPOINT" & stamp & ".pdf"}
                      Assert.True(File.Exists(Path.Combine(Params.Repertoire_PDF, name)), name)
                      ' Only the first four characters are checked, as the PDF header.
                      Assert.StartsWith("%PDF", File.ReadAllText(Path.Combine(Params.Repertoire_PDF, name)).Substring(0, 4))
                  Next

                  ' Minutes of work per staff member in the period, summed here from the records.
                  Dim work As New Dictionary(Of String, Double)
                  Using connection As New SQLiteConnection("Data Source=" & DataDB)
                      connection.Open()
                      ' Only rows with Type 1 and Etat 'False' are read; the date filter is
                      ' applied in code below.
                      Using command As New SQLiteCommand("SELECT Personnels.Name, Pointages.Debut, Pointages.Fin FROM Pointages JOIN Personnels ON Personnels.ID = Pointages.IDUtilisateur WHERE Pointages.Type = 1 AND Pointages.Etat = 'False'", connection)
                          Using reader As SQLiteDataReader = command.ExecuteReader()
                              While reader.Read()
                                  Dim start As Date = CDate(reader("Debut"))
                                  ' The upper bound is the day after the last, so a shift starting
                                  ' on 14 December at 17:00 still counts.
                                  If start >= first AndAlso start < last.AddDays(1) Then
                                      ' Each row adds Fin minus Debut in minutes to that person's
                                      ' total, starting from 0 the first time the name appears.
                                      work(reader("Name").ToString()) = If(work.ContainsKey(reader("Name").ToString()), work(reader("Name").ToString()), 0) + (CDate(reader("Fin")) - start).TotalMinutes
                                  End If
                              End While
                          End Using
                      End Using
                  End Using
                  ' 4800 minutes is 80 hours for Alice over the period.
                  Assert.Equal(4800, work("Alice Martin"))

                  Dim userLines As String() = File.ReadAllLines(Path.Combine(Params.Repertoire_PDF, "POINT_" & stamp & "_Alice Martin.csv"))
                  ' Only 6-column rows whose fourth field is the work label are summed. Their
                  ' fifth field "HH:MM" becomes minutes, so "08:30" gives 8*60+30 = 510.
                  Dim userWork As Double = userLines.Select(Function(l) l.Split(";"c)).Where(Function(c) c.Length = 6 AndAlso c(3) = Lang.Work).Sum(Function(c) CInt(c(4).Split(":"c)(0)) * 60 + CInt(c(4).Split(":"c)(1)))
                  Assert.Equal(work("Alice Martin"), userWork)

                  ' The global CSV is named "POINT" plus the stamp, while its PDF has the "GPOINT"
                  ' prefix.
                  Dim globalLines As String() = File.ReadAllLines(Path.Combine(Params.Repertoire_PDF, "POINT" & stamp & ".csv"))
                  For Each person As KeyValuePair(Of String, Double) In work
                      Dim row As String = globalLines.First(Function(l) l.StartsWith(person.Key & ";"))
                      ' Each person's row has the formatted total in its second column, in the
                      ' form Conv_Text_Minute(minutes, False, 3) gives.
                      Assert.Equal(Conv_Text_Minute(person.Value, False, 3), row.Split(";"c)(1))
                  Next
                  ' The last line holds the grand total of all the staff.
                  Assert.Equal(Conv_Text_Minute(work.Values.Sum(), False, 3), globalLines.Last().Split(";"c)(1))
              End Sub)
    End Sub

    <Fact>
    Public Sub LocalBackup_SauveLocalCopies_RestoreButtonListsAndPutsParamsBack()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' Copies Params.xml and the database into SauveLocal, and the next lines expect
                  ' exactly one copy of each.
                  SauveLocal("", False)
                  Dim backups As String() = Directory.GetFiles(Path.Combine(AppPath, "SauveLocal")).Select(Function(f) Path.GetFileName(f)).ToArray()
                  Assert.Single(backups.Where(Function(f) f.EndsWith("_Params.xml")))
                  Assert.Single(backups.Where(Function(f) f.EndsWith("_Base.db3")))

                  Dim listed As String() = Nothing
                  Dim restoredTag As Object = Nothing
                  ' Starts at True, so the assertion that it is False also proves the handler ran.
                  Dim savedH24 As Boolean = True
                  LoginWith("1234")
                  Answer("FrmRecupSauvegarde", Sub(f)
                                                   Dim choice As FrmRecupSauvegarde = DirectCast(f, FrmRecupSauvegarde)
                                                   listed = choice.ListBox_Fichiers.Items.Cast(Of String).ToArray()
                                                   choice.Button_OK.PerformClick()
                                               End Sub)
                  ' Posted to the form's loop, so that the answering timer can answer FrmRecupSauvegarde.
                  Answer("FrmParametre", Sub(f) f.BeginInvoke(New MethodInvoker(Sub()
                                             Dim page As ParamOther = DirectCast(f, FrmParametre).ParamOther1
                                             Click(page.PictureBox_H24)
                                             page.Button_Save.PerformClick()
                                             ' H24 is saved as false here, while the backup taken
                                             ' above holds it as true.
                                             savedH24 = Params.H24
                                             ' Restore shows FrmRecupSauvegarde, which the handler
                                             ' above answers with OK after recording its list.
                                             Click(page.PictureBox_Restor)
                                             ' The H24 picture's Tag shows the value the page
                                             ' holds after the restore.
                                             restoredTag = page.PictureBox_H24.Tag
                                             DirectCast(f, FrmParametre).Button_Close.PerformClick()
                                         End Sub)))
                  Click(main.PictureBox_Parametre)

                  Assert.False(savedH24)
                  ' The restore list holds only the Params backups, in the same order as the
                  ' folder listing.
                  Assert.Equal(backups.Where(Function(f) f.EndsWith("_Params.xml")).ToArray(), listed)
                  Assert.True(CBool(restoredTag))
                  Assert.True(Params.H24)
                  ' Reloading from disk shows that the restored value was also written to
                  ' Params.xml.
                  Params = New ModParam.DefPointage()
                  ModParam.Load(AppPath)
                  Assert.True(Params.H24)
              End Sub)
    End Sub

End Class
