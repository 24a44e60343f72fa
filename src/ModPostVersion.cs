/*
 * Registers and checks this program's licence and handles its calls to a web back end. Every POST
 * sends an hourly token from MakeToken and a per-machine ID from GetID. AddLicenceLocal asks the
 * server to register the licence and reads the result back with GetLicence. It then copies the
 * licence type and end date into HKCU registry values and into ModVariable.Licence, DateFinRegist
 * and NotRegist, which GetRegValue can later reload from the registry alone. Other methods upload
 * data, users and referrals, open a payment page, and send e-mail whose attachments go first over
 * FTP to a per-machine folder that DeleteFTPMails removes. Most methods log a failure and turn it
 * into -1, false or an empty string; AddLicenceLocal and DeleteFTPMails let exceptions reach the
 * caller.
 */
using System;
using System.Collections.ObjectModel;
using System.Diagnostics;
using System.IO;
using System.Collections.Specialized;
using System.Net;
using System.Net.NetworkInformation;
using FluentFTP;
using System.Net.Sockets;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using System.Windows.Forms;

namespace BelbeFen
{  
    /// <summary>
    /// Static holder for the encrypted connection settings and the licence and web calls; the
    /// licence methods write shared state in ModVariable and ModParam.Params instead of returning
    /// it.
    /// </summary>
    internal static class ModPostVersion
    {
        /// <summary>
        /// FTP host for e-mail attachments, kept encrypted and passed through ModCrypto.Decrypt at
        /// each use; SendEmail and DeleteFTPMails both connect with it.
        /// </summary>
        public const string Serveur_FTP = "XobYzSkGA+06ghTJLDLabw==";
        /// <summary>
        /// Encrypted base FTP folder; after decryption the machine ID and a slash are appended to
        /// it, so each computer gets its own attachment folder.
        /// </summary>
        public const string Adresse_FTP_Mail = "o35hwCx1KH9Quw9I3EoSxA==";
        public const string Adresse_FTPBackup = "xM+iZJPMMZBODMqyO0Vjg9ZoOL3I//Tc";
        /// <summary>
        /// Encrypted secret that MakeToken decrypts and puts in front of the timestamp before
        /// hashing.
        /// </summary>
        public const string Clef = "CuxUZt+x1LnKcJ+qZu3acQ==";
        public const string Email_support = "contact@vendor.example";
        public const string Email_From = "sender@vendor.example";
        /// <summary>
        /// Encrypted FTP user name, decrypted together with Pass_FTP into a NetworkCredential.
        /// </summary>
        public const string Login_FTP = "z9yBgq9O7F0=";
        public const string Pass_FTP = "0niAlgYfVVZWQ7T2R163Dg==";
        public const string Password_Super_Admin = "lmgYrUbYw0E=";
        public const string Rep_FTP = "zIU2EXTSGmmAn3KtQjAV9MY/uGY7NM6W";
        /// <summary>
        /// Encrypted base web address; AddLicence, GetLicence, UpdateLicence and PayLicence append
        /// an API path to its decrypted value.
        /// </summary>
        public const string ServeurWeb = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTf1mg4vcj/9Nw=";
        /// <summary>
        /// This and the following endpoint constants decrypt to full request URLs that are posted
        /// to as they are, with no path appended.
        /// </summary>
        public const string SendMailPost = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfZSg7TvY3x+WzLBZmW9t9U6sxYxgMFzUF";
        public const string AddParraint = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTf9EIZfFL9JbbbMSJmyt8A6MzAps41GIvV";
        public const string AddDtWeb = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tUD1YxjoES0+Kzvd29/Uzx3";
        public const string AddUserWeb = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tXyz1pM/nRB93nulZxol6Xo";
        public const string DelDtWeb = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tUjBBrJcL9gyKzvd29/Uzx3";
        public const string DelOneWeb = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tUx8reOxDZUxzjDB/LhP3KUBnHTClEfc7Y=";
        public const string AdresseShowWeb = "aY00ssf1RUvMcxORqdpBn0iViAMXeTTfiDNnv7Fh1tXm527FQBa8GiuFtDj86h+G";

        // ************ 16/08/2018 : version + 1 mois a l'enregistrement ***********
        public const int NbMonthFree = 1;

        /// <summary>
        /// Dialog kinds; nothing in this file uses them.
        /// </summary>
        public enum EcDialog
        {
            Question,
            Information,
            Erreur,
            Arret,
            RedemarrerTemp,
            ValiderTemp,
            AnnulerTemp,
            Redemarrer,
            FermerTemp
        }

        /// <summary>
        /// Licence types as stored in the registry "Licence" value and compared with field 9 of the
        /// server reply; the numbers are not in declaration order (Full is 3, DemoEnregistrer is
        /// 10), so renumbering would misread values already stored or sent by the server.
        /// </summary>
        public enum EcLicence
        {
            Demo = 0,
            DemoEnregistrer = 10,
            Mois = 1,
            Annee = 2,
            Testeur = 4,
            Full = 3,
            Close = 5
        }

        /// <summary>
        /// Starting value for the flags argument of InternetGetConnectedState; the call overwrites
        /// the variable and the result is not read afterwards.
        /// </summary>
        private const int InternetConnectionIsConfigured = 0x40;

