/*
 * Runs after background update work: it may offer a restart, then reads CheckVersion.xml from the
 * application folder and offers any newer "Pointeuse" release. If the user accepts, the update
 * form runs, and the installer it leaves in the application folder is started before the main form
 * closes. A second worker only calls ModPostVersion.DeleteFTPMails. State is shared through the
 * static modules ModVariable, ModParam and ModCheckVersion and through the project's shared form
 * instances.
 */
using System;
using System.Windows.Forms;
using System.Timers;
using System.IO;
using System.ComponentModel;
using Microsoft.VisualBasic;

namespace BelbeFen
{
    public partial class FrmMain : Form
    {
        /// <summary>
        /// Only the value 2 is tested here, and it triggers the restart prompt.
        /// </summary>
        private int UpdateSoft;

        /// <summary>
        /// Runs on the background worker's thread, not the UI thread.
        /// </summary>
        private void BackgroundWorker_DeleteTemps_DoWork(object sender, DoWorkEventArgs e)
        {
            ModPostVersion.DeleteFTPMails();
        }

        private void BackgroundWorker_Update_RunWorkerCompleted(Object sender, RunWorkerCompletedEventArgs e)
        {
            if (UpdateSoft == 2)
            {
                My.MyProject.Forms.FrmDialog.Type = 4;
                My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.RestartSoft;
                My.MyProject.Forms.FrmDialog.ShowDialog();

                // Parameters are saved before Application.Restart so the restarted process can
                // load them.
                if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                {
                    My.MyProject.Forms.FrmDialog.Dispose();

                    ModParam.Save(ModVariable.AppPath);
                    Application.Restart();
                }
                else
                {
                    My.MyProject.Forms.FrmDialog.Dispose();
                }
            }

            // The version check needs both the local CheckVersion.xml file and a licence value
            // above zero.
            if (System.IO.File.Exists(Path.Combine(ModVariable.AppPath, @"CheckVersion.xml")) && ModVariable.Licence > 0)
            {
                ModCheckVersion.Load(ModVariable.AppPath);
                // After this filter, index 0 is the first entry for "Pointeuse", and every later
                // use reads that entry.
                ModCheckVersion.CheckVersion.RemoveAll(CheckVersion => CheckVersion.Logiciel != "Pointeuse");

                // The version loses its dots and commas, is right-padded to three digits and
                // divided by 100. For example, "1.2" becomes "12", then "120", then 1.20, and
                // "1,25" becomes 1.25. The result is compared with the stored VersionLogiciel.
                if (ModCheckVersion.CheckVersion.Count > 0 && (Convert.ToDecimal(ModCheckVersion.CheckVersion[0].Version.ToString().
                    Replace(".", string.Empty).Replace(",", string.Empty).Trim().PadRight(3, '0')) / 100) > ModParam.Params.VersionLogiciel)
                {
                    My.MyProject.Forms.FrmDialog.Type = 6;
                    My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.MajFound;
                    My.MyProject.Forms.FrmDialog.ShowDialog();

                    if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                    {
                        My.MyProject.Forms.FrmDialog.Dispose();

                        // The message shows the title and version with commas turned into dots,
                        // then the date, then the release news, with blank lines between them.
                        My.MyProject.Forms.FrmUpdate.Message = string.Format("{0} {1}{2}{3}{4} : {5}{6}{7}{8}",
                            ModLang.Lang.TitreSoftware,
                            ModCheckVersion.CheckVersion[0].Version.ToString().Replace(",", "."),
                            Constants.vbCrLf,
                            Constants.vbCrLf,
                            ModLang.Lang.DateName,
                            ModCheckVersion.CheckVersion[0].DateVersion.ToShortDateString(),
                            Constants.vbCrLf,
                            Constants.vbCrLf,
                            ModCheckVersion.CheckVersion[0].News);

                        My.MyProject.Forms.FrmUpdate.Download = ModCheckVersion.CheckVersion[0].NameFTP;
                        My.MyProject.Forms.FrmUpdate.ShowDialog();

                        if (My.MyProject.Forms.FrmUpdate.ApplicationExit)
                        {
                            My.MyProject.Forms.FrmUpdate.Dispose();

                            // The local installer path is NameFTP without the "/Private/Setup/"
                            // prefix, joined to AppPath. If that file is absent, the method
                            // returns and the form stays open.
                            if (System.IO.File.Exists(Path.Combine(ModVariable.AppPath, ModCheckVersion.CheckVersion[0].NameFTP.Replace(@"/Private/Setup/", string.Empty))))
                            {
                                using (System.Diagnostics.Process Proc = new System.Diagnostics.Process())
                                {
                                    Proc.StartInfo.Arguments = "/q";
                                    Proc.StartInfo.FileName = Path.Combine(ModVariable.AppPath, ModCheckVersion.CheckVersion[0].NameFTP.Replace(@"/Private/Setup/", string.Empty));
                                    Proc.Start();
                                }

                                // CloseSoft is set to true just before Close() is called.
                                ModVariable.CloseSoft = true;
                                Close();
                            }
                            else
                            {
                                return;
                            }
                        }
                        else
                        {
                            My.MyProject.Forms.FrmUpdate.Dispose();
                            return;
                        }
                    }
                    else
                    {
                        My.MyProject.Forms.FrmDialog.Dispose();
                    }
                }
            }
        }
    }
}
