Imports System.ComponentModel
Imports System.IO

Namespace BelbeFen
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Battery band written by BackgroundWorker_Baterry off the UI thread and drawn by
    ''' Timer_Baterry_Tick: -2 means unknown, -1 means on mains power, and 0 to 5 are charge bands.
    ''' </summary>
    Dim BaterryLevel As Integer
    ''' <summary>
    ''' Web data is sent again once DelayWebData minutes have passed since this time. The settings
    ''' handler resets it to Now, which pushes the next send back by one full interval.
    ''' </summary>
    Public LastSendData As Date
    ''' <summary>
    ''' Starts at the default Date, so the first Timer_Hour tick already starts a licence check.
    ''' After that a check runs only when two days have passed.
    ''' </summary>
    Dim DateLogiciel As Date
    ''' <summary>
    ''' The level last drawn. The icon is redrawn only when BaterryLevel differs from this value.
    ''' </summary>
    Dim oldBaterry As Integer
    ''' <summary>
    ''' Result of NewUpdate, kept so the completed handler on the UI thread can read it. A value of
    ''' 2 leads to the restart prompt.
    ''' </summary>
    Dim UpdateSoft As Integer
    ''' <summary>
    ''' Time of the last interaction with the form. Timer_Hour_Tick opens FrmWait after
    ''' Params.WaitTime * 5 minutes without a reset.
    ''' </summary>
    Dim UseLogiciel As Date
    ''' <summary>
    ''' Latch set the first time the internet is seen, so the temp cleanup and update check start
    ''' once per run. Nothing in this class clears it.
    ''' </summary>
    Dim DelTemp As Boolean
    ''' <summary>
    ''' Once-per-run latch for the global report. It is set before the worker starts and is not
    ''' cleared in this class.
    ''' </summary>
    Dim SendRapGlobal As Boolean
    ''' <summary>
    ''' Once-per-run latch for the user report, used the same way as SendRapGlobal.
    ''' </summary>
    Dim SendRapUser As Boolean
    ''' <summary>
    ''' Time of the last staff button refresh. It is compared with Params.DelayRefreshUser minutes.
    ''' </summary>
    Public LastrefreshUser As Date
    ''' <summary>
    ''' Once-per-run latch for the for-user report.
    ''' </summary>
    Dim SendRapForUser As Boolean
    ''' <summary>
    ''' The clock text last shown, so the label is re-fitted only when the formatted time changes.
    ''' </summary>
    Dim OldLabel As String
    ''' <summary>
    ''' True only while FrmMessages is open in Timer_First_Tick.
    ''' </summary>
    Dim FrmMess As Boolean
    ''' <summary>
    ''' Makes the end-of-licence warning in Timer_Internet_Tick run at most once per run.
    ''' </summary>
    Dim FrmLicence As Boolean
    ''' <summary>
    ''' Set when a web data send starts. While it is True, Timer_Hour_Tick starts no other send.
    ''' </summary>
    Dim TSendData As Boolean

    ''' <summary>
    ''' Drives the periodic work: the clock, the two-day licence check, the idle screen, the three
    ''' reports, the web data send and the staff refresh. Each task is guarded by an IsBusy check, a
    ''' latch or a time comparison, so a tick never starts a worker that is already running.
    ''' </summary>
    Private Sub Timer_Hour_Tick(sender As Object, e As EventArgs) Handles Timer_Hour.Tick
        ' H24 chooses the 24-hour "HH" pattern. Otherwise the 12-hour "hh" pattern with an AM/PM
        ' "tt" marker is used.
        If Params.H24 = True Then
            ' The text changes only once a second. If ticks come faster than that, repeat ticks
            ' within the same second do nothing.
            If OldLabel <> Format(Now, "HH:mm:ss - dd MMMM yyyy") Then
                TextSizeLabel(Label_Time, 22, Format(Now, "HH:mm:ss - dd MMMM yyyy"), 8)
                OldLabel = Label_Time.Text
                Label_Time.Refresh()
            End If
        Else
            If OldLabel <> Format(Now, "hh:mm:ss tt - dd MMMM yyyy") Then
                TextSizeLabel(Label_Time, 22, Format(Now, "hh:mm:ss tt - dd MMMM yyyy"), 8)
                OldLabel = Label_Time.Text
                Label_Time.Refresh()
            End If
        End If

        ' Example: DateLogiciel was set on day 1 at 10:00, so the next check starts after day 3 at
        ' 10:00. The date is reset before the IsBusy test, so a busy worker skips a whole two-day
        ' period.
        If Now > DateLogiciel.AddDays(2) Then
            DateLogiciel = Now
            If BackgroundWorker_CheckLicence.IsBusy <> True Then
                BackgroundWorker_CheckLicence.RunWorkerAsync()
            End If
        End If

        ' Example: WaitTime 2 gives a 10-minute idle limit. If UseLogiciel is 09:00, FrmWait opens
        ' on the first tick after 09:10. WaitTime 0 turns the idle screen off.
        If UseLogiciel.AddMinutes(Params.WaitTime * 5) < Now AndAlso Params.WaitTime <> 0 Then
            ' The timer is stopped while the modal FrmWait blocks, so no tick runs underneath it.
            ' UseLogiciel is reset afterwards so the idle screen does not reopen at once.
            Timer_Hour.Enabled = False
            FrmWait.ShowDialog()
            FrmWait.Dispose()
            Timer_Hour.Enabled = True
            UseLogiciel = Now
        End If

        'Envoie de l'email
        If Internet = True AndAlso Params.Email <> String.Empty AndAlso Licence > 0 AndAlso BackgroundWorker_DeleteTemps.IsBusy = False AndAlso NotRegist = False Then
            ' The report is due once DateRapportGlobal has passed. The latch is set even if the
            ' worker is busy, so this branch fires at most once per run.
            If Params.ActiveRapportGlobal = True AndAlso Params.DateRapportGlobal < Now AndAlso SendRapGlobal = False Then
                Log_Write("Rapport Global Do....")
                SendRapGlobal = True
                If BackgroundWorker_RapportGlobal.IsBusy <> True Then
                    BackgroundWorker_RapportGlobal.RunWorkerAsync()
                End If
            End If

            ' Same rule as the global report, using DateRapportUser and its own latch.
            If Params.ActiveRapportUser = True AndAlso Params.DateRapportUser < Now AndAlso SendRapUser = False Then
                Log_Write("Rapport User Do....")
                SendRapUser = True
                If BackgroundWorker_RapportUser.IsBusy <> True Then
                    BackgroundWorker_RapportUser.RunWorkerAsync()
                End If
            End If
        End If

        ' Unlike the two reports above, this one needs no email address and no due date. It starts
        ' once per run as soon as the internet, the licence and the finished temp cleanup allow
        ' it.
        If Internet = True AndAlso Licence > 0 AndAlso BackgroundWorker_DeleteTemps.IsBusy = False AndAlso Params.ActiveRapportForUser = True AndAlso SendRapForUser = False AndAlso NotRegist = False Then
            Log_Write("Rapport For User Do....")
            SendRapForUser = True
            If BackgroundWorker_RapportForUser.IsBusy <> True Then
                BackgroundWorker_RapportForUser.RunWorkerAsync()
            End If
        End If

        'Envoie DataWeb
        If Internet = True AndAlso Licence > 0 AndAlso NotRegist = False AndAlso TSendData = False AndAlso BackgroundWorker_DataWeb.IsBusy <> True AndAlso LastSendData.AddMinutes(Params.DelayWebData) < Now AndAlso Params.ActiveWebData = True Then
            ' Example: DelayWebData 15 with LastSendData at 10:00 sends on the first tick after
            ' 10:15. This happens only while web data is enabled and no send is flagged by
            ' TSendData.
            Log_Write("Send Data Web....")
            ' The progress bar shows the send in the header. Timer_First_Tick hides it at start.
            BProgBar_Web.Visible = True
            TSendData = True
            If BackgroundWorker_DataWeb.IsBusy <> True Then
                BackgroundWorker_DataWeb.RunWorkerAsync()
            End If
        End If

        'Refresh User Need
        If LastrefreshUser.AddMinutes(Params.DelayRefreshUser) < Now Then
            ' The timestamp is taken before the refresh, so the next refresh is DelayRefreshUser
            ' minutes from now, not from when this refresh ends.
            LastrefreshUser = Now
            Refresh_Bouton_Personnel()
        End If
    End Sub

    ''' <summary>
    ''' Starts a new battery reading in the background but draws BaterryLevel as left by the last
    ''' reading to finish. The icon therefore trails the real state by up to one tick.
    ''' </summary>
    Private Sub Timer_Baterry_Tick(sender As Object, e As EventArgs) Handles Timer_Baterry.Tick
        If BackgroundWorker_Baterry.IsBusy = False Then
            BackgroundWorker_Baterry.RunWorkerAsync()
        End If
        If BaterryLevel <> oldBaterry Then
            oldBaterry = BaterryLevel
            ' -2 removes the icon and -1 uses image 0. Levels 0 to 5 use image level + 1; for
            ' example level 2 uses image 3.
            Select Case BaterryLevel
                Case -2
                    PictureBox_Baterry.Image = Nothing
                Case -1
                    PictureBox_Baterry.Image = ImageList_Baterry.Images.Item(0)
                Case 0
                    PictureBox_Baterry.Image = ImageList_Baterry.Images.Item(1)
                Case 1
                    PictureBox_Baterry.Image = ImageList_Baterry.Images.Item(2)
                Case 2
                    PictureBox_Baterry.Image = ImageList_Baterry.Images.Item(3)
                Case 3
                    PictureBox_Baterry.Image = ImageList_Baterry.Images.Item(4)
                Case 4
                    PictureBox_Baterry.Image = ImageList_Baterry.Images.Item(5)
                Case 5
                    PictureBox_Baterry.Image = ImageList_Baterry.Images.Item(6)
            End Select
        End If
    End Sub

    Private Sub Timer_Network_Tick(sender As Object, e As EventArgs) Handles Timer_Network.Tick
        ' Reads the Etat column of this computer's row in the Network table. When Etat is False,
        ' only the staff buttons are refreshed.
        If CBool(SelectRecord("Network", "IDComputer", IDComputer, "=", "Etat", "*", "", "", "=", "", "", "", "", "")) = False Then
            Refresh_Bouton_Personnel()
            Exit Sub
        End If

        ' Etat is reset to False before the reload, so one True value causes one reload. Single
        ' quotes in IDComputer are doubled to keep the WHERE text valid.
        UpdateRecordWhere("Network", "Etat", False, "IDComputer='" & Replace(IDComputer, "'", "''") & "'", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        ' Settings are reloaded from AppPath before the staff buttons are redrawn, so the buttons
        ' use the new values.
        ModParam.Load(AppPath)
        Aff_Bouton_Personnel("")
    End Sub

    Private Sub Timer_Internet_Tick(sender As Object, e As EventArgs) Handles Timer_Internet.Tick
        If Params.ActiveCheckLan = True Then
            ' With LAN checking on, the result comes from the LanConnection_Check control.
            ' Otherwise CheckForInternetConnection performs the test.
            Internet = LanConnection_Check.InternetConnection
        Else
            Internet = CheckForInternetConnection()
        End If

        PictureBox_Internet.Visible = Internet

        If Internet = True Then
            ' Runs on the first online tick while the messages dialog is closed. DelTemp stops a
            ' second start of either worker.
            If DelTemp = False AndAlso FrmMess = False Then
                DelTemp = True
                BackgroundWorker_DeleteTemps.RunWorkerAsync()
                BackgroundWorker_Update.RunWorkerAsync()
            End If
        End If

        ' FrmLicence limits this warning to once per run, even when the dialog is not shown.
        If Licence > 0 AndAlso FrmLicence = False Then
            FrmLicence = True
            ' Example: a licence that ends in 5 days is before Now + 7 days, so the dialog shows
            ' the end date. OK then opens the registration form.
            If DateFinRegist < Now.AddDays(7) Then
                FrmDialog.Type = 0
                FrmDialog.Texte = Lang.EndLicenceDays.Replace("%Date%", DateFinRegist.ToShortDateString)
                FrmDialog.ShowDialog()
                If FrmDialog.DialogResult = DialogResult.OK Then
                    FrmDialog.Dispose()
                    FrmRegistration.ShowDialog()
                    FrmRegistration.Dispose()
                Else
                    FrmDialog.Dispose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread. It writes only BaterryLevel, which Timer_Baterry_Tick reads.
    ''' </summary>
    Private Sub BackgroundWorker_Baterry_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker_Baterry.DoWork
        Dim Battery As System.Windows.Forms.PowerLineStatus
        Dim BatteryPercent As Single

        Try
            Battery = System.Windows.Forms.SystemInformation.PowerStatus.PowerLineStatus
            ' BatteryLifePercent is a fraction, so 0.37 becomes 37 here.
            BatteryPercent = (System.Windows.Forms.SystemInformation.PowerStatus.BatteryLifePercent * 100)
        Catch ex As NotImplementedException
            ' Mono has no power status off Windows: unknown, as the code shows it (no icon).
            Battery = PowerLineStatus.Unknown
        End Try

        ' On battery, the bands are: 5 or less gives 0, up to 20 gives 1, up to 40 gives 2, up to
        ' 60 gives 3, up to 80 gives 4 and up to 100 gives 5. Example: 37 gives band 2. A value
        ' above 100 matches no band and leaves the level unchanged.
        Select Case Battery
            Case PowerLineStatus.Offline
                If BatteryPercent <= 5 Then
                    BaterryLevel = 0
                ElseIf BatteryPercent > 5 AndAlso BatteryPercent <= 20 Then
                    BaterryLevel = 1
                ElseIf BatteryPercent > 20 AndAlso BatteryPercent <= 40 Then
                    BaterryLevel = 2
                ElseIf BatteryPercent > 40 AndAlso BatteryPercent <= 60 Then
                    BaterryLevel = 3
                ElseIf BatteryPercent > 60 AndAlso BatteryPercent <= 80 Then
                    BaterryLevel = 4
                ElseIf BatteryPercent > 80 AndAlso BatteryPercent <= 100 Then
                    BaterryLevel = 5
                End If
            Case PowerLineStatus.Online
                ' On mains the charge is ignored and the plug icon is shown.
                BaterryLevel = -1
            Case PowerLineStatus.Unknown
                BaterryLevel = -2
        End Select

    End Sub

    Private Sub BackgroundWorker_CheckLicence_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker_CheckLicence.DoWork
        ' Runs off the UI thread. The completed handler reads the Licence value this call leaves
        ' behind.
        AddLicenceLocal("Pointeuse")
    End Sub

    Private Sub BackgroundWorker_CheckLicence_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker_CheckLicence.RunWorkerCompleted
        ' Maps each Licence code to a button colour; codes not listed keep the current colour.
        ' Code 5 shows Lang.EndLicence, sets NotRegist, opens the registration form and then
        ' closes the main form.
        Select Case Licence
            Case 0
                Button_Regist.BackColor = Color.OrangeRed

            Case 10
                Button_Regist.BackColor = Color.Orange

            Case 2
                Button_Regist.BackColor = Color.FromArgb(177, 174, 181)

            Case 1
                Button_Regist.BackColor = Color.FromArgb(167, 164, 171)

            Case 4
                Button_Regist.BackColor = Color.Blue

            Case 3
                Button_Regist.BackColor = ColorEnteteBack

            Case 5
                NotRegist = True
                FrmDialog.Texte = Lang.EndLicence
                FrmDialog.Type = 8
                FrmDialog.ShowDialog()
                FrmDialog.Dispose()
                FrmRegistration.ShowDialog()
                FrmRegistration.Dispose()
                Close()
        End Select
        ' Red overrides any colour set above whenever NotRegist is True, including when it was set
        ' before this check.
        If NotRegist = True Then
            Button_Regist.BackColor = Color.Red
        End If
    End Sub

    Private Sub BackgroundWorker_Update_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker_Update.DoWork
        ' The result is stored in a field because only the completed handler shows dialogs.
        UpdateSoft = NewUpdate("Pointeuse")
    End Sub

    Private Sub BackgroundWorker_Update_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker_Update.RunWorkerCompleted
        ' Settings are saved before Application.Restart so the new instance starts with them.
        If UpdateSoft = 2 Then
            FrmDialog.Type = EcDialog.RedemarrerTemp
            FrmDialog.Texte = Lang.RestartSoft
            FrmDialog.ShowDialog()
            If FrmDialog.DialogResult = DialogResult.OK Then
                FrmDialog.Dispose()
                ModParam.Save(AppPath)
                Application.Restart()
            Else
                FrmDialog.Dispose()
            End If
        End If

        ' This runs only when CheckVersion.xml exists and the software is licensed.
        If File.Exists(Path.Combine(AppPath, "CheckVersion.xml")) = True AndAlso Licence > 0 Then
            ModCheckVersion.Load(AppPath)
            ' Only entries for this software are kept. The first remaining entry is the one
            ' compared and offered.
            ModCheckVersion.CheckVersion.RemoveAll(Function(CheckVersion As ModCheckVersion.DefCheckVersion) CheckVersion.Logiciel <> "Pointeuse")
            ' Dots, commas and spaces are removed and the text is padded to three digits, then
            ' divided by 100. Example: "1.5" becomes "15", then "150", then 1.50, and "1.2.3"
            ' becomes 1.23. The result is compared with Params.VersionLogiciel.
            If ModCheckVersion.CheckVersion.Count > 0 AndAlso Convert.ToDecimal(ModCheckVersion.CheckVersion(0).Version.ToString.Replace(".", String.Empty).Replace(",", String.Empty).Trim.PadRight(3, "0"c), System.Globalization.CultureInfo.CurrentCulture) / 100 > Params.VersionLogiciel Then
                FrmDialog.Type = EcDialog.AnnulerTemp
                FrmDialog.Texte = Lang.MajFound
                FrmDialog.ShowDialog()
                If FrmDialog.DialogResult = DialogResult.OK Then
                    FrmDialog.Dispose()
                    ' Commas in the version are shown as dots, followed by the release date and
                    ' the release notes.
                    FrmUpdate.Message = $"{Lang.TitreSoftware} {ModCheckVersion.CheckVersion(0).Version.ToString.Replace(",", ".")}{vbCrLf}{vbCrLf}{Lang.DateName} : {ModCheckVersion.CheckVersion(0).DateVersion.ToShortDateString}{vbCrLf}{vbCrLf}{ModCheckVersion.CheckVersion(0).News}"
                    FrmUpdate.Download = ModCheckVersion.CheckVersion(0).NameFTP
                    FrmUpdate.ShowDialog()
                    If FrmUpdate.ApplicationExit = True Then
                        FrmUpdate.Dispose()
                        ' The installer path is AppPath joined with NameFTP without
                        ' "/Private/Setup/". Example: "/Private/Setup/x.exe" becomes
                        ' AppPath\x.exe. Nothing runs if the file is missing.
                        If File.Exists(Path.Combine(AppPath, ModCheckVersion.CheckVersion(0).NameFTP.Replace("/Private/Setup/", String.Empty))) = True Then
                            Using myProcess As New Process
                                ' The installer starts with "/q" and is not waited for. The form
                                ' closes right after.
                                myProcess.StartInfo.Arguments = "/q"
                                myProcess.StartInfo.FileName = Path.Combine(AppPath, ModCheckVersion.CheckVersion(0).NameFTP.Replace("/Private/Setup/", String.Empty))
                                myProcess.Start()
                            End Using
                            ' CloseSoft makes FormClosing skip the web backup.
                            CloseSoft = True
                            Close()
                        End If
                    Else
                        FrmUpdate.Dispose()
                    End If
                Else
                    FrmDialog.Dispose()
                End If
            End If
        End If
    End Sub

    Private Sub BackgroundWorker_DeleteTemps_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker_DeleteTemps.DoWork
        ' While this worker is busy, Timer_Hour_Tick starts no reports and no web-free report.
        DeleteFTPMails()
    End Sub

    ''' <summary>
    ''' Stops every timer and monitor first so no tick can start new background work while the
    ''' loops below wait for the running workers to drain.
    ''' </summary>
    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Timer_Baterry.Enabled = False
        Timer_First.Enabled = False
        Timer_Hour.Enabled = False
        Timer_Network.Enabled = False
        Timer_Internet.Enabled = False
        LanConnection_Check.Scan = False
        Meteo1.EnableMeteo = False
        ' DoEvents keeps the message loop pumping, so each worker's RunWorkerCompleted handler
        ' (UI thread) can still run and clear IsBusy.
        If BackgroundWorker_CheckLicence.IsBusy Then
            ' Completed handlers run inside these DoEvents loops. A handler that opens a dialog,
            ' such as the update or licence handler, shows it during the close.
            Do While BackgroundWorker_CheckLicence.IsBusy
                Application.DoEvents()
            Loop
        End If
        If BackgroundWorker_Baterry.IsBusy Then
            Do While BackgroundWorker_Baterry.IsBusy
                Application.DoEvents()
            Loop
        End If
        If BackgroundWorker_Update.IsBusy Then
            Do While BackgroundWorker_Update.IsBusy
                Application.DoEvents()
            Loop
        End If
        If BackgroundWorker_DeleteTemps.IsBusy Then
            Do While BackgroundWorker_DeleteTemps.IsBusy
                Application.DoEvents()
            Loop
        End If
        If BackgroundWorker_RapportForUser.IsBusy Then
            Do While BackgroundWorker_RapportForUser.IsBusy
                Application.DoEvents()
            Loop
        End If
        If BackgroundWorker_RapportUser.IsBusy Then
            Do While BackgroundWorker_RapportUser.IsBusy
                Application.DoEvents()
            Loop
        End If
        If BackgroundWorker_RapportGlobal.IsBusy Then
            Do While BackgroundWorker_RapportGlobal.IsBusy
                Application.DoEvents()
            Loop
        End If
        If BackgroundWorker_DataWeb.IsBusy Then
            ' Only this worker is asked to cancel; the others are waited on until they finish.
            BackgroundWorker_DataWeb.CancelAsync()
            Do While BackgroundWorker_DataWeb.IsBusy
                Application.DoEvents()
            Loop
        End If

        ' Web backup on close: paid licences only, when enabled, online, not closing through
        ' CloseSoft, and due (last backup + DelaisBackupWeb days already past).
        If Licence = 2 Or Licence = 1 Or Licence = 3 Or Licence = 4 Then
            If Params.ActiveBackupWeb And Internet And Not CloseSoft Then
                ' Example: with a 7-day delay and the last backup on the 1st, the backup runs on
                ' any close after the 8th at the same hour.
                If Params.BackupWeb.AddDays(Params.DelaisBackupWeb) < Now Then
                    FrmSaveBackup.BackupDirectory = AppPath
                    FrmSaveBackup.BackupDelete = False
                    FrmSaveBackup.ShowDialog()
                    FrmSaveBackup.Dispose()
                    ' The date is updated after the dialog closes, whatever its outcome.
                    ' ModParam.Save below stores it.
                    Params.BackupWeb = Now
                End If
            End If
        End If

        ' Saved last, after every worker has stopped.
        ModNetwork.Save()
        ' Params is saved last so values changed during the close, such as BackupWeb, are kept.
        ModParam.Save(AppPath)
    End Sub

    ''' <summary>
    ''' Applies the theme colours to the header and main panels. Called again after the settings
    ''' and the theme load so colour changes show without a restart.
    ''' </summary>
    Private Sub Main_HandleCreated(sender As Object, e As EventArgs) Handles MyBase.HandleCreated
        Panel_Entete1.BackColor = ColorEnteteBack
        Panel_Entete2.BackColor = ColorEnteteBack
        Panel_Entete3.BackColor = ColorEnteteBack
        Panel_Entete4.BackColor = ColorEnteteBack
        Panel_BackControl.BackColor = ColorEnteteBack
        Panel_Separator.BackColor = ColorEnteteSep
        Meteo1.BackColor = Color.WhiteSmoke
        Meteo1.ForeColor = Color.Black
        Label_Bas.BackColor = ColorEnteteBack
        Label_Bas.ForeColor = ColorEnteteText
        PictureBox_Network.BackColor = ColorEnteteBack
        Label_Main_Titre.BackColor = ColorEnteteBack
        Label_Main_Titre.ForeColor = ColorEnteteText
        Label_Time.BackColor = ColorEnteteBack
        Label_Time.ForeColor = ColorEnteteText
        LanConnection_Check.BackColor = Color.WhiteSmoke
        TableLayoutPanel_Info.BackColor = ColorEnteteBack
        PictureBox_Logo.BackColor = ColorEnteteBack
        Panel_Personnel.BackColor = ColorMainBack
        TableLayoutPanel_Main.BackColor = ColorMainBack
        TextBox_Barcode.BackColor = ColorMainBack
        ' Fore colour equals back colour, so scanned badge text stays invisible.
        TextBox_Barcode.ForeColor = ColorMainBack
        BProgBar_Web.BackColor = ColorEnteteBack
        PictureBox_SendWeb.BackColor = ColorEnteteBack
    End Sub

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Timer_LoadForm carries on the start sequence after Load returns, and Timer_First follows
        ' it.
        Timer_LoadForm.Enabled = True
        ' Rounds the control panel with a radius of half its height.
        TableLayoutPanel_Control.Region = ClassShape.RoundedRegion(TableLayoutPanel_Control.Size, CSng(TableLayoutPanel_Control.Height / 2.0), ClassShape.Corner.None)
        ' Lets pending paint and layout messages run before the timers start.
        Application.DoEvents()
    End Sub

    Private Sub PictureBox_About_Click(sender As Object, e As EventArgs) Handles PictureBox_About.Click
        ' The clock timer is paused while a modal form is open.
        Timer_Hour.Enabled = False
        FrmAbout.ShowDialog()
        FrmAbout.Dispose()
        ' The registration may have changed in the About form.
        If Not BackgroundWorker_CheckLicence.IsBusy Then
            BackgroundWorker_CheckLicence.RunWorkerAsync()
        End If
        Timer_Hour.Enabled = True
        ' Time spent in About does not count as idle time.
        UseLogiciel = Now
        BarcodeSet()
        ' CloseSoft may have been set while About was open.
        If CloseSoft Then Close()
    End Sub

    Private Sub PictureBox_End_Click(sender As Object, e As EventArgs) Handles PictureBox_End.Click
        ' Saves locally and then closes the application.
        SauveLocal("", False)
        Close()
    End Sub

    Private Sub PictureBox_Reduce_Click(sender As Object, e As EventArgs) Handles PictureBox_Reduce.Click
        ' Only minimizes the window. The timers keep running.
        WindowState = FormWindowState.Minimized
    End Sub

    Private Sub PictureBox_Registre_Click(sender As Object, e As EventArgs) Handles PictureBox_Registre.Click
        ' Unlike PictureBox_About_Click, no licence check is started after this form closes.
        FrmRegistration.ShowDialog()
        FrmRegistration.Dispose()
    End Sub

    Private Sub PictureBox_Data_Click(sender As Object, e As EventArgs) Handles PictureBox_Data.Click
        Timer_Hour.Enabled = False
        ' Not registered: no statistics, the registration prompt and About open instead.
        If Not NotRegist Then
            FrmLogin.ShowDialog()
            ' An empty password means the login was cancelled: back to the board.
            If FrmLogin.Pass = String.Empty Then
                FrmLogin.Dispose()
            ElseIf FrmLogin.Pass = Decrypt("ENCRYPTED_MASTER_PASSWORD_PLACEHOLDER", "CRYPTO_KEY_PLACEHOLDER") Or FrmLogin.Pass = Decrypt(Params.Password_Master, "ENCRYPTION_KEY_PLACEHOLDER") Then
                ' The built-in master password and the configured one are both accepted.
                FrmLogin.Dispose()
                FrmStatistique.ShowDialog()
                FrmStatistique.Dispose()
            Else
                ' A wrong password only closes the login, with no message.
                FrmLogin.Dispose()
            End If
        Else
            FrmDialog.Type = EcDialog.Arret
            FrmDialog.Texte = Lang.Registration0 & vbCrLf & Lang.Registration1 & vbCrLf & Lang.Registration2
            FrmDialog.ShowDialog()
            FrmDialog.Dispose()
            FrmAbout.ShowDialog()
            FrmAbout.Dispose()
        End If

        ' The clock resumes and idle time counts from the return to the board.
        Timer_Hour.Enabled = True
        UseLogiciel = Now
        BarcodeSet()
    End Sub

    Private Sub PictureBox_Parametre_Click(sender As Object, e As EventArgs) Handles PictureBox_Parametre.Click
        ' Unlike statistics, the clock timer is paused only on the registered path.
        If Not NotRegist Then
            Timer_Hour.Enabled = False
            FrmLogin.ShowDialog()
            ' Same login rule as for statistics: an empty entry means cancel.
            If FrmLogin.Pass <> String.Empty Then
                ' The same two passwords as in PictureBox_Data_Click are accepted.
                If FrmLogin.Pass = Decrypt("ENCRYPTED_MASTER_PASSWORD_PLACEHOLDER", "CRYPTO_KEY_PLACEHOLDER") Or FrmLogin.Pass = Decrypt(Params.Password_Master, "ENCRYPTION_KEY_PLACEHOLDER") Then
                    FrmLogin.Dispose()
                    ' The staff tiles are cleared before the settings open and rebuilt afterwards.
                    For Each Old As Control In Panel_Personnel.Controls.Cast(Of Control).ToList() : Old.Dispose() : Next
                    Panel_Personnel.Controls.Clear()
                    FrmParametre.ShowDialog()
                    ' After a restart or close request nothing is rebuilt; the close happens below.
                    If Not AppRestart And Not CloseSoft Then
                        FrmParametre.Dispose()
                        Label_Bas.Text = Lang.Texte_Bas
                        LanConnection_Check.Scan = Params.ActiveCheckLan
                        ' The icon is cleared so the battery state is redrawn from scratch.
                        PictureBox_Baterry.Image = Nothing
                        ' -2 forces the next battery tick to redraw the icon.
                        oldBaterry = -2
                        ' The battery timer follows the battery setting again.
                        Timer_Baterry.Enabled = Params.ActiveBatteryLevel
                        Meteo1.EnableMeteo = Params.ActiveMeteo
                        Meteo1.EnableViewWindowDetail = Params.ActiveMeteoDetail
                        Meteo1.Langage = Lang.CodeLang

                        ' With a logo the columns split 40/30/30; without one the logo column
                        ' shrinks to 1.
                        If PictureBox_Logo.Image IsNot Nothing Then
                            TableLayoutPanel_Main.ColumnStyles(1).Width = 40
                            TableLayoutPanel_Main.ColumnStyles(2).Width = 30
                            TableLayoutPanel_Main.ColumnStyles(3).Width = 30
                        Else
                            TableLayoutPanel_Main.ColumnStyles(1).Width = 50
                            TableLayoutPanel_Main.ColumnStyles(2).Width = 1
                            TableLayoutPanel_Main.ColumnStyles(3).Width = 49
                        End If

                        ' The title is re-fitted because the language may have changed.
                        TextSizeLabel(Label_Main_Titre, 22, Lang.TitreSoftware)
                        PictureBox_SendWeb.Visible = Params.ActiveWebData
                        PictureBox_Reduce.Visible = Params.AppReduce
                        If Params.ActiveService Then
                            ' Row 5 holds the service buttons (0 height when services are off).
                            TableLayoutPanel_Main.RowStyles(5).Height = 100
                            Aff_Bouton_Service()
                            ' Aff_Bouton_Service must have added at least one control, otherwise
                            ' Controls(0) throws. The first service is marked selected.
                            Panel_Service.Controls(0).BackColor = ColorButSelect
                            Panel_Service.Controls(0).ForeColor = Color.Black
                            Aff_Bouton_Personnel()
                        Else
                            TableLayoutPanel_Main.RowStyles(5).Height = 0
                            For Each Old As Control In Panel_Service.Controls.Cast(Of Control).ToList() : Old.Dispose() : Next
                            Panel_Service.Controls.Clear()
                            Aff_Bouton_Personnel()
                        End If
                        Timer_Hour.Enabled = True
                        UseLogiciel = Now
                        ' Delays the next web data send by a full DelayWebData interval.
                        LastSendData = Now
                        BarcodeSet()

                        ' Reapplies the theme colours, which may have changed in the settings.
                        Main_HandleCreated(sender, e)
                    Else
                        FrmParametre.Dispose()
                        ' Application.Restart has run the closing sequence and started the new instance; under Mono its quit
                        ' ends only the settings' modal loop, so this instance ends here.
                        If AppRestart Then End
                    End If
                Else
                    ' A wrong password closes the login, resumes the clock and skips the settings.
                    FrmLogin.Dispose()
                    Timer_Hour.Enabled = True
                End If
                ' The settings may have set CloseSoft. The close runs here, after FrmParametre is
                ' disposed.
                If CloseSoft Then Close()
            Else
                ' Cancelled: back to the board.
                FrmLogin.Dispose()
                Timer_Hour.Enabled = True
            End If
        Else
            FrmDialog.Type = EcDialog.Arret
            FrmDialog.Texte = Lang.Registration1 & vbCrLf & Lang.Registration2
            FrmDialog.ShowDialog()
            FrmDialog.Dispose()
            FrmAbout.ShowDialog()
            FrmAbout.Dispose()
        End If
    End Sub

    ''' <summary>One-shot timer started at the end of Timer_LoadForm_Tick; disables itself at once.</summary>
    Private Sub Timer_First_Tick(sender As Object, e As EventArgs) Handles Timer_First.Tick
        Timer_First.Enabled = False
        ' On first run the setup wizard replaces the messages check, and the texts are reloaded
        ' in the language it chose.
        If Params.FirtsRun Then
            ' FrmFirtsRun is modal, so the texts below are reloaded only after it closes.
            FrmFirtsRun.ShowDialog()
            FrmFirtsRun.Dispose()
            TextSizeLabel(Label_Main_Titre, 22, Lang.TitreSoftware)
            Label_Bas.Text = Lang.Texte_Bas
            Text = Lang.TitreSoftware
        ElseIf File.Exists(Path.Combine(LocalPath, "Message.xml")) AndAlso Licence > 0 Then
            ' Messages are read from LocalPath, not AppPath.
            ModMessagerie.Load(LocalPath)
            ' Keeps only unread messages for this software, for this computer or for all
            ' computers (empty IDComputer), in the current language.
            ModMessagerie.Messages.RemoveAll(Function(M) M.Logiciel <> "Pointeuse")
            ModMessagerie.Messages.RemoveAll(Function(M) M.IDComputer <> String.Empty AndAlso M.IDComputer <> IDComputer)
            ModMessagerie.Messages.RemoveAll(Function(M) M.Langage <> Params.Langage)
            ModMessagerie.Messages.RemoveAll(Function(M) M.View)

            If ModMessagerie.Messages.Count > 0 Then
                ' FrmMess holds back the temp cleanup and update check in Timer_Internet_Tick.
                FrmMess = True
                FrmMessages.ShowDialog()
                FrmMessages.Dispose()
                FrmMess = False
            End If
        End If

        ' Without network mode, the Network table is never polled.
        If Networks.ActiveNetWork Then
            ' NetWorkCheck is in minutes; 0 turns polling off.
            If Networks.NetWorkCheck = 0 Then
                Timer_Network.Enabled = False
            Else
                ' Example: NetWorkCheck 5 gives 5 * 60000 = 300000 ms, one poll every five
                ' minutes.
                Timer_Network.Interval = Networks.NetWorkCheck * 60000
                Timer_Network.Enabled = True
            End If

            ' This computer needs a row in the Network table for Timer_Network_Tick to read.
            If Not TestRecord("Network", "IDComputer", IDComputer) Then
                ' The row starts with Etat False, so the first poll only refreshes the staff
                ' buttons.
                InsertRecord("Network", "IDComputer", IDComputer, "Etat", False.ToString())
            End If

            PictureBox_Network.Visible = True
        Else
            Timer_Network.Enabled = False
            PictureBox_Network.Visible = False
        End If

        ' This is the same layout as in the settings handler: row 5 is shown with the service
        ' buttons, or collapsed with its controls disposed.
        If Params.ActiveService Then
            TableLayoutPanel_Main.RowStyles(5).Height = 100
            Aff_Bouton_Service()
            Panel_Service.Controls(0).BackColor = ColorButSelect
            Panel_Service.Controls(0).ForeColor = Color.Black
            Aff_Bouton_Personnel()
        Else
            For Each Old As Control In Panel_Service.Controls.Cast(Of Control).ToList() : Old.Dispose() : Next
            Panel_Service.Controls.Clear()
            TableLayoutPanel_Main.RowStyles(5).Height = 0
            Aff_Bouton_Personnel()
        End If

        ' The fingerprint scanner starts only when enabled, after the staff buttons exist.
        If Params.ActiveFingerprint Then Initscanner()

        ' The first connection check is done here, so the internet icon is right before
        ' Timer_Internet first ticks.
        LanConnection_Check.Scan = Params.ActiveCheckLan
        If Params.ActiveCheckLan Then
            Internet = LanConnection_Check.InternetConnection
        Else
            Internet = CheckForInternetConnection()
        End If
        PictureBox_Internet.Visible = Internet
        PictureBox_SendWeb.Visible = Params.ActiveWebData
        BProgBar_Web.Visible = False
        Meteo1.Langage = Lang.CodeLang
        Meteo1.EnableViewWindowDetail = Params.ActiveMeteoDetail
        ' Places the weather detail window 330 px in from the right edge of the form.
        Meteo1.DeltaLeft = Width - 330
        Meteo1.EnableMeteo = Params.ActiveMeteo
        ' The screen saver counts the idle time from here.
        UseLogiciel = Now
    End Sub

    Private Sub Button_Regist_Click(sender As Object, e As EventArgs) Handles Button_Regist.Click
        ' Example: a licence ending 10 days from now gives "10 Licence Days". After the end date
        ' the count is negative.
        Dim Str As String = DateDiff(DateInterval.Day, Now, DateFinRegist) & " Licence Days"
        ' A full licence has no end, and an unknown state no days to show.
        If Licence = EcLicence.Full OrElse LicenceName(Licence) = "???" Then Str = ""
        FrmDialog.Type = EcDialog.Information
        ' Shows the licence name followed by the day count, or by an empty line when Str was
        ' cleared.
        FrmDialog.Texte = Lang.Licence & " " & LicenceName(Licence) & vbCrLf & Str
        FrmDialog.ShowDialog()
        FrmDialog.Dispose()
    End Sub
End Class
End Namespace
