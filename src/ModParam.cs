/*
 * Keeps one shared settings object, DefPointage, in the static field Params, and moves it to and
 * from a file named Params.xml in a given folder with XmlSerializer. Load replaces Params with the
 * file's contents. On any failure it logs the error and closes the splash form. It then writes the
 * current values back with no prompt, or asks the user, offers a restore from a local backup and
 * calls itself again on the application folder. Save writes Params out and only logs its own
 * errors. DefPointage's constructor supplies each default, both for a fresh install and for
 * elements missing from an older file.
 */
using BelbeFen.My;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.IO;
using System.Security;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Serialization;

namespace BelbeFen
{
    /// <summary>
    /// StandardModule is the Visual Basic module marker, so VB callers can use Load, Save and
    /// Params without naming the class.
    /// </summary>
    [StandardModule]
    public sealed class ModParam
    {
        /// <summary>
        /// This field is created when ModParam's static members are first touched, so the defaults
        /// that read ModVariable.AppPath or the clock use their values at that moment. Load assigns
        /// a new object here instead of updating the old one, so any code holding the previous
        /// reference keeps seeing the old settings.
        /// </summary>
        public static ModParam.DefPointage Params = new ModParam.DefPointage();
        /// <summary>
        /// Rep is the folder that holds Params.xml. Only the normal read uses Rep; every fallback
        /// in the catch saves or reloads in ModVariable.AppPath instead.
        /// </summary>
        public static void Load(string Rep)
        {
            try
            {
                // A new serializer is built on every call. It can only map DefPointage's public
                // read/write properties, which is why every setting is a get/set pair.
                System.Xml.Serialization.XmlSerializer xmlSerializer = new System.Xml.Serialization.XmlSerializer(typeof(ModParam.DefPointage));
                // A missing file or folder throws here, before any XML is read, so that case also
                // ends in the catch block below.
                using (StreamReader streamReader = new StreamReader(Path.Combine(Rep, "Params.xml")))
                {
                    using (XmlTextReader xmlTextReader = new XmlTextReader(streamReader))
                    {
                        // With no resolver, the reader does not fetch external entities or DTDs
                        // that the file points to.
                        xmlTextReader.XmlResolver = null;
                        // XmlSerializer first runs DefPointage's parameterless constructor and
                        // then overwrites only the elements found in the file. An older file that
                        // lacks a newer property therefore loads with that property's constructor
                        // default. If the XML is malformed, Deserialize throws before this
                        // assignment, and Params keeps the object it held before the call.
                        Params = (ModParam.DefPointage)xmlSerializer.Deserialize(xmlTextReader);
                    }
                }
            }
            catch (Exception ex)
            {
                // SetProjectError and ClearProjectError keep the Visual Basic Err object in step
                // with this catch; they don't change what the handler does.
                ProjectData.SetProjectError(ex);
                // GetCurrentMethod().Name resolves to "Load" here, so the log line reads "Load : "
                // followed by the exception text.
                ModVariable.Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                // The splash form is closed on every failure path, including the silent first-run
                // save, so it is gone before any dialog below can appear.
                My.MyProject.Forms.FrmSplashScreen.Fermeture();
                // This tests the settings held before this call. On the very first Load, Params
                // still has constructor defaults with FirtsRun true, so a missing file is silently
                // replaced by defaults; a file that exists but can't be read asks first, as does
                // any failure once a set with FirtsRun false was loaded.
                if (!Params.FirtsRun || File.Exists(Path.Combine(Rep, "Params.xml")))
                {
                    // This second log entry is written only on the prompting path; the silent
                    // first-run path logs just the line above.
                    ModVariable.Log_Write("Erreur: Chargement XML : " + "\r\n" + ex.Message);
                    // The message joins two localized strings, the settings error and the
                    // backup-rescue text, on separate lines.
                    My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.Erreur_Parms + "\r\n" + ModLang.Lang.DataBaseRescu;
                    // Type is set to 0 before the dialog is shown. Its effect depends on
                    // FrmDialog's own code.
                    My.MyProject.Forms.FrmDialog.Type = 0;
                    // ShowDialog blocks until the user closes the form. The test below then reads
                    // the form's DialogResult property rather than the value ShowDialog returns.
                    My.MyProject.Forms.FrmDialog.ShowDialog();
                    if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                    {
                        // The restore form receives the file name to look for and may change it.
                        // The RestorLocal call below uses the name the form returns.
                        My.MyProject.Forms.FrmRecupSauvegarde.NameFile = "Params.xml";
                        // Only an OK answer from this restore form leads to a restore. Any other
                        // result falls through to the plain Save in the else branch.
                        My.MyProject.Forms.FrmRecupSauvegarde.ShowDialog();
                        if (My.MyProject.Forms.FrmRecupSauvegarde.DialogResult == DialogResult.OK)
                        {
                            // The backup is read from AppPath\SauveLocal\<chosen name> and
                            // restored into AppPath, the same folder the recursive Load reads
                            // next.
                            ModVariable.RestorLocal(Path.Combine(ModVariable.AppPath, "SauveLocal", My.MyProject.Forms.FrmRecupSauvegarde.NameFile), ModVariable.AppPath);
                            // DoEvents lets pending window messages run, such as repainting after
                            // the restore form closes, before the file is read again.
                            Application.DoEvents();
                            // This recursive call reads from AppPath, not from the original Rep.
                            // If the restored file still fails, the same catch runs again and asks
                            // the user again. Each retry adds one more nested Load until a read
                            // succeeds or the user refuses.
                            Load(ModVariable.AppPath);
                        }
                        else
                        {
                            // Declining the restore writes the current Params over the unreadable
                            // file. Params has not changed since the failed read, so it holds the
                            // previous settings or the constructor defaults.
                            Save(ModVariable.AppPath);
                        }
                        // Dispose tears down the default instance. The My.Forms property creates a
                        // fresh form the next time it is used.
                        My.MyProject.Forms.FrmRecupSauvegarde.Dispose();
                    }
                    else
                    {
                        // This has the same effect as the declined-restore branch: the settings
                        // held in memory are saved in AppPath.
                        Save(ModVariable.AppPath);
                    }
                    // Every branch inside the prompting path ends here, so FrmDialog is disposed
                    // on every path that showed it.
                    My.MyProject.Forms.FrmDialog.Dispose();
                }
                else
                {
                    // With FirtsRun true and no file yet, the current values, normally the
                    // constructor defaults, are written with no prompt.
                    Save(ModVariable.AppPath);
                }
                // Clearing the project error at the end means a failed Load never throws to its
                // caller. The caller always goes on with whatever Params now holds.
                ProjectData.ClearProjectError();
            }
        }
        /// <summary>
        /// Save writes the whole current Params object; there is no partial or merged save. The
        /// folder must already exist, because StreamWriter creates the file but not its directory.
        /// </summary>
        public static void Save(string Rep)
        {
            try
            {
                System.Xml.Serialization.XmlSerializer xmlSerializer = new System.Xml.Serialization.XmlSerializer(typeof(ModParam.DefPointage));
                // StreamWriter replaces any existing Params.xml. If serialization fails partway,
                // the file can be left truncated, and the next Load then takes its catch path.
                using (StreamWriter streamWriter = new StreamWriter(Path.Combine(Rep, "Params.xml")))
                {
                    // The serializer writes every public property of Params. A null string or a
                    // null ListDelWeb produces no element, so on the next Load those properties
                    // take their constructor values instead.
                    xmlSerializer.Serialize(streamWriter, Params);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // Errors are logged and swallowed, so callers cannot tell whether the write
                // succeeded. The log line carries the method name "Save".
                ModVariable.Log_Write("Erreur: Sauvegarde XML : " + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                ProjectData.ClearProjectError();
            }
        }
        /// <summary>
        /// DefPointage is a plain property bag with no logic or validation. Any int or string is
        /// accepted as set, and any checking of ranges or formats has to happen where the values
        /// are used.
        /// </summary>
        public class DefPointage
        {
            /// <summary>
            /// Besides setting up a first-run install, these assignments are what a file missing an
            /// element falls back to, because the serializer calls this constructor before reading.
            /// </summary>
            public DefPointage()
            {
                this.ActiveAbsence = false;
                this.ActiveRTT = false;
                this.ActiveRecup = false;
                this.ActiveRapportForUser = false;
                this.ActiveRapportForUserDays = 1;
                this.ActiveBatteryLevel = true;
                this.ActiveCheckLan = true;
                this.ActiveMeteo = true;
                this.ActiveMeteoDetail = true;
                this.ActiveComment = 0;
                this.ActiveConge = false;
                this.ActiveCSV = false;
                this.ActiveHeure = 0;
                this.ActiveMaladie = false;
                this.ActiveBarcode = false;
                this.ActivePassword = false;
                this.ActivePause = true;
                this.ActiveRepas = true;
                this.ActiveWebcam = true;
                this.ActiveAutorun = false;
                this.ActiveWebData = false;
                this.DelayWebData = 5;
                this.ActiveDeductionBreaks = false;
                this.ActiveDeductionMeal = false;
                this.AdressePostale = "";
                this.Autre_Email = "";
                this.Camera_DeviceID = 0;
                this.Camera_VideoResolutionID = 0;
                this.Capture_Image_Mirror = true;
                this.Capture_Image_Webcam = false;
                this.Centralisation = false;
                this.CentralisationName = "";
                this.CommentAutoAfter = 30;
                this.CommentAutoBefore = 30;
                this.Company = "";
                this.CPVille = "";
                // ToInteger converts the text "30" to the integer 30, the same default as the two
                // CommentAuto values.
                this.Duree_Repas = (Conversions.ToInteger("30"));
                this.Email = "";
                // FirtsRun starts as true. Load's catch reads it to choose between the silent save
                // and the prompt, and nothing in this type ever clears it.
                this.FirtsRun = true;
                this.H24 = true;
                // The default start is ModVariable.DateOrigine plus 9 hours. If that origin is
                // midnight of some day, the result is 09:00 on that day, so only the time part
                // carries meaning.
                this.HeureStart = ModVariable.DateOrigine.AddHours(9.0);
                this.Langage = "English";
                // One day is subtracted from the current time at construction. A fresh or older
                // settings file therefore records its last update as the day before it was
                // created.
                this.LastUpdate = DateAndTime.Now.AddDays(-1.0);
                this.MenuDistance = 180;
                // The master password default is stored in the form ModCrypto.Encrypt returns, not
                // as typed. Any comparison has to go through that same routine with the same
                // second argument.
                this.Password_Master = ModCrypto.Encrypt("1234", "CRYPTO_KEY_PLACEHOLDER");
                this.Pays = "France";
                this.PrefMenuMini = false;
                this.Qwerty = false;
                this.RegAdresse = "";
                this.RegContact = "";
                this.RegCPVille = "";
                this.RegEmail = "";
                this.RegEntreprise = "";
                // The PDF folder comes from AppPath when the object is built. Later changes to
                // AppPath don't move it unless this property is set again.
                this.Repertoire_PDF = Path.Combine(ModVariable.AppPath, "PDF");
                this.Theme = "Windows 10";
                this.VersionLogiciel = 0M;
                this.WaitTime = 0;
                this.ActiveService = false;
                this.Viewcalendar = 0;
                this.ActiveKeyboardAuto = false;
                this.ActiveBackupWeb = false;
                this.DelaisBackupWeb = 1;
                // Like LastUpdate, BackupWeb starts one day in the past. A first check on the same
                // day then sees the previous backup as already a day old.
                this.BackupWeb = DateAndTime.Now.AddDays(-1.0);
                this.ActiveRapportGlobal = false;
                // MinValue means no report date has been recorded yet.
                this.DateRapportGlobal = DateTime.MinValue;
                this.TypeRapportGlobal = 0;
                this.RapportGlobalDelay = 0;
                // The weekly setting is a string of seven True/False entries separated by
                // semicolons, all False by default. Readers must split the text on ';' and parse
                // each part.
                this.RapportGlobalWeekly = "False;False;False;False;False;False;False";
                this.ActiveRapportUser = false;
                this.ListRapportUser = "";
                this.DateRapportUser = DateTime.MinValue;
                this.TypeRapportUser = 0;
                this.RapportUserDelay = 0;
                // This uses the same seven-entry layout as RapportGlobalWeekly, kept in a separate
                // string for the per-user report.
                this.RapportUserWeekly = "False;False;False;False;False;False;False";
                // ListDelWeb is not assigned in the constructor and stays null unless the file
                // provides it. Code that reads the list must handle null.
                this.RecupStore = false;
            }

            private bool _ActiveAbsence;
            public bool ActiveAbsence
            {
                get
                {
                    return _ActiveAbsence;
                }
                set
                {
                    _ActiveAbsence = value;
                }
            }

            private bool _ActiveRTT;
            public bool ActiveRTT
            {
                get
                {
                    return _ActiveRTT;
                }
                set
                {
                    _ActiveRTT = value;
                }
            }

            private bool _ActiveRecup;
            public bool ActiveRecup
            {
                get
                {
                    return _ActiveRecup;
                }
                set
                {
                    _ActiveRecup = value;
                }
            }

            private bool _ActiveRapportForUser;
            public bool ActiveRapportForUser
            {
                get
                {
                    return _ActiveRapportForUser;
                }
                set
                {
                    _ActiveRapportForUser = value;
                }
            }

            private int _ActiveRapportForUserDays;
            public int ActiveRapportForUserDays
            {
                get
                {
                    return _ActiveRapportForUserDays;
                }
                set
                {
                    _ActiveRapportForUserDays = value;
                }
            }

            private bool _ActiveBatteryLevel;
            public bool ActiveBatteryLevel
            {
                get
                {
                    return _ActiveBatteryLevel;
                }
                set
                {
                    _ActiveBatteryLevel = value;
                }
            }

            private bool _ActiveCheckLan;
            public bool ActiveCheckLan
            {
                get
                {
                    return _ActiveCheckLan;
                }
                set
                {
                    _ActiveCheckLan = value;
                }
            }

            private bool _ActiveMeteo;
            public bool ActiveMeteo
            {
                get
                {
                    return _ActiveMeteo;
                }
                set
                {
                    _ActiveMeteo = value;
                }
            }

            private bool _ActiveMeteoDetail;
            public bool ActiveMeteoDetail
            {
                get
                {
                    return _ActiveMeteoDetail;
                }
                set
                {
                    _ActiveMeteoDetail = value;
                }
            }

            private int _ActiveComment;
            /// <summary>
            /// This is an int, unlike most Active* members, which are bool. The constructor default
            /// is 0.
            /// </summary>
            public int ActiveComment
            {
                get
                {
                    return _ActiveComment;
                }
                set
                {
                    _ActiveComment = value;
                }
            }

            private bool _ActiveConge;
            public bool ActiveConge
            {
                get
                {
                    return _ActiveConge;
                }
                set
                {
                    _ActiveConge = value;
                }
            }

            private bool _ActiveCSV;
            public bool ActiveCSV
            {
                get
                {
                    return _ActiveCSV;
                }
                set
                {
                    _ActiveCSV = value;
                }
            }

            private int _ActiveHeure;
            /// <summary>
            /// ActiveHeure is also an int rather than a bool flag, with a default of 0.
            /// </summary>
            public int ActiveHeure
            {
                get
                {
                    return _ActiveHeure;
                }
                set
                {
                    _ActiveHeure = value;
                }
            }

            private bool _ActiveMaladie;
            public bool ActiveMaladie
            {
                get
                {
                    return _ActiveMaladie;
                }
                set
                {
                    _ActiveMaladie = value;
                }
            }

            private bool _ActiveBarcode;
            public bool ActiveBarcode
            {
                get
                {
                    return _ActiveBarcode;
                }
                set
                {
                    _ActiveBarcode = value;
                }
            }

            private bool _ActivePassword;
            public bool ActivePassword
            {
                get
                {
                    return _ActivePassword;
                }
                set
                {
                    _ActivePassword = value;
                }
            }

            private bool _ActivePause;
            public bool ActivePause
            {
                get
                {
                    return _ActivePause;
                }
                set
                {
                    _ActivePause = value;
                }
            }

            private bool _ActiveRepas;
            public bool ActiveRepas
            {
                get
                {
                    return _ActiveRepas;
                }
                set
                {
                    _ActiveRepas = value;
                }
            }

            private bool _ActiveWebcam;
            public bool ActiveWebcam
            {
                get
                {
                    return _ActiveWebcam;
                }
                set
                {
                    _ActiveWebcam = value;
                }
            }

            private bool _ActiveAutorun;
            public bool ActiveAutorun
            {
                get
                {
                    return _ActiveAutorun;
                }
                set
                {
                    _ActiveAutorun = value;
                }
            }

            private bool _ActiveWebData;
            public bool ActiveWebData
            {
                get
                {
                    return _ActiveWebData;
                }
                set
                {
                    _ActiveWebData = value;
                }
            }

            private int _DelayWebData;
            /// <summary>
            /// The default value is 5. The unit is set by whatever code reads it, not here.
            /// </summary>
            public int DelayWebData
            {
                get
                {
                    return _DelayWebData;
                }
                set
                {
                    _DelayWebData = value;
                }
            }

            private bool _ActiveDeductionBreaks;
            public bool ActiveDeductionBreaks
            {
                get
                {
                    return _ActiveDeductionBreaks;
                }
                set
                {
                    _ActiveDeductionBreaks = value;
                }
            }

            private bool _ActiveDeductionMeal;
            public bool ActiveDeductionMeal
            {
                get
                {
                    return _ActiveDeductionMeal;
                }
                set
                {
                    _ActiveDeductionMeal = value;
                }
            }

            private string _AdressePostale;
            public string AdressePostale
            {
                get
                {
                    return _AdressePostale;
                }
                set
                {
                    _AdressePostale = value;
                }
            }

            private string _Autre_Email;
            public string Autre_Email
            {
                get
                {
                    return _Autre_Email;
                }
                set
                {
                    _Autre_Email = value;
                }
            }

            private int _Camera_DeviceID;
            public int Camera_DeviceID
            {
                get
                {
                    return _Camera_DeviceID;
                }
                set
                {
                    _Camera_DeviceID = value;
                }
            }

            private int _Camera_VideoResolutionID;
            public int Camera_VideoResolutionID
            {
                get
                {
                    return _Camera_VideoResolutionID;
                }
                set
                {
                    _Camera_VideoResolutionID = value;
                }
            }

            private bool _Capture_Image_Mirror;
            public bool Capture_Image_Mirror
            {
                get
                {
                    return _Capture_Image_Mirror;
                }
                set
                {
                    _Capture_Image_Mirror = value;
                }
            }

            private bool _Capture_Image_Webcam;
            public bool Capture_Image_Webcam
            {
                get
                {
                    return _Capture_Image_Webcam;
                }
                set
                {
                    _Capture_Image_Webcam = value;
                }
            }

            private bool _Centralisation;
            public bool Centralisation
            {
                get
                {
                    return _Centralisation;
                }
                set
                {
                    _Centralisation = value;
                }
            }

            private string _CentralisationName;
            public string CentralisationName
            {
                get
                {
                    return _CentralisationName;
                }
                set
                {
                    _CentralisationName = value;
                }
            }

            private int _CommentAutoAfter;
            public int CommentAutoAfter
            {
                get
                {
                    return _CommentAutoAfter;
                }
                set
                {
                    _CommentAutoAfter = value;
                }
            }

            private int _CommentAutoBefore;
            public int CommentAutoBefore
            {
                get
                {
                    return _CommentAutoBefore;
                }
                set
                {
                    _CommentAutoBefore = value;
                }
            }

            private string _Company;
            public string Company
            {
                get
                {
                    return _Company;
                }
                set
                {
                    _Company = value;
                }
            }

            private string _CPVille;
            public string CPVille
            {
                get
                {
                    return _CPVille;
                }
                set
                {
                    _CPVille = value;
                }
            }

            private int _Duree_Repas;
            public int Duree_Repas
            {
                get
                {
                    return _Duree_Repas;
                }
                set
                {
                    _Duree_Repas = value;
                }
            }

            private string _Email;
            public string Email
            {
                get
                {
                    return _Email;
                }
                set
                {
                    _Email = value;
                }
            }

            private bool _FirtsRun;
            /// <summary>
            /// The XML element name follows this property name, including its spelling. Renaming
            /// the property would stop existing files from supplying the value, and it would fall
            /// back to the constructor default of true.
            /// </summary>
            public bool FirtsRun
            {
                get
                {
                    return _FirtsRun;
                }
                set
                {
                    _FirtsRun = value;
                }
            }

            private bool _H24;
            public bool H24
            {
                get
                {
                    return _H24;
                }
                set
                {
                    _H24 = value;
                }
            }

            private DateTime _HeureStart;
            /// <summary>
            /// The setting is serialized as a full DateTime, so the date part from DateOrigine is
            /// stored along with the hour.
            /// </summary>
            public DateTime HeureStart
            {
                get
                {
                    return _HeureStart;
                }
                set
                {
                    _HeureStart = value;
                }
            }

            private string _Langage;
            public string Langage
            {
                get
                {
                    return _Langage;
                }
                set
                {
                    _Langage = value;
                }
            }

            private DateTime _LastUpdate;
            public DateTime LastUpdate
            {
                get
                {
                    return _LastUpdate;
                }
                set
                {
                    _LastUpdate = value;
                }
            }

            private int _MenuDistance;
            public int MenuDistance
            {
                get
                {
                    return _MenuDistance;
                }
                set
                {
                    _MenuDistance = value;
                }
            }

            private string _Password_Master;
            /// <summary>
            /// The setter accepts any string without checking it. Whatever is assigned is written
            /// to Params.xml exactly as it is.
            /// </summary>
            public string Password_Master
            {
                get
                {
                    return _Password_Master;
                }
                set
                {
                    _Password_Master = value;
                }
            }

            private string _Pays;
            public string Pays
            {
                get
                {
                    return _Pays;
                }
                set
                {
                    _Pays = value;
                }
            }

            private bool _PrefMenuMini;
            public bool PrefMenuMini
            {
                get
                {
                    return _PrefMenuMini;
                }
                set
                {
                    _PrefMenuMini = value;
                }
            }

            private bool _Qwerty;
            public bool Qwerty
            {
                get
                {
                    return _Qwerty;
                }
                set
                {
                    _Qwerty = value;
                }
            }

            private string _RegAdresse;
            public string RegAdresse
            {
                get
                {
                    return _RegAdresse;
                }
                set
                {
                    _RegAdresse = value;
                }
            }

            private string _RegContact;
            public string RegContact
            {
                get
                {
                    return _RegContact;
                }
                set
                {
                    _RegContact = value;
                }
            }

            private string _RegCPVille;
            public string RegCPVille
            {
                get
                {
                    return _RegCPVille;
                }
                set
                {
                    _RegCPVille = value;
                }
            }

            private string _RegEmail;
            public string RegEmail
            {
                get
                {
                    return _RegEmail;
                }
                set
                {
                    _RegEmail = value;
                }
            }

            private string _RegEntreprise;
            public string RegEntreprise
            {
                get
                {
                    return _RegEntreprise;
                }
                set
                {
                    _RegEntreprise = value;
                }
            }

            private string _Repertoire_PDF;
            public string Repertoire_PDF
            {
                get
                {
                    return _Repertoire_PDF;
                }
                set
                {
                    _Repertoire_PDF = value;
                }
            }

            private string _Theme;
            public string Theme
            {
                get
                {
                    return _Theme;
                }
                set
                {
                    _Theme = value;
                }
            }

            private decimal _VersionLogiciel;
            /// <summary>
            /// A decimal defaults to 0 here. A file written before this element existed therefore
            /// loads as version 0.
            /// </summary>
            public decimal VersionLogiciel
            {
                get
                {
                    return _VersionLogiciel;
                }
                set
                {
                    _VersionLogiciel = value;
                }
            }

            private int _WaitTime;
            public int WaitTime
            {
                get
                {
                    return _WaitTime;
                }
                set
                {
                    _WaitTime = value;
                }
            }

            private bool _ActiveService;
            public bool ActiveService
            {
                get
                {
                    return _ActiveService;
                }
                set
                {
                    _ActiveService = value;
                }
            }

            private int _Viewcalendar;
            public int Viewcalendar
            {
                get
                {
                    return _Viewcalendar;
                }
                set
                {
                    _Viewcalendar = value;
                }
            }

            private bool _ActiveKeyboardAuto;
            public bool ActiveKeyboardAuto
            {
                get
                {
                    return _ActiveKeyboardAuto;
                }
                set
                {
                    _ActiveKeyboardAuto = value;
                }
            }

            private bool _ActiveBackupWeb;
            public bool ActiveBackupWeb
            {
                get
                {
                    return _ActiveBackupWeb;
                }
                set
                {
                    _ActiveBackupWeb = value;
                }
            }

            private int _DelaisBackupWeb;
            /// <summary>
            /// The constructor default is 1, the same one-day gap that the BackupWeb default is set
            /// back by.
            /// </summary>
            public int DelaisBackupWeb
            {
                get
                {
                    return _DelaisBackupWeb;
                }
                set
                {
                    _DelaisBackupWeb = value;
                }
            }

            private DateTime _BackupWeb;
            public DateTime BackupWeb
            {
                get
                {
                    return _BackupWeb;
                }
                set
                {
                    _BackupWeb = value;
                }
            }

            private bool _ActiveRapportGlobal;
            public bool ActiveRapportGlobal
            {
                get
                {
                    return _ActiveRapportGlobal;
                }
                set
                {
                    _ActiveRapportGlobal = value;
                }
            }

            private DateTime _DateRapportGlobal;
            /// <summary>
            /// DateTime.MinValue survives a save and load round trip, so an unset date stays
            /// recognisable after a restart.
            /// </summary>
            public DateTime DateRapportGlobal
            {
                get
                {
                    return _DateRapportGlobal;
                }
                set
                {
                    _DateRapportGlobal = value;
                }
            }

            private int _TypeRapportGlobal;
            public int TypeRapportGlobal
            {
                get
                {
                    return _TypeRapportGlobal;
                }
                set
                {
                    _TypeRapportGlobal = value;
                }
            }

            private int _RapportGlobalDelay;
            public int RapportGlobalDelay
            {
                get
                {
                    return _RapportGlobalDelay;
                }
                set
                {
                    _RapportGlobalDelay = value;
                }
            }

            private string _RapportGlobalWeekly;
            public string RapportGlobalWeekly
            {
                get
                {
                    return _RapportGlobalWeekly;
                }
                set
                {
                    _RapportGlobalWeekly = value;
                }
            }

            private bool _ActiveRapportUser;
            public bool ActiveRapportUser
            {
                get
                {
                    return _ActiveRapportUser;
                }
                set
                {
                    _ActiveRapportUser = value;
                }
            }

            private string _ListRapportUser;
            /// <summary>
            /// This is a single free-form string with an empty default. Any list format it holds is
            /// decided by the code that fills it.
            /// </summary>
            public string ListRapportUser
            {
                get
                {
                    return _ListRapportUser;
                }
                set
                {
                    _ListRapportUser = value;
                }
            }

            private DateTime _DateRapportUser;
            public DateTime DateRapportUser
            {
                get
                {
                    return _DateRapportUser;
                }
                set
                {
                    _DateRapportUser = value;
                }
            }

            private int _TypeRapportUser;
            public int TypeRapportUser
            {
                get
                {
                    return _TypeRapportUser;
                }
                set
                {
                    _TypeRapportUser = value;
                }
            }

            private int _RapportUserDelay;
            public int RapportUserDelay
            {
                get
                {
                    return _RapportUserDelay;
                }
                set
                {
                    _RapportUserDelay = value;
                }
            }

            private string _RapportUserWeekly;
            public string RapportUserWeekly
            {
                get
                {
                    return _RapportUserWeekly;
                }
                set
                {
                    _RapportUserWeekly = value;
                }
            }

            private List<int> _ListDelWeb;
            /// <summary>
            /// This is the only collection-typed setting. The serializer replaces the reference on
            /// load, so any other code holding the list loses sight of it once Load assigns a new
            /// Params.
            /// </summary>
            public List<int> ListDelWeb
            {
                get
                {
                    return _ListDelWeb;
                }
                set
                {
                    _ListDelWeb = value;
                }
            }

            private bool _RecupStore;
            /// <summary>
            /// RecupStore defaults to false and, like every property here, is persisted only when
            /// Save is called.
            /// </summary>
            public bool RecupStore
            {
                get
                {
                    return _RecupStore;
                }
                set
                {
                    _RecupStore = value;
                }
            }
        }
    }
}
