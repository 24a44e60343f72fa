/*
 * Holds one shared network settings record and stores it as Network.xml in ModVariable.LocalPath,
 * using XmlSerializer. Load replaces the static Networks with the file's contents. If reading
 * fails for any reason, Load logs the error and calls Save, which writes the settings in memory to
 * the file. Those are the defaults when nothing was loaded before, so the file exists for the next
 * run. Save catches and logs its own errors, so this fallback does not throw.
 */
using System;
using System.IO;
using System.Reflection;
using static BelbeFen.ModVariable;

namespace BelbeFen
{
    public sealed class ModNetwork
    {
        #region Class

        /// <summary>
        /// XmlSerializer creates this through the parameterless constructor, so any setting missing
        /// from Network.xml keeps the default assigned there.
        /// </summary>
        public class DefNetwork
        {
            #region "Attributs"

            
            private bool _ActiveNetWork;

            private int _NetWorkCheck;
            private string _NetWorkPath;

            private bool _ActiveGoogle;

            #endregion
            //To get network settings

            public DefNetwork()
            {
                //set value by default ---------------------
                ActiveNetWork = false;

                // This is the only default that differs from its type's default value, and Load's
                // fallback writes it to the file when the settings are fresh.
                NetWorkCheck = 1;
                NetWorkPath = string.Empty;

                ActiveGoogle = false;

                //-------------------------------------------------
            }

            #region "Setter,Getter"
            public bool ActiveNetWork
            {
                get => _ActiveNetWork;
                set => _ActiveNetWork = value;
            }

            

            public int NetWorkCheck
            {
                get => _NetWorkCheck;
                set => _NetWorkCheck = value;
            }

            public string NetWorkPath
            {
                get => _NetWorkPath;
                set => _NetWorkPath = value;
            }

            public bool ActiveGoogle
            {
                get => _ActiveGoogle;
                set => _ActiveGoogle = value;
            }

            #endregion
        }

        #endregion


        #region "Attributs"

        public static DefNetwork Networks = new DefNetwork();

        #endregion

        #region "Method"

        public static void Load()
        {
            try
            {
                System.Xml.Serialization.XmlSerializer x =
                    new System.Xml.Serialization.XmlSerializer(typeof(DefNetwork));
                using (StreamReader sr = new StreamReader(Path.Combine(LocalPath,"Network.xml")))
                using (System.Xml.XmlTextReader reader = new System.Xml.XmlTextReader(sr))
                {
                    reader.XmlResolver = null;
                    // A successful read replaces the whole settings object, so any reference taken
                    // before Load still points to the old values.
                    Networks = (DefNetwork)x.Deserialize(reader);
                }
            }
            catch (Exception ex)
            {
                
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                // Writes the current Networks, so an unreadable file is replaced with these values
                // instead of being left for the next Load.
                Save();
            }
        }



        public static void Save()
        {
            try
            {
                System.Xml.Serialization.XmlSerializer x =
                    new System.Xml.Serialization.XmlSerializer(typeof(DefNetwork));
                using (StreamWriter FileWrite = new StreamWriter(Path.Combine(ModVariable.LocalPath,"Network.xml")))
                    x.Serialize(FileWrite, Networks);
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write("Erreur: Sauvegarde XML : \r\n" + MethodBase.GetCurrentMethod().Name + " : " +
                                 ex.Message);
            }
        }

        #endregion
    }
}
