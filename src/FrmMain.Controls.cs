/*
 * Runs the staff time-clock panel: it builds one button per active employee from the Personnels
 * table and records work, break and meal periods in the Pointages table. Each clock action is
 * taken either by clicking an employee's button, which may ask for a password and then opens a
 * choice dialog, or by scanning a barcode into a hidden-caret text box, which only starts or ends
 * work. Both paths write the Pointages row first and then the employee's Personnels row (Statuts,
 * IDPoint, IDPause and the display texts), and may push the period to Google Calendar when that
 * option is on. Each button caches the employee's status and open record IDs, and these are
 * compared with the database before acting so that a stale button is resynchronised rather than
 * used.
 */
using System;
using System.Data.SQLite;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace BelbeFen
{
  [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
  public partial class FrmMain : Form
  {
    /// <summary>
    /// Set to the current time whenever an employee button is clicked, so it holds the moment of
    /// the last click.
    /// </summary>
    private System.DateTime UseLogiciel;

    /// <summary>
    /// Win32 call that hides the caret of the given window handle; used so the barcode input box
    /// shows no blinking cursor.
    /// </summary>
    [System.Runtime.InteropServices.DllImport("user32.dll", SetLastError = true, CharSet = System.Runtime.InteropServices.CharSet.Ansi, ExactSpelling = true)]
    private static extern bool HideCaret(IntPtr hWnd);

    /// <summary>
    /// Container for the generated employee buttons; its width decides how many buttons fit on one
    /// row.
    /// </summary>
    internal virtual System.Windows.Forms.Panel Panel_Personnel { get; set; }

    /// <summary>
    /// Avatar image lists chosen by the employee's Sex column (0, 1 or 2), indexed by the Images
    /// column.
    /// </summary>
    internal virtual System.Windows.Forms.ImageList Image_homme { get; set; }

    internal virtual System.Windows.Forms.ImageList Image_Femme { get; set; }

    internal virtual System.Windows.Forms.ImageList Image_Autre { get; set; }

    /// <summary>
    /// Receives barcode scanner input; a scan is handled when the Enter key arrives.
    /// </summary>
    internal virtual System.Windows.Forms.TextBox TextBox_Barcode { get; set; }

    /// <summary>
    /// Handles a completed scan: looks up the employee by barcode and toggles them between not
    /// working (status 0) and working (status 1), refusing while on a break (status 2).
    /// </summary>
    private void TextBox_Barcode_KeyPress(object sender, KeyPressEventArgs e)
    {
      if (e.KeyChar == '\r')
      {
        // Marks Enter as handled so the box does not treat it as a normal key press.
        e.Handled = true;
        // Only a positive ID counts as a match; any other result skips straight to clearing the
        // box.
        int id = ModSQLite.FindUserBarcode(TextBox_Barcode.Text);
        if (id > 0)
        {
          // SelectRecord returns the requested fields joined by ';' in the same order as the field
          // list, so index 0 is Name, 1 is Statuts and 2 is IDPoint.
          string[] Selected_User = Strings.Split(ModSQLite.SelectRecord("Personnels", "ID", id.ToString(), "=", "Name;Statuts;IDPoint", "*", "", "", "=", "", "", "", "", ""), ";");
          string Name = Selected_User[0];
          int Statut = (int)Math.Round(Conversion.Val(Selected_User[1]));
          // Passing the value through Val turns an empty or non-numeric IDPoint into "0" instead
          // of failing.
          string Idpoint = Conversions.ToString(Conversion.Val(Selected_User[2]));
          if (Statut == 0 | Statut == 1)
          {
            switch (Statut)
            {
              case 0:
                {
                  // Opens a new work record (Type 1) with Etat true and no end time; the returned
                  // row ID is needed to close it later.
                  int newId = ModSQLite.InsertRecordID("Pointages", "IDUtilisateur", id.ToString(), "Debut", ModSQLite.DateToDB(DateAndTime.Now, true), "Type", 1.ToString(), "Etat", true.ToString(), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                  "");
                  // Links the new record to the employee and sets status 1; DebPointage stores the
                  // label shown on the button, such as the work-start text plus the short time.
                  ModSQLite.UpdateRecord("Personnels", id.ToString(), "IDPoint", newId.ToString(), "IDPause", (-1).ToString(), "DebPointage", ModLang.Lang.Debut_Travail + " : " + DateAndTime.Now.ToShortTimeString(), "DebPause", "", "Statuts", 1.ToString(), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                  "", "", "", "", "", "", "", "", "");
                  break;
                }

              case 1:
                {
                  var NowTime = DateAndTime.Now;
                  // Both the end time and NowTime are taken before any comment dialog, so the
                  // recorded end is the moment of the scan, not the moment the comment was typed.
                  string Enddate = ModSQLite.DateToDB(DateAndTime.Now, true);
                  string Comment = "";
                  // ActiveComment 1 asks whether to add a comment and accepts none; 2 forces a
                  // non-empty comment; any other value records an empty comment.
                  switch (ModParam.Params.ActiveComment)
                  {
                    case 1:
                      {
                        My.MyProject.Forms.FrmDialog.Type = 0;
                        My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.CommentQuestion;
                        My.MyProject.Forms.FrmDialog.ShowDialog();
                        if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                        {
                          My.MyProject.Forms.FrmClavierTexte.TexteClav = "";
                          My.MyProject.Forms.FrmClavierTexte.Text = ModLang.Lang.PointageComment;
                          My.MyProject.Forms.FrmClavierTexte.TypeClav = false;
                          My.MyProject.Forms.FrmClavierTexte.ShowDialog();
                          if (My.MyProject.Forms.FrmClavierTexte.DialogResult == DialogResult.OK)
                          {
                            Comment = My.MyProject.Forms.FrmClavierTexte.TexteClav;
                          }

                          My.MyProject.Forms.FrmClavierTexte.Dispose();
                        }

                        My.MyProject.Forms.FrmDialog.Dispose();
                        break;
                      }

                    // Each pass reopens the keyboard dialog; a cancel or an empty text shows the
                    // comment-required message and loops again.
                    case 2:
                      {
                        while (true)
                        {
                          My.MyProject.Forms.FrmClavierTexte.TexteClav = "";
                          My.MyProject.Forms.FrmClavierTexte.Text = ModLang.Lang.PointageComment;
                          My.MyProject.Forms.FrmClavierTexte.TypeClav = false;
                          My.MyProject.Forms.FrmClavierTexte.ShowDialog();
                          // The loop can only exit through this branch, so with setting 2 Comment
                          // is never empty when the loop ends.
                          if (My.MyProject.Forms.FrmClavierTexte.DialogResult == DialogResult.OK & My.MyProject.Forms.FrmClavierTexte.TexteClav != string.Empty)
                          {
                            Comment = My.MyProject.Forms.FrmClavierTexte.TexteClav;
                          }
                          else
                          {
                            My.MyProject.Forms.FrmClavierTexte.Dispose();
                            My.MyProject.Forms.FrmDialog.Type = 2;
                            My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.CommentQuestionRequis;
                            My.MyProject.Forms.FrmDialog.ShowDialog();
                            My.MyProject.Forms.FrmDialog.Dispose();
                            continue;
                          }

                          if (My.MyProject.Forms.FrmClavierTexte.DialogResult != DialogResult.Cancel)
                          {
                            break;
                          }
                          else
                          {
                            My.MyProject.Forms.FrmClavierTexte.Dispose();
                            My.MyProject.Forms.FrmDialog.Type = 2;
                            My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.CommentQuestionRequis;
                            My.MyProject.Forms.FrmDialog.ShowDialog();
                            My.MyProject.Forms.FrmDialog.Dispose();
                          }
                        }

                        My.MyProject.Forms.FrmClavierTexte.Dispose();
                        break;
                      }
                  }

                  // Closes the open work record: sets the end time, Etat false and the comment,
                  // keeping Type 1.
                  ModSQLite.UpdateRecord("Pointages", Idpoint, "Fin", Enddate, "Etat", false.ToString(), "Type", 1.ToString(), "Designation", Comment, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
                  // Returns the employee to status 0 and clears both record links (-1) and both
                  // display texts.
                  ModSQLite.UpdateRecord("Personnels", id.ToString(), "Statuts", 0.ToString(), "IDPoint", (-1).ToString(), "IDPause", (-1).ToString(), "DebPause", "", "DebPointage", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
                  if (ModNetwork.Networks.ActiveGoogle)
                  {
                    // The calendar entry uses the start read back from the closed record and the
                    // scan time captured earlier as its end.
                    ModGoogle.UpdateCalendar(Name, 1, Conversions.ToDate(ModSQLite.SelectRecord("Pointages", "ID", Idpoint, "=", "Debut", "*", "", "", "=", "", "", "", "", "")), NowTime);
                  }

                  break;
                }
            }

            // Brings the on-screen buttons in line with the database rows just changed.
            Refresh_Bouton_Personnel();
          }
          else if (Statut == 2)
          {
            // A scan during a break only shows a warning; the break must be ended from the button.
            My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.WarningBreakBarcode;
            My.MyProject.Forms.FrmDialog.Type = 2;
            My.MyProject.Forms.FrmDialog.ShowDialog();
            My.MyProject.Forms.FrmDialog.Dispose();
          }
        }

        // The box is always cleared and refocused, matched or not, so the next scan starts from
        // empty text.
        TextBox_Barcode.Text = string.Empty;
        TextBox_Barcode.Focus();
      }
    }

    /// <summary>
    /// Called each time the barcode box gains focus, because the caret reappears whenever the box
    /// is focused again.
    /// </summary>
    private void TextBox_Barcode_GotFocus(object sender, EventArgs e)
    {
      HideCaret(TextBox_Barcode.Handle);
    }

    /// <summary>
    /// Rebuilds the employee buttons in a grid, optionally filtered by service, then refreshes
    /// break and meal flags and returns focus to barcode entry.
    /// </summary>
    private void Aff_Bouton_Personnel(string TService = "")
    {
      while (Panel_Personnel.Controls.Count > 0) Panel_Personnel.Controls[0].Dispose();
      // Disposing the first child removes it from the collection, so the loop above empties the
      // panel; Clear is then a no-op safeguard.
      Panel_Personnel.Controls.Clear();
      // x is the column and y the row of the next button in the grid.
      int x = 0;
      int y = 0;
      using (var con = new SQLiteConnection())
      {
        con.ConnectionString = "Data Source=" + ModVariable.DataDB;
        con.Open();
        // Status 99 rows are never shown; the rest are sorted by Name.
        string SQL = "SELECT * FROM Personnels WHERE Statuts<>99 ";
        if (TService != string.Empty)
        {
          // The service filter is passed as a parameter rather than pasted into the SQL text, and
          // is left out entirely when TService is empty.
          SQL += "AND Service=@TService ";
        }

        SQL += "ORDER BY Name";
        using (var cmd = new SQLiteCommand(SQL, con))
        {
          if (TService != string.Empty)
          {
            cmd.Parameters.AddWithValue("@TService", TService);
          }

          using (var rdr = cmd.ExecuteReader())
          {
            while (rdr.Read())
            {
              if (rdr.HasRows)
              {
                // Columns per row is the panel width divided by 220, rounded down; for a width of
                // 700 that is 3, so the fourth button moves to row 1 at Top 150.
                if (x >= Conversion.Int(Panel_Personnel.Width / 220d))
                {
                  y = checked(y + 1);
                  x = 0;
                }

                {
                  var NewBPointage = new BPointage();
                  NewBPointage.Font = new Font("Segoe UI Light", 14f, FontStyle.Regular);
                  NewBPointage.Left = checked(x * 220);
                  NewBPointage.Top = checked(y * 150);
                  // Buttons are 214 by 144 inside a 220 by 150 cell, leaving a 6 pixel gap on the
                  // right and bottom.
                  NewBPointage.Width = 214;
                  NewBPointage.Height = 144;
                  NewBPointage.Visible = true;
                  // A Sex value other than 0, 1 or 2 leaves the button without an image.
                  switch (Conversions.ToInteger(rdr["Sex"]))
                  {
                    case 0:
                      {
                        NewBPointage.ImageBouton = Image_homme.Images[Conversions.ToInteger(rdr["Images"])];
                        break;
                      }

                    case 1:
                      {
                        NewBPointage.ImageBouton = Image_Femme.Images[Conversions.ToInteger(rdr["Images"])];
                        break;
                      }

                    case 2:
                      {
                        // Only this list is guarded; a bad index here is logged and the button
                        // gets no image instead of stopping the whole rebuild.
                        try
                        {
                          NewBPointage.ImageBouton = Image_Autre.Images[Conversions.ToInteger(rdr["Images"])];
                        }
                        catch (Exception ex)
                        {
                          ModVariable.Log_Write(System.Reflection.MethodBase.GetCurrentMethod().Name + " : " + ex.Message);
                          NewBPointage.ImageBouton = null;
                        }

                        break;
                      }
                  }

                  // Status drives the colour: 0 not working, 1 working with the work-start text, 2
                  // on break with the break-start text.
                  NewBPointage.Statut = Conversions.ToInteger(rdr["Statuts"]);
                  switch (NewBPointage.Statut)
                  {
                    case 0:
                      {
                        NewBPointage.BackColor = ModVariable.ColorPointageNoWork;
                        break;
                      }

                    case 1:
                      {
                        NewBPointage.BackColor = ModVariable.ColorPointageWork;
                        NewBPointage.Text2 = rdr["DebPointage"].ToString();
                        break;
                      }

                    case 2:
                      {
                        NewBPointage.BackColor = ModVariable.ColorPointagePause;
                        NewBPointage.Text2 = rdr["DebPause"].ToString();
                        break;
                      }
                  }

                  // Tag holds the employee's database ID and is read back by every later lookup
                  // for this button.
                  NewBPointage.Tag = rdr["ID"];
                  NewBPointage.Text1 = Conversions.ToString(rdr["Name"]);
                  // IDPoint and IDPause are the open work and break record IDs, with -1 meaning
                  // none.
                  NewBPointage.IdPointage = Conversions.ToInteger(rdr["IDPoint"]);
                  NewBPointage.IdPause = Conversions.ToInteger(rdr["IDPause"]);
                  // Clips the button to rounded corners with radius 10, based on its size at this
                  // point.
                  NewBPointage.Region = ModShape.RoundedRegion(NewBPointage.Size, 10);
                  Panel_Personnel.Controls.Add(NewBPointage);
                  // The click handler is attached after the button is added to the panel.
                  NewBPointage.Click += Bouttons_Perso_Click;
                  NewBPointage = null;
                  x = checked(x + 1);
                }
              }
            }
          }
        }
      }

      // This cast assumes every control in the panel is a BPointage, which holds because the
      // rebuild above adds nothing else.
      foreach (BPointage BT in Panel_Personnel.Controls)
      {
        // Break (type 2) and meal (type 3) flags come from per-employee counts of those record
        // types.
        BT.Pause = ModSQLite.CountTypePointage(Conversions.ToInteger(BT.Tag), 2);
        BT.Repas = ModSQLite.CountTypePointage(Conversions.ToInteger(BT.Tag), 3);
      }

      Panel_Personnel.Refresh();
      // Ends every rebuild by handing input back to barcode entry.
      BarcodeSet();
    }

    /// <summary>
    /// Handles a click on an employee button: rechecks the status against the database, checks the
    /// password if enabled, then applies the action chosen in the clock dialog.
    /// </summary>
    private void Bouttons_Perso_Click(object sender, EventArgs e)
    {
      // The registration notice below is only shown; the click goes on either way.
      UseLogiciel = DateAndTime.Now;
      if (ModVariable.NotRegist)
      {
        My.MyProject.Forms.FrmDialog.Type = 1;
        My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.Registration1;
        My.MyProject.Forms.FrmDialog.ShowDialog();
        My.MyProject.Forms.FrmDialog.Dispose();
      }

      bool Pass;
      var Bt = (BPointage)sender;
      // Field order in the split result is Name, Statuts, Pass, DebPause, DebPointage, DebutPoint,
      // IDPoint, IDPause; DebPause (index 3) is not read here.
      string[] Info_User = Strings.Split(ModSQLite.SelectRecord("Personnels", "ID", Conversions.ToString(Bt.Tag), "=", "Name;Statuts;Pass;DebPause;DebPointage;DebutPoint;IDPoint;IDPause", "*", "", "", "=", "", "", "", "", ""), ";");
      string Name = Info_User[0];
      int Statut = (int)Math.Round(Conversion.Val(Info_User[1]));
      string Pass2 = Info_User[2];
      string DebT = Info_User[4];
      // Temp_Time is only replaced when DebutPoint holds a value; otherwise it keeps whatever it
      // held before.
      if (Info_User[5] != string.Empty)
      {
        ModVariable.Temp_Time = Conversions.ToDate(Info_User[5]);
      }

      // If the cached status differs from the database, the button is resynchronised and shown in
      // the error colour and nothing is recorded; the employee has to click again.
      if (Bt.Statut != Statut)
      {
        Bt.Statut = Statut;
        Bt.IdPointage = (int)Math.Round(Conversion.Val(Info_User[6]));
        Bt.IdPause = (int)Math.Round(Conversion.Val(Info_User[7]));
        Bt.Text2 = "ERROR !!!";
        Bt.BackColor = ModVariable.ColorPointageErreur;
        return;
      }

      // With passwords on, the entry is accepted if it equals either of two decrypted values, a
      // fixed one or this employee's stored Pass; with passwords off, access is always granted.
      if (ModParam.Params.ActivePassword)
      {
        My.MyProject.Forms.FrmLogin.ShowDialog();
        if (Operators.CompareString(My.MyProject.Forms.FrmLogin.Pass, ModCrypto.Decrypt("lmgYrUbYw0E=", "MASTER_KEY_PLACEHOLDER"), false) == 0 || Operators.CompareString(My.MyProject.Forms.FrmLogin.Pass, ModCrypto.Decrypt(Pass2), false) == 0)
        {
          My.MyProject.Forms.FrmLogin.Dispose();
          Pass = true;
        }
        else
        {
          My.MyProject.Forms.FrmLogin.Dispose();
          Pass = false;
        }
      }
      else
      {
        Pass = true;
      }

      if (Pass)
      {
        My.MyProject.Forms.FrmPointage.Nom = Name;
        // Type goes in as the current status and comes back as the chosen action: 0 ends the
        // current period, 1 starts work, 2 starts a break, 3 logs a meal, 4 cancels.
        My.MyProject.Forms.FrmPointage.Type = Statut;
        My.MyProject.Forms.FrmPointage.Perso = Conversions.ToInteger(Bt.Tag);
        My.MyProject.Forms.FrmPointage.Repas = Bt.Repas;
        My.MyProject.Forms.FrmPointage.ShowDialog();
        int ret = My.MyProject.Forms.FrmPointage.Type;
        My.MyProject.Forms.FrmPointage.Dispose();
        // A cancel returns early, so BarcodeSet is not called on this path.
        if (ret == 4)
        {
          return;
        }

        switch (ret)
        {
          case 0:
            {
              // Ending needs an open work record; without one the error branch below reports and
              // logs the IDs.
              if (Bt.IdPointage != -1)
              {
                // An open break is ended before work, so action 0 during a break only returns the
                // employee to status 1.
                if (Bt.IdPause != -1)
                {
                  // Closes the break record; Type is written from Statut, which is 2 here because
                  // the status check above matched.
                  ModSQLite.UpdateRecord("Pointages", Conversions.ToString(Bt.IdPause), "Fin", ModSQLite.DateToDB(DateAndTime.Now, true), "Etat", false.ToString(), "Type", Statut.ToString(), "Designation", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
                  ModSQLite.UpdateRecord("Personnels", Conversions.ToString(Bt.Tag), "Statuts", 1.ToString(), "IDPause", (-1).ToString(), "DebPause", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                  "");
                  if (ModNetwork.Networks.ActiveGoogle)
                  {
                    ModGoogle.UpdateCalendar(Bt.Text1, Statut, Conversions.ToDate(ModSQLite.SelectRecord("Pointages", "ID", Conversions.ToString(Bt.IdPause), "=", "Debut", "*", "", "", "=", "", "", "", "", "")), DateAndTime.Now);
                  }

                  Bt.IdPause = -1;
                  // Restores the work-start text saved in DebPointage, since the button was
                  // showing the break-start text.
                  Bt.Text2 = DebT;
                  Bt.BackColor = ModVariable.ColorPointageWork;
                  Bt.Statut = 1;
                  // Sets the break flag straight away instead of recounting records.
                  Bt.Pause = true;
                  Bt.Refresh();
                  break;
                }
                else
                {
                  // StartTime holds the click moment and is passed as the end of the calendar
                  // entry; like Enddate, it is taken before any comment dialog.
                  var StartTime = DateAndTime.Now;
                  string Enddate = ModSQLite.DateToDB(DateAndTime.Now, true);
                  string Comment = "";
                  // Same comment rules as the barcode path: 1 optional after a yes/no question, 2
                  // required and repeated until non-empty.
                  switch (ModParam.Params.ActiveComment)
                  {
                    case 1:
                      {
                        My.MyProject.Forms.FrmDialog.Type = 0;
                        My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.CommentQuestion;
                        My.MyProject.Forms.FrmDialog.ShowDialog();
                        if (My.MyProject.Forms.FrmDialog.DialogResult == DialogResult.OK)
                        {
                          My.MyProject.Forms.FrmClavierTexte.TexteClav = "";
                          My.MyProject.Forms.FrmClavierTexte.Text = ModLang.Lang.PointageComment;
                          My.MyProject.Forms.FrmClavierTexte.TypeClav = false;
                          My.MyProject.Forms.FrmClavierTexte.ShowDialog();
                          if (My.MyProject.Forms.FrmClavierTexte.DialogResult == DialogResult.OK)
                          {
                            Comment = My.MyProject.Forms.FrmClavierTexte.TexteClav;
                          }

                          My.MyProject.Forms.FrmClavierTexte.Dispose();
                        }

                        My.MyProject.Forms.FrmDialog.Dispose();
                        break;
                      }

                    case 2:
                      {
                        while (true)
                        {
                          My.MyProject.Forms.FrmClavierTexte.TexteClav = "";
                          My.MyProject.Forms.FrmClavierTexte.Text = ModLang.Lang.PointageComment;
                          My.MyProject.Forms.FrmClavierTexte.TypeClav = false;
                          My.MyProject.Forms.FrmClavierTexte.ShowDialog();
                          if (My.MyProject.Forms.FrmClavierTexte.DialogResult == DialogResult.OK & My.MyProject.Forms.FrmClavierTexte.TexteClav != string.Empty)
                          {
                            Comment = My.MyProject.Forms.FrmClavierTexte.TexteClav;
                          }
                          else
                          {
                            My.MyProject.Forms.FrmClavierTexte.Dispose();
                            My.MyProject.Forms.FrmDialog.Type = 2;
                            My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.CommentQuestionRequis;
                            My.MyProject.Forms.FrmDialog.ShowDialog();
                            My.MyProject.Forms.FrmDialog.Dispose();
                            continue;
                          }

                          if (My.MyProject.Forms.FrmClavierTexte.DialogResult != DialogResult.Cancel)
                          {
                            break;
                          }
                          else
                          {
                            My.MyProject.Forms.FrmClavierTexte.Dispose();
                            My.MyProject.Forms.FrmDialog.Type = 2;
                            My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.CommentQuestionRequis;
                            My.MyProject.Forms.FrmDialog.ShowDialog();
                            My.MyProject.Forms.FrmDialog.Dispose();
                          }
                        }

                        My.MyProject.Forms.FrmClavierTexte.Dispose();
                        break;
                      }
                  }

                  // Closes the work record with the comment; Type is written from Statut, which is
                  // 1 here.
                  ModSQLite.UpdateRecord("Pointages", Conversions.ToString(Bt.IdPointage), "Fin", Enddate, "Etat", false.ToString(), "Type", Statut.ToString(), "Designation", Comment, "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
                  // Clears the employee's status and both record links, matching the button values
                  // set just after.
                  ModSQLite.UpdateRecord("Personnels", Conversions.ToString(Bt.Tag), "Statuts", 0.ToString(), "IDPoint", (-1).ToString(), "IDPause", (-1).ToString(), "DebPause", "", "DebPointage", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                  "");
                  if (ModNetwork.Networks.ActiveGoogle)
                  {
                    // The calendar entry runs from the work record's stored start to the click
                    // moment.
                    ModGoogle.UpdateCalendar(Bt.Text1, Statut, Conversions.ToDate(ModSQLite.SelectRecord("Pointages", "ID", Conversions.ToString(Bt.IdPointage), "=", "Debut", "*", "", "", "=", "", "", "", "", "")), StartTime);
                  }

                  Bt.Text2 = "";
                  Bt.IdPointage = -1;
                  Bt.IdPause = -1;
                  Bt.BackColor = ModVariable.ColorPointageNoWork;
                  Bt.Statut = 0;
                  break;
                }
              }
              else
              {
                // Reached when ending is chosen while the button shows no open work record; the
                // message names the employee and asks to contact support.
                My.MyProject.Forms.FrmDialog.Type = 2;
                My.MyProject.Forms.FrmDialog.Texte = ModLang.Lang.Erreur_Pointage + "\r\n" + Name + "\r\n\r\n" + ModLang.Lang.Contact_Tech;
                My.MyProject.Forms.FrmDialog.ShowDialog();
                My.MyProject.Forms.FrmDialog.Dispose();
                ModVariable.Log_Write(ModLang.Lang.Erreur_Pointage + "\r\n" + Name + "\r\nID Personnel : " + Bt.Tag + "\r\n" + "ID Pointage : " + Bt.IdPointage + "\r\n" + "ID Pause : " + Bt.IdPause);
                Bt.BackColor = ModVariable.ColorPointageErreur;
                return;
              }
            }

          case 1:
          case 2:
            {
              // Starts either work or a break; the new record's Type is the chosen action and Etat
              // true marks it as open.
              int newId = ModSQLite.InsertRecordID("Pointages", "IDUtilisateur", Conversions.ToString(Bt.Tag), "Debut", ModSQLite.DateToDB(DateAndTime.Now, true), "Type", ret.ToString(), "Etat", true.ToString(), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
              "");
              // The button status is set before the Personnels row is updated, so a failure in the
              // update leaves the two out of step until the next click's check.
              Bt.Statut = ret;
              switch (ret)
              {
                case 1:
                  {
                    Bt.IdPointage = newId;
                    Bt.Text2 = ModLang.Lang.Debut_Travail + " : " + DateAndTime.Now.ToShortTimeString();
                    Bt.BackColor = ModVariable.ColorPointageWork;
                    // Starting work also resets the break link to -1 and clears the break text.
                    ModSQLite.UpdateRecord("Personnels", Conversions.ToString(Bt.Tag), "IDPoint", Conversions.ToString(newId), "IDPause", (-1).ToString(), "DebPointage", Bt.Text2, "DebPause", "", "Statuts", 1.ToString(), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                    "", "");
                    break;
                  }

                case 2:
                  {
                    Bt.IdPause = newId;
                    Bt.Text2 = ModLang.Lang.Debut_Pause + " : " + DateAndTime.Now.ToShortTimeString();
                    Bt.BackColor = ModVariable.ColorPointagePause;
                    // Starting a break keeps IDPoint, so the work record stays open underneath the
                    // break.
                    ModSQLite.UpdateRecord("Personnels", Conversions.ToString(Bt.Tag), "IDPause", Conversions.ToString(newId), "DebPause", Bt.Text2, "Statuts", 2.ToString(), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "",
                    "");
                    break;
                  }
              }

              break;
            }

          case 3:
            {
              // A meal is written as an already closed type 3 record whose end is the start plus
              // Duree_Repas minutes; with 30 minutes at 12:00 it ends at 12:30, and the status
              // does not change.
              ModSQLite.InsertRecord("Pointages", "IDUtilisateur", Conversions.ToString(Bt.Tag), "Debut", ModSQLite.DateToDB(DateAndTime.Now, true), "Fin", ModSQLite.DateToDB(DateAndTime.Now.AddMinutes(ModParam.Params.Duree_Repas), true), "Type", 3.ToString(), "Etat", false.ToString(), "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "");
              Bt.Repas = true;
              Bt.Refresh();
              if (ModNetwork.Networks.ActiveGoogle)
              {
                // The calendar gets the same meal span, computed again from the current time.
                ModGoogle.UpdateCalendar(Bt.Text1, 3, DateAndTime.Now, DateAndTime.Now.AddMinutes(ModParam.Params.Duree_Repas));
              }

              break;
            }
        }
      }

      // Focus returns to barcode entry after every action except a cancel, a status mismatch or an
      // ending error.
      BarcodeSet();
    }

    /// <summary>
    /// Syncs each existing button with its Personnels row without rebuilding the panel.
    /// </summary>
    private void Refresh_Bouton_Personnel()
    {
      foreach (BPointage Bt in Panel_Personnel.Controls)
      {
        string[] Info = Strings.Split(ModSQLite.SelectRecord("Personnels", "ID", Conversions.ToString(Bt.Tag), "=", "Statuts;DebPointage;DebPause;IDPoint;IDPause", "*", "", "", "=", "", "", "", "", ""), ";");
        // Buttons whose cached status already matches the database are skipped, so their IDs,
        // texts and flags are not reread.
        if (Bt.Statut != Conversions.ToInteger(Info[0]))
        {
          Bt.Statut = Conversions.ToInteger(Info[0]);
          switch (Bt.Statut)
          {
            case 0:
              {
                Bt.BackColor = ModVariable.ColorPointageNoWork;
                Bt.Text2 = "";
                break;
              }

            case 1:
              {
                Bt.BackColor = ModVariable.ColorPointageWork;
                Bt.Text2 = Info[1];
                break;
              }

            case 2:
              {
                Bt.BackColor = ModVariable.ColorPointagePause;
                Bt.Text2 = Info[2];
                break;
              }
          }

          // Record links and break and meal flags are only refreshed together with a status
          // change.
          Bt.IdPointage = Conversions.ToInteger(Info[3]);
          Bt.IdPause = Conversions.ToInteger(Info[4]);
          Bt.Pause = ModSQLite.CountTypePointage(Conversions.ToInteger(Bt.Tag), 2);
          Bt.Repas = ModSQLite.CountTypePointage(Conversions.ToInteger(Bt.Tag), 3);
          Bt.Refresh();
        }
      }
    }
  }
}