        /// <summary>
        /// Win32 import used only by CheckForInternetConnection.
        /// </summary>
        [System.Runtime.InteropServices.DllImportAttribute("wininet.dll", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi)]
        private static extern int InternetGetConnectedState(ref int lpdwFlags, int dwReserved);

        /// <summary>
        /// Registers this machine for the product named by Soft and returns the server's reply as
        /// an integer; any reply containing "error" or "refused", any reply that is not a number,
        /// and any network failure all give -1.
        /// </summary>
        public static int AddLicence(string Soft)
        {
            int AddLicenceRet;
            try
            {
                // WebClient is disposed when the block ends, so each call opens a fresh client and
                // keeps no connection state between calls.
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                    {
                    { "Token", MakeToken() },
                    { "Soft", Soft },
                    { "IDComputer", GetID() },
                    { "Version", "Version 1.84" },
                    { "Langue", ModParam.Params.Langage }
                };
                    // UploadValues sends the collection form-encoded and blocks until the reply
                    // arrives; the UI thread waits meanwhile.
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(ServeurWeb) + "/api/add_licence.php", "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    // Lets the message loop process pending window messages after the blocking
                    // request before the reply is logged and parsed.
                    System.Windows.Forms.Application.DoEvents();
                    ModVariable.Log_Write("AddLicence : " + "\r\n" + responsefromserver);
                    if (responsefromserver.Contains("error") == true || responsefromserver.Contains("refused") == true)
                    {
                        AddLicenceRet = -1;
                    }
                    else
                    {
                        
                        // A reply such as "3" becomes 3; text that is not a number makes
                        // Conversions.ToInteger throw, which the catch below turns into -1.
                        AddLicenceRet = Conversions.ToInteger(responsefromserver);
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("AddLicence : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                AddLicenceRet = -1;
            }
           
            return AddLicenceRet;
        }

        /// <summary>
        /// Brings the local licence state for Logiciel up to date. It sets ModVariable.Licence,
        /// ModVariable.DateFinRegist and, when the end date has passed, ModVariable.NotRegist, and
        /// mirrors them into HKCU. It must run before GetRegValue can find anything, because only
        /// this method creates the per-product subkey.
        /// </summary>
        public static void AddLicenceLocal(string Logiciel)
        {
            // On first run the top-level key is created with empty company fields so that later
            // code can read them without a null check.
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey("IXVIRO", false))
            {
                if (key == null)
                {
                    using (RegistryKey rkCompany = Registry.CurrentUser.CreateSubKey("IXVIRO"))
                    {
                        rkCompany.SetValue("Company", "", RegistryValueKind.String);
                        rkCompany.SetValue("Adresse", "", RegistryValueKind.String);
                        rkCompany.SetValue("CPTown", "", RegistryValueKind.String);
                        rkCompany.SetValue("Contact", "", RegistryValueKind.String);
                        rkCompany.SetValue("Email", "", RegistryValueKind.String);
                    }
                }
            }
            // The server call always happens before the product subkey is checked, so a first run
            // and a later run both register with the server.
            ModVariable.Licence = ModPostVersion.AddLicence(Logiciel);
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey("IXVIRO\\" + Logiciel, false))
            {
                if (key == null)
                {
                    // -1 means the server refused or could not be reached, so a first run without
                    // a server answer starts a local trial that ends NbMonthFree months from now.
                    if (ModVariable.Licence == -1)
                    {
                        using (RegistryKey rkCompany = Registry.CurrentUser.CreateSubKey("IXVIRO"))
                        {
                            using (RegistryKey rkSoftware = rkCompany.CreateSubKey(Logiciel))
                            {
                                rkSoftware.SetValue("Version", ModParam.Params.VersionLogiciel.ToString(), RegistryValueKind.String);
                                // ID01 holds the encrypted time of the last local update and ID02
                                // the encrypted licence end date; both use the same key, and
                                // GetRegValue decrypts ID02 with it.
                                rkSoftware.SetValue("ID01", ModCrypto.Encrypt(Conversions.ToString(DateAndTime.Now), "IXVIRO"), RegistryValueKind.String);
                                rkSoftware.SetValue("ID02", ModCrypto.Encrypt(Conversions.ToString(DateAndTime.Now.AddMonths(ModPostVersion.NbMonthFree)), "IXVIRO"), RegistryValueKind.String);
                                rkSoftware.SetValue("Licence", ModPostVersion.EcLicence.Demo, RegistryValueKind.String);
                                rkSoftware.SetValue("Licence Text", "Demo", RegistryValueKind.String);
                                rkSoftware.Close();
                            }
                        }
                        ModVariable.Licence = 0;
                        ModVariable.DateFinRegist = DateAndTime.Now.AddMonths(ModPostVersion.NbMonthFree);
                    }
                    else
                    {
                        // The server reply is a semicolon-separated record: fields 1 to 5 are
                        // company, address, town, contact and e-mail, field 7 is the end date and
                        // field 9 is the licence type. For example, "x;Acme;;;;;;<end date>;;3"
                        // yields Full with that end date.
                        string[] strLicence = Strings.Split(ModPostVersion.GetLicence(Logiciel), ";", -1, CompareMethod.Binary);

                        // GetLicence returns an empty string on failure, which leaves the first
                        // field empty and sends control to the trial branch below.
                        if (strLicence[0] != string.Empty )
                        {
                            // Server registration details only fill Params fields that are still
                            // empty, so details the user entered locally are kept.
                            if(strLicence[1].Trim()!= string.Empty && ModParam.Params.RegEntreprise == string.Empty) { ModParam.Params.RegEntreprise = strLicence[1]; }
                            if (strLicence[2].Trim() != string.Empty && ModParam.Params.RegAdresse == string.Empty) { ModParam.Params.RegAdresse = strLicence[2]; }
                            if (strLicence[3].Trim() != string.Empty && ModParam.Params.RegCPVille == string.Empty) { ModParam.Params.RegCPVille = strLicence[3]; }
                            if (strLicence[4].Trim() != string.Empty && ModParam.Params.RegContact == string.Empty) { ModParam.Params.RegContact = strLicence[4]; }
                            if (strLicence[5].Trim() != string.Empty && ModParam.Params.RegEmail == string.Empty) { ModParam.Params.RegEmail = strLicence[5]; }

                            using (RegistryKey rkCompany = Registry.CurrentUser.CreateSubKey("IXVIRO"))
                            {
                                // These checks read the same Params fields as the assignments
                                // above, so a field filled a few lines earlier no longer counts as
                                // empty here.
                                if (strLicence[1].Trim() != string.Empty && ModParam.Params.RegEntreprise == string.Empty) { rkCompany.SetValue("Company", strLicence[1], RegistryValueKind.String); }
                                if (strLicence[2].Trim() != string.Empty && ModParam.Params.RegAdresse == string.Empty) { rkCompany.SetValue("Adresse", strLicence[2], RegistryValueKind.String); }
                                if (strLicence[3].Trim() != string.Empty && ModParam.Params.RegCPVille == string.Empty) { rkCompany.SetValue("CPTown", strLicence[3], RegistryValueKind.String); }
                                if (strLicence[4].Trim() != string.Empty && ModParam.Params.RegContact == string.Empty) { rkCompany.SetValue("Contact", strLicence[4], RegistryValueKind.String); }
                                if (strLicence[5].Trim() != string.Empty && ModParam.Params.RegEmail == string.Empty) { rkCompany.SetValue("Email", strLicence[5], RegistryValueKind.String); }

                                using (RegistryKey rkSoftware = rkCompany.CreateSubKey(Logiciel))
                                {
                                    rkSoftware.SetValue("Version", ModParam.Params.VersionLogiciel.ToString(), RegistryValueKind.String);
                                    rkSoftware.SetValue("ID01", ModCrypto.Encrypt(Conversions.ToString(DateAndTime.Now), "IXVIRO"), RegistryValueKind.String);
                                    // The end date is parsed and turned back into text before
                                    // encryption, so ID02 holds it in the local date format that
                                    // Conversions.ToDate reads back in GetRegValue.
                                    rkSoftware.SetValue("ID02", ModCrypto.Encrypt(Conversions.ToString(Conversions.ToDate(strLicence[7])), "IXVIRO"), RegistryValueKind.String);
                                    rkSoftware.SetValue("Licence", Conversions.ToInteger(strLicence[9]).ToString(), RegistryValueKind.String);
                                    ModVariable.DateFinRegist = Conversions.ToDate(strLicence[7]);
                                    ModVariable.Licence = Conversions.ToInteger(strLicence[9]);
                                    // Chooses the localised label shown for the licence; a value
                                    // with no case here, such as Close (5), leaves Licence Text as
                                    // it was.
                                    switch (ModVariable.Licence)
                                    {
                                        case (int)EcLicence.Demo:
                                            rkSoftware.SetValue("Licence Text", ModLang.Lang.DemoNotRegister, RegistryValueKind.String);
                                            break;
                                        case (int)EcLicence.DemoEnregistrer:
                                            rkSoftware.SetValue("Licence Text", ModLang.Lang.DemoRegister, RegistryValueKind.String);
                                            break;
                                        case (int)EcLicence.Annee:
                                            rkSoftware.SetValue("Licence Text", ModLang.Lang.RegisterYear, RegistryValueKind.String);
                                            break;
                                        case (int)EcLicence.Mois:
                                            rkSoftware.SetValue("Licence Text", ModLang.Lang.RegisterMonth, RegistryValueKind.String);
                                            break;
                                        case (int)EcLicence.Testeur:
                                            rkSoftware.SetValue("Licence Text", "Test", RegistryValueKind.String);
                                            break;
                                        case (int)EcLicence.Full:
                                            rkSoftware.SetValue("Licence Text", ModLang.Lang.RegisterAll, RegistryValueKind.String);
                                            break;
                                    }
                                    rkSoftware.Close();
                                }
                            }
                        }
                        else
                        {
                            //************ 16/08/2018 : version + 1 mois a l'enregistrement ***********
                            using (RegistryKey rkCompany = Registry.CurrentUser.CreateSubKey("IXVIRO"))
                            {
                                using (RegistryKey rkSoftware = rkCompany.CreateSubKey(Logiciel))
                                {
                                    rkSoftware.SetValue("Version", ModParam.Params.VersionLogiciel.ToString(), RegistryValueKind.String);
                                    rkSoftware.SetValue("ID01", ModCrypto.Encrypt(Conversions.ToString(DateAndTime.Now), "IXVIRO"), RegistryValueKind.String);
                                    rkSoftware.SetValue("ID02", ModCrypto.Encrypt(Conversions.ToString(DateAndTime.Now.AddMonths(ModPostVersion.NbMonthFree)), "IXVIRO"), RegistryValueKind.String);
                                    rkSoftware.SetValue("Licence", ModPostVersion.EcLicence.Demo, RegistryValueKind.String);
                                    rkSoftware.SetValue("Licence Text", "Demo", RegistryValueKind.String);
                                    rkSoftware.Close();
                                }
                            }
                            ModVariable.Licence = 0;
                            ModVariable.DateFinRegist = DateAndTime.Now.AddMonths(ModPostVersion.NbMonthFree);
                        }
                    }
                }
                else
                {
                    // The product key already exists, so the server record, when present, replaces
                    // the stored end date and type but keeps ID01.
                    string[] strLicence = Strings.Split(ModPostVersion.GetLicence(Logiciel), ";", -1, CompareMethod.Binary);

                    if (strLicence[0] != string.Empty)
                    {
                        if (strLicence[1].Trim() != string.Empty && ModParam.Params.RegEntreprise == string.Empty) { ModParam.Params.RegEntreprise = strLicence[1]; }
                        if (strLicence[2].Trim() != string.Empty && ModParam.Params.RegAdresse == string.Empty) { ModParam.Params.RegAdresse = strLicence[2]; }
                        if (strLicence[3].Trim() != string.Empty && ModParam.Params.RegCPVille == string.Empty) { ModParam.Params.RegCPVille = strLicence[3]; }
                        if (strLicence[4].Trim() != string.Empty && ModParam.Params.RegContact == string.Empty) { ModParam.Params.RegContact = strLicence[4]; }
                        if (strLicence[5].Trim() != string.Empty && ModParam.Params.RegEmail == string.Empty) { ModParam.Params.RegEmail = strLicence[5]; }

                        // The key is opened writable because SetValue on a key opened read-only
                        // throws.
                        using (RegistryKey rkSoftware = Registry.CurrentUser.OpenSubKey("IXVIRO\\" + Logiciel, true))
                        {
                            rkSoftware.SetValue("ID02", ModCrypto.Encrypt(Conversions.ToString(Conversions.ToDate(strLicence[7])), "IXVIRO"), RegistryValueKind.String);
                            rkSoftware.SetValue("Licence", Conversions.ToInteger(strLicence[9]).ToString(), RegistryValueKind.String);
                            rkSoftware.SetValue("Version", ModParam.Params.VersionLogiciel.ToString(), RegistryValueKind.String);
                            ModVariable.DateFinRegist = Conversions.ToDate(strLicence[7]);
                            ModVariable.Licence = Conversions.ToInteger(strLicence[9]);
                            switch (ModVariable.Licence)
                            {
                                case (int)EcLicence.Demo:
                                    rkSoftware.SetValue("Licence Text", ModLang.Lang.DemoNotRegister, RegistryValueKind.String);
                                    break;
                                case (int)EcLicence.DemoEnregistrer:
                                    rkSoftware.SetValue("Licence Text", ModLang.Lang.DemoRegister, RegistryValueKind.String);
                                    break;
                                case (int)EcLicence.Annee:
                                    rkSoftware.SetValue("Licence Text", ModLang.Lang.RegisterYear, RegistryValueKind.String);
                                    break;
                                case (int)EcLicence.Mois:
                                    rkSoftware.SetValue("Licence Text", ModLang.Lang.RegisterMonth, RegistryValueKind.String);
                                    break;
                                case (int)EcLicence.Testeur:
                                    rkSoftware.SetValue("Licence Text", "Test", RegistryValueKind.String);
                                    break;
                                case (int)EcLicence.Full:
                                    rkSoftware.SetValue("Licence Text", ModLang.Lang.RegisterAll, RegistryValueKind.String);
                                    break;
                            }
                            rkSoftware.Close();
                        }
                    }
                    else
                    {
                        // With no server record, the stored end date and type are kept as they
                        // are; only the version and last-update time are refreshed.
                        using (RegistryKey rkSoftware = Registry.CurrentUser.OpenSubKey("IXVIRO\\" + Logiciel, true))
                        {
                            rkSoftware.SetValue("Version", ModParam.Params.VersionLogiciel.ToString(), RegistryValueKind.String);
                            rkSoftware.SetValue("ID01", ModCrypto.Encrypt(Conversions.ToString(DateAndTime.Now), "IXVIRO"), RegistryValueKind.String);
                            ModVariable.DateFinRegist = Conversions.ToDate(ModCrypto.Decrypt(Conversions.ToString(rkSoftware.GetValue("ID02")), "IXVIRO"));
                            ModVariable.Licence = Conversions.ToInteger(Conversions.ToString(rkSoftware.GetValue("Licence")));
                            rkSoftware.Close();
                        }
                    }
                }
            }
            // NotRegist is only ever set to true here; an end date still in the future leaves it
            // at its previous value.
            if (DateTime.Compare(ModVariable.DateFinRegist, DateAndTime.Now) < 0)
            {
                ModVariable.NotRegist = true;
            }
        }

