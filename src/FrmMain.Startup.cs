/*
 * Runs the main form's startup once, from a timer tick. It first decides whether the program's
 * data live in the local folder or in a network folder. It then makes sure the folder tree and its
 * default files exist there, and fills the photo and flag image lists and the country names from
 * disk. Next it loads parameters and compares the built-in version 1.84 with the stored one, to
 * refresh the theme and language files and to add database tables and columns. It applies the
 * chosen theme to the form and, when the database file is missing, leads the user through first
 * run, restore, demo data or a new empty database. The order matters: ModVariable.AppPath is
 * settled before folders are made, parameters load before any version test, and the stored version
 * is raised only after every upgrade step has read the old value.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace BelbeFen
{
    public partial class FrmMain : System.Windows.Forms.Form
    {
        private void Timer_LoadForm_Tick(object sender, System.EventArgs e)
        {
            // Turning the timer off first makes this whole startup run a single time; left on, the
            // tick would repeat it at every interval.
            Timer_LoadForm.Enabled = false;
            // Main_HandleCreated is called by hand with this tick's sender and arguments, before
            // any folder or file work starts.
            Main_HandleCreated(sender, e);
            // This folder is made at the AppPath value set before this method runs; if network
            // mode moves AppPath below, every later folder and file is created at the new place
            // instead.
            if (Directory.Exists(ModVariable.AppPath) == false)
            {
                FileSystem.MkDir(ModVariable.AppPath);
            }

            // Network.xml is looked for in the first AppPath, so the local-or-network choice is
            // read before AppPath can change.
            if (File.Exists(Path.Combine(ModVariable.AppPath, "Network.xml")))
            {
                ModNetwork.Load();
                // Network mode needs both the active flag and a non-empty path; a null path is
                // turned into an empty string by the ?? and so counts as not set.
                if (ModNetwork.Networks.ActiveNetWork && (ModNetwork.Networks.NetWorkPath ?? "") != string.Empty)
                {
                    // From here on, every path built in this method, the database file included,
                    // points into the network folder.
                    ModVariable.AppPath = ModNetwork.Networks.NetWorkPath;
                    ModVariable.DataDB = Path.Combine(ModVariable.AppPath, "Base.db3");
                    ModVariable.Log_Write("Mode Nomal");
                }
                else
                {
                    // An inactive or pathless setting is reset to inactive with an empty path, and
                    // AppPath falls back to LocalPath; DataDB is not reassigned in this branch.
                    ModNetwork.Networks.ActiveNetWork = false;
                    ModNetwork.Networks.NetWorkPath = string.Empty;
                    ModVariable.AppPath = ModVariable.LocalPath;
                    ModVariable.Log_Write("Mode Network");
                }
            }
            else
            {
                // With no Network.xml yet, the current AppPath is recorded as LocalPath before
                // ModNetwork.Save is called.
                ModVariable.LocalPath = ModVariable.AppPath;
                ModNetwork.Save();
            }

            if (Directory.Exists(Path.Combine(ModVariable.AppPath, "PDF")) == false)
            {
                FileSystem.MkDir(Path.Combine(ModVariable.AppPath, "PDF"));
            }

            if (Directory.Exists(Path.Combine(ModVariable.AppPath, "Photos")) == false)
            {
                FileSystem.MkDir(Path.Combine(ModVariable.AppPath, "Photos"));
                // Image 0 of Image_Autre is written out while the list still holds its designer
                // images; the list is cleared further down, so this save has to come first.
                Image_Autre.Images[0].Save(Path.Combine(Path.Combine(ModVariable.AppPath, "Photos"), "nobody.png"));
            }

            // This test is separate from the folder test, so nobody.png is put back when the
            // folder exists but the file was removed; right after a fresh folder the file is
            // already there and nothing is saved twice.
            if (File.Exists(Path.Combine(ModVariable.AppPath, "Photos", "nobody.png")) == false)
            {
                Image_Autre.Images[0].Save(Path.Combine(Path.Combine(ModVariable.AppPath, "Photos"), "nobody.png"));
            }

            if (Directory.Exists(Path.Combine(ModVariable.AppPath, "Flags")) == false)
            {
                FileSystem.MkDir(Path.Combine(ModVariable.AppPath, "Flags"));
                // France.png is saved from image 0 of ImageList_Pays. The shipped Flags folder is
                // then copied over it with overwrite on, so a France.png shipped there replaces
                // it. All of this runs only when Flags is missing, so an existing Flags folder
                // gets no new files here.
                ImageList_Pays.Images[0].Save(Path.Combine(Path.Combine(ModVariable.AppPath, "Flags"), "France.png"));
                My.MyProject.Computer.FileSystem.CopyDirectory(Path.Combine(Application.StartupPath, "Flags"), Path.Combine(ModVariable.AppPath, "Flags"), true);
            }

            if (!Directory.Exists(Path.Combine(ModVariable.AppPath, "Langage")))
            {
                FileSystem.MkDir(Path.Combine(ModVariable.AppPath, "Langage"));
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "Francais.xml")) == false)
            {
                // The French language file is written by ModLang.Save rather than copied; the
                // other languages are files copied from the program's Other folder.
                ModLang.Save("Francais");
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "English.xml")) == false)
            {
                // Each language file is copied only when missing, so an edited copy is kept on a
                // normal start; only the version upgrade block further down replaces existing
                // ones.
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "English.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "English.xml"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "Portugues.xml")) == false)
            {
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Portugues.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Portugues.xml"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "Deutsch.xml")) == false)
            {
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Deutsch.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Deutsch.xml"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "Español.xml")) == false)
            {
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Español.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Español.xml"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "Italiano.xml")) == false)
            {
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Italiano.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Italiano.xml"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "Nederlands.xml")) == false)
            {
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Nederlands.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Nederlands.xml"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "PP-fr.txt")) == false)
            {
                // The PP text files are copied the same way, but the version upgrade block does
                // not refresh them.
                File.Copy(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "PP-fr.txt"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "PP-fr.txt"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "PP-us.txt")) == false)
            {
                File.Copy(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "PP-us.txt"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "PP-us.txt"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "PP-es.txt")) == false)
            {
                File.Copy(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "PP-es.txt"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "PP-es.txt"), true);
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Langage", "PP-de.txt")) == false)
            {
                File.Copy(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "PP-de.txt"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "PP-de.txt"), true);
            }

            if (!Directory.Exists(Path.Combine(ModVariable.AppPath, "token.json")))
            {
                FileSystem.MkDir(Path.Combine(ModVariable.AppPath, "token.json"));
            }
            // Images
            Image_Autre.Images.Clear();
            // Array.Sort orders the photo paths, so image i in Image_Autre follows the sorted file
            // list; for example, a.png comes before nobody.png.
            string[] Images = Directory.GetFiles(Path.Combine(ModVariable.AppPath, "Photos"), "*.png");
            Array.Sort(Images);
            // Count minus 1 with <= gives one pass per file, and no pass when the folder has no
            // png files.
            int loopTo = Enumerable.Count(Images) - 1;
            for (int i = 0; i <= loopTo; i++)
            {
                // Each photo is scaled to 64 by 64 through ModVariable.ResizeImage before it is
                // added, so the list holds scaled copies, not the files as read.
                System.Drawing.Image NewImage = ModVariable.ResizeImage(Image.FromFile(Images[i]), new System.Drawing.Size(64, 64), true);
                Image_Autre.Images.Add(NewImage);
            }

            // Pays
            ImageList_Pays.Images.Clear();
            // ModVariable.Pays first holds the full paths from GetFiles, unsorted here. The loop
            // rewrites each entry in place into a display name, so entry i still matches image i
            // in ImageList_Pays.
            ModVariable.Pays = Directory.GetFiles(Path.Combine(ModVariable.AppPath, "Flags"), "*.png");
            int loopTo1 = Enumerable.Count(ModVariable.Pays) - 1;
            for (int i = 0; i <= loopTo1; i++)
            {
                // A copy goes to the list, so the flag file is released at once.
                using (var Flag = Image.FromFile(ModVariable.Pays[i]))
                    ImageList_Pays.Images.Add(new Bitmap(Flag));
                var NameFile = new FileInfo(ModVariable.Pays[i]);
                ModVariable.Pays[i] = NameFile.Name;
                // The folder is dropped by FileInfo.Name, then ".png" is removed and underscores
                // become spaces: "United_Kingdom.png" becomes "United Kingdom".
                ModVariable.Pays[i] = ModVariable.Pays[i].Replace(".png", string.Empty).Replace("_", " ");
            }

            if (File.Exists(Path.Combine(ModVariable.AppPath, "logo.png")))
            {
                // Only when a logo file is present are layout columns 1 to 3 set to widths 40, 30
                // and 30.
                TableLayoutPanel_Main.ColumnStyles[1].Width = 40f;
                TableLayoutPanel_Main.ColumnStyles[2].Width = 30f;
                TableLayoutPanel_Main.ColumnStyles[3].Width = 30f;
                // The logo is read through a stream inside a using block, so the file handle is
                // released once the image is built; the picture box gets a copy, as an image read
                // from a stream needs that stream for its life.
                using (var fs = new FileStream(Path.Combine(ModVariable.AppPath, "logo.png"), FileMode.Open, FileAccess.Read))
                using (var Logo = System.Drawing.Image.FromStream(fs))
                {
                    PictureBox_Logo.Image = new Bitmap(Logo);
                }
            }

            // A full garbage collection is forced once the image lists and logo are built, so the
            // images made while loading and resizing can be reclaimed before the rest of startup.
            GC.Collect();

            if (File.Exists(Path.Combine(ModVariable.AppPath, "Theme.xml")) == false)
            {
                // Theme.xml is copied only when missing; the upgrade block below is what replaces
                // an existing one.
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Theme.xml"), Path.Combine(ModVariable.AppPath, "Theme.xml"), true);
            }

            // Message.xml goes to LocalPath, not AppPath, so in network mode it stays on this
            // machine. It is copied only when the program ships one in Other.
            if (File.Exists(Path.Combine(ModVariable.LocalPath, "Message.xml")) == false && File.Exists(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Message.xml")))
            {
                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Message.xml"), Path.Combine(ModVariable.LocalPath, "Message.xml"), true);
            }

            // Chargement des paramétres
            ModParam.Load(ModVariable.AppPath);

            // Vérification si c'est une mise à jours du logiciel
            if (Convert.ToDecimal("Version 1.84".Replace("Version", string.Empty).Replace(".", string.Empty).Replace(",", string.Empty).Trim(), CultureInfo.CurrentCulture) / 100 > ModParam.Params.VersionLogiciel)
            {
                // The version test above strips "Version", dots and commas from "Version 1.84" and
                // trims it: " 1.84" becomes "184", and 184 / 100 gives 1.84. With the separators
                // gone, the parse gives the same result under any culture's decimal mark. This
                // block runs when 1.84 is above the stored VersionLogiciel, for example a stored
                // 1.80.
                ModVariable.Log_Write("New Version xml...");
                // Chargement des themes
                if (File.Exists(Path.Combine(ModVariable.AppPath, "Theme.xml")))
                {
                    // Only files that already exist are replaced, as the missing ones were copied
                    // by the earlier checks. Each file is deleted, DoEvents lets the form handle
                    // pending messages, and then the fresh copy is written with overwrite on.
                    File.Delete(Path.Combine(ModVariable.AppPath, "Theme.xml"));
                    Application.DoEvents();
                    My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Theme.xml"), Path.Combine(ModVariable.AppPath, "Theme.xml"), true);
                }

                // Création des langages
                if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Francais.xml")))
                {
                    File.Delete(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Francais.xml"));
                    Application.DoEvents();
                    // French is rebuilt by ModLang.Save, while the other languages below are
                    // copied from Other.
                    ModLang.Save("Francais");
                }

                if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "English.xml")))
                {
                    File.Delete(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "English.xml"));
                    Application.DoEvents();
                    My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "English.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "English.xml"), true);
                }

                if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Portugues.xml")))
                {
                    File.Delete(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Portugues.xml"));
                    Application.DoEvents();
                    My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Portugues.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Portugues.xml"), true);
                }

                if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Deutsch.xml")))
                {
                    File.Delete(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Deutsch.xml"));
                    Application.DoEvents();
                    My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Deutsch.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Deutsch.xml"), true);
                }

                if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Español.xml")))
                {
                    File.Delete(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Español.xml"));
                    Application.DoEvents();
                    My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Español.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Español.xml"), true);
                }

                if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Italiano.xml")))
                {
                    File.Delete(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Italiano.xml"));
                    Application.DoEvents();
                    My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Italiano.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Italiano.xml"), true);
                }

                if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Nederlands.xml")))
                {
                    File.Delete(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Nederlands.xml"));
                    Application.DoEvents();
                    My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Nederlands.xml"), Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "Nederlands.xml"), true);
                }
            }

            if (Convert.ToDecimal("Version 1.84".Replace("Version", string.Empty).Replace(".", string.Empty).Replace(",", string.Empty).Trim(), CultureInfo.CurrentCulture) / 100 < ModParam.Params.VersionLogiciel && ModNetwork.Networks.ActiveNetWork)
            {
                // This runs when the stored version is above this build, for example stored 1.90
                // against 1.84, and network mode is on. The splash is closed, a type 8 dialog
                // shows the message, and startup then carries on; nothing here stops it.
                ModVariable.Log_Write("No good Version Network...");
                My.MyProject.Forms.FrmSplashScreen.Fermeture();
                My.MyProject.Forms.FrmDialog.Texte = "Pointeuse " + ModLang.Lang.NetworkNoGoodVersion;
                My.MyProject.Forms.FrmDialog.Type = 8;
                My.MyProject.Forms.FrmDialog.ShowDialog();
                My.MyProject.Forms.FrmDialog.Dispose();
            }

            // Chargement des themes après la copie du fichier
            ModTheme.Load(ModVariable.AppPath);
            // Themes are matched to Params.Theme by name with a binary, case-sensitive compare;
            // only the first match is applied before the break. With no match, the colour fields
            // and controls keep their earlier values.
            int loopTo2 = ModTheme.Themes.Count - 1;
            for (int i = 0; i <= loopTo2; i++)
            {
                if (Operators.CompareString(ModParam.Params.Theme, ModTheme.Themes[i].Name, false) == 0)
                {
                    // Theme colours are stored as ARGB integers and turned into Color values in
                    // the shared ModVariable fields.
                    ModVariable.ColorMenu = Color.FromArgb(ModTheme.Themes[i].ColorMenuBack);
                    ModVariable.ColorMenuText = Color.FromArgb(ModTheme.Themes[i].ColorMenuText);
                    ModVariable.ColorMenuSelect = Color.FromArgb(ModTheme.Themes[i].ColorMenuSelect);
                    ModVariable.ColorMenuSelectText = Color.FromArgb(ModTheme.Themes[i].ColorMenuSelectText);
                    ModVariable.ColorEnteteBack = Color.FromArgb(ModTheme.Themes[i].ColorEnteteBack);
                    ModVariable.ColorEnteteSep = Color.FromArgb(ModTheme.Themes[i].ColorEnteteSep);
                    ModVariable.ColorEnteteText = Color.FromArgb(ModTheme.Themes[i].ColorEnteteText);
                    ModVariable.ColorMainBack = Color.FromArgb(ModTheme.Themes[i].ColorMainBack);
                    ModVariable.ColorButtonBack = Color.FromArgb(ModTheme.Themes[i].ColorButtonBack);
                    ModVariable.ColorPointageNoWork = Color.FromArgb(ModTheme.Themes[i].ColorButton);
                    ModVariable.ColorPointageWork = Color.FromArgb(ModTheme.Themes[i].ColorButton1);
                    ModVariable.ColorPointagePause = Color.FromArgb(ModTheme.Themes[i].ColorButton2);
                    ModVariable.ColorPointageErreur = Color.FromArgb(ModTheme.Themes[i].ColorButton3);
                    ModVariable.ColorParamBack = Color.FromArgb(ModTheme.Themes[i].ColorParm);
                    ModVariable.ColorParamBackText = Color.FromArgb(ModTheme.Themes[i].ColorParmText);
                    ModVariable.ColorParamBackSub = Color.FromArgb(ModTheme.Themes[i].ColorParmSub);
                    ModVariable.ColorParamBackTextSub = Color.FromArgb(ModTheme.Themes[i].ColorParmSubText);
                    ModVariable.ColorButSelect = Color.FromArgb(ModTheme.Themes[i].ColorSelect);
                    if (ModTheme.Themes[i].PictureOn is object)
                    {
                        // A null theme picture clears the matching ModVariable picture, so an
                        // image left from an earlier value does not carry over.
                        ModVariable.PictureOn = ModVariable.ByteArrayToImage(ModTheme.Themes[i].PictureOn);
                    }
                    else
                    {
                        ModVariable.PictureOn = null;
                    }

                    if (ModTheme.Themes[i].PictureOff is object)
                    {
                        ModVariable.PictureOff = ModVariable.ByteArrayToImage(ModTheme.Themes[i].PictureOff);
                    }
                    else
                    {
                        ModVariable.PictureOff = null;
                    }

                    if (ModTheme.Themes[i].PictureCheck is object)
                    {
                        ModVariable.PictureCheck = ModVariable.ByteArrayToImage(ModTheme.Themes[i].PictureCheck);
                    }
                    else
                    {
                        ModVariable.PictureCheck = null;
                    }

                    if (ModTheme.Themes[i].PictureUnCheck is object)
                    {
                        ModVariable.PictureUnCheck = ModVariable.ByteArrayToImage(ModTheme.Themes[i].PictureUnCheck);
                    }
                    else
                    {
                        ModVariable.PictureUnCheck = null;
                    }

                    if (ModTheme.Themes[i].PictureDay is object)
                    {
                        ModVariable.PictureDay = ModVariable.ByteArrayToImage(ModTheme.Themes[i].PictureDay);
                    }
                    else
                    {
                        ModVariable.PictureDay = null;
                    }

                    if (ModTheme.Themes[i].PictureNight is object)
                    {
                        ModVariable.PictureNight = ModVariable.ByteArrayToImage(ModTheme.Themes[i].PictureNight);
                    }
                    else
                    {
                        ModVariable.PictureNight = null;
                    }

                    // The fields are applied to this form's headers, labels and panels only after
                    // they are all set; the weather and LAN-check controls get fixed colours
                    // instead of theme ones.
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
                    LanConnection_Check.BackColor = Color.WhiteSmoke;
                    TableLayoutPanel_Info.BackColor = ModVariable.ColorEnteteBack;
                    PictureBox_Logo.BackColor = ModVariable.ColorEnteteBack;
                    Panel_Personnel.BackColor = ModVariable.ColorMainBack;
                    TableLayoutPanel_Main.BackColor = ModVariable.ColorMainBack;
                    TextBox_Barcode.BackColor = ModVariable.ColorMainBack;
                    // Fore and back colour are both ColorMainBack, so text in the barcode box does
                    // not show against its background.
                    TextBox_Barcode.ForeColor = ModVariable.ColorMainBack;
                    PictureBox_SendWeb.BackColor = ModVariable.ColorEnteteBack;
                    BProgBar_Web.BackColor = ModVariable.ColorEnteteBack;
                    break;
                }
            }

            // Chargement du langage
            ModLang.Load(ModParam.Params.Langage);
            // The language is loaded after the parameters, so Params.Langage is known; the title,
            // window text and footer then come from ModLang.Lang.
            ModVariable.TextSizeLabel(Label_Main_Titre, 22f, ModLang.Lang.TitreSoftware, 8f);
            Text = ModLang.Lang.TitreSoftware;
            Label_Bas.Text = ModLang.Lang.Texte_Bas;
            // The clock label uses the pattern "HH:mm:ss - dd MMMM yyyy", with the month name
            // taken from the current culture.
            ModVariable.TextSizeLabel(Label_Time, 22f, Strings.Format(DateAndTime.Now, "HH:mm:ss - dd MMMM yyyy"), 8f);

            // Création s'il n'existe pas de la base de données
            if (File.Exists(ModVariable.DataDB) == false)
            {
                // The missing-file test uses DataDB, which network mode points at Base.db3 in the
                // network folder. The splash is closed first because dialogs follow on every
                // branch.
                My.MyProject.Forms.FrmSplashScreen.Fermeture();
                if (ModParam.Params.FirtsRun)
                {
                    My.MyProject.Forms.FrmFirtsRun.ShowDialog();
                    My.MyProject.Forms.FrmFirtsRun.Dispose();
                    // After the first-run form closes, the title, footer and window text are set
                    // again from ModLang.Lang, and FirtsRun is cleared in the parameters.
                    ModVariable.TextSizeLabel(Label_Main_Titre, 22f, ModLang.Lang.TitreSoftware, 8f);
                    Label_Bas.Text = ModLang.Lang.Texte_Bas;
                    Text = ModLang.Lang.TitreSoftware;
                    ModParam.Params.FirtsRun = false;
                    // NoRestore starts true and becomes false only when the user accepts the
                    // restore offer; it decides whether the demo-or-empty question comes next.
                    bool NoRestore = true;
                    // The restore offer appears only when a Base.db3 exists in the fixed folder
                    // under My Documents and RecupStore is false. RecupStore is set true after
                    // either answer, so the offer is made once.
                    if (File.Exists(Path.Combine(My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments, "TELBELIX", "Time Clock", "Base.db3")) && ModParam.Params.RecupStore == false)
                    {
                        My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.RecupStore;
                        My.MyProject.Forms.FrmDialog.Type = 5;
                        My.MyProject.Forms.FrmDialog.ShowDialog();
                        if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                        {
                            My.MyProject.Forms.FrmDialog.Dispose();
                            NoRestore = false;
                            try
                            {
                                // The database, Photos and PDF are copied with overwrite on; if
                                // one copy throws, the copies after it are skipped and the error
                                // is shown and logged.
                                My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments, "TELBELIX", "Time Clock", "Base.db3"), Path.Combine(ModVariable.AppPath, "Base.db3"), true);
                                My.MyProject.Computer.FileSystem.CopyDirectory(Path.Combine(My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments, "TELBELIX", "Time Clock", "Photos"), Path.Combine(ModVariable.AppPath, "Photos"), true);
                                My.MyProject.Computer.FileSystem.CopyDirectory(Path.Combine(My.MyProject.Computer.FileSystem.SpecialDirectories.MyDocuments, "TELBELIX", "Time Clock", "PDF"), Path.Combine(ModVariable.AppPath, "PDF"), true);
                                Application.DoEvents();
                            }
                            catch (System.Exception ex)
                            {
                                // SetProjectError and ClearProjectError record and then clear the
                                // exception in the Visual Basic error state around the warning
                                // dialog and log entry.
                                ProjectData.SetProjectError(ex);
                                My.MyProject.Forms.FrmDialog.Type = 2;
                                My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.WarningRestore + "\r\n" + ModLang.Lang.Contact_Tech;
                                My.MyProject.Forms.FrmDialog.ShowDialog();
                                My.MyProject.Forms.FrmDialog.Dispose();
                                ModVariable.Log_Write("Erreur Restore Demo Data : " + ex.Message);
                                ProjectData.ClearProjectError();
                            }

                            // These table and column additions run after an accepted restore
                            // whether or not the copy succeeded, bringing the restored file up to
                            // the current tables and columns.
                            ModSQLite.MakeTable("Network", "IDComputer Text,  Etat BIT");
                            ModSQLite.AddChampTable("Personnels", "Service TEXT");
                            ModSQLite.AddChampTable("Personnels", "Barcode TEXT");
                            ModSQLite.AddChampTable("Personnels", "Email TEXT");
                            ModSQLite.AddChampTable("Personnels", "DateRapport DATETIME");
                            ModSQLite.AddChampTable("Pointages", "Web DATETIME");
                            ModSQLite.AddChampTable("Personnels", "Web DATETIME");
                        }
                        else
                        {
                            My.MyProject.Forms.FrmDialog.Dispose();
                            // Refusing the restore leaves NoRestore true, so the demo question
                            // follows.
                            NoRestore = true;
                        }

                        ModParam.Params.RecupStore = true;
                    }

                    if (NoRestore)
                    {
                        // OK copies the shipped demo Base.db3 from Other into AppPath; any other
                        // answer builds an empty database with ModSQLite.MakeDb.
                        My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.DemoBD;
                        My.MyProject.Forms.FrmDialog.Type = 5;
                        My.MyProject.Forms.FrmDialog.ShowDialog();
                        if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                        {
                            My.MyProject.Computer.FileSystem.CopyFile(Path.Combine(Path.Combine(Application.StartupPath, "Other"), "Base.db3"), Path.Combine(ModVariable.AppPath, "Base.db3"), true);
                        }
                        else
                        {
                            ModSQLite.MakeDb();
                        }

                        My.MyProject.Forms.FrmDialog.Dispose();
                    }
                }
                else
                {
                    // This is not a first run but the database is missing. OK opens the backup
                    // picker with "Base.db3" as its starting name. A chosen backup is restored
                    // from the LocalSave folder under AppPath and then given the current tables
                    // and columns; otherwise an empty database is made.
                    My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.Erreur_DataBase + "\r\n" + ModLang.Lang.DataBaseRescu;
                    My.MyProject.Forms.FrmDialog.Type = 0;
                    My.MyProject.Forms.FrmDialog.ShowDialog();
                    if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                    {
                        My.MyProject.Forms.FrmDialog.Dispose();
                        My.MyProject.Forms.FrmRecupSauvegarde.NameFile = "Base.db3";
                        My.MyProject.Forms.FrmRecupSauvegarde.ShowDialog();
                        if (My.MyProject.Forms.FrmRecupSauvegarde.DialogResult == DialogResult.OK)
                        {
                            ModVariable.RestorLocal(Path.Combine(Path.Combine(ModVariable.AppPath, "LocalSave"), My.MyProject.Forms.FrmRecupSauvegarde.NameFile), ModVariable.AppPath);
                            ModSQLite.MakeTable("Network", "IDComputer Text,  Etat BIT");
                            ModSQLite.AddChampTable("Personnels", "Service TEXT");
                            ModSQLite.AddChampTable("Personnels", "Barcode TEXT");
                            ModSQLite.AddChampTable("Personnels", "Email TEXT");
                            ModSQLite.AddChampTable("Personnels", "DateRapport DATETIME");
                            ModSQLite.AddChampTable("Pointages", "Web DATETIME");
                            ModSQLite.AddChampTable("Personnels", "Web DATETIME");
                        }
                        else
                        {
                            ModSQLite.MakeDb();
                        }

                        My.MyProject.Forms.FrmRecupSauvegarde.Dispose();
                    }
                    else
                    {
                        // Declining the rescue also ends in an empty database.
                        My.MyProject.Forms.FrmDialog.Dispose();
                        ModSQLite.MakeDb();
                    }
                }
            }

            // Creation et modification des champs de la base de donnée
            if (Convert.ToDecimal("Version 1.84".Replace("Version", string.Empty).Replace(".", string.Empty).Replace(",", string.Empty).Trim(), CultureInfo.CurrentCulture) / 100 > ModParam.Params.VersionLogiciel)
            {
                // This is the same version test as the file refresh above. VersionLogiciel still
                // holds the old stored value here because it is raised only after this block.
                ModVariable.Log_Write("New Version DB...");
                ModSQLite.MakeTable("Network", "IDComputer Text,  Etat BIT");
                ModSQLite.AddChampTable("Personnels", "Service TEXT");
                ModSQLite.AddChampTable("Personnels", "Barcode TEXT");
                ModSQLite.AddChampTable("Personnels", "Email TEXT");
                ModSQLite.AddChampTable("Personnels", "DateRapport DATETIME");
                ModSQLite.AddChampTable("Pointages", "Web DATETIME");
                ModSQLite.AddChampTable("Personnels", "Web DATETIME");
                // Older steps depend on the stored version. Below 1.71, with web data on, the Web
                // columns of Pointages and Personnels are reset only if ModPostVersion.DelDataWeb
                // returns true.
                if (ModParam.Params.ActiveWebData && Convert.ToDouble(ModParam.Params.VersionLogiciel) < 1.71d)
                {
                    if (ModPostVersion.DelDataWeb())
                    {
                        ModVariable.Log_Write("Delete Data Web New Version...");
                        ModSQLite.UpdateRecordWhere("Pointages", "Web", string.Empty, "*");
                        ModSQLite.UpdateRecordWhere("Personnels", "Web", string.Empty, "*");
                    }
                }

                // Below 1.75, doc.rtf and one language file are deleted from Langage if present. A
                // stored 1.72 skips the Web reset but runs this step; a stored 1.70 runs both, the
                // first only when web data is active.
                if (Convert.ToDouble(ModParam.Params.VersionLogiciel) < 1.75d)
                {
                    if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "doc.rtf")))
                    {
                        My.MyProject.Computer.FileSystem.DeleteFile(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "doc.rtf"));
                    }

                    if (File.Exists(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "中国简约.xml")))
                    {
                        My.MyProject.Computer.FileSystem.DeleteFile(Path.Combine(Path.Combine(ModVariable.AppPath, "Langage"), "中国简约.xml"));
                    }
                }
            }

            // Version des paramétres du logiciel
            ModParam.Params.VersionLogiciel = Convert.ToDecimal("Version 1.84".Replace("Version", string.Empty).Replace(".", string.Empty).Replace(",", string.Empty).Trim(), CultureInfo.CurrentCulture) / 100;
            // VersionLogiciel was just set to 1.84 by the same formula, so the upgrade tests above
            // see the build as current once these parameters are loaded again. The battery timer
            // follows ActiveBatteryLevel, and Timer_First is started.
            Timer_Baterry.Enabled = ModParam.Params.ActiveBatteryLevel;
            Timer_First.Enabled = true;
            // RunWorkerAsync throws InvalidOperationException if the worker is already running, so
            // the licence check starts only when IsBusy is false.
            if (BackgroundWorker_CheckLicence.IsBusy == false)
            {
                BackgroundWorker_CheckLicence.RunWorkerAsync();
            }

            // DoEvents lets the form handle any pending messages before the tick handler returns.
            Application.DoEvents();
        }
    }
}
