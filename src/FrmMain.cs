/*
 * Runs the main window's lifecycle: it themes the controls, does one-time startup work, and then
 * lets several WinForms timers drive the periodic work. Timer_First runs once to show the
 * first-run wizard or pending messages, set up network polling and build the service and personnel
 * button panels. Timer_Hour refreshes the clock and checks for screen-saver idle time. It also
 * starts background workers for the licence check, the reports and the web data upload, with a
 * flag per task so a task is not started twice. Timer_Internet and Timer_Baterry refresh the
 * connectivity and battery indicators. Dialogs are opened as shared modal forms and disposed right
 * after use. Closing the form stops every timer, waits for the workers, may run a web backup, then
 * saves network settings and parameters.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using MeteoControl;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using WlanCheck;

namespace BelbeFen
{
    public partial class FrmMain : System.Windows.Forms.Form
    {

        /// <summary>
        /// Shutdown order matters here. The timers and scanners are stopped first so no tick can
        /// start a new worker while the waits below are running.
        /// </summary>
        private void Main_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            Timer_Baterry.Enabled = false;
            Timer_First.Enabled = false;
            Timer_Hour.Enabled = false;
            Timer_Network.Enabled = false;
            Timer_Internet.Enabled = false;
            LanConnection_Check.Scan = false;
            Meteo1.EnableMeteo = false;
            if (BackgroundWorker_CheckLicence.IsBusy)
            {
                // Pumping messages is needed because a BackgroundWorker reports completion through
                // the UI thread. A plain busy-wait would block that thread, so IsBusy would never
                // turn false and the close would hang.
                while (BackgroundWorker_CheckLicence.IsBusy)
                    Application.DoEvents();
            }
            if (BackgroundWorker_Baterry.IsBusy)
            {
                while (BackgroundWorker_Baterry.IsBusy)
                    Application.DoEvents();
            }
            if (BackgroundWorker_Update.IsBusy)
            {
                while (BackgroundWorker_Update.IsBusy)
                    Application.DoEvents();
            }
            if (BackgroundWorker_DeleteTemps.IsBusy)
            {
                while (BackgroundWorker_DeleteTemps.IsBusy)
                    Application.DoEvents();
            }
            if (BackgroundWorker_RapportForUser.IsBusy)
            {
                while (BackgroundWorker_RapportForUser.IsBusy)
                    Application.DoEvents();
            }
            if (BackgroundWorker_RapportUser.IsBusy)
            {
                while (BackgroundWorker_RapportUser.IsBusy)
                    Application.DoEvents();
            }
            if (BackgroundWorker_RapportGlobal.IsBusy)
            {
                while (BackgroundWorker_RapportGlobal.IsBusy)
                    Application.DoEvents();
            }
            if (BackgroundWorker_DataWeb.IsBusy)
            {
                // DataWeb is the only worker here that is asked to cancel. The other workers are
                // left to run to their natural end.
                BackgroundWorker_DataWeb.CancelAsync();
                while (BackgroundWorker_DataWeb.IsBusy)
                    Application.DoEvents();
            }
            // --------------------------
            if (ModVariable.Licence == 2 | ModVariable.Licence == 1 | ModVariable.Licence == 3 | ModVariable.Licence == 4)
            {
                // The web backup only runs with a licence value of 1 to 4, the option enabled,
                // Internet available, and no forced close pending.
                if (ModParam.Params.ActiveBackupWeb & ModVariable.Internet & !ModVariable.CloseSoft)
                {
                    // The backup is due once its delay has fully passed. For example, a last
                    // backup 10 days ago with DelaisBackupWeb = 7 gives a date 3 days in the past,
                    // so Compare < 0 and the backup dialog opens.
                    if (DateTime.Compare(ModParam.Params.BackupWeb.AddDays(ModParam.Params.DelaisBackupWeb), DateAndTime.Now) < 0)
                    {
                        My.MyProject.Forms.FrmSaveBackup.BackupDirectory = ModVariable.AppPath;
                        My.MyProject.Forms.FrmSaveBackup.BackupDelete = false;
                        My.MyProject.Forms.FrmSaveBackup.ShowDialog();
                        My.MyProject.Forms.FrmSaveBackup.Dispose();
                        // The new backup date is stored before ModParam.Save below, so this
                        // timestamp is persisted with the other parameters.
                        ModParam.Params.BackupWeb = DateAndTime.Now;
                    }
                }
            }

            ModNetwork.Save();
            ModParam.Save(ModVariable.AppPath);
        }

        /// <summary>
        /// Applies the theme colours from ModVariable to the header, main area and footer controls.
        /// PictureBox_Parametre_Click calls this again after the settings dialog, so colour changes
        /// take effect without a restart.
        /// </summary>
        private void Main_HandleCreated(object sender, System.EventArgs e)
        {
            Panel_Entete1.BackColor = ModVariable.ColorEnteteBack;
            Panel_Entete2.BackColor = ModVariable.ColorEnteteBack;
            Panel_Entete3.BackColor = ModVariable.ColorEnteteBack;
            Panel_Entete4.BackColor = ModVariable.ColorEnteteBack;
            Panel_BackControl.BackColor = ModVariable.ColorEnteteBack;
            Panel_Separator.BackColor = ModVariable.ColorEnteteSep;
            Meteo1.BackColor = Color.WhiteSmoke;
            Meteo1.ForeColor = Color.Black;
            Label_Bas.BackColor = ModVariable.ColorEnteteBack;
            Label_Bas.ForeColor = ModVariable.ColorEnteteText;
            PictureBox_Network.BackColor = ModVariable.ColorEnteteBack;
            Label_Main_Titre.BackColor = ModVariable.ColorEnteteBack;
            Label_Main_Titre.ForeColor = ModVariable.ColorEnteteText;
            Label_Time.BackColor = ModVariable.ColorEnteteBack;
            Label_Time.ForeColor = ModVariable.ColorEnteteText;
            ((Control)LanConnection_Check).BackColor = Color.WhiteSmoke;
            TableLayoutPanel_Info.BackColor = ModVariable.ColorEnteteBack;
            PictureBox_Logo.BackColor = ModVariable.ColorEnteteBack;
            Panel_Personnel.BackColor = ModVariable.ColorMainBack;
            TableLayoutPanel_Main.BackColor = ModVariable.ColorMainBack;
            TextBox_Barcode.BackColor = ModVariable.ColorMainBack;
            // Foreground and background use the same colour, so scanned barcode text does not show
            // in the box.
            TextBox_Barcode.ForeColor = ModVariable.ColorMainBack;
            BProgBar_Web.BackColor = ModVariable.ColorEnteteBack;
            PictureBox_SendWeb.BackColor = ModVariable.ColorEnteteBack;
        }

        private void Main_Load(object sender, System.EventArgs e)
        {
            Timer_LoadForm.Enabled = true;
            // The rounded-region helper gets half the control's height. For example, a height of
            // 40 gives 20.
            TableLayoutPanel_Control.Region = ModShape.RoundedRegion(TableLayoutPanel_Control.Size, (float)(((double)TableLayoutPanel_Control.Height) / 2.0), ModShape.Corner.None);
            Application.DoEvents();
        }

        private void PictureBox_About_Click(object sender, System.EventArgs e)
        {
            Timer_Hour.Enabled = false;
            My.MyProject.Forms.FrmAbout.ShowDialog();
            My.MyProject.Forms.FrmAbout.Dispose();
            if (!BackgroundWorker_CheckLicence.IsBusy)
                BackgroundWorker_CheckLicence.RunWorkerAsync();
            Timer_Hour.Enabled = true;
            UseLogiciel = DateAndTime.Now;
            BarcodeSet();
            if (ModVariable.CloseSoft)
                Close();
        }

        private void PictureBox_Aide_Click(object sender, System.EventArgs e)
        {
            // Despite the handler's name, this click saves local data through SauveLocal and then
            // closes the main window, which runs Main_FormClosing.
            ModVariable.SauveLocal("", false);
            Close();
        }

        private void PictureBox_Data_Click(object sender, System.EventArgs e)
        {
            // Timer_Hour is paused while the modal dialogs are open, so the idle screen and report
            // checks cannot fire behind them.
            Timer_Hour.Enabled = false;
            if (!ModVariable.NotRegist)
            {
                My.MyProject.Forms.FrmLogin.ShowDialog();
                // An empty password means the login was cancelled: back to the board.
                if (My.MyProject.Forms.FrmLogin.Pass == string.Empty)
                    My.MyProject.Forms.FrmLogin.Dispose();
                else if (My.MyProject.Forms.FrmLogin.Pass == ModCrypto.Decrypt("ENCRYPTED_MASTER_PASSWORD_PLACEHOLDER", "CRYPTO_KEY_PLACEHOLDER") | My.MyProject.Forms.FrmLogin.Pass == ModCrypto.Decrypt(ModParam.Params.Password_Master, "CRYPTO_KEY_PLACEHOLDER"))
                {
                    My.MyProject.Forms.FrmLogin.Dispose();
                    My.MyProject.Forms.FrmStatistique.ShowDialog();
                    My.MyProject.Forms.FrmStatistique.Dispose();
                }
                else
                {
                    My.MyProject.Forms.FrmLogin.Dispose();
                }
            }
            else
            {
                My.MyProject.Forms.FrmDialog.Type = 3;
                // Unregistered installs see the three registration message lines and are then sent
                // to the About form instead of the statistics.
                My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.Registration0 + "\r\n" + ModLang.Lang.Registration1 + "\r\n" + ModLang.Lang.Registration2;
                My.MyProject.Forms.FrmDialog.ShowDialog();
                My.MyProject.Forms.FrmDialog.Dispose();
                My.MyProject.Forms.FrmAbout.ShowDialog();
                My.MyProject.Forms.FrmAbout.Dispose();
            }

            Timer_Hour.Enabled = true;
            // Resetting UseLogiciel restarts the idle countdown that Timer_Hour uses for FrmWait.
            // BarcodeSet is called again after every dialog.
            UseLogiciel = DateAndTime.Now;
            BarcodeSet();
        }

        /// <summary>
        /// Same password gate as PictureBox_Data_Click, but it opens FrmParametre and afterwards
        /// reapplies every setting that affects the main window.
        /// </summary>
        private void PictureBox_Parametre_Click(object sender, System.EventArgs e)
        {
            if (!ModVariable.NotRegist)
            {
                Timer_Hour.Enabled = false;
                My.MyProject.Forms.FrmLogin.ShowDialog();
                if (My.MyProject.Forms.FrmLogin.Pass != string.Empty)
                {
                    if (My.MyProject.Forms.FrmLogin.Pass == ModCrypto.Decrypt("ENCRYPTED_MASTER_PASSWORD_PLACEHOLDER", "CRYPTO_KEY_PLACEHOLDER") | My.MyProject.Forms.FrmLogin.Pass == ModCrypto.Decrypt(ModParam.Params.Password_Master, "CRYPTO_KEY_PLACEHOLDER"))
                    {
                        My.MyProject.Forms.FrmLogin.Dispose();
                        while (Panel_Personnel.Controls.Count > 0) Panel_Personnel.Controls[0].Dispose();
                        Panel_Personnel.Controls.Clear();
                        My.MyProject.Forms.FrmParametre.ShowDialog();
                        // When the settings request a restart or a close, nothing is reapplied.
                        // The dialog is simply disposed and Close may run below.
                        if (!ModVariable.AppRestart & !ModVariable.CloseSoft)
                        {
                            My.MyProject.Forms.FrmParametre.Dispose();
                            Label_Bas.Text = ModLang.Lang.Texte_Bas;
                            LanConnection_Check.Scan = ModParam.Params.ActiveCheckLan;
                            PictureBox_Baterry.Image = null;
                            // Setting oldBaterry to -2 while clearing the image keeps
                            // Timer_Baterry_Tick in step. Any level other than -2 is seen as a
                            // change on the next tick, so the icon is redrawn.
                            oldBaterry = -2;
                            Timer_Baterry.Enabled = ModParam.Params.ActiveBatteryLevel;
                            Meteo1.EnableMeteo = ModParam.Params.ActiveMeteo;
                            Meteo1.EnableViewWindowDetail = ModParam.Params.ActiveMeteoDetail;
                            Meteo1.Langage = ModLang.Lang.CodeLang;

                            if (PictureBox_Logo.Image != null)
                            {
                                // With a logo the three columns split 40/30/30. Without one the
                                // logo column shrinks to 1 and the others take 50/49. Both layouts
                                // add up to 100.
                                TableLayoutPanel_Main.ColumnStyles[1].Width = 40;
                                TableLayoutPanel_Main.ColumnStyles[2].Width = 30;
                                TableLayoutPanel_Main.ColumnStyles[3].Width = 30;
                            }
                            else
                            {
                                TableLayoutPanel_Main.ColumnStyles[1].Width = 50;
                                TableLayoutPanel_Main.ColumnStyles[2].Width = 1;
                                TableLayoutPanel_Main.ColumnStyles[3].Width = 49;
                            }

                            ModVariable.TextSizeLabel(Label_Main_Titre, 22, ModLang.Lang.TitreSoftware);
                            PictureBox_SendWeb.Visible = ModParam.Params.ActiveWebData;
                            if (ModParam.Params.ActiveService)
                            {
                                // Row 5 holds the service panel. A height of 100 shows it, 0 hides
                                // it. The first service button is drawn as selected before the
                                // personnel buttons are built.
                                TableLayoutPanel_Main.RowStyles[5].Height = 100;
                                Aff_Bouton_Service();
                                Panel_Service.Controls[0].BackColor = ModVariable.ColorButSelect;
                                Panel_Service.Controls[0].ForeColor = Color.Black;
                                Aff_Bouton_Personnel();
                            }
                            else
                            {
                                TableLayoutPanel_Main.RowStyles[5].Height = 0;
                                while (Panel_Service.Controls.Count > 0) Panel_Service.Controls[0].Dispose();
                                Panel_Service.Controls.Clear();
                                Aff_Bouton_Personnel();
                            }
                            Timer_Hour.Enabled = true;
                            UseLogiciel = DateAndTime.Now;
                            // LastSendData is reset, so the next web data upload waits a full
                            // DelayWebData interval from now.
                            LastSendData = DateAndTime.Now;
                            BarcodeSet();

                            // Reapplies the theme colours, which may have changed in the settings.
                            Main_HandleCreated(sender, e);
                        }
                        else
                        {
                            My.MyProject.Forms.FrmParametre.Dispose();
                        }
                    }
                    else
                    {
                        My.MyProject.Forms.FrmLogin.Dispose();
                        Timer_Hour.Enabled = true;
                    }
                    if (ModVariable.CloseSoft)
                        Close();
                }
                else
                {
                    // Cancelled: back to the board.
                    My.MyProject.Forms.FrmLogin.Dispose();
                    Timer_Hour.Enabled = true;
                }
            }
            else
            {
                My.MyProject.Forms.FrmDialog.Type = 3;
                My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.Registration1 + "\r\n" + ModLang.Lang.Registration2;
                My.MyProject.Forms.FrmDialog.ShowDialog();
                My.MyProject.Forms.FrmDialog.Dispose();
                My.MyProject.Forms.FrmAbout.ShowDialog();
                My.MyProject.Forms.FrmAbout.Dispose();
            }
        }

        /// <summary>
        /// The timer is turned off first, so this setup runs only once.
        /// </summary>
        private void Timer_First_Tick(object sender, System.EventArgs e)
        {
            Timer_First.Enabled = false;
            if (ModParam.Params.FirtsRun)
            {
                My.MyProject.Forms.FrmFirtsRun.ShowDialog();
                My.MyProject.Forms.FrmFirtsRun.Dispose();
                ModVariable.TextSizeLabel(Label_Main_Titre, 22, ModLang.Lang.TitreSoftware);
                Label_Bas.Text = ModLang.Lang.Texte_Bas;
                Text = ModLang.Lang.TitreSoftware;
            }
            else if (File.Exists(Path.Combine(ModVariable.LocalPath, "Message.xml")) && ModVariable.Licence > 0)
            {
                ModMessagerie.Load(ModVariable.LocalPath);
                // The filters keep messages for the "Pointeuse" software that are for every
                // computer (empty IDComputer) or for this one, in the configured language, and not
                // yet viewed.
                ModMessagerie.Messages.RemoveAll(Messages => Messages.Logiciel != "Pointeuse");
                ModMessagerie.Messages.RemoveAll(Messages => Messages.IDComputer != string.Empty && Messages.IDComputer != ModVariable.IDComputer);
                ModMessagerie.Messages.RemoveAll(Messages => Messages.Langage != ModParam.Params.Langage);
                ModMessagerie.Messages.RemoveAll(Messages => Messages.View);

                if (ModMessagerie.Messages.Count > 0)
                {
                    // FrmMess stays true while the messages dialog is open. This stops
                    // Timer_Internet_Tick from starting the temp cleanup and update workers at the
                    // same time.
                    FrmMess = true;
                    My.MyProject.Forms.FrmMessages.ShowDialog();
                    My.MyProject.Forms.FrmMessages.Dispose();
                    FrmMess = false;
                }
            }

            if (ModNetwork.Networks.ActiveNetWork)
            {
                if (ModNetwork.Networks.NetWorkCheck == 0)
                {
                    Timer_Network.Enabled = false;
                }
                else
                {
                    // NetWorkCheck is in minutes. For example, 3 gives 3 × 60000 = 180000 ms
                    // between network checks, and 0 turns polling off.
                    Timer_Network.Interval = ModNetwork.Networks.NetWorkCheck * 60000;
                    Timer_Network.Enabled = true;
                }

                // A row for this computer is inserted with Etat false if it does not exist yet.
                // Timer_Network_Tick reads that row on each tick.
                if (!ModSQLite.TestRecord("Network", "IDComputer", ModVariable.IDComputer))
                {
                    ModSQLite.InsertRecord("Network", "IDComputer", ModVariable.IDComputer, "Etat", false.ToString());
                }

                PictureBox_Network.Visible = true;
            }
            else
            {
                Timer_Network.Enabled = false;
                PictureBox_Network.Visible = false;
            }

            if (ModParam.Params.ActiveService)
            {
                TableLayoutPanel_Main.RowStyles[5].Height = 100;
                Aff_Bouton_Service();
                Panel_Service.Controls[0].BackColor = ModVariable.ColorButSelect;
                Panel_Service.Controls[0].ForeColor = Color.Black;
                Aff_Bouton_Personnel();
            }
            else
            {
                while (Panel_Service.Controls.Count > 0) Panel_Service.Controls[0].Dispose();
                Panel_Service.Controls.Clear();
                TableLayoutPanel_Main.RowStyles[5].Height = 0;
                Aff_Bouton_Personnel();
            }


            LanConnection_Check.Scan = ModParam.Params.ActiveCheckLan;
            if (ModParam.Params.ActiveCheckLan)
            {
                // Internet status comes from the LAN control's scan when ActiveCheckLan is on.
                // Otherwise it comes from ModPostVersion's own check.
                ModVariable.Internet = LanConnection_Check.InternetConnection;
            }
            else
            {
                ModVariable.Internet = ModPostVersion.CheckForInternetConnection();
            }
            PictureBox_Internet.Visible = ModVariable.Internet;
            PictureBox_SendWeb.Visible = ModParam.Params.ActiveWebData;
            BProgBar_Web.Visible = false;
            Meteo1.Langage = ModLang.Lang.CodeLang;
            Meteo1.EnableViewWindowDetail = ModParam.Params.ActiveMeteoDetail;
            // The weather offset follows the window width. For example, a width of 1280 gives 1280
            // - 330 = 950.
            Meteo1.DeltaLeft = Width - 330;
            Meteo1.EnableMeteo = ModParam.Params.ActiveMeteo;
        }

        private void Timer_Hour_Tick(object sender, System.EventArgs e)
        {
            // Affichage du top horloge
            if (ModParam.Params.H24)
            {
                // The clock label is only resized and redrawn when the formatted text changes. The
                // format includes seconds, so this happens at most once per second however often
                // the timer ticks.
                if (OldLabel != Strings.Format(DateAndTime.Now, "HH:mm:ss - dd MMMM yyyy"))
                {
                    ModVariable.TextSizeLabel(Label_Time, 22, Strings.Format(DateAndTime.Now, "HH:mm:ss - dd MMMM yyyy"));
                    OldLabel = Label_Time.Text;
                    Label_Time.Refresh();
                }
            }
            else if (OldLabel != Strings.Format(DateAndTime.Now, "hh:mm:ss tt - dd MMMM yyyy"))
            {
                ModVariable.TextSizeLabel(Label_Time, 22, Strings.Format(DateAndTime.Now, "hh:mm:ss tt - dd MMMM yyyy"));
                OldLabel = Label_Time.Text;
                Label_Time.Refresh();
            }

            // Affichage du contrôle de licence
            if (DateTime.Compare(DateAndTime.Now, DateLogiciel.AddDays(2)) > 0)
            {
                DateLogiciel = DateAndTime.Now;
                if (!BackgroundWorker_CheckLicence.IsBusy)
                    BackgroundWorker_CheckLicence.RunWorkerAsync();
            }

            // Affichage veille écran
            if (DateTime.Compare(UseLogiciel.AddMinutes(ModParam.Params.WaitTime * 5), DateAndTime.Now) < 0 & ModParam.Params.WaitTime != 0)
            {
                Timer_Hour.Enabled = false;
                My.MyProject.Forms.FrmWait.ShowDialog();
                My.MyProject.Forms.FrmWait.Dispose();
                Timer_Hour.Enabled = true;
                UseLogiciel = DateAndTime.Now;
            }

            // Global and user reports need Internet, an email address, a licence above 0, a
            // registered install, and no temp cleanup running.
            if (ModVariable.Internet & ModParam.Params.Email != "" & ModVariable.Licence > 0 & !BackgroundWorker_DeleteTemps.IsBusy & !ModVariable.NotRegist)
            {
                // Affichage envoi rapport global
                if (ModParam.Params.ActiveRapportGlobal & DateTime.Compare(ModParam.Params.DateRapportGlobal, DateAndTime.Now) < 0 & !SendRapGlobal)
                {
                    ModVariable.Log_Write("Rapport Global Do....");
                    // The flag is set before the worker starts. While it stays true, later ticks
                    // skip this report even after its date has passed.
                    SendRapGlobal = true;
                    if (!BackgroundWorker_RapportGlobal.IsBusy)
                        BackgroundWorker_RapportGlobal.RunWorkerAsync();
                }

                // Affichage envoi rapport utilisateur
                if (ModParam.Params.ActiveRapportUser & DateTime.Compare(ModParam.Params.DateRapportUser, DateAndTime.Now) < 0 & !SendRapUser)
                {
                    ModVariable.Log_Write("Rapport User Do....");
                    SendRapUser = true;
                    if (!BackgroundWorker_RapportUser.IsBusy)
                        BackgroundWorker_RapportUser.RunWorkerAsync();
                }
            }

            // Affichage envoi rapport pour utilisateur
            if (ModVariable.Internet & ModVariable.Licence > 0 & !BackgroundWorker_DeleteTemps.IsBusy & ModParam.Params.ActiveRapportForUser & !SendRapForUser & !ModVariable.NotRegist)
            {
                ModVariable.Log_Write("Rapport For User Do....");
                SendRapForUser = true;
                if (!BackgroundWorker_RapportForUser.IsBusy)
                    BackgroundWorker_RapportForUser.RunWorkerAsync();
            }

            if (ModVariable.Internet & ModVariable.Licence > 0 & !ModVariable.NotRegist)
            {
                // Affichage envoi data web
                if (!TSendData && !BackgroundWorker_DataWeb.IsBusy && DateTime.Compare(LastSendData.AddMinutes(ModParam.Params.DelayWebData), DateAndTime.Now) < 0 && ModParam.Params.ActiveWebData)
                {
                    ModVariable.Log_Write("Send Data Web....");
                    BProgBar_Web.Visible = true;
                    TSendData = true;
                    if (!BackgroundWorker_DataWeb.IsBusy)
                        BackgroundWorker_DataWeb.RunWorkerAsync();
                }
            }
        }

        private void Timer_Baterry_Tick(object sender, System.EventArgs e)
        {
            // The worker updates BaterryLevel on a background thread, while this tick reads the
            // value left by the previous run. The icon therefore shows the previous tick's level.
            if (!BackgroundWorker_Baterry.IsBusy)
                BackgroundWorker_Baterry.RunWorkerAsync();

            if (BaterryLevel != oldBaterry)
            {
                oldBaterry = BaterryLevel;
                // Level -2 (unknown status) clears the icon. Level -1 (on mains power) uses image
                // 0. Charge levels 0 to 5 use images 1 to 6.
                switch (BaterryLevel)
                {
                    case -2:
                        {
                            PictureBox_Baterry.Image = null;
                            break;
                        }

                    case -1:
                        {
                            PictureBox_Baterry.Image = ImageList_Baterry.Images[0];
                            break;
                        }

                    case 0:
                        {
                            PictureBox_Baterry.Image = ImageList_Baterry.Images[1];
                            break;
                        }

                    case 1:
                        {
                            PictureBox_Baterry.Image = ImageList_Baterry.Images[2];
                            break;
                        }

                    case 2:
                        {
                            PictureBox_Baterry.Image = ImageList_Baterry.Images[3];
                            break;
                        }

                    case 3:
                        {
                            PictureBox_Baterry.Image = ImageList_Baterry.Images[4];
                            break;
                        }

                    case 4:
                        {
                            PictureBox_Baterry.Image = ImageList_Baterry.Images[5];
                            break;
                        }

                    case 5:
                        {
                            PictureBox_Baterry.Image = ImageList_Baterry.Images[6];
                            break;
                        }
                }
            }
        }

        private void Timer_Network_Tick(object sender, System.EventArgs e)
        {
            // Etat holds a boolean stored as text. While it is false, the personnel buttons are
            // only refreshed.
            if (!Conversions.ToBoolean(ModSQLite.SelectRecord("Network", "IDComputer", ModVariable.IDComputer, "=", "Etat")))
            {
                Refresh_Bouton_Personnel();
            }
            else
            {
                // A true Etat makes this computer set its flag back to false, reload the
                // parameters from disk and rebuild the personnel buttons. The ID is quoted with
                // apostrophes doubled for the SQL condition.
                ModSQLite.UpdateRecordWhere("Network", "Etat", false.ToString(), "IDComputer='" + (ModVariable.IDComputer ?? "").Replace("'", "''") + "'");
                ModParam.Load(ModVariable.AppPath);
                Aff_Bouton_Personnel();
            }
        }

        private void Timer_Internet_Tick(object sender, System.EventArgs e)
        {
            if (ModParam.Params.ActiveCheckLan)
            {
                ModVariable.Internet = LanConnection_Check.InternetConnection;
            }
            else
            {
                ModVariable.Internet = ModPostVersion.CheckForInternetConnection();
            }
            PictureBox_Internet.Visible = ModVariable.Internet;

            // DelTemp is set before starting the cleanup and update workers. They are started at
            // most once, on the first tick that has Internet while no messages dialog is open.
            if (ModVariable.Internet & !DelTemp & !FrmMess)
            {
                DelTemp = true;
                BackgroundWorker_DeleteTemps.RunWorkerAsync();
                BackgroundWorker_Update.RunWorkerAsync();
            }
            // FrmLicence limits the expiry check to the first tick with a licence above 0. The
            // warning shows when the licence ends within 7 days. For example, an end date 5 days
            // away is earlier than now + 7 days.
            if (ModVariable.Licence > 0 & !FrmLicence)
            {
                FrmLicence = true;
                if (DateTime.Compare(ModVariable.DateFinRegist, DateAndTime.Now.AddDays(7d)) < 0)
                {
                    My.MyProject.Forms.FrmDialog.Type = 0;
                    My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.EndLicenceDays.Replace("%Date%", ModVariable.DateFinRegist.ToShortDateString());
                    My.MyProject.Forms.FrmDialog.ShowDialog();
                    // Confirming the warning dialog opens the registration form. Any other result
                    // just disposes the dialog.
                    if (My.MyProject.Forms.FrmDialog.DialogResult == System.Windows.Forms.DialogResult.OK)
                    {
                        My.MyProject.Forms.FrmDialog.Dispose();
                        My.MyProject.Forms.FrmRegistration.ShowDialog();
                        My.MyProject.Forms.FrmRegistration.Dispose();
                    }
                    else
                    {
                        My.MyProject.Forms.FrmDialog.Dispose();
                    }
                }
            }
        }

        /// <summary>
        /// Maps the power status to BaterryLevel, which Timer_Baterry_Tick turns into an icon.
        /// Offline (on battery) gives 0 to 5, Online gives -1, and any other status gives -2.
        /// </summary>
        private void BackgroundWorker_Baterry_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            switch (SystemInformation.PowerStatus.PowerLineStatus)
            {
                case PowerLineStatus.Offline:
                    {
                        // BatteryLifePercent is a fraction, so it is scaled to percent. For
                        // example, 0.37 becomes 37, which falls in (20, 40] and gives level 2.
                        float BatteryLife = SystemInformation.PowerStatus.BatteryLifePercent * 100;
                        if (BatteryLife <= 5)
                        {
                            BaterryLevel = 0;
                        }
                        else if (BatteryLife > 5 && BatteryLife <= 20)
                        {
                            BaterryLevel = 1;
                        }
                        else if (BatteryLife > 20 && BatteryLife <= 40)
                        {
                            BaterryLevel = 2;
                        }
                        else if (BatteryLife > 40 && BatteryLife <= 60)
                        {
                            BaterryLevel = 3;
                        }
                        else if (BatteryLife > 60 && BatteryLife <= 80)
                        {
                            BaterryLevel = 4;
                        }
                        else if (BatteryLife > 80 && BatteryLife <= 100)
                        {
                            BaterryLevel = 5;
                        }

                        break;
                    }

                case PowerLineStatus.Online:
                    {
                        BaterryLevel = -1;
                        break;
                    }

                default:
                    {
                        BaterryLevel = -2;
                        break;
                    }
            }
        }

        private void BackgroundWorker_CheckLicence_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Runs the local licence check on the worker thread. RunWorkerCompleted then reads the
            // resulting ModVariable.Licence on the UI thread.
            ModPostVersion.AddLicenceLocal("Pointeuse");
        }

        private void BackgroundWorker_CheckLicence_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // The registration button colour shows the licence value. Values 0, 10, 2, 1, 4 and 3
            // each set a colour, and any other value leaves the colour unchanged.
            switch (ModVariable.Licence)
            {
                case 0:
                    {
                        Button_Regist.BackColor = Color.OrangeRed;
                        break;
                    }

                case 10:
                    {
                        Button_Regist.BackColor = Color.Orange;
                        break;
                    }

                case 2:
                    {
                        Button_Regist.BackColor = Color.FromArgb(177, 174, 181);
                        break;
                    }

                case 1:
                    {
                        Button_Regist.BackColor = Color.FromArgb(167, 164, 171);
                        break;
                    }
                case 4:
                    {
                        Button_Regist.BackColor = Color.Blue;
                        break;
                    }

                case 3:
                    {
                        Button_Regist.BackColor = ModVariable.ColorEnteteBack;
                        break;
                    }

                case 5:
                    {
                        // Licence value 5 marks the install as unregistered. It shows the
                        // end-of-licence dialog and then the registration form, and closes the
                        // main window.
                        ModVariable.NotRegist = true;
                        My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.EndLicence;
                        My.MyProject.Forms.FrmDialog.Type = 8;
                        My.MyProject.Forms.FrmDialog.ShowDialog();
                        My.MyProject.Forms.FrmDialog.Dispose();
                        My.MyProject.Forms.FrmRegistration.ShowDialog();
                        My.MyProject.Forms.FrmRegistration.Dispose();
                        Close();
                        break;
                    }
            }

            // NotRegist overrides any colour chosen above, including a value set earlier by
            // another path.
            if (ModVariable.NotRegist)
                Button_Regist.BackColor = Color.Red;
        }

        private void BackgroundWorker_Update_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // Stores the update lookup result in UpdateSoft. Because this runs on the worker
            // thread, the value should only be used once the worker has finished.
            UpdateSoft = ModUpdate.NewUpdate("Pointeuse");
        }
    }
}
