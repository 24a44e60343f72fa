''' <summary>Clock, screen saver, battery, network and internet indicators, weather, licence check, registration and About.</summary>
Public Class LicenceTests
    ''' <summary>First start with the demo database; waits for the licence check the start runs.</summary>
    Private Shared Function StartDemo() As FrmMain
        ' A fresh data folder makes this a first start, so the demo database is created and the
        ' first-run licence check runs against registry values it has not seen before.
        NewDataFolder()
        ' Both replies are queued before the start, because the first-run form and the dialog that
        ' follows it open during StartMain and would otherwise wait for a user.
        AnswerOk("FrmFirtsRun")
        AnswerOk("FrmDialog")
        Dim main As FrmMain = StartTests.StartMain(4)
        ' The start runs the check, and the clock's first tick runs it again.
        Dim clockCheck As FieldInfo = GetType(FrmMain).GetField("DateLogiciel", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' The field is private, so reflection reads it. Waiting for the field to be set and the
        ' worker to be idle lets the check end before a test changes Licence, DateFinRegist or
        ' NotRegist. A check still running could overwrite those values.
        Assert.True(Pump(Function() CDate(clockCheck.GetValue(main)) <> Date.MinValue AndAlso Not main.BackgroundWorker_CheckLicence.IsBusy), "the licence check never ended")
        Return main
    End Function

    ''' <summary>Raises a timer's Tick as the timer does.</summary>
    Private Shared Sub Tick(timer As Timer)
        ' OnTick is protected, so reflection calls it. It raises Tick at once on this thread, so
        ' the handler has finished when Tick returns. This works whatever the timer's interval is,
        ' and whether or not the timer is enabled.
        GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(timer, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' GetField returns Nothing for a name FrmMain does not declare, so a misspelt name ends in a
    ''' NullReferenceException rather than a silent no-op.
    ''' </summary>
    Private Shared Sub SetField(main As FrmMain, name As String, value As Object)
        GetType(FrmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, value)
    End Sub

    ''' <summary>
    ''' Cast throws if any control in the panel is not a BPointage. First throws when no tile's
    ''' Text1 matches the name, so a missing staff member fails the test here.
    ''' </summary>
    Private Shared Function Tile(main As FrmMain, name As String) As BPointage
        Return main.Panel_Personnel.Controls.Cast(Of BPointage).First(Function(b) b.Text1 = name)
    End Function

    ' ---- Clock, board refresh, screen saver ----

    <Fact>
    Public Sub Clock_HeaderShowsTimeIn24hThen12h()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' The label holds the time of the last tick: this second or the one before.
                  Dim showsNow = Function(f As String) main.Label_Time.Text = Format(Now, f) OrElse main.Label_Time.Text = Format(Now.AddSeconds(-1), f)
                  Assert.True(Pump(Function() showsNow("HH:mm:ss - dd MMMM yyyy"), 3000), main.Label_Time.Text)
                  ' Only the setting changes and the window is not restarted. The next assertion
                  ' passes only if the clock reads Params.H24 again on a later tick, within the
                  ' 3-second wait.
                  Params.H24 = False
                  Assert.True(Pump(Function() showsNow("hh:mm:ss tt - dd MMMM yyyy"), 3000), main.Label_Time.Text)
              End Sub)
    End Sub

    <Fact>
    Public Sub Clock_BoardRefreshAfterDelayRefreshUser_ScreenSaverAfterWaitTimeIdleUntilTouched()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' Another station clocks Alice in: the board shows it only once DelayRefreshUser minutes have passed.
                  DbValue("UPDATE Personnels SET Statuts=1, DebPointage='08:00' WHERE Name='Alice Martin'")
                  ' Setting the last refresh to now restarts the delay. The database change cannot
                  ' reach the board during the next pause, which shows that the board does not
                  ' re-read the database on every tick.
                  main.LastrefreshUser = Now
                  ' The condition is never true, so Pump always runs the full 2.5 seconds of UI
                  ' messages. Its result is ignored: this is a plain wait that lets several clock
                  ' ticks pass.
                  Pump(Function() False, 2500)
                  Assert.Equal(0, Tile(main, "Alice Martin").Statut)
                  ' The last refresh is backdated by one minute more than the delay. With a delay
                  ' of 5 it lies 6 minutes back, so the next tick finds the delay passed and
                  ' rebuilds the tile states.
                  main.LastrefreshUser = Now.AddMinutes(-Params.DelayRefreshUser - 1)
                  Assert.True(Pump(Function() Tile(main, "Alice Martin").Statut = 1, 3000), "the board was not refreshed")

                  ' WaitTime 1 = 5 minutes: 4 minutes idle shows nothing, 6 minutes shows FrmWait until it is touched.
                  Dim shown As Integer = 0
                  ' The click is queued with BeginInvoke so it runs once the screen saver is
                  ' showing, not inside the handler that fires while it opens.
                  Answer("FrmWait", Sub(f)
                                        shown += 1
                                        f.BeginInvoke(Sub() Click(f))
                                    End Sub)
                  Params.WaitTime = 1
                  ' Four idle minutes are below the five that WaitTime 1 means, so no tick during
                  ' the pause may open the screen saver.
                  SetField(main, "UseLogiciel", Now.AddMinutes(-4))
                  Pump(Function() False, 2500)
                  Assert.Equal(0, shown)
                  ' Six minutes pass the threshold, so the next tick must open FrmWait. The queued
                  ' click then closes it.
                  SetField(main, "UseLogiciel", Now.AddMinutes(-6))
                  ' The condition needs both the single showing and Timer_Hour enabled, so the
                  ' main clock must be running again once the screen saver has closed.
                  Assert.True(Pump(Function() shown = 1 AndAlso main.Timer_Hour.Enabled, 5000), "the screen saver did not show and close")
                  ' The count must stay at one for another 2.5 seconds. Closing the screen saver
                  ' must therefore reset the idle reference; otherwise later ticks would still see
                  ' six idle minutes and open it again.
                  Pump(Function() False, 2500)
                  Assert.Equal(1, shown)
              End Sub)
    End Sub

    ' ---- Battery ----

    <Fact>
    Public Sub Battery_IconFollowsThisMachinesPowerStatus_AlsoAfterTheSettings()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' The code's own mapping of this machine's power status; unreadable counts as unknown (no icon).
                  Dim expectIcon As Boolean
                  Try
                      ' The expected result follows the code's own mapping: a known line status
                      ' means an icon is shown, Unknown means none.
                      expectIcon = SystemInformation.PowerStatus.PowerLineStatus <> PowerLineStatus.Unknown
                  Catch ex As NotImplementedException
                      ' If reading the power status throws NotImplementedException, the status
                      ' counts as unreadable and no icon is expected.
                      expectIcon = False
                  End Try
                  Assert.True(main.Timer_Baterry.Enabled)
                  ' The battery timer's interval is shortened so at least one tick falls inside
                  ' the 1.5-second pause that follows.
                  main.Timer_Baterry.Interval = 100
                  Pump(Function() False, 1500)
                  Assert.Equal(expectIcon, main.PictureBox_Baterry.Image IsNot Nothing)

                  ' Leaving the settings clears the icon and forces a redraw at the next tick.
                  Answer("FrmLogin", Sub(f)
                                         Dim login As FrmLogin = DirectCast(f, FrmLogin)
                                         login.TextBox_Pass.Text = "1234"
                                         login.Button_OK.PerformClick()
                                     End Sub)
                  ' Cancelling leaves the settings unchanged. Only the step of leaving the
                  ' settings, which clears the icon, affects the battery display.
                  Answer("FrmParametre", Sub(f) f.DialogResult = DialogResult.Cancel)
                  Click(main.PictureBox_Parametre)
                  Assert.True(main.Timer_Baterry.Enabled)
                  ' The interval is shortened again so the redraw that leaving the settings forces
                  ' happens within the next pause.
                  main.Timer_Baterry.Interval = 100
                  Pump(Function() False, 1500)
                  Assert.Equal(expectIcon, main.PictureBox_Baterry.Image IsNot Nothing)
              End Sub)
    End Sub

    ' ---- Network mode and internet ----

    <Fact>
    Public Sub Network_AnotherStationsReloadRequest_ReloadsSettingsAndBoardThenClearsIt()
        RunUi(Sub()
                  ' The new data folder also serves as the network path, so this station's Network
                  ' row and Params.xml sit in the folder the test controls.
                  Dim folder As String = NewDataFolder()
                  Networks = New ModNetwork.DefNetwork With {.ActiveNetWork = True, .NetWorkPath = folder}
                  ' The definition is saved before the start, so StartMain reads network mode as
                  ' active and starts the network polling.
                  ModNetwork.Save()
                  ' Finally restores an empty network definition in memory even when an assertion
                  ' fails, so the network mode does not carry into later tests that share
                  ' Networks.
                  Try
                      AnswerOk("FrmFirtsRun")
                      AnswerOk("FrmDialog")
                      Dim main As FrmMain = StartTests.StartMain(4)
                      ' Polling is switched on only after the start, so the test waits for the
                      ' timer rather than checking it at once.
                      Assert.True(Pump(Function() main.Timer_Network.Enabled), "network polling never started")
                      ' With a one-minute interval the test never waits for a real tick; it calls
                      ' the handler directly through Tick.
                      Assert.Equal(60000, main.Timer_Network.Interval)
                      Assert.True(main.PictureBox_Network.Visible)
                      ' Etat is this station's reload request. It is false after the start, so the
                      ' first manual tick goes down the path without a request.
                      Assert.False(CBool(DbValue("SELECT Etat FROM Network WHERE IDComputer=@p0", IDComputer)))

                      ' No request: only the tiles' states are refreshed, the board is not rebuilt.
                      DbValue("INSERT INTO Personnels (Name, Pass, Sex, Images, Statuts, IDPoint, IDPause, Service, Type) SELECT 'Eve Laurent', Pass, Sex, Images, 0, -1, -1, Service, Type FROM Personnels WHERE Name='Bernard Petit'")
                      DbValue("UPDATE Personnels SET Statuts=1, DebPointage='08:00' WHERE Name='Alice Martin'")
                      Tick(main.Timer_Network)
                      ' Four tiles prove the new row was not added, while the status change in the
                      ' next check proves the existing tiles were still updated.
                      Assert.Equal(4, main.Panel_Personnel.Controls.Count)
                      Assert.Equal(1, Tile(main, "Alice Martin").Statut)

                      ' Request from another station: settings re-read from Params.xml, board rebuilt, request cleared.
                      Params.DelayRefreshUser = 77
                      ' Etat is written as the text of True, matching how the other queries
                      ' compare booleans stored as text.
                      DbValue("UPDATE Network SET Etat=@p0 WHERE IDComputer=@p1", True.ToString(), IDComputer)
                      Tick(main.Timer_Network)
                      Assert.Equal(5, main.Panel_Personnel.Controls.Count)
                      Assert.Equal(5, Params.DelayRefreshUser)
                      Assert.False(CBool(DbValue("SELECT Etat FROM Network WHERE IDComputer=@p0", IDComputer)))
                  Finally
                      Networks = New ModNetwork.DefNetwork()
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub Internet_LanCheckGivesThisMachinesState_WininetAnswersFalseUnderMonoAndTheTimerGoesOn()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  Params.ActiveCheckLan = True
                  Tick(main.Timer_Internet)
                  ' With the LAN check active, the global Internet flag takes the value of
                  ' LanConnection_Check, and the indicator's visibility follows that flag.
                  Assert.Equal(main.LanConnection_Check.InternetConnection, Internet)
                  Assert.Equal(Internet, main.PictureBox_Internet.Visible)

                  ' Internet is forced to True first, so a False after the tick can only come from
                  ' the wininet path that the next tick runs.
                  Internet = True
                  Params.ActiveCheckLan = False
                  Tick(main.Timer_Internet)
                  ' A non-null Mono.Runtime type is the usual sign of running under Mono, where
                  ' the wininet probe reports no connection.
                  If Type.GetType("Mono.Runtime") IsNot Nothing Then Assert.False(Internet)
                  Assert.Equal(Internet, main.PictureBox_Internet.Visible)
                  ' The timer must still be enabled after both paths, so neither result stops
                  ' internet polling.
                  Assert.True(main.Timer_Internet.Enabled)
              End Sub)
    End Sub

    ' ---- Weather settings and the licence check of a first start ----

    <Fact>
    Public Sub LicenceCheck_FirstStart_DemoWithTrialOfNbMonthFreeInRegistry_WeatherGetsItsSettings()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  ' The expected end is computed after the start, so the stored end lies shortly
                  ' before it. The two-minute window covers the time between the check and this
                  ' line.
                  Dim trialEnd As Date = Now.AddMonths(ModPostVersion.NbMonthFree)
                  Assert.Equal(CInt(EcLicence.Demo), Licence)
                  Assert.False(NotRegist)
                  Assert.InRange(DateFinRegist, trialEnd.AddMinutes(-2), trialEnd)
                  ' OrangeRed marks a demo still inside its trial; the ended-trial test expects
                  ' Red.
                  Assert.Equal(Color.OrangeRed, main.Button_Regist.BackColor)
                  Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey & "\Pointeuse")
                      ' The stored Licence value is the text "0", the demo level that
                      ' EcLicence.Demo has as an integer.
                      Assert.Equal("0", key.GetValue("Licence"))
                      Dim stored As Date = CDate(Decrypt(CStr(key.GetValue("ID02")), RegKey))
                      ' Converting a Date to text with CStr drops fractions of a second. The
                      ' decrypted date can therefore be up to a second earlier than DateFinRegist,
                      ' hence the one-second window.
                      Assert.InRange(stored, DateFinRegist.AddSeconds(-1), DateFinRegist)
                  End Using

                  Assert.Equal(Lang.CodeLang, main.Meteo1.Langage)
                  Assert.Equal(Params.ActiveMeteo, main.Meteo1.EnableMeteo)
                  Assert.Equal(Params.ActiveMeteoDetail, main.Meteo1.EnableViewWindowDetail)
                  ' The weather control's offset comes from the window width: a width of 1024
                  ' gives 694.
                  Assert.Equal(main.Width - 330, main.Meteo1.DeltaLeft)
              End Sub)
    End Sub

    <Fact>
    Public Sub LicenceCheck_TrialEnded_NotRegistAndSettingsAndStatisticsShowRegistrationAndAbout()
        RunUi(Sub()
                  ' A trial made by an earlier check, whose end date has passed.
                  AddLicenceLocal("Pointeuse")
                  Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey & "\Pointeuse", True)
                      ' The trial end written by an earlier check is replaced with yesterday's
                      ' date, encrypted with the same key the check uses to decrypt it. The start
                      ' then finds the trial over.
                      key.SetValue("ID02", Encrypt(CStr(Now.AddDays(-1)), RegKey))
                  End Using
                  Dim main As FrmMain = StartDemo()
                  Assert.True(NotRegist)
                  Assert.Equal(Color.Red, main.Button_Regist.BackColor)

                  Dim shown As New List(Of String)
                  Answer("FrmDialog", Sub(f)
                                          shown.Add("FrmDialog:" & DirectCast(f, FrmDialog).Texte)
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  Answer("FrmAbout", Sub(f)
                                         shown.Add("FrmAbout")
                                         f.Close()
                                     End Sub)
                  Answer("FrmLogin", Sub(f)
                                         shown.Add("FrmLogin")
                                         f.Close()
                                     End Sub)
                  ' With the trial ended, opening the settings shows the registration dialog and
                  ' then About, and never reaches the password form. The recorded order shows
                  ' this.
                  Click(main.PictureBox_Parametre)
                  Assert.Equal({"FrmDialog:" & Lang.Registration1 & vbCrLf & Lang.Registration2, "FrmAbout"}, shown)
                  shown.Clear()
                  Click(main.PictureBox_Data)
                  ' The statistics button shows the same sequence, with one extra registration
                  ' line at the top of the dialog text.
                  Assert.Equal({"FrmDialog:" & Lang.Registration0 & vbCrLf & Lang.Registration1 & vbCrLf & Lang.Registration2, "FrmAbout"}, shown)
              End Sub)
    End Sub

    ' ---- Licence info, registration, About ----

    <Fact>
    Public Sub LicenceInfo_Registration_About_ShowTheDemoAndKeepTheCompany()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  Dim texts As New List(Of String)
                  Answer("FrmDialog", Sub(f)
                                          texts.Add(DirectCast(f, FrmDialog).Texte)
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  main.Button_Regist.PerformClick()
                  ' The info dialog gives the licence level and the whole days until
                  ' DateFinRegist. Single fails if clicking shows more than one dialog.
                  Assert.Equal(Lang.Licence & " " & Lang.DemoNotRegister & vbCrLf & DateDiff(DateInterval.Day, Now, DateFinRegist) & " Licence Days", texts.Single())

                  Answer("FrmRegistration", Sub(f)
                                                Dim reg As FrmRegistration = DirectCast(f, FrmRegistration)
                                                reg.TextBox_Entreprise.Text = "Atelier Durand"
                                                reg.TextBox_Adresse.Text = "3 rue des Lilas"
                                                reg.TextBox_CP.Text = "69003"
                                                reg.TextBox_Ville.Text = "Lyon"
                                                reg.TextBox_Contact.Text = "Paul Durand"
                                                reg.TextBox_Email.Text = "paul@durand.example"
                                                ' The licence server does not answer: the details are kept, the form stays open.
                                                Answer("FrmDialog", Sub(d)
                                                                        d.DialogResult = DialogResult.OK
                                                                        reg.BeginInvoke(Sub() reg.Button_Close.PerformClick())
                                                                    End Sub)
                                                ' Valid is queued so it runs inside the form's own
                                                ' message loop, after the form has finished opening.
                                                reg.BeginInvoke(Sub() reg.Button_Valid.PerformClick())
                                            End Sub)
                  Click(main.PictureBox_Registre)
                  ' The details are checked after the form has closed, so they are kept in Params
                  ' even though the server gave no answer.
                  Assert.Equal({"Atelier Durand", "3 rue des Lilas", "69003", "Lyon", "Paul Durand", "paul@durand.example"},
                               {Params.RegEntreprise, Params.RegAdresse, Params.RegCP, Params.RegVille, Params.RegContact, Params.RegEmail})

                  ' About shows the version and the licence; the licence is checked again after it.
                  Dim about As String = Nothing
                  Answer("FrmAbout", Sub(f)
                                         Dim a As FrmAbout = DirectCast(f, FrmAbout)
                                         about = a.Label_Version.Text & "|" & a.Label_Licence.Text
                                         a.Close()
                                     End Sub)
                  ' Licence is set to Testeur just before About opens, so the licence label shows
                  ' the test level and not what the start's check found.
                  Licence = EcLicence.Testeur
                  Click(main.PictureBox_About)
                  Assert.Equal("Version 1.84|" & Lang.Licence & " Test", about)
                  ' The licence returning to Demo shows that closing About started the background
                  ' check again and that the check ran to its end.
                  Assert.True(Pump(Function() Licence = EcLicence.Demo AndAlso Not main.BackgroundWorker_CheckLicence.IsBusy), "the licence was not checked again")
              End Sub)
    End Sub

    <Fact>
    Public Sub LicenceEndingWithin7Days_InternetTickWarnsOnceAndOpensRegistration()
        RunUi(Sub()
                  Dim main As FrmMain = StartDemo()
                  Dim shown As New List(Of String)
                  Answer("FrmDialog", Sub(f)
                                          shown.Add(DirectCast(f, FrmDialog).Texte)
                                          f.DialogResult = DialogResult.OK
                                      End Sub)
                  Answer("FrmRegistration", Sub(f)
                                                shown.Add("FrmRegistration")
                                                f.Close()
                                            End Sub)
                  Licence = EcLicence.Annee
                  ' An end three days away is inside the seven-day warning window, and the Annee
                  ' licence puts this on the path for a paid licence.
                  Dim ends As Date = Now.AddDays(3)
                  DateFinRegist = ends
                  Tick(main.Timer_Internet)
                  ' Two ticks with only one warning and one registration form recorded show that
                  ' the warning is given once, not on every internet tick.
                  Tick(main.Timer_Internet)
                  Assert.Equal({Lang.EndLicenceDays.Replace("%Date%", ends.ToShortDateString), "FrmRegistration"}, shown)
              End Sub)
    End Sub

End Class