        /// <summary>
        /// Builds the machine ID sent with every request: the upper-cased MD5 hash of processor ID,
        /// C: volume serial, motherboard ID and MAC address joined with no separator. Changing any
        /// of these parts, for example a new network card, gives a different ID and so a different
        /// per-machine FTP folder.
        /// </summary>
        public static string GetID()
        {
            string GetIDRet = default;
            string strID;
            ModComputerInfo clsInformation = new ModComputerInfo();
            string ProcessorID =  clsInformation.GetProcessorId();
            strID =  clsInformation.GetVolumeSerial("C");
            string MotherBoardID =  clsInformation.GetMotherBoardID();
            string MACAddress = clsInformation.MACAddress;
            GetIDRet = Strings.UCase(clsInformation.GetMD5Hash(ProcessorID + strID + MotherBoardID + MACAddress));
            
            return GetIDRet;
        }

        /// <summary>
        /// Asks the server for the licence record of Soft on this machine and returns the raw
        /// reply, or an empty string when the reply contains "error" or "refused" or the request
        /// fails; AddLicenceLocal splits this reply on semicolons.
        /// </summary>
        public static string GetLicence(string Soft)
        {
            string GetLicenceRet = default;
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                        {
                            { "Token", MakeToken() },
                            { "Soft", Soft },
                            { "IDComputer", GetID() }
                        };
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(ServeurWeb) + "/api/get_licence.php", "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    System.Windows.Forms.Application.DoEvents();

                    ModVariable.Log_Write("GetLicence : " + "\r\n" + responsefromserver);
                    if (responsefromserver.Contains("error") == true || responsefromserver.Contains("refused") == true)
                    {
                        GetLicenceRet = string.Empty;
                    }
                    else
                    {
                        GetLicenceRet = responsefromserver;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("GetLicence : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                GetLicenceRet = string.Empty;
            }

            return GetLicenceRet;
        }

        /// <summary>
        /// Reloads licence type and end date from the registry only, without calling the server,
        /// and sets NotRegist when the end date has passed.
        /// </summary>
        public static void GetRegValue(string Logiciel)
        {
            try
            {
                // OpenSubKey returns null when the product subkey is missing, so the GetValue call
                // then throws and the catch sets Licence to -1; the same happens when a stored
                // value fails to convert.
                using (RegistryKey rkSoftware = Registry.CurrentUser.OpenSubKey("IXVIRO\\" + Logiciel, true))
                {
                    ModVariable.DateFinRegist = Conversions.ToDate(ModCrypto.Decrypt(Conversions.ToString(rkSoftware.GetValue("ID02")), "IXVIRO"));
                    ModVariable.Licence = Conversions.ToInteger(Conversions.ToString(rkSoftware.GetValue("Licence")));
                }
                if (DateTime.Compare(ModVariable.DateFinRegist, DateAndTime.Now) < 0)
                {
                    ModVariable.NotRegist = true;
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                ModVariable.Licence = -1;
            }
        }

        /// <summary>
        /// Builds the hourly request token: MD5 of the decrypted Clef followed by the local time as
        /// "YYYY-MM-DD HH" with zero-padded month, day and hour, so hour 7 becomes "07". Every call
        /// made within the same local clock hour gets the same token, and a call made just after
        /// the hour changes gets a different one.
        /// </summary>
        public static string MakeToken()
        {
            return ModCrypto.ConvMD5(ModCrypto.Decrypt(Clef) +DateAndTime.Now.Year.ToString() + "-" + DateAndTime.Now.Month.ToString().PadLeft(2, '0') + "-" + DateAndTime.Now.Day.ToString().PadLeft(2, '0') + " " + DateAndTime.Now.Hour.ToString().PadLeft(2, '0'));
        }

        /// <summary>
        /// Opens the payment page in the default browser with all details in the query string; null
        /// text arguments become empty. A true result only means the browser launch did not throw,
        /// not that any payment was made.
        /// </summary>
        public static bool PayLicence(int Soft, int TypePay, string Nom, string Adresse, string CPVille, string Contact, string eMail, string Pays)
        {
            bool PayLicenceRet;
            try
            {
                ModVariable.Log_Write("Pay Licence...");
                // Each user-entered value goes through Uri.EscapeDataString, so characters such as
                // "&" or spaces in a name cannot split the query string; Soft and TypePay are
                // numbers and are added unescaped.
                System.Diagnostics.Process.Start(ModCrypto.Decrypt(ServeurWeb) + "/api2/pay.php?Token=" + MakeToken() + "&Soft=" + Soft.ToString() + "&IDComputer=" + GetID() + "&TypePay=" + TypePay.ToString() + "&Nom=" + Uri.EscapeDataString(Nom ?? string.Empty) + "&Adresse=" + Uri.EscapeDataString(Adresse ?? string.Empty) + "&CPVille=" + Uri.EscapeDataString(CPVille ?? string.Empty) + "&Contact=" + Uri.EscapeDataString(Contact ?? string.Empty) + "&eMail=" + Uri.EscapeDataString(eMail ?? string.Empty) + "&Pays=" + Uri.EscapeDataString(Pays ?? string.Empty));
                PayLicenceRet = true;
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                PayLicenceRet = false;
            }
            return PayLicenceRet;
        }

        /// <summary>
        /// Sends changed registration details, the end date and the licence type for Soft to the
        /// server. Only a reply containing "error" counts as failure here, so a reply containing
        /// "refused" still returns true.
        /// </summary>
        public static bool UpdateLicence(string Soft, string Nom, string Adresse, string CPVille, string Contact, string eMail, DateTime DateEnd, int TypeLicence)
        {
            bool UpdateLicenceRet;
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                    {
                    { "Token", MakeToken() },
                    { "Soft", Soft },
                    { "IDComputer", GetID() }
                };
                    nameValueCollection.Add("Version", "Version 1.84");
                    nameValueCollection.Add("Nom", Nom);
                    nameValueCollection.Add("Adresse", Adresse);
                    nameValueCollection.Add("CPVille", CPVille);
                    nameValueCollection.Add("Contact", Contact);
                    nameValueCollection.Add("eMail", eMail);
                    // The end date goes through ModSQLite.DateToDB with false, while SendDataWeb
                    // passes true for its dates; keep the flag the server expects for each
                    // endpoint.
                    nameValueCollection.Add("DateEnd", ModSQLite.DateToDB(DateEnd, false));
                    nameValueCollection.Add("TypeLicence", Conversions.ToString(TypeLicence));
                    nameValueCollection.Add("Langue", ModParam.Params.Langage);
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(ServeurWeb) + "/api/mod_licence.php", "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    System.Windows.Forms.Application.DoEvents();

                    ModVariable.Log_Write("UpdateLicence : " + "\r\n" + responsefromserver + "\r\nLicence : " + Conversions.ToString(TypeLicence));
                    if (responsefromserver.Contains("error") == true)
                    {
                        UpdateLicenceRet = false;
                    }
                    else
                    {
                        UpdateLicenceRet = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("UpdateLicence : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                UpdateLicenceRet = false;
            }
            return UpdateLicenceRet;
        }

        /// <summary>
        /// Registers Mail as a referral for Soft on this machine; returns false when the reply
        /// contains "error" or "refused" or the request fails.
        /// </summary>
        public static bool Parrainage(string Soft, string Mail)
        {
            bool ParainageRet;
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                    {
                    { "Token", MakeToken() },
                    { "Soft", Soft },
                    { "Mail", Mail },
                    { "IDComputer", GetID() }
                };
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(AddParraint), "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    System.Windows.Forms.Application.DoEvents();

                    ModVariable.Log_Write("Add Sponsor : " + "\r\n" + responsefromserver + "\r\nSponsor : " + Mail);
                    if (responsefromserver.Contains("error") == true || responsefromserver.Contains("refused") == true)
                    {
                        ParainageRet = false;
                    }
                    else
                    {
                        ParainageRet = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Add Sponsor : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                ParainageRet = false;
            }
            return ParainageRet;
        }

        /// <summary>
        /// Uploads one data record with its user, start and end times, type and designation, tied
        /// to this machine's ID; the result follows the same "error"/"refused" rule as the other
        /// POST calls.
        /// </summary>
        public static bool SendDataWeb(int IDData, int User, DateTime Debut, DateTime Fin, string TypeValue, int Type, string Designation)
        {
            bool SendDataWebRet;
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                    {
                    { "Token", MakeToken() },
                    { "IDData", Conversions.ToString(IDData) },
                    { "User", Conversions.ToString(User) },
                    { "Debut", ModSQLite.DateToDB(Debut, true) },
                    { "Fin", ModSQLite.DateToDB(Fin, true) },
                    { "Type", Conversions.ToString(Type) },
                    { "TypeValue", TypeValue },
                    { "Designation", Designation },
                    { "IDComputer", GetID() }
                };
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(AddDtWeb), "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    System.Windows.Forms.Application.DoEvents();
                    ModVariable.Log_Write("Add Data Web :  " + responsefromserver + "\r\nUser : " + Conversions.ToString(User) + "\r\nDate : " + Debut.ToShortDateString() + " " + Debut.ToShortTimeString());
                    if (responsefromserver.Contains("error") || responsefromserver.Contains("refused"))
                    {
                        SendDataWebRet = false;
                    }
                    else
                    {
                        SendDataWebRet = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Add Data Web : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                SendDataWebRet = false;
            }
            return SendDataWebRet;
        }

        /// <summary>
        /// Uploads one user record (name, service, mail, status) for this machine; true unless the
        /// reply contains "error" or "refused" or the request throws.
        /// </summary>
        public static bool SendUserWeb(int IDUser, string Name, string Service, string Mail, int Statut)
        {
            bool SendUserWebRet;
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                    {
                    { "Token", MakeToken() },
                    { "IDUser", Conversions.ToString(IDUser) },
                    { "Name", Name },
                    { "Service", Service },
                    { "Mail", Mail },
                    { "Statut", Conversions.ToString(Statut) },
                    { "IDComputer", GetID() }
                };
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(AddUserWeb), "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    System.Windows.Forms.Application.DoEvents();
                    ModVariable.Log_Write("Add User Web :  " + responsefromserver + "\r\nUser : " + Name);
                    if (responsefromserver.Contains("error") || responsefromserver.Contains("refused"))
                    {
                        SendUserWebRet = false;
                    }
                    else
                    {
                        SendUserWebRet = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Add Data Web : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                SendUserWebRet = false;
            }
            return SendUserWebRet;
        }

        /// <summary>
        /// Asks the server to remove the record IDData for this machine; GetID is computed again
        /// for the log line, which repeats the hardware queries.
        /// </summary>
        public static bool DelOneDataWeb(int IDData)
        {
            bool DelOneDataWebRet;
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                    {
                    { "Token", MakeToken() },
                    { "IDData", Conversions.ToString(IDData) },
                    { "IDComputer", GetID() }
                };
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(DelOneWeb), "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    System.Windows.Forms.Application.DoEvents();
                    ModVariable.Log_Write("Del One Data Web :  " + responsefromserver + "\r\nID Computer : " + GetID() + "\r\nID : " + Conversions.ToString(IDData));
                    if (responsefromserver.Contains("error") || responsefromserver.Contains("refused"))
                    {
                        DelOneDataWebRet = false;
                    }
                    else
                    {
                        DelOneDataWebRet = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Del One Data Web : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                DelOneDataWebRet = false;
            }
            return DelOneDataWebRet;
        }

        /// <summary>
        /// Sends only the token and machine ID, with no record ID, to the delete endpoint; true
        /// unless the reply contains "error" or "refused" or the request throws.
        /// </summary>
        public static bool DelDataWeb()
        {
            bool DelDataWebRet;
            try
            {
                using (WebClient webClient = new WebClient())
                {
                    NameValueCollection nameValueCollection = new NameValueCollection()
                    {
                    { "Token", MakeToken() },
                    { "IDComputer", GetID() }
                };
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(DelDtWeb), "POST", nameValueCollection);

                    string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                    System.Windows.Forms.Application.DoEvents();
                    ModVariable.Log_Write("Del Data Web :  " + responsefromserver + "\r\nID : " + ModPostVersion.GetID());
                    if (responsefromserver.Contains("error") || responsefromserver.Contains("refused"))
                    {
                        DelDataWebRet = false;
                    }
                    else
                    {
                        DelDataWebRet = true;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Del Data Web : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                DelDataWebRet = false;
            }
            return DelDataWebRet;
        }

        /// <summary>
        /// Sends an e-mail through the web back end. Attachments are first uploaded over FTP to
        /// this machine's folder, and then the message, recipients and attachment names are posted.
        /// Success is true only when the reply contains "ok". A null ToMail or Pieces collection
        /// throws inside the try and gives false.
        /// </summary>
        public static bool SendEmail(string Soft,string DeMail, Collection<string> ToMail, string ObjetMail, string Message, Collection<string> Pieces)
        {
            bool SendEmailRet;
            try
            {
                string strDest = string.Empty;

                int intI;
                var loopTo = ToMail.Count - 1;
                // Joins the recipients with "|": for ["a", "b"] the loop builds "a|b|" and the
                // next step cuts the last character to give "a|b"; an empty list stays empty.
                for (intI = 0; intI <= loopTo; intI++)
                    strDest = strDest + ToMail[intI] + "|";
                if (Strings.Len(strDest) > 0)
                    strDest = strDest.Substring(0, Strings.Len(strDest) - 1);
                
                string strFichier = string.Empty;
                if (Pieces.Count > 0)
                {
                    // FTP is only used when there are attachments, so a mail without attachments
                    // never connects to the FTP server.
                    using(FtpClient mFTP = new FtpClient(ModCrypto.Decrypt(ModPostVersion.Serveur_FTP)))
                    {
                        mFTP.Credentials=new NetworkCredential(ModCrypto.Decrypt(Login_FTP),ModCrypto.Decrypt(Pass_FTP));
                        mFTP.Connect();
                        string strRepFTPIDEmail = ModCrypto.Decrypt(Adresse_FTP_Mail) + ModPostVersion.GetID() + "/";
                        // The per-machine folder is created on first use and given mode 777 so the
                        // web side can read and later remove its files.
                        if (!mFTP.DirectoryExists(strRepFTPIDEmail))
                        {
                            mFTP.CreateDirectory(strRepFTPIDEmail);
                            mFTP.SetFilePermissions(strRepFTPIDEmail, 777);
                        }
                        int intFiles;
                        var loopTo1 = Pieces.Count - 1;
                        for (intFiles = 0; intFiles <= loopTo1; intFiles++)
                        {
                            // Only the file name, not its folder, is kept, so two attachments with
                            // the same name from different folders end up as one remote file
                            // because Overwrite is used.
                            var clsFile = new FileInfo(Pieces[intFiles]);
                            strFichier = strFichier + clsFile.Name + "|";
                            // The upload is started asynchronously and polled with DoEvents so the
                            // window keeps repainting during large transfers; the loop does not
                            // end until the task completes, whether it succeeds or fails.
                            var Upload = mFTP.UploadFileAsync(Pieces[intFiles], strRepFTPIDEmail + clsFile.Name, FtpRemoteExists.Overwrite, false, FtpVerify.None);
                            while (!Upload.IsCompleted)
                                Application.DoEvents();
                            // Permissions are set on each uploaded file only after its upload task
                            // has finished.
                            mFTP.SetFilePermissions(strRepFTPIDEmail + clsFile.Name, 777);
                        }
                        
                        if (Strings.Len(strFichier) > 0)
                            strFichier = strFichier.Substring(0, Strings.Len(strFichier) - 1);
                    }

                }
               
                    // Apostrophes and a few lowercase French accented letters become HTML
                    // entities; other non-ASCII characters, uppercase accented letters included,
                    // are sent unchanged.
                    Message = Message.Replace("'", "&rsquo;").Replace("à", "&agrave;").Replace("é", "&eacute;").Replace("è", "&egrave;").Replace("ê", "&ecirc;").Replace("ç", "&ccedil;").Replace("æ", "&aelig;").Replace("î", "&icirc;").Replace("ô", "&ocirc;").Replace("ù", "&ugrave;");
                    // The plain-text version only turns "<br>" into line breaks, so the entities
                    // added above stay in it.
                    string MessageTextOnly = Message.Replace("<br>", "\r\n");
                    using (WebClient webClient = new WebClient())
                    {
                        NameValueCollection nameValueCollection = new NameValueCollection()
                     {
                        { "Token", MakeToken() },
                        { "Soft",Soft },
                        { "IDComputer", GetID() },
                        { "emailfrom", DeMail },
                        { "emailto", strDest },
                        { "objet", ObjetMail },
                        { "messagehtml", Message },
                        { "messagenohtml", MessageTextOnly },
                        { "fichier",strFichier }
                    };
                    byte[] responseBytes = webClient.UploadValues(ModCrypto.Decrypt(SendMailPost), "POST", nameValueCollection);
                        string responsefromserver = (new System.Text.UTF8Encoding()).GetString(responseBytes);
                        System.Windows.Forms.Application.DoEvents();
                        ModVariable.Log_Write("Send Mail : " + "\r\n" + responsefromserver);
                        // Unlike the other calls, success here needs "ok" somewhere in the reply
                        // rather than the absence of "error".
                        if (responsefromserver.Contains("ok"))
                        {
                            SendEmailRet = true;
                        }
                        else
                        {
                            ModVariable.Log_Write("Send Mail : " + "\r\n"+ responsefromserver);
                            SendEmailRet = false;
                        }
                    }
                
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Send Mail : Error !!!" + "\r\n" + System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                SendEmailRet = false;
            }
            return SendEmailRet;
        }

        /// <summary>
        /// Removes this machine's attachment folder from the FTP server; there is no try block, so
        /// connection or delete failures reach the caller.
        /// </summary>
        public static void DeleteFTPMails()
        {
            using(FtpClient mFTP = new FtpClient(ModCrypto.Decrypt(ModPostVersion.Serveur_FTP)))
            {
                mFTP.Credentials = new NetworkCredential(ModCrypto.Decrypt(Login_FTP), ModCrypto.Decrypt(Pass_FTP));
                mFTP.Connect();
                // The folder path is built exactly as in SendEmail, from the decrypted base folder
                // plus GetID, so both methods act on the same folder only while the machine ID
                // stays the same.
                if (mFTP.DirectoryExists(ModCrypto.Decrypt(Adresse_FTP_Mail) + ModPostVersion.GetID() + "/"))
                {
                    mFTP.DeleteDirectory(ModCrypto.Decrypt(Adresse_FTP_Mail) + ModPostVersion.GetID() + "/");
                    ModVariable.Log_Write("Delete Files Temp FTP Mail.");
                }
                else
                {
                    ModVariable.Log_Write("Nothing to Delete Temp FTP Mail.");
                }
            }


        }

        /// <summary>
        /// Returns the public IP text parsed from a web page, or an empty string when the page
        /// cannot be read or lacks the expected markers.
        /// </summary>
        public static string Wan()
        {
            string Wan = string.Empty;

            string strURL = "http://www.monip.org";
            using (WebClient webClient = new WebClient())
            {
                string strHTML;
                try
                {
                    using (StreamReader svRead = new StreamReader(webClient.OpenRead(strURL)))
                    {
                        strHTML = svRead.ReadToEnd();
                    }
                }
                catch (Exception ex)
                {
                    ModVariable.Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                    return Wan;
                    
                }
                // InStr is 1-based and returns 0 when the text is missing, so a missing "IP : "
                // gives exactly 5, which the check below rejects. If "IP : " starts at position
                // 10, the address starts at 15; with "<br>" at 27, Mid takes 27 - 15 = 12
                // characters.
                int intPosIPv4 = Strings.InStr(1, strHTML, "IP : ", CompareMethod.Text) + 5;
                int intPosEnd = Strings.InStr(intPosIPv4, strHTML, "<br>", CompareMethod.Text);
                // A page without the markers gives no address.
                if (intPosIPv4 > 5 && intPosEnd > intPosIPv4)
                    Wan = Strings.Mid(strHTML, intPosIPv4, intPosEnd - intPosIPv4);
            }
            
            return Wan;
        }

        /// <summary>
        /// Reports whether Windows sees an Internet connection as configured; only a return value
        /// of exactly 1 counts as connected, and no request is made to any server.
        /// </summary>
        public static bool CheckForInternetConnection()
        {
            bool CheckForInternetConnectionRet;
            int Flags = InternetConnectionIsConfigured;

            if (InternetGetConnectedState(ref Flags, 0) == 1)
            {
                CheckForInternetConnectionRet = true;
            }
            else
            {
                CheckForInternetConnectionRet = false;
            }
            
            return CheckForInternetConnectionRet;
        }

        /// <summary>
        /// Returns true when System.Net.Mail.MailAddress accepts the text. That includes
        /// display-name forms such as "Name &lt;user@host&gt;", while null, empty or malformed
        /// input throws and is logged before false is returned.
        /// </summary>
        public static bool ValidateEmail(string strCheck)
        {
            bool ValidateEmailRet;
            try
            {
               new System.Net.Mail.MailAddress(strCheck);
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                ValidateEmailRet = false;
                return ValidateEmailRet;              
            }
            ValidateEmailRet = true;
            return ValidateEmailRet;  
        }

    }
}
