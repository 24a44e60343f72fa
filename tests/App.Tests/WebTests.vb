''' <summary>The vendor's web service and FTP (data sync, update check, temp clean-up, web backup, messages).</summary>
Public Class WebTests

    ''' <summary>
    ''' Starts the main window behind the licence check: Timer_First (messages) is held until both
    ''' licence checks of the start (end of Timer_LoadForm and first Timer_Hour tick) are done, then
    ''' the licence is set to a monthly one and Timer_First runs. Internet is set after it.
    ''' </summary>
    Private Shared Function StartBehindLicence(tiles As Integer) As FrmMain
        ' The main window is the project's default FrmMain instance; DateLogiciel is private, so
        ' it is read by reflection, and a value above Date.MinValue is taken as the sign that a
        ' start-up licence check has set it.
        Dim main As FrmMain = My.MyProject.Forms.FrmMain
        Dim dateLogiciel As FieldInfo = GetType(FrmMain).GetField("DateLogiciel", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' At 600000 ms (ten minutes), Timer_First can be enabled during the wait without firing
        ' before the licence is replaced.
        main.Timer_First.Interval = 600000
        main.Show()
        ' The wait ends only when all three hold together: Timer_First enabled, DateLogiciel set,
        ' and BackgroundWorker_CheckLicence no longer busy.
        Assert.True(Pump(Function() main.Timer_First.Enabled AndAlso CDate(dateLogiciel.GetValue(main)) > Date.MinValue AndAlso Not main.BackgroundWorker_CheckLicence.IsBusy), "the licence checks of the start never ended")
        Licence = EcLicence.Mois
        NotRegist = False
        DateFinRegist = Now.AddMonths(1)
        ' Dropping the interval to 10 ms lets Timer_First fire on the next pumps, now under the
        ' monthly licence.
        main.Timer_First.Interval = 10
        ' The board counts as ready when Panel_Personnel holds exactly the expected number of
        ' tiles.
        Assert.True(Pump(Function() main.Panel_Personnel.Controls.Count = tiles), "the board never showed " & tiles & " tiles")
        Internet = True
        Return main
    End Function

    Private Shared Function FirstStart() As FrmMain
        ' A first start in a new data folder: both start-up dialogs are answered OK and the board
        ' is expected to show 4 tiles.
        NewDataFolder()
        AnswerOk("FrmFirtsRun")
        AnswerOk("FrmDialog")
        Return StartBehindLicence(4)
    End Function

    Private Shared Function LogText() As String
        ' Returning an empty string when there is no log file lets Assert.Contains fail with a
        ' message instead of throwing on a missing file.
        Return If(File.Exists(LogFile), File.ReadAllText(LogFile), String.Empty)
    End Function

    <Fact>
    Public Sub DataSync_ServerRefuses_RecordsStayUnsentAndProgressBarHides()
        RunUi(Sub()
                  Dim main As FrmMain = FirstStart()
                  ' A Pointages row counts as unsent while its Web column is null or empty.
                  Const Unsent As String = "select count(*) from Pointages where Web is null or Web=''"
                  Dim before As Long = CLng(DbValue(Unsent))
                  ' The first start must leave at least one unsent row, or the final count check
                  ' would prove nothing.
                  Assert.True(before > 0)
                  Params.ActiveWebPoint = True
                  ' ID 7 is queued for a web delete; after the refused delete, the list must still
                  ' hold exactly {7}.
                  Params.ListDelWeb.Add(7)
                  Dim failure As Exception = Nothing, done As Boolean = False, barShown As Boolean = False
                  ' Each pending row is tried once, though the server refuses the first.
                  Dim console As New StringWriter()
                  Dim consoleBefore As TextWriter = System.Console.Out
                  ' The worker writes to the console from its own thread, so the capture is
                  ' wrapped as synchronized; the original writer is restored once the sync ends.
                  System.Console.SetOut(TextWriter.Synchronized(console))
                  ' barShown latches true once any progress report finds the bar visible with its
                  ' value equal to the reported percentage; OrElse keeps it from being reset by
                  ' later reports.
                  AddHandler main.BackgroundWorker_DataWeb.ProgressChanged, Sub(s, e) barShown = barShown OrElse (main.BProgBar_Web.Visible AndAlso main.BProgBar_Web.Value = e.ProgressPercentage)
                  AddHandler main.BackgroundWorker_DataWeb.RunWorkerCompleted, Sub(s, e)
                                                                                   failure = e.Error
                                                                                   done = True
                                                                               End Sub
                  ' Timer_Hour_Tick starts the sync once it is switched on.
                  Params.ActiveWebData = True
                  ' The sync is given up to 120000 ms before the test fails.
                  Assert.True(Pump(Function() done, 120000), "the data sync never ended")
                  System.Console.SetOut(consoleBefore)
                  ' tried collects the digits after a prefix that are followed by " (" in the
                  ' captured output; for example "Send Data ID : 12 (" yields "12".
                  Dim tried = Function(prefix As String) Text.RegularExpressions.Regex.Matches(console.ToString(), prefix & "(\d+) \(").Cast(Of Text.RegularExpressions.Match).Select(Function(m) m.Groups(1).Value).ToList()
                  ' Four distinct user IDs match the four tiles of the first start.
                  Assert.Equal(4, tried("Send User ID : ").Distinct().Count())
                  ' Each unsent row has its own data ID, so the distinct count must equal the
                  ' unsent count taken before the sync.
                  Assert.Equal(CInt(before), tried("Send Data ID : ").Distinct().Count())
                  ' A refused post must not end the worker with an exception.
                  Assert.Null(failure)
                  Assert.True(barShown, "BProgBar_Web never showed the progress")
                  Assert.False(main.BProgBar_Web.Visible)
                  ' The refused sends must leave every row unsent, so the count is unchanged.
                  Assert.Equal(before, CLng(DbValue(Unsent)))
                  Assert.Equal(New List(Of Integer) From {7}, Params.ListDelWeb)
                  Dim log As String = LogText()
                  ' Each post reached its (hidden, refused) address and logged the failure.
                  For Each post As String In {"GetData : ", "GetUserWeb : ", "SendUserWeb : ", "SendDataWeb : ", "DelOneDataWeb : "}
                      Assert.Contains(post, log)
                  Next
                  Assert.False(main.IsDisposed)
                  Assert.Equal(4, main.Panel_Personnel.Controls.Count)
              End Sub)
    End Sub

    ''' <summary>Timer_Internet_Tick starts the clean-up and the update check (it sees the network through LanConnection).</summary>
    Private Shared Function TickInternet(main As FrmMain) As Exception
        ' Each flag is set by its worker's RunWorkerCompleted handler; only the clean-up worker's
        ' error is kept and returned.
        Dim err As Exception = Nothing, deleteDone As Boolean = False, updateDone As Boolean = False
        AddHandler main.BackgroundWorker_DeleteTemps.RunWorkerCompleted, Sub(s, e)
                                                                             err = e.Error
                                                                             deleteDone = True
                                                                         End Sub
        AddHandler main.BackgroundWorker_Update.RunWorkerCompleted, Sub(s, e) updateDone = True
        Params.ActiveCheckLan = True
        ' A 50 ms interval makes the tick fire promptly; it is set back to 30000 afterwards so the
        ' timer does not start the workers again while later assertions run.
        main.Timer_Internet.Interval = 50
        Assert.True(Pump(Function() deleteDone AndAlso updateDone, 60000), "Timer_Internet_Tick did not run the clean-up and the update check (no network seen?)")
        main.Timer_Internet.Interval = 30000
        Return err
    End Function

    <Fact>
    Public Sub TempCleanUp_FtpRefuses_ProgramGoesOnWithoutOffer()
        RunUi(Sub()
                  Dim main As FrmMain = FirstStart()
                  ' Counts every FrmDialog shown; the refused clean-up must show none.
                  Dim dialogs As Integer = 0
                  Answer("FrmDialog", Sub(f)
                                          dialogs += 1
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  Dim deleteError As Exception = TickInternet(main)
                  ' DeleteFTPMails reaches the FTP, which refuses here; the worker keeps the error.
                  Assert.NotNull(deleteError)
                  Assert.Contains("Update Pointeuse : Error", LogText())
                  ' No CheckVersion.xml may be left in AppPath after the refused check.
                  Assert.False(File.Exists(Path.Combine(AppPath, "CheckVersion.xml")))
                  Assert.Equal(0, dialogs)
                  Assert.False(main.IsDisposed)
                  Assert.True(main.Visible)
                  ' CloseSoft staying False means the refusal did not ask the program to shut
                  ' down.
                  Assert.False(CloseSoft)
              End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheck_NewerVersionInDataFolder_OffersUpdateAndDownloadFailsThenGoesOn()
        RunUi(Sub()
                  Dim main As FrmMain = FirstStart()
                  ' Two entries: a much higher version for another program, which must not cause
                  ' an offer, and version 1.9 for this program with news text.
                  ModCheckVersion.CheckVersion = New List(Of ModCheckVersion.DefCheckVersion) From {
                      New ModCheckVersion.DefCheckVersion With {.Logiciel = "Agenda", .Version = 9.99D, .NameFTP = "/Private/Setup/Agenda.exe"},
                      New ModCheckVersion.DefCheckVersion With {.Logiciel = "Pointeuse", .Version = 1.9D, .NameFTP = "/Private/Setup/Pointeuse.exe", .News = "Corrections"}}
                  ModCheckVersion.Save(AppPath)
                  Dim dialogs As New List(Of String)
                  ' Each dialog is recorded as "Type:Texte", so the first offer reads "6:"
                  ' followed by Lang.MajFound.
                  Answer("FrmDialog", Sub(f)
                                          Dim d As FrmDialog = DirectCast(f, FrmDialog)
                                          dialogs.Add(d.Type & ":" & d.Texte)
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  Dim message As String = Nothing, download As String = Nothing
                  Answer("FrmUpdate", Sub(f)
                                          Dim u As FrmUpdate = DirectCast(f, FrmUpdate)
                                          message = u.TextBox_Message.Text
                                          download = u.Download
                                          ' The clicks are posted with BeginInvoke so they run
                                          ' from the form's message loop after this handler
                                          ' returns; Download is clicked first, then Close.
                                          u.BeginInvoke(New Action(Sub()
                                                                       u.Button_Download.PerformClick()
                                                                       u.Button_Close.PerformClick()
                                                                   End Sub))
                                      End Sub)
                  TickInternet(main)
                  Assert.Equal("6:" & Lang.MajFound, dialogs.FirstOrDefault())
                  ' The update window's message must carry the new version and its news.
                  Assert.Contains("1.9", message)
                  Assert.Contains("Corrections", message)
                  Assert.Equal("/Private/Setup/Pointeuse.exe", download)
                  ' The download fails at the FTP: a warning, ApplicationExit stays False.
                  Assert.Equal(2, dialogs.Count)
                  ' The second dialog, of type 2, is the warning shown after the failed download.
                  Assert.StartsWith("2:", dialogs(1))
                  Dim log As String = LogText()
                  Assert.Contains("Update Pointeuse : Error", log)
                  Assert.Contains("Download Update : Error", log)
                  Assert.False(CloseSoft)
                  Assert.False(main.IsDisposed)
                  Assert.True(main.Visible)

                  ' A version file with no entry for this program: no offer, and the program goes on.
                  ModCheckVersion.CheckVersion.RemoveAll(Function(v) v.Logiciel = "Pointeuse")
                  ModCheckVersion.Save(AppPath)
                  Dim checkedAgain As Boolean = False
                  AddHandler main.BackgroundWorker_Update.RunWorkerCompleted, Sub(s, e) checkedAgain = True
                  ' The worker is started directly rather than through Timer_Internet, with the
                  ' version file that no longer lists this program.
                  main.BackgroundWorker_Update.RunWorkerAsync()
                  Assert.True(Pump(Function() checkedAgain, 60000))
                  ' No new dialog: the count stays at the two from the first check.
                  Assert.Equal(2, dialogs.Count)
                  Assert.False(main.IsDisposed)
              End Sub)
    End Sub

    <Fact>
    Public Sub WebBackupOnClose_Due_FailsAtServerAndProgramStillClosesAndSaves()
        RunUi(Sub()
                  Dim main As FrmMain = FirstStart()
                  ' The folder is kept in a local so the backup index and Params.xml are reloaded
                  ' from the same place after the window is gone.
                  Dim folder As String = AppPath
                  Params.ActiveBackupWeb = True
                  Params.DelaisBackupWeb = 1
                  ' With a delay of 1 and the last web backup three days back, the backup is due
                  ' when the program closes.
                  Params.BackupWeb = Now.AddDays(-3)
                  ' One second is subtracted so a BackupWeb written within the same second still
                  ' passes the later check.
                  Dim before As Date = Now.AddSeconds(-1)
                  Click(main.PictureBox_End)
                  Assert.True(Pump(Function() main.IsDisposed), "the program did not close")
                  Assert.Contains("Backup Web : Error", LogText())
                  ' FrmSaveBackup ran: its index lists the data files, none sent.
                  ModBackup.Load(folder)
                  Assert.Contains(ModBackup.FilesBackup, Function(b) b.NameLocal = "Base.db3" AndAlso Not b.Update)
                  ' Params is replaced with a fresh instance so the assertions see what Params.xml
                  ' holds, not the values left in memory.
                  Params = New ModParam.DefPointage()
                  ModParam.Load(folder)
                  ' The failed web backup must still move BackupWeb forward in the saved file.
                  Assert.True(Params.BackupWeb >= before, "Params.xml kept the old BackupWeb " & Params.BackupWeb)
                  Assert.True(Params.ActiveBackupWeb)
              End Sub)
    End Sub

    <Fact>
    Public Sub Messages_UnreadForThisProgramShownOnceMarkedRead_OthersFilteredOut()
        RunUi(Sub()
                  Dim main As FrmMain = FirstStart()
                  ' The first window is closed so the next start reads Message.xml during its own
                  ' start-up.
                  main.Close()
                  Assert.True(Pump(Function() main.IsDisposed))
                  Dim lang As String = Params.Langage
                  Dim Msg = Function(text As String, soft As String, language As String, computer As String, read As Boolean) New ModMessagerie.DefMessage With {.Message_Text = text, .Logiciel = soft, .Langage = language, .IDComputer = computer, .View = read}
                  ' Of the six messages, only the first two match this program, this language and
                  ' this computer (or none) and are still unread.
                  ModMessagerie.Messages = New List(Of ModMessagerie.DefMessage) From {
                      Msg("Pour tous", "Pointeuse", lang, "", False),
                      Msg("Pour ce poste", "Pointeuse", lang, IDComputer, False),
                      Msg("Autre logiciel", "Agenda", lang, "", False),
                      Msg("Autre langue", "Pointeuse", "Deutsch", "", False),
                      Msg("Autre poste", "Pointeuse", lang, "AUTRE-POSTE", False),
                      Msg("Déjà lu", "Pointeuse", lang, "", True)}
                  ModMessagerie.Save(LocalPath)
                  Dim shown As New List(Of String)
                  Answer("FrmMessages", Sub(f)
                                            Dim m As FrmMessages = DirectCast(f, FrmMessages)
                                            ' The handler clicks OK as many times as there are
                                            ' messages in the list, so each shown message is
                                            ' acknowledged in turn.
                                            For i As Integer = 1 To ModMessagerie.Messages.Count
                                                shown.Add(m.Label_Message.Text)
                                                m.Button_OK.PerformClick()
                                            Next
                                        End Sub)
                  main = StartBehindLicence(4)
                  ' Only the two matching messages are shown, in file order.
                  Assert.Equal({"Pour tous", "Pour ce poste"}, shown)
                  ModMessagerie.Load(LocalPath)
                  ' Reloading Message.xml checks that the read marks were saved to the file.
                  Assert.True(ModMessagerie.Messages.Single(Function(x) x.Message_Text = "Pour tous").View, "not marked read in Message.xml")
                  Assert.True(ModMessagerie.Messages.Single(Function(x) x.Message_Text = "Pour ce poste").View)
                  ' The messages not shown stay in the file, unread.
                  Assert.Equal(6, ModMessagerie.Messages.Count)
                  Assert.False(ModMessagerie.Messages.Single(Function(x) x.Message_Text = "Autre langue").View)
                  main.Close()
                  Assert.True(Pump(Function() main.IsDisposed))
                  ' A third start must show nothing new, since both matching messages are now
                  ' marked read.
                  main = StartBehindLicence(4)
                  Assert.Equal(2, shown.Count)
              End Sub)
    End Sub

End Class
