/*
 * Wraps a local SQLite database in static helpers that create the schema, insert, update, delete,
 * read and count rows, and format dates for storage. Each database call opens its own connection
 * from ModVariable.DataDB, runs its SQL and disposes the connection before returning, so calls
 * share no connection or transaction. Table and column names are spliced into the SQL text, while
 * most values are bound as named parameters. Failures are caught inside the methods, many of them
 * reported through ModVariable.Log_Write. The methods then return a fallback such as 0, -1, false
 * or an empty string, so for several readers an error looks the same as an empty result.
 */
using System;
using System.Data.SQLite;
using System.Linq;
using System.Reflection;
using Microsoft.VisualBasic;

namespace BelbeFen
{
    /// <summary>
    /// Holds no fields, so the only state shared between calls is the database named by
    /// ModVariable.DataDB; callers can use the methods in any order once the schema exists.
    /// </summary>
    public static class ModSQLite
    {
        /// <summary>
        /// Builds the schema in a fixed order: CreationDB first, so the database exists, then one
        /// MakeTable call per table. MakeTable uses CREATE TABLE IF NOT EXISTS, so running this
        /// again leaves existing tables and their rows untouched. For the same reason, a column
        /// added to one of these lists later does not reach a table that already exists;
        /// AddChampTable handles that case.
        /// </summary>
        public static void MakeDb()
        {
            // CreationDB has no try/catch, so a bad database path throws out of MakeDb before any
            // table is attempted.
            ModSQLite.CreationDB();
            // Creation des tables :
            ModSQLite.MakeTable("Pointages", "IDUtilisateur INTEGER, Debut DATETIME, Fin DATETIME, Type INTEGER , Etat BIT , Designation TEXT, Temps INTEGER, Web DATETIME");
            // Every table also gets an ID INTEGER PRIMARY KEY AUTOINCREMENT column prepended by
            // MakeTable, which is the ID that DeleteRecord, UpdateRecord, GetLastID and
            // FindUserBarcode work with. Pointages and Personnels both carry a Web column, and
            // CountSendWebData and CountSendWebUser count rows where it is NULL or empty.
            ModSQLite.MakeTable("Personnels", "Name TEXT NOT NULL, Pass TEXT, Sex INTEGER, Images INTEGER, Statuts INTEGER, DebPointage TEXT, IDPoint INTEGER, DebPause TEXT, IDPause INTEGER, DebutPoint DATETIME, Image BLOB, Service TEXT,Barcode TEXT,Email TEXT,DateRapport DATETIME, Web DATETIME");
            ModSQLite.MakeTable("Network", "IDComputer Text,  Etat BIT");
        }
        ///  BASE DE DONNEES  ////////
        public static void AddChampTable(string Name_Table, string Champ_Table)
        {
            try
            {
                // Disposing the connection at the end of the using block closes it, so the
                // database is not held open between calls.
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    // The connection string names only the data source, so every other connection
                    // option keeps the System.Data.SQLite default.
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    cnn.CreateCommand();
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandType = System.Data.CommandType.Text;
                        Db.CommandText = "ALTER TABLE " + Name_Table + " ADD COLUMN " + Champ_Table;
                        Db.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception ex)
            {
                // The log line is the method name obtained through reflection, followed by the
                // exception message; the exception itself never reaches the caller.
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }

        // Création de la base
        public static void CreationDB()
        {
            using (SQLiteConnection cnn = new SQLiteConnection())
            {
                cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                cnn.Open();
            }
        }
        // Suppression d'une ligne
        public static void DeleteRecord(string Name_Table, string ID)
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandType = System.Data.CommandType.Text;
                        Db.CommandText = "DELETE FROM " + Name_Table + " WHERE ID = @ID";
                        Db.Parameters.AddWithValue("@ID", ID);
                        Db.ExecuteNonQuery();
                    }
                }
                // Reached only when the delete succeeded and the connection is already disposed.
                // It lets the Windows Forms message loop process pending messages, so UI event
                // handlers may run before this method returns.
                System.Windows.Forms.Application.DoEvents();
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }

        // Suppression d'une ligne
        public static void DeleteRecordWhere(string Name_Table, string Champs, string Value)
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandType = System.Data.CommandType.Text;
                        Db.CommandText = "DELETE FROM " + Name_Table + " WHERE " + Champs + " = @ID";
                        Db.Parameters.AddWithValue("@ID", Value);
                        Db.ExecuteNonQuery();
                    }
                }
                System.Windows.Forms.Application.DoEvents();
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }

        /// <summary>
        /// Returns the highest ID in the table by reading MAX(ID) on a fresh connection. On an
        /// empty table MAX(ID) is NULL, and Convert.ToInt32 throws on DBNull, so the result is -1.
        /// A missing table or an unreadable database also gives -1, and none of these cases is
        /// logged.
        /// </summary>
        public static int GetLastID(string Name_Table)
        {

            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand cmd = new SQLiteCommand("SELECT MAX(ID) FROM " + Name_Table, cnn))
                    {
                        return Convert.ToInt32(cmd.ExecuteScalar());
                    }
                }
            }
            catch
            {
                return -1;
            }
        }
        public static decimal GetSum(string Name_Table, string Champ_Table, string Valeur, string Champ_Sum)
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();

                    try
                    {
                        using (SQLiteCommand cmd = new SQLiteCommand("SELECT SUM(" + Champ_Sum + ") As TTotal FROM " + Name_Table + " WHERE " + Champ_Table + "=@Valeur", cnn))
                        {
                            cmd.Parameters.AddWithValue("@Valeur", Valeur);
                            // When no row matches, SUM yields NULL and Convert.ToDecimal throws on
                            // DBNull. An empty match therefore also returns 0 through the inner
                            // catch and writes a log entry.
                            return Convert.ToDecimal(cmd.ExecuteScalar());
                        }
                    }
                    catch (Exception ex)
                    {
                        ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                        return 0;
                    }
                }
            }
            catch (Exception)
            {
                return 0;
            }
        }
        /// <summary>
        /// Inserts one row from up to twenty column/value pairs. Champ01 is always used, and each
        /// later pair only when its ChampNN differs from the empty string, so pairs may be skipped
        /// anywhere in the list. Every value is bound as text; SQLite's column affinity converts
        /// it, so "1" sent to an INTEGER column is stored as 1. Errors are logged and swallowed, so
        /// the caller cannot tell whether the row was written.
        /// </summary>
        public static void InsertRecord(string Name_Table, string Champ01, string Value01, string Champ02 = "", string Value02 = "", string Champ03 = "", string Value03 = "", string Champ04 = "", string Value04 = "", string Champ05 = "", string Value05 = "", string Champ06 = "", string Value06 = "", string Champ07 = "", string Value07 = "", string Champ08 = "", string Value08 = "", string Champ09 = "", string Value09 = "", string Champ10 = "", string Value10 = "", string Champ11 = "", string Value11 = "", string Champ12 = "", string Value12 = "", string Champ13 = "", string Value13 = "", string Champ14 = "", string Value14 = "", string Champ15 = "", string Value15 = "", string Champ16 = "", string Value16 = "", string Champ17 = "", string Value17 = "", string Champ18 = "", string Value18 = "", string Champ19 = "", string Value19 = "", string Champ20 = "", string Value20 = "")
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    string sc01 = "";
                    // Three passes over the same twenty conditions build the column list, the
                    // placeholder list and the bound parameters, and they must stay in step. For
                    // example, Champ01="Name", Champ02="" and Champ03="Sex" give INSERT INTO T
                    // (Name,Sex) VALUES (@V01,@V03) with @V01 and @V03 bound. A column added in
                    // one pass without its placeholder or parameter makes SQLite reject the
                    // statement.
                    sc01 = "INSERT INTO " + Name_Table + " (" + Champ01 + "";
                    // Only string.Empty skips a pair. A null column name passes this test and
                    // concatenates as nothing, leaving ",," in the column list; SQLite rejects
                    // that and the catch logs it.
                    if (Champ02 != string.Empty)
                    {
                        sc01 += "," + Champ02 + "";
                    }
                    if (Champ03 != string.Empty)
                    {
                        sc01 += "," + Champ03 + "";
                    }
                    if (Champ04 != string.Empty)
                    {
                        sc01 += "," + Champ04 + "";
                    }
                    if (Champ05 != string.Empty)
                    {
                        sc01 += "," + Champ05 + "";
                    }
                    if (Champ06 != string.Empty)
                    {
                        sc01 += "," + Champ06 + "";
                    }
                    if (Champ07 != string.Empty)
                    {
                        sc01 += "," + Champ07 + "";
                    }
                    if (Champ08 != string.Empty)
                    {
                        sc01 += "," + Champ08 + "";
                    }
                    if (Champ09 != string.Empty)
                    {
                        sc01 += "," + Champ09 + "";
                    }
                    if (Champ10 != string.Empty)
                    {
                        sc01 += "," + Champ10 + "";
                    }
                    if (Champ11 != string.Empty)
                    {
                        sc01 += "," + Champ11 + "";
                    }
                    if (Champ12 != string.Empty)
                    {
                        sc01 += "," + Champ12 + "";
                    }
                    if (Champ13 != string.Empty)
                    {
                        sc01 += "," + Champ13 + "";
                    }
                    if (Champ14 != string.Empty)
                    {
                        sc01 += "," + Champ14 + "";
                    }
                    if (Champ15 != string.Empty)
                    {
                        sc01 += "," + Champ15 + "";
                    }
                    if (Champ16 != string.Empty)
                    {
                        sc01 += "," + Champ16 + "";
                    }
                    if (Champ17 != string.Empty)
                    {
                        sc01 += "," + Champ17 + "";
                    }
                    if (Champ18 != string.Empty)
                    {
                        sc01 += "," + Champ18 + "";
                    }
                    if (Champ19 != string.Empty)
                    {
                        sc01 += "," + Champ19 + "";
                    }
                    if (Champ20 != string.Empty)
                    {
                        sc01 += "," + Champ20 + "";
                    }
                    // @V01 has no condition because Champ01 is always in the column list.
                    sc01 += ") VALUES (@V01";
                    if (Champ02 != string.Empty)
                    {
                        sc01 += ",@V02";
                    }
                    if (Champ03 != string.Empty)
                    {
                        sc01 += ",@V03";
                    }
                    if (Champ04 != string.Empty)
                    {
                        sc01 += ",@V04";
                    }
                    if (Champ05 != string.Empty)
                    {
                        sc01 += ",@V05";
                    }
                    if (Champ06 != string.Empty)
                    {
                        sc01 += ",@V06";
                    }
                    if (Champ07 != string.Empty)
                    {
                        sc01 += ",@V07";
                    }
                    if (Champ08 != string.Empty)
                    {
                        sc01 += ",@V08";
                    }
                    if (Champ09 != string.Empty)
                    {
                        sc01 += ",@V09";
                    }
                    if (Champ10 != string.Empty)
                    {
                        sc01 += ",@V10";
                    }
                    if (Champ11 != string.Empty)
                    {
                        sc01 += ",@V11";
                    }
                    if (Champ12 != string.Empty)
                    {
                        sc01 += ",@V12";
                    }
                    if (Champ13 != string.Empty)
                    {
                        sc01 += ",@V13";
                    }
                    if (Champ14 != string.Empty)
                    {
                        sc01 += ",@V14";
                    }
                    if (Champ15 != string.Empty)
                    {
                        sc01 += ",@V15";
                    }
                    if (Champ16 != string.Empty)
                    {
                        sc01 += ",@V16";
                    }
                    if (Champ17 != string.Empty)
                    {
                        sc01 += ",@V17";
                    }
                    if (Champ18 != string.Empty)
                    {
                        sc01 += ",@V18";
                    }
                    if (Champ19 != string.Empty)
                    {
                        sc01 += ",@V19";
                    }
                    if (Champ20 != string.Empty)
                    {
                        sc01 += ",@V20";
                    }
                    sc01 += ")";
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandText = sc01;
                        Db.CommandType = System.Data.CommandType.Text;
                        // Each placeholder keeps its own slot number even when earlier slots were
                        // skipped, so the name-based binding needs no renumbering.
                        Db.Parameters.AddWithValue("@V01", Value01);
                        if (Champ02 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V02", Value02);
                        }
                        if (Champ03 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V03", Value03);
                        }
                        if (Champ04 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V04", Value04);
                        }
                        if (Champ05 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V05", Value05);
                        }
                        if (Champ06 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V06", Value06);
                        }
                        if (Champ07 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V07", Value07);
                        }
                        if (Champ08 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V08", Value08);
                        }
                        if (Champ09 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V09", Value09);
                        }
                        if (Champ10 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V10", Value10);
                        }
                        if (Champ11 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V11", Value11);
                        }
                        if (Champ12 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V12", Value12);
                        }
                        if (Champ13 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V13", Value13);
                        }
                        if (Champ14 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V14", Value14);
                        }
                        if (Champ15 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V15", Value15);
                        }
                        if (Champ16 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V16", Value16);
                        }
                        if (Champ17 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V17", Value17);
                        }
                        if (Champ18 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V18", Value18);
                        }
                        if (Champ19 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V19", Value19);
                        }
                        if (Champ20 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V20", Value20);
                        }
                        Db.ExecuteNonQuery();
                    }
                }
                // As in DeleteRecord, the message loop runs only after a successful insert.
                System.Windows.Forms.Application.DoEvents();
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }
        /// <summary>
        /// Builds and runs the same INSERT as InsertRecord, then returns the rowid of the new row.
        /// For these tables that rowid equals the ID column, because ID INTEGER PRIMARY KEY aliases
        /// it. Any failure, in the insert or in reading the ID, returns -1 without logging. No
        /// DoEvents call follows.
        /// </summary>
        public static int InsertRecordID(string Name_Table, string Champ01, string Value01, string Champ02 = "", string Value02 = "", string Champ03 = "", string Value03 = "", string Champ04 = "", string Value04 = "", string Champ05 = "", string Value05 = "", string Champ06 = "", string Value06 = "", string Champ07 = "", string Value07 = "", string Champ08 = "", string Value08 = "", string Champ09 = "", string Value09 = "", string Champ10 = "", string Value10 = "", string Champ11 = "", string Value11 = "", string Champ12 = "", string Value12 = "", string Champ13 = "", string Value13 = "", string Champ14 = "", string Value14 = "", string Champ15 = "", string Value15 = "", string Champ16 = "", string Value16 = "", string Champ17 = "", string Value17 = "", string Champ18 = "", string Value18 = "", string Champ19 = "", string Value19 = "", string Champ20 = "", string Value20 = "")
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    string sc01 = "";
                    sc01 = "INSERT INTO " + Name_Table + " (" + Champ01 + "";
                    if (Champ02 != string.Empty)
                    {
                        sc01 += "," + Champ02 + "";
                    }
                    if (Champ03 != string.Empty)
                    {
                        sc01 += "," + Champ03 + "";
                    }
                    if (Champ04 != string.Empty)
                    {
                        sc01 += "," + Champ04 + "";
                    }
                    if (Champ05 != string.Empty)
                    {
                        sc01 += "," + Champ05 + "";
                    }
                    if (Champ06 != string.Empty)
                    {
                        sc01 += "," + Champ06 + "";
                    }
                    if (Champ07 != string.Empty)
                    {
                        sc01 += "," + Champ07 + "";
                    }
                    if (Champ08 != string.Empty)
                    {
                        sc01 += "," + Champ08 + "";
                    }
                    if (Champ09 != string.Empty)
                    {
                        sc01 += "," + Champ09 + "";
                    }
                    if (Champ10 != string.Empty)
                    {
                        sc01 += "," + Champ10 + "";
                    }
                    if (Champ11 != string.Empty)
                    {
                        sc01 += "," + Champ11 + "";
                    }
                    if (Champ12 != string.Empty)
                    {
                        sc01 += "," + Champ12 + "";
                    }
                    if (Champ13 != string.Empty)
                    {
                        sc01 += "," + Champ13 + "";
                    }
                    if (Champ14 != string.Empty)
                    {
                        sc01 += "," + Champ14 + "";
                    }
                    if (Champ15 != string.Empty)
                    {
                        sc01 += "," + Champ15 + "";
                    }
                    if (Champ16 != string.Empty)
                    {
                        sc01 += "," + Champ16 + "";
                    }
                    if (Champ17 != string.Empty)
                    {
                        sc01 += "," + Champ17 + "";
                    }
                    if (Champ18 != string.Empty)
                    {
                        sc01 += "," + Champ18 + "";
                    }
                    if (Champ19 != string.Empty)
                    {
                        sc01 += "," + Champ19 + "";
                    }
                    if (Champ20 != string.Empty)
                    {
                        sc01 += "," + Champ20 + "";
                    }
                    sc01 += ") VALUES (@V01";
                    if (Champ02 != string.Empty)
                    {
                        sc01 += ",@V02";
                    }
                    if (Champ03 != string.Empty)
                    {
                        sc01 += ",@V03";
                    }
                    if (Champ04 != string.Empty)
                    {
                        sc01 += ",@V04";
                    }
                    if (Champ05 != string.Empty)
                    {
                        sc01 += ",@V05";
                    }
                    if (Champ06 != string.Empty)
                    {
                        sc01 += ",@V06";
                    }
                    if (Champ07 != string.Empty)
                    {
                        sc01 += ",@V07";
                    }
                    if (Champ08 != string.Empty)
                    {
                        sc01 += ",@V08";
                    }
                    if (Champ09 != string.Empty)
                    {
                        sc01 += ",@V09";
                    }
                    if (Champ10 != string.Empty)
                    {
                        sc01 += ",@V10";
                    }
                    if (Champ11 != string.Empty)
                    {
                        sc01 += ",@V11";
                    }
                    if (Champ12 != string.Empty)
                    {
                        sc01 += ",@V12";
                    }
                    if (Champ13 != string.Empty)
                    {
                        sc01 += ",@V13";
                    }
                    if (Champ14 != string.Empty)
                    {
                        sc01 += ",@V14";
                    }
                    if (Champ15 != string.Empty)
                    {
                        sc01 += ",@V15";
                    }
                    if (Champ16 != string.Empty)
                    {
                        sc01 += ",@V16";
                    }
                    if (Champ17 != string.Empty)
                    {
                        sc01 += ",@V17";
                    }
                    if (Champ18 != string.Empty)
                    {
                        sc01 += ",@V18";
                    }
                    if (Champ19 != string.Empty)
                    {
                        sc01 += ",@V19";
                    }
                    if (Champ20 != string.Empty)
                    {
                        sc01 += ",@V20";
                    }
                    sc01 += ")";
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandType = System.Data.CommandType.Text;
                        Db.CommandText = sc01;
                        Db.Parameters.AddWithValue("@V01", Value01);
                        if (Champ02 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V02", Value02);
                        }
                        if (Champ03 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V03", Value03);
                        }
                        if (Champ04 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V04", Value04);
                        }
                        if (Champ05 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V05", Value05);
                        }
                        if (Champ06 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V06", Value06);
                        }
                        if (Champ07 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V07", Value07);
                        }
                        if (Champ08 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V08", Value08);
                        }
                        if (Champ09 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V09", Value09);
                        }
                        if (Champ10 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V10", Value10);
                        }
                        if (Champ11 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V11", Value11);
                        }
                        if (Champ12 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V12", Value12);
                        }
                        if (Champ13 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V13", Value13);
                        }
                        if (Champ14 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V14", Value14);
                        }
                        if (Champ15 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V15", Value15);
                        }
                        if (Champ16 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V16", Value16);
                        }
                        if (Champ17 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V17", Value17);
                        }
                        if (Champ18 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V18", Value18);
                        }
                        if (Champ19 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V19", Value19);
                        }
                        if (Champ20 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V20", Value20);
                        }
                        Db.ExecuteNonQuery();
                        // Clearing the parameters leaves the second query without the insert's
                        // values. The rowid must be read on this same open connection, because
                        // last_insert_rowid reports the last insert made through the connection it
                        // runs on.
                        Db.Parameters.Clear();
                        Db.CommandText = "SELECT last_insert_rowid()";
                        // ExecuteScalar returns the rowid as a 64-bit integer; a value above
                        // Int32.MaxValue makes Convert.ToInt32 throw, which the catch turns into
                        // -1.
                        return Convert.ToInt32(Db.ExecuteScalar());
                    }
                }
            }
            catch
            {
                return -1;
            }
        }
        /// <summary>
        /// Creates the table with an auto-incrementing ID primary key placed before the caller's
        /// column definitions. MakeTable("Network", "IDComputer Text,  Etat BIT") runs CREATE TABLE
        /// IF NOT EXISTS Network (ID INTEGER PRIMARY KEY AUTOINCREMENT, IDComputer Text,  Etat
        /// BIT). AUTOINCREMENT keeps SQLite from giving a new row the ID of a deleted one. A
        /// malformed column list is logged and no table is created.
        /// </summary>
        public static void MakeTable(string Name_Table, string Champ_Table)
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {

                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    cnn.CreateCommand();
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandType = System.Data.CommandType.Text;
                        Db.CommandText = ""
                        + "CREATE TABLE IF NOT EXISTS " + Name_Table + " (ID INTEGER PRIMARY KEY AUTOINCREMENT, " + Champ_Table + ")";
                        Db.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }
        /// <summary>
        /// Reads the Retour columns from every row matching up to four conditions, joined with AND,
        /// and returns them flattened into one semicolon-separated string. The first condition uses
        /// Type_Operateur and the second uses Type1; the third and fourth always use "=".
        /// AutreOptions is appended verbatim after them. Each optional condition, and its
        /// parameter, is added only when its Champ_TableN is not empty.
        /// </summary>
        public static string SelectRecord(string Name_Table, string Champ_Table, string Valeur, string Type_Operateur, string Retour, string Champ = "*", string Champ_Table1 = "", string Valeur1 = "", string Type1 = "=", string Champ_Table2 = "", string Valeur2 = "", string Champ_Table3 = "", string Valeur3 = "", string AutreOptions = "")
        {
            // With the default Champ, the SELECT list comes from Retour: Retour="Name;Sex" selects
            // "Name, Sex". A caller passing its own Champ must still include every Retour column.
            // Each one is read by name below, and a missing one throws, so the method returns an
            // empty string.
            if (Champ == "*")
            {
                Champ = Retour.Replace(";", ", ");
            }
            // TChamp fixes the order of values within each row of the result; that order follows
            // Retour, not Champ.
            string[] TChamp = Retour.Split(';');
            string r = "";
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand cmd = new SQLiteCommand())
                    {
                        cmd.Connection = cnn;
                        cmd.CommandType = System.Data.CommandType.Text;
                        string sql = "";
                        if (Champ_Table1 != string.Empty)
                        {
                            sql = " AND " + Champ_Table1 + " " + Type1 + " @Champ1";
                        }
                        if (Champ_Table2 != string.Empty)
                        {
                            sql += " AND " + Champ_Table2 + "=@Champ2";
                        }
                        if (Champ_Table3 != string.Empty)
                        {
                            sql += " AND " + Champ_Table3 + "=@Champ3";
                        }
                        // Example: Name_Table="Personnels", Champ_Table="ID", Valeur="5",
                        // Type_Operateur="=", Retour="Name;Service" gives SELECT Name, Service
                        // FROM Personnels WHERE ID = @Id, followed by a space and the empty
                        // AutreOptions.
                        cmd.CommandText = "SELECT " + Champ + " FROM " + Name_Table + " WHERE " + Champ_Table + " " + Type_Operateur + " @Id" + sql + " " + AutreOptions;
                        // Prints the SQL text as built, with parameter names in place of their
                        // values.
                        Console.WriteLine("SELECT " + Champ + " FROM " + Name_Table + " WHERE " + Champ_Table + " " + Type_Operateur + " @Id" + sql + " " + AutreOptions);
                        cmd.Parameters.AddWithValue("@Id", Valeur);
                        if (Champ_Table1 != string.Empty)
                        {
                            cmd.Parameters.AddWithValue("@Champ1", Valeur1);
                        }
                        if (Champ_Table2 != string.Empty)
                        {
                            cmd.Parameters.AddWithValue("@Champ2", Valeur2);
                        }
                        if (Champ_Table3 != string.Empty)
                        {
                            cmd.Parameters.AddWithValue("@Champ3", Valeur3);
                        }
                        using (SQLiteDataReader dr = cmd.ExecuteReader())
                        {
                            // Each row adds one value per Retour column, each followed by ";", and
                            // rows follow one another with no row separator. Retour="Name;Sex"
                            // with rows (x,1) and (y,2) builds "x;1;y;2;", which the trim below
                            // turns into "x;1;y;2". A caller finds row boundaries by counting
                            // Retour's columns.
                            while (dr.Read())
                            {
                                if (dr.HasRows)
                                {
                                    int I = TChamp.Count() - 1;
                                    for (int K = 0; K <= I; K++)
                                    {
                                        object value = dr[TChamp[K]];
                                        // NULL becomes an empty field, which keeps the number of
                                        // separators per row fixed. Other values go through
                                        // ToString and lose surrounding white space.
                                        if (value != DBNull.Value)
                                        {
                                            r += value.ToString().Trim() + ";";
                                        }
                                        else
                                        {
                                            r += string.Empty + ";";
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
                System.Windows.Forms.Application.DoEvents();
                if (r.Length > 0)
                {
                    // Removes the single trailing separator. A result whose only field is NULL
                    // shrinks from ";" to "", so it looks the same as no matching row.
                    r = r.Substring(0, r.Length - 1);
                }
                if (r != string.Empty)
                {
                    return r;
                }
                else
                {
                    return string.Empty;
                }
            }
            catch
            {
                // Any error, including an unknown table or column, returns the empty string
                // without logging, the same value as for no match.
                return string.Empty;
            }
        }
        public static bool TestRecord(string Name_Table, string Champ_Table, string Valeur, string Type_Operateur = "=")
        {
            try
            {
                int Nb = 0;
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand cmd = new SQLiteCommand("SELECT EXISTS(SELECT 1 FROM " + Name_Table + " WHERE " + Champ_Table + Type_Operateur + "@Valeur LIMIT 1)", cnn))
                    {
                        cmd.Parameters.AddWithValue("@Valeur", Valeur);
                        Nb = Convert.ToInt32(cmd.ExecuteScalar());
                    }
                    if (Nb == 0)
                    {
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }
            }
            catch
            {
                return false;
            }
        }
        /// <summary>
        /// Tells whether Pointages holds at least one row for this user and Type that passes the
        /// date and Etat tests below. COUNT(*) gives the number of such rows and any positive count
        /// maps to true. Errors are logged and give false.
        /// </summary>
        public static bool CountTypePointage(int ID, int Type)
        {
            try
            {
                int Nb = 0;
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    // Each date part of Debut is compared with the same part of 'now', taken in
                    // local time as Debut is stored. Etat is
                    // compared with the text 'False', so only rows whose Etat was written as that
                    // string are counted.
                    using (SQLiteCommand cmd = new SQLiteCommand("SELECT Count(*) From Pointages Where IDUtilisateur=@Champ1 and Type=@Champ2 and strftime('%Y',Debut)=strftime('%Y','now','localtime') and strftime('%m',Debut)=strftime('%m','now','localtime') and strftime('%d',Debut)=strftime('%d','now','localtime') and Etat='False'", cnn))
                    {
                        // Both values are bound as integers, matching the INTEGER columns.
                        // strftime yields NULL for a Debut it cannot parse, so such rows never
                        // match; the text DateToDB produces is in a layout strftime reads.
                        cmd.Parameters.AddWithValue("@Champ1", ID);
                        cmd.Parameters.AddWithValue("@Champ2", Type);
                        Nb = Convert.ToInt32(cmd.ExecuteScalar());
                    }
                    if (Nb == 0)
                    {
                        return false;
                    }
                    else
                    {
                        return true;
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                return false;
            }
        }

        /// <summary>
        /// Counts Pointages rows whose Web is NULL or empty and whose Etat is the text 'False'. The
        /// parentheses keep the OR inside the Web test, so the Etat condition applies to both
        /// alternatives. Errors are logged and return 0.
        /// </summary>
        public static int CountSendWebData()
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand cmd = new SQLiteCommand("SELECT Count(*) From Pointages Where (Web is NULL or Web='') And Etat='False' ", cnn))
                    {
                        return Convert.ToInt32(cmd.ExecuteScalar());
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                return 0;
            }
        }

        /// <summary>
        /// Counts Personnels rows whose Web is NULL or empty, with no other filter. A single OR
        /// needs no parentheses here. Errors are logged and return 0.
        /// </summary>
        public static int CountSendWebUser()
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand cmd = new SQLiteCommand("SELECT Count(*) From Personnels Where Web is NULL or Web=''", cnn))
                    {
                        return Convert.ToInt32(cmd.ExecuteScalar());
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                return 0;
            }
        }
        public static void UpdateRecord(string Name_Table, string ID, string Champ01, string Value01, string Champ02 = "", string Value02 = "", string Champ03 = "", string Value03 = "", string Champ04 = "", string Value04 = "", string Champ05 = "", string Value05 = "", string Champ06 = "", string Value06 = "", string Champ07 = "", string Value07 = "", string Champ08 = "", string Value08 = "", string Champ09 = "", string Value09 = "", string Champ10 = "", string Value10 = "", string Champ11 = "", string Value11 = "", string Champ12 = "", string Value12 = "", string Champ13 = "", string Value13 = "", string Champ14 = "", string Value14 = "", string Champ15 = "", string Value15 = "", string Champ16 = "", string Value16 = "", string Champ17 = "", string Value17 = "", string Champ18 = "", string Value18 = "", string Champ19 = "", string Value19 = "", string Champ20 = "", string Value20 = "")
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandType = System.Data.CommandType.Text;
                        // Example: Name_Table="Personnels", ID="7", Champ01="Statuts",
                        // Value01="1", Champ02="", Champ03="Service", Value03="A" builds UPDATE
                        // Personnels SET Statuts=@V01,Service=@V03 WHERE ID=@ID.
                        string sc01 = "UPDATE " + Name_Table + " SET ";
                        sc01 = sc01 + Champ01 + "=@V01";
                        if (Champ02 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ02 + "=@V02";
                        }
                        if (Champ03 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ03 + "=@V03";
                        }
                        if (Champ04 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ04 + "=@V04";
                        }
                        if (Champ05 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ05 + "=@V05";
                        }
                        if (Champ06 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ06 + "=@V06";
                        }
                        if (Champ07 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ07 + "=@V07";
                        }
                        if (Champ08 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ08 + "=@V08";
                        }
                        if (Champ09 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ09 + "=@V09";
                        }
                        if (Champ10 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ10 + "=@V10";
                        }
                        if (Champ11 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ11 + "=@V11";
                        }
                        if (Champ12 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ12 + "=@V12";
                        }
                        if (Champ13 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ13 + "=@V13";
                        }
                        if (Champ14 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ14 + "=@V14";
                        }
                        if (Champ15 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ15 + "=@V15";
                        }
                        if (Champ16 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ16 + "=@V16";
                        }
                        if (Champ17 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ17 + "=@V17";
                        }
                        if (Champ18 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ18 + "=@V18";
                        }
                        if (Champ19 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ19 + "=@V19";
                        }
                        if (Champ20 != string.Empty)
                        {
                            sc01 = sc01 + "," + Champ20 + "=@V20";
                        }
                        sc01 += " WHERE ID=@ID ";
                        Db.CommandText = sc01;
                        // Conversion.Val reads the leading number of the string and returns a
                        // double. "7" and "7x" both give 7, while "" or "x" gives 0, which no
                        // AUTOINCREMENT ID takes, so such a call updates nothing.
                        Db.Parameters.AddWithValue("@ID", Conversion.Val(ID));
                        // @ID is added before the values, but parameters are matched by name, so
                        // their order in the collection does not matter.
                        Db.Parameters.AddWithValue("@V01", Value01);
                        if (Champ02 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V02", Value02);
                        }
                        if (Champ03 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V03", Value03);
                        }
                        if (Champ04 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V04", Value04);
                        }
                        if (Champ05 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V05", Value05);
                        }
                        if (Champ06 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V06", Value06);
                        }
                        if (Champ07 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V07", Value07);
                        }
                        if (Champ08 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V08", Value08);
                        }
                        if (Champ09 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V09", Value09);
                        }
                        if (Champ10 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V10", Value10);
                        }
                        if (Champ11 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V11", Value11);
                        }
                        if (Champ12 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V12", Value12);
                        }
                        if (Champ13 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V13", Value13);
                        }
                        if (Champ14 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V14", Value14);
                        }
                        if (Champ15 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V15", Value15);
                        }
                        if (Champ16 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V16", Value16);
                        }
                        if (Champ17 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V17", Value17);
                        }
                        if (Champ18 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V18", Value18);
                        }
                        if (Champ19 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V19", Value19);
                        }
                        if (Champ20 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V20", Value20);
                        }
                        Db.ExecuteNonQuery();
                    }
                }
                System.Windows.Forms.Application.DoEvents();
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }
        /// <summary>
        /// Works like UpdateRecord, but the rows are chosen by Condition_Where instead of an ID.
        /// The argument order differs from UpdateRecord: Condition_Where sits fourth, between
        /// Value01 and Champ02, so positional calls cannot be moved between the two methods
        /// unchanged.
        /// </summary>
        public static void UpdateRecordWhere(string Name_Table, string Champ01, string Value01, string Condition_Where, string Champ02 = "", string Value02 = "", string Champ03 = "", string Value03 = "", string Champ04 = "", string Value04 = "", string Champ05 = "", string Value05 = "", string Champ06 = "", string Value06 = "", string Champ07 = "", string Value07 = "", string Champ08 = "", string Value08 = "", string Champ09 = "", string Value09 = "", string Champ10 = "", string Value10 = "", string Champ11 = "", string Value11 = "", string Champ12 = "", string Value12 = "", string Champ13 = "", string Value13 = "", string Champ14 = "", string Value14 = "", string Champ15 = "", string Value15 = "", string Champ16 = "", string Value16 = "", string Champ17 = "", string Value17 = "", string Champ18 = "", string Value18 = "", string Champ19 = "", string Value19 = "", string Champ20 = "", string Value20 = "")
        {
            try
            {
                // Example: Name_Table="Pointages", Champ01="Etat", Value01="True",
                // Condition_Where="IDUtilisateur=3" builds UPDATE Pointages SET Etat=@V01 WHERE
                // IDUtilisateur=3, with only @V01 bound.
                string sc01 = "UPDATE " + Name_Table + " SET ";
                sc01 = sc01 + Champ01 + "=@V01";
                if (Champ02 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ02 + "=@V02";
                }
                if (Champ03 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ03 + "=@V03";
                }
                if (Champ04 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ04 + "=@V04";
                }
                if (Champ05 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ05 + "=@V05";
                }
                if (Champ06 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ06 + "=@V06";
                }
                if (Champ07 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ07 + "=@V07";
                }
                if (Champ08 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ08 + "=@V08";
                }
                if (Champ09 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ09 + "=@V09";
                }
                if (Champ10 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ10 + "=@V10";
                }
                if (Champ11 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ11 + "=@V11";
                }
                if (Champ12 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ12 + "=@V12";
                }
                if (Champ13 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ13 + "=@V13";
                }
                if (Champ14 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ14 + "=@V14";
                }
                if (Champ15 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ15 + "=@V15";
                }
                if (Champ16 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ16 + "=@V16";
                }
                if (Champ17 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ17 + "=@V17";
                }
                if (Champ18 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ18 + "=@V18";
                }
                if (Champ19 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ19 + "=@V19";
                }
                if (Champ20 != string.Empty)
                {
                    sc01 = sc01 + "," + Champ20 + "=@V20";
                }
                // Condition_Where is a raw WHERE condition and is not parameterised. The value "*" leaves out
                // the WHERE clause entirely, so every row in the table is updated.
                if (Condition_Where != "*")
                {
                    sc01 = sc01 + " WHERE " + Condition_Where + " ";
                }
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand Db = new SQLiteCommand())
                    {
                        Db.Connection = cnn;
                        Db.CommandType = System.Data.CommandType.Text;
                        Db.CommandText = sc01;
                        // Only the SET values are bound as parameters; any value used inside
                        // Condition_Where must already be written into that text by the caller.
                        Db.Parameters.AddWithValue("@V01", Value01);
                        if (Champ02 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V02", Value02);
                        }
                        if (Champ03 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V03", Value03);
                        }
                        if (Champ04 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V04", Value04);
                        }
                        if (Champ05 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V05", Value05);
                        }
                        if (Champ06 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V06", Value06);
                        }
                        if (Champ07 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V07", Value07);
                        }
                        if (Champ08 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V08", Value08);
                        }
                        if (Champ09 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V09", Value09);
                        }
                        if (Champ10 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V10", Value10);
                        }
                        if (Champ11 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V11", Value11);
                        }
                        if (Champ12 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V12", Value12);
                        }
                        if (Champ13 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V13", Value13);
                        }
                        if (Champ14 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V14", Value14);
                        }
                        if (Champ15 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V15", Value15);
                        }
                        if (Champ16 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V16", Value16);
                        }
                        if (Champ17 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V17", Value17);
                        }
                        if (Champ18 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V18", Value18);
                        }
                        if (Champ19 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V19", Value19);
                        }
                        if (Champ20 != string.Empty)
                        {
                            Db.Parameters.AddWithValue("@V20", Value20);
                        }
                        Db.ExecuteNonQuery();
                    }
                }
                System.Windows.Forms.Application.DoEvents();
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
            }
        }

        /// <summary>
        /// Returns the ID of a Personnels row whose Barcode matches through LIKE. The comparison
        /// ignores ASCII letter case, and any % or _ in Codebarre acts as a wildcard. When several
        /// rows match, LIMIT 1 without ORDER BY returns one of them in no defined order. No match
        /// makes ExecuteScalar return null, which Convert.ToInt32 turns into 0. Errors are logged
        /// and also return 0, an ID no AUTOINCREMENT row takes.
        /// </summary>
        public static int FindUserBarcode(string Codebarre)
        {
            try
            {
                using (SQLiteConnection cnn = new SQLiteConnection())
                {
                    cnn.ConnectionString = "Data Source=" + ModVariable.DataDB;
                    cnn.Open();
                    using (SQLiteCommand cmd = new SQLiteCommand("SELECT ID FROM Personnels WHERE Barcode Like @Codebarre LIMIT 1", cnn))
                    {
                        cmd.Parameters.AddWithValue("@Codebarre", Codebarre);
                        return Convert.ToInt32(cmd.ExecuteScalar());
                    }
                }
            }
            catch (Exception ex)
            {
                ModVariable.Log_Write(MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                return 0;
            }
        }
        /// <summary>
        /// Convert Time DateTime to SQLite string format.
        /// </summary>
        public static string DateToDB(DateTime TDate, bool Heure = true)
        {
            // Heure selects whether the time is appended. The result has the form YYYY-MM-DD
            // HH:MM:SS, with month, day, hour, minute and second padded to two digits: month 3
            // becomes "03" and hour 9 becomes "09". DateTime.Hour gives a 24-hour clock. This text
            // sorts in time order and is a layout SQLite's strftime parses, as CountTypePointage
            // relies on for Debut. Milliseconds and DateTimeKind are dropped, and no time zone
            // conversion takes place.
            if (Heure)
            {
                return TDate.Year.ToString() + "-" + TDate.Month.ToString().PadLeft(2, '0') + "-" + TDate.Day.ToString().PadLeft(2, '0') + " " + TDate.Hour.ToString().PadLeft(2, '0') + ":" + TDate.Minute.ToString().PadLeft(2, '0') + ":" + TDate.Second.ToString().PadLeft(2, '0');
            }
            else
            {
                // Returns the date alone as YYYY-MM-DD. The year is not padded, so a year below
                // 1000 gives fewer than four digits.
                return TDate.Year.ToString() + "-" + TDate.Month.ToString().PadLeft(2, '0') + "-" + TDate.Day.ToString().PadLeft(2, '0');
            }
        }
    }
}
