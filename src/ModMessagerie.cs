/*
 * Keeps a shared in-memory list of messages and stores the whole list as Message.xml in a folder
 * the caller passes in, using XmlSerializer. Load replaces the static list with what the file
 * holds, and Save writes the current list back over the file. Both methods log failures through
 * ModVariable.Log_Write instead of throwing, so the log is the only sign that something went
 * wrong.
 */
using System;
using System.Collections.Generic;
using System.Data.SQLite;
using System.IO;
using System.Reflection;
using Microsoft.VisualBasic;
using static BelbeFen.ModCenter;
using static BelbeFen.ModNetwork;

namespace BelbeFen
{
    public sealed class ModMessagerie
    {
        #region Class

        /// <summary>
        /// XmlSerializer builds each message with this public parameterless constructor and then
        /// reads and writes only the public read/write properties, so any element missing from the
        /// file keeps the default set here.
        /// </summary>
        public class DefMessage
        {
            private DateTime _DateMessage;
            private string _IDComputer;
            private byte[] _Image;
            private string _Langage;
            private string _Link;
            private string _Logiciel;
            private string _Message_Text;

            private bool _View;
            private bool _Warning;

            public DefMessage()
            {
                //set default value ---------------------------
                DateMessage = DateAndTime.Now;
                IDComputer = string.Empty;
                // Image is the only field that starts as null rather than empty, so code that
                // reads it must handle null.
                Image = null;
                Langage = string.Empty;
                Link = string.Empty;
                Logiciel = string.Empty;
                Message_Text = string.Empty;

                View = false;
                Warning = false;
                //The values are now by default
                //------------------------------------------------
            }

            #region "Setter,Getter"

            public DateTime DateMessage
            {
                get => _DateMessage;
                set => _DateMessage = value;
            }

            public string IDComputer
            {
                get => _IDComputer;
                set => _IDComputer = value;
            }

            public byte[] Image
            {
                get => _Image;
                set => _Image = value;
            }

            public string Langage
            {
                get => _Langage;
                set => _Langage = value;
            }

            public string Link
            {
                get => _Link;
                set => _Link = value;
            }

            public string Logiciel
            {
                get => _Logiciel;
                set => _Logiciel = value;
            }
            public string Message_Text
            {
                get => _Message_Text;
                set => _Message_Text = value;
            }

            public bool View
            {
                get => _View;
                set => _View = value;
            }

            public bool Warning
            {
                get => _Warning;
                set => _Warning = value;
            }

            #endregion
        }

        #endregion


        #region "Attributs"

        public static List<DefMessage> Messages = new List<DefMessage>();

        #endregion

        #region "Methodes"

        public static void Load(string Rep)
        {
           
            try
            {
                System.Xml.Serialization.XmlSerializer x =
                    new System.Xml.Serialization.XmlSerializer(typeof(List<DefMessage>));
                using (StreamReader sr = new StreamReader(Path.Combine(Rep,"Message.xml")))
                    using (System.Xml.XmlTextReader reader = new System.Xml.XmlTextReader(sr))
                    {
                        // Clearing the resolver stops the reader from fetching external DTDs or
                        // entities that the file refers to.
                        reader.XmlResolver = null;
                        // On success the list is replaced as a whole, not merged, so messages
                        // added in memory before Load are lost.
                        Messages = (List<DefMessage>)x.Deserialize(reader);
                    }
            }
            catch (Exception ex)
            {
                // Deserialize throws before the assignment, so this clears the list that was
                // current before the call: a missing or malformed file leaves no messages rather
                // than stale ones.
                Messages.Clear();
                ModVariable.Log_Write("Error: Load File Message : \r\n" + MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }



        public static void Save(string Rep)
        {
            try
            {
                System.Xml.Serialization.XmlSerializer x =
                    new System.Xml.Serialization.XmlSerializer(typeof(List<DefMessage>));
                // StreamWriter opens with append off, so the file is created or fully overwritten,
                // and a missing folder throws into the catch.
                using (StreamWriter FileWrite = new StreamWriter(Path.Combine(Rep,"Message.xml")))
                    x.Serialize(FileWrite, Messages);
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Error: Save File Message : \r\n" + MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }

        #endregion
    }
}
