/*
 * Keeps a static list of backup records in memory and persists it as XML in BackupFtp.xml inside a
 * caller-supplied folder. Load replaces the list with the deserialized contents. If anything
 * fails, such as a missing or malformed file, Load empties the list and logs the message instead.
 * Save overwrites the file with whatever the list currently holds, so callers should Load before
 * editing FilesBackup and Save afterwards with the same folder.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using Microsoft.VisualBasic.CompilerServices;

namespace BelbeFen
{
    public static class ModBackup
    {
        public static List<DefBackup> FilesBackup = new List<DefBackup>();

        public static void Load(string Rep)
        {
            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(List<DefBackup>));
                using (StreamReader stream = new StreamReader(Path.Combine(Rep, "BackupFtp.xml")))
                {
                    using (XmlTextReader reader = new XmlTextReader(stream))
                    {
                        // With DTD processing prohibited, a file that contains a DTD fails to
                        // parse, so Load falls into the catch and ends with an empty list.
                        reader.DtdProcessing = DtdProcessing.Prohibit;
                        FilesBackup = (List<DefBackup>)serializer.Deserialize(reader);
                    }
                }
            }
            catch (Exception ex)
            {
                // The assignment above never ran, so this clears the list held before the call and
                // callers see no stale entries after a failed load.
                FilesBackup.Clear();
                ModVariable.Log_Write("Error Load File Backup : \r\n" + ex.Message);
            }
        }

        public static void Save(string Rep)
        {
            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(List<DefBackup>));
                using (StreamWriter stream = new StreamWriter(Path.Combine(Rep, "BackupFtp.xml")))
                {
                    serializer.Serialize(stream, FilesBackup);
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Error: Save File Backup : \r\n" + ex.Message);
            }
        }

        /// <summary>
        /// XmlSerializer builds each record with the parameterless constructor and then sets only
        /// the elements present in the file, so missing elements keep these defaults.
        /// </summary>
        public class DefBackup
        {
            public DefBackup()
            {
                // The backup time is stored as text rather than as a DateTime, so it is written
                // out in whatever form the conversion produces for the current settings.
                DateBackup = Conversions.ToString(DateTime.Now);
                NameFTP = "NameFTP";
                NameLocal = "NameLocal";
                Replocal = string.Empty;
                Update = false;
            }

            public string DateBackup { get; set; }

            public string NameFTP { get; set; }

            public string NameLocal { get; set; }

            public string Replocal { get; set; }

            public bool Update { get; set; }
        }
    }
}
