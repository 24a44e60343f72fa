Imports System.ComponentModel
Imports System.IO

Namespace BelbeFen
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Dim BaterryLevel As Integer
    Public LastSendData As Date
    Dim DateLogiciel As Date
    Dim oldBaterry As Integer
    Dim UpdateSoft As Integer
    Dim UseLogiciel As Date
    Dim DelTemp As Boolean
    Dim SendRapGlobal As Boolean
    Dim SendRapUser As Boolean
    Public LastrefreshUser As Date
    Dim SendRapForUser As Boolean
    Dim OldLabel As String
    Dim FrmMess As Boolean
    Dim FrmLicence As Boolean
    Dim TSendData As Boolean

    Private Sub Timer_Hour_Tick(sender As Object, e As EventArgs) Handles Timer_Hour.Tick
        If Params.H24 = True Then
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

        If Now > DateLogiciel.AddDays(2) Then
            DateLogiciel = Now
            If BackgroundWorker_CheckLicence.IsBusy <> True Then
                BackgroundWorker_CheckLicence.RunWorkerAsync()
            End If
        End If

        If UseLogiciel.AddMinutes(Params.WaitTime * 5) < Now AndAlso Params.WaitTime <> 0 Then
            Timer_Hour.Enabled = False
            FrmWait.ShowDialog()
            FrmWait.Dispose()
            Timer_Hour.Enabled = True
            UseLogiciel = Now
        End If

        'Envoie de l'email
        If Internet = True AndAlso Params.Email IsNot String.Empty AndAlso Licence > 0 AndAlso BackgroundWorker_DeleteTemps.IsBusy = False AndAlso NotRegist = False Then
            If Params.ActiveRapportGlobal = True AndAlso Params.DateRapportGlobal < Now AndAlso SendRapGlobal = False Then
                Log_Write("Rapport Global Do....")
                SendRapGlobal = True
                If BackgroundWorker_RapportGlobal.IsBusy <> True Then
                    BackgroundWorker_RapportGlobal.RunWorkerAsync()
                End If
            End If

            If Params.ActiveRapportUser = True AndAlso Params.DateRapportUser < Now AndAlso SendRapUser = False Then
                Log_Write("Rapport User Do....")
                SendRapUser = True
                If BackgroundWorker_RapportUser.IsBusy <> True Then
                    BackgroundWorker_RapportUser.RunWorkerAsync()
                End If
            End If
        End If

        If Internet = True AndAlso Licence > 0 AndAlso BackgroundWorker_DeleteTemps.IsBusy = False AndAlso Params.ActiveRapportForUser = True AndAlso SendRapForUser = False AndAlso NotRegist = False Then
            Log_Write("Rapport For User Do....")
            SendRapForUser = True
            If BackgroundWorker_RapportForUser.IsBusy <> True Then
                BackgroundWorker_RapportForUser.RunWorkerAsync()
            End If
        End If

        'Envoie DataWeb
        If Internet = True AndAlso Licence > 0 AndAlso NotRegist = False AndAlso TSendData = False AndAlso BackgroundWorker_DataWeb.IsBusy <> True AndAlso LastSendData.AddMinutes(Params.DelayWebData) < Now AndAlso Params.ActiveWebData = True Then
            Log_Write("Send Data Web....")
            BProgBar_Web.Visible = True
            TSendData = True
            If BackgroundWorker_DataWeb.IsBusy <> True Then
                BackgroundWorker_DataWeb.RunWorkerAsync()
            End If
        End If

        'Refresh User Need
        If LastrefreshUser.AddMinutes(Params.DelayRefreshUser) < Now Then
            LastrefreshUser = Now
            Refresh_Bouton_Personnel()
        End If
    End Sub

    Private Sub Timer_Baterry_Tick(sender As Object, e As EventArgs) Handles Timer_Baterry.Tick
        If BackgroundWorker_Baterry.IsBusy = False Then
            BackgroundWorker_Baterry.RunWorkerAsync()
        End If
        If BaterryLevel <> oldBaterry Then
            oldBaterry = BaterryLevel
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
        If CBool(SelectRecord("Network", "IDComputer", IDComputer, "=", "Etat", "*", "", "", "=", "", "", "", "", "")) = False Then
            Refresh_Bouton_Personnel()
            Exit Sub
        End If

        UpdateRecordWhere("Network", "Etat", False, "IDComputer='" & Replace(IDComputer, "'", "''") & "'", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        ModParam.Load(AppPath)
        Aff_Bouton_Personnel("")
    End Sub

    Private Sub Timer_Internet_Tick(sender As Object, e As EventArgs) Handles Timer_Internet.Tick
        If Params.ActiveCheckLan = True Then
            Internet = LanConnection_Check.InternetConnection
        Else
            Internet = CheckForInternetConnection()
        End If

        PictureBox_Internet.Visible = Internet

        If Internet = True Then
            If DelTemp = False AndAlso FrmMess = False Then
                DelTemp = True
                BackgroundWorker_DeleteTemps.RunWorkerAsync()
                BackgroundWorker_Update.RunWorkerAsync()
            End If
        End If

        If Licence > 0 AndAlso FrmLicence = False Then
            FrmLicence = True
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

    Private Sub BackgroundWorker_Baterry_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker_Baterry.DoWork
        Dim Battery As System.Windows.Forms.PowerLineStatus
        Dim BatteryPercent As Single

        Battery = System.Windows.Forms.SystemInformation.PowerStatus.PowerLineStatus
        BatteryPercent = (System.Windows.Forms.SystemInformation.PowerStatus.BatteryLifePercent * 100)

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
                BaterryLevel = -1
            Case PowerLineStatus.Unknown
                BaterryLevel = -2
        End Select

    End Sub

    Private Sub BackgroundWorker_CheckLicence_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker_CheckLicence.DoWork
        AddLicenceLocal("Pointeuse")
    End Sub

    Private Sub BackgroundWorker_CheckLicence_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker_CheckLicence.RunWorkerCompleted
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
        If NotRegist = True Then
            Button_Regist.BackColor = Color.Red
        End If
    End Sub

    Private Sub BackgroundWorker_Update_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker_Update.DoWork
        UpdateSoft = NewUpdate("Pointeuse")
    End Sub

    Private Sub BackgroundWorker_Update_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker_Update.RunWorkerCompleted
        If UpdateSoft = 2 Then
            FrmDialog.Type = 4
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

        If File.Exists(Path.Combine(AppPath, "CheckVersion.xml")) = True AndAlso Licence > 0 Then
            ModCheckVersion.Load(AppPath)
            ModCheckVersion.CheckVersion.RemoveAll(Function(CheckVersion As ModCheckVersion.DefCheckVersion) CheckVersion.Logiciel <> "Pointeuse")
            If Convert.ToDecimal(ModCheckVersion.CheckVersion(0).Version.ToString.PadRight(3, "0"c).Replace(".", String.Empty).Replace(",", String.Empty).Trim, System.Globalization.CultureInfo.CurrentCulture) / 100 > Params.VersionLogiciel Then
                FrmDialog.Type = 6
                FrmDialog.Texte = Lang.MajFound
                FrmDialog.ShowDialog()
                If FrmDialog.DialogResult = DialogResult.OK Then
                    FrmDialog.Dispose()
                    FrmUpdate.Message = $"{Lang.TitreSoftware} {ModCheckVersion.CheckVersion(0).Version.ToString.Replace(",", ".")}{vbCrLf}{vbCrLf}{Lang.DateName} : {ModCheckVersion.CheckVersion(0).DateVersion.ToShortDateString}{vbCrLf}{vbCrLf}{ModCheckVersion.CheckVersion(0).News}"
                    FrmUpdate.Download = ModCheckVersion.CheckVersion(0).NameFTP
                    FrmUpdate.ShowDialog()
                    If FrmUpdate.ApplicationExit = True Then
                        FrmUpdate.Dispose()
                        If File.Exists(Path.Combine(AppPath, ModCheckVersion.CheckVersion(0).NameFTP.Replace("/Private/Setup/", String.Empty))) = True Then
                            Using myProcess As New Process
                                myProcess.StartInfo.Arguments = "/q"
                                myProcess.StartInfo.FileName = Path.Combine(AppPath, ModCheckVersion.CheckVersion(0).NameFTP.Replace("/Private/Setup/", String.Empty))
                                myProcess.Start()
                            End Using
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
        DeleteFTPMails()
    End Sub
End Class
End Namespace
