/*
 * Holds a static list of version-check records and persists it as XML in CheckVersion.xml under a
 * caller-supplied folder. Load swaps in the deserialized list. On any failure, such as a missing
 * file, bad XML or a DTD, Load clears the list and logs the failing method's name with the
 * message. Save overwrites the file with the current list and only logs when something goes wrong.
 * Each record pairs a name and an FTP name with a decimal version, two timestamps, a News text and
 * a file size.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Xml;
using System.Xml.Serialization;

namespace BelbeFen
{
    public static class ModCheckVersion
    {
        public static List<DefCheckVersion> CheckVersion = new List<DefCheckVersion>();

        public static void Load(string Rep)
        {
            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(List<DefCheckVersion>));
                using (StreamReader stream = new StreamReader(Path.Combine(Rep, "CheckVersion.xml")))
                {
                    using (XmlTextReader reader = new XmlTextReader(stream))
                    {
                        // Prohibiting DTDs makes any document that declares one throw, which
                        // routes it to the catch below.
                        reader.DtdProcessing = DtdProcessing.Prohibit;
                        CheckVersion = (List<DefCheckVersion>)serializer.Deserialize(reader);
                    }
                }
            }
            catch (Exception ex)
            {
                // The failed assignment leaves the previous list in place, so clearing it
                // guarantees an empty result rather than leftover entries.
                CheckVersion.Clear();
                // GetCurrentMethod().Name yields "Load" here, so the log line names the method
                // that failed.
                ModVariable.Log_Write("Error Load CheckVersion : \r\n" + MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }

        public static void Save(string Rep)
        {
            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(List<DefCheckVersion>));
                using (StreamWriter stream = new StreamWriter(Path.Combine(Rep, "CheckVersion.xml")))
                {
                    serializer.Serialize(stream, CheckVersion);
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Error: Save CheckVersion : \r\n" + MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }

        /// <summary>
        /// The serializer creates each record through this parameterless constructor and then
        /// assigns only the elements it finds. An absent Version therefore reads as 0, and absent
        /// DateVersion or DateCheck read as the moment of loading.
        /// </summary>
        public class DefCheckVersion
        {
            public DefCheckVersion()
            {
                Logiciel = "Logiciel";
                NameFTP = "NameFTP";
                Version = decimal.Zero;
                DateVersion = DateTime.Now;
                News = string.Empty;
                DateCheck = DateTime.Now;
                FileSize = 0L;
            }

            public string Logiciel { get; set; }

            public string NameFTP { get; set; }

            /// <summary>
            /// A decimal version compares exactly, so a value such as 1.25 survives the XML round
            /// trip without binary rounding.
            /// </summary>
            public decimal Version { get; set; }

            public DateTime DateVersion { get; set; }

            public string News { get; set; }

            public DateTime DateCheck { get; set; }

            public long FileSize { get; set; }
        }
    }
}
